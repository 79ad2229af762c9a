Namespace My
    'My.Settings
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty
        ''' <summary>
        ''' Read-only entry point for application settings; every read returns the shared
        ''' MySettings.Default instance rather than a new object.
        ''' </summary>
        Friend ReadOnly Property Settings() As Global.Mr_Smith_ver3.MySettings
            Get
                Return Global.Mr_Smith_ver3.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
