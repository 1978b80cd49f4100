' Stand-in for AutoCAD's API (Autodesk.AutoCAD.Runtime, .Colors, .Windows, .Internal): what the
' plug-in and its host start call; not AutoCAD itself.
Namespace Autodesk.AutoCAD.Runtime
    Public Interface IExtensionApplication
        Sub Initialize()
        Sub Terminate()
    End Interface

    <Flags>
    Public Enum CommandFlags
        NoPaperSpace = 1
        NoOem = 2
    End Enum

    <AttributeUsage(AttributeTargets.Method)>
    Public Class CommandMethodAttribute
        Inherits Attribute
        Public ReadOnly Property GlobalName As String
        ''' <summary>
        ''' Flags are dropped here; AutoCAD's attribute keeps them in its Flags property.
        ''' </summary>
        Public Sub New(globalName As String, flags As CommandFlags)
            Me.GlobalName = globalName
        End Sub
    End Class

    Public Class RXClass
        Public ReadOnly Property DxfName As String
        Friend Sub New(dxfName As String)
            Me.DxfName = dxfName
        End Sub
    End Class
End Namespace

Namespace Autodesk.AutoCAD.Colors
    Public Class Color
        Public ReadOnly Property ColorValue As System.Drawing.Color
        Private Sub New(value As System.Drawing.Color)
            ColorValue = value
        End Sub
        Public Shared Function FromRgb(red As Byte, green As Byte, blue As Byte) As Color
            Return New Color(System.Drawing.Color.FromArgb(red, green, blue))
        End Function
    End Class
End Namespace

Namespace Autodesk.AutoCAD.Windows
    ''' <summary>A window holding the palettes (controls) added to it.</summary>
    Public Class PaletteSet
        Inherits Form
        Public Sub New(name As String, id As Guid)
            Text = name
            Size = New System.Drawing.Size(420, 900)
        End Sub
        Public Sub Add(name As String, control As Control)
            control.Dock = DockStyle.Fill
            Controls.Add(control)
        End Sub
    End Class
End Namespace

Namespace Autodesk.AutoCAD.Internal
    ''' <summary>Display calls: nothing to compute in the stand-in.</summary>
    Public Class Utils
        ''' <summary>
        ''' Empty here; in AutoCAD these redraw, zoom, focus the drawing and re-show the prompt.
        ''' </summary>
        Public Shared Sub FlushGraphics()
        End Sub
        Public Shared Sub ZoomObjects(all As Boolean)
        End Sub
        Public Shared Sub SetFocusToDwgView()
        End Sub
        Public Shared Sub PostCommandPrompt()
        End Sub
    End Class
End Namespace
