Partial Public Class AboutUs

    '''<summary>
    '''ltrDescription control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ltrDescription As Global.System.Web.UI.WebControls.Literal

    '''<summary>
    '''pnlAboutUs control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlAboutUs As Global.System.Web.UI.UpdatePanel

End Class
