' Stand-in for AutoCAD's API (Autodesk.AutoCAD.ApplicationServices): the host's documents,
' system variables and command line; not AutoCAD itself.
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry

Namespace Autodesk.AutoCAD.ApplicationServices

    Public Class CommandEventArgs
        Inherits EventArgs
        Public ReadOnly Property GlobalCommandName As String
        Friend Sub New(name As String)
            GlobalCommandName = name
        End Sub
    End Class
    Public Delegate Sub CommandEventHandler(sender As Object, e As CommandEventArgs)

    Public Class DocumentLock
        Implements IDisposable
        ''' <summary>
        ''' Disposing does nothing in this stub, while AutoCAD's DocumentLock releases the document
        ''' lock when it is disposed.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class DocumentCollection
        Private pActive As Document
        Public Property MdiActiveDocument As Document
            Get
                Return pActive
            End Get
            Friend Set(value As Document)
                pActive = value
            End Set
        End Property
        ''' <summary>Opens a new, empty drawing and makes it the active one.</summary>
        Public Function Add(templateFileName As String) As Document
            ' The template name is ignored and the new drawing is always empty, unlike AutoCAD,
            ' which builds the new drawing from that template.
            MdiActiveDocument = New Document
            Return MdiActiveDocument
        End Function
    End Class

    Public Class Document
        Public ReadOnly Property Database As New Database
        Public ReadOnly Property Editor As Editor
        Public Event CommandEnded As CommandEventHandler
        Public Event CommandCancelled As CommandEventHandler

        Friend Sub New()
            Editor = New Editor(Me)
        End Sub

        Public Function LockDocument() As DocumentLock
            Return New DocumentLock
        End Function

        Public Sub CloseAndDiscard()
            ' Only clears the active document here; AutoCAD also closes the drawing and removes it
            ' from the document collection.
            If Core.Application.DocumentManager.MdiActiveDocument Is Me Then Core.Application.DocumentManager.MdiActiveDocument = Nothing
        End Sub

        Private ReadOnly pQueued As New Queue(Of String)

        ''' <summary>
        ''' The command line: the string is queued and runs when the host goes idle, after the
        ''' caller has returned. It is echoed, then INSERT / -INSERT appends a block reference named
        ''' by the file's base name at a point answered on the command line; a system variable's
        ''' name followed by a value sets it; other commands are only echoed. Each command then
        ''' raises CommandEnded, or CommandCancelled where its input was cancelled.
        ''' </summary>
        Public Sub SendStringToExecute(command As String, activate As Boolean, wrapUpInactiveDoc As Boolean, echoCommand As Boolean)
            ' The activate, wrapUpInactiveDoc and echoCommand arguments are ignored, and Execute
            ' always echoes the command, whereas AutoCAD echoes it only when echoCommand is true.
            pQueued.Enqueue(command)
            If pQueued.Count = 1 Then AddHandler System.Windows.Forms.Application.Idle, AddressOf RunQueued
        End Sub

        Private Sub RunQueued(sender As Object, e As EventArgs)
            RemoveHandler System.Windows.Forms.Application.Idle, AddressOf RunQueued
            Do While pQueued.Count > 0
                Execute(pQueued.Dequeue)
            Loop
        End Sub

        Private Sub Execute(command As String)
            Console.Write(command.Replace(vbCr, vbLf))
            Dim lines = command.Split(vbCr(0))
            Dim words = lines(0).Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
            Dim name = words(0).TrimStart("_"c).ToUpperInvariant
            Dim args = words.Skip(1).Concat(lines.Skip(1)).Select(Function(a) a.Trim).Where(Function(a) a <> "").ToList
            Dim ended As Boolean = True
            If name = "INSERT" OrElse name = "-INSERT" Then
                ended = InsertBlock(args)
            ElseIf args.Count > 0 AndAlso Core.Application.IsSystemVariable(name) Then
                Core.Application.SetSystemVariable(name, CInt(args(0)))
            End If
            If ended Then
                RaiseEvent CommandEnded(Me, New CommandEventArgs(name))
            Else
                RaiseEvent CommandCancelled(Me, New CommandEventArgs(name))
            End If
        End Sub

        Private Function InsertBlock(args As List(Of String)) As Boolean
            Dim rotation As Double = 0
            For i = 1 To args.Count - 2
                If args(i).ToUpperInvariant = "_ROT" Then rotation = Double.Parse(args(i + 1), Globalization.CultureInfo.InvariantCulture) * Math.PI / 180
            Next
            Dim pick = Editor.GetPoint(New PromptPointOptions("Specify insertion point: "))
            If pick.Status <> PromptStatus.OK Then Return False
            Database.AddObject(New BlockReference With {.Name = IO.Path.GetFileNameWithoutExtension(args(0)),
                               .Position = pick.Value, .Rotation = rotation, .LayerId = Database.Clayer})
            Return True
        End Function
    End Class
End Namespace

Namespace Autodesk.AutoCAD.ApplicationServices.Core
    Public NotInheritable Class Application
        Public Shared ReadOnly Property DocumentManager As New DocumentCollection
        ''' <summary>
        ''' Only these six system variables exist, with fixed starting values, so any other name
        ''' throws; AutoCAD knows many more.
        ''' </summary>
        Private Shared ReadOnly pVariables As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase) From {
            {"OSMODE", 4133}, {"3DOSMODE", 11}, {"CVPORT", 2}, {"ATTDIA", 1}, {"ATTREQ", 1}, {"LWDISPLAY", 0}}

        Friend Shared Function IsSystemVariable(name As String) As Boolean
            Return pVariables.ContainsKey(name)
        End Function

        ''' <summary>LWDISPLAY is the active drawing's LineWeightDisplay.</summary>
        Public Shared Function GetSystemVariable(name As String) As Object
            If Not IsSystemVariable(name) Then Throw New ArgumentException("eInvalidInput: " & name)
            If name.ToUpperInvariant = "LWDISPLAY" Then Return If(DocumentManager.MdiActiveDocument.Database.LineWeightDisplay, 1, 0)
            Return pVariables(name)
        End Function

        Public Shared Sub SetSystemVariable(name As String, value As Object)
            If Not IsSystemVariable(name) Then Throw New ArgumentException("eInvalidInput: " & name)
            If name.ToUpperInvariant = "LWDISPLAY" Then DocumentManager.MdiActiveDocument.Database.LineWeightDisplay = CInt(value) <> 0
            pVariables(name) = value
        End Sub
    End Class
End Namespace
