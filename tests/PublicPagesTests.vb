''' <summary>Public pages: About Us, Services, Our Clients, Contact Us, Feedback, Enquiry, forgot password.</summary>
<Collection("Site")>
Public Class PublicPagesTests
    ''' <summary>
    ''' All three test classes share one fixture, so rows added here stay visible to later tests.
    ''' </summary>
    Private ReadOnly Site As SiteFixture

    Public Sub New(ByVal site As SiteFixture)
        Me.Site = site
    End Sub

    ''' <summary>
    ''' Returns the COUNT(*) exactly as sqlite3 prints it, for example "0". The where text is pasted
    ''' in as given, so callers must quote their own string values.
    ''' </summary>
    Private Function Count(ByVal table As String, ByVal where As String) As String
        Return Site.Sql("SELECT COUNT(*) FROM " & table & " WHERE " & where)
    End Function

    <Fact>
    Public Sub AboutUsShowsStaticTextAndIcon()
        ' The change to the AboutUs row stays in the shared database. IconSize "48x48" is expected
        ' to appear as width 48 and height 48 in the image tag.
        Site.Sql("UPDATE tbl_Master_StaticPage SET Icon='images/pageicon/about.gif', IconSize='48x48' WHERE [Name]='AboutUs'")
        Dim html As String = Site.NewBrowser().Open("AboutUs.aspx")
        ' The stored description must appear word for word in the HTML, so any change to it on the
        ' way to the page fails this test.
        Assert.Contains(Site.Sql("SELECT Description FROM tbl_Master_StaticPage WHERE [Name]='AboutUs'"), html)
        Assert.Contains("<img src=""images/pageicon/about.gif"" width=""48"" height=""48"" />", html)
    End Sub

    <Fact>
    Public Sub ServicesListsLiveServicesAtTheHomePageAnchors()
        ' Both services go in with one sqlite3 call. The second one has a NULL title and is then
        ' soft-deleted with DelFlg = 1, so it must not be shown.
        Site.Sql("INSERT INTO tbl_Master_Service([Name],Title,Description) VALUES('Svc Live Calls','Svc Live Title','Svc live text'),('Svc Dropped',NULL,'x'); UPDATE tbl_Master_Service SET DelFlg=1 WHERE [Name]='Svc Dropped'")
        Dim id As String = Site.Sql("SELECT ServiceID FROM tbl_Master_Service WHERE [Name]='Svc Live Calls'")
        Dim b As Browser = Site.NewBrowser()
        ' Default.aspx links each live service to Services.aspx, with the ServiceID as the
        ' fragment.
        Assert.Contains("href=""Services.aspx?#" & id & """", b.Open("Default.aspx"))
        Dim html As String = b.Open("Services.aspx")
        ' The fragment works because the anchor on Services.aspx uses the same ServiceID for both
        ' name and id.
        Assert.Contains("<a name=""" & id & """ id=""" & id & """></a>", html)
        Assert.Contains("<h3>Svc Live Calls</h3>", html)
        Assert.Contains("<h4>Svc Live Title</h4>", html)
        Assert.Contains("Svc live text", html)
        Assert.DoesNotContain("Svc Dropped", html)
    End Sub

    <Fact>
    Public Sub OurClientListsLiveClients()
        ' As with services, one client is live and one is flagged deleted, and only the live one
        ' may be listed.
        Site.Sql("INSERT INTO tblOurClient([Name],Description) VALUES('Oc Live Client','Oc live text'),('Oc Dropped','x'); UPDATE tblOurClient SET DelFlg=1 WHERE [Name]='Oc Dropped'")
        Dim html As String = Site.NewBrowser().Open("OurClient.aspx")
        Assert.Contains("<h3>Oc Live Client</h3>", html)
        Assert.Contains("Oc live text", html)
        Assert.DoesNotContain("Oc Dropped", html)
    End Sub

    <Fact>
    Public Sub ContactUsStoresMailsAndClearsTheForm()
        Dim b As Browser = Site.NewBrowser()
        ' The page shows the ContactUs description from tbl_Master_StaticPage.
        Assert.Contains(Site.Sql("SELECT Description FROM tbl_Master_StaticPage WHERE [Name]='ContactUs'"), b.Open("ContactUs.aspx"))
        b.Submit("btnSubmit", Browser.Fields("txtName", "Cu Visitor", "txtPhoneNo", "555 0101", "txtEmail", "cu.visitor@example.com",
                                     "txtSubject", "Cu call me", "txtMsg", "Please call me back."))
        Assert.Equal(Site.Resource("ContactUsSubmit.msg"), b.Alert)
        ' The stored fields are joined with '|' so one query checks all of them in a fixed order.
        Assert.Equal("Cu Visitor|555 0101|cu.visitor@example.com|Please call me back.",
                     Site.Sql("SELECT Name||'|'||PhoneNo||'|'||Email||'|'||Message FROM tblContactUsDetail WHERE Subject='Cu call me'"))
        ' \W+b?'? allows any line break, quote or leading b' between the headers in the mail
        ' sink's log. The To address must be the company e-mail from tbl_Master_Company.
        Assert.Matches("From: cu.visitor@example.com\W+b?'?To: " & Site.Sql("SELECT Email FROM tbl_Master_Company") & "\W+b?'?Subject: Cu call me", Site.MailLog())
        ' After a successful submit, the form comes back with the subject box empty.
        Assert.Equal("", b.FormFields()(b.FieldName("txtSubject")))
    End Sub

    <Fact>
    Public Sub ContactUsRefusesLongMessageAndEmptySubject()
        Dim b As Browser = Site.NewBrowser()
        b.Open("ContactUs.aspx")
        ' A message of 1001 characters is one over the limit in the alert text.
        Dim form As Dictionary(Of String, String) = Browser.Fields("txtName", "Cu Long", "txtPhoneNo", "1", "txtEmail", "cu.long@example.com",
                                                           "txtSubject", "Cu long message", "txtMsg", New String("m"c, 1001))
        b.Submit("btnSubmit", form)
        ' This alert is fixed page text, not a resource string.
        Assert.Equal("Message length should be not more than 1000 characters", b.Alert)
        Assert.Equal("0", Count("tblContactUsDetail", "Subject='Cu long message'"))

        ' Exactly 1000 characters is accepted, so the limit is inclusive. The subject is
        ' unchanged, so the count must now be 1.
        form("txtMsg") = New String("m"c, 1000)
        b.Submit("btnSubmit", form)
        Assert.Equal(Site.Resource("ContactUsSubmit.msg"), b.Alert)
        Assert.Equal("1", Count("tblContactUsDetail", "Subject='Cu long message'"))

        form("txtSubject") = ""
        ' A new name identifies this attempt, since its subject is now empty.
        form("txtName") = "Cu No Subject"
        b.Submit("btnSubmit", form)
        Assert.Equal("", b.Alert)
        ' The regex finds the element whose id ends in valReqSubject and uses a negative
        ' lookahead. It passes only if no display: none appears before that tag closes, meaning
        ' the validator message is shown.
        Assert.Matches("id=""[^""]*valReqSubject""(?![^>]*display:\s*none)", b.Html)
        Assert.Equal("0", Count("tblContactUsDetail", "Name='Cu No Subject'"))
    End Sub

    <Fact>
    Public Sub FeedbackStoresRatingsProductAndCountry()
        ' A new product and country are inserted so that their ids can be chosen in the form's
        ' lists.
        Site.Sql("INSERT INTO tbl_Master_Product([Name]) VALUES('Fb Widget'); INSERT INTO tbl_Master_Country(CountryName) VALUES('Fb Land')")
        Dim product As String = Site.Sql("SELECT ProductID FROM tbl_Master_Product WHERE [Name]='Fb Widget'")
        Dim country As String = Site.Sql("SELECT CountryID FROM tbl_Master_Country WHERE CountryName='Fb Land'")
        Dim b As Browser = Site.NewBrowser()
        Dim html As String = b.Open("Feedback.aspx")
        Assert.Contains("<option value=""" & product & """>Fb Widget</option>", html)
        Assert.Contains("<option value=""" & country & """>Fb Land</option>", html)
        ' The five ratings are all different (5 down to 1), so values stored in swapped columns
        ' would show in the result.
        b.Submit("btnSubmit", Browser.Fields("txtFirstName", "Fb", "txtLastName", "Rater", "ddlProduct", product, "ddlCountry", country,
                                     "ddlRating", "5", "ddlSatisfaction", "4", "ddlQuality", "3", "ddlCosts", "2", "ddlDelivery", "1", "txtComment", "Fb fine"))
        Assert.Equal(Site.Resource("SubmitFeedback.msg"), b.Alert)
        ' The expected value is, for example, "5|4|3|2|1|7|3|Fb fine" for product id 7 and country
        ' id 3.
        Assert.Equal("5|4|3|2|1|" & product & "|" & country & "|Fb fine",
                     Site.Sql("SELECT Rating||'|'||Satisfaction||'|'||Quality||'|'||Costs||'|'||TimelyDelivery||'|'||ProductID||'|'||CountryID||'|'||Comment FROM tblClientFeedback WHERE LastName='Rater'"))
    End Sub

    <Fact>
    Public Sub FeedbackNeedsCompanyOrBothNames()
        Site.Sql("INSERT INTO tbl_Master_Product([Name]) VALUES('Fb Names Product'); INSERT INTO tbl_Master_Country(CountryName) VALUES('Fb Names Land')")
        Dim b As Browser = Site.NewBrowser()
        b.Open("Feedback.aspx")
        ' One dictionary is reused, and fields are changed between submits to try each combination
        ' of names.
        Dim lists As Dictionary(Of String, String) = Browser.Fields("ddlRating", "3", "txtComment", "Fb names",
            "ddlProduct", Site.Sql("SELECT MAX(ProductID) FROM tbl_Master_Product"), "ddlCountry", Site.Sql("SELECT MAX(CountryID) FROM tbl_Master_Country"))
        Const refused As String = "You should provide either first name and Last name or company name."
        ' A first name without a last name is refused.
        lists("txtFirstName") = "FbOnlyFirst"
        b.Submit("btnSubmit", lists)
        Assert.Equal(refused, b.Alert)
        ' With no name of either kind given, the same refusal is expected.
        lists("txtFirstName") = ""
        b.Submit("btnSubmit", lists)
        Assert.Equal(refused, b.Alert)
        Assert.Equal("0", Count("tblClientFeedback", "Comment='Fb names'"))

        ' The first name is still empty here, so a company name alone is enough.
        lists("txtCompName") = "Fb Company Only"
        b.Submit("btnSubmit", lists)
        Assert.Equal(Site.Resource("SubmitFeedback.msg"), b.Alert)
        Assert.Equal("1", Count("tblClientFeedback", "CompanyName='Fb Company Only'"))
    End Sub

    <Fact>
    Public Sub EnquiryStoresChosenIdsAndRefusesLongComment()
        Site.Sql("INSERT INTO tbl_Master_Preference([Name]) VALUES('Eq Demo'); INSERT INTO tbl_Master_Product([Name]) VALUES('Eq Gadget'); INSERT INTO tbl_Master_Reference([Name]) VALUES('Eq Friend')")
        ' The three ids come back from one query as "preference|product|reference" and are split
        ' at '|'. ids(0), ids(1) and ids(2) follow that order.
        Dim ids As String() = Site.Sql("SELECT (SELECT PreferID FROM tbl_Master_Preference WHERE [Name]='Eq Demo')||'|'||(SELECT ProductID FROM tbl_Master_Product WHERE [Name]='Eq Gadget')||'|'||(SELECT ReferenceID FROM tbl_Master_Reference WHERE [Name]='Eq Friend')").Split("|"c)
        Dim b As Browser = Site.NewBrowser()
        Dim html As String = b.Open("Enquiry.aspx")
        Assert.Contains("<option value=""" & ids(0) & """>Eq Demo</option>", html)
        Assert.Contains("<option value=""" & ids(2) & """>Eq Friend</option>", html)
        ' The comment is 1025 characters, one over the 1024 named in the alert.
        Dim form As Dictionary(Of String, String) = Browser.Fields("txtFirstName", "Eq", "txtLastName", "Asker", "txtCompanyName", "Eq Co", "txtEmail", "eq@example.com",
            "txtSuburb", "Eq Town", "ddlLike", ids(0), "ddlProducts", ids(1), "ddlReference", ids(2), "txtComments", New String("c"c, 1025))
        b.Submit("btnSubmit", form)
        Assert.Equal("You should not allowed more than 1024 characters.", b.Alert)
        Assert.Equal("0", Count("tblProductEnquiry", "LastName='Asker'"))

        form("txtComments") = "Eq please call"
        b.Submit("btnSubmit", form)
        Assert.Equal(Site.Resource("SubmitEnquiry.msg"), b.Alert)
        ' The expected row starts with the three ids in list order. [Like] is bracketed because
        ' LIKE is an SQL keyword.
        Assert.Equal(String.Join("|", ids) & "|Eq Co|Eq Town|Eq please call",
                     Site.Sql("SELECT [Like]||'|'||Products||'|'||Reference||'|'||CompanyName||'|'||Suburb||'|'||Comment FROM tblProductEnquiry WHERE LastName='Asker'"))
    End Sub

    <Fact>
    Public Sub ForgotPasswordMailsRegisteredUsersOnly()
        ' The user is inserted directly with role 1. The mail is then checked for the stored
        ' address and password text.
        Site.Sql("INSERT INTO tblUsers(Email,[Password],Roles) VALUES('fp.user@example.com','Fp-Secret9',1)")
        Dim b As Browser = Site.NewBrowser()
        b.Open("SignUp.aspx")
        b.Submit("btnForgotPwd", Browser.Fields("txtForgotEMail", "fp.user@example.com"))
        Assert.Equal(Site.Resource("ForgotPwdSent.msg"), b.Alert)
        Dim mail As String = Site.MailLog()
        Assert.Contains("To: fp.user@example.com", mail)
        Assert.Contains("User ID: fp.user@example.com<br/>Password: Fp-Secret9", mail)

        ' An address with no user row gets the not-registered message instead.
        b.Submit("btnForgotPwd", Browser.Fields("txtForgotEMail", "fp.nobody@example.com"))
        Assert.Equal(Site.Resource("ForgotPwdNotRegistered.msg"), b.Alert)
        ' The whole mail log is searched, so no mail to this address may have been written at any
        ' time.
        Assert.DoesNotContain("fp.nobody@example.com", Site.MailLog())
    End Sub
End Class
