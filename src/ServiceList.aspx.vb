Option Explicit On
Imports System.Data
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Text
Imports System.IO
Imports System.Linq
Imports WinThusiasm.HtmlEditor.Core
Imports Marketing

Partial Public Class ServiceList
    Inherits System.Web.UI.Page

#Region "Private Variables"
    ''' <summary>
    ''' Id of the signed-in user, read from session on each load and written into CreatedBy or
    ''' ModifiedBy on insert, update and soft delete.
    ''' </summary>
    Protected UserID As String
    ''' <summary>
    ''' Read from session on each load alongside UserID; no other method in this class reads it.
    ''' </summary>
    Protected EmailID As String
#End Region

    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init

    End Sub
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Page title is the site name, the separator symbol and this page's title resource, joined
        ' in that order.
        Title = AbsoluteCommon.MarketingLogic.GetResourceItem("SiteName") + AbsoluteCommon.MarketingLogic.GetResourceItem("SeparatorSymbol") + AbsoluteCommon.MarketingLogic.GetResourceItem("ServiceList.title")
        ' These three headers tell browsers and proxies not to cache the page, so returning to it
        ' fetches the current list.
        Response.CacheControl = "private"
        Response.Expires = 0
        Response.AddHeader("pragma", "no-cache")

        Me.UserID = AbsoluteCommon.CommonLogic.Session("UserID")
        Me.EmailID = AbsoluteCommon.CommonLogic.Session("Email")


        ' A missing or empty session UserID sends the visitor to sign-up; Response.Redirect with
        ' its default arguments ends the request here, so nothing below runs.
        If (String.IsNullOrEmpty(Me.UserID)) Then
            Response.Redirect("SignUp.aspx")
        End If
        ' On first load only, ViewState is seeded with the edit target ("0" means a new record),
        ' the sort column and the direction; doPaging reads Sort and SortOrder, so they must be
        ' set before it runs.
        If Not (Me.Page.IsPostBack) Then
            ViewState("Index") = "0"
            ViewState("Sort") = "CreatedDt"
            ViewState("SortOrder") = "DESC"
            doPaging()

        End If
    End Sub

    ''' <summary>
    ''' Builds a JavaScript alert, optionally followed by a redirect, and inserts the message
    ''' between single quotes as given; because every call uses the key "show", only the first
    ''' message registered in a response is emitted.
    ''' </summary>
    Private Sub aMsgBox(ByVal strMsg As String, Optional ByVal strReturnURL As String = "")
        Dim sb As StringBuilder = New StringBuilder()
        sb.Append("alert('" & strMsg & "');")
        If strReturnURL <> "" Then sb.Append("window.location='" & strReturnURL & "';")
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "show", sb.ToString(), True)
    End Sub
    ''' <summary>
    ''' Validates the description length and the optional photo, then inserts when ViewState Index
    ''' is "0" or updates the row whose ServiceID equals Index; on success the form is cleared and
    ''' the grid is rebound.
    ''' </summary>
    Protected Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim strSQL As String = String.Empty
        Try

            ' Length is checked before any uploaded file is written to disk.
            If (txtDescription.Value.Length) > 2000 Then
                aMsgBox("You have not allowed more than 2000 characters.", "")
                Exit Sub
            End If

            ' Backslashes become slashes before GetFileName, so a client path such as
            ' "C:\pics\a.jpg" reduces to "a.jpg".
            Dim filename As String = Path.GetFileName(ServicePhoto.FileName.Replace("\", "/"))
            Dim imageSavePath As String = String.Empty
            ' Extension check: the MIME type mapped from the file name must start with "image/";
            ' an empty name gives False.
            Dim isImageName As Boolean = (filename.Length > 0) AndAlso MimeMapping.GetMimeMapping(filename).StartsWith("image/", StringComparison.OrdinalIgnoreCase)

            ' The file is saved only when the name, the extension, the posted content type and the
            ' size (under 512000 bytes) all pass; a request with no file takes the Else branch and
            ' saves nothing.
            If (filename.Length > 0) AndAlso isImageName AndAlso (InStr(ServicePhoto.PostedFile.ContentType.ToLower, "image") > 0) AndAlso (ServicePhoto.PostedFile.ContentLength < 512000) Then


                imageSavePath = "images/service/" & filename

                ' Name clashes are resolved by prefixing "1" until the name is free: if a.jpg and
                ' 1a.jpg exist, the upload becomes 11a.jpg.
                Do While System.IO.File.Exists(Server.MapPath(imageSavePath)) = True
                    filename = "1" & filename
                    imageSavePath = "images/service/" & filename
                Loop

                ' The relative form "images/service/..." is what gets stored in ImageURL; MapPath
                ' is only used for disk access.
                ServicePhoto.SaveAs(Server.MapPath(imageSavePath))
            Else
                ' A non-image is rejected only when a file was actually sent; with no upload,
                ' ContentLength is 0 and imageSavePath stays empty.
                If (ServicePhoto.PostedFile.ContentLength > 0) AndAlso ((InStr(ServicePhoto.PostedFile.ContentType.ToLower, "image") = 0) OrElse Not isImageName) Then
                    aMsgBox("Not a Image File \n Your File type is : " & ServicePhoto.PostedFile.ContentType)
                    Exit Sub
                End If

                If (ServicePhoto.PostedFile.ContentLength > 512000) Then
                    ' Size is shown in whole KB: 600000 bytes / 1024 = 585.94, rounded to 586.
                    aMsgBox("File Size Max upto 500KB \n Your File size : " & Math.Round((ServicePhoto.PostedFile.ContentLength) / 1024, 0) & " KB")
                    Exit Sub
                End If

            End If

            ' Index is reset to "0" by Page_Load and RefreshForm; any other value is a ServiceID
            ' stored by the EditItem row command.
            If ViewState("Index") = "0" Then
                ' On insert an empty imageSavePath is stored as it is, whereas an update with no
                ' new photo keeps the existing ImageURL.
                strSQL = "INSERT INTO tbl_Master_Service([Name],Title,Description,ImageURL,CreatedBy) VALUES(" & AbsoluteCommon.CommonLogic.SQuote(txtName.Text) & "," & AbsoluteCommon.CommonLogic.SQuote(txtSubTitle.Text) & "," & AbsoluteCommon.CommonLogic.SQuote(txtDescription.Value) & "," & AbsoluteCommon.CommonLogic.SQuote(imageSavePath) & "," & AbsoluteCommon.CommonLogic.SQuote(Me.UserID) & ")"
                AbsoluteCommon.DB.ExecuteSQL(strSQL)

                ' RefreshForm sets Index back to "0", so the next save inserts again.
                RefreshForm()
                doPaging()
                aMsgBox(AbsoluteCommon.MarketingLogic.GetResourceItem("CreateService.msg"))
            Else
                ' ModifiedDt is the server's local time, formatted by Date.Now.ToString() under
                ' the current culture.
                strSQL = " UPDATE tbl_Master_Service SET [Name] = " & AbsoluteCommon.CommonLogic.SQuote(txtName.Text) & ",  Title = " & AbsoluteCommon.CommonLogic.SQuote(txtSubTitle.Text) & ",  Description = " & AbsoluteCommon.CommonLogic.SQuote(txtDescription.Value) & ",  ModifiedBy = " & AbsoluteCommon.CommonLogic.SQuote(Me.UserID) & ",  ModifiedDt = " & AbsoluteCommon.CommonLogic.SQuote(Date.Now.ToString()) & " "
                ' ImageURL is overwritten only when a photo was saved in this request, so editing
                ' text alone keeps the old image.
                If Not String.IsNullOrEmpty(imageSavePath) Then
                    strSQL = strSQL + " , ImageURL = " & AbsoluteCommon.CommonLogic.SQuote(imageSavePath) & " WHERE ServiceID = " & CInt(ViewState("Index")).ToString()
                Else
                    strSQL = strSQL + " WHERE ServiceID = " & CInt(ViewState("Index")).ToString()
                End If

                AbsoluteCommon.DB.ExecuteSQL(strSQL)
                RefreshForm()
                doPaging()
                aMsgBox(AbsoluteCommon.MarketingLogic.GetResourceItem("UpdateService.msg"))

            End If
        Catch ex As Exception
            ' Any failure, whether a file save, a conversion or a query, shows the generic error
            ' and leaves the form as entered.
            aMsgBox(AbsoluteCommon.MarketingLogic.GetResourceItem("CommonError.msg"))
        End Try
    End Sub
    ''' <summary>
    ''' Cancel clears the fields and returns to new-record mode; the grid is not rebound.
    ''' </summary>
    Protected Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        RefreshForm()
    End Sub
    ''' <summary>
    ''' Only Index and the three text fields are reset; the file input is not touched.
    ''' </summary>
    Protected Sub RefreshForm()
        Try

            ViewState("Index") = "0"
            txtName.Text = ""
            txtSubTitle.Text = ""
            txtDescription.Value = ""

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fills the form from the row whose ServiceID is in ViewState Index; ImageURL is not loaded,
    ''' and if no row matches, the fields keep their current values.
    ''' </summary>
    Protected Sub getService()
        Dim strSQL As String = String.Empty
        Try
            strSQL = "SELECT Name,Title,Description FROM tbl_Master_Service WHERE ServiceID = " & CInt(ViewState("Index")).ToString()
            Dim oReader As IDataReader = AbsoluteCommon.DB.GetRS(strSQL)
            If (oReader.Read()) Then
                txtName.Text = AbsoluteCommon.DB.RSField(oReader, "Name")
                txtSubTitle.Text = AbsoluteCommon.DB.RSField(oReader, "Title")
                txtDescription.Value = AbsoluteCommon.DB.RSField(oReader, "Description")
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Binds gMain to every row with DelFlg False, ordered by ViewState Sort and SortOrder; the
    ''' grid's own PageIndex decides which page is shown, and an error leaves the grid as it was.
    ''' </summary>
    Protected Sub doPaging()
        Dim SQLCommand As String = String.Empty
        Try

            ' The ORDER BY text comes from ViewState, which holds "CreatedDt DESC" at first and
            ' the grid's SortExpression after a sort.
            SQLCommand = " SELECT ServiceID,Name,Title,Description,ImageURL,CreatedDt FROM tbl_Master_Service  WHERE DelFlg=False " + " ORDER BY " + ViewState("Sort").ToString() + " " + ViewState("SortOrder").ToString()
            gMain.DataSource = AbsoluteCommon.DB.GetDS(SQLCommand, False)
            gMain.DataBind()
        Catch ex As Exception


        End Try
    End Sub
    ''' <summary>
    ''' For each data row, adds a confirm prompt to the delete button and renders a thumbnail at
    ''' size 120 when ImageURL is non-empty.
    ''' </summary>
    Protected Sub gMain_RowDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles gMain.RowDataBound
        Try
            If e.Row.RowType = DataControlRowType.DataRow Then
                Dim ltrImageURL As Literal = CType(e.Row.FindControl("ltrImageURL"), Literal)
                Dim imgDelete As ImageButton = CType(e.Row.FindControl("imgDelete"), ImageButton)
                ' Choosing Cancel makes confirm return false, which stops the button's postback,
                ' so no DeleteItem command reaches RowCommand.
                imgDelete.Attributes.Add("onClick", "javascript: return confirm('Confirm Delete?')")
                imgDelete.Attributes.Add("title", "Delete")
                imgDelete.Attributes.Add("onmouseover", "this.style.cursor='pointer';")

                ' The cast to DataRowView holds when the grid is bound to a DataSet or DataTable.
                Dim imageURL As String = (DirectCast(e.Row.DataItem, DataRowView))("ImageURL").ToString()
                If Not (String.IsNullOrEmpty(imageURL)) Then
                    ltrImageURL.Text = AbsoluteCommon.MarketingLogic.getThumbnail_withpath(imageURL, imageURL, 120)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' CommandArgument carries the ServiceID; DeleteItem soft-deletes that row, and EditItem stores
    ''' it in Index so the next save becomes an update.
    ''' </summary>
    Protected Sub gMain_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles gMain.RowCommand
        Try
            If (e.CommandName = "DeleteItem") Then
                gMain.EditIndex = -1
                Dim strIndex As String = e.CommandArgument.ToString()
                deleteRow(strIndex)
            ElseIf (e.CommandName = "EditItem") Then
                ViewState("Index") = e.CommandArgument.ToString()
                getService()
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Soft delete: sets DelFlg True and stamps the modifier and the time, so the row drops out of
    ''' this grid and of the public Services listing, which both filter on DelFlg=False.
    ''' </summary>
    Protected Sub deleteRow(ByVal iden As String)
        Dim strSQL As New StringBuilder(2500)
        Try
            ' {0} is the ServiceID, {1} the user and {2} the time; CInt throws on a non-numeric
            ' iden, which lands in the catch.
            strSQL.Append(String.Format("UPDATE tbl_Master_Service SET DelFlg=True,ModifiedBy={1},ModifiedDt={2} WHERE ServiceID = {0} ", CInt(iden).ToString(), AbsoluteCommon.CommonLogic.SQuote(Me.UserID), AbsoluteCommon.CommonLogic.SQuote(Date.Now.ToString())))
            AbsoluteCommon.DB.ExecuteSQL(strSQL.ToString())
            doPaging()
            aMsgBox(AbsoluteCommon.MarketingLogic.GetResourceItem("DeleteService.msg"))
        Catch ex As Exception
            aMsgBox(AbsoluteCommon.MarketingLogic.GetResourceItem("CommonError.msg"))
        End Try
    End Sub
    Protected Sub gMain_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles gMain.PageIndexChanging
        Try

            gMain.EditIndex = -1
            gMain.PageIndex = e.NewPageIndex
            doPaging()

        Catch ex As Exception
            ' If the page change fails, the grid falls back to the first page and rebinds.
            gMain.PageIndex = 0
            doPaging()

        End Try
    End Sub
    Protected Sub gMain_Sorting(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewSortEventArgs) Handles gMain.Sorting
        Try
            gMain.EditIndex = -1
            ViewState("Sort") = e.SortExpression
            ' Direction flips on every sort, whatever the column: clicking Name while the order is
            ' DESC gives Name ASC, then clicking CreatedDt gives CreatedDt DESC.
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
