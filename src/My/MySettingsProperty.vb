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
