Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput.Editor
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Internal

Imports System.Windows.Forms

Public Class AppLoad
    Private Shared isRegistered As Boolean = True

    Public Class ExtensionApp
        Implements IExtensionApplication

        Private Const TORTERIO_AppName As String = "TelreNia"
        Private Const TORTERIO_AppID As String = "5014"

        Sub New()

        End Sub
        Public Sub Initialize() Implements IExtensionApplication.Initialize
            Dim fileinfo As New IO.FileInfo(Reflection.Assembly.GetExecutingAssembly.Location)
            ' The check runs only while isRegistered is still True. The assembly's last write
            ' time goes in as an eight-digit year-month-day string.
            If isRegistered Then isRegistered = TORTERIO.RegUpdate.Registration.Registration.TORTERIO_isregistered(TORTERIO_AppName, TORTERIO_AppID, My.Application.Info.Version.Major.ToString, fileinfo.LastWriteTime.ToString("yyyyMMdd"), False, False, "", False)
            If isRegistered Then
            Else
                MsgBox("Fehler bei Registrierung der TORTERIOGpsImage-Lizenz" & vbNewLine & "Bitte kontaktieren Sie Beispiel Engineering (hotline@beispiel.example)")
                Terminate()
                ' Throwing after the message tells the host that Initialize failed.
                Throw New System.Exception("Fehler bei Registrierung der TORTERIOGpsImage-Lizenz")
            End If
        End Sub

        Public Sub Terminate() Implements IExtensionApplication.Terminate
        End Sub
    End Class

    'Class to hold AutoCAD commands
    Public Class Commands
        <CommandMethod("TelreNiaLoad", CommandFlags.NoPaperSpace Or CommandFlags.NoOem)>
        Public Shared Sub TelreNiaLoad()
            ' The control and the palette set are created once and kept in shared fields.
            ' Repeated TelreNiaLoad calls reuse them and only make the palette visible again.
            If pUC_PointCloudTools Is Nothing Then pUC_PointCloudTools = New UC_PointCloudControl
            If pUC_PointCloudTools_PaletteSet Is Nothing Then
                ' A fixed GUID lets AutoCAD treat this as the same palette set across sessions
                ' and restore its docking state.
                Dim guid1 As New Guid("8A0E51A3-CBF5-4998-B3F4-3C443C65EA1E")
                pUC_PointCloudTools_PaletteSet = New Autodesk.AutoCAD.Windows.PaletteSet("PointCloudTools", guid1)
                pUC_PointCloudTools_PaletteSet.Add("PointCloudTools-Main", pUC_PointCloudTools)
            End If
            'Show palette set if not already shown
            If pUC_PointCloudTools_PaletteSet IsNot Nothing Then
                pUC_PointCloudTools_PaletteSet.Visible = True
            End If
        End Sub

    End Class
    Private Shared pUC_PointCloudTools_PaletteSet As Autodesk.AutoCAD.Windows.PaletteSet = Nothing
    Private Shared pUC_PointCloudTools As UC_PointCloudControl = Nothing
    ''' <summary>
    ''' Chr(34) adds the double quote to the rejected characters.
    ''' </summary>
    Public Shared DisallowedCharForNAMES As String = "\/|:;" & Chr(34) & ",'=*?<>"

    Public Class Tools
        ''' <summary>
        ''' Pointcloud zuschneiden auf eine rechteckige Form in X und Y Richtung
        ''' </summary>
        ''' <param name="PCObj">zu beschneidende Punktwolke</param>
        ''' <param name="XMin">minimaler Wert in X Richtung</param>
        ''' <param name="XMax">maximaler Wert in X Richtung</param>
        ''' <param name="YMin">minimaler Wert in Y Richtung</param>
        ''' <param name="YMax">maximaler Wert in Y Richtung</param>
        Public Shared Function PointCloudCrop(ByRef PCObj As PointCloudEx, Optional XMin As Double = Double.MinValue, Optional XMax As Double = Double.MaxValue, Optional YMin As Double = Double.MinValue, Optional YMax As Double = Double.MaxValue, Optional ZMin As Double = Double.MinValue, Optional ZMax As Double = Double.MaxValue) As Boolean
            ' Returns True on every path; nothing here checks the limits, so XMin greater than
            ' XMax is passed on as given.
            Dim bOK As Boolean = True
            'Clear all cropping boundaries for this point cloud
            PCObj.clearCropping()
            'Add cropping boundary to point cloud
            'Cropbox plane must be coincident with the cloud
            Dim ExtentsPC As Extents3d = PCObj.GeometricExtents
            'transform into ocs
            Dim oMatrix As Matrix3d = PCObj.Ecs.Inverse


            'Add cropping boundary to point cloud
            'Erste Begrenzung in X Richtung
            'Cropbox plane must be coincident with the cloud
            ' Corners are built in world coordinates and mapped by the inverse ECS into the
            ' cloud's own system. The strip runs from XMin to XMax and reaches 1,000,000 units
            ' past the cloud's Y extents, so only X is limited. For example, Y extents of
            ' 10..50 give corners at Y -999990 and 1000050.
            Dim BoundP0 As Point3d = New Point3d(XMin, ExtentsPC.MinPoint.Y - 1000000, 0).TransformBy(oMatrix)
            Dim BoundP1 As Point3d = New Point3d(XMax, ExtentsPC.MinPoint.Y - 1000000, 0).TransformBy(oMatrix)
            Dim BoundP2 As Point3d = New Point3d(XMax, ExtentsPC.MaxPoint.Y + 1000000, 0).TransformBy(oMatrix)
            Dim BoundP3 As Point3d = New Point3d(XMin, ExtentsPC.MaxPoint.Y + 1000000, 0).TransformBy(oMatrix)

            Dim XAxisCropPoints As Autodesk.AutoCAD.DatabaseServices.PointCloudCrop = Autodesk.AutoCAD.DatabaseServices.PointCloudCrop.Create(IntPtr.Zero)

            ' The first vertex is repeated at the end to close the rectangle.
            Dim Boundary4 As New Point3dCollection(New Point3d() {BoundP0, BoundP1, BoundP2, BoundP3, BoundP0})
            XAxisCropPoints.Vertices = Boundary4
            Dim CropNormal As Vector3d = New Vector3d(0, 0, 1)
            Dim CropPlane As Plane = New Plane(BoundP0, CropNormal)
            XAxisCropPoints.CropPlane = CropPlane
            XAxisCropPoints.CropType = PointCloudCropType.Rectangular
            XAxisCropPoints.Inside = True
            XAxisCropPoints.Inverted = False
            PCObj.addCroppingBoundary(XAxisCropPoints)

            'Add cropping boundary to point cloud
            'Zweite Begrenzung in Y Richtung
            'Cropbox plane must be coincident with the cloud
            ' This is the same strip for Y. X is padded by 1,000,000 on each side, so only
            ' YMin..YMax restricts.
            Dim BoundP10 As Point3d = New Point3d(ExtentsPC.MinPoint.X - 1000000, YMin, 0).TransformBy(oMatrix)
            Dim BoundP11 As Point3d = New Point3d(ExtentsPC.MaxPoint.X + 1000000, YMin, 0).TransformBy(oMatrix)
            Dim BoundP12 As Point3d = New Point3d(ExtentsPC.MaxPoint.X + 1000000, YMax, 0).TransformBy(oMatrix)
            Dim BoundP13 As Point3d = New Point3d(ExtentsPC.MinPoint.X - 1000000, YMax, 0).TransformBy(oMatrix)

            Dim YAxisCropPoints As Autodesk.AutoCAD.DatabaseServices.PointCloudCrop = Autodesk.AutoCAD.DatabaseServices.PointCloudCrop.Create(IntPtr.Zero)

            Dim Boundary5 As New Point3dCollection(New Point3d() {BoundP10, BoundP11, BoundP12, BoundP13, BoundP10})
            YAxisCropPoints.Vertices = Boundary5
            Dim CropNormal2 As Vector3d = New Vector3d(0, 0, 1)
            Dim CropPlane2 As Plane = New Plane(BoundP10, CropNormal2)

            YAxisCropPoints.CropPlane = CropPlane2
            YAxisCropPoints.CropType = PointCloudCropType.Rectangular
            YAxisCropPoints.Inside = True
            YAxisCropPoints.Inverted = False
            PCObj.addCroppingBoundary(YAxisCropPoints)


            ' This rectangle lies in the XZ plane, with Y at 0 and the normal along Y. It
            ' spans ZMin..ZMax with X padded, so it limits height.
            Dim BoundP20 As Point3d = New Point3d(ExtentsPC.MinPoint.X - 1000000, 0, ZMin).TransformBy(oMatrix)
            Dim BoundP21 As Point3d = New Point3d(ExtentsPC.MaxPoint.X + 1000000, 0, ZMin).TransformBy(oMatrix)
            Dim BoundP22 As Point3d = New Point3d(ExtentsPC.MaxPoint.X + 1000000, 0, ZMax).TransformBy(oMatrix)
            Dim BoundP23 As Point3d = New Point3d(ExtentsPC.MinPoint.X - 1000000, 0, ZMax).TransformBy(oMatrix)

            Dim ZAxisCropPoints As Autodesk.AutoCAD.DatabaseServices.PointCloudCrop = Autodesk.AutoCAD.DatabaseServices.PointCloudCrop.Create(IntPtr.Zero)

            Dim Boundary6 As New Point3dCollection(New Point3d() {BoundP20, BoundP21, BoundP22, BoundP23, BoundP20})
            ZAxisCropPoints.Vertices = Boundary6
            Dim CropNormal3 As Vector3d = New Vector3d(0, 1, 0)
            Dim CropPlane3 As Plane = New Plane(BoundP20, CropNormal3)

            ZAxisCropPoints.CropPlane = CropPlane3
            ZAxisCropPoints.CropType = PointCloudCropType.Polygonal
            ZAxisCropPoints.Inside = True
            ZAxisCropPoints.Inverted = False
            PCObj.addCroppingBoundary(ZAxisCropPoints)

            ' The boundaries are only applied to the display once ShowCropped is set.
            PCObj.ShowCropped = True


            Return bOK
        End Function

        Public Shared Function PointCloudZoomExtents(ByRef PCObj As PointCloudEx) As Boolean
            Dim bOK As Boolean = True
            Dim AcDoc As Document = Autodesk.AutoCAD.ApplicationServices.Core.Application.DocumentManager.MdiActiveDocument
            ' With no active document, nothing is locked and False is returned after a
            ' message.
            If AcDoc IsNot Nothing AndAlso AcDoc.Database IsNot Nothing Then
                Dim AcDocLock As DocumentLock = Nothing
                Dim tx As Transaction = Nothing
                Try
                    ' The lock is taken before the transaction starts. The Finally block
                    ' disposes them in reverse order.
                    AcDocLock = AcDoc.LockDocument()    ' Lock Document
                    tx = AcDoc.Database.TransactionManager.StartTransaction()

                    Dim View1 As New ViewTableRecord
                    View1.CenterPoint = New Point2d(PCObj.Location.X, PCObj.Location.Y)
                    Dim extMaxMin As Extents3d = PCObj.GeometricExtents()
                    Dim minPoint As New Point2d(extMaxMin.MinPoint.X, extMaxMin.MinPoint.Y)
                    Dim maxPoint As New Point2d(extMaxMin.MaxPoint.X, extMaxMin.MaxPoint.Y)

                    ' The view size matches the cloud's XY extents. For example, X 100..300
                    ' and Y 50..150 give width 200 and height 100.
                    View1.Height = maxPoint.Y - minPoint.Y
                    View1.Width = maxPoint.X - minPoint.X
                    View1.Target = AcDoc.Editor.GetCurrentView().Target
                    AcDoc.Editor.SetCurrentView(View1)
                    ' View1 was never added to the database, so it is disposed here once
                    ' SetCurrentView has applied it.
                    View1.Dispose()
                    View1 = Nothing
                    tx.Commit()
                Catch ex As System.Exception
                    ' Any failure is shown to the user and reported as False instead of being
                    ' rethrown.
                    MsgBox(ex.Message)
                    bOK = False

                Finally
                    If tx IsNot Nothing Then
                        tx.Dispose()
                        tx = Nothing
                    End If
                    If AcDocLock IsNot Nothing Then
                        AcDocLock.Dispose()
                        AcDocLock = Nothing
                    End If
                End Try
            Else
                MsgBox("No AcadDoc active")
                bOK = False
            End If
            Return bOK
        End Function
    End Class

End Class
