Imports Microsoft.VisualBasic
Imports System
Imports System.Text
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Data
Imports Marketing

Partial Public Class Services
    Inherits System.Web.UI.Page

    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init

    End Sub
    ''' <summary>
    ''' The listing is built only on the first request; a postback does not rebuild it here.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Title = AbsoluteCommon.MarketingLogic.GetResourceItem("SiteName") & AbsoluteCommon.MarketingLogic.GetResourceItem("SeparatorSymbol") & AbsoluteCommon.MarketingLogic.GetResourceItem("Services.title")

        ' The same no-cache headers as the admin list, so the listing is fetched fresh each time.
        Response.CacheControl = "private"
        Response.Expires = 0
        Response.AddHeader("pragma", "no-cache")

        If Not (Me.Page.IsPostBack) Then
            getServiceDetails()

        End If
    End Sub
    Private Sub aMsgBox(ByVal strMsg As String, Optional ByVal strReturnURL As String = "")
        Dim sb As StringBuilder = New StringBuilder()
        sb.Append("alert('" & strMsg & "');")
        If strReturnURL <> "" Then sb.Append("window.location='" & strReturnURL & "';")
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "show", sb.ToString(), True)
    End Sub
    ''' <summary>
    ''' Renders every non-deleted service into one HTML table in ltrService: a named anchor per
    ''' ServiceID so that "#id" links jump to it, then the name as h3, an optional title as h4, and
    ''' the image and description in a layout chosen by which of them are present.
    ''' </summary>
    Protected Sub getServiceDetails()
        Dim SQLStatement As String = String.Empty
        Dim strImageUrl As String = String.Empty
        Try
            ' With no ORDER BY, services appear in whatever order the database returns them.
            SQLStatement = "SELECT ServiceID,Name,Title,Description,ImageURL FROM tbl_Master_Service WHERE DelFlg=False"
            Dim oReader As IDataReader = AbsoluteCommon.DB.GetRS(SQLStatement)
            ltrService.Text = "<table cellpadding=""0"" cellspacing=""0"" width=""100%"">"
            While oReader.Read()
                ltrService.Text &= String.Format("<tr><td align=""left"" valign=""top""><a name=""{0}"" id=""{0}""></a></td></tr>", AbsoluteCommon.DB.RSField(oReader, "ServiceID"))
                ' Image without description: the image is shown full size above the name.
                If oReader("ImageURL").ToString() <> "" AndAlso oReader("Description").ToString() = "" Then
                    strImageUrl = String.Format("<img src=""{0}"" alt="""" />", oReader("ImageURL").ToString())
                    ltrService.Text &= String.Format("<tr><td align=""left"" valign=""top"">{0}</td></tr>", strImageUrl)
                End If
                ltrService.Text = ltrService.Text & String.Format("<tr><td align=""left"" valign=""top""><h3>{0}</h3></td></tr>", AbsoluteCommon.DB.RSField(oReader, "Name"))
                If oReader("Title").ToString() <> "" Then
                    ltrService.Text = ltrService.Text & String.Format("<tr><td align=""left"" valign=""top""><h4>{0}</h4></td></tr>", AbsoluteCommon.DB.RSField(oReader, "Title"))
                End If
                ' Image with description: an 80x80 image sits beside the text in a nested table;
                ' an image with no description was already shown above, so nothing is added here.
                If (oReader("ImageURL").ToString() <> "") Then
                    If (oReader("Description").ToString() <> "") Then
                        strImageUrl = String.Format("<img src=""{0}"" width=""80"" height=""80"" alt="""" />", oReader("ImageURL").ToString())
                        ltrService.Text &= String.Format("<tr><td align=""left"" valign=""top""><table cellpadding=""0"" cellspacing=""0"" width=""100%""><tr><td align=""left"" valign=""top"">{0}</td><td align=""left"" valign=""top"">{1}</td></tr></table></td></tr>", strImageUrl, AbsoluteCommon.DB.RSField(oReader, "Description"))
                    End If
                Else
                    ' No image: the description alone gets its own row, and a row with neither
                    ' adds nothing.
                    If (oReader("Description").ToString() <> "") Then
                        ltrService.Text &= String.Format("<tr><td align=""left"" valign=""top"">{0}</td></tr>", AbsoluteCommon.DB.RSField(oReader, "Description"))
                    End If
                End If

                ' A blank row separates each service from the next.
                ltrService.Text &= "<tr><td align=""left"" valign=""top"">&nbsp;</td></tr>"
            End While
            ltrService.Text &= "</table>"


        Catch ex As Exception
        End Try
    End Sub

End Class
