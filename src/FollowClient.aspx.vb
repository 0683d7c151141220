Imports System.Data
Imports System.Data.SqlClient
Imports System.Linq
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Marketing.AbsoluteCommon

''' <summary>
''' Page for one listing entry, identified by the "lid" query value. It shows the matching client's
''' profile and that entry's follow-up history, lets the operator edit the profile and records new
''' follow-ups.
''' </summary>
Public Class FollowClient
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Session user ID, read again on every request. It is used as OperatorID, ModifiedBy and
    ''' CreatedBy in every write, and unquoted in the listing UPDATE and follow-up INSERTs.
    ''' </summary>
    Protected UserID As String
    Protected EmailID As String
    ''' <summary>
    ''' Client ID, taken from the "cid" query value. When that is absent, first load resolves it
    ''' from the listing row and keeps it in ViewState("CustID"), so postback handlers read
    ''' ViewState whenever this field is empty.
    ''' </summary>
    Protected CustID As String
    ''' <summary>
    ''' Listing key from the "lid" query value. It keys the listing UPDATE, the follow-up rows and
    ''' the grid query, and CLng on it throws when it is empty or not numeric.
    ''' </summary>
    Protected LogID As String

    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init

    End Sub
    ''' <summary>
    ''' Headers and identifiers are set on every request, while list filling, client lookup, profile
    ''' load and grid binding run only on first load. IntializeContent must come before
    ''' getClientProfile, because the profile selects list items by value.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Title = MarketingLogic.GetResourceItem("SiteName") & MarketingLogic.GetResourceItem("SeparatorSymbol") & MarketingLogic.GetResourceItem("FollowClient.title")
        Response.CacheControl = "private"
        Response.Expires = 0
        Response.AddHeader("pragma", "no-cache")

        UserID = CommonLogic.Session("UserID")
        EmailID = CommonLogic.Session("Email")
        LogID = CommonLogic.QueryString("lid")
        CustID = CommonLogic.QueryString("cid")

        ' Response.Redirect(url) ends the response by default, so the rest of the load does not
        ' run for a visitor without a session user.
        If String.IsNullOrEmpty(UserID) Then
            Response.Redirect("SignUp.aspx")
        End If


        If Not Me.Page.IsPostBack Then
            ' The grid starts newest first. doPaging reads both keys, and gMain_Sorting toggles
            ' SortOrder from this value, so they must be set before the first bind.
            ViewState("Sort") = "CreatedDt"
            ViewState("SortOrder") = "DESC"

            IntializeContent()

            ' Without "cid", the client comes from the listing row matching LogID. It is copied
            ' back into the field so the check below sees it.
            If String.IsNullOrEmpty(CustID) Then
                IntalizeClient()
                CustID = Convert.ToString(ViewState("CustID"))
            End If

            ' When neither source yields an ID, the profile controls stay empty but the follow-up
            ' grid is still bound.
            If CustID <> "" Then
                getClientProfile()
            End If

            doPaging()
        End If
    End Sub

    ''' <summary>
    ''' Builds an alert, plus an optional redirect, and inserts both strings between single quotes
    ''' as they are. It uses the key "show", which RefreshFollowUp also uses, and a second
    ''' registration with the same type and key is ignored.
    ''' </summary>
    Private Sub aMsgBox(ByVal strMsg As String, Optional ByVal strReturnURL As String = "")
        Dim sb As New System.Text.StringBuilder
        sb.Append("alert('" & strMsg & "');")
        If strReturnURL <> "" Then
            sb.Append("window.location='" & strReturnURL & "';")
        End If
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "show", sb.ToString, True)
    End Sub

    ''' <summary>
    ''' Each call names a master table, two of its columns, a DelFlg=False condition and a column to
    ''' order by. An exception stops the remaining fills, and the empty catch hides it.
    ''' </summary>
    Protected Sub IntializeContent()
        Try

            MarketingLogic.fillCombo(ddlCountry, "tbl_Master_Country", "CountryName", "CountryID", "DelFlg=False", "CountryName")
            ' The country table is loaded twice: once for the personal address and once for the
            ' company address.
            MarketingLogic.fillCombo(ddlCompCountry, "tbl_Master_Country", "CountryName", "CountryID", "DelFlg=False", "CountryName")

            MarketingLogic.fillCombo(ddlIndType, "tbl_Master_IndusType", "IndustryType", "IndusID", "DelFlg=False", "IndustryType")
            MarketingLogic.fillCombo(ddlRefType, "tbl_Master_Reference", "Name", "ReferenceID", "DelFlg=False", "Name")
            MarketingLogic.fillCombo(ddlBoundType, "tbl_Master_BoundType", "BoundType", "BoundID", "DelFlg=False", "BoundType")

            ' Response types for new follow-ups are ordered by ResponseID, not by name.
            MarketingLogic.fillCombo(ddlReference, "tbl_Master_ResponseType", "ResponseType", "ResponseID", "DelFlg=False", "ResponseID")

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Stores the ClientID of the first non-deleted listing row for LogID in ViewState. When no row
    ''' matches, nothing is stored and CustID stays empty. LogID is quoted here rather than
    ''' converted with CLng.
    ''' </summary>
    Protected Sub IntalizeClient()
        Dim SQL As String = String.Empty
        Try
            SQL = " SELECT ClientID FROM tblClientListing WHERE DelFlg=False AND LogID=" & CommonLogic.SQuote(LogID) & " "
            Dim dR As IDataReader = DB.GetRS(SQL)
            If dR.Read() Then
                ViewState("CustID") = dR("ClientID").ToString()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Copies one non-deleted tblClient row into the form. CLng(CustID) throws on an empty or
    ''' non-numeric ID, and the catch then leaves every control unchanged.
    ''' </summary>
    Protected Sub getClientProfile()
        Dim SQL As String = String.Empty
        Try
            ' Needed when this is called on postback from btnSubmit_Click, where the field may be
            ' empty and the ID lives only in ViewState.
            If String.IsNullOrEmpty(CustID.ToString()) Then
                CustID = ViewState("CustID")
            End If

            SQL = " SELECT * FROM tblClient WHERE DelFlg=False AND  ClientID=" & CLng(CustID)

            Dim dR As IDataReader = DB.GetRS(SQL)
            If dR.Read() Then

                txtFirstName.Text = DB.RSField(dR, "FirstName")
                txtLastName.Text = DB.RSField(dR, "LastName")
                txtEmail.Text = DB.RSField(dR, "Email")
                txtPhoneNo.Text = DB.RSField(dR, "PhoneNo")
                txtMobileNo.Text = DB.RSField(dR, "MobileNo")
                txtFaxNo.Text = DB.RSField(dR, "Fax")

                txtCompName.Text = DB.RSField(dR, "CompanyName")
                txtDesignation.Text = DB.RSField(dR, "Designation")
                txtCompPhoneNo.Text = DB.RSField(dR, "CompPhoneNo")
                txtCompFaxNo.Text = DB.RSField(dR, "CompFax")
                ' When the stored value is not in the list, FindByValue returns Nothing, IndexOf
                ' gives -1, and SelectedIndex = -1 clears the selection instead of throwing.
                ddlIndType.SelectedIndex = ddlIndType.Items.IndexOf(ddlIndType.Items.FindByValue(DB.RSField(dR, "IndusType")))

                txtURL.Text = DB.RSField(dR, "CompURL")
                txtCompAdd1.Text = DB.RSField(dR, "CompAdd1")
                txtCompAdd2.Text = DB.RSField(dR, "CompAdd2")
                txtCompCity.Text = DB.RSField(dR, "CompCity")
                txtCompState.Text = DB.RSField(dR, "CompState")
                txtCompZip.Text = DB.RSField(dR, "CompZip")
                ddlCompCountry.SelectedIndex = ddlCompCountry.Items.IndexOf(ddlCompCountry.Items.FindByValue(DB.RSField(dR, "CompCountry")))

                txtHouseNo.Text = DB.RSField(dR, "HouseNumber")
                txtStreetName.Text = DB.RSField(dR, "StreetName")
                txtCity.Text = DB.RSField(dR, "City")
                txtState.Text = DB.RSField(dR, "State")
                txtZipCode.Text = DB.RSField(dR, "Zip")
                ddlCountry.SelectedIndex = ddlCountry.Items.IndexOf(ddlCountry.Items.FindByValue(DB.RSField(dR, "Country")))
                ddlRefType.SelectedIndex = ddlRefType.Items.IndexOf(ddlRefType.Items.FindByValue(DB.RSField(dR, "ReferanceID")))
                ' Unlike the lists above, SelectedValue throws for a value that is not in the
                ' list. Because this line is last, every other field is already filled when that
                ' happens.
                ddlBoundType.SelectedValue = DB.RSField(dR, "BoundType")

            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Clears the follow-up entry controls after a save. ReminderDate is a plain HTML input read
    ''' through Request.Form, so it is emptied by client script. If "0" or "00" is not among a
    ''' list's values, its setter throws and the catch skips the remaining resets.
    ''' </summary>
    Protected Sub RefreshFollowUp()
        Try
            ddlReference.SelectedValue = "0"
            txtDescription.Value = ""

            ddlHour.SelectedValue = "00"
            ddlMinute.SelectedValue = "00"

            ScriptManager.RegisterStartupScript(Me, Me.GetType(), "show", "document.getElementById('ReminderDate').value='';", True)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Runs three separate statements in order: mark the listing entry, update the client, insert
    ''' the follow-up. The screen is then reloaded. A failure midway leaves the earlier statements
    ''' applied and shows the common error message.
    ''' </summary>
    Protected Sub btnSubmit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSubmit.Click
        Dim SQL As String = String.Empty
        Dim strdate As String
        Try

            If String.IsNullOrEmpty(CustID) Then
                CustID = ViewState("CustID")
            End If

            ' Placeholders are {0} LogID, {1} modifier, {2} current time and {3} operator. The row
            ' changes only when the current user is the entry's operator; otherwise zero rows are
            ' affected and no error is raised.
            SQL = "UPDATE tblClientListing SET Status=True, ModifiedBy={1},ModifiedDt={2} WHERE LogID={0} AND OperatorID={3} "
            SQL = String.Format(SQL, CommonLogic.SQuote(LogID), CommonLogic.SQuote(UserID), CommonLogic.SQuote(Date.Now), UserID)
            DB.ExecuteSQL(SQL)

            ' Overwrites every profile column from the form. CLng on the reference or bound type
            ' throws when the selected value is not numeric, which happens after the listing
            ' UPDATE has already run.
            SQL = " UPDATE tblClient SET FirstName=" & CommonLogic.SQuote(txtFirstName.Text) & " , " & _
                      " LastName = " & CommonLogic.SQuote(txtLastName.Text) & ", " & _
                      " Email = " & CommonLogic.SQuote(txtEmail.Text) & ", " & _
                      " PhoneNo = " & CommonLogic.SQuote(txtPhoneNo.Text) & " ," & _
                      " MobileNo = " & CommonLogic.SQuote(txtMobileNo.Text) & " ," & _
                      " Fax = " & CommonLogic.SQuote(txtFaxNo.Text) & " ," & _
                      " HouseNumber = " & CommonLogic.SQuote(txtHouseNo.Text) & " ," & _
                      " StreetName = " & CommonLogic.SQuote(txtStreetName.Text) & ", " & _
                      " City = " & CommonLogic.SQuote(txtCity.Text) & ", " & _
                      " State = " & CommonLogic.SQuote(txtState.Text) & " ," & _
                      " Zip = " & CommonLogic.SQuote(txtZipCode.Text) & " ," & _
                      " Country = " & CommonLogic.SQuote(ddlCountry.SelectedValue) & ", " & _
                      " CompanyName = " & CommonLogic.SQuote(txtCompName.Text) & ", " & _
                      " Designation = " & CommonLogic.SQuote(txtDesignation.Text) & ", " & _
                      " CompPhoneNo = " & CommonLogic.SQuote(txtCompPhoneNo.Text) & " ," & _
                      " CompFax = " & CommonLogic.SQuote(txtCompFaxNo.Text) & ", " & _
                      " IndusType = " & CommonLogic.SQuote(ddlIndType.SelectedValue) & " ," & _
                      " CompURL = " & CommonLogic.SQuote(txtURL.Text) & ", " & _
                      " CompAdd1 = " & CommonLogic.SQuote(txtCompAdd1.Text) & ", " & _
                      " CompAdd2 = " & CommonLogic.SQuote(txtCompAdd2.Text) & " ," & _
                      " CompCity = " & CommonLogic.SQuote(txtCompCity.Text) & " ," & _
                      " CompState = " & CommonLogic.SQuote(txtCompState.Text) & " ," & _
                      " CompZip = " & CommonLogic.SQuote(txtCompZip.Text) & " ," & _
                      " CompCountry = " & CommonLogic.SQuote(ddlCompCountry.SelectedValue) & " ," & _
                      " ReferanceID = " & CLng(ddlRefType.SelectedValue) & " ," & _
                      " BoundType = " & CLng(ddlBoundType.SelectedValue) & " ," & _
                      " ModifiedBy = " & CommonLogic.SQuote(UserID) & " ," & _
                      " ModifiedDt = " & CommonLogic.SQuote(Date.Now.ToString()) & " " & _
                      " WHERE ClientID = " & CLng(CustID)
            DB.ExecuteSQL(SQL)

            ' The reminder date is not a server control, so it is read from the raw post. When it
            ' is empty, the second INSERT leaves ReminderMe out of the column list.
            strdate = CommonLogic.Form("ReminderDate")
            If strdate <> "" Then
                ' ReminderTime is stored as "hour:minute"; for example, hour "09" and minute "30"
                ' give '09:30'. An untouched picker gives "00:00", which row binding treats as no
                ' time.
                SQL = " INSERT INTO tblClientFollow(LogID,ClientID,OperatorID,ResponseType,Description,ReminderMe,ReminderTime,CreatedBy) VALUES ( " & _
                      CLng(LogID) & "," & CLng(CustID) & "," & UserID & ", " & _
                      CommonLogic.SQuote(ddlReference.SelectedValue) & "," & _
                      CommonLogic.SQuote(txtDescription.Value) & ",  " & _
                      CommonLogic.SQuote(strdate) & "," & _
                      CommonLogic.SQuote(ddlHour.SelectedValue & ":" & ddlMinute.SelectedValue) & " , " & _
                      CommonLogic.SQuote(UserID) & " ) "
            Else

                SQL = " INSERT INTO tblClientFollow(LogID,ClientID,OperatorID,ResponseType,Description,ReminderTime,CreatedBy) VALUES ( " & _
                      CLng(LogID) & "," & CLng(CustID) & "," & UserID & ", " & _
                      CommonLogic.SQuote(ddlReference.SelectedValue) & "," & _
                      CommonLogic.SQuote(txtDescription.Value) & ",  " & _
                      CommonLogic.SQuote(ddlHour.SelectedValue & ":" & ddlMinute.SelectedValue) & " , " & _
                      CommonLogic.SQuote(UserID) & " ) "
            End If

            DB.ExecuteSQL(SQL)


            ' Reloads the profile, clears the entry controls and rebinds the grid so the new
            ' follow-up appears.
            getClientProfile()
            RefreshFollowUp()
            doPaging()

        Catch ex As Exception
            aMsgBox(MarketingLogic.GetResourceItem("CommonError.msg"))
        End Try
    End Sub


    ''' <summary>
    ''' Binds every non-deleted follow-up for LogID, ordered by the column and direction held in
    ''' ViewState. Both are concatenated into the SQL, which is why gMain_Sorting stores only
    ''' expressions that match a grid column.
    ''' </summary>
    Protected Sub doPaging()
        Dim SQL As String = String.Empty
        Try
            SQL = " SELECT ID,LogID,ClientID,OperatorID,ResponseType,Description,ReminderMe,ReminderTime,CreatedDt FROM tblClientFollow " & _
                         " WHERE DelFlg=False AND LogID=" & CLng(LogID) & " " & _
                         " ORDER BY " & ViewState("Sort").ToString() & " " & ViewState("SortOrder").ToString()

            gMain.DataSource = DB.GetDS(SQL, False)
            gMain.DataBind()

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' For each data row, formats the reminder and runs two lookups: the response type name and the
    ''' operator's display name.
    ''' </summary>
    Protected Sub gMain_RowDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewRowEventArgs) Handles gMain.RowDataBound
        Dim SQL As String = String.Empty
        Try

            If (e.Row.RowType = DataControlRowType.DataRow) Then

                Dim ltrResponse As Literal = DirectCast(e.Row.FindControl("ltrResponse"), Literal)
                Dim ltrOperator As Literal = DirectCast(e.Row.FindControl("ltrOperator"), Literal)
                Dim ltrReminder As Literal = DirectCast(e.Row.FindControl("ltrReminder"), Literal)

                Dim ResponseType As String = e.Row.DataItem("ResponseType").ToString()
                Dim OperatorID As String = e.Row.DataItem("OperatorID").ToString()
                Dim ReminderMe As String = e.Row.DataItem("ReminderMe").ToString()
                Dim ReminderTime As String = e.Row.DataItem("ReminderTime").ToString()

                ' For example, an empty date with time "14:15" shows "14:15", while a date with
                ' "00:00" shows the formatted date followed by " 00:00". An empty date with
                ' "00:00" shows nothing.
                If (ReminderMe <> "") Or (ReminderTime <> "00:00") Then
                    ltrReminder.Text = If(ReminderMe <> "", Format(CDate(ReminderMe), MarketingLogic.GetMarketingDateFormat()) + " ", "") + ReminderTime
                End If

                ' CLng throws on an empty or non-numeric response type, and the catch then also
                ' skips the operator lookup for that row.
                SQL = "SELECT ResponseType FROM tbl_Master_ResponseType WHERE DelFlg=False AND ResponseID= " & CLng(ResponseType)
                Dim dR As IDataReader = DB.GetRS(SQL)
                If dR.Read() Then
                    ltrResponse.Text = DB.RSField(dR, "ResponseType")
                End If

                SQL = "SELECT DL.FirstName,DL.LastName,US.Email FROM tblUsers AS US, tblUserDetails DL  WHERE US.DelFlg=False AND US.UserID =DL.UserID AND US.UserID = " & OperatorID
                dR = DB.GetRS(SQL)
                If dR.Read() Then
                    ' Shows "First Last" when the first name is non-empty, otherwise the email.
                    ' IIf evaluates both branches before choosing.
                    ltrOperator.Text = IIf(DB.RSField(dR, "FirstName") <> "", _
                                                DB.RSField(dR, "FirstName") + " " + DB.RSField(dR, "LastName"), _
                                                DB.RSField(dR, "Email"))
                End If


            End If
        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' Moves to the requested page and rebinds. If that fails, it falls back to the first page.
    ''' </summary>
    Protected Sub gMain_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles gMain.PageIndexChanging
        Try
            gMain.EditIndex = -1
            gMain.PageIndex = e.NewPageIndex
            doPaging()
        Catch ex As Exception
            gMain.PageIndex = 0
            doPaging()
        End Try
    End Sub

    ''' <summary>
    ''' Accepts only a sort expression that equals some column's SortExpression. The direction is
    ''' one shared toggle, not per column: starting from CreatedDt DESC, clicking any column gives
    ''' ASC, and clicking again gives DESC.
    ''' </summary>
    Protected Sub gMain_Sorting(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewSortEventArgs) Handles gMain.Sorting
        Try
            gMain.EditIndex = -1
            If Not gMain.Columns.OfType(Of DataControlField)().Any(Function(c) Not String.IsNullOrEmpty(c.SortExpression) AndAlso c.SortExpression = e.SortExpression) Then
                Exit Sub
            End If
            ViewState("Sort") = e.SortExpression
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
    ''' Passes the listing key on to the appointment page.
    ''' </summary>
    Protected Sub btnAppointment_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAppointment.Click
        Try

            Response.Redirect("Appointment.aspx?lid=" & LogID)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Passes the client ID, falling back to ViewState when the page was opened without "cid".
    ''' </summary>
    Protected Sub btnQuotation_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnQuotation.Click
        Try

            If String.IsNullOrEmpty(CustID) Then
                CustID = ViewState("CustID")
            End If

            Response.Redirect("Quotation.aspx?cid=" & CustID)

        Catch ex As Exception

        End Try
    End Sub


End Class
