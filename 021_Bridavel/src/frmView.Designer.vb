Partial Public Class frmView
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim CancelToolBarButton139V As devDept.Eyeshot.Control.CancelToolBarButton = New devDept.Eyeshot.Control.CancelToolBarButton("Cancel", CType(2, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim ProgressBar139V As devDept.Eyeshot.Control.ProgressBar = New devDept.Eyeshot.Control.ProgressBar(CType(2, devDept.Eyeshot.Control.ProgressBar.styleType), 0, "Idle", System.Drawing.Color.Black, System.Drawing.Color.Transparent, System.Drawing.Color.Green, 1.0R, True, CancelToolBarButton139V, False, 0.1R, 0.333R, True)
        Dim BackgroundSettings1V As devDept.Eyeshot.Control.BackgroundSettings = New devDept.Eyeshot.Control.BackgroundSettings(CType(2, devDept.Graphics.backgroundStyleType), System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer)), System.Drawing.Color.DodgerBlue, System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(163, Byte), Integer), CType(CType(210, Byte), Integer)), 0.75R, Nothing, CType(0, devDept.Eyeshot.colorThemeType), 0.33000000000000001R)
        Dim Camera2V As devDept.Eyeshot.Camera = New devDept.Eyeshot.Camera(New devDept.Geometry.Point3D(0.0R, 0.0R, 45.0R), 380.0R, New devDept.Geometry.Quaternion(0.018434349666532526R, 0.039532590434972078R, 0.4222160228000619R, 0.90544518284475429R), CType(1, devDept.Eyeshot.projectionType), 40.0R, 3.8000002195565741R, False, 0.001R)
        Dim HomeToolBarButton186V As devDept.Eyeshot.Control.HomeToolBarButton = New devDept.Eyeshot.Control.HomeToolBarButton("Home", CType(1, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim MagnifyingGlassToolBarButton38V As devDept.Eyeshot.Control.MagnifyingGlassToolBarButton = New devDept.Eyeshot.Control.MagnifyingGlassToolBarButton("Magnifying Glass", CType(2, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim ZoomWindowToolBarButton67V As devDept.Eyeshot.Control.ZoomWindowToolBarButton = New devDept.Eyeshot.Control.ZoomWindowToolBarButton("Zoom Window", CType(2, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim ZoomToolBarButton36V As devDept.Eyeshot.Control.ZoomToolBarButton = New devDept.Eyeshot.Control.ZoomToolBarButton("Zoom", CType(2, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim PanToolBarButton25V As devDept.Eyeshot.Control.PanToolBarButton = New devDept.Eyeshot.Control.PanToolBarButton("Pan", CType(2, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim RotateToolBarButton26V As devDept.Eyeshot.Control.RotateToolBarButton = New devDept.Eyeshot.Control.RotateToolBarButton("Rotate", CType(2, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim ZoomFitToolBarButton11V As devDept.Eyeshot.Control.ZoomFitToolBarButton = New devDept.Eyeshot.Control.ZoomFitToolBarButton("Zoom Fit", CType(1, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim ToolBar39V As devDept.Eyeshot.Control.ToolBar = New devDept.Eyeshot.Control.ToolBar(CType(1, devDept.Eyeshot.Control.ToolBar.positionType), True, New devDept.Eyeshot.Control.ToolBarButton() {HomeToolBarButton186V, MagnifyingGlassToolBarButton38V, ZoomWindowToolBarButton67V, ZoomToolBarButton36V, PanToolBarButton25V, RotateToolBarButton26V, ZoomFitToolBarButton11V}, 5, 0, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), 0.0R, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), 0.0R)
        Dim Legend1V As devDept.Eyeshot.Control.Legend = New devDept.Eyeshot.Control.Legend(0.0R, 100.0R, "Title", "Subtitle", New System.Drawing.Point(24, 24), New System.Drawing.Size(10, 30), True, False, False, "{0:+0.###;-0.###;0}", System.Drawing.Color.Transparent, System.Drawing.Color.Black, System.Drawing.Color.Black, Nothing, Nothing, New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(127, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))}, True, False)
        Dim Histogram1V As devDept.Eyeshot.Control.Histogram = New devDept.Eyeshot.Control.Histogram(30, 80, "Title", System.Drawing.Color.Blue, System.Drawing.Color.Gray, System.Drawing.Color.Black, System.Drawing.Color.Red, System.Drawing.Color.LightYellow, False, True, False, "{0:+0.###;-0.###;0}")
        Dim Grid1V As devDept.Eyeshot.Control.Grid = New devDept.Eyeshot.Control.Grid(New devDept.Geometry.Point3D(-100.0R, -100.0R, 0.0R), New devDept.Geometry.Point3D(100.0R, 100.0R, 0.0R), 10.0R, New devDept.Geometry.Plane(New devDept.Geometry.Point3D(0.0R, 0.0R, 0.0R), New devDept.Geometry.Vector3D(1.0R, 0.0R, 0.0R), New devDept.Geometry.Vector3D(0.0R, 1.0R, 0.0R)), System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), False, True, False, False, 10, 100, 10, System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer)), System.Drawing.Color.Transparent, False, System.Drawing.Color.FromArgb(CType(CType(12, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)))
        Dim OriginSymbol1V As devDept.Eyeshot.Control.OriginSymbol = New devDept.Eyeshot.Control.OriginSymbol(10, CType(0, devDept.Eyeshot.Control.originSymbolStyleType), New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte)), System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Red, System.Drawing.Color.Green, System.Drawing.Color.Blue, "Origin", "X", "Y", "Z", True, Nothing, False)
        Dim RotateSettings10V As devDept.Eyeshot.Control.RotateSettings = New devDept.Eyeshot.Control.RotateSettings(New devDept.Eyeshot.Control.MouseButton(CType(4194304, devDept.Eyeshot.Control.mouseButtonsZPR), CType(0, devDept.Eyeshot.Control.modifierKeys)), 10.0R, True, 1.0R, CType(0, devDept.Eyeshot.rotationType), CType(1, devDept.Eyeshot.rotationCenterType), New devDept.Geometry.Point3D(0.0R, 0.0R, 0.0R), False)
        Dim ZoomSettings13V As devDept.Eyeshot.Control.ZoomSettings = New devDept.Eyeshot.Control.ZoomSettings(New devDept.Eyeshot.Control.MouseButton(CType(4194304, devDept.Eyeshot.Control.mouseButtonsZPR), CType(65536, devDept.Eyeshot.Control.modifierKeys)), 25, True, CType(1, devDept.Eyeshot.zoomStyleType), False, 1.0R, System.Drawing.Color.Empty, CType(1, devDept.Eyeshot.Camera.perspectiveFitType), False, 10, True)
        Dim PanSettings7V As devDept.Eyeshot.Control.PanSettings = New devDept.Eyeshot.Control.PanSettings(New devDept.Eyeshot.Control.MouseButton(CType(4194304, devDept.Eyeshot.Control.mouseButtonsZPR), CType(131072, devDept.Eyeshot.Control.modifierKeys)), 25, True)
        Dim NavigationSettings2V As devDept.Eyeshot.Control.NavigationSettings = New devDept.Eyeshot.Control.NavigationSettings(CType(0, devDept.Eyeshot.Camera.navigationType), New devDept.Eyeshot.Control.MouseButton(CType(1048576, devDept.Eyeshot.Control.mouseButtonsZPR), CType(0, devDept.Eyeshot.Control.modifierKeys)), New devDept.Geometry.Point3D(-1000.0R, -1000.0R, -1000.0R), New devDept.Geometry.Point3D(1000.0R, 1000.0R, 1000.0R), 8.0R, 50.0R, 50.0R)
        Dim CoordinateSystemIcon1V As devDept.Eyeshot.Control.CoordinateSystemIcon = New devDept.Eyeshot.Control.CoordinateSystemIcon(New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte)), System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer)), System.Drawing.Color.OrangeRed, "Origin", "X", "Y", "Z", True, CType(2, devDept.Eyeshot.Control.coordinateSystemPositionType), 37, Nothing, False)
        Dim ViewCubeIcon139V As devDept.Eyeshot.Control.ViewCubeIcon = New devDept.Eyeshot.Control.ViewCubeIcon(CType(1, devDept.Eyeshot.Control.coordinateSystemPositionType), True, System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(255, Byte), Integer)), True, "FRONT", "BACK", "LEFT", "RIGHT", "TOP", "BOTTOM", System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), "S"c, "N"c, "W"c, "E"c, True, Nothing, System.Drawing.Color.White, System.Drawing.Color.Black, 120, True, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, New devDept.Geometry.Quaternion(0.0R, 0.0R, 0.0R, 1.0R), True)
        Dim ScaleBar1V As devDept.Eyeshot.Control.ScaleBar = New devDept.Eyeshot.Control.ScaleBar()
        Dim Viewport264V As devDept.Eyeshot.Control.Viewport = New devDept.Eyeshot.Control.Viewport(New System.Drawing.Point(0, 0), New System.Drawing.Size(444, 380), BackgroundSettings1V, Camera2V, New devDept.Eyeshot.Control.ToolBar() {ToolBar39V}, New devDept.Eyeshot.Control.Legend() {Legend1V}, Histogram1V, CType(2, devDept.Eyeshot.displayType), True, False, False, New devDept.Eyeshot.Control.Grid() {Grid1V}, New devDept.Eyeshot.Control.OriginSymbol() {OriginSymbol1V}, False, RotateSettings10V, ZoomSettings13V, PanSettings7V, NavigationSettings2V, CoordinateSystemIcon1V, ViewCubeIcon139V, CType(8, devDept.Eyeshot.viewType), ScaleBar1V)
        Dim CancelToolBarButton138V As devDept.Eyeshot.Control.CancelToolBarButton = New devDept.Eyeshot.Control.CancelToolBarButton("Cancel", CType(2, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim ProgressBar138V As devDept.Eyeshot.Control.ProgressBar = New devDept.Eyeshot.Control.ProgressBar(CType(2, devDept.Eyeshot.Control.ProgressBar.styleType), 0, "Idle", System.Drawing.Color.Black, System.Drawing.Color.Transparent, System.Drawing.Color.Green, 1.0R, True, CancelToolBarButton138V, False, 0.1R, 0.333R, True)
        Dim ShortcutKeysSettings4V As devDept.Eyeshot.Control.ShortcutKeysSettings = New devDept.Eyeshot.Control.ShortcutKeysSettings(System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys), System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None, System.Windows.Forms.Keys.None)
        Dim BackgroundSettings2V As devDept.Eyeshot.Control.BackgroundSettings = New devDept.Eyeshot.Control.BackgroundSettings(CType(2, devDept.Graphics.backgroundStyleType), System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer)), System.Drawing.Color.DodgerBlue, System.Drawing.Color.FromArgb(CType(CType(102, Byte), Integer), CType(CType(163, Byte), Integer), CType(CType(210, Byte), Integer)), 0.75R, Nothing, CType(0, devDept.Eyeshot.colorThemeType), 0.33000000000000001R)
        Dim Camera679V As devDept.Eyeshot.Camera = New devDept.Eyeshot.Camera(New devDept.Geometry.Point3D(0.0R, 0.0R, 45.0R), 380.0R, New devDept.Geometry.Quaternion(0.018434349666532526R, 0.039532590434972078R, 0.4222160228000619R, 0.90544518284475429R), CType(1, devDept.Eyeshot.projectionType), 40.0R, 6.1700011754661262R, False, 0.001R)
        Dim ZoomFitToolBarButton10V As devDept.Eyeshot.Control.ZoomFitToolBarButton = New devDept.Eyeshot.Control.ZoomFitToolBarButton("Zoom Fit", CType(1, devDept.Eyeshot.Control.ToolBarButton.styleType), True, True)
        Dim ToolBar38V As devDept.Eyeshot.Control.ToolBar = New devDept.Eyeshot.Control.ToolBar(CType(1, devDept.Eyeshot.Control.ToolBar.positionType), True, New devDept.Eyeshot.Control.ToolBarButton() {ZoomFitToolBarButton10V}, 5, 0, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), 0.0R, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), 0.0R)
        Dim Legend2V As devDept.Eyeshot.Control.Legend = New devDept.Eyeshot.Control.Legend(0.0R, 100.0R, "Title", "Subtitle", New System.Drawing.Point(24, 24), New System.Drawing.Size(10, 30), True, False, False, "{0:+0.###;-0.###;0}", System.Drawing.Color.Transparent, System.Drawing.Color.Black, System.Drawing.Color.Black, Nothing, Nothing, New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(127, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))}, True, False)
        Dim Histogram2V As devDept.Eyeshot.Control.Histogram = New devDept.Eyeshot.Control.Histogram(30, 80, "Title", System.Drawing.Color.Blue, System.Drawing.Color.Gray, System.Drawing.Color.Black, System.Drawing.Color.Red, System.Drawing.Color.LightYellow, False, True, False, "{0:+0.###;-0.###;0}")
        Dim Grid10V As devDept.Eyeshot.Control.Grid = New devDept.Eyeshot.Control.Grid(New devDept.Geometry.Point3D(-100.0R, -100.0R, 0.0R), New devDept.Geometry.Point3D(100.0R, 100.0R, 0.0R), 10.0R, New devDept.Geometry.Plane(New devDept.Geometry.Point3D(0.0R, 0.0R, 0.0R), New devDept.Geometry.Vector3D(1.0R, 0.0R, 0.0R), New devDept.Geometry.Vector3D(0.0R, 1.0R, 0.0R)), System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), False, True, False, False, 10, 100, 10, System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer)), System.Drawing.Color.Transparent, False, System.Drawing.Color.FromArgb(CType(CType(12, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)))
        Dim OriginSymbol10V As devDept.Eyeshot.Control.OriginSymbol = New devDept.Eyeshot.Control.OriginSymbol(10, CType(0, devDept.Eyeshot.Control.originSymbolStyleType), New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte)), System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Red, System.Drawing.Color.Green, System.Drawing.Color.Blue, "Origin", "X", "Y", "Z", True, Nothing, False)
        Dim RotateSettings11V As devDept.Eyeshot.Control.RotateSettings = New devDept.Eyeshot.Control.RotateSettings(New devDept.Eyeshot.Control.MouseButton(CType(4194304, devDept.Eyeshot.Control.mouseButtonsZPR), CType(0, devDept.Eyeshot.Control.modifierKeys)), 10.0R, True, 1.0R, CType(0, devDept.Eyeshot.rotationType), CType(1, devDept.Eyeshot.rotationCenterType), New devDept.Geometry.Point3D(0.0R, 0.0R, 0.0R), False)
        Dim ZoomSettings14V As devDept.Eyeshot.Control.ZoomSettings = New devDept.Eyeshot.Control.ZoomSettings(New devDept.Eyeshot.Control.MouseButton(CType(4194304, devDept.Eyeshot.Control.mouseButtonsZPR), CType(65536, devDept.Eyeshot.Control.modifierKeys)), 25, True, CType(1, devDept.Eyeshot.zoomStyleType), False, 1.0R, System.Drawing.Color.Empty, CType(1, devDept.Eyeshot.Camera.perspectiveFitType), False, 10, True)
        Dim PanSettings8V As devDept.Eyeshot.Control.PanSettings = New devDept.Eyeshot.Control.PanSettings(New devDept.Eyeshot.Control.MouseButton(CType(4194304, devDept.Eyeshot.Control.mouseButtonsZPR), CType(131072, devDept.Eyeshot.Control.modifierKeys)), 25, True)
        Dim NavigationSettings3V As devDept.Eyeshot.Control.NavigationSettings = New devDept.Eyeshot.Control.NavigationSettings(CType(0, devDept.Eyeshot.Camera.navigationType), New devDept.Eyeshot.Control.MouseButton(CType(1048576, devDept.Eyeshot.Control.mouseButtonsZPR), CType(0, devDept.Eyeshot.Control.modifierKeys)), New devDept.Geometry.Point3D(-1000.0R, -1000.0R, -1000.0R), New devDept.Geometry.Point3D(1000.0R, 1000.0R, 1000.0R), 8.0R, 50.0R, 50.0R)
        Dim CoordinateSystemIcon10V As devDept.Eyeshot.Control.CoordinateSystemIcon = New devDept.Eyeshot.Control.CoordinateSystemIcon(New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte)), System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer)), System.Drawing.Color.OrangeRed, "Origin", "X", "Y", "Z", True, CType(2, devDept.Eyeshot.Control.coordinateSystemPositionType), 37, Nothing, False)
        Dim ViewCubeIcon764V As devDept.Eyeshot.Control.ViewCubeIcon = New devDept.Eyeshot.Control.ViewCubeIcon(CType(1, devDept.Eyeshot.Control.coordinateSystemPositionType), True, System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(255, Byte), Integer)), True, "FRONT", "BACK", "LEFT", "RIGHT", "TOP", "BOTTOM", System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), "S"c, "N"c, "W"c, "E"c, True, Nothing, System.Drawing.Color.White, System.Drawing.Color.Black, 120, True, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, New devDept.Geometry.Quaternion(0.0R, 0.0R, 0.0R, 1.0R), True)
        Dim ScaleBar10V As devDept.Eyeshot.Control.ScaleBar = New devDept.Eyeshot.Control.ScaleBar()
        Dim Viewport763V As devDept.Eyeshot.Control.Viewport = New devDept.Eyeshot.Control.Viewport(New System.Drawing.Point(0, 0), New System.Drawing.Size(868, 617), BackgroundSettings2V, Camera679V, New devDept.Eyeshot.Control.ToolBar() {ToolBar38V}, New devDept.Eyeshot.Control.Legend() {Legend2V}, Histogram2V, CType(2, devDept.Eyeshot.displayType), True, False, False, New devDept.Eyeshot.Control.Grid() {Grid10V}, New devDept.Eyeshot.Control.OriginSymbol() {OriginSymbol10V}, False, RotateSettings11V, ZoomSettings14V, PanSettings8V, NavigationSettings3V, CoordinateSystemIcon10V, ViewCubeIcon764V, CType(8, devDept.Eyeshot.viewType), ScaleBar10V)
        Me._mnSubDisp_9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnLayer = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSub2Mark_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSub2Mark_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSub2Mark_4 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSub2Mark_6 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSub2Mark_7 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSub2Mark_9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.stbInfo = New System.Windows.Forms.StatusStrip()
        Me._mnSubDisp_13 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubDisp_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubDisp_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubDisp_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubDisp_3 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubDisp_4 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubDisp_5 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubDisp_10 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubDisp_11 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubDisp_12 = New System.Windows.Forms.ToolStripMenuItem()
        Me._MainMenu = New System.Windows.Forms.MenuStrip()
        Me.mnFile = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubFile_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubFile_2 = New System.Windows.Forms.ToolStripSeparator()
        Me._mnSubFile_5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnDisp = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubDisp_6 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubDisp_7 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubDisp_8 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubSepartor_0 = New System.Windows.Forms.ToolStripSeparator()
        Me._mnSubSepartor_1 = New System.Windows.Forms.ToolStripSeparator()
        Me._mnSubSepartor_2 = New System.Windows.Forms.ToolStripSeparator()
        Me._mnSubLayer_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubLayer_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubLayer_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubLayer_3 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubLayer_4 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubLayer_5 = New System.Windows.Forms.ToolStripMenuItem()
        Me._stbInfo_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._stbInfo_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._stbInfo_Panel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ShortCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.Separator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TimConn_0 = New System.Windows.Forms.Timer(Me.components)
        Me.TimConn_1 = New System.Windows.Forms.Timer(Me.components)
        Me.mnTest = New System.Windows.Forms.ToolStripMenuItem()
        Me.LinePlot = New System.Windows.Forms.ToolStripMenuItem()
        Me.ObjectManipulatorFlg = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Model2 = New devDept.Eyeshot.Control.Design()
        Me.View = New System.Windows.Forms.ToolStripMenuItem()
        Me.Rendered_flg = New System.Windows.Forms.ToolStripMenuItem()
        Me.Shade_flg = New System.Windows.Forms.ToolStripMenuItem()
        Me.Wireframe_flg = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowCdModel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnTest_DispWeldSolid = New System.Windows.Forms.ToolStripMenuItem()
        Me._PopupMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me._mnSubPopup_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubPopup_1 = New System.Windows.Forms.ToolStripSeparator()
        Me._mnSubPopup_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubPopup_3 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubPopup_4 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubPopup_5 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubPopup_6 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubPopup_7 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubPopup_8 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubPopup_9 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubPopup_10 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubPopup_11 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubPopup_12 = New System.Windows.Forms.ToolStripSeparator()
        Me._mnSubPopup_13 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubPopup_14 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSub2Mark_1 = New System.Windows.Forms.ToolStripSeparator()
        Me._mnSub2Mark_3 = New System.Windows.Forms.ToolStripSeparator()
        Me._mnSub2Mark_5 = New System.Windows.Forms.ToolStripSeparator()
        Me._mnSub2Mark_8 = New System.Windows.Forms.ToolStripSeparator()
        Me._mnSubPopup_15 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubPopup_16 = New System.Windows.Forms.ToolStripSeparator()
        Me._mnSubPopup_17 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSub2Joint_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSub2Joint_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubPopup_18 = New System.Windows.Forms.ToolStripSeparator()
        Me._mnSubPopup_19 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSub2PartsName_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSub2PartsName_1 = New System.Windows.Forms.ToolStripSeparator()
        Me._mnSub2PartsName_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RST_MOVE2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.wirefocus = New System.Windows.Forms.ToolStripMenuItem()
        Me.Message_txt = New System.Windows.Forms.TextBox()
        Me.SP_Change = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenu_Help = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenu_Version = New System.Windows.Forms.ToolStripMenuItem()
        Me.画面分割ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mesh_weld = New System.Windows.Forms.ToolStripMenuItem()
        Me.Model1 = New Bridavel.WindowsApplication1.MyModel()
        Me.AddLineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.溶接線情報ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TechTestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_EmulatorExe = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnRemote = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoteArcFailedRecover = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblRemoteSubMode = New System.Windows.Forms.Label()
        Me.PreColCheck = New System.Windows.Forms.ToolStripMenuItem()
        Me._ToolTipStep = New System.Windows.Forms.ToolTip(Me.components)
        Me.TimConn_2 = New System.Windows.Forms.Timer(Me.components)
        Me.TimConn_3 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStripMenuItem_AirCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenu_ShortCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_ToolPath = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_weldToolPath = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_cutToolPath = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_preColCheck = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnTool = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubTool_RB1 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubTool_RB1_Tool1 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubTool_RB1_Tool2 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubTool_RB1_Tool3 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubTool_RB1_Tool4 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubTool_RB1_Tool5 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubTool_RB1_Tool6 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubTool_RB1_Tool7 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubTool_RB1_Tool8 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubTool_RB2 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubTool_RB2_Tool1 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubTool_RB2_Tool2 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubTool_RB2_Tool3 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubTool_RB2_Tool4 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubTool_RB2_Tool5 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubTool_RB2_Tool6 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubTool_RB2_Tool7 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubTool_RB2_Tool8 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubTool_RB3 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubTool_RB3_Tool1 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubTool_RB3_Tool2 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubTool_RB3_Tool3 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubTool_RB3_Tool4 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubTool_RB3_Tool5 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubTool_RB3_Tool6 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubTool_RB3_Tool7 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubTool_RB3_Tool8 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubTool_RB4 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubTool_RB4_Tool1 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubTool_RB4_Tool2 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubTool_RB4_Tool3 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubTool_RB4_Tool4 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubTool_RB4_Tool5 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubTool_RB4_Tool6 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubTool_RB4_Tool7 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubTool_RB4_Tool8 = New System.Windows.Forms.ToolStripMenuItem()
        Me._mnSubDisp_14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.JobEditMenuItemR1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.JobEditMenuItemR2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.JobEditMenuItemR3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.JobEditMenuItemR4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.JobModeSw = New Bridavel.JobModeSwitch()
        Me.ConeMarkMenuItemR1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConeMarkMenuItemR2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConeMarkMenuItemR3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConeMarkMenuItemR4 = New System.Windows.Forms.ToolStripMenuItem()
        Me._MainMenu.SuspendLayout()
        Me._PopupMenu.SuspendLayout()
        Me.stbInfo.SuspendLayout()
        CType(Me.Model1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Model2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_MainMenu
        '
        Me._MainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnFile, Me.mnDisp, Me.mnLayer, Me.mnTool, Me.mnTest, Me.mnRemote, Me.mnHelp})
        Me._MainMenu.Location = New System.Drawing.Point(0, 0)
        Me._MainMenu.Name = "_MainMenu"
        Me._MainMenu.Size = New System.Drawing.Size(1024, 24)
        Me._MainMenu.TabIndex = 0
        '
        '_PopupMenu
        '
        Me._PopupMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._mnSubPopup_0, Me._mnSubPopup_1, Me._mnSubPopup_2, Me._mnSubPopup_3, Me._mnSubPopup_4, Me._mnSubPopup_5, Me._mnSubPopup_6, Me._mnSubPopup_7, Me._mnSubPopup_8, Me._mnSubPopup_9, Me._mnSubPopup_10, Me._mnSubPopup_11, Me._mnSubPopup_12, Me._mnSubPopup_13, Me._mnSubPopup_14, Me._mnSubPopup_15, Me._mnSubPopup_16, Me._mnSubPopup_17, Me._mnSubPopup_18, Me._mnSubPopup_19})
        Me._PopupMenu.Name = "_PopupMenu"
        Me._PopupMenu.Size = New System.Drawing.Size(260, 400)
        '
        'mnFile
        '
        Me.mnFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._mnSubFile_0, Me._mnSubFile_2, Me._mnSubFile_5})
        Me.mnFile.Name = "mnFile"
        Me.mnFile.Text = "&File"
        '
        '_mnSubFile_0
        '
        Me._mnSubFile_0.Name = "_mnSubFile_0"
        Me._mnSubFile_0.Text = "Save Marks"
        '
        '_mnSubFile_2
        '
        Me._mnSubFile_2.Name = "_mnSubFile_2"
        '
        '_mnSubFile_5
        '
        Me._mnSubFile_5.Name = "_mnSubFile_5"
        Me._mnSubFile_5.Text = "Close"
        '
        'mnDisp
        '
        Me.mnDisp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._mnSubDisp_0, Me._mnSubDisp_1, Me._mnSubDisp_2, Me._mnSubDisp_3, Me._mnSubDisp_4, Me._mnSubDisp_5, Me._mnSubDisp_6, Me._mnSubDisp_7, Me._mnSubDisp_8, Me._mnSubDisp_9, Me._mnSubSepartor_0, Me.ShortCut, Me._mnSubDisp_10, Me._mnSubDisp_11, Me._mnSubDisp_12, Me._mnSubDisp_13, Me._mnSubDisp_14, Me._mnSubSepartor_1, Me.View, Me._mnSubSepartor_2})
        Me.mnDisp.Name = "mnDisp"
        Me.mnDisp.Text = "&Display"
        '
        '_mnSubDisp_0
        '
        Me._mnSubDisp_0.Name = "_mnSubDisp_0"
        Me._mnSubDisp_0.Text = "Jog Panel"
        '
        '_mnSubDisp_1
        '
        Me._mnSubDisp_1.Name = "_mnSubDisp_1"
        Me._mnSubDisp_1.Text = "Settings"
        '
        '_mnSubDisp_2
        '
        Me._mnSubDisp_2.Name = "_mnSubDisp_2"
        Me._mnSubDisp_2.Text = "Capture"
        '
        '_mnSubDisp_3
        '
        Me._mnSubDisp_3.Name = "_mnSubDisp_3"
        Me._mnSubDisp_3.Text = "Recorder"
        '
        '_mnSubDisp_4
        '
        Me._mnSubDisp_4.Name = "_mnSubDisp_4"
        Me._mnSubDisp_4.Text = "Status"
        '
        '_mnSubDisp_5
        '
        Me._mnSubDisp_5.Name = "_mnSubDisp_5"
        Me._mnSubDisp_5.Text = "Operation Panel"
        '
        '_mnSubDisp_6
        '
        Me._mnSubDisp_6.Name = "_mnSubDisp_6"
        Me._mnSubDisp_6.Text = "Grid"
        Me._mnSubDisp_6.Visible = False
        '
        '_mnSubDisp_7
        '
        Me._mnSubDisp_7.Name = "_mnSubDisp_7"
        Me._mnSubDisp_7.Text = "Ruler"
        Me._mnSubDisp_7.Visible = False
        '
        '_mnSubDisp_8
        '
        Me._mnSubDisp_8.Name = "_mnSubDisp_8"
        Me._mnSubDisp_8.Text = "Cable"
        Me._mnSubDisp_8.Visible = False
        '
        '_mnSubDisp_9
        '
        Me._mnSubDisp_9.Name = "_mnSubDisp_9"
        Me._mnSubDisp_9.Text = "Weld Lines"
        '
        '_mnSubSepartor_0
        '
        Me._mnSubSepartor_0.Name = "_mnSubSepartor_0"
        '
        'ShortCut
        '
        Me.ShortCut.Name = "ShortCut"
        Me.ShortCut.Text = "Shortcut List"
        '
        '_mnSubDisp_10
        '
        Me._mnSubDisp_10.Name = "_mnSubDisp_10"
        Me._mnSubDisp_10.Text = "Marks"
        '
        '_mnSubDisp_11
        '
        Me._mnSubDisp_11.Name = "_mnSubDisp_11"
        Me._mnSubDisp_11.Text = "Mark Names"
        '
        '_mnSubDisp_12
        '
        Me._mnSubDisp_12.Name = "_mnSubDisp_12"
        Me._mnSubDisp_12.Text = "Tool Parameters"
        '
        '_mnSubDisp_13
        '
        Me._mnSubDisp_13.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConeMarkMenuItemR1, Me.ConeMarkMenuItemR2, Me.ConeMarkMenuItemR3, Me.ConeMarkMenuItemR4})
        Me._mnSubDisp_13.Name = "_mnSubDisp_13"
        Me._mnSubDisp_13.Text = "Cone Marks"
        '
        'ConeMarkMenuItemR1
        '
        Me.ConeMarkMenuItemR1.Name = "ConeMarkMenuItemR1"
        Me.ConeMarkMenuItemR1.CheckOnClick = True
        Me.ConeMarkMenuItemR1.Text = "R1"
        '
        'ConeMarkMenuItemR2
        '
        Me.ConeMarkMenuItemR2.Name = "ConeMarkMenuItemR2"
        Me.ConeMarkMenuItemR2.CheckOnClick = True
        Me.ConeMarkMenuItemR2.Text = "R2"
        '
        'ConeMarkMenuItemR3
        '
        Me.ConeMarkMenuItemR3.Name = "ConeMarkMenuItemR3"
        Me.ConeMarkMenuItemR3.CheckOnClick = True
        Me.ConeMarkMenuItemR3.Text = "R3"
        '
        'ConeMarkMenuItemR4
        '
        Me.ConeMarkMenuItemR4.Name = "ConeMarkMenuItemR4"
        Me.ConeMarkMenuItemR4.CheckOnClick = True
        Me.ConeMarkMenuItemR4.Text = "R4"
        '
        '_mnSubDisp_14
        '
        Me._mnSubDisp_14.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.JobEditMenuItemR1, Me.JobEditMenuItemR2, Me.JobEditMenuItemR3, Me.JobEditMenuItemR4})
        Me._mnSubDisp_14.Name = "_mnSubDisp_14"
        Me._mnSubDisp_14.Text = "Job Editor"
        '
        'JobEditMenuItemR1
        '
        Me.JobEditMenuItemR1.Name = "JobEditMenuItemR1"
        Me.JobEditMenuItemR1.Text = "R1"
        '
        'JobEditMenuItemR2
        '
        Me.JobEditMenuItemR2.Name = "JobEditMenuItemR2"
        Me.JobEditMenuItemR2.Text = "R2"
        '
        'JobEditMenuItemR3
        '
        Me.JobEditMenuItemR3.Name = "JobEditMenuItemR3"
        Me.JobEditMenuItemR3.Text = "R3"
        '
        'JobEditMenuItemR4
        '
        Me.JobEditMenuItemR4.Name = "JobEditMenuItemR4"
        Me.JobEditMenuItemR4.Text = "R4"
        '
        '_mnSubSepartor_1
        '
        Me._mnSubSepartor_1.Name = "_mnSubSepartor_1"
        '
        'View
        '
        Me.View.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Rendered_flg, Me.Shade_flg, Me.Wireframe_flg})
        Me.View.Name = "View"
        Me.View.Text = "Display Mode"
        '
        'Rendered_flg
        '
        Me.Rendered_flg.Name = "Rendered_flg"
        Me.Rendered_flg.CheckOnClick = True
        Me.Rendered_flg.Text = "Rendered"
        '
        'Shade_flg
        '
        Me.Shade_flg.Name = "Shade_flg"
        Me.Shade_flg.CheckOnClick = True
        Me.Shade_flg.Text = "Shaded"
        '
        'Wireframe_flg
        '
        Me.Wireframe_flg.Name = "Wireframe_flg"
        Me.Wireframe_flg.CheckOnClick = True
        Me.Wireframe_flg.Text = "Wireframe"
        '
        '_mnSubSepartor_2
        '
        Me._mnSubSepartor_2.Name = "_mnSubSepartor_2"
        '
        'mnLayer
        '
        Me.mnLayer.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._mnSubLayer_0, Me._mnSubLayer_1, Me._mnSubLayer_2, Me._mnSubLayer_3, Me._mnSubLayer_4, Me._mnSubLayer_5})
        Me.mnLayer.Name = "mnLayer"
        Me.mnLayer.Text = "&Layer"
        '
        '_mnSubLayer_0
        '
        Me._mnSubLayer_0.Name = "_mnSubLayer_0"
        Me._mnSubLayer_0.CheckOnClick = True
        Me._mnSubLayer_0.Text = "Layer 1"
        '
        '_mnSubLayer_1
        '
        Me._mnSubLayer_1.Name = "_mnSubLayer_1"
        Me._mnSubLayer_1.CheckOnClick = True
        Me._mnSubLayer_1.Text = "Layer 2"
        '
        '_mnSubLayer_2
        '
        Me._mnSubLayer_2.Name = "_mnSubLayer_2"
        Me._mnSubLayer_2.CheckOnClick = True
        Me._mnSubLayer_2.Text = "Layer 3"
        '
        '_mnSubLayer_3
        '
        Me._mnSubLayer_3.Name = "_mnSubLayer_3"
        Me._mnSubLayer_3.CheckOnClick = True
        Me._mnSubLayer_3.Text = "Layer 4"
        '
        '_mnSubLayer_4
        '
        Me._mnSubLayer_4.Name = "_mnSubLayer_4"
        Me._mnSubLayer_4.CheckOnClick = True
        Me._mnSubLayer_4.Text = "Layer 5"
        '
        '_mnSubLayer_5
        '
        Me._mnSubLayer_5.Name = "_mnSubLayer_5"
        Me._mnSubLayer_5.CheckOnClick = True
        Me._mnSubLayer_5.Text = "Layer 6"
        '
        'mnTool
        '
        Me.mnTool.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._mnSubTool_RB1, Me._mnSubTool_RB2, Me._mnSubTool_RB3, Me._mnSubTool_RB4})
        Me.mnTool.Name = "mnTool"
        Me.mnTool.Text = "&Tool"
        '
        '_mnSubTool_RB1
        '
        Me._mnSubTool_RB1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._mnSubTool_RB1_Tool1, Me._mnSubTool_RB1_Tool2, Me._mnSubTool_RB1_Tool3, Me._mnSubTool_RB1_Tool4, Me._mnSubTool_RB1_Tool5, Me._mnSubTool_RB1_Tool6, Me._mnSubTool_RB1_Tool7, Me._mnSubTool_RB1_Tool8})
        Me._mnSubTool_RB1.Name = "_mnSubTool_RB1"
        Me._mnSubTool_RB1.Text = "R1"
        '
        '_mnSubTool_RB1_Tool1
        '
        Me._mnSubTool_RB1_Tool1.Name = "_mnSubTool_RB1_Tool1"
        Me._mnSubTool_RB1_Tool1.Tag = "1_1"
        Me._mnSubTool_RB1_Tool1.Text = "Tool1"
        '
        '_mnSubTool_RB1_Tool2
        '
        Me._mnSubTool_RB1_Tool2.Name = "_mnSubTool_RB1_Tool2"
        Me._mnSubTool_RB1_Tool2.Tag = "1_2"
        Me._mnSubTool_RB1_Tool2.Text = "Tool2"
        '
        '_mnSubTool_RB1_Tool3
        '
        Me._mnSubTool_RB1_Tool3.Name = "_mnSubTool_RB1_Tool3"
        Me._mnSubTool_RB1_Tool3.Tag = "1_3"
        Me._mnSubTool_RB1_Tool3.Text = "Tool3"
        '
        '_mnSubTool_RB1_Tool4
        '
        Me._mnSubTool_RB1_Tool4.Name = "_mnSubTool_RB1_Tool4"
        Me._mnSubTool_RB1_Tool4.Tag = "1_4"
        Me._mnSubTool_RB1_Tool4.Text = "Tool4"
        '
        '_mnSubTool_RB1_Tool5
        '
        Me._mnSubTool_RB1_Tool5.Name = "_mnSubTool_RB1_Tool5"
        Me._mnSubTool_RB1_Tool5.Tag = "1_5"
        Me._mnSubTool_RB1_Tool5.Text = "Tool5"
        '
        '_mnSubTool_RB1_Tool6
        '
        Me._mnSubTool_RB1_Tool6.Name = "_mnSubTool_RB1_Tool6"
        Me._mnSubTool_RB1_Tool6.Tag = "1_6"
        Me._mnSubTool_RB1_Tool6.Text = "Tool6"
        '
        '_mnSubTool_RB1_Tool7
        '
        Me._mnSubTool_RB1_Tool7.Name = "_mnSubTool_RB1_Tool7"
        Me._mnSubTool_RB1_Tool7.Tag = "1_7"
        Me._mnSubTool_RB1_Tool7.Text = "Tool7"
        '
        '_mnSubTool_RB1_Tool8
        '
        Me._mnSubTool_RB1_Tool8.Name = "_mnSubTool_RB1_Tool8"
        Me._mnSubTool_RB1_Tool8.Tag = "1_8"
        Me._mnSubTool_RB1_Tool8.Text = "Tool8"
        '
        '_mnSubTool_RB2
        '
        Me._mnSubTool_RB2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._mnSubTool_RB2_Tool1, Me._mnSubTool_RB2_Tool2, Me._mnSubTool_RB2_Tool3, Me._mnSubTool_RB2_Tool4, Me._mnSubTool_RB2_Tool5, Me._mnSubTool_RB2_Tool6, Me._mnSubTool_RB2_Tool7, Me._mnSubTool_RB2_Tool8})
        Me._mnSubTool_RB2.Name = "_mnSubTool_RB2"
        Me._mnSubTool_RB2.Text = "R2"
        '
        '_mnSubTool_RB2_Tool1
        '
        Me._mnSubTool_RB2_Tool1.Name = "_mnSubTool_RB2_Tool1"
        Me._mnSubTool_RB2_Tool1.Tag = "2_1"
        Me._mnSubTool_RB2_Tool1.Text = "Tool1"
        '
        '_mnSubTool_RB2_Tool2
        '
        Me._mnSubTool_RB2_Tool2.Name = "_mnSubTool_RB2_Tool2"
        Me._mnSubTool_RB2_Tool2.Tag = "2_2"
        Me._mnSubTool_RB2_Tool2.Text = "Tool2"
        '
        '_mnSubTool_RB2_Tool3
        '
        Me._mnSubTool_RB2_Tool3.Name = "_mnSubTool_RB2_Tool3"
        Me._mnSubTool_RB2_Tool3.Tag = "2_3"
        Me._mnSubTool_RB2_Tool3.Text = "Tool3"
        '
        '_mnSubTool_RB2_Tool4
        '
        Me._mnSubTool_RB2_Tool4.Name = "_mnSubTool_RB2_Tool4"
        Me._mnSubTool_RB2_Tool4.Tag = "2_4"
        Me._mnSubTool_RB2_Tool4.Text = "Tool4"
        '
        '_mnSubTool_RB2_Tool5
        '
        Me._mnSubTool_RB2_Tool5.Name = "_mnSubTool_RB2_Tool5"
        Me._mnSubTool_RB2_Tool5.Tag = "2_5"
        Me._mnSubTool_RB2_Tool5.Text = "Tool5"
        '
        '_mnSubTool_RB2_Tool6
        '
        Me._mnSubTool_RB2_Tool6.Name = "_mnSubTool_RB2_Tool6"
        Me._mnSubTool_RB2_Tool6.Tag = "2_6"
        Me._mnSubTool_RB2_Tool6.Text = "Tool6"
        '
        '_mnSubTool_RB2_Tool7
        '
        Me._mnSubTool_RB2_Tool7.Name = "_mnSubTool_RB2_Tool7"
        Me._mnSubTool_RB2_Tool7.Tag = "2_7"
        Me._mnSubTool_RB2_Tool7.Text = "Tool7"
        '
        '_mnSubTool_RB2_Tool8
        '
        Me._mnSubTool_RB2_Tool8.Name = "_mnSubTool_RB2_Tool8"
        Me._mnSubTool_RB2_Tool8.Tag = "2_8"
        Me._mnSubTool_RB2_Tool8.Text = "Tool8"
        '
        '_mnSubTool_RB3
        '
        Me._mnSubTool_RB3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._mnSubTool_RB3_Tool1, Me._mnSubTool_RB3_Tool2, Me._mnSubTool_RB3_Tool3, Me._mnSubTool_RB3_Tool4, Me._mnSubTool_RB3_Tool5, Me._mnSubTool_RB3_Tool6, Me._mnSubTool_RB3_Tool7, Me._mnSubTool_RB3_Tool8})
        Me._mnSubTool_RB3.Name = "_mnSubTool_RB3"
        Me._mnSubTool_RB3.Text = "R3"
        '
        '_mnSubTool_RB3_Tool1
        '
        Me._mnSubTool_RB3_Tool1.Name = "_mnSubTool_RB3_Tool1"
        Me._mnSubTool_RB3_Tool1.Tag = "3_1"
        Me._mnSubTool_RB3_Tool1.Text = "Tool1"
        '
        '_mnSubTool_RB3_Tool2
        '
        Me._mnSubTool_RB3_Tool2.Name = "_mnSubTool_RB3_Tool2"
        Me._mnSubTool_RB3_Tool2.Tag = "3_2"
        Me._mnSubTool_RB3_Tool2.Text = "Tool2"
        '
        '_mnSubTool_RB3_Tool3
        '
        Me._mnSubTool_RB3_Tool3.Name = "_mnSubTool_RB3_Tool3"
        Me._mnSubTool_RB3_Tool3.Tag = "3_3"
        Me._mnSubTool_RB3_Tool3.Text = "Tool3"
        '
        '_mnSubTool_RB3_Tool4
        '
        Me._mnSubTool_RB3_Tool4.Name = "_mnSubTool_RB3_Tool4"
        Me._mnSubTool_RB3_Tool4.Tag = "3_4"
        Me._mnSubTool_RB3_Tool4.Text = "Tool4"
        '
        '_mnSubTool_RB3_Tool5
        '
        Me._mnSubTool_RB3_Tool5.Name = "_mnSubTool_RB3_Tool5"
        Me._mnSubTool_RB3_Tool5.Tag = "3_5"
        Me._mnSubTool_RB3_Tool5.Text = "Tool5"
        '
        '_mnSubTool_RB3_Tool6
        '
        Me._mnSubTool_RB3_Tool6.Name = "_mnSubTool_RB3_Tool6"
        Me._mnSubTool_RB3_Tool6.Tag = "3_6"
        Me._mnSubTool_RB3_Tool6.Text = "Tool6"
        '
        '_mnSubTool_RB3_Tool7
        '
        Me._mnSubTool_RB3_Tool7.Name = "_mnSubTool_RB3_Tool7"
        Me._mnSubTool_RB3_Tool7.Tag = "3_7"
        Me._mnSubTool_RB3_Tool7.Text = "Tool7"
        '
        '_mnSubTool_RB3_Tool8
        '
        Me._mnSubTool_RB3_Tool8.Name = "_mnSubTool_RB3_Tool8"
        Me._mnSubTool_RB3_Tool8.Tag = "3_8"
        Me._mnSubTool_RB3_Tool8.Text = "Tool8"
        '
        '_mnSubTool_RB4
        '
        Me._mnSubTool_RB4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._mnSubTool_RB4_Tool1, Me._mnSubTool_RB4_Tool2, Me._mnSubTool_RB4_Tool3, Me._mnSubTool_RB4_Tool4, Me._mnSubTool_RB4_Tool5, Me._mnSubTool_RB4_Tool6, Me._mnSubTool_RB4_Tool7, Me._mnSubTool_RB4_Tool8})
        Me._mnSubTool_RB4.Name = "_mnSubTool_RB4"
        Me._mnSubTool_RB4.Text = "R4"
        '
        '_mnSubTool_RB4_Tool1
        '
        Me._mnSubTool_RB4_Tool1.Name = "_mnSubTool_RB4_Tool1"
        Me._mnSubTool_RB4_Tool1.Tag = "4_1"
        Me._mnSubTool_RB4_Tool1.Text = "Tool1"
        '
        '_mnSubTool_RB4_Tool2
        '
        Me._mnSubTool_RB4_Tool2.Name = "_mnSubTool_RB4_Tool2"
        Me._mnSubTool_RB4_Tool2.Tag = "4_2"
        Me._mnSubTool_RB4_Tool2.Text = "Tool2"
        '
        '_mnSubTool_RB4_Tool3
        '
        Me._mnSubTool_RB4_Tool3.Name = "_mnSubTool_RB4_Tool3"
        Me._mnSubTool_RB4_Tool3.Tag = "4_3"
        Me._mnSubTool_RB4_Tool3.Text = "Tool3"
        '
        '_mnSubTool_RB4_Tool4
        '
        Me._mnSubTool_RB4_Tool4.Name = "_mnSubTool_RB4_Tool4"
        Me._mnSubTool_RB4_Tool4.Tag = "4_4"
        Me._mnSubTool_RB4_Tool4.Text = "Tool4"
        '
        '_mnSubTool_RB4_Tool5
        '
        Me._mnSubTool_RB4_Tool5.Name = "_mnSubTool_RB4_Tool5"
        Me._mnSubTool_RB4_Tool5.Tag = "4_5"
        Me._mnSubTool_RB4_Tool5.Text = "Tool5"
        '
        '_mnSubTool_RB4_Tool6
        '
        Me._mnSubTool_RB4_Tool6.Name = "_mnSubTool_RB4_Tool6"
        Me._mnSubTool_RB4_Tool6.Tag = "4_6"
        Me._mnSubTool_RB4_Tool6.Text = "Tool6"
        '
        '_mnSubTool_RB4_Tool7
        '
        Me._mnSubTool_RB4_Tool7.Name = "_mnSubTool_RB4_Tool7"
        Me._mnSubTool_RB4_Tool7.Tag = "4_7"
        Me._mnSubTool_RB4_Tool7.Text = "Tool7"
        '
        '_mnSubTool_RB4_Tool8
        '
        Me._mnSubTool_RB4_Tool8.Name = "_mnSubTool_RB4_Tool8"
        Me._mnSubTool_RB4_Tool8.Tag = "4_8"
        Me._mnSubTool_RB4_Tool8.Text = "Tool8"
        '
        'mnTest
        '
        Me.mnTest.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_EmulatorExe, Me.ToolStripMenuItem_AirCut, Me.PreColCheck, Me.ToolStripMenuItem_ToolPath, Me.mnTest_DispWeldSolid, Me.ShowCdModel, Me.溶接線情報ToolStripMenuItem, Me.TechTestToolStripMenuItem, Me.Separator1, Me.LinePlot, Me.ObjectManipulatorFlg, Me.wirefocus, Me.RST_MOVE2, Me.SP_Change, Me.画面分割ToolStripMenuItem, Me.mesh_weld, Me.AddLineToolStripMenuItem})
        Me.mnTest.Name = "mnTest"
        Me.mnTest.Text = "&Tools"
        '
        'ToolStripMenuItem_EmulatorExe
        '
        Me.ToolStripMenuItem_EmulatorExe.Name = "ToolStripMenuItem_EmulatorExe"
        Me.ToolStripMenuItem_EmulatorExe.Text = "Emulator"
        '
        'ToolStripMenuItem_AirCut
        '
        Me.ToolStripMenuItem_AirCut.Name = "ToolStripMenuItem_AirCut"
        Me.ToolStripMenuItem_AirCut.Text = "Air-Cut Trajectory"
        '
        'PreColCheck
        '
        Me.PreColCheck.Name = "PreColCheck"
        Me.PreColCheck.Text = "Pre-Collision Check"
        '
        'ToolStripMenuItem_ToolPath
        '
        Me.ToolStripMenuItem_ToolPath.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_weldToolPath, Me.ToolStripMenuItem_cutToolPath, Me.ToolStripMenuItem_preColCheck})
        Me.ToolStripMenuItem_ToolPath.Name = "ToolStripMenuItem_ToolPath"
        Me.ToolStripMenuItem_ToolPath.Text = "Tool Path"
        '
        'ToolStripMenuItem_weldToolPath
        '
        Me.ToolStripMenuItem_weldToolPath.Name = "ToolStripMenuItem_weldToolPath"
        Me.ToolStripMenuItem_weldToolPath.Text = "Weld Tool Path"
        '
        'ToolStripMenuItem_cutToolPath
        '
        Me.ToolStripMenuItem_cutToolPath.Name = "ToolStripMenuItem_cutToolPath"
        Me.ToolStripMenuItem_cutToolPath.Text = "Cut Tool Path"
        '
        'ToolStripMenuItem_preColCheck
        '
        Me.ToolStripMenuItem_preColCheck.Name = "ToolStripMenuItem_preColCheck"
        Me.ToolStripMenuItem_preColCheck.Text = "Pre-Collision Check"
        '
        'mnTest_DispWeldSolid
        '
        Me.mnTest_DispWeldSolid.Name = "mnTest_DispWeldSolid"
        Me.mnTest_DispWeldSolid.CheckOnClick = True
        Me.mnTest_DispWeldSolid.Text = "Show Weld Solids"
        '
        'ShowCdModel
        '
        Me.ShowCdModel.Name = "ShowCdModel"
        Me.ShowCdModel.CheckOnClick = True
        Me.ShowCdModel.Text = "Show Collision Model"
        '
        '溶接線情報ToolStripMenuItem
        '
        Me.溶接線情報ToolStripMenuItem.Name = "溶接線情報ToolStripMenuItem"
        Me.溶接線情報ToolStripMenuItem.Text = "Weld Line Information"
        '
        'TechTestToolStripMenuItem
        '
        Me.TechTestToolStripMenuItem.Name = "TechTestToolStripMenuItem"
        Me.TechTestToolStripMenuItem.Text = "Teaching Test"
        '
        'Separator1
        '
        Me.Separator1.Name = "Separator1"
        '
        'LinePlot
        '
        Me.LinePlot.Name = "LinePlot"
        Me.LinePlot.CheckOnClick = True
        Me.LinePlot.Text = "Line Plot"
        '
        'ObjectManipulatorFlg
        '
        Me.ObjectManipulatorFlg.Name = "ObjectManipulatorFlg"
        Me.ObjectManipulatorFlg.CheckOnClick = True
        Me.ObjectManipulatorFlg.Text = "Object Manipulator"
        '
        'wirefocus
        '
        Me.wirefocus.Name = "wirefocus"
        Me.wirefocus.CheckOnClick = True
        Me.wirefocus.Text = "Wire Focus"
        '
        'RST_MOVE2
        '
        Me.RST_MOVE2.Name = "RST_MOVE2"
        Me.RST_MOVE2.Text = "RST Move"
        Me.RST_MOVE2.Visible = False
        '
        'SP_Change
        '
        Me.SP_Change.Name = "SP_Change"
        Me.SP_Change.Text = "Change Speed"
        Me.SP_Change.Visible = False
        '
        '画面分割ToolStripMenuItem
        '
        Me.画面分割ToolStripMenuItem.Name = "画面分割ToolStripMenuItem"
        Me.画面分割ToolStripMenuItem.Text = "Split View"
        Me.画面分割ToolStripMenuItem.Visible = False
        '
        'mesh_weld
        '
        Me.mesh_weld.Name = "mesh_weld"
        Me.mesh_weld.Text = "Weld Meshes"
        '
        'AddLineToolStripMenuItem
        '
        Me.AddLineToolStripMenuItem.Name = "AddLineToolStripMenuItem"
        Me.AddLineToolStripMenuItem.Text = "Add Line"
        Me.AddLineToolStripMenuItem.Visible = False
        '
        'mnRemote
        '
        Me.mnRemote.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RemoteArcFailedRecover})
        Me.mnRemote.Name = "mnRemote"
        Me.mnRemote.Text = "&Remote"
        '
        'RemoteArcFailedRecover
        '
        Me.RemoteArcFailedRecover.Name = "RemoteArcFailedRecover"
        Me.RemoteArcFailedRecover.Text = "Arc Failure Recovery"
        '
        'mnHelp
        '
        Me.mnHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenu_ShortCut, Me.ToolStripMenu_Help, Me.ToolStripMenu_Version})
        Me.mnHelp.Name = "mnHelp"
        Me.mnHelp.Text = "&Help"
        '
        'ToolStripMenu_ShortCut
        '
        Me.ToolStripMenu_ShortCut.Name = "ToolStripMenu_ShortCut"
        Me.ToolStripMenu_ShortCut.Text = "Shortcut List"
        '
        'ToolStripMenu_Help
        '
        Me.ToolStripMenu_Help.Name = "ToolStripMenu_Help"
        Me.ToolStripMenu_Help.Text = "Help"
        '
        'ToolStripMenu_Version
        '
        Me.ToolStripMenu_Version.Name = "ToolStripMenu_Version"
        Me.ToolStripMenu_Version.Text = "Version"
        '
        '_mnSubPopup_0
        '
        Me._mnSubPopup_0.Name = "_mnSubPopup_0"
        Me._mnSubPopup_0.Text = "Cancel"
        Me._mnSubPopup_0.Visible = False
        '
        '_mnSubPopup_1
        '
        Me._mnSubPopup_1.Name = "_mnSubPopup_1"
        Me._mnSubPopup_1.Visible = False
        '
        '_mnSubPopup_2
        '
        Me._mnSubPopup_2.Name = "_mnSubPopup_2"
        Me._mnSubPopup_2.Text = "Move Here"
        '
        '_mnSubPopup_3
        '
        Me._mnSubPopup_3.Name = "_mnSubPopup_3"
        Me._mnSubPopup_3.Text = "Move Here (Keep Orientation)"
        '
        '_mnSubPopup_4
        '
        Me._mnSubPopup_4.Name = "_mnSubPopup_4"
        Me._mnSubPopup_4.Text = "Move Along Tool"
        '
        '_mnSubPopup_5
        '
        Me._mnSubPopup_5.Name = "_mnSubPopup_5"
        Me._mnSubPopup_5.Text = "Move Along Y"
        '
        '_mnSubPopup_6
        '
        Me._mnSubPopup_6.Name = "_mnSubPopup_6"
        Me._mnSubPopup_6.Text = "Move Along Z (Down)"
        '
        '_mnSubPopup_7
        '
        Me._mnSubPopup_7.Name = "_mnSubPopup_7"
        Me._mnSubPopup_7.Text = "Move Along Z (Up)"
        '
        '_mnSubPopup_8
        '
        Me._mnSubPopup_8.Name = "_mnSubPopup_8"
        Me._mnSubPopup_8.Text = "Go To"
        '
        '_mnSubPopup_9
        '
        Me._mnSubPopup_9.Name = "_mnSubPopup_9"
        Me._mnSubPopup_9.Text = "Move Along Surface (All Axes)"
        '
        '_mnSubPopup_10
        '
        Me._mnSubPopup_10.Name = "_mnSubPopup_10"
        Me._mnSubPopup_10.Text = "Move Along Surface"
        '
        '_mnSubPopup_11
        '
        Me._mnSubPopup_11.Name = "_mnSubPopup_11"
        Me._mnSubPopup_11.Text = "Move Along Edge"
        '
        '_mnSubPopup_12
        '
        Me._mnSubPopup_12.Name = "_mnSubPopup_12"
        '
        '_mnSubPopup_13
        '
        Me._mnSubPopup_13.Name = "_mnSubPopup_13"
        Me._mnSubPopup_13.Text = "Mark / Unmark"
        '
        '_mnSubPopup_14
        '
        Me._mnSubPopup_14.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._mnSub2Mark_0, Me._mnSub2Mark_1, Me._mnSub2Mark_2, Me._mnSub2Mark_3, Me._mnSub2Mark_4, Me._mnSub2Mark_5, Me._mnSub2Mark_6, Me._mnSub2Mark_7, Me._mnSub2Mark_8, Me._mnSub2Mark_9})
        Me._mnSubPopup_14.Name = "_mnSubPopup_14"
        Me._mnSubPopup_14.Text = "Marks"
        '
        '_mnSub2Mark_0
        '
        Me._mnSub2Mark_0.Name = "_mnSub2Mark_0"
        Me._mnSub2Mark_0.Text = "Mark Coordinates"
        '
        '_mnSub2Mark_1
        '
        Me._mnSub2Mark_1.Name = "_mnSub2Mark_1"
        '
        '_mnSub2Mark_2
        '
        Me._mnSub2Mark_2.Name = "_mnSub2Mark_2"
        Me._mnSub2Mark_2.Text = "Mark Vertex"
        '
        '_mnSub2Mark_3
        '
        Me._mnSub2Mark_3.Name = "_mnSub2Mark_3"
        '
        '_mnSub2Mark_4
        '
        Me._mnSub2Mark_4.Name = "_mnSub2Mark_4"
        Me._mnSub2Mark_4.Text = "Mark Midpoint"
        '
        '_mnSub2Mark_5
        '
        Me._mnSub2Mark_5.Name = "_mnSub2Mark_5"
        '
        '_mnSub2Mark_6
        '
        Me._mnSub2Mark_6.Name = "_mnSub2Mark_6"
        Me._mnSub2Mark_6.Text = "Mark Circle Center"
        '
        '_mnSub2Mark_7
        '
        Me._mnSub2Mark_7.Name = "_mnSub2Mark_7"
        Me._mnSub2Mark_7.Text = "Delete All Marks"
        '
        '_mnSub2Mark_8
        '
        Me._mnSub2Mark_8.Name = "_mnSub2Mark_8"
        '
        '_mnSub2Mark_9
        '
        Me._mnSub2Mark_9.Name = "_mnSub2Mark_9"
        Me._mnSub2Mark_9.Text = "Pitch Marks"
        '
        '_mnSubPopup_15
        '
        Me._mnSubPopup_15.Name = "_mnSubPopup_15"
        Me._mnSubPopup_15.Text = "Name Mark"
        '
        '_mnSubPopup_16
        '
        Me._mnSubPopup_16.Name = "_mnSubPopup_16"
        '
        '_mnSubPopup_17
        '
        Me._mnSubPopup_17.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._mnSub2Joint_0, Me._mnSub2Joint_1})
        Me._mnSubPopup_17.Name = "_mnSubPopup_17"
        Me._mnSubPopup_17.Text = "Joint"
        '
        '_mnSub2Joint_0
        '
        Me._mnSub2Joint_0.Name = "_mnSub2Joint_0"
        Me._mnSub2Joint_0.Text = "Show Joints"
        '
        '_mnSub2Joint_1
        '
        Me._mnSub2Joint_1.Name = "_mnSub2Joint_1"
        Me._mnSub2Joint_1.Text = "Hide Joints"
        '
        '_mnSubPopup_18
        '
        Me._mnSubPopup_18.Name = "_mnSubPopup_18"
        '
        '_mnSubPopup_19
        '
        Me._mnSubPopup_19.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._mnSub2PartsName_0, Me._mnSub2PartsName_1, Me._mnSub2PartsName_2})
        Me._mnSubPopup_19.Name = "_mnSubPopup_19"
        Me._mnSubPopup_19.Text = "Parts"
        '
        '_mnSub2PartsName_0
        '
        Me._mnSub2PartsName_0.Name = "_mnSub2PartsName_0"
        Me._mnSub2PartsName_0.Text = "Show Parts Name"
        '
        '_mnSub2PartsName_1
        '
        Me._mnSub2PartsName_1.Name = "_mnSub2PartsName_1"
        '
        '_mnSub2PartsName_2
        '
        Me._mnSub2PartsName_2.Name = "_mnSub2PartsName_2"
        Me._mnSub2PartsName_2.Text = "Hide Parts Name"
        '
        'stbInfo
        '
        Me.stbInfo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._stbInfo_Panel1, Me._stbInfo_Panel2, Me._stbInfo_Panel3})
        Me.stbInfo.Location = New System.Drawing.Point(0, 746)
        Me.stbInfo.Name = "stbInfo"
        Me.stbInfo.Size = New System.Drawing.Size(1024, 22)
        Me.stbInfo.TabIndex = 5
        '
        '_stbInfo_Panel1
        '
        Me._stbInfo_Panel1.Name = "_stbInfo_Panel1"
        Me._stbInfo_Panel1.Size = New System.Drawing.Size(300, 17)
        Me._stbInfo_Panel1.Spring = False
        Me._stbInfo_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_stbInfo_Panel2
        '
        Me._stbInfo_Panel2.Name = "_stbInfo_Panel2"
        Me._stbInfo_Panel2.Size = New System.Drawing.Size(300, 17)
        Me._stbInfo_Panel2.Spring = False
        Me._stbInfo_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_stbInfo_Panel3
        '
        Me._stbInfo_Panel3.Name = "_stbInfo_Panel3"
        Me._stbInfo_Panel3.Size = New System.Drawing.Size(300, 17)
        Me._stbInfo_Panel3.Spring = True
        Me._stbInfo_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Timer1
        '
        Me.Timer1.Interval = 100
        '
        'Timer2
        '
        Me.Timer2.Interval = 100
        '
        'TimConn_0
        '
        Me.TimConn_0.Interval = 1000
        '
        'TimConn_1
        '
        Me.TimConn_1.Interval = 1000
        '
        'TimConn_2
        '
        Me.TimConn_2.Interval = 1000
        '
        'TimConn_3
        '
        Me.TimConn_3.Interval = 1000
        '
        '_ToolTipStep
        '
        Me._ToolTipStep.ShowAlways = True
        '
        'Model1
        '
        Me.Model1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Model1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Model1.Location = New System.Drawing.Point(0, 24)
        Me.Model1.Name = "Model1"
        Me.Model1.ProgressBar = ProgressBar138V
        Me.Model1.ShortcutKeys = ShortcutKeysSettings4V
        Me.Model1.Size = New System.Drawing.Size(1024, 722)
        Me.Model1.TabIndex = 1
        Me.Model1.Text = "Model1"
        Me.Model1.Viewports.Add(Viewport763V)
        '
        'Model2
        '
        Me.Model2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Model2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Model2.Location = New System.Drawing.Point(580, 362)
        Me.Model2.Name = "Model2"
        Me.Model2.ProgressBar = ProgressBar139V
        Me.Model2.Size = New System.Drawing.Size(444, 380)
        Me.Model2.TabIndex = 2
        Me.Model2.Text = "Model2"
        Me.Model2.Viewports.Add(Viewport264V)
        Me.Model2.Visible = False
        '
        'Message_txt
        '
        Me.Message_txt.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Message_txt.Location = New System.Drawing.Point(8, 32)
        Me.Message_txt.Name = "Message_txt"
        Me.Message_txt.ReadOnly = True
        Me.Message_txt.Size = New System.Drawing.Size(200, 12)
        Me.Message_txt.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 52)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 12)
        Me.Label1.TabIndex = 4
        Me.Label1.Visible = False
        '
        'lblRemoteSubMode
        '
        Me.lblRemoteSubMode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRemoteSubMode.Location = New System.Drawing.Point(577, 28)
        Me.lblRemoteSubMode.Name = "lblRemoteSubMode"
        Me.lblRemoteSubMode.Size = New System.Drawing.Size(192, 24)
        Me.lblRemoteSubMode.TabIndex = 6
        Me.lblRemoteSubMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblRemoteSubMode.Visible = False
        '
        'JobModeSw
        '
        Me.JobModeSw.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.JobModeSw.Location = New System.Drawing.Point(824, 28)
        Me.JobModeSw.Name = "JobModeSw"
        Me.JobModeSw.TabIndex = 7
        Me.JobModeSw.Visible = False
        '
        'frmView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 768)
        Me.Controls.Add(Me.JobModeSw)
        Me.Controls.Add(Me.lblRemoteSubMode)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Message_txt)
        Me.Controls.Add(Me.Model2)
        Me.Controls.Add(Me.Model1)
        Me.Controls.Add(Me.stbInfo)
        Me.Controls.Add(Me._MainMenu)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me._MainMenu
        Me.Name = "frmView"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "View"
        Me._MainMenu.ResumeLayout(False)
        Me._MainMenu.PerformLayout()
        Me._PopupMenu.ResumeLayout(False)
        Me.stbInfo.ResumeLayout(False)
        Me.stbInfo.PerformLayout()
        CType(Me.Model1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Model2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
