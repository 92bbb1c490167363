' Test helpers: answers the program's modal dialogs, counts stand-in database rows, calls handlers.
Imports System.Windows.Forms

''' <summary>While alive, presses the first button of each modal dialog the program shows
''' and records the dialog's texts in Seen.</summary>
Public Class DialogAnswerer
    Implements IDisposable
    Public ReadOnly Seen As New List(Of String)
    Private WithEvents oTimer As New Timer With {.Interval = 100}

    Public Sub New()
        oTimer.Start()
    End Sub

    Private Shared Function Texts(ByVal oControl As Control) As String
        Dim s As String = oControl.Text
        For Each oChild As Control In oControl.Controls
            s &= " " & Texts(oChild)
        Next
        Return s
    End Function

    Private Sub oTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles oTimer.Tick
        For Each oForm As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
            If Not oForm.Modal OrElse Not oForm.Visible Then Continue For
            Seen.Add(Texts(oForm))
            Dim oButtons As List(Of Button) = AllButtons(oForm)
            If oButtons.Count = 0 Then oForm.DialogResult = DialogResult.OK Else oButtons(0).PerformClick()
        Next
    End Sub

    Private Shared Function AllButtons(ByVal oControl As Control) As List(Of Button)
        Dim oList As New List(Of Button)
        For Each oChild As Control In oControl.Controls
            If TypeOf oChild Is Button Then oList.Add(CType(oChild, Button))
            oList.AddRange(AllButtons(oChild))
        Next
        Return oList
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        oTimer.Stop()
    End Sub
End Class

Public Module Helpers
    ''' <summary>The first column of the first row of a query on the SQL Server stand-in.</summary>
    Public Function Scalar(ByVal sSql As String) As Object
        Dim oSQL As New SQL(False)
        Assert.IsTrue(oSQL.OpenVMLConnection)
        Dim oReader = oSQL.PopulateReader(sSql)
        Dim oValue As Object = If(oReader.Read, oReader(0), Nothing)
        oReader.Close()
        oSQL.CloseConnection()
        Return oValue
    End Function

    ''' <summary>Calls a member of the program, private ones included.</summary>
    Public Function CallMember(ByVal oTarget As Object, ByVal sName As String, ByVal ParamArray aArgs() As Object) As Object
        Return oTarget.GetType.GetMethod(sName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).Invoke(oTarget, aArgs)
    End Function

    ''' <summary>A control or menu item of a form, which the designer makes Friend.</summary>
    Public Function Member(ByVal oForm As Object, ByVal sName As String) As Object
        Return oForm.GetType.GetProperty(sName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(oForm)
    End Function

    ''' <summary>Pumps messages until the condition holds or the seconds run out.</summary>
    Public Function WaitFor(ByVal fCondition As Func(Of Boolean), ByVal iSeconds As Integer) As Boolean
        Dim dEnd As Date = Now.AddSeconds(iSeconds)
        Do Until fCondition() OrElse Now > dEnd
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
        Return fCondition()
    End Function

    Public ReadOnly Property StandInLog As String
        Get
            Dim sPath As String = Environment.GetEnvironmentVariable("STANDIN_LOG")
            Return If(IO.File.Exists(sPath), IO.File.ReadAllText(sPath), "")
        End Get
    End Property

    Public Function Registration(ByVal sName As String) As String
        Return Microsoft.Win32.Registry.CurrentUser.CreateSubKey("SOFTWARE\BraraDor\ProGoldE\Registration").GetValue(sName, "").ToString
    End Function

    Public Sub ForgetRegistration()
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("SOFTWARE\BraraDor").DeleteSubKeyTree("ProGoldE", False)
    End Sub
End Module

<SetUpFixture>
Public Class StandIns
    ''' <summary>Gives the program the settings of its own config (Mono reads settings from the runner's
    ''' config, not the program's) and points SQLServer at the SQL Server stand-in, as ./start does.</summary>
    <OneTimeSetUp>
    Public Sub UseTheSqlServerStandIn()
        Dim oSettings = GetType(SQL).Assembly.GetType("InstallProGold.My.MySettings").GetProperty("Default").GetValue(Nothing)
        Dim oConfig = Configuration.ConfigurationManager.OpenExeConfiguration(GetType(SQL).Assembly.Location)
        For Each oSetting As Configuration.SettingElement In CType(oConfig.GetSection("applicationSettings/InstallProGold.My.MySettings"), Configuration.ClientSettingsSection).Settings
            oSettings(oSetting.Name) = oSetting.Value.ValueXml.InnerText
        Next
        oSettings("SQLServer") = "127.0.0.1,1433"
    End Sub
End Class
