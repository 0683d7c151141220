Imports Marketing.AbsoluteCommon
Imports Marketing.AbsoluteCommon.CommonLogic
Imports Marketing.AbsoluteCommon.MarketingLogic
Imports Marketing.AbsoluteCommon.DB
Imports System.Data
Imports System.Data.SqlClient
Imports System.Text

Partial Public Class ContactUs
    Inherits System.Web.UI.Page

#Region "User Defined Methods"

    ''' <summary>
    ''' Builds a JavaScript alert and an optional redirect, then registers it as a startup script so
    ''' it runs once the page has rendered; reusing the key "show" means only the first call in a
    ''' request takes effect.
    ''' </summary>
    Private Sub aMsgBox(ByVal strMsg As String, Optional ByVal strReturnURL As String = "")
        Dim sb As New StringBuilder()
        sb.Append("alert('" + strMsg + "');")
        If strReturnURL <> "" Then
            sb.Append("window.location='" + strReturnURL + "';")
        End If
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "show", sb.ToString(), True)
    End Sub

#End Region
#Region "User Defined Functions"

#Region "getPageDetails"

    Protected Sub getPageDetails()
        Dim strSql As String = String.Empty
        Dim reader As IDataReader
        Dim strIconHTML As String = String.Empty
        Try
            strSql = "SELECT Description,Icon,IconSize FROM tbl_Master_StaticPage WHERE DelFlg=False AND Name = 'ContactUs'"
            reader = GetRS(strSql)
            ' Only the first matching row is read; if there is no row, the description literal
            ' keeps its markup value.
            If reader.Read Then
                If reader("Icon").ToString <> "" AndAlso reader("IconSize").ToString <> "" Then
                    Dim strIconSize As String = reader("IconSize").ToString
                    ' Only these three sizes produce an image tag. Any other value, such as
                    ' "32x32", leaves strIconHTML empty, so only the description is shown.
                    Select Case strIconSize
                        Case "16x16"
                            strIconHTML = String.Format("<img src=""{0}"" width=""16"" height=""16"" /> <br/>", DB.RSField(reader, "Icon"))
                        Case "24x24"
                            strIconHTML = String.Format("<img src=""{0}"" width=""24"" height=""24"" /> <br/>", DB.RSField(reader, "Icon"))
                        Case "48x48"
                            strIconHTML = String.Format("<img src=""{0}"" width=""48"" height=""48"" /> <br/>", DB.RSField(reader, "Icon"))
                    End Select
                End If
                ' When an icon was built, it is placed above the description because of the
                ' trailing line break in its markup.
                ltrDescription.Text = IIf(strIconHTML <> "", strIconHTML & DB.RSField(reader, "Description"), DB.RSField(reader, "Description"))
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region

    Protected Sub RefreshForm()
        Try
            ' Called after a successful submit so the next visitor's entry starts from empty
            ' fields.
            txtName.Text = ""
            txtPhoneNo.Text = ""
            txtEmail.Text = ""
            txtSubject.Text = ""
            txtMsg.Value = ""
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Events"

    Protected Sub btnSubmit_Click(sender As Object, e As EventArgs) Handles btnSubmit.Click
        Dim strSql As String = String.Empty
        Dim strMail As String = String.Empty
        Try
            ' Validation runs before the length check, so failed validators stop the submit
            ' without any message from this method.
            Page.Validate()
            If Page.IsValid Then
                ' A 1001-character message shows the alert and returns before anything is stored
                ' or mailed.
                If txtMsg.Value.Length > 1000 Then
                    aMsgBox("Message length should be not more than 1000 characters", "")
                    Exit Sub
                End If

                strSql = " INSERT INTO tblContactUsDetail(Name,PhoneNo,Email,Subject,Message) VALUES  (" &
                SQuote(txtName.Text) & "," &
                SQuote(txtPhoneNo.Text) & "," &
                SQuote(txtEmail.Text) & ",  " &
                SQuote(txtSubject.Text) & "," &
                SQuote(txtMsg.Value) & " )"
                DB.ExecuteSQL(strSql)
                ' The stored row takes the raw field text, while the mail body HTML-encodes each
                ' value because the values sit among <br/> tags.
                strMail = String.Format(" Name : {0} <br/> Phone No : {1} <br/> E-Mail : {2} <br/> Subject : {3} <br/> Message : {4} <br/>", Server.HtmlEncode(txtName.Text), Server.HtmlEncode(txtPhoneNo.Text), Server.HtmlEncode(txtEmail.Text), Server.HtmlEncode(txtSubject.Text), Server.HtmlEncode(txtMsg.Value))

                ' The row is inserted before the mail is sent. If sending throws, the row is
                ' already stored, the form is not cleared, and the catch shows the common error.
                MarketingLogic.SendMail(txtEmail.Text, getMailFrom(), txtSubject.Text, strMail, True, "", "")
                RefreshForm()
                aMsgBox(GetResourceItem("ContactUsSubmit.msg"), "")
            End If
        Catch ex As Exception
            aMsgBox(GetResourceItem("CommonError.msg"), "")
        End Try
    End Sub

#End Region

#Region "Page Events"

    Protected Sub Page_Init(sender As Object, e As EventArgs) Handles Me.Init

    End Sub

    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        Title = GetResourceItem("SiteName") + GetResourceItem("SeparatorSymbol") + GetResourceItem("ContactUs.title")
        ' These three headers ask the browser and proxies not to cache the page.
        Response.CacheControl = "private"
        Response.Expires = 0
        Response.AddHeader("pragma", "no-cache")
        ' Page details are loaded only on the first request, not on postbacks from the submit
        ' button.
        If Not Page.IsPostBack Then
            getPageDetails()
        End If
    End Sub
#End Region

End Class
