Option Strict On
Option Explicit On

Imports Marketing.AbsoluteCommon.MarketingLogic
Imports Marketing.AbsoluteCommon
Imports Marketing.AbsoluteCommon.CommonLogic
Imports Marketing.AbsoluteCommon.DB
Imports System.Web.UI
Imports System.Text
Imports System.Web

''' <summary>
''' Collects a product enquiry and stores it as one row in tblProductEnquiry. On the first request
''' Page_Load fills the three drop-down lists from master tables, and later postbacks keep those
''' items in view state. Submitting checks the comment length, then builds a single INSERT from the
''' text boxes and the selected list values and runs it. It then clears the form through RefreshForm
''' and reports the outcome through aMsgBox as a browser alert. Cancel only clears the form.
''' </summary>
Public Class Enquiry
    Inherits Page

    Protected WithEvents txtFirstName As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents valReqFirstName As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents Ext_valReqFirstName As Global.AjaxControlToolkit.ValidatorCalloutExtender
    Protected WithEvents txtLastName As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents valReqLastName As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents Ext_valReqLastName As Global.AjaxControlToolkit.ValidatorCalloutExtender
    Protected WithEvents txtCompanyName As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents valReqCompanyName As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents Ext_valReqCompanyName As Global.AjaxControlToolkit.ValidatorCalloutExtender
    Protected WithEvents txtDesignation As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtPhoneNo As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtMobileNo As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtEmail As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents valReqEmail As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents RegEmail As Global.System.Web.UI.WebControls.RegularExpressionValidator
    Protected WithEvents Ext_valReqEmail As Global.AjaxControlToolkit.ValidatorCalloutExtender
    Protected WithEvents Ext_RegEmail As Global.AjaxControlToolkit.ValidatorCalloutExtender
    Protected WithEvents txtPostalAddress As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtSuburb As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtPostCode As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents txtState As Global.System.Web.UI.WebControls.TextBox
    Protected WithEvents ddlLike As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents valReqLike As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents Ext_valReqLike As Global.AjaxControlToolkit.ValidatorCalloutExtender
    Protected WithEvents ddlProducts As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents valReqProducts As Global.System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents Ext_valReqProducts As Global.AjaxControlToolkit.ValidatorCalloutExtender
    Protected WithEvents ddlReference As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtComments As Global.System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents btnSubmit As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnCancel As Global.System.Web.UI.WebControls.Button
    Protected WithEvents pnlEnquiry As Global.System.Web.UI.UpdatePanel

#Region "Page Load"

    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init

    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The title joins three resource strings read through GetResourceItem: the site name, a
        ' separator and this page's title.
        Me.Title = GetResourceItem("SiteName") & GetResourceItem("SeparatorSymbol") & GetResourceItem("Enquiry.title")
        ' Marks the response as private, already expired and no-cache, so the browser fetches the
        ' page again instead of showing a stored copy of the form.
        Response.CacheControl = "private"
        Response.Expires = 0
        Response.AddHeader("pragma", "no-cache")
        ' The lists are filled only on the first request. On a postback their items and the user's
        ' choices return through view state, and filling them again would reset the selections.
        If Not Page.IsPostBack Then
            IntializeContent()

        End If
    End Sub

    ''' <summary>
    ''' Shows strMsg in a JavaScript alert and, when strReturnURL is not empty, then sends the
    ''' browser to that URL. Registering through ScriptManager makes the script run after a partial
    ''' UpdatePanel postback as well as a full one. The fixed key "show" allows one such script per
    ''' response.
    ''' </summary>
    Private Sub aMsgBox(ByVal strMsg As String, Optional ByVal strReturnURL As String = "")

        Dim sb As StringBuilder = New StringBuilder()
        sb.Append("alert('" & strMsg & "');")
        If strReturnURL <> "" Then
            sb.Append("window.location='" & strReturnURL & "';")
        End If
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "show", sb.ToString(), True)

    End Sub

#End Region

#Region "Initialize Content"

    ''' <summary>
    ''' Each call passes a list together with a master table, its Name column, its ID column, the
    ''' filter DelFlg=False and Name. If one call throws, the calls after it are skipped and the
    ''' exception is ignored.
    ''' </summary>
    Protected Sub IntializeContent()
        Try
            fillCombo(ddlLike, "tbl_Master_Preference", "Name", "PreferID", "DelFlg=False", "Name")
            fillCombo(ddlProducts, "tbl_Master_Product", "Name", "ProductID", "DelFlg=False", "Name")
            fillCombo(ddlReference, "tbl_Master_Reference", "Name", "ReferenceID", "DelFlg=False", "Name")

        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Refresh Form"

    ''' <summary>
    ''' Text fields are cleared before the lists. Setting SelectedValue to a value that a list does
    ''' not contain throws, and the Catch then skips only the assignments that follow.
    ''' </summary>
    Protected Sub RefreshForm()
        Try
            txtFirstName.Text = ""
            txtLastName.Text = ""
            txtCompanyName.Text = ""
            txtDesignation.Text = ""
            txtPhoneNo.Text = ""
            txtMobileNo.Text = ""
            txtEmail.Text = ""
            txtPostalAddress.Text = ""
            txtSuburb.Text = ""
            txtPostCode.Text = ""
            txtState.Text = ""
            ddlLike.SelectedValue = "0"
            ddlProducts.SelectedValue = "0"
            ddlReference.SelectedValue = "0"
            txtComments.Value = ""

        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Button Click"

    ''' <summary>
    ''' Saves the form as one enquiry row. On success the form is cleared and a confirmation is
    ''' shown; any exception shows a general error message instead.
    ''' </summary>
    Protected Sub btnSubmit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSubmit.Click

        Dim sql As String = String.Empty
        Try
            ' Comments are limited to 1024 characters. Text of 1025 characters shows the alert and
            ' leaves before any SQL is built.
            If txtComments.Value.Length > 1024 Then
                aMsgBox("You should not allowed more than 1024 characters.")
                Exit Sub
            End If
            ' The fifteen columns match the fifteen values in order. Text goes through SQuote,
            ' while each list value passes through CInt and ToString so it enters the statement as
            ' a bare integer. A non-numeric SelectedValue makes CInt throw, which lands in the
            ' Catch.
            sql = " INSERT INTO tblProductEnquiry([FirstName],[LastName],[CompanyName],[Designation],[PhoneNo], " & _
                "[MobileNo],[Email],[PostalAddress],[Suburb],[PostCode],[State],[Like],[Products],[Reference],[Comment]) " & _
                "VALUES (  " & SQuote(txtFirstName.Text) & "," & SQuote(txtLastName.Text) & "," & SQuote(txtCompanyName.Text) & ",  " & SQuote(txtDesignation.Text) & "," _
                & SQuote(txtPhoneNo.Text) & "," & SQuote(txtMobileNo.Text) & ",  " & SQuote(txtEmail.Text) & "," & SQuote(txtPostalAddress.Text) & "," & SQuote(txtSuburb.Text) & ", " & _
                SQuote(txtPostCode.Text) & "," & SQuote(txtState.Text) & "," & CInt(ddlLike.SelectedValue).ToString() & ",  " & CInt(ddlProducts.SelectedValue).ToString() & "," & CInt(ddlReference.SelectedValue).ToString() & "," & _
                SQuote(txtComments.Value) & " ) "

            ' The form is cleared only after ExecuteSQL returns, so a failed insert leaves the
            ' user's input in place for another attempt.
            ExecuteSQL(sql)
            RefreshForm()
            ' Uses the resource text when it is not empty and otherwise the built-in message. IIf
            ' evaluates both branches, and CType turns its Object result into the String that
            ' Option Strict requires.
            aMsgBox(CType(IIf(GetResourceItem("SubmitEnquiry.msg") <> "", GetResourceItem("SubmitEnquiry.msg"), "your enquiry submited"), String))
        Catch ex As Exception

            aMsgBox(CType(IIf(GetResourceItem("CommonError.msg") <> "", GetResourceItem("CommonError.msg"), "Currently we have technical problem"), String))

        End Try

    End Sub

    ''' <summary>
    ''' Clears every field without storing anything.
    ''' </summary>
    Protected Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        RefreshForm()
    End Sub

#End Region

End Class
