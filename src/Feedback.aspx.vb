Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Marketing.AbsoluteCommon

Partial Public Class Feedback
    Inherits System.Web.UI.Page
    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init

    End Sub
    ''' <summary>
    ''' Builds the title from three resource items: site name, separator, page title. The cache
    ''' headers keep browsers and proxies from reusing a rendered copy of the form.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.Title = MarketingLogic.GetResourceItem("SiteName") + MarketingLogic.GetResourceItem("SeparatorSymbol") + MarketingLogic.GetResourceItem("Feedback.title")
        Response.CacheControl = "private"
        Response.Expires = 0
        Response.AddHeader("pragma", "no-cache")
        ' Dropdowns are filled only on the first request. Refilling them on a postback would reset
        ' the user's selections before btnSubmit_Click reads them.
        If Not Page.IsPostBack Then
            IntializeContent()
        End If

    End Sub
    ''' <summary>
    ''' Builds one JavaScript alert, plus an optional redirect, and registers it to run on page
    ''' load. The fixed key "show" means only one such script can be registered per request for this
    ''' page type.
    ''' </summary>
    Private Sub aMsgBox(ByVal strMsg As String, Optional ByVal strReturnURL As String = "")
        Dim STB As New System.Text.StringBuilder
        STB.Append("alert('" & strMsg & "');")
        If strReturnURL <> "" Then
            STB.Append("window.location='" & strReturnURL & "';")
        End If
        ScriptManager.RegisterStartupScript(Me, Me.GetType, "show", STB.ToString, True)
    End Sub
    Protected Sub IntializeContent()
        Try

            ' Lists only rows with DelFlg=False, sorted by name. If loading fails, the exception
            ' is swallowed and the dropdowns stay as they are.
            MarketingLogic.fillCombo(ddlProduct, "tbl_Master_Product", "Name", "ProductID", "DelFlg=False", "Name")
            MarketingLogic.fillCombo(ddlCountry, "tbl_Master_Country", "CountryName", "CountryID", "DelFlg=False", "CountryName")

        Catch ex As Exception

        End Try
    End Sub
    Protected Sub btnSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        Dim strSQlInsert As String = String.Empty

        Try
            ' Needs a company name or both names, judged on trimmed text. For example, first "Ann"
            ' with empty last and company names fails the first test but is caught by the second.
            If Trim(txtFirstName.Text).Length = 0 And Trim(txtLastName.Text).Length = 0 And Trim(txtCompName.Text).Length = 0 Then
                aMsgBox("You should provide either first name and Last name or company name.")
                Exit Sub
            ElseIf Trim(txtCompName.Text).Length = 0 And (Trim(txtFirstName.Text).Length = 0 Or Trim(txtLastName.Text).Length = 0) Then
                aMsgBox("You should provide either first name and Last name or company name.")
                Exit Sub
            ElseIf txtComment.Value.Length > 1024 Then
                aMsgBox("You should not allowed more than 1024 characters.")
                Exit Sub
            Else
                ' Text fields go through CommonLogic.SQuote. Every dropdown value goes through
                ' SqlNumber, so a non-numeric value throws and reaches the catch before anything
                ' is executed.
                strSQlInsert = "INSERT " & _
                                "INTO tblClientFeedback([FirstName],[LastName],[CompanyName],[Satisfaction],[Quality],[Costs], " & _
                                " [TimelyDelivery],[ProductID],[Rating],[Comment],[CountryID]) VALUES ( " & CommonLogic.SQuote(txtFirstName.Text) & "," & _
                                CommonLogic.SQuote(txtLastName.Text) & "," & _
                                CommonLogic.SQuote(txtCompName.Text) & "," & _
                                SqlNumber(ddlSatisfaction.SelectedValue) & ",  " & _
                                SqlNumber(ddlQuality.SelectedValue) & "," & _
                                SqlNumber(ddlCosts.SelectedValue) & "," & _
                                SqlNumber(ddlDelivery.SelectedValue) & " ,  " & _
                                SqlNumber(ddlProduct.SelectedValue) & "," & _
                                SqlNumber(ddlRating.SelectedValue) & "," & _
                                CommonLogic.SQuote(txtComment.Value) & "," & _
                                SqlNumber(ddlCountry.SelectedValue) & " ) "

                DB.ExecuteSQL(strSQlInsert)
                ' IIf evaluates both branches, so the resource lookup runs twice. An empty
                ' resource falls back to the literal text. The form is cleared only after the
                ' insert succeeds.
                aMsgBox(IIf(MarketingLogic.GetResourceItem("SubmitFeedback.msg") <> "", MarketingLogic.GetResourceItem("SubmitFeedback.msg"), "thank you for your feedback."))
                RefreshForm()

            End If
        Catch ex As Exception
            ' Any failure, including a parse error in SqlNumber or a database error, shows the
            ' same generic message.
            aMsgBox(IIf(MarketingLogic.GetResourceItem("CommonError.msg") <> "", MarketingLogic.GetResourceItem("CommonError.msg"), "Currently we have technical problem."))
        End Try
    End Sub
    ''' <summary>
    ''' Parses with the invariant culture, allowing only a leading sign, a decimal point and outer
    ''' whitespace. For example, " -3.50 " becomes "-3.50", since Decimal keeps its scale. Thousands
    ''' separators, exponents or an empty string throw FormatException.
    ''' </summary>
    Private Shared Function SqlNumber(ByVal value As String) As String
        Dim styles As System.Globalization.NumberStyles = System.Globalization.NumberStyles.AllowLeadingSign Or System.Globalization.NumberStyles.AllowDecimalPoint Or _
            System.Globalization.NumberStyles.AllowLeadingWhite Or System.Globalization.NumberStyles.AllowTrailingWhite
        Return Decimal.Parse(value, styles, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function
    Protected Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        RefreshForm()
    End Sub
    ''' <summary>
    ''' Each dropdown is set back to "0". If a list has no "0" item, the setter throws, and the
    ''' catch leaves every later field unreset, so the order of these lines matters.
    ''' </summary>
    Protected Sub RefreshForm()
        Try
            txtFirstName.Text = ""
            txtLastName.Text = ""
            txtCompName.Text = ""
            ddlSatisfaction.SelectedValue = "0"
            ddlQuality.SelectedValue = "0"
            ddlCosts.SelectedValue = "0"
            ddlDelivery.SelectedValue = "0"
            ddlProduct.SelectedValue = "0"
            ddlRating.SelectedValue = "0"
            ddlCountry.SelectedValue = "0"
            txtComment.Value = ""
        Catch ex As Exception

        End Try
    End Sub
End Class
