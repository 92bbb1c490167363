' Downloads one installation package over FTP and then runs a fixed chain of bundled installers,
' showing progress on this form. Load picks the FTP server from the database and sets the paths,
' then starts t2. The t2 tick loads a web page, and that page's DocumentCompleted arms t, whose
' Elapsed handler runs the download and install chain. Elapsed runs off the UI thread, so the
' chain updates the form through the Safe* wrappers, which marshal each call through Invoke. The
' FTP object gets this form as its IProgressBar. Registry flags under the current user let a later
' run skip a download that already succeeded.
Imports System.IO
Imports System.Management


Public Class InstallProgress
    Implements IProgressBar

    ''' <summary>
    ''' Package file name, used as both the server file name and the local file name, and later
    ''' executed from sDownloadPath.
    ''' </summary>
    Dim sFileList As String = "ProGoldi2InstallB.exe"
    Dim URL As String = "update.downloads.example"
    ''' <summary>
    ''' URL, UserID, Password and sServerPath start from settings and constants. GetNextServer may
    ''' overwrite them, and its Catch restores these same defaults.
    ''' </summary>
    Dim UserID As String = My.Settings.FTPUserID
    Dim Password As String = My.Settings.FTPPassword
    Dim sServerPath As String = "ProGoldInstallFiles"
    Dim Port As Integer = 21
    ''' <summary>
    ''' A System.Timers.Timer created in code raises Elapsed on a thread-pool thread. t2 is a
    ''' Windows Forms timer, so its Tick runs on the UI thread.
    ''' </summary>
    Private WithEvents t As New Timers.Timer
    Private WithEvents t2 As New Timer
    Dim sInstallPath As String = ""
    ''' <summary>
    ''' Divisor for the percentages in UpdateProgress. It starts at 1 so the division has a nonzero
    ''' divisor before Init replaces it with iMax.
    ''' </summary>
    Dim iTotalSize As Integer = 1
    Dim iUnique As Integer = -1
    Dim sDownloadPath As String = ""
    Public InstallSQL As Boolean = True
    Public InstallDrive As String
    Public oFootPrints As FootPrints
    ''' <summary>
    ''' Last download percentage logged to FootPrints. UpdateProgress logs only when the new
    ''' percentage is exactly 10 above it.
    ''' </summary>
    Public iLastProgress As Integer = 0
    ''' <summary>
    ''' Cleared only at the end of ExecuteInstall, so a normal exit skips the cancel prompt in
    ''' FormClosing.
    ''' </summary>
    Dim bPromptForExit As Boolean = True

    Public Event CancelPressed As IProgressBar.CancelPressedEventHandler Implements IProgressBar.CancelPressed

    Public Sub bCancel_Click(sender As Object, e As EventArgs) Implements IProgressBar.bCancel_Click
    End Sub

    'Cross thread stuff
    Delegate Sub DelegateInit(ByVal sCaption As String, ByVal sTitle As String, ByVal sProgress As String, ByVal iMax As Integer, ByVal iCurrent As Integer, ByVal CanCancel As Boolean)
    ''' <summary>
    ''' Each delegate matches the signature of the method it wraps, as Invoke requires.
    ''' </summary>
    Delegate Sub DelegateNoParams()
    Delegate Sub DelegateSetDownloadPercent(ByVal iPercent As Integer)
    Delegate Sub DelegateUpdateProgress(ByVal sProgress As String, ByVal iCurrent As Integer, ByVal sTitle As String)

    Public Enum UnZipProgress As Integer
        ByByte = 0
        ByFile = 1
    End Enum


    ''' <summary>
    ''' Every Safe* wrapper follows the same pattern. Off the UI thread, Invoke runs the target on
    ''' the UI thread and blocks the caller until it returns; on the UI thread, the target is called
    ''' directly.
    ''' </summary>
    Public Sub SafeCloseProgress() Implements IProgressBar.CloseProgress
        If Me.InvokeRequired Then
            Dim d As New DelegateNoParams(AddressOf CloseProgress)
            Me.Invoke(d)
        Else
            CloseProgress()
        End If
    End Sub

    Public Sub SafeSetMarquee()
        If Me.InvokeRequired Then
            Dim d As New DelegateNoParams(AddressOf SetMarquee)
            Me.Invoke(d)
        Else
            SetMarquee()
        End If
    End Sub

    Public Sub SafeSetBlocks()
        If Me.InvokeRequired Then
            Dim d As New DelegateNoParams(AddressOf SetBlocks)
            Me.Invoke(d)
        Else
            SetBlocks()
        End If
    End Sub

    Public Sub SafeHideProgress() Implements IProgressBar.HideProgress
        If Me.InvokeRequired Then
            Dim d As New DelegateNoParams(AddressOf HideProgress)
            Me.Invoke(d)
        Else
            HideProgress()
        End If
    End Sub

    Public Sub SafeInit(ByVal sCaption As String, ByVal sTitle As String, ByVal sProgress As String, ByVal iMax As Integer, ByVal iCurrent As Integer, Optional ByVal CanCancel As Boolean = False) Implements IProgressBar.Init
        If Me.InvokeRequired Then
            Dim d As New DelegateInit(AddressOf Init)
            ' The argument array must follow DelegateInit's parameter order, because Invoke binds
            ' the values by position.
            Me.Invoke(d, New Object() {sCaption, sTitle, sProgress, iMax, iCurrent, CanCancel})
        Else
            Init(sCaption, sTitle, sProgress, iMax, iCurrent, CanCancel)
        End If
    End Sub

    Public Sub SafeSetDownloadPercent(ByVal iPercent As Integer)
        If Me.InvokeRequired Then
            Dim d As New DelegateSetDownloadPercent(AddressOf SetDownloadPercent)
            Me.Invoke(d, New Object() {iPercent})
        Else
            SetDownloadPercent(iPercent)
        End If
    End Sub

    Public Sub SafeShowProgress() Implements IProgressBar.ShowProgress
        If Me.InvokeRequired Then
            Dim d As New DelegateNoParams(AddressOf ShowProgress)
            Me.Invoke(d)
        Else
            ShowProgress()
        End If
    End Sub

    Public Sub SafeUpdateProgress(ByVal sProgress As String, ByVal iCurrent As Integer, Optional ByVal sTitle As String = "") Implements IProgressBar.UpdateProgress
        If Me.InvokeRequired Then
            Dim d As New DelegateUpdateProgress(AddressOf UpdateProgress)
            ' sTitle is always passed, even when it is the default empty string, because the
            ' delegate takes exactly three arguments.
            Me.Invoke(d, New Object() {sProgress, iCurrent, sTitle})
        Else
            UpdateProgress(sProgress, iCurrent, sTitle)
        End If
    End Sub

    Public Sub SafeSetTopMostFalse()
        If Me.InvokeRequired Then
            Dim d As New DelegateNoParams(AddressOf SetTopMostFalse)
            Me.Invoke(d)
        Else
            SetTopMostFalse()
        End If
    End Sub

    Public Sub SetTopMostFalse()
        Me.TopMost = False
    End Sub

    'End Cross thread stuff

    Private Sub InstallProgress_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The prompt appears only while bPromptForExit is set. Answering No cancels the close;
        ' otherwise a cancellation footprint is written, and a logging failure is ignored so the
        ' form still closes.
        If bPromptForExit Then
            Dim dgResult As DialogResult = MessageBox.Show("Are you sure you wish to cancel you installation of Pro Gold i2?", "Cancel Installation", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            If dgResult = DialogResult.No Then
                e.Cancel = True
            End If

            Try
                If Not e.Cancel Then oFootPrints.WriteSuccess(FootPrints.FootPrintType.Install_Canceled, 0)
            Catch ex As Exception

            End Try
        End If

    End Sub

    Private Sub InstallProgress_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Runs first so the server fields are set before any download. It also uses oFootPrints,
        ' so the caller must assign it before the form loads.
        GetNextServer()

        sInstallPath = Application.StartupPath + "\"

        ' InstallDrive is joined without a separator, so it must end in a backslash. For example,
        ' "C:\" gives "C:\Pro Gold i2\ProGoldInstall\".
        sDownloadPath = InstallDrive + "Pro Gold i2\ProGoldInstall\"

        ' Starts the chain after load: t2 tick, then navigation, then DocumentCompleted, then t
        ' elapsed, then download and install.
        t2.Interval = 250
        t2.Enabled = True
        ' IntPtr.Size is 8 only in a 64-bit process. Only that case resizes the form; a 32-bit
        ' process keeps the designer height.
        If 8 = IntPtr.Size Then
            ' 64-bit
            Me.Height = 163
        Else
            ' 32 bit
        End If


    End Sub

    ''' <summary>
    ''' Reads the first row returned by the DownloadServerDistribution procedure and decrypts the
    ''' stored password with RC4. When the row's ID is positive, it records a history row tied to
    ''' this install's footprint GUID. If the connection does not open, the fields keep their
    ''' current values. Any exception resets them to the built-in defaults.
    ''' </summary>
    Public Sub GetNextServer()
        Try
            Dim SQ As New SQL(False)
            Dim i As Integer = 0
            Dim oCrypt As New RC4Crypt

            If SQ.OpenVMLConnection Then
                Dim dr As SqlClient.SqlDataReader
                dr = SQ.PopulateReader("Exec DownloadServerDistribution")

                If dr IsNot Nothing Then
                    If dr.Read Then
                        URL = dr("DownloadServerAddress").ToString
                        UserID = dr("DownloadServerUserID").ToString

                        Dim sPass = dr("DownloadServerPassword").ToString

                        Password = oCrypt.RC4(sPass, "<RC4_KEY>", RC4Crypt.RC4EncryptOptions.Decrypt)

                        sServerPath = dr("DownloadServerPath").ToString

                        ' i stays 0 when no row is read, which skips the history insert below.
                        i = dr("DownloadServerID")
                    End If

                    ' The reader is closed before Execute runs, because a connection with an open
                    ' reader cannot run another command without multiple active result sets.
                    dr.Close()

                    If i > 0 Then
                        ' Single quotes in the GUID are doubled so it stays inside the SQL string
                        ' literal.
                        SQ.Execute("Insert into [DownloadServerHistory](DownloadServerID,DowloadTimeStamp,FootPrintGUID) Values(" + i.ToString + ",GetDate(),'" + Replace(oFootPrints.sGUID, "'", "''") + "')")
                    End If
                End If

                SQ.CloseConnection()
            End If

        Catch ex As Exception
            URL = "update.downloads.example"
            UserID = My.Settings.FTPUserID
            Password = My.Settings.FTPPassword
            sServerPath = "ProGoldInstallFiles"
        End Try
    End Sub

    Private Sub wbFlash_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles wbFlash.DocumentCompleted
        ' The one-shot timer fires 250 ms after the page finishes loading, and its Elapsed handler
        ' starts the real work.
        Me.t.Interval = 250
        Me.t.Enabled = True
    End Sub

    Private Sub t2_Tick(sender As Object, e As EventArgs) Handles t2.Tick
        ' Disabled first so the page is loaded only once.
        t2.Enabled = False
        Me.wbFlash.Navigate("http://www.presentation.example/test.html")
        Application.DoEvents()

    End Sub

    Private Sub t_Elapsed(sender As Object, e As Timers.ElapsedEventArgs) Handles t.Elapsed
        ' Disabling t on entry keeps one arming from running the long chain again while it is
        ' still in progress.
        Me.t.Enabled = False

        If Not Directory.Exists(sDownloadPath) Then
            Directory.CreateDirectory(sDownloadPath)
        End If

        Dim di As New DirectoryInfo((InstallDrive + "Pro Gold i2"))

        ' Any nonzero attribute value leads to the uncompress attempt. SetFolderCompression then
        ' checks that the folder exists.
        If di.Attributes <> 0 Then
            SetFolderCompression(di, False)
        End If

        ' A "Success" Download flag from an earlier run skips straight to the install. Otherwise
        ' the install runs only if DownloadSequence returns True.
        If Not CheckDownloadSuccess() Then
            If DownloadSequence() Then
                'Now All downloadeded we should begin the install.
                ExecuteInstall()
            End If
        Else
            ExecuteInstall()
        End If
    End Sub

    Public Sub SetFolderCompression(ByVal path As DirectoryInfo, ByVal bon As Boolean)
        ' 1) Check if current path exists
        Try
            If path.Exists = True Then
                ' 2) Create instance of ManagementObject class
                Dim _curPath As New ManagementObject("Win32_Directory.Name=""" & path.FullName.Replace("\", "\\") & """")
                If (bon = True) Then
                    ' 3) Compress directory
                    _curPath.InvokeMethod("Compress", Nothing, Nothing)

                Else
                    ' 4) Uncompress directory
                    _curPath.InvokeMethod("Uncompress", Nothing, Nothing)
                    ' Only the uncompress branch logs success. Any exception from either branch is
                    ' logged as a failure with its message.
                    oFootPrints.WriteSuccess(FootPrints.FootPrintType.Clear_Folder_Compression, 0)

                End If
            End If
        Catch ex As Exception
            oFootPrints.WriteFail(FootPrints.FootPrintType.Clear_Folder_Compression, ex.Message, 0)
        End Try
    End Sub

    Public Sub SetDownloadPercent(ByVal iPercent As Integer)
        lblPercent.Text = iPercent.ToString + "%"

    End Sub

    Public Sub HideProgress()
        pbInstallProgress.Visible = False
        lblInstallProgress.Visible = False

    End Sub

    ''' <summary>
    ''' iMax serves as both the bar's Maximum and the shared divisor iTotalSize, so Init must run
    ''' before UpdateProgress calls that expect correct percentages.
    ''' </summary>
    Public Sub Init(ByVal sCaption As String, ByVal sTitle As String, ByVal sProgress As String, ByVal iMax As Integer, ByVal iCurrent As Integer, Optional ByVal CanCancel As Boolean = False)
        lblTitle.Text = sTitle
        lblInstallProgress.Text = "Preparing to download " + sProgress
        pbInstallProgress.Maximum = iMax
        iTotalSize = iMax
        pbInstallProgress.Value = iCurrent
        lblLocation.Text = ("Location: " + sDownloadPath)
    End Sub

    Public Sub ShowProgress()
        pbInstallProgress.Visible = True
        lblInstallProgress.Visible = True
    End Sub

    Public Sub UpdateProgress(ByVal sProgress As String, ByVal iCurrent As Integer, Optional ByVal sTitle As String = "")

        Dim iPercent As Integer = 0
        ' This exact title selects install mode, which shows sProgress as given and skips the
        ' percentage logging. Any other title formats a download line such as "(250 of 1000)".
        If sTitle = "Installing Pro Gold i2." Then
            lblInstallProgress.Text = sProgress
        Else
            lblInstallProgress.Text = "Downloading Installation File: " + sProgress + " (" + iCurrent.ToString + " of " + iTotalSize.ToString + ")"
            Try
                ' In VB, / on Integers gives a Double, and Math.Round rounds halves to the even
                ' number. For example, 250/1000 gives 25, and 12.5 rounds to 12.
                iPercent = Math.Round((iCurrent / iTotalSize) * 100)
            Catch ex As Exception

            End Try
            ' Logging happens when the percentage is exactly 10 above the last logged value: 10
            ' after 0, then 20, and so on. Zero is never logged.
            If iLastProgress + 10 = iPercent And iPercent <> 0 Then
                iLastProgress = iPercent

                Try
                    oFootPrints.WriteSuccess(FootPrints.FootPrintType.Download_Progress, iPercent)
                Catch ex As Exception

                End Try
            End If
        End If

        ' Value must lie between the bar's Minimum and Maximum, so iCurrent must not exceed the
        ' iMax given to Init.
        pbInstallProgress.Value = iCurrent
        Dim iTotalPerc As Integer = Math.Round((iCurrent / iTotalSize) * 100)
        ' The download percentage is capped at 99, so 100% appears only when ExecuteInstall sets
        ' it after the last installer.
        If iTotalPerc = 100 Then
            iTotalPerc = 99
        End If

        SafeSetDownloadPercent(iTotalPerc)
        ' DoEvents repaints the form while the caller keeps working.
        Application.DoEvents()
    End Sub

    Public Sub CloseProgress()
    End Sub

    Public Sub SetMarquee()
        pbInstallProgress.Style = ProgressBarStyle.Marquee
        Application.DoEvents()

    End Sub
    Public Sub SetBlocks()
        pbInstallProgress.Style = ProgressBarStyle.Blocks
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Runs on the timer's worker thread, so the UI is updated only through the Safe* wrappers.
    ''' Each process is started and waited on before the next one, in this fixed order. The
    ''' percentages shown are fixed milestones (1, 10, 25, 40, 50, 70, 80, 100), not measured
    ''' progress. Any exception stops the remaining steps, and then neither the launch nor the
    ''' Complete flag happens.
    ''' </summary>
    Public Sub ExecuteInstall()
        Dim frmFinished As Finished

        Try
            lblDownloadProgress.Text = "Install Progress"
            SafeShowProgress()
            ' Passing the install-mode title and a 1-of-1 range makes later UpdateProgress calls
            ' with that title show plain text.
            SafeInit("Extracting Files", "Installing Pro Gold i2.", "Extracting Files", 1, 1, False)
            SafeUpdateProgress("Extracting Files", 1, "")
            SafeSetMarquee()
            SafeSetDownloadPercent(1)
            Application.DoEvents()

            Dim pHandle As System.Diagnostics.Process = System.Diagnostics.Process.Start(sDownloadPath + sFileList)
            ' WaitForExit blocks only this worker thread, so the form can still repaint through
            ' the invoked updates.
            pHandle.WaitForExit()
            Try
                oFootPrints.WriteSuccess(FootPrints.FootPrintType.Un_Zip_Package, 0)
            Catch ex As Exception

            End Try


            'Install Crystal Reports
            pHandle = System.Diagnostics.Process.Start(sDownloadPath + "PGUtilities\CrystalReports\CRRedist2005_x86.msi", "/qn")
            ' The status text changes after the installer has started, and the step ends when its
            ' process exits.
            SafeUpdateProgress("Installing Crystal Reports", 1, "Installing Pro Gold i2.")
            SafeSetDownloadPercent(10)
            SafeSetMarquee()

            pHandle.WaitForExit()
            Try
                oFootPrints.WriteSuccess(FootPrints.FootPrintType.Install_Crystal_Reports, 0)
            Catch ex As Exception

            End Try



            'Install Access Runtime
            pHandle = System.Diagnostics.Process.Start(sDownloadPath + "Runtime\ACCESSRT.MSI", "/qn")
            SafeUpdateProgress("Installing Access Runtime", 1, "Installing Pro Gold i2.")
            SafeSetDownloadPercent(25)
            SafeSetMarquee()

            pHandle.WaitForExit()
            Try
                oFootPrints.WriteSuccess(FootPrints.FootPrintType.Install_Access_Runtime, 0)
            Catch ex As Exception

            End Try


            'Install Pro Gold
            pHandle = System.Diagnostics.Process.Start(sDownloadPath + "ProGold\SetupProGoldi2.msi", "/qn TARGETDIR=""" + InstallDrive + "Pro Gold i2\Pro Gold""")
            SafeUpdateProgress("Installing Pro Gold i2", 1, "Installing Pro Gold i2.")
            SafeSetDownloadPercent(40)
            SafeSetMarquee()

            pHandle.WaitForExit()
            Try
                oFootPrints.WriteSuccess(FootPrints.FootPrintType.Install_Pro_Gold_i2, 0)
            Catch ex As Exception

            End Try


            'Install Utils
            pHandle = System.Diagnostics.Process.Start(sDownloadPath + "PGUtilities\Vista_Install.msi", "/qn TARGETDIR=""" + InstallDrive + "Pro Gold i2\Pro Gold Utilities""")
            SafeUpdateProgress("Installing Pro Gold Utilities", 1, "Installing Pro Gold i2.")
            SafeSetDownloadPercent(50)
            SafeSetMarquee()

            pHandle.WaitForExit()
            Try
                oFootPrints.WriteSuccess(FootPrints.FootPrintType.Install_Pro_Gold_Utilities, 0)
            Catch ex As Exception

            End Try


            'Install Total Access Memo
            pHandle = System.Diagnostics.Process.Start(sDownloadPath + "Support\Tamrun90.exe", "/s")
            SafeUpdateProgress("Installing Total Access Memo", 1, "Installing Pro Gold i2.")
            SafeSetDownloadPercent(70)
            SafeSetMarquee()

            pHandle.WaitForExit()
            Try
                oFootPrints.WriteSuccess(FootPrints.FootPrintType.Install_FMS_Memo, 0)
            Catch ex As Exception

            End Try


            'Install SQL
            If InstallSQL Then
                ' Doubled quotes inside the VB string produce literal quotes around paths that
                ' contain spaces. For example, InstallDrive "C:\" gives INSTALLSQLDIR="C:\Pro Gold
                ' i2\\Microsoft SQL Server". This step runs only when the caller leaves InstallSQL
                ' True.
                pHandle = System.Diagnostics.Process.Start(sDownloadPath + "SQLExpress\Setup.exe", "/qb SAPWD=""" + My.Settings.SQLSAPassword + """ INSTANCENAME=ProGold SECURITYMODE=SQL DISABLENETWORKPROTOCOLS=0 ADDLOCAL=ALL INSTALLSQLDIR=""" + InstallDrive + "Pro Gold i2\\Microsoft SQL Server""")
                SafeUpdateProgress("Installing SQL Server Express", 1, "Installing Pro Gold i2.")
                SafeSetDownloadPercent(80)
                SafeSetMarquee()

                pHandle.WaitForExit()
                Try
                    oFootPrints.WriteSuccess(FootPrints.FootPrintType.Install_SQL_Server, 0)
                Catch ex As Exception

                End Try
            End If

            SafeHideProgress()
            ' TopMost is cleared before the modal Finished dialog opens.
            SafeSetTopMostFalse()

            SafeSetDownloadPercent(100)

            Me.TopMost = False

            frmFinished = New Finished
            ' ShowDialog blocks until the user dismisses the dialog, and only then are the
            ' installed programs launched.
            frmFinished.ShowDialog()
            frmFinished.Close()


            System.Diagnostics.Process.Start(InstallDrive + "Pro Gold i2\Pro Gold\Pro_Gold_Ent.ade")
            System.Diagnostics.Process.Start(InstallDrive + "Pro Gold i2\Pro Gold Utilities\Vista_Tray.exe", "/hide")

            Try
                oFootPrints.WriteSuccess(FootPrints.FootPrintType.Launch_Pro_Gold_i2, 0)
            Catch ex As Exception

            End Try

            ' The Complete flag is written only after both launches start. CheckCompleteSuccess
            ' reads this flag.
            WriteCompleteSuccess()

            ' Cleared before Application.Exit so FormClosing does not show the cancel prompt on a
            ' normal finish.
            bPromptForExit = False
            Application.Exit()
        Catch ex As Exception
            ' An exception from any earlier step ends up here.
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Public Function DownloadSequence() As Boolean
        Dim bReturn As Boolean = True
        Try
            oFootPrints.WriteSuccess(FootPrints.FootPrintType.Begin_Download, 0)
        Catch ex As Exception

        End Try


        ' The FTP helper is generic over this form type and receives Me, so it reports transfer
        ' progress back through the IProgressBar members.
        Dim oFTP As New FTP(Of InstallProgress)(URL, ".", UserID, Password, Port, True, "Download File", "File: ", Me)

        ' The single package file is fetched into sDownloadPath under its server name. Only a
        ' False result changes bReturn.
        If Download_File(oFTP, sServerPath, sDownloadPath, sFileList, sFileList, True) Then
        Else
            bReturn = False
        End If

        If bReturn Then
            Try
                oFootPrints.WriteSuccess(FootPrints.FootPrintType.Finish_Download, 0)
            Catch ex As Exception

            End Try

            ' Persisting the Download flag lets a rerun skip the download and go straight to
            ' ExecuteInstall.
            WriteDownloadSuccess()
        Else
            Try
                oFootPrints.WriteFail(FootPrints.FootPrintType.Finish_Download, "Download Failed", 0)
            Catch ex As Exception

            End Try
        End If

        Return bReturn
    End Function

    Public Sub WriteDownloadSuccess()
        Dim regKey As Microsoft.Win32.RegistryKey

        ' CreateSubKey opens the key, or creates it if missing, under HKEY_CURRENT_USER. The value
        ' is the string "Success".
        regKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("SOFTWARE\BraraDor\ProGoldE\Registration")
        regKey.SetValue("Download", "Success")
    End Sub

    Public Function CheckDownloadSuccess() As Boolean
        Dim regKey As Microsoft.Win32.RegistryKey
        Dim regValue As String = ""
        regKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("SOFTWARE\BraraDor\ProGoldE\Registration")

        ' GetValue returns the "" default when the value is absent, so a first run returns False.
        ' Creating the key first means regKey is never Nothing here.
        regValue = regKey.GetValue("Download", "")

        If regValue = "Success" Then
            Return True
        End If

        Return False
    End Function

    Public Sub WriteCompleteSuccess()
        Dim regKey As Microsoft.Win32.RegistryKey

        regKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("SOFTWARE\BraraDor\ProGoldE\Registration")
        regKey.SetValue("Complete", "Success")
    End Sub

    Public Function CheckCompleteSuccess() As Boolean
        Dim regKey As Microsoft.Win32.RegistryKey
        Dim regValue As String = ""
        regKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("SOFTWARE\BraraDor\ProGoldE\Registration")

        ' Reads the same way as CheckDownloadSuccess, but for the Complete value that
        ' WriteCompleteSuccess writes.
        regValue = regKey.GetValue("Complete", "")

        If regValue = "Success" Then
            Return True
        End If

        Return False
    End Function

    '======================================
    ' File Download
    '======================================
    Public Function Download_File(ByVal oFTP As FTP(Of InstallProgress), ByVal ServerPath As String, ByVal LocalPath As String, ByVal ServerFile As String, ByVal LocalFile As String, Optional ByVal bSendSuccess As Boolean = True) As Boolean
        ' Tries login, directory change and download up to three times. If the helper reports
        ' CanRetry False, it shows the error and returns False at once. Other errors wait a second
        ' and retry, so three failures in a row (iRetry 1, 2, 3) end the loop with False.
        Dim bReturn As Boolean = True
        Dim iRetry = 0

        Do While iRetry < 3 'Retry Logic
            Try
                oFTP.Login(True)

                'Change Dictory if opertion contains one
                oFTP.ChangeDirectory(ServerPath)

                'Get File
                oFTP.DownloadFile(ServerFile, LocalPath + LocalFile, True, "Your Pro Gold i2 Software is currently downloading.", False, True)
                oFTP.CloseConnection()

                ' Any value of 3 or more ends the loop; 4 marks success without going through the
                ' failure path.
                iRetry = 4
                Application.DoEvents()

            Catch ex As Exception When oFTP.CanRetry = False
                MessageBox.Show(ex.Message, "FTP Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            Catch ex As Exception
                System.Threading.Thread.Sleep(1000)
                iRetry += 1
                ' A forcibly closed connection is retried silently until the third failure. Any
                ' other message is shown on every failed attempt.
                If ex.Message <> "An existing connection was forcibly closed by the remote host" Or iRetry = 3 Then
                    If iRetry = 3 Then
                        MessageBox.Show(ex.Message, "FTP Retry Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Application.DoEvents()
                        bReturn = False
                    Else
                        MessageBox.Show(ex.Message, "FTP Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            End Try
        Loop

        Return bReturn
    End Function
End Class
