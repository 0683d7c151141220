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

    ''' <summary>A dictionary of the pairs: key, value, key, value...</summary>
    Public Shared Function Fields(ByVal ParamArray pairs() As String) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)
        For i As Integer = 0 To pairs.Length - 1 Step 2
            d(pairs(i)) = pairs(i + 1)
        Next
        Return d
    End Function

    ''' <summary>prefix followed by 8 characters of a new GUID: a name no other test uses.</summary>
    Public Shared Function Unique(Optional ByVal prefix As String = "") As String
        Return prefix & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    ''' <summary>The name of the control whose ID is id (for PostBack), in the first grid row that contains text and such a control.</summary>
    Public Function InRow(ByVal text As String, ByVal id As String) As String
        Dim at As Integer = Html.IndexOf(text, StringComparison.Ordinal)
        While at >= 0
            Dim start As Integer = Html.LastIndexOf("<tr", at, StringComparison.Ordinal)
            Dim finish As Integer = Html.IndexOf("</tr>", at, StringComparison.Ordinal)
            If start >= 0 AndAlso finish >= 0 Then
                Dim m As Match = Regex.Match(Html.Substring(start, finish - start), "(?:name=""|__doPostBack\(&#39;)([^""&]*\$" & Regex.Escape(id) & ")(?=[""&])")
                If m.Success Then Return m.Groups(1).Value
            End If
            at = Html.IndexOf(text, at + 1, StringComparison.Ordinal)
        End While
        Throw New Exception("No " & id & " in a row with " & text)
    End Function

    ''' <summary>Presses the image button whose ID is id in the grid row that contains text, as a click on the image does.</summary>
    Public Function ClickInRow(ByVal text As String, ByVal id As String) As String
        Dim name As String = InRow(text, id)
        Return Submit("", Fields(name & ".x", "1", name & ".y", "1"))
    End Function

    ''' <summary>The postback target and argument of the tree node whose text is text.</summary>
    Public Function Node(ByVal text As String) As Match
        Return Regex.Match(Html, "__doPostBack\(&#39;([^&]*treeMain)&#39;,&#39;([^&]*)&#39;\)"">" & Regex.Escape(text) & "</a>")
    End Function

    ''' <summary>Chooses the tree node whose text is text, as a click on it does.</summary>
    Public Function ChooseNode(ByVal text As String) As String
        Dim m As Match = Node(text)
        Assert.True(m.Success, "no tree node " & text)
        Return PostBack(m.Groups(1).Value, m.Groups(2).Value)
    End Function

    ''' <summary>The text of the alert that the page's aMsgBox registered, "" when none.</summary>
    Public ReadOnly Property Alert() As String
        Get
            Return Regex.Match(Html, "alert\('([^']*)'\)").Groups(1).Value
        End Get
    End Property
End Class
