Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.UltraCalendarTesting.My.MySettings
            Get
                ' Returns the generated MySettings.Default instance, so every read and write
                ' through My.Settings goes to one shared settings object.
                Return Global.UltraCalendarTesting.My.MySettings.Default
            End Get
        End Property

    End Module

End Namespace
