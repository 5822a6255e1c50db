Namespace My

    Partial Friend NotInheritable Class MySettings

        ''' <summary>
        ''' Mono writes a setting that still holds its default as an empty value, which would
        ''' replace the default on the next start. Each setting is set to its own value before
        ''' saving, so its value is written.
        ''' </summary>
        Public Overrides Sub Save()
            For Each settingProperty As Global.System.Configuration.SettingsProperty In Me.Properties
                Me(settingProperty.Name) = Me(settingProperty.Name)
            Next
            MyBase.Save()
        End Sub

    End Class

    ''' <summary>
    ''' The My.Settings entry point that Visual Basic projects carry beside MySettings.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.TelsaRen.PrintScreen.My.MySettings
            Get
                Return Global.TelsaRen.PrintScreen.My.MySettings.Default
            End Get
        End Property

    End Module

End Namespace
