Partial Public Class UC_News
    Inherits System.Web.UI.UserControl

End Class
