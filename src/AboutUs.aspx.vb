' Builds the About Us page. On every request it sets the title from resource items and sends
' no-cache headers. On the first load only, it reads the non-deleted static page row named AboutUs
' and writes its Description into ltrDescription, with an optional sized icon image in front.
' aMsgBox queues a browser alert with an optional redirect.
Imports System.Text

Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports Marketing.AbsoluteCommon
Imports AjaxControlToolkit


Partial Public Class AboutUs
    Inherits System.Web.UI.Page

    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init

    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The title is three resource items joined in order: site name, separator symbol, then the
        ' page's own title.
        Title = MarketingLogic.GetResourceItem("SiteName") & MarketingLogic.GetResourceItem("SeparatorSymbol") & MarketingLogic.GetResourceItem("AboutUs.title")
        Response.CacheControl = "private"
        Response.Expires = 0
        Response.AddHeader("pragma", "no-cache")

        If Not Page.IsPostBack Then
            getPageDetails()
        End If
    End Sub

    Protected Sub getPageDetails()

        Dim strSQL As String = String.Empty
        Dim strImage As String = String.Empty

        Try
            strSQL = "SELECT Description,Icon,IconSize FROM tbl_Master_StaticPage WHERE DelFlg=False AND Name = 'AboutUs'"
            Dim rs As IDataReader = DB.GetRS(strSQL)
            If rs.Read() Then
                ' The icon is shown only when both Icon and IconSize are non-empty and IconSize is
                ' one of the three listed sizes; any other size, such as "32x32", leaves strImage
                ' empty, so only the description is shown.
                If rs("Icon").ToString() <> "" AndAlso rs("IconSize").ToString() <> "" Then
                    Select Case rs("IconSize").ToString()
                        Case "16x16"
                            strImage = String.Format("<img src=""{0}"" width=""16"" height=""16"" /> <br/>", DB.RSField(rs, "Icon"))
                        Case "24x24"
                            strImage = String.Format("<img src=""{0}"" width=""24"" height=""24"" /> <br/>", DB.RSField(rs, "Icon"))
                        Case "48x48"
                            strImage = String.Format("<img src=""{0}"" width=""48"" height=""48"" /> <br/>", DB.RSField(rs, "Icon"))
                    End Select
                End If
                ltrDescription.Text = IIf(strImage <> "", strImage & DB.RSField(rs, "Description"), DB.RSField(rs, "Description"))
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub aMsgBox(ByVal strMsg As String, Optional strReturnURL As String = "")
        Dim sbScript As New StringBuilder
        sbScript.Append("alert('" & strMsg & "');")
        If strReturnURL <> "" Then
            sbScript.Append("window.location='" & strReturnURL & "';")
        End If
        ' Registering under the fixed key "show" means a second call in the same request with the
        ' same type and key is not added again.
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "show", sbScript.ToString(), True)
    End Sub

End Class
