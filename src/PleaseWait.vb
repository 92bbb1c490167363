''' <summary>
''' A small "please wait" window shown on its own thread while the registration runs.
''' </summary>
Public Class PleaseWait
    Inherits System.Windows.Forms.Form

    Delegate Sub DelegateNoParams()

    Public Sub New()
        Dim lblWait As New Label
        lblWait.Text = "Please wait while your software is registered..."
        lblWait.Dock = DockStyle.Fill
        lblWait.TextAlign = ContentAlignment.MiddleCenter
        Me.Controls.Add(lblWait)
        Me.Text = "Please Wait"
        Me.ClientSize = New Size(320, 80)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.ControlBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.TopMost = True
    End Sub

    ''' <summary>Closes the window from any thread.</summary>
    Public Sub SafeCloseMe()
        If Me.InvokeRequired Then
            Me.Invoke(New DelegateNoParams(AddressOf Close))
        Else
            Me.Close()
        End If
    End Sub
End Class
