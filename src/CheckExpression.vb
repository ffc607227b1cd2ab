''' <summary>
''' Checks on text that the user or a settings file supplies.
''' </summary>
Public Class CheckExpression
    ''' <summary>
    ''' True when the text is an absolute http, https or ftp address.
    ''' </summary>
    Public Shared Function CheckURL(ByVal text As String) As Boolean
        Dim uriResult As Uri = Nothing
        If Not Uri.TryCreate(text, UriKind.Absolute, uriResult) Then Return False
        Return uriResult.Scheme = Uri.UriSchemeHttp Or uriResult.Scheme = Uri.UriSchemeHttps Or uriResult.Scheme = Uri.UriSchemeFtp
    End Function
End Class
