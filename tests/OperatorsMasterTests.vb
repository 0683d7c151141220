Imports System.IO

''' <summary>Operator settings: roles, operators (site users) and the master settings page.</summary>
<Collection("Site")>
Public Class OperatorsMasterTests
    ''' <summary>
    ''' The one SiteFixture is shared by every test class in the "Site" collection, so rows left by
    ''' other tests stay in the database. Each test therefore works with its own names and counts
    ''' only rows that match them.
    ''' </summary>
    Private ReadOnly Site As SiteFixture

    ''' <summary>
    ''' xUnit passes in the single SiteFixture instance that SiteCollection registers for the "Site"
    ''' collection.
    ''' </summary>
    Public Sub New(ByVal site As SiteFixture)
        Me.Site = site
    End Sub

    ''' <summary>
    ''' Takes one role through create, refused duplicate, edit that keeps the name, rename and
    ''' delete. Each step checks the page's alert and then the stored row.
    ''' </summary>
    <Fact>
    Public Sub RoleAddEditDeleteAndExistingNameRefused()
        Dim name As String = Browser.Unique("Caller")
        Dim b As Browser = Site.SignedIn()
        b.Open("Role.aspx")
        b.Submit("btnSave", Browser.Fields("txtRoleName", name, "txtDescription", "calls"))
        ' The expected alert is read from tbl_Master_Resources, so rewording a message there does
        ' not break the test.
        Assert.Equal(Site.Resource("CreateRole.msg"), b.Alert)

        ' The same name (names compare without case) is refused by CustRole and saves nothing.
        b.Submit("btnSave", Browser.Fields("txtRoleName", name.ToUpper(), "txtDescription", "again"))
        ' An empty alert means no success message was shown, so the refusal is checked in the page
        ' HTML instead.
        Assert.Equal("", b.Alert)
        Assert.Contains("This role name exists already.", b.Html)
        ' The count of 1 shows that the refused save added no second row under this name.
        Assert.Equal("1", Site.Sql("SELECT COUNT(*) FROM tbl_Master_Roles WHERE RoleName='" & name & "'"))

        ' Editing a role may keep its own name; then it is renamed.
        b.PostBack(b.InRow(name, "imgEdit"), "")
        ' The edit postback fills the name box with the current name, which appears as its value
        ' attribute.
        Assert.Contains("value=""" & name & """", b.Html)
        ' Only the description is posted, so the name box keeps the name the edit filled in. This
        ' checks that a role may be saved under its own name without being taken for a duplicate.
        b.Submit("btnSave", Browser.Fields("txtDescription", "calls more"))
        Assert.Equal(Site.Resource("UpdateRole.msg"), b.Alert)
        b.PostBack(b.InRow(name, "imgEdit"), "")
        b.Submit("btnSave", Browser.Fields("txtRoleName", name & "X"))
        Assert.Equal(Site.Resource("UpdateRole.msg"), b.Alert)
        Assert.Equal("calls more", Site.Sql("SELECT Description FROM tbl_Master_Roles WHERE RoleName='" & name & "X'"))

        ' The delete is soft: the row stays in the table with DelFlg set to 1, and only the grid
        ' drops it.
        b.PostBack(b.InRow(name & "X", "imgDelete"), "")
        Assert.Equal(Site.Resource("DeleteRole.msg"), b.Alert)
        Assert.Equal("1", Site.Sql("SELECT DelFlg FROM tbl_Master_Roles WHERE RoleName='" & name & "X'"))
        ' Checking the bare name also rules out name & "X", because that text contains it.
        Assert.DoesNotContain(name, b.Html)
    End Sub

    <Fact>
    Public Sub OperatorCreatedSignsInIsListedAndDeleted()
        Dim email As String = Browser.Unique("op") & "@example.com"
        Dim other As String = Browser.Unique("op") & "@example.com"
        Dim b As Browser = Site.SignedIn()
        b.Open("Users.aspx")
        ' Role value "1" is listed as Administrator in this database, as the next assertion
        ' expects.
        b.Submit("btnCreate", Browser.Fields("txtEmail", email, "txtPassword", "pw1", "txtConfPass", "pw1", "ddlRole", "1"))
        Assert.Equal(Site.Resource("CreateUser.msg"), b.Alert)
        Assert.Contains(email & "</td><td>Administrator</td>", b.Html)

        ' A second browser that has not signed in logs on with the new operator's address and
        ' password. Landing on Home.aspx shows the new account works.
        Dim o As Browser = Site.NewBrowser()
        o.Open("SignUp.aspx")
        o.Submit("btnSignUp", Browser.Fields("txtUserName", email, "txtPassword", "pw1"))
        ' StartsWith is used so that a query string after the path is still accepted.
        Assert.StartsWith("/Home.aspx", o.Url)

        ' An existing e-mail (any case) and mismatched passwords are refused by their validators.
        b.Submit("btnCreate", Browser.Fields("txtEmail", email.ToUpper(), "txtPassword", "pw1", "txtConfPass", "pw1", "ddlRole", "1"))
        Assert.Contains("This e-mail exists already.", b.Html)
        b.Submit("btnCreate", Browser.Fields("txtEmail", other, "txtPassword", "pw1", "txtConfPass", "pw2", "ddlRole", "1"))
        Assert.Contains("The passwords do not match.", b.Html)
        Assert.Equal("", b.Alert)
        ' The IN list covers both addresses. A count of 1 means the first address is stored and
        ' the mismatched-password attempt stored nothing.
        Assert.Equal("1", Site.Sql("SELECT COUNT(*) FROM tblUsers WHERE Email IN ('" & email & "','" & other & "')"))

        b.PostBack(b.InRow(email, "imgDelete"), "")
        Assert.Equal(Site.Resource("DeleteUser.msg"), b.Alert)
        ' As with roles, the operator row is kept and only flagged with DelFlg = 1.
        Assert.Equal("1", Site.Sql("SELECT DelFlg FROM tblUsers WHERE Email='" & email & "'"))
        Assert.DoesNotContain(email, b.Html)
    End Sub

    ''' <summary>
    ''' Runs the same add, in-row edit, update and delete cycle over six master lists on one page.
    ''' Each list is described by one row of the lists table.
    ''' </summary>
    <Fact>
    Public Sub MasterListsAddEditInRowAndDelete()
        ' add box, save button, row edit box, message stem, table, column
        Dim lists As String()() = {
            New String() {"txtBoundType", "btnBound_Save", "txtEditBoundType", "BoundType", "tbl_Master_BoundType", "BoundType"},
            New String() {"txtCountryName", "btnCountry_Save", "txtEditCountry", "CountryName", "tbl_Master_Country", "CountryName"},
            New String() {"txtIndustryType", "btnIndus_Save", "txtEditIndus", "IndustryType", "tbl_Master_IndusType", "IndustryType"},
            New String() {"txtPreferenceType", "btnPreference_Save", "txtEditPreference", "PreferenceType", "tbl_Master_Preference", "Name"},
            New String() {"txtReferenceName", "btnReference_Save", "txtEditReference", "ReferenceType", "tbl_Master_Reference", "Name"},
            New String() {"txtResponseType", "btnResponse_Save", "txtEditResponseType", "ResponseType", "tbl_Master_ResponseType", "ResponseType"}}
        Dim b As Browser = Site.SignedIn()
        b.Open("MasterData.aspx")
        For i As Integer = 0 To lists.Length - 1
            Dim l As String() = lists(i)
            ' Column l(3) names the resource messages: for example, "BoundType" gives
            ' CreateBoundType.msg, UpdateBoundType.msg and DeleteBoundType.msg.
            Dim v As String = Browser.Unique("0" & l(3))
            b.Submit(l(1), Browser.Fields(l(0), v))
            Assert.Equal(Site.Resource("Create" & l(3) & ".msg"), b.Alert)
            ' The row is put into edit mode. It is then found by the text "lnkUpdate" itself,
            ' which the test expects only the row being edited to contain.
            b.PostBack(b.InRow(v, "lnkEdit"), "")
            ' The empty-value check runs only for the first list. The row is still in edit mode
            ' afterwards, so the valid update below can find lnkUpdate again.
            If i = 0 Then
                ' An emptied row is refused by its validator: the page checks IsValid.
                b.PostBack(b.InRow("lnkUpdate", "lnkUpdate"), "", Browser.Fields(l(2), ""))
                Assert.Equal("", b.Alert)
            End If
            b.PostBack(b.InRow("lnkUpdate", "lnkUpdate"), "", Browser.Fields(l(2), v & "X"))
            Assert.Equal(Site.Resource("Update" & l(3) & ".msg"), b.Alert)
            b.PostBack(b.InRow(v & "X", "imgDelete"), "")
            Assert.Equal(Site.Resource("Delete" & l(3) & ".msg"), b.Alert)
            ' The query joins the column, '|' and DelFlg with SQLite's || operator. LIKE v%
            ' matches both v and v & "X", so the single result "vX|1" proves two things: the
            ' update renamed the row rather than adding one, and the delete flagged it.
            Assert.Equal(v & "X|1", Site.Sql("SELECT " & l(5) & "||'|'||DelFlg FROM " & l(4) & " WHERE " & l(5) & " LIKE '" & v & "%'"))
        Next
    End Sub

    <Fact>
    Public Sub CompanyLogoProductsOurClientsAndSubscribers()
        ' u8 tags every name made here (temp files, company name, subscriber address) so that the
        ' assertions can find them.
        Dim u8 As String = Browser.Unique()
        Dim gif As String = Path.Combine(Path.GetTempPath(), "logo" & u8 & ".gif")
        ' The site's own icon_home.gif is copied to serve as a real image file for the uploads.
        File.Copy(Path.Combine(Site.SiteDir, "images", "icon_home.gif"), gif)
        Dim txt As String = Path.Combine(Path.GetTempPath(), "notes" & u8 & ".txt")
        File.WriteAllText(txt, "not an image")
        ' The subscriber is inserted straight into the database, because only its delete from the
        ' grid is tested.
        Site.Sql("INSERT INTO tbl_Newsletter_Subscriber(Email) VALUES('sub" & u8 & "@example.com')")
        Dim b As Browser = Site.SignedIn()
        b.Open("MasterData.aspx")

        ' A file that is not an image is refused with the page's message and nothing is saved.
        b.Submit("btnCompany_Save", Browser.Fields("txtCompanyName", "Acme " & u8), Browser.Fields("CompanyLogo", txt))
        ' StartsWith is used because the alert goes on to name the refused file's type (compare
        ' the full text checked in the service test).
        Assert.StartsWith("Not a Image File", b.Alert)
        ' The previous company name is not known, so the test only checks that the refused name
        ' was not stored.
        Assert.NotEqual("Acme " & u8, Site.Sql("SELECT CompanyName FROM tbl_Master_Company"))
        ' The second Fields dictionary holds the uploads, mapping each file input to a local path.
        b.Submit("btnCompany_Save", Browser.Fields("txtCompanyName", "Acme " & u8, "txtLogoAltText", "Acme logo"), Browser.Fields("CompanyLogo", gif))
        Assert.Equal(Site.Resource("UpdateCompProfile.msg"), b.Alert)
        ' A visitor who has not signed in sees the saved logo, taken from images/pageicon/ under
        ' the uploaded file name and alt text, just before the company name heading.
        Assert.Contains("<img src=""images/pageicon/logo" & u8 & ".gif"" alt=""Acme logo"">&nbsp;&nbsp;<h2 class=""header"">Acme " & u8, Site.NewBrowser().Open("Default.aspx"))

        ' Products and our clients: add with image (thumbnail in the grid), edit with a new one, delete.
        For Each l As String() In {New String() {"txtProductName", "fileProductImage", "btnProduct_Save", "ProductType", "images/products/", "tbl_Master_Product", "ImageURL"},
                                   New String() {"txtOurClientName", "OurClientLogo", "btnOurClient_Save", "OurClient", "images/pageicon/", "tblOurClient", "LogoURL"}}
            ' Columns of l: name box, file input, save button, message stem, image folder, table
            ' and URL column.
            Dim name As String = "0" & l(3) & u8
            b.Submit(l(2), Browser.Fields(l(0), name), Browser.Fields(l(1), gif))
            Assert.Equal(Site.Resource("Create" & l(3) & ".msg"), b.Alert)
            ' The 1* allows leading 1s that a clashing file name gets. A second upload of one name
            ' is saved as "1" & name, and in images/pageicon/ the company logo already uses logo &
            ' u8 & ".gif".
            Assert.Matches("<td>" & name & "</td>.*<img src=""" & l(4) & "1*logo" & u8 & ".gif""", b.Html)
            b.PostBack(b.InRow(name, "imgEdit"), "")
            Assert.Contains("value=""" & name & """", b.Html)
            ' The same gif is uploaded again while editing, so its stored name must clash with the
            ' first upload.
            b.Submit(l(2), Browser.Fields(l(0), name & "X"), Browser.Fields(l(1), gif))
            Assert.Equal(Site.Resource("Update" & l(3) & ".msg"), b.Alert)
            b.PostBack(b.InRow(name & "X", "imgDelete"), "")
            Assert.Equal(Site.Resource("Delete" & l(3) & ".msg"), b.Alert)
            Dim saved As String = Site.Sql("SELECT " & l(6) & "||'|'||DelFlg FROM " & l(5) & " WHERE [Name]='" & name & "X'")
            ' After that second upload at least one 1 must lead the file name, hence 1+. The
            ' stored value reads "url|1" once the row is deleted.
            Assert.Matches("^" & l(4) & "1+logo" & u8 & "\.gif\|1$", saved)
            ' Splitting at "|" keeps the URL part, and the file it names must exist under the site
            ' copy.
            Assert.True(File.Exists(Path.Combine(Site.SiteDir, saved.Split("|"c)(0))))
        Next

        b.PostBack(b.InRow("sub" & u8 & "@example.com", "imgDelete"), "")
        ' The subscriber delete uses the DeleteSubscriberType message and, like the others, only
        ' sets DelFlg.
        Assert.Equal(Site.Resource("DeleteSubscriberType.msg"), b.Alert)
        Assert.Equal("1", Site.Sql("SELECT DelFlg FROM tbl_Newsletter_Subscriber WHERE Email='sub" & u8 & "@example.com'"))
    End Sub
End Class
