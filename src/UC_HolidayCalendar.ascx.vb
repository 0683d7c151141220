Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Marketing.AbsoluteCommon
Imports System.Text

Partial Class UC_HolidayCalendar
    Inherits System.Web.UI.UserControl
    ''' <summary>
    ''' Read from the session on every load. It is used only to send visitors without a session user
    ''' to the sign-up page.
    ''' </summary>
    Protected UserID As String

    ''' <summary>
    ''' The calendar is configured and given its event table only on the first request. SelectedDate
    ''' must be set before GetHolidays runs, because that method takes its year from it.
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
            Scheduler.EventSource = Me.GetHolidays
        End If
    End Sub
    ''' <summary>
    ''' Builds the calendar's event table with one row per distinct month/day pair. The header for
    ''' each pair comes from getHolidayList and combines every holiday on that day. Pairs already
    ''' emitted are recorded in sbMon as "month/day;" entries and skipped when seen again.
    ''' </summary>
    Protected Function GetHolidays() As DataTable
        Dim strSQL As String = String.Empty
        Dim sbMon As New StringBuilder
        Dim eventHead As String = String.Empty
        Dim eventDate As String = String.Empty
        Dim dt As New DataTable
        Dim dr As DataRow
        Try
            dt.Columns.Add("EventDate", Type.GetType("System.DateTime"))
            dt.Columns.Add("EventHeader", Type.GetType("System.String"))

            strSQL = " SELECT [Name],[Description],MonthName,DayName FROM tblHoliday WHERE DelFlg=False ORDER BY MonthName,DayName "
            Dim ds As DataSet = DB.GetDS(strSQL, False)

            For j As Integer = 0 To ds.Tables(0).Rows.Count - 1
                If Not sbMon.ToString.Contains(ds.Tables(0).Rows(j).Item("MonthName").ToString & "/" & ds.Tables(0).Rows(j).Item("DayName").ToString) Then
                    eventHead = ""
                    eventDate = ""
                    eventHead = getHolidayList(ds.Tables(0).Rows(j).Item("MonthName").ToString, ds.Tables(0).Rows(j).Item("DayName").ToString)
                    ' Holidays store only a month and a day, so they are placed in the selected
                    ' date's year. For example, month 3 and day 7 become "3/7/" followed by that
                    ' year.
                    eventDate = ds.Tables(0).Rows(j).Item("MonthName").ToString & "/" & ds.Tables(0).Rows(j).Item("DayName").ToString & "/" & Scheduler.SelectedDate.Year.ToString

                    dr = dt.NewRow
                    ' The date is formatted as a string and then stored in a DateTime column, so
                    ' the DataTable converts it back to a DateTime.
                    dr.Item("EventDate") = Format(DateTime.Parse(eventDate), MarketingLogic.GetMarketingDateFormat)
                    dr.Item("EventHeader") = eventHead
                    dt.Rows.Add(dr)
                    sbMon.Append(ds.Tables(0).Rows(j).Item("MonthName").ToString & "/" & ds.Tables(0).Rows(j).Item("DayName").ToString & ";")
                End If
            Next
        Catch ex As Exception
            ' On failure, the rows built so far are still returned.
            Return dt
        End Try
        Return dt

    End Function
    ''' <summary>
    ''' Returns every non-deleted holiday name for the given month and day, each in a holidayList
    ''' font element followed by a line break. No matches or an error give an empty string. With no
    ''' As clause, the return type is Object.
    ''' </summary>
    Protected Function getHolidayList(ByVal hMonth As String, ByVal hDay As String)
        Dim holidayList As String = String.Empty
        Dim strSQL As String = String.Empty
        Try
            strSQL = String.Format("SELECT [Name],[Description] FROM tblHoliday WHERE DelFlg=False AND MonthName ={0} AND DayName={1}", CommonLogic.SQuote(hMonth), CommonLogic.SQuote(hDay))
            Dim RS As IDataReader = DB.GetRS(strSQL)
            While RS.Read
                holidayList = holidayList & "<font class=""holidayList"">" & RS("Name").ToString & "</font><br/>"
            End While
        Catch ex As Exception

        End Try
        Return holidayList
    End Function

    Protected Sub Scheduler_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Scheduler.SelectionChanged

    End Sub
End Class
