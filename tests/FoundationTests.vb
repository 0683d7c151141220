''' <summary>Foundation: the home page, the newsletter subscription and signing in.</summary>
<Collection("Site")>
Public Class FoundationTests
    Private ReadOnly Site As SiteFixture

    Public Sub New(ByVal site As SiteFixture)
        Me.Site = site
    End Sub

    <Fact>
    Public Sub HomePageShowsCompanyMenuStaticTextClientsAndServices()
        ' Known names, so the home page's client and service lists can be checked.
        Site.Sql("INSERT INTO tblOurClient([Name],Description) VALUES('Acme Home Client','d'); INSERT INTO tbl_Master_Service([Name],Description) VALUES('Home Cold Calling','d')")
        ' A browser that has not signed in, since Default.aspx is public.
        Dim html As String = Site.NewBrowser().Open("Default.aspx")
        ' The company name and the Home text are read from the database, so the checks follow
        ' whatever the seed holds.
        Assert.Contains(Site.Sql("SELECT CompanyName FROM tbl_Master_Company"), html)
        Assert.Contains("href=""AboutUs.aspx""", html)
        Assert.Contains("id=""ftmenu""", html)
        Assert.Contains(Site.Sql("SELECT Description FROM tbl_Master_StaticPage WHERE [Name]='Home'"), html)
        Assert.Contains("Acme Home Client", html)
        Assert.Contains("Home Cold Calling", html)
    End Sub

    <Fact>
    Public Sub NewsletterSubscribeUnregisterAndUnknown()
        Dim b As Browser = Site.NewBrowser()
        b.Open("Default.aspx")
        b.Submit("btnSubscribe", New Dictionary(Of String, String) From {{"txtSubscription", "reader@example.com"}})
        Assert.Equal(Site.Resource("SubscribeNewsletter.msg"), b.Alert)
        ' Subscribing stores the address with DelFlg 0.
        Assert.Equal("0", Site.Sql("SELECT DelFlg FROM tbl_Newsletter_Subscriber WHERE Email='reader@example.com'"))

        ' The same address with unregister checked flips DelFlg to 1 and keeps the row.
        b.Submit("btnSubscribe", New Dictionary(Of String, String) From {{"txtSubscription", "reader@example.com"}, {"chkUnRegister", "on"}})
        Assert.Equal(Site.Resource("Un-SubscribeNewsletter.msg"), b.Alert)
        Assert.Equal("1", Site.Sql("SELECT DelFlg FROM tbl_Newsletter_Subscriber WHERE Email='reader@example.com'"))

        ' An address that never subscribed.
        b.Submit("btnSubscribe", New Dictionary(Of String, String) From {{"txtSubscription", "nobody@example.com"}, {"chkUnRegister", "on"}})
        Assert.Equal(Site.Resource("UnknownSubscriber.msg"), b.Alert)
    End Sub

    <Fact>
    Public Sub SignInShowsOperatorMenuAndSignOutLandsOnDefault()
        Dim b As Browser = Site.SignedIn()
        Assert.StartsWith("/Home.aspx", b.Url)
        Dim html As String = b.Open("Default.aspx")
        ' The logout link appears only for a signed-in operator.
        Assert.Contains("SignUp.aspx?action=logout", html)
        Assert.Contains("Welcome Site Admin", html)

        b.Open("SignUp.aspx?action=logout")
        Assert.StartsWith("/Default.aspx", b.Url)
        ' After logout the link is gone.
        Assert.DoesNotContain("action=logout", b.Html)
    End Sub

    <Fact>
    Public Sub WrongPasswordStaysSignedOut()
        Dim b As Browser = Site.NewBrowser()
        b.Open("SignUp.aspx")
        ' The fixture's admin user with a wrong password.
        b.Submit("btnSignUp", New Dictionary(Of String, String) From {{"txtUserName", "admin@telemarket.local"}, {"txtPassword", "wrong"}})
        Assert.Equal(Site.Resource("SignUpError.msg"), b.Alert)
        Assert.DoesNotContain("action=logout", b.Open("Default.aspx"))
    End Sub
End Class
