Partial Public Class UC_Reminder

    '''<summary>
    '''Scheduler control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents Scheduler As Global.ExtendedControls.EventCalendar

    '''<summary>
    '''pnlReminderDetails control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlReminderDetails As Global.System.Web.UI.UpdatePanel
End Class
