Imports Microsoft.VisualBasic
Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data.SqlClient
Imports System.Text
Imports Marketing.AbsoluteCommon

Partial Public Class Appointment
    Inherits System.Web.UI.Page

    Protected UserID As String
    Protected CustID As String
    Protected LogID As String
    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
    End Sub
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The page title is built from three resource entries: the site name, a separator symbol,
        ' then this page's own title.
        Title = MarketingLogic.GetResourceItem("SiteName") & MarketingLogic.GetResourceItem("SeparatorSymbol") & MarketingLogic.GetResourceItem("Appointment.title")
        ' These three headers ask browsers and proxies not to cache the page, so the appointment
        ' list is fetched fresh after each accept, decline or submit.
        Response.CacheControl = "private"
        Response.Expires = 0
        Response.AddHeader("pragma", "no-cache")

        ' UserID comes from the session and LogID from the "lid" query string. Both are read on
        ' every request, including postbacks, because page fields do not survive between requests.
        UserID = CommonLogic.Session("UserID")
        LogID = CommonLogic.QueryString("lid")
        ' The page needs a logged-in user and a numeric lid, otherwise it redirects. For example,
        ' "lid=abc" fails IsNumeric and goes to Home.aspx. Response.Redirect ends the response, so
        ' nothing below runs in that case.
        If (String.IsNullOrEmpty(UserID) Or String.IsNullOrEmpty(LogID) OrElse Not IsNumeric(LogID)) Then
            Response.Redirect("Home.aspx")
        End If

        ' On the first load only, the default sort is newest first. Sort and SortOrder live in
        ' ViewState so that doPaging and gMain_Sorting see the same values across postbacks.
        If Not (Page.IsPostBack) Then
            ViewState("Sort") = "CreatedDt"
            ViewState("SortOrder") = "DESC"

            IntializeContent()
            IntalizeClient()
            ' IntalizeClient has just stored ClientID in ViewState. If no client row matched,
            ' CustID stays Nothing.
            CustID = CType(ViewState("CustID"), String)
            doPaging()
        End If

    End Sub

    ''' <summary>
    ''' This server validator rejects only the combination hour "00" with minute "00". For example,
    ''' 00:15 and 10:00 pass, but 00:00 fails. Any exception while reading the lists also marks the
    ''' input invalid.
    ''' </summary>
    Public Sub ValdateAppointmentTime(ByVal source As Object, ByVal args As ServerValidateEventArgs)
        Try
            If (ddlHour.SelectedValue = "00") Then
                If (ddlMinute.SelectedValue = "00") Then
                    args.IsValid = False
                Else
                    args.IsValid = True
                End If
            Else
                args.IsValid = True
            End If
        Catch ex As Exception
            args.IsValid = False
        End Try

    End Sub

    ''' <summary>
    ''' The message and optional URL are placed verbatim inside single-quoted JavaScript. The script
    ''' is registered under the fixed key "show", and a second registration with the same type and
    ''' key in one request is treated as a duplicate, so only the first alert is emitted.
    ''' </summary>
    Private Sub aMsgBox(ByVal strMsg As String, Optional ByVal strReturnURL As String = "")
        Dim strScript As New StringBuilder()
        strScript.Append("alert('" + strMsg + "');")
        If (strReturnURL <> "") Then
            strScript.Append("window.location='" + strReturnURL + "';")
        End If
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "show", strScript.ToString(), True)
    End Sub

    Protected Sub IntializeContent()
        Try
            ' This fills the operator list with undeleted users: Email is the display text, UserID
            ' is the value, and items are ordered by Email. A failure is swallowed and leaves the
            ' list as the markup defines it.
            MarketingLogic.fillCombo(ddlOperator, "tblUsers", "Email", "UserID", "DelFlg=False", "Email")
        Catch ex As Exception
        End Try
    End Sub
    Protected Sub IntalizeClient()
        Dim strSQL As String = String.Empty
        Try
            ' This finds the client linked to this log, and only the first matching row is used.
            ' Saving it in ViewState lets btnSubmit_Click and btnQuotation_Click recover it on
            ' postback.
            strSQL = " SELECT ClientID FROM tblClientListing WHERE DelFlg=False AND LogID=" & CommonLogic.SQuote(LogID) & " "
            Dim dr As IDataReader = DB.GetRS(strSQL)
            If (dr.Read) Then
                CustID = dr("ClientID").ToString
                ViewState("CustID") = CustID
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' RefreshForm resets the inputs after a successful insert. The values "00" and "0" must exist
    ''' in their lists, because setting an absent SelectedValue throws. The date box is plain HTML,
    ''' so it is cleared by client script instead.
    ''' </summary>
    Protected Sub RefreshForm()
        Try
            txtSubject.Text = ""
            txtDescription.Value = ""
            ddlHour.SelectedValue = "00"
            ddlMinute.SelectedValue = "00"
            ddlOperator.SelectedValue = "0"
            ScriptManager.RegisterStartupScript(Me, Me.GetType(), "show2", "document.getElementById('AppointmentDate').value='';", True)
        Catch ex As Exception
        End Try
    End Sub
    Protected Sub doPaging()
        Dim strsql As String = String.Empty
        Try
            ' This loads every undeleted appointment for the log, ordered by the ViewState sort,
            ' for example "ORDER BY CreatedDt DESC". The grid's own paging then shows the slice
            ' for its current PageIndex.
            strsql = " SELECT AppointmentID,LogID,ClientID,Subject,Description,AppDate,AppTime,OperatorID,AppConform,CreatedBy,CreatedDt FROM tblAppointment WHERE DelFlg=False AND LogID=" & LogID & "  ORDER BY " & ViewState("Sort").ToString() & " " & ViewState("SortOrder").ToString()
            gMain.DataSource = DB.GetDS(strsql, False)
            gMain.DataBind()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' For each data row, the stored IDs are turned into display text with three extra lookups:
    ''' client, operator and creator. A person's name is first plus last name when FirstName is
    ''' non-empty. Otherwise it falls back to CompanyName for clients or Email for users. A lookup
    ''' that finds no row leaves its literal empty.
    ''' </summary>
    Protected Sub gMain_RowDataBound(ByVal sender As Object, ByVal e As GridViewRowEventArgs) Handles gMain.RowDataBound
        Dim strsql As String = String.Empty
        Try
            If e.Row.RowType = DataControlRowType.DataRow Then
                Dim ltrClient As Literal = CType(e.Row.FindControl("ltrClient"), Literal)
                Dim ltrAppDate As Literal = CType(e.Row.FindControl("ltrAppDate"), Literal)
                Dim ltrOperator As Literal = CType(e.Row.FindControl("ltrOperator"), Literal)
                Dim ltrStatus As Literal = CType(e.Row.FindControl("ltrStatus"), Literal)
                Dim ltrCreatedBy As Literal = CType(e.Row.FindControl("ltrCreatedBy"), Literal)
                Dim imgAccept As ImageButton = CType(e.Row.FindControl("imgAccept"), ImageButton)
                Dim imgDecline As ImageButton = CType(e.Row.FindControl("imgDecline"), ImageButton)

                Dim strCustID As String = e.Row.DataItem("ClientID").ToString()
                Dim strAppDate As String = e.Row.DataItem("AppDate").ToString()
                Dim strAppTime As String = e.Row.DataItem("AppTime").ToString()
                Dim strOperator As String = e.Row.DataItem("OperatorID").ToString()
                Dim strStatus As String = e.Row.DataItem("AppConform").ToString()
                Dim strCreatedBy As String = e.Row.DataItem("CreatedBy").ToString()

                'Fetch customer name
                strsql = "SELECT FirstName,LastName,Email,CompanyName FROM tblClient WHERE DelFlg=False AND ClientID= " & strCustID
                Dim drClient As IDataReader = DB.GetRS(strsql)
                If (drClient.Read) Then
                    ltrClient.Text = IIf(DB.RSField(drClient, "FirstName") <> "", DB.RSField(drClient, "FirstName") & " " & DB.RSField(drClient, "LastName"), DB.RSField(drClient, "CompanyName"))
                End If

                'appdateTime
                If (strAppDate <> "") Or (strAppTime <> "00:00") Then
                    ' The date is reformatted with the marketing date format and the stored
                    ' "HH:MM" time is appended unchanged. The row shows this whenever the date is
                    ' non-empty or the time is not "00:00".
                    ltrAppDate.Text = Format(CDate(strAppDate), MarketingLogic.GetMarketingDateFormat()) & " " & strAppTime
                End If

                'Operator
                strsql = "SELECT DL.FirstName,DL.LastName,US.Email FROM tblUsers AS US, tblUserDetails DL  WHERE US.DelFlg=False AND US.UserID =DL.UserID AND US.UserID = " & strOperator
                Dim drOperator As IDataReader = DB.GetRS(strsql)
                If (drOperator.Read) Then
                    ltrOperator.Text = IIf(DB.RSField(drOperator, "FirstName") <> "", DB.RSField(drOperator, "FirstName") & " " & DB.RSField(drOperator, "LastName"), DB.RSField(drOperator, "Email"))
                End If

                'Created Details
                strsql = "SELECT DL.FirstName,DL.LastName,US.Email FROM tblUsers AS US, tblUserDetails DL  WHERE US.DelFlg=False AND US.UserID =DL.UserID AND US.UserID = " & strCreatedBy
                Dim drCreatedBy As IDataReader = DB.GetRS(strsql)
                If (drCreatedBy.Read) Then
                    ltrCreatedBy.Text = IIf(DB.RSField(drCreatedBy, "FirstName") <> "", DB.RSField(drCreatedBy, "FirstName") & " " & DB.RSField(drCreatedBy, "LastName"), DB.RSField(drCreatedBy, "Email"))
                End If

                'status
                Select Case strStatus
                    ' The AppConform codes are 0 = pending, 1 = accepted and 2 = cancelled. Only
                    ' pending rows show the accept and decline buttons. Any other code leaves the
                    ' status text empty and the buttons as the markup sets them.
                    Case "0"
                        ltrStatus.Text = "Pending"
                        imgAccept.Visible = True
                        imgDecline.Visible = True
                    Case "1"
                        ltrStatus.Text = "Accept"
                        imgAccept.Visible = False
                        imgDecline.Visible = False
                    Case "2"
                        ltrStatus.Text = "Cancel"
                        imgAccept.Visible = False
                        imgDecline.Visible = False
                End Select

            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The command argument carries the AppointmentID of the clicked row. Commands other than
    ''' AcceptItem and DeclineItem are ignored.
    ''' </summary>
    Protected Sub gMain_RowCommand(ByVal sender As Object, ByVal e As GridViewCommandEventArgs) Handles gMain.RowCommand
        Dim iden As String = String.Empty
        Try
            If (e.CommandName = "AcceptItem") Then
                gMain.EditIndex = -1
                iden = e.CommandArgument.ToString()
                acceptRequest(iden)
            ElseIf (e.CommandName = "DeclineItem") Then
                gMain.EditIndex = -1
                iden = e.CommandArgument.ToString()
                declineRequest(iden)
            End If

        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' The ID is parsed as an invariant-culture Long before it is used. A non-numeric value throws,
    ''' so no update runs and the common error message is shown instead. On success, AppConform
    ''' becomes 1 and the modifier and timestamp are recorded, then the grid is rebound and a
    ''' confirmation is shown.
    ''' </summary>
    Protected Sub acceptRequest(ByVal iden As String)
        Dim sb As StringBuilder = New StringBuilder(2500)
        Try
            Dim appointmentID As Long = Long.Parse(iden, Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture)
            ' ModifiedDt is DateTime.Now formatted with the current culture and then quoted.
            sb.Append(String.Format("UPDATE tblAppointment SET AppConform=1,ModifiedBy={1},ModifiedDt={2} WHERE AppointmentID = {0} ", appointmentID.ToString(Globalization.CultureInfo.InvariantCulture), CommonLogic.SQuote(UserID), CommonLogic.SQuote(DateTime.Now.ToString())))
            DB.ExecuteSQL(sb.ToString())
            doPaging()
            aMsgBox(MarketingLogic.GetResourceItem("AcceptAppointment.msg"))
        Catch ex As Exception
            aMsgBox(MarketingLogic.GetResourceItem("CommonError.msg"))
        End Try
    End Sub
    ''' <summary>
    ''' This mirrors acceptRequest but sets AppConform to 2, the same code btnSubmit_Click uses to
    ''' cancel earlier pending appointments.
    ''' </summary>
    Protected Sub declineRequest(ByVal iden As String)
        Dim sb As StringBuilder = New StringBuilder(2500)
        Try
            Dim appointmentID As Long = Long.Parse(iden, Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture)
            sb.Append(String.Format("UPDATE tblAppointment SET AppConform=2,ModifiedBy={1},ModifiedDt={2} WHERE AppointmentID = {0} ", appointmentID.ToString(Globalization.CultureInfo.InvariantCulture), CommonLogic.SQuote(UserID), CommonLogic.SQuote(DateTime.Now.ToString())))
            DB.ExecuteSQL(sb.ToString())
            doPaging()
            aMsgBox(MarketingLogic.GetResourceItem("DeclineAppointment.msg"))
        Catch ex As Exception
            aMsgBox(MarketingLogic.GetResourceItem("CommonError.msg"))
        End Try
    End Sub
    ''' <summary>
    ''' The new page index is applied and the grid is rebound. If that fails, the grid falls back to
    ''' the first page.
    ''' </summary>
    Protected Sub gMain_PageIndexChanging(ByVal sender As Object, ByVal e As GridViewPageEventArgs) Handles gMain.PageIndexChanging
        Try
            gMain.EditIndex = -1
            gMain.PageIndex = e.NewPageIndex
            doPaging()
        Catch ex As Exception
            gMain.PageIndex = 0
            doPaging()
        End Try
    End Sub
    Protected Sub gMain_Sorting(ByVal sender As Object, ByVal e As GridViewSortEventArgs) Handles gMain.Sorting
        Try
            gMain.EditIndex = -1
            ' The direction flips on every click, whatever the column. For example, starting from
            ' DESC, clicking Subject gives ASC, and then clicking CreatedDt gives DESC.
            ViewState("Sort") = e.SortExpression
            If (ViewState("SortOrder").ToString() = "ASC") Then
                ViewState("SortOrder") = "DESC"
            Else
                ViewState("SortOrder") = "ASC"
            End If
            doPaging()
        Catch ex As Exception
        End Try
    End Sub


    Protected Sub btnSubmit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSubmit.Click
        Dim strsql As String = String.Empty
        Dim appDate As String = String.Empty
        Try
            ' IsValid includes ValdateAppointmentTime, so a 00:00 time stops the submit here.
            If Not IsValid Then Exit Sub
            CustID = CType(ViewState("CustID"), String)
            ' AppointmentDate is a plain HTML input, so its value is read from the raw form post.
            appDate = CommonLogic.Form("AppointmentDate")

            If (String.IsNullOrEmpty(appDate)) Then
                aMsgBox("Please provide appointment date.")
                Exit Sub
            End If

            If (txtDescription.Value.Length > 1024) Then
                aMsgBox("Description length should not be more than 1024 characters.")
                Exit Sub
            End If

            ' Before the insert, every still-pending appointment for this log and client is marked
            ' 2. After that, this appointment is the only pending one for them, unless the insert
            ' fails.
            strsql = String.Format("UPDATE tblAppointment SET AppConform=2,ModifiedBy={0},ModifiedDt={1} WHERE LogID={2} AND ClientID={3} AND AppConform=0", CommonLogic.SQuote(UserID), CommonLogic.SQuote(DateTime.Now.ToString()), LogID, CustID)
            DB.ExecuteSQL(strsql)

            ' AppTime is stored as the two dropdown values joined by a colon, for example "09:30".
            ' OperatorID and CreatedBy are stored as quoted strings.
            strsql = " INSERT INTO tblAppointment(LogID,ClientID,Subject,Description,AppDate,AppTime,OperatorID,CreatedBy) VALUES ( " & LogID & "," & CustID & "," & CommonLogic.SQuote(txtSubject.Text) & "," & CommonLogic.SQuote(txtDescription.Value) & ", " & CommonLogic.SQuote(appDate) & "," & CommonLogic.SQuote(ddlHour.SelectedValue & ":" & ddlMinute.SelectedValue) & ",  " & CommonLogic.SQuote(ddlOperator.SelectedValue) & "," & CommonLogic.SQuote(UserID) & " ) "
            DB.ExecuteSQL(strsql)
            ' The grid is rebound first so it shows the new row. RefreshForm then clears the
            ' inputs for the next entry.
            doPaging()
            RefreshForm()
            aMsgBox(MarketingLogic.GetResourceItem("CreateAppointment.msg"))
        Catch ex As Exception
            aMsgBox(MarketingLogic.GetResourceItem("CommonError.msg"))
        End Try
    End Sub
    Protected Sub btnQuotation_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnQuotation.Click
        Try
            CustID = CType(ViewState("CustID"), String)
            ' The redirect passes the client ID from ViewState. When no client was found, this
            ' becomes "cid=" with an empty value.
            Response.Redirect("Quotation.aspx?cid=" + CustID)
        Catch ex As Exception
        End Try
    End Sub

End Class
