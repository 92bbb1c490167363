Imports System.Text

''' <summary>
''' RC4 stream cipher over the UTF-8 bytes of the text. Encrypt gives the cipher bytes as
''' upper-case hex, text a user can type back; Decrypt takes that hex and gives the text again.
''' </summary>
Public Class RC4Crypt
    Public Enum RC4EncryptOptions As Integer
        Encrypt = 0
        Decrypt = 1
    End Enum

    Public Function RC4(ByVal sText As String, ByVal sKey As String, ByVal Options As RC4EncryptOptions) As String
        Dim aData As Byte()
        If Options = RC4EncryptOptions.Encrypt Then
            aData = Encoding.UTF8.GetBytes(sText)
        Else
            sText = sText.Trim
            If sText.Length Mod 2 <> 0 Then Return ""
            ReDim aData(sText.Length \ 2 - 1)
            For i As Integer = 0 To aData.Length - 1
                If Not Byte.TryParse(sText.Substring(i * 2, 2), Globalization.NumberStyles.HexNumber, Nothing, aData(i)) Then Return ""
            Next
        End If

        Dim aKey As Byte() = Encoding.UTF8.GetBytes(sKey)
        Dim S(255) As Integer
        Dim j As Integer = 0
        Dim iSwap As Integer
        For i As Integer = 0 To 255
            S(i) = i
        Next
        If aKey.Length > 0 Then
            For i As Integer = 0 To 255
                j = (j + S(i) + aKey(i Mod aKey.Length)) Mod 256
                iSwap = S(i) : S(i) = S(j) : S(j) = iSwap
            Next
        End If

        Dim x As Integer = 0
        j = 0
        For k As Integer = 0 To aData.Length - 1
            x = (x + 1) Mod 256
            j = (j + S(x)) Mod 256
            iSwap = S(x) : S(x) = S(j) : S(j) = iSwap
            aData(k) = aData(k) Xor CByte(S((S(x) + S(j)) Mod 256))
        Next

        If Options = RC4EncryptOptions.Encrypt Then
            Dim sb As New StringBuilder
            For Each b As Byte In aData
                sb.Append(b.ToString("X2"))
            Next
            Return sb.ToString
        End If
        Return Encoding.UTF8.GetString(aData)
    End Function
End Class
