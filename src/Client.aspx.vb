Imports System.Text
Imports System.Web.UI
Imports Marketing

Partial Class Client
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Read from the session on every load, and checked before any other work; an empty value sends
    ''' the visitor to SignUp.aspx.
    ''' </summary>
    Protected UserID As String
    Protected EmailID As String
    ''' <summary>
    ''' Taken from the "cid" query string on every request, postbacks included. When it is non-empty
    ''' the form is loaded from that tblClient row and btnSubmit_Click updates that row instead of
    ''' inserting a new one.
    ''' </summary>
    Protected CustID As String
    ''' <summary>
    ''' Page fields do not survive a postback, so the button handlers reload this from
    ''' ViewState("LogID") rather than relying on the value getLogID assigned.
    ''' </summary>
    Protected LogID As String

    Protected Sub Page_Init(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Init
    End Sub

    ''' <summary>
    ''' Builds the title from three resource items joined as site name, separator and page title.
    ''' The cache headers make the browser fetch the form fresh on each request rather than show a
    ''' stored copy.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Title = AbsoluteCommon.MarketingLogic.GetResourceItem("SiteName") & AbsoluteCommon.MarketingLogic.GetResourceItem("SeparatorSymbol") & AbsoluteCommon.MarketingLogic.GetResourceItem("Client.title")
        Response.CacheControl = "private"
        Response.Expires = 0
        Response.AddHeader("pragma", "no-cache")

        Try
            UserID = AbsoluteCommon.CommonLogic.Session("UserID")
            EmailID = AbsoluteCommon.CommonLogic.Session("Email")
            CustID = AbsoluteCommon.CommonLogic.QueryString("cid")

            ' Response.Redirect ends the request at this point, so nothing below runs for a
            ' visitor without a session user.
            If (String.IsNullOrEmpty(UserID)) Then
                Response.Redirect("SignUp.aspx")
            End If

            ' Runs only on the first request. IntializeContent must run before getClientProfile,
            ' because getClientProfile selects dropdown items by value and can only do so once the
            ' items exist.
            If Not Page.IsPostBack Then
                IntializeContent()
                ' "0" is the default so the follow-up and appointment handlers always find a
                ' value. It stays "0" when getLogID finds no listing row.
                ViewState("LogID") = "0"
                If CustID <> "" Then
                    ' Marks edit mode for the user. The button text is kept in view state, so it
                    ' stays "Update" on later postbacks.
                    btnSubmit.Text = "Update"
                    getClientProfile()
                    getLogID()
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Copies the one non-deleted tblClient row matching CustID into the personal, company and
    ''' contact controls. Only the first row read is used, and when no row matches, the controls
    ''' keep the values set by IntializeContent.
    ''' </summary>
    Protected Sub getClientProfile()
        Dim sSQL As String = String.Empty
        Try
            ' CustID is converted with CLng, so cid=42 gives "...AND ClientID=42". A non-numeric
            ' cid such as "abc" throws, the empty Catch absorbs it, and the form stays blank.
            sSQL = " SELECT * FROM tblClient WHERE DelFlg=False AND  ClientID=" & CLng(CustID)
            Dim dr As IDataReader = AbsoluteCommon.DB.GetRS(sSQL)
            If dr.Read Then
                ''Here fill the values of fields
                'personal info
                txtFirstName.Text = AbsoluteCommon.DB.RSField(dr, "FirstName")
                txtLastName.Text = AbsoluteCommon.DB.RSField(dr, "LastName")
                txtEmail.Text = AbsoluteCommon.DB.RSField(dr, "Email")
                txtPhoneNo.Text = AbsoluteCommon.DB.RSField(dr, "PhoneNo")
                txtMobileNo.Text = AbsoluteCommon.DB.RSField(dr, "MobileNo")
                txtFaxNo.Text = AbsoluteCommon.DB.RSField(dr, "Fax")

                txtCompName.Text = AbsoluteCommon.DB.RSField(dr, "CompanyName")
                txtDesignation.Text = AbsoluteCommon.DB.RSField(dr, "Designation")
                txtCompPhoneNo.Text = AbsoluteCommon.DB.RSField(dr, "CompPhoneNo")
                txtCompFaxNo.Text = AbsoluteCommon.DB.RSField(dr, "CompFax")
                ' When no item has the stored value, FindByValue returns Nothing and IndexOf
                ' returns -1. That clears the selection instead of throwing.
                ddlIndType.SelectedIndex = ddlIndType.Items.IndexOf(ddlIndType.Items.FindByValue(AbsoluteCommon.DB.RSField(dr, "IndusType")))
                txtURL.Text = AbsoluteCommon.DB.RSField(dr, "CompURL")
                txtCompAdd1.Text = AbsoluteCommon.DB.RSField(dr, "CompAdd1")
                txtCompAdd2.Text = AbsoluteCommon.DB.RSField(dr, "CompAdd2")
                txtCompCity.Text = AbsoluteCommon.DB.RSField(dr, "CompCity")
                txtCompState.Text = AbsoluteCommon.DB.RSField(dr, "CompState")
                txtCompZip.Text = AbsoluteCommon.DB.RSField(dr, "CompZip")
                ddlCompCountry.SelectedIndex = ddlCompCountry.Items.IndexOf(ddlCompCountry.Items.FindByValue(AbsoluteCommon.DB.RSField(dr, "CompCountry")))

                'Contact info
                txtHouseNo.Text = AbsoluteCommon.DB.RSField(dr, "HouseNumber")
                txtStreetName.Text = AbsoluteCommon.DB.RSField(dr, "StreetName")
                txtCity.Text = AbsoluteCommon.DB.RSField(dr, "City")
                txtState.Text = AbsoluteCommon.DB.RSField(dr, "State")
                txtZipCode.Text = AbsoluteCommon.DB.RSField(dr, "Zip")
                ddlCountry.SelectedIndex = ddlCountry.Items.IndexOf(ddlCountry.Items.FindByValue(AbsoluteCommon.DB.RSField(dr, "Country")))
                ddlRefType.SelectedIndex = ddlRefType.Items.IndexOf(ddlRefType.Items.FindByValue(AbsoluteCommon.DB.RSField(dr, "ReferanceID")))
                ' Unlike the lists above, SelectedValue throws when the stored value is not in the
                ' list. Because this is the last assignment, every other field is already filled
                ' when the Catch absorbs the error.
                ddlBoundType.SelectedValue = AbsoluteCommon.DB.RSField(dr, "BoundType")
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Looks up the client's non-deleted tblClient listing row. When one is found, its LogID goes
    ''' into ViewState for the follow-up and appointment buttons, and the follow-up panel is shown;
    ''' otherwise ViewState keeps "0".
    ''' </summary>
    Protected Sub getLogID()
        Dim sSQL As String = String.Empty
        Try
            sSQL = " SELECT LogID FROM tblClientListing WHERE DelFlg=False AND ClientID=" & CLng(CustID)
            Dim dr As IDataReader = AbsoluteCommon.DB.GetRS(sSQL)
            If dr.Read Then
                ' Keeping the value in ViewState carries it across postbacks to btnFollowUp_Click
                ' and btnAppointment_Click.
                ViewState("LogID") = AbsoluteCommon.DB.RSField(dr, "LogID")
                LogID = ViewState("LogID")
                pnlFollow.Visible = True
            End If
        Catch ex As Exception

        End Try
    End Sub

#Region "ALERTS"
    ''' <summary>
    ''' Shows a browser alert and, when a return URL is given, navigates to it. Going through
    ''' ScriptManager.RegisterStartupScript makes the script run after the page loads in the
    ''' browser, for partial as well as full postbacks.
    ''' </summary>
    Private Sub aMsgBox(ByVal strMsg As String, Optional ByVal strReturnURL As String = "")
        Dim strScript As New StringBuilder
        strScript.Append("alert('" & strMsg & "');")
        If strReturnURL <> "" Then
            ' For example, aMsgBox("Saved", "List.aspx") produces
            ' alert('Saved');window.location='List.aspx';
            strScript.Append("window.location='" & strReturnURL & "';")
        End If
        ' Registration is keyed by this page type and "show", so a second call in the same request
        ' is ignored. Every caller here calls once and then exits or finishes.
        ScriptManager.RegisterStartupScript(Me, Me.GetType, "show", strScript.ToString, True)
    End Sub
#End Region

    ''' <summary>
    ''' Fills the five dropdowns through fillCombo. Each call passes a master table, two column
    ''' names, the condition DelFlg=False and an ordering column.
    ''' </summary>
    Protected Sub IntializeContent()
        Try
            AbsoluteCommon.MarketingLogic.fillCombo(ddlCountry, "tbl_Master_Country", "CountryName", "CountryID", "DelFlg=False", "CountryName")
            AbsoluteCommon.MarketingLogic.fillCombo(ddlCompCountry, "tbl_Master_Country", "CountryName", "CountryID", "DelFlg=False", "CountryName")
            AbsoluteCommon.MarketingLogic.fillCombo(ddlIndType, "tbl_Master_IndusType", "IndustryType", "IndusID", "DelFlg=False", "IndustryType")
            AbsoluteCommon.MarketingLogic.fillCombo(ddlRefType, "tbl_Master_Reference", "Name", "ReferenceID", "DelFlg=False", "Name")
            AbsoluteCommon.MarketingLogic.fillCombo(ddlBoundType, "tbl_Master_BoundType", "BoundType", "BoundID", "DelFlg=False", "BoundType")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Only clears the controls. CustID still comes from the query string, so the next submit after
    ''' Cancel still updates the same client.
    ''' </summary>
    Protected Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        RefreshForm()
    End Sub

    ''' <summary>
    ''' Resets every input to empty and the dropdowns to the value "0".
    ''' </summary>
    Protected Sub RefreshForm()
        Try
            ''Clear personal info controls
            txtFirstName.Text = ""
            txtLastName.Text = ""
            txtEmail.Text = ""
            txtPhoneNo.Text = ""
            txtMobileNo.Text = ""
            txtFaxNo.Text = ""
            ' If a list has no item with value "0", SelectedValue throws. The empty Catch then
            ' skips every later line, leaving the contact and company fields uncleared.
            ddlRefType.SelectedValue = "0"
            ddlBoundType.SelectedValue = "0"

            'Clear Contact info controls
            txtHouseNo.Text = ""
            txtStreetName.Text = ""
            txtCity.Text = ""
            txtState.Text = ""
            txtZipCode.Text = ""
            ddlCountry.SelectedValue = "0"

            'Clear Company info Controls
            txtCompName.Text = ""
            txtDesignation.Text = ""
            txtCompPhoneNo.Text = ""
            txtCompFaxNo.Text = ""
            ddlIndType.SelectedValue = "0"
            txtCompAdd1.Text = ""
            txtCompAdd2.Text = ""
            txtCompCity.Text = ""
            txtCompState.Text = ""
            txtCompZip.Text = ""
            ddlCompCountry.SelectedValue = "0"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Saves the form after checks: at least one of first name, last name or company must be
    ''' present, and each non-empty name must pass its validator. At least one of email, phone or
    ''' mobile must be present, and a non-empty email must pass ValidateEmail. For example, company
    ''' "Acme" plus a phone number passes, while a first name alone fails with the email/phone
    ''' message.
    ''' </summary>
    Protected Sub btnSubmit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        Dim sSQL As String = String.Empty
        Dim ValidFN As Boolean = False
        Dim ValidLN As Boolean = False
        Dim ValidEmail As Boolean = False
        Try
            ' When page validators fail, nothing further happens here; the validators show their
            ' own messages.
            Page.Validate()
            If Page.IsValid Then
                'Page validations
                'First name or last name or company name
                If (Not String.IsNullOrEmpty(Trim(txtFirstName.Text)) Or Not String.IsNullOrEmpty(Trim(txtLastName.Text)) Or Not String.IsNullOrEmpty(Trim(txtCompName.Text))) Then
                    If Not String.IsNullOrEmpty(Trim(txtFirstName.Text)) Then
                        ValidFN = AbsoluteCommon.MarketingLogic.ValidateFirstName(txtFirstName.Text)
                        If ValidFN = False Then
                            aMsgBox("Please enter valid first name data.", "")
                            Exit Sub
                        End If
                    End If
                    If Not String.IsNullOrEmpty(Trim(txtLastName.Text)) Then
                        ValidLN = AbsoluteCommon.MarketingLogic.ValidateLastName(txtLastName.Text)
                        If ValidLN = False Then
                            aMsgBox("Please enter valid last name data.", "")
                            Exit Sub
                        End If
                    End If
                Else
                    aMsgBox("Please enter either first name and last name or company name .", "")
                    Exit Sub
                End If
                'Email or phone or mobile
                If (Not String.IsNullOrEmpty(Trim(txtEmail.Text)) Or Not String.IsNullOrEmpty(Trim(txtPhoneNo.Text)) Or Not String.IsNullOrEmpty(Trim(txtMobileNo.Text))) Then
                    If Not String.IsNullOrEmpty(Trim(txtEmail.Text)) Then
                        ValidEmail = AbsoluteCommon.MarketingLogic.ValidateEmail(txtEmail.Text)
                        If ValidEmail = False Then
                            aMsgBox("Please enter valid email data.", "")
                            Exit Sub
                        End If
                    End If
                Else
                    aMsgBox("Please enter either email or phone no or mobile no data.", "")
                    Exit Sub
                End If

                ' With cid=42 this builds an UPDATE ending "WHERE ClientID = 42". Text values go
                ' through SQuote, and the reference and bound IDs go through CLng, so a
                ' non-numeric selected value throws and the common error message is shown.
                If Not String.IsNullOrEmpty(CustID) Then
                    ' ModifiedDt receives Date.Now as quoted text, so its format follows the
                    ' server's culture settings.
                    sSQL = " UPDATE tblClient SET FirstName=" & AbsoluteCommon.CommonLogic.SQuote(txtFirstName.Text) & " ,  LastName = " & AbsoluteCommon.CommonLogic.SQuote(txtLastName.Text) & ",  Email = " & AbsoluteCommon.CommonLogic.SQuote(txtEmail.Text) & ",  PhoneNo = " & _
                            AbsoluteCommon.CommonLogic.SQuote(txtPhoneNo.Text) & " , MobileNo = " & AbsoluteCommon.CommonLogic.SQuote(txtMobileNo.Text) & " , Fax = " & _
                            AbsoluteCommon.CommonLogic.SQuote(txtFaxNo.Text) & " , HouseNumber = " & AbsoluteCommon.CommonLogic.SQuote(txtHouseNo.Text) & " , StreetName = " & _
                            AbsoluteCommon.CommonLogic.SQuote(txtStreetName.Text) & ",  City = " & AbsoluteCommon.CommonLogic.SQuote(txtCity.Text) & ",  State = " & _
                            AbsoluteCommon.CommonLogic.SQuote(txtState.Text) & " , Zip = " & AbsoluteCommon.CommonLogic.SQuote(txtZipCode.Text) & " , Country = " & _
                            AbsoluteCommon.CommonLogic.SQuote(ddlCountry.SelectedValue) & ",  CompanyName = " & AbsoluteCommon.CommonLogic.SQuote(txtCompName.Text) & ",  Designation = " & _
                            AbsoluteCommon.CommonLogic.SQuote(txtDesignation.Text) & ",  CompPhoneNo = " & AbsoluteCommon.CommonLogic.SQuote(txtCompPhoneNo.Text) & " , CompFax = " & _
                            AbsoluteCommon.CommonLogic.SQuote(txtCompFaxNo.Text) & ",  IndusType = " & AbsoluteCommon.CommonLogic.SQuote(ddlIndType.SelectedValue) & " , CompURL = " & _
                            AbsoluteCommon.CommonLogic.SQuote(txtURL.Text) & ",  CompAdd1 = " & AbsoluteCommon.CommonLogic.SQuote(txtCompAdd1.Text) & ",  CompAdd2 = " & _
                            AbsoluteCommon.CommonLogic.SQuote(txtCompAdd2.Text) & " , CompCity = " & AbsoluteCommon.CommonLogic.SQuote(txtCompCity.Text) & " , CompState = " & _
                            AbsoluteCommon.CommonLogic.SQuote(txtCompState.Text) & " , CompZip = " & AbsoluteCommon.CommonLogic.SQuote(txtCompZip.Text) & " , CompCountry = " & _
                            AbsoluteCommon.CommonLogic.SQuote(ddlCompCountry.SelectedValue) & " , ReferanceID = " & CLng(ddlRefType.SelectedValue) & " , BoundType = " & _
                            CLng(ddlBoundType.SelectedValue) & " , ModifiedBy = " & AbsoluteCommon.CommonLogic.SQuote(UserID) & " , ModifiedDt = " & _
                             AbsoluteCommon.CommonLogic.SQuote(Date.Now.ToString()) & "  WHERE ClientID = " & CLng(CustID)
                    AbsoluteCommon.DB.ExecuteSQL(sSQL)
                    ' The form is left filled after an update so the user still sees the saved
                    ' values.
                    aMsgBox(AbsoluteCommon.MarketingLogic.GetResourceItem("ClientProfileUpdate.msg"), "")
                Else
                    ' ClientID is not supplied. CreatedBy is the session UserID, and ModifiedBy
                    ' and ModifiedDt are left out of the insert.
                    sSQL = " INSERT INTO tblClient(FirstName,LastName,Email,PhoneNo,MobileNo,Fax,HouseNumber,StreetName,City,State,Zip,Country,  CompanyName,Designation,CompPhoneNo,CompFax,IndusType,CompURL,CompAdd1,CompAdd2,CompCity,CompState,CompZip,CompCountry,ReferanceID,BoundType,CreatedBy ) VALUES ( " & AbsoluteCommon.CommonLogic.SQuote(txtFirstName.Text) & " ," & AbsoluteCommon.CommonLogic.SQuote(txtLastName.Text) & "," & AbsoluteCommon.CommonLogic.SQuote(txtEmail.Text) & ",  " & AbsoluteCommon.CommonLogic.SQuote(txtPhoneNo.Text) & " ," & AbsoluteCommon.CommonLogic.SQuote(txtMobileNo.Text) & " ," & AbsoluteCommon.CommonLogic.SQuote(txtFaxNo.Text) & " , " & AbsoluteCommon.CommonLogic.SQuote(txtHouseNo.Text) & "," & AbsoluteCommon.CommonLogic.SQuote(txtStreetName.Text) & ", " & AbsoluteCommon.CommonLogic.SQuote(txtCity.Text) & "," & AbsoluteCommon.CommonLogic.SQuote(txtState.Text) & "," & AbsoluteCommon.CommonLogic.SQuote(txtZipCode.Text) & ", " & AbsoluteCommon.CommonLogic.SQuote(ddlCountry.SelectedValue) & "," & AbsoluteCommon.CommonLogic.SQuote(txtCompName.Text) & "," & AbsoluteCommon.CommonLogic.SQuote(txtDesignation.Text) & ", " & AbsoluteCommon.CommonLogic.SQuote(txtCompPhoneNo.Text) & " ," & AbsoluteCommon.CommonLogic.SQuote(txtCompFaxNo.Text) & " , " & AbsoluteCommon.CommonLogic.SQuote(ddlIndType.SelectedValue) & "," & AbsoluteCommon.CommonLogic.SQuote(txtURL.Text) & "," & AbsoluteCommon.CommonLogic.SQuote(txtCompAdd1.Text) & ", " & AbsoluteCommon.CommonLogic.SQuote(txtCompAdd2.Text) & "," & AbsoluteCommon.CommonLogic.SQuote(txtCompCity.Text) & "," & AbsoluteCommon.CommonLogic.SQuote(txtCompState.Text) & ",  " & AbsoluteCommon.CommonLogic.SQuote(txtCompZip.Text) & "," & AbsoluteCommon.CommonLogic.SQuote(ddlCompCountry.SelectedValue) & "," & CLng(ddlRefType.SelectedValue) & ", " & CLng(ddlBoundType.SelectedValue) & ", " & AbsoluteCommon.CommonLogic.SQuote(UserID) & " ) "
                    AbsoluteCommon.DB.ExecuteSQL(sSQL)

                    ' Clearing the form after an insert readies it for another client. Without a
                    ' cid the page stays in insert mode.
                    RefreshForm()
                    aMsgBox(AbsoluteCommon.MarketingLogic.GetResourceItem("ClientProfileCreate.msg"), "")
                End If


            End If
        Catch ex As Exception
            ' Any exception in building or running the statement shows only the generic resource
            ' message.
            aMsgBox(AbsoluteCommon.MarketingLogic.GetResourceItem("CommonError.msg"), "")
        End Try
    End Sub

    ''' <summary>
    ''' Passes the ViewState LogID (getLogID's value, or "0") as lid; for example, 17 gives
    ''' FollowClient.aspx?lid=17.
    ''' </summary>
    Protected Sub btnFollowUp_Click(sender As Object, e As EventArgs) Handles btnFollowUp.Click
        Try
            LogID = ViewState("LogID").ToString()
            Response.Redirect(String.Format("FollowClient.aspx?lid={0}", LogID))
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Same as btnFollowUp_Click, but the lid value is sent to Appointment.aspx.
    ''' </summary>
    Protected Sub btnAppointment_Click(sender As Object, e As EventArgs) Handles btnAppointment.Click
        Try
            LogID = ViewState("LogID").ToString()
            Response.Redirect(String.Format("Appointment.aspx?lid={0}", LogID))
        Catch ex As Exception

        End Try
    End Sub
End Class
