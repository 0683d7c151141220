Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI.WebControls
Imports System.Web.Security
Imports System.Security.Cryptography
Imports System.Text
Imports System.Net.Mail
Imports System.Web.UI

Imports System
Imports Marketing.AbsoluteCommon

Partial Class SignUp
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Sets the page title from three resource entries, then turns off caching so the form is not
    ''' served from a cache. Any authenticated request carrying an "action" query value goes to the
    ''' forms login URL, and only "logout" (case-insensitive) signs out and clears the session
    ''' first.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Title = MarketingLogic.GetResourceItem("SiteName") + MarketingLogic.GetResourceItem("SeparatorSymbol") + MarketingLogic.GetResourceItem("SignUp.title")
        Response.CacheControl = "private"
        Response.Expires = 0
        Response.AddHeader("pragma", "no-cache")

        If (Request.IsAuthenticated) AndAlso Not (IsNothing(CommonLogic.QueryString("action"))) Then
            If (CommonLogic.QueryString("action").ToLower() = "logout".ToLower()) Then
                FormsAuthentication.SignOut()
                Session.Abandon()
                Session.RemoveAll()
            End If
            Response.Redirect(FormsAuthentication.LoginUrl)
        End If
        ' Needs both the forms ticket and a session UserID. A user whose ticket is valid but whose
        ' session has expired stays on this page to sign in again.
        If (Request.IsAuthenticated) AndAlso (Not (IsNothing(CommonLogic.Session("UserID")))) Then
            Response.Redirect("Home.aspx")
        End If


    End Sub

    ''' <summary>
    ''' Queues a browser alert for the end of the response, with an optional redirect afterwards.
    ''' The message and URL go between single quotes exactly as given. Every call uses the key
    ''' "show", so a second call in the same request is not registered again.
    ''' </summary>
    Private Sub aMsgBox(ByVal strMsg As String, Optional ByVal strReturnURL As String = "")
        Dim js As New StringBuilder()

        js.Append("alert('" & strMsg & "');")
        If (strReturnURL <> "") Then
            js.Append("window.location='" & strReturnURL & "';")
        End If

        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "show", js.ToString(), True)
    End Sub

    ''' <summary>
    ''' Looks up the entered email and, if a row is found, mails that row's stored password. An
    ''' empty box does nothing. Every outcome except an empty box clears the box and shows one
    ''' alert: sent, not registered, or a general error.
    ''' </summary>
    Protected Sub btnForgotPwd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnForgotPwd.Click

        Dim vEmail As String = txtForgotEMail.Text
        Dim strSQL As String = String.Empty
        Try

            If Not String.IsNullOrEmpty(vEmail) Then
                strSQL = String.Format("SELECT Email,Password FROM tblUsers  Where Email={0}", CommonLogic.SQuote(vEmail))
                Dim rs As IDataReader = DB.GetRS(strSQL)
                If (rs.Read()) Then
                    SendPasswordMail(DB.RSField(rs, "Email"), DB.RSField(rs, "Password"))
                    Me.aMsgBox(MarketingLogic.GetResourceItem("ForgotPwdSent.msg"))
                Else
                    Me.aMsgBox(MarketingLogic.GetResourceItem("ForgotPwdNotRegistered.msg"))
                End If
                txtForgotEMail.Text = ""
                rs = Nothing
            End If

        Catch ex As Exception
            txtForgotEMail.Text = ""
            Me.aMsgBox(MarketingLogic.GetResourceItem("CommonError.msg"))
        End Try



    End Sub

    ''' <summary>
    ''' Fills the "Recover Password" template that is not flagged deleted with the user's email and
    ''' password, then sends it. Any failure is rethrown, so the forgot-password handler turns it
    ''' into its general error alert.
    ''' </summary>
    Private Sub SendPasswordMail(ByVal email As String, ByVal Password As String)
        Dim strEmailTemplate As String = String.Empty
        Dim vSqlString As String
        Dim vSubject As String = String.Empty
        Dim rs As IDataReader
        Dim Sender As String = String.Empty

        Try
            vSqlString = "SELECT * FROM tbl_Master_EmailFormat WHERE [Name]='Recover Password' AND [DelFlg]=False"
            rs = DB.GetRS(vSqlString)
            rs.Read()
            strEmailTemplate = DB.RSField(rs, "Body")
            vSubject = DB.RSField(rs, "Subject")
            Sender = DB.RSField(rs, "Sender")
            rs.Close()
            ' Replaces the template's own Sender column with the value from getMailFrom, so the
            ' stored sender is never used.
            Sender = MarketingLogic.getMailFrom()
            strEmailTemplate = MarketingLogic.ParseEmailFormat(strEmailTemplate, "[__USERID]", email)
            strEmailTemplate = MarketingLogic.ParseEmailFormat(strEmailTemplate, "[__PWD]", Password)
            MarketingLogic.SendMail(Sender, email, vSubject, strEmailTemplate, True, "", "")


        Catch ex As Exception
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Signs an existing user in. The query matches on email and password. The row is then checked
    ''' again in code, with the email compared case-insensitively and the password compared exactly.
    ''' A row that fails this second check gives no message.
    ''' </summary>
    Protected Sub btnSignUp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSignUp.Click
        Dim uname As String = txtUserName.Text
        Dim pwd As String = txtPassword.Text
        Dim sqlst As String = String.Empty
        Try
            ' If either field is empty, the click does nothing and shows no alert.
            If (Not String.IsNullOrEmpty(uname) And Not String.IsNullOrEmpty(pwd)) Then
                sqlst = " SELECT UserID,Email,Password,Roles  FROM tblUsers  WHERE Email=" + CommonLogic.SQuote(uname) + " And Password=" + CommonLogic.SQuote(pwd)
                Dim rs As IDataReader = DB.GetRS(sqlst)
                If (rs.Read()) Then
                    If (DB.RSField(rs, "Email").ToLower() = uname.ToLower() AndAlso DB.RSField(rs, "Password") = pwd) Then
                        Session("UserID") = rs("UserID").ToString()
                        Session("EMail") = rs("Email").ToString()
                        Session("RoleID") = rs("Roles").ToString()
                        Session("Mail.From") = MarketingLogic.getMailFrom()
                        ' The session values are set before the redirect, so Page_Load's UserID
                        ' check sends this user to Home.aspx later. The forms cookie is not
                        ' persistent and is named by UserID.
                        FormsAuthentication.RedirectFromLoginPage(rs("UserID").ToString(), False)
                    End If
                Else
                    Me.aMsgBox(MarketingLogic.GetResourceItem("SignUpError.msg"))
                End If
            End If
        Catch ex As Exception
            Me.aMsgBox(MarketingLogic.GetResourceItem("CommonError.msg"))
        End Try
    End Sub
End Class
