Public Interface IProgressBar
    ''' <summary>
    ''' Init sets the captions, the maximum, the starting value and whether cancelling is offered;
    ''' UpdateProgress then moves the current value and may replace the title.
    ''' </summary>
    Sub Init(ByVal sCaption As String, ByVal sTitle As String, ByVal sProgress As String, ByVal iMax As Integer, ByVal iCurrent As Integer, Optional ByVal CanCancel As Boolean = False)
    Sub UpdateProgress(ByVal sProgress As String, ByVal iCurrent As Integer, Optional ByVal sTitle As String = "")
    Sub bCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Sub ShowProgress()
    Sub HideProgress()
    Sub CloseProgress()
    ''' <summary>
    ''' Signals the caller that the user asked to cancel.
    ''' </summary>
    Event CancelPressed(ByVal Sender As Object, ByVal e As EventArgs)
End Interface
