' Maintains a list of named yearly holidays stored as month and day numbers. It shows the rows not
' flagged as deleted in a sortable, paged grid, loads a chosen row into the form for editing, and
' saves the form as either an insert or an update. ViewState carries state across postbacks:
' "Index" holds the HolidayID being edited, with "0" meaning a new record, and "Sort" and
' "SortOrder" supply the ORDER BY that doPaging uses. After every successful write the form is
' reset, the grid is rebound, and the outcome is reported through a startup alert script.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Text
Imports System.Globalization
Imports AjaxControlToolkit
Imports Marketing.AbsoluteCommon

Public Class Holiday
    Inherits System.Web.UI.Page

    Protected WithEvents txtName As TextBox
    Protected WithEvents valReqName As RequiredFieldValidator
    Protected WithEvents Ext_valReqName As ValidatorCalloutExtender
    Protected WithEvents txtDescription As HtmlTextArea
    Protected WithEvents ddlMonth As DropDownList
    Protected WithEvents valReqMonth As RequiredFieldValidator
    Protected WithEvents Ext_valReqMonth As ValidatorCalloutExtender
    Protected WithEvents ddlDay As DropDownList
    Protected WithEvents valReqDay As RequiredFieldValidator
    Protected WithEvents Ext_valReqDay As ValidatorCalloutExtender
    Protected WithEvents btnSubmit As Button
    Protected WithEvents btnCancel As Button
    Protected WithEvents gMain As GridView
    Protected WithEvents pnlHoliday As UpdatePanel

    ''' <summary>
    ''' Session user ID, written into CreatedBy or ModifiedBy by every insert, update and delete.
    ''' </summary>
    Protected UserID As String
    Protected EmailID As String
    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init

    End Sub
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Title = MarketingLogic.GetResourceItem("SiteName") + MarketingLogic.GetResourceItem("SeparatorSymbol") + MarketingLogic.GetResourceItem("Holiday.title")
        ' Sent on every request so browsers keep no cached copy of the per-user list.
        Response.CacheControl = "private"
        Response.Expires = 0
        Response.AddHeader("pragma", "no-cache")
        UserID = CommonLogic.Session("UserID")
        EmailID = CommonLogic.Session("Email")
        ' A missing or empty UserID sends the visitor to sign-up.
        If String.IsNullOrEmpty(UserID) Then
            Response.Redirect("SignUp.aspx")
        End If
        ' Only on first load: start in new-record mode, sort newest first by CreatedDt, and bind
        ' the grid. Postbacks reuse these values from ViewState.
        If Not (Page.IsPostBack) Then
            ViewState("Index") = "0"
            ViewState("Sort") = "CreatedDt"
            ViewState("SortOrder") = "DESC"
            doPaging()
        End If
    End Sub
    ''' <summary>
    ''' Builds a JavaScript alert, optionally followed by navigation. Registering under the fixed
    ''' key "show" means one such script per postback for this page type.
    ''' </summary>
    Private Sub aMsgBox(ByVal strMsg As String, Optional ByVal strReturnURL As String = "")
        Dim str As New System.Text.StringBuilder
        str.Append("alert('" & strMsg & "');")
        If Not strReturnURL = "" Then
            str.Append("window.location='" & strReturnURL & "';")
        End If
        ScriptManager.RegisterStartupScript(Page, Me.GetType(), "show", str.ToString(), True)
    End Sub
    ''' <summary>
    ''' Normalises an ID to canonical digits, e.g. " 042 " becomes "42". Empty, non-numeric or
    ''' out-of-range input throws FormatException or OverflowException, which the callers' Try
    ''' blocks absorb.
    ''' </summary>
    Private Function ToRecordID(ByVal value As Object) As String
        Return Long.Parse(Convert.ToString(value, CultureInfo.InvariantCulture).Trim(), NumberStyles.Integer, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
    End Function
    Protected Sub getHoliday()
        Dim sql As String = String.Empty
        Try
            ' Loads the row named by ViewState("Index"). If no row matches, the form fields keep
            ' their current values.
            sql = "SELECT Name,Description,MonthName,DayName FROM tblHoliday WHERE HolidayID = " & ToRecordID(ViewState("Index"))
            Dim rs As IDataReader = DB.GetRS(sql)
            If rs.Read() Then
                txtName.Text = DB.RSField(rs, "Name")
                txtDescription.Value = DB.RSField(rs, "Description")
                ' Setting SelectedValue to a value the list lacks throws, and the empty Catch then
                ' skips the remaining assignments.
                ddlMonth.SelectedValue = DB.RSField(rs, "MonthName")
                ddlDay.SelectedValue = DB.RSField(rs, "DayName")
            End If
        Catch ex As Exception

        End Try

    End Sub
    Protected Sub btnSubmit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        Dim str As String = String.Empty
        Dim flg As Boolean = True
        Try
            'For February month
            Select Case ddlMonth.SelectedValue
                Case "2"
                    ' February is capped at 28, so day "29" with month "2" is rejected.
                    If (ddlDay.SelectedValue > 28) Then
                        flg = False
                    End If
                    'For April, June, September, November month
                Case "4"
                    If (ddlDay.SelectedValue > 30) Then
                        flg = False
                    End If
                Case "6"
                    If (ddlDay.SelectedValue > 30) Then
                        flg = False
                    End If
                Case "9"
                    If (ddlDay.SelectedValue > 30) Then
                        flg = False
                    End If
                Case "11"
                    If (ddlDay.SelectedValue > 30) Then
                        flg = False
                    End If
                Case Else
                    flg = True
            End Select
            If (flg = False) Then
                aMsgBox("Please check selected day and month.")
                Return
            End If
            ' Descriptions longer than 1024 characters are refused before any database work.
            If (txtDescription.Value.Length > 1024) Then '' if string length is grater than 1024 than it returns error
                aMsgBox("You have not allowed more than 1024 characters.")
                Return
            End If
            ' "0" means the form holds a new record; any other value is the HolidayID chosen
            ' through EditItem.
            If ViewState("Index") = "0" Then
                ' Each text value goes through CommonLogic.SQuote before it is concatenated into
                ' the statement.
                str = "INSERT INTO tblHoliday([Name],[Description],[MonthName],[DayName],[CreatedBy]) VALUES(" & CommonLogic.SQuote(txtName.Text) & "," & CommonLogic.SQuote(txtDescription.Value) & ",  " & CommonLogic.SQuote(ddlMonth.SelectedValue) & "," & CommonLogic.SQuote(ddlDay.SelectedValue) & "," & CommonLogic.SQuote(UserID) & ")"
                DB.ExecuteSQL(str)
                ' Resets Index to "0" so the next submit inserts again, then rebinds the grid so
                ' the new row appears.
                RefreshForm()
                doPaging()
                aMsgBox(MarketingLogic.GetResourceItem("CreateHoliday.msg"))
            Else
                ' ModifiedDt is DateTime.Now formatted in the current culture. A non-numeric Index
                ' makes ToRecordID throw, which ends in the generic error message.
                str = "UPDATE tblHoliday SET [Name] = " & CommonLogic.SQuote(txtName.Text) & ", [Description] = " & CommonLogic.SQuote(txtDescription.Value) & ",  [MonthName] = " & CommonLogic.SQuote(ddlMonth.SelectedValue) & ",[DayName] = " & CommonLogic.SQuote(ddlDay.SelectedValue) & ", [ModifiedBy] = " & CommonLogic.SQuote(UserID) & ", [ModifiedDt] =  " & CommonLogic.SQuote(DateTime.Now.ToString()) & "   WHERE [HolidayID] = " & ToRecordID(ViewState("Index"))
                DB.ExecuteSQL(str)
                RefreshForm()
                doPaging()
                aMsgBox(MarketingLogic.GetResourceItem("UpdateHoliday.msg"))
            End If
        Catch ex As Exception
            ' Any failure while validating, building or running the SQL produces the same generic
            ' message.
            aMsgBox(MarketingLogic.GetResourceItem("CommonError.msg"))
        End Try
    End Sub
    Protected Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        RefreshForm()
    End Sub
    ''' <summary>
    ''' Index is reset first, so the page is back in insert mode even if a list assignment below
    ''' throws. Assigning "0" relies on both lists containing that value.
    ''' </summary>
    Protected Sub RefreshForm()
        Try
            ViewState("Index") = "0"
            txtName.Text = ""
            txtDescription.Value = ""
            ddlMonth.SelectedValue = "0"
            ddlDay.SelectedValue = "0"
        Catch ex As Exception

        End Try
    End Sub
    Protected Sub doPaging()
        Dim sql As String = String.Empty
        Try

            ' Fetches the whole filtered table on every call, ordered by the column and direction
            ' held in ViewState, and binds it. The GridView then shows the page given by
            ' PageIndex.
            sql = " SELECT HolidayID,Name,Description,MonthName,DayName,CreatedDt FROM tblHoliday  WHERE DelFlg=False  ORDER BY " & ViewState("Sort").ToString() & " " & ViewState("SortOrder").ToString()
            gMain.DataSource = DB.GetDS(sql, False)
            gMain.DataBind()
        Catch ex As Exception

        End Try
    End Sub
    Protected Sub gMain_RowDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles gMain.RowDataBound
        Dim str As String = String.Empty

        Try
            Dim Day As String
            Dim Month As String
            ' Header, footer and pager rows are skipped. Only data rows carry the delete button
            ' and the date literal.
            If e.Row.RowType = DataControlRowType.DataRow Then
                Dim imgDelete As ImageButton = DirectCast(e.Row.FindControl("imgDelete"), ImageButton)
                ' If the user cancels confirm, it returns false and the delete postback is
                ' suppressed.
                imgDelete.Attributes.Add("onClick", "javascript: return confirm('Confirm Delete?')")
                imgDelete.Attributes.Add("title", "Delete")
                imgDelete.Attributes.Add("onmouseover", "this.style.cursor='pointer';")
                Dim ltrHoliday As Literal = DirectCast(e.Row.FindControl("ltrHolidayDate"), Literal)
                Month = e.Row.DataItem("MonthName").ToString()
                Day = e.Row.DataItem("DayName").ToString()
                ' Turns the stored month number into its English name. For example, MonthName "3"
                ' with DayName "15" displays "March, 15". An unknown value leaves str empty,
                ' giving ", 15".
                Select Case Month
                    Case "1"
                        str = "January"
                    Case "2"
                        str = "February"
                    Case "3"
                        str = "March"
                    Case "4"
                        str = "April"
                    Case "5"
                        str = "May"
                    Case "6"
                        str = "June"
                    Case "7"
                        str = "July"
                    Case "8"
                        str = "August"
                    Case "9"
                        str = "September"
                    Case "10"
                        str = "October"
                    Case "11"
                        str = "November"
                    Case "12"
                        str = "December"
                End Select
                ltrHoliday.Text = str & ", " & Day
            End If
        Catch ex As Exception

        End Try
    End Sub
    Protected Sub gMain_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles gMain.RowCommand
        Try
            ' CommandArgument is taken as the row's HolidayID for both commands.
            If e.CommandName = "DeleteItem" Then
                gMain.EditIndex = -1
                Dim HolidayID As String = e.CommandArgument.ToString()
                deleteRow(HolidayID)
            ElseIf e.CommandName = "EditItem" Then
                ' Storing the ID switches the next submit to update mode; getHoliday then fills
                ' the form.
                ViewState("Index") = e.CommandArgument.ToString()
                getHoliday()
            End If
        Catch ex As Exception

        End Try

    End Sub
    'Delete Holiday
    Protected Sub deleteRow(ByVal iden As String)
        ' Soft delete: setting DelFlg True hides the row through doPaging's filter while the row
        ' itself stays. Placeholders are {0} the normalised ID, {1} the quoted user and {2} the
        ' quoted timestamp.
        Dim sql As New StringBuilder(2500)
        Try
            sql.Append(String.Format("UPDATE tblHoliday SET DelFlg=True,ModifiedBy={1},ModifiedDt={2} WHERE HolidayID = {0} ", ToRecordID(iden), CommonLogic.SQuote(UserID), CommonLogic.SQuote(DateTime.Now.ToString())))
            DB.ExecuteSQL(sql.ToString())
            doPaging()
            aMsgBox(MarketingLogic.GetResourceItem("DeleteHoliday.msg"))
        Catch ex As Exception
            aMsgBox(MarketingLogic.GetResourceItem("CommonError.msg"))
        End Try
    End Sub
    Protected Sub gMain_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles gMain.PageIndexChanging
        Try
            gMain.EditIndex = -1
            ' Bind only after the new page index is set, so the rebinding shows that page.
            gMain.PageIndex = e.NewPageIndex

            doPaging()
        Catch ex As Exception
            ' If rebinding fails, the grid falls back to the first page and rebinds once more.
            gMain.PageIndex = 0
            doPaging()
        End Try
    End Sub
    'Function for sorting
    Protected Sub gMain_Sorting(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewSortEventArgs) Handles gMain.Sorting
        Try
            gMain.EditIndex = -1
            ViewState("Sort") = e.SortExpression
            ' Direction toggles on every sort click, whatever the column. Starting from DESC,
            ' clicking Name gives Name ASC, and clicking it again gives Name DESC.
            If (ViewState("SortOrder").ToString() = "ASC") Then
                ViewState("SortOrder") = "DESC"
            Else
                ViewState("SortOrder") = "ASC"
            End If
            doPaging()
        Catch ex As Exception

        End Try

    End Sub
End Class
