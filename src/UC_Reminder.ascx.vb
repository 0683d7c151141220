Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Marketing.AbsoluteCommon
Imports System.Text

Partial Class UC_Reminder
    Inherits System.Web.UI.UserControl
    ''' <summary>
    ''' Read from the session on every load. It is used only to send visitors without a session user
    ''' to the sign-up page.
    ''' </summary>
    Protected UserID As String

    ''' <summary>
    ''' The calendar is configured and bound to reminder events only on the first request.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        UserID = CommonLogic.Session("UserID")

        If String.IsNullOrEmpty(UserID) Then
            Response.Redirect("SignUp.aspx")
        End If

        If Not Page.IsPostBack Then

            Scheduler.SelectedDate = DateTime.Now
            Scheduler.EventDateColumnName = "EventDate"
            Scheduler.EventHeaderColumnName = "EventHeader"
            Scheduler.EventSource = Me.getRemiderDetails
        End If
    End Sub
    ''' <summary>
    ''' Builds the calendar's event table with one row per distinct ReminderDate. The header comes
    ''' from getReminderList and lists every reminder on that date. Reminders keep their full stored
    ''' date, including the year. On failure, the rows built so far are returned.
    ''' </summary>
    Protected Function getRemiderDetails() As DataTable
        Dim strSQL As String = String.Empty
        Dim sbMon As New StringBuilder
        Dim eventHead As String = String.Empty
        Dim eventDate As String = String.Empty
        Dim dt As New DataTable
        Dim dr As DataRow
        Try
            dt.Columns.Add("EventDate", Type.GetType("System.DateTime"))
            dt.Columns.Add("EventHeader", Type.GetType("System.String"))

            strSQL = " SELECT [Name],[Description],[ReminderDate] FROM tblReminder WHERE DelFlg=False ORDER BY ReminderDate "
            Dim ds As DataSet = DB.GetDS(strSQL, False)

            For j As Integer = 0 To ds.Tables(0).Rows.Count - 1
                ' Repeats are detected by searching the ";"-separated list of date strings already
                ' emitted. Since the query sorts by date, same-day rows arrive together.
                If Not sbMon.ToString.Contains(ds.Tables(0).Rows(j).Item("ReminderDate").ToString) Then
                    eventHead = ""
                    eventDate = ""
                    eventHead = getReminderList(ds.Tables(0).Rows(j).Item("ReminderDate").ToString)
                    eventDate = ds.Tables(0).Rows(j).Item("ReminderDate").ToString

                    dr = dt.NewRow
                    ' The date is formatted as a string and then stored in a DateTime column, so
                    ' the DataTable converts it back to a DateTime.
                    dr.Item("EventDate") = Format(DateTime.Parse(eventDate), MarketingLogic.GetMarketingDateFormat)
                    dr.Item("EventHeader") = eventHead
                    dt.Rows.Add(dr)
                    sbMon.Append(ds.Tables(0).Rows(j).Item("ReminderDate").ToString & ";")
                End If
            Next
        Catch ex As Exception
            Return dt
        End Try
        Return dt

    End Function
    ''' <summary>
    ''' Re-formats the date with the marketing date format and wraps it in # signs to form a date
    ''' literal in the query. It returns the matching reminder names, each in a holidayList font
    ''' element, or an empty string on no match or error.
    ''' </summary>
    Protected Function getReminderList(ByVal rDate As String)
        Dim reminderList As String = String.Empty
        Dim strSQL As String = String.Empty
        Try
            strSQL = String.Format(" SELECT [Name],[Description] FROM tblReminder WHERE DelFlg=False AND [ReminderDate] = #{0}# ORDER BY ReminderDate ", Format(DateTime.Parse(rDate), MarketingLogic.GetMarketingDateFormat))
            Dim RS As IDataReader = DB.GetRS(strSQL)
            While RS.Read
                reminderList = reminderList & "<font class=""holidayList"">" & RS("Name").ToString & "</font><br/>"
            End While
        Catch ex As Exception

        End Try
        Return reminderList
    End Function
End Class
