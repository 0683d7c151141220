Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports System.Data.sqltypes
Imports System.Text
Imports System.Web
Imports System.Web.Caching
Imports System.Web.HttpServerUtility
Imports System.Web.UI
Imports System.Web.UI.Page
Imports System.Net.Mail
Imports System.Web.UI.WebControls
Imports Marketing.AbsoluteCommon

Partial Public Class Newsletter
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Read from the session on every request. An empty value sends the user to SignUp.aspx, and
    ''' the value is stored as CreatedBy on each newsletter row.
    ''' </summary>
    Protected UserID As String
    Protected EmailID As String

    Protected Sub Page_Init(sender As Object, e As EventArgs) Handles Me.Init

    End Sub

    ''' <summary>
    ''' Sets the page title from three resource items and turns off response caching. On the first
    ''' request only, it marks the form as a new draft, fills the draft tree and prefills the sender
    ''' from the session.
    ''' </summary>
    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Title = MarketingLogic.GetResourceItem("SiteName") & MarketingLogic.GetResourceItem("SeparatorSymbol") & MarketingLogic.GetResourceItem("NewsLetter.title")
        ' These three headers keep browsers and proxies from serving a stored copy of the compose
        ' form.
        Response.CacheControl = "private"
        Response.Expires = 0
        Response.AddHeader("pragma", "no-cache")
        UserID = CommonLogic.Session("UserID")
        EmailID = CommonLogic.Session("Email")


        If Not Page.IsPostBack Then
            ' "0" means no saved draft is selected. btnSave_Click inserts a new row for "0" and
            ' otherwise updates the row whose ID is held here.
            ViewState.Add("Index", "0")
            Call loadTree()
            txtSender.Text = CommonLogic.Session("Mail.From")

        End If


        ' This check runs on postbacks too. It comes after the first-request setup, so that setup
        ' still runs before the redirect.
        If String.IsNullOrEmpty(UserID) Then
            Response.Redirect("SignUp.aspx")
        End If


    End Sub

    ''' <summary>
    ''' Sends a JavaScript alert, and an optional navigation, to run once the page loads in the
    ''' browser. The message is placed as is between single quotes.
    ''' </summary>
    Private Sub aMsgBox(ByVal strMsg As String, Optional ByVal strReturnURL As String = "")
        Dim strScript As New StringBuilder
        strScript.Append("alert('" & strMsg & "');")

        If strReturnURL <> "" Then
            strScript.Append("window.location='" & strReturnURL & "';")
        End If

        'Echo this to client
        ScriptManager.RegisterStartupScript(Me, Me.GetType, "show", strScript.ToString, True)

    End Sub

    ''' <summary>
    ''' Clears the compose fields and resets Index to "0", so the next save inserts a new draft.
    ''' txtSender is left as it is, and any exception is swallowed.
    ''' </summary>
    Protected Sub RefreshForm()
        Try

            txtSubject.Text = ""
            Editor.Text = ""
            txtCC.Text = ""
            txtBCC.Text = ""
            rbHTML.SelectedValue = "0"
            ViewState("Index") = "0"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Saves up to five uploads to temporary storage, passes their joined paths to SendMail, then
    ''' clears the form. A file of 512000 bytes or more is skipped without notice.
    ''' </summary>
    Protected Sub btnSubmit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSubmit.Click

        Dim fileName = String.Empty
        Dim filepath = String.Empty
        Dim path = String.Empty

        If (attachFile.FileName.Length > 0 AndAlso attachFile.PostedFile.ContentLength < 512000) Then
            ' Keeps only the text after the last backslash. For example, "C:\docs\a.pdf" gives
            ' "a.pdf".
            fileName = attachFile.FileName.Split("\")(attachFile.FileName.Split("\").Length - 1)
            filepath = SaveAttachment(attachFile, fileName)
            path = filepath
        End If
        If (attachFile1.FileName.Length > 0 AndAlso attachFile1.PostedFile.ContentLength < 512000) Then
            fileName = attachFile1.FileName.Split("\")(attachFile1.FileName.Split("\").Length - 1)
            filepath = SaveAttachment(attachFile1, fileName)

            ' Paths are joined with commas. For example, two uploads give
            ' "<temp>\<guid1>\a.pdf,<temp>\<guid2>\b.pdf".
            If path <> "" Then
                path = path & "," & filepath
            Else
                path = filepath
            End If

        End If
        If (attachFile2.FileName.Length > 0 AndAlso attachFile2.PostedFile.ContentLength < 512000) Then
            fileName = attachFile2.FileName.Split("\")(attachFile2.FileName.Split("\").Length - 1)
            filepath = SaveAttachment(attachFile2, fileName)
            If path <> "" Then
                path = path & "," & filepath
            Else
                path = filepath
            End If
        End If
        If (attachFile3.FileName.Length > 0 AndAlso attachFile3.PostedFile.ContentLength < 512000) Then
            fileName = attachFile3.FileName.Split("\")(attachFile3.FileName.Split("\").Length - 1)
            filepath = SaveAttachment(attachFile3, fileName)
            If path <> "" Then
                path = path & "," & filepath
            Else
                path = filepath
            End If
        End If
        If (attachFile4.FileName.Length > 0 AndAlso attachFile4.PostedFile.ContentLength < 512000) Then
            fileName = attachFile4.FileName.Split("\")(attachFile4.FileName.Split("\").Length - 1)
            filepath = SaveAttachment(attachFile4, fileName)
            If path <> "" Then
                path = path & "," & filepath
            Else
                path = filepath
            End If
        End If

        ' path is an empty string when no upload was accepted.
        Me.SendMail(path)

        Call RefreshForm()

    End Sub

    ''' <summary>
    ''' Each upload gets its own new GUID-named folder under the temp path, so two fields with the
    ''' same file name don't overwrite each other. The returned full path starts with the temp path,
    ''' and SendMail's split depends on that.
    ''' </summary>
    Private Function SaveAttachment(ByVal upload As FileUpload, ByVal fileName As String) As String
        Dim folder As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Dim target As String = System.IO.Path.Combine(folder, System.IO.Path.GetFileName(fileName))
        upload.SaveAs(target)
        Return target
    End Function

    ''' <summary>
    ''' Sends one separate message to each active subscriber, with the same subject, body and
    ''' attachments in each. Each successful send is logged as a row in tblNewsletter. The temp
    ''' files and their folders are deleted afterwards. A failed recipient is skipped, and one error
    ''' alert is shown at the end.
    ''' </summary>
    Protected Sub SendMail(ByVal attchmentPath As String)
        Dim SQL As String = String.Empty
        Dim xEmail As String = String.Empty
        Dim sendFailed As Boolean = False
        ' Stays True until a send succeeds, so the CC and BCC lists receive the newsletter once
        ' rather than once per subscriber. If the first sends fail, the next message still carries
        ' them.
        Dim firstMail As Boolean = True
        ' A stored name holds no "/", so only a comma before the temp folder separates two paths.
        Dim attachments As String() = RegularExpressions.Regex.Split(attchmentPath, ",(?=" & RegularExpressions.Regex.Escape(System.IO.Path.GetTempPath()) & ")")


        Try
            ' DISTINCT keeps an address listed twice from getting two copies, and DelFlg = False
            ' leaves out removed subscribers.
            Using RSMail = DB.GetRS("Select DISTINCT Email FROM tbl_Newsletter_Subscriber WHERE DelFlg = False")
                While RSMail.Read
                    Dim objMail As New System.Net.Mail.MailMessage
                    Dim strBCC As String = String.Empty
                    Dim strCC As String = String.Empty

                    ' If the sender or subscriber address is malformed, objMail stays the empty
                    ' message created above. It has no sender or recipient, so Send throws and
                    ' that subscriber counts as failed.
                    Try
                        xEmail = DB.RSField(RSMail, "Email")
                        objMail = New MailMessage(txtSender.Text, DB.RSField(RSMail, "Email"))
                    Catch Frmex As System.FormatException

                    End Try


                    ' The string value converts to Boolean under VB rules. For example, "0" gives
                    ' False.
                    objMail.IsBodyHtml = rbHTML.SelectedValue
                    objMail.Subject = txtSubject.Text
                    objMail.Body = Editor.Text

                    strBCC = txtBCC.Text
                    If (strBCC.Length > 0 AndAlso firstMail) Then
                        For Each bccAddress As String In strBCC.Split(","c, ";"c)
                            objMail.Bcc.Add(New MailAddress(bccAddress))
                        Next
                    End If
                    strCC = txtCC.Text
                    If (strCC.Length > 0 AndAlso firstMail) Then
                        For Each ccAddress As String In strCC.Split(","c, ";"c)
                            objMail.CC.Add(New MailAddress(ccAddress))
                        Next
                    End If


                    ' Each message opens its own Attachment objects. With no uploads, the split
                    ' yields one empty string, which is skipped.
                    For Each strAttchmnt As String In attachments
                        If strAttchmnt <> "" Then
                            Dim attachment As System.Net.Mail.Attachment
                            attachment = New System.Net.Mail.Attachment(strAttchmnt)
                            objMail.Attachments.Add(attachment)
                        End If
                    Next


                    ' Sends through an SMTP server on the local machine at the default port.
                    Dim smtp As System.Net.Mail.SmtpClient = New SmtpClient("127.0.0.1")
                    Try
                        smtp.Send(objMail)
                    Catch smtpEx As Exception
                        ' The failed recipient gets no log row. Disposing the message still
                        ' releases its attachment file handles.
                        sendFailed = True
                        objMail.Dispose()
                        Continue While
                    End Try
                    ' Disposing the message also disposes its attachments, which frees the temp
                    ' files for deletion below.
                    objMail.Dispose()
                    firstMail = False

                    ' Every value passes through CommonLogic.SQuote. [To] records the single
                    ' subscriber, while CC and BCC store the form text even when those lists were
                    ' not sent on this message.
                    SQL = " INSERT INTO tblNewsletter([Subject],[Body],[Sender],[To],[CC],[BCC],[IsHTML],[CreatedBy]) VALUES  (" &
                          CommonLogic.SQuote(txtSubject.Text) & ", " &
                          CommonLogic.SQuote(Editor.Text) & "," &
                          CommonLogic.SQuote(txtSender.Text) & ", " &
                          CommonLogic.SQuote(xEmail) & "," &
                          CommonLogic.SQuote(txtCC.Text) & ", " &
                          CommonLogic.SQuote(txtBCC.Text) & ",  " &
                          CommonLogic.SQuote(rbHTML.SelectedValue) & ", " &
                          CommonLogic.SQuote(UserID) + " ) "

                    DB.ExecuteSQL(SQL)


                End While

                ' Each file sits alone in its GUID folder, so after the file is deleted the folder
                ' is empty and the non-recursive Directory.Delete can remove it.
                For Each strAttchmnt As String In attachments
                    If strAttchmnt <> "" Then
                        File.Delete(strAttchmnt)
                        Directory.Delete(System.IO.Path.GetDirectoryName(strAttchmnt))
                    End If
                Next
                ' One alert is shown, however many recipients failed.
                If sendFailed Then aMsgBox(MarketingLogic.GetResourceItem("CommonError.msg"))
            End Using
        Catch ex As Exception
            ' Any other exception shows the error and cleans up. File.Exists covers files that
            ' were already deleted before the failure.
            aMsgBox(MarketingLogic.GetResourceItem("CommonError.msg"))
            For Each strAttchmnt As String In attachments
                If strAttchmnt <> "" AndAlso File.Exists(strAttchmnt) Then
                    File.Delete(strAttchmnt)
                    Directory.Delete(System.IO.Path.GetDirectoryName(strAttchmnt))
                End If
            Next
        End Try
    End Sub

    ''' <summary>
    ''' When Index is "0", inserts a new row with IsDraft set to True. Otherwise it updates the row
    ''' with that ID. It then reloads the tree and clears the form, which resets Index, so a later
    ''' save creates a new draft. Exceptions are swallowed, so a failed save shows no message.
    ''' </summary>
    Protected Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Dim SQL As String = String.Empty
        Try
            If ViewState("Index") = "0" Then
                SQL = " INSERT INTO tblNewsletter(Subject,Body,Sender,CC,BCC,IsHTML,IsDraft,CreatedBy) VALUES  (" &
                       CommonLogic.SQuote(txtSubject.Text) & ", " &
                       CommonLogic.SQuote(Editor.Text) & "," &
                       CommonLogic.SQuote(txtSender.Text) & ", " &
                       CommonLogic.SQuote(txtCC.Text) & ", " &
                       CommonLogic.SQuote(txtBCC.Text) & ",  " &
                       CommonLogic.SQuote(rbHTML.SelectedValue) & ",True, " &
                       CommonLogic.SQuote(UserID) & " ) "
                DB.ExecuteSQL(SQL)
                Call aMsgBox(MarketingLogic.GetResourceItem("NewsletterSave.msg"))
            Else
                ' CInt makes the WHERE clause use a number. A non-numeric Index throws and is
                ' swallowed by the Catch.
                SQL = " UPDATE tblNewsletter SET Subject= " & CommonLogic.SQuote(txtSubject.Text) & ", Body= " &
                       CommonLogic.SQuote(Editor.Text) & "," &
                       " Sender= " & CommonLogic.SQuote(txtSender.Text) &
                       ",CC= " & CommonLogic.SQuote(txtCC.Text) &
                       ",BCC= " & CommonLogic.SQuote(txtBCC.Text) & "," &
                       " IsHTML= " & CommonLogic.SQuote(rbHTML.SelectedValue) &
                       " WHERE [ID]=" & CInt(ViewState("Index"))
                DB.ExecuteSQL(SQL)
                Call aMsgBox(MarketingLogic.GetResourceItem("NewsletterUpdate.msg"))
            End If
            Call loadTree()
            RefreshForm()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the tree from undeleted drafts, sorted by subject. Each node's Value holds the row
    ''' ID that treeMain_SelectedNodeChanged reads.
    ''' </summary>
    Protected Sub loadTree()
        Dim SQLQuery As String = String.Empty
        Try

            treeMain.Nodes.Clear()
            SQLQuery = "SELECT [ID],Subject FROM tblNewsletter" +
                      " WHERE DelFlg =False AND IsDraft=True ORDER BY Subject ASC"

            Dim ds As DataSet = DB.GetDS(SQLQuery, False)

            For Each row As DataRow In ds.Tables(0).Rows
                Dim objNode As New TreeNode
                objNode.Text = DB.RowField(row, "Subject")
                objNode.Value = DB.RowField(row, "ID")
                treeMain.Nodes.Add(objNode)
            Next
            ds.Dispose()


        Catch ex As Exception

        End Try

    End Sub

    Protected Sub treeMain_SelectedNodeChanged(sender As Object, e As EventArgs) Handles treeMain.SelectedNodeChanged
        Try

            ' Keeping the ID in ViewState carries it across postbacks, so a later btnSave_Click
            ' updates this row.
            ViewState("Index") = treeMain.SelectedNode.Value
            Call getTopicDetails(ViewState("Index"))

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Loads one undeleted draft into the compose fields and relabels the save button for updating.
    ''' If no row matches, the fields are left unchanged.
    ''' </summary>
    Protected Sub getTopicDetails(ByVal iden As String)
        Dim SQLQuery As String = String.Empty

        Try
            SQLQuery = "SELECT Subject,Body,Sender,CC,BCC,IsHTML FROM tblNewsletter" +
                      " WHERE DelFlg=False AND [ID]=" & CInt(iden)

            Dim rsTopic As IDataReader = DB.GetRS(SQLQuery)

            If rsTopic.Read Then
                txtSubject.Text = DB.RSField(rsTopic, "Subject")
                Editor.Text = DB.RSField(rsTopic, "Body")
                txtSender.Text = DB.RSField(rsTopic, "Sender")
                txtCC.Text = DB.RSField(rsTopic, "CC")
                txtBCC.Text = DB.RSField(rsTopic, "BCC")
                ' The stored IsHTML value must match one of rbHTML's items. Otherwise setting it
                ' throws, and the Catch leaves the earlier fields filled but the button label
                ' unchanged.
                rbHTML.SelectedValue = DB.RSField(rsTopic, "IsHTML")
                btnSave.Text = "Update Newsletter"
            End If

        Catch ex As Exception

        End Try
    End Sub
End Class
