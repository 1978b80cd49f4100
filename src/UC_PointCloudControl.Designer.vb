<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class UC_PointCloudControl
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UC_PointCloudControl))
    Me.Panel1 = New System.Windows.Forms.Panel()
    Me.PAN_Dist4 = New System.Windows.Forms.Panel()
    Me.Panel5 = New System.Windows.Forms.Panel()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.CMD_PCDrawFunctions_SetElevation = New System.Windows.Forms.Button()
    Me.TXT_PCDrawFunctions_BlockLayer = New System.Windows.Forms.TextBox()
    Me.TXT_PCDrawFunctions_PolylineLayer = New System.Windows.Forms.TextBox()
    Me.TXT_Elevation = New System.Windows.Forms.TextBox()
    Me.CMD_PCDrawFunctions_Polyline = New System.Windows.Forms.Button()
    Me.CMD_PCDrawFunctions_Block = New System.Windows.Forms.Button()
    Me.PAN_Dist3 = New System.Windows.Forms.Panel()
    Me.Panel3 = New System.Windows.Forms.Panel()
    Me.TXT_PCcrop_Ymax = New System.Windows.Forms.TextBox()
    Me.TXT_PCcrop_Ymin = New System.Windows.Forms.TextBox()
    Me.TXT_PCcrop_Xmax = New System.Windows.Forms.TextBox()
    Me.TXT_PCcrop_Xmin = New System.Windows.Forms.TextBox()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.ScrollBar_CropXMin = New System.Windows.Forms.HScrollBar()
    Me.ScrollBar_CropYMin = New System.Windows.Forms.HScrollBar()
    Me.ScrollBar_CropXMax = New System.Windows.Forms.HScrollBar()
    Me.ScrollBar_CropYMax = New System.Windows.Forms.HScrollBar()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.Panel6 = New System.Windows.Forms.Panel()
    Me.PAN_PCcrop = New System.Windows.Forms.Panel()
    Me.TXT_PCcrop_Zdelta = New System.Windows.Forms.TextBox()
    Me.TXT_PCcrop_Zmin = New System.Windows.Forms.TextBox()
    Me.ScrollBar_CropZDelta = New System.Windows.Forms.HScrollBar()
    Me.ScrollBar_CropZMin = New System.Windows.Forms.HScrollBar()
    Me.Label20 = New System.Windows.Forms.Label()
    Me.Label19 = New System.Windows.Forms.Label()
    Me.PAN_Dist03 = New System.Windows.Forms.Panel()
    Me.Label21 = New System.Windows.Forms.Label()
    Me.PAN_PCcamera = New System.Windows.Forms.Panel()
    Me.TXT_CamDist = New System.Windows.Forms.TextBox()
    Me.TXT_CamRot = New System.Windows.Forms.TextBox()
    Me.ScrollBar_CamDist = New System.Windows.Forms.HScrollBar()
    Me.Label11 = New System.Windows.Forms.Label()
    Me.TXT_CamPosZ = New System.Windows.Forms.TextBox()
    Me.TXT_CamPosY = New System.Windows.Forms.TextBox()
    Me.TXT_CamPosX = New System.Windows.Forms.TextBox()
    Me.ScrollBar_CamRot = New System.Windows.Forms.HScrollBar()
    Me.Label23 = New System.Windows.Forms.Label()
    Me.TXT_CameraLayername = New System.Windows.Forms.TextBox()
    Me.Label10 = New System.Windows.Forms.Label()
    Me.Label13 = New System.Windows.Forms.Label()
    Me.Label15 = New System.Windows.Forms.Label()
    Me.ScrollBar_CamPosZ = New System.Windows.Forms.HScrollBar()
    Me.Label14 = New System.Windows.Forms.Label()
    Me.Label22 = New System.Windows.Forms.Label()
    Me.ScrollBar_CamPosY = New System.Windows.Forms.HScrollBar()
    Me.Panel2 = New System.Windows.Forms.Panel()
    Me.ScrollBar_CamPosX = New System.Windows.Forms.HScrollBar()
    Me.CMD_CameraBlock_Insert = New System.Windows.Forms.Button()
    Me.TXT_CameraBlockName = New System.Windows.Forms.TextBox()
    Me.Label7 = New System.Windows.Forms.Label()
    Me.CMD_CameraBlock_Select = New System.Windows.Forms.Button()
    Me.Label8 = New System.Windows.Forms.Label()
    Me.TXT_CameraSelectedID = New System.Windows.Forms.TextBox()
    Me.Label9 = New System.Windows.Forms.Label()
    Me.PAN_PCinsert = New System.Windows.Forms.Panel()
    Me.TXT_PointCloudID = New System.Windows.Forms.TextBox()
    Me.Label18 = New System.Windows.Forms.Label()
    Me.CMD_PointCloudSelect = New System.Windows.Forms.Button()
    Me.Label12 = New System.Windows.Forms.Label()
    Me.PAN_Dist02 = New System.Windows.Forms.Panel()
    Me.PAN_PCSelect = New System.Windows.Forms.Panel()
    Me.Label24 = New System.Windows.Forms.Label()
    Me.TXT_PointCloud_LayerName = New System.Windows.Forms.TextBox()
    Me.CMD_PointCloudInsert = New System.Windows.Forms.Button()
    Me.CMD_PointCloud_Select = New System.Windows.Forms.Button()
    Me.TXT_PointCloud_FullFileName = New System.Windows.Forms.TextBox()
    Me.Label6 = New System.Windows.Forms.Label()
    Me.L_SettingsCaption = New System.Windows.Forms.Label()
    Me.PAN_Dist01 = New System.Windows.Forms.Panel()
    Me.TT_Main = New System.Windows.Forms.ToolTip(Me.components)
    Me.Panel1.SuspendLayout()
    Me.Panel5.SuspendLayout()
    Me.Panel3.SuspendLayout()
    Me.PAN_PCcrop.SuspendLayout()
    Me.PAN_PCcamera.SuspendLayout()
    Me.PAN_PCinsert.SuspendLayout()
    Me.PAN_PCSelect.SuspendLayout()
    Me.SuspendLayout()
    '
    'Panel1
    '
    Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
    Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.Panel1.Controls.Add(Me.PAN_Dist4)
    Me.Panel1.Controls.Add(Me.Panel5)
    Me.Panel1.Controls.Add(Me.PAN_Dist3)
    Me.Panel1.Controls.Add(Me.Panel3)
    Me.Panel1.Controls.Add(Me.PAN_PCcrop)
    Me.Panel1.Controls.Add(Me.PAN_PCcamera)
    Me.Panel1.Controls.Add(Me.PAN_PCinsert)
    Me.Panel1.Controls.Add(Me.PAN_PCSelect)
    Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Panel1.Location = New System.Drawing.Point(0, 0)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(515, 785)
    Me.Panel1.TabIndex = 0
    '
    'PAN_Dist4
    '
    Me.PAN_Dist4.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.PAN_Dist4.Location = New System.Drawing.Point(0, 780)
    Me.PAN_Dist4.Name = "PAN_Dist4"
    Me.PAN_Dist4.Size = New System.Drawing.Size(513, 3)
    Me.PAN_Dist4.TabIndex = 6
    '
    'Panel5
    '
    Me.Panel5.BackColor = System.Drawing.SystemColors.ControlDark
    Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.Panel5.Controls.Add(Me.Label4)
    Me.Panel5.Controls.Add(Me.CMD_PCDrawFunctions_SetElevation)
    Me.Panel5.Controls.Add(Me.TXT_PCDrawFunctions_BlockLayer)
    Me.Panel5.Controls.Add(Me.TXT_PCDrawFunctions_PolylineLayer)
    Me.Panel5.Controls.Add(Me.TXT_Elevation)
    Me.Panel5.Controls.Add(Me.CMD_PCDrawFunctions_Polyline)
    Me.Panel5.Controls.Add(Me.CMD_PCDrawFunctions_Block)
    Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Panel5.Location = New System.Drawing.Point(0, 482)
    Me.Panel5.Name = "Panel5"
    Me.Panel5.Size = New System.Drawing.Size(513, 301)
    Me.Panel5.TabIndex = 5
    '
    'Label4
    '
    Me.Label4.BackColor = System.Drawing.SystemColors.ControlDarkDark
    Me.Label4.Dock = System.Windows.Forms.DockStyle.Top
    Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.Label4.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.Label4.Location = New System.Drawing.Point(0, 0)
    Me.Label4.Margin = New System.Windows.Forms.Padding(0)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(511, 18)
    Me.Label4.TabIndex = 76
    Me.Label4.Text = "PC - DRAW FUNCTIONS"
    Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'CMD_PCDrawFunctions_SetElevation
    '
    Me.CMD_PCDrawFunctions_SetElevation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.CMD_PCDrawFunctions_SetElevation.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.CMD_PCDrawFunctions_SetElevation.BackColor = System.Drawing.SystemColors.Control
    Me.CMD_PCDrawFunctions_SetElevation.FlatAppearance.BorderColor = System.Drawing.Color.Black
    Me.CMD_PCDrawFunctions_SetElevation.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SkyBlue
    Me.CMD_PCDrawFunctions_SetElevation.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.CMD_PCDrawFunctions_SetElevation.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.CMD_PCDrawFunctions_SetElevation.Location = New System.Drawing.Point(189, 19)
    Me.CMD_PCDrawFunctions_SetElevation.Name = "CMD_PCDrawFunctions_SetElevation"
    Me.CMD_PCDrawFunctions_SetElevation.Size = New System.Drawing.Size(322, 20)
    Me.CMD_PCDrawFunctions_SetElevation.TabIndex = 55
    Me.CMD_PCDrawFunctions_SetElevation.Text = "Set ELEVATION"
    Me.TT_Main.SetToolTip(Me.CMD_PCDrawFunctions_SetElevation, resources.GetString("CMD_PCDrawFunctions_SetElevation.ToolTip"))
    Me.CMD_PCDrawFunctions_SetElevation.UseVisualStyleBackColor = False
    '
    'TXT_PCDrawFunctions_BlockLayer
    '
    Me.TXT_PCDrawFunctions_BlockLayer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TXT_PCDrawFunctions_BlockLayer.Enabled = False
    Me.TXT_PCDrawFunctions_BlockLayer.Location = New System.Drawing.Point(100, 61)
    Me.TXT_PCDrawFunctions_BlockLayer.Name = "TXT_PCDrawFunctions_BlockLayer"
    Me.TXT_PCDrawFunctions_BlockLayer.Size = New System.Drawing.Size(88, 20)
    Me.TXT_PCDrawFunctions_BlockLayer.TabIndex = 73
    Me.TXT_PCDrawFunctions_BlockLayer.Text = "_TEMP"
    '
    'TXT_PCDrawFunctions_PolylineLayer
    '
    Me.TXT_PCDrawFunctions_PolylineLayer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TXT_PCDrawFunctions_PolylineLayer.Enabled = False
    Me.TXT_PCDrawFunctions_PolylineLayer.Location = New System.Drawing.Point(100, 40)
    Me.TXT_PCDrawFunctions_PolylineLayer.Name = "TXT_PCDrawFunctions_PolylineLayer"
    Me.TXT_PCDrawFunctions_PolylineLayer.Size = New System.Drawing.Size(88, 20)
    Me.TXT_PCDrawFunctions_PolylineLayer.TabIndex = 71
    Me.TXT_PCDrawFunctions_PolylineLayer.Text = "_TEMP"
    '
    'TXT_Elevation
    '
    Me.TXT_Elevation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TXT_Elevation.Enabled = False
    Me.TXT_Elevation.Location = New System.Drawing.Point(100, 19)
    Me.TXT_Elevation.Name = "TXT_Elevation"
    Me.TXT_Elevation.Size = New System.Drawing.Size(88, 20)
    Me.TXT_Elevation.TabIndex = 68
    Me.TXT_Elevation.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'CMD_PCDrawFunctions_Polyline
    '
    Me.CMD_PCDrawFunctions_Polyline.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.CMD_PCDrawFunctions_Polyline.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.CMD_PCDrawFunctions_Polyline.BackColor = System.Drawing.SystemColors.Control
    Me.CMD_PCDrawFunctions_Polyline.FlatAppearance.BorderColor = System.Drawing.Color.Black
    Me.CMD_PCDrawFunctions_Polyline.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SkyBlue
    Me.CMD_PCDrawFunctions_Polyline.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.CMD_PCDrawFunctions_Polyline.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.CMD_PCDrawFunctions_Polyline.Location = New System.Drawing.Point(189, 40)
    Me.CMD_PCDrawFunctions_Polyline.Name = "CMD_PCDrawFunctions_Polyline"
    Me.CMD_PCDrawFunctions_Polyline.Size = New System.Drawing.Size(322, 20)
    Me.CMD_PCDrawFunctions_Polyline.TabIndex = 70
    Me.CMD_PCDrawFunctions_Polyline.Text = "Draw POLYLINE"
    Me.TT_Main.SetToolTip(Me.CMD_PCDrawFunctions_Polyline, "Erstellt eine Polylinie auf dem Layer." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Layer wird bei Bedarf mit Farbe 30 und Linie" & _
            "nstärke 0.35 für bessere Sichtbarkeit angelegt)")
    Me.CMD_PCDrawFunctions_Polyline.UseVisualStyleBackColor = False
    '
    'CMD_PCDrawFunctions_Block
    '
    Me.CMD_PCDrawFunctions_Block.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.CMD_PCDrawFunctions_Block.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.CMD_PCDrawFunctions_Block.BackColor = System.Drawing.SystemColors.Control
    Me.CMD_PCDrawFunctions_Block.FlatAppearance.BorderColor = System.Drawing.Color.Black
    Me.CMD_PCDrawFunctions_Block.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SkyBlue
    Me.CMD_PCDrawFunctions_Block.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.CMD_PCDrawFunctions_Block.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.CMD_PCDrawFunctions_Block.Location = New System.Drawing.Point(189, 61)
    Me.CMD_PCDrawFunctions_Block.Name = "CMD_PCDrawFunctions_Block"
    Me.CMD_PCDrawFunctions_Block.Size = New System.Drawing.Size(322, 20)
    Me.CMD_PCDrawFunctions_Block.TabIndex = 72
    Me.CMD_PCDrawFunctions_Block.Text = "Draw BLOCK"
    Me.TT_Main.SetToolTip(Me.CMD_PCDrawFunctions_Block, "Erstellt einen Block auf dem Layer. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Block = TORTERIO_VmPkt.dwg (TODO: konfigurier" & _
            "bar)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Layer wird bei Bedarf mit Farbe 30 und Linienstärke 0.35 für bessere Si" & _
            "chtbarkeit angelegt)")
    Me.CMD_PCDrawFunctions_Block.UseVisualStyleBackColor = False
    '
    'PAN_Dist3
    '
    Me.PAN_Dist3.Dock = System.Windows.Forms.DockStyle.Top
    Me.PAN_Dist3.Location = New System.Drawing.Point(0, 479)
    Me.PAN_Dist3.Name = "PAN_Dist3"
    Me.PAN_Dist3.Size = New System.Drawing.Size(513, 3)
    Me.PAN_Dist3.TabIndex = 4
    '
    'Panel3
    '
    Me.Panel3.BackColor = System.Drawing.SystemColors.ControlDark
    Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.Panel3.Controls.Add(Me.TXT_PCcrop_Ymax)
    Me.Panel3.Controls.Add(Me.TXT_PCcrop_Ymin)
    Me.Panel3.Controls.Add(Me.TXT_PCcrop_Xmax)
    Me.Panel3.Controls.Add(Me.TXT_PCcrop_Xmin)
    Me.Panel3.Controls.Add(Me.Label1)
    Me.Panel3.Controls.Add(Me.ScrollBar_CropXMin)
    Me.Panel3.Controls.Add(Me.ScrollBar_CropYMin)
    Me.Panel3.Controls.Add(Me.ScrollBar_CropXMax)
    Me.Panel3.Controls.Add(Me.ScrollBar_CropYMax)
    Me.Panel3.Controls.Add(Me.Label2)
    Me.Panel3.Controls.Add(Me.Label3)
    Me.Panel3.Controls.Add(Me.Panel6)
    Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel3.Location = New System.Drawing.Point(0, 371)
    Me.Panel3.Name = "Panel3"
    Me.Panel3.Size = New System.Drawing.Size(513, 108)
    Me.Panel3.TabIndex = 3
    '
    'TXT_PCcrop_Ymax
    '
    Me.TXT_PCcrop_Ymax.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TXT_PCcrop_Ymax.Location = New System.Drawing.Point(100, 85)
    Me.TXT_PCcrop_Ymax.Name = "TXT_PCcrop_Ymax"
    Me.TXT_PCcrop_Ymax.Size = New System.Drawing.Size(88, 20)
    Me.TXT_PCcrop_Ymax.TabIndex = 71
    Me.TXT_PCcrop_Ymax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.TT_Main.SetToolTip(Me.TXT_PCcrop_Ymax, "Cropping Y-Richtung (max)")
    '
    'TXT_PCcrop_Ymin
    '
    Me.TXT_PCcrop_Ymin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TXT_PCcrop_Ymin.Location = New System.Drawing.Point(100, 64)
    Me.TXT_PCcrop_Ymin.Name = "TXT_PCcrop_Ymin"
    Me.TXT_PCcrop_Ymin.Size = New System.Drawing.Size(88, 20)
    Me.TXT_PCcrop_Ymin.TabIndex = 70
    Me.TXT_PCcrop_Ymin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.TT_Main.SetToolTip(Me.TXT_PCcrop_Ymin, "Cropping Y-Richtung (min)")
    '
    'TXT_PCcrop_Xmax
    '
    Me.TXT_PCcrop_Xmax.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TXT_PCcrop_Xmax.Location = New System.Drawing.Point(100, 43)
    Me.TXT_PCcrop_Xmax.Name = "TXT_PCcrop_Xmax"
    Me.TXT_PCcrop_Xmax.Size = New System.Drawing.Size(88, 20)
    Me.TXT_PCcrop_Xmax.TabIndex = 69
    Me.TXT_PCcrop_Xmax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.TT_Main.SetToolTip(Me.TXT_PCcrop_Xmax, "Cropping X-Richtung (max)")
    '
    'TXT_PCcrop_Xmin
    '
    Me.TXT_PCcrop_Xmin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TXT_PCcrop_Xmin.Location = New System.Drawing.Point(100, 22)
    Me.TXT_PCcrop_Xmin.Name = "TXT_PCcrop_Xmin"
    Me.TXT_PCcrop_Xmin.Size = New System.Drawing.Size(88, 20)
    Me.TXT_PCcrop_Xmin.TabIndex = 68
    Me.TXT_PCcrop_Xmin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.TT_Main.SetToolTip(Me.TXT_PCcrop_Xmin, "Cropping X-Richtung (min)")
    '
    'Label1
    '
    Me.Label1.BackColor = System.Drawing.SystemColors.ControlDarkDark
    Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
    Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.Label1.Location = New System.Drawing.Point(0, 3)
    Me.Label1.Margin = New System.Windows.Forms.Padding(0)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(511, 18)
    Me.Label1.TabIndex = 49
    Me.Label1.Text = "PC - CROP - X/Y"
    Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'ScrollBar_CropXMin
    '
    Me.ScrollBar_CropXMin.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.ScrollBar_CropXMin.Location = New System.Drawing.Point(189, 23)
    Me.ScrollBar_CropXMin.Name = "ScrollBar_CropXMin"
    Me.ScrollBar_CropXMin.Size = New System.Drawing.Size(320, 18)
    Me.ScrollBar_CropXMin.TabIndex = 45
    '
    'ScrollBar_CropYMin
    '
    Me.ScrollBar_CropYMin.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.ScrollBar_CropYMin.Location = New System.Drawing.Point(189, 65)
    Me.ScrollBar_CropYMin.Name = "ScrollBar_CropYMin"
    Me.ScrollBar_CropYMin.Size = New System.Drawing.Size(320, 18)
    Me.ScrollBar_CropYMin.TabIndex = 43
    '
    'ScrollBar_CropXMax
    '
    Me.ScrollBar_CropXMax.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.ScrollBar_CropXMax.Location = New System.Drawing.Point(189, 44)
    Me.ScrollBar_CropXMax.Name = "ScrollBar_CropXMax"
    Me.ScrollBar_CropXMax.Size = New System.Drawing.Size(320, 18)
    Me.ScrollBar_CropXMax.TabIndex = 46
    '
    'ScrollBar_CropYMax
    '
    Me.ScrollBar_CropYMax.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.ScrollBar_CropYMax.Location = New System.Drawing.Point(189, 86)
    Me.ScrollBar_CropYMax.Name = "ScrollBar_CropYMax"
    Me.ScrollBar_CropYMax.Size = New System.Drawing.Size(320, 18)
    Me.ScrollBar_CropYMax.TabIndex = 44
    '
    'Label2
    '
    Me.Label2.Location = New System.Drawing.Point(-1, 30)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(112, 20)
    Me.Label2.TabIndex = 50
    Me.Label2.Text = "X min/max:"
    '
    'Label3
    '
    Me.Label3.Location = New System.Drawing.Point(0, 67)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(112, 20)
    Me.Label3.TabIndex = 51
    Me.Label3.Text = "Y min/max:"
    '
    'Panel6
    '
    Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel6.Location = New System.Drawing.Point(0, 0)
    Me.Panel6.Name = "Panel6"
    Me.Panel6.Size = New System.Drawing.Size(511, 3)
    Me.Panel6.TabIndex = 52
    '
    'PAN_PCcrop
    '
    Me.PAN_PCcrop.Controls.Add(Me.TXT_PCcrop_Zdelta)
    Me.PAN_PCcrop.Controls.Add(Me.TXT_PCcrop_Zmin)
    Me.PAN_PCcrop.Controls.Add(Me.ScrollBar_CropZDelta)
    Me.PAN_PCcrop.Controls.Add(Me.ScrollBar_CropZMin)
    Me.PAN_PCcrop.Controls.Add(Me.Label20)
    Me.PAN_PCcrop.Controls.Add(Me.Label19)
    Me.PAN_PCcrop.Controls.Add(Me.PAN_Dist03)
    Me.PAN_PCcrop.Controls.Add(Me.Label21)
    Me.PAN_PCcrop.Dock = System.Windows.Forms.DockStyle.Top
    Me.PAN_PCcrop.Location = New System.Drawing.Point(0, 305)
    Me.PAN_PCcrop.Name = "PAN_PCcrop"
    Me.PAN_PCcrop.Size = New System.Drawing.Size(513, 66)
    Me.PAN_PCcrop.TabIndex = 2
    '
    'TXT_PCcrop_Zdelta
    '
    Me.TXT_PCcrop_Zdelta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TXT_PCcrop_Zdelta.Location = New System.Drawing.Point(101, 43)
    Me.TXT_PCcrop_Zdelta.Name = "TXT_PCcrop_Zdelta"
    Me.TXT_PCcrop_Zdelta.Size = New System.Drawing.Size(88, 20)
    Me.TXT_PCcrop_Zdelta.TabIndex = 68
    Me.TXT_PCcrop_Zdelta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.TT_Main.SetToolTip(Me.TXT_PCcrop_Zdelta, "Cropping Z-Delta (Höhe des Cropping-Bereichs)")
    '
    'TXT_PCcrop_Zmin
    '
    Me.TXT_PCcrop_Zmin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TXT_PCcrop_Zmin.Location = New System.Drawing.Point(101, 22)
    Me.TXT_PCcrop_Zmin.Name = "TXT_PCcrop_Zmin"
    Me.TXT_PCcrop_Zmin.Size = New System.Drawing.Size(88, 20)
    Me.TXT_PCcrop_Zmin.TabIndex = 67
    Me.TXT_PCcrop_Zmin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.TT_Main.SetToolTip(Me.TXT_PCcrop_Zmin, "Cropping Z-Level (Höhe Z-min)")
    '
    'ScrollBar_CropZDelta
    '
    Me.ScrollBar_CropZDelta.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.ScrollBar_CropZDelta.Location = New System.Drawing.Point(190, 44)
    Me.ScrollBar_CropZDelta.Name = "ScrollBar_CropZDelta"
    Me.ScrollBar_CropZDelta.Size = New System.Drawing.Size(320, 18)
    Me.ScrollBar_CropZDelta.TabIndex = 64
    Me.TT_Main.SetToolTip(Me.ScrollBar_CropZDelta, "Cropping Z-Delta (Höhe des Cropping-Bereichs)")
    '
    'ScrollBar_CropZMin
    '
    Me.ScrollBar_CropZMin.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.ScrollBar_CropZMin.Location = New System.Drawing.Point(190, 23)
    Me.ScrollBar_CropZMin.Name = "ScrollBar_CropZMin"
    Me.ScrollBar_CropZMin.Size = New System.Drawing.Size(320, 18)
    Me.ScrollBar_CropZMin.TabIndex = 47
    Me.TT_Main.SetToolTip(Me.ScrollBar_CropZMin, "Cropping Z-Level (Höhe Z-min)")
    '
    'Label20
    '
    Me.Label20.Location = New System.Drawing.Point(1, 26)
    Me.Label20.Name = "Label20"
    Me.Label20.Size = New System.Drawing.Size(55, 14)
    Me.Label20.TabIndex = 65
    Me.Label20.Text = "Z Level:"
    '
    'Label19
    '
    Me.Label19.BackColor = System.Drawing.SystemColors.ControlDarkDark
    Me.Label19.Dock = System.Windows.Forms.DockStyle.Top
    Me.Label19.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.Label19.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.Label19.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.Label19.Location = New System.Drawing.Point(0, 3)
    Me.Label19.Margin = New System.Windows.Forms.Padding(0)
    Me.Label19.Name = "Label19"
    Me.Label19.Size = New System.Drawing.Size(513, 18)
    Me.Label19.TabIndex = 62
    Me.Label19.Text = "PC - CROP - Elevation"
    Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'PAN_Dist03
    '
    Me.PAN_Dist03.Dock = System.Windows.Forms.DockStyle.Top
    Me.PAN_Dist03.Location = New System.Drawing.Point(0, 0)
    Me.PAN_Dist03.Name = "PAN_Dist03"
    Me.PAN_Dist03.Size = New System.Drawing.Size(513, 3)
    Me.PAN_Dist03.TabIndex = 61
    '
    'Label21
    '
    Me.Label21.Location = New System.Drawing.Point(12, 45)
    Me.Label21.Name = "Label21"
    Me.Label21.Size = New System.Drawing.Size(44, 14)
    Me.Label21.TabIndex = 66
    Me.Label21.Text = "Delta:"
    '
    'PAN_PCcamera
    '
    Me.PAN_PCcamera.Controls.Add(Me.TXT_CamDist)
    Me.PAN_PCcamera.Controls.Add(Me.TXT_CamRot)
    Me.PAN_PCcamera.Controls.Add(Me.ScrollBar_CamDist)
    Me.PAN_PCcamera.Controls.Add(Me.Label11)
    Me.PAN_PCcamera.Controls.Add(Me.TXT_CamPosZ)
    Me.PAN_PCcamera.Controls.Add(Me.TXT_CamPosY)
    Me.PAN_PCcamera.Controls.Add(Me.TXT_CamPosX)
    Me.PAN_PCcamera.Controls.Add(Me.ScrollBar_CamRot)
    Me.PAN_PCcamera.Controls.Add(Me.Label23)
    Me.PAN_PCcamera.Controls.Add(Me.TXT_CameraLayername)
    Me.PAN_PCcamera.Controls.Add(Me.Label10)
    Me.PAN_PCcamera.Controls.Add(Me.Label13)
    Me.PAN_PCcamera.Controls.Add(Me.Label15)
    Me.PAN_PCcamera.Controls.Add(Me.ScrollBar_CamPosZ)
    Me.PAN_PCcamera.Controls.Add(Me.Label14)
    Me.PAN_PCcamera.Controls.Add(Me.Label22)
    Me.PAN_PCcamera.Controls.Add(Me.ScrollBar_CamPosY)
    Me.PAN_PCcamera.Controls.Add(Me.Panel2)
    Me.PAN_PCcamera.Controls.Add(Me.ScrollBar_CamPosX)
    Me.PAN_PCcamera.Controls.Add(Me.CMD_CameraBlock_Insert)
    Me.PAN_PCcamera.Controls.Add(Me.TXT_CameraBlockName)
    Me.PAN_PCcamera.Controls.Add(Me.Label7)
    Me.PAN_PCcamera.Controls.Add(Me.CMD_CameraBlock_Select)
    Me.PAN_PCcamera.Controls.Add(Me.Label8)
    Me.PAN_PCcamera.Controls.Add(Me.TXT_CameraSelectedID)
    Me.PAN_PCcamera.Controls.Add(Me.Label9)
    Me.PAN_PCcamera.Dock = System.Windows.Forms.DockStyle.Top
    Me.PAN_PCcamera.Location = New System.Drawing.Point(0, 111)
    Me.PAN_PCcamera.Name = "PAN_PCcamera"
    Me.PAN_PCcamera.Size = New System.Drawing.Size(513, 194)
    Me.PAN_PCcamera.TabIndex = 77
    '
    'TXT_CamDist
    '
    Me.TXT_CamDist.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TXT_CamDist.Location = New System.Drawing.Point(101, 172)
    Me.TXT_CamDist.Name = "TXT_CamDist"
    Me.TXT_CamDist.Size = New System.Drawing.Size(88, 20)
    Me.TXT_CamDist.TabIndex = 72
    Me.TXT_CamDist.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.TT_Main.SetToolTip(Me.TXT_CamDist, "Abstand/Weitwinkel der Kamera")
    '
    'TXT_CamRot
    '
    Me.TXT_CamRot.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TXT_CamRot.Location = New System.Drawing.Point(101, 151)
    Me.TXT_CamRot.Name = "TXT_CamRot"
    Me.TXT_CamRot.Size = New System.Drawing.Size(88, 20)
    Me.TXT_CamRot.TabIndex = 71
    Me.TXT_CamRot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.TT_Main.SetToolTip(Me.TXT_CamRot, "Kamera Position Z")
    '
    'ScrollBar_CamDist
    '
    Me.ScrollBar_CamDist.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.ScrollBar_CamDist.LargeChange = 100
    Me.ScrollBar_CamDist.Location = New System.Drawing.Point(190, 173)
    Me.ScrollBar_CamDist.Maximum = 10000
    Me.ScrollBar_CamDist.Minimum = 100
    Me.ScrollBar_CamDist.Name = "ScrollBar_CamDist"
    Me.ScrollBar_CamDist.Size = New System.Drawing.Size(322, 18)
    Me.ScrollBar_CamDist.TabIndex = 63
    Me.TT_Main.SetToolTip(Me.ScrollBar_CamDist, "Abstand/Weitwinkel der Kamera")
    Me.ScrollBar_CamDist.Value = 2000
    '
    'Label11
    '
    Me.Label11.Location = New System.Drawing.Point(0, 173)
    Me.Label11.Name = "Label11"
    Me.Label11.Size = New System.Drawing.Size(112, 20)
    Me.Label11.TabIndex = 64
    Me.Label11.Text = "Distance:"
    '
    'TXT_CamPosZ
    '
    Me.TXT_CamPosZ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TXT_CamPosZ.Location = New System.Drawing.Point(101, 130)
    Me.TXT_CamPosZ.Name = "TXT_CamPosZ"
    Me.TXT_CamPosZ.Size = New System.Drawing.Size(88, 20)
    Me.TXT_CamPosZ.TabIndex = 70
    Me.TXT_CamPosZ.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.TT_Main.SetToolTip(Me.TXT_CamPosZ, "Kamera Position Z")
    '
    'TXT_CamPosY
    '
    Me.TXT_CamPosY.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TXT_CamPosY.Location = New System.Drawing.Point(101, 109)
    Me.TXT_CamPosY.Name = "TXT_CamPosY"
    Me.TXT_CamPosY.Size = New System.Drawing.Size(88, 20)
    Me.TXT_CamPosY.TabIndex = 69
    Me.TXT_CamPosY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.TT_Main.SetToolTip(Me.TXT_CamPosY, "Kamera Position Y")
    '
    'TXT_CamPosX
    '
    Me.TXT_CamPosX.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TXT_CamPosX.Location = New System.Drawing.Point(101, 88)
    Me.TXT_CamPosX.Name = "TXT_CamPosX"
    Me.TXT_CamPosX.Size = New System.Drawing.Size(88, 20)
    Me.TXT_CamPosX.TabIndex = 68
    Me.TXT_CamPosX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.TT_Main.SetToolTip(Me.TXT_CamPosX, "Kamera Position X")
    '
    'ScrollBar_CamRot
    '
    Me.ScrollBar_CamRot.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.ScrollBar_CamRot.LargeChange = 225
    Me.ScrollBar_CamRot.Location = New System.Drawing.Point(190, 152)
    Me.ScrollBar_CamRot.Maximum = 3600
    Me.ScrollBar_CamRot.Minimum = -3600
    Me.ScrollBar_CamRot.Name = "ScrollBar_CamRot"
    Me.ScrollBar_CamRot.Size = New System.Drawing.Size(320, 18)
    Me.ScrollBar_CamRot.TabIndex = 61
    Me.TT_Main.SetToolTip(Me.ScrollBar_CamRot, "Rotation der Kamera")
    '
    'Label23
    '
    Me.Label23.Location = New System.Drawing.Point(1, 45)
    Me.Label23.Name = "Label23"
    Me.Label23.Size = New System.Drawing.Size(85, 14)
    Me.Label23.TabIndex = 65
    Me.Label23.Text = "Block-Layer:"
    '
    'TXT_CameraLayername
    '
    Me.TXT_CameraLayername.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.TXT_CameraLayername.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TXT_CameraLayername.Location = New System.Drawing.Point(101, 43)
    Me.TXT_CameraLayername.Name = "TXT_CameraLayername"
    Me.TXT_CameraLayername.Size = New System.Drawing.Size(369, 20)
    Me.TXT_CameraLayername.TabIndex = 64
    Me.TXT_CameraLayername.Text = "TORTERIO_PCT_Camera"
    Me.TT_Main.SetToolTip(Me.TXT_CameraLayername, "Layername für Camerablock-Einfügung." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Wenn leer, dann wird der aktuelle " & _
            "Layer verwendet.")
    '
    'Label10
    '
    Me.Label10.Location = New System.Drawing.Point(0, 153)
    Me.Label10.Name = "Label10"
    Me.Label10.Size = New System.Drawing.Size(95, 14)
    Me.Label10.TabIndex = 62
    Me.Label10.Text = "Rotation:"
    '
    'Label13
    '
    Me.Label13.Location = New System.Drawing.Point(88, 91)
    Me.Label13.Name = "Label13"
    Me.Label13.Size = New System.Drawing.Size(15, 14)
    Me.Label13.TabIndex = 65
    Me.Label13.Text = "X"
    Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'Label15
    '
    Me.Label15.Location = New System.Drawing.Point(88, 132)
    Me.Label15.Name = "Label15"
    Me.Label15.Size = New System.Drawing.Size(15, 14)
    Me.Label15.TabIndex = 67
    Me.Label15.Text = "Z"
    Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'ScrollBar_CamPosZ
    '
    Me.ScrollBar_CamPosZ.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.ScrollBar_CamPosZ.LargeChange = 1000
    Me.ScrollBar_CamPosZ.Location = New System.Drawing.Point(190, 131)
    Me.ScrollBar_CamPosZ.Maximum = 100000
    Me.ScrollBar_CamPosZ.Minimum = -100000
    Me.ScrollBar_CamPosZ.Name = "ScrollBar_CamPosZ"
    Me.ScrollBar_CamPosZ.Size = New System.Drawing.Size(320, 18)
    Me.ScrollBar_CamPosZ.TabIndex = 59
    Me.TT_Main.SetToolTip(Me.ScrollBar_CamPosZ, "Kamera Position Z")
    '
    'Label14
    '
    Me.Label14.Location = New System.Drawing.Point(88, 111)
    Me.Label14.Name = "Label14"
    Me.Label14.Size = New System.Drawing.Size(15, 14)
    Me.Label14.TabIndex = 66
    Me.Label14.Text = "Y"
    Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'Label22
    '
    Me.Label22.BackColor = System.Drawing.SystemColors.ControlDarkDark
    Me.Label22.Dock = System.Windows.Forms.DockStyle.Top
    Me.Label22.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.Label22.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label22.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.Label22.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.Label22.Location = New System.Drawing.Point(0, 3)
    Me.Label22.Margin = New System.Windows.Forms.Padding(0)
    Me.Label22.Name = "Label22"
    Me.Label22.Size = New System.Drawing.Size(513, 18)
    Me.Label22.TabIndex = 63
    Me.Label22.Text = "PC - CAMERA"
    Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'ScrollBar_CamPosY
    '
    Me.ScrollBar_CamPosY.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.ScrollBar_CamPosY.LargeChange = 1000
    Me.ScrollBar_CamPosY.Location = New System.Drawing.Point(190, 110)
    Me.ScrollBar_CamPosY.Maximum = 100000
    Me.ScrollBar_CamPosY.Minimum = -100000
    Me.ScrollBar_CamPosY.Name = "ScrollBar_CamPosY"
    Me.ScrollBar_CamPosY.Size = New System.Drawing.Size(320, 18)
    Me.ScrollBar_CamPosY.TabIndex = 58
    Me.TT_Main.SetToolTip(Me.ScrollBar_CamPosY, "Kamera Position Y")
    '
    'Panel2
    '
    Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel2.Location = New System.Drawing.Point(0, 0)
    Me.Panel2.Name = "Panel2"
    Me.Panel2.Size = New System.Drawing.Size(513, 3)
    Me.Panel2.TabIndex = 62
    '
    'ScrollBar_CamPosX
    '
    Me.ScrollBar_CamPosX.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.ScrollBar_CamPosX.LargeChange = 1000
    Me.ScrollBar_CamPosX.Location = New System.Drawing.Point(190, 89)
    Me.ScrollBar_CamPosX.Maximum = 100000
    Me.ScrollBar_CamPosX.Minimum = -100000
    Me.ScrollBar_CamPosX.Name = "ScrollBar_CamPosX"
    Me.ScrollBar_CamPosX.Size = New System.Drawing.Size(320, 18)
    Me.ScrollBar_CamPosX.TabIndex = 57
    Me.TT_Main.SetToolTip(Me.ScrollBar_CamPosX, "Kamera Position X")
    '
    'CMD_CameraBlock_Insert
    '
    Me.CMD_CameraBlock_Insert.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.CMD_CameraBlock_Insert.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.CMD_CameraBlock_Insert.BackColor = System.Drawing.SystemColors.Control
    Me.CMD_CameraBlock_Insert.FlatAppearance.BorderColor = System.Drawing.Color.Black
    Me.CMD_CameraBlock_Insert.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SkyBlue
    Me.CMD_CameraBlock_Insert.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.CMD_CameraBlock_Insert.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.CMD_CameraBlock_Insert.Location = New System.Drawing.Point(471, 22)
    Me.CMD_CameraBlock_Insert.Name = "CMD_CameraBlock_Insert"
    Me.CMD_CameraBlock_Insert.Size = New System.Drawing.Size(39, 20)
    Me.CMD_CameraBlock_Insert.TabIndex = 54
    Me.CMD_CameraBlock_Insert.Text = "INS"
    Me.TT_Main.SetToolTip(Me.CMD_CameraBlock_Insert, "Neuen Kamerablock einfügen/setzen")
    Me.CMD_CameraBlock_Insert.UseVisualStyleBackColor = False
    '
    'TXT_CameraBlockName
    '
    Me.TXT_CameraBlockName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.TXT_CameraBlockName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TXT_CameraBlockName.Location = New System.Drawing.Point(101, 22)
    Me.TXT_CameraBlockName.Name = "TXT_CameraBlockName"
    Me.TXT_CameraBlockName.Size = New System.Drawing.Size(369, 20)
    Me.TXT_CameraBlockName.TabIndex = 51
    Me.TXT_CameraBlockName.Text = "Symbols\TelreNia\TORTERIO_Camera.dwg"
    Me.TT_Main.SetToolTip(Me.TXT_CameraBlockName, "Blockname, der für das Einfügen des Kamerablocks" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "zu verwenden ist." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Pfad bezie" & _
            "ht sich relativ auf das TORTERIOAcadAppsBaseNET Verzeichnis.")
    '
    'Label7
    '
    Me.Label7.Location = New System.Drawing.Point(0, 25)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(85, 14)
    Me.Label7.TabIndex = 52
    Me.Label7.Text = "Block:"
    '
    'CMD_CameraBlock_Select
    '
    Me.CMD_CameraBlock_Select.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.CMD_CameraBlock_Select.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.CMD_CameraBlock_Select.BackColor = System.Drawing.SystemColors.Control
    Me.CMD_CameraBlock_Select.FlatAppearance.BorderColor = System.Drawing.Color.Black
    Me.CMD_CameraBlock_Select.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SkyBlue
    Me.CMD_CameraBlock_Select.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.CMD_CameraBlock_Select.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.CMD_CameraBlock_Select.Location = New System.Drawing.Point(471, 64)
    Me.CMD_CameraBlock_Select.Name = "CMD_CameraBlock_Select"
    Me.CMD_CameraBlock_Select.Size = New System.Drawing.Size(39, 20)
    Me.CMD_CameraBlock_Select.TabIndex = 53
    Me.CMD_CameraBlock_Select.Text = "SEL"
    Me.TT_Main.SetToolTip(Me.CMD_CameraBlock_Select, "Selektieren der aktuellen Kamera " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(des Blocks der aktuellen Kamera)")
    Me.CMD_CameraBlock_Select.UseVisualStyleBackColor = False
    '
    'Label8
    '
    Me.Label8.Location = New System.Drawing.Point(0, 67)
    Me.Label8.Name = "Label8"
    Me.Label8.Size = New System.Drawing.Size(84, 14)
    Me.Label8.TabIndex = 56
    Me.Label8.Text = "Camera - ID:"
    '
    'TXT_CameraSelectedID
    '
    Me.TXT_CameraSelectedID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.TXT_CameraSelectedID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TXT_CameraSelectedID.Enabled = False
    Me.TXT_CameraSelectedID.Location = New System.Drawing.Point(101, 64)
    Me.TXT_CameraSelectedID.Name = "TXT_CameraSelectedID"
    Me.TXT_CameraSelectedID.Size = New System.Drawing.Size(369, 20)
    Me.TXT_CameraSelectedID.TabIndex = 55
    Me.TT_Main.SetToolTip(Me.TXT_CameraSelectedID, "ID der Kamera, für welche die aktuelle Ansicht aktualisiert wird")
    '
    'Label9
    '
    Me.Label9.Location = New System.Drawing.Point(0, 91)
    Me.Label9.Name = "Label9"
    Me.Label9.Size = New System.Drawing.Size(94, 14)
    Me.Label9.TabIndex = 60
    Me.Label9.Text = "Camera Location:"
    '
    'PAN_PCinsert
    '
    Me.PAN_PCinsert.Controls.Add(Me.TXT_PointCloudID)
    Me.PAN_PCinsert.Controls.Add(Me.Label18)
    Me.PAN_PCinsert.Controls.Add(Me.CMD_PointCloudSelect)
    Me.PAN_PCinsert.Controls.Add(Me.Label12)
    Me.PAN_PCinsert.Controls.Add(Me.PAN_Dist02)
    Me.PAN_PCinsert.Dock = System.Windows.Forms.DockStyle.Top
    Me.PAN_PCinsert.Location = New System.Drawing.Point(0, 66)
    Me.PAN_PCinsert.Name = "PAN_PCinsert"
    Me.PAN_PCinsert.Size = New System.Drawing.Size(513, 45)
    Me.PAN_PCinsert.TabIndex = 76
    '
    'TXT_PointCloudID
    '
    Me.TXT_PointCloudID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.TXT_PointCloudID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TXT_PointCloudID.Enabled = False
    Me.TXT_PointCloudID.Location = New System.Drawing.Point(101, 22)
    Me.TXT_PointCloudID.Name = "TXT_PointCloudID"
    Me.TXT_PointCloudID.Size = New System.Drawing.Size(369, 20)
    Me.TXT_PointCloudID.TabIndex = 58
    Me.TT_Main.SetToolTip(Me.TXT_PointCloudID, "Selektierte Punktwolke")
    '
    'Label18
    '
    Me.Label18.BackColor = System.Drawing.SystemColors.ControlDarkDark
    Me.Label18.Dock = System.Windows.Forms.DockStyle.Top
    Me.Label18.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.Label18.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.Label18.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.Label18.Location = New System.Drawing.Point(0, 3)
    Me.Label18.Margin = New System.Windows.Forms.Padding(0)
    Me.Label18.Name = "Label18"
    Me.Label18.Size = New System.Drawing.Size(513, 18)
    Me.Label18.TabIndex = 29
    Me.Label18.Text = "PC - SELECT"
    Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'CMD_PointCloudSelect
    '
    Me.CMD_PointCloudSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.CMD_PointCloudSelect.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.CMD_PointCloudSelect.BackColor = System.Drawing.SystemColors.Control
    Me.CMD_PointCloudSelect.FlatAppearance.BorderColor = System.Drawing.Color.Black
    Me.CMD_PointCloudSelect.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SkyBlue
    Me.CMD_PointCloudSelect.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.CMD_PointCloudSelect.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.CMD_PointCloudSelect.Location = New System.Drawing.Point(471, 22)
    Me.CMD_PointCloudSelect.Name = "CMD_PointCloudSelect"
    Me.CMD_PointCloudSelect.Size = New System.Drawing.Size(39, 20)
    Me.CMD_PointCloudSelect.TabIndex = 57
    Me.CMD_PointCloudSelect.Text = "SEL"
    Me.TT_Main.SetToolTip(Me.CMD_PointCloudSelect, "Punktwolke selecktieren")
    Me.CMD_PointCloudSelect.UseVisualStyleBackColor = False
    '
    'Label12
    '
    Me.Label12.Location = New System.Drawing.Point(0, 25)
    Me.Label12.Name = "Label12"
    Me.Label12.Size = New System.Drawing.Size(85, 14)
    Me.Label12.TabIndex = 59
    Me.Label12.Text = "PointCloud - ID:"
    '
    'PAN_Dist02
    '
    Me.PAN_Dist02.Dock = System.Windows.Forms.DockStyle.Top
    Me.PAN_Dist02.Location = New System.Drawing.Point(0, 0)
    Me.PAN_Dist02.Name = "PAN_Dist02"
    Me.PAN_Dist02.Size = New System.Drawing.Size(513, 3)
    Me.PAN_Dist02.TabIndex = 60
    '
    'PAN_PCSelect
    '
    Me.PAN_PCSelect.BackColor = System.Drawing.SystemColors.ControlDark
    Me.PAN_PCSelect.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.PAN_PCSelect.Controls.Add(Me.Label24)
    Me.PAN_PCSelect.Controls.Add(Me.TXT_PointCloud_LayerName)
    Me.PAN_PCSelect.Controls.Add(Me.CMD_PointCloudInsert)
    Me.PAN_PCSelect.Controls.Add(Me.CMD_PointCloud_Select)
    Me.PAN_PCSelect.Controls.Add(Me.TXT_PointCloud_FullFileName)
    Me.PAN_PCSelect.Controls.Add(Me.Label6)
    Me.PAN_PCSelect.Controls.Add(Me.L_SettingsCaption)
    Me.PAN_PCSelect.Controls.Add(Me.PAN_Dist01)
    Me.PAN_PCSelect.Dock = System.Windows.Forms.DockStyle.Top
    Me.PAN_PCSelect.Location = New System.Drawing.Point(0, 0)
    Me.PAN_PCSelect.Name = "PAN_PCSelect"
    Me.PAN_PCSelect.Size = New System.Drawing.Size(513, 66)
    Me.PAN_PCSelect.TabIndex = 1
    '
    'Label24
    '
    Me.Label24.Location = New System.Drawing.Point(0, 45)
    Me.Label24.Name = "Label24"
    Me.Label24.Size = New System.Drawing.Size(94, 14)
    Me.Label24.TabIndex = 80
    Me.Label24.Text = "PointCloud-Layer:"
    '
    'TXT_PointCloud_LayerName
    '
    Me.TXT_PointCloud_LayerName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.TXT_PointCloud_LayerName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TXT_PointCloud_LayerName.Location = New System.Drawing.Point(100, 43)
    Me.TXT_PointCloud_LayerName.Name = "TXT_PointCloud_LayerName"
    Me.TXT_PointCloud_LayerName.Size = New System.Drawing.Size(369, 20)
    Me.TXT_PointCloud_LayerName.TabIndex = 79
    Me.TXT_PointCloud_LayerName.Text = "TORTERIO_PCT_Punktwolke"
    Me.TT_Main.SetToolTip(Me.TXT_PointCloud_LayerName, "Layername für Punktwolken-Einfügung." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Wenn leer, dann wird der aktuelle Layer " & _
            "verwendet.")
    '
    'CMD_PointCloudInsert
    '
    Me.CMD_PointCloudInsert.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.CMD_PointCloudInsert.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.CMD_PointCloudInsert.BackColor = System.Drawing.SystemColors.Control
    Me.CMD_PointCloudInsert.FlatAppearance.BorderColor = System.Drawing.Color.Black
    Me.CMD_PointCloudInsert.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SkyBlue
    Me.CMD_PointCloudInsert.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.CMD_PointCloudInsert.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.CMD_PointCloudInsert.Location = New System.Drawing.Point(470, 22)
    Me.CMD_PointCloudInsert.Name = "CMD_PointCloudInsert"
    Me.CMD_PointCloudInsert.Size = New System.Drawing.Size(39, 20)
    Me.CMD_PointCloudInsert.TabIndex = 42
    Me.CMD_PointCloudInsert.Text = "INS"
    Me.TT_Main.SetToolTip(Me.CMD_PointCloudInsert, "Gewählte Punktwolkendatei einfügen")
    Me.CMD_PointCloudInsert.UseVisualStyleBackColor = False
    '
    'CMD_PointCloud_Select
    '
    Me.CMD_PointCloud_Select.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.CMD_PointCloud_Select.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.CMD_PointCloud_Select.BackColor = System.Drawing.SystemColors.Control
    Me.CMD_PointCloud_Select.FlatAppearance.BorderColor = System.Drawing.Color.Black
    Me.CMD_PointCloud_Select.FlatAppearance.MouseOverBackColor = System.Drawing.Color.SkyBlue
    Me.CMD_PointCloud_Select.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.CMD_PointCloud_Select.Image = CType(resources.GetObject("CMD_PointCloud_Select.Image"), System.Drawing.Image)
    Me.CMD_PointCloud_Select.Location = New System.Drawing.Point(437, 22)
    Me.CMD_PointCloud_Select.Name = "CMD_PointCloud_Select"
    Me.CMD_PointCloud_Select.Size = New System.Drawing.Size(32, 20)
    Me.CMD_PointCloud_Select.TabIndex = 41
    Me.TT_Main.SetToolTip(Me.CMD_PointCloud_Select, "Punktwolkendatei auswählen zum Einfügen")
    Me.CMD_PointCloud_Select.UseVisualStyleBackColor = False
    '
    'TXT_PointCloud_FullFileName
    '
    Me.TXT_PointCloud_FullFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.TXT_PointCloud_FullFileName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.TXT_PointCloud_FullFileName.Location = New System.Drawing.Point(100, 22)
    Me.TXT_PointCloud_FullFileName.Name = "TXT_PointCloud_FullFileName"
    Me.TXT_PointCloud_FullFileName.Size = New System.Drawing.Size(336, 20)
    Me.TXT_PointCloud_FullFileName.TabIndex = 39
    Me.TT_Main.SetToolTip(Me.TXT_PointCloud_FullFileName, "Punktwolkendatei (Name/Pfad) für Einfügung" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Aktuell nur in AutoCAD verfügbar, in " & _
            "BricsCAD bitte manuell auswählen mittels klick auf ""INS""")
    '
    'Label6
    '
    Me.Label6.Location = New System.Drawing.Point(0, 25)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(83, 14)
    Me.Label6.TabIndex = 40
    Me.Label6.Text = "PointCloud:"
    '
    'L_SettingsCaption
    '
    Me.L_SettingsCaption.BackColor = System.Drawing.SystemColors.ControlDarkDark
    Me.L_SettingsCaption.Dock = System.Windows.Forms.DockStyle.Top
    Me.L_SettingsCaption.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.L_SettingsCaption.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.L_SettingsCaption.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.L_SettingsCaption.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.L_SettingsCaption.Location = New System.Drawing.Point(0, 3)
    Me.L_SettingsCaption.Margin = New System.Windows.Forms.Padding(0)
    Me.L_SettingsCaption.Name = "L_SettingsCaption"
    Me.L_SettingsCaption.Size = New System.Drawing.Size(511, 18)
    Me.L_SettingsCaption.TabIndex = 28
    Me.L_SettingsCaption.Text = "PC - INSERT"
    Me.L_SettingsCaption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'PAN_Dist01
    '
    Me.PAN_Dist01.Dock = System.Windows.Forms.DockStyle.Top
    Me.PAN_Dist01.Location = New System.Drawing.Point(0, 0)
    Me.PAN_Dist01.Name = "PAN_Dist01"
    Me.PAN_Dist01.Size = New System.Drawing.Size(511, 3)
    Me.PAN_Dist01.TabIndex = 78
    '
    'UC_PointCloudControl
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.Controls.Add(Me.Panel1)
    Me.Name = "UC_PointCloudControl"
    Me.Size = New System.Drawing.Size(515, 785)
    Me.Panel1.ResumeLayout(False)
    Me.Panel5.ResumeLayout(False)
    Me.Panel5.PerformLayout()
    Me.Panel3.ResumeLayout(False)
    Me.Panel3.PerformLayout()
    Me.PAN_PCcrop.ResumeLayout(False)
    Me.PAN_PCcrop.PerformLayout()
    Me.PAN_PCcamera.ResumeLayout(False)
    Me.PAN_PCcamera.PerformLayout()
    Me.PAN_PCinsert.ResumeLayout(False)
    Me.PAN_PCinsert.PerformLayout()
    Me.PAN_PCSelect.ResumeLayout(False)
    Me.PAN_PCSelect.PerformLayout()
    Me.ResumeLayout(False)

End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents PAN_PCcrop As Panel
    Friend WithEvents PAN_PCSelect As Panel
    Friend WithEvents CMD_PointCloud_Select As Button
    Friend WithEvents TXT_PointCloud_FullFileName As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents L_SettingsCaption As Label
    Friend WithEvents CMD_PointCloudInsert As Button
    Friend WithEvents ScrollBar_CropYMin As HScrollBar
    Friend WithEvents ScrollBar_CropYMax As HScrollBar
    Friend WithEvents ScrollBar_CropZMin As HScrollBar
    Friend WithEvents ScrollBar_CropXMax As HScrollBar
    Friend WithEvents ScrollBar_CropXMin As HScrollBar
    Friend WithEvents PAN_Dist4 As Panel
    Friend WithEvents Panel5 As Panel
    Friend WithEvents CMD_CameraBlock_Insert As Button
    Friend WithEvents CMD_CameraBlock_Select As Button
    Friend WithEvents TXT_CameraBlockName As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents PAN_Dist3 As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents TXT_CameraSelectedID As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents ScrollBar_CamPosZ As HScrollBar
    Friend WithEvents ScrollBar_CamPosY As HScrollBar
    Friend WithEvents ScrollBar_CamPosX As HScrollBar
    Friend WithEvents ScrollBar_CamRot As HScrollBar
    Friend WithEvents Label10 As Label
    Friend WithEvents ScrollBar_CamDist As HScrollBar
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents TXT_PointCloudID As TextBox
    Friend WithEvents CMD_PointCloudSelect As Button
    Friend WithEvents Label13 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents CMD_PCDrawFunctions_SetElevation As Button
    Friend WithEvents TXT_Elevation As TextBox
    Friend WithEvents TXT_PCDrawFunctions_PolylineLayer As TextBox
    Friend WithEvents CMD_PCDrawFunctions_Polyline As Button
    Friend WithEvents TXT_PCDrawFunctions_BlockLayer As TextBox
    Friend WithEvents CMD_PCDrawFunctions_Block As Button
    Friend WithEvents TT_Main As ToolTip
    Friend WithEvents PAN_PCinsert As Panel
    Friend WithEvents Label18 As Label
    Friend WithEvents PAN_Dist01 As Panel
    Friend WithEvents PAN_Dist03 As Panel
    Friend WithEvents PAN_Dist02 As Panel
    Friend WithEvents Label19 As Label
    Friend WithEvents ScrollBar_CropZDelta As HScrollBar
    Friend WithEvents Label20 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents TXT_PCcrop_Zdelta As TextBox
    Friend WithEvents TXT_PCcrop_Zmin As TextBox
    Friend WithEvents PAN_PCcamera As Panel
    Friend WithEvents Label22 As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label23 As Label
    Friend WithEvents TXT_CameraLayername As TextBox
    Friend WithEvents Label24 As Label
    Friend WithEvents TXT_PointCloud_LayerName As TextBox
    Friend WithEvents TXT_CamPosX As TextBox
    Friend WithEvents TXT_CamPosZ As TextBox
    Friend WithEvents TXT_CamPosY As TextBox
    Friend WithEvents TXT_CamRot As TextBox
    Friend WithEvents TXT_CamDist As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Panel6 As Panel
    Friend WithEvents TXT_PCcrop_Ymax As TextBox
    Friend WithEvents TXT_PCcrop_Ymin As TextBox
    Friend WithEvents TXT_PCcrop_Xmax As TextBox
    Friend WithEvents TXT_PCcrop_Xmin As TextBox
End Class
