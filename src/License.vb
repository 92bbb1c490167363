''' <summary>
''' The license agreement: Accept closes it with OK, Decline with Cancel. Both the view and
''' a decline are written as footprints.
''' </summary>
Public Class License
    Inherits System.Windows.Forms.Form

    Public oFootPrints As FootPrints
    Friend WithEvents bAccept As New Button
    Friend WithEvents bDecline As New Button

    Public Sub New()
        Dim tbLicense As New RichTextBox
        tbLicense.ReadOnly = True
        tbLicense.Dock = DockStyle.Fill
        tbLicense.Text = My.Resources.License
        Dim pButtons As New FlowLayoutPanel
        pButtons.Dock = DockStyle.Bottom
        pButtons.FlowDirection = FlowDirection.RightToLeft
        pButtons.Height = 35
        bDecline.Text = "Decline"
        bAccept.Text = "Accept"
        pButtons.Controls.Add(bDecline)
        pButtons.Controls.Add(bAccept)
        Me.Controls.Add(tbLicense)
        Me.Controls.Add(pButtons)
        Me.Text = "License Agreement"
        Me.ClientSize = New Size(560, 420)
        Me.StartPosition = FormStartPosition.CenterScreen
    End Sub

    Private Sub License_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Try
            oFootPrints.WriteSuccess(FootPrints.FootPrintType.View_License, 0)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub bAccept_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bAccept.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub bDecline_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bDecline.Click
        Try
            oFootPrints.WriteSuccess(FootPrints.FootPrintType.Decline_License, 0)
        Catch ex As Exception
        End Try
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
