' The rules, branches and error paths the features rest on, related cases grouped.
Imports System.Text.RegularExpressions

''' <summary>
''' Checks the panel's edge rules one group of behaviour at a time, using the same host helpers as
''' the feature tests. The groups are clamping and widening of scroll-bar ranges, number parsing,
''' rotation wrapping, actions without a camera or a drawing, cancelled prompts, stale saved
''' settings and the restoring of attribute prompts. Bars hold thousandths of a unit for positions
''' and tenths of a degree for rotation.
''' </summary>
Public Class RuleTests

    <Fact>
    Public Sub TypedCropValuesAreClampedToTheBars_TypedCameraPositionsWidenTheirs()
        OnUi(Sub()
                 Dim p = LoadPanel()
                 Dim pc = InsertCloud(p, CloudFile("0 0 0", "100 50 10"))
                 PressEnter(p.TXT_PCcrop_Xmax, "500")
                 ' The typed 500 is clamped to the X max bar's maximum of 102, which is the extent
                 ' 100 plus 2.
                 Assert.Equal(102, Box(pc)(1))
                 PressEnter(p.TXT_CamPosX, "500")
                 ' A camera position beyond its bar raises the bar's maximum instead, so 500
                 ' becomes 500000 for both the maximum and the value.
                 Assert.Equal({500000, 500000}, {p.ScrollBar_CamPosX.Maximum, p.ScrollBar_CamPosX.Value})
             End Sub)
    End Sub

    <Fact>
    Public Sub CropBarRangesFollowTheExtentsRoundedToWholeUnits()
        OnUi(Sub()
                 Dim p = LoadPanel()
                 Dim pc = InsertCloud(p, CloudFile("10.4 -3.6 -5", "250.7 60 12"))
                 ' Extents are rounded outward to whole units and padded by 2: 10.4 gives 8, 250.7
                 ' gives 253, -3.6 gives -6, 60 gives 62 and Z -5 gives -7; Z delta runs from -2
                 ' to the height 17 plus 2.
                 Assert.Equal({8000, 253000, -6000, 62000, -7000, -2000, 19000},
                              {p.ScrollBar_CropXMin.Minimum, p.ScrollBar_CropXMax.Maximum, p.ScrollBar_CropYMin.Minimum, p.ScrollBar_CropYMax.Maximum,
                               p.ScrollBar_CropZMin.Minimum, p.ScrollBar_CropZDelta.Minimum, p.ScrollBar_CropZDelta.Maximum})
                 ' Camera bars reach 100 units past the extents: 10.4 - 100 = -89.6 and 250.7 +
                 ' 100 = 350.7.
                 Assert.Equal({-89600, 350700}, {p.ScrollBar_CamPosX.Minimum, p.ScrollBar_CamPosX.Maximum})
                 ' The crop itself uses the exact Z extents, without the padding.
                 Assert.Equal({-5.0, 12}, Box(pc).Skip(4))
             End Sub)
    End Sub

    <Fact>
    Public Sub TypedNumbersReadACommaAsAPoint_EmptyBoxesKeepTheirBar()
        OnUi(Sub()
                 Dim p = LoadPanel()
                 Dim pc = InsertCloud(p, CloudFile("0 0 0", "100 50 10"))
                 p.TXT_PCcrop_Xmax.Text = ""
                 ' 20,5 is read as 20.5, and the emptied X max box keeps its bar's value of 100.
                 PressEnter(p.TXT_PCcrop_Xmin, "20,5")
                 Assert.Equal({20.5, 100}, Box(pc).Take(2))
             End Sub)
    End Sub

    <Fact>
    Public Sub CameraRotationPastAFullTurnWrapsOnTheBar()
        OnUi(Sub()
                 Dim p = LoadPanel()
                 Dim br = Block("0,0,0", 0)
                 SelectCamera(p, br)
                 PressEnter(p.TXT_CamRot, "800")
                 ' 800° is 2 × 360 + 80, so the bar shows 80° as 800 tenths, while the block's
                 ' rotation keeps the full 800°.
                 Assert.Equal(800, p.ScrollBar_CamRot.Value)
                 Assert.Equal(800 * Math.PI / 180, br.Rotation)
             End Sub)
    End Sub

    <Fact>
    Public Sub CameraUpdateWithoutACameraOnlySetsTheBars()
        OnUi(Sub()
                 Dim p = LoadPanel()
                 Answer("")
                 p.CMD_CameraBlock_Select.PerformClick()
                 Dim commands = CommandLine()
                 PressEnter(p.TXT_CamPosY, "5")
                 Assert.Equal(5000, p.ScrollBar_CamPosY.Value)
                 ' Without a camera, only the bar follows the typed 5, and nothing is sent to the
                 ' command line.
                 Assert.Equal("", commands.ToString)
             End Sub)
    End Sub

    <Fact>
    Public Sub CancelledPicksChangeNothing()
        OnUi(Sub()
                 Dim p = LoadPanel()
                 Dim pc = InsertCloud(p, CloudFile("0 0 0", "100 50 10"))
                 Doc.Database.Elevation = 1
                 Core.Application.SetSystemVariable("OSMODE", 7)
                 p.TXT_Elevation.Text = "1.000"
                 Answer("")
                 p.CMD_PCDrawFunctions_SetElevation.PerformClick()
                 ' The cancelled elevation pick leaves the elevation, OSMODE and the box
                 ' unchanged.
                 Assert.Equal({1.0, 7}, {Doc.Database.Elevation, Core.Application.GetSystemVariable("OSMODE")})
                 Assert.Equal("1.000", p.TXT_Elevation.Text)
                 Answer("")
                 ' The cancelled cloud selection clears the ID box but leaves the crop untouched,
                 ' and it opens no message box.
                 p.CMD_PointCloudSelect.PerformClick()
                 Assert.Equal("", p.TXT_PointCloudID.Text)
                 Assert.Equal({0.0, 100, 0, 50, 0, 10}, Box(pc))
                 Assert.Empty(Messages)
             End Sub)
    End Sub

    <Fact>
    Public Sub InsertWithoutADrawingOrWithAMissingFileGivesItsMessage()
        OnUi(Sub()
                 Dim p = LoadPanel()
                 Doc.CloseAndDiscard()
                 p.CMD_PointCloudInsert.PerformClick()
                 Core.Application.DocumentManager.Add("acad.dwt")
                 p.TXT_PointCloud_FullFileName.Text = "/nicht/da.rcp"
                 p.CMD_PointCloudInsert.PerformClick()
                 ' Each failure gives one message box: first for the missing drawing, then for the
                 ' file that does not exist.
                 Assert.Equal({"Keine DWG-Datei aktiv", "Invalid Filename"}, Messages)
             End Sub)
    End Sub

    <Fact>
    Public Sub PanelLoadSkipsASavedFileThatNoLongerExistsAndAnEmptyLayerName()
        OnUi(Sub()
                 Settings.PC_FileName = "/nicht/da.rcp"
                 Settings.PC_PointCloudLayerName = ""
                 Using f As New Form, p As New UC_PointCloudControl
                     f.Controls.Add(p)
                     f.Show()
                     ' A saved file that no longer exists is not shown, and an empty saved layer
                     ' name falls back to the default layer.
                     Assert.Equal("", p.TXT_PointCloud_FullFileName.Text)
                     Dim pc = InsertCloud(p, CloudFile("0 0 0"))
                     Assert.Equal("TORTERIO_PCT_Punktwolke", Open(Of LayerTableRecord)(pc.LayerId).Name)
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub AttributePromptsAreResetWhenTheBlockInsertIsCancelled()
        OnUi(Sub()
                 Dim p = LoadPanel()
                 Dim commands = CommandLine()
                 Answer("")
                 p.CMD_PCDrawFunctions_Block.PerformClick()
                 Idle()
                 p.CMD_PCDrawFunctions_Polyline.PerformClick()
                 Idle()
                 Assert.Equal({1, 1}, {Core.Application.GetSystemVariable("ATTDIA"), Core.Application.GetSystemVariable("ATTREQ")})
                 ' ATTDIA appears twice, once turned off and once restored, even though the insert
                 ' was cancelled; the polyline afterwards adds no more.
                 Assert.Equal(2, Regex.Matches(commands.ToString, "ATTDIA").Count)
             End Sub)
    End Sub
End Class
