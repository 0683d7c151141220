Imports System.IO

''' <summary>Site settings: holidays, reminders, services, resource strings, content management.</summary>
<Collection("Site")>
Public Class SettingsTests
    ''' <summary>
    ''' The fixture is shared, so holidays, reminders and resource values changed here stay visible
    ''' to other tests.
    ''' </summary>
    Private ReadOnly Site As SiteFixture

    Public Sub New(ByVal site As SiteFixture)
        Me.Site = site
    End Sub

    <Fact>
    Public Sub HolidayAddListEditDelete()
        Dim b As Browser = Site.SignedIn()
        Dim name As String = Browser.Unique("Hol")
        b.Open("Holiday.aspx")
        ' Month 3 and day 14 are expected in the grid as "March, 14".
        b.Submit("btnSubmit", Browser.Fields("txtName", name, "ddlMonth", "3", "ddlDay", "14", "txtDescription", "spring"))
        Assert.Equal(Site.Resource("CreateHoliday.msg"), b.Alert)
        Assert.Contains("<td>" & name & "</td><td>March, 14</td>", b.Html)

        b.PostBack(b.InRow(name, "imgEdit"), "")
        ' The edit postback fills the name box and the day list with the stored values.
        Assert.Equal(name, b.FormFields()(b.FieldName("txtName")))
        Assert.Equal("14", b.FormFields()(b.FieldName("ddlDay")))
        ' Both the name and the date change. Month 12 and day 25 must show as "December, 25".
        b.Submit("btnSubmit", Browser.Fields("txtName", name & "b", "ddlMonth", "12", "ddlDay", "25"))
        Assert.Equal(Site.Resource("UpdateHoliday.msg"), b.Alert)
        Assert.Contains("<td>" & name & "b</td><td>December, 25</td>", b.Html)

        ' After an edit the form is back in add mode: the next save adds a holiday.
        b.Submit("btnSubmit", Browser.Fields("txtName", name & "c", "ddlMonth", "1", "ddlDay", "31"))
        Assert.Equal(Site.Resource("CreateHoliday.msg"), b.Alert)
        ' MonthName and DayName hold the month and day numbers, here 12 and 25.
        Assert.Equal("12|25", Site.Sql("SELECT MonthName||'|'||DayName FROM tblHoliday WHERE [Name]='" & name & "b'"))
        Assert.Equal("1|31", Site.Sql("SELECT MonthName||'|'||DayName FROM tblHoliday WHERE [Name]='" & name & "c'"))

        b.PostBack(b.InRow(name & "b", "imgDelete"), "")
        Assert.Equal(Site.Resource("DeleteHoliday.msg"), b.Alert)
        ' The trailing < looks for the name where it closes an element, as in the grid cell.
        Assert.DoesNotContain(name & "b<", b.Html)
        Assert.Equal("1", Site.Sql("SELECT DelFlg FROM tblHoliday WHERE [Name]='" & name & "b'"))
    End Sub

    <Fact>
    Public Sub HolidayImpossibleDayOfMonthIsRefused()
        Dim b As Browser = Site.SignedIn()
        Dim name As String = Browser.Unique("Bad")
        b.Open("Holiday.aspx")
        ' 30 February and 31 November are both impossible and must get the same refusal.
        For Each md As String() In {New String() {"2", "30"}, New String() {"11", "31"}}
            b.Submit("btnSubmit", Browser.Fields("txtName", name, "ddlMonth", md(0), "ddlDay", md(1)))
            Assert.Equal("Please check selected day and month.", b.Alert)
        Next
        ' Neither refused attempt may have stored a row under the name.
        Assert.Equal("0", Site.Sql("SELECT COUNT(*) FROM tblHoliday WHERE [Name]='" & name & "'"))
    End Sub

    <Fact>
    Public Sub ReminderAddEditDeleteAndDateChecks()
        Dim b As Browser = Site.SignedIn()
        Dim name As String = Browser.Unique("Rem")
        ' Today's date in yyyy-MM-dd form is what the test posts and what it expects in the grid
        ' and the table.
        Dim today As String = DateTime.Today.ToString("yyyy-MM-dd")
        b.Open("Reminder.aspx")
        b.Submit("btnSubmit", Browser.Fields("txtName", name, "ReminderDate", ""))
        Assert.Equal("please enter reminder date.", b.Alert)
        ' Yesterday and an unparseable text both get the same message.
        b.Submit("btnSubmit", Browser.Fields("txtName", name, "ReminderDate", DateTime.Today.AddDays(-1).ToString("yyyy-MM-dd")))
        Assert.Equal("Please check your reminder date, It should be current date or future date.", b.Alert)
        b.Submit("btnSubmit", Browser.Fields("txtName", name, "ReminderDate", "next week"))
        Assert.Equal("Please check your reminder date, It should be current date or future date.", b.Alert)
        Assert.Equal("0", Site.Sql("SELECT COUNT(*) FROM tblReminder WHERE [Name]='" & name & "'"))

        ' Today is accepted, so the date check allows the current day.
        b.Submit("btnSubmit", Browser.Fields("txtName", name, "ReminderDate", today, "txtDescription", "call back"))
        Assert.Equal(Site.Resource("CreatedReminder.msg"), b.Alert)
        Assert.Contains("<td>" & name & "</td><td>" & today & "</td>", b.Html)

        ' Editing fills the date box with the stored date, in the site's format.
        b.PostBack(b.InRow(name, "imgEdit"), "")
        ' The edit page sets the date box from script, using the stored date in yyyy-MM-dd form.
        Assert.Contains("document.getElementById('ReminderDate').value='" & today & "'", b.Html)
        b.Submit("btnSubmit", Browser.Fields("txtName", name & "b", "ReminderDate", today))
        Assert.Equal(Site.Resource("UpdatedReminder.msg"), b.Alert)
        Assert.Equal(today, Site.Sql("SELECT ReminderDate FROM tblReminder WHERE [Name]='" & name & "b'"))
        ' A fresh signed-in browser's Home.aspx lists the updated reminder, which is dated today.
        Assert.Contains(name & "b", Site.SignedIn().Open("Home.aspx"))

        b.PostBack(b.InRow(name & "b", "imgDelete"), "")
        Assert.Equal(Site.Resource("DeleteReminder.msg"), b.Alert)
        Assert.Equal("1", Site.Sql("SELECT DelFlg FROM tblReminder WHERE [Name]='" & name & "b'"))
    End Sub

    <Fact>
    Public Sub ServiceWithImageAddEditDeleteAndNonImageRefused()
        ' A temp subdirectory keeps the fixed name notes.txt from meeting files left by other
        ' runs.
        Dim dir As String = Directory.CreateTempSubdirectory().FullName
        Dim image As String = Path.Combine(dir, Browser.Unique("svc") & ".gif")
        File.Copy(Path.Combine(Site.SiteDir, "images", "icon_home.gif"), image)
        Dim text As String = Path.Combine(dir, "notes.txt")
        File.WriteAllText(text, "not an image")
        Dim b As Browser = Site.SignedIn()
        Dim name As String = Browser.Unique("Svc")
        b.Open("ServiceList.aspx")

        ' The extra dictionary lists the uploads, mapping the file input ServicePhoto to a local
        ' path.
        b.Submit("btnSave", Browser.Fields("txtName", name), New Dictionary(Of String, String) From {{"ServicePhoto", text}})
        ' VB strings have no escape sequences, so \n here means the two characters \ and n in the
        ' alert text. The alert ends with the posted content type.
        Assert.Equal("Not a Image File \n Your File type is : text/plain", b.Alert)
        Assert.Equal("0", Site.Sql("SELECT COUNT(*) FROM tbl_Master_Service WHERE [Name]='" & name & "'"))

        b.Submit("btnSave", Browser.Fields("txtName", name, "txtSubTitle", "sub"), New Dictionary(Of String, String) From {{"ServicePhoto", image}})
        Assert.Equal(Site.Resource("CreateService.msg"), b.Alert)
        ' The stored URL is the image folder followed by the uploaded file's own name.
        Dim url As String = "images/service/" & Path.GetFileName(image)
        Assert.Equal(url, Site.Sql("SELECT ImageURL FROM tbl_Master_Service WHERE [Name]='" & name & "'"))
        Assert.True(File.Exists(Path.Combine(Site.SiteDir, url)))
        ' The grid shows the image as a thumbnail 120 pixels wide.
        Assert.Contains("<img src=""" & url & """ width=""120""", b.Html)

        ' A second upload of the same file name is saved under a new name.
        b.PostBack(b.InRow(name, "imgEdit"), "")
        ' The edit fills the subtitle box with the stored "sub".
        Assert.Equal("sub", b.FormFields()(b.FieldName("txtSubTitle")))
        b.Submit("btnSave", Browser.Fields("txtName", name & "b"), New Dictionary(Of String, String) From {{"ServicePhoto", image}})
        Assert.Equal(Site.Resource("UpdateService.msg"), b.Alert)
        ' The clashing upload gets "1" put in front of its file name.
        Assert.Equal("images/service/1" & Path.GetFileName(image), Site.Sql("SELECT ImageURL FROM tbl_Master_Service WHERE [Name]='" & name & "b'"))

        b.PostBack(b.InRow(name & "b", "imgDelete"), "")
        Assert.Equal(Site.Resource("DeleteService.msg"), b.Alert)
        ' A visitor's Services.aspx no longer lists the deleted service.
        Assert.DoesNotContain(name & "b", Site.NewBrowser().Open("Services.aspx"))
    End Sub

    <Fact>
    Public Sub ResourcesFilterByLetterAndSearchAndEditInRow()
        Dim b As Browser = Site.SignedIn()
        b.Open("Resources.aspx")
        ' Choosing the node "H" limits the grid to names that start with H, as the two assertions
        ' show.
        b.ChooseNode("H")
        Assert.Contains("<td>Holiday.title</td>", b.Html)
        Assert.DoesNotContain("<td>Reminder.title</td>", b.Html)

        ' The search works together with the letter filter: while "H" is chosen, the
        ' Resources.title row stays hidden.
        b.Submit("btnSearch", Browser.Fields("txtSearch", "Resources.tit"))
        Assert.DoesNotContain("<td>Resources.title</td>", b.Html)
        ' Choosing All keeps the search, so only matching names such as Resources.title are shown.
        b.ChooseNode("All")
        Assert.Contains("<td>Resources.title</td>", b.Html)
        Assert.DoesNotContain("<td>Holiday.title</td>", b.Html)

        Dim value As String = Browser.Unique("Strings ")
        ' The grid's control name is read from its postback call in the HTML, up to the encoded
        ' quote (&#39;).
        Dim grid As String = Regex.Match(b.Html, "[\w$]*\$gMain(?=&#39;)").Value
        b.PostBack(grid, "Edit$0")
        ' The row's Update link posts back as its own control, as a browser clicks it.
        b.PostBack(Regex.Match(b.Html, "[\w$]*\$gMain\$ctl\d+\$ctl\d+(?=&#39;,&#39;&#39;)").Value, "", Browser.Fields("txtResourceValue", value))
        ' The new value stays in the shared database for the other tests.
        Assert.Equal(value, Site.Resource("Resources.title"))
        Assert.Contains("<td>" & value & "</td>", b.Html)
        ' The page title ends with "Marketing :: " followed by the Resources.title value, so the
        ' edit shows up there.
        Assert.EndsWith("Marketing :: " & value, Regex.Match(b.Open("Resources.aspx"), "<title>([^<]*)</title>").Groups(1).Value.Trim())
    End Sub

    <Fact>
    Public Sub StaticPageShowsChosenPageButStaysLockedByDemo()
        Dim b As Browser = Site.SignedIn()
        b.Open("StaticPage.aspx")
        ' sqlite3 prints one row per line, so splitting at the line feed gives one page name per
        ' entry.
        For Each page As String In Site.Sql("SELECT [Name] FROM tbl_Master_StaticPage WHERE DelFlg=0").Split(ControlChars.Lf)
            ' The page name is passed as the failure message, so a missing node is named in the
            ' test output.
            Assert.True(b.Node(page).Success, page)
        Next
        b.ChooseNode("Home")
        Assert.Equal("Home", b.FormFields()(b.FieldName("txtPageName")))
        Assert.Equal(Site.Sql("SELECT Description FROM tbl_Master_StaticPage WHERE [Name]='Home'"), b.FormFields()(b.FieldName("Editor")))
        Assert.Contains("This is the demo version. you cann't add or edit the content management system.", b.Html)
        For Each id As String In {"btnAdd", "txtPageName", "Editor", "PageIcon", "ddlIconSize", "btnSubmit", "btnCancel"}
            ' Regex.Escape is needed because control names contain $. A control counts as disabled
            ' either by its disabled attribute or by the aspNetDisabled class.
            Assert.Matches("name=""" & Regex.Escape(b.FieldName(id)) & """[^>]* (disabled=""disabled""|class=""aspNetDisabled"")", b.Html)
        Next
    End Sub
End Class
