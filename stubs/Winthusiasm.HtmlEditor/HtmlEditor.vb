' Stand-in for the Winthusiasm.HtmlEditor control (not served by any registry here): a
' multi-line TextBox that keeps the edited text (Text, Enabled).
Imports System.Web.UI.WebControls

Namespace Winthusiasm.HtmlEditor

    Public Class HtmlEditor
        Inherits TextBox

        Public Sub New()
            TextMode = TextBoxMode.MultiLine
        End Sub

        ' Mono's TextBox indents the text after the textarea's leading line break, and the browser
        ' posts that indent back as part of the text: write both without the indent.
        Protected Overrides Sub Render(ByVal writer As System.Web.UI.HtmlTextWriter)
            RenderBeginTag(writer)
            writer.Write(vbCrLf & System.Web.HttpUtility.HtmlEncode(Text))
            RenderEndTag(writer)
        End Sub
    End Class

End Namespace
