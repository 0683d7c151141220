''' <summary>Follow-up (FollowClient), appointments (Appointment) and the inbound list (EnquiryInfo).</summary>
<Collection("Site")>
Public Class FollowUpTests
    Private ReadOnly Site As SiteFixture

    Public Sub New(ByVal site As SiteFixture)
        Me.Site = site
    End Sub

    ''' <summary>A new client assigned to the operator, as ClientList assigns it; returns {ClientID, LogID}.</summary>
    Private Function AssignedClient(ByVal name As String) As String()
        ' Inserts the client and reads back its new rowid in the same batch, and Site.Sql hands
        ' that value back as a string. The name goes into the first name, the email and the
        ' company, so later checks can look for "Fola Ltd" or the zip 90210.
        Dim cid As String = Site.Sql("INSERT INTO tblClient(FirstName,LastName,Email,CompanyName,CompState,CompZip,CreatedBy) VALUES('" & name & "','Tester','" & name & "@example.com','" & name & " Ltd','CA','90210',1); SELECT last_insert_rowid()")
        ' LogID is one past the largest listing ID, so an empty table gives 0+1 = 1. The row is
        ' then read back by last_insert_rowid, so the LogID returned is the one just stored.
        ' OperatorID 1 is the operator that later follow-ups record.
        Dim lid As String = Site.Sql("INSERT INTO tblClientListing(LogID,ClientID,OperatorID,CreatedBy) VALUES((SELECT IFNULL(MAX(ID),0)+1 FROM tblClientListing)," & cid & ",1,1); SELECT LogID FROM tblClientListing WHERE ID=last_insert_rowid()")
        ' Callers use element 0 for cid= and ClientID filters, and element 1 for lid= and LogID
        ' filters.
        Return {cid, lid}
    End Function

    <Fact>
    Public Sub FollowUpShowsClientSavesEditsLogsAndOpensAppointmentAndQuotation()
        Dim c() As String = AssignedClient("Fola")
        Dim rid As String = Site.Sql("INSERT INTO tbl_Master_ResponseType(ResponseType) VALUES('Call Back Fola'); SELECT last_insert_rowid()")
        Dim ref As String = Site.Sql("INSERT INTO tbl_Master_Reference([Name]) VALUES('Ref Fola'); SELECT last_insert_rowid()")
        Dim bound As String = Site.Sql("INSERT INTO tbl_Master_BoundType(BoundType) VALUES('Bound Fola'); SELECT last_insert_rowid()")
        ' Points the client at the new reference and bound type, so the page can be checked to
        ' preselect them in ddlRefType and ddlBoundType.
        Site.Sql("UPDATE tblClient SET ReferanceID=" & ref & ",BoundType=" & bound & " WHERE ClientID=" & c(0))
        Dim b As Browser = Site.SignedIn()
        ' Only lid is passed, yet the page still fills in the client's company and zip. The checks
        ' below read them from the inputs' value attributes.
        Dim html As String = b.Open("FollowClient.aspx?lid=" & c(1))
        Assert.Contains("value=""Fola Ltd""", html)
        Assert.Contains("value=""90210""", html)
        ' FieldName maps the control ID to its posted form name. FormFields gives the value the
        ' browser would post, here the selected option.
        Assert.Equal(ref, b.FormFields()(b.FieldName("ddlRefType")))
        Assert.Equal(bound, b.FormFields()(b.FieldName("ddlBoundType")))

        ' Submit posts the current form with only these fields overridden. State, zip and the two
        ' preselected lists go back as the page filled them, so the check below expects them
        ' unchanged beside the new city.
        html = b.Submit("btnSubmit", Browser.Fields("txtCity", "Oslo", "ddlReference", rid, "txtDescription", "Wants a demo",
                                            "ReminderDate", "2030-01-15", "ddlHour", "10", "ddlMinute", "30"))
        Assert.Equal("Oslo|CA|90210|" & ref & "|" & bound, Site.Sql("SELECT City||'|'||CompState||'|'||CompZip||'|'||ReferanceID||'|'||BoundType FROM tblClient WHERE ClientID=" & c(0)))
        ' The follow-up row stores the response ID, the date as typed, the hour and minute joined
        ' as "10:30", and operator 1.
        Assert.Equal(rid & "|Wants a demo|2030-01-15|10:30|1", Site.Sql("SELECT ResponseType||'|'||Description||'|'||ReminderMe||'|'||ReminderTime||'|'||OperatorID FROM tblClientFollow WHERE LogID=" & c(1)))
        ' Saving a follow-up also sets the listing's Status to 1.
        Assert.Equal("1", Site.Sql("SELECT Status FROM tblClientListing WHERE LogID=" & c(1)))
        ' The history table shows the response name rather than its ID, the date and time joined
        ' by a space, and the operator's display name.
        Assert.Contains("<td>Call Back Fola</td><td>Wants a demo</td><td>2030-01-15 10:30</td><td>Site Admin</td>", html)
        ' The form is cleared for the next follow-up.
        Assert.Equal("00", b.FormFields()(b.FieldName("ddlHour")))

        ' Opening again with both lid and cid shows the city saved above, so the edit reached the
        ' database.
        b.Open("FollowClient.aspx?lid=" & c(1) & "&cid=" & c(0))
        Assert.Contains("value=""Oslo""", b.Html)
        ' The appointment button redirects with the listing's log ID.
        b.Submit("btnAppointment")
        Assert.Equal("/Appointment.aspx?lid=" & c(1), b.Url)
        b.Open("FollowClient.aspx?lid=" & c(1) & "&cid=" & c(0))
        ' The browser now sits on the appointment page, so the follow-up page is opened again
        ' first. The quotation button redirects with the client ID, not the log ID.
        b.Submit("btnQuotation")
        Assert.Equal("/Quotation.aspx?cid=" & c(0), b.Url)
    End Sub

    <Fact>
    Public Sub FollowUpWithoutReminderDateStillListsResponseAndOperatorAndNeedsSignIn()
        Dim c() As String = AssignedClient("Folb")
        Dim rid As String = Site.Sql("INSERT INTO tbl_Master_ResponseType(ResponseType) VALUES('No Answer Folb'); SELECT last_insert_rowid()")
        Dim b As Browser = Site.SignedIn()
        b.Open("FollowClient.aspx?lid=" & c(1))
        ' No reminder date, hour or minute is posted.
        Dim html As String = b.Submit("btnSubmit", Browser.Fields("ddlReference", rid, "txtDescription", "Rang twice"))
        ' With no date, ReminderMe stays null (IFNULL turns it into ''). ReminderTime still gets
        ' "00:00" from the unchanged hour and minute lists.
        Assert.Equal("|00:00", Site.Sql("SELECT IFNULL(ReminderMe,'')||'|'||ReminderTime FROM tblClientFollow WHERE LogID=" & c(1)))
        ' The date-time cell stays empty when no date was given, even though 00:00 is stored.
        Assert.Contains("<td>No Answer Folb</td><td>Rang twice</td><td></td><td>Site Admin</td>", html)
        ' A time without a date is listed as it is, on this page and on Home's follow-up list.
        html = b.Submit("btnSubmit", Browser.Fields("ddlReference", rid, "txtDescription", "Rang at ten", "ddlHour", "10"))
        ' The hour is 10 and the minute is left at 00, so the cell reads "10:00".
        Assert.Contains("<td>No Answer Folb</td><td>Rang at ten</td><td>10:00</td><td>Site Admin</td>", html)
        ' Home lists the client's first and last name first and the time last, unlike this page.
        Assert.Contains("<td>Folb Tester</td><td>No Answer Folb</td><td>Rang at ten</td><td>Site Admin</td><td>10:00</td>", b.Open("Home.aspx"))
        ' A log ID that matches no listing opens an empty form.
        b.Open("FollowClient.aspx?lid=999999")
        Assert.Contains("btnSubmit", b.Html)

        ' A new browser that has not signed in.
        Dim anonymous As Browser = Site.NewBrowser()
        anonymous.Open("FollowClient.aspx?lid=" & c(1))
        Assert.StartsWith("/SignUp.aspx", anonymous.Url)
    End Sub

    <Fact>
    Public Sub AppointmentCreatesListsCancelsEarlierPendingAcceptsAndDeclines()
        Dim c() As String = AssignedClient("Appa")
        Dim b As Browser = Site.SignedIn()
        b.Open("Appointment.aspx?lid=" & c(1))
        ' First appointment on the listing, assigned to operator 1.
        b.Submit("btnSubmit", Browser.Fields("txtSubject", "Appa first", "AppointmentDate", "2030-02-01", "ddlHour", "09", "ddlMinute", "15", "ddlOperator", "1"))
        ' Site.Resource gives the expected message text, and Alert is the text the page raised.
        Assert.Equal(Site.Resource("CreateAppointment.msg"), b.Alert)
        Dim html As String = b.Submit("btnSubmit", Browser.Fields("txtSubject", "Appa second", "AppointmentDate", "2030-02-02", "ddlHour", "11", "ddlMinute", "45", "ddlOperator", "1"))
        ' Rows come back joined by line feeds in AppointmentID order. Adding the second
        ' appointment turned the first, still pending, from 0 to 2.
        Assert.Equal("Appa first|2030-02-01|09:15|2" & vbLf & "Appa second|2030-02-02|11:45|0",
                     Site.Sql("SELECT Subject||'|'||AppDate||'|'||AppTime||'|'||AppConform FROM tblAppointment WHERE LogID=" & c(1) & " ORDER BY AppointmentID"))
        ' The pending row reads "Pending" and names the operator twice.
        Assert.Contains("<td>Appa Tester</td><td>Appa second</td><td>2030-02-02 11:45</td><td>Site Admin</td><td>Pending</td><td>Site Admin</td>", html)
        ' The earlier appointment is now listed as "Cancel".
        Assert.Contains("<td>Appa first</td><td>2030-02-01 09:15</td><td>Site Admin</td><td>Cancel</td>", html)

        ' InRow finds the named control in the row holding that subject. PostBack with an empty
        ' argument fires that image button.
        b.PostBack(b.InRow("Appa second", "imgAccept"), "")
        Assert.Equal(Site.Resource("AcceptAppointment.msg"), b.Alert)
        ' Accepting sets AppConform to 1.
        Assert.Equal("1", Site.Sql("SELECT AppConform FROM tblAppointment WHERE Subject='Appa second'"))

        ' No minute is posted, so the time becomes 12:00.
        b.Submit("btnSubmit", Browser.Fields("txtSubject", "Appa third", "AppointmentDate", "2030-02-03", "ddlHour", "12", "ddlOperator", "1"))
        b.PostBack(b.InRow("Appa third", "imgDecline"), "")
        Assert.Equal(Site.Resource("DeclineAppointment.msg"), b.Alert)
        ' Declining sets AppConform to 2, the same code an appointment gets when a later one
        ' cancels it.
        Assert.Equal("2", Site.Sql("SELECT AppConform FROM tblAppointment WHERE Subject='Appa third'"))
        Assert.Contains("<td>Appa third</td><td>2030-02-03 12:00</td><td>Site Admin</td><td>Cancel</td>", b.Html)
    End Sub

    <Fact>
    Public Sub AppointmentRefusesMissingDateAndMidnightAndNeedsALogID()
        Dim c() As String = AssignedClient("Appb")
        Dim b As Browser = Site.SignedIn()
        b.Open("Appointment.aspx?lid=" & c(1))
        ' No AppointmentDate is posted.
        b.Submit("btnSubmit", Browser.Fields("txtSubject", "Appb nodate", "ddlHour", "10", "ddlOperator", "1"))
        Assert.Equal("Please provide appointment date.", b.Alert)

        ' Midnight is refused by a validator rather than by an alert, so Alert is empty.
        Dim html As String = b.Submit("btnSubmit", Browser.Fields("txtSubject", "Appb midnight", "AppointmentDate", "2030-03-01", "ddlHour", "00", "ddlMinute", "00", "ddlOperator", "1"))
        Assert.Equal("", b.Alert)
        ' The regex skips the naming-container prefix and checks that valCustMins is rendered
        ' visible in red.
        Assert.Matches("id=""[^""]*valCustMins"" style=""color:Red;"">", html)
        ' Neither refused submit stored a row.
        Assert.Equal("0", Site.Sql("SELECT COUNT(*) FROM tblAppointment WHERE LogID=" & c(1)))
        ' An unknown log ID still opens the page, but saving ends in the common error.
        b.Open("Appointment.aspx?lid=999999")
        b.Submit("btnSubmit", Browser.Fields("txtSubject", "Appb none", "AppointmentDate", "2030-03-01", "ddlHour", "10", "ddlOperator", "1"))
        Assert.Equal(Site.Resource("CommonError.msg"), b.Alert)

        b.Open("Appointment.aspx")
        ' Without lid the page sends the operator to Home.
        Assert.StartsWith("/Home.aspx", b.Url)
    End Sub

    <Fact>
    Public Sub InboundListShowsNamesSortsPagesAndDeletesEachKind()
        Dim pref As String = Site.Sql("INSERT INTO tbl_Master_Preference([Name]) VALUES('By Phone Inb'); SELECT last_insert_rowid()")
        ' With a multi-row VALUES, last_insert_rowid is the last row inserted. So prod is "Dialer
        ' Inb" and ref is "Web Search Inb", the names the checks below expect.
        Dim prod As String = Site.Sql("INSERT INTO tbl_Master_Product([Name]) VALUES('Other Inb'),('Dialer Inb'); SELECT last_insert_rowid()")
        Dim ref As String = Site.Sql("INSERT INTO tbl_Master_Reference([Name]) VALUES('R1 Inb'),('R2 Inb'),('Web Search Inb'); SELECT last_insert_rowid()")
        Dim country As String = Site.Sql("INSERT INTO tbl_Master_Country(CountryName) VALUES('Inbland'); SELECT last_insert_rowid()")
        Site.Sql("INSERT INTO tblContactUsDetail([Name],Email,Subject,Message) VALUES('Conny Inb','conny@example.com','Inb hello','Call me')")
        ' The feedback stores the product and country IDs, and the page shows their names.
        Site.Sql("INSERT INTO tblClientFeedback(FirstName,CompanyName,ProductID,CountryID,Rating) VALUES('Feda Inb','FeedCo'," & prod & "," & country & ",4)")
        For i As Integer = 0 To 10
            ' Eleven enquiries, 0 to 10, with {0:00} padding to Zzinb00..Zzinb10. Text order then
            ' equals numeric order, and a descending sort puts these "Zz" names first.
            Site.Sql(String.Format("INSERT INTO tblProductEnquiry(FirstName,CompanyName,[Like],Products,Reference) VALUES('Zzinb{0:00}','EnqCo',{1},{2},{3})", i, pref, prod, ref))
        Next
        Dim b As Browser = Site.SignedIn()
        Dim html As String = b.Open("EnquiryInfo.aspx")
        Assert.Contains("<td>Conny Inb</td><td>conny@example.com</td>", html)
        ' A column this row leaves empty is rendered as &nbsp;.
        Assert.Contains("<td>Feda Inb</td><td>&nbsp;</td><td>FeedCo</td><td>Dialer Inb</td><td>Inbland</td>", html)
        ' The enquiry grid shows the names behind Like, Products and Reference.
        Assert.Contains("<td>By Phone Inb</td><td>Dialer Inb</td><td>Web Search Inb</td>", html)

        ' First name, twice: descending, so the eleven rows lead and the eleventh is on page 2.
        Dim grid As String = "ctl00$CenterContent$tabEnquiry$pnlProdEnquiry$gProdEnquiry"
        b.PostBack(grid, "Sort$PE.FirstName")
        html = b.PostBack(grid, "Sort$PE.FirstName")
        ' (.|\n)* lets the match span lines. Zzinb10 before Zzinb01 shows the order is descending.
        Assert.Matches("Zzinb10<(.|\n)*Zzinb01<", html)
        ' The trailing "<" makes each name match only as a whole cell text.
        Assert.DoesNotContain("Zzinb00<", html)
        ' Page 2 keeps the sort and holds the remaining row.
        Assert.Contains("Zzinb00<", b.PostBack(grid, "Page$2"))

        ' Opened again so the delete postbacks start from a fresh page rather than the sorted
        ' second page.
        b.Open("EnquiryInfo.aspx")
        b.PostBack(b.InRow("Conny Inb", "imgDelete"), "")
        Assert.Equal(Site.Resource("DeleteContactUs.msg"), b.Alert)
        Assert.DoesNotContain("Conny Inb", b.Html)
        b.PostBack(b.InRow("Zzinb05", "imgDelete"), "")
        Assert.Equal(Site.Resource("DeleteProductEnquiry.msg"), b.Alert)
        b.PostBack(b.InRow("Feda Inb", "imgDelete"), "")
        Assert.Equal(Site.Resource("DeleteFeedback.msg"), b.Alert)
        ' Deletes are soft: each table's row remains with DelFlg 1, and the feedback also records
        ' operator 1 in ModifiedBy. The contact and enquiry flags come from scalar subqueries.
        Assert.Equal("1|1|1|1", Site.Sql("SELECT (SELECT DelFlg FROM tblContactUsDetail WHERE [Name]='Conny Inb')||'|'||(SELECT DelFlg FROM tblProductEnquiry WHERE FirstName='Zzinb05')||'|'||DelFlg||'|'||ModifiedBy FROM tblClientFeedback WHERE FirstName='Feda Inb'"))
    End Sub
End Class
