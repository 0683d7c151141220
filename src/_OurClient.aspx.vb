Option Strict On
Option Explicit On

Imports Marketing.AbsoluteCommon.MarketingLogic
Imports Marketing.AbsoluteCommon
Imports Marketing.AbsoluteCommon.DB
Imports System.Data
Imports System.Web.UI
Imports System.Text
Imports System.Web

''' <summary>
''' Renders the clients held in tblOurClient as one HTML table inside a Literal, built on the first
''' request only. getClientDetails reads the rows whose DelFlg is False. For each client it writes
''' an anchor named after ClientID, then the name as a heading, then the logo and description
''' arranged by which of the two are present.
''' </summary>
Public Class OurClient
    Inherits Page

    Protected WithEvents ltrOurClient As Global.System.Web.UI.WebControls.Literal
    Protected WithEvents pnlServices As Global.System.Web.UI.UpdatePanel

#Region "Page Load"

    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init

    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Title = GetResourceItem("SiteName") & GetResourceItem("SeparatorSymbol") & GetResourceItem("OurClient.title")
        Response.CacheControl = "private"
        Response.Expires = 0
        Response.AddHeader("pragma", "no-cache")

        If Not Page.IsPostBack Then
            getClientDetails()
        End If

    End Sub

    ''' <summary>
    ''' Builds an alert with an optional redirect and registers it as a startup script, so it also
    ''' runs after a partial UpdatePanel postback.
    ''' </summary>
    Private Sub aMsgBox(ByVal strMsg As String, Optional ByVal strReturnURL As String = "")

        Dim sb As StringBuilder = New StringBuilder()
        sb.Append("alert('" & strMsg & "');")
        If strReturnURL <> "" Then
            sb.Append("window.location='" & strReturnURL & "';")
        End If
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "show", sb.ToString(), True)

    End Sub

#End Region

#Region "Get Client Details from tblOurClient Table"

    ''' <summary>
    ''' Layout per row depends on four cases. With a logo only, the image row comes before the name.
    ''' With a logo and a description, one row after the name holds the image, three non-breaking
    ''' spaces and the text. With a description only, a text row follows the name. With neither,
    ''' only the name is written.
    ''' </summary>
    Protected Sub getClientDetails()
        Dim sql As String = String.Empty
        Dim img As String = String.Empty
        Try
            Dim dr As IDataReader
            sql = "SELECT ClientID,Name,Description,LogoURL FROM tblOurClient WHERE DelFlg=False"
            dr = GetRS(sql)
            ' Assigning rather than appending the opening tag means a repeat call replaces earlier
            ' output instead of adding to it.
            ltrOurClient.Text = "<table cellpadding=""0"" cellspacing=""0"" width=""100%"">"
            While dr.Read()
                ' The empty anchor named by ClientID lets a link such as page#5 jump to that
                ' client.
                ltrOurClient.Text = ltrOurClient.Text + String.Format("<tr><td align=""left"" valign=""top""><a name=""{0}"" id=""{0}""></a></td></tr>", RSField(dr, "ClientID"))
                If dr("LogoURL").ToString() <> "" Then
                    If dr("Description").ToString() = "" Then
                        img = String.Format("<img src=""{0}"" width=""80"" height=""80"" alt="""" />", dr("LogoURL").ToString())
                        ltrOurClient.Text = ltrOurClient.Text + String.Format("<tr><td align=""left"" valign=""top"">{0}</td></tr>", img)
                    End If
                End If

                ltrOurClient.Text = ltrOurClient.Text + String.Format("<tr><td align=""left"" valign=""top""><h3>{0}</h3></td></tr>", RSField(dr, "Name"))
                If dr("LogoURL").ToString() <> "" Then
                    If dr("Description").ToString() <> "" Then
                        img = String.Format("<img src=""{0}"" width=""80"" height=""80"" alt="""" />", dr("LogoURL").ToString())
                        ltrOurClient.Text = ltrOurClient.Text + String.Format("<tr><td align=""left"" valign=""top"">{0}&nbsp;&nbsp;&nbsp;{1}</td></tr>", img, RSField(dr, "Description"))
                    End If
                Else
                    If dr("Description").ToString() <> "" Then
                        ltrOurClient.Text = ltrOurClient.Text + String.Format("<tr><td align=""left"" valign=""top"">{0}</td></tr>", RSField(dr, "Description"))
                    End If
                End If
                ' A spacer row closes each client's block to separate it from the next one.
                ltrOurClient.Text = ltrOurClient.Text + "<tr><td align=""left"" valign=""top"">&nbsp;</td></tr>"
            End While
            ltrOurClient.Text = ltrOurClient.Text + "</table>"
        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
