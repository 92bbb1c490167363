' My.Settings: the help page opened on errors, the downloader's mail template that Register fills, the
' vendor's SQL Server name, and the logins (SQL Server, FTP fallback, the local SQL Server's sa), which have
' no default here: their values are in app.config alone.
Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("http://www.vendorhelp.example/help/help.htm")> _
        Public ReadOnly Property HelpUrl() As String
            Get
                Return CType(Me("HelpUrl"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("<p>Dear {First Name} {Last Name},</p><p>Thank you for downloading Pro Gold i2 for {Company Name}, {Address}, {City}, {State} {Zip}, phone {Phone}, email {Email}.</p><p>Database Name: {DatabaseName}<br/>Database Key: {DatabaseKey}<br/>Registration Code: {RegistrationCode}</p><p>Keep this mail: the registration code sets up each workstation of your office.</p>")> _
        Public ReadOnly Property InstallHelp() As String
            Get
                Return CType(Me("InstallHelp"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("sql1.taronetwork.example")> _
        Public ReadOnly Property SQLServer() As String
            Get
                Return CType(Me("SQLServer"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute()> _
        Public ReadOnly Property SQLUserID() As String
            Get
                Return CType(Me("SQLUserID"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute()> _
        Public ReadOnly Property SQLPassword() As String
            Get
                Return CType(Me("SQLPassword"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute()> _
        Public ReadOnly Property FTPUserID() As String
            Get
                Return CType(Me("FTPUserID"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute()> _
        Public ReadOnly Property FTPPassword() As String
            Get
                Return CType(Me("FTPPassword"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute()> _
        Public ReadOnly Property SQLSAPassword() As String
            Get
                Return CType(Me("SQLSAPassword"), String)
            End Get
        End Property
    End Class
End Namespace

Namespace My
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.InstallProGold.My.MySettings
            Get
                Return Global.InstallProGold.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
