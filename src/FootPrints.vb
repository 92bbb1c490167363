' Records installer progress events as rows in a FootPrints database table, along with details
' about the machine. A caller fills in the company fields, then calls WriteSuccess or WriteFail
' with a step from FootPrintType. Each call opens its own connection, inserts one row with the
' public and local address, the company fields and the instance GUID, and closes the connection.
' Helper functions read installed Access versions from the registry and turn Windows version
' numbers into a name.
Imports System.IO
Imports System.Net
Imports Microsoft.Win32

Public Class FootPrints

    ''' <summary>
    ''' The company fields are copied into every row this instance writes. Set them before calling
    ''' the write methods, or the rows carry 0 and empty strings.
    ''' </summary>
    Public iVMLCompanyID As Integer = 0
    Public sCompanyName As String = ""
    Public sCompanyPhone As String = ""
    Public sCompanyEmail As String = ""
    ''' <summary>
    ''' Set once, in the constructor, so every row written by the same instance shares one GUIDCode
    ''' and the rows of one run can be grouped together.
    ''' </summary>
    Public sGUID As String = ""

    Public Sub New()
        sGUID = Guid.NewGuid().ToString()
    End Sub

    ''' <summary>
    ''' These numeric values are what is stored in FootPrintTypeID, so changing a number changes
    ''' what is recorded for that step.
    ''' </summary>
    Public Enum FootPrintType As Integer
        Application_Launch = 1
        Registration_Form = 2
        Accept_License = 3
        Registration_Emails = 4
        Begin_Download = 5
        Download_Progress = 6
        Finish_Download = 7
        Un_Zip_Package = 8
        Install_Crystal_Reports = 9
        Install_Access_Runtime = 10
        Install_Pro_Gold_i2 = 11
        Install_Pro_Gold_Utilities = 12
        Install_FMS_Memo = 13
        Install_SQL_Server = 14
        Launch_Pro_Gold_i2 = 15
        Install_Canceled = 16
        Registration_Form_Validation = 17
        View_License = 18
        Decline_License = 19
        View_Registration = 20
        Registration_Form_Closed = 21
        Clear_Folder_Compression = 22
    End Enum

    ''' <summary>
    ''' Inserts one row with Success = 1 and a NULL ErrorText. The timestamp comes from the database
    ''' server's GetDate, not the local clock. If the connection does not open, nothing is written
    ''' and no error is raised.
    ''' </summary>
    Public Sub WriteSuccess(ByVal fpid As FootPrintType, Optional ByVal iDownloadPercent As Integer = 0)
        Dim oSQL As New SQL(False)
        If oSQL.OpenVMLConnection Then
            Try
                ' GetPublicIP is called inside the Try, so if the web request throws, the Finally
                ' still closes the connection before the exception reaches the caller. GetLocalIP
                ' may return Nothing, and ?. then passes Nothing to FixSQL instead of throwing.
                oSQL.Execute("Insert into FootPrints ([FootPrintTypeID],[Public_IP],[Local_IP],[Company_ID],[CompanyName],[CompanyPhone],[CompanyEmail],[DownloadPercent],[Success],[ErrorText],[GUIDCode],DateTimeStamp) Values(" & fpid & "," & oSQL.FixSQL(GetPublicIP, "'", "") & "," & oSQL.FixSQL(GetLocalIP?.ToString, "'", "") & "," & iVMLCompanyID & "," & oSQL.FixSQL(sCompanyName, "'", "") & "," & oSQL.FixSQL(sCompanyPhone, "'", "") & "," & oSQL.FixSQL(sCompanyEmail, "'", "") & "," & iDownloadPercent & ",1,NULL,'" & sGUID & "',GetDate())")
            Finally
                oSQL.CloseConnection()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same insert as WriteSuccess, but with Success = 0 and the error text passed through FixSQL
    ''' like the other text values.
    ''' </summary>
    Public Sub WriteFail(ByVal fpid As FootPrintType, ByVal sErrorText As String, Optional ByVal iDownloadPercent As Integer = 0)
        Dim oSQL As New SQL(False)
        If oSQL.OpenVMLConnection Then
            Try
                oSQL.Execute("Insert into FootPrints ([FootPrintTypeID],[Public_IP],[Local_IP],[Company_ID],[CompanyName],[CompanyPhone],[CompanyEmail],[DownloadPercent],[Success],[ErrorText],[GUIDCode],DateTimeStamp) Values(" & fpid & "," & oSQL.FixSQL(GetPublicIP, "'", "") & "," & oSQL.FixSQL(GetLocalIP?.ToString, "'", "") & "," & iVMLCompanyID & "," & oSQL.FixSQL(sCompanyName, "'", "") & "," & oSQL.FixSQL(sCompanyPhone, "'", "") & "," & oSQL.FixSQL(sCompanyEmail, "'", "") & "," & iDownloadPercent & ",0," & oSQL.FixSQL(sErrorText, "'", "") & ",'" & sGUID & "',GetDate())")
            Finally
                oSQL.CloseConnection()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Checks registry versions 8 through 12 in order and builds one line per Access version found:
    ''' a padded label followed by the executable path. Returns the text No Access Products when
    ''' none is found.
    ''' </summary>
    Private Function GetOfficeProducts() As String
        '8 = 97
        '9 = 2000
        '10 = 2002
        '11 = 2003
        '12 = 2007

        Dim s, sValue As String
        sValue = ""

        s = CheckAccessVersion("8")
        If s <> "" Then sValue = "Access 97     " & s & vbCrLf

        s = CheckAccessVersion("9")
        If s <> "" Then sValue = sValue & "Access 2000   " & s & vbCrLf

        s = CheckAccessVersion("10")
        If s <> "" Then sValue = sValue & "Access 2002   " & s & vbCrLf

        s = CheckAccessVersion("11")
        If s <> "" Then sValue = sValue & "Access 2003   " & s & vbCrLf

        s = CheckAccessVersion("12")
        If s <> "" Then sValue = sValue & "Access 2007   " & s & vbCrLf

        If sValue = "" Then sValue = "No Access Products"

        Return sValue

    End Function

    ''' <summary>
    ''' Reads the default value of the Open command for the given Access version under
    ''' HKEY_CLASSES_ROOT. Returns an empty string if the key is missing, the value is empty, or the
    ''' command does not name MSAccess.exe.
    ''' </summary>
    Private Function CheckAccessVersion(ByVal Version As String) As String
        Dim keyCR As RegistryKey
        Dim sKey As String
        Dim sResult As String = ""
        Dim iPos As Integer

        sKey = "Access.Application." & Version & "\Shell\Open\Command\"
        Try
            keyCR = Registry.ClassesRoot.OpenSubKey(sKey)
        Catch ex As Exception
            ' A registry error is shown to the user, and the version is then treated as not
            ' installed.
            MessageBox.Show("Unable to find registry information." & vbCrLf & vbCrLf & ex.Message, "Check Access Version Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return ""
        End Try

        If Not keyCR Is Nothing Then
            Try
                sResult = keyCR.GetValue("")
            Catch ex As Exception
                MessageBox.Show("Unable to find registry value." & vbCrLf & vbCrLf & ex.Message, "Check Access Version Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Return ""
            End Try
            keyCR.Close()
        End If

        If sResult = "" Then
            Return ""
        End If

        ' The MSAccess.exe match ignores case, and the command is cut at its first slash to drop
        ' the switches. For example, "C:\Office\MSACCESS.EXE" /NOSTARTUP becomes the quoted path
        ' with a trailing space.
        If InStr(1, sResult, "MSAccess.exe", CompareMethod.Text) > 0 Then
            iPos = InStr(1, sResult, "/", CompareMethod.Binary)
            If iPos > 0 Then sResult = Left(sResult, iPos - 1)
            Return sResult
        Else
            Return ""
        End If

    End Function

    Private Function GetLocalIP() As System.Net.IPAddress
        Dim ipHostInfo As IPHostEntry
        Dim ipLocal As IPAddress
        Try
            ipHostInfo = Dns.GetHostByName(Dns.GetHostName)
            ' Only the first address from the host lookup is used. Any exception, including one
            ' from an empty address list, gives Nothing.
            ipLocal = ipHostInfo.AddressList.GetValue(0)
            Return ipLocal
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Maps the platform and version numbers to a display name. Any combination not listed, such as
    ''' major 5 with a minor above 2 or another platform, reaches the end without a Return and so
    ''' gives Nothing.
    ''' </summary>
    Private Function GetOSVersion() As String
        Select Case Environment.OSVersion.Platform
            Case PlatformID.Win32S
                Return "Win 3.1"
            Case PlatformID.Win32Windows
                Select Case Environment.OSVersion.Version.Minor
                    Case 0
                        Return "Windows 95"
                    Case 10
                        Return "Windows 98"
                    Case 90
                        Return "Windows ME"
                    Case Else
                        Return "Unknown"
                End Select
            Case PlatformID.Win32NT
                Select Case Environment.OSVersion.Version.Major
                    Case 3
                        Return "NT 3.51"
                    Case 4
                        Return "NT 4.0"
                    Case 5
                        Select Case Environment.OSVersion.Version.Minor
                            Case 0
                                Return "Windows 2000"
                            Case 1
                                Return "Windows XP"
                            Case 2
                                Return "Windows 2003"
                        End Select
                    Case 6
                        Return "Windows Vista/Windows 2008"
                    Case Else
                        Return "Unknown"
                End Select
            Case PlatformID.WinCE
                Return "Win CE"
        End Select
    End Function

    ''' <summary>
    ''' Uses the whole response body as the address text, without trimming it. There is no error
    ''' handling here, so network failures pass up to the write methods.
    ''' </summary>
    Private Function GetPublicIP() As String
        Dim oClient As WebClient = New WebClient
        Dim oPageStream As Stream
        Dim oReader As StreamReader
        Dim sPublicIP As String
        oPageStream = oClient.OpenRead("http://support.example/whois.aspx")
        oReader = New StreamReader(oPageStream)
        sPublicIP = oReader.ReadToEnd
        oReader.Close()
        oClient.Dispose()
        Return sPublicIP
    End Function

End Class
