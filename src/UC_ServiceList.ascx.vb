' Builds an HTML bulleted list of service names into the ltrService literal, with each item
' linking to an anchor on Services.aspx named by the service ID. The list is built once, on the
' first request.
Imports AjaxControlToolkit
Imports Marketing.AbsoluteCommon
Imports Marketing.AbsoluteCommon.Data

Partial Class UC_ServiceList
    Inherits System.Web.UI.UserControl

    Protected UserID As String

    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init

    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        UserID = CommonLogic.Session("UserID")
        ' ServiceInfo runs only on the first request, not on postbacks.
        If Not Page.IsPostBack Then
            ServiceInfo()
        End If
    End Sub

    Protected Sub ServiceInfo()
        Dim strSQL As String = String.Empty
        Dim rsTemp As IDataReader
        Try
            ' Only services whose DelFlg is False are listed, ordered by name.
            strSQL = "SELECT ServiceID,[Name] " & _
                "FROM tbl_Master_Service " & _
                "WHERE DelFlg=False " & _
                "ORDER BY [Name] ASC "
            ltrService.Text = "<ul>"
            rsTemp = DB.GetRS(strSQL)
            Do While rsTemp.Read()
                ' {0} is the visible name and {1} the ServiceID used as the fragment; for example,
                ' ID 7 named SEO gives <li><a href="Services.aspx?#7">SEO</a></li>.
                ltrService.Text += String.Format("<li><a href=""Services.aspx?#{1}"">{0}</a></li>", _
                DB.RSField(rsTemp, "Name"), _
                rsTemp.Item("ServiceID").ToString)
            Loop
            ltrService.Text += "</ul>"
        Catch ex As Exception

        End Try
    End Sub
End Class
