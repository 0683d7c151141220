Partial Public Class UC_OurClient

    '''<summary>
    '''ltrOurClient control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ltrOurClient As Global.System.Web.UI.WebControls.Literal

    '''<summary>
    '''pnlOurClient control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlOurClient As Global.System.Web.UI.UpdatePanel
End Class
