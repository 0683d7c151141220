Imports System.Net.Mail
Imports System.Text.RegularExpressions

Namespace Marketing.AbsoluteCommon

    ''' <summary>
    ''' The site's shared rules: resource strings, lists, validation and mail.
    ''' </summary>
    Public Class MarketingLogic

        ''' <summary>The text of a resource string of tbl_Master_Resources, "" when there is none.</summary>
        Public Shared Function GetResourceItem(ByVal name As String) As String
            ' Only rows whose DelFlg is False count. When several rows share the name, the first
            ' row the query returns is used.
            Dim dt As DataTable = DB.GetTable("SELECT ResourceValue FROM tbl_Master_Resources WHERE ResourceName=@p0 AND DelFlg=False", name)
            If dt.Rows.Count = 0 Then Return ""
            Return DB.RowField(dt.Rows(0), "ResourceValue")
        End Function

        ''' <summary>Fills a list from a table, after a first item of value "0".</summary>
        Public Shared Sub fillCombo(ByVal list As ListControl, ByVal tableName As String, ByVal textField As String, ByVal valueField As String, ByVal whereClause As String, ByVal orderBy As String)
            ' Names are bracketed. whereClause and orderBy are added as written, after the WHERE
            ' and ORDER BY keywords, and an empty string leaves the clause out. For example, ("T",
            ' "N", "I", "DelFlg=False", "N") builds SELECT [N],[I] FROM [T] WHERE DelFlg=False
            ' ORDER BY N.
            Dim sql As String = String.Format("SELECT [{0}],[{1}] FROM [{2}]", textField, valueField, tableName)
            If whereClause <> "" Then sql &= " WHERE " & whereClause
            If orderBy <> "" Then sql &= " ORDER BY " & orderBy
            ' The list is cleared first so that refilling does not duplicate items. The
            ' placeholder with value 0 always comes first, ahead of the table's rows.
            list.Items.Clear()
            list.Items.Add(New ListItem("--Select--", "0"))
            For Each row As DataRow In DB.GetTable(sql).Rows
                list.Items.Add(New ListItem(DB.RowField(row, textField), DB.RowField(row, valueField)))
            Next
        End Sub

        ''' <summary>The site's date format (resource DateFormat).</summary>
        Public Shared Function GetMarketingDateFormat() As String
            ' An empty or missing DateFormat resource falls back to yyyy-MM-dd.
            Dim format As String = GetResourceItem("DateFormat")
            Return If(format = "", "yyyy-MM-dd", format)
        End Function

        Public Shared Function ValidateEmail(ByVal email As String) As Boolean
            Return Regex.IsMatch(Trim(email), "^[\w.+-]+@[\w-]+(\.[\w-]+)+$")
        End Function

        Public Shared Function ValidateFirstName(ByVal name As String) As Boolean
            ' The trimmed name must start with an ASCII letter. After that it may hold only
            ' letters, spaces, dots, apostrophes and hyphens. An empty string fails, and VB's Trim
            ' turns Nothing into "", so Nothing fails too.
            Return Regex.IsMatch(Trim(name), "^[A-Za-z][A-Za-z .'-]*$")
        End Function

        Public Shared Function ValidateLastName(ByVal name As String) As Boolean
            ' Last names follow exactly the first-name rule.
            Return ValidateFirstName(name)
        End Function

        ''' <summary>The company's e-mail address, the sender of the site's mail.</summary>
        Public Shared Function getMailFrom() As String
            ' Takes the first undeleted company row and gives "" when there is none.
            Dim dt As DataTable = DB.GetTable("SELECT Email FROM tbl_Master_Company WHERE DelFlg=False")
            If dt.Rows.Count = 0 Then Return ""
            Return DB.RowField(dt.Rows(0), "Email")
        End Function

        Public Shared Function ParseEmailFormat(ByVal template As String, ByVal token As String, ByVal value As String) As String
            ' Replaces every occurrence of token, case-sensitively, with value as given, with no
            ' HTML encoding.
            Return template.Replace(token, value)
        End Function

        Public Shared Sub SendMail(ByVal from As String, ByVal [to] As String, ByVal subject As String, ByVal body As String, ByVal isHtml As Boolean, ByVal cc As String, ByVal bcc As String)
            ' The to string, and the strings given to CC.Add and Bcc.Add, may each hold
            ' comma-separated addresses. An empty cc or bcc is skipped.
            Dim msg As New MailMessage(from, [to], subject, body)
            msg.IsBodyHtml = isHtml
            If cc <> "" Then msg.CC.Add(cc)
            If bcc <> "" Then msg.Bcc.Add(bcc)
            ' The SMTP host is read from the SMTPServer resource on each send, and the client uses
            ' its default port. Send blocks until the server accepts the message or an exception
            ' is thrown.
            Dim client As New SmtpClient(GetResourceItem("SMTPServer"))
            client.Send(msg)
        End Sub

        ''' <summary>HTML for a thumbnail of an image that links to linkPath.</summary>
        Public Shared Function getThumbnail_withpath(ByVal imagePath As String, ByVal linkPath As String, ByVal size As Integer) As String
            ' Both URLs are attribute-encoded. size sets only the width, so the browser scales the
            ' height to keep the image's proportions.
            Return String.Format("<a href=""{0}"" target=""_blank""><img src=""{1}"" width=""{2}"" border=""0"" alt="""" /></a>", HttpUtility.HtmlAttributeEncode(linkPath), HttpUtility.HtmlAttributeEncode(imagePath), size)
        End Function

        Public Shared Function CheckExistingRole(ByVal roleName As String) As Boolean
            ' True when at least one undeleted role has exactly this name.
            Return DB.GetTable("SELECT RoleID FROM tbl_Master_Roles WHERE RoleName=@p0 AND DelFlg=False", roleName).Rows.Count > 0
        End Function

        Public Shared Function CheckExistingEmail(ByVal email As String) As Boolean
            ' Deleted users do not count, so an address whose user was flagged deleted passes this
            ' check.
            Return DB.GetTable("SELECT UserID FROM tblUsers WHERE Email=@p0 AND DelFlg=False", email).Rows.Count > 0
        End Function

    End Class

End Namespace
