''' <summary>
''' Connection values that, when UseGlobalSettings is set, SQL uses instead of the registry's.
''' </summary>
Public Class GlobalSQLSettings
    Public Shared UseGlobalSettings As Boolean = False
    Public Shared ServerIP As String = ""
    Public Shared UserID As String = ""
    Public Shared Password As String = ""
    Public Shared Database As String = ""
End Class
