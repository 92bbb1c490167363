<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InstallMenu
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InstallMenu))
        Me.Label1 = New System.Windows.Forms.Label
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mitbCode = New System.Windows.Forms.ToolStripTextBox
        Me.InstallToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CrystalReportsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AccessRuntimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ProGoldI2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ProGoldUtilitiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FMSMemoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SQLServerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Label1.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(12, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(489, 59)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = " Pro Gold i2 has already been installed on your system.  If you require assistanc" & _
            "e or are unable to access your software please contact Belbevik Systems Customer Ser" & _
            "vice at (555) 010-0100."
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.InstallToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(124, 48)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mitbCode})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(123, 22)
        Me.ToolStripMenuItem1.Text = "Support"
        '
        'mitbCode
        '
        Me.mitbCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.mitbCode.Name = "mitbCode"
        Me.mitbCode.Size = New System.Drawing.Size(100, 21)
        '
        'InstallToolStripMenuItem
        '
        Me.InstallToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CrystalReportsToolStripMenuItem, Me.AccessRuntimeToolStripMenuItem, Me.ProGoldI2ToolStripMenuItem, Me.ProGoldUtilitiesToolStripMenuItem, Me.FMSMemoToolStripMenuItem, Me.SQLServerToolStripMenuItem})
        Me.InstallToolStripMenuItem.Name = "InstallToolStripMenuItem"
        Me.InstallToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.InstallToolStripMenuItem.Text = "Install"
        Me.InstallToolStripMenuItem.Visible = False
        '
        'CrystalReportsToolStripMenuItem
        '
        Me.CrystalReportsToolStripMenuItem.Name = "CrystalReportsToolStripMenuItem"
        Me.CrystalReportsToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.CrystalReportsToolStripMenuItem.Text = "Crystal Reports"
        '
        'AccessRuntimeToolStripMenuItem
        '
        Me.AccessRuntimeToolStripMenuItem.Name = "AccessRuntimeToolStripMenuItem"
        Me.AccessRuntimeToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.AccessRuntimeToolStripMenuItem.Text = "Access Runtime"
        '
        'ProGoldI2ToolStripMenuItem
        '
        Me.ProGoldI2ToolStripMenuItem.Name = "ProGoldI2ToolStripMenuItem"
        Me.ProGoldI2ToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.ProGoldI2ToolStripMenuItem.Text = "Pro Gold i2"
        '
        'ProGoldUtilitiesToolStripMenuItem
        '
        Me.ProGoldUtilitiesToolStripMenuItem.Name = "ProGoldUtilitiesToolStripMenuItem"
        Me.ProGoldUtilitiesToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.ProGoldUtilitiesToolStripMenuItem.Text = "Pro Gold Utilities"
        '
        'FMSMemoToolStripMenuItem
        '
        Me.FMSMemoToolStripMenuItem.Name = "FMSMemoToolStripMenuItem"
        Me.FMSMemoToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.FMSMemoToolStripMenuItem.Text = "FMS Memo"
        '
        'SQLServerToolStripMenuItem
        '
        Me.SQLServerToolStripMenuItem.Name = "SQLServerToolStripMenuItem"
        Me.SQLServerToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.SQLServerToolStripMenuItem.Text = "SQL Server"
        '
        'InstallMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(513, 78)
        Me.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "InstallMenu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pro Gold i2 already installed"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mitbCode As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents InstallToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CrystalReportsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AccessRuntimeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProGoldI2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProGoldUtilitiesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FMSMemoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SQLServerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
