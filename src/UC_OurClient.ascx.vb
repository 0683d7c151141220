Imports Marketing.AbsoluteCommon
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Class UC_OurClient
    Inherits System.Web.UI.UserControl

    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init

    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Page.IsPostBack Then
            OurClientInfo()
        End If
    End Sub

    ''' <summary>
    ''' Writes an unordered list of client names, ordered by name, each linking to OurClient.aspx
    ''' with its ClientID in the cid query value. Runs only on the first request. An error part-way
    ''' leaves the list without its closing tag.
    ''' </summary>
    Protected Sub OurClientInfo()
        Dim strSQL As String = String.Empty
        Try

            strSQL = "SELECT ClientID,[Name],[LogoURL] FROM tblOurClient WHERE DelFlg=False ORDER BY [Name] ASC "
            ltrOurClient.Text = "<ul>"
            Dim RS As IDataReader = DB.GetRS(strSQL)
            While RS.Read
                ltrOurClient.Text &= String.Format("<li><a href=""OurClient.aspx?cid={1}"">{0}</a></li>", DB.RSField(RS, "Name"), RS("ClientID").ToString)
            End While
            ltrOurClient.Text &= "</ul>"
        Catch ex As Exception

        End Try
    End Sub

End Class
