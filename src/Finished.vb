''' <summary>
''' Tells the user that Pro Gold i2 is installed; OK closes it and the program starts.
''' </summary>
Public Class Finished
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Dim lblFinished As New Label
        lblFinished.Text = "Pro Gold i2 has been installed. Click OK to start Pro Gold i2."
        lblFinished.Dock = DockStyle.Fill
        lblFinished.TextAlign = ContentAlignment.MiddleCenter
        Dim bOK As New Button
        bOK.Text = "OK"
        bOK.DialogResult = DialogResult.OK
        bOK.Dock = DockStyle.Bottom
        Me.Controls.Add(lblFinished)
        Me.Controls.Add(bOK)
        Me.AcceptButton = bOK
        Me.Text = "Installation Complete"
        Me.ClientSize = New Size(360, 120)
        Me.StartPosition = FormStartPosition.CenterScreen
    End Sub
End Class
