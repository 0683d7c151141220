' Lists follow-up records for clients still held by the signed-in operator in a paged, sortable
' grid. Page_Load reads the user id from session on every request. On first load only, it also
' seeds the sort column and direction in ViewState before binding. doPaging builds the query with
' the ORDER BY from GetOrderByClause and shows the panel only when rows come back. The paging and
' sorting handlers change grid or ViewState settings and rebind through doPaging. RowDataBound
' runs three lookups per row to turn client, response and operator ids into display text.
Imports System.Web.UI.WebControls
Imports Marketing.AbsoluteCommon
Imports Marketing.AbsoluteCommon.CommonLogic
Imports Marketing.AbsoluteCommon.DB

Partial Public Class UC_followerlist
    Inherits System.Web.UI.UserControl
    ''' <summary>
    ''' Refilled in Page_Load on each request, which runs before the paging and sorting handlers
    ''' that query with it.
    ''' </summary>
    Protected UserID As String
    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init

    End Sub
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        UserID = CommonLogic.Session("UserID")
        If Page.IsPostBack = False Then
            ' GetOrderByClause and gMain_Sorting call ToString on these entries, so they must
            ' exist before either runs.
            ViewState("Sort") = "CreatedDt"
            ViewState("SortOrder") = "DESC"
            doPaging()
        End If
    End Sub
    Protected Sub doPaging()
        Dim strSQL As String = String.Empty
        Try
            ' Only follow-ups for clients assigned to this operator, not handed over and not
            ' deleted, are included.
            strSQL = " SELECT ID,LogID,ClientID,OperatorID,ResponseType,Description,ReminderMe,ReminderTime,CreatedDt FROM tblClientFollow WHERE DelFlg=False AND ClientID IN (SELECT ClientID FROM tblClientListing WHERE OverHanded=False AND DelFLg=False AND OperatorID=" & UserID & ")  ORDER BY " & GetOrderByClause()
            gMain.DataSource = DB.GetDS(strSQL, False)
            gMain.DataBind()
            If gMain.Rows.Count > 0 Then
                pnlfollower.Visible = True
            Else
                pnlfollower.Visible = False
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Function GetOrderByClause() As String
        Dim strSort As String = ViewState("Sort").ToString
        ' The column is wrapped in brackets below. A blank value, or one containing a bracket,
        ' falls back to CreatedDt.
        If strSort.Trim() = "" OrElse strSort.Contains("[") OrElse strSort.Contains("]") Then
            strSort = "CreatedDt"
        End If
        Dim strOrder As String = If(ViewState("SortOrder").ToString = "ASC", "ASC", "DESC")
        ' For example, Sort "Description" with SortOrder "ASC" yields "[Description] ASC". Any
        ' SortOrder other than exactly "ASC" yields DESC.
        Return "[" & strSort & "] " & strOrder
    End Function
    Protected Sub gMain_RowDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles gMain.RowDataBound
        Dim strSQL As String = String.Empty
        Try
            If e.Row.RowType = DataControlRowType.DataRow Then
                Dim ClientID As String
                Dim ltrClient As Literal = CType(e.Row.FindControl("ltrClient"), Literal)
                Dim ltrResponse As Literal = CType(e.Row.FindControl("ltrResponse"), Literal)
                Dim ltrOperator As Literal = CType(e.Row.FindControl("ltrOperator"), Literal)
                Dim ltrReminder As Literal = CType(e.Row.FindControl("ltrReminder"), Literal)
                ClientID = e.Row.DataItem("ClientID").ToString
                Dim Response As String = e.Row.DataItem("ResponseType").ToString
                Dim OperatorID As String = e.Row.DataItem("OperatorID").ToString
                Dim ReminderMe As String = e.Row.DataItem("ReminderMe").ToString
                Dim ReminderTime As String = e.Row.DataItem("ReminderTime").ToString
                ' Example: an empty ReminderMe with ReminderTime "09:30" shows "09:30". A set
                ' ReminderMe shows the formatted date, a space, then the time.
                If ReminderMe <> "" Or ReminderTime <> "00:00" Then
                    ltrReminder.Text = If(ReminderMe <> "", Format(CDate(ReminderMe), MarketingLogic.GetMarketingDateFormat()) & " ", "") & ReminderTime
                End If
                strSQL = "SELECT FirstName,LastName,Email,CompanyName FROM tblClient WHERE DelFlg=False AND ClientID= " & ClientID
                Dim drsearch As IDataReader = DB.GetRS(strSQL)
                If drsearch.Read Then
                    ' The full name is used when a first name exists; otherwise the company name
                    ' is shown.
                    ltrClient.Text = IIf(DB.RSField(drsearch, "FirstName") <> "", DB.RSField(drsearch, "FirstName") & " " & DB.RSField(drsearch, "LastName"), DB.RSField(drsearch, "CompanyName"))
                End If
                strSQL = "SELECT ResponseType FROM tbl_Master_ResponseType WHERE DelFlg=False AND ResponseID= " & Response
                Dim drfind As IDataReader = DB.GetRS(strSQL)
                If drfind.Read Then
                    ltrResponse.Text = DB.RSField(drfind, "ResponseType")
                End If
                strSQL = "SELECT DL.FirstName,DL.LastName,US.Email FROM tblUsers AS US, tblUserDetails DL  WHERE US.DelFlg=False AND US.UserID =DL.UserID AND US.UserID = " & OperatorID
                Dim dr As IDataReader = DB.GetRS(strSQL)
                If dr.Read Then
                    ltrOperator.Text = IIf(DB.RSField(dr, "FirstName") <> "", DB.RSField(dr, "FirstName") & " " & DB.RSField(dr, "LastName"), DB.RSField(dr, "Email"))
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    Protected Sub gMain_PageIndexChanging(ByVal sender As Object, ByVal e As GridViewPageEventArgs) Handles gMain.PageIndexChanging
        Try
            ' Leaves any row edit mode before the page index changes.
            gMain.EditIndex = -1
            gMain.PageIndex = e.NewPageIndex
            doPaging()
        Catch ex As Exception
            ' If rebinding at the requested page fails, the grid returns to the first page.
            gMain.PageIndex = 0
            doPaging()
        End Try
    End Sub
    Protected Sub gMain_Sorting(sender As Object, e As System.Web.UI.WebControls.GridViewSortEventArgs) Handles gMain.Sorting
        Try
            gMain.EditIndex = -1
            ViewState("Sort") = e.SortExpression
            ' The direction flips on every sort click, even when a different column is chosen. A
            ' new column therefore starts opposite to the previous direction.
            If ViewState("SortOrder").ToString = "ASC" Then
                ViewState("SortOrder") = ("DESC")
            Else
                ViewState("SortOrder") = ("ASC")
            End If
            doPaging()
        Catch ex As Exception

        End Try
    End Sub
End Class
