Option Strict On
Option Explicit On


Partial Public Class EnquiryInfo

    '''<summary>
    '''gMain control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents gMain As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''pnlContact control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlContact As Global.AjaxControlToolkit.TabPanel

    '''<summary>
    '''gProdEnquiry control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents gProdEnquiry As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''pnlProdEnquiry control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlProdEnquiry As Global.AjaxControlToolkit.TabPanel

    '''<summary>
    '''gMainFeedback control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents gMainFeedback As Global.System.Web.UI.WebControls.GridView

    '''<summary>
    '''pnlFeedBack control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlFeedBack As Global.AjaxControlToolkit.TabPanel

    '''<summary>
    '''tabEnquiry control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents tabEnquiry As Global.AjaxControlToolkit.TabContainer

    '''<summary>
    '''pnlEnquiry control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents pnlEnquiry As Global.System.Web.UI.UpdatePanel
End Class
