' Stand-in for AutoCAD's API (Autodesk.AutoCAD.Geometry): real math for the points, vectors and
' matrices that the plug-in uses; not AutoCAD itself.
Namespace Autodesk.AutoCAD.Geometry

    Public Structure Point2d
        Public ReadOnly X As Double, Y As Double
        Public Sub New(x As Double, y As Double)
            Me.X = x : Me.Y = y
        End Sub
        Public Shared ReadOnly Property Origin As Point2d
            Get
                Return New Point2d(0, 0)
            End Get
        End Property
    End Structure

    Public Structure Vector3d
        Public ReadOnly X As Double, Y As Double, Z As Double
        Public Sub New(x As Double, y As Double, z As Double)
            Me.X = x : Me.Y = y : Me.Z = z
        End Sub
    End Structure

    Public Structure Point3d
        Public ReadOnly X As Double, Y As Double, Z As Double
        Public Sub New(x As Double, y As Double, z As Double)
            Me.X = x : Me.Y = y : Me.Z = z
        End Sub
        Public Shared ReadOnly Property Origin As Point3d
            Get
                Return New Point3d(0, 0, 0)
            End Get
        End Property
        Public Shared Operator +(p As Point3d, v As Vector3d) As Point3d
            Return New Point3d(p.X + v.X, p.Y + v.Y, p.Z + v.Z)
        End Operator
        Public Function GetVectorTo(p As Point3d) As Vector3d
            Return New Vector3d(p.X - X, p.Y - Y, p.Z - Z)
        End Function
        Public Function TransformBy(m As Matrix3d) As Point3d
            Dim a = m.Elements
            Return New Point3d(a(0, 0) * X + a(0, 1) * Y + a(0, 2) * Z + a(0, 3),
                               a(1, 0) * X + a(1, 1) * Y + a(1, 2) * Z + a(1, 3),
                               a(2, 0) * X + a(2, 1) * Y + a(2, 2) * Z + a(2, 3))
        End Function
    End Structure

    Public Class Point3dCollection
        Inherits List(Of Point3d)
        Public Sub New(points As Point3d())
            MyBase.New(points)
        End Sub
    End Class

    ''' <summary>Affine 4x4 matrix, rows of (rotation*scale | translation).</summary>
    Public Structure Matrix3d
        Friend ReadOnly Elements As Double(,)
        Friend Sub New(e As Double(,))
            Elements = e
        End Sub
        ''' <summary>Scale, then rotation about Z, then displacement to the origin point.</summary>
        Friend Shared Function Placement(origin As Point3d, scale As Double, rotation As Double) As Matrix3d
            Dim c = Math.Cos(rotation) * scale, s = Math.Sin(rotation) * scale
            Return New Matrix3d(New Double(,) {{c, -s, 0, origin.X}, {s, c, 0, origin.Y}, {0, 0, scale, origin.Z}, {0, 0, 0, 1}})
        End Function
        ''' <summary>Gauss-Jordan inversion with partial pivoting.</summary>
        Public Function Inverse() As Matrix3d
            Dim a(3, 7) As Double
            For r = 0 To 3
                For c = 0 To 3
                    a(r, c) = Elements(r, c)
                Next
                a(r, r + 4) = 1
            Next
            For c = 0 To 3
                Dim p = c
                For r = c + 1 To 3
                    If Math.Abs(a(r, c)) > Math.Abs(a(p, c)) Then p = r
                Next
                If a(p, c) = 0 Then Throw New InvalidOperationException("Matrix3d is singular")
                For k = 0 To 7
                    Dim t = a(c, k) : a(c, k) = a(p, k) : a(p, k) = t
                Next
                Dim d = a(c, c)
                For k = 0 To 7
                    a(c, k) /= d
                Next
                For r = 0 To 3
                    If r <> c AndAlso a(r, c) <> 0 Then
                        Dim f = a(r, c)
                        For k = 0 To 7
                            a(r, k) -= f * a(c, k)
                        Next
                    End If
                Next
            Next
            Dim inv(3, 3) As Double
            For r = 0 To 3
                For c = 0 To 3
                    inv(r, c) = a(r, c + 4)
                Next
            Next
            Return New Matrix3d(inv)
        End Function
    End Structure

    Public Class Plane
        Public ReadOnly Property Normal As Vector3d
        ''' <summary>
        ''' The origin is ignored and only the normal is kept, unlike AutoCAD's Plane, which also
        ''' keeps a point on the plane.
        ''' </summary>
        Public Sub New(origin As Point3d, normal As Vector3d)
            Me.Normal = normal
        End Sub
    End Class

    Public Structure Extents3d
        Public Property MinPoint As Point3d
        Public Property MaxPoint As Point3d
        Public Sub New(min As Point3d, max As Point3d)
            MinPoint = min : MaxPoint = max
        End Sub
        Public Sub AddExtents(e As Extents3d)
            MinPoint = New Point3d(Math.Min(MinPoint.X, e.MinPoint.X), Math.Min(MinPoint.Y, e.MinPoint.Y), Math.Min(MinPoint.Z, e.MinPoint.Z))
            MaxPoint = New Point3d(Math.Max(MaxPoint.X, e.MaxPoint.X), Math.Max(MaxPoint.Y, e.MaxPoint.Y), Math.Max(MaxPoint.Z, e.MaxPoint.Z))
        End Sub
    End Structure
End Namespace
