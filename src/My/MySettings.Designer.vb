Option Strict On
Option Explicit On


Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "17.8.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "Automatische My.Settings-Speicherfunktion"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(sender As Global.System.Object, e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                
#If _MyType = "WindowsForms" Then
               If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property PC_FileName() As String
            Get
                Return CType(Me("PC_FileName"),String)
            End Get
            Set
                Me("PC_FileName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Symbols\TelreNia\TORTERIO_Camera.dwg")>  _
        Public Property PC_CameraFilename() As String
            Get
                Return CType(Me("PC_CameraFilename"),String)
            End Get
            Set
                Me("PC_CameraFilename") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("TORTERIO_PCT_Punktwolke")>  _
        Public Property PC_PointCloudLayerName() As String
            Get
                Return CType(Me("PC_PointCloudLayerName"),String)
            End Get
            Set
                Me("PC_PointCloudLayerName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("255, 128, 0")>  _
        Public Property PC_PointCloudLayerColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("PC_PointCloudLayerColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("PC_PointCloudLayerColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0.35")>  _
        Public Property PC_PointCloudLayerLineweight() As Double
            Get
                Return CType(Me("PC_PointCloudLayerLineweight"),Double)
            End Get
            Set
                Me("PC_PointCloudLayerLineweight") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("TORTERIO_Camera")>  _
        Public Property PC_CameraLayerName() As String
            Get
                Return CType(Me("PC_CameraLayerName"),String)
            End Get
            Set
                Me("PC_CameraLayerName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("255, 128, 0")>  _
        Public Property PC_CameraLayerColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("PC_CameraLayerColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("PC_CameraLayerColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0.35")>  _
        Public Property PC_CameraLayerLineWeight() As Double
            Get
                Return CType(Me("PC_CameraLayerLineWeight"),Double)
            End Get
            Set
                Me("PC_CameraLayerLineWeight") = value
            End Set
        End Property
    End Class
End Namespace
