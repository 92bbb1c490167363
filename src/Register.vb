' Runs a setup wizard that registers a new customer and then hands off to the installer window.
' Load checks two registry values to decide whether to skip the wizard, send the user to the
' install menu or fill the form. Tab changes run ValidateRegistrationCode and ValidateForm, and
' the workstation choice goes straight to StartDownload. The final step shows the license, then
' RegisterSoftware creates records in two databases and writes the registry values, and SendMail
' sends the notices using the name, codes and company id that RegisterSoftware left in the form's
' fields. oFootPrints is shared with the License and InstallProgress windows and logs success or
' failure at each milestone.
Imports Microsoft.Win32
Imports System.Net
Imports System.Net.Mail
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Management
Imports System.Threading
Public Class Register
    Dim t As Thread
    ''' <summary>
    ''' Startup folder with a trailing backslash, set in Load; CreateShortcut and ExecuteFlash build
    ''' executable paths from it, so it must be set before they run.
    ''' </summary>
    Dim sInstallPath As String = ""
    Dim sDownloadPath As String = ""
    Dim dt As DataTable
    Dim dtState As DataTable
    Dim dtCity As DataTable
    ''' <summary>
    ''' Stays 0 until RegisterSoftware reads the new Company_ID; SendMail's license insert and the
    ''' footprint fields use whatever value it holds at that moment.
    ''' </summary>
    Dim iVMLCompanyID As Integer = 0
    ''' <summary>
    ''' sRegCode, sDBName and sDBCode are filled only by RegisterSoftware and read by
    ''' GenerateEmailBody2Downloader, so the downloader email is complete only when SendMail runs
    ''' after a successful registration.
    ''' </summary>
    Dim sRegCode As String
    Dim sDBName As String
    Dim sDBCode As String
    Dim oFootPrints As New FootPrints
    ''' <summary>
    ''' Thread that owns the PleaseWait window; fPW is assigned on that thread by StartPleaseWait
    ''' and closed from the UI thread through SafeCloseMe.
    ''' </summary>
    Dim tPause As Thread
    Dim fPW As PleaseWait

    'Window Events
    Private Sub Register_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs both when the user cancels and when the form closes itself after opening
        ' InstallProgress; a logging failure must not block closing, so it is swallowed.
        Try
            oFootPrints.WriteSuccess(FootPrints.FootPrintType.Registration_Form_Closed, 0)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Register_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sCommand As String
        Try
            ' Logged before any branching, so every launch is recorded, including /admin runs and
            ' runs that skip straight to installation.
            oFootPrints.WriteSuccess(FootPrints.FootPrintType.Application_Launch, 0)
        Catch ex As Exception

        End Try

        ' Command() returns the raw command-line argument text; only an exact "/admin" after
        ' trimming and lowercasing changes the path taken below.
        sCommand = Command()

        Me.rbNo.Text = "Network" & vbNewLine & "I want to designate this computer to host my database file so that other users/computers on my network will be able to connect to my Pro Gold database."
        Me.rbNo1.Text = "Stand Alone" & vbNewLine & "I only want to install Pro Gold on this computer.  I will not be sharing my Pro Gold database with other users on my network."
        Me.rbYes.Text = "Workstation" & vbNewLine & "I want to install Pro Gold on this computer and my database is or will be installed on another computer within my local area network."

        ' Each label pair links to the same help anchor, Page1 to Page4, one pair per wizard page.
        AddLink(Me.lblPage11, 1)
        AddLink(Me.lblPage12, 1)
        AddLink(Me.lblPage21, 2)
        AddLink(Me.lblPage22, 2)
        AddLink(Me.lblPage31, 3)
        AddLink(Me.lblPage32, 3)
        AddLink(Me.lblPage41, 4)
        AddLink(Me.lblPage42, 4)

        ' And does not short-circuit, so both tests always run; the wizard appears only when the
        ' Complete value is not "Success" and the argument is not /admin, and otherwise the
        ' install menu opens instead.
        If Not CheckCompleteSuccess() And Not sCommand.ToLower.Trim = "/admin" Then
            ' True shows every error label with its designer text, so the required-field markers
            ' are visible before any validation.
            ClearErrorFlags(True)
            AddFranchises()
            AddStates()
            PopulateDrives()

            ' Binding a DataSource selects the first row automatically, so the selection is
            ' cleared here; ValidateForm treats SelectedIndex -1 as missing, which forces the user
            ' to choose a state and a franchise.
            Me.cbState.Text = ""
            Me.cbState.SelectedIndex = -1

            Me.cbFranchise.Text = ""
            Me.cbFranchise.SelectedIndex = -1

            sInstallPath = Application.StartupPath & "\"
            ' Takes the first three characters of the install path as the drive root, so a startup
            ' folder on drive D gives a download path that starts with "D:\".
            sDownloadPath = sInstallPath.Substring(0, 3) & "Pro Gold i2\ProGoldInstall\"

            ' Blocks until the helper installer exits, so the form stays hidden until it finishes
            ' or fails to start.
            ExecuteFlash()

            Try
                ' Sent at load time, before the user has typed anything, so the form fields in
                ' this notice are mostly empty and only the machine details are filled.
                SendInitMail()
            Catch ex As Exception

            End Try


            ' A KeyCode already in the registry means an earlier run registered, so the wizard is
            ' skipped and installation begins on the first fixed drive that PopulateDrives
            ' selected.
            If CheckRegistration() Then
                Dim fmInstallations As InstallProgress
                fmInstallations = New InstallProgress
                fmInstallations.InstallDrive = Me.cboDrive.Text()
                fmInstallations.oFootPrints = oFootPrints
                fmInstallations.Show()
                ' DoEvents lets the new window show before this form closes.
                Application.DoEvents()
                Me.Close()
            End If
        Else
            Dim fmEstMenu As New InstallMenu
            fmEstMenu.Show()
            Me.Close()
        End If
    End Sub
    Public Sub AddLink(ByRef lnk As LinkLabel, ByVal Page As Integer)
        ' One link spans the whole label text, so a click anywhere on the label opens the page.
        Dim lnkLinks As New LinkLabel.Link(0, lnk.Text.Length)
        lnk.Links.Clear()
        ' The page number becomes the anchor suffix, so Page 3 points to the "#Page3" section of
        ' the help file.
        lnkLinks.LinkData = "http://www.vendorhelp.example/help/help.htm#Page" & Page
        lnk.Links.Add(lnkLinks)
        ' The handler is added on every call and never removed, so calling this twice for the same
        ' label would open the page twice per click; Load calls it once per label.
        AddHandler lnk.LinkClicked, AddressOf PageLinkClicked
    End Sub
    Public Function CheckRegistration() As Boolean
        Dim Reg As RegistryKey
        ' CreateSubKey opens the key or creates it empty, so a missing key does not throw and
        ' simply reads as unregistered.
        Reg = Registry.CurrentUser.CreateSubKey("SOFTWARE\BraraDor\ProGoldE\Registration")

        ' Only a non-empty KeyCode counts; WriteRegistrationSettings is what stores it.
        If Reg.GetValue("KeyCode", "") = "" Then
            Return False
        Else
            Return True
        End If
    End Function

    'Tab Control Events
    Private Sub tcInformation_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles tcInformation.Selecting
        ' Tab 1 is the registration form; moving there first checks the registration code, which
        ' passes at once for the network and stand-alone choices.
        If e.TabPageIndex = 1 Then
            If Not ValidateRegistrationCode() Then
                e.Cancel = True
                ' Cancelling alone would leave the current tab in place; the switch back to the
                ' welcome tab is posted with BeginInvoke so it runs after this Selecting event
                ' returns instead of re-entering it.
                BeginInvoke(New Action(Of Integer)(AddressOf SelectTab), 0)
            Else
                ' The workstation choice needs no registration form: StartDownload opens the
                ' installer without SQL and closes this form, and the tab change is cancelled
                ' because the form is going away.
                If rbYes.Checked = True Then
                    'Don't need to go to register page
                    StartDownload(False)
                    e.Cancel = True
                ElseIf rbYes.Checked = False Then
                    Try
                        oFootPrints.WriteSuccess(FootPrints.FootPrintType.View_Registration, 0)
                    Catch ex As Exception

                    End Try
                End If
            End If
        ElseIf e.TabPageIndex = 2 Then
            ' Tab 2 is the finalize page; the code is checked again because the tab strip lets the
            ' user jump straight from the welcome tab to it.
            If Not ValidateRegistrationCode() Then
                e.Cancel = True
                BeginInvoke(New Action(Of Integer)(AddressOf SelectTab), 0)
            Else
                ' And evaluates ValidateForm even when the workstation option is chosen, so its
                ' footprint, error labels and, on success, the email confirmation dialog run
                ' before the radio buttons are tested.
                If Not ValidateForm() And (rbNo.Checked = True Or rbNo1.Checked) Then
                    e.Cancel = True
                    BeginInvoke(New Action(Of Integer)(AddressOf SelectTab), 1)
                Else
                    If rbYes.Checked = True Then
                        'Don't need to go to finalize page
                        StartDownload(False)
                        e.Cancel = True
                    End If
                End If
            End If
        End If
    End Sub

    'Control events
    Private Sub maskedTextBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbPhone.Enter, tbFax.Enter, tbZip.Enter
        ' Posted with BeginInvoke so the caret placement runs after the Enter event has finished
        ' and is not overwritten by the control's own focus handling.
        Me.BeginInvoke(New SetMaskedTextBoxSelectAllDelegate(AddressOf SetMaskedTextBoxSelectAll), sender)
    End Sub


    'Next, Cancel or Back Events
    Private Sub bNextWelcome_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles bNextWelcome.LinkClicked
        SelectTab(1)
    End Sub
    Private Sub bCancel_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles bCancel.LinkClicked
        Dim ans As New DialogResult

        ' Button2 makes No the default, so pressing Enter keeps the wizard open.
        ans = MessageBox.Show("Are you sure you with to cancel your free Pro Gold i2 Software Download?", "Cancel Download?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

        If ans = Windows.Forms.DialogResult.Yes Then
            Application.Exit()
        End If
    End Sub
    Private Sub rbNo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbNo.CheckedChanged, rbNo1.CheckedChanged
        ' Handles both the network and stand-alone buttons: neither uses a registration code, and
        ' ValidateRegistrationCode skips the check for them.
        Me.tbRegCode.Enabled = False
        Me.lblRegCode.Enabled = False
    End Sub
    Private Sub rbYes_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbYes.CheckedChanged
        ' Only the workstation choice joins an existing registration, so only then is the code box
        ' editable.
        Me.tbRegCode.Enabled = True
        Me.lblRegCode.Enabled = True
    End Sub
    Private Sub bRegisterNext_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles bRegisterNext.LinkClicked
        ' Setting the tab raises tcInformation_Selecting, so this link goes through the same
        ' validation as clicking the tab itself.
        SelectTab(2)
    End Sub
    Private Sub bNextFinalize_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles bNextFinalize.LinkClicked
        Try
            ' The form is hidden before the brand message and license dialogs so only those
            ' dialogs are visible.
            Me.Visible = False
            ShowDidYouKnow()

            Dim result As DialogResult
            Dim fmLicence As New License
            fmLicence.oFootPrints = oFootPrints
            ' Any result other than OK, such as closing the license window, exits the application
            ' without registering.
            result = fmLicence.ShowDialog()
            If result = Windows.Forms.DialogResult.OK Then
                fmLicence.Close()

                Try
                    oFootPrints.WriteSuccess(FootPrints.FootPrintType.Accept_License, 0)
                Catch ex As Exception

                End Try


                ' The wait window runs on its own thread so it keeps painting while the UI thread
                ' is blocked in the database calls below.
                tPause = New Threading.Thread(New ThreadStart(AddressOf StartPleaseWait))
                tPause.Start()
                Application.DoEvents()
                Me.Cursor = Cursors.WaitCursor

                ' The footprint records the company details either way; a False result is logged
                ' as a database connection failure even when RegisterSoftware failed for another
                ' reason, because its own exception path has already shown a message and logged.
                If RegisterSoftware() Then
                    Try
                        oFootPrints.sCompanyName = Me.tbCompanyName.Text
                        oFootPrints.sCompanyPhone = Me.tbPhone.Text
                        oFootPrints.sCompanyEmail = Me.tbEmail.Text
                        oFootPrints.iVMLCompanyID = iVMLCompanyID
                        oFootPrints.WriteSuccess(FootPrints.FootPrintType.Registration_Form, 0)

                    Catch ex As Exception

                    End Try
                Else
                    Try
                        oFootPrints.sCompanyName = Me.tbCompanyName.Text
                        oFootPrints.sCompanyPhone = Me.tbPhone.Text
                        oFootPrints.sCompanyEmail = Me.tbEmail.Text
                        oFootPrints.iVMLCompanyID = iVMLCompanyID
                        oFootPrints.WriteFail(FootPrints.FootPrintType.Registration_Form, "Database Connection Issue", 0)

                    Catch ex As Exception

                    End Try
                End If

                ' Must follow RegisterSoftware because the downloader email and the license insert
                ' use the name, codes and company id it sets.
                SendMail()

                Dim fmInstallations As InstallProgress
                fmInstallations = New InstallProgress
                fmInstallations.InstallDrive = Me.cboDrive.Text()
                fmInstallations.oFootPrints = oFootPrints
                fmInstallations.Show()

                ' fPW is created on the wait thread; SafeCloseMe is the call used to close it from
                ' this UI thread.
                fPW.SafeCloseMe()

                Me.Cursor = Cursors.Default


                Me.Close()
            Else
                Application.Exit()
            End If
        Catch ex As Exception
            ' Any exception in this sequence, including from the license or wait windows, ends
            ' here with a message and the help page; the form stays hidden in that case.
            MessageBox.Show("Unable to initialize downloader", "Finalize Error Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            OpenPage(My.MySettings.Default.HelpUrl.ToString)
        End Try
    End Sub
    Public Sub StartPleaseWait()
        ' ShowDialog on this worker thread gives it its own message loop, and the thread ends when
        ' the window is closed.
        fPW = New PleaseWait
        fPW.ShowDialog()
    End Sub
    Private Sub bBackFinalize_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles bBackFinalize.LinkClicked
        SelectTab(1)
    End Sub
    Private Sub bBackRegister_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles bBackRegister.LinkClicked
        SelectTab(0)
    End Sub
    Public Sub ExecuteFlash()
        Try
            Dim prc As Process
            ' "/s" is passed to the helper executable from the startup folder; WaitForExit blocks
            ' the UI thread until it ends, and a missing file or failed start is ignored.
            prc = Process.Start(sInstallPath & "FlashInstall.exe", "/s")
            prc.WaitForExit()
        Catch ex As Exception

        End Try
    End Sub



    'ComboBox Population
    Public Sub AddFranchises()
        ' BrandCode is the ValueMember, and that integer is what ShowDidYouKnow queries by and
        ' what RegisterSoftware sends as the franchise id; the display text goes only into the
        ' emails.
        dt = New DataTable
        dt.Columns.Add("BrandCode", 0.GetType())
        dt.Columns.Add("BrandName", "".GetType())

        dt.Rows.Add(1, "Century 21")
        dt.Rows.Add(2, "Coldwell Banker")
        dt.Rows.Add(3, "ERA")
        dt.Rows.Add(4, "Weichert")
        dt.Rows.Add(5, "Sellstate")
        dt.Rows.Add(6, "GMAC")
        dt.Rows.Add(7, "EXIT")
        dt.Rows.Add(8, "Realty Executives")
        dt.Rows.Add(9, "RE/MAX")
        dt.Rows.Add(10, "Independent")
        dt.Rows.Add(11, "Better Homes and Gardens")
        dt.Rows.Add(12, "Other")
        dt.Rows.Add(13, "Sothebys International Realty")
        dt.Rows.Add(14, "Prudential")
        dt.Rows.Add(15, "Remerica")
        dt.Rows.Add(16, "Coldwell Banker Commercial")

        Me.cbFranchise.DataSource = dt
        Me.cbFranchise.DisplayMember = "BrandName"
        Me.cbFranchise.ValueMember = "BrandCode"
    End Sub
    Public Sub AddStates()
        ' StateCode is the ValueMember, so the two-letter code goes to the database and the staff
        ' email, while the downloader email uses the display name through cbState.Text.
        dtState = New DataTable
        dtState.Columns.Add("StateCode", "".GetType())
        dtState.Columns.Add("StateName", "".GetType())

        'Add Items To Lists
        dtState.Rows.Add("AK", "Alaska")
        ' Rows cover the states plus DC, several territories and a "UN" entry, so every choice
        ' yields a two-letter code.
        dtState.Rows.Add("AL", "Alabama")
        dtState.Rows.Add("AR", "Arkansas")
        dtState.Rows.Add("AS", "American Samoa")
        dtState.Rows.Add("AZ", "Arizona")
        dtState.Rows.Add("CA", "Calafornia")
        dtState.Rows.Add("CO", "Colorado")
        dtState.Rows.Add("CT", "Connecticut")
        dtState.Rows.Add("DC", "Washington DC")
        dtState.Rows.Add("DE", "Delaware")
        dtState.Rows.Add("FL", "Florida")
        dtState.Rows.Add("FM", "Federated States of Micronesia")
        dtState.Rows.Add("GA", "Georgia")
        dtState.Rows.Add("GU", "Guam")
        dtState.Rows.Add("HI", "Hawaii")
        dtState.Rows.Add("IA", "Iowa")
        dtState.Rows.Add("ID", "Idaho")
        dtState.Rows.Add("IL", "Illinois")
        dtState.Rows.Add("IN", "Indiana")
        dtState.Rows.Add("KS", "Kansas")
        dtState.Rows.Add("KY", "Kentucky")
        dtState.Rows.Add("LA", "Louisiana")
        dtState.Rows.Add("MA", "Massachesetts")
        dtState.Rows.Add("MD", "Maryland")
        dtState.Rows.Add("ME", "Maine")
        dtState.Rows.Add("MH", "Marshall Islands")
        dtState.Rows.Add("MI", "Michigan")
        dtState.Rows.Add("MN", "Minnesota")
        dtState.Rows.Add("MO", "Missouri")
        dtState.Rows.Add("MP", "Northern Mariana Islands")
        dtState.Rows.Add("MS", "Mississippi")
        dtState.Rows.Add("MT", "Montana")
        dtState.Rows.Add("NC", "North Carolina")
        dtState.Rows.Add("ND", "North Dakota")
        dtState.Rows.Add("NE", "Nebraska")
        dtState.Rows.Add("NH", "New Hampshire")
        dtState.Rows.Add("NJ", "New Jersey")
        dtState.Rows.Add("NM", "New Mexico")
        dtState.Rows.Add("NV", "Nevada")
        dtState.Rows.Add("NY", "New York")
        dtState.Rows.Add("OH", "Ohio")
        dtState.Rows.Add("OK", "Oklahoma")
        dtState.Rows.Add("OR", "Oregon")
        dtState.Rows.Add("PA", "Pennsylvania")
        dtState.Rows.Add("PR", "Puerto Rico")
        dtState.Rows.Add("RI", "Rhode Island")
        dtState.Rows.Add("SC", "South Carolina")
        dtState.Rows.Add("SD", "South Dakota")
        dtState.Rows.Add("TN", "Tennessee")
        dtState.Rows.Add("TX", "Texas")
        dtState.Rows.Add("UN", "Unknown")
        dtState.Rows.Add("UT", "Utah")
        dtState.Rows.Add("VA", "Virginia")
        dtState.Rows.Add("VI", "Virgin Islands")
        dtState.Rows.Add("VT", "Vermont")
        dtState.Rows.Add("WA", "Washington")
        dtState.Rows.Add("WI", "Wisconsin")
        dtState.Rows.Add("WV", "West Virginia")
        dtState.Rows.Add("WY", "Wyoming")

        'Fill ComboBoxes
        Me.cbState.DataSource = dtState
        ' DisplayMember and ValueMember are set after DataSource here, the same order
        ' AddFranchises uses.
        Me.cbState.DisplayMember = "StateName"
        Me.cbState.ValueMember = "StateCode"
    End Sub
    Public Sub PopulateDrives()
        Dim Drives() As DriveInfo
        Dim Drive As DriveInfo

        ' Only fixed drives are offered, and each Name is a root such as "C:\", which is what
        ' InstallProgress receives as InstallDrive.
        Drives = DriveInfo.GetDrives()

        For Each Drive In Drives
            If Drive.DriveType = DriveType.Fixed Then
                Me.cboDrive.Items.Add(Drive.Name)
            End If
        Next

        ' The first fixed drive becomes the default; with no fixed drives the box stays empty and
        ' InstallDrive is passed an empty string.
        If Me.cboDrive.Items.Count > 0 Then
            Me.cboDrive.SelectedIndex = 0
        End If
    End Sub


    'System/Form Information Functions
    Public Function GenerateEmailBody()
        ' Builds an HTML table with one row per field by filling the {FieldName} and {FieldValue}
        ' placeholders of a row template; rows are appended one by one, so a failure part way
        ' keeps the rows already added. The function has no declared type, so it returns Object.
        Dim sFields As String = ""
        Dim sBody As String
        Dim [sTop] As String
        Dim sFields1 As String
        Dim sBottom As String
        Dim ipLocal As IPAddress
        Dim sLocalIP As String

        Try
            [sTop] = "<table><tr><td colspan='2'><h2>Free Pro Gold i2 Download</h2></td><td>"
            sFields1 = "<tr><td valign='top'>{FieldName}</td><td valign='top'>{FieldValue}</td></tr>"
            sBottom = "</table>"

            ipLocal = GetLocalIP()
            ' The ?. operator gives Nothing when GetLocalIP failed, and the Local IP row then has
            ' an empty value.
            sLocalIP = ipLocal?.ToString

            sFields &= sFields1.Replace("{FieldName}", "Company Name: ").Replace("{FieldValue}", Me.tbCompanyName.Text)
            sFields &= sFields1.Replace("{FieldName}", "Contact Name: ").Replace("{FieldValue}", Me.tbFirstName.Text & " " & Me.tbLastName.Text)
            sFields &= sFields1.Replace("{FieldName}", "Address 1: ").Replace("{FieldValue}", Me.tbAddress1.Text)
            sFields &= sFields1.Replace("{FieldName}", "Address 2: ").Replace("{FieldValue}", Me.tbAddress2.Text)
            sFields &= sFields1.Replace("{FieldName}", "City: ").Replace("{FieldValue}", Me.tbCity.Text)
            sFields &= sFields1.Replace("{FieldName}", "State: ").Replace("{FieldValue}", Me.cbState.SelectedValue)
            sFields &= sFields1.Replace("{FieldName}", "Zip: ").Replace("{FieldValue}", Me.tbZip.Text)
            sFields &= sFields1.Replace("{FieldName}", "Phone: ").Replace("{FieldValue}", Me.tbPhone.Text)
            sFields &= sFields1.Replace("{FieldName}", "Fax: ").Replace("{FieldValue}", Me.tbFax.Text)
            sFields &= sFields1.Replace("{FieldName}", "Email: ").Replace("{FieldValue}", Me.tbEmail.Text)
            sFields &= sFields1.Replace("{FieldName}", "HTTP:// ").Replace("{FieldValue}", Me.tbHttp.Text)
            sFields &= sFields1.Replace("{FieldName}", "Franchise: ").Replace("{FieldValue}", Me.cbFranchise.Text)

            ' Machine details have their own Try because GetPublicIP makes a web request that can
            ' throw; if it does, the public IP and user name rows are skipped but the OS, Access,
            ' agreement time and footprint rows still follow.
            Try
                sFields &= sFields1.Replace("{FieldName}", "Computer Name: ").Replace("{FieldValue}", SystemInformation.ComputerName)
                sFields &= sFields1.Replace("{FieldName}", "Local IP: ").Replace("{FieldValue}", sLocalIP)
                sFields &= sFields1.Replace("{FieldName}", "Public IP: ").Replace("{FieldValue}", GetPublicIP())
                sFields &= sFields1.Replace("{FieldName}", "User Name: ").Replace("{FieldValue}", SystemInformation.UserName)
            Catch ex As Exception

            End Try

            sFields &= sFields1.Replace("{FieldName}", "OS: ").Replace("{FieldValue}", GetOSVersion())
            ' The version report uses line breaks, which are turned into "<br/>" so each found
            ' version sits on its own line in the HTML cell.
            sFields &= sFields1.Replace("{FieldName}", "Access: ").Replace("{FieldValue}", Replace(GetOfficeProducts, vbNewLine, "<br/>"))
            sFields &= sFields1.Replace("{FieldName}", "AgreedOn: ").Replace("{FieldValue}", Date.Now)

            ' The last row has an empty label and links to the footprint page for this run, keyed
            ' by the footprint object's GUID.
            sFields &= sFields1.Replace("{FieldName}", "").Replace("{FieldValue}", "<a href='" + "http://support.vendor.example/FootPrints.aspx?guid=" + oFootPrints.sGUID + "'>Foot Print</a>")

            sFields &= sBottom
            sBody = [sTop] & sFields


            Return sBody
        Catch ex As Exception
            MessageBox.Show("Unable to generate body", "Generate Body Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            OpenPage(My.MySettings.Default.HelpUrl.ToString)
            ' On failure the partial rows are returned without the opening table markup, so the
            ' email still carries whatever was gathered.
            Return sFields
        End Try
    End Function
    Public Function GenerateEmailBody2Downloader()
        Dim sBody As String = ""
        Try
            ' The template is a setting holding {…} placeholders; CompareMethod.Text makes each
            ' replacement ignore case, so "{first name}" is filled just like "{First Name}".
            sBody = My.MySettings.Default.InstallHelp

            sBody = Replace(sBody, "{First Name}", Me.tbFirstName.Text, , , CompareMethod.Text)
            sBody = Replace(sBody, "{Last Name}", Me.tbLastName.Text, , , CompareMethod.Text)
            ' These three values stay empty unless RegisterSoftware has run successfully first.
            sBody = Replace(sBody, "{DatabaseName}", Me.sDBName, , , CompareMethod.Text)
            sBody = Replace(sBody, "{DatabaseKey}", Me.sDBCode, , , CompareMethod.Text)
            sBody = Replace(sBody, "{RegistrationCode}", Me.sRegCode, , , CompareMethod.Text)
            sBody = Replace(sBody, "{Company Name}", Me.tbCompanyName.Text, , , CompareMethod.Text)
            sBody = Replace(sBody, "{Address}", Me.tbAddress1.Text, , , CompareMethod.Text)
            sBody = Replace(sBody, "{City}", Me.tbCity.Text, , , CompareMethod.Text)
            sBody = Replace(sBody, "{State}", Me.cbState.Text, , , CompareMethod.Text)
            sBody = Replace(sBody, "{Zip}", Me.tbZip.Text, , , CompareMethod.Text)
            sBody = Replace(sBody, "{Phone}", Me.tbPhone.Text, , , CompareMethod.Text)
            sBody = Replace(sBody, "{Email}", Me.tbEmail.Text, , , CompareMethod.Text)

            Return sBody
        Catch ex As Exception
            MessageBox.Show("Unable to generate body", "Generate Body Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            OpenPage(My.MySettings.Default.HelpUrl.ToString)
            Return sBody
        End Try
    End Function
    Public Function GetOfficeProducts() As String
        Dim sVersion As String
        Dim sReport As String = ""
        ' Probes registry versions 8 through 12 in order and appends one line for each found, with
        ' the label padded to a fixed width so the paths line up.
        sVersion = CheckAccessVersion("8")
        If Not sVersion = "" Then
            sReport = "Access 97     " & sVersion & vbNewLine
        End If

        sVersion = CheckAccessVersion("9")
        If Not sVersion = "" Then
            sReport &= "Access 2000   " & sVersion & vbNewLine
        End If

        sVersion = CheckAccessVersion("10")
        If Not sVersion = "" Then
            sReport &= "Access 2002   " & sVersion & vbNewLine
        End If

        sVersion = CheckAccessVersion("11")
        If Not sVersion = "" Then
            sReport &= "Access 2003   " & sVersion & vbNewLine
        End If

        sVersion = CheckAccessVersion("12")
        If Not sVersion = "" Then
            sReport &= "Access 2007   " & sVersion & vbNewLine
        End If

        ' With none found a fixed text is returned, so the caller never gets an empty report.
        If sReport = "" Then
            sReport = "No Access Products"
        End If

        Return sReport
    End Function
    Public Function CheckAccessVersion(ByVal Version As String) As String
        Dim iLoc As Integer
        Dim sPath As String = ""
        Dim sSubKey As String
        Dim oReg As RegistryKey

        ' The default value of this Shell\Open\Command key under HKEY_CLASSES_ROOT holds the
        ' command line that launches that version.
        sSubKey = "Access.Application." & Version & "\Shell\Open\Command\"
        Try
            oReg = Registry.ClassesRoot.OpenSubKey(sSubKey)
        Catch ex As Exception
            MessageBox.Show("Unable to find registry information." & vbNewLine & vbNewLine & ex.Message, "Check Access Version Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ""
        End Try

        'If we find an Access version installed
        If Not oReg Is Nothing Then

            'Get Access install path
            Try
                sPath = oReg.GetValue("")
            Catch ex As Exception
                MessageBox.Show("Unable to find registry value." & vbNewLine & vbNewLine & ex.Message, "Check Access Version Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return ""
            End Try
            oReg.Close()

        End If

        If sPath = "" Then
            Return ""
        Else
            'Find location to remove any other characters
            If InStr(1, sPath, "MSAccess.exe", vbTextCompare) > 0 Then
                'Remove everything after /
                iLoc = InStr(1, sPath, "/")
                ' Cuts at the first "/" to drop command-line switches; a value like
                ' "…\MSACCESS.EXE" /NOSTARTUP "%1" keeps only the quoted path and the space before
                ' the slash. A value without MSAccess.exe, compared without regard to case, gives
                ' "".
                If iLoc > 0 Then
                    sPath = Strings.Left(sPath, iLoc - 1)
                End If

                Return sPath
            Else
                Return ""
            End If
        End If
    End Function
    Public Function GetLocalIP() As IPAddress
        Dim ipLocal As IPAddress
        Dim ipEntry As IPHostEntry
        Try
            ' Resolves this machine's own host name and takes the first address in the returned
            ' list; any resolution error gives Nothing.
            ipEntry = System.Net.Dns.GetHostByName(Dns.GetHostName)
            ipLocal = ipEntry.AddressList.GetValue(0)
            Return ipLocal
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    'Email Functions
    Public Sub SendMail()
        ' Runs three statements on one vendor connection: the staff notification, the email to the
        ' address typed by the user, and the saved license text for iVMLCompanyID. If the
        ' connection does not open, nothing is sent and no footprint is written.
        Dim SQLFactory As SQL
        Try
            SQLFactory = New SQL(False)
            If SQLFactory.OpenVMLConnection Then
                'Send VMLs New Client Email
                SQLFactory.Execute("Exec dbo.[sp_send_mail_HTML] 'support@vendor.example','freedownload@vendor.example','Pro Gold i2 Registration - " & SQLFactory.FixSQL(SystemInformation.UserName, "", "") & "','" & SQLFactory.FixSQL(GenerateEmailBody, "", "") & "'")

                'Send Downloader Email
                SQLFactory.Execute("Exec dbo.[sp_send_mail_HTML] 'support@vendor.example','" & SQLFactory.FixSQL(tbEmail.Text, "", "") & "','Pro Gold i2 Registration','" & SQLFactory.FixSQL(GenerateEmailBody2Downloader, "", "") & "'")

                'Save Downloader Info
                SQLFactory.Execute("Insert Into [FreeDownloadLicenses] (Company_ID,LicenseText) values('" & iVMLCompanyID & "','" & SQLFactory.FixSQL(My.Resources.License, "", "") & "')")

                ' The success footprint is written only after all three statements returned; an
                ' exception in any of them shows the message, opens help and logs a failure with
                ' the exception text.
                SQLFactory.CloseConnection()

                Try
                    oFootPrints.WriteSuccess(FootPrints.FootPrintType.Registration_Emails, 0)
                Catch ex As Exception

                End Try
            End If
        Catch ex As Exception
            MessageBox.Show("Unable to confirm registration", "Registration Confirmation Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            OpenPage(My.MySettings.Default.HelpUrl.ToString)

            Try
                oFootPrints.WriteFail(FootPrints.FootPrintType.Registration_Emails, ex.Message, 0)
            Catch ex2 As Exception

            End Try
        End Try
    End Sub
    Public Sub SendInitMail()
        Dim SQLFactory As SQL
        Try
            SQLFactory = New SQL(False)
            ' Same staff notification as SendMail but with a launch subject; every error,
            ' including a failed connection, is ignored because Load must continue regardless.
            If SQLFactory.OpenVMLConnection Then
                'Send VMLs New Client Email
                SQLFactory.Execute("Exec dbo.[sp_send_mail_HTML] 'support@vendor.example','freedownload@vendor.example','Pro Gold i2 Launch - " & SQLFactory.FixSQL(SystemInformation.UserName, "", "") & "','" & SQLFactory.FixSQL(GenerateEmailBody, "", "") & "'")

                SQLFactory.CloseConnection()
            End If
        Catch ex As Exception

        End Try
    End Sub

    'Other Information Function
    Public Function GetOSVersion() As String
        Dim OS As System.PlatformID 'Holds the enumerated member of the PlatformId class
        Dim Service As System.OperatingSystem 'Holds the OS information
        ' Platform picks the family and Version narrows it; for example Win32NT with major 5 and
        ' minor 1 returns "Windows XP".
        OS = Environment.OSVersion.Platform
        Service = Environment.OSVersion
        'Depending on the class the OS member of the PlatformId class the result will be different
        Select Case OS
            Case PlatformID.Win32S
                Return "Win 3.1"
            Case PlatformID.Win32Windows
                'Version information for Windows 95-98-ME
                Dim Minor As Integer
                Minor = Service.Version.Minor
                ' The 9x family is told apart only by the minor number 0, 10 or 90; any other
                ' minor gives "Unknown".
                Select Case Minor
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
                'Version information for WindowsNT-200--XP-VISTA versions
                Dim Major As Integer
                Dim Minor As Integer
                Major = Service.Version.Major
                Minor = Service.Version.Minor
                ' Major 6 covers every minor version with one label, and majors above 6 fall to
                ' "Unknown".
                Select Case Major
                    Case 3
                        Return "NT 3.51"
                    Case 4
                        Return "NT 4.0"
                    Case 5
                        Select Case Minor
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
    Public Function GetPublicIP() As String
        Dim client As New WebClient()
        Dim Stream As Stream
        Dim sr As StreamReader

        ' The response body is returned whole as the address text; errors are not caught here, so
        ' they reach the caller's Try in GenerateEmailBody.
        Stream = client.OpenRead("http://support.vendor.example/whois.aspx")
        sr = New StreamReader(Stream)

        GetPublicIP = sr.ReadToEnd
        sr.Close()
        client.Dispose()
    End Function
    Public Sub ShowDidYouKnow()
        Dim oDR As SqlClient.SqlDataReader
        Dim dbSQL As New SQL(False)

        If dbSQL.OpenVMLConnection Then
            ' The franchise's BrandCode selects the message; only the first row is shown, and no
            ' row or a failed connection shows nothing and lets the finalize step continue.
            oDR = dbSQL.PopulateReader("Select * from dbo.InstallerMessages where BrandCode=" & Me.cbFranchise.SelectedValue & "")

            If Not oDR Is Nothing Then
                If oDR.Read Then
                    Dim mes As New BrandMessage(oDR("Message").ToString)
                    mes.ShowDialog()
                    mes.Close()
                End If
            End If
            dbSQL.CloseConnection()
        End If


    End Sub

    Private Delegate Sub SetMaskedTextBoxSelectAllDelegate(ByVal txtbox As MaskedTextBox)
    Private Sub SetMaskedTextBoxSelectAll(ByVal txtbox As MaskedTextBox)
        ' With no text, the caret goes to position 0 for the zip box and 1 for the phone and fax
        ' boxes, with nothing selected; with text, everything is selected so typing replaces it.
        If txtbox.Text = "" Then
            If txtbox.Name = tbZip.Name Then
                txtbox.SelectionStart = 0
            Else
                txtbox.SelectionStart = 1
            End If
            txtbox.SelectionLength = 0
        Else
            txtbox.SelectAll()
        End If
    End Sub
    Public Function ValidateForm() As Boolean
        ' Starts True and is cleared by each failed check, so every failing field gets its label
        ' in the same pass instead of stopping at the first.
        Dim bReturnFlag As Boolean = True
        Dim fmVerifyEmail As VerifyEmail
        Try
            Try
                oFootPrints.WriteSuccess(FootPrints.FootPrintType.Registration_Form_Validation, 0)
            Catch ex2 As Exception

            End Try

            ' False hides every error label and resets it to "*", so only fields failing this pass
            ' are shown below.
            ClearErrorFlags(False)

            If Me.tbCompanyName.Text = "" Then
                Me.lblCompanyNameError.Visible = True
                Me.lblCompanyNameError.Text = "* (Missing)"
                bReturnFlag = False
            ElseIf Me.tbCompanyName.Text.Length < 6 Then
                Me.lblCompanyNameError.Visible = True
                Me.lblCompanyNameError.Text = "* (Invalid)"
                bReturnFlag = False
            End If

            If Me.tbAddress1.Text = "" Then
                Me.lblAddress1Error.Visible = True
                Me.lblAddress1Error.Text = "* (Missing)"
                bReturnFlag = False
            ElseIf Me.tbAddress1.Text.Length < 6 Then
                Me.lblAddress1Error.Visible = True
                Me.lblAddress1Error.Text = "* (Invalid)"
                bReturnFlag = False
            End If

            If Me.tbCity.Text = "" Then
                Me.lblCityError.Visible = True
                Me.lblCityError.Text = "* (Missing)"
                bReturnFlag = False
            End If

            ' Both the text and the selection are tested, so typed text that matches no row still
            ' counts as missing.
            If Me.cbState.Text = "" Or Me.cbState.SelectedIndex = -1 Then
                Me.lblStateError.Visible = True
                Me.lblStateError.Text = "* (Missing)"
                bReturnFlag = False
            End If

            If Me.tbZip.Text = "" Then
                Me.lblZipError.Visible = True
                Me.lblZipError.Text = "* (Missing)"
                bReturnFlag = False
            End If

            If Me.tbPhone.Text = "" Then
                Me.lblPhoneError.Visible = True
                Me.lblPhoneError.Text = "* (Missing)"
                bReturnFlag = False
            ElseIf Not isValidPhone(Me.tbPhone.Text) Then
                Me.lblPhoneError.Visible = True
                Me.lblPhoneError.Text = "* (Invalid)"
                bReturnFlag = False
            End If

            ' Fax is required and held to the same rules as the phone number.
            If Me.tbFax.Text = "" Then
                Me.lblFaxError.Visible = True
                Me.lblFaxError.Text = "* (Missing)"
                bReturnFlag = False
            ElseIf Not isValidPhone(Me.tbFax.Text) Then
                Me.lblFaxError.Visible = True
                Me.lblFaxError.Text = "* (Invalid)"
                bReturnFlag = False
            End If

            If Me.tbEmail.Text = "" Then
                Me.lblEmailError.Visible = True
                Me.lblEmailError.Text = "* (Missing)"
                bReturnFlag = False
            ElseIf Not isValidEmail(Me.tbEmail.Text) Then
                Me.lblEmailError.Visible = True
                Me.lblEmailError.Text = "* (Invalid)"
                bReturnFlag = False
            End If

            If Me.tbHttp.Text = "" Then
                Me.lblHttpError.Visible = True
                Me.lblHttpError.Text = "* (Missing)"
                bReturnFlag = False
            End If

            If Me.cbFranchise.Text = "" Or Me.cbFranchise.SelectedIndex = -1 Then
                Me.lblFranchiseError.Visible = True
                Me.lblFranchiseError.Text = "* (Missing)"
                bReturnFlag = False
            End If

            ' First and last names need at least 3 characters, so "Al" is marked invalid.
            If Me.tbFirstName.Text = "" Then
                Me.lblFirstNameError.Visible = True
                Me.lblFirstNameError.Text = "* (Missing)"
                bReturnFlag = False

            ElseIf Me.tbFirstName.Text.Length < 3 Then
                Me.lblFirstNameError.Visible = True
                Me.lblFirstNameError.Text = "* (Invalid)"
                bReturnFlag = False
            End If

            If Me.tbLastName.Text = "" Then
                Me.lblLastNameError.Visible = True
                Me.lblLastNameError.Text = "* (Missing)"
                bReturnFlag = False
            ElseIf Me.tbLastName.Text.Length < 3 Then
                Me.lblLastNameError.Visible = True
                Me.lblLastNameError.Text = "* (Invalid)"
                bReturnFlag = False
            End If

            If bReturnFlag = False Then
                Me.lblWarning.Visible = True
            Else
                ' TopMost is turned off so the confirmation dialog can appear above this form, and
                ' restored afterwards; whatever address the dialog returns replaces the typed one.
                Me.TopMost = False
                fmVerifyEmail = New VerifyEmail(Me.tbEmail.Text)
                fmVerifyEmail.ShowDialog()

                Me.tbEmail.Text = fmVerifyEmail.EmailAddress

                fmVerifyEmail.Close()
                Me.TopMost = True
            End If

            Return bReturnFlag
        Catch ex As Exception
            MessageBox.Show("Unable to validate form", "Validate Form Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            OpenPage(My.MySettings.Default.HelpUrl.ToString)
            ' Returns the flag as it stood when the exception occurred.
            Return bReturnFlag
        End Try
    End Function
    Public Function isValidEmail(ByVal inputEmail As String) As Boolean
        Dim strRegex As String = "^([a-zA-Z0-9_\-\.]+)@((\[[0-9]{1,3}\.[0-9]{1,3}\." & _
                                   "[0-9]{1,3}\.)|(([a-zA-Z0-9\-]+\.)+))([a-zA-Z]{2,4}|[0" & _
                                   "-9]{1,3})(\]?)$"
        Dim re As New System.Text.RegularExpressions.Regex(strRegex)
        If re.IsMatch(inputEmail) Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Function isValidPhone(ByVal sPhoneNumber As String) As Boolean

        ' Valid Types
        '     1111111111
        '     123-456-7890
        '   (123)456-7890
        '   (123) 456-7890
        '   (123) 456-7890 x123
        Dim bFlag As Boolean = True

        ' This flag and bHasGoodCharFlagFlag keep their names as declared; only bFlag decides the
        ' result.
        Dim iStartWithFlag As Integer = 0

        Dim bHasGoodCharFlagFlag As Boolean = False


        'Make sure first char in not a 1 or 0
        If CInt(sPhoneNumber.TrimStart("("c).Substring(0, 1)) < 2 Then
            bFlag = False
        End If

        'Make sure not all numbers are the same
        For i As Integer = 0 To sPhoneNumber.Length - 1
            ' Compares every character with the first, so "2222222222" fails, while any differing
            ' character, including a dash, sets the flag.
            If sPhoneNumber.Substring(0, 1) <> sPhoneNumber.Substring(i, 1) Then
                bHasGoodCharFlagFlag = True
            End If
        Next i

        'If all of the numbers are the same
        If bHasGoodCharFlagFlag = False Then
            bFlag = False
        End If

        ' Beyond these two rules, the length and layout of the number are not checked.
        Return bFlag
    End Function
    Public Sub ClearErrorFlags(ByVal bFlag As Boolean)
        ' Sets the visibility of all twelve field error labels at once; only the False case also
        ' resets their text, and the overall warning is hidden in both cases.
        Me.lblAddress1Error.Visible = bFlag
        Me.lblCityError.Visible = bFlag
        Me.lblCompanyNameError.Visible = bFlag
        Me.lblEmailError.Visible = bFlag
        Me.lblFaxError.Visible = bFlag
        Me.lblFranchiseError.Visible = bFlag
        Me.lblHttpError.Visible = bFlag
        Me.lblPhoneError.Visible = bFlag
        Me.lblStateError.Visible = bFlag
        Me.lblZipError.Visible = bFlag

        Me.lblFirstNameError.Visible = bFlag
        Me.lblLastNameError.Visible = bFlag

        If bFlag = False Then
            Me.lblAddress1Error.Text = "*"
            Me.lblCityError.Text = "*"
            Me.lblCompanyNameError.Text = "*"
            Me.lblEmailError.Text = "*"
            Me.lblFaxError.Text = "*"
            Me.lblFranchiseError.Text = "*"
            Me.lblHttpError.Text = "*"
            Me.lblPhoneError.Text = "*"
            Me.lblStateError.Text = "*"
            Me.lblZipError.Text = "*"

            Me.lblFirstNameError.Text = "*"
            Me.lblLastNameError.Text = "*"
        End If

        Me.lblWarning.Visible = False
    End Sub
    Public Sub StartDownload(ByVal bInstallSQL As Boolean)
        ' InstallSQL is the only option this method sets that the other hand-offs in Load and the
        ' finalize step do not.
        Dim fmInstallations As New InstallProgress
        fmInstallations.InstallSQL = bInstallSQL
        fmInstallations.oFootPrints = oFootPrints
        fmInstallations.InstallDrive = Me.cboDrive.Text()
        fmInstallations.Show()
        ' DoEvents lets the installer window show before this form closes.
        Application.DoEvents()
        Me.Close()
    End Sub
    Public Function isFlashInstalled() As Boolean
        Dim objFlash As Object
        Try
            ' Success depends only on whether a COM object with this ProgID can be created; any
            ' failure returns False.
            objFlash = CreateObject("ShockwaveFlash.ShockwaveFlash.10")
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    Public Sub SelectTab(ByVal i As Integer)
        ' Setting SelectedIndex raises tcInformation_Selecting, so every programmatic tab change
        ' is validated like a click.
        tcInformation.SelectedIndex = i
    End Sub
    Public Function ValidateRegistrationCode() As Boolean
        ' Network and stand-alone installs carry no code, so the check passes without touching the
        ' database or the registry.
        If rbNo.Checked = True Or rbNo1.Checked = True Then
            Return True
        End If

        Dim oRC4Crypt As New RC4Crypt
        Dim sDecryptKey As String = ""
        Dim dbSQL As SQL
        Dim oDR As SqlClient.SqlDataReader

        ' Decrypts the typed code with the same fixed key RegisterSoftware uses to encrypt a
        ' company id, so a valid code decrypts back to that numeric Company_ID.
        sDecryptKey = oRC4Crypt.RC4(Me.tbRegCode.Text, "<REGISTRATION_CODE_KEY>", RC4Crypt.RC4EncryptOptions.Decrypt)

        dbSQL = New SQL(False)
        If dbSQL.OpenVMLConnection Then
            ' A matching company row pre-fills phone and company name; this must happen before
            ' WriteRegistrationSettings, which derives KeyCode from the phone box.
            oDR = dbSQL.PopulateReader("Select * from Logos where Company_ID='" & dbSQL.FixSQL(sDecryptKey, "", "") & "'")
            If Not oDR Is Nothing Then
                If oDR.Read Then
                    Me.tbPhone.Text = oDR("Company Phone").ToString
                    Me.tbCompanyName.Text = oDR("Company Name").ToString
                    oDR.Close()
                End If
            End If
            dbSQL.CloseConnection()
        End If

        ' The code is accepted only when the decrypted text is numeric, whether or not a company
        ' row was found, and the entered code is then also stored under DataPath.
        If IsNumeric(sDecryptKey) Then
            WriteRegistrationSettings(sDecryptKey, Me.tbRegCode.Text)
            Return True
        Else
            Return False
        End If
    End Function
    Public Function RegisterSoftware() As Boolean
        Dim dbSql As SQL
        Dim dr As SqlClient.SqlDataReader
        Dim sKey As String = ""
        Dim oRC4Crypt As New RC4Crypt

        Dim iSupportID As Integer = 0

        Try
            dbSql = New SQL(False)
            sKey = ""
            ' The KeyCode is derived from the phone number; WriteRegistrationSettings later
            ' derives it again the same way.
            sKey = GenerateKey(Me.tbPhone.Text)
            iSupportID = 0

            If dbSql.OpenVMLConnection Then
                ' Address2 is passed as FixSQL's second argument "'" instead of being wrapped in
                ' quotes here, unlike the other values.
                dr = dbSql.PopulateReader("Exec dbo.CreateLogoFromFreeDownload2 @CompanyName='" & _
                                          dbSql.FixSQL(Me.tbCompanyName.Text, "", "") & _
                                          "', @CompanyAddress='" & dbSql.FixSQL(Me.tbAddress1.Text, "", "") & _
                                          "', @CompanyAddress2=" & dbSql.FixSQL(Me.tbAddress2.Text, "'", "") & _
                                          ", @CompanyCity='" & dbSql.FixSQL(Me.tbCity.Text, "", "") & _
                                          "', @CompanyState='" & dbSql.FixSQL(Me.cbState.SelectedValue, "", "") & _
                                          "', @CompanyPhone='" & dbSql.FixSQL(Me.tbPhone.Text, "", "") & _
                                          "', @CompanyFax='" & dbSql.FixSQL(Me.tbFax.Text, "", "") & _
                                          "', @CompanyEmail='" & dbSql.FixSQL(Me.tbEmail.Text, "", "") & _
                                          "', @CompanyURL='" & dbSql.FixSQL(Me.tbHttp.Text, "", "") & _
                                          "', @CompanyZip='" & dbSql.FixSQL(Me.tbZip.Text, "", "") & _
                                          "', @DisplayCompanyName='" & dbSql.FixSQL(Me.tbCompanyName.Text, "", "") & _
                                          "', @DisplayCompanyAddress='" & dbSql.FixSQL(Me.tbAddress1.Text, "", "") & _
                                          "', @DisplayCompanyAddress2='" & dbSql.FixSQL(Me.tbAddress2.Text, "", "") & _
                                          "', @DisplayCompanyCity='" & dbSql.FixSQL(Me.tbCity.Text, "", "") & _
                                          "', @DisplayCompanyState='" & dbSql.FixSQL(Me.cbState.SelectedValue, "", "") & _
                                          "', @DisplayCompanyZip='" & dbSql.FixSQL(Me.tbZip.Text, "", "") & _
                                          "', @DisplayCompanyPhone='" & dbSql.FixSQL(Me.tbPhone.Text, "", "") & _
                                          "', @DisplayCompanyFax='" & dbSql.FixSQL(Me.tbFax.Text, "", "") & _
                                          "', @DisplayCompanyEmail='" & dbSql.FixSQL(Me.tbEmail.Text, "", "") & _
                                          "',@RegistrationKey='" & sKey & _
                                          "',@AdminFirstName='" & dbSql.FixSQL(Me.tbFirstName.Text, "", "") & _
                                          "',@AdminLastName='" & dbSql.FixSQL(Me.tbLastName.Text, "", "") & _
                                          "'")
                If Not dr Is Nothing Then
                    If dr.Read Then
                        Me.iVMLCompanyID = dr("Company_ID")
                        ' The new company id is encrypted with the fixed key that
                        ' ValidateRegistrationCode decrypts with, giving the registration code
                        ' that the downloader email carries.
                        Me.sRegCode = oRC4Crypt.RC4(Me.iVMLCompanyID, "<REGISTRATION_CODE_KEY>", RC4Crypt.RC4EncryptOptions.Encrypt)

                    End If
                End If
                If Not dr Is Nothing Then dr.Close()
                dbSql.CloseConnection()

                ' An id of 0 means no row came back, and the method returns False without touching
                ' the support database.
                If iVMLCompanyID > 0 Then
                    'Get DB Name
                    sDBName = CreateDatabaseName(iVMLCompanyID)

                    'Get DB Code
                    sDBCode = CreateDatabaseCode(sDBName)


                    'Write to Support Database
                    If dbSql.OpenSupportConnection Then
                        ' Creates the matching support company, linked by the first company's id
                        ' through CompanySyncID and tagged with the chosen franchise code.
                        dr = dbSql.PopulateReader("Exec dbo.CreateCompanyFromFreeDownload @CompanyName='" & _
                                                  dbSql.FixSQL(Me.tbCompanyName.Text, "", "") & _
                                                  "', @StreetAddr1='" & dbSql.FixSQL(Me.tbAddress1.Text, "", "") & _
                                                  "', @StreetAddr2=" & dbSql.FixSQL(Me.tbAddress2.Text, "'", "") & _
                                                  ", @City='" & dbSql.FixSQL(Me.tbCity.Text, "", "") & _
                                                  "', @State='" & dbSql.FixSQL(Me.cbState.SelectedValue, "", "") & _
                                                  "', @Zip='" & dbSql.FixSQL(Me.tbZip.Text, "", "") & _
                                                  "', @CompanyPhone='" & dbSql.FixSQL(Me.tbPhone.Text, "", "") & _
                                                  "', @CompanyFax='" & dbSql.FixSQL(Me.tbFax.Text, "", "") & _
                                                  "', @CompanyFullName='" & dbSql.FixSQL(Me.tbCompanyName.Text, "", "") & _
                                                  "', @EMail='" & dbSql.FixSQL(Me.tbEmail.Text, "", "") & _
                                                  "', @WebAddress='" & dbSql.FixSQL(Me.tbHttp.Text, "", "") & _
                                                  "', @CompanySyncID='" & dbSql.FixSQL(Me.iVMLCompanyID, "", "") & _
                                                  "', @FranchiseID='" & dbSql.FixSQL(Me.cbFranchise.SelectedValue, "", "") & _
                                                  "'")

                        If Not dr Is Nothing Then
                            If dr.Read Then
                                iSupportID = dr("Company_ID")
                                ' Passing an empty second argument writes the Registration values
                                ' but skips the DataPath entry.
                                WriteRegistrationSettings(iVMLCompanyID, "")
                            End If
                        End If
                        If Not dr Is Nothing Then dr.Close()
                        ' The contact row and the support link need a support id; with none, the
                        ' contact insert is skipped and the Logos row is still updated.
                        If iSupportID > 0 Then
                            dbSql.Execute("Insert into dbo.[Phone Book](Company_ID,[Last Name],[First Name],[Phone Number],[Email Address],[Fax Number],[Title]) Values(" & iSupportID & ",'" & dbSql.FixSQL(Me.tbLastName.Text, "", "") & "','" & dbSql.FixSQL(Me.tbFirstName.Text, "", "") & "','" & dbSql.FixSQL(Me.tbPhone.Text, "", "") & "','" & dbSql.FixSQL(Me.tbEmail.Text, "", "") & "','" & dbSql.FixSQL(Me.tbFax.Text, "", "") & "','Contact')")
                        End If
                        dbSql.CloseConnection()

                        If dbSql.OpenVMLConnection Then
                            dbSql.Execute("Update Logos set SupportURL='" & dbSql.FixSQL(GetSupportURL(iSupportID), "", "") & "' Where Company_ID=" & iVMLCompanyID)
                        End If
                        dbSql.CloseConnection()

                        ' Returns True once the support connection opened, even when no support
                        ' row came back.
                        Return True
                    Else
                        Return False
                    End If
                Else
                    'Something went wrong so we need to try again!
                    Return False
                End If
            Else
                ' A vendor connection that does not open returns False without any message.
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show("Unable to register software", "Register Software Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            OpenPage(My.MySettings.Default.HelpUrl.ToString)
            Try
                oFootPrints.sCompanyName = Me.tbCompanyName.Text
                oFootPrints.sCompanyPhone = Me.tbPhone.Text
                oFootPrints.sCompanyEmail = Me.tbEmail.Text
                oFootPrints.iVMLCompanyID = iVMLCompanyID
                ' After the catch the function ends without Return, so its result is False.
                oFootPrints.WriteFail(FootPrints.FootPrintType.Registration_Form, ex.Message, 0)

            Catch ex2 As Exception

            End Try


        End Try
    End Function
    Public Function GetSupportURL(ByVal iSupportID As Integer)
        Dim sText As String
        Dim paramCipher As ParamCypher

        sText = "support.vendor.example/SupportHistory.aspx?eps="

        'Create PramCypher
        paramCipher = New ParamCypher
        ' The support company id is the only parameter; it is encrypted into the eps query value
        ' along with the fixed date literal passed to EncryptParams.
        paramCipher.AddParam("cid", iSupportID)

        sText &= paramCipher.EncryptParams(#12/31/9999#)

        Return sText

    End Function
    Public Sub WriteRegistrationSettings(ByVal sID As String, ByVal sEncID As String)
        Dim Reg As RegistryKey
        ' Both codes are computed fresh on each call, so KeyCode reflects whatever phone text the
        ' form holds now.
        Dim sCode As String = GenerateKey(Me.tbPhone.Text)
        Dim sUploadCode As String = GenerateUploadKey()

        Reg = Registry.CurrentUser.CreateSubKey("SOFTWARE\BraraDor\ProGoldE\Registration")
        ' CheckRegistration looks only at KeyCode, so once this value is written, the next launch
        ' skips the wizard.
        Reg.SetValue("KeyCode", sCode)
        Reg.SetValue("UploadCode", sUploadCode)
        Reg.SetValue("RegCode", sID)
        Reg.SetValue("CompanyName", Me.tbCompanyName.Text)
        Reg.SetValue("Phone", Me.tbPhone.Text)

        ' Only the workstation path passes a non-empty code, so only it writes the entered code
        ' under DataPath.
        If Not sEncID = "" Then
            Reg = Registry.CurrentUser.CreateSubKey("SOFTWARE\BraraDor\ProGoldE\DataPath")
            Reg.SetValue("RegCode", sEncID)
        End If
    End Sub
    Public Function CheckCompleteSuccess() As Boolean
        Dim Reg As RegistryKey
        Dim sCode As String = ""

        ' CreateSubKey leaves an existing key unchanged and creates a missing one, so a first
        ' launch reads "" here.
        Reg = Registry.CurrentUser.CreateSubKey("SOFTWARE\BraraDor\ProGoldE\Registration")

        sCode = Reg.GetValue("Complete", "")

        ' Only the exact text "Success" counts; any other value, or none, shows the wizard.
        If sCode = "Success" Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Function CreateDatabaseName(ByVal i As Integer) As String
        Dim sPrefix As String
        Dim sName As String

        sPrefix = "ProGoldSQL_"
        ' Pads to six digits, so 42 becomes "000042" and the name is the prefix plus "000042".
        sName = Format(i, "000000")

        'If its ever more than 6 digits
        If sName.Length > 6 Then
            ' An id of seven or more digits keeps only its first six, so 1234567 gives "123456".
            sName = Strings.Left(sName, 6)
        End If

        Return sPrefix & sName
    End Function
    Public Function CreateDatabaseCode(ByVal sDBName As String) As String
        Dim iStartingPos As Integer
        Dim oRC4Crypt As New RC4Crypt

        If sDBName <> "" Then
            ' Keeps only the part after the first underscore; with no underscore InStr returns 0
            ' and Mid keeps the whole name.
            iStartingPos = InStr(1, sDBName, "_")
            sDBName = Mid(sDBName, iStartingPos + 1)

            ' The six-digit part is encrypted with a fixed key, so the code depends only on the
            ' company id.
            Return oRC4Crypt.RC4(sDBName, "<DATABASE_CODE_KEY>", RC4Crypt.RC4EncryptOptions.Encrypt)
        Else
            Return ""
        End If
    End Function
    Public Function CreateShortcut() As Boolean
        Dim Shortcut As Object
        Dim DesktopPath As String
        Dim Shell As New IWshRuntimeLibrary.WshShell

        Try
            ' WshShell finds the desktop folder and creates the .lnk file, which is not written to
            ' disk until Save.
            DesktopPath = CType(Shell, IWshRuntimeLibrary.IWshShell3).SpecialFolders.Item("Desktop")
            Shortcut = CType(Shell, IWshRuntimeLibrary.IWshShell3).CreateShortcut(DesktopPath & "\InstallProGoldi2.lnk")
            Shortcut.Arguments = ""
            Shortcut.Description = "Install Pro Gold i2"
            Shortcut.IconLocation = "InstallProGold.exe,1"
            ' Target and working folder both come from sInstallPath, so Load must have set it
            ' first.
            Shortcut.TargetPath = sInstallPath & "InstallProGold.exe"
            Shortcut.WindowStyle = 3
            Shortcut.WorkingDirectory = sInstallPath
            Shortcut.Save()
        Catch ex As Exception
            ' The function has no Return, so it yields False on success as well as on failure.
            MessageBox.Show(ex.Message)
        End Try
    End Function
    Public Function GenerateKey(ByVal sCompanyPhone As String)
        Dim sOrginal As String = ""
        Dim sEncoded As String = ""
        Dim sPhone As String = ""
        Dim poRC4Crypt As New RC4Crypt

        sPhone = sCompanyPhone

        ' With an empty phone nothing is assigned, so the untyped function returns Nothing.
        If sPhone <> "" Then
            ' The plain text is one flag character, today's date as six digits in month-day-year
            ' order, five more flag characters and the fixed date in the same format: 1 + 6 + 5 +
            ' 6 = 18 characters.
            sOrginal = SetTFMultiValue(True, False)
            sOrginal &= Format(Date.Today, "MMddyy")
            sOrginal &= SetTFValue(True) & _
                        SetTFValue(True) & _
                        SetTFValue(True) & _
                        SetTFValue(True) & _
                        SetTFValue(True)

            sOrginal &= Format(#12/31/2099#, "MMddyy")

            ' The phone text itself is the RC4 key, so the same day and phone give the same code,
            ' and changing the phone changes the key.
            sEncoded = poRC4Crypt.RC4(sOrginal, sPhone, RC4Crypt.RC4EncryptOptions.Encrypt)

            Return sEncoded
        End If

    End Function
    Public Function GenerateUploadKey() As String
        Dim sDate As String = Format(#12/31/2099#, "mm/dd/yyyy")
        Dim oRC4Crypt As New RC4Crypt

        ' The formatted fixed date is encrypted with a fixed key, so every install gets the same
        ' upload code.
        sDate = oRC4Crypt.RC4(sDate, "<UPLOAD_CODE_KEY>", RC4Crypt.RC4EncryptOptions.Encrypt)

        Return sDate
    End Function
    Public Function SetTFValue(ByVal TF As Boolean) As String
        ' Maps a flag to the character used in the key text: "A" for True, "N" for False.
        If TF = True Then
            Return "A"
        Else
            Return "N"
        End If
    End Function
    Public Function SetTFMultiValue(ByVal TF As Boolean, ByVal TF2 As Boolean) As String
        ' Two flags become one character: True and False give "A", both True give "@", and any
        ' False first flag gives "N".
        If TF = True And TF2 = False Then
            Return "A"
        ElseIf TF = True And TF2 = True Then
            Return "@"
        Else
            Return "N"
        End If
    End Function
    Private Sub PageLinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        ' LinkData holds the help URL that AddLink stored on the label.
        OpenPage(e.Link.LinkData.ToString)
    End Sub
    ' Opens a help page in the desktop's browser. Mono on Linux (6.6 and later) no longer hands a URL to
    ' xdg-open itself (mono/mono#19836), so there xdg-open is started by name.
    Public Sub OpenPage(ByVal sUrl As String)
        Try
            System.Diagnostics.Process.Start(sUrl)
        Catch ex As System.ComponentModel.Win32Exception When Environment.OSVersion.Platform = PlatformID.Unix
            System.Diagnostics.Process.Start("xdg-open", """" & sUrl & """")
        End Try
    End Sub
End Class
