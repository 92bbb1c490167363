' Stand-in for whois.aspx on support.example and support.vendor.example, which can't be had here.
' A small HTTP server that the program reaches through the standard http_proxy setting: every GET
' for a path ending in whois.aspx is answered with the caller's address as plain text, any other
' with 404.
' Usage: mono WhoisStandIn.exe <port>
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Class WhoisServer
    Public Shared Sub Main(ByVal args As String())
        Dim oListener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        oListener.Start()
        Console.WriteLine("whois stand-in listening on 127.0.0.1:" & args(0))
        Do
            Dim oClient As TcpClient = oListener.AcceptTcpClient()
            Dim t As New Thread(Sub() Answer(oClient))
            t.IsBackground = True
            t.Start()
        Loop
    End Sub

    Private Shared Sub Answer(ByVal oClient As TcpClient)
        Try
            Using oClient
                Dim oStream As NetworkStream = oClient.GetStream()
                Dim oReader As New StreamReader(oStream, Encoding.ASCII)
                Dim sLine As String = oReader.ReadLine()
                If sLine Is Nothing Then Return
                Dim aRequest As String() = sLine.Split(" "c)
                Do While oReader.ReadLine() <> ""
                Loop
                Dim sBody As String = CType(oClient.Client.RemoteEndPoint, IPEndPoint).Address.ToString
                Dim sStatus As String = "200 OK"
                If aRequest(0) <> "GET" Or Not aRequest(1).Split("?"c)(0).ToLower.EndsWith("/whois.aspx") Then
                    sStatus = "404 Not Found"
                    sBody = "Not found"
                End If
                Console.WriteLine(aRequest(0) & " " & aRequest(1) & " -> " & sStatus)
                Dim aReply As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 " & sStatus & vbCrLf & "Content-Type: text/plain" & vbCrLf & _
                    "Content-Length: " & sBody.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf & sBody)
                oStream.Write(aReply, 0, aReply.Length)
            End Using
        Catch ex As Exception
            Console.WriteLine("whois stand-in: " & ex.Message)
        End Try
    End Sub
End Class
