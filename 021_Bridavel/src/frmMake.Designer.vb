Partial Class frmMake
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMake))
        Dim CancelToolBarButton139 As devDept.Eyeshot.Control.CancelToolBarButton = New devDept.Eyeshot.Control.CancelToolBarButton("Cancel", CType(2, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim ProgressBar139 As devDept.Eyeshot.Control.ProgressBar = New devDept.Eyeshot.Control.ProgressBar(CType(2, devDept.Eyeshot.Control.ProgressBar.styleType), 0, "Idle", System.Drawing.Color.Black, System.Drawing.Color.Transparent, System.Drawing.Color.Green, 1.0R, True, CancelToolBarButton139, False, 0.1R, 0.333R, True)
        Dim BackgroundSettings1 As devDept.Eyeshot.Control.BackgroundSettings = New devDept.Eyeshot.Control.BackgroundSettings(CType(2, devDept.Graphics.backgroundStyleType), System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer)), System.Drawing.Color.DodgerBlue, System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(163, Byte), Integer), CType(CType(210, Byte), Integer)), 0.75R, Nothing, CType(0, devDept.Eyeshot.colorThemeType), 0.33000000000000001R)
        Dim Camera2 As devDept.Eyeshot.Camera = New devDept.Eyeshot.Camera(New devDept.Geometry.Point3D(0.0R, 0.0R, 45.0R), 380.0R, New devDept.Geometry.Quaternion(0.018434349666532526R, 0.039532590434972078R, 0.4222160228000619R, 0.90544518284475429R), CType(1, devDept.Eyeshot.projectionType), 40.0R, 3.8000002195565741R, False, 0.001R)
        Dim HomeToolBarButton186 As devDept.Eyeshot.Control.HomeToolBarButton = New devDept.Eyeshot.Control.HomeToolBarButton("Home", CType(1, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim MagnifyingGlassToolBarButton38 As devDept.Eyeshot.Control.MagnifyingGlassToolBarButton = New devDept.Eyeshot.Control.MagnifyingGlassToolBarButton("Magnifying Glass", CType(2, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim ZoomWindowToolBarButton67 As devDept.Eyeshot.Control.ZoomWindowToolBarButton = New devDept.Eyeshot.Control.ZoomWindowToolBarButton("Zoom Window", CType(2, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim ZoomToolBarButton36 As devDept.Eyeshot.Control.ZoomToolBarButton = New devDept.Eyeshot.Control.ZoomToolBarButton("Zoom", CType(2, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim PanToolBarButton25 As devDept.Eyeshot.Control.PanToolBarButton = New devDept.Eyeshot.Control.PanToolBarButton("Pan", CType(2, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim RotateToolBarButton26 As devDept.Eyeshot.Control.RotateToolBarButton = New devDept.Eyeshot.Control.RotateToolBarButton("Rotate", CType(2, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim ZoomFitToolBarButton11 As devDept.Eyeshot.Control.ZoomFitToolBarButton = New devDept.Eyeshot.Control.ZoomFitToolBarButton("Zoom Fit", CType(1, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim ToolBar39 As devDept.Eyeshot.Control.ToolBar = New devDept.Eyeshot.Control.ToolBar(CType(1, devDept.Eyeshot.Control.ToolBar.positionType), True, New devDept.Eyeshot.Control.ToolBarButton() {HomeToolBarButton186, MagnifyingGlassToolBarButton38, ZoomWindowToolBarButton67, ZoomToolBarButton36, PanToolBarButton25, RotateToolBarButton26, ZoomFitToolBarButton11}, 5, 0, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), 0.0R, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), 0.0R)
        Dim Legend1 As devDept.Eyeshot.Control.Legend = New devDept.Eyeshot.Control.Legend(0.0R, 100.0R, "Title", "Subtitle", New System.Drawing.Point(24, 24), New System.Drawing.Size(10, 30), True, False, False, "{0:+0.###;-0.###;0}", System.Drawing.Color.Transparent, System.Drawing.Color.Black, System.Drawing.Color.Black, Nothing, Nothing, New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(127, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))}, True, False)
        Dim Histogram1 As devDept.Eyeshot.Control.Histogram = New devDept.Eyeshot.Control.Histogram(30, 80, "Title", System.Drawing.Color.Blue, System.Drawing.Color.Gray, System.Drawing.Color.Black, System.Drawing.Color.Red, System.Drawing.Color.LightYellow, False, True, False, "{0:+0.###;-0.###;0}")
        Dim Grid1 As devDept.Eyeshot.Control.Grid = New devDept.Eyeshot.Control.Grid(New devDept.Geometry.Point3D(-100.0R, -100.0R, 0.0R), New devDept.Geometry.Point3D(100.0R, 100.0R, 0.0R), 10.0R, New devDept.Geometry.Plane(New devDept.Geometry.Point3D(0.0R, 0.0R, 0.0R), New devDept.Geometry.Vector3D(1.0R, 0.0R, 0.0R), New devDept.Geometry.Vector3D(0.0R, 1.0R, 0.0R)), System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), False, True, False, False, 10, 100, 10, System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer)), System.Drawing.Color.Transparent, False, System.Drawing.Color.FromArgb(CType(CType(12, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)))
        Dim OriginSymbol1 As devDept.Eyeshot.Control.OriginSymbol = New devDept.Eyeshot.Control.OriginSymbol(10, CType(0, devDept.Eyeshot.Control.originSymbolStyleType), New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte)), System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Red, System.Drawing.Color.Green, System.Drawing.Color.Blue, "Origin", "X", "Y", "Z", True, Nothing, False)
        Dim RotateSettings10 As devDept.Eyeshot.Control.RotateSettings = New devDept.Eyeshot.Control.RotateSettings(New devDept.Eyeshot.Control.MouseButton(CType(4194304, devDept.Eyeshot.Control.mouseButtonsZPR), CType(0, devDept.Eyeshot.Control.modifierKeys)), 10.0R, True, 1.0R, CType(0, devDept.Eyeshot.rotationType), CType(1, devDept.Eyeshot.rotationCenterType), New devDept.Geometry.Point3D(0.0R, 0.0R, 0.0R), False)
        Dim ZoomSettings13 As devDept.Eyeshot.Control.ZoomSettings = New devDept.Eyeshot.Control.ZoomSettings(New devDept.Eyeshot.Control.MouseButton(CType(4194304, devDept.Eyeshot.Control.mouseButtonsZPR), CType(65536, devDept.Eyeshot.Control.modifierKeys)), 25, True, CType(1, devDept.Eyeshot.zoomStyleType), False, 1.0R, System.Drawing.Color.Empty, CType(1, devDept.Eyeshot.Camera.perspectiveFitType), False, 10, True)
        Dim PanSettings7 As devDept.Eyeshot.Control.PanSettings = New devDept.Eyeshot.Control.PanSettings(New devDept.Eyeshot.Control.MouseButton(CType(4194304, devDept.Eyeshot.Control.mouseButtonsZPR), CType(131072, devDept.Eyeshot.Control.modifierKeys)), 25, True)
        Dim NavigationSettings2 As devDept.Eyeshot.Control.NavigationSettings = New devDept.Eyeshot.Control.NavigationSettings(CType(0, devDept.Eyeshot.Camera.navigationType), New devDept.Eyeshot.Control.MouseButton(CType(1048576, devDept.Eyeshot.Control.mouseButtonsZPR), CType(0, devDept.Eyeshot.Control.modifierKeys)), New devDept.Geometry.Point3D(-1000.0R, -1000.0R, -1000.0R), New devDept.Geometry.Point3D(1000.0R, 1000.0R, 1000.0R), 8.0R, 50.0R, 50.0R)
        Dim CoordinateSystemIcon1 As devDept.Eyeshot.Control.CoordinateSystemIcon = New devDept.Eyeshot.Control.CoordinateSystemIcon(New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte)), System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer)), System.Drawing.Color.OrangeRed, "Origin", "X", "Y", "Z", True, CType(2, devDept.Eyeshot.Control.coordinateSystemPositionType), 37, Nothing, False)
        Dim ViewCubeIcon139 As devDept.Eyeshot.Control.ViewCubeIcon = New devDept.Eyeshot.Control.ViewCubeIcon(CType(1, devDept.Eyeshot.Control.coordinateSystemPositionType), True, System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(255, Byte), Integer)), True, "FRONT", "BACK", "LEFT", "RIGHT", "TOP", "BOTTOM", System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), "S"c, "N"c, "W"c, "E"c, True, Nothing, System.Drawing.Color.White, System.Drawing.Color.Black, 120, True, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, New devDept.Geometry.Quaternion(0.0R, 0.0R, 0.0R, 1.0R), True)
        Dim ScaleBar1 As devDept.Eyeshot.Control.ScaleBar = New devDept.Eyeshot.Control.ScaleBar()
        Dim Viewport264 As devDept.Eyeshot.Control.Viewport = New devDept.Eyeshot.Control.Viewport(New System.Drawing.Point(0, 0), New System.Drawing.Size(444, 380), BackgroundSettings1, Camera2, New devDept.Eyeshot.Control.ToolBar() {ToolBar39}, New devDept.Eyeshot.Control.Legend() {Legend1}, Histogram1, CType(2, devDept.Eyeshot.displayType), True, False, False, New devDept.Eyeshot.Control.Grid() {Grid1}, New devDept.Eyeshot.Control.OriginSymbol() {OriginSymbol1}, False, RotateSettings10, ZoomSettings13, PanSettings7, NavigationSettings2, CoordinateSystemIcon1, ViewCubeIcon139, CType(8, devDept.Eyeshot.viewType), ScaleBar1)
        Dim CancelToolBarButton138 As devDept.Eyeshot.Control.CancelToolBarButton = New devDept.Eyeshot.Control.CancelToolBarButton("Cancel", CType(2, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim ProgressBar138 As devDept.Eyeshot.Control.ProgressBar = New devDept.Eyeshot.Control.ProgressBar(CType(2, devDept.Eyeshot.Control.ProgressBar.styleType), 0, "Idle", System.Drawing.Color.Black, System.Drawing.Color.Transparent, System.Drawing.Color.Green, 1.0R, True, CancelToolBarButton138, False, 0.1R, 0.333R, True)
        Dim ShortcutKeysSettings4 As devDept.Eyeshot.Control.ShortcutKeysSettings = New devDept.Eyeshot.Control.ShortcutKeysSettings(System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys), System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None)
        Dim BackgroundSettings2 As devDept.Eyeshot.Control.BackgroundSettings = New devDept.Eyeshot.Control.BackgroundSettings(CType(2, devDept.Graphics.backgroundStyleType), System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer)), System.Drawing.Color.DodgerBlue, System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(163, Byte), Integer), CType(CType(210, Byte), Integer)), 0.75R, Nothing, CType(0, devDept.Eyeshot.colorThemeType), 0.33000000000000001R)
        Dim Camera679 As devDept.Eyeshot.Camera = New devDept.Eyeshot.Camera(New devDept.Geometry.Point3D(0.0R, 0.0R, 45.0R), 380.0R, New devDept.Geometry.Quaternion(0.018434349666532526R, 0.039532590434972078R, 0.4222160228000619R, 0.90544518284475429R), CType(1, devDept.Eyeshot.projectionType), 40.0R, 6.1700011754661262R, False, 0.001R)
        Dim ZoomFitToolBarButton10 As devDept.Eyeshot.Control.ZoomFitToolBarButton = New devDept.Eyeshot.Control.ZoomFitToolBarButton("Zoom Fit", CType(1, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim ToolBar38 As devDept.Eyeshot.Control.ToolBar = New devDept.Eyeshot.Control.ToolBar(CType(1, devDept.Eyeshot.Control.ToolBar.positionType), True, New devDept.Eyeshot.Control.ToolBarButton() {ZoomFitToolBarButton10}, 5, 0, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), 0.0R, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), 0.0R)
        Dim Legend2 As devDept.Eyeshot.Control.Legend = New devDept.Eyeshot.Control.Legend(0.0R, 100.0R, "Title", "Subtitle", New System.Drawing.Point(24, 24), New System.Drawing.Size(10, 30), True, False, False, "{0:+0.###;-0.###;0}", System.Drawing.Color.Transparent, System.Drawing.Color.Black, System.Drawing.Color.Black, Nothing, Nothing, New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(127, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))}, True, False)
        Dim Histogram2 As devDept.Eyeshot.Control.Histogram = New devDept.Eyeshot.Control.Histogram(30, 80, "Title", System.Drawing.Color.Blue, System.Drawing.Color.Gray, System.Drawing.Color.Black, System.Drawing.Color.Red, System.Drawing.Color.LightYellow, False, True, False, "{0:+0.###;-0.###;0}")
        Dim Grid10 As devDept.Eyeshot.Control.Grid = New devDept.Eyeshot.Control.Grid(New devDept.Geometry.Point3D(-100.0R, -100.0R, 0.0R), New devDept.Geometry.Point3D(100.0R, 100.0R, 0.0R), 10.0R, New devDept.Geometry.Plane(New devDept.Geometry.Point3D(0.0R, 0.0R, 0.0R), New devDept.Geometry.Vector3D(1.0R, 0.0R, 0.0R), New devDept.Geometry.Vector3D(0.0R, 1.0R, 0.0R)), System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), False, True, False, False, 10, 100, 10, System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer)), System.Drawing.Color.Transparent, False, System.Drawing.Color.FromArgb(CType(CType(12, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)))
        Dim OriginSymbol10 As devDept.Eyeshot.Control.OriginSymbol = New devDept.Eyeshot.Control.OriginSymbol(10, CType(0, devDept.Eyeshot.Control.originSymbolStyleType), New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte)), System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Red, System.Drawing.Color.Green, System.Drawing.Color.Blue, "Origin", "X", "Y", "Z", True, Nothing, False)
        Dim RotateSettings11 As devDept.Eyeshot.Control.RotateSettings = New devDept.Eyeshot.Control.RotateSettings(New devDept.Eyeshot.Control.MouseButton(CType(4194304, devDept.Eyeshot.Control.mouseButtonsZPR), CType(0, devDept.Eyeshot.Control.modifierKeys)), 10.0R, True, 1.0R, CType(0, devDept.Eyeshot.rotationType), CType(1, devDept.Eyeshot.rotationCenterType), New devDept.Geometry.Point3D(0.0R, 0.0R, 0.0R), False)
        Dim ZoomSettings14 As devDept.Eyeshot.Control.ZoomSettings = New devDept.Eyeshot.Control.ZoomSettings(New devDept.Eyeshot.Control.MouseButton(CType(4194304, devDept.Eyeshot.Control.mouseButtonsZPR), CType(65536, devDept.Eyeshot.Control.modifierKeys)), 25, True, CType(1, devDept.Eyeshot.zoomStyleType), False, 1.0R, System.Drawing.Color.Empty, CType(1, devDept.Eyeshot.Camera.perspectiveFitType), False, 10, True)
        Dim PanSettings8 As devDept.Eyeshot.Control.PanSettings = New devDept.Eyeshot.Control.PanSettings(New devDept.Eyeshot.Control.MouseButton(CType(4194304, devDept.Eyeshot.Control.mouseButtonsZPR), CType(131072, devDept.Eyeshot.Control.modifierKeys)), 25, True)
        Dim NavigationSettings3 As devDept.Eyeshot.Control.NavigationSettings = New devDept.Eyeshot.Control.NavigationSettings(CType(0, devDept.Eyeshot.Camera.navigationType), New devDept.Eyeshot.Control.MouseButton(CType(1048576, devDept.Eyeshot.Control.mouseButtonsZPR), CType(0, devDept.Eyeshot.Control.modifierKeys)), New devDept.Geometry.Point3D(-1000.0R, -1000.0R, -1000.0R), New devDept.Geometry.Point3D(1000.0R, 1000.0R, 1000.0R), 8.0R, 50.0R, 50.0R)
        Dim CoordinateSystemIcon10 As devDept.Eyeshot.Control.CoordinateSystemIcon = New devDept.Eyeshot.Control.CoordinateSystemIcon(New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte)), System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer)), System.Drawing.Color.OrangeRed, "Origin", "X", "Y", "Z", True, CType(2, devDept.Eyeshot.Control.coordinateSystemPositionType), 37, Nothing, False)
        Dim ViewCubeIcon764 As devDept.Eyeshot.Control.ViewCubeIcon = New devDept.Eyeshot.Control.ViewCubeIcon(CType(1, devDept.Eyeshot.Control.coordinateSystemPositionType), True, System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(255, Byte), Integer)), True, "FRONT", "BACK", "LEFT", "RIGHT", "TOP", "BOTTOM", System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), "S"c, "N"c, "W"c, "E"c, True, Nothing, System.Drawing.Color.White, System.Drawing.Color.Black, 120, True, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, New devDept.Geometry.Quaternion(0.0R, 0.0R, 0.0R, 1.0R), True)
        Dim ScaleBar10 As devDept.Eyeshot.Control.ScaleBar = New devDept.Eyeshot.Control.ScaleBar()
        Dim Viewport763 As devDept.Eyeshot.Control.Viewport = New devDept.Eyeshot.Control.Viewport(New System.Drawing.Point(0, 0), New System.Drawing.Size(868, 617), BackgroundSettings2, Camera679, New devDept.Eyeshot.Control.ToolBar() {ToolBar38}, New devDept.Eyeshot.Control.Legend() {Legend2}, Histogram2, CType(2, devDept.Eyeshot.displayType), True, False, False, New devDept.Eyeshot.Control.Grid() {Grid10}, New devDept.Eyeshot.Control.OriginSymbol() {OriginSymbol10}, False, RotateSettings11, ZoomSettings14, PanSettings8, NavigationSettings3, CoordinateSystemIcon10, ViewCubeIcon764, CType(8, devDept.Eyeshot.viewType), ScaleBar10)
        Me._MainMenu = New System.Windows.Forms.MenuStrip()
        Me.mnFile = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubFile_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubFile_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me._mnSubFile_3 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubFile_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnDisp = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubDisp_3 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubDisp_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnLayer = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubLayer_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubLayer_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubLayer_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubLayer_3 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubLayer_4 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubLayer_5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubHelp_3 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubHelp_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubHelp_1 = New System.Windows.Forms.ToolStripSeparator()
        Me._mnSubHelp_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tlbMake = New System.Windows.Forms.ToolStrip()
        Me._tlsb_Save = New System.Windows.Forms.ToolStripButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.LabelFsize = New System.Windows.Forms.Label()
        Me.RemoveHistryBtn = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.OpenHistoryBtn = New System.Windows.Forms.Button()
        Me.SaveHistoryBtn = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me._list_History = New System.Windows.Forms.ListBox()
        Me.AssemblyTreeViewEx1 = New devDept.CustomControls.AssemblyTreeViewEx()
        Me.Model2 = New Bridavel.WindowsApplication1.MyModel()
        Me.Model1 = New Bridavel.WindowsApplication1.MyModel()
        Me._btn_Colli = New System.Windows.Forms.Button()
        Me._cmb_Colli = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me._txtDistanceMark = New System.Windows.Forms.TextBox()
        Me._txtMarkZ2 = New System.Windows.Forms.TextBox()
        Me._txtMarkZ = New System.Windows.Forms.TextBox()
        Me._txtMarkY2 = New System.Windows.Forms.TextBox()
        Me._txtMarkY = New System.Windows.Forms.TextBox()
        Me._txtMarkX2 = New System.Windows.Forms.TextBox()
        Me._txtMarkX = New System.Windows.Forms.TextBox()
        Me._txtTag = New System.Windows.Forms.TextBox()
        Me.alphaCombo = New System.Windows.Forms.ComboBox()
        Me.LayerCombo = New System.Windows.Forms.ComboBox()
        Me.ColorLabel = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me._btnTag = New System.Windows.Forms.Button()
        Me._btn_bulk_layer = New System.Windows.Forms.Button()
        Me._btn_bulk_color = New System.Windows.Forms.Button()
        Me.dg = New System.Windows.Forms.DataGridView()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.SaveTimer = New System.Windows.Forms.Timer(Me.components)
        Me._menu_RightClick = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me._ContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem_ADD = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem_COPY = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_CUT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_PASTE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_DEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_UNDO = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_SUVDIV = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem_TORCH = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_POSLAYOUT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_EDITBOX = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_SIMPLE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_MERGE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem_VISIBLE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_UNVISIBLE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem_GROUP = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_UNGROUP = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem_MARKEDIT = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_MARKDEL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem_STL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem_EXPAND = New System.Windows.Forms.ToolStripMenuItem()
        Me.PDF3Dファイル出力ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me._ContextMenu2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMItem_MidPoint = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMItem_CirclePoint = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMItem_MarkEditor = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMItem_DeletMark = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMItem_DeletAllMark = New System.Windows.Forms.ToolStripMenuItem()
        Me._MainMenu.SuspendLayout()
        Me.tlbMake.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Model2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Model1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._ContextMenu.SuspendLayout()
        Me._ContextMenu2.SuspendLayout()
        Me.SuspendLayout()
        '
        '_MainMenu
        '
        Me._MainMenu.BackColor = System.Drawing.SystemColors.ControlLight
        Me._MainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnFile, Me.mnDisp, Me.mnLayer, Me.mnHelp})
        Me._MainMenu.Location = New System.Drawing.Point(0, 0)
        Me._MainMenu.Name = "_MainMenu"
        Me._MainMenu.Size = New System.Drawing.Size(1351, 24)
        Me._MainMenu.TabIndex = 7
        '
        'mnFile
        '
        Me.mnFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._mnSubFile_0, Me._mnSubFile_2, Me.ToolStripSeparator8, Me._mnSubFile_3, Me._mnSubFile_1})
        Me.mnFile.Name = "mnFile"
        Me.mnFile.Size = New System.Drawing.Size(43, 20)
        Me.mnFile.Text = "ﾌｧｲﾙ"
        '
        '_mnSubFile_0
        '
        Me._mnSubFile_0.Name = "_mnSubFile_0"
        Me._mnSubFile_0.Size = New System.Drawing.Size(282, 22)
        Me._mnSubFile_0.Text = "新規作成"
        '
        '_mnSubFile_2
        '
        Me._mnSubFile_2.Name = "_mnSubFile_2"
        Me._mnSubFile_2.Size = New System.Drawing.Size(282, 22)
        Me._mnSubFile_2.Text = "トーチワーク事前干渉チェックモデル新規作成"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(279, 6)
        '
        '_mnSubFile_3
        '
        Me._mnSubFile_3.Name = "_mnSubFile_3"
        Me._mnSubFile_3.Size = New System.Drawing.Size(282, 22)
        Me._mnSubFile_3.Text = "名前を付けて保存"
        '
        '_mnSubFile_1
        '
        Me._mnSubFile_1.Name = "_mnSubFile_1"
        Me._mnSubFile_1.Size = New System.Drawing.Size(282, 22)
        Me._mnSubFile_1.Text = "名前を付けて保存(干渉領域拡張)"
        '
        'mnDisp
        '
        Me.mnDisp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._mnSubDisp_3, Me._mnSubDisp_1})
        Me.mnDisp.Name = "mnDisp"
        Me.mnDisp.Size = New System.Drawing.Size(43, 20)
        Me.mnDisp.Text = "表示"
        '
        '_mnSubDisp_3
        '
        Me._mnSubDisp_3.Enabled = False
        Me._mnSubDisp_3.Name = "_mnSubDisp_3"
        Me._mnSubDisp_3.Size = New System.Drawing.Size(116, 22)
        Me._mnSubDisp_3.Text = "ﾌﾟﾚﾋﾞｭｰ"
        Me._mnSubDisp_3.Visible = False
        '
        '_mnSubDisp_1
        '
        Me._mnSubDisp_1.Name = "_mnSubDisp_1"
        Me._mnSubDisp_1.Size = New System.Drawing.Size(116, 22)
        Me._mnSubDisp_1.Text = "Setting"
        '
        'mnLayer
        '
        Me.mnLayer.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._mnSubLayer_0, Me._mnSubLayer_1, Me._mnSubLayer_2, Me._mnSubLayer_3, Me._mnSubLayer_4, Me._mnSubLayer_5})
        Me.mnLayer.Name = "mnLayer"
        Me.mnLayer.Size = New System.Drawing.Size(43, 20)
        Me.mnLayer.Text = "ﾚｲﾔｰ"
        '
        '_mnSubLayer_0
        '
        Me._mnSubLayer_0.Checked = True
        Me._mnSubLayer_0.CheckOnClick = True
        Me._mnSubLayer_0.CheckState = System.Windows.Forms.CheckState.Checked
        Me._mnSubLayer_0.MergeIndex = 0
        Me._mnSubLayer_0.Name = "_mnSubLayer_0"
        Me._mnSubLayer_0.Size = New System.Drawing.Size(108, 22)
        Me._mnSubLayer_0.Text = "Layer1"
        '
        '_mnSubLayer_1
        '
        Me._mnSubLayer_1.Checked = True
        Me._mnSubLayer_1.CheckOnClick = True
        Me._mnSubLayer_1.CheckState = System.Windows.Forms.CheckState.Checked
        Me._mnSubLayer_1.MergeIndex = 1
        Me._mnSubLayer_1.Name = "_mnSubLayer_1"
        Me._mnSubLayer_1.Size = New System.Drawing.Size(108, 22)
        Me._mnSubLayer_1.Text = "Layer2"
        '
        '_mnSubLayer_2
        '
        Me._mnSubLayer_2.Checked = True
        Me._mnSubLayer_2.CheckOnClick = True
        Me._mnSubLayer_2.CheckState = System.Windows.Forms.CheckState.Checked
        Me._mnSubLayer_2.MergeIndex = 2
        Me._mnSubLayer_2.Name = "_mnSubLayer_2"
        Me._mnSubLayer_2.Size = New System.Drawing.Size(108, 22)
        Me._mnSubLayer_2.Text = "Layer3"
        '
        '_mnSubLayer_3
        '
        Me._mnSubLayer_3.Checked = True
        Me._mnSubLayer_3.CheckOnClick = True
        Me._mnSubLayer_3.CheckState = System.Windows.Forms.CheckState.Checked
        Me._mnSubLayer_3.MergeIndex = 3
        Me._mnSubLayer_3.Name = "_mnSubLayer_3"
        Me._mnSubLayer_3.Size = New System.Drawing.Size(108, 22)
        Me._mnSubLayer_3.Text = "Layer4"
        '
        '_mnSubLayer_4
        '
        Me._mnSubLayer_4.Checked = True
        Me._mnSubLayer_4.CheckOnClick = True
        Me._mnSubLayer_4.CheckState = System.Windows.Forms.CheckState.Checked
        Me._mnSubLayer_4.MergeIndex = 4
        Me._mnSubLayer_4.Name = "_mnSubLayer_4"
        Me._mnSubLayer_4.Size = New System.Drawing.Size(108, 22)
        Me._mnSubLayer_4.Text = "Layer5"
        '
        '_mnSubLayer_5
        '
        Me._mnSubLayer_5.Checked = True
        Me._mnSubLayer_5.CheckOnClick = True
        Me._mnSubLayer_5.CheckState = System.Windows.Forms.CheckState.Checked
        Me._mnSubLayer_5.MergeIndex = 5
        Me._mnSubLayer_5.Name = "_mnSubLayer_5"
        Me._mnSubLayer_5.Size = New System.Drawing.Size(108, 22)
        Me._mnSubLayer_5.Text = "Layer6"
        '
        'mnHelp
        '
        Me.mnHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._mnSubHelp_3, Me._mnSubHelp_0, Me._mnSubHelp_1, Me._mnSubHelp_2})
        Me.mnHelp.Name = "mnHelp"
        Me.mnHelp.Size = New System.Drawing.Size(43, 20)
        Me.mnHelp.Text = "ﾍﾙﾌﾟ"
        '
        '_mnSubHelp_3
        '
        Me._mnSubHelp_3.Name = "_mnSubHelp_3"
        Me._mnSubHelp_3.Size = New System.Drawing.Size(140, 22)
        Me._mnSubHelp_3.Text = "ｼｮｰﾄｶｯﾄ一覧"
        '
        '_mnSubHelp_0
        '
        Me._mnSubHelp_0.Name = "_mnSubHelp_0"
        Me._mnSubHelp_0.Size = New System.Drawing.Size(140, 22)
        Me._mnSubHelp_0.Text = "ﾍﾙﾌﾟ"
        '
        '_mnSubHelp_1
        '
        Me._mnSubHelp_1.Name = "_mnSubHelp_1"
        Me._mnSubHelp_1.Size = New System.Drawing.Size(137, 6)
        '
        '_mnSubHelp_2
        '
        Me._mnSubHelp_2.Name = "_mnSubHelp_2"
        Me._mnSubHelp_2.Size = New System.Drawing.Size(140, 22)
        Me._mnSubHelp_2.Text = "ﾊﾞｰｼﾞｮﾝ情報"
        '
        'tlbMake
        '
        Me.tlbMake.BackColor = System.Drawing.SystemColors.ControlLight
        Me.tlbMake.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._tlsb_Save})
        Me.tlbMake.Location = New System.Drawing.Point(0, 24)
        Me.tlbMake.Name = "tlbMake"
        Me.tlbMake.Size = New System.Drawing.Size(1351, 29)
        Me.tlbMake.TabIndex = 8
        '
        '_tlsb_Save
        '
        Me._tlsb_Save.AutoSize = False
        Me._tlsb_Save.Image = CType(resources.GetObject("_tlsb_Save.Image"), System.Drawing.Image)
        Me._tlsb_Save.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me._tlsb_Save.Name = "_tlsb_Save"
        Me._tlsb_Save.Size = New System.Drawing.Size(27, 26)
        Me._tlsb_Save.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 1
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.InitialDelay = 1
        Me.ToolTip1.ReshowDelay = 0
        Me.ToolTip1.ShowAlways = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 53)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me._btn_Colli)
        Me.SplitContainer1.Panel2.Controls.Add(Me._cmb_Colli)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label10)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label6)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label8)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label9)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label5)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label4)
        Me.SplitContainer1.Panel2.Controls.Add(Me._txtDistanceMark)
        Me.SplitContainer1.Panel2.Controls.Add(Me._txtMarkZ2)
        Me.SplitContainer1.Panel2.Controls.Add(Me._txtMarkZ)
        Me.SplitContainer1.Panel2.Controls.Add(Me._txtMarkY2)
        Me.SplitContainer1.Panel2.Controls.Add(Me._txtMarkY)
        Me.SplitContainer1.Panel2.Controls.Add(Me._txtMarkX2)
        Me.SplitContainer1.Panel2.Controls.Add(Me._txtMarkX)
        Me.SplitContainer1.Panel2.Controls.Add(Me._txtTag)
        Me.SplitContainer1.Panel2.Controls.Add(Me.alphaCombo)
        Me.SplitContainer1.Panel2.Controls.Add(Me.LayerCombo)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ColorLabel)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label3)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel2.Controls.Add(Me._btnTag)
        Me.SplitContainer1.Panel2.Controls.Add(Me._btn_bulk_layer)
        Me.SplitContainer1.Panel2.Controls.Add(Me._btn_bulk_color)
        Me.SplitContainer1.Panel2.Controls.Add(Me.dg)
        Me.SplitContainer1.Size = New System.Drawing.Size(1351, 791)
        Me.SplitContainer1.SplitterDistance = 621
        Me.SplitContainer1.TabIndex = 9
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.LabelFsize)
        Me.SplitContainer2.Panel1.Controls.Add(Me.RemoveHistryBtn)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label7)
        Me.SplitContainer2.Panel1.Controls.Add(Me.OpenHistoryBtn)
        Me.SplitContainer2.Panel1.Controls.Add(Me.SaveHistoryBtn)
        Me.SplitContainer2.Panel1.Controls.Add(Me.PictureBox1)
        Me.SplitContainer2.Panel1.Controls.Add(Me._list_History)
        Me.SplitContainer2.Panel1.Controls.Add(Me.AssemblyTreeViewEx1)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.Model2)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Model1)
        Me.SplitContainer2.Size = New System.Drawing.Size(1347, 617)
        Me.SplitContainer2.SplitterDistance = 475
        Me.SplitContainer2.TabIndex = 0
        '
        'LabelFsize
        '
        Me.LabelFsize.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelFsize.AutoSize = True
        Me.LabelFsize.Location = New System.Drawing.Point(95, 407)
        Me.LabelFsize.Name = "LabelFsize"
        Me.LabelFsize.Size = New System.Drawing.Size(34, 12)
        Me.LabelFsize.TabIndex = 102
        Me.LabelFsize.Text = "--MB"
        '
        'RemoveHistryBtn
        '
        Me.RemoveHistryBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RemoveHistryBtn.Location = New System.Drawing.Point(4, 451)
        Me.RemoveHistryBtn.Name = "RemoveHistryBtn"
        Me.RemoveHistryBtn.Size = New System.Drawing.Size(126, 23)
        Me.RemoveHistryBtn.TabIndex = 101
        Me.RemoveHistryBtn.Text = "履歴を削除"
        Me.RemoveHistryBtn.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 407)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(58, 12)
        Me.Label7.TabIndex = 100
        Me.Label7.Text = "履歴サイズ"
        '
        'OpenHistoryBtn
        '
        Me.OpenHistoryBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OpenHistoryBtn.Location = New System.Drawing.Point(31, 588)
        Me.OpenHistoryBtn.Name = "OpenHistoryBtn"
        Me.OpenHistoryBtn.Size = New System.Drawing.Size(96, 23)
        Me.OpenHistoryBtn.TabIndex = 99
        Me.OpenHistoryBtn.Text = "履歴フォルダ開く"
        Me.OpenHistoryBtn.UseVisualStyleBackColor = True
        Me.OpenHistoryBtn.Visible = False
        '
        'SaveHistoryBtn
        '
        Me.SaveHistoryBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SaveHistoryBtn.Location = New System.Drawing.Point(5, 427)
        Me.SaveHistoryBtn.Name = "SaveHistoryBtn"
        Me.SaveHistoryBtn.Size = New System.Drawing.Size(125, 23)
        Me.SaveHistoryBtn.TabIndex = 98
        Me.SaveHistoryBtn.Text = "履歴に追加"
        Me.SaveHistoryBtn.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Location = New System.Drawing.Point(5, 478)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(125, 119)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 97
        Me.PictureBox1.TabStop = False
        '
        '_list_History
        '
        Me._list_History.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me._list_History.FormattingEnabled = True
        Me._list_History.ItemHeight = 12
        Me._list_History.Location = New System.Drawing.Point(4, 3)
        Me._list_History.Name = "_list_History"
        Me._list_History.ScrollAlwaysVisible = True
        Me._list_History.Size = New System.Drawing.Size(126, 400)
        Me._list_History.TabIndex = 96
        '
        'AssemblyTreeViewEx1
        '
        Me.AssemblyTreeViewEx1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AssemblyTreeViewEx1.Location = New System.Drawing.Point(136, -43)
        Me.AssemblyTreeViewEx1.Name = "AssemblyTreeViewEx1"
        Me.AssemblyTreeViewEx1.Size = New System.Drawing.Size(336, 657)
        Me.AssemblyTreeViewEx1.TabIndex = 0
        '
        'Model2
        '
        Me.Model2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Model2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Model2.Location = New System.Drawing.Point(426, 237)
        Me.Model2.Name = "Model2"
        Me.Model2.ProgressBar = ProgressBar139
        Me.Model2.Size = New System.Drawing.Size(444, 380)
        Me.Model2.TabIndex = 2
        Me.Model2.Text = "MyModel1"
        Me.Model2.Viewports.Add(Viewport264)
        Me.Model2.Visible = False
        '
        'Model1
        '
        Me.Model1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Model1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Model1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Model1.Location = New System.Drawing.Point(0, 0)
        Me.Model1.Name = "Model1"
        Me.Model1.ProgressBar = ProgressBar138
        Me.Model1.ShortcutKeys = ShortcutKeysSettings4
        Me.Model1.Size = New System.Drawing.Size(868, 617)
        Me.Model1.TabIndex = 1
        Me.Model1.Text = "MyModel1"
        Me.Model1.Viewports.Add(Viewport763)
        '
        '_btn_Colli
        '
        Me._btn_Colli.Location = New System.Drawing.Point(921, 34)
        Me._btn_Colli.Name = "_btn_Colli"
        Me._btn_Colli.Size = New System.Drawing.Size(90, 20)
        Me._btn_Colli.TabIndex = 83
        Me._btn_Colli.Text = "干渉一括"
        Me._btn_Colli.UseVisualStyleBackColor = True
        '
        '_cmb_Colli
        '
        Me._cmb_Colli.FormattingEnabled = True
        Me._cmb_Colli.Items.AddRange(New Object() {"無効", "ﾁｪｯｸ"})
        Me._cmb_Colli.Location = New System.Drawing.Point(921, 11)
        Me._cmb_Colli.Name = "_cmb_Colli"
        Me._cmb_Colli.Size = New System.Drawing.Size(88, 20)
        Me._cmb_Colli.TabIndex = 82
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(434, 36)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(11, 12)
        Me.Label10.TabIndex = 81
        Me.Label10.Text = "L"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(339, 36)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(12, 12)
        Me.Label6.TabIndex = 80
        Me.Label6.Text = "Z"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(246, 36)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(12, 12)
        Me.Label8.TabIndex = 79
        Me.Label8.Text = "Y"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(153, 36)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(12, 12)
        Me.Label9.TabIndex = 78
        Me.Label9.Text = "X"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(339, 11)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(12, 12)
        Me.Label5.TabIndex = 77
        Me.Label5.Text = "Z"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(246, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(12, 12)
        Me.Label4.TabIndex = 76
        Me.Label4.Text = "Y"
        '
        '_txtDistanceMark
        '
        Me._txtDistanceMark.Location = New System.Drawing.Point(447, 33)
        Me._txtDistanceMark.Name = "_txtDistanceMark"
        Me._txtDistanceMark.ReadOnly = True
        Me._txtDistanceMark.Size = New System.Drawing.Size(76, 19)
        Me._txtDistanceMark.TabIndex = 75
        '
        '_txtMarkZ2
        '
        Me._txtMarkZ2.Location = New System.Drawing.Point(352, 33)
        Me._txtMarkZ2.Name = "_txtMarkZ2"
        Me._txtMarkZ2.ReadOnly = True
        Me._txtMarkZ2.Size = New System.Drawing.Size(76, 19)
        Me._txtMarkZ2.TabIndex = 75
        '
        '_txtMarkZ
        '
        Me._txtMarkZ.Location = New System.Drawing.Point(352, 8)
        Me._txtMarkZ.Name = "_txtMarkZ"
        Me._txtMarkZ.ReadOnly = True
        Me._txtMarkZ.Size = New System.Drawing.Size(76, 19)
        Me._txtMarkZ.TabIndex = 75
        '
        '_txtMarkY2
        '
        Me._txtMarkY2.Location = New System.Drawing.Point(260, 33)
        Me._txtMarkY2.Name = "_txtMarkY2"
        Me._txtMarkY2.ReadOnly = True
        Me._txtMarkY2.Size = New System.Drawing.Size(76, 19)
        Me._txtMarkY2.TabIndex = 75
        '
        '_txtMarkY
        '
        Me._txtMarkY.Location = New System.Drawing.Point(260, 8)
        Me._txtMarkY.Name = "_txtMarkY"
        Me._txtMarkY.ReadOnly = True
        Me._txtMarkY.Size = New System.Drawing.Size(76, 19)
        Me._txtMarkY.TabIndex = 75
        '
        '_txtMarkX2
        '
        Me._txtMarkX2.Location = New System.Drawing.Point(167, 33)
        Me._txtMarkX2.Name = "_txtMarkX2"
        Me._txtMarkX2.ReadOnly = True
        Me._txtMarkX2.Size = New System.Drawing.Size(76, 19)
        Me._txtMarkX2.TabIndex = 74
        '
        '_txtMarkX
        '
        Me._txtMarkX.Location = New System.Drawing.Point(167, 8)
        Me._txtMarkX.Name = "_txtMarkX"
        Me._txtMarkX.ReadOnly = True
        Me._txtMarkX.Size = New System.Drawing.Size(76, 19)
        Me._txtMarkX.TabIndex = 74
        '
        '_txtTag
        '
        Me._txtTag.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me._txtTag.Location = New System.Drawing.Point(1252, 10)
        Me._txtTag.Name = "_txtTag"
        Me._txtTag.Size = New System.Drawing.Size(90, 19)
        Me._txtTag.TabIndex = 72
        Me._txtTag.Text = "0"
        '
        'alphaCombo
        '
        Me.alphaCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.alphaCombo.FormattingEnabled = True
        Me.alphaCombo.Items.AddRange(New Object() {"0.1", "0.2", "0.3", "0.4", "0.5", "0.6", "0.7", "0.8", "0.9", "1.0"})
        Me.alphaCombo.Location = New System.Drawing.Point(1077, 9)
        Me.alphaCombo.Name = "alphaCombo"
        Me.alphaCombo.Size = New System.Drawing.Size(63, 20)
        Me.alphaCombo.TabIndex = 71
        '
        'LayerCombo
        '
        Me.LayerCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LayerCombo.FormattingEnabled = True
        Me.LayerCombo.Items.AddRange(New Object() {"全ﾚｲﾔ表示", "ﾚｲﾔ1", "ﾚｲﾔ2", "ﾚｲﾔ3", "ﾚｲﾔ4", "ﾚｲﾔ5", "ﾚｲﾔ6", "表示しない"})
        Me.LayerCombo.Location = New System.Drawing.Point(1152, 9)
        Me.LayerCombo.Name = "LayerCombo"
        Me.LayerCombo.Size = New System.Drawing.Size(90, 20)
        Me.LayerCombo.TabIndex = 69
        '
        'ColorLabel
        '
        Me.ColorLabel.AutoSize = True
        Me.ColorLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ColorLabel.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ColorLabel.Location = New System.Drawing.Point(1028, 13)
        Me.ColorLabel.Name = "ColorLabel"
        Me.ColorLabel.Size = New System.Drawing.Size(33, 12)
        Me.ColorLabel.TabIndex = 68
        Me.ColorLabel.Text = "       "
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 36)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(112, 12)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "カレントマーク<->マウス"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(153, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(12, 12)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "X"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 12)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "カレントマーク"
        '
        '_btnTag
        '
        Me._btnTag.Location = New System.Drawing.Point(1252, 33)
        Me._btnTag.Name = "_btnTag"
        Me._btnTag.Size = New System.Drawing.Size(90, 20)
        Me._btnTag.TabIndex = 9
        Me._btnTag.Text = "タグ一括"
        Me._btnTag.UseVisualStyleBackColor = True
        '
        '_btn_bulk_layer
        '
        Me._btn_bulk_layer.Location = New System.Drawing.Point(1152, 33)
        Me._btn_bulk_layer.Name = "_btn_bulk_layer"
        Me._btn_bulk_layer.Size = New System.Drawing.Size(90, 20)
        Me._btn_bulk_layer.TabIndex = 9
        Me._btn_bulk_layer.Text = "レイヤ一括"
        Me._btn_bulk_layer.UseVisualStyleBackColor = True
        '
        '_btn_bulk_color
        '
        Me._btn_bulk_color.Location = New System.Drawing.Point(1021, 33)
        Me._btn_bulk_color.Name = "_btn_bulk_color"
        Me._btn_bulk_color.Size = New System.Drawing.Size(120, 20)
        Me._btn_bulk_color.TabIndex = 9
        Me._btn_bulk_color.Text = "色・透明度一括"
        Me._btn_bulk_color.UseVisualStyleBackColor = True
        '
        'dg
        '
        Me.dg.AllowUserToAddRows = False
        Me.dg.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dg.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dg.Location = New System.Drawing.Point(3, 59)
        Me.dg.Name = "dg"
        Me.dg.RowTemplate.Height = 21
        Me.dg.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dg.Size = New System.Drawing.Size(1346, 105)
        Me.dg.TabIndex = 8
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'SaveTimer
        '
        Me.SaveTimer.Enabled = True
        Me.SaveTimer.Interval = 1000
        '
        '_menu_RightClick
        '
        Me._menu_RightClick.Name = "ContextMenuStrip1"
        Me._menu_RightClick.Size = New System.Drawing.Size(61, 4)
        '
        '_ContextMenu
        '
        Me._ContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_ADD, Me.ToolStripSeparator2, Me.ToolStripMenuItem_COPY, Me.ToolStripMenuItem_CUT, Me.ToolStripMenuItem_PASTE, Me.ToolStripMenuItem_DEL, Me.ToolStripMenuItem_UNDO, Me.ToolStripMenuItem_SUVDIV, Me.ToolStripSeparator1, Me.ToolStripMenuItem_TORCH, Me.ToolStripMenuItem_POSLAYOUT, Me.ToolStripMenuItem_EDITBOX, Me.ToolStripMenuItem_SIMPLE, Me.ToolStripMenuItem_MERGE, Me.ToolStripMenuItem8, Me.ToolStripMenuItem_VISIBLE, Me.ToolStripMenuItem_UNVISIBLE, Me.ToolStripSeparator3, Me.ToolStripMenuItem_GROUP, Me.ToolStripMenuItem_UNGROUP, Me.ToolStripSeparator4, Me.ToolStripMenuItem_MARKEDIT, Me.ToolStripMenuItem_MARKDEL, Me.ToolStripSeparator5, Me.ToolStripMenuItem_STL, Me.ToolStripSeparator6, Me.ToolStripMenuItem_EXPAND})
        Me._ContextMenu.Name = "_ContextMenu"
        Me._ContextMenu.Size = New System.Drawing.Size(205, 486)
        '
        'ToolStripMenuItem_ADD
        '
        Me.ToolStripMenuItem_ADD.Image = CType(resources.GetObject("ToolStripMenuItem_ADD.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem_ADD.Name = "ToolStripMenuItem_ADD"
        Me.ToolStripMenuItem_ADD.Size = New System.Drawing.Size(204, 22)
        Me.ToolStripMenuItem_ADD.Tag = "C_ADD"
        Me.ToolStripMenuItem_ADD.Text = "パーツ追加"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(201, 6)
        '
        'ToolStripMenuItem_COPY
        '
        Me.ToolStripMenuItem_COPY.Image = CType(resources.GetObject("ToolStripMenuItem_COPY.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem_COPY.Name = "ToolStripMenuItem_COPY"
        Me.ToolStripMenuItem_COPY.Size = New System.Drawing.Size(204, 22)
        Me.ToolStripMenuItem_COPY.Tag = "C_COPY"
        Me.ToolStripMenuItem_COPY.Text = "コピー"
        '
        'ToolStripMenuItem_CUT
        '
        Me.ToolStripMenuItem_CUT.Image = CType(resources.GetObject("ToolStripMenuItem_CUT.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem_CUT.Name = "ToolStripMenuItem_CUT"
        Me.ToolStripMenuItem_CUT.Size = New System.Drawing.Size(204, 22)
        Me.ToolStripMenuItem_CUT.Tag = "C_CUT"
        Me.ToolStripMenuItem_CUT.Text = "切り取り"
        '
        'ToolStripMenuItem_PASTE
        '
        Me.ToolStripMenuItem_PASTE.Image = CType(resources.GetObject("ToolStripMenuItem_PASTE.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem_PASTE.Name = "ToolStripMenuItem_PASTE"
        Me.ToolStripMenuItem_PASTE.Size = New System.Drawing.Size(204, 22)
        Me.ToolStripMenuItem_PASTE.Tag = "C_PASTE"
        Me.ToolStripMenuItem_PASTE.Text = "貼り付け"
        '
        'ToolStripMenuItem_DEL
        '
        Me.ToolStripMenuItem_DEL.Image = CType(resources.GetObject("ToolStripMenuItem_DEL.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem_DEL.Name = "ToolStripMenuItem_DEL"
        Me.ToolStripMenuItem_DEL.Size = New System.Drawing.Size(204, 22)
        Me.ToolStripMenuItem_DEL.Tag = "C_DEL"
        Me.ToolStripMenuItem_DEL.Text = "削除"
        '
        'ToolStripMenuItem_UNDO
        '
        Me.ToolStripMenuItem_UNDO.Name = "ToolStripMenuItem_UNDO"
        Me.ToolStripMenuItem_UNDO.Size = New System.Drawing.Size(204, 22)
        Me.ToolStripMenuItem_UNDO.Tag = "C_UNDO"
        Me.ToolStripMenuItem_UNDO.Text = "C_UNDO 削除取り消し"
        '
        'ToolStripMenuItem_SUVDIV
        '
        Me.ToolStripMenuItem_SUVDIV.Image = CType(resources.GetObject("ToolStripMenuItem_SUVDIV.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem_SUVDIV.Name = "ToolStripMenuItem_SUVDIV"
        Me.ToolStripMenuItem_SUVDIV.Size = New System.Drawing.Size(204, 22)
        Me.ToolStripMenuItem_SUVDIV.Tag = "C_SUVDIV"
        Me.ToolStripMenuItem_SUVDIV.Text = "C_SUBDIV 並列化"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(201, 6)
        '
        'ToolStripMenuItem_TORCH
        '
        Me.ToolStripMenuItem_TORCH.Image = CType(resources.GetObject("ToolStripMenuItem_TORCH.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem_TORCH.Name = "ToolStripMenuItem_TORCH"
        Me.ToolStripMenuItem_TORCH.Size = New System.Drawing.Size(204, 22)
        Me.ToolStripMenuItem_TORCH.Tag = "C_TORCH"
        Me.ToolStripMenuItem_TORCH.Text = "トーチ編集"
        '
        'ToolStripMenuItem_POSLAYOUT
        '
        Me.ToolStripMenuItem_POSLAYOUT.Image = CType(resources.GetObject("ToolStripMenuItem_POSLAYOUT.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem_POSLAYOUT.Name = "ToolStripMenuItem_POSLAYOUT"
        Me.ToolStripMenuItem_POSLAYOUT.Size = New System.Drawing.Size(204, 22)
        Me.ToolStripMenuItem_POSLAYOUT.Tag = "C_POSLAYOUT"
        Me.ToolStripMenuItem_POSLAYOUT.Text = "位置合わせ"
        '
        'ToolStripMenuItem_EDITBOX
        '
        Me.ToolStripMenuItem_EDITBOX.Image = CType(resources.GetObject("ToolStripMenuItem_EDITBOX.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem_EDITBOX.Name = "ToolStripMenuItem_EDITBOX"
        Me.ToolStripMenuItem_EDITBOX.Size = New System.Drawing.Size(204, 22)
        Me.ToolStripMenuItem_EDITBOX.Tag = "C_EDITBOX"
        Me.ToolStripMenuItem_EDITBOX.Text = "C_EDITBOX BOX編集"
        '
        'ToolStripMenuItem_SIMPLE
        '
        Me.ToolStripMenuItem_SIMPLE.Image = CType(resources.GetObject("ToolStripMenuItem_SIMPLE.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem_SIMPLE.Name = "ToolStripMenuItem_SIMPLE"
        Me.ToolStripMenuItem_SIMPLE.Size = New System.Drawing.Size(204, 22)
        Me.ToolStripMenuItem_SIMPLE.Tag = "C_SIMPLE"
        Me.ToolStripMenuItem_SIMPLE.Text = "モデル圧縮"
        '
        'ToolStripMenuItem_MERGE
        '
        Me.ToolStripMenuItem_MERGE.Name = "ToolStripMenuItem_MERGE"
        Me.ToolStripMenuItem_MERGE.Size = New System.Drawing.Size(204, 22)
        Me.ToolStripMenuItem_MERGE.Tag = "C_MERGE"
        Me.ToolStripMenuItem_MERGE.Text = "C_MERGE パーツ結合"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(201, 6)
        '
        'ToolStripMenuItem_VISIBLE
        '
        Me.ToolStripMenuItem_VISIBLE.Name = "ToolStripMenuItem_VISIBLE"
        Me.ToolStripMenuItem_VISIBLE.Size = New System.Drawing.Size(204, 22)
        Me.ToolStripMenuItem_VISIBLE.Tag = "C_VISIBLE"
        Me.ToolStripMenuItem_VISIBLE.Text = "C_VISIBLE 表示"
        '
        'ToolStripMenuItem_UNVISIBLE
        '
        Me.ToolStripMenuItem_UNVISIBLE.Name = "ToolStripMenuItem_UNVISIBLE"
        Me.ToolStripMenuItem_UNVISIBLE.Size = New System.Drawing.Size(204, 22)
        Me.ToolStripMenuItem_UNVISIBLE.Tag = "C_UNVISIBLE"
        Me.ToolStripMenuItem_UNVISIBLE.Text = "C_UNVISIBLE 非表示"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(201, 6)
        '
        'ToolStripMenuItem_GROUP
        '
        Me.ToolStripMenuItem_GROUP.Image = CType(resources.GetObject("ToolStripMenuItem_GROUP.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem_GROUP.Name = "ToolStripMenuItem_GROUP"
        Me.ToolStripMenuItem_GROUP.Size = New System.Drawing.Size(204, 22)
        Me.ToolStripMenuItem_GROUP.Tag = "C_GROUP"
        Me.ToolStripMenuItem_GROUP.Text = "C_GROUP グループ化"
        '
        'ToolStripMenuItem_UNGROUP
        '
        Me.ToolStripMenuItem_UNGROUP.Image = CType(resources.GetObject("ToolStripMenuItem_UNGROUP.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem_UNGROUP.Name = "ToolStripMenuItem_UNGROUP"
        Me.ToolStripMenuItem_UNGROUP.Size = New System.Drawing.Size(204, 22)
        Me.ToolStripMenuItem_UNGROUP.Tag = "C_UNGROUP"
        Me.ToolStripMenuItem_UNGROUP.Text = "C_UNGROUP グループ解除"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(201, 6)
        '
        'ToolStripMenuItem_MARKEDIT
        '
        Me.ToolStripMenuItem_MARKEDIT.Name = "ToolStripMenuItem_MARKEDIT"
        Me.ToolStripMenuItem_MARKEDIT.Size = New System.Drawing.Size(204, 22)
        Me.ToolStripMenuItem_MARKEDIT.Tag = "C_MARKEDIT"
        Me.ToolStripMenuItem_MARKEDIT.Text = "マークエディタ"
        '
        'ToolStripMenuItem_MARKDEL
        '
        Me.ToolStripMenuItem_MARKDEL.Name = "ToolStripMenuItem_MARKDEL"
        Me.ToolStripMenuItem_MARKDEL.Size = New System.Drawing.Size(204, 22)
        Me.ToolStripMenuItem_MARKDEL.Tag = "C_MARKDEL"
        Me.ToolStripMenuItem_MARKDEL.Text = "マーク全削除"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(201, 6)
        '
        'ToolStripMenuItem_STL
        '
        Me.ToolStripMenuItem_STL.Name = "ToolStripMenuItem_STL"
        Me.ToolStripMenuItem_STL.Size = New System.Drawing.Size(204, 22)
        Me.ToolStripMenuItem_STL.Tag = "C_STL"
        Me.ToolStripMenuItem_STL.Text = "STLファイル出力"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(201, 6)
        '
        'ToolStripMenuItem_EXPAND
        '
        Me.ToolStripMenuItem_EXPAND.Name = "ToolStripMenuItem_EXPAND"
        Me.ToolStripMenuItem_EXPAND.Size = New System.Drawing.Size(204, 22)
        Me.ToolStripMenuItem_EXPAND.Tag = "C_EXPAND"
        Me.ToolStripMenuItem_EXPAND.Text = "C_EXPAND ツリー全展開"
        '
        'PDF3Dファイル出力ToolStripMenuItem
        '
        Me.PDF3Dファイル出力ToolStripMenuItem.Name = "PDF3Dファイル出力ToolStripMenuItem"
        Me.PDF3Dファイル出力ToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.PDF3Dファイル出力ToolStripMenuItem.Text = "PDF(3D)ファイル出力"
        '
        '_ContextMenu2
        '
        Me._ContextMenu2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMItem_MidPoint, Me.TSMItem_CirclePoint, Me.TSMItem_MarkEditor, Me.ToolStripSeparator7, Me.TSMItem_DeletMark, Me.TSMItem_DeletAllMark})
        Me._ContextMenu2.Name = "_ContextMenu2"
        Me._ContextMenu2.Size = New System.Drawing.Size(175, 120)
        '
        'TSMItem_MidPoint
        '
        Me.TSMItem_MidPoint.Name = "TSMItem_MidPoint"
        Me.TSMItem_MidPoint.Size = New System.Drawing.Size(174, 22)
        Me.TSMItem_MidPoint.Text = "中点にマーク"
        '
        'TSMItem_CirclePoint
        '
        Me.TSMItem_CirclePoint.Name = "TSMItem_CirclePoint"
        Me.TSMItem_CirclePoint.Size = New System.Drawing.Size(174, 22)
        Me.TSMItem_CirclePoint.Text = "円中心/円周にマーク"
        '
        'TSMItem_MarkEditor
        '
        Me.TSMItem_MarkEditor.Name = "TSMItem_MarkEditor"
        Me.TSMItem_MarkEditor.Size = New System.Drawing.Size(174, 22)
        Me.TSMItem_MarkEditor.Text = "マークエディタ"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(171, 6)
        '
        'TSMItem_DeletMark
        '
        Me.TSMItem_DeletMark.Name = "TSMItem_DeletMark"
        Me.TSMItem_DeletMark.Size = New System.Drawing.Size(174, 22)
        Me.TSMItem_DeletMark.Text = "マーク削除"
        '
        'TSMItem_DeletAllMark
        '
        Me.TSMItem_DeletAllMark.Name = "TSMItem_DeletAllMark"
        Me.TSMItem_DeletAllMark.Size = New System.Drawing.Size(174, 22)
        Me.TSMItem_DeletAllMark.Text = "マーク全削除"
        '
        'frmMake
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1351, 844)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.tlbMake)
        Me.Controls.Add(Me._MainMenu)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMake"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmMake"
        Me._MainMenu.ResumeLayout(False)
        Me._MainMenu.PerformLayout()
        Me.tlbMake.ResumeLayout(False)
        Me.tlbMake.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Model2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Model1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).EndInit()
        Me._ContextMenu.ResumeLayout(False)
        Me._ContextMenu2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
