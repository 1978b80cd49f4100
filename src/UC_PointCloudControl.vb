' A WinForms panel inside AutoCAD that attaches or selects point clouds, crops them, and aims a
' perspective view from a camera block. Each numeric field pairs a text box with a scroll bar: the
' bar's Tag holds the exact value, and its integer Value holds thousandths of a unit, or tenths of
' a degree for rotation. updateCameraView2 and updatePointCloudCrop copy between the two sides,
' then write to the drawing under a document lock and transaction. Assigning PCExtents sizes the
' bars and runs the first crop. The camera block's id sits in TXT_CameraSelectedID.Tag, which must
' be set before its Text, because the TextChanged handler re-hooks block edits from that id.
Imports Autodesk.AutoCAD
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry


Public Class UC_PointCloudControl
    Inherits UserControl

    ''' <summary>
    ''' Stays True until Load has filled the text boxes from the settings, so LayerName_TextChanged
    ''' does not validate or re-save values that were just read.
    ''' </summary>
    Private pIsInitializing As Boolean = True    'for the form to init
    ''' <summary>
    ''' Re-entry guard for updateCameraView2: set at the start of a run and cleared at its end, so
    ''' calls arriving while a run is in progress return at once.
    ''' </summary>
    Private pChangeInFormActive As Boolean = False    'prevents loop due to 'change' event
    ''' <summary>
    ''' The one block whose Modified event is currently hooked to CamBlRefModified. It is kept so
    ''' the old handler can be detached when another block is chosen, and ObjectId.Null means
    ''' nothing is hooked.
    ''' </summary>
    Private pCamBlRefID_EventSet As ObjectId = ObjectId.Null    'ID of BlockRef where event is set to Set values back to for updating UI

    ''' <summary>
    ''' Margin in drawing units added on each side of the cloud for the camera position bars.
    ''' createSetLayer and CMD_PointCloudInsert_Click also use it as the lineweight multiplier.
    ''' </summary>
    Private Const CamFrameReserve As Double = 100      'for making some space when pan & zooming between minimum and maximum point for camera boundary
    ''' <summary>
    ''' Margin in drawing units around the cloud for the crop bars. It is applied before CInt, so
    ''' crop bar limits fall on whole units.
    ''' </summary>
    Private Const PCFrameReserve As Integer = 2
    ''' <summary>
    ''' Bar ticks per drawing unit. A value of 12.345 is stored as bar Value 12345, and the scroll
    ''' handlers divide by it again to get the Tag.
    ''' </summary>
    Private Const ScrollbarAccuracy As Integer = 1000
    ''' <summary>
    ''' Used for the crop bars' LargeChange, so one page step is 1000 ticks, which is one unit. Also
    ''' used for the −2-unit floor of the Z delta bar.
    ''' </summary>
    Private Const Resolution2 As Integer = 1000


    Private pPCExtentsValid As Boolean = False
    Private pPCExtents As Extents3d = New Extents3d
    ''' <summary>
    ''' The union of the extents of the selected point clouds. Assigning it rescales every crop bar
    ''' and camera position bar, resets the crop to the full cloud, and pushes that crop to the
    ''' drawing.
    ''' </summary>
    Public Property PCExtents As Extents3d
        Get
            Return pPCExtents
        End Get
        Set(value As Extents3d)
            pPCExtents = value
            pPCExtentsValid = True

            ' Camera bar limits keep their fractions and span 100 units beyond the cloud. For
            ' MinPoint.X = 5.4, the minimum is (5.4 − 100) × 1000 = −94600.
            ScrollBar_CamPosX.Minimum = (PCExtents.MinPoint.X - CamFrameReserve) * ScrollbarAccuracy
            ScrollBar_CamPosX.Maximum = (PCExtents.MaxPoint.X + CamFrameReserve) * ScrollbarAccuracy

            ScrollBar_CamPosY.Minimum = (PCExtents.MinPoint.Y - CamFrameReserve) * ScrollbarAccuracy
            ScrollBar_CamPosY.Maximum = (PCExtents.MaxPoint.Y + CamFrameReserve) * ScrollbarAccuracy

            ScrollBar_CamPosZ.Minimum = (PCExtents.MinPoint.Z - CamFrameReserve) * ScrollbarAccuracy
            ScrollBar_CamPosZ.Maximum = (PCExtents.MaxPoint.Z + CamFrameReserve) * ScrollbarAccuracy

            ' CInt rounds before scaling. For MinPoint.X = 5.4, CInt(3.4) = 3 gives 3000, so the
            ' crop range can differ slightly from the exact cloud extents plus 2.
            ScrollBar_CropXMin.Minimum = CInt(pPCExtents.MinPoint.X - PCFrameReserve) * ScrollbarAccuracy
            ScrollBar_CropXMin.Maximum = CInt(pPCExtents.MaxPoint.X + PCFrameReserve) * ScrollbarAccuracy

            ScrollBar_CropXMax.Minimum = CInt(pPCExtents.MinPoint.X - PCFrameReserve) * ScrollbarAccuracy
            ScrollBar_CropXMax.Maximum = CInt(pPCExtents.MaxPoint.X + PCFrameReserve) * ScrollbarAccuracy

            Dim vSmallChange As Integer = 1
            If vSmallChange > 0 Then
                ScrollBar_CropXMin.SmallChange = vSmallChange
                ScrollBar_CropXMax.SmallChange = vSmallChange
            Else
                ScrollBar_CropXMin.SmallChange = 1
                ScrollBar_CropXMax.SmallChange = 1
            End If
            ' A small step is 1 tick (0.001 unit), and a large step is 1000 ticks (one unit).
            ScrollBar_CropXMin.LargeChange = ScrollBar_CropXMin.SmallChange * Resolution2
            ScrollBar_CropXMax.LargeChange = ScrollBar_CropXMin.SmallChange * Resolution2

            ' holdLimits is True, so the exact extents are clamped into the rounded bar range, and
            ' the Tag keeps the clamped value rather than the raw extent.
            setScrollbar_DoubleValue(ScrollBar_CropXMin, pPCExtents.MinPoint.X, True)
            setScrollbar_DoubleValue(ScrollBar_CropXMax, pPCExtents.MaxPoint.X, True)

            ScrollBar_CropYMin.Minimum = CInt(pPCExtents.MinPoint.Y - PCFrameReserve) * ScrollbarAccuracy
            ScrollBar_CropYMin.Maximum = CInt(pPCExtents.MaxPoint.Y + PCFrameReserve) * ScrollbarAccuracy

            ScrollBar_CropYMax.Minimum = CInt(pPCExtents.MinPoint.Y - PCFrameReserve) * ScrollbarAccuracy
            ScrollBar_CropYMax.Maximum = CInt(pPCExtents.MaxPoint.Y + PCFrameReserve) * ScrollbarAccuracy

            vSmallChange = 1
            If vSmallChange > 0 Then
                ScrollBar_CropYMin.SmallChange = vSmallChange
                ScrollBar_CropYMax.SmallChange = vSmallChange
            Else
                ScrollBar_CropYMin.SmallChange = 1
                ScrollBar_CropYMax.SmallChange = 1
            End If
            ScrollBar_CropYMin.LargeChange = ScrollBar_CropYMin.SmallChange * Resolution2
            ScrollBar_CropYMax.LargeChange = ScrollBar_CropYMin.SmallChange * Resolution2

            setScrollbar_DoubleValue(ScrollBar_CropYMin, pPCExtents.MinPoint.Y, True)
            setScrollbar_DoubleValue(ScrollBar_CropYMax, pPCExtents.MaxPoint.Y, True)


            ScrollBar_CropZMin.Minimum = CInt(pPCExtents.MinPoint.Z - PCFrameReserve) * ScrollbarAccuracy
            ScrollBar_CropZMin.Maximum = CInt(pPCExtents.MaxPoint.Z + PCFrameReserve) * ScrollbarAccuracy

            ' The delta bar may go down to -2 units. Its maximum follows the cloud's height plus
            ' the reserve.
            ScrollBar_CropZDelta.Minimum = -Resolution2 * 2
            ScrollBar_CropZDelta.Maximum = CInt(pPCExtents.MaxPoint.Z - pPCExtents.MinPoint.Z + PCFrameReserve) * ScrollbarAccuracy

            vSmallChange = 1
            If vSmallChange > 0 Then
                ScrollBar_CropZMin.SmallChange = vSmallChange
                ScrollBar_CropZDelta.SmallChange = vSmallChange
            Else
                ScrollBar_CropZMin.SmallChange = 1
                ScrollBar_CropZDelta.SmallChange = 1
            End If
            ScrollBar_CropZMin.LargeChange = ScrollBar_CropZMin.SmallChange * Resolution2
            ScrollBar_CropZDelta.LargeChange = ScrollBar_CropZMin.SmallChange * Resolution2

            ' Parks both Z bars at their outer ends before the clamped values below are written.
            ScrollBar_CropZMin.Value = ScrollBar_CropZMin.Minimum
            ScrollBar_CropZDelta.Value = ScrollBar_CropZDelta.Maximum

            setScrollbar_DoubleValue(ScrollBar_CropZMin, pPCExtents.MinPoint.Z, True)
            ' The Z crop is stored as a base plus a height, not as a min and max. With a Z range
            ' of 3.5 to 7.25, the delta is 3.75.
            setScrollbar_DoubleValue(ScrollBar_CropZDelta, (pPCExtents.MaxPoint.Z - pPCExtents.MinPoint.Z), True)

            ' Called as if from the scroll bars, so the text boxes take the freshly clamped Tags,
            ' and then every stored cloud is cropped to the full range.
            updatePointCloudCrop(False, True)

        End Set
    End Property

    Private Sub UC_PointCloudControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The cloud file name is restored only if that file still exists. The block and layer
        ' names are restored only when they are not blank.
        Dim vString As String = My.Settings.PC_FileName
        If My.Computer.FileSystem.FileExists(vString) Then TXT_PointCloud_FullFileName.Text = vString

        vString = My.Settings.PC_CameraFilename
        If Not String.IsNullOrWhiteSpace(vString) Then TXT_CameraBlockName.Text = vString
        vString = My.Settings.PC_PointCloudLayerName
        If Not String.IsNullOrWhiteSpace(vString) Then TXT_PointCloud_LayerName.Text = vString
        vString = My.Settings.PC_CameraLayerName
        If Not String.IsNullOrWhiteSpace(vString) Then TXT_CameraLayername.Text = vString

        pIsInitializing = False ' Open UC event handling 

    End Sub

    ''' <summary>
    ''' Shared by both layer name boxes. A name with a character from AppLoad.DisallowedCharForNAMES
    ''' is rejected with a message box and is not saved. Otherwise the setting for the box that
    ''' raised the event is saved.
    ''' </summary>
    Private Sub LayerName_TextChanged(sender As Object, e As EventArgs) Handles TXT_PointCloud_LayerName.TextChanged, TXT_CameraLayername.TextChanged
        If pIsInitializing Then Return
        Dim vString As String = DirectCast(sender, TextBox).Text
        If vString.Trim.IndexOfAny(AppLoad.DisallowedCharForNAMES.ToCharArray) >= 0 Then
            MsgBox("Ungültiger Name '" & vString & vbNewLine _
                   & "Diese Zeichen sind ungültig: " & AppLoad.DisallowedCharForNAMES)
        Else

            If DirectCast(sender, Control).Name = TXT_PointCloud_LayerName.Name Then
                My.Settings.PC_PointCloudLayerName = vString
                My.Settings.Save()
            ElseIf DirectCast(sender, Control).Name = TXT_CameraLayername.Name Then
                My.Settings.PC_CameraLayerName = vString
                My.Settings.Save()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates or fetches the named layer through the createLayer helper, makes it current and can
    ''' switch on lineweight display. Blank names and the case with no open document return without
    ''' any change.
    ''' </summary>
    Private Sub createSetLayer(LayerName As String, Color As Color, LineWeight As Double, activateLWDISPLAY As Boolean)
        'create layer & set as current, Lw Display activate
        Dim vLayerName As String = LayerName.Trim
        If String.IsNullOrWhiteSpace(vLayerName) Then Return
        Dim actDoc As Document = Core.Application.DocumentManager.MdiActiveDocument
        If actDoc Is Nothing Then Return
        Dim DocumentLock As DocumentLock = Nothing
        Dim vTrAct As Transaction = Nothing
        Try
            DocumentLock = actDoc.LockDocument()

            vTrAct = actDoc.Database.TransactionManager.StartTransaction
            Dim vSuccess As Boolean = False
            Dim vColor As Integer = Color.ToArgb
            ' The lineweight is scaled by CamFrameReserve (100), so a setting of 0.35 becomes 35,
            ' and the integer conversion rounds any finer value.
            Dim vLineWeight As Integer = LineWeight * CamFrameReserve
            Dim vLayerID As ObjectId = TORTERIOAcadConn.TORTERIOAcTools.createLayer(vTrAct, actDoc.Database, vLayerName, 7, vColor, vLineWeight, "", True, True, 0)
            If (vLayerID.IsValid) Then
                actDoc.Database.Clayer = vLayerID
                vSuccess = True
            End If

            ' With activateLWDISPLAY set, turning lineweight display on also counts as a change
            ' worth committing.
            If (activateLWDISPLAY) Then
                'activate lineweight display
                If actDoc.Database.LineWeightDisplay = False Then
                    actDoc.Database.LineWeightDisplay = True
                    vSuccess = True
                End If
            End If

            'Save the changes
            If vSuccess Then vTrAct.Commit()
        Catch ex As Exception
            TORTERIOAcadConn.TORTERIOAcConn.AcSendMessage("Fehler beim Anlegen des Layers '" & TXT_CameraLayername.Text & "'.", True, False, True)
        Finally
            If vTrAct IsNot Nothing Then vTrAct.Dispose()
            vTrAct = Nothing
            If DocumentLock IsNot Nothing Then DocumentLock.Dispose()
            DocumentLock = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Writes a double into a bar as Value × 1000, with the integer conversion rounding to the
    ''' nearest tick. With holdLimits False, the bar's range grows to fit, and the Tag keeps the
    ''' exact input. With holdLimits True, the tick is clamped into the range, and the Tag becomes
    ''' the clamped tick ÷ 1000. For example, 12.3456 gives 12346, and the Tag is 12.346.
    ''' </summary>
    Private Sub setScrollbar_DoubleValue(ByRef SB As HScrollBar, Value As Double, holdLimits As Boolean)
        Dim vBarValue As Integer = Value * ScrollbarAccuracy
        If Not holdLimits Then
            'Adjust limits
            If vBarValue < SB.Minimum Then
                SB.Minimum = vBarValue
            End If
            If vBarValue > SB.Maximum Then
                SB.Maximum = vBarValue
            End If
            SB.Value = vBarValue
            SB.Tag = Value
        Else
            If vBarValue < SB.Minimum Then vBarValue = SB.Minimum
            If vBarValue > SB.Maximum Then vBarValue = SB.Maximum
            SB.Value = vBarValue
            SB.Tag = vBarValue / ScrollbarAccuracy
        End If
    End Sub

    ''' <summary>
    ''' The bar works in tenths of a degree over -3600..3600, that is ±360°. For example, π/2 rad
    ''' gives 900. Whole turns are removed so any angle fits.
    ''' </summary>
    Private Sub setScrollbar_AngleValue(ByRef SB As HScrollBar, RotRad As Double)
        Dim vRot As Double = RotRad

        'Adjust to min/max of the scroll bar
        'vRot may be > 2PI 
        If vRot < -2 * Math.PI Then vRot = vRot Mod (2 * Math.PI)
        ' VB's Mod keeps the sign. 7 rad becomes 0.717 rad, which gives a bar value of 411, and −7
        ' rad becomes −0.717. Values within ±2π, including exactly 2π (3600), are left as they
        ' are.
        If vRot > 2 * Math.PI Then vRot = vRot Mod (2 * Math.PI)

        SB.Value = vRot / Math.PI * 180 * 10
        ' The Tag keeps the unreduced angle, so the block receives the full rotation even when the
        ' bar shows a reduced one.
        SB.Tag = RotRad
    End Sub

    ''' <summary>
    ''' Returns the exact value cached in the Tag, not the rounded bar position. A Tag that was
    ''' never set converts from Nothing to 0.
    ''' </summary>
    Private Function getScrollbar_DoubleValue(ByRef SB As HScrollBar) As Double
        Return SB.Tag
    End Function

    Private Function getScrollbar_RotValue(ByRef SB As HScrollBar) As Double
        Return SB.Tag
    End Function

    ''' <summary>
    ''' The three position bars turn ticks back into units (e.g. 12346 → 12.346) and then refresh
    ''' the text boxes, the block and the view.
    ''' </summary>
    Private Sub ScrollBar_CamPos_Scroll(sender As Object, e As ScrollEventArgs) Handles ScrollBar_CamPosX.Scroll, ScrollBar_CamPosY.Scroll, ScrollBar_CamPosZ.Scroll
        Dim vScrollbar As ScrollBar = DirectCast(sender, ScrollBar)
        vScrollbar.Tag = vScrollbar.Value / ScrollbarAccuracy
        updateCameraView2(False, True, False)
    End Sub
    Private Sub ScrollBar_CamRot_Scroll(sender As Object, e As ScrollEventArgs) Handles ScrollBar_CamRot.Scroll
        Dim vScrollbar As ScrollBar = DirectCast(sender, ScrollBar)
        ' Tenths of a degree to radians: 900 → 90° → π/2.
        vScrollbar.Tag = vScrollbar.Value / 10 * Math.PI / 180
        updateCameraView2(False, True, False)
    End Sub

    Private Sub ScrollBar_CamDist_Scroll(sender As Object, e As ScrollEventArgs) Handles ScrollBar_CamDist.Scroll
        Dim vScrollbar As ScrollBar = DirectCast(sender, ScrollBar)
        vScrollbar.Tag = vScrollbar.Value / ScrollbarAccuracy
        updateCameraView2(False, True, False)
    End Sub

    ''' <summary>
    ''' All six crop bars share this handler. After the Tag is refreshed, every crop value is
    ''' re-read, so moving one bar re-applies the whole crop box.
    ''' </summary>
    Private Sub ScrollBar_CropCoords_Scroll(sender As Object, e As ScrollEventArgs) Handles ScrollBar_CropZMin.Scroll, ScrollBar_CropZDelta.Scroll, ScrollBar_CropXMin.Scroll, ScrollBar_CropXMax.Scroll, ScrollBar_CropYMin.Scroll, ScrollBar_CropYMax.Scroll
        Dim vScrollbar As ScrollBar = DirectCast(sender, ScrollBar)
        vScrollbar.Tag = vScrollbar.Value / ScrollbarAccuracy
        updatePointCloudCrop(False, True)

    End Sub

    ''' <summary>
    ''' Synchronises the camera from one source, chosen by the first true flag. Text boxes or scroll
    ''' bars fill the other side of the form and then move and rotate the camera block. The block
    ''' source instead copies the block into the form and leaves the block alone. Every branch then
    ''' re-aims the viewport from the block.
    ''' </summary>
    Private Sub updateCameraView2(fromTXT As Boolean, fromScrollbars As Boolean, fromBlockRef As Boolean)
        If pChangeInFormActive Then Return
        Debug.Print("updateCameraView2 started")
        Dim sADoc As Document = Core.Application.DocumentManager.MdiActiveDocument
        ' Returns before the guard is set, so a call with no open document leaves no stale guard
        ' behind.
        If sADoc Is Nothing Then Return
        pChangeInFormActive = True

        Dim vSuccess As Boolean = False
        Dim doUpdateCamera As Boolean = False
        If fromTXT Then
            ' Commas are turned into points before Val, so "12,5" gives 12.5. Val stops at the
            ' first invalid character, so "1.2.3" gives 1.2. Blank boxes keep their previous bar
            ' value.
            If Not String.IsNullOrWhiteSpace(TXT_CamPosX.Text) Then setScrollbar_DoubleValue(ScrollBar_CamPosX, Val(TXT_CamPosX.Text.Replace(",", ".")), False)
            If Not String.IsNullOrWhiteSpace(TXT_CamPosY.Text) Then setScrollbar_DoubleValue(ScrollBar_CamPosY, Val(TXT_CamPosY.Text.Replace(",", ".")), False)
            If Not String.IsNullOrWhiteSpace(TXT_CamPosZ.Text) Then setScrollbar_DoubleValue(ScrollBar_CamPosZ, Val(TXT_CamPosZ.Text.Replace(",", ".")), False)
            If Not String.IsNullOrWhiteSpace(TXT_CamRot.Text) Then
                ' Text rotation is in degrees. 90 is converted to π/2 before the angle bar is set.
                Dim vCamRot As Double = Val(TXT_CamRot.Text.Replace(",", ".")) * Math.PI / 180
                setScrollbar_AngleValue(ScrollBar_CamRot, vCamRot)
            End If
            ' The distance is clamped to the bar's range, but the positions above widen their bars
            ' instead.
            If Not String.IsNullOrWhiteSpace(TXT_CamDist.Text) Then setScrollbar_DoubleValue(ScrollBar_CamDist, Val(TXT_CamDist.Text.Replace(",", ".")), True)
            vSuccess = True
            doUpdateCamera = True
        ElseIf fromScrollbars Then
            TXT_CamPosX.Text = getDisplayStringFromDouble(getScrollbar_DoubleValue(ScrollBar_CamPosX))
            TXT_CamPosY.Text = getDisplayStringFromDouble(getScrollbar_DoubleValue(ScrollBar_CamPosY))
            TXT_CamPosZ.Text = getDisplayStringFromDouble(getScrollbar_DoubleValue(ScrollBar_CamPosZ))

            TXT_CamRot.Text = getDisplayStringFromRad(getScrollbar_RotValue(ScrollBar_CamRot))
            TXT_CamDist.Text = getDisplayStringFromDouble(getScrollbar_DoubleValue(ScrollBar_CamDist))

            vSuccess = True
            doUpdateCamera = True
        ElseIf fromBlockRef Then
            Dim vTrAct As Transaction = Nothing
            Try
                ' Read-only transaction without a document lock. It only copies the block's
                ' position and rotation into the form.
                vTrAct = sADoc.Database.TransactionManager.StartTransaction()

                Dim vObjID As ObjectId = TXT_CameraSelectedID.Tag
                If vObjID.IsValid AndAlso Not vObjID.IsErased Then
                    Dim BlRef As BlockReference = vTrAct.GetObject(vObjID, OpenMode.ForRead)
                    setCamPOS(BlRef.Position)
                    setCamROT(BlRef.Rotation)
                    sADoc.Database.TransactionManager.QueueForGraphicsFlush()
                    Internal.Utils.FlushGraphics()
                End If
            Catch ex As Exception
                TORTERIOAcadConn.TORTERIOAcConn.AcSendMessage("TORTERIO_PCTools unbekannter Fehler: " & vbNewLine _
                                                    & ex.Message, True, False, True)
            Finally
                If vTrAct IsNot Nothing Then vTrAct.Dispose()
                vTrAct = Nothing
            End Try
            ' vSuccess stays False here so the block is not written back with the values just read
            ' from it, which would raise Modified again.
            vSuccess = False
            doUpdateCamera = True
        End If

        ' Moves and rotates the camera block to the exact Tag values, so that edits made in the
        ' form reach the drawing.
        If vSuccess AndAlso TXT_CameraSelectedID.Tag IsNot Nothing AndAlso DirectCast(TXT_CameraSelectedID.Tag, ObjectId).IsValid Then
            Dim vObjID As ObjectId = TXT_CameraSelectedID.Tag
            If vObjID.IsValid AndAlso Not vObjID.IsErased Then
                Dim DocumentLock As DocumentLock = Nothing
                Dim vTrAct2 As Transaction = Nothing
                Try
                    DocumentLock = sADoc.LockDocument()

                    vTrAct2 = sADoc.Database.TransactionManager.StartTransaction()
                    Dim BlRef As BlockReference = vTrAct2.GetObject(vObjID, OpenMode.ForWrite)
                    TORTERIOAcadConn.TORTERIOAcTools.BlockRefMove(vTrAct2, BlRef, New Point3d(getScrollbar_DoubleValue(ScrollBar_CamPosX), getScrollbar_DoubleValue(ScrollBar_CamPosY), getScrollbar_DoubleValue(ScrollBar_CamPosZ)))
                    TORTERIOAcadConn.TORTERIOAcTools.BlockRefRotation(vTrAct2, BlRef, getScrollbar_RotValue(ScrollBar_CamRot))
                    vTrAct2.Commit()
                Catch ex As Exception
                    TORTERIOAcadConn.TORTERIOAcConn.AcSendMessage("TORTERIO_PCTools unbekannter Fehler: " & vbNewLine _
                                                        & ex.Message, True, False, True)
                Finally
                    If vTrAct2 IsNot Nothing Then vTrAct2.Dispose()
                    vTrAct2 = Nothing
                    If DocumentLock IsNot Nothing Then DocumentLock.Dispose()
                    DocumentLock = Nothing
                End Try
            End If
        End If

        ' The view is re-aimed from the block as stored in the database, so it reflects the move
        ' made just above.
        If doUpdateCamera AndAlso TXT_CameraSelectedID.Tag IsNot Nothing Then
            Dim DocumentLock As DocumentLock = Nothing
            Dim vTrAct As Transaction = Nothing
            Try
                DocumentLock = sADoc.LockDocument()

                vTrAct = sADoc.Database.TransactionManager.StartTransaction()
                Dim vObjID As ObjectId = TXT_CameraSelectedID.Tag
                Dim BlRef As BlockReference = vTrAct.GetObject(vObjID, OpenMode.ForRead)
                updateCameraView(vTrAct, BlRef)
                vTrAct.Commit()
            Catch ex As Exception
                TORTERIOAcadConn.TORTERIOAcConn.AcSendMessage("Fehler bei Kamera-Update" & vbNewLine _
                                                        & ex.Message, True, False, True)
            Finally
                If vTrAct IsNot Nothing Then vTrAct.Dispose()
                vTrAct = Nothing
                If DocumentLock IsNot Nothing Then DocumentLock.Dispose()
                DocumentLock = Nothing
            End Try
        End If

        pChangeInFormActive = False
    End Sub

    ''' <summary>
    ''' Writes the position to the text boxes and the bars. holdLimits is False, so a block outside
    ''' the cloud frame widens the bar ranges instead of being clamped.
    ''' </summary>
    Private Sub setCamPOS(Val As Point3d)
        'Point3d: Probably position of block, not camera

        TXT_CamPosX.Text = getDisplayStringFromDouble(Val.X)
        TXT_CamPosY.Text = getDisplayStringFromDouble(Val.Y)
        TXT_CamPosZ.Text = getDisplayStringFromDouble(Val.Z)

        setScrollbar_DoubleValue(ScrollBar_CamPosX, Val.X, False)
        setScrollbar_DoubleValue(ScrollBar_CamPosY, Val.Y, False)
        setScrollbar_DoubleValue(ScrollBar_CamPosZ, Val.Z, False)
    End Sub

    Private Sub setCamROT(RotRad As Double)
        TXT_CamRot.Text = getDisplayStringFromRad(RotRad)
        ' The text shows the unreduced angle in degrees, while the bar is reduced to ±360°.
        setScrollbar_AngleValue(ScrollBar_CamRot, RotRad)

    End Sub

    Private Sub CMD_CameraBlock_Insert_Click(sender As Object, e As EventArgs) Handles CMD_CameraBlock_Insert.Click
        ' Saves pending settings, such as the block and layer names, before the insert command is
        ' queued.
        My.Settings.Save()

        'register ObjectAppended -> get object Appended 
        Dim sADoc As Document = Core.Application.DocumentManager.MdiActiveDocument
        ' The insert below is only queued and runs after this handler returns. The first
        ' BlockReference appended to this database after that point is taken as the camera, and
        ' the handler then removes itself. An insert that ends without one removes it as well.
        AddHandler sADoc.Database.ObjectAppended, AddressOf CameraBlock_Appended
        ' Whether the insert ends or is cancelled, CameraBlock_InsertCommandEnded removes all
        ' three handlers.
        AddHandler sADoc.CommandCancelled, AddressOf CameraBlock_InsertCommandEnded
        AddHandler sADoc.CommandEnded, AddressOf CameraBlock_InsertCommandEnded

        'create layer & set as current
        createSetLayer(TXT_CameraLayername.Text, My.Settings.PC_CameraLayerColor, My.Settings.PC_CameraLayerLineWeight, True)

        ' The command string is queued and runs after this handler returns. Backslashes in the
        ' block path become forward slashes, and the scale is fixed at 1.
        sADoc.SendStringToExecute("_-INSERT" & vbCr & TXT_CameraBlockName.Text.Replace("\", "/") & vbCr & "_SCALE" & vbCr & "1" & vbCr, False, False, True)

    End Sub

    ''' <summary>
    ''' The Tag is assigned before the Text because setting the Text fires
    ''' TXT_CameraSelectedID_TextChanged, which reads the id from the Tag to hook the block.
    ''' </summary>
    Private Sub CameraBlock_Appended(ByVal sender As Object, ByVal e As ObjectEventArgs)

        If TypeOf (e.DBObject) Is BlockReference Then
            Debug.Print("")
            Dim br As BlockReference = e.DBObject
            'define object as camera block 
            TXT_CameraSelectedID.Tag = br.ObjectId
            ' The handle is shown in hex. A handle value of 675 displays as "2A3".
            TXT_CameraSelectedID.Text = Hex(br.Handle.Value)    'simply for the user

            'unregister ObjectAppended
            RemoveHandler br.Database.ObjectAppended, AddressOf CameraBlock_Appended

        End If

    End Sub

    ''' <summary>
    ''' Only INSERT and -INSERT end the subscription. Other commands that finish in the meantime
    ''' leave all three handlers in place.
    ''' </summary>
    Private Sub CameraBlock_InsertCommandEnded(ByVal s As Object, ByVal e As Autodesk.AutoCAD.ApplicationServices.CommandEventArgs)
        If e.GlobalCommandName.ToUpper = "INSERT" OrElse e.GlobalCommandName.ToUpper = "-INSERT" Then
            Dim sADoc As Document = DirectCast(s, Document)
            RemoveHandler sADoc.Database.ObjectAppended, AddressOf CameraBlock_Appended
            RemoveHandler sADoc.CommandCancelled, AddressOf CameraBlock_InsertCommandEnded
            RemoveHandler sADoc.CommandEnded, AddressOf CameraBlock_InsertCommandEnded
        End If
    End Sub

    ''' <summary>
    ''' Clearing Text and Tag first fires TextChanged with empty text, which detaches the previous
    ''' block's Modified handler before the user picks.
    ''' </summary>
    Private Sub CMD_CameraBlock_Select_Click(sender As Object, e As EventArgs) Handles CMD_CameraBlock_Select.Click
        Dim sADoc As Document = Core.Application.DocumentManager.MdiActiveDocument
        Dim Tr As Transaction = Nothing
        Dim strID As String = ""
        Dim objID As ObjectId = Nothing
        Dim success As Boolean = False
        Try
            TXT_CameraSelectedID.Text = ""
            TXT_CameraSelectedID.Tag = Nothing
            Internal.Utils.SetFocusToDwgView()
            Dim PromptEntityOptions As New PromptEntityOptions("Kamerablock selektieren:")
            PromptEntityOptions.AllowNone = False
            PromptEntityOptions.SetRejectMessage("Selektiertes Element ist kein Block")
            ' With the exact-match flag True, only plain BlockReference entities are accepted.
            ' Anything else is rejected with the message above.
            PromptEntityOptions.AddAllowedClass(GetType(BlockReference), True)
            Dim PromptEntityResult As PromptEntityResult = sADoc.Editor.GetEntity(PromptEntityOptions)

            ' A cancelled pick yields a null ObjectId, which fails IsValid, so the box stays
            ' empty.
            If PromptEntityResult IsNot Nothing AndAlso PromptEntityResult.ObjectId.IsValid Then
                Tr = sADoc.Database.TransactionManager.StartTransaction()
                Dim BlRef As BlockReference = TryCast(Tr.GetObject(PromptEntityResult.ObjectId, OpenMode.ForRead), BlockReference)
                If BlRef IsNot Nothing Then
                    objID = BlRef.ObjectId
                    strID = Hex(BlRef.Handle.Value)
                    success = True
                End If

            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            If Tr IsNot Nothing Then Tr.Dispose()
            Tr = Nothing
            ' Runs on both success and failure, so AutoCAD shows its command prompt again after
            ' the pick.
            Internal.Utils.PostCommandPrompt()
        End Try

        If success Then
            ' The Tag is set before the Text for the reason given in CameraBlock_Appended.
            TXT_CameraSelectedID.Tag = objID
            TXT_CameraSelectedID.Text = strID
        End If
    End Sub

    ''' <summary>
    ''' Keeps exactly one Modified subscription. The old block is unhooked first, and if the text is
    ''' not empty the block in the Tag is hooked and its current pose is pulled into the form. If
    ''' the text does not actually change, this handler does not fire.
    ''' </summary>
    Private Sub TXT_CameraSelectedID_TextChanged(sender As Object, e As EventArgs) Handles TXT_CameraSelectedID.TextChanged

        If pCamBlRefID_EventSet.IsValid Then
            Dim db As Database = pCamBlRefID_EventSet.Database
            Dim vTrAct As Transaction = Nothing
            Try
                vTrAct = db.TransactionManager.StartTransaction()
                Dim BlRef As BlockReference = vTrAct.GetObject(pCamBlRefID_EventSet, OpenMode.ForRead)

                RemoveHandler BlRef.Modified, AddressOf CamBlRefModified
            Catch ex As Exception
            Finally
                If vTrAct IsNot Nothing Then vTrAct.Dispose()
                vTrAct = Nothing
            End Try
            ' Cleared even when unhooking failed, so a later selection never tries to remove the
            ' handler twice.
            pCamBlRefID_EventSet = ObjectId.Null

        End If


        If Not String.IsNullOrWhiteSpace(TXT_CameraSelectedID.Text) Then
            'Add event for Modified() to update text value in Control
            Dim objID As ObjectId = TXT_CameraSelectedID.Tag
            If objID.IsValid AndAlso Not objID.IsErased Then
                Dim db As Database = objID.Database
                Dim vTrAct As Transaction = Nothing
                Try
                    vTrAct = db.TransactionManager.StartTransaction()
                    Dim BlRef As BlockReference = vTrAct.GetObject(objID, OpenMode.ForRead)

                    'add Handler
                    AddHandler BlRef.Modified, AddressOf CamBlRefModified
                    pCamBlRefID_EventSet = BlRef.ObjectId 'reference for removal of event handler
                    ' Fills the position and rotation fields and re-aims the view right after a
                    ' block is chosen.
                    updateCameraView2(False, False, True)
                Catch ex As Exception

                Finally
                    If vTrAct IsNot Nothing Then vTrAct.Dispose()
                    vTrAct = Nothing
                End Try
            End If


        End If

    End Sub

    ''' <summary>
    ''' Key filter for numeric boxes: digits and backspace pass, a minus passes only at the caret
    ''' start when none is present, and a dot passes only once. Everything else is swallowed,
    ''' including commas, so typed values parse with Val.
    ''' </summary>
    Private Sub TXT_ToDouble_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_CamPosZ.KeyPress, TXT_CamPosY.KeyPress, TXT_CamPosX.KeyPress, TXT_CamDist.KeyPress, TXT_CamRot.KeyPress, TXT_PCcrop_Zmin.KeyPress, TXT_PCcrop_Zdelta.KeyPress, TXT_PCcrop_Ymin.KeyPress, TXT_PCcrop_Ymax.KeyPress, TXT_PCcrop_Xmin.KeyPress, TXT_PCcrop_Xmax.KeyPress
        Dim vString As String = DirectCast(sender, TextBox).Text
        If ("0123456789" & vbBack).IndexOf(e.KeyChar) >= 0 Then
            'nothing to do
        ElseIf e.KeyChar = "-"c Then
            'track if "Minus" is alread entered or not at beginning of string
            If Not vString.Contains("-") AndAlso DirectCast(sender, TextBox).SelectionStart = 0 Then
                'nothing to do new
            Else
                e.Handled = True
            End If

        ElseIf e.KeyChar = "." Then
            'track if "." is already entered
            If vString.Contains(".") Then
                e.Handled = True
            End If
        Else
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Enter applies all camera text boxes at once, not only the one being edited.
    ''' </summary>
    Private Sub CamValue_ENTER_KeyUp(sender As Object, e As KeyEventArgs) Handles TXT_CamRot.KeyUp, TXT_CamPosZ.KeyUp, TXT_CamPosY.KeyUp, TXT_CamPosX.KeyUp, TXT_CamDist.KeyUp
        If e.KeyCode = Keys.Enter Then
            updateCameraView2(True, False, False)
        End If

    End Sub

    ''' <summary>
    ''' Enter applies all six crop text boxes together and crops the stored clouds.
    ''' </summary>
    Private Sub CropValue_ENTER_KeyUp(sender As Object, e As KeyEventArgs) Handles TXT_PCcrop_Zmin.KeyUp, TXT_PCcrop_Zmin.KeyUp, TXT_PCcrop_Zdelta.KeyUp, TXT_PCcrop_Ymin.KeyUp, TXT_PCcrop_Ymax.KeyUp, TXT_PCcrop_Xmin.KeyUp, TXT_PCcrop_Xmax.KeyUp
        If e.KeyCode = Keys.Enter Then
            updatePointCloudCrop(True, False)
        End If

    End Sub


    ''' <summary>
    ''' The "#.###" format rounds to three decimals, so 12.34567 gives "12.346". Zero gives an empty
    ''' string and 0.5 gives ".5". A comma separator from the culture is changed back to a point.
    ''' </summary>
    Private Function getDisplayStringFromDouble(Val As Double) As String
        Return Val.ToString("#.###").Replace(",", ".")
    End Function

    Private Function getDisplayStringFromRad(RotRad As Double) As String
        ' Radians shown in degrees: π/2 gives "90".
        Return (RotRad * 180 / Math.PI).ToString("#.###").Replace(",", ".")
    End Function

    ''' <summary>
    ''' The browse dialog opens in the folder of the current file when that file exists, or in a
    ''' fixed default folder otherwise, and it accepts only .rcp project files.
    ''' </summary>
    Private Sub CMD_PointCloud_Select_Click(sender As Object, e As EventArgs) Handles CMD_PointCloud_Select.Click
        Dim vFilename As String = TXT_PointCloud_FullFileName.Text
        Dim vPath As String = "C:\"
        Dim vName As String = ""
        If My.Computer.FileSystem.FileExists(vFilename) Then
            vPath = My.Computer.FileSystem.GetFileInfo(vFilename).DirectoryName
            vName = My.Computer.FileSystem.GetFileInfo(vFilename).Name
        End If

        Dim OpenFileDialog As New OpenFileDialog With {.AddExtension = True, .CheckFileExists = True, .CheckPathExists = True, .DefaultExt = ".DRF", .Filter = "ReCap PointCloud Project (*.rcp)|*.rcp",
            .InitialDirectory = vPath}
        If vName.Trim.Length > 0 Then OpenFileDialog.FileName = vName
        OpenFileDialog.Multiselect = False
        If OpenFileDialog.ShowDialog = DialogResult.OK Then
            TXT_PointCloud_FullFileName.Text = OpenFileDialog.FileName
        End If
    End Sub

    ''' <summary>
    ''' Attaches the chosen project at the origin with scale 1 and rotation 0. It then loads the
    ''' cloud's extents into the form, places it on the point cloud layer, switches the current view
    ''' to Wireframe and zooms to everything.
    ''' </summary>
    Private Sub CMD_PointCloudInsert_Click(sender As Object, e As EventArgs) Handles CMD_PointCloudInsert.Click

        Dim sADoc As Document = Core.Application.DocumentManager.MdiActiveDocument
        If sADoc Is Nothing OrElse sADoc.Database Is Nothing Then
            MsgBox("Keine DWG-Datei aktiv")
            Return
        End If

        Dim vFilename As String = TXT_PointCloud_FullFileName.Text
        If String.IsNullOrEmpty(vFilename) OrElse Not (My.Computer.FileSystem.FileExists(vFilename)) Then
            MsgBox("Invalid Filename")
            Return
        End If

        Dim DocumentLock As DocumentLock = Nothing
        Dim vTrAct As Transaction = Nothing
        Try
            DocumentLock = sADoc.LockDocument()
            vTrAct = sADoc.Database.TransactionManager.StartTransaction

            'start this point with access to point cloud
            Dim vPointA As Point3d = Point3d.Origin
            Dim vScale As Double = 1
            Dim vRotation As Double = 0
            Dim vPCID As ObjectId = PointCloudEx.AttachPointCloud(vFilename, vPointA, vScale, vRotation, sADoc.Database)

            'get Point Cloud to handle settings
            Dim PointCloud As PointCloudEx = vTrAct.GetObject(vPCID, OpenMode.ForRead)

            Dim PCListe As New List(Of PointCloudEx)
            PCListe.Add(PointCloud)
            ' Assigning PCExtents inside here runs updatePointCloudCrop, which takes its own
            ' nested lock and transaction while this transaction is still open.
            setPointCloudValues(PCListe)

            If Not String.IsNullOrWhiteSpace(TXT_PointCloud_LayerName.Text) Then
                Dim vColor As Integer = My.Settings.PC_PointCloudLayerColor.ToArgb
                ' The lineweight is scaled by 100 here as well, as in createSetLayer.
                Dim vLineWeight As Integer = My.Settings.PC_PointCloudLayerLineweight * CamFrameReserve
                Dim vLayerID As ObjectId = TORTERIOAcadConn.TORTERIOAcTools.createLayer(vTrAct, sADoc.Database, TXT_PointCloud_LayerName.Text, 7, vColor, vLineWeight, "", True, True, 0)
                If (vLayerID.IsValid) Then PointCloud.LayerId = vLayerID
            End If

            Dim curView = sADoc.Editor.GetCurrentView
            Dim vVSTDict As DBDictionary = vTrAct.GetObject(sADoc.Database.VisualStyleDictionaryId, OpenMode.ForRead)
            ' Looks up the "Wireframe" entry in the visual style dictionary and applies it to the
            ' current view.
            curView.VisualStyleId = vVSTDict.GetAt("Wireframe")
            sADoc.Editor.SetCurrentView(curView)
            vTrAct.Commit()

            ' Called after the commit so the viewports show the newly attached cloud before the
            ' zoom.
            sADoc.Editor.UpdateTiledViewportsFromDatabase()

            ' Zoom to the entire drawing
            Internal.Utils.ZoomObjects(True)


        Catch ex As Exception
            MsgBox(ex.Message)
            Return
        Finally
            If vTrAct IsNot Nothing Then vTrAct.Dispose()
            vTrAct = Nothing
            If DocumentLock IsNot Nothing Then DocumentLock.Dispose()
            DocumentLock = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Only an existing path is persisted, so partial typing does not overwrite the saved file
    ''' name.
    ''' </summary>
    Private Sub TXT_PointCloud_FullFileName_TextChanged(sender As Object, e As EventArgs) Handles TXT_PointCloud_FullFileName.TextChanged
        If My.Computer.FileSystem.FileExists(TXT_PointCloud_FullFileName.Text) Then
            My.Settings.PC_FileName = TXT_PointCloud_FullFileName.Text
            My.Settings.Save()
        End If
    End Sub

    ''' <summary>
    ''' Lets the user select one or more point clouds by their DXF type name and hands them to
    ''' setPointCloudValues. The transaction is only read from and is disposed without a commit.
    ''' </summary>
    Private Sub CMD_PointCloudSelect_Click(sender As Object, e As EventArgs) Handles CMD_PointCloudSelect.Click
        Dim sADoc As Document = Core.Application.DocumentManager.MdiActiveDocument

        Dim vtrAct As Transaction = Nothing
        Try
            TXT_PointCloudID.Text = ""
            TXT_PointCloudID.Tag = Nothing
            Internal.Utils.SetFocusToDwgView()

            ' The text and Tag are cleared above, so a cancelled or empty selection leaves the
            ' form showing no clouds, while PCObjectIDs keeps its previous ids.
            Dim ss As SelectionSet = TORTERIOAcadConn.TORTERIOAcTools.getSelectionSet_ByObjectType(sADoc.Editor, "ACDBPOINTCLOUDEX", "*", True, True, "Select PointCloud(s): ")
            ' Check the prompt result status
            If Not ss Is Nothing Then
                If ss.Count > 0 Then

                    Dim PCListe As New List(Of PointCloudEx)

                    vtrAct = sADoc.Database.TransactionManager.StartTransaction()

                    For Each PCID In ss.GetObjectIds
                        PCListe.Add(TryCast(vtrAct.GetObject(PCID, OpenMode.ForRead), PointCloudEx))
                    Next

                    setPointCloudValues(PCListe)
                End If

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            If vtrAct IsNot Nothing Then vtrAct.Dispose()
            vtrAct = Nothing
            Internal.Utils.PostCommandPrompt()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the crop target from the given clouds. It replaces PCObjectIDs, lists the handles
    ''' joined with ";" (e.g. "1A3;1B0"), puts the Handle list in the Tag and sets PCExtents to the
    ''' union of all extents. An empty list still assigns PCExtents with the untouched initial
    ''' extents.
    ''' </summary>
    Private Sub setPointCloudValues(ByRef PntClds As List(Of PointCloudEx))
        Dim allextents As Extents3d = New Extents3d
        Dim AllExtentsInvalid As Boolean = True
        Dim pointCloudHandles As List(Of Handle) = New List(Of Handle)

        PCObjectIDs = New ObjectIdCollection
        TXT_PointCloudID.Text = ""

        For Each PC As PointCloudEx In PntClds
            TXT_PointCloudID.Text &= Hex(PC.Handle.Value) & ";"
            pointCloudHandles.Add(PC.Handle)
            PCObjectIDs.Add(PC.ObjectId)

            ' The first cloud seeds the union so that the initial empty Extents3d does not take
            ' part in it.
            If AllExtentsInvalid Then
                allextents = PC.GeometricExtents
                AllExtentsInvalid = False
            Else
                allextents.AddExtents(PC.GeometricExtents)
            End If

        Next
        If TXT_PointCloudID.Text.EndsWith(";") Then TXT_PointCloudID.Text = Microsoft.VisualBasic.Left(TXT_PointCloudID.Text, TXT_PointCloudID.Text.Length - 1)
        TXT_PointCloudID.Tag = pointCloudHandles ' there can be more than 1 pointcloud

        PCExtents = allextents

    End Sub

    ''' <summary>
    ''' Ids of the clouds that updatePointCloudCrop writes to. They are replaced as a whole by
    ''' setPointCloudValues.
    ''' </summary>
    Public Property PCObjectIDs As ObjectIdCollection


    Private pScrollBar_XMin_ValuePrev As Double = Double.MinValue
    Private pScrollBar_XMax_ValuePrev As Double = Double.MinValue
    Private pScrollBar_YMin_ValuePrev As Double = Double.MinValue
    Private pScrollBar_YMax_ValuePrev As Double = Double.MinValue
    Private pScrollBar_ZMin_ValuePrev As Double = Double.MinValue
    Private pScrollBar_ZDelta_ValuePrev As Double = Double.MinValue

    ''' <summary>
    ''' Stops a crop from starting while another crop is still writing to the drawing.
    ''' </summary>
    Private pIsRegenerating As Boolean = False
    ''' <summary>
    ''' Synchronises the crop fields from text or from the bars and then crops every stored,
    ''' non-erased cloud to the box. Text values are clamped to the bar range. The Z top is ZMin +
    ''' ZDelta, so a ZMin of 3.5 with a delta of 2 gives 5.5. It returns False only when the crop
    ''' raised an exception.
    ''' </summary>
    Private Function updatePointCloudCrop(fromTXT As Boolean, fromScrollbars As Boolean) As Boolean
        Dim vSuccess As Boolean = True
        Dim doUpdateCamera As Boolean = False
        If fromTXT Then
            If Not String.IsNullOrWhiteSpace(TXT_PCcrop_Xmin.Text) Then setScrollbar_DoubleValue(ScrollBar_CropXMin, Val(TXT_PCcrop_Xmin.Text.Replace(",", ".")), True)
            If Not String.IsNullOrWhiteSpace(TXT_PCcrop_Xmax.Text) Then setScrollbar_DoubleValue(ScrollBar_CropXMax, Val(TXT_PCcrop_Xmax.Text.Replace(",", ".")), True)
            If Not String.IsNullOrWhiteSpace(TXT_PCcrop_Ymin.Text) Then setScrollbar_DoubleValue(ScrollBar_CropYMin, Val(TXT_PCcrop_Ymin.Text.Replace(",", ".")), True)
            If Not String.IsNullOrWhiteSpace(TXT_PCcrop_Ymax.Text) Then setScrollbar_DoubleValue(ScrollBar_CropYMax, Val(TXT_PCcrop_Ymax.Text.Replace(",", ".")), True)
            If Not String.IsNullOrWhiteSpace(TXT_PCcrop_Zmin.Text) Then setScrollbar_DoubleValue(ScrollBar_CropZMin, Val(TXT_PCcrop_Zmin.Text.Replace(",", ".")), True)
            If Not String.IsNullOrWhiteSpace(TXT_PCcrop_Zdelta.Text) Then setScrollbar_DoubleValue(ScrollBar_CropZDelta, Val(TXT_PCcrop_Zdelta.Text.Replace(",", ".")), True)

            doUpdateCamera = True
        ElseIf fromScrollbars Then
            TXT_PCcrop_Xmin.Text = getDisplayStringFromDouble(getScrollbar_DoubleValue(ScrollBar_CropXMin))
            TXT_PCcrop_Xmax.Text = getDisplayStringFromDouble(getScrollbar_DoubleValue(ScrollBar_CropXMax))

            TXT_PCcrop_Ymin.Text = getDisplayStringFromDouble(getScrollbar_DoubleValue(ScrollBar_CropYMin))
            TXT_PCcrop_Ymax.Text = getDisplayStringFromDouble(getScrollbar_DoubleValue(ScrollBar_CropYMax))

            TXT_PCcrop_Zmin.Text = getDisplayStringFromDouble(getScrollbar_DoubleValue(ScrollBar_CropZMin))
            TXT_PCcrop_Zdelta.Text = getDisplayStringFromDouble(getScrollbar_DoubleValue(ScrollBar_CropZDelta))

            doUpdateCamera = True

        End If

        If Not pIsRegenerating AndAlso doUpdateCamera Then
            Debug.Print("updatePointCloudCrop started")
            pIsRegenerating = True
            Dim sADoc As Document = Core.Application.DocumentManager.MdiActiveDocument
            ' Without stored clouds or an open document, only the form is updated.
            If PCObjectIDs IsNot Nothing AndAlso PCObjectIDs.Count > 0 AndAlso sADoc IsNot Nothing AndAlso sADoc.Database IsNot Nothing Then

                Dim DocumentLock As DocumentLock = Nothing
                Dim Tr As Transaction = Nothing
                Try
                    DocumentLock = sADoc.LockDocument()
                    Tr = sADoc.Database.TransactionManager.StartTransaction
                    For Each vobjID As ObjectId In PCObjectIDs
                        If vobjID.IsValid AndAlso Not vobjID.IsErased Then

                            Dim vPC As PointCloudEx = Tr.GetObject(vobjID, OpenMode.ForWrite)
                            AppLoad.Tools.PointCloudCrop(vPC,
                                             getScrollbar_DoubleValue(ScrollBar_CropXMin),
                                             getScrollbar_DoubleValue(ScrollBar_CropXMax),
                                             getScrollbar_DoubleValue(ScrollBar_CropYMin),
                                             getScrollbar_DoubleValue(ScrollBar_CropYMax),
                                             getScrollbar_DoubleValue(ScrollBar_CropZMin),
                                             ((getScrollbar_DoubleValue(ScrollBar_CropZMin) + getScrollbar_DoubleValue(ScrollBar_CropZDelta))))
                        End If
                    Next

                    ' Graphics are flushed before the commit so that the cropped display shows
                    ' while the user is still dragging.
                    sADoc.Database.TransactionManager.QueueForGraphicsFlush()
                    Internal.Utils.FlushGraphics()
                    Tr.Commit()

                Catch ex As Exception
                    MsgBox(ex.Message)
                    vSuccess = False
                Finally
                    If Tr IsNot Nothing Then Tr.Dispose()
                    Tr = Nothing
                    DocumentLock.Dispose()
                    DocumentLock = Nothing
                End Try

            End If
            pIsRegenerating = False
        End If
        Return vSuccess
    End Function


    Private pIdleReachedEventHandlerActive As Boolean = False

    ''' <summary>
    ''' Modified can fire many times during one edit. This handler only subscribes once to the
    ''' editor's quiescent event, and the flag blocks further subscriptions until IdleReached runs.
    ''' </summary>
    Private Sub CamBlRefModified(sender As Object, e As EventArgs)
        If pIdleReachedEventHandlerActive Then Return
        Dim edi As Editor = TORTERIOAcadConn.TORTERIOAcConn.AcadDocEditor_Current
        If edi IsNot Nothing Then
            AddHandler edi.EnteringQuiescentState, AddressOf IdleReached
            pIdleReachedEventHandlerActive = True
        End If
    End Sub

    ''' <summary>
    ''' Runs once AutoCAD goes idle after the block changed. It pulls the block's pose into the form
    ''' and re-aims the view, then unsubscribes and clears the flag.
    ''' </summary>
    Private Sub IdleReached(sender As Object, e As EventArgs)
        If pCamBlRefID_EventSet.IsValid Then updateCameraView2(False, False, True)
        Dim edi As Editor = TORTERIOAcadConn.TORTERIOAcConn.AcadDocEditor_Current
        RemoveHandler edi.EnteringQuiescentState, AddressOf IdleReached
        pIdleReachedEventHandlerActive = False

    End Sub


    ''' <summary>
    ''' Aims the model-space viewport from the camera block. It does nothing in paper space.
    ''' </summary>
    Private Sub updateCameraView(ByRef TrAct As Transaction, ByRef BlRef As BlockReference)
        Try

            'get current view 
            Dim viewport As ViewportTable
            If BlRef.Database.TileMode Then
                viewport = TrAct.GetObject(BlRef.Database.ViewportTableId, OpenMode.ForRead)

                For Each id As ObjectId In viewport
                    Dim viewportRecord As ViewportTableRecord = TrAct.GetObject(id, OpenMode.ForWrite)

                    ' Picks the first viewport record whose upper-right corner is at (1,1), the
                    ' tile reaching the top-right of the screen, and stops after it.
                    If viewportRecord.UpperRightCorner.X = 1 AndAlso
             viewportRecord.UpperRightCorner.Y = 1 Then

                        'the block could have been rotated: calc target point length 50m in view dir.

                        'new view direction:
                        Dim vTargetDist As Double = 50
                        ' The target lies 50 units ahead along the block's rotation in the XY
                        ' plane. A block at (10,20,5) with rotation 0 looks at (60,20,5).
                        Dim vTargetPoint As Point3d = BlRef.Position + New Vector3d(vTargetDist * Math.Cos(BlRef.Rotation), vTargetDist * Math.Sin(BlRef.Rotation), 0)

                        ' Set data
                        ' Specify new view height & width
                        Dim newView As New ViewTableRecord
                        newView.VisualStyleId = viewportRecord.VisualStyleId
                        newView.Target = vTargetPoint
                        ' The direction is the vector from the target to the block, here
                        ' (−50,0,0), so the eye sits at the block looking toward the target.
                        newView.ViewDirection = vTargetPoint.GetVectorTo(BlRef.Position)
                        ' The view size comes from the distance bar's tick value, not its Tag, so
                        ' a value of 25000 gives a height and width of 25.
                        newView.Height = ScrollBar_CamDist.Value / ScrollbarAccuracy
                        newView.Width = ScrollBar_CamDist.Value / ScrollbarAccuracy
                        newView.CenterPoint = Point2d.Origin
                        newView.PerspectiveEnabled = True
                        newView.LensLength = 25

                        newView.FrontClipAtEye = False

                        viewportRecord.Target = vTargetPoint
                        viewportRecord.ViewDirection = vTargetPoint.GetVectorTo(BlRef.Position)
                        viewportRecord.Height = ScrollBar_CamDist.Value / ScrollbarAccuracy
                        viewportRecord.Width = ScrollBar_CamDist.Value / ScrollbarAccuracy
                        viewportRecord.CenterPoint = Point2d.Origin
                        viewportRecord.PerspectiveEnabled = True
                        viewportRecord.LensLength = 25
                        viewportRecord.FrontClipAtEye = False


                        ' The viewport is made current before SetCurrentView, so the new view
                        ' lands in that viewport.
                        Core.Application.SetSystemVariable("CVPORT", viewportRecord.Number)
                        Core.Application.DocumentManager.MdiActiveDocument.Editor.SetCurrentView(newView)
                        viewportRecord.Target = vTargetPoint
                        viewportRecord.ViewDirection = vTargetPoint.GetVectorTo(BlRef.Position)


                        Exit For
                    End If

                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Picks a point with all object snaps turned off and shows its Z with three decimals, e.g.
    ''' 12.3456 as "12.346". It then sets the drawing's ELEVATION to that Z.
    ''' </summary>
    Private Sub CMD_PCDrawFunctions_SetElevation_Click(sender As Object, e As EventArgs) Handles CMD_PCDrawFunctions_SetElevation.Click
        Dim sADoc As Document = Core.Application.DocumentManager.MdiActiveDocument
        Dim DocumentLock As DocumentLock = Nothing
        Dim Tr As Transaction = Nothing
        Dim vOSMODE As Integer = 0
        Dim v3DOSMODE As Integer = 0

        Try
            ' The original snap settings are saved here and restored in Finally, so they come back
            ' even when the pick is cancelled or fails.
            vOSMODE = Core.Application.GetSystemVariable("OSMODE")
            v3DOSMODE = Core.Application.GetSystemVariable("3DOSMODE")
            Core.Application.SetSystemVariable("3DOSMODE", 128) 'kein Object Snap auf geselectierte Objekte
            Core.Application.SetSystemVariable("OSMODE", 0) 'kein Object Snap

            Internal.Utils.SetFocusToDwgView()
            Dim PromptPointOptions As New PromptPointOptions("Pick point for ELEV: ")
            Dim PromptPointResult As PromptPointResult = sADoc.Editor.GetPoint(PromptPointOptions)
            If PromptPointResult IsNot Nothing AndAlso PromptPointResult.Status = PromptStatus.OK Then


                TXT_Elevation.Text = Format(PromptPointResult.Value.Z, "0.000")


                DocumentLock = sADoc.LockDocument
                Tr = sADoc.Database.TransactionManager.StartTransaction
                sADoc.Database.Elevation = PromptPointResult.Value.Z
                Tr.Commit()

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            If Tr IsNot Nothing Then Tr.Dispose()
            Tr = Nothing

            If DocumentLock IsNot Nothing Then DocumentLock.Dispose()
            DocumentLock = Nothing
            Core.Application.SetSystemVariable("OSMODE", vOSMODE)
            Core.Application.SetSystemVariable("3DOSMODE", v3DOSMODE)
        End Try

    End Sub

    Private Sub CMD_PCDrawFunctions_Polyline_Click(sender As Object, e As EventArgs) Handles CMD_PCDrawFunctions_Polyline.Click
        Dim sADoc As Document = Core.Application.DocumentManager.MdiActiveDocument
        ' The queued layer command appends "_LINE" to the typed name, so "Edge" becomes layer
        ' "Edge_LINE", with colour 30 and lineweight 0.35. The extra carriage returns end the
        ' LAYER command.
        sADoc.SendStringToExecute("_-LAYER _MAKE " & TXT_PCDrawFunctions_PolylineLayer.Text.Trim & "_LINE" & vbCr _
                                  & "_COLOR 30 " & vbCr _
                                  & "_LWEIGHT 0.35 " & vbCr & vbCr,
                                  False, False, True)
        sADoc.SendStringToExecute("_LWDISPLAY 1" & vbCr, False, False, True)
        ' Queued strings run in order after this handler returns, so PLINE starts on the new
        ' current layer with lineweights visible, and the user draws it.
        sADoc.SendStringToExecute("_PLINE" & vbCr, False, False, True)

    End Sub


    ''' <summary>
    ''' Makes or switches to the block layer, then inserts a fixed symbol drawing at scale 1 and
    ''' rotation 0, leaving the point to the user.
    ''' </summary>
    Private Sub CMD_PCDrawFunctions_Block_Click(sender As Object, e As EventArgs) Handles CMD_PCDrawFunctions_Block.Click
        Dim sADoc As Document = Core.Application.DocumentManager.MdiActiveDocument
        sADoc.SendStringToExecute("_-LAYER _MAKE " & TXT_PCDrawFunctions_BlockLayer.Text.Trim & vbCr _
                                  & "_COLOR 30 " & vbCr _
                                  & "_LWEIGHT 0.35 " & vbCr & vbCr,
                                  False, False, True)
        sADoc.SendStringToExecute("_LWDISPLAY 1" & vbCr, False, False, True)

        Dim vFilename As String = "C:\WORK\TORTERIOAcadAppsBaseNET\Symbols\AN_TEMP\TORTERIO_VmPkt.dwg".Replace("\", "/")
        ' ATTDIA and ATTREQ are set to 0 so the insert asks for no attribute values.
        ' AcadDoc_InsertCommandEnded turns them back on once INSERT ends or is cancelled.
        sADoc.SendStringToExecute("ATTDIA" & vbCr & "0" & vbCr, False, False, True)
        sADoc.SendStringToExecute("ATTREQ" & vbCr & "0" & vbCr, False, False, True)

        'Register event that is fired after insert is done.
        AddHandler sADoc.CommandCancelled, AddressOf AcadDoc_InsertCommandEnded
        AddHandler sADoc.CommandEnded, AddressOf AcadDoc_InsertCommandEnded

        sADoc.SendStringToExecute("_-INSERT" & vbCr _
                                  & vFilename & vbCr _
                                  & "_SCALE" & vbCr _
                                  & "1" & vbCr _
                                  & "_ROT" & vbCr _
                                  & "0" & vbCr, False, False, True)

    End Sub

    ''' <summary>
    ''' Unhooks itself only for INSERT or -INSERT and then queues ATTDIA and ATTREQ back to 1,
    ''' whatever they were before.
    ''' </summary>
    Private Sub AcadDoc_InsertCommandEnded(ByVal s As Object, ByVal e As Autodesk.AutoCAD.ApplicationServices.CommandEventArgs)
        If e.GlobalCommandName.ToUpper = "INSERT" OrElse e.GlobalCommandName.ToUpper = "-INSERT" Then
            'De-Register event that is fired after insert is done.
            Dim sADoc As Document = Core.Application.DocumentManager.MdiActiveDocument
            RemoveHandler sADoc.CommandCancelled, AddressOf AcadDoc_InsertCommandEnded
            RemoveHandler sADoc.CommandEnded, AddressOf AcadDoc_InsertCommandEnded

            sADoc.SendStringToExecute("ATTDIA" & vbCr & "1" & vbCr, False, False, True)
            sADoc.SendStringToExecute("ATTREQ" & vbCr & "1" & vbCr, False, False, True)
        End If
    End Sub

End Class
