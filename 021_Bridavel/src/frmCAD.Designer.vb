Partial Class frmCAD
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim CancelToolBarButton1 As devDept.Eyeshot.Control.CancelToolBarButton = New devDept.Eyeshot.Control.CancelToolBarButton("Cancel", CType(2, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim ProgressBar1 As devDept.Eyeshot.Control.ProgressBar = New devDept.Eyeshot.Control.ProgressBar(CType(2, devDept.Eyeshot.Control.ProgressBar.styleType), 0, "Idle", System.Drawing.Color.Black, System.Drawing.Color.Transparent, System.Drawing.Color.Green, 1.0R, True, CancelToolBarButton1, False, 0.1R, 0.333R, True)
        Dim BackgroundSettings1 As devDept.Eyeshot.Control.BackgroundSettings = New devDept.Eyeshot.Control.BackgroundSettings(CType(2, devDept.Graphics.backgroundStyleType), System.Drawing.Color.FromArgb(231, 231, 231), System.Drawing.Color.DodgerBlue, System.Drawing.Color.FromArgb(231, 231, 231), 0.75R, CType(Nothing, System.Drawing.Image), CType(0, devDept.Eyeshot.colorThemeType), 0.33R)
        Dim Camera1 As devDept.Eyeshot.Camera = New devDept.Eyeshot.Camera(New devDept.Geometry.Point3D(0R, 0R, 45.0R), 380.0R, New devDept.Geometry.Quaternion(0.018434349666532526R, 0.03953259043497208R, 0.4222160228000619R, 0.9054451828447543R), CType(1, devDept.Eyeshot.projectionType), 40.0R, 3.140000595629995R, False, 0.001R)
        Dim HomeToolBarButton1 As devDept.Eyeshot.Control.HomeToolBarButton = New devDept.Eyeshot.Control.HomeToolBarButton("Home", CType(1, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim MagnifyingGlassToolBarButton1 As devDept.Eyeshot.Control.MagnifyingGlassToolBarButton = New devDept.Eyeshot.Control.MagnifyingGlassToolBarButton("Magnifying Glass", CType(2, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim ZoomWindowToolBarButton1 As devDept.Eyeshot.Control.ZoomWindowToolBarButton = New devDept.Eyeshot.Control.ZoomWindowToolBarButton("Zoom Window", CType(2, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim ZoomToolBarButton1 As devDept.Eyeshot.Control.ZoomToolBarButton = New devDept.Eyeshot.Control.ZoomToolBarButton("Zoom", CType(2, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim PanToolBarButton1 As devDept.Eyeshot.Control.PanToolBarButton = New devDept.Eyeshot.Control.PanToolBarButton("Pan", CType(2, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim RotateToolBarButton1 As devDept.Eyeshot.Control.RotateToolBarButton = New devDept.Eyeshot.Control.RotateToolBarButton("Rotate", CType(2, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim ZoomFitToolBarButton1 As devDept.Eyeshot.Control.ZoomFitToolBarButton = New devDept.Eyeshot.Control.ZoomFitToolBarButton("Zoom Fit", CType(1, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim ToolBar1 As devDept.Eyeshot.Control.ToolBar = New devDept.Eyeshot.Control.ToolBar(CType(1, devDept.Eyeshot.Control.ToolBar.positionType), True, New devDept.Eyeshot.Control.ToolBarButton() {HomeToolBarButton1, MagnifyingGlassToolBarButton1, ZoomWindowToolBarButton1, ZoomToolBarButton1, PanToolBarButton1, RotateToolBarButton1, ZoomFitToolBarButton1}, 5, 0, System.Drawing.Color.FromArgb(0, 0, 0, 0), 0R, System.Drawing.Color.FromArgb(0, 0, 0, 0), 0R)
        Dim Legend1 As devDept.Eyeshot.Control.Legend = New devDept.Eyeshot.Control.Legend(0R, 100.0R, "Title", "Subtitle", New System.Drawing.Point(24, 24), New System.Drawing.Size(10, 30), True, False, False, "{0:+0.###;-0.###;0}", System.Drawing.Color.Transparent, System.Drawing.Color.Black, System.Drawing.Color.Black, CType(Nothing, System.Drawing.Font), CType(Nothing, System.Drawing.Font), New System.Drawing.Color() {System.Drawing.Color.FromArgb(0, 0, 255), System.Drawing.Color.FromArgb(0, 127, 255), System.Drawing.Color.FromArgb(0, 255, 255), System.Drawing.Color.FromArgb(0, 255, 127), System.Drawing.Color.FromArgb(0, 255, 0), System.Drawing.Color.FromArgb(127, 255, 0), System.Drawing.Color.FromArgb(255, 255, 0), System.Drawing.Color.FromArgb(255, 127, 0), System.Drawing.Color.FromArgb(255, 0, 0)}, True, False)
        Dim Histogram1 As devDept.Eyeshot.Control.Histogram = New devDept.Eyeshot.Control.Histogram(30, 80, "Title", System.Drawing.Color.Blue, System.Drawing.Color.Gray, System.Drawing.Color.Black, System.Drawing.Color.Red, System.Drawing.Color.LightYellow, False, True, False, "{0:+0.###;-0.###;0}")
        Dim Grid1 As devDept.Eyeshot.Control.Grid = New devDept.Eyeshot.Control.Grid(CType(New devDept.Geometry.Point3D(-100.0R, -100.0R, 0R), devDept.Geometry.Point2D), CType(New devDept.Geometry.Point3D(100.0R, 100.0R, 0R), devDept.Geometry.Point2D), 10.0R, New devDept.Geometry.Plane(New devDept.Geometry.Point3D(0R, 0R, 0R), New devDept.Geometry.Vector3D(1.0R, 0R, 0R), New devDept.Geometry.Vector3D(0R, 1.0R, 0R)), System.Drawing.Color.FromArgb(63, 128, 128, 128), System.Drawing.Color.FromArgb(127, 255, 0, 0), System.Drawing.Color.FromArgb(127, 0, 128, 0), False, True, False, False, 10, 100, 10, System.Drawing.Color.FromArgb(127, 90, 90, 90), System.Drawing.Color.Transparent, False, System.Drawing.Color.FromArgb(12, 0, 0, 255))
        Dim OriginSymbol1 As devDept.Eyeshot.Control.OriginSymbol = New devDept.Eyeshot.Control.OriginSymbol(10, CType(0, devDept.Eyeshot.Control.originSymbolStyleType), New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte)), System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Red, System.Drawing.Color.Green, System.Drawing.Color.Blue, "Origin", "X", "Y", "Z", True, CType(Nothing, devDept.Geometry.Transformation), False)
        Dim RotateSettings1 As devDept.Eyeshot.Control.RotateSettings = New devDept.Eyeshot.Control.RotateSettings(New devDept.Eyeshot.Control.MouseButton(CType(4194304, devDept.Eyeshot.Control.mouseButtonsZPR), CType(0, devDept.Eyeshot.Control.modifierKeys)), 10.0R, True, 1.0R, CType(0, devDept.Eyeshot.rotationType), CType(1, devDept.Eyeshot.rotationCenterType), New devDept.Geometry.Point3D(0R, 0R, 0R), False)
        Dim ZoomSettings1 As devDept.Eyeshot.Control.ZoomSettings = New devDept.Eyeshot.Control.ZoomSettings(New devDept.Eyeshot.Control.MouseButton(CType(4194304, devDept.Eyeshot.Control.mouseButtonsZPR), CType(65536, devDept.Eyeshot.Control.modifierKeys)), 25, True, CType(1, devDept.Eyeshot.zoomStyleType), False, 1.0R, System.Drawing.Color.Empty, CType(1, devDept.Eyeshot.Camera.perspectiveFitType), False, 10, True)
        Dim PanSettings1 As devDept.Eyeshot.Control.PanSettings = New devDept.Eyeshot.Control.PanSettings(New devDept.Eyeshot.Control.MouseButton(CType(4194304, devDept.Eyeshot.Control.mouseButtonsZPR), CType(131072, devDept.Eyeshot.Control.modifierKeys)), 25, True)
        Dim NavigationSettings1 As devDept.Eyeshot.Control.NavigationSettings = New devDept.Eyeshot.Control.NavigationSettings(CType(0, devDept.Eyeshot.Camera.navigationType), New devDept.Eyeshot.Control.MouseButton(CType(1048576, devDept.Eyeshot.Control.mouseButtonsZPR), CType(0, devDept.Eyeshot.Control.modifierKeys)), New devDept.Geometry.Point3D(-1000.0R, -1000.0R, -1000.0R), New devDept.Geometry.Point3D(1000.0R, 1000.0R, 1000.0R), 8.0R, 50.0R, 50.0R)
        Dim CoordinateSystemIcon1 As devDept.Eyeshot.Control.CoordinateSystemIcon = New devDept.Eyeshot.Control.CoordinateSystemIcon(New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte)), System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(80, 80, 80), System.Drawing.Color.FromArgb(80, 80, 80), System.Drawing.Color.OrangeRed, "Origin", "X", "Y", "Z", True, CType(2, devDept.Eyeshot.Control.coordinateSystemPositionType), 37, CType(Nothing, devDept.Geometry.Transformation), False)
        Dim ViewCubeIcon1 As devDept.Eyeshot.Control.ViewCubeIcon = New devDept.Eyeshot.Control.ViewCubeIcon(CType(1, devDept.Eyeshot.Control.coordinateSystemPositionType), True, System.Drawing.Color.FromArgb(30, 144, 255), True, "FRONT", "BACK", "LEFT", "RIGHT", "TOP", "BOTTOM", System.Drawing.Color.FromArgb(240, 77, 77, 77), System.Drawing.Color.FromArgb(240, 77, 77, 77), System.Drawing.Color.FromArgb(240, 77, 77, 77), System.Drawing.Color.FromArgb(240, 77, 77, 77), System.Drawing.Color.FromArgb(240, 77, 77, 77), System.Drawing.Color.FromArgb(240, 77, 77, 77), "S"c, "N"c, "W"c, "E"c, True, CType(Nothing, System.Drawing.Font), System.Drawing.Color.White, System.Drawing.Color.Black, 120, True, True, CType(Nothing, System.Drawing.Image), CType(Nothing, System.Drawing.Image), CType(Nothing, System.Drawing.Image), CType(Nothing, System.Drawing.Image), CType(Nothing, System.Drawing.Image), CType(Nothing, System.Drawing.Image), False, New devDept.Geometry.Quaternion(0R, 0R, 0R, 1.0R), True)
        Dim ScaleBar1 As devDept.Eyeshot.Control.ScaleBar = New devDept.Eyeshot.Control.ScaleBar()
        Dim Viewport1 As devDept.Eyeshot.Control.Viewport = New devDept.Eyeshot.Control.Viewport(New System.Drawing.Point(0, 0), New System.Drawing.Size(413, 314), BackgroundSettings1, Camera1, New devDept.Eyeshot.Control.ToolBar() {ToolBar1}, New devDept.Eyeshot.Control.Legend() {Legend1}, Histogram1, CType(2, devDept.Eyeshot.displayType), True, False, False, New devDept.Eyeshot.Control.Grid() {Grid1}, New devDept.Eyeshot.Control.OriginSymbol() {OriginSymbol1}, False, RotateSettings1, ZoomSettings1, PanSettings1, NavigationSettings1, CoordinateSystemIcon1, ViewCubeIcon1, CType(8, devDept.Eyeshot.viewType), ScaleBar1)
        Dim CancelToolBarButton2 As devDept.Eyeshot.Control.CancelToolBarButton = New devDept.Eyeshot.Control.CancelToolBarButton("Cancel", CType(2, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim ProgressBar2 As devDept.Eyeshot.Control.ProgressBar = New devDept.Eyeshot.Control.ProgressBar(CType(2, devDept.Eyeshot.Control.ProgressBar.styleType), 0, "Idle", System.Drawing.Color.Black, System.Drawing.Color.Transparent, System.Drawing.Color.Green, 1.0R, True, CancelToolBarButton2, False, 0.1R, 0.333R, True)
        Dim BackgroundSettings2 As devDept.Eyeshot.Control.BackgroundSettings = New devDept.Eyeshot.Control.BackgroundSettings(CType(2, devDept.Graphics.backgroundStyleType), System.Drawing.Color.FromArgb(231, 231, 231), System.Drawing.Color.DodgerBlue, System.Drawing.Color.FromArgb(231, 231, 231), 0.75R, CType(Nothing, System.Drawing.Image), CType(0, devDept.Eyeshot.colorThemeType), 0.33R)
        Dim Camera2 As devDept.Eyeshot.Camera = New devDept.Eyeshot.Camera(New devDept.Geometry.Point3D(0R, 0R, 45.0R), 380.0R, New devDept.Geometry.Quaternion(0.018434349666532526R, 0.03953259043497208R, 0.4222160228000619R, 0.9054451828447543R), CType(1, devDept.Eyeshot.projectionType), 40.0R, 8.140002725945095R, False, 0.001R)
        Dim HomeToolBarButton2 As devDept.Eyeshot.Control.HomeToolBarButton = New devDept.Eyeshot.Control.HomeToolBarButton("Home", CType(1, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim MagnifyingGlassToolBarButton2 As devDept.Eyeshot.Control.MagnifyingGlassToolBarButton = New devDept.Eyeshot.Control.MagnifyingGlassToolBarButton("Magnifying Glass", CType(2, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim ZoomWindowToolBarButton2 As devDept.Eyeshot.Control.ZoomWindowToolBarButton = New devDept.Eyeshot.Control.ZoomWindowToolBarButton("Zoom Window", CType(2, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim ZoomToolBarButton2 As devDept.Eyeshot.Control.ZoomToolBarButton = New devDept.Eyeshot.Control.ZoomToolBarButton("Zoom", CType(2, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim PanToolBarButton2 As devDept.Eyeshot.Control.PanToolBarButton = New devDept.Eyeshot.Control.PanToolBarButton("Pan", CType(2, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim RotateToolBarButton2 As devDept.Eyeshot.Control.RotateToolBarButton = New devDept.Eyeshot.Control.RotateToolBarButton("Rotate", CType(2, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim ZoomFitToolBarButton2 As devDept.Eyeshot.Control.ZoomFitToolBarButton = New devDept.Eyeshot.Control.ZoomFitToolBarButton("Zoom Fit", CType(1, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim ToolBar2 As devDept.Eyeshot.Control.ToolBar = New devDept.Eyeshot.Control.ToolBar(CType(1, devDept.Eyeshot.Control.ToolBar.positionType), True, New devDept.Eyeshot.Control.ToolBarButton() {HomeToolBarButton2, MagnifyingGlassToolBarButton2, ZoomWindowToolBarButton2, ZoomToolBarButton2, PanToolBarButton2, RotateToolBarButton2, ZoomFitToolBarButton2}, 5, 0, System.Drawing.Color.FromArgb(0, 0, 0, 0), 0R, System.Drawing.Color.FromArgb(0, 0, 0, 0), 0R)
        Dim Legend2 As devDept.Eyeshot.Control.Legend = New devDept.Eyeshot.Control.Legend(0R, 100.0R, "Title", "Subtitle", New System.Drawing.Point(24, 24), New System.Drawing.Size(10, 30), True, False, False, "{0:+0.###;-0.###;0}", System.Drawing.Color.Transparent, System.Drawing.Color.Black, System.Drawing.Color.Black, CType(Nothing, System.Drawing.Font), CType(Nothing, System.Drawing.Font), New System.Drawing.Color() {System.Drawing.Color.FromArgb(0, 0, 255), System.Drawing.Color.FromArgb(0, 127, 255), System.Drawing.Color.FromArgb(0, 255, 255), System.Drawing.Color.FromArgb(0, 255, 127), System.Drawing.Color.FromArgb(0, 255, 0), System.Drawing.Color.FromArgb(127, 255, 0), System.Drawing.Color.FromArgb(255, 255, 0), System.Drawing.Color.FromArgb(255, 127, 0), System.Drawing.Color.FromArgb(255, 0, 0)}, True, False)
        Dim Histogram2 As devDept.Eyeshot.Control.Histogram = New devDept.Eyeshot.Control.Histogram(30, 80, "Title", System.Drawing.Color.Blue, System.Drawing.Color.Gray, System.Drawing.Color.Black, System.Drawing.Color.Red, System.Drawing.Color.LightYellow, False, True, False, "{0:+0.###;-0.###;0}")
        Dim Grid2 As devDept.Eyeshot.Control.Grid = New devDept.Eyeshot.Control.Grid(CType(New devDept.Geometry.Point3D(-100.0R, -100.0R, 0R), devDept.Geometry.Point2D), CType(New devDept.Geometry.Point3D(100.0R, 100.0R, 0R), devDept.Geometry.Point2D), 10.0R, New devDept.Geometry.Plane(New devDept.Geometry.Point3D(0R, 0R, 0R), New devDept.Geometry.Vector3D(1.0R, 0R, 0R), New devDept.Geometry.Vector3D(0R, 1.0R, 0R)), System.Drawing.Color.FromArgb(63, 128, 128, 128), System.Drawing.Color.FromArgb(127, 255, 0, 0), System.Drawing.Color.FromArgb(127, 0, 128, 0), False, True, False, False, 10, 100, 10, System.Drawing.Color.FromArgb(127, 90, 90, 90), System.Drawing.Color.Transparent, False, System.Drawing.Color.FromArgb(12, 0, 0, 255))
        Dim OriginSymbol2 As devDept.Eyeshot.Control.OriginSymbol = New devDept.Eyeshot.Control.OriginSymbol(10, CType(0, devDept.Eyeshot.Control.originSymbolStyleType), New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte)), System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Red, System.Drawing.Color.Green, System.Drawing.Color.Blue, "Origin", "X", "Y", "Z", True, CType(Nothing, devDept.Geometry.Transformation), False)
        Dim RotateSettings2 As devDept.Eyeshot.Control.RotateSettings = New devDept.Eyeshot.Control.RotateSettings(New devDept.Eyeshot.Control.MouseButton(CType(4194304, devDept.Eyeshot.Control.mouseButtonsZPR), CType(0, devDept.Eyeshot.Control.modifierKeys)), 10.0R, True, 1.0R, CType(0, devDept.Eyeshot.rotationType), CType(1, devDept.Eyeshot.rotationCenterType), New devDept.Geometry.Point3D(0R, 0R, 0R), False)
        Dim ZoomSettings2 As devDept.Eyeshot.Control.ZoomSettings = New devDept.Eyeshot.Control.ZoomSettings(New devDept.Eyeshot.Control.MouseButton(CType(4194304, devDept.Eyeshot.Control.mouseButtonsZPR), CType(65536, devDept.Eyeshot.Control.modifierKeys)), 25, True, CType(1, devDept.Eyeshot.zoomStyleType), False, 1.0R, System.Drawing.Color.Empty, CType(1, devDept.Eyeshot.Camera.perspectiveFitType), False, 10, True)
        Dim PanSettings2 As devDept.Eyeshot.Control.PanSettings = New devDept.Eyeshot.Control.PanSettings(New devDept.Eyeshot.Control.MouseButton(CType(4194304, devDept.Eyeshot.Control.mouseButtonsZPR), CType(131072, devDept.Eyeshot.Control.modifierKeys)), 25, True)
        Dim NavigationSettings2 As devDept.Eyeshot.Control.NavigationSettings = New devDept.Eyeshot.Control.NavigationSettings(CType(0, devDept.Eyeshot.Camera.navigationType), New devDept.Eyeshot.Control.MouseButton(CType(1048576, devDept.Eyeshot.Control.mouseButtonsZPR), CType(0, devDept.Eyeshot.Control.modifierKeys)), New devDept.Geometry.Point3D(-1000.0R, -1000.0R, -1000.0R), New devDept.Geometry.Point3D(1000.0R, 1000.0R, 1000.0R), 8.0R, 50.0R, 50.0R)
        Dim CoordinateSystemIcon2 As devDept.Eyeshot.Control.CoordinateSystemIcon = New devDept.Eyeshot.Control.CoordinateSystemIcon(New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte)), System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(80, 80, 80), System.Drawing.Color.FromArgb(80, 80, 80), System.Drawing.Color.OrangeRed, "Origin", "X", "Y", "Z", True, CType(2, devDept.Eyeshot.Control.coordinateSystemPositionType), 37, CType(Nothing, devDept.Geometry.Transformation), False)
        Dim ViewCubeIcon2 As devDept.Eyeshot.Control.ViewCubeIcon = New devDept.Eyeshot.Control.ViewCubeIcon(CType(1, devDept.Eyeshot.Control.coordinateSystemPositionType), True, System.Drawing.Color.FromArgb(30, 144, 255), True, "FRONT", "BACK", "LEFT", "RIGHT", "TOP", "BOTTOM", System.Drawing.Color.FromArgb(240, 77, 77, 77), System.Drawing.Color.FromArgb(240, 77, 77, 77), System.Drawing.Color.FromArgb(240, 77, 77, 77), System.Drawing.Color.FromArgb(240, 77, 77, 77), System.Drawing.Color.FromArgb(240, 77, 77, 77), System.Drawing.Color.FromArgb(240, 77, 77, 77), "S"c, "N"c, "W"c, "E"c, True, CType(Nothing, System.Drawing.Font), System.Drawing.Color.White, System.Drawing.Color.Black, 120, True, True, CType(Nothing, System.Drawing.Image), CType(Nothing, System.Drawing.Image), CType(Nothing, System.Drawing.Image), CType(Nothing, System.Drawing.Image), CType(Nothing, System.Drawing.Image), CType(Nothing, System.Drawing.Image), False, New devDept.Geometry.Quaternion(0R, 0R, 0R, 1.0R), True)
        Dim ScaleBar2 As devDept.Eyeshot.Control.ScaleBar = New devDept.Eyeshot.Control.ScaleBar()
        Dim Viewport2 As devDept.Eyeshot.Control.Viewport = New devDept.Eyeshot.Control.Viewport(New System.Drawing.Point(0, 0), New System.Drawing.Size(565, 814), BackgroundSettings2, Camera2, New devDept.Eyeshot.Control.ToolBar() {ToolBar2}, New devDept.Eyeshot.Control.Legend() {Legend2}, Histogram2, CType(2, devDept.Eyeshot.displayType), True, False, False, New devDept.Eyeshot.Control.Grid() {Grid2}, New devDept.Eyeshot.Control.OriginSymbol() {OriginSymbol2}, False, RotateSettings2, ZoomSettings2, PanSettings2, NavigationSettings2, CoordinateSystemIcon2, ViewCubeIcon2, CType(8, devDept.Eyeshot.viewType), ScaleBar2)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCAD))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Scaleval = New System.Windows.Forms.TextBox()
        Me.ScaleBtn = New System.Windows.Forms.Button()
        Me.csvReadBtn = New System.Windows.Forms.Button()
        Me.xmlReadBtn = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.LabelFsize = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.AddBtn = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.model2Visible = New System.Windows.Forms.CheckBox()
        Me.saveTCHbtn = New System.Windows.Forms.Button()
        Me.mirrorbtn = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.SetEntdataBtn = New System.Windows.Forms.Button()
        Me.EntdataTxt = New System.Windows.Forms.TextBox()
        Me.PurgeBtn = New System.Windows.Forms.Button()
        Me.MergeBtn = New System.Windows.Forms.Button()
        Me.nothideBtn = New System.Windows.Forms.Button()
        Me.hideBtn = New System.Windows.Forms.Button()
        Me.splitPlaneBtn = New System.Windows.Forms.Button()
        Me.LabelSelte = New System.Windows.Forms.Label()
        Me.selectionFilter = New System.Windows.Forms.ComboBox()
        Me.LayerTextbox = New System.Windows.Forms.TextBox()
        Me.originRotChk = New System.Windows.Forms.CheckBox()
        Me.BrefToEnt = New System.Windows.Forms.Button()
        Me.makeTree = New System.Windows.Forms.Button()
        Me.MakeArc = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.minsize = New System.Windows.Forms.TextBox()
        Me.ColorLabel = New System.Windows.Forms.Label()
        Me.selectmini = New System.Windows.Forms.Button()
        Me.ZRotbutton = New System.Windows.Forms.Button()
        Me.YRotbutton = New System.Windows.Forms.Button()
        Me.XRotbutton = New System.Windows.Forms.Button()
        Me.emfButton = New System.Windows.Forms.Button()
        Me.DimensionButton = New System.Windows.Forms.Button()
        Me.Gridchk = New System.Windows.Forms.CheckBox()
        Me.CalcVolumeButton = New System.Windows.Forms.Button()
        Me.ChgColor = New System.Windows.Forms.Button()
        Me.weldPara = New System.Windows.Forms.TextBox()
        Me.RegenPara = New System.Windows.Forms.TextBox()
        Me.Layer_Button = New System.Windows.Forms.Button()
        Me.WeldMeshBtn = New System.Windows.Forms.Button()
        Me.RegenButton = New System.Windows.Forms.Button()
        Me.DRZ = New System.Windows.Forms.TextBox()
        Me.DRY = New System.Windows.Forms.TextBox()
        Me.alpha_check = New System.Windows.Forms.CheckBox()
        Me.Exbutton = New System.Windows.Forms.Button()
        Me.ImportButton = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.ChamferButton = New System.Windows.Forms.Button()
        Me.RevolveButton = New System.Windows.Forms.Button()
        Me.IntersectionButton = New System.Windows.Forms.Button()
        Me.DifButton = New System.Windows.Forms.Button()
        Me.UnionButton = New System.Windows.Forms.Button()
        Me.AutoPoint = New System.Windows.Forms.Button()
        Me.DRX = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DZ_TXT = New System.Windows.Forms.TextBox()
        Me.DY_TXT = New System.Windows.Forms.TextBox()
        Me.DX_TXT = New System.Windows.Forms.TextBox()
        Me.Rotbutton = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SnapDiv = New System.Windows.Forms.TextBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.snapflg = New System.Windows.Forms.CheckBox()
        Me.split = New System.Windows.Forms.Button()
        Me.Foward_button = New System.Windows.Forms.Button()
        Me.Return_button = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Z_value = New System.Windows.Forms.TextBox()
        Me.Fillet_value = New System.Windows.Forms.TextBox()
        Me.OpenButton = New System.Windows.Forms.Button()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.Fillet_button = New System.Windows.Forms.Button()
        Me.Make3D = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.movebutton = New System.Windows.Forms.Button()
        Me.Model2 = New devDept.Eyeshot.Control.Design()
        Me.Model1 = New devDept.Eyeshot.Control.Design()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.selectBox = New System.Windows.Forms.ToolStrip()
        Me.tbLinechk = New System.Windows.Forms.ToolStripButton()
        Me.tbSquare = New System.Windows.Forms.ToolStripButton()
        Me.tbCircle = New System.Windows.Forms.ToolStripButton()
        Me.tbPointChk = New System.Windows.Forms.ToolStripButton()
        Me.tbMove = New System.Windows.Forms.ToolStripButton()
        Me.tbRot = New System.Windows.Forms.ToolStripButton()
        Me.tbPickbox = New System.Windows.Forms.ToolStripButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Model2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Model1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.selectBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer1.Location = New System.Drawing.Point(1, 27)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Scaleval)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ScaleBtn)
        Me.SplitContainer1.Panel1.Controls.Add(Me.csvReadBtn)
        Me.SplitContainer1.Panel1.Controls.Add(Me.xmlReadBtn)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Button7)
        Me.SplitContainer1.Panel1.Controls.Add(Me.LabelFsize)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label7)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Button6)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Button5)
        Me.SplitContainer1.Panel1.Controls.Add(Me.PictureBox1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ListBox1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.AddBtn)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CheckBox1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.model2Visible)
        Me.SplitContainer1.Panel1.Controls.Add(Me.saveTCHbtn)
        Me.SplitContainer1.Panel1.Controls.Add(Me.mirrorbtn)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Button4)
        Me.SplitContainer1.Panel1.Controls.Add(Me.SetEntdataBtn)
        Me.SplitContainer1.Panel1.Controls.Add(Me.EntdataTxt)
        Me.SplitContainer1.Panel1.Controls.Add(Me.PurgeBtn)
        Me.SplitContainer1.Panel1.Controls.Add(Me.MergeBtn)
        Me.SplitContainer1.Panel1.Controls.Add(Me.nothideBtn)
        Me.SplitContainer1.Panel1.Controls.Add(Me.hideBtn)
        Me.SplitContainer1.Panel1.Controls.Add(Me.splitPlaneBtn)
        Me.SplitContainer1.Panel1.Controls.Add(Me.LabelSelte)
        Me.SplitContainer1.Panel1.Controls.Add(Me.selectionFilter)
        Me.SplitContainer1.Panel1.Controls.Add(Me.LayerTextbox)
        Me.SplitContainer1.Panel1.Controls.Add(Me.originRotChk)
        Me.SplitContainer1.Panel1.Controls.Add(Me.BrefToEnt)
        Me.SplitContainer1.Panel1.Controls.Add(Me.makeTree)
        Me.SplitContainer1.Panel1.Controls.Add(Me.MakeArc)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Button2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label6)
        Me.SplitContainer1.Panel1.Controls.Add(Me.minsize)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ColorLabel)
        Me.SplitContainer1.Panel1.Controls.Add(Me.selectmini)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ZRotbutton)
        Me.SplitContainer1.Panel1.Controls.Add(Me.YRotbutton)
        Me.SplitContainer1.Panel1.Controls.Add(Me.XRotbutton)
        Me.SplitContainer1.Panel1.Controls.Add(Me.emfButton)
        Me.SplitContainer1.Panel1.Controls.Add(Me.DimensionButton)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Gridchk)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CalcVolumeButton)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ChgColor)
        Me.SplitContainer1.Panel1.Controls.Add(Me.weldPara)
        Me.SplitContainer1.Panel1.Controls.Add(Me.RegenPara)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Layer_Button)
        Me.SplitContainer1.Panel1.Controls.Add(Me.WeldMeshBtn)
        Me.SplitContainer1.Panel1.Controls.Add(Me.RegenButton)
        Me.SplitContainer1.Panel1.Controls.Add(Me.DRZ)
        Me.SplitContainer1.Panel1.Controls.Add(Me.DRY)
        Me.SplitContainer1.Panel1.Controls.Add(Me.alpha_check)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Exbutton)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ImportButton)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Button3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ChamferButton)
        Me.SplitContainer1.Panel1.Controls.Add(Me.RevolveButton)
        Me.SplitContainer1.Panel1.Controls.Add(Me.IntersectionButton)
        Me.SplitContainer1.Panel1.Controls.Add(Me.DifButton)
        Me.SplitContainer1.Panel1.Controls.Add(Me.UnionButton)
        Me.SplitContainer1.Panel1.Controls.Add(Me.AutoPoint)
        Me.SplitContainer1.Panel1.Controls.Add(Me.DRX)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label5)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label4)
        Me.SplitContainer1.Panel1.Controls.Add(Me.DZ_TXT)
        Me.SplitContainer1.Panel1.Controls.Add(Me.DY_TXT)
        Me.SplitContainer1.Panel1.Controls.Add(Me.DX_TXT)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Rotbutton)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.SnapDiv)
        Me.SplitContainer1.Panel1.Controls.Add(Me.DataGridView1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.snapflg)
        Me.SplitContainer1.Panel1.Controls.Add(Me.split)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Foward_button)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Return_button)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Z_value)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Fillet_value)
        Me.SplitContainer1.Panel1.Controls.Add(Me.OpenButton)
        Me.SplitContainer1.Panel1.Controls.Add(Me.SaveButton)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Fillet_button)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Make3D)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Button1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.movebutton)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Model2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Model1)
        Me.SplitContainer1.Size = New System.Drawing.Size(982, 816)
        Me.SplitContainer1.SplitterDistance = 411
        Me.SplitContainer1.TabIndex = 1
        Me.SplitContainer1.TabStop = False
        '
        'Scaleval
        '
        Me.Scaleval.Location = New System.Drawing.Point(65, 296)
        Me.Scaleval.Name = "Scaleval"
        Me.Scaleval.Size = New System.Drawing.Size(45, 19)
        Me.Scaleval.TabIndex = 98
        '
        'ScaleBtn
        '
        Me.ScaleBtn.Location = New System.Drawing.Point(110, 296)
        Me.ScaleBtn.Name = "ScaleBtn"
        Me.ScaleBtn.Size = New System.Drawing.Size(56, 23)
        Me.ScaleBtn.TabIndex = 97
        Me.ScaleBtn.Text = "Scale"
        Me.ScaleBtn.UseVisualStyleBackColor = True
        '
        'csvReadBtn
        '
        Me.csvReadBtn.Location = New System.Drawing.Point(67, 762)
        Me.csvReadBtn.Name = "csvReadBtn"
        Me.csvReadBtn.Size = New System.Drawing.Size(58, 23)
        Me.csvReadBtn.TabIndex = 96
        Me.csvReadBtn.Text = "csvRead"
        Me.csvReadBtn.UseVisualStyleBackColor = True
        '
        'xmlReadBtn
        '
        Me.xmlReadBtn.Location = New System.Drawing.Point(6, 762)
        Me.xmlReadBtn.Name = "xmlReadBtn"
        Me.xmlReadBtn.Size = New System.Drawing.Size(58, 23)
        Me.xmlReadBtn.TabIndex = 96
        Me.xmlReadBtn.Text = "xmlRead"
        Me.xmlReadBtn.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(293, 642)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(113, 23)
        Me.Button7.TabIndex = 95
        Me.Button7.Text = "履歴ファイルを削除"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'LabelFsize
        '
        Me.LabelFsize.AutoSize = True
        Me.LabelFsize.Location = New System.Drawing.Point(370, 602)
        Me.LabelFsize.Name = "LabelFsize"
        Me.LabelFsize.Size = New System.Drawing.Size(34, 12)
        Me.LabelFsize.TabIndex = 94
        Me.LabelFsize.Text = "--MB"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(297, 602)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(58, 12)
        Me.Label7.TabIndex = 94
        Me.Label7.Text = "履歴サイズ"
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(293, 618)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(116, 23)
        Me.Button6.TabIndex = 93
        Me.Button6.Text = "履歴フォルダを開く"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(299, 576)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(110, 23)
        Me.Button5.TabIndex = 92
        Me.Button5.Text = "手動履歴保存"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(284, 681)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(125, 133)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 91
        Me.PictureBox1.TabStop = False
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 12
        Me.ListBox1.Location = New System.Drawing.Point(293, 2)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.ScrollAlwaysVisible = True
        Me.ListBox1.Size = New System.Drawing.Size(116, 568)
        Me.ListBox1.TabIndex = 89
        '
        'AddBtn
        '
        Me.AddBtn.Location = New System.Drawing.Point(215, 133)
        Me.AddBtn.Name = "AddBtn"
        Me.AddBtn.Size = New System.Drawing.Size(68, 23)
        Me.AddBtn.TabIndex = 88
        Me.AddBtn.Text = "ToSolid"
        Me.AddBtn.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(110, 789)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(94, 16)
        Me.CheckBox1.TabIndex = 87
        Me.CheckBox1.Text = "SkipsmallSize"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'model2Visible
        '
        Me.model2Visible.AutoSize = True
        Me.model2Visible.Location = New System.Drawing.Point(5, 798)
        Me.model2Visible.Name = "model2Visible"
        Me.model2Visible.Size = New System.Drawing.Size(60, 16)
        Me.model2Visible.TabIndex = 86
        Me.model2Visible.Text = "model2"
        Me.model2Visible.UseVisualStyleBackColor = True
        '
        'saveTCHbtn
        '
        Me.saveTCHbtn.Location = New System.Drawing.Point(208, 762)
        Me.saveTCHbtn.Name = "saveTCHbtn"
        Me.saveTCHbtn.Size = New System.Drawing.Size(75, 23)
        Me.saveTCHbtn.TabIndex = 85
        Me.saveTCHbtn.TabStop = False
        Me.saveTCHbtn.Text = "Save[.TCH]"
        Me.saveTCHbtn.UseVisualStyleBackColor = True
        '
        'mirrorbtn
        '
        Me.mirrorbtn.Location = New System.Drawing.Point(206, 379)
        Me.mirrorbtn.Name = "mirrorbtn"
        Me.mirrorbtn.Size = New System.Drawing.Size(75, 23)
        Me.mirrorbtn.TabIndex = 84
        Me.mirrorbtn.Text = "ミラー変換"
        Me.mirrorbtn.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(104, 652)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 23)
        Me.Button4.TabIndex = 83
        Me.Button4.Text = "選択反転"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'SetEntdataBtn
        '
        Me.SetEntdataBtn.Location = New System.Drawing.Point(29, 733)
        Me.SetEntdataBtn.Name = "SetEntdataBtn"
        Me.SetEntdataBtn.Size = New System.Drawing.Size(75, 23)
        Me.SetEntdataBtn.TabIndex = 82
        Me.SetEntdataBtn.Text = "SetEntData"
        Me.SetEntdataBtn.UseVisualStyleBackColor = True
        '
        'EntdataTxt
        '
        Me.EntdataTxt.Location = New System.Drawing.Point(4, 708)
        Me.EntdataTxt.Name = "EntdataTxt"
        Me.EntdataTxt.Size = New System.Drawing.Size(100, 19)
        Me.EntdataTxt.TabIndex = 81
        '
        'PurgeBtn
        '
        Me.PurgeBtn.Location = New System.Drawing.Point(104, 620)
        Me.PurgeBtn.Name = "PurgeBtn"
        Me.PurgeBtn.Size = New System.Drawing.Size(75, 23)
        Me.PurgeBtn.TabIndex = 80
        Me.PurgeBtn.Text = "メモリクリア"
        Me.PurgeBtn.UseVisualStyleBackColor = True
        '
        'MergeBtn
        '
        Me.MergeBtn.Location = New System.Drawing.Point(104, 487)
        Me.MergeBtn.Name = "MergeBtn"
        Me.MergeBtn.Size = New System.Drawing.Size(61, 23)
        Me.MergeBtn.TabIndex = 79
        Me.MergeBtn.Text = "Merge"
        Me.MergeBtn.UseVisualStyleBackColor = True
        '
        'nothideBtn
        '
        Me.nothideBtn.Location = New System.Drawing.Point(181, 620)
        Me.nothideBtn.Name = "nothideBtn"
        Me.nothideBtn.Size = New System.Drawing.Size(106, 23)
        Me.nothideBtn.TabIndex = 78
        Me.nothideBtn.Text = "モデル表示"
        Me.nothideBtn.UseVisualStyleBackColor = True
        '
        'hideBtn
        '
        Me.hideBtn.Location = New System.Drawing.Point(181, 595)
        Me.hideBtn.Name = "hideBtn"
        Me.hideBtn.Size = New System.Drawing.Size(106, 23)
        Me.hideBtn.TabIndex = 78
        Me.hideBtn.Text = "選択モデル非表示"
        Me.hideBtn.UseVisualStyleBackColor = True
        '
        'splitPlaneBtn
        '
        Me.splitPlaneBtn.Location = New System.Drawing.Point(138, 133)
        Me.splitPlaneBtn.Name = "splitPlaneBtn"
        Me.splitPlaneBtn.Size = New System.Drawing.Size(75, 23)
        Me.splitPlaneBtn.TabIndex = 77
        Me.splitPlaneBtn.TabStop = False
        Me.splitPlaneBtn.Text = "XY面分割"
        Me.splitPlaneBtn.UseVisualStyleBackColor = True
        '
        'LabelSelte
        '
        Me.LabelSelte.AutoSize = True
        Me.LabelSelte.Location = New System.Drawing.Point(142, 572)
        Me.LabelSelte.Name = "LabelSelte"
        Me.LabelSelte.Size = New System.Drawing.Size(62, 12)
        Me.LabelSelte.TabIndex = 76
        Me.LabelSelte.Text = "選択フィルタ"
        '
        'selectionFilter
        '
        Me.selectionFilter.FormattingEnabled = True
        Me.selectionFilter.Items.AddRange(New Object() {"モデル", "線", "頂点"})
        Me.selectionFilter.Location = New System.Drawing.Point(210, 569)
        Me.selectionFilter.Name = "selectionFilter"
        Me.selectionFilter.Size = New System.Drawing.Size(75, 20)
        Me.selectionFilter.TabIndex = 75
        Me.selectionFilter.Text = "モデル"
        '
        'LayerTextbox
        '
        Me.LayerTextbox.Location = New System.Drawing.Point(173, 512)
        Me.LayerTextbox.Name = "LayerTextbox"
        Me.LayerTextbox.Size = New System.Drawing.Size(36, 19)
        Me.LayerTextbox.TabIndex = 74
        '
        'originRotChk
        '
        Me.originRotChk.AutoSize = True
        Me.originRotChk.Location = New System.Drawing.Point(215, 357)
        Me.originRotChk.Name = "originRotChk"
        Me.originRotChk.Size = New System.Drawing.Size(72, 16)
        Me.originRotChk.TabIndex = 73
        Me.originRotChk.Text = "原点回転"
        Me.originRotChk.UseVisualStyleBackColor = True
        '
        'BrefToEnt
        '
        Me.BrefToEnt.Location = New System.Drawing.Point(125, 409)
        Me.BrefToEnt.Name = "BrefToEnt"
        Me.BrefToEnt.Size = New System.Drawing.Size(160, 23)
        Me.BrefToEnt.TabIndex = 72
        Me.BrefToEnt.Text = "BlockRefの位置編集を伝播"
        Me.BrefToEnt.UseVisualStyleBackColor = True
        '
        'makeTree
        '
        Me.makeTree.Location = New System.Drawing.Point(15, 546)
        Me.makeTree.Name = "makeTree"
        Me.makeTree.Size = New System.Drawing.Size(75, 23)
        Me.makeTree.TabIndex = 71
        Me.makeTree.TabStop = False
        Me.makeTree.Text = "階層表示"
        Me.makeTree.UseVisualStyleBackColor = True
        '
        'MakeArc
        '
        Me.MakeArc.Location = New System.Drawing.Point(24, 51)
        Me.MakeArc.Name = "MakeArc"
        Me.MakeArc.Size = New System.Drawing.Size(80, 23)
        Me.MakeArc.TabIndex = 70
        Me.MakeArc.TabStop = False
        Me.MakeArc.Text = "3点円弧"
        Me.MakeArc.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Enabled = False
        Me.Button2.Location = New System.Drawing.Point(10, 458)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 69
        Me.Button2.TabStop = False
        Me.Button2.Text = "小穴削除"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(81, 437)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(23, 12)
        Me.Label6.TabIndex = 68
        Me.Label6.Text = "mm"
        '
        'minsize
        '
        Me.minsize.Location = New System.Drawing.Point(40, 434)
        Me.minsize.Name = "minsize"
        Me.minsize.Size = New System.Drawing.Size(38, 19)
        Me.minsize.TabIndex = 67
        Me.minsize.Text = "50"
        '
        'ColorLabel
        '
        Me.ColorLabel.AutoSize = True
        Me.ColorLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ColorLabel.Location = New System.Drawing.Point(171, 302)
        Me.ColorLabel.Name = "ColorLabel"
        Me.ColorLabel.Size = New System.Drawing.Size(33, 12)
        Me.ColorLabel.TabIndex = 66
        Me.ColorLabel.Text = "       "
        '
        'selectmini
        '
        Me.selectmini.Location = New System.Drawing.Point(106, 432)
        Me.selectmini.Name = "selectmini"
        Me.selectmini.Size = New System.Drawing.Size(179, 23)
        Me.selectmini.TabIndex = 65
        Me.selectmini.TabStop = False
        Me.selectmini.Text = "←より小さい3Dモデルを選択"
        Me.selectmini.UseVisualStyleBackColor = True
        '
        'ZRotbutton
        '
        Me.ZRotbutton.Location = New System.Drawing.Point(165, 353)
        Me.ZRotbutton.Name = "ZRotbutton"
        Me.ZRotbutton.Size = New System.Drawing.Size(44, 23)
        Me.ZRotbutton.TabIndex = 63
        Me.ZRotbutton.TabStop = False
        Me.ZRotbutton.Text = "Z90"
        Me.ZRotbutton.UseVisualStyleBackColor = True
        '
        'YRotbutton
        '
        Me.YRotbutton.Location = New System.Drawing.Point(118, 353)
        Me.YRotbutton.Name = "YRotbutton"
        Me.YRotbutton.Size = New System.Drawing.Size(44, 23)
        Me.YRotbutton.TabIndex = 62
        Me.YRotbutton.TabStop = False
        Me.YRotbutton.Text = "Y90"
        Me.YRotbutton.UseVisualStyleBackColor = True
        '
        'XRotbutton
        '
        Me.XRotbutton.Location = New System.Drawing.Point(74, 353)
        Me.XRotbutton.Name = "XRotbutton"
        Me.XRotbutton.Size = New System.Drawing.Size(44, 23)
        Me.XRotbutton.TabIndex = 61
        Me.XRotbutton.TabStop = False
        Me.XRotbutton.Text = "X90"
        Me.XRotbutton.UseVisualStyleBackColor = True
        '
        'emfButton
        '
        Me.emfButton.Location = New System.Drawing.Point(129, 704)
        Me.emfButton.Name = "emfButton"
        Me.emfButton.Size = New System.Drawing.Size(43, 23)
        Me.emfButton.TabIndex = 60
        Me.emfButton.TabStop = False
        Me.emfButton.Text = "emf"
        Me.emfButton.UseVisualStyleBackColor = True
        '
        'DimensionButton
        '
        Me.DimensionButton.Location = New System.Drawing.Point(188, 78)
        Me.DimensionButton.Name = "DimensionButton"
        Me.DimensionButton.Size = New System.Drawing.Size(75, 23)
        Me.DimensionButton.TabIndex = 59
        Me.DimensionButton.TabStop = False
        Me.DimensionButton.Text = "寸法(没）"
        Me.DimensionButton.UseVisualStyleBackColor = True
        Me.DimensionButton.Visible = False
        '
        'Gridchk
        '
        Me.Gridchk.AutoSize = True
        Me.Gridchk.Location = New System.Drawing.Point(138, 686)
        Me.Gridchk.Name = "Gridchk"
        Me.Gridchk.Size = New System.Drawing.Size(80, 16)
        Me.Gridchk.TabIndex = 58
        Me.Gridchk.Text = "グリッド表示"
        Me.Gridchk.UseVisualStyleBackColor = True
        '
        'CalcVolumeButton
        '
        Me.CalcVolumeButton.Enabled = False
        Me.CalcVolumeButton.Location = New System.Drawing.Point(10, 487)
        Me.CalcVolumeButton.Name = "CalcVolumeButton"
        Me.CalcVolumeButton.Size = New System.Drawing.Size(75, 23)
        Me.CalcVolumeButton.TabIndex = 57
        Me.CalcVolumeButton.TabStop = False
        Me.CalcVolumeButton.Text = "体積計算"
        Me.CalcVolumeButton.UseVisualStyleBackColor = True
        '
        'ChgColor
        '
        Me.ChgColor.Location = New System.Drawing.Point(210, 299)
        Me.ChgColor.Name = "ChgColor"
        Me.ChgColor.Size = New System.Drawing.Size(75, 23)
        Me.ChgColor.TabIndex = 56
        Me.ChgColor.TabStop = False
        Me.ChgColor.Text = "Color"
        Me.ChgColor.UseVisualStyleBackColor = True
        '
        'weldPara
        '
        Me.weldPara.Location = New System.Drawing.Point(173, 487)
        Me.weldPara.Name = "weldPara"
        Me.weldPara.Size = New System.Drawing.Size(38, 19)
        Me.weldPara.TabIndex = 55
        Me.weldPara.Text = "5"
        '
        'RegenPara
        '
        Me.RegenPara.Location = New System.Drawing.Point(175, 463)
        Me.RegenPara.Name = "RegenPara"
        Me.RegenPara.Size = New System.Drawing.Size(38, 19)
        Me.RegenPara.TabIndex = 55
        Me.RegenPara.Text = "0.1"
        '
        'Layer_Button
        '
        Me.Layer_Button.Location = New System.Drawing.Point(212, 512)
        Me.Layer_Button.Name = "Layer_Button"
        Me.Layer_Button.Size = New System.Drawing.Size(75, 23)
        Me.Layer_Button.TabIndex = 54
        Me.Layer_Button.TabStop = False
        Me.Layer_Button.Text = "レイヤ"
        Me.Layer_Button.UseVisualStyleBackColor = True
        '
        'WeldMeshBtn
        '
        Me.WeldMeshBtn.Location = New System.Drawing.Point(210, 485)
        Me.WeldMeshBtn.Name = "WeldMeshBtn"
        Me.WeldMeshBtn.Size = New System.Drawing.Size(75, 23)
        Me.WeldMeshBtn.TabIndex = 54
        Me.WeldMeshBtn.TabStop = False
        Me.WeldMeshBtn.Text = "Mesh削減"
        Me.WeldMeshBtn.UseVisualStyleBackColor = True
        '
        'RegenButton
        '
        Me.RegenButton.Location = New System.Drawing.Point(210, 461)
        Me.RegenButton.Name = "RegenButton"
        Me.RegenButton.Size = New System.Drawing.Size(75, 23)
        Me.RegenButton.TabIndex = 54
        Me.RegenButton.TabStop = False
        Me.RegenButton.Text = "曲線再描画"
        Me.RegenButton.UseVisualStyleBackColor = True
        '
        'DRZ
        '
        Me.DRZ.Location = New System.Drawing.Point(166, 328)
        Me.DRZ.Name = "DRZ"
        Me.DRZ.Size = New System.Drawing.Size(38, 19)
        Me.DRZ.TabIndex = 53
        Me.DRZ.Text = "0"
        '
        'DRY
        '
        Me.DRY.Location = New System.Drawing.Point(118, 328)
        Me.DRY.Name = "DRY"
        Me.DRY.Size = New System.Drawing.Size(38, 19)
        Me.DRY.TabIndex = 52
        Me.DRY.Text = "0"
        '
        'alpha_check
        '
        Me.alpha_check.AutoSize = True
        Me.alpha_check.Location = New System.Drawing.Point(224, 686)
        Me.alpha_check.Name = "alpha_check"
        Me.alpha_check.Size = New System.Drawing.Size(48, 16)
        Me.alpha_check.TabIndex = 50
        Me.alpha_check.Text = "透過"
        Me.alpha_check.UseVisualStyleBackColor = True
        '
        'Exbutton
        '
        Me.Exbutton.Location = New System.Drawing.Point(206, 733)
        Me.Exbutton.Name = "Exbutton"
        Me.Exbutton.Size = New System.Drawing.Size(75, 23)
        Me.Exbutton.TabIndex = 49
        Me.Exbutton.TabStop = False
        Me.Exbutton.Text = "Export"
        Me.Exbutton.UseVisualStyleBackColor = True
        '
        'ImportButton
        '
        Me.ImportButton.Location = New System.Drawing.Point(129, 733)
        Me.ImportButton.Name = "ImportButton"
        Me.ImportButton.Size = New System.Drawing.Size(75, 23)
        Me.ImportButton.TabIndex = 48
        Me.ImportButton.TabStop = False
        Me.ImportButton.Text = "Import"
        Me.ImportButton.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(178, 704)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(103, 23)
        Me.Button3.TabIndex = 45
        Me.Button3.TabStop = False
        Me.Button3.Text = "表示モード切替"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'ChamferButton
        '
        Me.ChamferButton.Location = New System.Drawing.Point(187, 22)
        Me.ChamferButton.Name = "ChamferButton"
        Me.ChamferButton.Size = New System.Drawing.Size(75, 23)
        Me.ChamferButton.TabIndex = 44
        Me.ChamferButton.TabStop = False
        Me.ChamferButton.Text = "面取り"
        Me.ChamferButton.UseVisualStyleBackColor = True
        '
        'RevolveButton
        '
        Me.RevolveButton.Location = New System.Drawing.Point(106, 104)
        Me.RevolveButton.Name = "RevolveButton"
        Me.RevolveButton.Size = New System.Drawing.Size(107, 23)
        Me.RevolveButton.TabIndex = 43
        Me.RevolveButton.TabStop = False
        Me.RevolveButton.Text = "X軸:回転押し出し"
        Me.RevolveButton.UseVisualStyleBackColor = True
        '
        'IntersectionButton
        '
        Me.IntersectionButton.Location = New System.Drawing.Point(97, 133)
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
        Me.DifButton.Location = New System.Drawing.Point(55, 133)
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
        Me.UnionButton.Location = New System.Drawing.Point(15, 133)
        Me.UnionButton.Name = "UnionButton"
        Me.UnionButton.Size = New System.Drawing.Size(35, 23)
        Me.UnionButton.TabIndex = 41
        Me.UnionButton.TabStop = False
        Me.UnionButton.Text = "和"
        Me.ToolTip1.SetToolTip(Me.UnionButton, "2つのモデルを合体させる。")
        Me.UnionButton.UseVisualStyleBackColor = True
        '
        'AutoPoint
        '
        Me.AutoPoint.Location = New System.Drawing.Point(188, 51)
        Me.AutoPoint.Name = "AutoPoint"
        Me.AutoPoint.Size = New System.Drawing.Size(75, 23)
        Me.AutoPoint.TabIndex = 40
        Me.AutoPoint.TabStop = False
        Me.AutoPoint.Text = "AutoPoint"
        Me.AutoPoint.UseVisualStyleBackColor = True
        '
        'DRX
        '
        Me.DRX.Location = New System.Drawing.Point(74, 328)
        Me.DRX.Name = "DRX"
        Me.DRX.Size = New System.Drawing.Size(38, 19)
        Me.DRX.TabIndex = 39
        Me.DRX.Text = "0"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(4, 331)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 12)
        Me.Label5.TabIndex = 38
        Me.Label5.Text = "(Rx,Ry,Rz)="
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(22, 276)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(68, 12)
        Me.Label4.TabIndex = 37
        Me.Label4.Text = "(DX,DY,DZ)="
        '
        'DZ_TXT
        '
        Me.DZ_TXT.Location = New System.Drawing.Point(179, 271)
        Me.DZ_TXT.Name = "DZ_TXT"
        Me.DZ_TXT.Size = New System.Drawing.Size(34, 19)
        Me.DZ_TXT.TabIndex = 38
        Me.DZ_TXT.Text = "0"
        '
        'DY_TXT
        '
        Me.DY_TXT.Location = New System.Drawing.Point(136, 271)
        Me.DY_TXT.Name = "DY_TXT"
        Me.DY_TXT.Size = New System.Drawing.Size(34, 19)
        Me.DY_TXT.TabIndex = 37
        Me.DY_TXT.Text = "0"
        '
        'DX_TXT
        '
        Me.DX_TXT.Location = New System.Drawing.Point(96, 271)
        Me.DX_TXT.Name = "DX_TXT"
        Me.DX_TXT.Size = New System.Drawing.Size(34, 19)
        Me.DX_TXT.TabIndex = 36
        Me.DX_TXT.Text = "0"
        '
        'Rotbutton
        '
        Me.Rotbutton.Location = New System.Drawing.Point(230, 326)
        Me.Rotbutton.Name = "Rotbutton"
        Me.Rotbutton.Size = New System.Drawing.Size(55, 23)
        Me.Rotbutton.TabIndex = 35
        Me.Rotbutton.TabStop = False
        Me.Rotbutton.Text = "Rotate"
        Me.Rotbutton.UseVisualStyleBackColor = True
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
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGridView1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.ColumnHeadersVisible = False
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3})
        Me.DataGridView1.Location = New System.Drawing.Point(12, 162)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
        Me.DataGridView1.RowTemplate.Height = 21
        Me.DataGridView1.Size = New System.Drawing.Size(275, 103)
        Me.DataGridView1.TabIndex = 32
        Me.DataGridView1.TabStop = False
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column1.HeaderText = ""
        Me.Column1.Name = "Column1"
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column2.HeaderText = ""
        Me.Column2.Name = "Column2"
        '
        'Column3
        '
        Me.Column3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column3.HeaderText = ""
        Me.Column3.Name = "Column3"
        '
        'snapflg
        '
        Me.snapflg.AutoSize = True
        Me.snapflg.Location = New System.Drawing.Point(154, 5)
        Me.snapflg.Margin = New System.Windows.Forms.Padding(2)
        Me.snapflg.Name = "snapflg"
        Me.snapflg.Size = New System.Drawing.Size(48, 16)
        Me.snapflg.TabIndex = 31
        Me.snapflg.Text = "snap"
        Me.snapflg.UseVisualStyleBackColor = True
        '
        'split
        '
        Me.split.Location = New System.Drawing.Point(106, 51)
        Me.split.Name = "split"
        Me.split.Size = New System.Drawing.Size(75, 23)
        Me.split.TabIndex = 30
        Me.split.TabStop = False
        Me.split.Text = "交点分割"
        Me.split.UseVisualStyleBackColor = True
        '
        'Foward_button
        '
        Me.Foward_button.Enabled = False
        Me.Foward_button.Location = New System.Drawing.Point(233, 652)
        Me.Foward_button.Name = "Foward_button"
        Me.Foward_button.Size = New System.Drawing.Size(43, 23)
        Me.Foward_button.TabIndex = 29
        Me.Foward_button.TabStop = False
        Me.Foward_button.Text = "進む"
        Me.Foward_button.UseVisualStyleBackColor = True
        '
        'Return_button
        '
        Me.Return_button.Enabled = False
        Me.Return_button.Location = New System.Drawing.Point(188, 652)
        Me.Return_button.Name = "Return_button"
        Me.Return_button.Size = New System.Drawing.Size(41, 23)
        Me.Return_button.TabIndex = 28
        Me.Return_button.TabStop = False
        Me.Return_button.Text = "戻る"
        Me.Return_button.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 83)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(18, 12)
        Me.Label2.TabIndex = 27
        Me.Label2.Text = "Z="
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(19, 12)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "R="
        '
        'Z_value
        '
        Me.Z_value.Location = New System.Drawing.Point(65, 80)
        Me.Z_value.Name = "Z_value"
        Me.Z_value.Size = New System.Drawing.Size(35, 19)
        Me.Z_value.TabIndex = 25
        Me.Z_value.Text = "10"
        '
        'Fillet_value
        '
        Me.Fillet_value.Location = New System.Drawing.Point(34, 24)
        Me.Fillet_value.Name = "Fillet_value"
        Me.Fillet_value.Size = New System.Drawing.Size(66, 19)
        Me.Fillet_value.TabIndex = 24
        Me.Fillet_value.Text = "10"
        '
        'OpenButton
        '
        Me.OpenButton.Location = New System.Drawing.Point(129, 762)
        Me.OpenButton.Name = "OpenButton"
        Me.OpenButton.Size = New System.Drawing.Size(75, 23)
        Me.OpenButton.TabIndex = 18
        Me.OpenButton.TabStop = False
        Me.OpenButton.Text = "Open[.TCH]"
        Me.OpenButton.UseVisualStyleBackColor = True
        '
        'SaveButton
        '
        Me.SaveButton.Location = New System.Drawing.Point(208, 786)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Size = New System.Drawing.Size(75, 23)
        Me.SaveButton.TabIndex = 18
        Me.SaveButton.TabStop = False
        Me.SaveButton.Text = "Save[.eye]"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'Fillet_button
        '
        Me.Fillet_button.Location = New System.Drawing.Point(106, 22)
        Me.Fillet_button.Name = "Fillet_button"
        Me.Fillet_button.Size = New System.Drawing.Size(75, 23)
        Me.Fillet_button.TabIndex = 11
        Me.Fillet_button.TabStop = False
        Me.Fillet_button.Text = "フィレット"
        Me.Fillet_button.UseVisualStyleBackColor = True
        '
        'Make3D
        '
        Me.Make3D.Location = New System.Drawing.Point(106, 78)
        Me.Make3D.Name = "Make3D"
        Me.Make3D.Size = New System.Drawing.Size(75, 23)
        Me.Make3D.TabIndex = 10
        Me.Make3D.TabStop = False
        Me.Make3D.Text = "Z押し出し"
        Me.Make3D.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(12, 517)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.TabStop = False
        Me.Button1.Text = "box"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'movebutton
        '
        Me.movebutton.Location = New System.Drawing.Point(215, 271)
        Me.movebutton.Name = "movebutton"
        Me.movebutton.Size = New System.Drawing.Size(75, 23)
        Me.movebutton.TabIndex = 0
        Me.movebutton.TabStop = False
        Me.movebutton.Text = "move"
        Me.movebutton.UseVisualStyleBackColor = True
        '
        'Model2
        '
        Me.Model2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Model2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Model2.Location = New System.Drawing.Point(268, 0)
        Me.Model2.Name = "Model2"
        Me.Model2.ProgressBar = ProgressBar1
        Me.Model2.Size = New System.Drawing.Size(413, 314)
        Me.Model2.TabIndex = 2
        Me.Model2.Text = "Model2"
        Me.Model2.Viewports.Add(Viewport1)
        Me.Model2.Visible = False
        '
        'Model1
        '
        Me.Model1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Model1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Model1.Location = New System.Drawing.Point(0, 0)
        Me.Model1.Name = "Model1"
        Me.Model1.ProgressBar = ProgressBar2
        Me.Model1.Size = New System.Drawing.Size(565, 814)
        Me.Model1.TabIndex = 1
        Me.Model1.TabStop = False
        Me.Model1.Text = "Model1"
        Me.Model1.Viewports.Add(Viewport2)
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'selectBox
        '
        Me.selectBox.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbLinechk, Me.tbSquare, Me.tbCircle, Me.tbPointChk, Me.tbMove, Me.tbRot, Me.tbPickbox, Me.ToolStripButton1})
        Me.selectBox.Location = New System.Drawing.Point(0, 0)
        Me.selectBox.Name = "selectBox"
        Me.selectBox.Size = New System.Drawing.Size(983, 25)
        Me.selectBox.TabIndex = 3
        Me.selectBox.Text = "ToolStrip1"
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
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 0
        Me.ToolTip1.BackColor = System.Drawing.SystemColors.Control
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
        'frmCAD
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(983, 845)
        Me.Controls.Add(Me.selectBox)
        Me.Controls.Add(Me.SplitContainer1)
        Me.KeyPreview = True
        Me.Name = "frmCAD"
        Me.Text = "frmCAD"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Model2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Model1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.selectBox.ResumeLayout(False)
        Me.selectBox.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
