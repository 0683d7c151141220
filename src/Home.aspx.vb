Imports System
Imports Marketing

Public Class Home
    Inherits System.Web.UI.Page

    Protected UserID As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Title = AbsoluteCommon.MarketingLogic.GetResourceItem("SiteName") & AbsoluteCommon.MarketingLogic.GetResourceItem("SeparatorSymbol") & AbsoluteCommon.MarketingLogic.GetResourceItem("Home.title")
        Response.CacheControl = "private"
        Response.Expires = 0
        Response.AddHeader("pragma", "no-cache")
        ' If the session has no UserID, or it is empty, the visitor is sent to SignUp.aspx with
        ' action=logout, and the rest of the page is not processed.
        UserID = AbsoluteCommon.CommonLogic.Session("UserID")
        If (String.IsNullOrEmpty(UserID)) Then
                Response.Redirect("SignUp.aspx?action=logout")
        End If
     
    End Sub
End Class
