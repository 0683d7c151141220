' Maintains the list of roles. The gMain grid lists non-deleted roles, and a form of txtRoleName
' and txtDescription either inserts a new role or updates the one chosen for editing.
' ViewState("Index") holds the RoleID being edited, with "0" meaning a new role, while
' ViewState("Sort") and ViewState("SortOrder") hold the grid order that doPaging applies on each
' rebind. An edit command loads a row into the form through getRoles. Saving or deleting writes to
' the table, then rebinds the grid and shows a resource message. Requests without a session UserID
' are sent to SignUp.aspx.
Imports System.Web
Imports System.Web.Security.AntiXss
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Microsoft.VisualBasic
Imports System.Text
Imports System.Data.SqlClient
Imports Marketing.AbsoluteCommon
Imports AjaxControlToolkit


Partial Public Class Role
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Refilled from session on every Page_Load. UserID is written as CreatedBy or ModifiedBy on
    ''' each insert, update and delete.
    ''' </summary>
    Protected UserID As String
    Protected EmailID As String


    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init

    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Title = MarketingLogic.GetResourceItem("SiteName") & MarketingLogic.GetResourceItem("SeparatorSymbol") & MarketingLogic.GetResourceItem("Roles.title")
        Response.CacheControl = "private"
        Response.Expires = 0
        Response.AddHeader("pragma", "no-cache")
        UserID = CommonLogic.Session("UserID")
        EmailID = CommonLogic.Session("Email")
        If (String.IsNullOrEmpty(UserID)) Then
            ' Redirect with only a URL ends the request here, so the first-load setup below never
            ' runs for an anonymous user.
            Response.Redirect("SignUp.aspx")
        End If

        If Not Page.IsPostBack Then

            ' "0" puts the form in new-role mode; btnSave_Click tests for it to choose between
            ' insert and update.
            ViewState("Index") = "0"

            ' Default grid order is newest first.
            ViewState("Sort") = "CreatedDt"
            ViewState("SortOrder") = "DESC"

            'Do paging for the very 1st time
            doPaging()


        End If
    End Sub

    Private Sub aMsgBox(ByVal strMsg As String, Optional strReturnURL As String = "")
        Dim sbScript As New StringBuilder
        sbScript.Append("alert('" & strMsg & "');")
        If strReturnURL <> "" Then
            sbScript.Append("window.location='" & strReturnURL & "';")
        End If
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "show", sbScript.ToString(), True)
    End Sub

    ''' <summary>
    ''' Parses the value as a whole number with invariant culture and returns its canonical text, so
    ''' only digits and an optional sign reach the SQL. For example, " 0042" becomes "42". Empty or
    ''' non-numeric input throws, and the caller's Try block catches it.
    ''' </summary>
    Private Shared Function ToRoleID(ByVal value As Object) As String
        Dim id As Long = Long.Parse(Convert.ToString(value), System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture)
        Return id.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Matches the request case-insensitively against the four grid columns and returns the
    ''' column's own spelling, for example "rolename" gives "RoleName". An unknown name gives
    ''' Nothing, so only these literals are ever concatenated into ORDER BY.
    ''' </summary>
    Private Shared Function ToSortColumn(ByVal value As Object) As String
        Dim columns As String() = {"RoleID", "RoleName", "Description", "CreatedDt"}
        Dim requested As String = Convert.ToString(value)
        For Each col As String In columns
            If String.Equals(col, requested, StringComparison.OrdinalIgnoreCase) Then
                Return col
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The handler marks the entry invalid when MarketingLogic.CheckExistingRole reports the name
    ''' as existing. btnSave_Click consults IsValid only on the insert path.
    ''' </summary>
    Protected Sub ValidateRoleName(ByVal source As Object, ByVal args As ServerValidateEventArgs)
        Dim exRoleName As Boolean = MarketingLogic.CheckExistingRole(args.Value)
        If exRoleName Then
            args.IsValid = False
        Else
            args.IsValid = True
        End If
    End Sub

    Protected Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        RefreshForm()
    End Sub

    ''' <summary>
    ''' Returns the form to new-role mode and empties both inputs.
    ''' </summary>
    Protected Sub RefreshForm()
        Try
            ViewState("Index") = "0"
            txtRoleName.Text = ""
            txtDescription.Value = ""
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads the role whose RoleID is in ViewState("Index") into the form. If no row matches, the
    ''' inputs keep their current text.
    ''' </summary>
    Protected Sub getRoles()
        Dim StrSQL As String = String.Empty
        Try
            StrSQL = "SELECT RoleName,Description FROM tbl_Master_Roles WHERE RoleID = " & ToRoleID(ViewState("Index"))
            Dim rs As IDataReader = DB.GetRS(StrSQL)
            If rs.Read() Then
                txtRoleName.Text = DB.RSField(rs, "RoleName")
                txtDescription.Value = DB.RSField(rs, "Description")
            End If
        Catch ex As Exception
        End Try
    End Sub

    Protected Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim strSQL As String = String.Empty
        Try
            ' The length check runs before either write; exactly 255 characters is still accepted.
            If txtDescription.Value.Length > 255 Then
                aMsgBox("You have not allowed more than 255 characters.", "")
                Exit Sub
            ElseIf ViewState("Index") = "0" Then
                If Not IsValid Then Exit Sub
                strSQL = "INSERT INTO tbl_Master_Roles(RoleName,Description,CreatedBy) VALUES(" & _
                        CommonLogic.SQuote(txtRoleName.Text) & "," & _
                        CommonLogic.SQuote(txtDescription.Value) & "," & _
                        CommonLogic.SQuote(UserID) & ")"
                DB.ExecuteSQL(strSQL)
                RefreshForm()
                doPaging()
                aMsgBox(MarketingLogic.GetResourceItem("CreateRole.msg"), "")
            Else
                ' ModifiedDt is written as the server's current time in its culture's default text
                ' format.
                strSQL = " UPDATE tbl_Master_Roles SET " & _
                             "RoleName = " & CommonLogic.SQuote(txtRoleName.Text) & ",  " & _
                             "Description = " & CommonLogic.SQuote(txtDescription.Value) & ", " & _
                             "ModifiedBy= " & CommonLogic.SQuote(UserID) & ",  " & _
                             "ModifiedDt= " & CommonLogic.SQuote(DateTime.Now.ToString()) & "   " & _
                             "WHERE RoleID = " & ToRoleID(ViewState("Index"))
                DB.ExecuteSQL(strSQL)
                ' After either write, the form goes back to new-role mode and the grid is rebound
                ' so the change shows.
                RefreshForm()
                doPaging()
                aMsgBox(MarketingLogic.GetResourceItem("UpdateRole.msg"), "")
            End If
        Catch ex As Exception
        End Try
    End Sub

    Protected Sub doPaging()
        Dim strSQL As String = String.Empty

        Try
            ' Any unrecognised sort value falls back to CreatedDt, and any order other than "ASC"
            ' (in any case) becomes DESC.
            Dim sortColumn As String = ToSortColumn(ViewState("Sort"))
            If sortColumn Is Nothing Then
                sortColumn = "CreatedDt"
            End If
            Dim sortOrder As String = If(String.Equals(Convert.ToString(ViewState("SortOrder")), "ASC", StringComparison.OrdinalIgnoreCase), "ASC", "DESC")
            strSQL = " SELECT RoleID,RoleName,Description,CreatedDt " & _
                        "FROM tbl_Master_Roles  WHERE DelFlg=False " & _
                        " ORDER BY " & sortColumn & " " & sortOrder
            gMain.DataSource = DB.GetDS(strSQL, False)
            gMain.DataBind()
        Catch ex As Exception
        End Try
    End Sub


    Protected Sub gMain_RowDataBound(ByVal sender As Object, ByVal e As GridViewRowEventArgs) Handles gMain.RowDataBound

        Try
            If e.Row.RowType = DataControlRowType.DataRow Then
                Dim imgDel As ImageButton = CType(e.Row.FindControl("imgDelete"), ImageButton)
                ' When the user cancels the confirm dialog, the handler returns false, which stops
                ' the delete postback.
                imgDel.Attributes.Add("onClick", "javascript: return confirm('Confirm Delete?')")
                imgDel.Attributes.Add("title", "Delete")
                imgDel.Attributes.Add("onmouseover", "this.style.cursor='pointer';")
            End If
        Catch ex As Exception
        End Try

    End Sub


    Protected Sub gMain_RowCommand(ByVal sender As Object, ByVal e As GridViewCommandEventArgs) Handles gMain.RowCommand

        Try
            If e.CommandName = "DeleteItem" Then
                'disable edit mode when doing delete, else got error when delete while still in edit mode
                gMain.EditIndex = -1

                ' CommandArgument carries the row's RoleID; deleteRow validates it as a number
                ' through ToRoleID.
                Dim iden As String = e.CommandArgument.ToString()
                deleteRow(iden)
            ElseIf e.CommandName = "EditItem" Then
                ' Storing the RoleID switches the form to update mode, so the next Save runs the
                ' UPDATE branch.
                ViewState("Index") = e.CommandArgument.ToString()
                getRoles()
            End If

        Catch ex As Exception
        End Try

    End Sub


    Protected Sub deleteRow(ByVal iden As String)
        Dim strSQL As New StringBuilder(2500)

        Try
            ' Soft delete: the row stays but gets DelFlg=True, which drops it from doPaging's
            ' query. Placeholder {0} is the RoleID, {1} the user and {2} the time.
            strSQL.Append(String.Format("UPDATE tbl_Master_Roles SET DelFlg=True,ModifiedBy={1},ModifiedDt={2}" + _
                         " WHERE RoleID = {0} ", ToRoleID(iden), CommonLogic.SQuote(UserID), CommonLogic.SQuote(DateTime.Now.ToString())))

            DB.ExecuteSQL(strSQL.ToString())
            doPaging()
            aMsgBox(MarketingLogic.GetResourceItem("DeleteRole.msg"), "")
        Catch ex As Exception
            ' This is the only handler here that tells the user about a failure; the others end
            ' silently.
            aMsgBox(MarketingLogic.GetResourceItem("CommonError.msg"), "")
        End Try
    End Sub


    Protected Sub gMain_PageIndexChanging(ByVal sender As Object, ByVal e As GridViewPageEventArgs) Handles gMain.PageIndexChanging
        Try
            gMain.EditIndex = -1

            'Get the new page index and assign this value to the PageIndex property
            gMain.PageIndex = e.NewPageIndex

            ' If setting the page or rebinding throws, the catch below falls back to the first
            ' page.
            doPaging()
        Catch ex As Exception
            'if got problem, default it to 0
            gMain.PageIndex = 0
            doPaging()
        End Try
    End Sub

    Protected Sub gMain_Sorting(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewSortEventArgs) Handles gMain.Sorting
        Try
            'disable edit mode when click sorter
            gMain.EditIndex = -1
            ' The sort column changes only when the expression names a known column; otherwise the
            ' previous column is kept.
            Dim sortColumn As String = ToSortColumn(e.SortExpression)
            If sortColumn IsNot Nothing Then
                ViewState("Sort") = sortColumn
            End If
            ' The order flips on every sort click, even when a new column is chosen. For example,
            ' DESC on CreatedDt followed by a click on RoleName gives RoleName ASC.
            If ViewState("SortOrder").ToString() = "ASC" Then
                ViewState("SortOrder") = "DESC"
            Else
                ViewState("SortOrder") = "ASC"
            End If
            doPaging()
        Catch ex As Exception
        End Try
    End Sub


End Class
