' Lets a signed-in user write a quotation email, send it over SMTP with up to five uploaded
' attachments, and keep reusable templates in tbl_Master_Quotation that are listed in a tree. On
' sending, btnSubmit_Click saves each upload through SaveAttachment and passes the comma-joined
' paths to SendQuotation. SendQuotation builds and sends the message, then deletes the stored
' files; only if it returns normally is the mail logged to tblQuotation. ViewState("Index") holds
' the selected template's ID, with "0" meaning none, and btnSave_Click inserts or updates based on
' it. A cid query value loads that client's address into the To box and locks it.
Imports System.Collections.Generic
Imports System.IO
Imports System.Net.Mail
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Marketing.AbsoluteCommon
Imports Marketing.AbsoluteCommon.MarketingLogic


Partial Public Class Quotation
    Inherits System.Web.UI.Page
    Protected UserID As String
    Protected EmailID As String
    Protected CustID As String
    ''' <summary>
    ''' Maps each stored relative path to the file name the client uploaded. SaveAttachment fills it
    ''' and SendQuotation reads it during the same request, since a new page instance is created for
    ''' every request.
    ''' </summary>
    Private ReadOnly attachmentNames As New Dictionary(Of String, String)

    ''' <summary>
    ''' Saves the upload under images/upload with a 32-digit hex GUID name and no extension, so two
    ''' uploads with the same name never overwrite each other. It returns the relative path, which
    ''' SendQuotation maps again to attach and then delete the file.
    ''' </summary>
    Private Function SaveAttachment(upload As FileUpload) As String
        ' GetFileName drops any directory part the browser sent, so only the bare name is kept for
        ' the attachment.
        Dim originalName As String = System.IO.Path.GetFileName(upload.FileName)
        Dim storedPath As String = "images/upload/" + Guid.NewGuid().ToString("N")
        upload.SaveAs(Server.MapPath(storedPath))
        attachmentNames(storedPath) = originalName
        Return storedPath
    End Function

    Protected Sub Page_Init(sender As Object, e As System.EventArgs) Handles Me.Init
    End Sub

    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Me.Title = GetResourceItem("SiteName") & GetResourceItem("SeparatorSymbol") & GetResourceItem("Quotation.title")
        ' These cache headers make the browser fetch the form fresh instead of showing a stored
        ' copy.
        Response.CacheControl = "private"
        Response.Expires = 0
        Response.AddHeader("pragma", "no-cache")
        Try
            UserID = CommonLogic.Session("UserID")
            EmailID = CommonLogic.Session("Email")
            CustID = CommonLogic.QueryString("cid")
            If String.IsNullOrEmpty(UserID) Then
                Response.Redirect("SignUp.aspx")
            End If
            If Not Page.IsPostBack Then
                ' "0" means no template is selected, so the next btnSave_Click inserts instead of
                ' updating.
                ViewState("Index") = "0"
                loadTree()
                txtSender.Text = CommonLogic.Session("Mail.From")
            End If
            ' This runs on every request, postbacks included, so the To box is reloaded from the
            ' client record each time.
            If Not String.IsNullOrEmpty(CustID) Then
                getQuotation()
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Queues a JavaScript alert, and optionally a redirect, through ScriptManager so it also runs
    ''' after a partial postback.
    ''' </summary>
    Private Sub aMsgBox(ByVal strMsg As String, Optional ByVal strReturnURL As String = "")

        Dim sb As New System.Text.StringBuilder

        sb.Append("alert('" + strMsg + "');")

        If Not strReturnURL = "" Then
            sb.Append("window.location='" & strReturnURL & "';")
        End If

        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "show", sb.ToString(), True)

    End Sub
    Protected Sub getQuotation()
        Dim strPSSQL As String = String.Empty
        Try
            ' Integer.Parse throws on a non-numeric cid; the Catch then leaves the form unlocked.
            strPSSQL = "SELECT Email FROM tblClient WHERE ClientID=" & Integer.Parse(CustID)
            Dim dtClient As IDataReader = DB.GetRS(strPSSQL)
            If dtClient.Read() Then
                txtTo.Text = DB.RSField(dtClient, "Email")
                ' With a client loaded, the recipient is fixed and saving as a template is turned
                ' off, leaving only sending.
                txtTo.Enabled = False
                btnSave.Enabled = False
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Clears the compose fields and sets Index back to "0", so the next save creates a new
    ''' template. The sender box is left as it was.
    ''' </summary>
    Protected Sub RefreshForm()
        Try
            txtTo.Text = ""
            txtCC.Value = ""
            txtBCC.Value = ""
            txtSubject.Text = ""
            Editor.Text = ""
            rbHTML.SelectedValue = "0"
            ViewState("Index") = "0"
        Catch ex As Exception
        End Try
    End Sub

    Protected Sub btnSubmit_Click(sender As Object, e As EventArgs) Handles btnSubmit.Click
        Dim strPSSQL As String = String.Empty
        Try
            ' The length limits are checked before any upload is written to disk.
            If txtCC.Value.Length > 1024 Then
                aMsgBox("CC should not be more than 1024 characers.")
                Exit Sub
            End If
            If txtBCC.Value.Length > 1024 Then
                aMsgBox("BCC should not be more than 1024 characers.")
                Exit Sub
            End If
            Dim attString As String = String.Empty
            Dim path As String = String.Empty
            ' A slot is used only when a file was chosen and is under 512000 bytes; larger files
            ' are skipped without a message. For example, files in the first and third slots give
            ' "images/upload/<guid1>,images/upload/<guid2>".
            If attachFile.FileName.Length > 0 AndAlso attachFile.PostedFile.ContentLength < 512000 Then
                path = SaveAttachment(attachFile)
                attString = path
            End If
            If attachFile1.FileName.Length > 0 AndAlso attachFile1.PostedFile.ContentLength < 512000 Then
                path = SaveAttachment(attachFile1)
                If attString <> "" Then
                    attString = attString + "," + path
                Else
                    attString = path
                End If
            End If
            If attachFile2.FileName.Length > 0 AndAlso attachFile2.PostedFile.ContentLength < 512000 Then
                path = SaveAttachment(attachFile2)
                If attString <> "" Then
                    attString = attString + "," + path
                Else
                    attString = path
                End If
            End If
            If attachFile3.FileName.Length > 0 AndAlso attachFile3.PostedFile.ContentLength < 512000 Then
                path = SaveAttachment(attachFile3)
                If attString <> "" Then
                    attString = attString + "," + path
                Else
                    attString = path
                End If
            End If
            If attachFile4.FileName.Length > 0 AndAlso attachFile4.PostedFile.ContentLength < 512000 Then
                path = SaveAttachment(attachFile4)
                If attString <> "" Then
                    attString = attString + "," + path
                Else
                    attString = path
                End If
            End If
            ' SendQuotation throws when the mail did not go out, so the log insert below is skipped.
            SendQuotation(attString)
            ' The IsHTML value is inserted without quotes, taken straight from rbHTML, which
            ' SendQuotation also converts with CBool.
            strPSSQL = " INSERT INTO tblQuotation([To],[CC],[BCC],[Subject],[Body],[Sender],[IsHTML],[CreatedBy]) VALUES( " & CommonLogic.SQuote(txtTo.Text) & "," & CommonLogic.SQuote(txtCC.Value) & ", " & CommonLogic.SQuote(txtBCC.Value) & ", " & CommonLogic.SQuote(txtSubject.Text) & ", " & CommonLogic.SQuote(Editor.Text) & "," & CommonLogic.SQuote(txtSender.Text) & ",  " & rbHTML.SelectedValue & ", " & CommonLogic.SQuote(UserID) & " )"
            DB.ExecuteSQL(strPSSQL)
            RefreshForm()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Any failure shows the common error alert and is rethrown to the caller. The stored files are
    ''' deleted whether or not the send succeeds.
    ''' </summary>
    Protected Sub SendQuotation(attchmentPath As String)
        Try
            Dim msg As System.Net.Mail.MailMessage
            ' If the sender or To address has a bad format, the FormatException is held. The blank
            ' default message is kept, so attachments are still processed and the files cleaned
            ' up, but nothing is sent.
            msg = New System.Net.Mail.MailMessage
            Dim ccStr As String = String.Empty
            Dim bccStr As String = String.Empty
            Dim sendError As Exception = Nothing
            Try
                msg = New MailMessage(txtSender.Text, txtTo.Text)
            Catch fEx As FormatException
                sendError = fEx
            End Try
            ' CBool turns "0" into False and "1" into True.
            msg.IsBodyHtml = CBool(rbHTML.SelectedValue)
            msg.Subject = txtSubject.Text
            msg.Body = Editor.Text
            ' Entries of the BCC and CC boxes are split on comma or semicolon, and any that fail
            ' ValidateEmail are dropped without notice.
            bccStr = txtBCC.Value
            If bccStr.Length > 0 Then
                ' Both comma and semicolon separate addresses. Empty entries from a trailing
                ' separator also go to ValidateEmail.
                For Each bccm As String In bccStr.Split(","c, ";"c)
                    Dim chkEmail As Boolean = MarketingLogic.ValidateEmail(bccm)
                    If chkEmail Then
                        msg.Bcc.Add(New MailAddress(bccm))
                    End If
                Next
            End If

            ccStr = txtCC.Value
            If ccStr.Length > 0 Then
                For Each ccm As String In ccStr.Split(","c, ";"c)
                    Dim chkEmail As Boolean = MarketingLogic.ValidateEmail(ccm)
                    If chkEmail Then
                        msg.CC.Add(New MailAddress(ccm))
                    End If
                Next
            End If

            ' The paths come from btnSubmit_Click joined by commas; empty entries, such as when
            ' there are no uploads, are skipped.
            For Each filePath As String In attchmentPath.Split(","c, ";"c)
                If filePath <> "" Then

                    Dim attachment As System.Net.Mail.Attachment = New System.Net.Mail.Attachment(Server.MapPath(filePath))
                    Dim attachmentName As String = Nothing
                    ' The display name falls back to the GUID file name when no original name was
                    ' recorded.
                    If attachmentNames.TryGetValue(filePath, attachmentName) AndAlso Not String.IsNullOrEmpty(attachmentName) Then
                        attachment.Name = attachmentName
                    End If
                    msg.Attachments.Add(attachment)
                End If
            Next
            ' The SMTP host name is read from a resource item.
            Dim client As System.Net.Mail.SmtpClient = New System.Net.Mail.SmtpClient(MarketingLogic.GetResourceItem("SMTPServer"))
            Try
                ' A rejected address or send is kept until the stored files are deleted, then thrown.
                If sendError Is Nothing Then client.Send(msg)
            Catch inEx As Exception
                sendError = inEx
            End Try
            ' Disposing the message closes the attachment file streams, and this has to happen
            ' before the files below are deleted.
            msg.Dispose()
            For Each filePath As String In attchmentPath.Split(","c, ";"c)
                If filePath <> "" Then
                    File.Delete(Server.MapPath(filePath))
                End If
            Next
            ' The held error is raised only after cleanup, so the success alert is shown only when
            ' the mail was sent.
            If sendError IsNot Nothing Then Throw sendError
            aMsgBox(MarketingLogic.GetResourceItem("QuotationSend.msg"))
        Catch ex As Exception
            aMsgBox(MarketingLogic.GetResourceItem("CommonError.msg"))
            Throw
        End Try
    End Sub
    Protected Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim strPSSQL As String = String.Empty
        Try
            If txtCC.Value.Length > 1024 Then
                aMsgBox("CC should not be more than 1024 characers.")
                Exit Sub
            End If
            If txtBCC.Value.Length > 1024 Then
                aMsgBox("BCC should not be more than 1024 characers.")
                Exit Sub
            End If
            ' "0" inserts a new template; any other value is the QuotationID of the template
            ' picked in the tree, which is then updated.
            If ViewState("Index") = "0" Then
                strPSSQL = " INSERT INTO tbl_Master_Quotation(To,CC,BCC,Subject,Body,Sender,IsHTML,CreatedBy) VALUES( " & CommonLogic.SQuote(txtTo.Text) & "," & CommonLogic.SQuote(txtCC.Value) & "," & CommonLogic.SQuote(txtBCC.Value) & " , " & CommonLogic.SQuote(txtSubject.Text) & "," & CommonLogic.SQuote(Editor.Text) & "," & CommonLogic.SQuote(txtSender.Text) & ",  " & rbHTML.SelectedValue & "," & CommonLogic.SQuote(UserID) & " ) "
                DB.ExecuteSQL(strPSSQL)
                aMsgBox(MarketingLogic.GetResourceItem("CreateQuotation.msg"))
            Else
                ' ModifiedDt is written as the server's local time, converted to a string.
                strPSSQL = " UPDATE tbl_Master_Quotation SET To= " & CommonLogic.SQuote(txtTo.Text) & ",CC= " & CommonLogic.SQuote(txtCC.Value) & ", " & " BCC= " & CommonLogic.SQuote(txtBCC.Value) & ",Subject= " & CommonLogic.SQuote(txtSubject.Text) & ", Body= " & CommonLogic.SQuote(Editor.Text) & "," & " Sender= " & CommonLogic.SQuote(txtSender.Text) & ",IsHTML= " & rbHTML.SelectedValue & "," & " ModifiedBy=" & CommonLogic.SQuote(UserID) & ",ModifiedDt=" & CommonLogic.SQuote(DateTime.Now.ToString()) & " WHERE [QuotationID]=" & Integer.Parse(ViewState("Index").ToString())
                DB.ExecuteSQL(strPSSQL)
                aMsgBox(MarketingLogic.GetResourceItem("QuotationUpdate.msg"))
            End If
            ' The tree is reloaded to show the new or changed subject. RefreshForm then sets Index
            ' back to "0", so a later save inserts again.
            loadTree()
            RefreshForm()
        Catch ex As Exception
        End Try
    End Sub

    Protected Sub loadTree()
        Dim strPSSQL As String = String.Empty
        Try
            treeMain.Nodes.Clear()
            ' Only templates not flagged as deleted are listed, newest first. Each node's text is
            ' the subject and its value is the ID.
            strPSSQL = "SELECT [QuotationID],Subject FROM tbl_Master_Quotation WHERE DelFlg=False ORDER BY CreatedDt DESC"
            Dim ds As DataSet = DB.GetDS(strPSSQL, False)
            For Each dr As DataRow In ds.Tables(0).Rows
                Dim tNode As New TreeNode
                tNode.Text = DB.RowField(dr, "Subject")
                tNode.Value = DB.RowField(dr, "QuotationID")
                treeMain.Nodes.Add(tNode)
            Next
            ds.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Protected Sub treeMain_SelectedNodeChanged(sender As Object, e As EventArgs) Handles treeMain.SelectedNodeChanged
        Try
            ' Storing the node's ID makes the next save update that template.
            ViewState("Index") = treeMain.SelectedNode.Value
            getTopicDetails(ViewState("Index").ToString)
        Catch ex As Exception
        End Try
    End Sub

    Protected Sub getTopicDetails(iden As String)
        Dim strPSSQL As String = String.Empty
        Try
            ' Integer.Parse rejects a non-numeric node value before it reaches the query text.
            strPSSQL = "SELECT QuotationID,To,CC,BCC,Subject,Body,Sender,IsHTML FROM tbl_Master_Quotation WHERE DelFlg=False AND [QuotationID]=" & Integer.Parse(iden)
            Dim drQuotation As IDataReader = DB.GetRS(strPSSQL)
            If drQuotation.Read() Then
                txtTo.Text = DB.RSField(drQuotation, "To")
                txtCC.Value = DB.RSField(drQuotation, "CC")
                txtBCC.Value = DB.RSField(drQuotation, "BCC")
                txtSubject.Text = DB.RSField(drQuotation, "Subject")
                Editor.Text = DB.RSField(drQuotation, "Body")
                txtSender.Text = DB.RSField(drQuotation, "Sender")
                ' The stored IsHTML value must match one of the radio items' values.
                rbHTML.SelectedValue = DB.RSField(drQuotation, "IsHTML")
                ' RefreshForm does not set this caption back.
                btnSave.Text = "Update Quotation"
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
