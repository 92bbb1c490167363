''' <summary>
''' Shows the franchise's installer message from InstallerMessages before the license.
''' </summary>
Public Class BrandMessage
    Inherits System.Windows.Forms.Form

    Public Sub New(ByVal sMessage As String)
        Dim tbMessage As New TextBox
        tbMessage.Multiline = True
        tbMessage.ReadOnly = True
        tbMessage.ScrollBars = ScrollBars.Vertical
        tbMessage.Dock = DockStyle.Fill
        tbMessage.Text = sMessage
        Dim bOK As New Button
        bOK.Text = "OK"
        bOK.DialogResult = DialogResult.OK
        bOK.Dock = DockStyle.Bottom
        Me.Controls.Add(tbMessage)
        Me.Controls.Add(bOK)
        Me.AcceptButton = bOK
        Me.Text = "Pro Gold i2"
        Me.ClientSize = New Size(420, 260)
        Me.StartPosition = FormStartPosition.CenterScreen
    End Sub
End Class
