Imports System.IO
Imports System.Net.Sockets

''' <summary>
''' Downloads files from an FTP server (one control connection, binary passive transfers) and reports
''' the progress through the IProgressBar members of the form handed in.
''' </summary>
Public Class FTP(Of T As IProgressBar)
    Private sServer As String
    Private sRemotePath As String
    Private sUserID As String
    Private sPassword As String
    Private iPort As Integer
    Private bShowProgress As Boolean
    Private sCaption As String
    Private sProgressPrefix As String
    Private oProgress As T
    Private oControl As TcpClient
    Private oReader As StreamReader
    Private oWriter As StreamWriter
    Private bCancelled As Boolean = False

    ''' <summary>False once the user cancelled: the caller then stops retrying.</summary>
    Public CanRetry As Boolean = True

    Public Sub New(ByVal Server As String, ByVal RemotePath As String, ByVal UserID As String, ByVal Password As String, ByVal Port As Integer, ByVal ShowProgress As Boolean, ByVal Caption As String, ByVal ProgressPrefix As String, ByVal Progress As T)
        sServer = Server
        sRemotePath = RemotePath
        sUserID = UserID
        sPassword = Password
        iPort = Port
        bShowProgress = ShowProgress
        sCaption = Caption
        sProgressPrefix = ProgressPrefix
        oProgress = Progress
        AddHandler oProgress.CancelPressed, AddressOf Progress_CancelPressed
    End Sub

    Private Sub Progress_CancelPressed(ByVal Sender As Object, ByVal e As EventArgs)
        bCancelled = True
        CanRetry = False
    End Sub

    ''' <summary>Sends a command (none: reads the greeting or the reply that closes a transfer) and returns
    ''' the server's reply, whose code must be one of those expected; otherwise the reply is thrown.</summary>
    Private Function Command(ByVal sCommand As String, ByVal ParamArray aExpected() As Integer) As String
        If sCommand IsNot Nothing Then
            oWriter.Write(sCommand & vbCrLf)
            oWriter.Flush()
        End If
        Dim sReply As String = oReader.ReadLine()
        If sReply Is Nothing OrElse sReply.Length < 3 Then Throw New IOException("The FTP server closed the connection.")
        ' A reply of several lines starts with "nnn-" and ends with a line "nnn ".
        Dim sLine As String = sReply
        Do While sLine.Length < 4 OrElse sLine(3) <> " "c OrElse Not sLine.StartsWith(sReply.Substring(0, 3))
            sLine = oReader.ReadLine()
            If sLine Is Nothing Then Throw New IOException("The FTP server closed the connection.")
        Loop
        If Array.IndexOf(aExpected, CInt(Val(sReply.Substring(0, 3)))) < 0 Then Throw New IOException(sReply)
        Return sReply
    End Function

    ''' <summary>Connects and logs in; a refused login throws the server's answer. Transfers use passive
    ''' mode, the only one the callers ask for.</summary>
    Public Sub Login(ByVal Passive As Boolean)
        CloseConnection()
        oControl = New TcpClient(sServer, iPort)
        oReader = New StreamReader(oControl.GetStream(), Text.Encoding.ASCII)
        oWriter = New StreamWriter(oControl.GetStream(), Text.Encoding.ASCII)
        Command(Nothing, 220)
        If Command("USER " & sUserID, 230, 331).StartsWith("331") Then Command("PASS " & sPassword, 230)
        If sRemotePath <> "." Then ChangeDirectory(sRemotePath)
    End Sub

    Public Sub ChangeDirectory(ByVal Directory As String)
        If Directory Is Nothing OrElse Directory.Trim = "" Then Exit Sub
        Command("CWD " & Directory.Replace("\", "/"), 250)
    End Sub

    Public Sub DownloadFile(ByVal RemoteFile As String, ByVal LocalFile As String, ByVal ShowProgress As Boolean, ByVal Title As String, ByVal CanCancel As Boolean, ByVal Overwrite As Boolean)
        If File.Exists(LocalFile) And Not Overwrite Then Throw New IOException("The file " & LocalFile & " already exists.")
        Command("TYPE I", 200)
        Dim lSize As Long = CLng(Val(Command("SIZE " & RemoteFile, 213).Substring(4)))
        Dim bShow As Boolean = ShowProgress And bShowProgress
        If bShow Then
            oProgress.Init(sCaption, Title, sProgressPrefix & RemoteFile, CInt(lSize), 0, CanCancel)
            oProgress.ShowProgress()
        End If
        Directory.CreateDirectory(Path.GetDirectoryName(LocalFile))
        ' Passive mode: "227 Entering Passive Mode (h1,h2,h3,h4,p1,p2)".
        Dim sPassive As String = Command("PASV", 227)
        Dim aAddress() As String = sPassive.Substring(sPassive.IndexOf("("c) + 1).Split(")"c)(0).Split(","c)
        Using oData As New TcpClient(String.Join(".", aAddress, 0, 4), CInt(aAddress(4)) * 256 + CInt(aAddress(5)))
            Command("RETR " & RemoteFile, 125, 150)
            Using oIn As Stream = oData.GetStream(), oOut As New FileStream(LocalFile, FileMode.Create)
                Dim aBuffer(8191) As Byte
                Dim iRead As Integer
                Dim lTotal As Long = 0
                Do
                    If bCancelled Then Throw New OperationCanceledException("The download was cancelled.")
                    iRead = oIn.Read(aBuffer, 0, aBuffer.Length)
                    If iRead <= 0 Then Exit Do
                    oOut.Write(aBuffer, 0, iRead)
                    lTotal += iRead
                    If bShow Then oProgress.UpdateProgress(RemoteFile, CInt(lTotal), Title)
                Loop
            End Using
        End Using
        Command(Nothing, 226, 250)
        If bShow Then oProgress.HideProgress()
    End Sub

    Public Sub CloseConnection()
        If oControl Is Nothing Then Exit Sub
        Try
            Command("QUIT", 221)
        Catch ex As Exception
        End Try
        oControl.Close()
        oControl = Nothing
    End Sub
End Class
