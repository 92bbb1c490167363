' Stand-in for the Windows Script Host COM library (IWshRuntimeLibrary), which is not to be had here.
' Only Register.CreateShortcut uses it: SpecialFolders.Item gives the desktop folder and the
' shortcut's Save writes its fields to the .lnk path as plain "Name=Value" lines.
Namespace IWshRuntimeLibrary
    Public Interface IWshShell3
        ReadOnly Property SpecialFolders As IWshCollection
        Function CreateShortcut(ByVal PathLink As String) As Object
    End Interface

    Public Class IWshCollection
        Public Function Item(ByVal Index As Object) As String
            If CStr(Index) = "Desktop" Then Return Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
            Return Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        End Function
    End Class

    Public Class WshShortcut
        Public FullName As String
        Public Arguments As String = ""
        Public Description As String = ""
        Public IconLocation As String = ""
        Public TargetPath As String = ""
        Public WindowStyle As Integer = 1
        Public WorkingDirectory As String = ""

        Public Sub Save()
            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(FullName))
            System.IO.File.WriteAllText(FullName, "Arguments=" & Arguments & vbLf & "Description=" & Description & vbLf & _
                "IconLocation=" & IconLocation & vbLf & "TargetPath=" & TargetPath & vbLf & _
                "WindowStyle=" & WindowStyle & vbLf & "WorkingDirectory=" & WorkingDirectory & vbLf)
        End Sub
    End Class

    Public Class WshShell
        Implements IWshShell3

        Public ReadOnly Property SpecialFolders As IWshCollection Implements IWshShell3.SpecialFolders
            Get
                Return New IWshCollection
            End Get
        End Property

        Public Function CreateShortcut(ByVal PathLink As String) As Object Implements IWshShell3.CreateShortcut
            Return New WshShortcut With {.FullName = PathLink}
        End Function
    End Class
End Namespace
