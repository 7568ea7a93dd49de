Namespace My

    'User settings, kept between runs: defaultPath is the start folder that Form1_Load opens, or
    '"Blank" when none is set.
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("Blank")> _
        Public Property defaultPath() As String
            Get
                Return CType(Me("defaultPath"), String)
            End Get
            Set(ByVal value As String)
                Me("defaultPath") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.ThumbNail.My.MySettings
            Get
                Return Global.ThumbNail.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
