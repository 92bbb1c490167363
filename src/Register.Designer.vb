<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Register
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Register))
        Me.tcInformation = New System.Windows.Forms.TabControl
        Me.tabWelcome = New System.Windows.Forms.TabPage
        Me.lblPage42 = New System.Windows.Forms.LinkLabel
        Me.lblPage32 = New System.Windows.Forms.LinkLabel
        Me.lblPage22 = New System.Windows.Forms.LinkLabel
        Me.lblPage12 = New System.Windows.Forms.LinkLabel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rbNo1 = New System.Windows.Forms.RadioButton
        Me.Label16 = New System.Windows.Forms.Label
        Me.rbYes = New System.Windows.Forms.RadioButton
        Me.rbNo = New System.Windows.Forms.RadioButton
        Me.cboDrive = New System.Windows.Forms.ComboBox
        Me.tbRegCode = New System.Windows.Forms.TextBox
        Me.lblRegCode = New System.Windows.Forms.Label
        Me.bCancel = New System.Windows.Forms.LinkLabel
        Me.bNextWelcome = New System.Windows.Forms.LinkLabel
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.tabRegister = New System.Windows.Forms.TabPage
        Me.lblPage41 = New System.Windows.Forms.LinkLabel
        Me.lblPage31 = New System.Windows.Forms.LinkLabel
        Me.lblPage21 = New System.Windows.Forms.LinkLabel
        Me.lblPage11 = New System.Windows.Forms.LinkLabel
        Me.tbCity = New System.Windows.Forms.TextBox
        Me.lblFirstNameError = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.tbLastName = New System.Windows.Forms.TextBox
        Me.lblLastNameError = New System.Windows.Forms.Label
        Me.tbFirstName = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.tbZip = New System.Windows.Forms.MaskedTextBox
        Me.bBackRegister = New System.Windows.Forms.LinkLabel
        Me.bRegisterNext = New System.Windows.Forms.LinkLabel
        Me.Label12 = New System.Windows.Forms.Label
        Me.tbFax = New System.Windows.Forms.MaskedTextBox
        Me.tbPhone = New System.Windows.Forms.MaskedTextBox
        Me.lblWarning = New System.Windows.Forms.Label
        Me.cbState = New System.Windows.Forms.ComboBox
        Me.lblFranchiseError = New System.Windows.Forms.Label
        Me.lblHttpError = New System.Windows.Forms.Label
        Me.lblEmailError = New System.Windows.Forms.Label
        Me.lblFaxError = New System.Windows.Forms.Label
        Me.lblPhoneError = New System.Windows.Forms.Label
        Me.lblZipError = New System.Windows.Forms.Label
        Me.lblStateError = New System.Windows.Forms.Label
        Me.lblCityError = New System.Windows.Forms.Label
        Me.lblAddress1Error = New System.Windows.Forms.Label
        Me.lblCompanyNameError = New System.Windows.Forms.Label
        Me.cbFranchise = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.tbHttp = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.tbCompanyName = New System.Windows.Forms.TextBox
        Me.tbEmail = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.tbAddress1 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.tbAddress2 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.tabFinalize = New System.Windows.Forms.TabPage
        Me.bBackFinalize = New System.Windows.Forms.LinkLabel
        Me.bNextFinalize = New System.Windows.Forms.LinkLabel
        Me.Label14 = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.tcInformation.SuspendLayout()
        Me.tabWelcome.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabRegister.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabFinalize.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tcInformation
        '
        Me.tcInformation.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tcInformation.Controls.Add(Me.tabWelcome)
        Me.tcInformation.Controls.Add(Me.tabRegister)
        Me.tcInformation.Controls.Add(Me.tabFinalize)
        Me.tcInformation.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.tcInformation.ItemSize = New System.Drawing.Size(137, 21)
        Me.tcInformation.Location = New System.Drawing.Point(12, 13)
        Me.tcInformation.Name = "tcInformation"
        Me.tcInformation.SelectedIndex = 0
        Me.tcInformation.Size = New System.Drawing.Size(589, 550)
        Me.tcInformation.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tcInformation.TabIndex = 21
        Me.tcInformation.TabStop = False
        '
        'tabWelcome
        '
        Me.tabWelcome.BackColor = System.Drawing.Color.White
        Me.tabWelcome.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tabWelcome.Controls.Add(Me.lblPage42)
        Me.tabWelcome.Controls.Add(Me.lblPage32)
        Me.tabWelcome.Controls.Add(Me.lblPage22)
        Me.tabWelcome.Controls.Add(Me.lblPage12)
        Me.tabWelcome.Controls.Add(Me.GroupBox1)
        Me.tabWelcome.Controls.Add(Me.bCancel)
        Me.tabWelcome.Controls.Add(Me.bNextWelcome)
        Me.tabWelcome.Controls.Add(Me.RichTextBox1)
        Me.tabWelcome.Controls.Add(Me.Label13)
        Me.tabWelcome.Controls.Add(Me.PictureBox3)
        Me.tabWelcome.Location = New System.Drawing.Point(4, 25)
        Me.tabWelcome.Name = "tabWelcome"
        Me.tabWelcome.Padding = New System.Windows.Forms.Padding(3)
        Me.tabWelcome.Size = New System.Drawing.Size(581, 521)
        Me.tabWelcome.TabIndex = 4
        Me.tabWelcome.Text = "Welcome"
        '
        'lblPage42
        '
        Me.lblPage42.AutoSize = True
        Me.lblPage42.Location = New System.Drawing.Point(454, 502)
        Me.lblPage42.Name = "lblPage42"
        Me.lblPage42.Size = New System.Drawing.Size(112, 14)
        Me.lblPage42.TabIndex = 77
        Me.lblPage42.TabStop = True
        Me.lblPage42.Text = "Pro Gold i2 Install Tips"
        '
        'lblPage32
        '
        Me.lblPage32.AutoSize = True
        Me.lblPage32.Location = New System.Drawing.Point(289, 502)
        Me.lblPage32.Name = "lblPage32"
        Me.lblPage32.Size = New System.Drawing.Size(123, 14)
        Me.lblPage32.TabIndex = 76
        Me.lblPage32.TabStop = True
        Me.lblPage32.Text = "Why is Pro Gold i2 Free "
        '
        'lblPage22
        '
        Me.lblPage22.AutoSize = True
        Me.lblPage22.Location = New System.Drawing.Point(135, 502)
        Me.lblPage22.Name = "lblPage22"
        Me.lblPage22.Size = New System.Drawing.Size(128, 14)
        Me.lblPage22.TabIndex = 75
        Me.lblPage22.TabStop = True
        Me.lblPage22.Text = "Pro Gold i2 Requirements"
        '
        'lblPage12
        '
        Me.lblPage12.AutoSize = True
        Me.lblPage12.Location = New System.Drawing.Point(6, 502)
        Me.lblPage12.Name = "lblPage12"
        Me.lblPage12.Size = New System.Drawing.Size(109, 14)
        Me.lblPage12.TabIndex = 74
        Me.lblPage12.TabStop = True
        Me.lblPage12.Text = "Pro Gold i2 Freatures"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbNo1)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.rbYes)
        Me.GroupBox1.Controls.Add(Me.rbNo)
        Me.GroupBox1.Controls.Add(Me.cboDrive)
        Me.GroupBox1.Controls.Add(Me.tbRegCode)
        Me.GroupBox1.Controls.Add(Me.lblRegCode)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 228)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(567, 222)
        Me.GroupBox1.TabIndex = 47
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Type of Installation"
        '
        'rbNo1
        '
        Me.rbNo1.Location = New System.Drawing.Point(15, 96)
        Me.rbNo1.Name = "rbNo1"
        Me.rbNo1.Size = New System.Drawing.Size(546, 48)
        Me.rbNo1.TabIndex = 51
        Me.rbNo1.Text = "I do not have a registration code. (First Time Installation)"
        Me.rbNo1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.rbNo1.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(12, 20)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(125, 14)
        Me.Label16.TabIndex = 50
        Me.Label16.Text = "Choose Installation Drive"
        '
        'rbYes
        '
        Me.rbYes.Location = New System.Drawing.Point(15, 147)
        Me.rbYes.Name = "rbYes"
        Me.rbYes.Size = New System.Drawing.Size(546, 48)
        Me.rbYes.TabIndex = 48
        Me.rbYes.Text = "I have a registration code.  (Additional Workstation Installations)"
        Me.rbYes.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.rbYes.UseVisualStyleBackColor = True
        '
        'rbNo
        '
        Me.rbNo.Checked = True
        Me.rbNo.Location = New System.Drawing.Point(15, 43)
        Me.rbNo.Name = "rbNo"
        Me.rbNo.Size = New System.Drawing.Size(546, 48)
        Me.rbNo.TabIndex = 47
        Me.rbNo.TabStop = True
        Me.rbNo.Text = "I do not have a registration code. (First Time Installation)"
        Me.rbNo.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.rbNo.UseVisualStyleBackColor = True
        '
        'cboDrive
        '
        Me.cboDrive.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDrive.FormattingEnabled = True
        Me.cboDrive.Location = New System.Drawing.Point(143, 17)
        Me.cboDrive.Name = "cboDrive"
        Me.cboDrive.Size = New System.Drawing.Size(70, 22)
        Me.cboDrive.TabIndex = 49
        '
        'tbRegCode
        '
        Me.tbRegCode.Location = New System.Drawing.Point(174, 197)
        Me.tbRegCode.Name = "tbRegCode"
        Me.tbRegCode.Size = New System.Drawing.Size(189, 20)
        Me.tbRegCode.TabIndex = 46
        '
        'lblRegCode
        '
        Me.lblRegCode.AutoSize = True
        Me.lblRegCode.Location = New System.Drawing.Point(48, 200)
        Me.lblRegCode.Name = "lblRegCode"
        Me.lblRegCode.Size = New System.Drawing.Size(120, 14)
        Me.lblRegCode.TabIndex = 45
        Me.lblRegCode.Text = "Enter Registration Code"
        '
        'bCancel
        '
        Me.bCancel.AutoSize = True
        Me.bCancel.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bCancel.Location = New System.Drawing.Point(58, 460)
        Me.bCancel.Name = "bCancel"
        Me.bCancel.Size = New System.Drawing.Size(54, 17)
        Me.bCancel.TabIndex = 1
        Me.bCancel.TabStop = True
        Me.bCancel.Text = "Cancel"
        '
        'bNextWelcome
        '
        Me.bNextWelcome.AutoSize = True
        Me.bNextWelcome.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bNextWelcome.Location = New System.Drawing.Point(223, 460)
        Me.bNextWelcome.Name = "bNextWelcome"
        Me.bNextWelcome.Size = New System.Drawing.Size(245, 17)
        Me.bNextWelcome.TabIndex = 0
        Me.bNextWelcome.TabStop = True
        Me.bNextWelcome.Text = "Start Your FREE Download Process"
        '
        'RichTextBox1
        '
        Me.RichTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox1.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox1.Location = New System.Drawing.Point(6, 137)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(567, 91)
        Me.RichTextBox1.TabIndex = 44
        Me.RichTextBox1.Text = resources.GetString("RichTextBox1.Text")
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(203, 105)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(166, 18)
        Me.Label13.TabIndex = 43
        Me.Label13.Text = "Pro Gold i2 Advantage"
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = My.Resources.Resources.ProGoldLogo
        Me.PictureBox3.Location = New System.Drawing.Point(73, 0)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(406, 102)
        Me.PictureBox3.TabIndex = 30
        Me.PictureBox3.TabStop = False
        '
        'tabRegister
        '
        Me.tabRegister.BackColor = System.Drawing.Color.White
        Me.tabRegister.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tabRegister.Controls.Add(Me.lblPage41)
        Me.tabRegister.Controls.Add(Me.lblPage31)
        Me.tabRegister.Controls.Add(Me.lblPage21)
        Me.tabRegister.Controls.Add(Me.lblPage11)
        Me.tabRegister.Controls.Add(Me.tbCity)
        Me.tabRegister.Controls.Add(Me.lblFirstNameError)
        Me.tabRegister.Controls.Add(Me.Label17)
        Me.tabRegister.Controls.Add(Me.tbLastName)
        Me.tabRegister.Controls.Add(Me.lblLastNameError)
        Me.tabRegister.Controls.Add(Me.tbFirstName)
        Me.tabRegister.Controls.Add(Me.Label15)
        Me.tabRegister.Controls.Add(Me.tbZip)
        Me.tabRegister.Controls.Add(Me.bBackRegister)
        Me.tabRegister.Controls.Add(Me.bRegisterNext)
        Me.tabRegister.Controls.Add(Me.Label12)
        Me.tabRegister.Controls.Add(Me.tbFax)
        Me.tabRegister.Controls.Add(Me.tbPhone)
        Me.tabRegister.Controls.Add(Me.lblWarning)
        Me.tabRegister.Controls.Add(Me.cbState)
        Me.tabRegister.Controls.Add(Me.lblFranchiseError)
        Me.tabRegister.Controls.Add(Me.lblHttpError)
        Me.tabRegister.Controls.Add(Me.lblEmailError)
        Me.tabRegister.Controls.Add(Me.lblFaxError)
        Me.tabRegister.Controls.Add(Me.lblPhoneError)
        Me.tabRegister.Controls.Add(Me.lblZipError)
        Me.tabRegister.Controls.Add(Me.lblStateError)
        Me.tabRegister.Controls.Add(Me.lblCityError)
        Me.tabRegister.Controls.Add(Me.lblAddress1Error)
        Me.tabRegister.Controls.Add(Me.lblCompanyNameError)
        Me.tabRegister.Controls.Add(Me.cbFranchise)
        Me.tabRegister.Controls.Add(Me.Label11)
        Me.tabRegister.Controls.Add(Me.tbHttp)
        Me.tabRegister.Controls.Add(Me.Label10)
        Me.tabRegister.Controls.Add(Me.Label21)
        Me.tabRegister.Controls.Add(Me.tbCompanyName)
        Me.tabRegister.Controls.Add(Me.tbEmail)
        Me.tabRegister.Controls.Add(Me.Label9)
        Me.tabRegister.Controls.Add(Me.Label1)
        Me.tabRegister.Controls.Add(Me.Label8)
        Me.tabRegister.Controls.Add(Me.Label2)
        Me.tabRegister.Controls.Add(Me.tbAddress1)
        Me.tabRegister.Controls.Add(Me.Label7)
        Me.tabRegister.Controls.Add(Me.Label3)
        Me.tabRegister.Controls.Add(Me.tbAddress2)
        Me.tabRegister.Controls.Add(Me.Label6)
        Me.tabRegister.Controls.Add(Me.Label4)
        Me.tabRegister.Controls.Add(Me.Label5)
        Me.tabRegister.Controls.Add(Me.PictureBox1)
        Me.tabRegister.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabRegister.Location = New System.Drawing.Point(4, 25)
        Me.tabRegister.Name = "tabRegister"
        Me.tabRegister.Padding = New System.Windows.Forms.Padding(3)
        Me.tabRegister.Size = New System.Drawing.Size(581, 521)
        Me.tabRegister.TabIndex = 0
        Me.tabRegister.Text = "Register"
        '
        'lblPage41
        '
        Me.lblPage41.AutoSize = True
        Me.lblPage41.Location = New System.Drawing.Point(454, 502)
        Me.lblPage41.Name = "lblPage41"
        Me.lblPage41.Size = New System.Drawing.Size(112, 14)
        Me.lblPage41.TabIndex = 73
        Me.lblPage41.TabStop = True
        Me.lblPage41.Text = "Pro Gold i2 Install Tips"
        '
        'lblPage31
        '
        Me.lblPage31.AutoSize = True
        Me.lblPage31.Location = New System.Drawing.Point(289, 502)
        Me.lblPage31.Name = "lblPage31"
        Me.lblPage31.Size = New System.Drawing.Size(123, 14)
        Me.lblPage31.TabIndex = 72
        Me.lblPage31.TabStop = True
        Me.lblPage31.Text = "Why is Pro Gold i2 Free "
        '
        'lblPage21
        '
        Me.lblPage21.AutoSize = True
        Me.lblPage21.Location = New System.Drawing.Point(135, 502)
        Me.lblPage21.Name = "lblPage21"
        Me.lblPage21.Size = New System.Drawing.Size(128, 14)
        Me.lblPage21.TabIndex = 71
        Me.lblPage21.TabStop = True
        Me.lblPage21.Text = "Pro Gold i2 Requirements"
        '
        'lblPage11
        '
        Me.lblPage11.AutoSize = True
        Me.lblPage11.Location = New System.Drawing.Point(6, 502)
        Me.lblPage11.Name = "lblPage11"
        Me.lblPage11.Size = New System.Drawing.Size(109, 14)
        Me.lblPage11.TabIndex = 70
        Me.lblPage11.TabStop = True
        Me.lblPage11.Text = "Pro Gold i2 Freatures"
        '
        'tbCity
        '
        Me.tbCity.Location = New System.Drawing.Point(152, 291)
        Me.tbCity.MaxLength = 100
        Me.tbCity.Name = "tbCity"
        Me.tbCity.Size = New System.Drawing.Size(167, 20)
        Me.tbCity.TabIndex = 5
        '
        'lblFirstNameError
        '
        Me.lblFirstNameError.AutoSize = True
        Me.lblFirstNameError.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFirstNameError.ForeColor = System.Drawing.Color.Red
        Me.lblFirstNameError.Location = New System.Drawing.Point(312, 211)
        Me.lblFirstNameError.Name = "lblFirstNameError"
        Me.lblFirstNameError.Size = New System.Drawing.Size(11, 13)
        Me.lblFirstNameError.TabIndex = 69
        Me.lblFirstNameError.Text = "*"
        Me.lblFirstNameError.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(49, 231)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(97, 14)
        Me.Label17.TabIndex = 68
        Me.Label17.Text = "Last Name"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbLastName
        '
        Me.tbLastName.Location = New System.Drawing.Point(152, 228)
        Me.tbLastName.MaxLength = 100
        Me.tbLastName.Name = "tbLastName"
        Me.tbLastName.Size = New System.Drawing.Size(154, 20)
        Me.tbLastName.TabIndex = 2
        '
        'lblLastNameError
        '
        Me.lblLastNameError.AutoSize = True
        Me.lblLastNameError.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastNameError.ForeColor = System.Drawing.Color.Red
        Me.lblLastNameError.Location = New System.Drawing.Point(312, 232)
        Me.lblLastNameError.Name = "lblLastNameError"
        Me.lblLastNameError.Size = New System.Drawing.Size(11, 13)
        Me.lblLastNameError.TabIndex = 66
        Me.lblLastNameError.Text = "*"
        Me.lblLastNameError.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbFirstName
        '
        Me.tbFirstName.Location = New System.Drawing.Point(152, 207)
        Me.tbFirstName.MaxLength = 100
        Me.tbFirstName.Name = "tbFirstName"
        Me.tbFirstName.Size = New System.Drawing.Size(154, 20)
        Me.tbFirstName.TabIndex = 1
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(49, 210)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(97, 14)
        Me.Label15.TabIndex = 65
        Me.Label15.Text = "First Name"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbZip
        '
        Me.tbZip.Location = New System.Drawing.Point(152, 334)
        Me.tbZip.Mask = "00000"
        Me.tbZip.Name = "tbZip"
        Me.tbZip.Size = New System.Drawing.Size(89, 20)
        Me.tbZip.TabIndex = 7
        Me.tbZip.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'bBackRegister
        '
        Me.bBackRegister.AutoSize = True
        Me.bBackRegister.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bBackRegister.Location = New System.Drawing.Point(116, 471)
        Me.bBackRegister.Name = "bBackRegister"
        Me.bBackRegister.Size = New System.Drawing.Size(63, 17)
        Me.bBackRegister.TabIndex = 14
        Me.bBackRegister.TabStop = True
        Me.bBackRegister.Text = "<< Back"
        '
        'bRegisterNext
        '
        Me.bRegisterNext.AutoSize = True
        Me.bRegisterNext.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bRegisterNext.Location = New System.Drawing.Point(314, 471)
        Me.bRegisterNext.Name = "bRegisterNext"
        Me.bRegisterNext.Size = New System.Drawing.Size(153, 17)
        Me.bRegisterNext.TabIndex = 13
        Me.bRegisterNext.TabStop = True
        Me.bRegisterNext.Text = "Save and Continue >>"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(6, 121)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(567, 38)
        Me.Label12.TabIndex = 60
        Me.Label12.Text = resources.GetString("Label12.Text")
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbFax
        '
        Me.tbFax.Location = New System.Drawing.Point(152, 377)
        Me.tbFax.Mask = "(999) 000-0000"
        Me.tbFax.Name = "tbFax"
        Me.tbFax.Size = New System.Drawing.Size(122, 20)
        Me.tbFax.TabIndex = 9
        Me.tbFax.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'tbPhone
        '
        Me.tbPhone.Location = New System.Drawing.Point(152, 356)
        Me.tbPhone.Mask = "(999) 000-0000"
        Me.tbPhone.Name = "tbPhone"
        Me.tbPhone.Size = New System.Drawing.Size(122, 20)
        Me.tbPhone.TabIndex = 8
        Me.tbPhone.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'lblWarning
        '
        Me.lblWarning.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWarning.ForeColor = System.Drawing.Color.Red
        Me.lblWarning.Location = New System.Drawing.Point(149, 164)
        Me.lblWarning.Name = "lblWarning"
        Me.lblWarning.Size = New System.Drawing.Size(287, 16)
        Me.lblWarning.TabIndex = 59
        Me.lblWarning.Text = "* The following fields are missing required data."
        Me.lblWarning.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbState
        '
        Me.cbState.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbState.FormattingEnabled = True
        Me.cbState.Location = New System.Drawing.Point(152, 312)
        Me.cbState.Name = "cbState"
        Me.cbState.Size = New System.Drawing.Size(167, 22)
        Me.cbState.TabIndex = 6
        '
        'lblFranchiseError
        '
        Me.lblFranchiseError.AutoSize = True
        Me.lblFranchiseError.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFranchiseError.ForeColor = System.Drawing.Color.Red
        Me.lblFranchiseError.Location = New System.Drawing.Point(325, 446)
        Me.lblFranchiseError.Name = "lblFranchiseError"
        Me.lblFranchiseError.Size = New System.Drawing.Size(11, 13)
        Me.lblFranchiseError.TabIndex = 57
        Me.lblFranchiseError.Text = "*"
        Me.lblFranchiseError.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblHttpError
        '
        Me.lblHttpError.AutoSize = True
        Me.lblHttpError.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHttpError.ForeColor = System.Drawing.Color.Red
        Me.lblHttpError.Location = New System.Drawing.Point(473, 423)
        Me.lblHttpError.Name = "lblHttpError"
        Me.lblHttpError.Size = New System.Drawing.Size(11, 13)
        Me.lblHttpError.TabIndex = 56
        Me.lblHttpError.Text = "*"
        Me.lblHttpError.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblEmailError
        '
        Me.lblEmailError.AutoSize = True
        Me.lblEmailError.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmailError.ForeColor = System.Drawing.Color.Red
        Me.lblEmailError.Location = New System.Drawing.Point(473, 402)
        Me.lblEmailError.Name = "lblEmailError"
        Me.lblEmailError.Size = New System.Drawing.Size(11, 13)
        Me.lblEmailError.TabIndex = 55
        Me.lblEmailError.Text = "*"
        Me.lblEmailError.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFaxError
        '
        Me.lblFaxError.AutoSize = True
        Me.lblFaxError.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFaxError.ForeColor = System.Drawing.Color.Red
        Me.lblFaxError.Location = New System.Drawing.Point(280, 381)
        Me.lblFaxError.Name = "lblFaxError"
        Me.lblFaxError.Size = New System.Drawing.Size(11, 13)
        Me.lblFaxError.TabIndex = 54
        Me.lblFaxError.Text = "*"
        Me.lblFaxError.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPhoneError
        '
        Me.lblPhoneError.AutoSize = True
        Me.lblPhoneError.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPhoneError.ForeColor = System.Drawing.Color.Red
        Me.lblPhoneError.Location = New System.Drawing.Point(280, 360)
        Me.lblPhoneError.Name = "lblPhoneError"
        Me.lblPhoneError.Size = New System.Drawing.Size(11, 13)
        Me.lblPhoneError.TabIndex = 53
        Me.lblPhoneError.Text = "*"
        Me.lblPhoneError.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblZipError
        '
        Me.lblZipError.AutoSize = True
        Me.lblZipError.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblZipError.ForeColor = System.Drawing.Color.Red
        Me.lblZipError.Location = New System.Drawing.Point(247, 337)
        Me.lblZipError.Name = "lblZipError"
        Me.lblZipError.Size = New System.Drawing.Size(11, 13)
        Me.lblZipError.TabIndex = 52
        Me.lblZipError.Text = "*"
        Me.lblZipError.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblStateError
        '
        Me.lblStateError.AutoSize = True
        Me.lblStateError.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStateError.ForeColor = System.Drawing.Color.Red
        Me.lblStateError.Location = New System.Drawing.Point(325, 317)
        Me.lblStateError.Name = "lblStateError"
        Me.lblStateError.Size = New System.Drawing.Size(11, 13)
        Me.lblStateError.TabIndex = 51
        Me.lblStateError.Text = "*"
        Me.lblStateError.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCityError
        '
        Me.lblCityError.AutoSize = True
        Me.lblCityError.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCityError.ForeColor = System.Drawing.Color.Red
        Me.lblCityError.Location = New System.Drawing.Point(325, 295)
        Me.lblCityError.Name = "lblCityError"
        Me.lblCityError.Size = New System.Drawing.Size(11, 13)
        Me.lblCityError.TabIndex = 50
        Me.lblCityError.Text = "*"
        Me.lblCityError.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAddress1Error
        '
        Me.lblAddress1Error.AutoSize = True
        Me.lblAddress1Error.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAddress1Error.ForeColor = System.Drawing.Color.Red
        Me.lblAddress1Error.Location = New System.Drawing.Point(473, 253)
        Me.lblAddress1Error.Name = "lblAddress1Error"
        Me.lblAddress1Error.Size = New System.Drawing.Size(11, 13)
        Me.lblAddress1Error.TabIndex = 48
        Me.lblAddress1Error.Text = "*"
        Me.lblAddress1Error.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCompanyNameError
        '
        Me.lblCompanyNameError.AutoSize = True
        Me.lblCompanyNameError.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompanyNameError.ForeColor = System.Drawing.Color.Red
        Me.lblCompanyNameError.Location = New System.Drawing.Point(473, 190)
        Me.lblCompanyNameError.Name = "lblCompanyNameError"
        Me.lblCompanyNameError.Size = New System.Drawing.Size(11, 13)
        Me.lblCompanyNameError.TabIndex = 47
        Me.lblCompanyNameError.Text = "*"
        Me.lblCompanyNameError.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbFranchise
        '
        Me.cbFranchise.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbFranchise.FormattingEnabled = True
        Me.cbFranchise.Location = New System.Drawing.Point(152, 440)
        Me.cbFranchise.Name = "cbFranchise"
        Me.cbFranchise.Size = New System.Drawing.Size(167, 22)
        Me.cbFranchise.TabIndex = 12
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(49, 443)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(97, 14)
        Me.Label11.TabIndex = 45
        Me.Label11.Text = "Franchise"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbHttp
        '
        Me.tbHttp.Location = New System.Drawing.Point(152, 419)
        Me.tbHttp.MaxLength = 100
        Me.tbHttp.Name = "tbHttp"
        Me.tbHttp.Size = New System.Drawing.Size(315, 20)
        Me.tbHttp.TabIndex = 11
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(49, 422)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(97, 14)
        Me.Label10.TabIndex = 43
        Me.Label10.Text = "Web Address"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(208, 104)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(179, 18)
        Me.Label21.TabIndex = 42
        Me.Label21.Text = "Registration Information"
        '
        'tbCompanyName
        '
        Me.tbCompanyName.Location = New System.Drawing.Point(152, 186)
        Me.tbCompanyName.MaxLength = 50
        Me.tbCompanyName.Name = "tbCompanyName"
        Me.tbCompanyName.Size = New System.Drawing.Size(315, 20)
        Me.tbCompanyName.TabIndex = 0
        '
        'tbEmail
        '
        Me.tbEmail.Location = New System.Drawing.Point(152, 398)
        Me.tbEmail.MaxLength = 50
        Me.tbEmail.Name = "tbEmail"
        Me.tbEmail.Size = New System.Drawing.Size(315, 20)
        Me.tbEmail.TabIndex = 10
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(49, 401)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(97, 14)
        Me.Label9.TabIndex = 40
        Me.Label9.Text = "Email"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(49, 189)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 14)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Company Name"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(49, 380)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(97, 14)
        Me.Label8.TabIndex = 38
        Me.Label8.Text = "Fax"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(49, 252)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(97, 14)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "Address 1"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbAddress1
        '
        Me.tbAddress1.Location = New System.Drawing.Point(152, 249)
        Me.tbAddress1.MaxLength = 50
        Me.tbAddress1.Name = "tbAddress1"
        Me.tbAddress1.Size = New System.Drawing.Size(315, 20)
        Me.tbAddress1.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(49, 359)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(97, 14)
        Me.Label7.TabIndex = 36
        Me.Label7.Text = "Phone"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(49, 273)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(97, 14)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "Address 2"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbAddress2
        '
        Me.tbAddress2.Location = New System.Drawing.Point(152, 270)
        Me.tbAddress2.MaxLength = 50
        Me.tbAddress2.Name = "tbAddress2"
        Me.tbAddress2.Size = New System.Drawing.Size(315, 20)
        Me.tbAddress2.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(49, 337)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(97, 14)
        Me.Label6.TabIndex = 34
        Me.Label6.Text = "Zip"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(49, 294)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(97, 14)
        Me.Label4.TabIndex = 30
        Me.Label4.Text = "City"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(49, 316)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(97, 14)
        Me.Label5.TabIndex = 32
        Me.Label5.Text = "State"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.ProGoldLogo
        Me.PictureBox1.Location = New System.Drawing.Point(73, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(406, 102)
        Me.PictureBox1.TabIndex = 23
        Me.PictureBox1.TabStop = False
        '
        'tabFinalize
        '
        Me.tabFinalize.BackColor = System.Drawing.Color.White
        Me.tabFinalize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tabFinalize.Controls.Add(Me.bBackFinalize)
        Me.tabFinalize.Controls.Add(Me.bNextFinalize)
        Me.tabFinalize.Controls.Add(Me.Label14)
        Me.tabFinalize.Controls.Add(Me.PictureBox2)
        Me.tabFinalize.Controls.Add(Me.Label20)
        Me.tabFinalize.Location = New System.Drawing.Point(4, 25)
        Me.tabFinalize.Name = "tabFinalize"
        Me.tabFinalize.Padding = New System.Windows.Forms.Padding(3)
        Me.tabFinalize.Size = New System.Drawing.Size(581, 521)
        Me.tabFinalize.TabIndex = 3
        Me.tabFinalize.Text = "Finalize"
        '
        'bBackFinalize
        '
        Me.bBackFinalize.AutoSize = True
        Me.bBackFinalize.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bBackFinalize.Location = New System.Drawing.Point(166, 311)
        Me.bBackFinalize.Name = "bBackFinalize"
        Me.bBackFinalize.Size = New System.Drawing.Size(63, 17)
        Me.bBackFinalize.TabIndex = 1
        Me.bBackFinalize.TabStop = True
        Me.bBackFinalize.Text = "<< Back"
        '
        'bNextFinalize
        '
        Me.bNextFinalize.AutoSize = True
        Me.bNextFinalize.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bNextFinalize.Location = New System.Drawing.Point(301, 311)
        Me.bNextFinalize.Name = "bNextFinalize"
        Me.bNextFinalize.Size = New System.Drawing.Size(88, 17)
        Me.bNextFinalize.TabIndex = 0
        Me.bNextFinalize.TabStop = True
        Me.bNextFinalize.Text = "Continue >>"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(242, 105)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(63, 18)
        Me.Label14.TabIndex = 43
        Me.Label14.Text = "Finalize"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.ProGoldLogo
        Me.PictureBox2.Location = New System.Drawing.Point(73, 0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(406, 102)
        Me.PictureBox2.TabIndex = 26
        Me.PictureBox2.TabStop = False
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(70, 136)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(423, 92)
        Me.Label20.TabIndex = 23
        Me.Label20.Text = resources.GetString("Label20.Text")
        '
        'Register
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(612, 575)
        Me.Controls.Add(Me.tcInformation)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Register"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pro Gold i2 Setup and Registration"
        Me.tcInformation.ResumeLayout(False)
        Me.tabWelcome.ResumeLayout(False)
        Me.tabWelcome.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabRegister.ResumeLayout(False)
        Me.tabRegister.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabFinalize.ResumeLayout(False)
        Me.tabFinalize.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tcInformation As System.Windows.Forms.TabControl
    Friend WithEvents tabRegister As System.Windows.Forms.TabPage
    Friend WithEvents tabFinalize As System.Windows.Forms.TabPage
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents tbCompanyName As System.Windows.Forms.TextBox
    Friend WithEvents tbEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbAddress1 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tbAddress2 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tbHttp As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cbFranchise As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents tabWelcome As System.Windows.Forms.TabPage
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents lblFranchiseError As System.Windows.Forms.Label
    Friend WithEvents lblHttpError As System.Windows.Forms.Label
    Friend WithEvents lblEmailError As System.Windows.Forms.Label
    Friend WithEvents lblFaxError As System.Windows.Forms.Label
    Friend WithEvents lblPhoneError As System.Windows.Forms.Label
    Friend WithEvents lblZipError As System.Windows.Forms.Label
    Friend WithEvents lblStateError As System.Windows.Forms.Label
    Friend WithEvents lblCityError As System.Windows.Forms.Label
    Friend WithEvents lblAddress1Error As System.Windows.Forms.Label
    Friend WithEvents lblCompanyNameError As System.Windows.Forms.Label
    Friend WithEvents cbState As System.Windows.Forms.ComboBox
    Friend WithEvents lblWarning As System.Windows.Forms.Label
    Friend WithEvents tbFax As System.Windows.Forms.MaskedTextBox
    Friend WithEvents tbPhone As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents bCancel As System.Windows.Forms.LinkLabel
    Friend WithEvents bNextWelcome As System.Windows.Forms.LinkLabel
    Friend WithEvents bBackRegister As System.Windows.Forms.LinkLabel
    Friend WithEvents bRegisterNext As System.Windows.Forms.LinkLabel
    Friend WithEvents bNextFinalize As System.Windows.Forms.LinkLabel
    Friend WithEvents bBackFinalize As System.Windows.Forms.LinkLabel
    Friend WithEvents tbZip As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents tbLastName As System.Windows.Forms.TextBox
    Friend WithEvents lblLastNameError As System.Windows.Forms.Label
    Friend WithEvents tbFirstName As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblFirstNameError As System.Windows.Forms.Label
    Friend WithEvents tbRegCode As System.Windows.Forms.TextBox
    Friend WithEvents lblRegCode As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbYes As System.Windows.Forms.RadioButton
    Friend WithEvents rbNo As System.Windows.Forms.RadioButton
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cboDrive As System.Windows.Forms.ComboBox
    Friend WithEvents tbCity As System.Windows.Forms.TextBox
    Friend WithEvents rbNo1 As System.Windows.Forms.RadioButton
    Friend WithEvents lblPage11 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblPage41 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblPage31 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblPage21 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblPage42 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblPage32 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblPage22 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblPage12 As System.Windows.Forms.LinkLabel

End Class
