Imports System.IO
Imports System.Net

Public Class WebChecker

    ''' <summary>
    ''' Returns the whole response body; a failed request throws from OpenRead, because nothing
    ''' here catches it.
    ''' </summary>
    Public Function AttemptConnect(ByVal sWebAddress As String) As String
        Dim data As Object

        Dim WClient As New Net.WebClient

        If sWebAddress.Contains("://") = False Then
            sWebAddress = "http://" & sWebAddress
        End If

        Dim stream As Stream = WClient.OpenRead(sWebAddress)
        Dim sR As New StreamReader(stream)
        data = sR.ReadToEnd
        sR.Close()
        WClient.Dispose()
        Return data

    End Function

End Class
