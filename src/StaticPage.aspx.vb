Imports System
Imports System.Web
Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports AjaxControlToolkit
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Text
Imports Marketing.AbsoluteCommon
Imports System.IO
Imports System.Net.Mail
Imports System.Net.Mime
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Web.Mail

Partial Public Class StaticPage
    Inherits System.Web.UI.Page


    ''' <summary>
    ''' Set from the session on every load; written into CreatedBy and ModifiedBy by the save and
    ''' delete handlers.
    ''' </summary>
    Protected UserID As String
    Protected EmailID As String
    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init

    End Sub
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Title = MarketingLogic.GetResourceItem("SiteName") + MarketingLogic.GetResourceItem("SeparatorSymbol") + MarketingLogic.GetResourceItem("StaticPage.title")
        ' These three headers together keep browsers and proxies from caching the page, so the
        ' editor always shows current data after a postback.
        Response.CacheControl = "private"
        Response.Expires = 0
        Response.AddHeader("pragma", "no-cache")
        UserID = CommonLogic.Session("UserID")
        EmailID = CommonLogic.Session("Email")
        ' A session without a user ID is sent to the sign-up page; Response.Redirect ends the
        ' response by default, so nothing below runs for that request.
        If String.IsNullOrEmpty(UserID) Then
            Response.Redirect("SignUp.aspx")
        End If
        ' On the first request "0" marks the form as creating a new page; on later requests the
        ' PageIndex value survives in view state.
        If Page.IsPostBack = False Then
            ViewState("PageIndex") = "0"

            loadTree()
        End If
        ' Runs on every request after the tree loads, so the editing controls stay disabled on
        ' postbacks too; the tree itself stays selectable.
        IsDemo()
    End Sub

    ''' <summary>
    ''' The message is placed inside single quotes in JavaScript, so a quote in strMsg would end the
    ''' string. Every call uses the key "show" with the same type, and RegisterStartupScript ignores
    ''' a second script with an existing key, so only the first message of a request appears.
    ''' </summary>
    Private Sub aMsgBox(ByVal strMsg As String, Optional ByVal strReturnURL As String = "")
        Dim sb As New System.Text.StringBuilder
        sb.Append("alert('" + strMsg + "');")
        If strReturnURL <> "" Then sb.Append("window.location='" + strReturnURL + "';")
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "show", sb.ToString(), True)
    End Sub

    Protected Sub treeMain_SelectedNodeChanged(sender As Object, e As EventArgs) Handles treeMain.SelectedNodeChanged
        Try

            ' The node value is the PageID that loadTree stored, so PageIndex now switches the
            ' submit and cancel handlers into update and delete mode.
            ViewState("PageIndex") = treeMain.SelectedNode.Value
            getTopicDetails(ViewState("PageIndex"))
        Catch ex As Exception

        End Try
    End Sub

    Protected Sub loadTree()

        Dim sSql As String = String.Empty

        Try
            treeMain.Nodes.Clear()

            ' Soft-deleted rows (DelFlg set by btnCancel_Click) are left out, so deleted pages
            ' disappear from the tree.
            sSql = "SELECT PageID,Name FROM tbl_Master_StaticPage WHERE DelFlg =False ORDER BY Name ASC"

            Dim DsCat As DataSet = DB.GetDS(sSql, False)
            Dim RowCat As DataRow
            Dim treeCat As TreeNode
            For Each RowCat In DsCat.Tables(0).Rows
                treeCat = New TreeNode()
                treeCat.Text = DB.RowField(RowCat, "Name")
                treeCat.Value = DB.RowField(RowCat, "PageID")
                treeMain.Nodes.Add(treeCat)
            Next
            DsCat.Dispose()

        Catch ex As Exception

        End Try
    End Sub

    Protected Sub getTopicDetails(ByVal iden As String)
        Dim sSql As String = String.Empty
        Dim dr As IDataReader
        Try
            ' CLng makes sure only a number reaches the SQL; a non-numeric value throws, and the
            ' empty Catch leaves the form unchanged.
            sSql = "SELECT * FROM tbl_Master_StaticPage WHERE DelFlg=False AND PageID=" + CLng(iden).ToString()
            dr = DB.GetRS(sSql)
            If dr.Read Then
                txtPageName.Text = DB.RSField(dr, "Name")
                Editor.Text = DB.RSField(dr, "Description")
                If dr("Icon").ToString() <> "" Then
                    ' Takes the first character of IconSize as the width and the three characters
                    ' starting at index 2 as the height, so the value needs at least five
                    ' characters or Substring throws.
                    ltrIcon.Text = String.Format("<img src=""{0}"" width=""{1}"" height=""{2}"" />", DB.RSField(dr, "Icon"), DB.RSField(dr, "IconSize").Substring(0, 1), DB.RSField(dr, "IconSize").Substring(2, 3))


                End If
                ddlIconSize.SelectedValue = DB.RSField(dr, "IconSize")
                ' The caption changes alone move the form into edit mode: the same buttons then
                ' update and delete instead of save and clear.
                btnSubmit.Text = "Update"
                btnCancel.Text = "Delete"
                txtPageName.Enabled = False

            End If
        Catch ex As Exception

        End Try

    End Sub

    Protected Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
        Try

            txtPageName.Text = ""
            Editor.Text = ""
            ltrIcon.Text = ""
            btnSubmit.Text = "Save"
            btnCancel.Text = "Cancel"
            ' Going back to "0" makes the next submit insert a new row instead of updating the
            ' page that was selected.
            ViewState("PageIndex") = "0"
        Catch ex As Exception
            btnSubmit.Text = "Save"
            btnCancel.Text = "Cancel"
            ViewState("PageIndex") = "0"
        End Try

    End Sub

    ''' <summary>
    ''' Called after each insert, update and delete so the form returns to new-page mode.
    ''' </summary>
    Protected Sub RefreshForm()
        Try

            txtPageName.Text = ""
            Editor.Text = ""
            ltrIcon.Text = ""
            btnSubmit.Text = "Save"
            btnCancel.Text = "Cancel"
            ViewState("PageIndex") = "0"
        Catch ex As Exception

        End Try
    End Sub
    Protected Sub btnSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        Dim sSql As String = String.Empty
        Dim savePath As String = String.Empty
        Dim FileNameseo As String = String.Empty
        Try

            valUpImgFile.Validate()
            ' All four checks must pass to save the upload: a file name, the validator, an "image"
            ' content type and fewer than 512000 bytes (500 KB).
            If (PageIcon.FileName.Length > 0) AndAlso valUpImgFile.IsValid AndAlso (InStr(PageIcon.PostedFile.ContentType.ToLower, "image") > 0) AndAlso (PageIcon.PostedFile.ContentLength < 512000) Then
                Dim filePath As String = PageIcon.FileName
                ' Some browsers send the full client path, so only the part after the last
                ' backslash is kept before Path.GetFileName.
                Dim fileParts As String() = filePath.Split("\"c)
                FileNameseo = Path.GetFileName(fileParts(fileParts.Length - 1))
                ' Names that are empty, only dots or contain invalid file-name characters are
                ' rejected before anything is written to disk.
                If String.IsNullOrEmpty(FileNameseo) OrElse FileNameseo.Trim("."c).Length = 0 OrElse FileNameseo.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 Then
                    aMsgBox("Not a Image File \n Your File type is : " + PageIcon.PostedFile.ContentType)
                    Exit Sub
                End If
                savePath = "images/pageicon/" + FileNameseo
                ' On a name clash "1" is prefixed until the name is free, e.g. photo.png, then
                ' 1photo.png, then 11photo.png.
                While File.Exists(Server.MapPath(savePath))
                    FileNameseo = "1" + FileNameseo
                    savePath = "images/pageicon/" + FileNameseo
                End While

                PageIcon.SaveAs(Server.MapPath(savePath))
            Else
                ' This branch finds which check failed and reports it. With no file chosen, none
                ' of these conditions hold, savePath stays empty and the page is saved without an
                ' icon.
                If PageIcon.FileName.Length > 0 AndAlso Not valUpImgFile.IsValid Then
                    aMsgBox("Not a Image File \n Your File type is : " + PageIcon.PostedFile.ContentType.ToString)
                    Exit Sub
                End If
                If PageIcon.PostedFile.ContentLength > 0 AndAlso InStr(PageIcon.PostedFile.ContentType.ToLower, "image") = 0 Then
                    aMsgBox("Not a Image File \n Your File type is : " + PageIcon.PostedFile.ContentType)
                    Exit Sub
                End If
                If PageIcon.PostedFile.ContentLength > 512000 Then
                    ' The size is shown rounded to whole kilobytes, e.g. 600000 bytes / 1024 =
                    ' 585.9, shown as 586 KB.
                    aMsgBox("File Size Max upto 500KB \n Your File size : " & Math.Round(PageIcon.PostedFile.ContentLength / 1024, 0) & " KB")
                    Exit Sub
                End If


            End If

            ' "0" means a new page; any other value is the PageID chosen in the tree.
            If ViewState("PageIndex") = "0" Then

                ' Icon and IconSize are written only when a file was saved in this request.
                If savePath <> "" Then

                    sSql = " INSERT INTO tbl_Master_StaticPage(Name,Description,Icon,IconSize,CreatedBy) VALUES (" +
                                CommonLogic.SQuote(txtPageName.Text) + "," + CommonLogic.SQuote(Editor.Text) + ", " + CommonLogic.SQuote(savePath) + "," + CommonLogic.SQuote(ddlIconSize.SelectedValue) + "," + CommonLogic.SQuote(UserID) + ")"
                    ltrIcon.Text = String.Format("<img src=""{0}"" width=""{1}"" height=""{2}"" />", savePath, ddlIconSize.SelectedValue.Substring(0, 1), ddlIconSize.SelectedValue.Substring(2, 3))
                Else
                    sSql = " INSERT INTO tbl_Master_StaticPage(Name,Description,CreatedBy) VALUES (" +
                                CommonLogic.SQuote(txtPageName.Text) + "," + CommonLogic.SQuote(Editor.Text) + ", " + CommonLogic.SQuote(UserID) + ")"

                End If

                DB.ExecuteSQL(sSql)
                loadTree()
                RefreshForm()
                aMsgBox(MarketingLogic.GetResourceItem("StaticPageSave.msg"))
            Else
                sSql = " UPDATE tbl_Master_StaticPage SET Name = " + CommonLogic.SQuote(txtPageName.Text) +
                " ,  Description= " + CommonLogic.SQuote(Editor.Text) +
                   " , ModifiedBy= " + CommonLogic.SQuote(UserID) +
                    " , ModifiedDt= " + CommonLogic.SQuote(Date.Now.ToString()) +
                    " "
                ' Without a new upload the icon columns are left out of the UPDATE, so the stored
                ' icon and size stay as they were.
                If savePath <> "" Then

                    sSql = sSql + " ,Icon= " + CommonLogic.SQuote(savePath) + " ,IconSize= " + CommonLogic.SQuote(ddlIconSize.SelectedValue) + " "
                    ltrIcon.Text = String.Format("<img src=""{0}"" width=""{1}"" height=""{2}"" />", savePath, ddlIconSize.SelectedValue.Substring(0, 1), ddlIconSize.SelectedValue.Substring(2, 3))
                End If

                ' CLng turns the view-state value into a number before it is added to the WHERE
                ' clause.
                sSql = sSql + "WHERE PageID=" + CLng(ViewState("PageIndex")).ToString()
                DB.ExecuteSQL(sSql)
                loadTree()
                RefreshForm()
                aMsgBox(MarketingLogic.GetResourceItem("StaticPageUpdate.msg"))
            End If
        Catch ex As Exception
            ' Any failure in validation, upload or SQL ends here with a single generic message.
            aMsgBox(MarketingLogic.GetResourceItem("CommonError.msg"))
        End Try
    End Sub

    Protected Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Dim sSql As String = String.Empty
        Try
            ' In new-page mode the button only clears the form; once a page is selected it deletes
            ' that page.
            If ViewState("PageIndex") = "0" Then
                RefreshForm()
            Else
                ' The delete is soft: setting DelFlg hides the row from loadTree and
                ' getTopicDetails but leaves it in the table.
                sSql = " UPDATE tbl_Master_StaticPage SET ModifiedBy= " + CommonLogic.SQuote(UserID) +
                    " , ModifiedDt= " + CommonLogic.SQuote(DateTime.Now.ToString()) +
                    ",DelFlg='1' WHERE PageID=" + CommonLogic.SQuote(ViewState("PageIndex"))
                DB.ExecuteSQL(sSql)
                loadTree()
                RefreshForm()
                aMsgBox(MarketingLogic.GetResourceItem("StaticPageDelete.msg"))
            End If

        Catch ex As Exception
            aMsgBox(MarketingLogic.GetResourceItem("CommonError.msg"))
        End Try

    End Sub

    ''' <summary>
    ''' Turns off every editing control and shows the demo notice; because Page_Load calls it each
    ''' time, no add, save or delete can be triggered from these controls.
    ''' </summary>
    Protected Sub IsDemo()
        Try
            btnAdd.Enabled = False
            txtPageName.Enabled = False
            Editor.Enabled = False
            PageIcon.Enabled = False
            ddlIconSize.Enabled = False
            btnSubmit.Enabled = False
            btnCancel.Enabled = False
            ltrDemo.Text = "This is the demo version. you cann't add or edit the content management system."
        Catch ex As Exception

        End Try
    End Sub
End Class
