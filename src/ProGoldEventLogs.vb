''' <summary>
''' Writes the program's errors to the system event log; where no log can be written, the
''' message is left out rather than ending the program.
''' </summary>
Public Class ProGoldEventLogs
    Private Const sSource As String = "InstallProGold"

    Public Sub WriteLog(ByVal sMessage As String, ByVal eType As EventLogEntryType)
        Try
            EventLog.WriteEntry(sSource, sMessage, eType)
        Catch ex As Exception
        End Try
    End Sub
End Class
