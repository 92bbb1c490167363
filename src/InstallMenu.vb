''' <summary>
''' Shows an already-installed notice whose form and label share one context menu. Typing an
''' accepted code into the Support text box and pressing Enter reveals the Install submenu and fixes
''' the source drive. Each Install item then runs one installer from that drive, waiting for it to
''' finish.
''' </summary>
Public Class InstallMenu

    ''' <summary>
    ''' Stays empty until a code is accepted. Every install handler puts it directly before its
    ''' package path, so it must end with a backslash.
    ''' </summary>
    Private sDownloadPath As String = ""
    ''' <summary>
    ''' Drive root used for the install targets. It is replaced by the code's last character once a
    ''' code is accepted.
    ''' </summary>
    Private InstallDrive As String = "C:\"

    ''' <summary>
    ''' Only Enter is acted on; other keys go on to the text box as normal typing.
    ''' </summary>
    Private Sub mitbCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles mitbCode.KeyDown, mitbCode.KeyUp

        If e.KeyCode = Keys.Enter Then
            ' Both tests must pass before anything changes, so a rejected code leaves the menu
            ' hidden and both paths as they were.
            If Len(mitbCode.Text) = 9 AndAlso mitbCode.Text.ToLower.Substring(0, 8) = "belbevik" Then
                InstallToolStripMenuItem.Visible = True
                ' The code's last character becomes the drive letter. A code ending in D gives
                ' "D:\", and the next line then gives "D:\Pro Gold i2\ProGoldInstall\".
                InstallDrive = Microsoft.VisualBasic.Right(mitbCode.Text, 1) & ":\"
                sDownloadPath = InstallDrive & "Pro Gold i2\ProGoldInstall\"
            End If
        End If

    End Sub

    Private Sub CrystalReportsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrystalReportsToolStripMenuItem.Click
        Try
            ' /qn runs the package with no UI. WaitForExit blocks the form until the installer
            ' exits, so the message follows the install, whatever exit code it returned.
            Dim proc As Process = Process.Start(sDownloadPath + "PGUtilities\CrystalReports\CRRedist2005_x86.msi", "/qn")
            proc.WaitForExit()
            MessageBox.Show("Install Complete", "Install Complete", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Exception
            ' A missing package or failed launch ends here, and the menu stays usable for another
            ' try.
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub AccessRuntimeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AccessRuntimeToolStripMenuItem.Click
        Try
            Dim proc As Process = Process.Start(sDownloadPath + "Runtime\ACCESSRT.MSI", "/qn")
            proc.WaitForExit()
            MessageBox.Show("Install Complete", "Install Complete", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub ProGoldI2ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProGoldI2ToolStripMenuItem.Click
        Try
            ' TARGETDIR is wrapped in Chr(34) quotes because the path has spaces. For drive D this
            ' gives TARGETDIR="D:\Pro Gold i2\Pro Gold" (no backslash before the closing quote, which
            ' would escape it).
            Dim proc As Process = Process.Start(sDownloadPath + "ProGold\SetupProGoldi2.msi", "/qn TARGETDIR=" & Chr(34) & InstallDrive + "Pro Gold i2\Pro Gold" & Chr(34))
            proc.WaitForExit()
            MessageBox.Show("Install Complete", "Install Complete", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ProGoldUtilitiesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProGoldUtilitiesToolStripMenuItem.Click
        Try
            Dim proc As Process = Process.Start(sDownloadPath + "PGUtilities\Vista_Install.msi", "/qn TARGETDIR=" & Chr(34) & InstallDrive + "Pro Gold i2\Pro Gold Utilities" & Chr(34))
            proc.WaitForExit()
            MessageBox.Show("Install Complete", "Install Complete", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub FMSMemoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FMSMemoToolStripMenuItem.Click
        Try
            ' This is an executable rather than a package, so /s goes to the program itself.
            Dim proc As Process = Process.Start(sDownloadPath + "Support\Tamrun90.exe", "/s")
            proc.WaitForExit()
            MessageBox.Show("Install Complete", "Install Complete", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub SQLServerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SQLServerToolStripMenuItem.Click
        Try
            ' /qb shows basic progress instead of none, and installs a named ProGold instance with
            ' SQL authentication under the chosen drive.
            Dim proc As Process = Process.Start(sDownloadPath + "SQLExpress\Setup.exe", "/qb SAPWD=" & Chr(34) & "SA_PASSWORD_PLACEHOLDER" & Chr(34) & " INSTANCENAME=ProGold SECURITYMODE=SQL DISABLENETWORKPROTOCOLS=0 ADDLOCAL=ALL INSTALLSQLDIR=" & Chr(34) & InstallDrive + "Pro Gold i2\\Microsoft SQL Server" & Chr(34))
            proc.WaitForExit()
            MessageBox.Show("Install Complete", "Install Complete", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
