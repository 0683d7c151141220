Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Text

Imports Marketing.AbsoluteCommon.MarketingLogic
Imports Marketing.AbsoluteCommon
Imports Marketing.AbsoluteCommon.DB
Imports Marketing.AbsoluteCommon.CommonLogic

Partial Class MasterData
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected UserID As String

    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The title joins three resource strings in order: the site name, a separator symbol, then
        ' this page's own title.
        Me.Title = GetResourceItem("SiteName") & GetResourceItem("SeparatorSymbol") & GetResourceItem("Master.title")
        ' Together these three settings ask browsers and proxies not to keep a copy of the page. A
        ' reload or Back after an add, edit or delete then shows current grid contents rather than
        ' a cached render.
        Response.CacheControl = "private"
        Response.Expires = 0
        Response.AddHeader("pragma", "no-cache")

        UserID = CommonLogic.Session("UserID")
        ' Response.Redirect with only a URL ends the current response, so a request with no
        ' session UserID never reaches the loaders or any handler. Every insert, update and delete
        ' below therefore always has a non-empty UserID to write.
        If String.IsNullOrEmpty(UserID) Then Response.Redirect("SignUp.aspx")

        ' Sort keys are seeded and every section is filled only on the first request. On postbacks
        ' the grids keep their rows through view state and are rebound only by the handler that
        ' changed them. getViewState must run before getPageDetails because each loader calls
        ' ToString on its sort keys, and a missing key would make that call fail.
        If Not Me.Page.IsPostBack Then
            getViewState()
            getPageDetails()
        End If
    End Sub

    ''' <summary>
    ''' Seeds one column/direction pair per grid. The do* loaders read each pair into their ORDER BY
    ''' clause, and the matching Sorting handler overwrites it. ProductIndex and ClientIndex hold
    ''' the ID of the row loaded into the product or client form, and "0" means insert mode. Key
    ''' names are compared exactly, so a renamed key here must also be renamed in its loader and
    ''' Sorting handler.
    ''' </summary>
    Protected Sub getViewState()
        Try
            ViewState("BoundSort") = "CreatedDt"
            ViewState("BoundSortOrder") = "DESC"

            ViewState("CountrySort") = "CountryName"
            ViewState("CountrySortOrder") = "ASC"

            ViewState("IndusSort") = "IndustryType"
            ViewState("IndusSortOrder") = "ASC"

            ViewState("PreferSort") = "Name"
            ViewState("PreferSortOrder") = "ASC"


            ' "0" tells btnProduct_Save_Click to insert. An EditItem command from grdProduct
            ' replaces it with the chosen ProductID, and RefreshProductType puts "0" back.
            ViewState("ProductIndex") = "0"
            ViewState("ProductSort") = "Name"
            ViewState("ProductSortOrder") = "ASC"

            ViewState("RefSort") = "Name"
            ViewState("RefSortOrder") = "ASC"

            ViewState("ResponseSort") = "ResponseType"
            ViewState("ResponseSortOrder") = "ASC"

            ' The key is spelled SubsciberSort here, in doNewsletter and in grdSubscriber_Sorting,
            ' and all three must match for the lookup to find it.
            ViewState("SubsciberSort") = "SubscriberID"
            ViewState("SubsciberSortOrder") = "DESC"

            ' This is the same "0" means insert convention as ProductIndex, applied to the client
            ' form, its EditItem command and RefreshOurClient.
            ViewState("ClientIndex") = "0"
            ViewState("ClientSort") = "CreatedDt"
            ViewState("ClientSortOrder") = "DESC"

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Queues a JavaScript alert for when the page loads, and optionally navigates to strReturnURL
    ''' afterwards. The message is placed inside a single-quoted script literal, so the two
    ''' characters \n in the callers' VB strings become a line break in the alert. ScriptManager
    ''' treats scripts with the same type and key as duplicates, and every call uses the key "show",
    ''' so only the first message registered in one request is emitted.
    ''' </summary>
    Private Sub aMsgBox(ByVal strMsg As String, Optional ByVal strReturnURL As String = "")
        Dim sb As New StringBuilder()

        sb.Append("alert('" & strMsg & "');")
        If strReturnURL <> "" Then sb.Append("window.location='" & strReturnURL & "';")
        ' The final True tells ScriptManager to add the script tags around the text itself.
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "show", sb.ToString(), True)
    End Sub

    ''' <summary>
    ''' Judges a file by its extension alone. MimeMapping turns "logo.png" into "image/png" (True)
    ''' and "brochure.pdf" into "application/pdf" (False). An unknown extension maps to
    ''' "application/octet-stream", which also fails. The upload code combines this result with the
    ''' content type sent by the browser.
    ''' </summary>
    Private Function IsImageFileName(ByVal fileName As String) As Boolean
        If String.IsNullOrEmpty(fileName) Then Return False
        Dim mimeType As String = System.Web.MimeMapping.GetMimeMapping(System.IO.Path.GetFileName(fileName))
        Return mimeType.StartsWith("image/", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Fills every section on first load: bound types, the company profile, countries, industries,
    ''' preferences, products, references, response types, subscribers and clients. Each loader has
    ''' its own Try, so an error in one section leaves the others filled.
    ''' </summary>
    Protected Sub getPageDetails()
        Try

            doBoundType()

            getCompanyProfile()

            doCountryType()

            doIndustryType()

            doPreferenceType()

            doProductType()

            doReferenceType()

            doResponseType()

            doNewsletter()

            doOurClientType()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Rebinds grdBound with the bound-type rows whose DelFlg is False. The ORDER BY clause is the
    ''' stored column plus direction, for example "ORDER BY CreatedDt DESC" on first load, or "ORDER
    ''' BY BoundType ASC" after a header click. Every handler that changes data or paging calls
    ''' this, because the grid has no data source control of its own to requery.
    ''' </summary>
    Protected Sub doBoundType()
        Dim strSQL As String = String.Empty
        Try

            strSQL = " SELECT BoundID,BoundType,CreatedBy,CreatedDt FROM tbl_Master_BoundType WHERE DelFlg=False ORDER BY " & ViewState("BoundSort").ToString() & " " & ViewState("BoundSortOrder").ToString()
            grdBound.DataSource = DB.GetDS(strSQL, False)
            grdBound.DataBind()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns the bound-type section to idle: an empty entry box and no row in edit mode. Changing
    ''' EditIndex alone does not re-render the rows, so callers rebind afterwards when the change
    ''' must show.
    ''' </summary>
    Protected Sub RefreshBoundType()
        Try
            txtBoundType.Text = ""
            grdBound.EditIndex = -1
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Inserts a new bound type with the current user as creator. Any exception skips the rest of
    ''' the handler silently, so the entered text stays in the box and no alert is shown.
    ''' </summary>
    Protected Sub btnBound_Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBound_Save.Click
        Dim strSQL As String = String.Empty
        Try
            strSQL = "INSERT INTO tbl_Master_BoundType(BoundType,CreatedBy) VALUES (" & _
                         SQuote(txtBoundType.Text) & "," & _
                         SQuote(UserID) & ")"
            DB.ExecuteSQL(strSQL)

            ' The form is cleared and the grid rebound before the alert is queued, so the new row
            ' is already listed, in the current sort order, when the message appears.
            RefreshBoundType()
            doBoundType()
            aMsgBox(GetResourceItem("CreateBoundType.msg"), "")

        Catch ex As Exception

        End Try
    End Sub

    Protected Sub btnBound_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBound_Cancel.Click
        RefreshBoundType()
    End Sub

    ''' <summary>
    ''' Replaces the creator ID shown in each data row with a readable name taken from the user
    ''' tables. The RowType test skips header, footer and pager rows. One lookup query runs for
    ''' every data row bound.
    ''' </summary>
    Protected Sub grdBound_RowDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles grdBound.RowDataBound
        Dim strSQL As String = String.Empty
        Try

            If e.Row.RowType = System.Web.UI.WebControls.DataControlRowType.DataRow Then

                Dim ltrOperator As Literal = CType(e.Row.FindControl("ltrOperator"), Literal)
                ' DataItem is read by column name through late binding on the row's DataRowView. A
                ' DBNull creator becomes an empty string here.
                Dim CreatedBy As String = e.Row.DataItem("CreatedBy").ToString()

                strSQL = " SELECT DL.FirstName,DL.LastName,US.Email FROM tblUsers AS US, tblUserDetails DL  WHERE US.DelFlg=False AND US.UserID =DL.UserID AND US.UserID = " & CreatedBy
                Dim objRS As System.Data.IDataReader = DB.GetRS(strSQL)
                If objRS.Read Then
                    ' IIf evaluates both branches before choosing one, so all three RSField calls
                    ' run either way. For example, FirstName "Ann" and LastName "Lee" show "Ann
                    ' Lee"; an empty FirstName shows the stored Email instead.
                    ltrOperator.Text = IIf(DB.RSField(objRS, "FirstName") <> "", DB.RSField(objRS, "FirstName") & " " & DB.RSField(objRS, "LastName"), DB.RSField(objRS, "Email"))
                End If

            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Handles only the custom DeleteItem command, whose CommandArgument carries the BoundID. The
    ''' delete is soft: it sets DelFlg and the modifier fields, and the row stays in the table. It
    ''' disappears from the grid because doBoundType selects only rows with DelFlg False.
    ''' </summary>
    Protected Sub grdBound_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles grdBound.RowCommand
        Dim sbSQL As New StringBuilder(2500)
        Dim strID As String

        Try
            If e.CommandName = "DeleteItem" Then
                grdBound.EditIndex = -1
                Try
                    ' CLng throws on a non-numeric argument, and the inner Catch turns that into
                    ' the generic error alert before any SQL runs. Converting back with ToString
                    ' means the ID goes into the statement as a plain number.
                    strID = CLng(e.CommandArgument).ToString()

                    ' The placeholders are filled as follows: {0} is the row ID, {1} is the quoted
                    ' user, and {2} is the quoted current time, formatted with the server
                    ' culture's default date pattern.
                    sbSQL.Append(String.Format("UPDATE tbl_Master_BoundType SET DelFlg=True,ModifiedBy={1},ModifiedDt={2} WHERE BoundID = {0} ", strID, SQuote(UserID), SQuote(DateTime.Now.ToString())))

                    DB.ExecuteSQL(sbSQL.ToString())

                    doBoundType()

                    aMsgBox(GetResourceItem("DeleteBoundType.msg"), "")

                Catch ex As Exception
                    aMsgBox(GetResourceItem("CommonError.msg"), "")
                End Try

            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Switches to the requested page and rebinds, because the data is bound manually. If that
    ''' rebind throws, the grid falls back to page 0 and tries once more, and a second failure is
    ''' not caught here.
    ''' </summary>
    Protected Sub grdBound_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles grdBound.PageIndexChanging
        Try
            grdBound.EditIndex = -1
            grdBound.PageIndex = e.NewPageIndex

            doBoundType()

        Catch ex As Exception
            grdBound.PageIndex = 0

            doBoundType()
        End Try
    End Sub

    ''' <summary>
    ''' Each header click stores the clicked column and flips the direction, whichever column was
    ''' active before. Starting from CreatedDt DESC, clicking BoundType gives BoundType ASC, and
    ''' clicking it again gives BoundType DESC.
    ''' </summary>
    Protected Sub grdBound_Sorting(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewSortEventArgs) Handles grdBound.Sorting
        Try
            grdBound.EditIndex = -1
            ViewState("BoundSort") = e.SortExpression
            If ViewState("BoundSortOrder").ToString() = "ASC" Then
                ViewState("BoundSortOrder") = "DESC"
            Else
                ViewState("BoundSortOrder") = "ASC"
            End If
            doBoundType()
            ' Runs after the rebind, so it only clears the entry box. EditIndex was already reset
            ' above, before binding.
            RefreshBoundType()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Setting EditIndex only marks the row; the rebind that follows is what renders that row with
    ''' its edit template.
    ''' </summary>
    Protected Sub grdBound_RowEditing(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewEditEventArgs) Handles grdBound.RowEditing
        Try
            grdBound.EditIndex = e.NewEditIndex

            doBoundType()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Writes the inline edit only when every validator on the page passes; otherwise the row stays
    ''' in edit mode with the user's text. The text box is located by its template ID,
    ''' txtEditBoundType. The row's key comes from DataKeys, which holds a value only if the grid
    ''' declares BoundID as its data key.
    ''' </summary>
    Protected Sub grdBound_RowUpdating(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewUpdateEventArgs) Handles grdBound.RowUpdating
        Dim strSQL As String = String.Empty
        Try
            If Me.Page.IsValid Then
                Dim txtEditBound As TextBox = CType(grdBound.Rows(e.RowIndex).FindControl("txtEditBoundType"), TextBox)
                strSQL = " UPDATE tbl_Master_BoundType SET BoundType = " & SQuote(txtEditBound.Text) & _
                                             ",  ModifiedBy= " & SQuote(UserID) & _
                                             ",  ModifiedDt= " & SQuote(DateTime.Now.ToString()) & _
                                             "   WHERE BoundID = " & grdBound.DataKeys(e.RowIndex).Value.ToString()

                DB.ExecuteSQL(strSQL)

                ' The grid leaves edit mode before rebinding, so the updated row renders read-only
                ' with its new value.
                grdBound.EditIndex = -1
                doBoundType()
                aMsgBox(GetResourceItem("UpdateBoundType.msg"), "")
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Discards the inline edit. If the rebind throws, EditIndex is still set to -1, so the next
    ''' render does not reopen the row for editing.
    ''' </summary>
    Protected Sub grdBound_RowCancelingEdit(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCancelEditEventArgs) Handles grdBound.RowCancelingEdit
        Try
            grdBound.EditIndex = -1

            doBoundType()

        Catch ex As Exception
            grdBound.EditIndex = -1
        End Try
    End Sub

#Region "Profile"

    ''' <summary>
    ''' Fills the company form from the first row of tbl_Master_Company whose DelFlg is False. The
    ''' country options are bound before the stored country is selected, because SelectedValue can
    ''' only pick an existing option. When a row exists the button caption becomes "Update", but the
    ''' save handler decides between insert and update by querying again, not by reading this
    ''' caption.
    ''' </summary>
    Protected Sub getCompanyProfile()
        Dim strSQL As String = String.Empty
        Try

            fillCombo(ddlCompCountry, "tbl_Master_Country", "CountryName", "CountryID", "DelFlg=False", "CountryName")

            strSQL = "SELECT * FROM [tbl_Master_Company] WHERE DelFlg=False"
            Dim objRS As System.Data.IDataReader = DB.GetRS(strSQL)
            If objRS.Read() Then
                txtFirstName.Text = DB.RSField(objRS, "FirstName")
                txtLastName.Text = DB.RSField(objRS, "LastName")
                txtCompanyName.Text = DB.RSField(objRS, "CompanyName")
                txtLogoAltText.Text = DB.RSField(objRS, "LogoAltText")
                txtEmail.Text = DB.RSField(objRS, "Email")
                txtPhoneNo.Text = DB.RSField(objRS, "PhoneNo")
                txtMobileNo.Text = DB.RSField(objRS, "MobileNo")
                txtFaxNo.Text = DB.RSField(objRS, "FaxNo")
                txtAddress1.Text = DB.RSField(objRS, "Address1")
                txtAddress2.Text = DB.RSField(objRS, "Address2")
                txtCity.Text = DB.RSField(objRS, "City")
                txtState.Text = DB.RSField(objRS, "State")
                txtPostcode.Text = DB.RSField(objRS, "ZipCode")
                txtComment.Value = DB.RSField(objRS, "Comment")
                ' If the stored Country value is not among the options, this assignment throws.
                ' The Catch then leaves the caption unchanged and clears the logo literal, while
                ' the text boxes above keep what they were given.
                ddlCompCountry.SelectedValue = DB.RSField(objRS, "Country")

                btnCompany_Save.Text = "Update"

                ' The stored Logo value is written straight into the src attribute, so it must be
                ' a path the browser can resolve relative to this page, such as
                ' "images/pageicon/logo.png".
                If Not String.IsNullOrEmpty(DB.RSField(objRS, "Logo")) Then ltrCompLogo.Text = String.Format("<img src=""{0}"" alt="""">", DB.RSField(objRS, "Logo"))
            End If

        Catch ex As Exception
            ltrCompLogo.Text = ""
        End Try
    End Sub

    ''' <summary>
    ''' Checks the comment length, checks and stores an optional logo upload, then either updates
    ''' the existing company profile or inserts the first one. Every early Exit Sub comes before any
    ''' database write.
    ''' </summary>
    Protected Sub btnCompany_Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCompany_Save.Click
        Dim strSQL As String = String.Empty
        Dim PhotoNM, PhotoURL As String
        PhotoNM = String.Empty
        PhotoURL = String.Empty
        Try

            ' This length check runs before the upload block, so a rejected save never writes an
            ' image file to disk.
            If txtComment.Value.Length > 1024 Then
                aMsgBox("You have not allowed more than 1024 characters.")
                Exit Sub
            End If

            ''BEGIN - SAVE PICS
            If (CompanyLogo.FileName.Length > 0) AndAlso _
               InStr(CompanyLogo.PostedFile.ContentType.ToLower, "image") > 0 AndAlso _
               IsImageFileName(CompanyLogo.FileName) AndAlso _
              (CompanyLogo.PostedFile.ContentLength < 512000) Then

                ' Some browsers send the full client path as the file name. Splitting on backslash
                ' keeps the last part, so "C:\pics\logo.png" becomes "logo.png", and GetFileName
                ' then removes any remaining forward-slash path.
                PhotoNM = System.IO.Path.GetFileName(CompanyLogo.FileName.Split("\"c)(CompanyLogo.FileName.Split("\"c).Length - 1))
                PhotoURL = "images/pageicon/" & PhotoNM
                ' Avoids overwriting an existing file by putting "1" in front of the name until it
                ' is free. With logo.png and 1logo.png already present, the upload is saved as
                ' 11logo.png. Client logos are stored in the same folder, so names from both forms
                ' are checked against each other here.
                Do While System.IO.File.Exists(Server.MapPath(PhotoURL))
                    PhotoNM = "1" & PhotoNM
                    PhotoURL = "images/pageicon/" & PhotoNM
                Loop
                CompanyLogo.SaveAs(Server.MapPath(PhotoURL))

            ElseIf CompanyLogo.PostedFile.ContentLength > 0 AndAlso _
                   (InStr(CompanyLogo.PostedFile.ContentType.ToLower, "image") = 0 OrElse Not IsImageFileName(CompanyLogo.FileName)) Then
                ' Reached when a file was posted but either its content type lacks "image" or its
                ' extension does not map to an image type, whatever its size. The alert shows the
                ' content type the browser sent, and nothing is saved.
                aMsgBox("Not a Image File \n Your File type is : " + CompanyLogo.PostedFile.ContentType)
                Exit Sub

            ElseIf CompanyLogo.PostedFile.ContentLength > 512000 Then
                ' Reached for an image over 512000 bytes. The size is shown in whole kilobytes:
                ' 600000 / 1024 is about 585.9, so the alert reads "586 KB". A file of exactly
                ' 512000 bytes, or no file at all, matches none of the three branches, so the
                ' profile is then saved without changing the logo.
                aMsgBox("File Size Max upto 500KB \n Your File size : " + CStr(Math.Round(CompanyLogo.PostedFile.ContentLength / 1024, 0)) + " KB")
                Exit Sub

            End If
            ''END - SAVE PICS

            strSQL = "SELECT * FROM [tbl_Master_Company] WHERE DelFlg=False"
            ' A non-deleted company row makes this an update; otherwise a new row is inserted. The
            ' reader is used only to test whether such a row exists.
            Dim objRS As System.Data.IDataReader = DB.GetRS(strSQL)
            If objRS.Read() Then
                ' The UPDATE has no WHERE clause, so these values are written to every row of
                ' tbl_Master_Company, including rows whose DelFlg is set.
                strSQL = "UPDATE tbl_Master_Company SET " & _
                         " FirstName=" & SQuote(txtFirstName.Text) & _
                         ", LastName=" & SQuote(txtLastName.Text) & _
                         ",  CompanyName=" & SQuote(txtCompanyName.Text) & _
                         ",  Email=" & SQuote(txtEmail.Text) & _
                         " , LogoAltText=" & SQuote(txtLogoAltText.Text) & _
                         ",  PhoneNo=" & SQuote(txtPhoneNo.Text) & _
                         ",  MobileNo=" & SQuote(txtMobileNo.Text) & _
                         " , FaxNo=" & SQuote(txtFaxNo.Text) & _
                         ",  Address1=" & SQuote(txtAddress1.Text) & _
                         ",  Address2=" & SQuote(txtAddress2.Text) & _
                         ",  City=" & SQuote(txtCity.Text) & _
                         " , State=" & SQuote(txtState.Text) & _
                         " , ZipCode=" & SQuote(txtPostcode.Text) & _
                         ",  Country=" & SQuote(ddlCompCountry.SelectedValue) & _
                         ",  Comment=" & SQuote(txtComment.Value) & " "

                ' The Logo column is added to the statement only when an image was stored in this
                ' request, so saving without a new file keeps the current logo.
                If Not String.IsNullOrEmpty(PhotoURL) Then
                    strSQL += " , [Logo] = " & SQuote(PhotoURL) & " "
                End If

                DB.ExecuteSQL(strSQL)

                ' The form is reloaded from the database so it shows the stored values and the new
                ' logo path.
                getCompanyProfile()

                aMsgBox(GetResourceItem("UpdateCompProfile.msg"), "")

            Else

                ' The two INSERT statements differ only in the Logo column. Without an upload,
                ' that column is left out and takes whatever default the table defines.
                If Not String.IsNullOrEmpty(PhotoURL) Then
                    strSQL = "INSERT INTO tbl_Master_Company(FirstName,LastName,CompanyName,Email,Logo,LogoAltText,PhoneNo,MobileNo,FaxNo,Address1,Address2,City,State,ZipCode,Country,Comment) VALUES (" & _
                         SQuote(txtFirstName.Text) & ", " & _
                         SQuote(txtLastName.Text) & "," & _
                         SQuote(txtCompanyName.Text) & ",  " & _
                         SQuote(txtEmail.Text) & "," & _
                         SQuote(PhotoURL) & ",  " & _
                         SQuote(txtLogoAltText.Text) & "," & _
                         SQuote(txtPhoneNo.Text) & ",  " & _
                         SQuote(txtMobileNo.Text) & "," & _
                         SQuote(txtFaxNo.Text) & ",  " & _
                         SQuote(txtAddress1.Text) & "," & _
                         SQuote(txtAddress2.Text) & ", " & _
                         SQuote(txtCity.Text) & "," & _
                         SQuote(txtState.Text) & ", " & _
                         SQuote(txtPostcode.Text) & "," & _
                         SQuote(ddlCompCountry.SelectedValue) & ", " & _
                         SQuote(txtComment.Value) & " ) "
                Else
                    strSQL = "INSERT INTO tbl_Master_Company(FirstName,LastName,CompanyName,Email,LogoAltText,PhoneNo,MobileNo,FaxNo,Address1,Address2,City,State,ZipCode,Country,Comment) VALUES (" & _
                         SQuote(txtFirstName.Text) & ", " & _
                         SQuote(txtLastName.Text) & ", " & _
                         SQuote(txtCompanyName.Text) & "," & _
                         SQuote(txtEmail.Text) & ",  " & _
                          SQuote(txtLogoAltText.Text) & "," & _
                         SQuote(txtPhoneNo.Text) & ",  " & _
                         SQuote(txtMobileNo.Text) & "," & _
                         SQuote(txtFaxNo.Text) & ",  " & _
                         SQuote(txtAddress1.Text) & "," & _
                         SQuote(txtAddress2.Text) & ", " & _
                         SQuote(txtCity.Text) & "," & _
                         SQuote(txtState.Text) & ", " & _
                         SQuote(txtPostcode.Text) & "," & _
                         SQuote(ddlCompCountry.SelectedValue) & ", " & _
                         SQuote(txtComment.Value) & " ) "

                End If

                DB.ExecuteSQL(strSQL)

                getCompanyProfile()

                aMsgBox(GetResourceItem("CreateCompProfile.msg"), "")

            End If

        Catch ex As Exception
            ' Unlike the lookup-table handlers, a failure in this handler shows the generic error
            ' alert.
            aMsgBox(GetResourceItem("CommonError.msg"), "")
        End Try
    End Sub

    ''' <summary>
    ''' Clears the profile form in the browser only; the database is not touched. Setting
    ''' SelectedValue to "0" needs an option with that value. If no such option exists, the
    ''' exception is caught after the text boxes are cleared but before ltrCompLogo is emptied.
    ''' </summary>
    Protected Sub btnCompany_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCompany_Cancel.Click
        Try
            txtFirstName.Text = ""
            txtLastName.Text = ""
            txtCompanyName.Text = ""
            txtLogoAltText.Text = ""
            txtEmail.Text = ""
            txtPhoneNo.Text = ""
            txtMobileNo.Text = ""
            txtFaxNo.Text = ""
            txtAddress1.Text = ""
            txtAddress2.Text = ""
            txtCity.Text = ""
            txtState.Text = ""
            txtPostcode.Text = ""
            txtComment.Value = ""
            ddlCompCountry.SelectedValue = "0"
            ltrCompLogo.Text = ""

        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Country"

    ''' <summary>
    ''' Rebinds grdCountry with the non-deleted countries, using the CountrySort pair, which starts
    ''' as CountryName ASC. The company form's country list is filled only by getCompanyProfile, so
    ''' countries added here appear in it after the next company save or first load.
    ''' </summary>
    Protected Sub doCountryType()
        Dim strSQL As String = String.Empty
        Try

            strSQL = " SELECT CountryID,CountryName,CreatedBy,CreatedDt FROM tbl_Master_Country WHERE DelFlg=False ORDER BY " & ViewState("CountrySort").ToString() & " " & ViewState("CountrySortOrder").ToString()
            grdCountry.DataSource = DB.GetDS(strSQL, False)
            grdCountry.DataBind()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Clears the new-country box and leaves row edit mode; callers rebind when the change must
    ''' show.
    ''' </summary>
    Protected Sub RefreshCountryType()
        Try
            txtCountryName.Text = ""
            grdCountry.EditIndex = -1
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Inserts a country with the current user as creator, then clears the box and rebinds. An
    ''' error skips the rest silently.
    ''' </summary>
    Protected Sub btnCountry_Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCountry_Save.Click
        Dim strSQL As String = String.Empty
        Try
            strSQL = "INSERT INTO tbl_Master_Country(CountryName,CreatedBy) VALUES (" & _
                         SQuote(txtCountryName.Text) & "," & _
                         SQuote(UserID) & ")"
            DB.ExecuteSQL(strSQL)

            RefreshCountryType()
            doCountryType()
            aMsgBox(GetResourceItem("CreateCountryName.msg"), "")

        Catch ex As Exception

        End Try
    End Sub

    Protected Sub btnCountry_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCountry_Cancel.Click
        RefreshCountryType()
    End Sub

    ''' <summary>
    ''' Soft-deletes the country whose CountryID is the command argument by setting DelFlg. The grid
    ''' then drops it because doCountryType lists only rows with DelFlg False.
    ''' </summary>
    Protected Sub grdCountry_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles grdCountry.RowCommand
        Dim sbSQL As New StringBuilder(2500)
        Dim strID As String

        Try
            If e.CommandName = "DeleteItem" Then
                grdBound.EditIndex = -1
                Try
                    ' A non-numeric argument fails in CLng and produces the generic error alert;
                    ' no SQL is sent.
                    strID = CLng(e.CommandArgument).ToString()

                    sbSQL.Append(String.Format("UPDATE tbl_Master_Country SET DelFlg=True,ModifiedBy={1},ModifiedDt={2} WHERE CountryID = {0} ", strID, SQuote(UserID), SQuote(DateTime.Now.ToString())))

                    DB.ExecuteSQL(sbSQL.ToString())

                    doCountryType()

                    aMsgBox(GetResourceItem("DeleteCountryName.msg"), "")

                Catch ex As Exception
                    aMsgBox(GetResourceItem("CommonError.msg"), "")
                End Try

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Pages grdCountry and rebinds, falling back to page 0 once if the first rebind throws.
    ''' </summary>
    Protected Sub grdCountry_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles grdCountry.PageIndexChanging
        Try
            grdCountry.EditIndex = -1
            grdCountry.PageIndex = e.NewPageIndex

            doCountryType()

        Catch ex As Exception
            grdCountry.PageIndex = 0

            doCountryType()
        End Try
    End Sub

    ''' <summary>
    ''' Stores the clicked column and flips the direction. From CountryName ASC, clicking
    ''' CountryName gives CountryName DESC, and clicking CountryID next gives CountryID ASC.
    ''' </summary>
    Protected Sub grdCountry_Sorting(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewSortEventArgs) Handles grdCountry.Sorting
        Try
            grdCountry.EditIndex = -1
            ViewState("CountrySort") = e.SortExpression
            If ViewState("CountrySortOrder").ToString() = "ASC" Then
                ViewState("CountrySortOrder") = "DESC"
            Else
                ViewState("CountrySortOrder") = "ASC"
            End If
            doCountryType()
            RefreshCountryType()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Marks the row for editing and rebinds so that row renders its edit template.
    ''' </summary>
    Protected Sub grdCountry_RowEditing(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewEditEventArgs) Handles grdCountry.RowEditing
        Try
            grdCountry.EditIndex = e.NewEditIndex

            doCountryType()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Reads the text box txtEditCountry from the edited row and writes it to the row identified by
    ''' the grid's DataKeys entry. It then leaves edit mode, rebinds and queues the update alert.
    ''' </summary>
    Protected Sub grdCountry_RowUpdating(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewUpdateEventArgs) Handles grdCountry.RowUpdating
        Dim strSQL As String = String.Empty
        Try
            Dim txtEditCountry As TextBox = CType(grdCountry.Rows(e.RowIndex).FindControl("txtEditCountry"), TextBox)
            strSQL = " UPDATE tbl_Master_Country SET CountryName = " & SQuote(txtEditCountry.Text) & _
                                         ",  ModifiedBy= " & SQuote(UserID) & _
                                         ",  ModifiedDt= " & SQuote(DateTime.Now.ToString()) & _
                                         "   WHERE CountryID = " & grdCountry.DataKeys(e.RowIndex).Value.ToString()

            DB.ExecuteSQL(strSQL)

            grdCountry.EditIndex = -1
            doCountryType()
            aMsgBox(GetResourceItem("UpdateCountryName.msg"), "")

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Leaves edit mode without saving. EditIndex is reset again in the Catch so a failed rebind
    ''' does not reopen the row.
    ''' </summary>
    Protected Sub grdCountry_RowCancelingEdit(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCancelEditEventArgs) Handles grdCountry.RowCancelingEdit
        Try
            grdCountry.EditIndex = -1

            doCountryType()

        Catch ex As Exception
            grdCountry.EditIndex = -1
        End Try
    End Sub

#End Region

#Region "Industry Type"

    ''' <summary>
    ''' Rebinds grdIndus with non-deleted industry types, including the Description column, ordered
    ''' by the IndusSort pair (initially IndustryType ASC).
    ''' </summary>
    Protected Sub doIndustryType()
        Dim strSQL As String = String.Empty
        Try

            strSQL = " SELECT IndusID,IndustryType,Description,CreatedBy,CreatedDt FROM tbl_Master_IndusType WHERE DelFlg=False ORDER BY " & ViewState("IndusSort").ToString() & " " & ViewState("IndusSortOrder").ToString()
            grdIndus.DataSource = DB.GetDS(strSQL, False)
            grdIndus.DataBind()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Clears both entry fields: the text box and the HTML text area. Edit mode is left to the grid
    ''' handlers.
    ''' </summary>
    Protected Sub RefreshIndustryType()
        Try
            txtIndustryType.Text = ""
            txtIndusDesc.Value = ""
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Inserts an industry type together with the description typed in the text area, then clears
    ''' the form and rebinds.
    ''' </summary>
    Protected Sub btnIndus_Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnIndus_Save.Click
        Dim strSQL As String = String.Empty
        Try

            strSQL = "INSERT INTO tbl_Master_IndusType([IndustryType],[Description],[CreatedBy]) VALUES (" & _
                         SQuote(txtIndustryType.Text) & "," & _
                         SQuote(txtIndusDesc.Value) & "," & _
                         SQuote(UserID) & ")"
            DB.ExecuteSQL(strSQL)

            RefreshIndustryType()
            doIndustryType()
            aMsgBox(GetResourceItem("CreateIndustryType.msg"), "")

        Catch ex As Exception

        End Try
    End Sub

    Protected Sub btnIndus_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnIndus_Cancel.Click
        RefreshIndustryType()
    End Sub

    ''' <summary>
    ''' Soft-deletes the industry type whose IndusID is the command argument, after leaving any row
    ''' edit, then rebinds and confirms.
    ''' </summary>
    Protected Sub grdIndus_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles grdIndus.RowCommand
        Dim sbSQL As New StringBuilder(2500)
        Dim strID As String

        Try
            If e.CommandName = "DeleteItem" Then
                grdIndus.EditIndex = -1
                Try
                    strID = CLng(e.CommandArgument).ToString()

                    sbSQL.Append(String.Format("UPDATE tbl_Master_IndusType SET DelFlg=True,ModifiedBy={1},ModifiedDt={2} WHERE IndusID = {0} ", strID, SQuote(UserID), SQuote(DateTime.Now.ToString())))

                    DB.ExecuteSQL(sbSQL.ToString())

                    doIndustryType()

                    aMsgBox(GetResourceItem("DeleteIndustryType.msg"), "")

                Catch ex As Exception
                    aMsgBox(GetResourceItem("CommonError.msg"), "")
                End Try

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Pages grdIndus and rebinds, with a single retry at page 0 if the first rebind throws.
    ''' </summary>
    Protected Sub grdIndus_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles grdIndus.PageIndexChanging
        Try
            grdIndus.EditIndex = -1
            grdIndus.PageIndex = e.NewPageIndex

            doIndustryType()

        Catch ex As Exception
            grdIndus.PageIndex = 0

            doIndustryType()
        End Try
    End Sub

    ''' <summary>
    ''' Stores the clicked column and flips the direction; the first click after load on
    ''' IndustryType gives IndustryType DESC, since the seeded direction was ASC.
    ''' </summary>
    Protected Sub grdIndus_Sorting(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewSortEventArgs) Handles grdIndus.Sorting
        Try
            grdIndus.EditIndex = -1
            ViewState("IndusSort") = e.SortExpression
            If ViewState("IndusSortOrder").ToString() = "ASC" Then
                ViewState("IndusSortOrder") = "DESC"
            Else
                ViewState("IndusSortOrder") = "ASC"
            End If
            doIndustryType()
            RefreshIndustryType()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Marks the row for editing and rebinds so its edit template renders.
    ''' </summary>
    Protected Sub grdIndus_RowEditing(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewEditEventArgs) Handles grdIndus.RowEditing
        Try
            grdIndus.EditIndex = e.NewEditIndex

            doIndustryType()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Saves both fields of an inline industry edit once validators pass. The description control
    ''' is cast to HtmlTextArea, so if the template ever holds a different control type there, the
    ''' cast throws, the Catch swallows it and nothing is saved.
    ''' </summary>
    Protected Sub grdIndus_RowUpdating(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewUpdateEventArgs) Handles grdIndus.RowUpdating
        Dim strSQL As String = String.Empty
        Try
            If Me.Page.IsValid Then
                Dim txtEditIndus As TextBox = CType(grdIndus.Rows(e.RowIndex).FindControl("txtEditIndus"), TextBox)
                Dim txtEditIndusDesc As HtmlControls.HtmlTextArea = CType(grdIndus.Rows(e.RowIndex).FindControl("txtEditIndusDesc"), HtmlControls.HtmlTextArea)

                strSQL = " UPDATE tbl_Master_IndusType SET IndustryType = " & SQuote(txtEditIndus.Text) & _
                                             ",  Description = " & SQuote(txtEditIndusDesc.Value) & _
                                             ", ModifiedBy= " & SQuote(UserID) & _
                                             ",  ModifiedDt= " & SQuote(DateTime.Now.ToString()) & _
                                             "   WHERE IndusID = " & grdIndus.DataKeys(e.RowIndex).Value.ToString()

                DB.ExecuteSQL(strSQL)

                ' The grid leaves edit mode before rebinding, so the saved row renders read-only.
                grdIndus.EditIndex = -1
                doIndustryType()
                aMsgBox(GetResourceItem("UpdateIndustryType.msg"), "")
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Cancels the inline edit; EditIndex is reset again if the rebind throws.
    ''' </summary>
    Protected Sub grdIndus_RowCancelingEdit(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCancelEditEventArgs) Handles grdIndus.RowCancelingEdit
        Try
            grdIndus.EditIndex = -1

            doIndustryType()

        Catch ex As Exception
            grdIndus.EditIndex = -1
        End Try
    End Sub

#End Region

#Region "Preference"

    ''' <summary>
    ''' Rebinds grdPreference with the non-deleted preferences, ordered by the PreferSort pair
    ''' (initially Name ASC). The bracketed [Name] column is the one both the grid and the sort key
    ''' refer to.
    ''' </summary>
    Protected Sub doPreferenceType()
        Dim strSQL As String = String.Empty
        Try

            strSQL = " SELECT [PreferID],[Name],[CreatedBy],[CreatedDt] FROM tbl_Master_Preference WHERE DelFlg=False ORDER BY " & ViewState("PreferSort").ToString() & " " & ViewState("PreferSortOrder").ToString()
            grdPreference.DataSource = DB.GetDS(strSQL, False)
            grdPreference.DataBind()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Clears the new-preference box. Row edit mode is handled by the grid's own events.
    ''' </summary>
    Protected Sub RefreshPreferenceType()
        Try
            txtPreferenceType.Text = ""
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Inserts a preference with the current user as creator, then clears the box and rebinds.
    ''' </summary>
    Protected Sub btnPreference_Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPreference_Save.Click
        Dim strSQL As String = String.Empty
        Try
            strSQL = "INSERT INTO tbl_Master_Preference([Name],[CreatedBy]) VALUES (" & _
                         SQuote(txtPreferenceType.Text) & "," & _
                         SQuote(UserID) & ")"
            DB.ExecuteSQL(strSQL)

            RefreshPreferenceType()
            doPreferenceType()
            aMsgBox(GetResourceItem("CreatePreferenceType.msg"), "")

        Catch ex As Exception

        End Try
    End Sub

    Protected Sub btnPreference_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPreference_Cancel.Click
        RefreshPreferenceType()
    End Sub

    ''' <summary>
    ''' Soft-deletes the preference whose PreferID is the command argument, then rebinds so it drops
    ''' out of the list.
    ''' </summary>
    Protected Sub grdPreference_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles grdPreference.RowCommand
        Dim sbSQL As New StringBuilder(2500)
        Dim strID As String

        Try
            If e.CommandName = "DeleteItem" Then
                grdPreference.EditIndex = -1
                Try
                    strID = CLng(e.CommandArgument).ToString()

                    sbSQL.Append(String.Format("UPDATE tbl_Master_Preference SET DelFlg=True,ModifiedBy={1},ModifiedDt={2} WHERE PreferID = {0} ", strID, SQuote(UserID), SQuote(DateTime.Now.ToString())))

                    DB.ExecuteSQL(sbSQL.ToString())

                    doPreferenceType()

                    aMsgBox(GetResourceItem("DeletePreferenceType.msg"), "")

                Catch ex As Exception
                    aMsgBox(GetResourceItem("CommonError.msg"), "")
                End Try

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Pages grdPreference and rebinds, retrying once at page 0 on failure.
    ''' </summary>
    Protected Sub grdPreference_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles grdPreference.PageIndexChanging
        Try
            grdPreference.EditIndex = -1
            grdPreference.PageIndex = e.NewPageIndex

            doPreferenceType()

        Catch ex As Exception
            grdPreference.PageIndex = 0

            doPreferenceType()
        End Try
    End Sub

    ''' <summary>
    ''' Stores the clicked column and flips the direction, then rebinds and clears the entry box.
    ''' </summary>
    Protected Sub grdPreference_Sorting(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewSortEventArgs) Handles grdPreference.Sorting
        Try
            grdPreference.EditIndex = -1
            ViewState("PreferSort") = e.SortExpression
            If ViewState("PreferSortOrder").ToString() = "ASC" Then
                ViewState("PreferSortOrder") = "DESC"
            Else
                ViewState("PreferSortOrder") = "ASC"
            End If
            doPreferenceType()
            RefreshPreferenceType()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Marks the row for editing and rebinds so its edit template renders.
    ''' </summary>
    Protected Sub grdPreference_RowEditing(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewEditEventArgs) Handles grdPreference.RowEditing
        Try
            grdPreference.EditIndex = e.NewEditIndex

            doPreferenceType()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Saves an inline preference edit when validators pass. The new name comes from
    ''' txtEditPreference, and the key comes from the grid's DataKeys.
    ''' </summary>
    Protected Sub grdPreference_RowUpdating(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewUpdateEventArgs) Handles grdPreference.RowUpdating
        Dim strSQL As String = String.Empty
        Try
            If Me.Page.IsValid Then
                Dim txtEditPreference As TextBox = CType(grdPreference.Rows(e.RowIndex).FindControl("txtEditPreference"), TextBox)
                strSQL = " UPDATE tbl_Master_Preference SET [Name] = " & SQuote(txtEditPreference.Text) & _
                                             ",  ModifiedBy= " & SQuote(UserID) & _
                                             ",  ModifiedDt= " & SQuote(DateTime.Now.ToString()) & _
                                             "   WHERE PreferID = " & grdPreference.DataKeys(e.RowIndex).Value.ToString()

                DB.ExecuteSQL(strSQL)

                grdPreference.EditIndex = -1
                doPreferenceType()
                aMsgBox(GetResourceItem("UpdatePreferenceType.msg"), "")
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Cancels the inline edit, resetting EditIndex again if the rebind throws.
    ''' </summary>
    Protected Sub grdPreference_RowCancelingEdit(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCancelEditEventArgs) Handles grdPreference.RowCancelingEdit
        Try
            grdPreference.EditIndex = -1

            doPreferenceType()

        Catch ex As Exception
            grdPreference.EditIndex = -1
        End Try
    End Sub

#End Region

#Region "Product Type"

    ''' <summary>
    ''' Rebinds grdProduct with non-deleted products, including ImageURL, which
    ''' grdProduct_RowDataBound turns into thumbnails. Rows are ordered by the ProductSort pair
    ''' (initially Name ASC).
    ''' </summary>
    Protected Sub doProductType()
        Dim strSQL As String = String.Empty
        Try

            strSQL = " SELECT [ProductID],[Name],[Title],[Description],[ImageURL],[CreatedBy],[CreatedDt] FROM tbl_Master_Product WHERE DelFlg=False ORDER BY " & ViewState("ProductSort").ToString() & " " & ViewState("ProductSortOrder").ToString()
            grdProduct.DataSource = DB.GetDS(strSQL, False)
            grdProduct.DataBind()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Loads the product whose ID is stored in ProductIndex into the form above the grid and
    ''' switches the button caption to "Update". The image is not loaded, so an update without a new
    ''' upload keeps the stored ImageURL. If no row matches, the form is left as it was.
    ''' </summary>
    Protected Sub getProductDetails()
        Dim strSQL As String = String.Empty
        Try
            strSQL = "SELECT [Name],[Title],[Description] FROM [tbl_Master_Product] WHERE [ProductID] = " & ViewState("ProductIndex").ToString()
            Dim objRS As System.Data.IDataReader = DB.GetRS(strSQL)
            If objRS.Read() Then
                txtProductName.Text = DB.RSField(objRS, "Name")
                txtProductTitle.Text = DB.RSField(objRS, "Title")
                txtProdDesc.Value = DB.RSField(objRS, "Description")

                btnProduct_Save.Text = "Update"
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns the product form to insert mode: empty fields, ProductIndex set to "0" and the
    ''' caption "Save". Sorting and both save paths call this, so any of them drops a pending edit.
    ''' </summary>
    Protected Sub RefreshProductType()
        Try
            txtProductName.Text = ""
            txtProductTitle.Text = ""
            txtProdDesc.Value = ""

            ViewState("ProductIndex") = "0"
            btnProduct_Save.Text = "Save"

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Checks the description length and any image upload in the same way as the company save. It
    ''' then inserts when ProductIndex is "0" and otherwise updates that product. Product images are
    ''' stored under images/products.
    ''' </summary>
    Protected Sub btnProduct_Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnProduct_Save.Click
        Dim strSQL As String = String.Empty
        Dim PhotoNM, PhotoURL As String
        PhotoNM = String.Empty
        PhotoURL = String.Empty
        Try
            If txtProdDesc.Value.Length > 1024 Then
                aMsgBox("You have not allowed more than 1024 characters.")
                Exit Sub
            End If

            ''BEGIN - SAVE PICS
            If (fileProductImage.FileName.Length > 0) AndAlso _
               InStr(fileProductImage.PostedFile.ContentType.ToLower, "image") > 0 AndAlso _
               IsImageFileName(fileProductImage.FileName) AndAlso _
              (fileProductImage.PostedFile.ContentLength < 512000) Then

                ' Only the last backslash-separated part of the client file name is kept, so
                ' "C:\shots\mug.jpg" becomes "mug.jpg".
                PhotoNM = System.IO.Path.GetFileName(fileProductImage.FileName.Split("\"c)(fileProductImage.FileName.Split("\"c).Length - 1))
                PhotoURL = "images/products/" & PhotoNM
                ' Prefixes "1" until the name is free within images/products; mug.jpg becomes
                ' 1mug.jpg if mug.jpg is already there.
                Do While System.IO.File.Exists(Server.MapPath(PhotoURL))
                    PhotoNM = "1" & PhotoNM
                    PhotoURL = "images/products/" & PhotoNM
                Loop
                fileProductImage.SaveAs(Server.MapPath(PhotoURL))

            ElseIf fileProductImage.PostedFile.ContentLength > 0 AndAlso _
                   (InStr(fileProductImage.PostedFile.ContentType.ToLower, "image") = 0 OrElse Not IsImageFileName(fileProductImage.FileName)) Then
                ' Any posted file that fails the content-type or extension check is rejected here,
                ' whatever its size, and no row is written.
                aMsgBox("Not a Image File \n Your File type is : " + fileProductImage.PostedFile.ContentType)
                Exit Sub

            ElseIf fileProductImage.PostedFile.ContentLength > 512000 Then
                ' Oversized images are rejected with their size rounded to kilobytes. A file of
                ' exactly 512000 bytes matches no branch and the save goes ahead without an image.
                aMsgBox("File Size Max upto 500KB \n Your File size : " + CStr(Math.Round(fileProductImage.PostedFile.ContentLength / 1024, 0)) + " KB")
                Exit Sub

            End If
            ''END - SAVE PICS

            If ViewState("ProductIndex").ToString() = "0" Then

                ' In insert mode the ImageURL column is included only when an image was stored, so
                ' a product created without an upload has no image path and shows no thumbnail.
                If PhotoURL <> "" Then
                    strSQL = " INSERT INTO tbl_Master_Product([Name],[Title],[Description],[ImageURL],[CreatedBy])  VALUES (" & _
                                 SQuote(txtProductName.Text) & "," & _
                                 SQuote(txtProductTitle.Text) & ",  " & _
                                 SQuote(txtProdDesc.Value) & ", " & _
                                 SQuote(PhotoURL) & ", " & _
                                 SQuote(UserID) & ")"
                Else
                    strSQL = " INSERT INTO tbl_Master_Product([Name],[Title],[Description],[CreatedBy])  VALUES (" & _
                             SQuote(txtProductName.Text) & "," & _
                             SQuote(txtProductTitle.Text) & ",  " & _
                             SQuote(txtProdDesc.Value) & ", " & _
                             SQuote(UserID) & ")"
                End If

                DB.ExecuteSQL(strSQL)


                ' The form is reset before rebinding, so after an insert the form is empty and
                ' ready for another new product.
                RefreshProductType()
                doProductType()
                aMsgBox(GetResourceItem("CreateProductType.msg"), "")

            Else
                ' The update writes the text fields and modifier fields. The WHERE clause is
                ' appended in both branches below, placed after the optional ImageURL assignment
                ' so the statement stays valid SQL.
                strSQL = " UPDATE tbl_Master_Product SET [Name] = " & SQuote(txtProductName.Text) & _
                        ",  [Title] = " & SQuote(txtProductTitle.Text) & _
                        ",  [Description] = " & SQuote(txtProdDesc.Value) & _
                        ",  [ModifiedBy] = " & SQuote(UserID) & _
                        ",  [ModifiedDt] = " & SQuote(DateTime.Now.ToString()) & _
                        " "


                If Not String.IsNullOrEmpty(PhotoURL) Then
                    ' Example: with ProductIndex "12" and an upload, the statement ends ",
                    ' [ImageURL] = '…' WHERE ProductID = 12"; without an upload it ends "WHERE
                    ' ProductID = 12".
                    strSQL += " , [ImageURL] = " & SQuote(PhotoURL) & " WHERE ProductID = " & ViewState("ProductIndex").ToString()
                Else
                    strSQL += " WHERE ProductID = " & ViewState("ProductIndex").ToString()
                End If

                DB.ExecuteSQL(strSQL)

                ' The form returns to insert mode after an update, so the next save creates a new
                ' product unless EditItem is used again.
                RefreshProductType()
                doProductType()
                aMsgBox(GetResourceItem("UpdateProductType.msg"), "")

            End If

        Catch ex As Exception
            ' A failure anywhere in this save shows the generic error alert. An image already
            ' written to disk stays there.
            aMsgBox(GetResourceItem("CommonError.msg"), "")
        End Try
    End Sub

    Protected Sub btnProduct_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnProduct_Cancel.Click
        RefreshProductType()
    End Sub

    ''' <summary>
    ''' Shows a 120-wide thumbnail for each product row that has an ImageURL. A null column gives an
    ''' empty string through ToString, so that row's literal stays empty.
    ''' </summary>
    Protected Sub grdProduct_RowDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles grdProduct.RowDataBound
        Try
            If e.Row.RowType = System.Web.UI.WebControls.DataControlRowType.DataRow Then

                Dim ltrImageURL As Literal = CType(e.Row.FindControl("ltrImageURL"), Literal)
                Dim ImageName As String = CType(e.Row.DataItem, System.Data.DataRowView)("ImageURL").ToString()

                ' The same path is passed as both of the first two arguments to
                ' getThumbnail_withpath.
                If Not String.IsNullOrEmpty(ImageName) Then ltrImageURL.Text = getThumbnail_withpath(ImageName, ImageName, 120)

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Handles two custom commands, both carrying the ProductID as CommandArgument. DeleteItem
    ''' soft-deletes the row. EditItem loads the row into the form above the grid instead of using
    ''' inline grid editing.
    ''' </summary>
    Protected Sub grdProduct_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles grdProduct.RowCommand

        Dim sbSQL As New StringBuilder(2500)
        Dim strID As String

        Try
            If e.CommandName = "DeleteItem" Then
                grdProduct.EditIndex = -1
                Try
                    strID = CLng(e.CommandArgument).ToString()

                    ' Deleting the product currently loaded in the form leaves ProductIndex
                    ' pointing at that ID until the form is reset.
                    sbSQL.Append(String.Format("UPDATE tbl_Master_Product SET DelFlg=True,ModifiedBy={1},ModifiedDt={2} WHERE ProductID = {0} ", strID, SQuote(UserID), SQuote(DateTime.Now.ToString())))

                    DB.ExecuteSQL(sbSQL.ToString())

                    doProductType()

                    aMsgBox(GetResourceItem("DeleteProductType.msg"), "")

                Catch ex As Exception
                    aMsgBox(GetResourceItem("CommonError.msg"), "")
                End Try

            ElseIf e.CommandName = "EditItem" Then
                ' CLng makes sure only a numeric ID is stored. getProductDetails and the update
                ' statement both rely on this value going into their SQL as a bare number.
                ViewState("ProductIndex") = CLng(e.CommandArgument).ToString()
                getProductDetails()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Pages grdProduct and rebinds, retrying once at page 0 on failure.
    ''' </summary>
    Protected Sub grdProduct_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles grdProduct.PageIndexChanging
        Try
            grdProduct.EditIndex = -1
            grdProduct.PageIndex = e.NewPageIndex

            doProductType()

        Catch ex As Exception
            grdProduct.PageIndex = 0

            doProductType()
        End Try
    End Sub

    ''' <summary>
    ''' Besides flipping the sort direction, this calls RefreshProductType, so sorting while a
    ''' product is loaded for editing puts the form back into insert mode.
    ''' </summary>
    Protected Sub grdProduct_Sorting(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewSortEventArgs) Handles grdProduct.Sorting
        Try
            grdProduct.EditIndex = -1
            ViewState("ProductSort") = e.SortExpression
            If ViewState("ProductSortOrder").ToString() = "ASC" Then
                ViewState("ProductSortOrder") = "DESC"
            Else
                ViewState("ProductSortOrder") = "ASC"
            End If
            doProductType()
            RefreshProductType()

        Catch ex As Exception

        End Try
    End Sub


#End Region

#Region "Reference Type"

    ''' <summary>
    ''' Rebinds grdReference with non-deleted references, ordered by the RefSort pair (initially
    ''' Name ASC).
    ''' </summary>
    Protected Sub doReferenceType()
        Dim strSQL As String = String.Empty
        Try

            strSQL = " SELECT [ReferenceID],[Name],[CreatedBy],[CreatedDt] FROM tbl_Master_Reference WHERE DelFlg=False ORDER BY " & ViewState("RefSort").ToString() & " " & ViewState("RefSortOrder").ToString()
            grdReference.DataSource = DB.GetDS(strSQL, False)
            grdReference.DataBind()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Clears the new-reference box; edit mode is handled by the grid's events.
    ''' </summary>
    Protected Sub RefreshReferenceType()
        Try
            txtReferenceName.Text = ""
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Inserts a reference with the current user as creator, then clears the box and rebinds.
    ''' </summary>
    Protected Sub btnReference_Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReference_Save.Click
        Dim strSQL As String = String.Empty
        Try
            strSQL = "INSERT INTO tbl_Master_Reference([Name],[CreatedBy]) VALUES (" & _
                         SQuote(txtReferenceName.Text) & "," & _
                         SQuote(UserID) & ")"
            DB.ExecuteSQL(strSQL)

            RefreshReferenceType()
            doReferenceType()
            aMsgBox(GetResourceItem("CreateReferenceType.msg"), "")

        Catch ex As Exception

        End Try
    End Sub

    Protected Sub btnReference_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReference_Cancel.Click
        RefreshReferenceType()
    End Sub

    ''' <summary>
    ''' Soft-deletes the reference whose ReferenceID is the command argument, then rebinds so it
    ''' leaves the list.
    ''' </summary>
    Protected Sub grdReference_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles grdReference.RowCommand
        Dim sbSQL As New StringBuilder(2500)
        Dim strID As String

        Try
            If e.CommandName = "DeleteItem" Then
                grdReference.EditIndex = -1
                Try
                    strID = CLng(e.CommandArgument).ToString()

                    sbSQL.Append(String.Format("UPDATE tbl_Master_Reference SET DelFlg=True,ModifiedBy={1},ModifiedDt={2} WHERE ReferenceID = {0} ", strID, SQuote(UserID), SQuote(DateTime.Now.ToString())))

                    DB.ExecuteSQL(sbSQL.ToString())

                    doReferenceType()

                    aMsgBox(GetResourceItem("DeleteReferenceType.msg"), "")

                Catch ex As Exception
                    aMsgBox(GetResourceItem("CommonError.msg"), "")
                End Try

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Pages grdReference and rebinds, retrying once at page 0 on failure.
    ''' </summary>
    Protected Sub grdReference_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles grdReference.PageIndexChanging
        Try
            grdReference.EditIndex = -1
            grdReference.PageIndex = e.NewPageIndex

            doReferenceType()

        Catch ex As Exception
            grdReference.PageIndex = 0

            doReferenceType()
        End Try
    End Sub

    ''' <summary>
    ''' Stores the clicked column and flips the direction, then rebinds and clears the entry box.
    ''' </summary>
    Protected Sub grdReference_Sorting(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewSortEventArgs) Handles grdReference.Sorting
        Try
            grdReference.EditIndex = -1
            ViewState("RefSort") = e.SortExpression
            If ViewState("RefSortOrder").ToString() = "ASC" Then
                ViewState("RefSortOrder") = "DESC"
            Else
                ViewState("RefSortOrder") = "ASC"
            End If
            doReferenceType()
            RefreshReferenceType()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Marks the row for editing and rebinds so its edit template renders.
    ''' </summary>
    Protected Sub grdReference_RowEditing(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewEditEventArgs) Handles grdReference.RowEditing
        Try
            grdReference.EditIndex = e.NewEditIndex

            doReferenceType()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Saves an inline reference edit when validators pass, reading txtEditReference and taking the
    ''' key from the grid's DataKeys.
    ''' </summary>
    Protected Sub grdReference_RowUpdating(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewUpdateEventArgs) Handles grdReference.RowUpdating
        Dim strSQL As String = String.Empty
        Try
            If Me.Page.IsValid Then
                Dim txtEditReference As TextBox = CType(grdReference.Rows(e.RowIndex).FindControl("txtEditReference"), TextBox)
                strSQL = " UPDATE tbl_Master_Reference SET [Name] = " & SQuote(txtEditReference.Text) & _
                                             ",  ModifiedBy= " & SQuote(UserID) & _
                                             ",  ModifiedDt= " & SQuote(DateTime.Now.ToString()) & _
                                             "   WHERE ReferenceID = " & grdReference.DataKeys(e.RowIndex).Value.ToString()

                DB.ExecuteSQL(strSQL)

                grdReference.EditIndex = -1
                doReferenceType()
                aMsgBox(GetResourceItem("UpdateReferenceType.msg"), "")
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Cancels the inline edit, resetting EditIndex again if the rebind throws.
    ''' </summary>
    Protected Sub grdReference_RowCancelingEdit(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCancelEditEventArgs) Handles grdReference.RowCancelingEdit
        Try
            grdReference.EditIndex = -1

            doReferenceType()

        Catch ex As Exception
            grdReference.EditIndex = -1
        End Try
    End Sub

#End Region

#Region "Response Type"

    ''' <summary>
    ''' Rebinds grdResponse with non-deleted response types, ordered by the ResponseSort pair
    ''' (initially ResponseType ASC).
    ''' </summary>
    Protected Sub doResponseType()
        Dim strSQL As String = String.Empty
        Try

            strSQL = " SELECT [ResponseID],[ResponseType],[CreatedBy],[CreatedDt] FROM tbl_Master_ResponseType WHERE DelFlg=False ORDER BY " & ViewState("ResponseSort").ToString() & " " & ViewState("ResponseSortOrder").ToString()
            grdResponse.DataSource = DB.GetDS(strSQL, False)
            grdResponse.DataBind()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Clears the new-response-type box.
    ''' </summary>
    Protected Sub RefreshResponseType()
        Try
            txtResponseType.Text = ""
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Inserts a response type with the current user as creator, then clears the box and rebinds.
    ''' </summary>
    Protected Sub btnResponse_Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnResponse_Save.Click
        Dim strSQL As String = String.Empty
        Try
            strSQL = "INSERT INTO tbl_Master_ResponseType([ResponseType],[CreatedBy]) VALUES (" & _
                         SQuote(txtResponseType.Text) & "," & _
                         SQuote(UserID) & ")"
            DB.ExecuteSQL(strSQL)

            RefreshResponseType()
            doResponseType()
            aMsgBox(GetResourceItem("CreateResponseType.msg"), "")

        Catch ex As Exception

        End Try
    End Sub

    Protected Sub btnResponse_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnResponse_Cancel.Click
        RefreshResponseType()
    End Sub

    ''' <summary>
    ''' Soft-deletes the response type whose ResponseID is the command argument, after leaving any
    ''' row edit.
    ''' </summary>
    Protected Sub grdResponse_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles grdResponse.RowCommand
        Dim sbSQL As New StringBuilder(2500)
        Dim strID As String

        Try
            If e.CommandName = "DeleteItem" Then
                grdResponse.EditIndex = -1
                Try
                    strID = CLng(e.CommandArgument).ToString()

                    sbSQL.Append(String.Format("UPDATE tbl_Master_ResponseType SET DelFlg=True,ModifiedBy={1},ModifiedDt={2} WHERE ResponseID = {0} ", strID, SQuote(UserID), SQuote(DateTime.Now.ToString())))

                    DB.ExecuteSQL(sbSQL.ToString())

                    doResponseType()

                    aMsgBox(GetResourceItem("DeleteResponseType.msg"), "")

                Catch ex As Exception
                    aMsgBox(GetResourceItem("CommonError.msg"), "")
                End Try

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Pages grdResponse and rebinds, retrying once at page 0 on failure.
    ''' </summary>
    Protected Sub grdResponse_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles grdResponse.PageIndexChanging
        Try
            grdResponse.EditIndex = -1
            grdResponse.PageIndex = e.NewPageIndex

            doResponseType()

        Catch ex As Exception
            grdResponse.PageIndex = 0

            doResponseType()
        End Try
    End Sub

    ''' <summary>
    ''' Stores the clicked column and flips the direction, then rebinds and clears the entry box.
    ''' </summary>
    Protected Sub grdResponse_Sorting(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewSortEventArgs) Handles grdResponse.Sorting
        Try
            grdResponse.EditIndex = -1
            ViewState("ResponseSort") = e.SortExpression
            If ViewState("ResponseSortOrder").ToString() = "ASC" Then
                ViewState("ResponseSortOrder") = "DESC"
            Else
                ViewState("ResponseSortOrder") = "ASC"
            End If
            doResponseType()
            RefreshResponseType()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Marks the row for editing and rebinds so its edit template renders.
    ''' </summary>
    Protected Sub grdResponse_RowEditing(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewEditEventArgs) Handles grdResponse.RowEditing
        Try
            grdResponse.EditIndex = e.NewEditIndex

            doResponseType()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Saves an inline response-type edit when validators pass. The control ID here is
    ''' txtEditResponseType, which differs from the local variable name.
    ''' </summary>
    Protected Sub grdResponse_RowUpdating(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewUpdateEventArgs) Handles grdResponse.RowUpdating
        Dim strSQL As String = String.Empty
        Try
            If Me.Page.IsValid Then
                Dim txtEditResponse As TextBox = CType(grdResponse.Rows(e.RowIndex).FindControl("txtEditResponseType"), TextBox)
                strSQL = " UPDATE tbl_Master_ResponseType SET [ResponseType] = " & SQuote(txtEditResponse.Text) & _
                                             ",  ModifiedBy= " & SQuote(UserID) & _
                                             ",  ModifiedDt= " & SQuote(DateTime.Now.ToString()) & _
                                             "   WHERE ResponseID = " & grdResponse.DataKeys(e.RowIndex).Value.ToString()

                DB.ExecuteSQL(strSQL)

                grdResponse.EditIndex = -1
                doResponseType()
                aMsgBox(GetResourceItem("UpdateResponseType.msg"), "")
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Cancels the inline edit, resetting EditIndex again if the rebind throws.
    ''' </summary>
    Protected Sub grdResponse_RowCancelingEdit(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCancelEditEventArgs) Handles grdResponse.RowCancelingEdit
        Try
            grdResponse.EditIndex = -1

            doResponseType()

        Catch ex As Exception
            grdResponse.EditIndex = -1
        End Try
    End Sub

#End Region

#Region "Newsletter"

    ''' <summary>
    ''' Lists non-deleted newsletter subscribers, newest first by default (SubscriberID DESC). This
    ''' section has no entry form: rows can only be paged, sorted or deleted here.
    ''' </summary>
    Protected Sub doNewsletter()
        Dim strSQL As String = String.Empty
        Try

            strSQL = " SELECT [SubscriberID],[Email],[CreatedDt] FROM tbl_Newsletter_Subscriber WHERE DelFlg=False ORDER BY " & ViewState("SubsciberSort").ToString() & " " & ViewState("SubsciberSortOrder").ToString()
            grdSubscriber.DataSource = DB.GetDS(strSQL, False)
            grdSubscriber.DataBind()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Soft-deletes a subscriber by SubscriberID. Only DelFlg and ModifiedDt are written, because
    ''' the statement names no ModifiedBy column for this table.
    ''' </summary>
    Protected Sub grdSubscriber_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles grdSubscriber.RowCommand
        Dim sbSQL As New StringBuilder(2500)
        Dim strID As String

        Try
            If e.CommandName = "DeleteItem" Then
                grdResponse.EditIndex = -1
                Try
                    strID = CLng(e.CommandArgument).ToString()

                    sbSQL.Append(String.Format("UPDATE tbl_Newsletter_Subscriber SET DelFlg=True,ModifiedDt={1} WHERE SubscriberID = {0} ", strID, SQuote(DateTime.Now.ToString())))

                    DB.ExecuteSQL(sbSQL.ToString())

                    doNewsletter()

                    aMsgBox(GetResourceItem("DeleteSubscriberType.msg"), "")

                Catch ex As Exception
                    aMsgBox(GetResourceItem("CommonError.msg"), "")
                End Try

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Pages grdSubscriber and rebinds, retrying once at page 0 on failure.
    ''' </summary>
    Protected Sub grdSubscriber_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles grdSubscriber.PageIndexChanging
        Try
            grdSubscriber.EditIndex = -1
            grdSubscriber.PageIndex = e.NewPageIndex

            doNewsletter()

        Catch ex As Exception
            grdSubscriber.PageIndex = 0

            doNewsletter()
        End Try
    End Sub

    ''' <summary>
    ''' Stores the clicked column and flips the direction. From the default SubscriberID DESC,
    ''' clicking Email gives Email ASC. There is no form to clear afterwards.
    ''' </summary>
    Protected Sub grdSubscriber_Sorting(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewSortEventArgs) Handles grdSubscriber.Sorting
        Try
            grdSubscriber.EditIndex = -1
            ViewState("SubsciberSort") = e.SortExpression
            If ViewState("SubsciberSortOrder").ToString() = "ASC" Then
                ViewState("SubsciberSortOrder") = "DESC"
            Else
                ViewState("SubsciberSortOrder") = "ASC"
            End If
            doNewsletter()

        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Our Client"

    ''' <summary>
    ''' Rebinds grdOurClient with non-deleted clients, newest first by default (CreatedDt DESC).
    ''' LogoURL is included for the thumbnails.
    ''' </summary>
    Protected Sub doOurClientType()
        Dim strSQL As String = String.Empty
        Try

            strSQL = " SELECT [ClientID],[Name],[LogoURL],[Description],[CreatedBy],[CreatedDt] FROM tblOurClient WHERE DelFlg=False ORDER BY " & ViewState("ClientSort").ToString() & " " & ViewState("ClientSortOrder").ToString()
            grdOurClient.DataSource = DB.GetDS(strSQL, False)
            grdOurClient.DataBind()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Loads the name and description of the client in ClientIndex into the form and switches the
    ''' caption to "Update". The logo is not loaded, so an update without a new upload keeps the
    ''' stored LogoURL.
    ''' </summary>
    Protected Sub getOurClientDetails()
        Dim strSQL As String = String.Empty
        Try
            strSQL = "SELECT [Name],[Description] FROM [tblOurClient] WHERE [ClientID] = " & ViewState("ClientIndex").ToString()
            Dim objRS As System.Data.IDataReader = DB.GetRS(strSQL)
            If objRS.Read() Then
                txtOurClientName.Text = DB.RSField(objRS, "Name")
                txtOurClientDesc.Value = DB.RSField(objRS, "Description")

                btnOurClient_Save.Text = "Update"
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns the client form to insert mode: empty fields, ClientIndex set to "0" and the caption
    ''' "Save".
    ''' </summary>
    Protected Sub RefreshOurClient()
        Try
            txtOurClientName.Text = ""
            txtOurClientDesc.Value = ""

            ViewState("ClientIndex") = "0"
            btnOurClient_Save.Text = "Save"

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the product save, but logos go to images/pageicon, the folder the company logo also
    ''' uses. Unlike the product save, any exception is swallowed with no alert.
    ''' </summary>
    Protected Sub btnOurClient_Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOurClient_Save.Click
        Dim strSQL As String = String.Empty
        Dim PhotoNM, PhotoURL As String
        PhotoNM = String.Empty
        PhotoURL = String.Empty
        Try

            If txtOurClientDesc.Value.Length > 1024 Then
                aMsgBox("You have not allowed more than 1024 characters.")
                Exit Sub
            End If

            ''BEGIN - SAVE PICS
            If (OurClientLogo.FileName.Length > 0) AndAlso _
               InStr(OurClientLogo.PostedFile.ContentType.ToLower, "image") > 0 AndAlso _
               IsImageFileName(OurClientLogo.FileName) AndAlso _
              (OurClientLogo.PostedFile.ContentLength < 512000) Then

                ' Keeps only the last backslash-separated part of the client file name.
                PhotoNM = System.IO.Path.GetFileName(OurClientLogo.FileName.Split("\"c)(OurClientLogo.FileName.Split("\"c).Length - 1))
                PhotoURL = "images/pageicon/" & PhotoNM
                ' Because company logos share this folder, a client logo named like an existing
                ' company logo is saved with one or more leading "1" characters.
                Do While System.IO.File.Exists(Server.MapPath(PhotoURL))
                    PhotoNM = "1" & PhotoNM
                    PhotoURL = "images/pageicon/" & PhotoNM
                Loop
                OurClientLogo.SaveAs(Server.MapPath(PhotoURL))

            ElseIf OurClientLogo.PostedFile.ContentLength > 0 AndAlso _
                   (InStr(OurClientLogo.PostedFile.ContentType.ToLower, "image") = 0 OrElse Not IsImageFileName(OurClientLogo.FileName)) Then
                ' A posted file failing the content-type or extension check is rejected before
                ' anything is written.
                aMsgBox("Not a Image File \n Your File type is : " + OurClientLogo.PostedFile.ContentType)
                Exit Sub

            ElseIf OurClientLogo.PostedFile.ContentLength > 512000 Then
                ' Oversized logos are rejected with their size in rounded kilobytes. Exactly
                ' 512000 bytes matches no branch and the client is saved without a logo change.
                aMsgBox("File Size Max upto 500KB \n Your File size : " + CStr(Math.Round(OurClientLogo.PostedFile.ContentLength / 1024, 0)) + " KB")
                Exit Sub

            End If
            ''END - SAVE PICS

            If ViewState("ClientIndex").ToString() = "0" Then

                ' In insert mode LogoURL is included only when a logo was stored in this request.
                If PhotoURL <> "" Then
                    strSQL = " INSERT INTO tblOurClient([Name],[LogoURL],[Description],[CreatedBy])  VALUES (" & _
                                 SQuote(txtOurClientName.Text) & "," & _
                                 SQuote(PhotoURL) & ",  " & _
                                 SQuote(txtOurClientDesc.Value) & ", " & _
                                 SQuote(UserID) & ")"
                Else
                    strSQL = " INSERT INTO tblOurClient([Name],[Description],[CreatedBy])  VALUES (" & _
                             SQuote(txtOurClientName.Text) & ",  " & _
                             SQuote(txtOurClientDesc.Value) & ", " & _
                             SQuote(UserID) & ")"
                End If

                DB.ExecuteSQL(strSQL)


                RefreshOurClient()
                doOurClientType()
                aMsgBox(GetResourceItem("CreateOurClient.msg"), "")

            Else
                ' The update always writes the name, description and modifier fields; the WHERE
                ' clause is added after the optional LogoURL assignment.
                strSQL = " UPDATE tblOurClient SET [Name] = " & SQuote(txtOurClientName.Text) & _
                        ",  [Description] = " & SQuote(txtOurClientDesc.Value) & _
                        ",  [ModifiedBy] = " & SQuote(UserID) & _
                        ",  [ModifiedDt] = " & SQuote(DateTime.Now.ToString()) & _
                        " "


                If Not String.IsNullOrEmpty(PhotoURL) Then
                    strSQL += " , [LogoURL] = " & SQuote(PhotoURL) & " WHERE ClientID = " & ViewState("ClientIndex").ToString()
                Else
                    strSQL += " WHERE ClientID = " & ViewState("ClientIndex").ToString()
                End If

                DB.ExecuteSQL(strSQL)

                ' The form returns to insert mode before rebinding, so the next save creates a new
                ' client unless EditItem is used again.
                RefreshOurClient()
                doOurClientType()
                aMsgBox(GetResourceItem("UpdateOurClient.msg"), "")

            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Drops any pending edit and returns the client form to insert mode; the database is not
    ''' touched.
    ''' </summary>
    Protected Sub btnOurClient_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOurClient_Cancel.Click
        RefreshOurClient()
    End Sub

    ''' <summary>
    ''' Shows a 120-wide thumbnail from LogoURL for each client row; an empty or null path leaves
    ''' the literal empty.
    ''' </summary>
    Protected Sub grdOurClient_RowDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles grdOurClient.RowDataBound
        Try
            If e.Row.RowType = System.Web.UI.WebControls.DataControlRowType.DataRow Then

                Dim ltrImageURL As Literal = CType(e.Row.FindControl("ltrImageURL"), Literal)
                Dim ImageName As String = CType(e.Row.DataItem, System.Data.DataRowView)("LogoURL").ToString()

                If Not String.IsNullOrEmpty(ImageName) Then ltrImageURL.Text = getThumbnail_withpath(ImageName, ImageName, 120)

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' DeleteItem soft-deletes the client whose ClientID is the command argument. EditItem stores
    ''' that ID in ClientIndex and loads the row into the form above the grid.
    ''' </summary>
    Protected Sub grdOurClient_RowCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles grdOurClient.RowCommand

        Dim sbSQL As New StringBuilder(2500)
        Dim strID As String

        Try
            If e.CommandName = "DeleteItem" Then
                grdOurClient.EditIndex = -1
                Try
                    strID = CLng(e.CommandArgument).ToString()

                    sbSQL.Append(String.Format("UPDATE tblOurClient SET DelFlg=True,ModifiedBy={1},ModifiedDt={2} WHERE ClientID = {0} ", strID, SQuote(UserID), SQuote(DateTime.Now.ToString())))

                    DB.ExecuteSQL(sbSQL.ToString())

                    doOurClientType()

                    aMsgBox(GetResourceItem("DeleteOurClient.msg"), "")

                Catch ex As Exception
                    aMsgBox(GetResourceItem("CommonError.msg"), "")
                End Try

            ElseIf e.CommandName = "EditItem" Then
                ' CLng makes sure only a numeric ID is stored. getOurClientDetails and the update
                ' statement both place this value into their SQL as a bare number.
                ViewState("ClientIndex") = CLng(e.CommandArgument).ToString()
                getOurClientDetails()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Pages grdOurClient and rebinds, retrying once at page 0 on failure.
    ''' </summary>
    Protected Sub grdOurClient_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles grdOurClient.PageIndexChanging
        Try
            grdOurClient.EditIndex = -1
            grdOurClient.PageIndex = e.NewPageIndex

            doOurClientType()

        Catch ex As Exception
            grdOurClient.PageIndex = 0

            doOurClientType()
        End Try
    End Sub

    ''' <summary>
    ''' Flips the direction and stores the column, then calls RefreshOurClient, so sorting while a
    ''' client is loaded puts the form back into insert mode.
    ''' </summary>
    Protected Sub grdOurClient_Sorting(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewSortEventArgs) Handles grdOurClient.Sorting
        Try
            grdOurClient.EditIndex = -1
            ViewState("ClientSort") = e.SortExpression
            If ViewState("ClientSortOrder").ToString() = "ASC" Then
                ViewState("ClientSortOrder") = "DESC"
            Else
                ViewState("ClientSortOrder") = "ASC"
            End If
            doOurClientType()
            RefreshOurClient()

        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
