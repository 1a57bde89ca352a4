<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ButtonSettings1 As devDept.Eyeshot.ButtonSettings = New devDept.Eyeshot.ButtonSettings(28, 5, 4, System.Drawing.Color.Gray)
        Dim DisplayModeSettingsFlat1 As devDept.Eyeshot.DisplayModeSettingsFlat = New devDept.Eyeshot.DisplayModeSettingsFlat(True, devDept.Eyeshot.edgeColorMethodType.SingleColor, System.Drawing.Color.Black, 1.0!, 2.0!, devDept.Eyeshot.silhouettesDrawingType.Never, False, devDept.Eyeshot.flatColorMethodType.EntityColor)
        Dim HiddenLinesSettings1 As devDept.Eyeshot.HiddenLinesSettings = New devDept.Eyeshot.HiddenLinesSettings(False, devDept.Eyeshot.hiddenLinesColorMethodType.SingleColor, True, devDept.Eyeshot.edgeColorMethodType.SingleColor, 2.0!, 1.0!, 1.0!, 1.0!, False, devDept.Eyeshot.silhouettesDrawingType.Never, False, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Gray, CType(13107US, UShort), devDept.Eyeshot.edgeColorMethodType.SingleColor, System.Drawing.Color.White)
        Dim LightSettings1 As devDept.Graphics.LightSettings = New devDept.Graphics.LightSettings(New devDept.Geometry.Vector3D(-1.0R, -0.5R, 0.0R), System.Drawing.Color.Gray, System.Drawing.Color.FromArgb(CType(CType(115, Byte), Integer), CType(CType(115, Byte), Integer), CType(CType(115, Byte), Integer)), True, True, False, devDept.Graphics.lightType.Directional, New devDept.Geometry.Point3D(0.0R, 0.0R, 0.0R), 0.7853981633974483R, 0.0R, 1.0R, 0.0R, 0.0R)
        Dim CancelToolBarButton1 As devDept.Eyeshot.CancelToolBarButton = New devDept.Eyeshot.CancelToolBarButton("Cancel", devDept.Eyeshot.ToolBarButton.styleType.ToggleButton, True, True)
        Dim ProgressBar1 As devDept.Eyeshot.ProgressBar = New devDept.Eyeshot.ProgressBar(devDept.Eyeshot.ProgressBar.styleType.Circular, 0, "Idle", System.Drawing.Color.Black, System.Drawing.Color.Transparent, System.Drawing.Color.White, 1.0R, False, CancelToolBarButton1, True)
        Dim DisplayModeSettingsRendered1 As devDept.Eyeshot.DisplayModeSettingsRendered = New devDept.Eyeshot.DisplayModeSettingsRendered(False, devDept.Eyeshot.edgeColorMethodType.EntityColor, System.Drawing.Color.Black, 0.0!, 2.0!, devDept.Eyeshot.silhouettesDrawingType.Never, False, devDept.Graphics.shadowType.Realistic, Nothing, False, True, 0.3!, devDept.Graphics.realisticShadowQualityType.High)
        Dim DisplayModeSettingsShaded1 As devDept.Eyeshot.DisplayModeSettingsShaded = New devDept.Eyeshot.DisplayModeSettingsShaded(True, devDept.Eyeshot.edgeColorMethodType.EntityColor, System.Drawing.Color.Black, 2.0!, 2.0!, devDept.Eyeshot.silhouettesDrawingType.Never, False, devDept.Graphics.shadowType.Planar)
        Dim BackgroundSettings1 As devDept.Graphics.BackgroundSettings = New devDept.Graphics.BackgroundSettings(devDept.Graphics.backgroundStyleType.CubicGradient, System.Drawing.Color.White, System.Drawing.Color.White, System.Drawing.Color.Silver, 0.75R, Nothing, devDept.Graphics.colorThemeType.Auto, 0.3R)
        Dim Camera1 As devDept.Eyeshot.Camera = New devDept.Eyeshot.Camera(New devDept.Geometry.Point3D(0.0R, 0.0R, 50.0R), 600.0R, New devDept.Geometry.Quaternion(0.08682408883346517R, 0.15038373318043533R, 0.492403876506104R, 0.8528685319524434R), devDept.Graphics.projectionType.Orthographic, 50.0R, 4.9099998850597695R, False, 0.001R)
        Dim ZoomWindowToolBarButton1 As devDept.Eyeshot.ZoomWindowToolBarButton = New devDept.Eyeshot.ZoomWindowToolBarButton("Zoom Window", devDept.Eyeshot.ToolBarButton.styleType.ToggleButton, True, True)
        Dim ZoomToolBarButton1 As devDept.Eyeshot.ZoomToolBarButton = New devDept.Eyeshot.ZoomToolBarButton("Zoom", devDept.Eyeshot.ToolBarButton.styleType.ToggleButton, True, True)
        Dim PanToolBarButton1 As devDept.Eyeshot.PanToolBarButton = New devDept.Eyeshot.PanToolBarButton("Pan", devDept.Eyeshot.ToolBarButton.styleType.ToggleButton, True, True)
        Dim RotateToolBarButton1 As devDept.Eyeshot.RotateToolBarButton = New devDept.Eyeshot.RotateToolBarButton("Rotate", devDept.Eyeshot.ToolBarButton.styleType.ToggleButton, True, True)
        Dim ZoomFitToolBarButton1 As devDept.Eyeshot.ZoomFitToolBarButton = New devDept.Eyeshot.ZoomFitToolBarButton("Zoom Fit", devDept.Eyeshot.ToolBarButton.styleType.PushButton, True, True)
        Dim ToolBar1 As devDept.Eyeshot.ToolBar = New devDept.Eyeshot.ToolBar(devDept.Eyeshot.ToolBar.positionType.HorizontalTopCenter, True, New devDept.Eyeshot.ToolBarButton() {CType(ZoomWindowToolBarButton1, devDept.Eyeshot.ToolBarButton), CType(ZoomToolBarButton1, devDept.Eyeshot.ToolBarButton), CType(PanToolBarButton1, devDept.Eyeshot.ToolBarButton), CType(RotateToolBarButton1, devDept.Eyeshot.ToolBarButton), CType(ZoomFitToolBarButton1, devDept.Eyeshot.ToolBarButton)})
        Dim Grid1 As devDept.Eyeshot.Grid = New devDept.Eyeshot.Grid(CType(New devDept.Geometry.Point3D(-100.0R, -100.0R, 0.0R), devDept.Geometry.Point2D), CType(New devDept.Geometry.Point3D(100.0R, 100.0R, 0.0R), devDept.Geometry.Point2D), 5.0R, New devDept.Geometry.Plane(New devDept.Geometry.Point3D(0.0R, 0.0R, 0.0R), New devDept.Geometry.Vector3D(0.0R, 0.0R, 1.0R)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer)), False, False, False, False, 10, 100, 5, System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer)), System.Drawing.Color.Transparent, False)
        Dim RotateSettings1 As devDept.Eyeshot.RotateSettings = New devDept.Eyeshot.RotateSettings(New devDept.Eyeshot.MouseButton(devDept.Eyeshot.mouseButtonsZPR.None, devDept.Eyeshot.modifierKeys.None), 10.0R, True, 1.0R, devDept.Eyeshot.rotationType.Turntable, devDept.Eyeshot.rotationCenterType.CursorLocation, New devDept.Geometry.Point3D(0.0R, 0.0R, 0.0R), False)
        Dim ZoomSettings1 As devDept.Eyeshot.ZoomSettings = New devDept.Eyeshot.ZoomSettings(New devDept.Eyeshot.MouseButton(devDept.Eyeshot.mouseButtonsZPR.Middle, devDept.Eyeshot.modifierKeys.Shift), 25, True, devDept.Eyeshot.zoomStyleType.ViewportCenter, False, 1.0R, System.Drawing.Color.DeepSkyBlue, devDept.Eyeshot.Camera.perspectiveFitType.Quick, False, 10)
        Dim PanSettings1 As devDept.Eyeshot.PanSettings = New devDept.Eyeshot.PanSettings(New devDept.Eyeshot.MouseButton(devDept.Eyeshot.mouseButtonsZPR.Middle, devDept.Eyeshot.modifierKeys.None), 25, True)
        Dim NavigationSettings1 As devDept.Eyeshot.NavigationSettings = New devDept.Eyeshot.NavigationSettings(devDept.Eyeshot.Camera.navigationType.Examine, New devDept.Eyeshot.MouseButton(devDept.Eyeshot.mouseButtonsZPR.Left, devDept.Eyeshot.modifierKeys.None), New devDept.Geometry.Point3D(-1000.0R, -1000.0R, -1000.0R), New devDept.Geometry.Point3D(1000.0R, 1000.0R, 1000.0R), 8.0R, 50.0R, 50.0R)
        Dim SavedViewsManager1 As devDept.Eyeshot.Viewport.SavedViewsManager = New devDept.Eyeshot.Viewport.SavedViewsManager(8)
        Dim Viewport1 As devDept.Eyeshot.Viewport = New devDept.Eyeshot.Viewport(New System.Drawing.Point(0, 0), New System.Drawing.Size(314, 491), BackgroundSettings1, Camera1, New devDept.Eyeshot.ToolBar() {ToolBar1}, devDept.Eyeshot.displayType.Rendered, True, False, False, False, New devDept.Eyeshot.Grid() {Grid1}, False, RotateSettings1, ZoomSettings1, PanSettings1, NavigationSettings1, SavedViewsManager1, devDept.Eyeshot.viewType.Trimetric)
        Dim CoordinateSystemIcon1 As devDept.Eyeshot.CoordinateSystemIcon = New devDept.Eyeshot.CoordinateSystemIcon(System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer)), System.Drawing.Color.OrangeRed, "Origin", "X", "Y", "Z", False, devDept.Eyeshot.coordinateSystemPositionType.BottomLeft, 37, True)
        Dim OriginSymbol1 As devDept.Eyeshot.OriginSymbol = New devDept.Eyeshot.OriginSymbol(10, devDept.Eyeshot.originSymbolStyleType.Standard, System.Drawing.Color.Black, System.Drawing.Color.Red, System.Drawing.Color.Green, System.Drawing.Color.Blue, "Origin", "X", "Y", "Z", False, Nothing, True)
        Dim ViewCubeIcon1 As devDept.Eyeshot.ViewCubeIcon = New devDept.Eyeshot.ViewCubeIcon(devDept.Eyeshot.coordinateSystemPositionType.TopRight, True, System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(147, Byte), Integer)), True, "FRONT", "BACK", "LEFT", "RIGHT", "TOP", "BOTTOM", System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), "S"c, "N"c, "W"c, "E"c, False, System.Drawing.Color.White, System.Drawing.Color.Black, 100, True, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True)
        Dim DisplayModeSettings1 As devDept.Eyeshot.DisplayModeSettings = New devDept.Eyeshot.DisplayModeSettings(True, devDept.Eyeshot.edgeColorMethodType.EntityColor, System.Drawing.Color.Black, 2.0!, 2.0!, devDept.Eyeshot.silhouettesDrawingType.Never, False)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.ctxMain = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DisplayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisplayModeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenderedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShadedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WireframeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HiddenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FlatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ReflectionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GreyScaleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.SymbolChangeRequestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.DetachWindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LayersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnableHardwareAccelerationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmrFollow = New System.Windows.Forms.Timer(Me.components)
        Me.tmrFind = New System.Windows.Forms.Timer(Me.components)
        Me.ctxHidden = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SetMaterialToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnableStopwatchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GenerateImagesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.OpenLogFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenCatalogReadLogFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.OpenByPartNumberToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenByFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.vp = New devDept.Eyeshot.ViewportLayout()
        Me.ctxMain.SuspendLayout()
        Me.ctxHidden.SuspendLayout()
        CType(Me.vp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ctxMain
        '
        Me.ctxMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DisplayToolStripMenuItem, Me.DisplayModeToolStripMenuItem, Me.ToolStripSeparator3, Me.SaveImageToolStripMenuItem, Me.ToolStripSeparator5, Me.SymbolChangeRequestToolStripMenuItem, Me.ToolStripSeparator2, Me.DetachWindowToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.ctxMain.Name = "ContextMenuStrip1"
        Me.ctxMain.Size = New System.Drawing.Size(204, 154)
        '
        'DisplayToolStripMenuItem
        '
        Me.DisplayToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DToolStripMenuItem, Me.DToolStripMenuItem1})
        Me.DisplayToolStripMenuItem.Name = "DisplayToolStripMenuItem"
        Me.DisplayToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.DisplayToolStripMenuItem.Text = "Display"
        '
        'DToolStripMenuItem
        '
        Me.DToolStripMenuItem.Checked = True
        Me.DToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.DToolStripMenuItem.Name = "DToolStripMenuItem"
        Me.DToolStripMenuItem.Size = New System.Drawing.Size(88, 22)
        Me.DToolStripMenuItem.Text = "3D"
        '
        'DToolStripMenuItem1
        '
        Me.DToolStripMenuItem1.Name = "DToolStripMenuItem1"
        Me.DToolStripMenuItem1.Size = New System.Drawing.Size(88, 22)
        Me.DToolStripMenuItem1.Text = "2D"
        '
        'DisplayModeToolStripMenuItem
        '
        Me.DisplayModeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RenderedToolStripMenuItem, Me.ShadedToolStripMenuItem, Me.WireframeToolStripMenuItem, Me.HiddenToolStripMenuItem, Me.FlatToolStripMenuItem, Me.ToolStripSeparator1, Me.ReflectionsToolStripMenuItem, Me.GreyScaleToolStripMenuItem})
        Me.DisplayModeToolStripMenuItem.Name = "DisplayModeToolStripMenuItem"
        Me.DisplayModeToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.DisplayModeToolStripMenuItem.Text = "Display Mode"
        '
        'RenderedToolStripMenuItem
        '
        Me.RenderedToolStripMenuItem.Checked = True
        Me.RenderedToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.RenderedToolStripMenuItem.Name = "RenderedToolStripMenuItem"
        Me.RenderedToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.RenderedToolStripMenuItem.Text = "Rendered"
        '
        'ShadedToolStripMenuItem
        '
        Me.ShadedToolStripMenuItem.Name = "ShadedToolStripMenuItem"
        Me.ShadedToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.ShadedToolStripMenuItem.Text = "Shaded"
        '
        'WireframeToolStripMenuItem
        '
        Me.WireframeToolStripMenuItem.Name = "WireframeToolStripMenuItem"
        Me.WireframeToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.WireframeToolStripMenuItem.Text = "Wireframe"
        '
        'HiddenToolStripMenuItem
        '
        Me.HiddenToolStripMenuItem.Name = "HiddenToolStripMenuItem"
        Me.HiddenToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.HiddenToolStripMenuItem.Text = "Hidden"
        '
        'FlatToolStripMenuItem
        '
        Me.FlatToolStripMenuItem.Name = "FlatToolStripMenuItem"
        Me.FlatToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.FlatToolStripMenuItem.Text = "Flat"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(129, 6)
        '
        'ReflectionsToolStripMenuItem
        '
        Me.ReflectionsToolStripMenuItem.CheckOnClick = True
        Me.ReflectionsToolStripMenuItem.Name = "ReflectionsToolStripMenuItem"
        Me.ReflectionsToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.ReflectionsToolStripMenuItem.Text = "Reflections"
        '
        'GreyScaleToolStripMenuItem
        '
        Me.GreyScaleToolStripMenuItem.CheckOnClick = True
        Me.GreyScaleToolStripMenuItem.Name = "GreyScaleToolStripMenuItem"
        Me.GreyScaleToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.GreyScaleToolStripMenuItem.Text = "Greyscale"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(200, 6)
        '
        'SaveImageToolStripMenuItem
        '
        Me.SaveImageToolStripMenuItem.Name = "SaveImageToolStripMenuItem"
        Me.SaveImageToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.SaveImageToolStripMenuItem.Text = "Save Image"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(200, 6)
        '
        'SymbolChangeRequestToolStripMenuItem
        '
        Me.SymbolChangeRequestToolStripMenuItem.Name = "SymbolChangeRequestToolStripMenuItem"
        Me.SymbolChangeRequestToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.SymbolChangeRequestToolStripMenuItem.Text = "Symbol Change Request"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(200, 6)
        '
        'DetachWindowToolStripMenuItem
        '
        Me.DetachWindowToolStripMenuItem.Name = "DetachWindowToolStripMenuItem"
        Me.DetachWindowToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.DetachWindowToolStripMenuItem.Text = "Detach Window"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'LayersToolStripMenuItem
        '
        Me.LayersToolStripMenuItem.Name = "LayersToolStripMenuItem"
        Me.LayersToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.LayersToolStripMenuItem.Text = "Layers"
        '
        'EnableHardwareAccelerationToolStripMenuItem
        '
        Me.EnableHardwareAccelerationToolStripMenuItem.Checked = True
        Me.EnableHardwareAccelerationToolStripMenuItem.CheckOnClick = True
        Me.EnableHardwareAccelerationToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.EnableHardwareAccelerationToolStripMenuItem.Name = "EnableHardwareAccelerationToolStripMenuItem"
        Me.EnableHardwareAccelerationToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.EnableHardwareAccelerationToolStripMenuItem.Text = "Hardware Acceleration"
        '
        'tmrFollow
        '
        Me.tmrFollow.Interval = 1
        '
        'tmrFind
        '
        Me.tmrFind.Interval = 1
        '
        'ctxHidden
        '
        Me.ctxHidden.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetMaterialToolStripMenuItem1, Me.EnableStopwatchToolStripMenuItem, Me.EnableHardwareAccelerationToolStripMenuItem, Me.LayersToolStripMenuItem, Me.InfoToolStripMenuItem, Me.GenerateImagesToolStripMenuItem, Me.ToolStripSeparator8, Me.ToolStripMenuItem1, Me.ToolStripSeparator4, Me.OpenLogFileToolStripMenuItem, Me.OpenCatalogReadLogFileToolStripMenuItem, Me.ToolStripSeparator6, Me.OpenByPartNumberToolStripMenuItem, Me.OpenByFileToolStripMenuItem, Me.ToolStripSeparator7, Me.ExitToolStripMenuItem1})
        Me.ctxHidden.Name = "ctxHidden"
        Me.ctxHidden.Size = New System.Drawing.Size(210, 292)
        '
        'SetMaterialToolStripMenuItem1
        '
        Me.SetMaterialToolStripMenuItem1.Name = "SetMaterialToolStripMenuItem1"
        Me.SetMaterialToolStripMenuItem1.Size = New System.Drawing.Size(209, 22)
        Me.SetMaterialToolStripMenuItem1.Text = "Set Material"
        '
        'EnableStopwatchToolStripMenuItem
        '
        Me.EnableStopwatchToolStripMenuItem.Checked = True
        Me.EnableStopwatchToolStripMenuItem.CheckOnClick = True
        Me.EnableStopwatchToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.EnableStopwatchToolStripMenuItem.Name = "EnableStopwatchToolStripMenuItem"
        Me.EnableStopwatchToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.EnableStopwatchToolStripMenuItem.Text = "Enable Stopwatch"
        '
        'InfoToolStripMenuItem
        '
        Me.InfoToolStripMenuItem.Name = "InfoToolStripMenuItem"
        Me.InfoToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.InfoToolStripMenuItem.Text = "Part Info"
        '
        'GenerateImagesToolStripMenuItem
        '
        Me.GenerateImagesToolStripMenuItem.Name = "GenerateImagesToolStripMenuItem"
        Me.GenerateImagesToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.GenerateImagesToolStripMenuItem.Text = "Generate Images"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(206, 6)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(209, 22)
        Me.ToolStripMenuItem1.Text = "Export as WebGL"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(206, 6)
        '
        'OpenLogFileToolStripMenuItem
        '
        Me.OpenLogFileToolStripMenuItem.Name = "OpenLogFileToolStripMenuItem"
        Me.OpenLogFileToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.OpenLogFileToolStripMenuItem.Text = "Open Part Preview Log"
        '
        'OpenCatalogReadLogFileToolStripMenuItem
        '
        Me.OpenCatalogReadLogFileToolStripMenuItem.Name = "OpenCatalogReadLogFileToolStripMenuItem"
        Me.OpenCatalogReadLogFileToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.OpenCatalogReadLogFileToolStripMenuItem.Text = "Open Catalog Reader Log"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(206, 6)
        '
        'OpenByPartNumberToolStripMenuItem
        '
        Me.OpenByPartNumberToolStripMenuItem.Name = "OpenByPartNumberToolStripMenuItem"
        Me.OpenByPartNumberToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.OpenByPartNumberToolStripMenuItem.Text = "Open by Part Number"
        '
        'OpenByFileToolStripMenuItem
        '
        Me.OpenByFileToolStripMenuItem.Name = "OpenByFileToolStripMenuItem"
        Me.OpenByFileToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.OpenByFileToolStripMenuItem.Text = "Open by File"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(206, 6)
        '
        'ExitToolStripMenuItem1
        '
        Me.ExitToolStripMenuItem1.Name = "ExitToolStripMenuItem1"
        Me.ExitToolStripMenuItem1.Size = New System.Drawing.Size(209, 22)
        Me.ExitToolStripMenuItem1.Text = "Exit"
        '
        'vp
        '
        Me.vp.AntiAliasing = True
        Me.vp.AntiAliasingSamples = devDept.Graphics.antialiasingSamplesNumberType.x16
        Me.vp.AskForAntiAliasing = True
        Me.vp.ButtonStyle = ButtonSettings1
        Me.vp.ContextMenuStrip = Me.ctxMain
        Me.vp.Cursor = System.Windows.Forms.Cursors.Default
        Me.vp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.vp.Flat = DisplayModeSettingsFlat1
        Me.vp.HiddenLines = HiddenLinesSettings1
        LightSettings1.LinearAttenuation = 0.0R
        Me.vp.Light2 = LightSettings1
        Me.vp.Location = New System.Drawing.Point(0, 0)
        Me.vp.Name = "vp"
        Me.vp.ProgressBar = ProgressBar1
        Me.vp.Rendered = DisplayModeSettingsRendered1
        Me.vp.Shaded = DisplayModeSettingsShaded1
        Me.vp.Size = New System.Drawing.Size(314, 491)
        Me.vp.TabIndex = 1
        Me.vp.Text = "vp"
        Me.vp.Units = devDept.Geometry.linearUnitsType.Inches
        Me.vp.ViewportBorder = New devDept.Eyeshot.BorderSettings(System.Drawing.Color.FromArgb(CType(CType(130, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(130, Byte), Integer)), 0, False)
        CoordinateSystemIcon1.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Viewport1.CoordinateSystemIcon = CoordinateSystemIcon1
        OriginSymbol1.LabelFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Viewport1.OriginSymbol = OriginSymbol1
        Viewport1.ViewCubeIcon = ViewCubeIcon1
        Me.vp.Viewports.Add(Viewport1)
        Me.vp.Wireframe = DisplayModeSettings1
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(314, 491)
        Me.ContextMenuStrip = Me.ctxHidden
        Me.ControlBox = False
        Me.Controls.Add(Me.vp)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(330, 507)
        Me.Name = "frmMain"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Part Preview"
        Me.TopMost = True
        Me.ctxMain.ResumeLayout(False)
        Me.ctxHidden.ResumeLayout(False)
        CType(Me.vp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ctxMain As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DisplayModeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenderedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShadedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WireframeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HiddenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LayersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveImageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DetachWindowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmrFollow As System.Windows.Forms.Timer
    Friend WithEvents tmrFind As System.Windows.Forms.Timer
    Friend WithEvents ctxHidden As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SetMaterialToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OpenByPartNumberToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ReflectionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisplayToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FlatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnableStopwatchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SymbolChangeRequestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EnableHardwareAccelerationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GreyScaleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InfoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenLogFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OpenCatalogReadLogFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GenerateImagesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents vp As devDept.Eyeshot.ViewportLayout
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenByFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator

End Class
