Namespace My

    ''' <summary>
    ''' My.Settings: the settings instance of My/MySettings.Designer.vb. Its Language is the one the
    ''' settings file holds (Global.MS6_Updater.MySettings).
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.MS6_Updater.My.MySettings
            Get
                Return Global.MS6_Updater.My.MySettings.Default
            End Get
        End Property
    End Module

    Partial Friend NotInheritable Class MySettings

        Friend Property Language() As String
            Get
                Return Global.MS6_Updater.MySettings.Language
            End Get
            Set(ByVal value As String)
                Global.MS6_Updater.MySettings.Language = value
            End Set
        End Property
    End Class
End Namespace
