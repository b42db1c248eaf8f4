Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports Xunit

''' <summary>
''' The CAD tool (frmCAD) and the CAD editor (frmEditCAD) as the model editor's Display menu opens
''' them: the point grid, the solid difference (of two boxes, with a united mesh, of three solids at once), the XY split (of a box, of an extruded profile, of a piece on one side, of an upright ring and of plates with holes) and
''' the package kept after a failed open.
''' Needs a display (xvfb-run) and MONO_IOMAP=all.
''' </summary>
<Collection("Bridavel")>
Public Class CadTests

    Public Sub New()
        StartProgram(False)
    End Sub

    ''' <summary>A click of the mouse on the model at p, as the control takes it.</summary>
    Private Shared Sub ClickModel(m As devDept.Eyeshot.Control.Design, p As Global.System.Drawing.Point)
        GetType(devDept.Eyeshot.Control.Workspace).GetMethod("OnMouseClick", BindingFlags.Instance Or BindingFlags.NonPublic).
            Invoke(m, {New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0)})
    End Sub

    <Fact>
    Public Sub CadToolGridEditWithEnterMovesThePointAndTheToolStaysOpen()
        Dim f As Bridavel.frmCAD = Bridavel.frmCAD.Instance
        f.Show()
        Try
            Dim m As devDept.Eyeshot.Control.Design = f.Model1
            m.ActiveViewport.SetView(viewType.Top)
            m.ActiveViewport.Camera.ProjectionMode = projectionType.Orthographic
            Dim ln As New Line(0, 0, 0, 100, 0, 0)
            m.Entities.Add(ln)
            m.ZoomFit()
            Application.DoEvents()
            ' the line picked with a click on its middle (the view's centre): the grid shows its two points
            ClickModel(m, New Global.System.Drawing.Point(m.Width \ 2, m.Height \ 2))
            Dim grid As DataGridView = f.DataGridView1
            Assert.Equal(2, grid.Rows.Count)

            ' X of the first point typed over and Enter pressed
            grid.Focus()
            grid.CurrentCell = grid.Rows(0).Cells(0)
            Assert.True(grid.BeginEdit(True))
            grid.EditingControl.Text = "20"
            GetType(DataGridView).GetMethod("ProcessDialogKey", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(grid, {Keys.Enter})
            UnansweredBoxes.LetTimersRun(300)

            Assert.Equal(20.0, ln.StartPoint.X)
            Assert.Equal("20", CStr(grid.Rows(0).Cells(0).Value))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CadToolDifferenceOfBoxesSharingFacesIsClosed()
        Dim f As Bridavel.frmCAD = Bridavel.frmCAD.Instance
        f.Show()
        Try
            Dim m As devDept.Eyeshot.Control.Design = f.Model1
            ' A: "box" 100 x 100 x 10 moved to (50..150, 0..100, 5..15); B: "box" at (0..100, 0..100, 0..10)
            f.Z_value.Text = "10"
            f.Button1.PerformClick()
            Dim a As Mesh = m.Entities.OfType(Of Mesh)().Last()
            a.Selected = True
            f.DX_TXT.Text = "50" : f.DY_TXT.Text = "0" : f.DZ_TXT.Text = "5"
            f.movebutton.PerformClick()
            a.Selected = False
            f.Button1.PerformClick()
            Dim b As Mesh = m.Entities.OfType(Of Mesh)().Last()
            Assert.Equal(New Double() {50, 0, 5, 150, 100, 15}, {a.BoxMin.X, a.BoxMin.Y, a.BoxMin.Z, a.BoxMax.X, a.BoxMax.Y, a.BoxMax.Z})
            Assert.Equal(New Double() {0, 0, 0, 100, 100, 10}, {b.BoxMin.X, b.BoxMin.Y, b.BoxMin.Z, b.BoxMax.X, b.BoxMax.Y, b.BoxMax.Z})

            ' "差": A - B keeps 50 x 100 x 10 + 50 x 100 x 5, and its surface closes
            a.Selected = True : b.Selected = True
            f.DifButton.PerformClick()
            Dim cut As Mesh = Assert.Single(m.Entities.OfType(Of Mesh)())
            Assert.InRange(Bridavel.CadTools.Volume(cut), 75000 * 0.995, 75000 * 1.005)
            AssertClosed(cut)
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The plate 136 x 70 x 20 and two cylinders r 15 and r 14, 40 high, reaching through it at x = -30
    ''' and 30, made as the user draws them: outlines "Z押し出し", the cylinders moved 10 down.
    ''' </summary>
    Private Shared Function PlateAndPins(f As Bridavel.frmCAD) As Brep()
        Dim m As devDept.Eyeshot.Control.Design = f.Model1
        Dim outlines As Entity()() = {
            New Entity() {New Line(-69, -37, 0, 67, -37, 0), New Line(67, -37, 0, 67, 33, 0), New Line(67, 33, 0, -69, 33, 0), New Line(-69, 33, 0, -69, -37, 0)},
            New Entity() {New Circle(New Point3D(-30, 0, 0), 15)}, New Entity() {New Circle(New Point3D(30, 0, 0), 14)}}
        Dim made As New List(Of Brep)
        For Each o In outlines
            m.Entities.ClearSelection()
            For Each e In o
                m.Entities.Add(e) : e.Selected = True
            Next
            f.Z_value.Text = If(made.Count = 0, "20", "40")
            f.Make3D.PerformClick()
            made.Add(m.Entities.OfType(Of Brep)().Last())
        Next
        m.Entities.ClearSelection()
        made(1).Selected = True : made(2).Selected = True
        f.DX_TXT.Text = "0" : f.DY_TXT.Text = "0" : f.DZ_TXT.Text = "-10"
        f.movebutton.PerformClick()
        m.Entities.ClearSelection()
        Return made.ToArray()
    End Function

    ''' <summary>Asserts the mesh is the plate with both holes, closed.</summary>
    Private Shared Sub AssertPlateWithHoles(cut As Mesh)
        Dim plate = 136 * 70 * 20 - Math.PI * (15 * 15 + 14 * 14) * 20
        Assert.InRange(Bridavel.CadTools.Volume(cut), plate * 0.995, plate * 1.005)
        AssertClosed(cut)
    End Sub

    ''' <summary>Asserts the surface closes: the oriented areas add up to nothing, so the volume does not depend on where it is measured from.</summary>
    Private Shared Sub AssertClosed(cut As Mesh)
        Dim sum As New Vector3D(0, 0, 0), area As Double = 0
        For Each t In Bridavel.CadTools.Triangles(cut)
            Dim n As Vector3D = Vector3D.Cross(t(1) - t(0), t(2) - t(0))
            sum = sum + n : area += n.Length
        Next
        Assert.InRange(sum.Length / area, 0, 0.001)
    End Sub

    <Fact>
    Public Sub CadToolDifferenceWithAUnitedMeshIsClosed()
        Dim f As Bridavel.frmCAD = Bridavel.frmCAD.Instance
        f.Show()
        Try
            Dim m As devDept.Eyeshot.Control.Design = f.Model1
            Dim s = PlateAndPins(f)
            ' the two cylinders "和" into one mesh, then the plate "差" that mesh
            s(1).Selected = True : s(2).Selected = True
            f.UnionButton.PerformClick()
            Dim pins As Mesh = Assert.Single(m.Entities.OfType(Of Mesh)())
            m.Entities.ClearSelection()
            s(0).Selected = True : pins.Selected = True
            f.DifButton.PerformClick()
            AssertPlateWithHoles(Assert.Single(m.Entities.OfType(Of Mesh)()))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CadToolDifferenceOfThreeSolidsIsClosed()
        Dim f As Bridavel.frmCAD = Bridavel.frmCAD.Instance
        f.Show()
        Try
            Dim m As devDept.Eyeshot.Control.Design = f.Model1
            ' plate and both cylinders selected at once, "差": done in seconds, as two differences of two are
            ' (it took minutes when the second cylinder was looked at against each triangle of the first difference)
            For Each b In PlateAndPins(f)
                b.Selected = True
            Next
            Dim watch = Diagnostics.Stopwatch.StartNew()
            f.DifButton.PerformClick()
            Assert.InRange(watch.Elapsed.TotalSeconds, 0, 60)
            AssertPlateWithHoles(Assert.Single(m.Entities.OfType(Of Mesh)()))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CadToolSplitsAnExtrudedProfileAtTheXYPlane()
        Dim f As Bridavel.frmCAD = Bridavel.frmCAD.Instance
        f.Show()
        Try
            Dim m As devDept.Eyeshot.Control.Design = f.Model1
            ' a rectangle 100 x 60 of four lines, "Z押し出し" 40 high, moved 10 down to cross z = 0
            Dim lines = {New Line(0, 0, 0, 100, 0, 0), New Line(100, 0, 0, 100, 60, 0), New Line(100, 60, 0, 0, 60, 0), New Line(0, 60, 0, 0, 0, 0)}
            For Each l In lines
                m.Entities.Add(l) : l.Selected = True
            Next
            f.Z_value.Text = "40"
            f.Make3D.PerformClick()
            Dim solid As Brep = Assert.Single(m.Entities.OfType(Of Brep)())
            For Each l In lines
                l.Selected = False
            Next
            solid.Selected = True
            f.DX_TXT.Text = "0" : f.DY_TXT.Text = "0" : f.DZ_TXT.Text = "-10"
            f.movebutton.PerformClick()

            ' "XY面分割" and its box: two closed pieces meeting at z = 0
            Dim box As Timer = Answer(Of Form)(Sub(b) b.Close(), "MessageBoxForm")
            f.splitPlaneBtn.PerformClick()
            Assert.False(box.Enabled)
            Dim pieces = m.Entities.OfType(Of Brep)().OrderBy(Function(p) p.BoxMin.Z).ToList()
            Assert.Equal(2, pieces.Count)
            Assert.Equal(New Double() {0, 0, -10, 100, 60, 0}, {pieces(0).BoxMin.X, pieces(0).BoxMin.Y, pieces(0).BoxMin.Z, pieces(0).BoxMax.X, pieces(0).BoxMax.Y, pieces(0).BoxMax.Z})
            Assert.Equal(New Double() {0, 0, 0, 100, 60, 30}, {pieces(1).BoxMin.X, pieces(1).BoxMin.Y, pieces(1).BoxMin.Z, pieces(1).BoxMax.X, pieces(1).BoxMax.Y, pieces(1).BoxMax.Z})
            Assert.Equal(100 * 60 * 10, Bridavel.CadTools.Volume(pieces(0)), 6)
            Assert.Equal(100 * 60 * 30, Bridavel.CadTools.Volume(pieces(1)), 6)

            ' the upper piece, on one side of z = 0, split again: it stays whole
            pieces(1).Selected = True
            box = Answer(Of Form)(Sub(b) b.Close(), "MessageBoxForm")
            f.splitPlaneBtn.PerformClick()
            Assert.False(box.Enabled)
            Dim upper As Brep = m.Entities.OfType(Of Brep)().OrderBy(Function(p) p.BoxMin.Z).Last()
            Assert.Equal(2, m.Entities.OfType(Of Brep)().Count())
            Assert.Equal(New Double() {0, 0, 0, 100, 60, 30}, {upper.BoxMin.X, upper.BoxMin.Y, upper.BoxMin.Z, upper.BoxMax.X, upper.BoxMax.Y, upper.BoxMax.Z})
            Assert.Equal(100 * 60 * 30, Bridavel.CadTools.Volume(upper), 6)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CadToolSplitsAnUprightRingIntoTwoClosedHalves()
        Dim f As Bridavel.frmCAD = Bridavel.frmCAD.Instance
        f.Show()
        Try
            Dim m As devDept.Eyeshot.Control.Design = f.Model1
            ' a rectangle x -20..20, y 90..120 "X軸:回転押し出し" into a ring, "回転" Y 90 stands its axis on Z
            For Each l In {New Line(-20, 90, 0, 20, 90, 0), New Line(20, 90, 0, 20, 120, 0), New Line(20, 120, 0, -20, 120, 0), New Line(-20, 120, 0, -20, 90, 0)}
                m.Entities.Add(l) : l.Selected = True
            Next
            f.RevolveButton.PerformClick()
            Dim ring As Brep = Assert.Single(m.Entities.OfType(Of Brep)())
            m.Entities.ClearSelection() : ring.Selected = True
            f.DRY.Text = "90"
            f.Rotbutton.PerformClick()
            Dim whole As Double = Bridavel.CadTools.Volume(ring)

            ' "XY面分割": two halves whose caps are rings (each closed: half the ring's volume)
            Dim box As Timer = Answer(Of Form)(Sub(b) b.Close(), "MessageBoxForm")
            f.splitPlaneBtn.PerformClick()
            Assert.False(box.Enabled)
            Dim pieces = m.Entities.OfType(Of Brep)().ToList()
            Assert.Equal(2, pieces.Count)
            For Each p In pieces
                Assert.InRange(Bridavel.CadTools.Volume(p), whole / 2 * 0.999, whole / 2 * 1.001)
            Next
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CadEditorSplitCutsTheBoxAtTheXYPlane()
        Dim f As Bridavel.frmEditCAD = Bridavel.frmEditCAD.Instance
        f.Show()
        Try
            Dim m As devDept.Eyeshot.Control.Design = f.Model1
            ' "ボックス" 100 x 60 x 100 from (0, 0, -40), cut by "XY面分割" (in the group "デバック用" shows)
            f.CheckBox2.Checked = True
            f.Xposi.Text = "0" : f.Yposi.Text = "0" : f.Zposi.Text = "-40"
            f.boxX.Text = "100" : f.boxY.Text = "60" : f.boxZ.Text = "100"
            f.Button9.PerformClick()
            Assert.Single(m.Entities.OfType(Of Mesh)()).Selected = True
            f.splitPlaneBtn.PerformClick()
            Dim pieces = m.Entities.OfType(Of Mesh)().OrderBy(Function(p) p.BoxMin.Z).ToList()
            Assert.Equal(2, pieces.Count)
            Assert.Equal(New Double() {0, 0, -40, 100, 60, 0}, {pieces(0).BoxMin.X, pieces(0).BoxMin.Y, pieces(0).BoxMin.Z, pieces(0).BoxMax.X, pieces(0).BoxMax.Y, pieces(0).BoxMax.Z})
            Assert.Equal(New Double() {0, 0, 0, 100, 60, 60}, {pieces(1).BoxMin.X, pieces(1).BoxMin.Y, pieces(1).BoxMin.Z, pieces(1).BoxMax.X, pieces(1).BoxMax.Y, pieces(1).BoxMax.Z})
            ' each piece closed at the cut
            Assert.Equal(100 * 60 * 40, Bridavel.CadTools.Volume(pieces(0)), 6)
            Assert.Equal(100 * 60 * 60, Bridavel.CadTools.Volume(pieces(1)), 6)
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>
    ''' A plate 120 x 60 x 20 about z = 0 with a hole of the corners given (48: round, 4: square) in each half, each
    ''' hole {x, y, radius}, laid out as an STL of it is (to the micrometre): quads from each hole out to its half's
    ''' border at the same angles about the half's middle. The CAD editor's "XY面分割" (in the group "デバック用"
    ''' shows) cuts it into two pieces, each closed: every edge (the cap's too) met by one the other way round.
    ''' </summary>
    Private Shared Sub SplitPlateInTheCadEditor(corners As Integer, ParamArray holes As Double()())
        Dim f As Bridavel.frmEditCAD = Bridavel.frmEditCAD.Instance
        f.Show()
        Try
            Dim m As devDept.Eyeshot.Control.Design = f.Model1
            Dim pts As New List(Of Point3D)
            Dim at = Function(p As Point3D, z As Double) New Point3D(p.X, p.Y, z)
            Dim q = Sub(p() As Point3D) pts.AddRange({p(0), p(1), p(2), p(0), p(2), p(3)})
            For Each h In holes
                Dim cx As Double = If(h(0) < 0, -30, 30)
                For i As Integer = 0 To corners - 1
                    Dim c(1) As Point3D, s(1) As Point3D
                    For k As Integer = 0 To 1
                        Dim a As Double = Math.PI / 4 + (i + k) * 2 * Math.PI / corners, u As Double = Math.Cos(a), v As Double = Math.Sin(a)
                        Dim r As Double = 30 / Math.Max(Math.Abs(u), Math.Abs(v))
                        c(k) = New Point3D(Math.Round(h(0) + h(2) * u, 6), Math.Round(h(1) + h(2) * v, 6), 0)
                        s(k) = New Point3D(Math.Round(cx + r * u, 6), Math.Round(r * v, 6), 0)
                    Next
                    q({at(c(0), 10), at(s(0), 10), at(s(1), 10), at(c(1), 10)})
                    q({at(c(0), -10), at(c(1), -10), at(s(1), -10), at(s(0), -10)})
                    q({at(c(0), -10), at(c(0), 10), at(c(1), 10), at(c(1), -10)})
                    If s(0).X <> 0 OrElse s(1).X <> 0 Then q({at(s(0), -10), at(s(1), -10), at(s(1), 10), at(s(0), 10)})
                Next
            Next
            m.Entities.Add(New Mesh(pts, Enumerable.Range(0, pts.Count \ 3).Select(Function(n) New IndexTriangle(3 * n, 3 * n + 1, 3 * n + 2))))

            f.CheckBox2.Checked = True
            Assert.Single(m.Entities.OfType(Of Mesh)()).Selected = True
            f.splitPlaneBtn.PerformClick()
            Dim pieces = m.Entities.OfType(Of Mesh)().ToList()
            Assert.Equal(2, pieces.Count)
            Dim key = Function(a As Point3D, b As Point3D) String.Join(",", {a.X, a.Y, a.Z, b.X, b.Y, b.Z}.Select(Function(x) Math.Round(x, 6) + 0.0))
            For Each p In pieces
                Dim tris = Bridavel.CadTools.Triangles(p)
                Dim edges = tris.SelectMany(Function(t) {key(t(0), t(1)), key(t(1), t(2)), key(t(2), t(0))}).ToList()
                Assert.Empty(tris.SelectMany(Function(t) {key(t(1), t(0)), key(t(2), t(1)), key(t(0), t(2))}).Except(edges))
            Next
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CadEditorSplitsAPlateWithTwoHolesIntoClosedPieces()
        ' (the cap was cut along the border's row of corners on y = 30, its edges there meeting no wall edge)
        SplitPlateInTheCadEditor(48, {-30, 0, 12}, {30, 0, 12})
    End Sub

    <Fact>
    Public Sub CadEditorSplitsAPlateWithAHoleNearItsEdgeIntoClosedPieces()
        ' the hole at x = 30 4 from the edge y = 30: the cap's way in to it does not run through its corner (30, 26)
        SplitPlateInTheCadEditor(48, {-30, 0, 12}, {30, 14, 12})
    End Sub

    <Fact>
    Public Sub CadEditorSplitsAPlateWithTwoSquareHolesIntoClosedPieces()
        ' square holes near the edge y = 30 either side of the middle: the cap's ways in to both start at the corner (0, 30)
        SplitPlateInTheCadEditor(4, {-14, 12, 8}, {14, 12, 12})
    End Sub

    <Fact>
    Public Sub CadEditorFailedOpenKeepsTheCellModelOnSave()
        Dim f As Bridavel.frmEditCAD = Bridavel.frmEditCAD.Instance
        f.Show()
        Dim m As devDept.Eyeshot.Control.Design = f.Model1
        Dim tch As String = Path.Combine(Path.GetTempPath(), "bcad_" & Guid.NewGuid().ToString("N") & ".TCH")
        Dim bad As String = Path.ChangeExtension(tch, ".eye")
        Try
            ' a cell with a box, opened in the editor ("Save[.TCH]" is in the group "デバック用" shows)
            f.CheckBox2.Checked = True
            Bridavel.CadTools.AddBox(m, 0, 0, 0, 30, 20, 10)
            Bridavel.CadTools.SaveTch(m, tch, Nothing, Nothing)
            f.OpenFile(tch)
            ' an .eye the 3D library can't read: the error box, then "Save[.TCH]"
            File.WriteAllText(bad, "not a model")
            Dim box As Timer = Answer(Of Form)(Sub(b) b.Close(), "MessageBoxForm")
            f.OpenFile(bad)
            Assert.False(box.Enabled)
            f.saveTCHbtn.PerformClick()

            Dim again As New devDept.Eyeshot.Control.Design()
            Dim eye As String = Nothing
            Directory.Delete(Bridavel.CadTools.OpenTch(again, tch, eye), True)
            Assert.Equal(30 * 20 * 10, Bridavel.CadTools.Volume(Assert.Single(again.Entities.OfType(Of Mesh)())), 6)
        Finally
            f.Close()
            File.Delete(tch) : File.Delete(bad)
        End Try
    End Sub

    <Fact>
    Public Sub CadToolPurgeRemovesTheHiddenEntities()
        Dim f As Bridavel.frmCAD = Bridavel.frmCAD.Instance
        f.Show()
        Try
            Dim m As devDept.Eyeshot.Control.Design = f.Model1
            Dim shown As New Line(0, 0, 0, 100, 0, 0), hidden As New Line(0, 0, 0, 0, 100, 0)
            m.Entities.Add(shown) : m.Entities.Add(hidden)
            ' one line hidden ("非表示"), then "メモリクリア": only the shown line stays in the model
            hidden.Selected = True
            f.hideBtn.PerformClick()
            f.PurgeBtn.PerformClick()
            Assert.Equal(shown, Assert.Single(m.Entities))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CadToolRaisesACopyOfTheSelectedBlockReferencesContent()
        Dim f As Bridavel.frmCAD = Bridavel.frmCAD.Instance
        f.Show()
        Try
            Dim m As devDept.Eyeshot.Control.Design = f.Model1
            ' block "B" holds a reference to block "P" (a line on z = 0); the model holds a selected reference to "B"
            m.Blocks.Add(New Block("P")) : m.Blocks("P").Entities.Add(New Line(0, 0, 0, 100, 0, 0))
            m.Blocks.Add(New Block("B")) : m.Blocks("B").Entities.Add(New BlockReference("P"))
            Dim ref As New BlockReference("B")
            m.Entities.Add(ref) : ref.Selected = True
            GetType(Bridavel.frmCAD).GetMethod("Button4_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {f, EventArgs.Empty})
            ' "B" now holds the line twice: on z = 0 and 10 higher
            Assert.Equal(2, m.Blocks("B").Entities.Count)
            Assert.Equal(New Double() {0, 10}, {ref.BoxMin.Z, ref.BoxMax.Z})
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CadToolLayerFilterSkipsEntitiesWithoutData()
        Dim f As Bridavel.frmCAD = Bridavel.frmCAD.Instance
        f.Show()
        Try
            Dim m As devDept.Eyeshot.Control.Design = f.Model1
            Dim plain = Mesh.CreateBox(10, 10, 10), layered = Mesh.CreateBox(20, 20, 20)
            m.Entities.Add(plain) : m.Entities.Add(layered)
            ' "SetEntData" with layer 3 in the eighth field on one box, then "レイヤ" 5: that box is hidden
            layered.Selected = True
            f.EntdataTxt.Text = "a,b,c,d,e,f,g,3"
            f.SetEntdataBtn.PerformClick()
            f.LayerTextbox.Text = "5"
            f.Layer_Button.PerformClick()
            Assert.True(plain.Visible)
            Assert.False(layered.Visible)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CadToolToSolidReplacesTheSelectedBrep()
        Dim f As Bridavel.frmCAD = Bridavel.frmCAD.Instance
        f.Show()
        Try
            Dim m As devDept.Eyeshot.Control.Design = f.Model1
            ' a rectangle "Z押し出し" into a solid (Brep), then "ToSolid" on it alone: a closed mesh takes its place
            For Each l In {New Line(0, 0, 0, 100, 0, 0), New Line(100, 0, 0, 100, 60, 0), New Line(100, 60, 0, 0, 60, 0), New Line(0, 60, 0, 0, 0, 0)}
                m.Entities.Add(l) : l.Selected = True
            Next
            f.Z_value.Text = "40"
            f.Make3D.PerformClick()
            m.Entities.ClearSelection()
            Assert.Single(m.Entities.OfType(Of Brep)()).Selected = True
            f.AddBtn.PerformClick()
            Assert.Empty(m.Entities.OfType(Of Brep)())
            Assert.Equal(100 * 60 * 40, Bridavel.CadTools.Volume(Assert.Single(m.Entities.OfType(Of Mesh)())), 6)
        Finally
            f.Close()
        End Try
    End Sub

End Class
