' One short test a feature of the plug-in, behind the licence check: a drawing open in the
' AutoCAD stand-in, TelreNiaLoad as AutoCAD runs it, the panel driven as a user does.
Imports Autodesk.AutoCAD.Windows

''' <summary>
''' Drives the plug-in end to end. Each test runs through OnUi on the shared UI thread in a fresh
''' drawing, usually loads the panel with LoadPanel, and then acts as a user would: clicking
''' buttons, typing into boxes, scrolling bars and giving command-line answers with Answer before
''' the click that prompts. Results are read back from the panel's boxes, the saved settings, the
''' drawing's objects, the current view and the captured command line. Work that the panel queues
''' for the command line or leaves for the next idle appears only after Idle, so tests call Idle
''' before checking it. Scroll bars hold thousandths of a unit for positions and tenths of a degree
''' for rotation.
''' </summary>
Public Class FeatureTests

    <Fact>
    Public Sub LoadIsRefusedWithTheLicenceMessage()
        OnUi(Sub()
                 ' The registration check returns False, so Initialize must throw;
                 ' Record.Exception keeps the exception instead of letting it fail the test.
                 Dim ex = Record.Exception(Sub() Call New AppLoad.ExtensionApp().Initialize())
                 Assert.Equal("Fehler bei Registrierung der TORTERIOGpsImage-Lizenz", ex.Message)
                 ' The host's timer closes the message box and records its text; exactly one box
                 ' is expected, with the contact request after a line break.
                 Assert.StartsWith("Fehler bei Registrierung der TORTERIOGpsImage-Lizenz" & vbNewLine & "Bitte kontaktieren", Assert.Single(Messages))
             End Sub)
    End Sub

    <Fact>
    Public Sub TelreNiaLoadShowsOnePaletteSetAndReusesIt()
        OnUi(Sub()
                 Dim p = LoadPanel()
                 ' Single fails if loading opened more than one palette window.
                 Dim palette = Application.OpenForms.OfType(Of PaletteSet).Single
                 Assert.Equal("PointCloudTools", palette.Text)
                 ' Hiding the window and loading again must give back the same panel and make the
                 ' window visible again, instead of building a second one.
                 palette.Visible = False
                 Assert.Same(p, LoadPanel())
                 Assert.True(palette.Visible)
             End Sub)
    End Sub

    <Fact>
    Public Sub PanelLoadRestoresTheSavedSettings()
        OnUi(Sub()
                 Dim file = CloudFile("0 0 0")
                 Settings.PC_FileName = file
                 Settings.PC_CameraFilename = "Kamera.dwg"
                 Settings.PC_PointCloudLayerName = "PC_SAVED"
                 Settings.PC_CameraLayerName = "CAM_SAVED"
                 ' Save followed by Reload makes the new panel read the values from stored
                 ' settings, not from memory.
                 Settings.Save()
                 Settings.Reload()
                 Using f As New Form, p As New UC_PointCloudControl
                     f.Controls.Add(p)
                     f.Show()
                     Assert.Equal({file, "Kamera.dwg", "PC_SAVED", "CAM_SAVED"}, {p.TXT_PointCloud_FullFileName.Text, p.TXT_CameraBlockName.Text, p.TXT_PointCloud_LayerName.Text, p.TXT_CameraLayername.Text})
                 End Using
                 ' After Reset, a new panel shows the default camera block and the default
                 ' point-cloud layer name.
                 Settings.Reset()
                 Using f As New Form, p As New UC_PointCloudControl
                     f.Controls.Add(p)
                     f.Show()
                     Assert.Equal({"Symbols\TelreNia\TORTERIO_Camera.dwg", "TORTERIO_PCT_Punktwolke"}, {p.TXT_CameraBlockName.Text, p.TXT_PointCloud_LayerName.Text})
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub LayerNamesAreSavedUnlessDisallowed()
        OnUi(Sub()
                 Dim p = LoadPanel()
                 p.TXT_PointCloud_LayerName.Text = "PC_OK"
                 p.TXT_CameraLayername.Text = "CAM_OK"
                 ' A name with a disallowed character is refused: the setting keeps CAM_OK, and
                 ' one message box names the rejected text and lists the disallowed characters.
                 p.TXT_CameraLayername.Text = "CAM:BAD"
                 Assert.Equal({"PC_OK", "CAM_OK"}, {Settings.PC_PointCloudLayerName, Settings.PC_CameraLayerName})
                 Assert.Equal("Ungültiger Name 'CAM:BAD" & vbNewLine & "Diese Zeichen sind ungültig: " & AppLoad.DisallowedCharForNAMES, Assert.Single(Messages))
             End Sub)
    End Sub

    <Fact>
    Public Sub BrowseShowsAndSavesTheChosenFile()
        OnUi(Sub()
                 Dim p = LoadPanel()
                 ' The host's timer types this name into the file dialog and presses Open.
                 FileToChoose = CloudFile("0 0 0")
                 p.CMD_PointCloud_Select.PerformClick()
                 Assert.Equal(FileToChoose, p.TXT_PointCloud_FullFileName.Text)
                 Assert.Equal(FileToChoose, Settings.PC_FileName)
             End Sub)
    End Sub

    <Fact>
    Public Sub InsertAttachesTheCloudOnItsLayerAndCropsIt()
        OnUi(Sub()
                 Dim p = LoadPanel()
                 p.TXT_PointCloud_LayerName.Text = "PC_LAYER"
                 Settings.PC_PointCloudLayerColor = Color.Teal
                 Settings.PC_PointCloudLayerLineweight = 0.5
                 ' A first cloud is inserted so the check below shows that the ID box holds only
                 ' the latest cloud's handle, in hex.
                 InsertCloud(p, CloudFile("0 0 0"))
                 Dim pc = InsertCloud(p, CloudFile("10.4 20 0", "250.7 60 12", "30 40 5"))
                 Assert.Equal(Hex(pc.Handle.Value), p.TXT_PointCloudID.Text)
                 ' The crop boxes take the cloud's extents of 10.4..250.7, 20..60 and 0..12;
                 ' Zdelta holds the height above Zmin, and a Zmin of 0 shows as an empty box.
                 Assert.Equal({"10.4", "250.7", "20", "60", "", "12"}, {p.TXT_PCcrop_Xmin.Text, p.TXT_PCcrop_Xmax.Text, p.TXT_PCcrop_Ymin.Text, p.TXT_PCcrop_Ymax.Text, p.TXT_PCcrop_Zmin.Text, p.TXT_PCcrop_Zdelta.Text})
                 Assert.Equal({10.4, 250.7, 20, 60, 0, 12}, Box(pc))
                 Dim layer = Open(Of LayerTableRecord)(pc.LayerId)
                 Assert.Equal("PC_LAYER", layer.Name)
                 Assert.Equal(Color.Teal.ToArgb, layer.Color.ColorValue.ToArgb)
                 ' A line weight of 0.5 mm is stored in hundredths of a millimetre, so 50.
                 Assert.Equal(50, CInt(layer.LineWeight))
                 ' Inserting the cloud also switches the current view to the Wireframe visual
                 ' style.
                 Assert.Equal(Open(Of DBDictionary)(Doc.Database.VisualStyleDictionaryId).GetAt("Wireframe"), Doc.Editor.GetCurrentView.VisualStyleId)
             End Sub)
    End Sub

    <Fact>
    Public Sub SelectShowsTheHandlesAndCropsToTheUnion()
        OnUi(Sub()
                 Dim p = LoadPanel()
                 Dim a = InsertCloud(p, CloudFile("0 0 0", "10 10 1"))
                 Dim b = InsertCloud(p, CloudFile("-5 3 2", "4 20 8"))
                 ' The handles are typed space-separated at the prompt; the ID box joins them with
                 ' a semicolon.
                 Answer(Hex(a.Handle.Value) & " " & Hex(b.Handle.Value))
                 p.CMD_PointCloudSelect.PerformClick()
                 Assert.Equal(Hex(a.Handle.Value) & ";" & Hex(b.Handle.Value), p.TXT_PointCloudID.Text)
                 ' Both clouds are cropped to the union of their extents: X -5..10 (b's -5 and a's
                 ' 10), Y 0..20 and Z 0..8.
                 Assert.Equal({-5.0, 10, 0, 20, 0, 8}, Box(a))
                 Assert.Equal(Box(a), Box(b))
             End Sub)
    End Sub

    <Fact>
    Public Sub CropFromTheTextBoxes()
        OnUi(Sub()
                 Dim p = LoadPanel()
                 Dim pc = InsertCloud(p, CloudFile("0 0 0", "100 50 10"))
                 p.TXT_PCcrop_Xmax.Text = "80"
                 p.TXT_PCcrop_Ymin.Text = "10"
                 p.TXT_PCcrop_Ymax.Text = "40"
                 p.TXT_PCcrop_Zmin.Text = "2"
                 ' Zdelta is added to Zmin, so Z max is 2 + 3 = 5; the other boxes are filled
                 ' first, and Enter in Xmin applies all six.
                 p.TXT_PCcrop_Zdelta.Text = "3"
                 PressEnter(p.TXT_PCcrop_Xmin, "20")
                 Assert.Equal({20.0, 80, 10, 40, 2, 5}, Box(pc))
             End Sub)
    End Sub

    <Fact>
    Public Sub CropFromTheScrollBars()
        OnUi(Sub()
                 Dim p = LoadPanel()
                 Dim pc = InsertCloud(p, CloudFile("0 0 0", "100 50 10"))
                 ' Bar values are thousandths of a unit: 25000 gives 25, 30500 gives 30.5 and 4000
                 ' a height of 4; bars left untouched keep the full extents.
                 ScrollTo(p.ScrollBar_CropXMin, 25000)
                 ScrollTo(p.ScrollBar_CropYMax, 30500)
                 ScrollTo(p.ScrollBar_CropZDelta, 4000)
                 Assert.Equal({"25", "30.5", "4"}, {p.TXT_PCcrop_Xmin.Text, p.TXT_PCcrop_Ymax.Text, p.TXT_PCcrop_Zdelta.Text})
                 Assert.Equal({25.0, 100, 0, 30.5, 0, 4}, Box(pc))
             End Sub)
    End Sub

    <Fact>
    Public Sub PointCloudCropMapsTheBoxIntoTheCloud()
        OnUi(Sub()
                 ' The cloud is attached at (100, 200, 5) with scale 1 and no rotation, and the
                 ' crop box is passed in world coordinates.
                 Dim id = PointCloudEx.AttachPointCloud(CloudFile("0 0 0", "10 10 10"), New Point3d(100, 200, 5), 1, 0, Doc.Database)
                 Dim pc = Open(Of PointCloudEx)(id)
                 Assert.True(AppLoad.Tools.PointCloudCrop(pc, 102, 108, 201, 209, 6, 14))
                 ' Subtracting the insertion point maps 102..108, 201..209 and 6..14 to the
                 ' cloud's own 2..8, 1..9 and 1..9.
                 Assert.Equal({2.0, 8, 1, 9, 1, 9}, Box(pc))
                 Assert.Equal(New Vector3d(0, 1, 0), pc.CroppingBoundaries(2).CropPlane.Normal)
                 Assert.True(pc.ShowCropped)
             End Sub)
    End Sub

    <Fact>
    Public Sub ZoomExtentsCentresTheViewOnTheCloud()
        OnUi(Sub()
                 ' Local extents of -10..10 by -5..5, placed at (100, 200), give a view centred
                 ' there that is 20 wide and 10 high.
                 Dim id = PointCloudEx.AttachPointCloud(CloudFile("-10 -5 0", "10 5 3"), New Point3d(100, 200, 5), 1, 0, Doc.Database)
                 Dim pc = Open(Of PointCloudEx)(id)
                 Assert.True(AppLoad.Tools.PointCloudZoomExtents(pc))
                 Dim view = Doc.Editor.GetCurrentView
                 Assert.Equal(New Point2d(100, 200), view.CenterPoint)
                 Assert.Equal({20.0, 10}, {view.Width, view.Height})
                 ' With no drawing left, the zoom returns False and reports this in one message
                 ' box.
                 Doc.CloseAndDiscard()
                 Assert.False(AppLoad.Tools.PointCloudZoomExtents(pc))
                 Assert.Equal("No AcadDoc active", Assert.Single(Messages))
             End Sub)
    End Sub

    <Fact>
    Public Sub CameraInsertMakesTheBlockTheCamera()
        OnUi(Sub()
                 Dim p = LoadPanel()
                 p.TXT_CameraLayername.Text = "CAM_LAYER"
                 Settings.PC_CameraLayerColor = Color.Olive
                 Settings.PC_CameraLayerLineWeight = 0.35
                 p.TXT_CameraBlockName.Text = "Symbols\TelreNia\TORTERIO_Camera.dwg"
                 ' This is the insertion point answered at the prompt; the layer's colour and line
                 ' weight come from the settings set just above.
                 Answer("10,20,1.5")
                 p.CMD_CameraBlock_Insert.PerformClick()
                 Idle()
                 Dim layer = Open(Of LayerTableRecord)(Doc.Database.Clayer)
                 Assert.Equal("CAM_LAYER", layer.Name)
                 Assert.Equal(Color.Olive.ToArgb, layer.Color.ColorValue.ToArgb)
                 Assert.Equal(35, CInt(layer.LineWeight))
                 ' Inserting the camera also turns line weight display on.
                 Assert.True(Doc.Database.LineWeightDisplay)
                 Dim cam = Open(Of BlockReference)(p.TXT_CameraSelectedID.Tag)
                 Assert.Equal({"TORTERIO_Camera", Hex(cam.Handle.Value), "CAM_LAYER"}, {cam.Name, p.TXT_CameraSelectedID.Text, cam.Layer})
                 ' With the camera unrotated at (10, 20, 1.5), the view target lies 50 units along
                 ' X, at (60, 20, 1.5).
                 Assert.Equal(New Point3d(60, 20, 1.5), Doc.Editor.GetCurrentView.Target)
                 ' An empty answer cancels the second insert; the unrelated block inserted
                 ' afterwards must not become the camera, so the Tag keeps the first one.
                 Answer("")
                 p.CMD_CameraBlock_Insert.PerformClick()
                 Idle()
                 Block("1,1,0", 0)
                 Assert.Equal(cam.ObjectId, p.TXT_CameraSelectedID.Tag)
             End Sub)
    End Sub

    <Fact>
    Public Sub CameraSelectShowsTheBlockAndACancelLeavesNoCamera()
        OnUi(Sub()
                 Dim p = LoadPanel()
                 SelectCamera(p, Block("3,4,5", 90))
                 Assert.Equal({"3", "4", "5", "90"}, {p.TXT_CamPosX.Text, p.TXT_CamPosY.Text, p.TXT_CamPosZ.Text, p.TXT_CamRot.Text})
                 ' Positions go onto the bars in thousandths and rotation in tenths of a degree: 3
                 ' gives 3000 and 90° gives 900.
                 Assert.Equal({3000, 900}, {p.ScrollBar_CamPosX.Value, p.ScrollBar_CamRot.Value})
                 ' Cancelling the selection clears both the shown handle and the id kept in the
                 ' Tag.
                 Answer("")
                 p.CMD_CameraBlock_Select.PerformClick()
                 Assert.Equal("", p.TXT_CameraSelectedID.Text)
                 Assert.Null(p.TXT_CameraSelectedID.Tag)
             End Sub)
    End Sub

    <Fact>
    Public Sub CameraFromTheTextBoxesMovesTheBlockAndTheView()
        OnUi(Sub()
                 Dim p = LoadPanel()
                 Dim br = Block("0,0,0", 0)
                 SelectCamera(p, br)
                 ' A comma in a typed number is read as a decimal point, so 12,5 is 12.5.
                 p.TXT_CamPosY.Text = "12,5"
                 p.TXT_CamRot.Text = "90"
                 p.TXT_CamDist.Text = "20"
                 PressEnter(p.TXT_CamPosX, "30")
                 Assert.Equal(New Point3d(30, 12.5, 0), br.Position)
                 ' Rotation is typed in degrees and stored in radians, so 90° becomes π/2.
                 Assert.Equal(Math.PI / 2, br.Rotation)
                 Dim view = Doc.Editor.GetCurrentView
                 ' Turned 90°, the target lies 50 units along +Y, at (30, 62.5); X is rounded
                 ' because the floating-point cosine of π/2 is not exactly zero.
                 Assert.Equal({30.0, 62.5, 10, 10}, {Math.Round(view.Target.X, 9), view.Target.Y, view.Height, view.Width})
                 Assert.True(view.PerspectiveEnabled)
             End Sub)
    End Sub

    <Fact>
    Public Sub CameraFromTheScrollBars()
        OnUi(Sub()
                 Dim p = LoadPanel()
                 Dim br = Block("0,0,0", 0)
                 SelectCamera(p, br)
                 ScrollTo(p.ScrollBar_CamPosY, 7500)
                 ' 7500 thousandths is 7.5, and 450 tenths of a degree is 45°, which is π/4
                 ' radians.
                 ScrollTo(p.ScrollBar_CamRot, 450)
                 Assert.Equal({"7.5", "45"}, {p.TXT_CamPosY.Text, p.TXT_CamRot.Text})
                 Assert.Equal(New Point3d(0, 7.5, 0), br.Position)
                 Assert.Equal(Math.PI / 4, br.Rotation)
             End Sub)
    End Sub

    <Fact>
    Public Sub CameraBoxesFollowTheBlockAtTheNextIdle()
        OnUi(Sub()
                 Dim p = LoadPanel()
                 Dim br = Block("0,0,0", 0)
                 SelectCamera(p, br)
                 ' The block is moved in a transaction of its own, outside the panel, so the boxes
                 ' only catch up when the host goes idle.
                 Using tr = Doc.Database.TransactionManager.StartTransaction
                     Dim moved As BlockReference = tr.GetObject(br.ObjectId, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForWrite)
                     moved.Position = New Point3d(8, 9, 1)
                     moved.Rotation = Math.PI
                     tr.Commit()
                 End Using
                 ' Zero shows as an empty box, and the boxes have not yet caught up with the move,
                 ' so X is still empty until Idle.
                 Assert.Equal("", p.TXT_CamPosX.Text)
                 Idle()
                 Assert.Equal({"8", "9", "1", "180"}, {p.TXT_CamPosX.Text, p.TXT_CamPosY.Text, p.TXT_CamPosZ.Text, p.TXT_CamRot.Text})
                 Assert.Equal(9000, p.ScrollBar_CamPosY.Value)
             End Sub)
    End Sub

    <Fact>
    Public Sub NumberBoxesAcceptDigitsOneMinusAndOnePoint()
        OnUi(Sub()
                 Dim box = LoadPanel().TXT_PCcrop_Xmin
                 box.Text = ""
                 ' In an empty box a digit, a minus, a point and backspace are accepted, and a
                 ' letter is refused.
                 Assert.Equal({True, True, True, True, False}, {Accepts(box, "7"c), Accepts(box, "-"c), Accepts(box, "."c), Accepts(box, ChrW(8)), Accepts(box, "a"c)})
                 box.Text = "-1.5"
                 ' With the caret at the end of -1.5, a second minus or a second point is refused,
                 ' while a digit is still accepted.
                 box.SelectionStart = 4
                 Assert.Equal({False, False, True}, {Accepts(box, "-"c), Accepts(box, "."c), Accepts(box, "0"c)})
             End Sub)
    End Sub

    <Fact>
    Public Sub SetElevationFromAPickedPoint()
        OnUi(Sub()
                 Dim p = LoadPanel()
                 ' This is the object snap value before the pick; the test expects it restored
                 ' afterwards, with 3DOSMODE left at 11.
                 Core.Application.SetSystemVariable("OSMODE", 33)
                 Answer("1,2,3.25")
                 p.CMD_PCDrawFunctions_SetElevation.PerformClick()
                 ' The Z of the picked point becomes the drawing's elevation and is shown with
                 ' three decimals.
                 Assert.Equal("3.250", p.TXT_Elevation.Text)
                 Assert.Equal(3.25, Doc.Database.Elevation)
                 Assert.Equal({33, 11}, {Core.Application.GetSystemVariable("OSMODE"), Core.Application.GetSystemVariable("3DOSMODE")})
             End Sub)
    End Sub

    <Fact>
    Public Sub DrawPolylineSendsLayerLineweightAndPline()
        OnUi(Sub()
                 Dim p = LoadPanel()
                 ' This layer name, with its trailing space, is expected to produce the layer
                 ' KANTE_LINE.
                 p.TXT_PCDrawFunctions_PolylineLayer.Text = "KANTE "
                 Dim commands = CommandLine()
                 p.CMD_PCDrawFunctions_Polyline.PerformClick()
                 ' The commands are queued for the command line and only run, and so reach the
                 ' captured output, once the host goes idle.
                 Idle()
                 ' The layer is made with colour 30 and line weight 0.35, line weight display is
                 ' turned on, and then PLINE starts.
                 Assert.Equal("_-LAYER _MAKE KANTE_LINE" & vbLf & "_COLOR 30 " & vbLf & "_LWEIGHT 0.35 " & vbLf & vbLf & "_LWDISPLAY 1" & vbLf & "_PLINE" & vbLf, commands.ToString)
             End Sub)
    End Sub

    <Fact>
    Public Sub DrawBlockInsertsTheSymbolAndResetsTheAttributePrompts()
        OnUi(Sub()
                 Dim p = LoadPanel()
                 Dim symbol As BlockReference = Nothing
                 ' The appended object is caught so the inserted symbol can be checked after the
                 ' queued command has run.
                 AddHandler Doc.Database.ObjectAppended, Sub(s, e) symbol = e.DBObject
                 Dim commands = CommandLine()
                 Answer("4,5,0")
                 p.CMD_PCDrawFunctions_Block.PerformClick()
                 Idle()
                 Assert.Equal("TORTERIO_VmPkt", symbol.Name)
                 Assert.Equal(New Point3d(4, 5, 0), symbol.Position)
                 ' The attribute dialog and attribute prompts are turned off before the insert and
                 ' back on after the insertion-point prompt, so scale and rotation are answered
                 ' without attribute questions.
                 Assert.Matches("ATTDIA\n0\nATTREQ\n0\n_-INSERT\nC:/WORK/.*/TORTERIO_VmPkt.dwg\n_SCALE\n1\n_ROT\n0\n\nSpecify insertion point: ATTDIA\n1\nATTREQ\n1\n$", commands.ToString)
                 Assert.Equal({1, 1}, {Core.Application.GetSystemVariable("ATTDIA"), Core.Application.GetSystemVariable("ATTREQ")})
             End Sub)
    End Sub
End Class
