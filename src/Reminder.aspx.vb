Imports System
Imports System.Collections.Generic
Imports System.Text
Imports Marketing

Public Class Reminder
    Inherits System.Web.UI.Page

    Protected UserID As String

    ''' <summary>
    ''' These are the only columns gMain_Sorting accepts. A grid sort expression is matched against
    ''' this list ignoring case, and the entry from the list, not the raw expression, is what
    ''' doPaging puts into ORDER BY.
    ''' </summary>
    Private Shared ReadOnly SortColumns As String() = {"ReminderID", "Name", "Description", "ReminderDate", "CreatedDt"}

    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Title = AbsoluteCommon.MarketingLogic.GetResourceItem("SiteName") & AbsoluteCommon.MarketingLogic.GetResourceItem("SeparatorSymbol") & AbsoluteCommon.MarketingLogic.GetResourceItem("Reminder.title")
        Response.CacheControl = "private"
        Response.Expires = 0
        Response.AddHeader("pragma", "no-cache")
        UserID = AbsoluteCommon.CommonLogic.Session("UserID")
        If (String.IsNullOrEmpty(UserID)) Then
            Response.Redirect("SignUp.aspx")
        End If
        ' This runs on the first request only. Index "0" means no reminder is being edited, so the
        ' form is in new-record mode, and the list starts sorted by CreatedDt in descending order.
        ' On postbacks the values stored by the handlers are kept.
        If Not Page.IsPostBack Then
            ViewState("Index") = "0"
            ViewState("Sort") = "CreatedDt"
            ViewState("SortOrder") = "DESC"
            doPaging()
        End If

    End Sub
    ''' <summary>
    ''' show a message box in the browser
    ''' </summary>
    Private Sub aMsgBox(ByVal strMsg As String, Optional ByVal strReturnURL As String = "")
        ' The alert and the optional redirect go into a single startup script. It is registered
        ' with the key "show", so any later script with the same type and key in the same request
        ' is ignored as a duplicate.
        Dim sb As New StringBuilder()
        sb.Append("alert('" + strMsg + "');")
        If (Not (strReturnURL = "")) Then
            sb.Append("window.location='" + strReturnURL + "';")
        End If
        System.Web.UI.ScriptManager.RegisterStartupScript(Me, Me.GetType(), "show", sb.ToString(), True)
    End Sub

    'to get reminder by ID
    Protected Sub getReminder()
        Dim strSQL As String = String.Empty
        Dim dt As String = String.Empty
        Try
            ' Index holds the ReminderID that the EditItem command stored. CLng throws if the
            ' value is not numeric, and the empty Catch then leaves the form unchanged.
            strSQL = "SELECT [Name],[Description],[ReminderDate] FROM tblReminder WHERE ReminderID = " & CLng(ViewState("Index"))
            Dim rs As IDataReader = AbsoluteCommon.DB.GetRS(strSQL)
            ' Only the first row is read. If no row matches, the inputs keep their current values.
            If rs.Read() Then
                txtName.Text = AbsoluteCommon.DB.RSField(rs, "Name")
                txtDescription.Value = AbsoluteCommon.DB.RSField(rs, "Description")
                dt = AbsoluteCommon.DB.RSFieldDateTime(rs, "ReminderDate")
                ' The date is written by client script because ReminderDate is read back from the
                ' posted form values in btnSubmit_Click, not through a server control property.
                System.Web.UI.ScriptManager.RegisterStartupScript(Me, Me.GetType(), "show", "document.getElementById('ReminderDate').value='" + dt + "';", True)
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' to dispaly reminders list
    ''' </summary>
    Protected Sub doPaging()
        Dim strSQL As String = String.Empty
        Try
            ' DelFlg=False hides the reminders that deleteRow has flagged. The sort column is
            ' either CreatedDt from the first load or an entry from SortColumns, and the order is
            ' ASC or DESC.
            strSQL = "SELECT [ReminderID],[Name],[Description],[ReminderDate],[CreatedDt] FROM tblReminder WHERE DelFlg=False ORDER BY " & ViewState("Sort").ToString() & " " & ViewState("SortOrder").ToString()
            ' Each call queries the database again and rebinds. The grid then shows the page given
            ' by its own PageIndex, so callers set PageIndex before calling this.
            gMain.DataSource = AbsoluteCommon.DB.GetDS(strSQL, False)
            gMain.DataBind()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' deleting and editing will pass commandName and commandargument
    ''' </summary>
    Protected Sub gMain_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles gMain.RowCommand
        Try
            ' CommandArgument carries the ReminderID of the clicked row for both commands.
            If e.CommandName = "DeleteItem" Then
                ' Editing happens in the inputs that getReminder fills, not in the grid, so the
                ' grid is kept out of row edit mode.
                gMain.EditIndex = -1
                Dim strVal As String = e.CommandArgument.ToString()
                'delete the item
                deleteRow(strVal)
            ElseIf e.CommandName = "EditItem" Then
                ' A non-zero Index switches btnSubmit_Click to UPDATE and btnCancel_Click to
                ' reload mode, until ResetForm sets it back to "0".
                ViewState("Index") = e.CommandArgument.ToString()
                getReminder()
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' to delete the reminder
    ''' </summary>
    Protected Sub deleteRow(ByVal iden As String)
        Dim sb As New StringBuilder(2500)
        Try
            ' The row is kept and only flagged. A non-numeric id makes CLng throw, and the user
            ' then sees the CommonError message.
            sb.Append(String.Format("UPDATE tblReminder SET DelFlg=True WHERE ReminderID = {0} ", CLng(iden)))
            AbsoluteCommon.DB.ExecuteSQL(sb.ToString())
            ' The list is queried again so the flagged row is gone before the confirmation
            ' appears.
            doPaging()
            aMsgBox(AbsoluteCommon.MarketingLogic.GetResourceItem("DeleteReminder.msg"), "")
        Catch ex As Exception
            aMsgBox(AbsoluteCommon.MarketingLogic.GetResourceItem("CommonError.msg"), "")
        End Try
    End Sub
    ''' <summary>
    ''' Grid View Paging
    ''' </summary>
    Protected Sub gMain_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles gMain.PageIndexChanging
        Try
            gMain.EditIndex = -1
            gMain.PageIndex = e.NewPageIndex
            doPaging()
        Catch ex As Exception
            ' If setting the new page fails, the grid falls back to the first page.
            gMain.PageIndex = 0
            doPaging()
        End Try
    End Sub
    ''' <summary>
    ''' Gridview sorting
    ''' </summary>
    Protected Sub gMain_Sorting(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewSortEventArgs) Handles gMain.Sorting
        Try
            gMain.EditIndex = -1
            ' For example, "reminderdate" matches ReminderDate. An expression not in SortColumns
            ' makes the handler exit, leaving the sort and the order unchanged.
            Dim sortColumn As String = Array.Find(SortColumns, Function(c) String.Equals(c, e.SortExpression, StringComparison.OrdinalIgnoreCase))
            If sortColumn Is Nothing Then
                Exit Sub
            End If
            ViewState("Sort") = sortColumn
            ' The direction flips on every header click, even when the column changes. Starting
            ' from CreatedDt DESC, a click on Name gives Name ASC, and a second click gives Name
            ' DESC.
            If ViewState("SortOrder").ToString() = "ASC" Then
                ViewState("SortOrder") = "DESC"
            Else
                ViewState("SortOrder") = "ASC"
            End If
            doPaging()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Add new record or update the reminder
    ''' </summary>
    Protected Sub btnSubmit_Click(sender As Object, e As System.EventArgs) Handles btnSubmit.Click
        Dim strSQL As String = String.Empty
        Dim rDate As String = String.Empty
        Try
            ' The date comes from the posted field named ReminderDate, the same element that
            ' getReminder and ResetForm set through script.
            rDate = AbsoluteCommon.CommonLogic.Form("ReminderDate")
            If (String.IsNullOrEmpty(rDate)) Then
                aMsgBox("please enter reminder date.")
                Exit Sub
            End If
            Dim reminderDt As DateTime
            ' Text that cannot be parsed is rejected, and so is any day before today. Only the
            ' date part is compared, so an earlier time on today still passes.
            If (Not DateTime.TryParse(rDate, reminderDt) OrElse reminderDt.Date < System.DateTime.Today) Then
                aMsgBox("Please check your reminder date, It should be current date or future date.")
                Exit Sub
            End If
            If (txtDescription.Value.Length > 1024) Then
                aMsgBox("You have not allowed more than 1024 characters.")
                Exit Sub
            End If
            ' "0" means a new reminder and leads to an INSERT. Any other value is the ReminderID
            ' being edited and leads to an UPDATE.
            If (ViewState("Index") = "0") Then
                ' The stored date is the posted text rDate, not the parsed reminderDt. CreatedBy
                ' is the UserID from the session.
                strSQL = "INSERT INTO tblReminder(Name,Description,ReminderDate,CreatedBy)VALUES(  " _
               & AbsoluteCommon.CommonLogic.SQuote(txtName.Text) & ", " & AbsoluteCommon.CommonLogic.SQuote(txtDescription.Value) _
               & "," & AbsoluteCommon.CommonLogic.SQuote(rDate) & "," & AbsoluteCommon.CommonLogic.SQuote(UserID) & " )"
                AbsoluteCommon.DB.ExecuteSQL(strSQL)
                'to display latest result set
                doPaging()
                ' ResetForm runs after the list refresh and returns the page to new-record mode,
                ' so the next submit inserts.
                ResetForm()
                aMsgBox(AbsoluteCommon.MarketingLogic.GetResourceItem("CreatedReminder.msg"))

            Else
                ' ModifiedDt is the server's current time, formatted by DateTime.ToString in the
                ' current culture.
                strSQL = "UPDATE tblReminder SET Name= " & AbsoluteCommon.CommonLogic.SQuote(txtName.Text) & ", " & " Description = " _
               & AbsoluteCommon.CommonLogic.SQuote(txtDescription.Value) & ", " & " ReminderDate =  " _
               & AbsoluteCommon.CommonLogic.SQuote(rDate) & "," & " ModifiedBy = " & AbsoluteCommon.CommonLogic.SQuote(UserID) & " ," _
               & " ModifiedDt= " & AbsoluteCommon.CommonLogic.SQuote(System.DateTime.Now.ToString()) & " " _
               & " WHERE ReminderID = " & CLng(ViewState("Index"))

                AbsoluteCommon.DB.ExecuteSQL(strSQL)
                'to display latest result set
                doPaging()
                ResetForm()
                aMsgBox(AbsoluteCommon.MarketingLogic.GetResourceItem("UpdatedReminder.msg"))
            End If
        Catch ex As Exception
            ' Any failure, such as a database error or a non-numeric Index, shows the generic
            ' message and leaves the entered values in place.
            aMsgBox(AbsoluteCommon.MarketingLogic.GetResourceItem("CommonError.msg"), "")
        End Try
    End Sub
    ''' <summary>
    ''' clear all input boxes
    ''' </summary>
    Protected Sub ResetForm()
        Try
            ViewState("Index") = "0"
            txtName.Text = ""
            txtDescription.Value = ""
            ' The key "reset" differs from "show", so this script is not dropped when the
            ' confirmation alert is registered in the same request.
            System.Web.UI.ScriptManager.RegisterStartupScript(Me, Me.GetType(), "reset", "document.getElementById('ReminderDate').value='';", True)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Reset the form or get the default value for the reminder
    ''' </summary>
    Protected Sub btnCancel_Click(sender As Object, e As System.EventArgs) Handles btnCancel.Click
        Try
            ' In new-record mode Cancel clears the inputs. In edit mode it reloads the saved
            ' reminder, discarding unsaved changes while staying in edit mode.
            If (ViewState("Index") = "0") Then
                ResetForm()
            Else
                getReminder()
            End If

        Catch ex As Exception

        End Try
    End Sub
End Class
