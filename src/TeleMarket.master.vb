' Master page that builds the shared frame of each page: company banner, shortcut icons,
' navigation menu, footer and greeting, each written as raw HTML into a Literal control. On the
' first request to a page, Page_Load calls the five builders in turn. Each builder is independent
' and wraps its work in a Try whose Catch discards any exception, so a failing section keeps its
' literal's existing text while the others still render. Whether the request is authenticated
' decides which link set the shortcut and header builders emit, and whether the greeting reads the
' user table.
Imports System.Web
Imports System.Web.Profile
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Marketing.AbsoluteCommon


Public Class TeleMarket
     Inherits System.Web.UI.MasterPage

    Protected WithEvents scriptmanager1 As Global.System.Web.UI.ScriptManager
    Protected WithEvents ltrCompanyInfo As Global.System.Web.UI.WebControls.Literal
    Protected WithEvents ltrShortcut As Global.System.Web.UI.WebControls.Literal
    Protected WithEvents ltrHeader As Global.System.Web.UI.WebControls.Literal
    Protected WithEvents ltrWelcome As Global.System.Web.UI.WebControls.Literal
    Protected WithEvents CenterContent As Global.System.Web.UI.WebControls.ContentPlaceHolder
    Protected WithEvents ltrFooter As Global.System.Web.UI.WebControls.Literal
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' Shadows the base Profile with a typed view of the current context's profile; DirectCast
    ''' throws InvalidCastException if that profile is not a DefaultProfile.
    ''' </summary>
    Protected Overloads ReadOnly Property Profile() As DefaultProfile
        Get
            Return DirectCast(Me.Context.Profile, DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As HttpApplication
        Get
            Return Me.Context.ApplicationInstance
        End Get
    End Property

    Protected Sub Page_Init(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Init

    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

        If Request.IsAuthenticated Then

        End If
        ' The builders run only on the initial GET, not on postbacks, so the literal texts are set
        ' once per page visit.
        If Me.Page.IsPostBack = False Then
            ShowLogo()
            ShowShortCut()
            ShowHeader()
            ShowFooter()
            ShowWelcome()
        End If
    End Sub
    Protected Sub ShowLogo()
        Dim sSQL As String = String.Empty
        Try
            ' Only the first row the reader returns is used; if several company rows have DelFlg
            ' false, the others are ignored, and if none match the banner literal keeps its markup
            ' text.
            sSQL = "SELECT CompanyName,Logo,LogoAltText FROM tbl_Master_Company WHERE DelFlg=false"
            Dim dtrData As IDataReader = DB.GetRS(sSQL)
            If dtrData.Read() Then
                ' With a Logo value the banner is image plus heading; with a null or empty Logo it
                ' is the heading alone, e.g. Logo "img/co.png" gives an img tag followed by two
                ' non-breaking spaces and the h2.
                If String.IsNullOrEmpty(DB.RSField(dtrData, "Logo")) = False Then
                    ' Database values go through attribute or HTML encoding before being
                    ' concatenated, so quotes or angle brackets in them cannot end the src or alt
                    ' attribute or open tags.
                    ltrCompanyInfo.Text = "<img src=""" & HttpUtility.HtmlAttributeEncode(DB.RSField(dtrData, "Logo")) & """ alt=""" & HttpUtility.HtmlAttributeEncode(DB.RSField(dtrData, "LogoAltText")) & """>&nbsp;&nbsp;<h2 class=""header"">" & HttpUtility.HtmlEncode(DB.RSField(dtrData, "CompanyName")) & "</h2>"
                Else
                    ltrCompanyInfo.Text = "<h2 class=""header"">" & HttpUtility.HtmlEncode(DB.RSField(dtrData, "CompanyName")) & "</h2>"
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Protected Sub ShowShortCut()
        Try
            ' Both branches show the same three icons; they differ only in the Home link target,
            ' Home.aspx for signed-in users and Default.aspx otherwise.
            If (Request.IsAuthenticated) Then
                ltrShortcut.Text = " <span align=""center"" valign=""bottom""><a href=""Home.aspx""><img src=""images/icon_home.gif"" alt=""Home""></a>&nbsp; <a href=""ContactUs.aspx""><img src=""images/icon_contactus.gif"" alt=""Contact Us""></a>&nbsp; <a href=""Feedback.aspx""><img src=""images/icon_feedback.gif"" alt=""Feedback""></a>&nbsp;<span>"
            Else
                ltrShortcut.Text = " <span align=""center""  valign=""bottom""><a href=""Default.aspx""><img src=""images/icon_home.gif"" alt=""Home""></a>&nbsp; <a href=""ContactUs.aspx""><img src=""images/icon_contactus.gif"" alt=""Contact Us""></a>&nbsp; <a href=""Feedback.aspx""><img src=""images/icon_feedback.gif"" alt=""Feedback""></a>&nbsp; <span>"
            End If
        Catch ex As Exception
        End Try
    End Sub


    Protected Sub ShowHeader()
        Try
            If (Request.IsAuthenticated) Then
                ' Signed-in menu: nested dropdown lists for settings and clients, plus a Log Out
                ' item that returns to SignUp.aspx with action=logout.
                ltrHeader.Text = "<div id=""menu"" style=""align:center;""><ul id=""iddropdown"" class=""dropdown""><li><a href=""Home.aspx""><b>Home</b></a></li><li><a ><b>Settings&nbsp;<small>&#9660;</small></b></a> <ul><li><a><b>Personal Settings &nbsp;<small>&#9658;</small></b></b></a> <ul> <li><b><a href=""Profile.aspx"">Profile</a></b></li><li><b><a href=""ChangePwd.aspx"">Change Password</a></b></li></ul></li><li><a><b>Site Resources &nbsp;<small>&#9658</small></b></a> <ul><li><b><a href=""Holiday.aspx"">Holiday</a></b></li><li><b><a href=""Reminder.aspx"">Reminder</a></b></li><li><b><a href=""ServiceList.aspx"">Service</a></b></li><li><b><a href=""Resources.aspx"">Resources</a></b></li><li><b><a href=""StaticPage.aspx"">Content Management</a></b></li></ul></li><li><a><b>Operator Setting  &nbsp;<small>&#9658</small></b></a> <ul><li><b><a href=""Role.aspx"">Role</a></b></li>  <li><b><a href=""Users.aspx"">Operator(Site Users)</a></b></li>  </ul></li><li><a><b>Mail Setting  &nbsp;<small>&#9658</small></b></a> <ul><li><b><a href=""Newsletter.aspx"">Newsletter</a></b></li>  <li><b><a href=""SendMail.aspx"">Send Mail</a></b></li>  <li><b><a href=""Quotation.aspx"">Quotation</a></b></li>  </ul></li><li><b><a href=""MasterData.aspx"">Master Settings</a></b></li>  </ul></li><li><a ><b>Client&nbsp;<small>&#9660;</small></b></a><ul><li><b><a href=""Client.aspx"">New Client</a></b></li> <li><b><a href=""ClientList.aspx"">Client List</a></b></li>  <li><b><a href=""EnquiryInfo.aspx"">InBound List</a></b></li>  </ul></li><li><b><a href=""SignUp.aspx?action=logout"">Log Out</a></b></li></ul></div>"
            Else
                ' Anonymous menu: public pages and Sign Up only, with no nested lists.
                ltrHeader.Text = "<div id=""menu""><ul  id=""iddropdown"" class=""dropdown""><li><a href=""Default.aspx""><b>Home</b></a></li><li><a href=""AboutUs.aspx""><b>About Us</b></a></li> <li><a href=""ContactUs.aspx""><b>Contact Us</b></a></li> <li><a href=""Feedback.aspx""><b>Feedback</b></a></li>  <li><a href=""Enquiry.aspx""><b>Enquiry</b></a></li> <li><a href=""SignUp.aspx""><b>Sign Up</a></li> </ul></div>"
            End If

        Catch ex As Exception
        End Try
    End Sub

    Protected Sub ShowFooter()
        Try
            ' The footer does not depend on authentication and is the same for every visitor.
            ltrFooter.Text = "<div id=""ftmenu""><ul id=""iddropdownft"" class=""dropdown""><li><a href=""Default.aspx""><b>Home</b></a></li><li><a href=""AboutUs.aspx""><b>About Us</b></a></li> <li><a href=""ContactUs.aspx""><b>Contact Us</b></a></li> <li><a href=""OurClient.aspx""><b>Our Client</b></a></li><li><a href=""Services.aspx""><b>Service</b></a></li>  <li><a href=""Feedback.aspx""><b>Feedback</b></a></li>  <li><a href=""Enquiry.aspx""><b>Enquiry</b></a></li> </ul></div>"
        Catch ex As Exception
        End Try
    End Sub

    Protected Sub ShowWelcome()
        Dim _sql As String = String.Empty
        Try
            If (Request.IsAuthenticated) Then

                ' The session value is converted with CLng before being formatted into the query,
                ' so only a whole number is placed in the SQL text; a value CLng cannot convert
                ' raises an exception that the Catch discards, leaving the greeting unset.
                _sql = String.Format("SELECT FirstName,LastName FROM tblUserDetails WHERE UserID={0}", CLng(CommonLogic.Session("UserID")))
                Dim dr As IDataReader = DB.GetRS(_sql)
                If (dr.Read()) Then
                    ltrWelcome.Text = "Welcome " & HttpUtility.HtmlEncode(DB.RSField(dr, "FirstName")) & " " & HttpUtility.HtmlEncode(DB.RSField(dr, "LastName"))
                Else
                    ltrWelcome.Text = HttpUtility.HtmlEncode(CommonLogic.Session("EMail"))
                End If
            Else
                ' Anonymous visitors get an empty greeting.
                ltrWelcome.Text = ""
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
