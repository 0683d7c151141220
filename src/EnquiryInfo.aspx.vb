' Lists three kinds of submitted records (contact-us entries, product enquiries and client
' feedback) in three GridViews, each with soft delete, paging and sorting. Each grid has its own
' sort column and direction held in ViewState; these are seeded on the first request and read by
' the matching load routine when it builds the ORDER BY clause. Every row-command, paging and
' sorting handler first sets EditIndex to -1, then updates the grid or ViewState, and finally
' calls the same load routine to rebind. Page_Load must seed the ViewState keys before any loader
' runs, because each loader calls ToString on them.
Imports Marketing.AbsoluteCommon
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Web.UI.WebControls
Imports System.Web.UI

Partial Class EnquiryInfo
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Set from the session on every request, including postbacks, since page fields do not survive
    ''' between requests; only the feedback delete writes it back, as ModifiedBy.
    ''' </summary>
    Protected UserID As String

#Region "Page Init,Load"
    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        '######### Page Title ###############

        Me.Title = MarketingLogic.GetResourceItem("SiteName") + MarketingLogic.GetResourceItem("SeparatorSymbol") + MarketingLogic.GetResourceItem("Roles.title")

        '########## Response Header ##########
        Response.CacheControl = "private"
        Response.Expires = 0
        Response.AddHeader("pragma", "no-cache")
        '########### Session ###############
        UserID = CommonLogic.Session("UserID")
        ' Defaults are set only on the first request; postbacks keep whatever the Sorting handlers
        ' last stored. All three default to DESC, so the first header click on any grid switches
        ' it to ASC.
        If Not (Page.IsPostBack) Then
            Me.ViewState("ContactSort") = "CID"
            Me.ViewState("ContactSortOrder") = "DESC"

            Me.ViewState("EnquirySort") = "PE.CreatedDt"
            Me.ViewState("EnquirySortOrder") = "DESC"

            Me.ViewState("FeedSort") = "FeedBackID"
            Me.ViewState("FeedSortOrder") = "DESC"

            ' Runs after the ViewState keys exist, because the loaders dereference them without a
            ' null check.
            getPageDetails()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Builds a JavaScript alert and, when a return URL is given, a redirect that runs after the
    ''' alert is dismissed; the message is inserted between single quotes exactly as passed.
    ''' </summary>
    Private Sub aMsgBox(ByVal strMsg As String, Optional ByVal strReturnURL As String = "")
        Dim sb As New StringBuilder
        sb.Append("alert('" & strMsg & "');")
        If (strReturnURL <> "") Then
            sb.Append("window.location='" & strReturnURL & "';")
        End If
        ' The script is registered with a fixed type and the key "show", so ScriptManager emits
        ' only the first script registered under that key in a request.
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), _
        "show", sb.ToString(), True)
    End Sub

    ''' <summary>
    ''' Accepts a sort expression only if it is one or more dot-separated parts, each either a
    ''' bracketed name or a plain identifier. For example, "PE.CreatedDt" and "[PE.FirstName]" pass,
    ''' while "CID DESC" fails on the space; null or empty input returns False.
    ''' </summary>
    Private Shared Function IsSortColumn(ByVal expr As String) As Boolean
        Const part As String = "(\[[^\[\]]+\]|[A-Za-z_][A-Za-z0-9_]*)"
        Return Not String.IsNullOrEmpty(expr) AndAlso Regex.IsMatch(expr, "^" & part & "(\." & part & ")*$")
    End Function

    Protected Sub getPageDetails()

        ' Each loader has its own Try, so a failure in one grid's query does not stop the other
        ' two from binding.
        Try
            doContactUs()
            doProdEnquiry()
            doFeedBack()
        Catch ex As Exception

        End Try
    End Sub

    '####################################################################################
    '####################### Function Contact Us Start ##################################
    '####################################################################################
    Protected Sub doContactUs()
        Dim sql As String = String.Empty
        Try
            ' The sort column and direction are appended straight from ViewState, so only values
            ' that passed IsSortColumn, or the seeded defaults, should ever be stored there.
            sql = " SELECT * FROM tblContactUsDetail WHERE DelFlg=False ORDER BY " & Me.ViewState("ContactSort").ToString() & " " & Me.ViewState("ContactSortOrder").ToString()
            gMain.DataSource = DB.GetDS(sql, False)
            gMain.DataBind()
        Catch ex As Exception

        End Try

    End Sub

    Protected Sub gMain_RowCommand(sender As Object, e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles gMain.RowCommand
        Dim sql As New StringBuilder(2500)
        Try
            ' Only the "DeleteItem" command is handled; any other command name leaves the grid
            ' unchanged.
            If e.CommandName = "DeleteItem" Then
                gMain.EditIndex = -1
                Dim cID As String = e.CommandArgument.ToString()
                Try
                    ' CLng turns the command argument into a number before it goes into the SQL,
                    ' so a non-numeric argument throws here and is caught by the inner Catch,
                    ' which shows the common error message.
                    sql.Append(String.Format("UPDATE tblContactUsDetail SET DelFlg=True " & _
                                             "WHERE CID = {0} ", CLng(cID).ToString()))
                    DB.ExecuteSQL(sql.ToString())
                    ' The reload filters on DelFlg=False, so the row just flagged drops out of the
                    ' grid before the confirmation alert is shown.
                    doContactUs()
                    aMsgBox(MarketingLogic.GetResourceItem("DeleteContactUs.msg"))
                Catch ex As Exception
                    aMsgBox(MarketingLogic.GetResourceItem("CommonError.msg"))
                End Try
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' If setting the new page index or rebinding fails, the Catch falls back to page 0 and rebinds
    ''' once more.
    ''' </summary>
    Protected Sub gMain_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles gMain.PageIndexChanging
        Try
            gMain.EditIndex = -1
            gMain.PageIndex = e.NewPageIndex
            doContactUs()
        Catch ex As Exception
            gMain.PageIndex = 0
            doContactUs()
        End Try
    End Sub

    Protected Sub gMain_Sorting(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewSortEventArgs) Handles gMain.Sorting
        Try
            gMain.EditIndex = -1
            ' An expression that fails the check leaves the stored sort untouched, and the grid is
            ' not rebound.
            If Not IsSortColumn(e.SortExpression) Then
                Exit Sub
            End If
            Me.ViewState("ContactSort") = e.SortExpression
            ' The direction flips on every accepted click, even when a different column is chosen.
            ' For example, with CID DESC stored, a click on FirstName gives FirstName ASC.
            If Me.ViewState("ContactSortOrder").ToString() = "ASC" Then
                Me.ViewState("ContactSortOrder") = "DESC"
            Else
                Me.ViewState("ContactSortOrder") = "ASC"
            End If
            doContactUs()
        Catch ex As Exception

        End Try

    End Sub
    '####################################################################################
    '####################### Function Contact Us End ####################################
    '####################################################################################

    '####################################################################################
    '####################### Function Product Enquiry Start #############################
    '####################################################################################
    Protected Sub doProdEnquiry()
        Dim sql As String = String.Empty
        Try
            ' The comma-separated FROM list with equality conditions in WHERE acts as an inner
            ' join, so an enquiry whose Like, Products or Reference value has no matching master
            ' row is not listed.
            sql = " SELECT [PE.EnquiryID] AS EnquiryID,[PE.FirstName] AS FirstName,[PE.LastName] AS LastName,[PE.CompanyName] AS CompanyName, " & _
                 " [PE.Designation] AS Designation,[PE.PhoneNo] AS PhoneNo,[PE.MobileNo] AS MobileNo,[PE.Email] AS Email, " & _
                 " [PE.PostalAddress] AS PostalAddress,[PE.Suburb] AS Suburb,[PE.PostCode] AS PostCode,[PE.State] AS State, " & _
                 " [PF.Name] AS [LikeContact],[PR.Name] AS [ProductsEnquiry],[RF.Name] AS [ReferenceEnquiry],[PE.Comment] AS [Comment] " & _
                 " FROM tblProductEnquiry AS PE,tbl_Master_Preference AS PF,tbl_Master_Product AS PR, tbl_Master_Reference AS RF " & _
                 " WHERE PE.DelFlg=False AND PE.Like = PF.PreferID AND PE.Products = PR.ProductID " & _
                 " AND PE.Reference = RF.ReferenceID " & _
                 " ORDER BY " & Me.ViewState("EnquirySort").ToString() & " " & Me.ViewState("EnquirySortOrder").ToString()
            ' The aliases in the SELECT fix the column names that the grid's bound fields must
            ' use.
            gProdEnquiry.DataSource = DB.GetDS(sql, False)
            gProdEnquiry.DataBind()
        Catch ex As Exception

        End Try
    End Sub

    Protected Sub gProdEnquiry_RowCommand(sender As Object, e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles gProdEnquiry.RowCommand
        Dim sql As New StringBuilder(2500)
        Try
            ' The delete flow is the same as for contact-us rows; only the table and key column
            ' differ.
            If e.CommandName = "DeleteItem" Then
                gProdEnquiry.EditIndex = -1
                Dim enquiryID As String = e.CommandArgument.ToString()
                Try
                    sql.Append(String.Format("UPDATE tblProductEnquiry SET DelFlg=True " & _
                                             "WHERE EnquiryID = {0} ", CLng(enquiryID).ToString()))
                    DB.ExecuteSQL(sql.ToString())
                    doProdEnquiry()
                    aMsgBox(MarketingLogic.GetResourceItem("DeleteProductEnquiry.msg"))
                Catch ex As Exception
                    aMsgBox(MarketingLogic.GetResourceItem("CommonError.msg"))
                End Try
            End If
        Catch ex As Exception

        End Try
    End Sub

    Protected Sub gProdEnquiry_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles gProdEnquiry.PageIndexChanging
        Try
            gProdEnquiry.EditIndex = -1
            gProdEnquiry.PageIndex = e.NewPageIndex
            doProdEnquiry()
        Catch ex As Exception
            gProdEnquiry.PageIndex = 0
            doProdEnquiry()
        End Try
    End Sub

    Protected Sub gProdEnquiry_Sorting(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewSortEventArgs) Handles gProdEnquiry.Sorting
        Try
            gProdEnquiry.EditIndex = -1
            If Not IsSortColumn(e.SortExpression) Then
                Exit Sub
            End If
            Me.ViewState("EnquirySort") = e.SortExpression
            If Me.ViewState("EnquirySortOrder").ToString() = "ASC" Then
                Me.ViewState("EnquirySortOrder") = "DESC"
            Else
                Me.ViewState("EnquirySortOrder") = "ASC"
            End If
            doProdEnquiry()
        Catch ex As Exception

        End Try

    End Sub
    '####################################################################################
    '####################### Function Product Enquiry End ###############################
    '####################################################################################

    '####################################################################################
    '####################### Function Client FeedBack Start #############################
    '####################################################################################
    Protected Sub doFeedBack()
        Dim sql As String = String.Empty
        Try
            ' The feedback query likewise omits any row whose ProductID or CountryID has no match
            ' in the product or country table.
            sql = " SELECT  [CF.FeedBackID] AS [FeedBackID],[CF.FirstName] AS [FirstName],[CF.LastName] AS [LastName],[CF.CompanyName] AS [CompanyName], " & _
                  " [CF.Satisfaction] AS [Satisfaction],[CF.Quality] AS [Quality],[CF.Costs] AS [Costs],[CF.TimelyDelivery] AS [TimelyDelivery], " & _
                  " [CF.Rating] AS [Rating],[CF.Comment] AS [Comment],[PR.Name] AS [ProductName],[CO.CountryName] AS [CountryName] " & _
                  "FROM tblClientFeedback AS CF,tbl_Master_Product AS PR, tbl_Master_Country AS CO " & _
                  "WHERE CF.DelFlg=False AND " & _
                  " CF.ProductID = PR.ProductID AND CF.CountryID = CO.CountryID" & _
                  " ORDER BY " & Me.ViewState("FeedSort").ToString() & " " & Me.ViewState("FeedSortOrder").ToString()
            gMainFeedback.DataSource = DB.GetDS(sql, False)
            gMainFeedback.DataBind()
        Catch ex As Exception

        End Try
    End Sub

    Protected Sub gMainFeedback_RowCommand(sender As Object, e As System.Web.UI.WebControls.GridViewCommandEventArgs) Handles gMainFeedback.RowCommand
        Dim sql As New StringBuilder(2500)
        Try
            If e.CommandName = "DeleteItem" Then
                gMainFeedback.EditIndex = -1
                Dim feedBackId As String = e.CommandArgument.ToString()
                Try
                    ' This is the only delete that also records who made the change and when;
                    ' UserID and the current time, as text, both pass through CommonLogic.SQuote
                    ' before being placed in the statement.
                    sql.Append(String.Format("UPDATE tblClientFeedback SET DelFlg=True,ModifiedBy={1},ModifiedDt={2} " & _
                                             "WHERE FeedBackID = {0} ", CLng(feedBackId).ToString(), CommonLogic.SQuote(UserID), CommonLogic.SQuote(Date.Now.ToString)))
                    DB.ExecuteSQL(sql.ToString())
                    doFeedBack()
                    aMsgBox(MarketingLogic.GetResourceItem("DeleteFeedback.msg"))
                Catch ex As Exception
                    aMsgBox(MarketingLogic.GetResourceItem("CommonError.msg"))
                End Try
            End If
        Catch ex As Exception

        End Try
    End Sub

    Protected Sub gMainFeedback_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles gMainFeedback.PageIndexChanging
        Try
            gMainFeedback.EditIndex = -1
            gMainFeedback.PageIndex = e.NewPageIndex
            doFeedBack()
        Catch ex As Exception
            gMainFeedback.PageIndex = 0
            doFeedBack()
        End Try
    End Sub

    ''' <summary>
    ''' The validate, store and toggle sequence matches the other two grids but uses the Feed
    ''' ViewState keys.
    ''' </summary>
    Protected Sub gMainFeedback_Sorting(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewSortEventArgs) Handles gMainFeedback.Sorting
        Try
            gMainFeedback.EditIndex = -1
            If Not IsSortColumn(e.SortExpression) Then
                Exit Sub
            End If
            Me.ViewState("FeedSort") = e.SortExpression
            If Me.ViewState("FeedSortOrder").ToString() = "ASC" Then
                Me.ViewState("FeedSortOrder") = "DESC"
            Else
                Me.ViewState("FeedSortOrder") = "ASC"
            End If
            doFeedBack()
        Catch ex As Exception

        End Try

    End Sub
    '####################################################################################
    '####################### Function Client FeedBack End ###############################
    '####################################################################################
End Class
