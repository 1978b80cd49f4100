Namespace My

    ''' <summary>My.Settings: the shared MySettings instance.</summary>
    <Global.Microsoft.VisualBasic.HideModuleName(),
     Global.System.Runtime.CompilerServices.CompilerGenerated()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeyword("My.Settings")>
        Friend ReadOnly Property Settings() As Global.TORTERIO.TelreNia.My.MySettings
            Get
                Return Global.TORTERIO.TelreNia.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace

Namespace My

    Partial Friend NotInheritable Class MySettings

        ''' <summary>
        ''' Mono writes a setting that still holds its default as an empty value, which reads back
        ''' as an empty colour or fails as a number. Each setting is set to its own value first, so
        ''' that every value is written as it is.
        ''' </summary>
        Protected Overrides Sub OnSettingsSaving(sender As Object, e As Global.System.ComponentModel.CancelEventArgs)
            For Each vProperty As Global.System.Configuration.SettingsProperty In Properties
                Me(vProperty.Name) = Me(vProperty.Name)
            Next
            MyBase.OnSettingsSaving(sender, e)
        End Sub
    End Class
End Namespace
