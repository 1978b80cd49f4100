' Stand-in for AutoCAD's API (Autodesk.AutoCAD.EditorInput): the command line. Prompts go to
' standard output and are answered from standard input; an empty line or the end of input
' cancels. Not AutoCAD itself.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry

Namespace Autodesk.AutoCAD.EditorInput

    Public Enum PromptStatus
        OK
        Cancel
        [Error]
    End Enum

    Public Class PromptOptions
        Public Property Message As String
    End Class

    Public Class PromptPointOptions
        Inherits PromptOptions
        Public Sub New(message As String)
            Me.Message = message
        End Sub
    End Class

    Public Class PromptEntityOptions
        Inherits PromptOptions
        Private ReadOnly pAllowed As New List(Of Type)
        Private pReject As String = "Object rejected."
        ''' <summary>
        ''' AllowNone is never read. An empty answer always gives Cancel, whereas AutoCAD returns
        ''' PromptStatus.None, a value this stub's enumeration lacks.
        ''' </summary>
        Public Property AllowNone As Boolean
        Public Sub New(message As String)
            Me.Message = message
        End Sub
        Public Sub SetRejectMessage(message As String)
            pReject = message
        End Sub
        Public Sub AddAllowedClass(type As Type, exactMatch As Boolean)
            ' exactMatch is ignored, so subclasses of the type are accepted too; AutoCAD accepts
            ' only that exact class when exactMatch is true.
            pAllowed.Add(type)
        End Sub
        ''' <summary>Nothing when the object is allowed, else the reject message.</summary>
        Friend Function Rejects(o As DBObject) As String
            If pAllowed.Count = 0 OrElse pAllowed.Any(Function(t) t.IsInstanceOfType(o)) Then Return Nothing
            Return pReject
        End Function
    End Class

    Public Class PromptSelectionOptions
        Public Property MessageForAdding As String = "Select objects: "
    End Class

    Public Class PromptResult
        Public Property Status As PromptStatus
    End Class

    Public Class PromptPointResult
        Inherits PromptResult
        Public Property Value As Point3d
    End Class

    Public Class PromptEntityResult
        Inherits PromptResult
        Public Property ObjectId As ObjectId
    End Class

    Public Class PromptSelectionResult
        Inherits PromptResult
        Public Property Value As SelectionSet
    End Class

    Public Class SelectionSet
        Private ReadOnly pIds As ObjectId()
        Private Sub New(ids As ObjectId())
            pIds = ids
        End Sub
        Public Shared Function FromObjectIds(ids As ObjectId()) As SelectionSet
            Return New SelectionSet(ids)
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return pIds.Length
            End Get
        End Property
        Public Function GetObjectIds() As ObjectId()
            Return pIds
        End Function
    End Class

    Public Class Editor
        Private ReadOnly pDoc As Document
        Private pView As New ViewTableRecord With {.Height = 100, .Width = 100}

        Friend Sub New(doc As Document)
            pDoc = doc
        End Sub

        Private ReadOnly pQuiescentHandlers As New List(Of EventHandler)

        ''' <summary>Raised when the host goes idle (Windows Forms' Application.Idle) while this
        ''' editor's drawing is the active one.</summary>
        Public Custom Event EnteringQuiescentState As EventHandler
            AddHandler(value As EventHandler)
                If pQuiescentHandlers.Count = 0 Then AddHandler System.Windows.Forms.Application.Idle, AddressOf OnIdle
                pQuiescentHandlers.Add(value)
            End AddHandler
            RemoveHandler(value As EventHandler)
                pQuiescentHandlers.Remove(value)
                If pQuiescentHandlers.Count = 0 Then RemoveHandler System.Windows.Forms.Application.Idle, AddressOf OnIdle
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
                For Each h In pQuiescentHandlers.ToList
                    h(sender, e)
                Next
            End RaiseEvent
        End Event

        Private Sub OnIdle(sender As Object, e As EventArgs)
            If Core.Application.DocumentManager.MdiActiveDocument Is pDoc Then RaiseEvent EnteringQuiescentState(Me, e)
        End Sub

        Public Sub WriteMessage(message As String)
            Console.Write(message)
        End Sub

        ''' <summary>The answer typed after the prompt, trimmed; Nothing on an empty line or the end of input.</summary>
        Private Function Ask(prompt As String) As String
            Console.Write(vbLf & prompt)
            Dim line = Console.In.ReadLine()
            If String.IsNullOrWhiteSpace(line) Then Return Nothing
            Return line.Trim
        End Function

        Private Function Find(hex As String) As DBObject
            Dim h As Long
            If Not Long.TryParse(hex, Globalization.NumberStyles.HexNumber, Nothing, h) Then Return Nothing
            Return pDoc.Database.Find(h)
        End Function

        ''' <summary>Takes "x,y,z"; asks again on anything else.</summary>
        Public Function GetPoint(options As PromptPointOptions) As PromptPointResult
            Do
                Dim line = Ask(options.Message)
                If line Is Nothing Then Return New PromptPointResult With {.Status = PromptStatus.Cancel}
                Dim v(2) As Double
                Dim parts = line.Split(","c)
                If parts.Length = 3 AndAlso Enumerable.Range(0, 3).All(Function(i) Double.TryParse(parts(i), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, v(i))) Then
                    Return New PromptPointResult With {.Status = PromptStatus.OK, .Value = New Point3d(v(0), v(1), v(2))}
                End If
                WriteMessage(vbLf & "Invalid point.")
            Loop
        End Function

        ''' <summary>Takes a handle in hex; asks again for an unknown or rejected object.</summary>
        Public Function GetEntity(options As PromptEntityOptions) As PromptEntityResult
            Do
                Dim line = Ask(options.Message)
                If line Is Nothing Then Return New PromptEntityResult With {.Status = PromptStatus.Cancel}
                Dim o = Find(line)
                Dim reject = If(o Is Nothing, "No object found.", options.Rejects(o))
                If reject Is Nothing Then Return New PromptEntityResult With {.Status = PromptStatus.OK, .ObjectId = o.ObjectId}
                WriteMessage(vbLf & reject)
            Loop
        End Function

        ''' <summary>Takes handles in hex, separated by spaces, "," or ";".</summary>
        Public Function GetSelection(options As PromptSelectionOptions) As PromptSelectionResult
            Dim line = Ask(options.MessageForAdding)
            If line Is Nothing Then Return New PromptSelectionResult With {.Status = PromptStatus.Cancel}
            Dim ids = line.Split({" "c, ","c, ";"c}, StringSplitOptions.RemoveEmptyEntries).Select(AddressOf Find).Where(Function(o) o IsNot Nothing).Select(Function(o) o.ObjectId).ToArray
            If ids.Length = 0 Then Return New PromptSelectionResult With {.Status = PromptStatus.Error}
            Return New PromptSelectionResult With {.Status = PromptStatus.OK, .Value = SelectionSet.FromObjectIds(ids)}
        End Function

        Public Function GetCurrentView() As ViewTableRecord
            ' Returns the same stored record on each call, so changing it changes the editor's
            ' view without SetCurrentView; AutoCAD returns a new record on each call.
            Return pView
        End Function

        Public Sub SetCurrentView(view As ViewTableRecord)
            pView = view
        End Sub

        ''' <summary>Display call: nothing to compute in the stand-in.</summary>
        Public Sub UpdateTiledViewportsFromDatabase()
        End Sub
    End Class
End Namespace
