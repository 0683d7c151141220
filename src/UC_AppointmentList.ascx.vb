Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Marketing.AbsoluteCommon
Imports System.Text


Partial Class UC_AppointmentList
    Inherits System.Web.UI.UserControl
    ''' <summary>
    ''' Read from the session on every load. doPaging and both update methods paste it straight into
    ''' their SQL, as the operator filter and as ModifiedBy.
    ''' </summary>
    Protected UserID As String

    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init

    End Sub

    ''' <summary>
    ''' Sets the default sort (CreatedDt, newest first) only on the first request. It must run
    ''' before doPaging, which reads both ViewState keys. On postbacks the grid event handlers
    ''' rebind instead.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        UserID = CommonLogic.Session("UserID")

        If Not Page.IsPostBack Then
            ViewState("Sort") = "CreatedDt"
            ViewState("SortOrder") = "DESC"
            doPaging()
        End If
    End Sub
    ''' <summary>
    ''' Builds a JavaScript alert and, when a return URL is given, a redirect that runs after the
    ''' alert closes. The script is registered under the fixed key "show" for this control's type,
    ''' so only the first message in a request is registered.
    ''' </summary>
    Private Sub aMsgBox(ByVal strMsg As String, Optional ByVal strReturnURL As String = "")
        Dim sbstr As New StringBuilder
        sbstr.Append("alert('" & strMsg & "');")
        If strReturnURL = "" Then
        Else
            sbstr.Append("window.location='" & strReturnURL & "';")
        End If
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "show", sbstr.ToString, True)
    End Sub

    ''' <summary>
    ''' Loads the appointments to show. These are rows not marked deleted whose client appears in
    ''' this operator's listing entries that are neither deleted nor handed over. They are sorted by
    ''' the column and direction held in ViewState. If the query fails, the grid and panel keep
    ''' their previous state.
    ''' </summary>
    Protected Sub doPaging()
        Dim strSQL As String = String.Empty
        Try

            strSQL = " SELECT AppointmentID,LogID,ClientID,Subject,Description,AppDate,AppTime,OperatorID,AppConform,CreatedBy,CreatedDt FROM tblAppointment WHERE DelFlg=False AND ClientID IN (SELECT ClientID FROM tblClientListing WHERE OverHanded=False AND DelFLg=False AND OperatorID=" & UserID & ") " & _
                         " ORDER BY " & ViewState("Sort").ToString & " " & ViewState("SortOrder").ToString
            gMain.DataSource = DB.GetDS(strSQL, False) 'Appointment
            gMain.DataBind()
            ' Rows.Count covers only the rows bound for the current grid page, not the whole
            ' result set.
            If gMain.Rows.Count > 0 Then
                pnlAppointmentList.Visible = True
            Else
                pnlAppointmentList.Visible = False
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Fills each data row's literals by running three lookups: the client, the assigned operator
    ''' and the creator. A page of N rows therefore issues 3N queries. If any step throws, the later
    ''' steps for that row are skipped and its remaining literals keep their template content.
    ''' </summary>
    Protected Sub gMain_RowDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles gMain.RowDataBound
        Dim strSQL As String = String.Empty
        Try
            If e.Row.RowType = DataControlRowType.DataRow Then
                Dim ltr As Literal = e.Row.FindControl("ltrClient")
                Dim ltrAppDate As Literal = e.Row.FindControl("ltrAppDate")
                Dim ltrOperator As Literal = e.Row.FindControl("ltrOperator")
                Dim ltrStatus As Literal = e.Row.FindControl("ltrStatus")
                Dim ltrCreatedBy As Literal = e.Row.FindControl("ltrCreatedBy")
                Dim imgAccept As ImageButton = e.Row.FindControl("imgAccept")
                Dim imgDecline As ImageButton = e.Row.FindControl("imgDecline")
                Dim ClientID As String = e.Row.DataItem("ClientID").ToString()
                Dim AppDate As String = e.Row.DataItem("AppDate").ToString()
                Dim AppTime As String = e.Row.DataItem("AppTime").ToString()
                Dim OperatorID As String = e.Row.DataItem("OperatorID").ToString()
                Dim AppConform As String = e.Row.DataItem("AppConform").ToString()
                Dim CreatedBy As String = e.Row.DataItem("CreatedBy").ToString()

                strSQL = "SELECT FirstName,LastName,Email,CompanyName FROM tblClient WHERE DelFlg=False AND ClientID= " & ClientID
                Dim RS As IDataReader = DB.GetRS(strSQL)
                If RS.Read Then
                    ' A non-empty FirstName wins. For example, FirstName "Ann" and LastName "Lee"
                    ' give "Ann Lee". An empty FirstName falls back to CompanyName.
                    ltr.Text = IIf(Not DB.RSField(RS, "FirstName") = "", DB.RSField(RS, "FirstName") & " " & DB.RSField(RS, "LastName"), DB.RSField(RS, "CompanyName"))
                End If

                ' The date is shown when AppDate has text or AppTime differs from "00:00". The
                ' text is formatted with the marketing date format, and the time is appended
                ' unchanged.
                If AppDate <> "" Or AppTime <> "00:00" Then
                    ltrAppDate.Text = Format(CDate(AppDate), MarketingLogic.GetMarketingDateFormat) & " " & AppTime
                End If

                strSQL = "SELECT DL.FirstName,DL.LastName,US.Email FROM tblUsers AS US, tblUserDetails DL  WHERE US.DelFlg=False AND US.UserID =DL.UserID AND US.UserID = " & OperatorID
                Dim RSOperator As IDataReader = DB.GetRS(strSQL)
                If RSOperator.Read Then
                    ltrOperator.Text = IIf(Not DB.RSField(RSOperator, "FirstName") = "", DB.RSField(RSOperator, "FirstName") & " " & DB.RSField(RSOperator, "LastName"), DB.RSField(RSOperator, "Email"))
                End If

                strSQL = "SELECT DL.FirstName,DL.LastName,US.Email FROM tblUsers AS US, tblUserDetails DL  WHERE US.DelFlg=False AND US.UserID =DL.UserID AND US.UserID = " & CreatedBy
                Dim RSCreate As IDataReader = DB.GetRS(strSQL)
                If RSCreate.Read Then
                    ltrCreatedBy.Text = IIf(Not DB.RSField(RSCreate, "FirstName") = "", DB.RSField(RSCreate, "FirstName") & " " & DB.RSField(RSCreate, "LastName"), DB.RSField(RSCreate, "Email"))
                End If

                ' AppConform is a string compared against integer cases, so VB converts it for the
                ' comparison. Only 0 (Pending) leaves the Accept and Decline buttons visible. Any
                ' value outside 0 to 2 leaves the status text and button visibility as the
                ' template defines them.
                Select Case AppConform
                    Case 0
                        ltrStatus.Text = "Pending"
                        imgAccept.Visible = True
                        imgDecline.Visible = True

                    Case 1
                        ltrStatus.Text = "Accept"
                        imgAccept.Visible = False
                        imgDecline.Visible = False

                    Case 2
                        ltrStatus.Text = "Cancel"
                        imgAccept.Visible = False
                        imgDecline.Visible = False

                End Select

            End If


        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' CommandArgument is expected to carry the AppointmentID. Leaving edit mode first keeps the
    ''' rebind inside the accept or decline call from showing a row in edit state.
    ''' </summary>
    Protected Sub gMain_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles gMain.RowCommand
        Dim iden As String = String.Empty
        Try
            If e.CommandName = "AcceptItem" Then
                gMain.EditIndex = -1
                iden = e.CommandArgument.ToString()
                acceptRequest(iden)
            ElseIf e.CommandName = "DeclineItem" Then
                gMain.EditIndex = -1
                iden = e.CommandArgument.ToString()
                declineRequest(iden)
            End If

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Marks the appointment as accepted (AppConform 1) and stamps the modifier and the current
    ''' time. CLng rejects a non-numeric argument by throwing, which shows the common error message.
    ''' The WHERE clause repeats doPaging's operator filter, so an appointment outside that scope is
    ''' left untouched, and the success message still appears.
    ''' </summary>
    Protected Sub acceptRequest(ByVal iden As String)
        Dim sbstr As New StringBuilder(2500)
        Try
            sbstr.Append(String.Format("UPDATE tblAppointment SET AppConform=1,ModifiedBy={1},ModifiedDt={2} WHERE AppointmentID = {0} AND DelFlg=False AND ClientID IN (SELECT ClientID FROM tblClientListing WHERE OverHanded=False AND DelFLg=False AND OperatorID={3}) ", CLng(iden).ToString, CommonLogic.SQuote(UserID), CommonLogic.SQuote(DateTime.Now.ToString), UserID))
            DB.ExecuteSQL(sbstr.ToString)
            doPaging()
            aMsgBox(MarketingLogic.GetResourceItem("AcceptAppointment.msg"))
        Catch ex As Exception
            aMsgBox(MarketingLogic.GetResourceItem("CommonError.msg"))
        End Try
    End Sub
    ''' <summary>
    ''' Mirrors acceptRequest but sets AppConform to 2, which RowDataBound shows as "Cancel". The
    ''' same ID conversion, operator filter, rebind and message order apply.
    ''' </summary>
    Protected Sub declineRequest(ByVal iden As String)
        Dim sbstr As New StringBuilder(2500)
        Try
            sbstr.Append(String.Format("UPDATE tblAppointment SET AppConform=2,ModifiedBy={1},ModifiedDt={2} WHERE AppointmentID = {0} AND DelFlg=False AND ClientID IN (SELECT ClientID FROM tblClientListing WHERE OverHanded=False AND DelFLg=False AND OperatorID={3}) ", CLng(iden).ToString, CommonLogic.SQuote(UserID), CommonLogic.SQuote(DateTime.Now.ToString), UserID))
            DB.ExecuteSQL(sbstr.ToString)
            doPaging()
            aMsgBox(MarketingLogic.GetResourceItem("DeclineAppointment.msg"))
        Catch ex As Exception
            aMsgBox(MarketingLogic.GetResourceItem("CommonError.msg"))
        End Try
    End Sub
    ''' <summary>
    ''' If rebinding at the requested page fails, it falls back to the first page and rebinds again.
    ''' </summary>
    Protected Sub gMain_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles gMain.PageIndexChanging
        Try
            gMain.EditIndex = -1
            gMain.PageIndex = e.NewPageIndex
            doPaging()
        Catch ex As Exception
            gMain.PageIndex = 0
            doPaging()
        End Try
    End Sub

    ''' <summary>
    ''' Order toggles on every click whether or not the column changed. For example, clicking
    ''' Subject while the order is DESC gives Subject ASC. Clicking AppDate next then gives AppDate
    ''' DESC.
    ''' </summary>
    Protected Sub gMain_Sorting(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewSortEventArgs) Handles gMain.Sorting
        Try
            gMain.EditIndex = -1
            ViewState("Sort") = e.SortExpression
            If ViewState("SortOrder").ToString = "ASC" Then
                ViewState("SortOrder") = "DESC"
            Else
                ViewState("SortOrder") = "ASC"
            End If
            doPaging()
        Catch ex As Exception

        End Try
    End Sub


End Class
