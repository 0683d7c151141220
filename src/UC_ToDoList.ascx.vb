' Lists the signed-in operator's open client assignments in the gMain grid, and sends requests
' without a session user ID to SignUp.aspx. Page_Load binds the grid on the first request, and
' doPaging runs the query and binds it. RowDataBound reformats each row's CallOn date. The paging
' handler moves to the new page and rebinds, and returns to page 0 if that fails.
Imports AjaxControlToolkit
Imports Marketing.AbsoluteCommon
Imports Marketing.AbsoluteCommon.CP
Imports Marketing.AbsoluteCommon.Data
Imports System.Web.UI.WebControls

Partial Class UC_ToDoList
    Inherits System.Web.UI.UserControl


    Protected UserID As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        UserID = CommonLogic.Session("UserID")

        ' With a single argument, Redirect ends the response, so requests without a user ID never
        ' reach the query.
        If String.IsNullOrEmpty(UserID) Then Response.Redirect("SignUp.aspx")

        If Not Page.IsPostBack Then

            doPaging()

        End If
    End Sub

    Protected Sub doPaging()

        Dim strSQLMain As String

        strSQLMain = String.Empty

        Try


            ' Returns listings joined to their client that are not handed over, have Status False
            ' and belong to this operator; Long.Parse lets only a numeric ID into the SQL text,
            ' and a non-numeric one throws before any query runs.
            strSQLMain = " SELECT LS.ClientID,LS.LogID,CL.FirstName,CL.LastName,CL.PhoneNo,CL.CreatedDt,LS.CallOn AS CallOn, LS.CreatedDt AS AssignDate  " &
                         "FROM tblClientListing AS LS ,tblClient AS CL  " &
                         "WHERE LS.ClientID = CL.ClientID AND LS.OverHanded=False AND LS.Status=False AND LS.OperatorID=" & Long.Parse(UserID).ToString()

            gMain.DataSource = DB.GetDS(strSQLMain, False)
            gMain.DataBind()
        Catch ex As Exception

        End Try
    End Sub

    Protected Sub gMain_RowDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles gMain.RowDataBound

        Dim strOldDate As String

        Dim ltrCallon As Literal

        Try


            If e.Row.RowType = Web.UI.WebControls.DataControlRowType.DataRow Then
                ltrCallon = CType(e.Row.FindControl("ltrCallOn"), Literal)

                ' A null CallOn converts to an empty string, so that row's literal keeps its
                ' markup default.
                strOldDate = e.Row.DataItem("CallOn").ToString
                If strOldDate <> "" Then
                    ltrCallon.Text = Format(Convert.ToDateTime(strOldDate), MarketingLogic.GetMarketingDateFormat)
                End If

            End If

        Catch ex As Exception

        End Try
    End Sub

    Protected Sub gMain_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles gMain.PageIndexChanging

        Try
            ' Clearing EditIndex means no row is in edit mode on the new page.
            gMain.EditIndex = -1
            gMain.PageIndex = e.NewPageIndex
            doPaging()
        Catch ex As Exception
            ' If binding at the requested index throws, the grid falls back to the first page and
            ' binds again.
            gMain.PageIndex = 0
            doPaging()
        End Try
    End Sub
End Class
