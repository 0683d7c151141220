''' <summary>Operator's client work: dashboard, profile, change password, client, client list.</summary>
<Collection("Site")>
Public Class ClientWorkTests
    ''' <summary>
    ''' xUnit passes the collection's one fixture to every class in the Site collection. The tests
    ''' therefore share a site and database, and Browser.Unique tags keep their rows apart.
    ''' </summary>
    Private ReadOnly Site As SiteFixture

    Public Sub New(ByVal site As SiteFixture)
        Me.Site = site
    End Sub

    ''' <summary>Adds an operator account; signs the browser in as it when one is given.</summary>
    Private Function NewOperator(ByVal tag As String, Optional ByVal b As Browser = Nothing) As String
        ' Inserts a user with Roles 1, e-mail op<tag>@ops.local and password pw<tag>.
        ' last_insert_rowid returns its new id through Site.Sql.
        Dim id As String = Site.Sql("INSERT INTO tblUsers(Email,[Password],Roles) VALUES('op" & tag & "@ops.local','pw" & tag & "',1); SELECT last_insert_rowid();")
        If b IsNot Nothing Then
            ' Signs in through SignUp.aspx with the new credentials. The browser's cookie
            ' container then carries that operator's session for later requests.
            b.Open("SignUp.aspx")
            b.Submit("btnSignUp", New Dictionary(Of String, String) From {{"txtUserName", "op" & tag & "@ops.local"}, {"txtPassword", "pw" & tag}})
        End If
        Return id
    End Function

    Private Function NewClient(ByVal first As String, Optional ByVal created As String = "") As String
        ' first and created go inside quoted literals as given, so they must not contain an
        ' apostrophe. CreatedDt is set only when created is not empty.
        Return Site.Sql("INSERT INTO tblClient(FirstName,LastName,CompanyName" & If(created = "", "", ",CreatedDt") & ") VALUES('" & first & "','Doe','Co'" & If(created = "", "", ",'" & created & "'") & "); SELECT last_insert_rowid();")
    End Function

    <Fact>
    Public Sub HomeShowsOperatorsWorkCalendarsAndAnswersAppointments()
        Dim tag As String = Browser.Unique()
        Dim b As Browser = Site.NewBrowser()
        b.Open("Home.aspx")
        ' A browser that is not signed in ends on the sign-up page. Url holds the path of the
        ' final response after redirects.
        Assert.StartsWith("/SignUp.aspx", b.Url)
        Dim uid As String = NewOperator(tag, b)
        Dim cid As String = NewClient("Hal" & tag)
        Dim done As String = NewClient("Done" & tag)
        ' The LogID is derived from the new client id, so for cid 12 it is 5012.
        Dim lid As String = (CLng(cid) + 5000).ToString()
        ' Today's year and month with a trailing dash, so month & "20" is the 20th of the current
        ' month.
        Dim month As String = DateTime.Now.ToString("yyyy-MM-")
        ' Sets up an open listing with a call date and a listing with Status 1 for the second
        ' client. It adds a follow-up with a reminder, two appointments, a holiday on the 15th and
        ' a reminder on the 16th.
        Site.Sql("INSERT INTO tbl_Master_ResponseType(ResponseType) VALUES('Resp" & tag & "');" &
                 "INSERT INTO tblClientListing(LogID,ClientID,OperatorID,CallOn) VALUES(" & lid & "," & cid & "," & uid & ",'" & month & "20');" &
                 "INSERT INTO tblClientListing(LogID,ClientID,OperatorID,Status) VALUES(1," & done & "," & uid & ",1);" &
                 "INSERT INTO tblClientFollow(LogID,ClientID,OperatorID,ResponseType,Description,ReminderMe,ReminderTime) VALUES(" & lid & "," & cid & "," & uid & ",(SELECT max(ResponseID) FROM tbl_Master_ResponseType),'Note" & tag & "','" & month & "21','10:30');" &
                 "INSERT INTO tblAppointment(LogID,ClientID,Subject,AppDate,AppTime,OperatorID,CreatedBy) VALUES(" & lid & "," & cid & ",'Yes" & tag & "','" & month & "22','11:00'," & uid & "," & uid & "),(" & lid & "," & cid & ",'No" & tag & "','" & month & "23','12:00'," & uid & "," & uid & ");" &
                 "INSERT INTO tblHoliday([Name],MonthName,DayName) VALUES('Hol" & tag & "'," & DateTime.Now.Month & ",15);" &
                 "INSERT INTO tblReminder([Name],ReminderDate) VALUES('Rem" & tag & "','" & month & "16')")

        Dim html As String = b.Open("Home.aspx")
        ' The open listing appears as a follow-up link carrying both lid and cid. In the HTML its
        ' ampersand is written &amp;.
        Assert.Contains("FollowClient.aspx?lid=" & lid & "&amp;cid=" & cid, html)
        ' A listing with Status 1 is not listed.
        Assert.DoesNotContain("Done" & tag, html)
        Assert.Contains("Note" & tag, html)
        Assert.Contains("Resp" & tag, html)
        ' The follow-up's reminder date and time are shown joined by one space.
        Assert.Contains(month & "21 10:30", html)
        Assert.Contains("Pending", html)
        ' In the calendar, day 15's link is followed by any other entries and then the holiday in
        ' a holidayList font. Day 16 shows the reminder the same way.
        Assert.Matches(">15</a><br/>(<font[^>]*>[^<]*</font><br/>)*<font class=""holidayList"">Hol" & tag, html)
        Assert.Matches(">16</a><br/>(<font[^>]*>[^<]*</font><br/>)*<font class=""holidayList"">Rem" & tag, html)

        ' ClickInRow posts name.x and name.y, which is how ASP.NET recognises an image-button
        ' click.
        b.ClickInRow("Yes" & tag, "imgAccept")
        Assert.Equal(Site.Resource("AcceptAppointment.msg"), b.Alert)
        b.ClickInRow("No" & tag, "imgDecline")
        Assert.Equal(Site.Resource("DeclineAppointment.msg"), b.Alert)
        ' Accept stores AppConform 1 and decline stores 2. Site.Sql joins rows with a line feed,
        ' and AppointmentID order matches the insert order.
        Assert.Equal("1" & vbLf & "2", Site.Sql("SELECT AppConform FROM tblAppointment WHERE ClientID=" & cid & " ORDER BY AppointmentID"))
        ' Once both appointments are answered, no accept button is left on the page.
        Assert.DoesNotContain("imgAccept", b.Html)
    End Sub

    <Fact>
    Public Sub ProfileIsCreatedThenUpdatedAndShownAgain()
        Dim tag As String = Browser.Unique()
        Dim b As Browser = Site.NewBrowser()
        Dim uid As String = NewOperator(tag, b)
        Dim country As String = Site.Sql("INSERT INTO tbl_Master_Country(CountryName) VALUES('Land" & tag & "'); SELECT last_insert_rowid();")
        b.Open("Profile.aspx")
        ' ddlCountry is given the new country's id, because the list's option values are ids.
        b.Submit("btnSubmit", New Dictionary(Of String, String) From {{"ddlTitle", "Dr."}, {"txtFirstName", "Pat"}, {"txtLastName", "Lee"},
                 {"ddlGender", "Female"}, {"txtCity", "Oslo"}, {"ddlCountry", country}})
        Assert.Equal(Site.Resource("ProfileCreated.msg"), b.Alert)

        b.Open("Profile.aspx")
        ' FormFields reads each list's selected option value, so this checks what the page filled
        ' back in.
        Dim f As Dictionary(Of String, String) = b.FormFields()
        Assert.Equal("Dr.", f(b.FieldName("ddlTitle")))
        Assert.Equal("Female", f(b.FieldName("ddlGender")))
        Assert.Equal(country, f(b.FieldName("ddlCountry")))
        Assert.Equal("Oslo", f(b.FieldName("txtCity")))
        ' Only the city changes; the other fields are posted back as the page rendered them.
        b.Submit("btnSubmit", New Dictionary(Of String, String) From {{"txtCity", "Bergen"}})
        Assert.Equal(Site.Resource("ProfileUpdated.msg"), b.Alert)
        ' A count of 1 shows that the second submit updated the existing row instead of adding a
        ' second one.
        Assert.Equal("1|Pat|Bergen", Site.Sql("SELECT count(*),FirstName,City FROM tblUserDetails WHERE UserID=" & uid))
    End Sub

    <Fact>
    Public Sub ChangePasswordOpensLockedWithTheDemoMessage()
        Dim html As String = Site.SignedIn().Open("ChangePwd.aspx")
        Assert.Contains("This is the demo version. you cann't change password.", html)
        For Each id As String In {"txtOldPass", "txtNewPass", "txtConfirmPass", "btnSave"}
            ' Each input's name ends in $ plus the control ID, and the input must be rendered with
            ' disabled="disabled".
            Assert.Matches("<input [^>]*name=""[^""]*\$" & id & """[^>]*disabled=""disabled""", html)
        Next
    End Sub

    <Fact>
    Public Sub ClientIsCreatedEditedAndOnceAssignedOpensFollowUpAndAppointment()
        Dim tag As String = Browser.Unique()
        ' New reference and bound-type rows give the drop-downs values that only this test uses.
        Dim ref As String = Site.Sql("INSERT INTO tbl_Master_Reference([Name]) VALUES('Ref" & tag & "'); SELECT last_insert_rowid();")
        Dim bound As String = Site.Sql("INSERT INTO tbl_Master_BoundType(BoundType) VALUES('Bound" & tag & "'); SELECT last_insert_rowid();")
        Dim b As Browser = Site.SignedIn()
        b.Open("Client.aspx")
        ' Submit merges these values, addressed by control ID, into the fields the page rendered.
        b.Submit("btnSubmit", New Dictionary(Of String, String) From {{"txtFirstName", "Carl"}, {"txtEmail", "c" & tag & "@x.com"},
                 {"txtCompName", "Co" & tag}, {"txtCompState", "CState"}, {"txtCompZip", "4321"}, {"ddlRefType", ref}, {"ddlBoundType", bound}})
        Assert.Equal(Site.Resource("ClientProfileCreate.msg"), b.Alert)
        Dim cid As String = Site.Sql("SELECT ClientID FROM tblClient WHERE Email='c" & tag & "@x.com'")

        b.Open("Client.aspx?cid=" & cid)
        Dim f As Dictionary(Of String, String) = b.FormFields()
        Assert.Equal("Co" & tag, f(b.FieldName("txtCompName")))
        Assert.Equal("CState", f(b.FieldName("txtCompState")))
        Assert.Equal("4321", f(b.FieldName("txtCompZip")))
        Assert.Equal(ref, f(b.FieldName("ddlRefType")))
        Assert.Equal(bound, f(b.FieldName("ddlBoundType")))
        ' With no listing for the client, the page renders no follow-up button.
        Assert.DoesNotContain("btnFollowUp", b.Html)
        b.Submit("btnSubmit", New Dictionary(Of String, String) From {{"txtLastName", "Kent"}})
        Assert.Equal(Site.Resource("ClientProfileUpdate.msg"), b.Alert)
        ' Only the last name was sent, so every other saved column must be unchanged.
        Assert.Equal("Carl|Kent|CState|4321|" & ref & "|" & bound, Site.Sql("SELECT FirstName,LastName,CompState,CompZip,ReferanceID,BoundType FROM tblClient WHERE ClientID=" & cid))

        Dim lid As String = (CLng(cid) + 7000).ToString()
        ' Once a listing exists, the follow-up and appointment buttons redirect with that
        ' listing's LogID.
        Site.Sql("INSERT INTO tblClientListing(LogID,ClientID,OperatorID) VALUES(" & lid & "," & cid & ",1)")
        b.Open("Client.aspx?cid=" & cid)
        b.Submit("btnFollowUp")
        ' Url records the path of the page reached after the button's redirect.
        Assert.Equal("/FollowClient.aspx?lid=" & lid, b.Url)
        b.Open("Client.aspx?cid=" & cid)
        b.Submit("btnAppointment")
        Assert.Equal("/Appointment.aspx?lid=" & lid, b.Url)
    End Sub

    <Fact>
    Public Sub ClientWithoutNameOrWithBadEmailIsRefused()
        Dim tag As String = Browser.Unique()
        Dim b As Browser = Site.SignedIn()
        b.Open("Client.aspx")
        ' The form has only a phone number, with no first and last name and no company name, so it
        ' is refused.
        b.Submit("btnSubmit", New Dictionary(Of String, String) From {{"txtPhoneNo", "555" & tag}})
        Assert.Equal("Please enter either first name and last name or company name .", b.Alert)
        ' A company name meets the name rule, so here the e-mail is refused: bad@ plus eight hex
        ' characters has no dot after the @.
        b.Submit("btnSubmit", New Dictionary(Of String, String) From {{"txtCompName", "Co" & tag}, {"txtEmail", "bad@" & tag}})
        Assert.Equal("Please enter valid email data.", b.Alert)
        ' Neither attempt stored a client.
        Assert.Equal("0", Site.Sql("SELECT count(*) FROM tblClient WHERE PhoneNo='555" & tag & "' OR CompanyName='Co" & tag & "'"))
    End Sub

    <Fact>
    Public Sub ClientListAssignsHandsOverAndDeletesWithListingsFollowUpsAndAppointments()
        Dim tag As String = Browser.Unique()
        Dim ob As Browser = Site.NewBrowser()
        ' ob is signed in as the new operator, while b below uses the fixture's signed-in account.
        Dim opId As String = NewOperator(tag, ob)
        ' Newest first: a far CreatedDt keeps the client on the first page.
        Dim a As String = NewClient("Ann" & tag, "2999-01-01 00:00:00")
        Dim c As String = NewClient("Cid" & tag)
        Dim d As String = NewClient("Dot" & tag)
        ' Client a already has a listing with operator 1, a follow-up and an appointment. So
        ' assigning must hand the listing over, and deleting must flag all three.
        Site.Sql("INSERT INTO tblClientListing(LogID,ClientID,OperatorID) VALUES(" & (CLng(a) + 9000) & "," & a & ",1);" &
                 "INSERT INTO tblClientFollow(ClientID,OperatorID,Description) VALUES(" & a & ",1,'f');" &
                 "INSERT INTO tblAppointment(ClientID,Subject,OperatorID) VALUES(" & a & ",'s',1)")
        Dim b As Browser = Site.SignedIn()
        b.Open("ClientList.aspx")
        Dim callOn As String = DateTime.Now.AddDays(3).ToString("yyyy-MM-dd")
        ' Request.Form joins repeated field names with commas, so one value a,c,d reads on the
        ' server like three ticked boxes. ReminderDate matches no control ID, so it is posted
        ' under that name as it stands.
        b.Submit("btnSubmit", New Dictionary(Of String, String) From {{"ddlOperator", opId}, {"chkClient", a & "," & c & "," & d}, {"ReminderDate", callOn}})
        Assert.Equal("Assign operator successfully.", b.Alert)
        Dim lid As String = (CLng(a) + 9000).ToString()
        ' Handing over marks the old listing OverHanded 1 and adds a row with the same LogID for
        ' the new operator, with OverHanded 0 and the call date. The old row's CallOn stays empty.
        Assert.Equal(lid & "|1|1|" & vbLf & lid & "|" & opId & "|0|" & callOn,
                     Site.Sql("SELECT LogID,OperatorID,OverHanded,CallOn FROM tblClientListing WHERE ClientID=" & a & " ORDER BY ID"))
        Assert.Equal(opId & "|" & callOn, Site.Sql("SELECT OperatorID,CallOn FROM tblClientListing WHERE ClientID=" & c & " AND OverHanded=0"))
        ' Clients assigned together each get a LogID of their own.
        Dim lidC As String = Site.Sql("SELECT LogID FROM tblClientListing WHERE ClientID=" & c)
        Dim lidD As String = Site.Sql("SELECT LogID FROM tblClientListing WHERE ClientID=" & d)
        ' The set holds three members only if all three LogIDs differ.
        Assert.Equal(3, New HashSet(Of String)({lid, lidC, lidD}).Count)
        ' The grid row holding a's checkbox now shows the new operator's e-mail.
        Dim row As String = b.Html.Split("<tr").First(Function(r) r.Contains("value=""" & a & """"))
        Assert.Contains("op" & tag & "@ops.local", row)
        ' Each opens its own follow-up, and a follow-up marks only its own listing: the other stays to do.
        Dim rid As String = Site.Sql("INSERT INTO tbl_Master_ResponseType(ResponseType) VALUES('R" & tag & "'); SELECT last_insert_rowid();")
        ob.Open("Client.aspx?cid=" & d)
        ob.Submit("btnFollowUp")
        ' The follow-up opens the listing of d by d's own LogID, with the client's name filled in.
        Assert.Equal("/FollowClient.aspx?lid=" & lidD, ob.Url)
        Assert.Contains("value=""Dot" & tag & """", ob.Html)
        ob.Submit("btnSubmit", Browser.Fields("ddlReference", rid, "txtDescription", "Called"))
        ' Ordered by ClientID, c's listing stays 0 and d's becomes 1 after the follow-up is saved.
        Assert.Equal("0|1", Site.Sql("SELECT group_concat(Status,'|') FROM (SELECT Status FROM tblClientListing WHERE ClientID IN (" & c & "," & d & ") ORDER BY ClientID)"))
        ob.Open("Home.aspx")
        Assert.Contains("FollowClient.aspx?lid=" & lidC & "&amp;cid=" & c, ob.Html)
        ' The trailing quote stops this from matching a longer id that starts with d's digits.
        Assert.DoesNotContain("cid=" & d & """", ob.Html)

        ' a's row is found by its checkbox value.
        b.ClickInRow("value=""" & a & """", "imgDelete")
        Assert.Equal(Site.Resource("DeleteClient.msg"), b.Alert)
        Assert.DoesNotContain("Ann" & tag, b.Html)
        ' A min(DelFlg) of 1 in each table means every row of a is still there and flagged
        ' deleted.
        Assert.Equal("1|1|1|1", Site.Sql("SELECT (SELECT min(DelFlg) FROM tblClient WHERE ClientID=" & a & "),(SELECT min(DelFlg) FROM tblClientListing WHERE ClientID=" & a &
                     "),(SELECT min(DelFlg) FROM tblClientFollow WHERE ClientID=" & a & "),(SELECT min(DelFlg) FROM tblAppointment WHERE ClientID=" & a & ")"))
    End Sub

    <Fact>
    Public Sub ClientListRefusesPastCallDateAndNoClientTicked()
        Dim tag As String = Browser.Unique()
        Dim a As String = NewClient("Pat" & tag)
        Dim b As Browser = Site.SignedIn()
        b.Open("ClientList.aspx")
        ' A call date before today is refused.
        b.Submit("btnSubmit", New Dictionary(Of String, String) From {{"ddlOperator", "1"}, {"chkClient", a}, {"ReminderDate", DateTime.Now.AddDays(-1).ToString("yyyy-MM-dd")}})
        Assert.Equal("Please enter current date or future date.", b.Alert)
        ' A date that does not parse gives the common error message.
        b.Submit("btnSubmit", New Dictionary(Of String, String) From {{"ddlOperator", "1"}, {"chkClient", a}, {"ReminderDate", "next week"}})
        Assert.Equal(Site.Resource("CommonError.msg"), b.Alert)
        ' Neither refused submit added a listing for the client.
        Assert.Equal("0", Site.Sql("SELECT count(*) FROM tblClientListing WHERE ClientID=" & a))
        ' FormFields posts no unchecked checkbox, so no client is ticked here.
        b.Submit("btnSubmit", New Dictionary(Of String, String) From {{"ddlOperator", "1"}})
        Assert.Equal("Please select atleast one client.", b.Alert)
    End Sub

    <Fact>
    Public Sub ClientListSortsBothWaysAndPages()
        Dim tag As String = Browser.Unique()
        ' Eleven clients named ~Pg<tag>00 to ~Pg<tag>10 are created.
        For i As Integer = 0 To 10
            NewClient("~Pg" & tag & i.ToString("00"))
        Next
        Dim b As Browser = Site.SignedIn()
        b.Open("ClientList.aspx")
        ' After the first sort, ~Pg<tag>10 is not on the page shown.
        b.PostBack("ctl00$CenterContent$gMain", "Sort$FirstName")
        Assert.DoesNotContain("~Pg" & tag & "10", b.Html)
        ' The same sort command again reverses the order. Then 10 is the first of the tag's names
        ' shown, and 00, the last of the eleven, is not on this page.
        b.PostBack("ctl00$CenterContent$gMain", "Sort$FirstName")
        Assert.Equal("~Pg" & tag & "10", Regex.Match(b.Html, "~Pg" & tag & "\d\d").Value)
        Assert.DoesNotContain("~Pg" & tag & "00", b.Html)
        ' The Page$2 argument moves the grid to its second page, where ~Pg<tag>00 appears.
        b.PostBack("ctl00$CenterContent$gMain", "Page$2")
        Assert.Contains("~Pg" & tag & "00", b.Html)
    End Sub
End Class
