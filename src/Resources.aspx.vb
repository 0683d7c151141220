Imports System.Data
Imports System.Text
Imports Marketing.AbsoluteCommon
Imports System.Web.UI.WebControls
Imports System.Web.UI

Partial Class Resources
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' UserID and EmailID are read from the session on every load, and an empty UserID sends the
    ''' visitor to SignUp.aspx before any grid work runs.
    ''' </summary>
    Protected UserID, EmailID As String
    ''' <summary>
    ''' This is the unfiltered base query, with no WHERE or ORDER BY. resultFilter adds the WHERE to
    ''' a local copy, and getGridData adds the ORDER BY to the copy kept in ViewState("SQLString").
    ''' </summary>
    Protected selectSQL As String = " SELECT ResourceID,ResourceName,ResourceValue FROM tbl_Master_Resources "
    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init

    End Sub
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Title = MarketingLogic.GetResourceItem("SiteName") & MarketingLogic.GetResourceItem("SeparatorSymbol") & MarketingLogic.GetResourceItem("Resources.title")
        ' Marking the response private, already expired and no-cache keeps browsers from showing a
        ' stored copy of the page.
        Response.CacheControl = "private"
        Response.Expires = 0
        Response.AddHeader("pragma", "no-cache")

        UserID = CommonLogic.Session("UserID")
        EmailID = CommonLogic.Session("Email")

        ' Response.Redirect with one argument ends the response, so the code below does not run
        ' for a visitor without a UserID.
        If String.IsNullOrEmpty(UserID) Then
            Response.Redirect("SignUp.aspx")
        End If
        ' These three ViewState keys must be set before getGridData runs, because it reads all of
        ' them. Later postbacks get the keys back from ViewState, so every grid handler depends on
        ' this first load.
        If Not Page.IsPostBack Then
            loadTree()
            ViewState("Sort") = "ResourceName"
            ViewState("SortOrder") = "ASC"
            ViewState("SQLString") = selectSQL
            buildGridData(getGridData())
        End If
    End Sub

    ''' <summary>
    ''' The message and return URL are placed as they are inside single-quoted script strings. The
    ''' script is registered under the key "show", so only one alert per request is kept.
    ''' </summary>
    Private Sub aMsgBox(strMsg As String, Optional ByVal strReturnURL As String = "")
        Dim sScript As New StringBuilder
        sScript.Append("alert('" + strMsg + "');")
        If strReturnURL <> "" Then
            sScript.Append("window.location='" + strReturnURL + "';")
        End If
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "show", sScript.ToString(), True)
    End Sub

    ''' <summary>
    ''' The first node has the text and value "All", then one node is added per character, starting
    ''' with '#'. These nodes set only Text, so their Value falls back to that text, and
    ''' resultFilter reads values such as "B" or "#".
    ''' </summary>
    Private Sub loadTree()
        Try
            Dim alphas As String = "#ABCDEFGHIJKLMNOPQRSTUVWXYZ"
            treeMain.Nodes.Clear()
            treeMain.Nodes.Add(New System.Web.UI.WebControls.TreeNode("All", "All"))
            For Each c As System.Char In alphas
                Dim tn As New System.Web.UI.WebControls.TreeNode()
                tn.Text = c.ToString()
                treeMain.Nodes.Add(tn)
            Next
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Clearing EditIndex before filtering keeps an edit row index from carrying over to a
    ''' different result set.
    ''' </summary>
    Protected Sub treeMain_SelectedNodeChanged(sender As Object, e As EventArgs)
        gMain.EditIndex = -1
        resultFilter()
    End Sub

    Protected Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Try
            gMain.EditIndex = -1
            resultFilter()
        Catch ex As Exception

        End Try

    End Sub
    Protected Sub resultFilter()
        ' The local selectSQL hides the field, so each filter starts again from the unfiltered
        ' base query.
        Dim selectSQL As String = Me.selectSQL
        Dim whereClause As String = String.Empty

        Try
            If txtSearch.Text.Length = 0 Then
            End If
            ' The search text must appear in either the name or the value. With "log" and node "B"
            ' selected, the WHERE becomes the OR condition on '%log%' joined by AND to
            ' ResourceName LIKE on the SQuote of "B%".
            If (txtSearch.Text.Length <> 0) Then
                If whereClause.Length <> 0 Then whereClause += " AND "
                whereClause += " (ResourceName LIKE " + CommonLogic.SQuote("%" + txtSearch.Text + "%") + " Or ResourceValue LIKE " + CommonLogic.SQuote("%" + txtSearch.Text + "%") + ")"
            End If


            ' Only the first selected node is used. If no node is selected the string stays empty
            ' and no letter condition is added.
            Dim selectedFilter As String = ""
            For i As Integer = 0 To treeMain.Nodes.Count - 1
                If treeMain.Nodes(i).Selected Then
                    selectedFilter = treeMain.Nodes(i).Value
                    Exit For
                End If
            Next

            If selectedFilter.Length > 0 Then
                ' "All" adds no condition. Any letter matches names that begin with it.
                If Not selectedFilter.Equals("All") AndAlso Not selectedFilter.Equals("#") Then
                    If whereClause.Length <> 0 Then whereClause += " AND "
                    whereClause += " ResourceName LIKE " + CommonLogic.SQuote(selectedFilter + "%")
                End If
                ' "#" matches resource names that begin with a digit.
                If selectedFilter.Equals("#") Then
                    If whereClause.Length <> 0 Then whereClause += " AND "
                    whereClause += " (ResourceName LIKE (" + CommonLogic.SQuote("0%") + ")"
                    whereClause += " OR ResourceName LIKE (" + CommonLogic.SQuote("1%") + ")"
                    whereClause += " OR ResourceName LIKE (" + CommonLogic.SQuote("2%") + ")"
                    whereClause += " OR ResourceName LIKE (" + CommonLogic.SQuote("3%") + ")"
                    whereClause += " OR ResourceName LIKE (" + CommonLogic.SQuote("4%") + ")"
                    whereClause += " OR ResourceName LIKE (" + CommonLogic.SQuote("5%") + ")"
                    whereClause += " OR ResourceName LIKE (" + CommonLogic.SQuote("6%") + ")"
                    whereClause += " OR ResourceName LIKE (" + CommonLogic.SQuote("7%") + ")"
                    whereClause += " OR ResourceName LIKE (" + CommonLogic.SQuote("8%") + ")"
                    whereClause += " OR ResourceName LIKE (" + CommonLogic.SQuote("9%") + ")"
                    whereClause += " OR ResourceName LIKE (" + CommonLogic.SQuote("10%") + "))"
                End If
            End If

            If whereClause.Length <> 0 Then selectSQL += " WHERE " + whereClause
            ' The query is saved without ORDER BY, so sorting, paging and editing rerun the same
            ' filter through getGridData, which adds the current sort.
            ViewState("SQLString") = selectSQL
            selectSQL += " ORDER BY " + ViewState("Sort").ToString + " " + ViewState("SortOrder").ToString
            buildGridData(DB.GetDS(selectSQL, False))

        Catch ex As Exception

        End Try

    End Sub
    Protected Function getGridData() As System.Data.DataSet
        ' If building the ORDER BY throws, the catch runs the stored query without any ordering.
        ' If GetDS itself throws, the same text is tried once more.
        Dim strSQL As String = ViewState("SQLString").ToString

        Try
            strSQL = strSQL + " ORDER BY " + ViewState("Sort").ToString + " " + ViewState("SortOrder").ToString
            Return DB.GetDS(strSQL, False)
        Catch ex As Exception
            Return DB.GetDS(strSQL, False)
        End Try
    End Function

    Protected Sub buildGridData(ByVal ds As DataSet)
        Try
            gMain.DataSource = ds
            gMain.DataBind()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Double-clicking a row in normal or alternate state posts back "Edit$n". The GridView treats
    ''' this as an edit command and raises RowEditing for row n. Rows already in edit state get no
    ''' handler.
    ''' </summary>
    Protected Sub gMain_RowDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles gMain.RowDataBound
        Try
            If e.Row.RowType = DataControlRowType.DataRow Then
                If e.Row.RowState = DataControlRowState.Normal OrElse e.Row.RowState = DataControlRowState.Alternate Then
                    e.Row.Attributes.Add("ondblclick", "javascript:__doPostBack('gMain','Edit$" & e.Row.RowIndex & "')")
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    Protected Sub gMain_RowEditing(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewEditEventArgs) Handles gMain.RowEditing
        ' The grid must be rebound so the edit template appears for the new EditIndex.
        gMain.EditIndex = e.NewEditIndex
        buildGridData(getGridData())
    End Sub
    Protected Sub gMain_RowUpdating(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewUpdateEventArgs) Handles gMain.RowUpdating
        Dim sql As String = String.Empty
        Try
            ' The new value comes from the row's txtResourceValue box. The row's DataKeys value is
            ' placed unquoted in the WHERE on ResourceID.
            Dim ResourceValue As TextBox = CType(gMain.Rows(e.RowIndex).FindControl("txtResourceValue"), TextBox)
            sql = "UPDATE tbl_Master_Resources SET [ResourceValue] =" + CommonLogic.SQuote(ResourceValue.Text) + " WHERE [ResourceID]= " + gMain.DataKeys(e.RowIndex).Value.ToString()
            DB.ExecuteSQL(sql)
            ' Leaving edit mode and rebinding shows the saved value in read-only form.
            gMain.EditIndex = -1
            buildGridData(getGridData())
        Catch ex As Exception

        End Try
    End Sub
    Protected Sub gMain_RowCancelingEdit(ByVal sender As System.Object, ByVal e As System.Web.UI.WebControls.GridViewCancelEditEventArgs) Handles gMain.RowCancelingEdit
        Try
            ' If rebinding fails, the catch still clears EditIndex so the grid does not stay in
            ' edit mode.
            gMain.EditIndex = -1
            buildGridData(getGridData())
        Catch ex As Exception
            gMain.EditIndex = -1
        End Try
    End Sub
    Protected Sub gMain_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles gMain.PageIndexChanging
        Try
            gMain.EditIndex = -1
            ' If setting the page or rebinding fails, the grid goes back to the first page and
            ' binds again.
            gMain.PageIndex = e.NewPageIndex
            buildGridData(getGridData())
        Catch ex As Exception
            gMain.PageIndex = 0
            buildGridData(getGridData())
        End Try
    End Sub

    Protected Sub gMain_Sorting(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewSortEventArgs) Handles gMain.Sorting
        Try
            gMain.EditIndex = -1
            ' The sort order flips on every click, whatever column is clicked. For example, ASC on
            ' ResourceName followed by a click on ResourceValue gives ResourceValue DESC.
            ViewState("Sort") = e.SortExpression
            If ViewState("SortOrder").ToString = "ASC" Then
                ViewState("SortOrder") = "DESC"
            Else
                ViewState("SortOrder") = "ASC"
            End If
            buildGridData(getGridData())
        Catch ex As Exception

        End Try
    End Sub

End Class
