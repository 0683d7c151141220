Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Text
Imports System.Text.RegularExpressions
Imports Marketing.AbsoluteCommon

Partial Public Class ClientList
    Inherits System.Web.UI.Page
    'Declaration
    Protected UserID As String
    ''' <summary>
    ''' UserID is refreshed from session on every load; it gates access to the page and is written
    ''' as ModifiedBy or CreatedBy by every update and insert in this class.
    ''' </summary>
    Protected EmailID As String

    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init

    End Sub

    ''' <summary>
    ''' Sets the title, turns off caching, and sends visitors without a session user to sign-up. On
    ''' the first request only, it fills the operator list, sets the default sort and binds the
    ''' grid.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Title = MarketingLogic.GetResourceItem("SiteName") & MarketingLogic.GetResourceItem("SeparatorSymbol") & MarketingLogic.GetResourceItem("ClientList.title")
        ' These three cache settings make the browser fetch the list again after a delete or an
        ' assignment, instead of showing a stored copy.
        Response.CacheControl = "private"
        Response.Expires = 0
        Response.AddHeader("pragma", "no-cache")

        UserID = CommonLogic.Session("UserID")
        EmailID = CommonLogic.Session("Email")

        If String.IsNullOrEmpty(UserID) Then
            ' This single-argument Redirect ends the request, so nothing below it runs for a
            ' visitor with no UserID.
            Response.Redirect("SignUp.aspx")
        End If

        ' Postbacks keep the grid and dropdown through view state. Sort, page, delete and assign
        ' rebind the grid themselves by calling doPaging.
        If Not Page.IsPostBack Then
            'Initialization Control
            IntializeContent()

            'Note:First you last need define below two line in page load 
            Me.ViewState("Sort") = "CreatedDt"
            ' Both keys must exist before doPaging runs, because it calls ToString on them and
            ' would fail on Nothing. gMain_Sorting also reads SortOrder. The default is newest
            ' first.
            Me.ViewState("SortOrder") = "DESC"
            'Initial call procedure
            doPaging()
        End If
    End Sub

    ''' <summary>
    ''' Builds an alert, optionally followed by navigation, and registers it to run on page load.
    ''' Every call uses the same type and key "show", so only the first message registered in a
    ''' request is emitted.
    ''' </summary>
    Private Sub aMsgBox(ByVal strMsg As String, Optional ByVal strReturnURL As String = "")
        Dim sbMsg As New StringBuilder
        sbMsg.Append("alert('" & strMsg & "');")
        If strReturnURL <> "" Then
            sbMsg.Append("window.location='" & strReturnURL & "';")
        End If
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "show", sbMsg.ToString(), True)
    End Sub

    Protected Sub IntializeContent()
        Try
            ' Loads ddlOperator from tblUsers with the given columns and filter. Any exception is
            ' swallowed, so a failure leaves the list as it was.
            MarketingLogic.fillCombo(ddlOperator, "tblUsers", "Email", "UserID", "DelFlg=False", "Email")
        Catch ex As Exception
        End Try
    End Sub

    Protected Sub doPaging()
        Dim SQL As String = String.Empty
        Try
            ' On first load the ORDER BY reads "CreatedDt DESC". The full result set is rebound
            ' each time, and the GridView shows the slice for its current PageIndex.
            SQL = "SELECT ClientID,FirstName,LastName,Email,PhoneNo,CompanyName,CreatedDt FROM tblClient WHERE DelFlg=False ORDER BY " & Me.ViewState("Sort").ToString() & " " & Me.ViewState("SortOrder").ToString()
            gMain.DataSource = DB.GetDS(SQL, False)
            gMain.DataBind()
            If gMain.Rows.Count = 0 Then
                ' Nothing in this class sets Enabled back to True, so once disabled the dropdown
                ' stays disabled through view state.
                ddlOperator.Enabled = False
            End If
        Catch ex As Exception 'Do nothing 
        End Try
    End Sub

    ''' <summary>
    ''' For each data row, adds a delete confirmation and fills ltrOperator with the email of the
    ''' client's current operator, using one extra query per row.
    ''' </summary>
    Protected Sub gMain_RowDataBound(ByVal sender As Object, ByVal e As GridViewRowEventArgs) Handles gMain.RowDataBound
        Try
            If e.Row.RowType = DataControlRowType.DataRow Then
                'Create a link to delete the record
                Dim DeleteButton As ImageButton = CType(e.Row.FindControl("imgDelete"), ImageButton)
                ' When the user cancels the confirm, the handler returns false and the postback is
                ' cancelled, so no DeleteItem command reaches gMain_RowCommand.
                DeleteButton.Attributes.Add("onClick", "javascript: return confirm('Confirm Delete?')")
                DeleteButton.Attributes.Add("title", "Delete")
                DeleteButton.Attributes.Add("onmouseover", "this.style.cursor='pointer';")

                Dim litPriOperator As Literal = CType(e.Row.FindControl("ltrOperator"), Literal)
                Dim strClientId As String = e.Row.DataItem("ClientID").ToString()

                Dim SQL As String = String.Empty
                Dim rsMain As IDataReader
                ' The current assignment is the listing row that is neither deleted nor
                ' OverHanded. btnSubmit marks earlier rows OverHanded before inserting a new one.
                ' Only the first row read is shown.
                SQL = "SELECT CL.OperatorID,US.Email FROM tblClientListing AS CL,tblUsers AS US WHERE CL.DelFlg=False AND CL.OverHanded=False AND CL.OperatorID =US.UserID AND CL.ClientID = " & strClientId
                rsMain = DB.GetRS(SQL)
                If (rsMain.Read()) Then
                    litPriOperator.Text = DB.RSField(rsMain, "Email")
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Protected Sub gMain_RowEditing(ByVal sender As Object, ByVal e As GridViewEditEventArgs) Handles gMain.RowEditing

    End Sub

    ''' <summary>
    ''' CommandArgument is taken as the client ID for both commands.
    ''' </summary>
    Protected Sub gMain_RowCommand(ByVal sender As Object, ByVal e As GridViewCommandEventArgs) Handles gMain.RowCommand
        Dim strClientID As String = String.Empty
        Try
            If e.CommandName = "DeleteItem" Then
                gMain.EditIndex = -1
                strClientID = e.CommandArgument.ToString
                deleteRow(strClientID)
            ElseIf e.CommandName = "EditItem" Then
                gMain.EditIndex = -1
                strClientID = e.CommandArgument.ToString
                ' The abort that Redirect raises is caught by the empty Catch but is rethrown
                ' automatically afterwards, so the navigation still happens.
                Response.Redirect("Client.aspx?cid=" & strClientID)
            End If
        Catch ex As Exception 'Do nothing
        End Try
    End Sub

    ''' <summary>
    ''' Soft-deletes a client by setting DelFlg on the client and on its listing, follow-up and
    ''' appointment rows, then rebinds the grid and reports the result.
    ''' </summary>
    Protected Sub deleteRow(ByVal iden As String)
        Dim SQL As New StringBuilder(2500)
        Dim sqlclient As String = String.Empty
        Try
            ' Accepts only digits with optional surrounding whitespace, because iden goes straight
            ' into each WHERE clause. For example, " 42 " passes and "42;" is rejected.
            If iden Is Nothing OrElse Not Regex.IsMatch(iden, "^\s*\d+\s*$") Then
                aMsgBox(MarketingLogic.GetResourceItem("CommonError.msg"), "")
                Exit Sub
            End If
            ' The four updates run as separate calls. If a later one throws, the earlier ones stay
            ' applied and the generic error is shown. Each statement reads DateTime.Now
            ' separately.
            SQL.Append(String.Format("UPDATE tblClient SET DelFlg=True,ModifiedBy={1},ModifiedDt={2} WHERE ClientID = {0} ", iden, CommonLogic.SQuote(UserID), CommonLogic.SQuote(DateTime.Now.ToString())))
            DB.ExecuteSQL(SQL.ToString())

            sqlclient = String.Format("UPDATE tblClientListing SET DelFlg=True,ModifiedBy={1},ModifiedDt={2} WHERE ClientID = {0} ", iden, CommonLogic.SQuote(UserID), CommonLogic.SQuote(DateTime.Now.ToString()))
            DB.ExecuteSQL(sqlclient)

            sqlclient = String.Format("UPDATE tblClientFollow SET DelFlg=True WHERE ClientID = {0} ", iden)
            DB.ExecuteSQL(sqlclient)

            sqlclient = String.Format("UPDATE tblAppointment SET DelFlg=True,ModifiedBy={1},ModifiedDt={2} WHERE ClientID = {0} ", iden, CommonLogic.SQuote(UserID), CommonLogic.SQuote(DateTime.Now.ToString()))
            DB.ExecuteSQL(sqlclient)

            ' The grid is rebound before the alert so the deleted client has already disappeared
            ' when the message shows.
            doPaging()
            aMsgBox(MarketingLogic.GetResourceItem("DeleteClient.msg"), "")
        Catch ex As Exception
            aMsgBox(MarketingLogic.GetResourceItem("CommonError.msg"), "")
        End Try
    End Sub

    Protected Sub gMain_PageIndexChanging(ByVal sender As Object, ByVal e As GridViewPageEventArgs) Handles gMain.PageIndexChanging
        Try
            gMain.EditIndex = -1
            ' Setting PageIndex alone does not rebind, so doPaging must follow. If that fails, the
            ' Catch falls back to the first page.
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
            Me.ViewState("Sort") = e.SortExpression
            ' Every header click flips the direction, even when switching to another column. From
            ' the default DESC, the first click on LastName gives "LastName ASC".
            If Me.ViewState("SortOrder").ToString() = "ASC" Then
                Me.ViewState("SortOrder") = "DESC"
            Else
                Me.ViewState("SortOrder") = "ASC"
            End If
            doPaging()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Assigns the selected operator to each checked client, optionally with a call-on date,
    ''' closing out any current assignment first.
    ''' </summary>
    Protected Sub btnSubmit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        Dim rsCount As IDataReader
        Dim intCount As Integer
        Dim strLogID As String = String.Empty
        Dim strCallDate As String = String.Empty

        Dim strArr As String()

        Dim SQL As String = String.Empty
        Dim strClientList As String
        ' Same-named checkboxes post their values joined by commas, for example "3,7,12".
        strClientList = CommonLogic.Form("chkClient")

        Try

            If Not strClientList = "" Then
                strCallDate = CommonLogic.Form("ReminderDate")

                If Not strCallDate = "" Then
                    ' Convert.ToDateTime throws on text it cannot parse; the Catch then shows the
                    ' generic error.
                    If Format(Convert.ToDateTime(strCallDate), MarketingLogic.GetMarketingDateFormat()) < Format(DateTime.Now(), MarketingLogic.GetMarketingDateFormat()) Then
                        aMsgBox("Please enter current date or future date.")
                        Exit Sub
                    End If
                End If

                strArr = Split(strClientList, ",")

                For intCount = LBound(strArr) To UBound(strArr)
                    ' Non-numeric entries are skipped without a message, because each entry is
                    ' placed straight into the SQL below.
                    If Not Regex.IsMatch(strArr(intCount), "^\s*\d+\s*$") Then Continue For
                    ' Takes the next ID as max plus one: with a maximum of 41, strLogID is "42".
                    ' On an empty table Max yields NULL, which converts to "", and the check below
                    ' turns that into "1".
                    SQL = "SELECT (Max([ID])+ 1) as MaxLogID FROM tblClientListing "
                    rsCount = DB.GetRS(SQL)
                    If rsCount.Read() Then
                        strLogID = rsCount(0).ToString()
                    Else
                        strLogID = "1"
                    End If

                    If String.IsNullOrEmpty(strLogID) Then
                        strLogID = "1"
                    End If
                    rsCount.Dispose()
                    rsCount.Close()
                    ' If the client has a live assignment, its LogID replaces the max-plus-one
                    ' value, so a reassignment keeps the same LogID.
                    SQL = "SELECT LogID FROM tblClientListing WHERE ClientID = " & strArr(intCount) & " AND DelFlg=False AND OverHanded=False"
                    rsCount = DB.GetRS(SQL)
                    If rsCount.Read() Then
                        strLogID = rsCount("LogID").ToString()
                        ' Marks every non-deleted listing row of the client OverHanded before the
                        ' insert, so afterwards only the new row matches the query in
                        ' gMain_RowDataBound.
                        SQL = "UPDATE tblClientListing SET OverHanded=True,ModifiedBy=" & CommonLogic.SQuote(UserID) & ",ModifiedDt=" & CommonLogic.SQuote(DateTime.Now().ToString()) & " WHERE ClientID = " & strArr(intCount) & " AND DelFlg=False"
                        DB.ExecuteSQL(SQL)

                        If Not strCallDate = "" Then
                            ' CallOn is included only when a reminder date was posted.
                            SQL = "INSERT INTO tblClientListing(LogID,ClientID,CallOn,OperatorID,CreatedBy)VALUES(  " & CommonLogic.SQuote(strLogID) & ", " & strArr(intCount) & "," & CommonLogic.SQuote(strCallDate) & "," & ddlOperator.SelectedValue & "," & CommonLogic.SQuote(UserID) & " )"
                        Else
                            SQL = "INSERT INTO tblClientListing(LogID,ClientID,OperatorID,CreatedBy)VALUES(  " & CommonLogic.SQuote(strLogID) & ", " & strArr(intCount) & "," & ddlOperator.SelectedValue & "," & CommonLogic.SQuote(UserID) & " )"
                        End If

                        DB.ExecuteSQL(SQL)
                    Else
                        ' This branch handles a client with no live assignment, so the new row
                        ' takes the max-plus-one LogID computed above.
                        If Not strCallDate = "" AndAlso Not strLogID = "" Then
                            SQL = "INSERT INTO tblClientListing(LogID,ClientID,CallOn,OperatorID,CreatedBy)VALUES(  " & CommonLogic.SQuote(strLogID) & ", " & strArr(intCount) & "," & CommonLogic.SQuote(strCallDate) & "," & ddlOperator.SelectedValue & "," & CommonLogic.SQuote(UserID) & " )"
                        ElseIf Not strLogID = "" Then
                            SQL = "INSERT INTO tblClientListing(LogID,ClientID,OperatorID,CreatedBy)VALUES(  " & CommonLogic.SQuote(strLogID) & ", " & strArr(intCount) & "," & ddlOperator.SelectedValue & "," & CommonLogic.SQuote(UserID) & " )"
                        Else
                            aMsgBox(MarketingLogic.GetResourceItem("CommonError.msg"), "")
                            Exit Sub
                        End If
                        DB.ExecuteSQL(SQL)
                    End If
                Next
                ' After the loop the grid is rebound and the dropdown is set back to the value
                ' "0".
                aMsgBox("Assign operator successfully.", "")
                doPaging()
                ddlOperator.SelectedValue = "0"
            Else
                aMsgBox("Please select atleast one client.", "")
            End If
        Catch ex As Exception
            aMsgBox(MarketingLogic.GetResourceItem("CommonError.msg"), "")
        End Try
    End Sub
End Class
