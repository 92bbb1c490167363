Imports System.Windows.Forms
Public Class VerifyEmail

    ''' <summary>
    ''' Returns whatever the text box holds when read, so after the dialog closes with OK it is the
    ''' address that passed ValidateForm.
    ''' </summary>
    Public ReadOnly Property EmailAddress() As String
        Get
            Return tbEmailAddress.Text
        End Get
    End Property

    ''' <summary>
    ''' Prefills the text box so the buyer only has to confirm or edit the address; the passed value
    ''' is converted to text when assigned.
    ''' </summary>
    Public Sub New(ByVal sEmailAddress As Object)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        tbEmailAddress.Text = sEmailAddress

    End Sub

    ''' <summary>
    ''' DialogResult is set only when validation passes, which closes a modal form; on failure the
    ''' dialog stays open, and with no control box the buyer must correct the address.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If ValidateForm() Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' An empty box and an address failing isValidEmail each show their own warning and give False;
    ''' anything else gives True.
    ''' </summary>
    Public Function ValidateForm() As Boolean
        Dim bRetVal As Boolean = True
        If tbEmailAddress.Text = "" Then
            MessageBox.Show("Please enter the email address you wish to have your activation code sent to.", "Missing Email Address", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            bRetVal = False
        Else
            If isValidEmail(tbEmailAddress.Text) = False Then
                MessageBox.Show("Please enter a valid email address to have your activation code sent to.", "Missing Email Address", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                bRetVal = False
            End If
        End If
        Return bRetVal
    End Function

    Function isValidEmail(ByVal inputEmail As String) As Boolean
        Dim strRegex As String = "^([a-zA-Z0-9_\-\.]+)@((\[[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.)|(([a-zA-Z0-9\-]+\.)+))([a-zA-Z]{2,4}|[0-9]{1,3})(\]?)$"
        Dim re As New System.Text.RegularExpressions.Regex(strRegex)
        If re.IsMatch(inputEmail) Then
            Return (True)
        Else
            Return (False)
        End If
    End Function


End Class
