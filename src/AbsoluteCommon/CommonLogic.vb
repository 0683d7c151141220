Namespace Marketing.AbsoluteCommon

    ''' <summary>
    ''' Request values as strings ("" when absent) and SQL literals.
    ''' </summary>
    Public Class CommonLogic

        ''' <summary>A quoted SQL literal with its quotes doubled.</summary>
        Public Shared Function SQuote(ByVal s As String) As String
            Return "'" & If(s, "").Replace("'", "''") & "'"
        End Function

        Public Shared Function Session(ByVal name As String) As String
            Dim ses As SessionState.HttpSessionState = HttpContext.Current.Session
            If ses Is Nothing OrElse ses(name) Is Nothing Then Return ""
            Return ses(name).ToString()
        End Function

        Public Shared Function QueryString(ByVal name As String) As String
            Return If(HttpContext.Current.Request.QueryString(name), "")
        End Function

        Public Shared Function Form(ByVal name As String) As String
            Return If(HttpContext.Current.Request.Form(name), "")
        End Function

    End Class

End Namespace
