' Stand-in for AutoCAD's API (Autodesk.AutoCAD.DatabaseServices): a drawing database held in
' memory, with the objects, tables and point clouds that the plug-in reads and writes.
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.Geometry

Namespace Autodesk.AutoCAD.DatabaseServices

    Public Enum OpenMode
        ForRead
        ForWrite
    End Enum

    Public Structure Handle
        Public ReadOnly Value As Long
        Friend Sub New(value As Long)
            Me.Value = value
        End Sub
    End Structure

    Public Structure ObjectId
        Friend ReadOnly Target As DBObject
        Friend Sub New(target As DBObject)
            Me.Target = target
        End Sub
        Public Shared ReadOnly Property Null As ObjectId
            Get
                Return New ObjectId
            End Get
        End Property
        Public ReadOnly Property IsValid As Boolean
            Get
                Return Target IsNot Nothing
            End Get
        End Property
        Public ReadOnly Property IsErased As Boolean
            Get
                Return IsValid AndAlso Target.IsErased
            End Get
        End Property
        Public ReadOnly Property Database As Database
            Get
                Return Target?.Database
            End Get
        End Property
        Public ReadOnly Property ObjectClass As Runtime.RXClass
            Get
                Return New Runtime.RXClass(Target?.DxfName)
            End Get
        End Property
    End Structure

    Public Class ObjectIdCollection
        Inherits List(Of ObjectId)
    End Class

    Public Class DBObject
        Implements IDisposable
        Public Property ObjectId As ObjectId
        Public Property Handle As Handle
        Public Property Database As Database
        ''' <summary>Nothing in the stand-in erases an object; the flag is there for GetObject's check.</summary>
        Public ReadOnly Property IsErased As Boolean
        Public Event Modified As EventHandler
        Friend Overridable ReadOnly Property DxfName As String = ""
        Friend Sub RaiseModified()
            RaiseEvent Modified(Me, EventArgs.Empty)
        End Sub
        ''' <summary>
        ''' Does nothing in this stub; in AutoCAD, disposing an object that was opened outside a
        ''' transaction closes it.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class Entity
        Inherits DBObject
        Public Property LayerId As ObjectId
        Public ReadOnly Property Layer As String
            Get
                Return DirectCast(LayerId.Target, LayerTableRecord).Name
            End Get
        End Property
    End Class

    Public Class BlockReference
        Inherits Entity
        Public Property Name As String
        Public Property Position As Point3d
        Public Property Rotation As Double
        Friend Overrides ReadOnly Property DxfName As String = "INSERT"
    End Class

    Public Enum PointCloudCropType
        Rectangular
        Polygonal
    End Enum

    Public Class PointCloudCrop
        Public Property Vertices As Point3dCollection
        Public Property CropPlane As Plane
        Public Property CropType As PointCloudCropType
        Public Property Inside As Boolean
        Public Property Inverted As Boolean
        Public Shared Function Create(unmanagedPointer As IntPtr) As PointCloudCrop
            ' Ignores the pointer and returns an empty crop, whereas AutoCAD wraps the native crop
            ' object the pointer refers to.
            Return New PointCloudCrop
        End Function
    End Class

    ''' <summary>
    ''' A point cloud. The stand-in reads its file as plain text, one point "x y z" a line, in the
    ''' cloud's own coordinates; the placement maps them into the drawing.
    ''' </summary>
    Public Class PointCloudEx
        Inherits Entity
        Private ReadOnly pPoints As New List(Of Point3d)
        Public ReadOnly Property Location As Point3d
        Public ReadOnly Property Ecs As Matrix3d
        Public Property ShowCropped As Boolean
        Public ReadOnly Property CroppingBoundaries As New List(Of PointCloudCrop)
        Friend Overrides ReadOnly Property DxfName As String = "ACDBPOINTCLOUDEX"

        Private Sub New(location As Point3d, scale As Double, rotation As Double)
            Me.Location = location
            Ecs = Matrix3d.Placement(location, scale, rotation)
        End Sub

        Public Shared Function AttachPointCloud(fileName As String, location As Point3d, scale As Double, rotation As Double, db As Database) As ObjectId
            Dim pc As New PointCloudEx(location, scale, rotation) With {.LayerId = db.Clayer}
            For Each line In IO.File.ReadAllLines(fileName)
                Dim v = line.Split({" "c, vbTab(0)}, StringSplitOptions.RemoveEmptyEntries)
                If v.Length < 3 Then Continue For
                Dim n = v.Select(Function(s) Double.Parse(s, Globalization.CultureInfo.InvariantCulture)).ToArray
                pc.pPoints.Add(New Point3d(n(0), n(1), n(2)).TransformBy(pc.Ecs))
            Next
            If pc.pPoints.Count = 0 Then Throw New InvalidOperationException("eInvalidInput: no points in " & fileName)
            Return db.AddObject(pc)
        End Function

        Public ReadOnly Property GeometricExtents As Extents3d
            Get
                Dim e As New Extents3d(pPoints(0), pPoints(0))
                For Each p In pPoints
                    e.AddExtents(New Extents3d(p, p))
                Next
                Return e
            End Get
        End Property

        Public Sub clearCropping()
            CroppingBoundaries.Clear()
        End Sub

        Public Function addCroppingBoundary(crop As PointCloudCrop) As Integer
            CroppingBoundaries.Add(crop)
            Return CroppingBoundaries.Count
        End Function
    End Class

    Public Enum LineWeight
        ''' <summary>
        ''' Only one lineweight value exists here; AutoCAD's LineWeight enumeration has many.
        ''' </summary>
        LineWeight000 = 0
    End Enum

    Public Class LayerTableRecord
        Inherits DBObject
        Public Property Name As String
        Public Property Color As Color
        Public Property LineWeight As LineWeight
    End Class

    ''' <summary>A symbol table: its records by name, enumerated as ObjectIds.</summary>
    Public Class SymbolTable(Of T As DBObject)
        Inherits DBObject
        Implements IEnumerable
        Friend ReadOnly Records As New List(Of T)
        Friend Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Records.Select(Function(r) r.ObjectId).GetEnumerator
        End Function
    End Class

    Public Class LayerTable
        Inherits SymbolTable(Of LayerTableRecord)
        Public Function Has(name As String) As Boolean
            Return Records.Any(Function(r) String.Equals(r.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function
        Default Public ReadOnly Property Item(name As String) As ObjectId
            Get
                Return Records.First(Function(r) String.Equals(r.Name, name, StringComparison.OrdinalIgnoreCase)).ObjectId
            End Get
        End Property
        ''' <summary>
        ''' Adds the record without checking its name, so a duplicate layer name is accepted;
        ''' AutoCAD rejects a name already in the table.
        ''' </summary>
        Public Function Add(record As LayerTableRecord) As ObjectId
            Records.Add(record)
            Return Database.AddObject(record)
        End Function
    End Class

    Public Class ViewportTable
        Inherits SymbolTable(Of ViewportTableRecord)
    End Class

    Public Class AbstractViewTableRecord
        Inherits DBObject
        Public Property CenterPoint As Point2d
        Public Property Height As Double
        Public Property Width As Double
        Public Property Target As Point3d
        Public Property ViewDirection As Vector3d = New Vector3d(0, 0, 1)
        Public Property VisualStyleId As ObjectId
        Public Property PerspectiveEnabled As Boolean
        Public Property LensLength As Double = 50
        Public Property FrontClipAtEye As Boolean = True
    End Class

    Public Class ViewTableRecord
        Inherits AbstractViewTableRecord
    End Class

    Public Class ViewportTableRecord
        Inherits AbstractViewTableRecord
        Public Property UpperRightCorner As Point2d
        Public Property Number As Integer
    End Class

    Public Class DBDictionary
        Inherits DBObject
        Friend ReadOnly Entries As New Dictionary(Of String, ObjectId)(StringComparer.OrdinalIgnoreCase)
        Public Function GetAt(name As String) As ObjectId
            If Not Entries.ContainsKey(name) Then Throw New KeyNotFoundException("eKeyNotFound: " & name)
            Return Entries(name)
        End Function
    End Class

    Public Class ObjectEventArgs
        Inherits EventArgs
        Public ReadOnly Property DBObject As DBObject
        Friend Sub New(o As DBObject)
            DBObject = o
        End Sub
    End Class
    Public Delegate Sub ObjectEventHandler(sender As Object, e As ObjectEventArgs)

    ''' <summary>The drawing: every object by handle, with a layer table holding "0", one tiled
    ''' viewport whose upper-right corner is (1,1) and the visual style "Wireframe".</summary>
    Public Class Database
        Private ReadOnly pObjects As New Dictionary(Of Long, DBObject)
        Private pNextHandle As Long = &H100
        Public ReadOnly Property TransactionManager As TransactionManager
        Public ReadOnly Property LayerTableId As ObjectId
        Public ReadOnly Property ViewportTableId As ObjectId
        Public ReadOnly Property VisualStyleDictionaryId As ObjectId
        Public Property Clayer As ObjectId
        Public Property LineWeightDisplay As Boolean
        Public Property Elevation As Double
        Public Property TileMode As Boolean = True
        Public Event ObjectAppended As ObjectEventHandler

        Public Sub New()
            TransactionManager = New TransactionManager(Me)
            Dim layers As New LayerTable
            LayerTableId = AddObject(layers)
            Clayer = layers.Add(New LayerTableRecord With {.Name = "0", .Color = Color.FromRgb(255, 255, 255)})
            Dim viewports As New ViewportTable
            ViewportTableId = AddObject(viewports)
            Dim vport As New ViewportTableRecord With {.UpperRightCorner = New Point2d(1, 1), .Number = 2}
            viewports.Records.Add(vport)
            AddObject(vport)
            Dim styles As New DBDictionary
            VisualStyleDictionaryId = AddObject(styles)
            styles.Entries("Wireframe") = AddObject(New DBObject)
        End Sub

        ''' <summary>Gives the object its handle and id, then raises ObjectAppended.</summary>
        Friend Function AddObject(o As DBObject) As ObjectId
            o.Database = Me
            o.Handle = New Handle(pNextHandle)
            o.ObjectId = New ObjectId(o)
            pObjects(pNextHandle) = o
            pNextHandle += 1
            RaiseEvent ObjectAppended(Me, New ObjectEventArgs(o))
            Return o.ObjectId
        End Function

        ''' <summary>The object with this handle, or Nothing.</summary>
        Friend Function Find(handle As Long) As DBObject
            Dim o As DBObject = Nothing
            pObjects.TryGetValue(handle, o)
            Return o
        End Function
    End Class

    Public Class TransactionManager
        Private ReadOnly pDb As Database
        Friend Sub New(db As Database)
            pDb = db
        End Sub
        Public Function StartTransaction() As Transaction
            Return New Transaction(pDb)
        End Function
        ''' <summary>Display call: nothing to compute in the stand-in.</summary>
        Public Sub QueueForGraphicsFlush()
        End Sub
    End Class

    ''' <summary>Transactions nest freely; objects opened ForWrite raise Modified on Commit.</summary>
    Public Class Transaction
        Implements IDisposable
        Private ReadOnly pDb As Database
        Private ReadOnly pWritten As New List(Of DBObject)
        Friend Sub New(db As Database)
            pDb = db
        End Sub
        Public Function GetObject(id As ObjectId, mode As OpenMode) As DBObject
            If Not id.IsValid Then Throw New InvalidOperationException("eNullObjectId")
            If id.IsErased Then Throw New InvalidOperationException("eWasErased")
            If id.Database IsNot pDb Then Throw New InvalidOperationException("eWrongDatabase")
            If mode = OpenMode.ForWrite AndAlso Not pWritten.Contains(id.Target) Then pWritten.Add(id.Target)
            Return id.Target
        End Function
        Public Sub Commit()
            For Each o In pWritten
                o.RaiseModified()
            Next
            pWritten.Clear()
        End Sub
        ''' <summary>
        ''' Disposing does nothing, so changes stay even without Commit; AutoCAD aborts an
        ''' uncommitted transaction on Dispose and undoes its changes.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace
