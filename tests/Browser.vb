Imports System.IO

''' <summary>
''' Drives the site as a browser does: keeps cookies, reads the form of the last page and posts
''' it back with its hidden fields, the given fields (by control ID) and the pressed button.
''' </summary>
Public Class Browser
    Private ReadOnly Client As HttpClient
    Public Url As String
    Public Html As String = ""

    Public Sub New(ByVal baseUrl As String)
        Client = New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()}) With {
            .BaseAddress = New Uri(baseUrl), .Timeout = TimeSpan.FromSeconds(120)}
    End Sub

    Public Function Open(ByVal page As String) As String
        Return Take(Client.GetAsync(page).Result)
    End Function

    Private Function Take(ByVal response As HttpResponseMessage) As String
        Url = response.RequestMessage.RequestUri.PathAndQuery
        Html = response.Content.ReadAsStringAsync().Result
        Return Html
    End Function

    ''' <summary>The form's current values, as a browser would post them.</summary>
    Public Function FormFields() As Dictionary(Of String, String)
        Dim fields As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(Html, "<input\b[^>]*>", RegexOptions.IgnoreCase)
            Dim type As String = Attr(m.Value, "type").ToLower()
            Dim name As String = Attr(m.Value, "name")
            If name = "" OrElse type = "submit" OrElse type = "image" OrElse type = "file" OrElse type = "button" Then Continue For
            If (type = "checkbox" OrElse type = "radio") AndAlso Not m.Value.Contains("checked") Then Continue For
            fields(name) = WebUtility.HtmlDecode(Attr(m.Value, "value"))
        Next
        For Each m As Match In Regex.Matches(Html, "<select\b[^>]*>(.*?)</select>", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
            Dim opts As MatchCollection = Regex.Matches(m.Groups(1).Value, "<option\b[^>]*>")
            Dim chosen As String = ""
            For Each o As Match In opts
                If chosen = "" OrElse o.Value.Contains("selected") Then chosen = Attr(o.Value, "value")
                If o.Value.Contains("selected") Then Exit For
            Next
            fields(Attr(m.Value, "name")) = WebUtility.HtmlDecode(chosen)
        Next
        For Each m As Match In Regex.Matches(Html, "<textarea\b[^>]*>(.*?)</textarea>", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
            fields(Attr(m.Value, "name")) = WebUtility.HtmlDecode(m.Groups(1).Value.TrimStart(ControlChars.Cr, ControlChars.Lf))
        Next
        Return fields
    End Function

    Private Shared Function Attr(ByVal tag As String, ByVal name As String) As String
        Dim m As Match = Regex.Match(tag, "\b" & name & "=""([^""]*)""", RegexOptions.IgnoreCase)
        Return If(m.Success, m.Groups(1).Value, "")
    End Function

    ''' <summary>The full name of the control whose ID is id (or the name itself).</summary>
    Public Function FieldName(ByVal id As String) As String
        Dim m As Match = Regex.Match(Html, "name=""([^""]*\$" & Regex.Escape(id) & ")""")
        Return If(m.Success, m.Groups(1).Value, id)
    End Function

    ''' <summary>Posts the form back as if the button (a control ID) was pressed.</summary>
    Public Function Submit(ByVal button As String, Optional ByVal values As Dictionary(Of String, String) = Nothing,
                           Optional ByVal files As Dictionary(Of String, String) = Nothing) As String
        Dim fields As Dictionary(Of String, String) = FormFields()
        If values IsNot Nothing Then
            For Each kv In values
                fields(FieldName(kv.Key)) = kv.Value
            Next
        End If
        If button <> "" Then fields(FieldName(button)) = "x"
        Return PostFields(fields, files)
    End Function

    ''' <summary>Raises a postback event, as a link button or a grid command does.</summary>
    Public Function PostBack(ByVal target As String, ByVal argument As String, Optional ByVal values As Dictionary(Of String, String) = Nothing) As String
        Dim fields As Dictionary(Of String, String) = FormFields()
        If values IsNot Nothing Then
            For Each kv In values
                fields(FieldName(kv.Key)) = kv.Value
            Next
        End If
        fields("__EVENTTARGET") = target
        fields("__EVENTARGUMENT") = argument
        Return PostFields(fields, Nothing)
    End Function

    Private Function PostFields(ByVal fields As Dictionary(Of String, String), ByVal files As Dictionary(Of String, String)) As String
        Dim action As String = WebUtility.HtmlDecode(Regex.Match(Html, "<form [^>]*action=""([^""]*)""").Groups(1).Value)
        Dim target As New Uri(New Uri(Client.BaseAddress, Url), action)
        ' The master page's form is multipart: every file input goes along, empty when no file is chosen.
        Dim content As New MultipartFormDataContent()
        For Each kv In fields
            content.Add(New StringContent(kv.Value), kv.Key)
        Next
        For Each m As Match In Regex.Matches(Html, "<input\b[^>]*type=""file""[^>]*>")
            Dim name As String = Attr(m.Value, "name")
            Dim chosen As String = ""
            If files IsNot Nothing Then
                For Each kv In files
                    If FieldName(kv.Key) = name Then chosen = kv.Value
                Next
            End If
            ' A browser names the file's type by its extension.
            Dim ext As String = Path.GetExtension(chosen).TrimStart("."c).ToLower()
            Dim part As New ByteArrayContent(If(chosen = "", New Byte() {}, File.ReadAllBytes(chosen)))
            part.Headers.ContentType = New Headers.MediaTypeHeaderValue(If(ext = "txt", "text/plain", If(ext = "gif" OrElse ext = "png" OrElse ext = "jpeg", "image/" & ext, If(ext = "jpg", "image/jpeg", "application/octet-stream"))))
            part.Headers.ContentDisposition = New Headers.ContentDispositionHeaderValue("form-data") With {
                .Name = """" & name & """", .FileName = """" & Path.GetFileName(chosen) & """"}
            content.Add(part)
        Next
        Return Take(Client.PostAsync(target, content).Result)
    End Function

    ''' <summary>The text of the alert that the page's aMsgBox registered, "" when none.</summary>
    Public ReadOnly Property Alert() As String
        Get
            Return Regex.Match(Html, "alert\('([^']*)'\)").Groups(1).Value
        End Get
    End Property
End Class
