Imports System.Web.UI
Imports Marketing.AbsoluteCommon.MarketingLogic
Imports Marketing.AbsoluteCommon
Imports System.Text
Imports System.Web.UI.WebControls
Imports System.Web
Imports System.Data.SqlClient


Partial Class Profile
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Profile
    ''' </summary>
    Protected ReadOnly Property UserProfile() As System.Web.Profile.DefaultProfile
        Get
            ' As on the home page, CType raises InvalidCastException when the profile object is
            ' not a DefaultProfile.
            Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property
    ''' <summary>
    ''' Application Instance.
    ''' </summary>
    Protected ReadOnly Property ApplicationInstance() As System.Web.HttpApplication
        Get
            Return Me.Context.ApplicationInstance
        End Get
    End Property
    ''' <summary>
    ''' User ID.
    ''' </summary>
    Protected UserID As String
    ''' <summary>
    ''' Email Id.
    ''' </summary>
    Protected EmailID As String

    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init

    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Three resource items are joined in this order: site name, separator and page title.
        Title = GetResourceItem("SiteName") + GetResourceItem("SeparatorSymbol") + GetResourceItem("Profile.title")
        Response.CacheControl = "private"
        Response.Expires = 0
        Response.AddHeader("pragma", "no-cache")
        ' Both session values are reread on every request, including postbacks, so btnSubmit_Click
        ' works with the current session's UserID.
        UserID = CommonLogic.Session("UserID")
        EmailID = CommonLogic.Session("Email")

        If String.IsNullOrEmpty(UserID) Then
            ' Response.Redirect with one argument ends the response, so nothing below runs for a
            ' session without a UserID.
            Response.Redirect("SignUp.aspx")
        End If

        If Not Page.IsPostBack Then
            ' The country list must be filled before LoadProfile sets ddlCountry.SelectedValue,
            ' because a value that matches no item cannot be selected.
            IntializeContent()
            LoadProfile()
        End If
    End Sub
    ''' <summary>
    ''' Java script alert.
    ''' </summary>
    Private Sub aMsgBox(ByVal strMsg As String, Optional ByVal strReturnURL As String = "")
        Dim Script As New StringBuilder
        Script.Append("alert('" & strMsg & "');")
        If strReturnURL <> "" Then
            Script.Append("window.location='" & strReturnURL & "';")
        End If
        ScriptManager.RegisterStartupScript(Me, Me.GetType, "show", Script.ToString, True)
    End Sub
    ''' <summary>
    ''' Intilalize content.
    ''' </summary>
    Protected Sub IntializeContent()
        Try
            ' Fills ddlCountry from tbl_Master_Country using the DelFlg=False filter. Any failure
            ' is ignored, and the page still loads with whatever items the list already holds.
            fillCombo(ddlCountry, "tbl_Master_Country", "CountryName", "CountryID", "DelFlg=False", "CountryName")
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Load prifile .
    ''' </summary>
    Protected Sub LoadProfile()
        Dim strSQL As String = String.Empty
        Try
            ' UserID is appended without quotes, so the query expects the session value to be a
            ' numeric id.
            strSQL = " SELECT Title,FirstName,MiddleName,LastName,Gender,Address1,Address2,  City,State,ZIPCode,Country,PhoneNo,MobileNo FROM tblUserDetails WHERE DelFlg=False AND UserID=" & UserID
            Dim rsData As IDataReader = DB.GetRS(strSQL)
            ' With no detail row, as for a new user, each control keeps its markup default and the
            ' form starts empty.
            If rsData.Read Then
                ddlTitle.SelectedValue = DB.RSField(rsData, "Title")
                txtFirstName.Text = DB.RSField(rsData, "FirstName")
                txtMiddleInitial.Text = DB.RSField(rsData, "MiddleName")
                txtLastName.Text = DB.RSField(rsData, "LastName")
                ddlGender.SelectedValue = DB.RSField(rsData, "Gender")
                txtAddress1.Text = DB.RSField(rsData, "Address1")
                txtAddress2.Text = DB.RSField(rsData, "Address2")
                txtCity.Text = DB.RSField(rsData, "City")
                txtState.Text = DB.RSField(rsData, "State")
                txtZIP.Text = DB.RSField(rsData, "ZIPCode")
                ddlCountry.SelectedValue = DB.RSField(rsData, "Country")
                txtPhoneNo.Text = DB.RSField(rsData, "PhoneNo")
                txtMobileNo.Text = DB.RSField(rsData, "MobileNo")
            End If
        Catch ex As Exception
            ' Any failure, such as a stored Country missing from ddlCountry, resets the three
            ' lists to the item with value 0. Text boxes filled before the failing line keep their
            ' values.
            ddlTitle.SelectedValue = "0"
            ddlGender.SelectedValue = "0"
            ddlCountry.SelectedValue = "0"
        End Try
    End Sub
    ''' <summary>
    ''' Saves the form for the session's user by updating an existing non-deleted row or, failing
    ''' that, inserting a new one.
    ''' </summary>
    Protected Sub btnSubmit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSubmit.Click
        Dim strSQL As String = String.Empty
        Try
            strSQL = "SELECT Count(*) AS NoOfRow FROM tblUserDetails WHERE DelFlg=False AND UserID=" & UserID
            Dim rsData As IDataReader = DB.GetRS(strSQL)
            ' The count is compared as text. A count of 0 is not greater than "0" and leads to the
            ' insert, while a count such as 2 compares greater and leads to the update.
            If rsData.Read AndAlso rsData("NoOfRow").ToString() > "0" Then
                ' This WHERE clause matches every row for this UserID whatever its DelFlg, unlike
                ' the count above.
                strSQL = "UPDATE tblUserDetails SET Title = " & CommonLogic.SQuote(ddlTitle.SelectedValue) & ", FirstName=" & CommonLogic.SQuote(txtFirstName.Text) & ", MiddleName=" & CommonLogic.SQuote(txtMiddleInitial.Text) & ", LastName=" & CommonLogic.SQuote(txtLastName.Text) & ", Gender=" & CommonLogic.SQuote(ddlGender.SelectedValue) & ", Address1=" & CommonLogic.SQuote(txtAddress1.Text) & ", Address2=" & CommonLogic.SQuote(txtAddress2.Text) & ", City=" & CommonLogic.SQuote(txtCity.Text) & ", State=" & CommonLogic.SQuote(txtState.Text) & ", ZIPCode=" & CommonLogic.SQuote(txtZIP.Text) & ", Country=" & CommonLogic.SQuote(ddlCountry.SelectedValue) & ", PhoneNo=" & CommonLogic.SQuote(txtPhoneNo.Text) & ", MobileNo=" & CommonLogic.SQuote(txtMobileNo.Text) & " WHERE UserID=" & UserID
                DB.ExecuteSQL(strSQL)
                aMsgBox(GetResourceItem("ProfileUpdated.msg"), "")
            Else
                ' UserID fills both the UserID column, unquoted, and CreatedBy, which is passed
                ' through CommonLogic.SQuote like the form fields.
                strSQL = "INSERT INTO tblUserDetails(UserID,Title,FirstName,MiddleName,LastName,Gender, Address1,Address2,City,State,ZIPCode,Country,PhoneNo,MobileNo,CreatedBy) VALUES (" & UserID & "," & CommonLogic.SQuote(ddlTitle.SelectedValue) & "," & CommonLogic.SQuote(txtFirstName.Text) & ",  " & CommonLogic.SQuote(txtMiddleInitial.Text) & "," & CommonLogic.SQuote(txtLastName.Text) & ",  " & CommonLogic.SQuote(ddlGender.SelectedValue) & "," & CommonLogic.SQuote(txtAddress1.Text) & ",  " & CommonLogic.SQuote(txtAddress2.Text) & " ," & CommonLogic.SQuote(txtCity.Text) & ",  " & CommonLogic.SQuote(txtState.Text) & " ," & CommonLogic.SQuote(txtZIP.Text) & ",  " & CommonLogic.SQuote(ddlCountry.SelectedValue) & " ," & CommonLogic.SQuote(txtPhoneNo.Text) & ",  " & CommonLogic.SQuote(txtMobileNo.Text) & "," & CommonLogic.SQuote(UserID) & " )"
                DB.ExecuteSQL(strSQL)
                aMsgBox(GetResourceItem("ProfileCreated.msg"), "")
            End If
        Catch ex As Exception
            ' A failure in the count, the update or the insert shows the shared error message
            ' instead of a confirmation.
            aMsgBox(GetResourceItem("CommonError.msg"), "")
        End Try
    End Sub

    ''' <summary>
    ''' Cancel posts back but changes nothing; Page_Load skips reloading on postback, so the form
    ''' keeps the entered values.
    ''' </summary>
    Protected Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click

    End Sub
End Class
