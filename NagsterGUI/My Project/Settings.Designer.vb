Namespace My

    ''' <summary>
    ''' The GUI's settings. The user-scoped ones are written by the GUI and saved on exit, so they
    ''' are back at the next start.
    ''' </summary>
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Private Shared addedHandler As Boolean
        Private Shared addedHandlerLockObject As New Object

        Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
                Return defaultInstance
            End Get
        End Property

        ''' <summary>The address that Test Email sends to.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property EmailAddressOverride() As String
            Get
                Return CType(Me("EmailAddressOverride"), String)
            End Get
            Set(ByVal value As String)
                Me("EmailAddressOverride") = value
            End Set
        End Property

        ''' <summary>The notifications file opened last, reopened at the next start.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property LastFileOpened() As String
            Get
                Return CType(Me("LastFileOpened"), String)
            End Get
            Set(ByVal value As String)
                Me("LastFileOpened") = value
            End Set
        End Property

        ''' <summary>Seconds that Run SQL waits for its connection to open.</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("30")> _
        Public ReadOnly Property ODBCTimeoutSeconds() As Integer
            Get
                Return CType(Me("ODBCTimeoutSeconds"), Integer)
            End Get
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.NagsterGUI.My.MySettings
            Get
                Return Global.NagsterGUI.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
