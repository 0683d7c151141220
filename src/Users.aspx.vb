Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Reflection
Imports System.Text
Imports System.Web
Imports System.Web.Security

Imports Marketing.AbsoluteCommon
Imports Marketing.AbsoluteCommon.MarketingLogic
Imports Marketing.AbsoluteCommon.CommonLogic

Partial Public Class Users
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Manages user accounts for a signed-in user: it loads the role dropdown, shows the other
    ''' non-deleted users in a sortable, paged grid, and lets the user add accounts or soft-delete
    ''' them. doPaging rebuilds the grid from the sort settings held in ViewState. The create,
    ''' delete, page and sort handlers each change state first and then call doPaging, so the grid
    ''' shows the change. Page_Load must seed ViewState("Sort") and ViewState("SortOrder") on first
    ''' load, before doPaging reads them. UserID and EmailID are re-read from session on every
    ''' request; they supply the created-by and modified-by values and keep the current user out of
    ''' the list.
    ''' </summary>
    Protected UserID As String
    Protected EmailID As String

#Region "PageLoad"
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Page.Title = GetResourceItem("SiteName") + GetResourceItem("SeparatorSymbol") + GetResourceItem("Users.title")
        ' These three headers stop browsers and proxies from serving a cached copy of the user
        ' list.
        Response.CacheControl = "private"
        Response.Expires = 0
        Response.AddHeader("pragma", "no-cache")
        ' put user code to initialize the page here
        UserID = CommonLogic.Session("UserID")
        EmailID = CommonLogic.Session("Email")
        ' Response.Redirect with one argument ends the request, so anonymous visitors never reach
        ' the loading code.
        If String.IsNullOrEmpty(UserID) Then
            Response.Redirect("SignUp.aspx")
        End If
        ' Postbacks keep the dropdown, the grid and the sort state through ViewState, so they are
        ' only initialised on the first request.
        If Not Page.IsPostBack Then
            IntializeContent()
            ' The first view is newest first; doPaging puts these two values straight into ORDER
            ' BY.
            ViewState("Sort") = "US.CreatedDt"
            ViewState("SortOrder") = "DESC"
            doPaging()
        End If
    End Sub

#End Region

#Region "Page functions"
    ''' <summary>
    ''' The script is registered as a startup script, so the alert and the optional redirect run
    ''' once the response loads, including after a partial postback.
    ''' </summary>
    Private Sub aMsgBox(ByVal strMsg As String, Optional ByVal strReturnURL As String = "")
        Dim jscript As New StringBuilder
        jscript.Append("alert('" + strMsg + "');")
        If Not strReturnURL = "" Then
            jscript.Append("window.location='" + strReturnURL + "';")
        End If
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "show", jscript.ToString(), True)
    End Sub
    ''' <summary>
    ''' Fails validation when CheckExistingEmail reports the address is already in use, which blocks
    ''' btnCreate through IsValid.
    ''' </summary>
    Protected Sub ValidateEmail(ByVal source As Object, ByVal args As ServerValidateEventArgs)
        Dim exEmail As Boolean = CheckExistingEmail(args.Value)
        If exEmail = True Then
            args.IsValid = False
        Else
            args.IsValid = True
        End If
    End Sub

    Protected Sub IntializeContent()
        Try
            fillCombo(ddlRole, "tbl_Master_Roles", "RoleName", "RoleID", "DelFlg=False", "RoleName")
        Catch ex As Exception

        End Try
    End Sub
    Protected Sub btnCreate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCreate.Click
        Dim SqlStr As String = String.Empty
        Try
            ' IsValid includes ValidateEmail, so a duplicate email stops here before any insert.
            If Not IsValid Then Exit Sub
            ' The role passes through ToNumericLiteral, so a non-numeric selection throws and the
            ' catch skips the insert.
            SqlStr = "INSERT INTO tblUsers([Email],[Password],[Roles],[CreatedBy]) VALUES(" & SQuote(txtEmail.Text) & "," & SQuote(txtPassword.Text) & "," & ToNumericLiteral(ddlRole.SelectedValue) & "," & SQuote(UserID) & ")"
            DB.ExecuteSQL(SqlStr)
            ' The grid is rebound before the form is cleared, so the new user shows up in the same
            ' response.
            doPaging()
            RefreshForm()
            aMsgBox(GetResourceItem("CreateUser.msg"), "")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Parses with invariant culture and writes the number back out, so " 42" becomes "42" and "-7"
    ''' stays "-7". Text that is not a number throws FormatException, and a value outside the Long
    ''' range throws OverflowException.
    ''' </summary>
    Private Function ToNumericLiteral(ByVal value As String) As String
        Return Long.Parse(value, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function
    
#End Region

#Region "Paging"
    Protected Sub doPaging()
        Dim SqlStr As String = String.Empty

        Try
            SqlStr = " SELECT UserID,Email,Password,Roles,ROLES.RoleName FROM tblUsers AS US " & _
                     "INNER JOIN (SELECT RoleName FROM tbl_Master_Roles) AS ROLES ON US.Roles = ROLES.RoleID " & _
                     "WHERE Email <> " + SQuote(EmailID) + "  AND DelFlg=False " & _
                     " ORDER BY " + ViewState("Sort").ToString() + " " + ViewState("SortOrder").ToString()
            ' Lists only rows whose DelFlg is false, joins each one to its role name, and leaves
            ' out the signed-in user's own email.
            SqlStr = " SELECT US.UserID,US.Email,US.Password,US.Roles,US.CreatedDt,ROLES.RoleName FROM tblUsers AS US,tbl_Master_Roles AS ROLES " & _
                      " WHERE US.Email <> " + SQuote(EmailID) + "  AND US.DelFlg=False AND US.Roles = ROLES.RoleID " & _
                     " ORDER BY " + ViewState("Sort").ToString() + " " + ViewState("SortOrder").ToString()
            gMain.DataSource = DB.GetDS(SqlStr, False)
            gMain.DataBind()
        Catch ex As Exception
        End Try
    End Sub
    Protected Sub gMain_RowDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles gMain.RowDataBound
        Try
            Dim sqlstring As String = String.Empty
            ' Header, footer and pager rows skip this block.
            If e.Row.RowType = DataControlRowType.DataRow Then
                Dim rs As IDataReader
                Dim imgDel As ImageButton = CType(e.Row.FindControl("imgDelete"), ImageButton)
                ' When confirm returns false, the client cancels the delete postback.
                imgDel.Attributes.Add("onClick", "javascript: return confirm('Confirm Delete?')")
                imgDel.Attributes.Add("title", "Delete")
                imgDel.Attributes.Add("onmouseover", "this.style.cursor='pointer';")

                Dim imgProfile As ImageButton = CType(e.Row.FindControl("imgProfile"), ImageButton)
                ' Runs one extra query for each bound row; the profile button is shown only when
                ' an active detail record exists, and it carries that record's DetailID.
                sqlstring = String.Format("SELECT DetailID FROM tblUserDetails WHERE UserID = {0} AND DelFlg=False ", DirectCast(e.Row.DataItem, Data.DataRowView)("UserID").ToString())
                rs = DB.GetRS(sqlstring)
                If rs.Read Then
                    imgProfile.Visible = True
                    imgProfile.CommandName = "Profile"
                    imgProfile.CommandArgument = DB.RSField(rs, "DetailID")
                Else
                    imgProfile.Visible = False
                End If
                rs.Close()

            End If
        Catch ex As Exception
        End Try
    End Sub

    Protected Sub gMain_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles gMain.RowCommand
        Try
            ' The command argument is handed to deleteRow as the user id; the Profile command
            ' takes no action here.
            If e.CommandName = "DeleteItem" Then
                gMain.EditIndex = -1
                Dim iden As String = e.CommandArgument.ToString()
                deleteRow(iden)
            ElseIf e.CommandName = "Profile" Then
            End If
        Catch ex As Exception

        End Try
    End Sub
    Protected Sub deleteRow(ByVal iden As String)
        Dim SqlStr As StringBuilder = New StringBuilder(2500)
        Try
            ' This is a soft delete: setting DelFlg lets doPaging's DelFlg=False filter hide the
            ' row. The timestamp text follows the server culture.
            SqlStr.Append(String.Format("UPDATE tblUsers SET DelFlg='1',ModifiedBy={1},ModifiedDt={2} WHERE UserID = {0} ", ToNumericLiteral(iden), SQuote(UserID), SQuote(DateTime.Now.ToString())))
            DB.ExecuteSQL(SqlStr.ToString())
            doPaging()
            aMsgBox(GetResourceItem("DeleteUser.msg"), "")
        Catch ex As Exception
            aMsgBox(GetResourceItem("CommonError.msg"), "")
        End Try
    End Sub
    Protected Sub gMain_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles gMain.PageIndexChanging
        Try
            gMain.PageIndex = e.NewPageIndex
            doPaging()
        Catch ex As Exception
            ' If paging fails, the grid goes back to the first page and is rebound.
            gMain.PageIndex = 0
            doPaging()
        End Try
    End Sub

    Protected Sub gMain_Sorting(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewSortEventArgs) Handles gMain.Sorting
        Try
            gMain.EditIndex = -1
            ViewState("Sort") = e.SortExpression
            ' The order flips no matter which column was clicked: from the default DESC, the first
            ' click on any column sorts ASC.
            If ViewState("SortOrder").ToString() = "ASC" Then
                ViewState("SortOrder") = "DESC"
            Else
                ViewState("SortOrder") = "ASC"
            End If
            doPaging()
        Catch ex As Exception

        End Try

    End Sub
#End Region

#Region "RefreshForm"
    Protected Sub RefreshForm()
        Try
            txtEmail.Text = ""
            txtPassword.Text = ""
            txtConfPass.Text = ""
            ' If no item has the value "0", this throws after the text boxes are already cleared,
            ' and the catch absorbs it.
            ddlRole.SelectedValue = "0"
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "Cancel"
    ''' <summary>
    ''' Only clears the input fields; the grid and sort state are left as they are.
    ''' </summary>
    Protected Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        RefreshForm()
    End Sub
#End Region


End Class
