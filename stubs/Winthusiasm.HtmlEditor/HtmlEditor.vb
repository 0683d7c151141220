' Stand-in for the Winthusiasm.HtmlEditor control (not served by any registry here): a
' multi-line TextBox that keeps the edited text (Text, Enabled).
Imports System.Web.UI.WebControls

Namespace Winthusiasm.HtmlEditor

    Public Class HtmlEditor
        Inherits TextBox

        Public Sub New()
            TextMode = TextBoxMode.MultiLine
        End Sub
    End Class

End Namespace
