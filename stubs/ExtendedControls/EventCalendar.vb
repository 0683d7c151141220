' Stand-in for the ExtendedControls EventCalendar (not served by any registry here): a Calendar
' whose day cells show the headers of the EventSource rows that fall on that date.
Imports System.Data
Imports System.Web.UI.WebControls

Namespace ExtendedControls

    Public Class EventCalendar
        Inherits Calendar

        ' Kept in view state, so the events stay when the month changes on a postback.
        Public Property EventSource() As DataTable
            Get
                Return CType(ViewState("EventSource"), DataTable)
            End Get
            Set(ByVal value As DataTable)
                ViewState("EventSource") = value
            End Set
        End Property

        Public Property EventDateColumnName() As String
            Get
                Return CStr(ViewState("EventDateColumnName"))
            End Get
            Set(ByVal value As String)
                ViewState("EventDateColumnName") = value
            End Set
        End Property

        Public Property EventHeaderColumnName() As String
            Get
                Return CStr(ViewState("EventHeaderColumnName"))
            End Get
            Set(ByVal value As String)
                ViewState("EventHeaderColumnName") = value
            End Set
        End Property

        Protected Overrides Sub OnDayRender(ByVal cell As TableCell, ByVal day As CalendarDay)
            MyBase.OnDayRender(cell, day)
            If EventSource Is Nothing Then Return
            For Each row As DataRow In EventSource.Rows
                If Not IsDBNull(row(EventDateColumnName)) AndAlso CDate(row(EventDateColumnName)).Date = day.Date Then
                    cell.Controls.Add(New System.Web.UI.LiteralControl("<br/>" & row(EventHeaderColumnName).ToString()))
                End If
            Next
        End Sub
    End Class

End Namespace
