Imports System.IO
Imports System.Net

''' <summary>
''' Downloads files from an FTP server with System.Net's FtpWebRequest and reports the progress
''' through the IProgressBar members of the form handed in.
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
    Private bPassive As Boolean = True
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

    Private Function CreateRequest(ByVal sFile As String, ByVal sMethod As String) As FtpWebRequest
        Dim sPath As String = sRemotePath.Replace("\", "/").Trim("/"c)
        If sPath = "." Then sPath = ""
        If sFile <> "" Then sPath = IIf(sPath = "", sFile, sPath & "/" & sFile)
        Dim oRequest As FtpWebRequest = CType(WebRequest.Create("ftp://" & sServer & ":" & iPort & "/" & sPath), FtpWebRequest)
        oRequest.Credentials = New NetworkCredential(sUserID, sPassword)
        oRequest.Method = sMethod
        oRequest.UsePassive = bPassive
        oRequest.UseBinary = True
        oRequest.KeepAlive = False
        Return oRequest
    End Function

    ''' <summary>Logs in (passive or active mode); a refused login throws the server's answer.</summary>
    Public Sub Login(ByVal Passive As Boolean)
        bPassive = Passive
        Using oResponse As FtpWebResponse = CType(CreateRequest("", WebRequestMethods.Ftp.PrintWorkingDirectory).GetResponse(), FtpWebResponse)
        End Using
    End Sub

    Public Sub ChangeDirectory(ByVal Directory As String)
        If Directory Is Nothing OrElse Directory.Trim = "" Then Exit Sub
        Directory = Directory.Replace("\", "/")
        If Directory.StartsWith("/") Or sRemotePath = "." Then
            sRemotePath = Directory
        Else
            sRemotePath = sRemotePath.TrimEnd("/"c) & "/" & Directory
        End If
    End Sub

    Public Sub DownloadFile(ByVal RemoteFile As String, ByVal LocalFile As String, ByVal ShowProgress As Boolean, ByVal Title As String, ByVal CanCancel As Boolean, ByVal Overwrite As Boolean)
        If File.Exists(LocalFile) And Not Overwrite Then Throw New IOException("The file " & LocalFile & " already exists.")
        Dim lSize As Long
        Using oResponse As FtpWebResponse = CType(CreateRequest(RemoteFile, WebRequestMethods.Ftp.GetFileSize).GetResponse(), FtpWebResponse)
            lSize = oResponse.ContentLength
        End Using
        Dim bShow As Boolean = ShowProgress And bShowProgress
        If bShow Then
            oProgress.Init(sCaption, Title, sProgressPrefix & RemoteFile, CInt(lSize), 0, CanCancel)
            oProgress.ShowProgress()
        End If
        Directory.CreateDirectory(Path.GetDirectoryName(LocalFile))
        Using oResponse As FtpWebResponse = CType(CreateRequest(RemoteFile, WebRequestMethods.Ftp.DownloadFile).GetResponse(), FtpWebResponse)
            Using oIn As Stream = oResponse.GetResponseStream(), oOut As New FileStream(LocalFile, FileMode.Create)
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
        If bShow Then oProgress.HideProgress()
    End Sub

    Public Sub CloseConnection()
    End Sub
End Class
