Imports System.Net.Mail
Imports System.Text
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.IO
Imports Marketing.AbsoluteCommon
Imports Marketing.AbsoluteCommon.CommonLogic
Imports Marketing.AbsoluteCommon.MarketingLogic

Partial Public Class SendMail
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' ID of the signed-in user, read from the session on every load; it is stored as CreatedBy or
    ''' ModifiedBy in each tblMail row this page writes.
    ''' </summary>
    Protected UserID As String
    Protected EmailID As String

    Protected Sub Page_Init(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Init

    End Sub

    ''' <summary>
    ''' Sets the title, turns off caching, and sends visitors with no UserID in the session to
    ''' SignUp.aspx. Only the first request resets the draft index, fills the draft tree and
    ''' pre-fills the sender from the "Mail.From" session value, so a postback keeps what the user
    ''' typed.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Title = GetResourceItem("SiteName") & GetResourceItem("SeparatorSymbol") & GetResourceItem("SendMail.title")
        ' These headers, together with an immediate expiry, make the browser fetch the compose
        ' form again instead of showing a stored copy.
        Response.CacheControl = "private"
        Response.Expires = 0
        Response.AddHeader("pragma", "no-cache")

        UserID = CommonLogic.Session("UserID")
        EmailID = CommonLogic.Session("Email")


        If String.IsNullOrEmpty(UserID) Then
            ' Response.Redirect with one argument ends the response, so the code below does not
            ' run for a user who is not signed in.
            Response.Redirect("SignUp.aspx")
        End If

        If (Not Page.IsPostBack) Then
            ' "0" means the form holds a new mail. btnSave_Click inserts a draft when it sees "0"
            ' and otherwise updates the MailID stored here.
            ViewState("Index") = "0"
            loadTree()
            txtSender.Text = CommonLogic.Session("Mail.From")
        End If


    End Sub

#Region "Functions"
    'This Function Displays the MessageBoxes

    Private Sub aMsgBox(ByVal strMsg As String, Optional ByVal strReturnURL As String = "")
        ' Builds a JavaScript alert and, if a return URL is given, a redirect after it. The script
        ' is registered to run when the page loads in the browser.
        Dim sbtemp As New StringBuilder

        sbtemp.Append("alert('" & JsEscape(strMsg) & "');")

        If (strReturnURL <> "") Then
            sbtemp.Append("window.location='" & JsEscape(strReturnURL) & "';")
        End If
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "show", sbtemp.ToString, True)
    End Sub

    ''' <summary>
    ''' Parses a MailID with the invariant culture and the Integer style, which allows surrounding
    ''' white space and a leading sign: " 42 " gives 42. Text such as "4a" raises an exception, and
    ''' every caller catches it.
    ''' </summary>
    Private Shared Function ParseMailID(ByVal value As String) As Long
        Return Long.Parse(value, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Shared Function JsEscape(ByVal value As String) As String
        If value Is Nothing Then
            Return ""
        End If
        ' Backslashes are doubled first so that the backslashes added by the later replacements
        ' are not doubled again. For example, it's becomes it\'s, and "</script>" becomes
        ' "<\/script>", so the text cannot end the enclosing script element. Nothing becomes "".
        Return value.Replace("\", "\\").Replace("'", "\'").Replace(vbCr, "\r").Replace(vbLf, "\n").Replace("</", "<\/")
    End Function

    ''' <summary>
    ''' Empties every input and resets the index to "0", so the next Save inserts a new draft. Any
    ''' error is ignored.
    ''' </summary>
    Protected Sub RefreshForm()

        Try
            txtTo.Text = ""
            txtSubject.Text = ""
            Editor.Text = ""
            txtCC.Value = ""
            txtBCC.Value = ""
            ' "0" selects plain text; SendMailMessage turns this value into IsBodyHtml with CBool.
            rbHTML.SelectedValue = "0"
            ViewState("Index") = "0"
        Catch ex As Exception

        End Try

    End Sub

#End Region

#Region "Events"
    'This Event saves the attachments and sends the Email
    Protected Sub btnSubmit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSubmit.Click
        ' Saves up to five uploads under images/upload, passes their relative paths joined by
        ' commas to SendMailMessage, and then clears the form. An exception here, including one
        ' that SendMailMessage rethrows, is swallowed, and the form keeps its contents.
        Try

            Dim filename As String = String.Empty
            Dim shortFileName As String = String.Empty
            Dim attchmentPath As String = String.Empty

            'Check for Attachments if provided
            If (attachFile.FileName.Length > 0) Then
                ' A file of 512000 bytes or more is skipped silently and is not attached.
                If (attachFile.PostedFile.ContentLength < 512000) Then
                    ' Keeps only the part after the last backslash, and GetFileName then removes
                    ' any forward-slash path. For example, "C:\docs\a.pdf" becomes "a.pdf".
                    shortFileName = Path.GetFileName(attachFile.FileName.Split("\"c)(attachFile.FileName.Split("\"c).Length - 1))
                    filename = "images/upload/" & shortFileName
                    ' Avoids overwriting a file by adding "1" to the front of the name until it is
                    ' free. If a.pdf exists it tries 1a.pdf, then 11a.pdf, and so on.
                    While (File.Exists(Server.MapPath(filename)))
                        shortFileName = "1" & shortFileName
                        filename = "images/upload/" & shortFileName
                    End While
                    attachFile.SaveAs(Server.MapPath(filename))
                    attchmentPath = filename
                End If
            End If

            ' The second to fifth upload controls repeat the same steps and append their paths
            ' after a comma.
            If (attachFile1.FileName.Length > 0) Then
                If (attachFile1.PostedFile.ContentLength < 512000) Then
                    shortFileName = Path.GetFileName(attachFile1.FileName.Split("\"c)(attachFile1.FileName.Split("\"c).Length - 1))
                    filename = "images/upload/" & shortFileName
                    While (File.Exists(Server.MapPath(filename)))
                        shortFileName = "1" & shortFileName
                        filename = "images/upload/" & shortFileName
                    End While
                    attachFile1.SaveAs(Server.MapPath(filename))
                    If (attchmentPath <> "") Then
                        attchmentPath = attchmentPath & "," & filename
                    Else
                        attchmentPath = filename
                    End If
                End If
            End If

            If (attachFile2.FileName.Length > 0) Then
                If (attachFile2.PostedFile.ContentLength < 512000) Then
                    shortFileName = Path.GetFileName(attachFile2.FileName.Split("\"c)(attachFile2.FileName.Split("\"c).Length - 1))
                    filename = "images/upload/" & shortFileName
                    While (File.Exists(Server.MapPath(filename)))
                        shortFileName = "1" & shortFileName
                        filename = "images/upload/" & shortFileName
                    End While
                    attachFile2.SaveAs(Server.MapPath(filename))
                    If (attchmentPath <> "") Then
                        attchmentPath = attchmentPath & "," & filename
                    Else
                        attchmentPath = filename
                    End If
                End If
            End If

            If (attachFile3.FileName.Length > 0) Then
                If (attachFile3.PostedFile.ContentLength < 512000) Then
                    shortFileName = Path.GetFileName(attachFile3.FileName.Split("\"c)(attachFile3.FileName.Split("\"c).Length - 1))
                    filename = "images/upload/" & shortFileName
                    While (File.Exists(Server.MapPath(filename)))
                        shortFileName = "1" & shortFileName
                        filename = "images/upload/" & shortFileName
                    End While
                    attachFile3.SaveAs(Server.MapPath(filename))
                    If (attchmentPath <> "") Then
                        attchmentPath = attchmentPath & "," & filename
                    Else
                        attchmentPath = filename
                    End If
                End If
            End If

            If (attachFile4.FileName.Length > 0) Then
                If (attachFile4.PostedFile.ContentLength < 512000) Then
                    shortFileName = Path.GetFileName(attachFile4.FileName.Split("\"c)(attachFile4.FileName.Split("\"c).Length - 1))
                    filename = "images/upload/" & shortFileName
                    While (File.Exists(Server.MapPath(filename)))
                        shortFileName = "1" & shortFileName
                        filename = "images/upload/" & shortFileName
                    End While
                    attachFile4.SaveAs(Server.MapPath(filename))
                    If (attchmentPath <> "") Then
                        attchmentPath = attchmentPath & "," & filename
                    Else
                        attchmentPath = filename
                    End If
                End If
            End If

            SendMailMessage(attchmentPath)

            ' This is reached only when the send succeeded, because SendMailMessage rethrows any
            ' failure.
            RefreshForm()

        Catch ex As Exception

        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Builds the mail from the sender and To boxes and adds the CC and BCC lists and the saved
    ''' attachments. It sends through the host named by the "SMTPServer" resource and deletes the
    ''' uploaded files whether or not the send worked. Only then does it rethrow a failure, or
    ''' record the mail in tblMail and confirm it.
    ''' </summary>
    Protected Sub SendMailMessage(ByVal attchmentPath As String)


        Dim objMail As New MailMessage()
        Dim bcc As String = String.Empty
        Dim cc As String = String.Empty
        Dim strInvalid As String = String.Empty
        Dim invalidEmail As New StringBuilder()

        Dim strQuery As String = String.Empty
        Dim sendError As Exception = Nothing
        ' A stored name holds no "/", so only a comma before "images/upload/" separates two paths.
        Dim attachments As String() = RegularExpressions.Regex.Split(attchmentPath, ",(?=images/upload/)")

        Try

            ' An address format error is held in sendError rather than thrown. objMail then stays
            ' the empty message from above, no send is tried, and the uploaded files are still
            ' deleted before the error surfaces.
            Try
                objMail = New MailMessage(txtSender.Text, txtTo.Text)
            Catch ex As FormatException
                sendError = ex
            End Try

            ' CBool("0") is False and any other number is True; text that is not a number throws,
            ' and the outer handler catches it.
            objMail.IsBodyHtml = CBool(rbHTML.SelectedValue)
            objMail.Subject = txtSubject.Text
            objMail.Body = Editor.Text

            bcc = txtBCC.Value
            If (bcc.Length > 0) Then
                For Each id As String In bcc.Split(","c, ";"c)
                    If ValidateEmail(id) Then
                        objMail.Bcc.Add(New MailAddress(id))
                    Else
                        invalidEmail.Append(id & "; ")
                    End If
                Next

            End If

            cc = txtCC.Value
            If (cc.Length > 0) Then
                For Each id As String In cc.Split(","c, ";"c)
                    If ValidateEmail(id) Then
                        objMail.CC.Add(New MailAddress(id))
                    Else
                        invalidEmail.Append(id & "; ")
                    End If
                Next
            End If

            ' Regex.Split of an empty string gives one empty entry, which is why empty entries are
            ' skipped. For example, "images/upload/a,b.pdf,images/upload/c.pdf" splits into
            ' "images/upload/a,b.pdf" and "images/upload/c.pdf".
            For Each attach As String In attachments
                If (attach <> "") Then
                    Dim attachment As Attachment = New Attachment(Server.MapPath(attach))
                    objMail.Attachments.Add(attachment)
                End If
            Next

            Dim smtpServer As New SmtpClient(GetResourceItem("SMTPServer"))

            Try
                ' The send is skipped when the constructor failed, and a send exception is kept so
                ' the cleanup below runs first.
                If sendError Is Nothing Then smtpServer.Send(objMail)
            Catch ex As Exception
                sendError = ex
            End Try

            ' Disposing the message releases the open attachment files so the File.Delete calls
            ' below can remove them.
            objMail.Dispose()

            For Each attach As String In attachments
                If (attach <> "") Then
                    File.Delete(Server.MapPath(attach))
                End If
            Next
            ' The mail is recorded in tblMail only after a successful send.
            If sendError IsNot Nothing Then Throw sendError

            strQuery = " INSERT INTO tblMail([To],[CC],[BCC],[Subject],[Body],[Sender],[IsHTML],[CreatedBy]) VALUES  (" & SQuote(txtTo.Text) & "," & SQuote(txtCC.Value) & ", " & SQuote(txtBCC.Value) & ",  " & SQuote(txtSubject.Text) & ", " & SQuote(Editor.Text) & "," & SQuote(txtSender.Text) & ", " & SQuote(rbHTML.SelectedValue) & "," & SQuote(UserID) & " ) "

            DB.ExecuteSQL(strQuery)

            If (invalidEmail.ToString <> "") Then
                ' Left removes the final "; ". For example, "x; y; " becomes "x; y".
                strInvalid = Left(invalidEmail.ToString, invalidEmail.Length - 2)
                aMsgBox(GetResourceItem("SendMail.msg") & "<br/> These are the invalid email " & strInvalid)
            Else
                aMsgBox(GetResourceItem("SendMail.msg"))
            End If

        Catch ex As Exception
            aMsgBox(GetResourceItem("CommonError.msg"))
            ' Rethrows so that btnSubmit_Click skips RefreshForm and the user's input stays in the
            ' form.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' When the index is "0" it inserts a draft with IsDraft true; otherwise it updates the row
    ''' whose MailID is in the ViewState. Afterwards it reloads the tree and clears the form, which
    ''' sets the index back to "0".
    ''' </summary>
    Protected Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click

        Dim strQuery As String = String.Empty

        Try

            If ViewState("Index") = "0" Then

                strQuery = " INSERT INTO tblMail([To],CC,BCC,Subject,Body,Sender,IsHTML,IsDraft,CreatedBy) VALUES  (" & SQuote(txtTo.Text) & "," & SQuote(txtCC.Value) & ", " & SQuote(txtBCC.Value) & ",  " & SQuote(txtSubject.Text) & ", " & SQuote(Editor.Text) & "," & SQuote(txtSender.Text) & ", " & SQuote(rbHTML.SelectedValue) & ",true, " & SQuote(UserID) & " ) "

                DB.ExecuteSQL(strQuery)

                aMsgBox(GetResourceItem("MailSave.msg"))
            Else

                ' ParseMailID turns the stored index into a number and writes it back in invariant
                ' form, so only an integer goes into the WHERE clause. ModifiedDt is the server
                ' time formatted in the current culture.
                strQuery = " UPDATE tblMail SET [To] = " & SQuote(txtTo.Text) & ",CC= " & SQuote(txtCC.Value) & ",BCC= " & SQuote(txtBCC.Value) & ", " & _
                            " Subject= " & SQuote(txtSubject.Text) & ", Body= " & SQuote(Editor.Text) & "," & _
                            " Sender= " & SQuote(txtSender.Text) & "," & _
                            " IsHTML= " & SQuote(rbHTML.SelectedValue) & ",ModifiedBy= " & SQuote(UserID) & ",ModifiedDt=" & SQuote(DateTime.Now.ToString()) & "  WHERE [MailID]=" & ParseMailID(CStr(ViewState("Index"))).ToString(System.Globalization.CultureInfo.InvariantCulture)


                DB.ExecuteSQL(strQuery)
                aMsgBox(GetResourceItem("MailUpdate.msg"))


            End If

            loadTree()
            RefreshForm()

        Catch ex As Exception
            aMsgBox(GetResourceItem("CommonError.msg"))
        End Try
    End Sub

#Region "Drafts"

    ''' <summary>
    ''' Rebuilds the tree from drafts that are not deleted, sorted by subject. Each node shows the
    ''' subject and carries the MailID as its value. On an error the tree stays empty or partly
    ''' filled.
    ''' </summary>
    Protected Sub loadTree()

        Dim strSQL As String = String.Empty
        Try
            treeMain.Nodes.Clear()

            strSQL = "SELECT [MailID],Subject FROM tblMail WHERE DelFlg =False AND IsDraft=True ORDER BY Subject ASC"
            Dim dsTopic As DataSet = DB.GetDS(strSQL, False)
            Dim Node As TreeNode
            For Each row As DataRow In dsTopic.Tables(0).Rows
                Node = New TreeNode()
                Node.Text = DB.RowField(row, "Subject")
                Node.Value = DB.RowField(row, "MailID")
                treeMain.Nodes.Add(Node)
            Next
            dsTopic.Dispose()
        Catch ex As Exception

        End Try
    End Sub


    Protected Sub treeMain_SelectedNodeChanged(sender As Object, e As EventArgs) Handles treeMain.SelectedNodeChanged
        Try
            ' Storing the MailID here makes a later Save update this draft instead of inserting a
            ' new one.
            ViewState("Index") = treeMain.SelectedNode.Value
            getTopicDetails(CStr(ViewState("Index")))
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Loads one draft that is not deleted into the form and relabels the Save button "Update". If
    ''' no row matches, the form is left unchanged.
    ''' </summary>
    Protected Sub getTopicDetails(ByVal iden As String)

        Dim strQuery As String = String.Empty
        Try
            strQuery = "SELECT [To],CC,BCC,Subject,Body,Sender,IsHTML FROM tblMail WHERE DelFlg=False AND [MailID]=" & ParseMailID(iden).ToString(System.Globalization.CultureInfo.InvariantCulture)
            Dim drCur As IDataReader = DB.GetRS(strQuery)
            If drCur.Read Then
                txtTo.Text = DB.RSField(drCur, "To")
                txtCC.Value = DB.RSField(drCur, "CC")
                txtBCC.Value = DB.RSField(drCur, "BCC")
                txtSubject.Text = DB.RSField(drCur, "Subject")
                Editor.Text = DB.RSField(drCur, "Body")
                txtSender.Text = DB.RSField(drCur, "Sender")
                ' If the stored value matches no list item, SelectedValue throws, the error is
                ' swallowed, and the button label stays as it was.
                rbHTML.SelectedValue = DB.RSField(drCur, "IsHTML")
                btnSave.Text = "Update"
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region

End Class
