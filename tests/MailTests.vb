Imports System.IO

''' <summary>Operator's mail pages: quotation templates and sending, send mail with drafts, newsletter.</summary>
<Collection("Site")>
Public Class MailTests
    Private ReadOnly Site As SiteFixture

    Public Sub New(ByVal site As SiteFixture)
        Me.Site = site
    End Sub

    ''' <summary>A file of the given name and size to upload, keyed by the FileUpload's ID.</summary>
    Private Shared Function Upload(ByVal control As String, ByVal name As String, ByVal size As Integer, Optional ByVal files As Dictionary(Of String, String) = Nothing) As Dictionary(Of String, String)
        ' Each call gets its own unique temp folder, so names like "bad.txt" can repeat while the
        ' upload keeps exactly the given file name.
        Dim dir As String = Path.Combine(Path.GetTempPath(), Browser.Unique("mailtests-"))
        Directory.CreateDirectory(dir)
        Dim file As String = Path.Combine(dir, name)
        ' The file is byte 65 repeated size times, so its length in bytes equals size.
        System.IO.File.WriteAllBytes(file, Enumerable.Repeat(CByte(65), size).ToArray())
        ' Passing an existing dictionary puts several controls' files into one submit.
        If files Is Nothing Then files = New Dictionary(Of String, String)
        files(control) = file
        Return files
    End Function

    ''' <summary>The messages in the sink's log with this subject.</summary>
    Private Function Mails(ByVal subject As String) As List(Of String)
        ' Splits the log at each message marker and keeps the parts whose subject header, written
        ' as b'Subject: ...', contains this subject.
        Return Site.MailLog().Split("MESSAGE FOLLOWS").Where(Function(m) m.Contains("b'Subject: " & subject & "'")).ToList()
    End Function

    ''' <summary>The stored uploads (what the pages leave in images/upload).</summary>
    Private Function StoredUploads() As Integer
        ' Files starting with "." are not counted. The tests expect 0, meaning the pages leave no
        ' upload behind whether sending succeeds or fails.
        Return Directory.GetFiles(Path.Combine(Site.SiteDir, "images", "upload")).Count(Function(f) Not Path.GetFileName(f).StartsWith("."))
    End Function

    <Fact>
    Public Sub QuotationTemplateIsSavedListedLoadedAndUpdated()
        ' A unique tag keeps subjects and addresses from matching rows of other tests or runs.
        Dim tag As String = Browser.Unique()
        Dim b As Browser = Site.SignedIn()
        b.Open("Quotation.aspx")
        ' rbHTML "1" is stored as IsHTML 1.
        b.Submit("btnSave", Browser.Fields("txtSubject", "Quote " & tag, "Editor", "<b>Price</b> " & tag, "rbHTML", "1", "txtCC", "qc" & tag & "@example.com"))
        Assert.Equal(Site.Resource("CreateQuotation.msg"), b.Alert)
        Assert.Equal("1", Site.Sql("SELECT IsHTML FROM tbl_Master_Quotation WHERE Subject='Quote " & tag & "'"))

        ' Choosing the saved template in the tree loads it back into the form.
        b.ChooseNode("Quote " & tag)
        Dim form As Dictionary(Of String, String) = b.FormFields()
        Assert.Equal("<b>Price</b> " & tag, form(b.FieldName("Editor")))
        Assert.Equal("qc" & tag & "@example.com", form(b.FieldName("txtCC")))
        Assert.Equal("1", form(b.FieldName("rbHTML")))

        ' Only the subject changes, and the loaded template makes this save an update, so one row
        ' still matches the LIKE below.
        b.Submit("btnSave", Browser.Fields("txtSubject", "Quote " & tag & " v2"))
        Assert.Equal(Site.Resource("QuotationUpdate.msg"), b.Alert)
        Assert.Equal("1", Site.Sql("SELECT COUNT(*) FROM tbl_Master_Quotation WHERE Subject LIKE 'Quote " & tag & "%'"))
        ' The body comes back unchanged from the editor (no indent added by the round trip).
        Assert.Equal("<b>Price</b> " & tag, Site.Sql("SELECT Body FROM tbl_Master_Quotation WHERE Subject='Quote " & tag & " v2'"))
        Assert.Contains(">Quote " & tag & " v2<", b.Html)
    End Sub

    <Fact>
    Public Sub QuotationToClientIsLockedAndMailedWithAttachments()
        Dim tag As String = Browser.Unique()
        Dim client As String = "client" & tag & "@example.com"
        Dim cid As String = Site.Sql("INSERT INTO tblClient(FirstName,LastName,Email) VALUES('Ann','Lee','" & client & "'); SELECT last_insert_rowid();")
        Dim b As Browser = Site.SignedIn()
        b.Open("Quotation.aspx?cid=" & cid)
        ' The regex needs the client's address, disabled="disabled" and the txtTo ID inside a
        ' single input tag.
        Assert.Matches("<input[^>]*value=""" & client & """[^>]*disabled=""disabled""[^>]*txtTo", b.Html)
        ' Saving a template is switched off when quoting a client.
        Assert.Matches("<input[^>]*btnSave""[^>]*disabled=""disabled""", b.Html)

        ' A posted To is ignored: the quotation goes to the client.
        b.Submit("btnSubmit", Browser.Fields("txtTo", "other" & tag & "@example.com", "txtSubject", "Offer " & tag, "Editor", "Dear client",
                                     "txtCC", "cc" & tag & "@example.com;not-an-address", "txtBCC", "bcc" & tag & "@example.com"),
                 Upload("attachFile1", "price list.txt", 10))
        Assert.Equal(Site.Resource("QuotationSend.msg"), b.Alert)
        ' Assert.Single checks that exactly one message with this subject was sent.
        Dim mail As String = Assert.Single(Mails("Offer " & tag))
        Assert.Contains("b'To: " & client & "'", mail)
        ' The closing quote checks that the Cc header holds only the valid address, with
        ' "not-an-address" left out.
        Assert.Contains("b'Cc: cc" & tag & "@example.com'", mail)
        ' The file name is quoted here because it contains a space.
        Assert.Contains("filename=""price list.txt""", mail)
        ' The log stores the client's address as To, not the posted one.
        Assert.Equal(client, Site.Sql("SELECT [To] FROM tblQuotation WHERE Subject='Offer " & tag & "'"))
        Assert.Equal(0, StoredUploads())
    End Sub

    <Fact>
    Public Sub QuotationRefusesCcOrBccOver1024CharactersAndAMalformedTo()
        Dim tag As String = Browser.Unique()
        Dim b As Browser = Site.SignedIn()
        b.Open("Quotation.aspx")
        ' 1025 characters, one over the limit; btnSave checks CC.
        b.Submit("btnSave", Browser.Fields("txtSubject", "Long " & tag, "Editor", "x", "txtCC", New String("a"c, 1025)))
        Assert.Equal("CC should not be more than 1024 characers.", b.Alert)
        ' CC is posted empty, so only the BCC length is at fault on send.
        b.Submit("btnSubmit", Browser.Fields("txtTo", "to" & tag & "@example.com", "txtSubject", "Long " & tag, "Editor", "x", "txtCC", "", "txtBCC", New String("a"c, 1025)))
        Assert.Equal("BCC should not be more than 1024 characers.", b.Alert)
        ' Adds the template count and the sent count, so 0 means neither table got a row.
        Assert.Equal("0", Site.Sql("SELECT (SELECT COUNT(*) FROM tbl_Master_Quotation WHERE Subject='Long " & tag & "') + (SELECT COUNT(*) FROM tblQuotation WHERE Subject='Long " & tag & "')"))
        Assert.Empty(Mails("Long " & tag))
        ' A malformed To is neither sent nor logged, and says so.
        b.Submit("btnSubmit", Browser.Fields("txtTo", "to at " & tag, "txtSubject", "Bad " & tag, "Editor", "x", "txtBCC", "b" & tag & "@example.com"), Upload("attachFile", "bad.txt", 5))
        Assert.Equal(Site.Resource("CommonError.msg"), b.Alert)
        Assert.Equal("0", Site.Sql("SELECT COUNT(*) FROM tblQuotation WHERE Subject='Bad " & tag & "'"))
        Assert.Empty(Mails("Bad " & tag))
        Assert.Equal(0, StoredUploads())
    End Sub

    <Fact>
    Public Sub SendMailSendsWithCcBccAttachmentsAndNamesInvalidAddresses()
        Dim tag As String = Browser.Unique()
        Dim b As Browser = Site.SignedIn()
        b.Open("SendMail.aspx")
        Dim files As Dictionary(Of String, String) = Upload("attachFile", "notes" & tag & ".txt", 100)
        ' 512000 bytes, the size at which files are left out.
        Upload("attachFile4", "big" & tag & ".bin", 512000, files)
        Upload("attachFile2", "terms, prices" & tag & ".txt", 10, files)
        b.Submit("btnSubmit", Browser.Fields("txtTo", "to" & tag & "@example.com", "txtSubject", "Mail " & tag, "Editor", "Hello " & tag,
                                     "txtCC", "cc" & tag & "@example.com;bad-cc", "txtBCC", "bcc" & tag & "@example.com,bad-bcc"), files)
        ' Invalid addresses follow the message, BCC's before CC's, joined by "; ". Both ";" and
        ' "," split the lists.
        Assert.Equal(Site.Resource("SendMail.msg") & "<br/> These are the invalid email bad-bcc; bad-cc", b.Alert)
        Dim mail As String = Assert.Single(Mails("Mail " & tag))
        Assert.Contains("b'Cc: cc" & tag & "@example.com'", mail)
        ' No quotes appear around this name, which has no space or comma.
        Assert.Contains("filename=notes" & tag & ".txt", mail)
        Assert.Contains("terms, prices" & tag & ".txt", mail)
        ' Files of 512000 bytes or more are left out.
        Assert.DoesNotContain("big" & tag, mail)
        ' The log keeps BCC as typed, including the invalid entry, with IsDraft 0.
        Assert.Equal("0|bcc" & tag & "@example.com,bad-bcc", Site.Sql("SELECT IsDraft || '|' || BCC FROM tblMail WHERE Subject='Mail " & tag & "'"))
        Assert.Equal(0, StoredUploads())
        ' A malformed To is neither sent nor logged, and the form stays filled.
        b.Submit("btnSubmit", Browser.Fields("txtTo", "to at " & tag, "txtSubject", "Bad " & tag, "Editor", "x", "txtCC", "cc" & tag & "@example.com"), Upload("attachFile", "bad.txt", 5))
        Assert.Equal(Site.Resource("CommonError.msg"), b.Alert)
        ' After the failure the form still holds the posted subject.
        Assert.Equal("Bad " & tag, b.FormFields()(b.FieldName("txtSubject")))
        Assert.Equal("0", Site.Sql("SELECT COUNT(*) FROM tblMail WHERE Subject='Bad " & tag & "'"))
        Assert.Empty(Mails("Bad " & tag))
        Assert.Equal(0, StoredUploads())
    End Sub

    <Fact>
    Public Sub SendMailDraftIsSavedListedLoadedAndUpdated()
        Dim tag As String = Browser.Unique()
        Dim b As Browser = Site.SignedIn()
        b.Open("SendMail.aspx")
        ' The body has a line feed; the check below removes carriage returns, so a stored CRLF
        ' also passes.
        b.Submit("btnSave", Browser.Fields("txtTo", "d" & tag & "@example.com", "txtSubject", "Draft " & tag, "Editor", "Line one" & vbLf & "line two", "txtBCC", "b" & tag & "@example.com"))
        Assert.Equal(Site.Resource("MailSave.msg"), b.Alert)

        b.ChooseNode("Draft " & tag)
        Assert.Equal("d" & tag & "@example.com", b.FormFields()(b.FieldName("txtTo")))
        b.Submit("btnSave", Browser.Fields("txtSubject", "Draft " & tag & " v2"))
        Assert.Equal(Site.Resource("MailUpdate.msg"), b.Alert)
        ' One row, still a draft. The BCC survives although it was not posted again, because the
        ' loaded draft filled the field.
        Assert.Equal("1|1|b" & tag & "@example.com", Site.Sql("SELECT COUNT(*) || '|' || MAX(IsDraft) || '|' || MAX(BCC) FROM tblMail WHERE Subject LIKE 'Draft " & tag & "%'"))
        Assert.Equal("Line one" & vbLf & "line two", Site.Sql("SELECT Body FROM tblMail WHERE Subject='Draft " & tag & " v2'").Replace(vbCr, ""))
        Assert.Contains(">Draft " & tag & " v2<", b.Html)
        ' After the update the cleared form saves a new draft, beside the updated one.
        b.Submit("btnSave", Browser.Fields("txtTo", "e" & tag & "@example.com", "txtSubject", "Draft " & tag & " new", "Editor", "Other"))
        Assert.Equal(Site.Resource("MailSave.msg"), b.Alert)
        ' Ordered by MailID, the updated draft keeps its earlier ID and the new one comes after
        ' it.
        Assert.Equal("Draft " & tag & " v2" & vbLf & "Draft " & tag & " new", Site.Sql("SELECT Subject FROM tblMail WHERE Subject LIKE 'Draft " & tag & "%' ORDER BY MailID"))
        Assert.Contains(">Draft " & tag & " new<", b.Html)
        Assert.Contains(">Draft " & tag & " v2<", b.Html)
        ' Saving drafts sends nothing.
        Assert.Empty(Mails("Draft " & tag))
    End Sub

    <Fact>
    Public Sub NewsletterIsSavedListedAndUpdated()
        Dim tag As String = Browser.Unique()
        Dim b As Browser = Site.SignedIn()
        b.Open("Newsletter.aspx")
        b.Submit("btnSave", Browser.Fields("txtSubject", "News " & tag, "Editor", "draft news"))
        Assert.Equal(Site.Resource("NewsletterSave.msg"), b.Alert)

        b.ChooseNode("News " & tag)
        Assert.Equal("draft news", b.FormFields()(b.FieldName("Editor")))
        ' The update also switches the newsletter to HTML.
        b.Submit("btnSave", Browser.Fields("txtSubject", "News " & tag & " v2", "rbHTML", "1"))
        Assert.Equal(Site.Resource("NewsletterUpdate.msg"), b.Alert)
        Assert.Equal("1|1|1", Site.Sql("SELECT COUNT(*) || '|' || MAX(IsDraft) || '|' || MAX(IsHTML) FROM tblNewsletter WHERE Subject LIKE 'News " & tag & "%'"))
        Assert.Contains(">News " & tag & " v2<", b.Html)
        ' After the update the cleared form saves a new newsletter, beside the updated one.
        b.Submit("btnSave", Browser.Fields("txtSubject", "News " & tag & " new", "Editor", "more news"))
        Assert.Equal(Site.Resource("NewsletterSave.msg"), b.Alert)
        Assert.Equal("News " & tag & " v2" & vbLf & "News " & tag & " new", Site.Sql("SELECT Subject FROM tblNewsletter WHERE Subject LIKE 'News " & tag & "%' ORDER BY [ID]"))
        Assert.Contains(">News " & tag & " new<", b.Html)
        Assert.Contains(">News " & tag & " v2<", b.Html)
    End Sub

    <Fact>
    Public Sub NewsletterIsMailedToEveryLiveSubscriber()
        Dim tag As String = Browser.Unique()
        ' Two live subscribers and one with DelFlg 1.
        Site.Sql("INSERT INTO tbl_Newsletter_Subscriber(Email,DelFlg) VALUES('r1" & tag & "@example.com',0),('r2" & tag & "@example.com',0),('gone" & tag & "@example.com',1)")
        Dim b As Browser = Site.SignedIn()
        b.Open("Newsletter.aspx")
        ' No To is posted; the recipients come from the subscriber table.
        b.Submit("btnSubmit", Browser.Fields("txtSubject", "Issue " & tag, "Editor", "Hello readers", "txtCC", "cc" & tag & "@example.com"), Upload("attachFile2", "flyer, " & tag & ".txt", 5))
        Dim sent As List(Of String) = Mails("Issue " & tag)
        For Each reader As String In {"r1", "r2"}
            ' Exactly one message per live reader, each carrying the attachment.
            Dim mail As String = Assert.Single(sent, Function(m) m.Contains("b'To: " & reader & tag & "@example.com'"))
            Assert.Contains("flyer, " & tag & ".txt", mail)
        Next
        Assert.DoesNotContain(sent, Function(m) m.Contains("gone" & tag))
        ' The CC gets one copy, not one a subscriber.
        Assert.Single(sent, Function(m) m.Contains("b'Cc: cc" & tag & "@example.com'"))
        ' One log row per mailed subscriber, none for the one who left.
        Assert.Equal("2|0", Site.Sql("SELECT COUNT(*) || '|' || MAX(IsDraft) FROM tblNewsletter WHERE Subject='Issue " & tag & "' AND [To] LIKE '%" & tag & "@example.com'"))
        ' A malformed CC stops the mailing and says so.
        b.Submit("btnSubmit", Browser.Fields("txtSubject", "Bad " & tag, "Editor", "x", "txtCC", "cc at " & tag))
        Assert.Equal(Site.Resource("CommonError.msg"), b.Alert)
        Assert.Empty(Mails("Bad " & tag))
    End Sub
End Class
