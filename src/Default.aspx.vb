Imports System.Web.UI
Imports Marketing.AbsoluteCommon.MarketingLogic
Imports Marketing.AbsoluteCommon
Imports System.Text
Imports System.Web.UI.WebControls
Imports System.Web
Imports System.Data.SqlClient


Partial Class _Default
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' CType raises InvalidCastException if the request's profile object is not a DefaultProfile.
    ''' </summary>
    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property
    ''' <summary>
    ''' Applicaiton Instance.
    ''' </summary>
    Protected ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
        Get
            Return Me.Context.ApplicationInstance
        End Get
    End Property

    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init

    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The title and the no-cache headers are set on every request, including postbacks. The
        ' home content is read only on the first request, after which the literal relies on view
        ' state to keep it.
        Title = GetResourceItem("SiteName")

        Response.CacheControl = "private"
        Response.Expires = 0
        Response.AddHeader("pragma", "no-cache")

        If Not Page.IsPostBack Then
            getPageDetails()
        End If
    End Sub
    ''' <summary>
    ''' Java script alert.
    ''' </summary>
    Private Sub aMsgBox(ByVal strMsg As String, Optional ByVal strReturnURL As String = "")
        Dim Script As New StringBuilder
        ' Callers must pass text without single quotes or line breaks, because both values go
        ' unchanged into single-quoted JavaScript literals.
        Script.Append("alert('" & strMsg & "');")
        If strReturnURL <> "" Then
            Script.Append("window.location='" & strReturnURL & "';")
        End If
        ' Every call uses the key "show" with this page's type, so only the first message
        ' registered in a request is emitted. The final True has the script manager add the script
        ' tags.
        ScriptManager.RegisterStartupScript(Me, Me.GetType, "show", Script.ToString, True)
    End Sub
    ''' <summary>
    ''' Get Page cotent details
    ''' </summary>
    Protected Sub getPageDetails()
        Dim strSQL As String = String.Empty
        Dim strIcon As String = String.Empty
        Try
            ' Only the non-deleted row named Home is wanted, and only the first row read is used.
            ' If no row matches, the literal keeps its markup text.
            strSQL = "SELECT * FROM tbl_Master_StaticPage WHERE DelFlg=False AND [Name]='Home'"
            Dim rsData As IDataReader = DB.GetRS(strSQL)
            If rsData.Read Then
                ' An image is prefixed only when Icon and IconSize are both filled and the size is
                ' exactly 16x16, 24x24 or 48x48. For example, IconSize 32x32 leaves strIcon empty,
                ' so the description is shown alone.
                If Not rsData("Icon").ToString() = "" AndAlso Not rsData("IconSize").ToString = "" Then
                    Select Case rsData("IconSize").ToString()
                        Case "16x16"
                            strIcon = String.Format("<img src=""{0}"" width=""16"" height=""16"" /> <br/>", DB.RSField(rsData, "Icon"))
                        Case "24x24"
                            strIcon = String.Format("<img src=""{0}"" width=""24"" height=""24"" /> <br/>", DB.RSField(rsData, "Icon"))
                        Case "48x48"
                            strIcon = String.Format("<img src=""{0}"" width=""48"" height=""48"" /> <br/>", DB.RSField(rsData, "Icon"))
                    End Select
                End If
                ltrDescription.Text = IIf(Not strIcon = "", strIcon + DB.RSField(rsData, "Description"), DB.RSField(rsData, "Description"))
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
