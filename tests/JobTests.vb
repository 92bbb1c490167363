' One test a job, through the program's forms and classes, against the stand-ins that
' stubs/with-stand-ins starts.
Imports System.IO
Imports System.Windows.Forms

<TestFixture, Order(2), Apartment(Threading.ApartmentState.STA)>
Public Class JobTests
    ''' <summary>
    ''' The path is absolute from the filesystem root and ends in a slash, so file names can be
    ''' joined to it by plain concatenation.
    ''' </summary>
    Private Const InstallFolder As String = "/Pro Gold i2/ProGoldInstall/"

    <SetUp>
    Public Sub StartUnregistered()
        ' Deleting the whole ProGoldE tree clears RegCode, KeyCode, Complete and Download. No test
        ' then sees values that an earlier test wrote.
        ForgetRegistration()
    End Sub

    ''' <summary>
    ''' Fills every field that ValidateForm marks, with values that pass the phone and email rules.
    ''' The form is left shown, and the caller owns and disposes it.
    ''' </summary>
    Private Shared Function FilledRegister() As Register
        Dim f As New Register
        f.Show()
        Member(f, "tbCompanyName").Text = "Harbour Homes"
        Member(f, "tbFirstName").Text = "Ann"
        Member(f, "tbLastName").Text = "Lake"
        Member(f, "tbAddress1").Text = "1 Shore Road"
        Member(f, "tbCity").Text = "Springfield"
        Member(f, "cbState").SelectedIndex = 1
        Member(f, "tbZip").Text = "12345"
        Member(f, "tbPhone").Text = "5551234567"
        Member(f, "tbFax").Text = "5551234568"
        Member(f, "tbEmail").Text = "ann@harbour.com"
        Member(f, "tbHttp").Text = "www.harbour.com"
        Member(f, "cbFranchise").SelectedIndex = 0
        Return f
    End Function

    ''' <summary>
    ''' Gives the Visible flag of each tab page in order. For example, {False, True, False} means
    ''' that only page 1 shows.
    ''' </summary>
    Private Shared Function PagesShown(ByVal f As Register) As Boolean()
        Return CType(Member(f, "tcInformation"), TabControl).TabPages.Cast(Of TabPage).Select(Function(p) p.Visible).ToArray
    End Function

    <Test, Order(1)>
    Public Sub StartFillsTheListsAndLogsTheLaunch()
        ' Counts are taken before the form opens and compared afterwards, so rows left by earlier
        ' runs don't matter. Opening one Register must add exactly one FootPrints row of type 1
        ' and one MailOutbox row.
        Dim iLaunches As Integer = CInt(Scalar("Select count(*) from FootPrints where FootPrintTypeID=1"))
        Dim iMails As Integer = CInt(Scalar("Select count(*) from MailOutbox"))
        Using f As New Register
            f.Show()
            Assert.AreEqual(16, Member(f, "cbFranchise").Items.Count)
            Assert.AreEqual(59, Member(f, "cbState").Items.Count)
            Assert.IsTrue(f.Visible, "an unregistered start stays on the Register form")
        End Using
        Assert.AreEqual(iLaunches + 1, CInt(Scalar("Select count(*) from FootPrints where FootPrintTypeID=1")))
        Assert.AreEqual(iMails + 1, CInt(Scalar("Select count(*) from MailOutbox")))
    End Sub

    ' The workstation registration and the install run last: once InstallProgress has ended with
    ' Application.Exit, Mono keeps the next Register's first web request waiting for its 100 s timeout.
    <Test, Order(7)>
    Public Sub WorkstationCodeWritesTheRegistration()
        ' Empties the log, so the Contains checks below see only what this test launches.
        File.WriteAllText(Environment.GetEnvironmentVariable("STANDIN_LOG"), "")
        Using oAnswer As New DialogAnswerer
            ' Register is not put in a Using block because it disposes itself when it hands on to
            ' InstallProgress.
            Dim f As New Register
            f.Show()
            Member(f, "rbYes").Checked = True
            Member(f, "tbRegCode").Text = "NOTACODE"
            ' Leaving the Welcome page with a refused code keeps the selection at index 0.
            f.SelectTab(1)
            Application.DoEvents()
            Assert.AreEqual(0, Member(f, "tcInformation").SelectedIndex, "a wrong code stays on Welcome")
            Assert.AreEqual({True, False, False}, PagesShown(f), "only the selected page shows")
            Member(f, "tbRegCode").Text = "E010B45E"
            ' With this code, the same call writes RegCode and KeyCode, then closes Register.
            f.SelectTab(1)
            Assert.IsTrue(f.IsDisposed, "Register hands on to InstallProgress")
            Assert.AreEqual("1001", Registration("RegCode"))
            Assert.AreNotEqual("", Registration("KeyCode"))
            ' Waits up to 120 s while the install runs and DialogAnswerer clicks the first button
            ' of every dialog. If the wait fails, the message lists every dialog text seen, joined
            ' by " | ".
            Assert.IsTrue(WaitFor(Function() Registration("Complete") = "Success" AndAlso StandInLog.Contains("Vista_Tray.exe"), 120), String.Join(" | ", oAnswer.Seen))
        End Using
        ' Setup.exe is launched only by an office install, as
        ' InstallProgressDownloadsInstallsAndFinishes expects.
        Assert.IsFalse(StandInLog.Contains("Setup.exe"), "a workstation installs no SQL Server")
    End Sub

    <Test, Order(3)>
    Public Sub ValidFormAsksToConfirmTheEmail()
        Using f As Register = FilledRegister(), oAnswer As New DialogAnswerer
            Dim tc As TabControl = Member(f, "tcInformation")
            ' An address without a dot after the @ fails isValidEmail, so the whole form is
            ' invalid.
            Member(f, "tbEmail").Text = "ann@harbour"
            f.SelectTab(2)
            ' Asking for page 2 with an invalid form lands on page 1 instead. The switch may
            ' arrive through the message loop, so the test waits up to 5 s for it.
            WaitFor(Function() tc.SelectedIndex = 1, 5)
            Assert.AreEqual(1, tc.SelectedIndex, "an incomplete form goes to the Register page")
            Assert.AreEqual({False, True, False}, PagesShown(f), "only the selected page shows")
            Assert.AreEqual("* (Invalid)", Member(f, "lblEmailError").Text)
            Member(f, "tbEmail").Text = "ann@harbour.com"
            ' With a valid form, the move first shows VerifyEmail modally. DialogAnswerer presses
            ' its first button, and the move to page 2 then completes.
            f.SelectTab(2)
            Assert.IsTrue(oAnswer.Seen.Exists(Function(s) s.Contains("ann@harbour.com")), "VerifyEmail was shown")
            Assert.AreEqual(2, tc.SelectedIndex)
            Assert.AreEqual({False, False, True}, PagesShown(f))
        End Using
    End Sub

    <Test, Order(4)>
    Public Sub FinalizeRegistersTheOfficeAndSendsTheMails()
        Dim iMails As Integer
        Using f As Register = FilledRegister()
            ' The count is taken after FilledRegister has shown the form, because showing it
            ' already adds one MailOutbox row. The +2 below then counts only SendMail's mails.
            iMails = CInt(Scalar("Select count(*) from MailOutbox"))
            Assert.IsTrue(f.RegisterSoftware())
            f.SendMail()
        End Using
        ' RegCode, as written by RegisterSoftware, is the Company_ID key of the Logos and
        ' FreeDownloadLicenses rows.
        Dim sID As String = Registration("RegCode")
        Assert.AreEqual("Harbour Homes", Scalar("Select [Company Name] from Logos where Company_ID=" & sID))
        ' max picks the highest ID when runs have left several Companies rows with the same name.
        Dim oSupportID As Object = Scalar("Select max(Company_ID) from Companies where CompanyName='Harbour Homes'")
        Assert.AreEqual("Lake", Scalar("Select [Last Name] from [Phone Book] where Company_ID=" & oSupportID.ToString))
        StringAssert.Contains("eps=", Scalar("Select SupportURL from Logos where Company_ID=" & sID).ToString)
        Assert.AreEqual(iMails + 2, CInt(Scalar("Select count(*) from MailOutbox")))
        Assert.AreEqual(1, CInt(Scalar("Select count(*) from FreeDownloadLicenses where Company_ID=" & sID)))
    End Sub

    <Test, Order(5)>
    Public Sub HelpLinkOpensThePageAndFootprintsCarryTheWhoisAddress()
        Using f As New Register
            f.Show()
            ' OnLinkClicked is protected, so it is called through reflection with the label's
            ' first link, as a click would do.
            CallMember(Member(f, "lblPage21"), "OnLinkClicked", New LinkLabelLinkClickedEventArgs(Member(f, "lblPage21").Links(0)))
        End Using
        Assert.IsTrue(WaitFor(Function() StandInLog.EndsWith("xdg-open [http://www.vendorhelp.example/help/help.htm#Page2]" & vbLf), 10), StandInLog)
        Assert.AreEqual("127.0.0.1", Scalar("Select Public_IP from FootPrints order by FootPrintID desc"))
    End Sub

    <Test, Order(8)>
    Public Sub InstallProgressDownloadsInstallsAndFinishes()
        File.WriteAllText(Environment.GetEnvironmentVariable("STANDIN_LOG"), "")
        Using oAnswer As New DialogAnswerer
            ' InstallDrive and oFootPrints are set through the initializer, before Show, and the
            ' test then only waits.
            Dim f As New InstallProgress With {.InstallDrive = "/", .oFootPrints = New FootPrints}
            f.Show()
            Assert.IsTrue(WaitFor(Function() Registration("Complete") = "Success", 120), String.Join(" | ", oAnswer.Seen))
            Assert.IsTrue(oAnswer.Seen.Exists(Function(s) s.Contains("has been installed")), "Finished was shown")
        End Using
        Assert.AreEqual("Success", Registration("Download"))
        Dim sLog As String = StandInLog
        ' The TARGETDIR value joins the "/" drive to a backslash path, giving these mixed
        ' separators.
        StringAssert.Contains("SetupProGoldi2.msi [/qn] [TARGETDIR=/Pro Gold i2\Pro Gold]", sLog)
        StringAssert.Contains("Setup.exe [/qb] [SAPWD=<SA_PASSWORD>] [INSTANCENAME=ProGold]", sLog)
        ' The program does not wait for what it launches last.
        Assert.IsTrue(WaitFor(Function() StandInLog.Contains("Vista_Tray.exe [/hide]") AndAlso StandInLog.Contains("Pro_Gold_Ent.ade []"), 10))

        ' A rerun after a recorded download goes on to the install.
        File.WriteAllText(Environment.GetEnvironmentVariable("STANDIN_LOG"), "")
        ' Deleting only Complete keeps Download=Success from the first run, so the rerun goes
        ' straight to the install and gets 60 s instead of 120 s.
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("SOFTWARE\BraraDor\ProGoldE\Registration").DeleteValue("Complete")
        Using oAnswer As New DialogAnswerer
            Dim f As New InstallProgress With {.InstallDrive = "/", .oFootPrints = New FootPrints}
            f.Show()
            Assert.IsTrue(WaitFor(Function() Registration("Complete") = "Success", 60), String.Join(" | ", oAnswer.Seen))
        End Using
        StringAssert.Contains("SetupProGoldi2.msi [/qn]", StandInLog)
    End Sub

    <Test, Order(6)>
    Public Sub InstallMenuRunsAnInstallerAfterTheSupportCode()
        ' The install set, laid out as a download leaves it (drive C: is the root here).
        Directory.CreateDirectory(InstallFolder)
        File.Copy(Path.Combine(TestContext.CurrentContext.TestDirectory, "../../../../run/ftp/ProGoldInstallFiles/ProGoldi2InstallB.exe"), InstallFolder & "ProGoldi2InstallB.exe", True)
        ' WaitForExit makes sure that what the installer lays out is on disk before InstallMenu
        ' opens.
        Process.Start("mono", """" & InstallFolder & "ProGoldi2InstallB.exe""").WaitForExit()
        Using f As New InstallMenu, oAnswer As New DialogAnswerer
            f.Show()
            Member(f, "mitbCode").Text = "belbevikC"
            ' Raising OnKeyUp with Enter on the hosted TextBox submits the code as a keypress
            ' would. The accepted code makes the Install item available.
            CallMember(Member(f, "mitbCode").TextBox, "OnKeyUp", New KeyEventArgs(Keys.Enter))
            Assert.IsTrue(Member(f, "InstallToolStripMenuItem").Available)
            ' The click runs the utilities installer, and DialogAnswerer dismisses its Install
            ' Complete message.
            Member(f, "ProGoldUtilitiesToolStripMenuItem").PerformClick()
            Assert.IsTrue(oAnswer.Seen.Exists(Function(s) s.Contains("Install Complete")))
        End Using
        ' EndsWith requires the utilities MSI to be the last command logged.
        StringAssert.EndsWith("Vista_Install.msi [/qn] [TARGETDIR=C:\Pro Gold i2\Pro Gold Utilities]" & vbLf, StandInLog)
    End Sub
End Class
