Option Strict On
Option Explicit On


Partial Public Class UC_ServiceList

    '''<summary>
    '''ltrService control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ltrService As Global.System.Web.UI.WebControls.Literal

    '''<summary>
    '''pnlServiceList control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlServiceList As Global.System.Web.UI.UpdatePanel
End Class
