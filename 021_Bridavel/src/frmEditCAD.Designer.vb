Partial Class frmEditCAD
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditCAD))
        Dim CancelToolBarButton6 As devDept.Eyeshot.Control.CancelToolBarButton = New devDept.Eyeshot.Control.CancelToolBarButton("Cancel", devDept.Eyeshot.Control.ToolBarButton.styleType.PushButton, True, True)
        Dim ProgressBar1 As devDept.Eyeshot.Control.ProgressBar = New devDept.Eyeshot.Control.ProgressBar(devDept.Eyeshot.Control.ProgressBar.styleType.Continuous, 0, "Idle", System.Drawing.Color.Black, System.Drawing.Color.Transparent, System.Drawing.Color.Green, 1.0R, True, CType(CancelToolBarButton6, devDept.Eyeshot.Control.ToolBarButton), False, 0.1R, 0.333R, True)
        Dim BackgroundSettings5 As devDept.Eyeshot.Control.BackgroundSettings = New devDept.Eyeshot.Control.BackgroundSettings(devDept.Graphics.backgroundStyleType.TopToBottom, System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(231, Byte), Integer)), System.Drawing.Color.DodgerBlue, System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(231, Byte), Integer)), 0.75R, Nothing, devDept.Eyeshot.colorThemeType.Default, 0.33R)
        Dim Camera7 As devDept.Eyeshot.Camera = New devDept.Eyeshot.Camera(New devDept.Geometry.Point3D(0.0R, 0.0R, 45.0R), 380.0R, New devDept.Geometry.Quaternion(0.018434349666532526R, 0.03953259043497208R, 0.4222160228000619R, 0.9054451828447543R), devDept.Eyeshot.projectionType.Perspective, 40.0R, 9.420002070666204R, False, 0.001R)
        Dim HomeToolBarButton6 As devDept.Eyeshot.Control.HomeToolBarButton = New devDept.Eyeshot.Control.HomeToolBarButton("Home", devDept.Eyeshot.Control.ToolBarButton.styleType.DropDownButton, True, True)
        Dim MagnifyingGlassToolBarButton6 As devDept.Eyeshot.Control.MagnifyingGlassToolBarButton = New devDept.Eyeshot.Control.MagnifyingGlassToolBarButton("Magnifying Glass", devDept.Eyeshot.Control.ToolBarButton.styleType.PushButton, True, True)
        Dim ZoomWindowToolBarButton6 As devDept.Eyeshot.Control.ZoomWindowToolBarButton = New devDept.Eyeshot.Control.ZoomWindowToolBarButton("Zoom Window", devDept.Eyeshot.Control.ToolBarButton.styleType.PushButton, True, True)
        Dim ZoomToolBarButton8 As devDept.Eyeshot.Control.ZoomToolBarButton = New devDept.Eyeshot.Control.ZoomToolBarButton("Zoom", devDept.Eyeshot.Control.ToolBarButton.styleType.PushButton, True, True)
        Dim PanToolBarButton9 As devDept.Eyeshot.Control.PanToolBarButton = New devDept.Eyeshot.Control.PanToolBarButton("Pan", devDept.Eyeshot.Control.ToolBarButton.styleType.PushButton, True, True)
        Dim RotateToolBarButton8 As devDept.Eyeshot.Control.RotateToolBarButton = New devDept.Eyeshot.Control.RotateToolBarButton("Rotate", devDept.Eyeshot.Control.ToolBarButton.styleType.PushButton, True, True)
        Dim ZoomFitToolBarButton9 As devDept.Eyeshot.Control.ZoomFitToolBarButton = New devDept.Eyeshot.Control.ZoomFitToolBarButton("Zoom Fit", devDept.Eyeshot.Control.ToolBarButton.styleType.DropDownButton, True, True)
        Dim ToolBar9 As devDept.Eyeshot.Control.ToolBar = New devDept.Eyeshot.Control.ToolBar(devDept.Eyeshot.Control.ToolBar.positionType.LeftCenter, True, New devDept.Eyeshot.Control.ToolBarButton() {HomeToolBarButton6, MagnifyingGlassToolBarButton6, ZoomWindowToolBarButton6, ZoomToolBarButton8, PanToolBarButton9, RotateToolBarButton8, ZoomFitToolBarButton9}, 5, 0, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), 0.0R, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), 0.0R)
        Dim Legend17 As devDept.Eyeshot.Control.Legend = New devDept.Eyeshot.Control.Legend(0.0R, 100.0R, "Title", "Subtitle", New System.Drawing.Point(24, 24), New System.Drawing.Size(10, 30), True, False, False, "{0:+0.###;-0.###;0}", System.Drawing.Color.Transparent, System.Drawing.Color.Black, System.Drawing.Color.Black, Nothing, Nothing, New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(127, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))}, True, False)
        Dim Histogram5 As devDept.Eyeshot.Control.Histogram = New devDept.Eyeshot.Control.Histogram(30, 80, "Title", System.Drawing.Color.Blue, System.Drawing.Color.Gray, System.Drawing.Color.Black, System.Drawing.Color.Red, System.Drawing.Color.LightYellow, False, True, False, "{0:+0.###;-0.###;0}")
        Dim Grid5 As devDept.Eyeshot.Control.Grid = New devDept.Eyeshot.Control.Grid(New devDept.Geometry.Point3D(-100.0R, -100.0R, 0.0R), New devDept.Geometry.Point3D(100.0R, 100.0R, 0.0R), 10.0R, New devDept.Geometry.Plane(New devDept.Geometry.Point3D(0.0R, 0.0R, 0.0R), New devDept.Geometry.Vector3D(1.0R, 0.0R, 0.0R), New devDept.Geometry.Vector3D(0.0R, 1.0R, 0.0R)), System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), False, True, False, False, 10, 100, 10, System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer)), System.Drawing.Color.Transparent, False, System.Drawing.Color.FromArgb(CType(CType(12, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)))
        Dim OriginSymbol5 As devDept.Eyeshot.Control.OriginSymbol = New devDept.Eyeshot.Control.OriginSymbol(10, devDept.Eyeshot.Control.originSymbolStyleType.Cross, New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte)), System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Red, System.Drawing.Color.Green, System.Drawing.Color.Blue, "Origin", "X", "Y", "Z", True, Nothing, False)
        Dim RotateSettings7 As devDept.Eyeshot.Control.RotateSettings = New devDept.Eyeshot.Control.RotateSettings(New devDept.Eyeshot.Control.MouseButton(devDept.Eyeshot.Control.mouseButtonsZPR.Middle, devDept.Eyeshot.Control.modifierKeys.None), 10.0R, True, 1.0R, devDept.Eyeshot.rotationType.Trackball, devDept.Eyeshot.rotationCenterType.ModelCenter, New devDept.Geometry.Point3D(0.0R, 0.0R, 0.0R), False)
        Dim ZoomSettings7 As devDept.Eyeshot.Control.ZoomSettings = New devDept.Eyeshot.Control.ZoomSettings(New devDept.Eyeshot.Control.MouseButton(devDept.Eyeshot.Control.mouseButtonsZPR.Middle, devDept.Eyeshot.Control.modifierKeys.Shift), 25, True, devDept.Eyeshot.zoomStyleType.Default, False, 1.0R, System.Drawing.Color.Empty, devDept.Eyeshot.Camera.perspectiveFitType.Zoom, False, 10, True)
        Dim PanSettings7 As devDept.Eyeshot.Control.PanSettings = New devDept.Eyeshot.Control.PanSettings(New devDept.Eyeshot.Control.MouseButton(devDept.Eyeshot.Control.mouseButtonsZPR.Middle, devDept.Eyeshot.Control.modifierKeys.Control), 25, True)
        Dim NavigationSettings7 As devDept.Eyeshot.Control.NavigationSettings = New devDept.Eyeshot.Control.NavigationSettings(devDept.Eyeshot.Camera.navigationType.Default, New devDept.Eyeshot.Control.MouseButton(devDept.Eyeshot.Control.mouseButtonsZPR.Left, devDept.Eyeshot.Control.modifierKeys.None), New devDept.Geometry.Point3D(-1000.0R, -1000.0R, -1000.0R), New devDept.Geometry.Point3D(1000.0R, 1000.0R, 1000.0R), 8.0R, 50.0R, 50.0R)
        Dim CoordinateSystemIcon7 As devDept.Eyeshot.Control.CoordinateSystemIcon = New devDept.Eyeshot.Control.CoordinateSystemIcon(New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte)), System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer)), System.Drawing.Color.OrangeRed, "Origin", "X", "Y", "Z", True, devDept.Eyeshot.Control.coordinateSystemPositionType.BottomLeft, 37, Nothing, False)
        Dim ViewCubeIcon7 As devDept.Eyeshot.Control.ViewCubeIcon = New devDept.Eyeshot.Control.ViewCubeIcon(devDept.Eyeshot.Control.coordinateSystemPositionType.TopRight, True, System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(255, Byte), Integer)), True, "FRONT", "BACK", "LEFT", "RIGHT", "TOP", "BOTTOM", System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), "S"c, "N"c, "W"c, "E"c, True, Nothing, System.Drawing.Color.White, System.Drawing.Color.Black, 120, True, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, New devDept.Geometry.Quaternion(0.0R, 0.0R, 0.0R, 1.0R), True)
        Dim ScaleBar7 As devDept.Eyeshot.Control.ScaleBar = New devDept.Eyeshot.Control.ScaleBar()
        Dim Viewport5 As devDept.Eyeshot.Control.Viewport = New devDept.Eyeshot.Control.Viewport(New System.Drawing.Point(0, 0), New System.Drawing.Size(545, 942), BackgroundSettings5, Camera7, New devDept.Eyeshot.Control.ToolBar() {ToolBar9}, New devDept.Eyeshot.Control.Legend() {Legend17}, Histogram5, devDept.Eyeshot.displayType.Rendered, True, False, False, New devDept.Eyeshot.Control.Grid() {Grid5}, New devDept.Eyeshot.Control.OriginSymbol() {OriginSymbol5}, False, RotateSettings7, ZoomSettings7, PanSettings7, NavigationSettings7, CoordinateSystemIcon7, ViewCubeIcon7, devDept.Eyeshot.viewType.Trimetric, ScaleBar7)
        Dim CancelToolBarButton7 As devDept.Eyeshot.Control.CancelToolBarButton = New devDept.Eyeshot.Control.CancelToolBarButton("Cancel", devDept.Eyeshot.Control.ToolBarButton.styleType.PushButton, True, True)
        Dim ProgressBar2 As devDept.Eyeshot.Control.ProgressBar = New devDept.Eyeshot.Control.ProgressBar(devDept.Eyeshot.Control.ProgressBar.styleType.Continuous, 0, "Idle", System.Drawing.Color.Black, System.Drawing.Color.Transparent, System.Drawing.Color.Green, 1.0R, True, CType(CancelToolBarButton7, devDept.Eyeshot.Control.ToolBarButton), False, 0.1R, 0.333R, True)
        Dim BackgroundSettings6 As devDept.Eyeshot.Control.BackgroundSettings = New devDept.Eyeshot.Control.BackgroundSettings(devDept.Graphics.backgroundStyleType.TopToBottom, System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(231, Byte), Integer)), System.Drawing.Color.DodgerBlue, System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(231, Byte), Integer)), 0.75R, Nothing, devDept.Eyeshot.colorThemeType.Default, 0.33R)
        Dim Camera8 As devDept.Eyeshot.Camera = New devDept.Eyeshot.Camera(New devDept.Geometry.Point3D(0.0R, 0.0R, 45.0R), 380.0R, New devDept.Geometry.Quaternion(0.018434349666532526R, 0.03953259043497208R, 0.4222160228000619R, 0.9054451828447543R), devDept.Eyeshot.projectionType.Perspective, 40.0R, 4.419999652538576R, False, 0.001R)
        Dim HomeToolBarButton7 As devDept.Eyeshot.Control.HomeToolBarButton = New devDept.Eyeshot.Control.HomeToolBarButton("Home", devDept.Eyeshot.Control.ToolBarButton.styleType.DropDownButton, True, True)
        Dim MagnifyingGlassToolBarButton7 As devDept.Eyeshot.Control.MagnifyingGlassToolBarButton = New devDept.Eyeshot.Control.MagnifyingGlassToolBarButton("Magnifying Glass", devDept.Eyeshot.Control.ToolBarButton.styleType.PushButton, True, True)
        Dim ZoomWindowToolBarButton7 As devDept.Eyeshot.Control.ZoomWindowToolBarButton = New devDept.Eyeshot.Control.ZoomWindowToolBarButton("Zoom Window", devDept.Eyeshot.Control.ToolBarButton.styleType.PushButton, True, True)
        Dim ZoomToolBarButton9 As devDept.Eyeshot.Control.ZoomToolBarButton = New devDept.Eyeshot.Control.ZoomToolBarButton("Zoom", devDept.Eyeshot.Control.ToolBarButton.styleType.PushButton, True, True)
        Dim PanToolBarButton10 As devDept.Eyeshot.Control.PanToolBarButton = New devDept.Eyeshot.Control.PanToolBarButton("Pan", devDept.Eyeshot.Control.ToolBarButton.styleType.PushButton, True, True)
        Dim RotateToolBarButton9 As devDept.Eyeshot.Control.RotateToolBarButton = New devDept.Eyeshot.Control.RotateToolBarButton("Rotate", devDept.Eyeshot.Control.ToolBarButton.styleType.PushButton, True, True)
        Dim ZoomFitToolBarButton10 As devDept.Eyeshot.Control.ZoomFitToolBarButton = New devDept.Eyeshot.Control.ZoomFitToolBarButton("Zoom Fit", devDept.Eyeshot.Control.ToolBarButton.styleType.DropDownButton, True, True)
        Dim ToolBar10 As devDept.Eyeshot.Control.ToolBar = New devDept.Eyeshot.Control.ToolBar(devDept.Eyeshot.Control.ToolBar.positionType.LeftCenter, True, New devDept.Eyeshot.Control.ToolBarButton() {HomeToolBarButton7, MagnifyingGlassToolBarButton7, ZoomWindowToolBarButton7, ZoomToolBarButton9, PanToolBarButton10, RotateToolBarButton9, ZoomFitToolBarButton10}, 5, 0, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), 0.0R, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), 0.0R)
        Dim Legend18 As devDept.Eyeshot.Control.Legend = New devDept.Eyeshot.Control.Legend(0.0R, 100.0R, "Title", "Subtitle", New System.Drawing.Point(24, 24), New System.Drawing.Size(10, 30), True, False, False, "{0:+0.###;-0.###;0}", System.Drawing.Color.Transparent, System.Drawing.Color.Black, System.Drawing.Color.Black, Nothing, Nothing, New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(127, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))}, True, False)
        Dim Histogram6 As devDept.Eyeshot.Control.Histogram = New devDept.Eyeshot.Control.Histogram(30, 80, "Title", System.Drawing.Color.Blue, System.Drawing.Color.Gray, System.Drawing.Color.Black, System.Drawing.Color.Red, System.Drawing.Color.LightYellow, False, True, False, "{0:+0.###;-0.###;0}")
        Dim Grid6 As devDept.Eyeshot.Control.Grid = New devDept.Eyeshot.Control.Grid(New devDept.Geometry.Point3D(-100.0R, -100.0R, 0.0R), New devDept.Geometry.Point3D(100.0R, 100.0R, 0.0R), 10.0R, New devDept.Geometry.Plane(New devDept.Geometry.Point3D(0.0R, 0.0R, 0.0R), New devDept.Geometry.Vector3D(1.0R, 0.0R, 0.0R), New devDept.Geometry.Vector3D(0.0R, 1.0R, 0.0R)), System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), False, True, False, False, 10, 100, 10, System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer)), System.Drawing.Color.Transparent, False, System.Drawing.Color.FromArgb(CType(CType(12, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)))
        Dim OriginSymbol6 As devDept.Eyeshot.Control.OriginSymbol = New devDept.Eyeshot.Control.OriginSymbol(10, devDept.Eyeshot.Control.originSymbolStyleType.Cross, New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte)), System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Red, System.Drawing.Color.Green, System.Drawing.Color.Blue, "Origin", "X", "Y", "Z", True, Nothing, False)
        Dim RotateSettings8 As devDept.Eyeshot.Control.RotateSettings = New devDept.Eyeshot.Control.RotateSettings(New devDept.Eyeshot.Control.MouseButton(devDept.Eyeshot.Control.mouseButtonsZPR.Middle, devDept.Eyeshot.Control.modifierKeys.None), 10.0R, True, 1.0R, devDept.Eyeshot.rotationType.Trackball, devDept.Eyeshot.rotationCenterType.ModelCenter, New devDept.Geometry.Point3D(0.0R, 0.0R, 0.0R), False)
        Dim ZoomSettings8 As devDept.Eyeshot.Control.ZoomSettings = New devDept.Eyeshot.Control.ZoomSettings(New devDept.Eyeshot.Control.MouseButton(devDept.Eyeshot.Control.mouseButtonsZPR.Middle, devDept.Eyeshot.Control.modifierKeys.Shift), 25, True, devDept.Eyeshot.zoomStyleType.Default, False, 1.0R, System.Drawing.Color.Empty, devDept.Eyeshot.Camera.perspectiveFitType.Zoom, False, 10, True)
        Dim PanSettings8 As devDept.Eyeshot.Control.PanSettings = New devDept.Eyeshot.Control.PanSettings(New devDept.Eyeshot.Control.MouseButton(devDept.Eyeshot.Control.mouseButtonsZPR.Middle, devDept.Eyeshot.Control.modifierKeys.Control), 25, True)
        Dim NavigationSettings8 As devDept.Eyeshot.Control.NavigationSettings = New devDept.Eyeshot.Control.NavigationSettings(devDept.Eyeshot.Camera.navigationType.Default, New devDept.Eyeshot.Control.MouseButton(devDept.Eyeshot.Control.mouseButtonsZPR.Left, devDept.Eyeshot.Control.modifierKeys.None), New devDept.Geometry.Point3D(-1000.0R, -1000.0R, -1000.0R), New devDept.Geometry.Point3D(1000.0R, 1000.0R, 1000.0R), 8.0R, 50.0R, 50.0R)
        Dim CoordinateSystemIcon8 As devDept.Eyeshot.Control.CoordinateSystemIcon = New devDept.Eyeshot.Control.CoordinateSystemIcon(New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte)), System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer)), System.Drawing.Color.OrangeRed, "Origin", "X", "Y", "Z", True, devDept.Eyeshot.Control.coordinateSystemPositionType.BottomLeft, 37, Nothing, False)
        Dim ViewCubeIcon8 As devDept.Eyeshot.Control.ViewCubeIcon = New devDept.Eyeshot.Control.ViewCubeIcon(devDept.Eyeshot.Control.coordinateSystemPositionType.TopRight, True, System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(255, Byte), Integer)), True, "FRONT", "BACK", "LEFT", "RIGHT", "TOP", "BOTTOM", System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), "S"c, "N"c, "W"c, "E"c, True, Nothing, System.Drawing.Color.White, System.Drawing.Color.Black, 120, True, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, New devDept.Geometry.Quaternion(0.0R, 0.0R, 0.0R, 1.0R), True)
        Dim ScaleBar8 As devDept.Eyeshot.Control.ScaleBar = New devDept.Eyeshot.Control.ScaleBar()
        Dim Viewport6 As devDept.Eyeshot.Control.Viewport = New devDept.Eyeshot.Control.Viewport(New System.Drawing.Point(0, 0), New System.Drawing.Size(393, 442), BackgroundSettings6, Camera8, New devDept.Eyeshot.Control.ToolBar() {ToolBar10}, New devDept.Eyeshot.Control.Legend() {Legend18}, Histogram6, devDept.Eyeshot.displayType.Rendered, True, False, False, New devDept.Eyeshot.Control.Grid() {Grid6}, New devDept.Eyeshot.Control.OriginSymbol() {OriginSymbol6}, False, RotateSettings8, ZoomSettings8, PanSettings8, NavigationSettings8, CoordinateSystemIcon8, ViewCubeIcon8, devDept.Eyeshot.viewType.Trimetric, ScaleBar8)
        Me.tbCircle = New System.Windows.Forms.ToolStripButton()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.LabelFsize = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.tbLinechk = New System.Windows.Forms.ToolStripButton()
        Me.selectBox = New System.Windows.Forms.ToolStrip()
        Me.tbSquare = New System.Windows.Forms.ToolStripButton()
        Me.tbPointChk = New System.Windows.Forms.ToolStripButton()
        Me.tbMove = New System.Windows.Forms.ToolStripButton()
        Me.tbRot = New System.Windows.Forms.ToolStripButton()
        Me.tbPickbox = New System.Windows.Forms.ToolStripButton()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Model1 = New devDept.Eyeshot.Control.Design()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.mirrorbtn = New System.Windows.Forms.Button()
        Me.MergeBtn = New System.Windows.Forms.Button()
        Me.LayerTextbox = New System.Windows.Forms.TextBox()
        Me.MakeArc = New System.Windows.Forms.Button()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.IntersectionButton = New System.Windows.Forms.Button()
        Me.DifButton = New System.Windows.Forms.Button()
        Me.UnionButton = New System.Windows.Forms.Button()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.minsize = New System.Windows.Forms.TextBox()
        Me.ColorLabel = New System.Windows.Forms.Label()
        Me.selectmini = New System.Windows.Forms.Button()
        Me.emfButton = New System.Windows.Forms.Button()
        Me.Gridchk = New System.Windows.Forms.CheckBox()
        Me.ChgColor = New System.Windows.Forms.Button()
        Me.weldPara = New System.Windows.Forms.TextBox()
        Me.RegenPara = New System.Windows.Forms.TextBox()
        Me.Layer_Button = New System.Windows.Forms.Button()
        Me.WeldMeshBtn = New System.Windows.Forms.Button()
        Me.RegenButton = New System.Windows.Forms.Button()
        Me.DRZ = New System.Windows.Forms.TextBox()
        Me.DRY = New System.Windows.Forms.TextBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me._btn_Import_STEP = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Xposi = New System.Windows.Forms.TextBox()
        Me.Yposi = New System.Windows.Forms.TextBox()
        Me.Zposi = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me._lblTrans_2 = New System.Windows.Forms.Label()
        Me._lblTrans_1 = New System.Windows.Forms.Label()
        Me.boxX = New System.Windows.Forms.TextBox()
        Me._lblTrans_0 = New System.Windows.Forms.Label()
        Me.boxY = New System.Windows.Forms.TextBox()
        Me.boxZ = New System.Windows.Forms.TextBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.CylinderR1 = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.CylinderH = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.CylinderR0 = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.CylinderPX = New System.Windows.Forms.TextBox()
        Me.CylinderPY = New System.Windows.Forms.TextBox()
        Me.CylinderPZ = New System.Windows.Forms.TextBox()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.movebutton = New System.Windows.Forms.Button()
        Me.Rotbutton = New System.Windows.Forms.Button()
        Me.DX_TXT = New System.Windows.Forms.TextBox()
        Me.DY_TXT = New System.Windows.Forms.TextBox()
        Me.DZ_TXT = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.DRX = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Fillet_value = New System.Windows.Forms.TextBox()
        Me.Make3D = New System.Windows.Forms.Button()
        Me.Fillet_button = New System.Windows.Forms.Button()
        Me.Z_value = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.split = New System.Windows.Forms.Button()
        Me.RevolveButton = New System.Windows.Forms.Button()
        Me.ChamferButton = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.csvReadBtn = New System.Windows.Forms.Button()
        Me.xmlReadBtn = New System.Windows.Forms.Button()
        Me.splitPlaneBtn = New System.Windows.Forms.Button()
        Me.AddBtn = New System.Windows.Forms.Button()
        Me.AutoPoint = New System.Windows.Forms.Button()
        Me.DimensionButton = New System.Windows.Forms.Button()
        Me.XRotbutton = New System.Windows.Forms.Button()
        Me.model2Visible = New System.Windows.Forms.CheckBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.YRotbutton = New System.Windows.Forms.Button()
        Me.ZRotbutton = New System.Windows.Forms.Button()
        Me.saveTCHbtn = New System.Windows.Forms.Button()
        Me.BrefToEnt = New System.Windows.Forms.Button()
        Me.SetEntdataBtn = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.EntdataTxt = New System.Windows.Forms.TextBox()
        Me.Exbutton = New System.Windows.Forms.Button()
        Me.ImportButton = New System.Windows.Forms.Button()
        Me.PurgeBtn = New System.Windows.Forms.Button()
        Me.nothideBtn = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.alpha_check = New System.Windows.Forms.CheckBox()
        Me.hideBtn = New System.Windows.Forms.Button()
        Me.CalcVolumeButton = New System.Windows.Forms.Button()
        Me.makeTree = New System.Windows.Forms.Button()
        Me.LabelSelte = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.selectionFilter = New System.Windows.Forms.ComboBox()
        Me.Return_button = New System.Windows.Forms.Button()
        Me.OpenButton = New System.Windows.Forms.Button()
        Me.Foward_button = New System.Windows.Forms.Button()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SnapDiv = New System.Windows.Forms.TextBox()
        Me.snapflg = New System.Windows.Forms.CheckBox()
        Me.Model2 = New devDept.Eyeshot.Control.Design()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.selectBox.SuspendLayout()
        CType(Me.Model1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Model2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tbCircle
        '
        Me.tbCircle.CheckOnClick = True
        Me.tbCircle.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbCircle.Image = CType(resources.GetObject("tbCircle.Image"), System.Drawing.Image)
        Me.tbCircle.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbCircle.Name = "tbCircle"
        Me.tbCircle.Size = New System.Drawing.Size(23, 22)
        Me.tbCircle.Text = "Circle"
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(286, 642)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(113, 23)
        Me.Button7.TabIndex = 95
        Me.Button7.Text = "履歴ファイルを削除"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'LabelFsize
        '
        Me.LabelFsize.AutoSize = True
        Me.LabelFsize.Location = New System.Drawing.Point(344, 602)
        Me.LabelFsize.Name = "LabelFsize"
        Me.LabelFsize.Size = New System.Drawing.Size(34, 12)
        Me.LabelFsize.TabIndex = 94
        Me.LabelFsize.Text = "--MB"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(294, 602)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(58, 12)
        Me.Label7.TabIndex = 94
        Me.Label7.Text = "履歴サイズ"
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(286, 618)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(116, 23)
        Me.Button6.TabIndex = 93
        Me.Button6.Text = "履歴フォルダを開く"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(292, 576)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(110, 23)
        Me.Button5.TabIndex = 92
        Me.Button5.Text = "手動履歴保存"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(281, 671)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(125, 133)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 91
        Me.PictureBox1.TabStop = False
        '
        'tbLinechk
        '
        Me.tbLinechk.CheckOnClick = True
        Me.tbLinechk.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbLinechk.Image = CType(resources.GetObject("tbLinechk.Image"), System.Drawing.Image)
        Me.tbLinechk.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbLinechk.Name = "tbLinechk"
        Me.tbLinechk.Size = New System.Drawing.Size(23, 22)
        Me.tbLinechk.Text = "Line"
        '
        'selectBox
        '
        Me.selectBox.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbLinechk, Me.tbSquare, Me.tbCircle, Me.tbPointChk, Me.tbMove, Me.tbRot, Me.tbPickbox, Me.ToolStripButton1})
        Me.selectBox.Location = New System.Drawing.Point(0, 0)
        Me.selectBox.Name = "selectBox"
        Me.selectBox.Size = New System.Drawing.Size(983, 25)
        Me.selectBox.TabIndex = 5
        Me.selectBox.Text = "ToolStrip1"
        '
        'tbSquare
        '
        Me.tbSquare.CheckOnClick = True
        Me.tbSquare.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbSquare.Image = CType(resources.GetObject("tbSquare.Image"), System.Drawing.Image)
        Me.tbSquare.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbSquare.Name = "tbSquare"
        Me.tbSquare.Size = New System.Drawing.Size(23, 22)
        Me.tbSquare.Text = "Rectangle"
        '
        'tbPointChk
        '
        Me.tbPointChk.CheckOnClick = True
        Me.tbPointChk.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbPointChk.Image = CType(resources.GetObject("tbPointChk.Image"), System.Drawing.Image)
        Me.tbPointChk.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbPointChk.Name = "tbPointChk"
        Me.tbPointChk.Size = New System.Drawing.Size(23, 22)
        Me.tbPointChk.Text = "Point"
        '
        'tbMove
        '
        Me.tbMove.CheckOnClick = True
        Me.tbMove.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbMove.Image = CType(resources.GetObject("tbMove.Image"), System.Drawing.Image)
        Me.tbMove.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbMove.Name = "tbMove"
        Me.tbMove.Size = New System.Drawing.Size(23, 22)
        Me.tbMove.Text = "Move"
        '
        'tbRot
        '
        Me.tbRot.CheckOnClick = True
        Me.tbRot.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbRot.Image = CType(resources.GetObject("tbRot.Image"), System.Drawing.Image)
        Me.tbRot.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbRot.Name = "tbRot"
        Me.tbRot.Size = New System.Drawing.Size(23, 22)
        Me.tbRot.Text = "ToolStripButton1"
        '
        'tbPickbox
        '
        Me.tbPickbox.CheckOnClick = True
        Me.tbPickbox.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbPickbox.Image = CType(resources.GetObject("tbPickbox.Image"), System.Drawing.Image)
        Me.tbPickbox.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbPickbox.Name = "tbPickbox"
        Me.tbPickbox.Size = New System.Drawing.Size(23, 22)
        Me.tbPickbox.Text = "SelectDrag"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'Model1
        '
        Me.Model1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Model1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Model1.Location = New System.Drawing.Point(0, 0)
        Me.Model1.Name = "Model1"
        Me.Model1.ProgressBar = ProgressBar1
        Me.Model1.Size = New System.Drawing.Size(545, 942)
        Me.Model1.TabIndex = 1
        Me.Model1.TabStop = False
        Me.Model1.Text = "Model1"
        Me.Model1.Viewports.Add(Viewport5)
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 12
        Me.ListBox1.Location = New System.Drawing.Point(296, 0)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.ScrollAlwaysVisible = True
        Me.ListBox1.Size = New System.Drawing.Size(114, 568)
        Me.ListBox1.TabIndex = 89
        '
        'Column3
        '
        Me.Column3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column3.HeaderText = ""
        Me.Column3.Name = "Column3"
        '
        'mirrorbtn
        '
        Me.mirrorbtn.Location = New System.Drawing.Point(302, 13)
        Me.mirrorbtn.Name = "mirrorbtn"
        Me.mirrorbtn.Size = New System.Drawing.Size(75, 23)
        Me.mirrorbtn.TabIndex = 84
        Me.mirrorbtn.Text = "ミラー変換"
        Me.mirrorbtn.UseVisualStyleBackColor = True
        '
        'MergeBtn
        '
        Me.MergeBtn.Location = New System.Drawing.Point(205, 40)
        Me.MergeBtn.Name = "MergeBtn"
        Me.MergeBtn.Size = New System.Drawing.Size(61, 23)
        Me.MergeBtn.TabIndex = 79
        Me.MergeBtn.Text = "Merge"
        Me.MergeBtn.UseVisualStyleBackColor = True
        '
        'LayerTextbox
        '
        Me.LayerTextbox.Location = New System.Drawing.Point(17, 71)
        Me.LayerTextbox.Name = "LayerTextbox"
        Me.LayerTextbox.Size = New System.Drawing.Size(36, 19)
        Me.LayerTextbox.TabIndex = 74
        '
        'MakeArc
        '
        Me.MakeArc.Location = New System.Drawing.Point(24, 156)
        Me.MakeArc.Name = "MakeArc"
        Me.MakeArc.Size = New System.Drawing.Size(80, 23)
        Me.MakeArc.TabIndex = 70
        Me.MakeArc.TabStop = False
        Me.MakeArc.Text = "3点円弧"
        Me.MakeArc.UseVisualStyleBackColor = True
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column1.HeaderText = ""
        Me.Column1.Name = "Column1"
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 0
        Me.ToolTip1.BackColor = System.Drawing.SystemColors.Control
        '
        'IntersectionButton
        '
        Me.IntersectionButton.Location = New System.Drawing.Point(192, 129)
        Me.IntersectionButton.Name = "IntersectionButton"
        Me.IntersectionButton.Size = New System.Drawing.Size(35, 23)
        Me.IntersectionButton.TabIndex = 42
        Me.IntersectionButton.TabStop = False
        Me.IntersectionButton.Text = "積"
        Me.ToolTip1.SetToolTip(Me.IntersectionButton, "2つのモデルが重なっている部分を残す")
        Me.IntersectionButton.UseVisualStyleBackColor = True
        '
        'DifButton
        '
        Me.DifButton.Location = New System.Drawing.Point(150, 129)
        Me.DifButton.Name = "DifButton"
        Me.DifButton.Size = New System.Drawing.Size(35, 23)
        Me.DifButton.TabIndex = 42
        Me.DifButton.TabStop = False
        Me.DifButton.Text = "差"
        Me.ToolTip1.SetToolTip(Me.DifButton, "2つのモデルが重なっている部分を削除")
        Me.DifButton.UseVisualStyleBackColor = True
        '
        'UnionButton
        '
        Me.UnionButton.Location = New System.Drawing.Point(110, 129)
        Me.UnionButton.Name = "UnionButton"
        Me.UnionButton.Size = New System.Drawing.Size(35, 23)
        Me.UnionButton.TabIndex = 41
        Me.UnionButton.TabStop = False
        Me.UnionButton.Text = "和"
        Me.ToolTip1.SetToolTip(Me.UnionButton, "2つのモデルを合体させる。")
        Me.UnionButton.UseVisualStyleBackColor = True
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column2.HeaderText = ""
        Me.Column2.Name = "Column2"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(178, 76)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(23, 12)
        Me.Label6.TabIndex = 68
        Me.Label6.Text = "mm"
        '
        'minsize
        '
        Me.minsize.Location = New System.Drawing.Point(137, 73)
        Me.minsize.Name = "minsize"
        Me.minsize.Size = New System.Drawing.Size(38, 19)
        Me.minsize.TabIndex = 67
        Me.minsize.Text = "50"
        '
        'ColorLabel
        '
        Me.ColorLabel.AutoSize = True
        Me.ColorLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ColorLabel.Location = New System.Drawing.Point(165, 64)
        Me.ColorLabel.Name = "ColorLabel"
        Me.ColorLabel.Size = New System.Drawing.Size(33, 12)
        Me.ColorLabel.TabIndex = 66
        Me.ColorLabel.Text = "       "
        '
        'selectmini
        '
        Me.selectmini.Location = New System.Drawing.Point(203, 71)
        Me.selectmini.Name = "selectmini"
        Me.selectmini.Size = New System.Drawing.Size(179, 23)
        Me.selectmini.TabIndex = 65
        Me.selectmini.TabStop = False
        Me.selectmini.Text = "←より小さい3Dモデルを選択"
        Me.selectmini.UseVisualStyleBackColor = True
        '
        'emfButton
        '
        Me.emfButton.Location = New System.Drawing.Point(102, 243)
        Me.emfButton.Name = "emfButton"
        Me.emfButton.Size = New System.Drawing.Size(43, 23)
        Me.emfButton.TabIndex = 60
        Me.emfButton.TabStop = False
        Me.emfButton.Text = "emf"
        Me.emfButton.UseVisualStyleBackColor = True
        '
        'Gridchk
        '
        Me.Gridchk.AutoSize = True
        Me.Gridchk.Checked = True
        Me.Gridchk.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Gridchk.Location = New System.Drawing.Point(203, 5)
        Me.Gridchk.Name = "Gridchk"
        Me.Gridchk.Size = New System.Drawing.Size(80, 16)
        Me.Gridchk.TabIndex = 58
        Me.Gridchk.Text = "グリッド表示"
        Me.Gridchk.UseVisualStyleBackColor = True
        '
        'ChgColor
        '
        Me.ChgColor.Location = New System.Drawing.Point(204, 61)
        Me.ChgColor.Name = "ChgColor"
        Me.ChgColor.Size = New System.Drawing.Size(75, 23)
        Me.ChgColor.TabIndex = 56
        Me.ChgColor.TabStop = False
        Me.ChgColor.Text = "Color"
        Me.ChgColor.UseVisualStyleBackColor = True
        '
        'weldPara
        '
        Me.weldPara.Location = New System.Drawing.Point(266, 44)
        Me.weldPara.Name = "weldPara"
        Me.weldPara.Size = New System.Drawing.Size(38, 19)
        Me.weldPara.TabIndex = 55
        Me.weldPara.Text = "5"
        '
        'RegenPara
        '
        Me.RegenPara.Location = New System.Drawing.Point(262, 245)
        Me.RegenPara.Name = "RegenPara"
        Me.RegenPara.Size = New System.Drawing.Size(38, 19)
        Me.RegenPara.TabIndex = 55
        Me.RegenPara.Text = "0.1"
        '
        'Layer_Button
        '
        Me.Layer_Button.Location = New System.Drawing.Point(56, 71)
        Me.Layer_Button.Name = "Layer_Button"
        Me.Layer_Button.Size = New System.Drawing.Size(75, 23)
        Me.Layer_Button.TabIndex = 54
        Me.Layer_Button.TabStop = False
        Me.Layer_Button.Text = "レイヤ"
        Me.Layer_Button.UseVisualStyleBackColor = True
        '
        'WeldMeshBtn
        '
        Me.WeldMeshBtn.Location = New System.Drawing.Point(303, 42)
        Me.WeldMeshBtn.Name = "WeldMeshBtn"
        Me.WeldMeshBtn.Size = New System.Drawing.Size(75, 23)
        Me.WeldMeshBtn.TabIndex = 54
        Me.WeldMeshBtn.TabStop = False
        Me.WeldMeshBtn.Text = "Mesh削減"
        Me.WeldMeshBtn.UseVisualStyleBackColor = True
        '
        'RegenButton
        '
        Me.RegenButton.Location = New System.Drawing.Point(303, 245)
        Me.RegenButton.Name = "RegenButton"
        Me.RegenButton.Size = New System.Drawing.Size(75, 23)
        Me.RegenButton.TabIndex = 54
        Me.RegenButton.TabStop = False
        Me.RegenButton.Text = "曲線再描画"
        Me.RegenButton.UseVisualStyleBackColor = True
        '
        'DRZ
        '
        Me.DRZ.Location = New System.Drawing.Point(169, 36)
        Me.DRZ.Name = "DRZ"
        Me.DRZ.Size = New System.Drawing.Size(34, 19)
        Me.DRZ.TabIndex = 53
        Me.DRZ.Text = "0"
        '
        'DRY
        '
        Me.DRY.Location = New System.Drawing.Point(126, 36)
        Me.DRY.Name = "DRY"
        Me.DRY.Size = New System.Drawing.Size(34, 19)
        Me.DRY.TabIndex = 52
        Me.DRY.Text = "0"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer1.Location = New System.Drawing.Point(1, 28)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.AutoScroll = True
        Me.SplitContainer1.Panel1.Controls.Add(Me._btn_Import_STEP)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TabControl1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CheckBox2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Button8)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Button7)
        Me.SplitContainer1.Panel1.Controls.Add(Me.LabelFsize)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label7)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Button6)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Button5)
        Me.SplitContainer1.Panel1.Controls.Add(Me.PictureBox1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ListBox1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Gridchk)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.SnapDiv)
        Me.SplitContainer1.Panel1.Controls.Add(Me.snapflg)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Model2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Model1)
        Me.SplitContainer1.Size = New System.Drawing.Size(982, 960)
        Me.SplitContainer1.SplitterDistance = 431
        Me.SplitContainer1.TabIndex = 4
        Me.SplitContainer1.TabStop = False
        '
        '_btn_Import_STEP
        '
        Me._btn_Import_STEP.Location = New System.Drawing.Point(9, 591)
        Me._btn_Import_STEP.Name = "_btn_Import_STEP"
        Me._btn_Import_STEP.Size = New System.Drawing.Size(120, 23)
        Me._btn_Import_STEP.TabIndex = 102
        Me._btn_Import_STEP.Text = "STEPインポート"
        Me._btn_Import_STEP.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(3, 51)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(287, 178)
        Me.TabControl1.TabIndex = 51
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label13)
        Me.TabPage1.Controls.Add(Me.Label14)
        Me.TabPage1.Controls.Add(Me.Label15)
        Me.TabPage1.Controls.Add(Me.Label16)
        Me.TabPage1.Controls.Add(Me.Label17)
        Me.TabPage1.Controls.Add(Me.Label18)
        Me.TabPage1.Controls.Add(Me.Xposi)
        Me.TabPage1.Controls.Add(Me.Yposi)
        Me.TabPage1.Controls.Add(Me.Zposi)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.Label12)
        Me.TabPage1.Controls.Add(Me.Label11)
        Me.TabPage1.Controls.Add(Me.Button9)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me._lblTrans_2)
        Me.TabPage1.Controls.Add(Me._lblTrans_1)
        Me.TabPage1.Controls.Add(Me.boxX)
        Me.TabPage1.Controls.Add(Me._lblTrans_0)
        Me.TabPage1.Controls.Add(Me.boxY)
        Me.TabPage1.Controls.Add(Me.boxZ)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(279, 152)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "ボックス"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(12, 29)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(12, 12)
        Me.Label13.TabIndex = 61
        Me.Label13.Text = "X"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(78, 29)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(12, 12)
        Me.Label14.TabIndex = 60
        Me.Label14.Text = "Y"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(11, 8)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(57, 12)
        Me.Label15.TabIndex = 58
        Me.Label15.Text = "コーナ位置"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(141, 29)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(12, 12)
        Me.Label16.TabIndex = 59
        Me.Label16.Text = "Z"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.SystemColors.Control
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(145, 29)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(0, 12)
        Me.Label17.TabIndex = 56
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.SystemColors.Control
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(78, 29)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(0, 12)
        Me.Label18.TabIndex = 57
        '
        'Xposi
        '
        Me.Xposi.AcceptsReturn = True
        Me.Xposi.BackColor = System.Drawing.SystemColors.Window
        Me.Xposi.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Xposi.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Xposi.Location = New System.Drawing.Point(27, 26)
        Me.Xposi.MaxLength = 0
        Me.Xposi.Name = "Xposi"
        Me.Xposi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Xposi.Size = New System.Drawing.Size(37, 19)
        Me.Xposi.TabIndex = 53
        Me.Xposi.Text = "0"
        Me.Xposi.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Yposi
        '
        Me.Yposi.AcceptsReturn = True
        Me.Yposi.BackColor = System.Drawing.SystemColors.Window
        Me.Yposi.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Yposi.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Yposi.Location = New System.Drawing.Point(94, 26)
        Me.Yposi.MaxLength = 0
        Me.Yposi.Name = "Yposi"
        Me.Yposi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Yposi.Size = New System.Drawing.Size(37, 19)
        Me.Yposi.TabIndex = 54
        Me.Yposi.Text = "0"
        Me.Yposi.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Zposi
        '
        Me.Zposi.AcceptsReturn = True
        Me.Zposi.BackColor = System.Drawing.SystemColors.Window
        Me.Zposi.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Zposi.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Zposi.Location = New System.Drawing.Point(161, 26)
        Me.Zposi.MaxLength = 0
        Me.Zposi.Name = "Zposi"
        Me.Zposi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Zposi.Size = New System.Drawing.Size(37, 19)
        Me.Zposi.TabIndex = 55
        Me.Zposi.Text = "0"
        Me.Zposi.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(12, 83)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(12, 12)
        Me.Label9.TabIndex = 52
        Me.Label9.Text = "X"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(78, 83)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(12, 12)
        Me.Label10.TabIndex = 51
        Me.Label10.Text = "Y"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(11, 60)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(49, 12)
        Me.Label12.TabIndex = 50
        Me.Label12.Text = "縦横高さ"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(141, 83)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(12, 12)
        Me.Label11.TabIndex = 50
        Me.Label11.Text = "Z"
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(137, 105)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(63, 23)
        Me.Button9.TabIndex = 42
        Me.Button9.Text = "ボックス"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(5, 3)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(0, 12)
        Me.Label8.TabIndex = 49
        '
        '_lblTrans_2
        '
        Me._lblTrans_2.AutoSize = True
        Me._lblTrans_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblTrans_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTrans_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTrans_2.Location = New System.Drawing.Point(145, 83)
        Me._lblTrans_2.Name = "_lblTrans_2"
        Me._lblTrans_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTrans_2.Size = New System.Drawing.Size(0, 12)
        Me._lblTrans_2.TabIndex = 46
        '
        '_lblTrans_1
        '
        Me._lblTrans_1.AutoSize = True
        Me._lblTrans_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblTrans_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTrans_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTrans_1.Location = New System.Drawing.Point(78, 83)
        Me._lblTrans_1.Name = "_lblTrans_1"
        Me._lblTrans_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTrans_1.Size = New System.Drawing.Size(0, 12)
        Me._lblTrans_1.TabIndex = 47
        '
        'boxX
        '
        Me.boxX.AcceptsReturn = True
        Me.boxX.BackColor = System.Drawing.SystemColors.Window
        Me.boxX.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.boxX.ForeColor = System.Drawing.SystemColors.WindowText
        Me.boxX.Location = New System.Drawing.Point(27, 80)
        Me.boxX.MaxLength = 0
        Me.boxX.Name = "boxX"
        Me.boxX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.boxX.Size = New System.Drawing.Size(37, 19)
        Me.boxX.TabIndex = 43
        Me.boxX.Text = "100"
        Me.boxX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_lblTrans_0
        '
        Me._lblTrans_0.AutoSize = True
        Me._lblTrans_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblTrans_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTrans_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTrans_0.Location = New System.Drawing.Point(5, 24)
        Me._lblTrans_0.Name = "_lblTrans_0"
        Me._lblTrans_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTrans_0.Size = New System.Drawing.Size(0, 12)
        Me._lblTrans_0.TabIndex = 48
        '
        'boxY
        '
        Me.boxY.AcceptsReturn = True
        Me.boxY.BackColor = System.Drawing.SystemColors.Window
        Me.boxY.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.boxY.ForeColor = System.Drawing.SystemColors.WindowText
        Me.boxY.Location = New System.Drawing.Point(94, 80)
        Me.boxY.MaxLength = 0
        Me.boxY.Name = "boxY"
        Me.boxY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.boxY.Size = New System.Drawing.Size(37, 19)
        Me.boxY.TabIndex = 44
        Me.boxY.Text = "100"
        Me.boxY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'boxZ
        '
        Me.boxZ.AcceptsReturn = True
        Me.boxZ.BackColor = System.Drawing.SystemColors.Window
        Me.boxZ.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.boxZ.ForeColor = System.Drawing.SystemColors.WindowText
        Me.boxZ.Location = New System.Drawing.Point(161, 80)
        Me.boxZ.MaxLength = 0
        Me.boxZ.Name = "boxZ"
        Me.boxZ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.boxZ.Size = New System.Drawing.Size(37, 19)
        Me.boxZ.TabIndex = 45
        Me.boxZ.Text = "100"
        Me.boxZ.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.CylinderR1)
        Me.TabPage2.Controls.Add(Me.Label25)
        Me.TabPage2.Controls.Add(Me.CylinderH)
        Me.TabPage2.Controls.Add(Me.Label24)
        Me.TabPage2.Controls.Add(Me.CylinderR0)
        Me.TabPage2.Controls.Add(Me.Label19)
        Me.TabPage2.Controls.Add(Me.Label20)
        Me.TabPage2.Controls.Add(Me.Label23)
        Me.TabPage2.Controls.Add(Me.Label21)
        Me.TabPage2.Controls.Add(Me.Label22)
        Me.TabPage2.Controls.Add(Me.CylinderPX)
        Me.TabPage2.Controls.Add(Me.CylinderPY)
        Me.TabPage2.Controls.Add(Me.CylinderPZ)
        Me.TabPage2.Controls.Add(Me.Button10)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(279, 152)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "シリンダー"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'CylinderR1
        '
        Me.CylinderR1.Location = New System.Drawing.Point(172, 62)
        Me.CylinderR1.Name = "CylinderR1"
        Me.CylinderR1.Size = New System.Drawing.Size(37, 19)
        Me.CylinderR1.TabIndex = 73
        Me.CylinderR1.Text = "50"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.SystemColors.Control
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label25.Location = New System.Drawing.Point(113, 65)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(53, 12)
        Me.Label25.TabIndex = 72
        Me.Label25.Text = "上面半径"
        '
        'CylinderH
        '
        Me.CylinderH.Location = New System.Drawing.Point(50, 98)
        Me.CylinderH.Name = "CylinderH"
        Me.CylinderH.Size = New System.Drawing.Size(37, 19)
        Me.CylinderH.TabIndex = 71
        Me.CylinderH.Text = "50"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.SystemColors.Control
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(19, 101)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(25, 12)
        Me.Label24.TabIndex = 70
        Me.Label24.Text = "高さ"
        '
        'CylinderR0
        '
        Me.CylinderR0.Location = New System.Drawing.Point(70, 62)
        Me.CylinderR0.Name = "CylinderR0"
        Me.CylinderR0.Size = New System.Drawing.Size(37, 19)
        Me.CylinderR0.TabIndex = 69
        Me.CylinderR0.Text = "50"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(12, 29)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(12, 12)
        Me.Label19.TabIndex = 68
        Me.Label19.Text = "X"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.SystemColors.Control
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(78, 29)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(12, 12)
        Me.Label20.TabIndex = 67
        Me.Label20.Text = "Y"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.SystemColors.Control
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(11, 65)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(53, 12)
        Me.Label23.TabIndex = 65
        Me.Label23.Text = "底面半径"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.SystemColors.Control
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(11, 8)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(87, 12)
        Me.Label21.TabIndex = 65
        Me.Label21.Text = "底面の中心位置"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.BackColor = System.Drawing.SystemColors.Control
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(141, 29)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(12, 12)
        Me.Label22.TabIndex = 66
        Me.Label22.Text = "Z"
        '
        'CylinderPX
        '
        Me.CylinderPX.AcceptsReturn = True
        Me.CylinderPX.BackColor = System.Drawing.SystemColors.Window
        Me.CylinderPX.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.CylinderPX.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CylinderPX.Location = New System.Drawing.Point(27, 26)
        Me.CylinderPX.MaxLength = 0
        Me.CylinderPX.Name = "CylinderPX"
        Me.CylinderPX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CylinderPX.Size = New System.Drawing.Size(37, 19)
        Me.CylinderPX.TabIndex = 62
        Me.CylinderPX.Text = "0"
        Me.CylinderPX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CylinderPY
        '
        Me.CylinderPY.AcceptsReturn = True
        Me.CylinderPY.BackColor = System.Drawing.SystemColors.Window
        Me.CylinderPY.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.CylinderPY.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CylinderPY.Location = New System.Drawing.Point(94, 26)
        Me.CylinderPY.MaxLength = 0
        Me.CylinderPY.Name = "CylinderPY"
        Me.CylinderPY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CylinderPY.Size = New System.Drawing.Size(37, 19)
        Me.CylinderPY.TabIndex = 63
        Me.CylinderPY.Text = "0"
        Me.CylinderPY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CylinderPZ
        '
        Me.CylinderPZ.AcceptsReturn = True
        Me.CylinderPZ.BackColor = System.Drawing.SystemColors.Window
        Me.CylinderPZ.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.CylinderPZ.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CylinderPZ.Location = New System.Drawing.Point(161, 26)
        Me.CylinderPZ.MaxLength = 0
        Me.CylinderPZ.Name = "CylinderPZ"
        Me.CylinderPZ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CylinderPZ.Size = New System.Drawing.Size(37, 19)
        Me.CylinderPZ.TabIndex = 64
        Me.CylinderPZ.Text = "0"
        Me.CylinderPZ.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(202, 123)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(63, 23)
        Me.Button10.TabIndex = 50
        Me.Button10.Text = "シリンダ"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.movebutton)
        Me.GroupBox3.Controls.Add(Me.Rotbutton)
        Me.GroupBox3.Controls.Add(Me.DX_TXT)
        Me.GroupBox3.Controls.Add(Me.DY_TXT)
        Me.GroupBox3.Controls.Add(Me.DZ_TXT)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.DRX)
        Me.GroupBox3.Controls.Add(Me.DRY)
        Me.GroupBox3.Controls.Add(Me.DRZ)
        Me.GroupBox3.Controls.Add(Me.ChgColor)
        Me.GroupBox3.Controls.Add(Me.ColorLabel)
        Me.GroupBox3.Location = New System.Drawing.Point(9, 254)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(286, 98)
        Me.GroupBox3.TabIndex = 101
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "レイアウト"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(68, 12)
        Me.Label4.TabIndex = 37
        Me.Label4.Text = "(DX,DY,DZ)="
        '
        'movebutton
        '
        Me.movebutton.Location = New System.Drawing.Point(211, 10)
        Me.movebutton.Name = "movebutton"
        Me.movebutton.Size = New System.Drawing.Size(69, 23)
        Me.movebutton.TabIndex = 0
        Me.movebutton.TabStop = False
        Me.movebutton.Text = "移動"
        Me.movebutton.UseVisualStyleBackColor = True
        '
        'Rotbutton
        '
        Me.Rotbutton.Location = New System.Drawing.Point(211, 34)
        Me.Rotbutton.Name = "Rotbutton"
        Me.Rotbutton.Size = New System.Drawing.Size(70, 23)
        Me.Rotbutton.TabIndex = 35
        Me.Rotbutton.TabStop = False
        Me.Rotbutton.Text = "回転"
        Me.Rotbutton.UseVisualStyleBackColor = True
        '
        'DX_TXT
        '
        Me.DX_TXT.Location = New System.Drawing.Point(86, 10)
        Me.DX_TXT.Name = "DX_TXT"
        Me.DX_TXT.Size = New System.Drawing.Size(34, 19)
        Me.DX_TXT.TabIndex = 36
        Me.DX_TXT.Text = "0"
        '
        'DY_TXT
        '
        Me.DY_TXT.Location = New System.Drawing.Point(126, 10)
        Me.DY_TXT.Name = "DY_TXT"
        Me.DY_TXT.Size = New System.Drawing.Size(34, 19)
        Me.DY_TXT.TabIndex = 37
        Me.DY_TXT.Text = "0"
        '
        'DZ_TXT
        '
        Me.DZ_TXT.Location = New System.Drawing.Point(169, 10)
        Me.DZ_TXT.Name = "DZ_TXT"
        Me.DZ_TXT.Size = New System.Drawing.Size(34, 19)
        Me.DZ_TXT.TabIndex = 38
        Me.DZ_TXT.Text = "0"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 39)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 12)
        Me.Label5.TabIndex = 38
        Me.Label5.Text = "(Rx,Ry,Rz)="
        '
        'DRX
        '
        Me.DRX.Location = New System.Drawing.Point(86, 36)
        Me.DRX.Name = "DRX"
        Me.DRX.Size = New System.Drawing.Size(34, 19)
        Me.DRX.TabIndex = 39
        Me.DRX.Text = "0"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Fillet_value)
        Me.GroupBox2.Controls.Add(Me.Make3D)
        Me.GroupBox2.Controls.Add(Me.Fillet_button)
        Me.GroupBox2.Controls.Add(Me.Z_value)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.split)
        Me.GroupBox2.Controls.Add(Me.RevolveButton)
        Me.GroupBox2.Controls.Add(Me.ChamferButton)
        Me.GroupBox2.Controls.Add(Me.DataGridView1)
        Me.GroupBox2.Location = New System.Drawing.Point(5, 358)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(272, 227)
        Me.GroupBox2.TabIndex = 100
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "詳細作図"
        '
        'Fillet_value
        '
        Me.Fillet_value.Location = New System.Drawing.Point(33, 16)
        Me.Fillet_value.Name = "Fillet_value"
        Me.Fillet_value.Size = New System.Drawing.Size(66, 19)
        Me.Fillet_value.TabIndex = 24
        Me.Fillet_value.Text = "10"
        '
        'Make3D
        '
        Me.Make3D.Location = New System.Drawing.Point(105, 70)
        Me.Make3D.Name = "Make3D"
        Me.Make3D.Size = New System.Drawing.Size(75, 23)
        Me.Make3D.TabIndex = 10
        Me.Make3D.TabStop = False
        Me.Make3D.Text = "押し出し"
        Me.Make3D.UseVisualStyleBackColor = True
        '
        'Fillet_button
        '
        Me.Fillet_button.Location = New System.Drawing.Point(105, 14)
        Me.Fillet_button.Name = "Fillet_button"
        Me.Fillet_button.Size = New System.Drawing.Size(75, 23)
        Me.Fillet_button.TabIndex = 11
        Me.Fillet_button.TabStop = False
        Me.Fillet_button.Text = "フィレット"
        Me.Fillet_button.UseVisualStyleBackColor = True
        '
        'Z_value
        '
        Me.Z_value.Location = New System.Drawing.Point(38, 74)
        Me.Z_value.Name = "Z_value"
        Me.Z_value.Size = New System.Drawing.Size(35, 19)
        Me.Z_value.TabIndex = 25
        Me.Z_value.Text = "10"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(19, 12)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "R="
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(79, 77)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(23, 12)
        Me.Label2.TabIndex = 27
        Me.Label2.Text = "mm"
        '
        'split
        '
        Me.split.Location = New System.Drawing.Point(105, 43)
        Me.split.Name = "split"
        Me.split.Size = New System.Drawing.Size(75, 23)
        Me.split.TabIndex = 30
        Me.split.TabStop = False
        Me.split.Text = "交点分割"
        Me.split.UseVisualStyleBackColor = True
        '
        'RevolveButton
        '
        Me.RevolveButton.Location = New System.Drawing.Point(105, 94)
        Me.RevolveButton.Name = "RevolveButton"
        Me.RevolveButton.Size = New System.Drawing.Size(107, 23)
        Me.RevolveButton.TabIndex = 43
        Me.RevolveButton.TabStop = False
        Me.RevolveButton.Text = "X軸:回転押し出し"
        Me.RevolveButton.UseVisualStyleBackColor = True
        '
        'ChamferButton
        '
        Me.ChamferButton.Location = New System.Drawing.Point(186, 14)
        Me.ChamferButton.Name = "ChamferButton"
        Me.ChamferButton.Size = New System.Drawing.Size(75, 23)
        Me.ChamferButton.TabIndex = 44
        Me.ChamferButton.TabStop = False
        Me.ChamferButton.Text = "面取り"
        Me.ChamferButton.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGridView1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.ColumnHeadersVisible = False
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3})
        Me.DataGridView1.Location = New System.Drawing.Point(6, 119)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
        Me.DataGridView1.RowTemplate.Height = 21
        Me.DataGridView1.Size = New System.Drawing.Size(266, 103)
        Me.DataGridView1.TabIndex = 32
        Me.DataGridView1.TabStop = False
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(10, 801)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(71, 16)
        Me.CheckBox2.TabIndex = 99
        Me.CheckBox2.Text = "デバック用"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.UnionButton)
        Me.GroupBox1.Controls.Add(Me.DifButton)
        Me.GroupBox1.Controls.Add(Me.csvReadBtn)
        Me.GroupBox1.Controls.Add(Me.IntersectionButton)
        Me.GroupBox1.Controls.Add(Me.xmlReadBtn)
        Me.GroupBox1.Controls.Add(Me.splitPlaneBtn)
        Me.GroupBox1.Controls.Add(Me.AddBtn)
        Me.GroupBox1.Controls.Add(Me.MakeArc)
        Me.GroupBox1.Controls.Add(Me.AutoPoint)
        Me.GroupBox1.Controls.Add(Me.DimensionButton)
        Me.GroupBox1.Controls.Add(Me.RegenPara)
        Me.GroupBox1.Controls.Add(Me.RegenButton)
        Me.GroupBox1.Controls.Add(Me.XRotbutton)
        Me.GroupBox1.Controls.Add(Me.model2Visible)
        Me.GroupBox1.Controls.Add(Me.CheckBox1)
        Me.GroupBox1.Controls.Add(Me.YRotbutton)
        Me.GroupBox1.Controls.Add(Me.ZRotbutton)
        Me.GroupBox1.Controls.Add(Me.saveTCHbtn)
        Me.GroupBox1.Controls.Add(Me.BrefToEnt)
        Me.GroupBox1.Controls.Add(Me.SetEntdataBtn)
        Me.GroupBox1.Controls.Add(Me.Button4)
        Me.GroupBox1.Controls.Add(Me.EntdataTxt)
        Me.GroupBox1.Controls.Add(Me.mirrorbtn)
        Me.GroupBox1.Controls.Add(Me.emfButton)
        Me.GroupBox1.Controls.Add(Me.Exbutton)
        Me.GroupBox1.Controls.Add(Me.ImportButton)
        Me.GroupBox1.Controls.Add(Me.selectmini)
        Me.GroupBox1.Controls.Add(Me.minsize)
        Me.GroupBox1.Controls.Add(Me.PurgeBtn)
        Me.GroupBox1.Controls.Add(Me.nothideBtn)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.MergeBtn)
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.alpha_check)
        Me.GroupBox1.Controls.Add(Me.hideBtn)
        Me.GroupBox1.Controls.Add(Me.CalcVolumeButton)
        Me.GroupBox1.Controls.Add(Me.makeTree)
        Me.GroupBox1.Controls.Add(Me.LabelSelte)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.selectionFilter)
        Me.GroupBox1.Controls.Add(Me.WeldMeshBtn)
        Me.GroupBox1.Controls.Add(Me.Layer_Button)
        Me.GroupBox1.Controls.Add(Me.weldPara)
        Me.GroupBox1.Controls.Add(Me.LayerTextbox)
        Me.GroupBox1.Controls.Add(Me.Return_button)
        Me.GroupBox1.Controls.Add(Me.OpenButton)
        Me.GroupBox1.Controls.Add(Me.Foward_button)
        Me.GroupBox1.Controls.Add(Me.SaveButton)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 823)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(381, 491)
        Me.GroupBox1.TabIndex = 98
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Debug"
        Me.GroupBox1.Visible = False
        '
        'csvReadBtn
        '
        Me.csvReadBtn.Location = New System.Drawing.Point(319, 274)
        Me.csvReadBtn.Name = "csvReadBtn"
        Me.csvReadBtn.Size = New System.Drawing.Size(58, 23)
        Me.csvReadBtn.TabIndex = 96
        Me.csvReadBtn.Text = "csvRead"
        Me.csvReadBtn.UseVisualStyleBackColor = True
        '
        'xmlReadBtn
        '
        Me.xmlReadBtn.Location = New System.Drawing.Point(255, 274)
        Me.xmlReadBtn.Name = "xmlReadBtn"
        Me.xmlReadBtn.Size = New System.Drawing.Size(58, 23)
        Me.xmlReadBtn.TabIndex = 96
        Me.xmlReadBtn.Text = "xmlRead"
        Me.xmlReadBtn.UseVisualStyleBackColor = True
        '
        'splitPlaneBtn
        '
        Me.splitPlaneBtn.Location = New System.Drawing.Point(233, 129)
        Me.splitPlaneBtn.Name = "splitPlaneBtn"
        Me.splitPlaneBtn.Size = New System.Drawing.Size(75, 23)
        Me.splitPlaneBtn.TabIndex = 77
        Me.splitPlaneBtn.TabStop = False
        Me.splitPlaneBtn.Text = "XY面分割"
        Me.splitPlaneBtn.UseVisualStyleBackColor = True
        '
        'AddBtn
        '
        Me.AddBtn.Location = New System.Drawing.Point(310, 129)
        Me.AddBtn.Name = "AddBtn"
        Me.AddBtn.Size = New System.Drawing.Size(68, 23)
        Me.AddBtn.TabIndex = 88
        Me.AddBtn.Text = "ToSolid"
        Me.AddBtn.UseVisualStyleBackColor = True
        '
        'AutoPoint
        '
        Me.AutoPoint.Location = New System.Drawing.Point(24, 187)
        Me.AutoPoint.Name = "AutoPoint"
        Me.AutoPoint.Size = New System.Drawing.Size(75, 23)
        Me.AutoPoint.TabIndex = 40
        Me.AutoPoint.TabStop = False
        Me.AutoPoint.Text = "AutoPoint"
        Me.AutoPoint.UseVisualStyleBackColor = True
        '
        'DimensionButton
        '
        Me.DimensionButton.Location = New System.Drawing.Point(110, 187)
        Me.DimensionButton.Name = "DimensionButton"
        Me.DimensionButton.Size = New System.Drawing.Size(75, 23)
        Me.DimensionButton.TabIndex = 59
        Me.DimensionButton.TabStop = False
        Me.DimensionButton.Text = "寸法(没）"
        Me.DimensionButton.UseVisualStyleBackColor = True
        Me.DimensionButton.Visible = False
        '
        'XRotbutton
        '
        Me.XRotbutton.Location = New System.Drawing.Point(107, 154)
        Me.XRotbutton.Name = "XRotbutton"
        Me.XRotbutton.Size = New System.Drawing.Size(44, 23)
        Me.XRotbutton.TabIndex = 61
        Me.XRotbutton.TabStop = False
        Me.XRotbutton.Text = "X90"
        Me.XRotbutton.UseVisualStyleBackColor = True
        '
        'model2Visible
        '
        Me.model2Visible.AutoSize = True
        Me.model2Visible.Location = New System.Drawing.Point(156, 310)
        Me.model2Visible.Name = "model2Visible"
        Me.model2Visible.Size = New System.Drawing.Size(60, 16)
        Me.model2Visible.TabIndex = 86
        Me.model2Visible.Text = "model2"
        Me.model2Visible.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(51, 336)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(94, 16)
        Me.CheckBox1.TabIndex = 87
        Me.CheckBox1.Text = "SkipsmallSize"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'YRotbutton
        '
        Me.YRotbutton.Location = New System.Drawing.Point(151, 154)
        Me.YRotbutton.Name = "YRotbutton"
        Me.YRotbutton.Size = New System.Drawing.Size(44, 23)
        Me.YRotbutton.TabIndex = 62
        Me.YRotbutton.TabStop = False
        Me.YRotbutton.Text = "Y90"
        Me.YRotbutton.UseVisualStyleBackColor = True
        '
        'ZRotbutton
        '
        Me.ZRotbutton.Location = New System.Drawing.Point(198, 154)
        Me.ZRotbutton.Name = "ZRotbutton"
        Me.ZRotbutton.Size = New System.Drawing.Size(44, 23)
        Me.ZRotbutton.TabIndex = 63
        Me.ZRotbutton.TabStop = False
        Me.ZRotbutton.Text = "Z90"
        Me.ZRotbutton.UseVisualStyleBackColor = True
        '
        'saveTCHbtn
        '
        Me.saveTCHbtn.Location = New System.Drawing.Point(222, 332)
        Me.saveTCHbtn.Name = "saveTCHbtn"
        Me.saveTCHbtn.Size = New System.Drawing.Size(75, 23)
        Me.saveTCHbtn.TabIndex = 85
        Me.saveTCHbtn.TabStop = False
        Me.saveTCHbtn.Text = "Save[.TCH]"
        Me.saveTCHbtn.UseVisualStyleBackColor = True
        '
        'BrefToEnt
        '
        Me.BrefToEnt.Location = New System.Drawing.Point(217, 100)
        Me.BrefToEnt.Name = "BrefToEnt"
        Me.BrefToEnt.Size = New System.Drawing.Size(160, 23)
        Me.BrefToEnt.TabIndex = 72
        Me.BrefToEnt.Text = "BlockRefの位置編集を伝播"
        Me.BrefToEnt.UseVisualStyleBackColor = True
        '
        'SetEntdataBtn
        '
        Me.SetEntdataBtn.Location = New System.Drawing.Point(174, 274)
        Me.SetEntdataBtn.Name = "SetEntdataBtn"
        Me.SetEntdataBtn.Size = New System.Drawing.Size(75, 23)
        Me.SetEntdataBtn.TabIndex = 82
        Me.SetEntdataBtn.Text = "SetEntData"
        Me.SetEntdataBtn.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(209, 216)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 23)
        Me.Button4.TabIndex = 83
        Me.Button4.Text = "選択反転"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'EntdataTxt
        '
        Me.EntdataTxt.Location = New System.Drawing.Point(68, 274)
        Me.EntdataTxt.Name = "EntdataTxt"
        Me.EntdataTxt.Size = New System.Drawing.Size(100, 19)
        Me.EntdataTxt.TabIndex = 81
        '
        'Exbutton
        '
        Me.Exbutton.Location = New System.Drawing.Point(303, 303)
        Me.Exbutton.Name = "Exbutton"
        Me.Exbutton.Size = New System.Drawing.Size(75, 23)
        Me.Exbutton.TabIndex = 49
        Me.Exbutton.TabStop = False
        Me.Exbutton.Text = "Export"
        Me.Exbutton.UseVisualStyleBackColor = True
        '
        'ImportButton
        '
        Me.ImportButton.Location = New System.Drawing.Point(222, 303)
        Me.ImportButton.Name = "ImportButton"
        Me.ImportButton.Size = New System.Drawing.Size(75, 23)
        Me.ImportButton.TabIndex = 48
        Me.ImportButton.TabStop = False
        Me.ImportButton.Text = "Import"
        Me.ImportButton.UseVisualStyleBackColor = True
        '
        'PurgeBtn
        '
        Me.PurgeBtn.Location = New System.Drawing.Point(25, 216)
        Me.PurgeBtn.Name = "PurgeBtn"
        Me.PurgeBtn.Size = New System.Drawing.Size(75, 23)
        Me.PurgeBtn.TabIndex = 80
        Me.PurgeBtn.Text = "メモリクリア"
        Me.PurgeBtn.UseVisualStyleBackColor = True
        '
        'nothideBtn
        '
        Me.nothideBtn.Location = New System.Drawing.Point(102, 216)
        Me.nothideBtn.Name = "nothideBtn"
        Me.nothideBtn.Size = New System.Drawing.Size(106, 23)
        Me.nothideBtn.TabIndex = 78
        Me.nothideBtn.Text = "モデル表示"
        Me.nothideBtn.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(142, 40)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(53, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.TabStop = False
        Me.Button1.Text = "box"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(148, 241)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(103, 23)
        Me.Button3.TabIndex = 45
        Me.Button3.TabStop = False
        Me.Button3.Text = "表示モード切替"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'alpha_check
        '
        Me.alpha_check.AutoSize = True
        Me.alpha_check.Location = New System.Drawing.Point(51, 245)
        Me.alpha_check.Name = "alpha_check"
        Me.alpha_check.Size = New System.Drawing.Size(48, 16)
        Me.alpha_check.TabIndex = 50
        Me.alpha_check.Text = "透過"
        Me.alpha_check.UseVisualStyleBackColor = True
        '
        'hideBtn
        '
        Me.hideBtn.Location = New System.Drawing.Point(271, 187)
        Me.hideBtn.Name = "hideBtn"
        Me.hideBtn.Size = New System.Drawing.Size(106, 23)
        Me.hideBtn.TabIndex = 78
        Me.hideBtn.Text = "選択モデル非表示"
        Me.hideBtn.UseVisualStyleBackColor = True
        '
        'CalcVolumeButton
        '
        Me.CalcVolumeButton.Enabled = False
        Me.CalcVolumeButton.Location = New System.Drawing.Point(136, 100)
        Me.CalcVolumeButton.Name = "CalcVolumeButton"
        Me.CalcVolumeButton.Size = New System.Drawing.Size(75, 23)
        Me.CalcVolumeButton.TabIndex = 57
        Me.CalcVolumeButton.TabStop = False
        Me.CalcVolumeButton.Text = "体積計算"
        Me.CalcVolumeButton.UseVisualStyleBackColor = True
        '
        'makeTree
        '
        Me.makeTree.Location = New System.Drawing.Point(190, 187)
        Me.makeTree.Name = "makeTree"
        Me.makeTree.Size = New System.Drawing.Size(75, 23)
        Me.makeTree.TabIndex = 71
        Me.makeTree.TabStop = False
        Me.makeTree.Text = "階層表示"
        Me.makeTree.UseVisualStyleBackColor = True
        '
        'LabelSelte
        '
        Me.LabelSelte.AutoSize = True
        Me.LabelSelte.Location = New System.Drawing.Point(154, 16)
        Me.LabelSelte.Name = "LabelSelte"
        Me.LabelSelte.Size = New System.Drawing.Size(62, 12)
        Me.LabelSelte.TabIndex = 76
        Me.LabelSelte.Text = "選択フィルタ"
        '
        'Button2
        '
        Me.Button2.Enabled = False
        Me.Button2.Location = New System.Drawing.Point(68, 40)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 69
        Me.Button2.TabStop = False
        Me.Button2.Text = "小穴削除"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'selectionFilter
        '
        Me.selectionFilter.FormattingEnabled = True
        Me.selectionFilter.Items.AddRange(New Object() {"モデル", "線", "頂点"})
        Me.selectionFilter.Location = New System.Drawing.Point(225, 13)
        Me.selectionFilter.Name = "selectionFilter"
        Me.selectionFilter.Size = New System.Drawing.Size(75, 20)
        Me.selectionFilter.TabIndex = 75
        Me.selectionFilter.Text = "モデル"
        '
        'Return_button
        '
        Me.Return_button.Enabled = False
        Me.Return_button.Location = New System.Drawing.Point(290, 216)
        Me.Return_button.Name = "Return_button"
        Me.Return_button.Size = New System.Drawing.Size(41, 23)
        Me.Return_button.TabIndex = 28
        Me.Return_button.TabStop = False
        Me.Return_button.Text = "戻る"
        Me.Return_button.UseVisualStyleBackColor = True
        '
        'OpenButton
        '
        Me.OpenButton.Location = New System.Drawing.Point(147, 332)
        Me.OpenButton.Name = "OpenButton"
        Me.OpenButton.Size = New System.Drawing.Size(75, 23)
        Me.OpenButton.TabIndex = 18
        Me.OpenButton.TabStop = False
        Me.OpenButton.Text = "Open[.TCH]"
        Me.OpenButton.UseVisualStyleBackColor = True
        '
        'Foward_button
        '
        Me.Foward_button.Enabled = False
        Me.Foward_button.Location = New System.Drawing.Point(335, 216)
        Me.Foward_button.Name = "Foward_button"
        Me.Foward_button.Size = New System.Drawing.Size(43, 23)
        Me.Foward_button.TabIndex = 29
        Me.Foward_button.TabStop = False
        Me.Foward_button.Text = "進む"
        Me.Foward_button.UseVisualStyleBackColor = True
        '
        'SaveButton
        '
        Me.SaveButton.Location = New System.Drawing.Point(302, 332)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Size = New System.Drawing.Size(75, 23)
        Me.SaveButton.TabIndex = 18
        Me.SaveButton.TabStop = False
        Me.SaveButton.Text = "Save[.eye]"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(8, 22)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(154, 23)
        Me.Button8.TabIndex = 97
        Me.Button8.Text = "作図モデルを貼り付け"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(38, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 12)
        Me.Label3.TabIndex = 34
        Me.Label3.Text = "スナップ[mm]"
        '
        'SnapDiv
        '
        Me.SnapDiv.Location = New System.Drawing.Point(104, 3)
        Me.SnapDiv.Name = "SnapDiv"
        Me.SnapDiv.Size = New System.Drawing.Size(47, 19)
        Me.SnapDiv.TabIndex = 33
        Me.SnapDiv.Text = "1"
        '
        'snapflg
        '
        Me.snapflg.AutoSize = True
        Me.snapflg.Checked = True
        Me.snapflg.CheckState = System.Windows.Forms.CheckState.Checked
        Me.snapflg.Location = New System.Drawing.Point(154, 5)
        Me.snapflg.Margin = New System.Windows.Forms.Padding(2)
        Me.snapflg.Name = "snapflg"
        Me.snapflg.Size = New System.Drawing.Size(48, 16)
        Me.snapflg.TabIndex = 31
        Me.snapflg.Text = "snap"
        Me.snapflg.UseVisualStyleBackColor = True
        '
        'Model2
        '
        Me.Model2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Model2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Model2.Location = New System.Drawing.Point(268, 0)
        Me.Model2.Name = "Model2"
        Me.Model2.ProgressBar = ProgressBar2
        Me.Model2.Size = New System.Drawing.Size(393, 442)
        Me.Model2.TabIndex = 2
        Me.Model2.Text = "Model2"
        Me.Model2.Viewports.Add(Viewport6)
        Me.Model2.Visible = False
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        '
        'frmEditCAD
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(983, 989)
        Me.Controls.Add(Me.selectBox)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "frmEditCAD"
        Me.Text = "frmEditCAD"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.selectBox.ResumeLayout(False)
        Me.selectBox.PerformLayout()
        CType(Me.Model1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.Model2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
