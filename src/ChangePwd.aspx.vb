Imports System.Data
Imports System.Data.SqlClient
Imports Marketing

Partial Public Class ChangePwd
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Filled from session values on every load; UserID keys both the password lookup and the
    ''' update in btnSave_Click.
    ''' </summary>
    Protected UserID As String
    Protected EmailID As String
    Protected RoleID As String

    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init

    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Title = AbsoluteCommon.MarketingLogic.GetResourceItem("SiteName") & AbsoluteCommon.MarketingLogic.GetResourceItem("SeparatorSymbol") & AbsoluteCommon.MarketingLogic.GetResourceItem("ChangePassword.title")
        ' These three headers keep browsers and proxies from caching the page.
        Response.CacheControl = "private"
        Response.Expires = 0
        Response.AddHeader("pragma", "no-cache")
        UserID = AbsoluteCommon.CommonLogic.Session("UserID")
        EmailID = AbsoluteCommon.CommonLogic.Session("Email")
        RoleID = AbsoluteCommon.CommonLogic.Session("RoleID")
        ' A missing or empty session UserID sends the visitor to sign up, so the save handler does
        ' not run without one.
        If String.IsNullOrEmpty(UserID) Then
            Response.Redirect("SignUp.aspx")
        End If
        ' Runs on every load after the session check and disables all three password boxes and
        ' both buttons.
        IsDemo()
    End Sub

    ''' <summary>
    ''' Builds a JavaScript alert with an optional redirect; the fixed key "show" lets only one such
    ''' script register per response.
    ''' </summary>
    Private Sub aMsgBox(ByVal strMsg As String, Optional ByVal strReturnURL As String = "")
        Dim strTmp As New Text.StringBuilder
        strTmp.Append("alert('" & strMsg & "');")
        If strReturnURL <> "" Then strTmp.Append("window.location='" & strReturnURL & "';")
        ScriptManager.RegisterStartupScript(Me, Me.GetType, "show", strTmp.ToString(), True)
    End Sub

    Protected Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Dim SQLStr As String = String.Empty
        Try
            ' If any validator fails, nothing is saved and no message is shown.
            Me.Page.Validate()
            If Me.Page.IsValid Then
                'Update Password
                Dim myReader As IDataReader = AbsoluteCommon.DB.GetRS(String.Format("SELECT [Password] FROM tblUsers Where UserID={0}", UserID))
                ' The stored password is compared case-sensitively with the old one typed; a
                ' mismatch shows a message and stops before the update.
                If myReader.Read = True And (String.Compare(AbsoluteCommon.DB.RSField(myReader, "Password"), txtOldPass.Text, False) <> 0) Then
                    aMsgBox(AbsoluteCommon.MarketingLogic.GetResourceItem("MisMatchPwdChange.msg"))
                    Exit Sub
                End If
                myReader.Dispose()
                myReader.Close()

                'UPDATE PASSWORD
                SQLStr = String.Format("UPDATE tblUsers SET [Password] = {0} Where UserID = {1}", AbsoluteCommon.CommonLogic.SQuote(txtNewPass.Text), UserID)
                AbsoluteCommon.DB.ExecuteSQL(SQLStr)

                aMsgBox(AbsoluteCommon.MarketingLogic.GetResourceItem("PwdChanged.msg"))
            End If
        Catch ex As System.Exception
            ' A failure anywhere in validation, lookup or update shows only the generic error
            ' alert.
            aMsgBox(AbsoluteCommon.MarketingLogic.GetResourceItem("CommonError.msg"))
        End Try
    End Sub

    Protected Sub IsDemo()
        Try
            txtOldPass.Enabled = False
            txtNewPass.Enabled = False
            txtConfirmPass.Enabled = False
            btnSave.Enabled = False
            btnCancel.Enabled = False
            ltrDemo.Text = "This is the demo version. you cann't change password."
        Catch ex As Exception

        End Try
    End Sub

End Class
