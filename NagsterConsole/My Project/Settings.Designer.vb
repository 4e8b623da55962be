Namespace My

    ''' <summary>
    ''' The console's settings. Application scope: Nagster.exe.config holds the values, and the
    ''' defaults below apply where it has none.
    ''' </summary>
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        ''' <summary>Where test-mode emails go when no address is given on the command line.</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("test@localhost")> _
        Public ReadOnly Property EmailAddressToSendTestTo() As String
            Get
                Return CType(Me("EmailAddressToSendTestTo"), String)
            End Get
        End Property

        ''' <summary>Where level-1 errors are mailed; empty sends no alerts.</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public ReadOnly Property EmailAddressToSendErrTo() As String
            Get
                Return CType(Me("EmailAddressToSendErrTo"), String)
            End Get
        End Property

        ''' <summary>Milliseconds to wait after each email sent.</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("500")> _
        Public ReadOnly Property PauseBetweenEmails() As Integer
            Get
                Return CType(Me("PauseBetweenEmails"), Integer)
            End Get
        End Property

        ''' <summary>Minutes that must pass between two error alert emails.</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("30")> _
        Public ReadOnly Property MinMinutesBetweenEmails() As Integer
            Get
                Return CType(Me("MinMinutesBetweenEmails"), Integer)
            End Get
        End Property

        ''' <summary>Messages at or below this level are logged: 2 keeps levels 1 and 2.</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("2")> _
        Public ReadOnly Property DebugLoggingLevel() As Integer
            Get
                Return CType(Me("DebugLoggingLevel"), Integer)
            End Get
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.NagsterConsole.My.MySettings
            Get
                Return Global.NagsterConsole.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
