''' <summary>
''' Gathers name/value pairs for a query string and encrypts them, with their expiry date,
''' into one URL-safe value (RC4 hex) for the "eps" parameter of the support pages.
''' </summary>
Public Class ParamCypher
    Private Const sParamKey As String = "<PARAM_CYPHER_KEY>"
    Private oParams As New List(Of String)

    Public Sub AddParam(ByVal sName As String, ByVal sValue As String)
        oParams.Add(Uri.EscapeDataString(sName) & "=" & Uri.EscapeDataString(sValue))
    End Sub

    Public Function EncryptParams(ByVal dExpires As Date) As String
        Dim oCrypt As New RC4Crypt
        Dim sPlain As String = String.Join("&", oParams.ToArray) & "&expires=" & Format(dExpires, "yyyyMMdd")
        Return oCrypt.RC4(sPlain, sParamKey, RC4Crypt.RC4EncryptOptions.Encrypt)
    End Function
End Class
