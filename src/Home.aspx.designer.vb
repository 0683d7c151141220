Option Strict On
Option Explicit On


Partial Public Class Home

    '''<summary>
    '''ucFollowUp control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ucFollowUp As Global.UC_followerlist

    '''<summary>
    '''ucAppointment control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ucAppointment As Global.UC_AppointmentList

    '''<summary>
    '''ucToDoList control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ucToDoList As Global.UC_ToDoList

    '''<summary>
    '''ucHoliday control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ucHoliday As Global.UC_HolidayCalendar

    '''<summary>
    '''ucReminder control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ucReminder As Global.UC_Reminder

    '''<summary>
    '''pnlHome control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlHome As Global.System.Web.UI.UpdatePanel
End Class
