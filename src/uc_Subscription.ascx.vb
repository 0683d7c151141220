' Handles the newsletter sign-up form. The subscribe button looks up the entered email among
' subscriber rows not flagged deleted. It then either inserts a new row or, when the unregister
' box is ticked, flags the existing row deleted and stamps its modification time. Each outcome
' clears the form where it succeeds and reports back through a resource-text alert built by
' aMsgBox.
Imports System.Web.UI
Imports Marketing.AbsoluteCommon
Imports Marketing.AbsoluteCommon.DB
Imports Marketing.AbsoluteCommon.CommonLogic
Imports Marketing.AbsoluteCommon.MarketingLogic

Partial Public Class UC_SubsriptionNewsletter
    Inherits System.Web.UI.UserControl

    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init

    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub
    ''' <summary>
    ''' strReturnURL adds a redirect after the alert is dismissed; when it is left empty the user
    ''' stays on the current page.
    ''' </summary>
    Private Sub aMsgBox(ByVal strMsg As String, Optional ByVal strReturnURL As String = "")
        Dim strBlr As New Text.StringBuilder
        strBlr.Append("alert('" & strMsg & "');")
        If strReturnURL <> "" Then
            strBlr.Append("window.location='" & strReturnURL & "';")
        End If
        ' The final True makes ScriptManager wrap the text in script tags. Registering through
        ' ScriptManager lets the alert run after partial-page postbacks as well as full ones.
        ScriptManager.RegisterStartupScript(Me, Me.GetType(), "show", strBlr.ToString(), True)
    End Sub
    Protected Sub btnSubscribe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSubscribe.Click
        Dim strSQL As String = String.Empty
        Dim blnExist As Boolean = False
        Try
            strSQL = "SELECT * FROM tbl_Newsletter_Subscriber WHERE DelFlg=False AND Email = " & SQuote(txtSubscription.Text)
            Dim drsearch As IDataReader = DB.GetRS(strSQL)
            ' blnExist is only consulted in the unregister branch; the insert branch runs without
            ' checking it.
            If drsearch.Read() Then
                blnExist = True
            End If
            If chkUnRegister.Checked = False Then
                'insert
                strSQL = "INSERT INTO tbl_Newsletter_Subscriber(Email) VALUES(" & SQuote(txtSubscription.Text) & ")"
                DB.ExecuteSQL(strSQL)
                txtSubscription.Text = ""
                chkUnRegister.Checked = False
                aMsgBox(MarketingLogic.GetResourceItem("SubscribeNewsletter.msg"))


            Else
                'delete
                If blnExist = True Then
                    ' The update matches on email alone, so every row for that address is flagged.
                    ' The timestamp is the server's local time, formatted as text with the current
                    ' culture.
                    strSQL = "UPDATE tbl_Newsletter_Subscriber SET DelFlg=True,ModifiedDt=" & SQuote(DateTime.Now.ToString()) & " WHERE Email = " & SQuote(txtSubscription.Text) & " "
                    DB.ExecuteSQL(strSQL)
                    txtSubscription.Text = ""
                    chkUnRegister.Checked = False
                    aMsgBox(MarketingLogic.GetResourceItem("Un-SubscribeNewsletter.msg"))
                Else
                    ' Shown when unregistering an address that has no active row; the form is left
                    ' as typed so the user can correct it.
                    aMsgBox(MarketingLogic.GetResourceItem("UnknownSubscriber.msg"), "")
                End If
            End If

        Catch ex As Exception
        End Try
    End Sub
End Class
