' Small working replacement for the maker's AutoCAD helper library TORTERIOAcadConn: the members
' the panel calls, doing their work through the AutoCAD API (here its stand-in).
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry

Namespace TORTERIOAcadConn

    Public Class TORTERIOAcTools
        ''' <summary>
        ''' Finds the layer by name, or creates it with the true colour of ArgbColor and the line
        ''' weight in hundredths of a millimetre, and returns its id.
        ''' </summary>
        Public Shared Function createLayer(Tr As Transaction, Db As Database, LayerName As String, ColorIndex As Integer, ArgbColor As Integer, LineWeight As Integer, LineType As String, IsPlottable As Boolean, IsOn As Boolean, Transparency As Integer) As ObjectId
            Dim vLayerTable As LayerTable = Tr.GetObject(Db.LayerTableId, OpenMode.ForWrite)
            If vLayerTable.Has(LayerName) Then Return vLayerTable(LayerName)
            Dim vColor As Drawing.Color = Drawing.Color.FromArgb(ArgbColor)
            Dim vLayer As New LayerTableRecord With {.Name = LayerName, .Color = Color.FromRgb(vColor.R, vColor.G, vColor.B), .LineWeight = LineWeight}
            Return vLayerTable.Add(vLayer)
        End Function

        Public Shared Sub BlockRefMove(Tr As Transaction, BlRef As BlockReference, Position As Point3d)
            BlRef.Position = Position
        End Sub

        Public Shared Sub BlockRefRotation(Tr As Transaction, BlRef As BlockReference, RotationRad As Double)
            BlRef.Rotation = RotationRad
        End Sub

        ''' <summary>
        ''' Prompts with Message and returns the selected objects whose DXF name is ObjectType and
        ''' whose layer matches LayerName ("*" = any), or Nothing when the selection is cancelled.
        ''' </summary>
        Public Shared Function getSelectionSet_ByObjectType(Ed As Editor, ObjectType As String, LayerName As String, AllowMultiple As Boolean, RejectLocked As Boolean, Message As String) As SelectionSet
            Dim vResult = Ed.GetSelection(New PromptSelectionOptions With {.MessageForAdding = Message})
            If vResult.Status <> PromptStatus.OK Then Return Nothing
            Dim vIds As New List(Of ObjectId)
            Using vTr = Core.Application.DocumentManager.MdiActiveDocument.Database.TransactionManager.StartTransaction
                For Each vId In vResult.Value.GetObjectIds
                    Dim vEntity = TryCast(vTr.GetObject(vId, OpenMode.ForRead), Entity)
                    If vEntity IsNot Nothing AndAlso String.Equals(vId.ObjectClass.DxfName, ObjectType, StringComparison.OrdinalIgnoreCase) AndAlso
                        vEntity.Layer.ToUpperInvariant Like LayerName.ToUpperInvariant Then vIds.Add(vId)
                Next
            End Using
            Return SelectionSet.FromObjectIds(vIds.ToArray)
        End Function
    End Class

    Public Class TORTERIOAcConn
        ''' <summary>Writes the message on the active drawing's command line.</summary>
        Public Shared Sub AcSendMessage(Message As String, NewLineBefore As Boolean, ShowMsgBox As Boolean, NewLineAfter As Boolean)
            Dim vEditor = AcadDocEditor_Current()
            If vEditor Is Nothing Then Return
            vEditor.WriteMessage(If(NewLineBefore, vbLf, "") & Message & If(NewLineAfter, vbLf, ""))
        End Sub

        ''' <summary>The active drawing's Editor, or Nothing with no drawing.</summary>
        Public Shared Function AcadDocEditor_Current() As Editor
            Return Core.Application.DocumentManager.MdiActiveDocument?.Editor
        End Function
    End Class
End Namespace
