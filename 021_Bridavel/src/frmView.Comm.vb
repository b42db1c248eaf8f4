' Geometry helpers and event handlers of the view form share globals for robot positions,
' per-robot comms objects and two models. m_split approximates a mesh by slicing it along its
' longest extent and replacing each slice with its bounding box. move_collision2 copies block
' transforms from m_BlockRef_list to same-named entries of m_BlockRef_list2. Write_memmap and
' Read_memmap exchange a zero-terminated ASCII string through one named memory map, and the reader
' unpacks comma-separated values into the robot, positioner and device position arrays.
' StartStopComm, TcpInit, TimConn_Tick and the closing handler open, poll and tear down per-robot
' links, with m_Comm and bDisconnect guarding repeated or late calls. OMP_MouseDrag turns a
' manipulator drag into a robot target, then calls Createwire to refresh kinematics, wire colours
' and arc-light visibility.
Imports devDept
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Control
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.IO.MemoryMappedFiles
Imports System.IO.Ports
Imports System.Management
Imports System.IO.Compression


Partial Public Class frmView
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns one merged mesh of axis-aligned boxes, one per slice. If anything throws, it returns
    ''' the clone made first. A zero cut_l is one such case, because CInt of an infinite quotient
    ''' overflows.
    ''' </summary>
    Public Function m_split(ByVal m As Mesh, ByVal cut_l As Double) As Mesh
        Dim i As Integer
        Dim m2 As Mesh = Nothing

        Try
            m2 = CType(m.Clone(), Mesh)

            Dim x_min As Double
            Dim x_max As Double
            Dim y_min As Double
            Dim y_max As Double
            Dim z_min As Double
            Dim z_max As Double
            ' Bounds start from the first vertex, so a mesh with no vertices throws here and the
            ' clone is returned.
            x_min = m.Vertices(0).X
            x_max = m.Vertices(0).X
            y_min = m.Vertices(0).Y
            y_max = m.Vertices(0).Y
            z_min = m.Vertices(0).Z
            z_max = m.Vertices(0).Z
            For i = 1 To m.Vertices.Length - 1
                If (x_min > m.Vertices(i).X) Then x_min = m.Vertices(i).X
                If (x_max < m.Vertices(i).X) Then x_max = m.Vertices(i).X
                If (y_min > m.Vertices(i).Y) Then y_min = m.Vertices(i).Y
                If (y_max < m.Vertices(i).Y) Then y_max = m.Vertices(i).Y
                If (z_min > m.Vertices(i).Z) Then z_min = m.Vertices(i).Z
                If (z_max < m.Vertices(i).Z) Then z_max = m.Vertices(i).Z
            Next

            Dim x_len As Double = Math.Abs(x_max - x_min)
            Dim y_len As Double = Math.Abs(y_max - y_min)
            Dim z_len As Double = Math.Abs(z_max - z_min)

            Dim mList1 As List(Of Mesh) = New List(Of Mesh)
            Dim mList2 As List(Of Mesh) = New List(Of Mesh)

            Dim m1() As Mesh = Nothing
            ' The longest extent picks the cutting axis, and the strict comparisons send any tie
            ' for the largest extent to the Z branch.
            If (x_len > y_len And x_len > z_len) Then
                '
                '           X-len > Y-len ,Z-len
                '
                Dim cut_cnt As Integer = CInt((x_max - x_min) / cut_l)
                For i = 0 To cut_cnt
                    m.Regen(New RegenParams(0, Nothing))
                    m.SplitBy(New Plane(New Point3D(x_min + cut_l * i, 0, 0), _
                                        New Vector3D(1, 0, 0)), False, m1)
                    ' Only a split that yields two pieces advances. The first piece is kept and
                    ' the second becomes the mesh cut next, so a plane that misses the remainder
                    ' adds nothing.
                    If (m1.Length = 2) Then
                        mList1.Add(m1(0))
                        m = m1(1) '次の演算対象
                    End If

                Next
            ElseIf (y_len > x_len And y_len > z_len) Then
                '
                '           Y-len > X-len ,Z-len
                '
                Dim cut_cnt As Integer = CInt((y_max - y_min) / cut_l)
                For i = 0 To cut_cnt
                    m.SplitBy(New Plane(New Point3D(0, y_min + cut_l * i, 0), _
                                        New Vector3D(0, 1, 0)), False, m1)
                    If (m1.Length = 2) Then
                        mList1.Add(m1(0))
                        m = m1(1) '次の演算対象
                    End If

                Next
            Else
                '
                '           Z-len > X-len ,Y-len
                '
                Dim cut_cnt As Integer = CInt((z_max - z_min) / cut_l)
                For i = 0 To cut_cnt
                    m.SplitBy(New Plane(New Point3D(0, 0, z_min + cut_l * i), _
                                        New Vector3D(0, 0, 1)), False, m1)
                    If (m1.Length = 2) Then
                        mList1.Add(m1(0))
                        m = m1(1) '次の演算対象
                    End If
                Next
            End If
            ' The list therefore holds one more piece than the number of successful splits.
            mList1.Add(m)  '残りをリストに追加する

            Dim defPoint2List As List(Of Point3D) = New List(Of Point3D)
            Dim triangleList As List(Of IndexTriangle) = New List(Of IndexTriangle)

            For i = 0 To mList1.Count - 1
                If (i Mod 1 = 0) Then
                    ' The box values below are read right after Regen, so they describe this
                    ' slice's geometry.
                    mList1(i).Regen(New RegenParams(0, Nothing))

                    Dim lx As Double = mList1(i).BoxSize.X
                    Dim ly As Double = mList1(i).BoxSize.Y
                    Dim lz As Double = mList1(i).BoxSize.Z
                    ' A slice that is flat along an axis gets size 1 there, so CreateBox still
                    ' receives positive dimensions. For example, a piece 0 thick in Z becomes a
                    ' box 1 unit tall.
                    If (lx = 0) Then lx = 1
                    If (ly = 0) Then ly = 1
                    If (lz = 0) Then lz = 1

                    Dim m_h As Mesh = Nothing
                    Try
                        m_h = Mesh.CreateBox(lx, ly, lz) '大きさを持たせなければ枠のみになる、大きさをWire分だけを持たせ、最後に集合演算
                        m_h.Translate(mList1(i).BoxMin.X, mList1(i).BoxMin.Y, _
                                        mList1(i).BoxMin.Z)
                    Catch
                        ' If building or placing the box throws, a box one unit larger in each
                        ' dimension is made instead, and it is left at the origin without
                        ' translation.
                        m_h = Mesh.CreateBox(mList1(i).BoxSize.X + 1, mList1(i).BoxSize.Y + 1, mList1(i).BoxSize.Z + 1)
                    End Try

                    mList2.Add(m_h)


                End If
            Next

            If (mList2.Count > 0) Then
                m_split = mList2(0)
                For i = 1 To mList2.Count - 1
                    ' Each box is merged into mList2(0), which becomes the returned mesh.
                    m_split.MergeWith(mList2(i), True, True)
                Next
            Else
                m.Regen(New RegenParams(0, Nothing))
                m_split = Mesh.CreateBox(m.BoxSize.X, m.BoxSize.Y, _
                                    m.BoxSize.Z)
                m_split.Translate(m.BoxMin.X, m.BoxMin.Y, _
                                    m.BoxMin.Z)
            End If

            Console.WriteLine(mList2.Count)

        Catch e As Exception 'Exception処理
            Return m2
        End Try

    End Function

    Private Sub model1_WorkCompleted(ByVal sender As Object, ByVal e As devDept.WorkCompletedEventArgs) Handles Model1.WorkCompleted

    End Sub

    Private Sub model2_WorkCompleted(ByVal sender As Object, ByVal e As WorkCompletedEventArgs) Handles Model2.WorkCompleted

    End Sub

    ''' <summary>
    ''' Each transformation is cloned onto every same-named entry of the second list. With duplicate
    ''' names in the first list, the later entry wins. Model2 is regenerated and redrawn only while
    ''' visible, and update_flg=False skips the bounding box update.
    ''' </summary>
    Private Sub move_collision2(Optional ByVal update_flg As Boolean = True)
        Dim sw As New Stopwatch
        sw.Start()

        For r_no As Integer = 0 To m_BlockRef_list.Count - 1
            For r_no2 As Integer = 0 To m_BlockRef_list2.Count - 1
                If m_BlockRef_list(r_no).BlockName = m_BlockRef_list2(r_no2).BlockName Then
                    ' Cloning keeps the two references from sharing one Transformation object.
                    m_BlockRef_list2(r_no2).Transformation = CType(m_BlockRef_list(r_no).Transformation.Clone(), Transformation)
                End If
            Next
        Next

        If Model2.Visible Then
            Model2.Entities.Regen(Nothing)
            Model2.Refresh()
        End If

        If update_flg Then
            ' UpdateBoundingBox traverses Model2's blocks, so it runs only when the root's block
            ' is registered there.
            If Model2.Blocks.Contains(m_work_root.BlockName) Then
                m_work_root.UpdateBoundingBox(New TraversalParams(Model2.Blocks, Nothing))
            End If
        End If
        sw.Stop()
    End Sub

    ''' <summary>
    ''' Writes "Hello" plus a zero terminator at offset 0 of the 1024-byte map that Read_memmap
    ''' opens by the same name.
    ''' </summary>
    Private Sub Write_memmap()

        Const strFile As String = "MemMapFileTest"

        Dim m_file As MemoryMappedFile = MemoryMappedFile.CreateOrOpen(strFile, 1024)
        Dim m_accessor As MemoryMappedViewAccessor = m_file.CreateViewAccessor()

        Dim data_byte_array() As Byte = System.Text.Encoding.ASCII.GetBytes("Hello")
        ' ReDim Preserve grows the array by one byte, which then holds the terminator Read_memmap
        ' stops at.
        ReDim Preserve data_byte_array(UBound(data_byte_array) + 1)
        data_byte_array(UBound(data_byte_array)) = &H0 '終端キャラクタ設定

        m_accessor.WriteArray(Of Byte)(0, data_byte_array, 0, data_byte_array.Length)
    End Sub


    ''' <summary>
    ''' Reads bytes from offset 0 up to the first zero and splits the text on commas. With fewer
    ''' than 75 fields, the global position arrays are left unchanged.
    ''' </summary>
    Private Sub Read_memmap()
        Const strFile As String = "MemMapFileTest"
        Dim m_file As MemoryMappedFile = MemoryMappedFile.CreateOrOpen(strFile, 1024)
        Dim m_accessor As MemoryMappedViewAccessor = m_file.CreateViewAccessor()

        Dim idx As Integer = 0
        Dim p_data_byte As Byte
        Dim sb As New System.Text.StringBuilder
        Do
            ' ChrW maps each byte directly to a character, matching the writer's ASCII encoding.
            p_data_byte = m_accessor.ReadByte(idx)
            If p_data_byte = 0 Then Exit Do
            Dim c As Char = ChrW(p_data_byte)
            sb.Append(c, 1)
            idx += 1
        Loop
        m_accessor.Dispose()
        m_file.Dispose()

        Dim dataString As String = sb.ToString()
        Dim dataStrArray As String() = dataString.Split(","c)
        ' 75 fields = 4 robots × (9 robot + 6 positioner values) + 15 device values. Any extra
        ' fields are ignored.
        If dataStrArray.Length < 75 Then Return

        Dim s As Integer = 0
        Dim r_no As Integer
        Dim j As Integer
        ' Fields are consumed in order. Robot 0 takes fields 0–8 and its positioner 9–14, robot 1
        ' starts at field 15, and the device values occupy fields 60–74. Double.Parse uses the
        ' current culture and throws on a non-numeric field.
        For r_no = 0 To 3
            For j = 0 To 8
                g_RobotPosition(r_no, j) = CSng(Double.Parse(dataStrArray(s)))
                s += 1
            Next
            For j = 0 To 5
                g_PositionerPosition(r_no, j) = CSng(Double.Parse(dataStrArray(s)))
                s += 1
            Next
        Next

        For j = 0 To 14
            g_DevicePosition(j) = CSng(Double.Parse(dataStrArray(s)))
            s += 1
        Next

    End Sub

    ''' <summary>
    ''' Starting opens and starts position reception for each enabled robot from 0 to g_MAX_ROBOT_NO
    ''' inclusive, and stopping exits and closes the same robots. m_Comm makes a second start or
    ''' stop a no-op, and b is only read.
    ''' </summary>
    Public Sub StartStopComm(ByRef b As Boolean)
        Dim r_no As Short

        If b Then
            If Not m_Comm Then
                For r_no = 0 To g_MAX_ROBOT_NO
                    ' A zero entry in g_DispRobotEnable means the robot is skipped.
                    If g_DispRobotEnable(r_no) = 0 Then
                    Else
                        g_CommPosition(r_no).OpenComm(r_no)
                        g_CommPosition(r_no).StartComm(CCommPosition.RecvDataModeEnum.Position, True, True)
                    End If
                Next
                m_Comm = True
            End If
        Else
            If m_Comm Then
                For r_no = 0 To g_MAX_ROBOT_NO
                    If g_DispRobotEnable(r_no) = 0 Then
                    Else
                        g_CommPosition(r_no).ExitComm()
                        g_CommPosition(r_no).CloseComm()
                    End If
                Next
                m_Comm = False
            End If
        End If

    End Sub
    ''' <summary>
    ''' For each enabled robot, this initialises the remote link, clears bDisconnect so TimConn_Tick
    ''' will poll it, and checks its state once.
    ''' </summary>
    Private Sub TcpInit()
        Dim r_no As Short

        Dim m_bSucess As Boolean = True
        Dim sw As New Stopwatch
        For r_no = 0 To g_MAX_ROBOT_NO
            If g_DispRobotEnable(r_no) = 0 Then
            Else
                Call g_CommRemote(r_no).initRemote(r_no)
                g_CommRemote(r_no).bDisconnect = False
                g_CommRemote(r_no).ChkState()
                ' Connection flags sit at odd indexes, 1 + 2·r_no. For example, robot 2 reads
                ' index 5.
                If g_RegData.RobotConnect(1 + r_no * 2) = "True" Then
                    Call EnableConnTimer(r_no, True)
                    sw.Restart()
                    ' Waits for bOpen, polling every 20 ms. Elapsed.Seconds is a whole-second
                    ' component, so the loop gives up once 6 seconds have passed. DoEvents keeps
                    ' this thread pumping messages, so timer ticks and other events are processed
                    ' during the wait.
                    Do Until g_CommRemote(r_no).bOpen = True
                        If (sw.Elapsed.Seconds > 5) Then
                            Exit Do
                        End If
                        System.Threading.Thread.Sleep(20)
                        System.Windows.Forms.Application.DoEvents()
                    Loop
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' For robots whose remote link is not open, loads the soft limits of axes 6–8 from registry
    ''' entry i + 3·j. For example, robot 1, axis 7 uses entry 4.
    ''' </summary>
    Public Sub setExtLimit()
        Dim j As Short
        Dim i As Short
        Dim tmp As Single
        For j = 0 To g_MAX_ROBOT_NO
            If Not g_CommRemote(j).bOpen Then
                For i = 0 To 2
                    With g_RobotAttribute(j, i + 6)
                        If g_RegData.SoftlimitCheck(i + 3 * j) = "True" Then
                            .limitCheck = True
                            .min = CSng(g_RegData.SoftlimitMin(i + 3 * j))
                            .max = CSng(g_RegData.SoftlimitMax(i + 3 * j))
                            ' Reversed bounds are swapped, so min 100 and max -50 become min -50
                            ' and max 100.
                            If (.min > .max) Then
                                tmp = .min
                                .min = .max
                                .max = tmp
                            End If
                        Else
                            .limitCheck = False
                        End If
                    End With
                Next
            End If
        Next
    End Sub


    ''' <summary>
    ''' Closing is refused while the emulator is starting or visible. Otherwise rendering stops,
    ''' edits are saved, links are closed and the other forms are restored.
    ''' </summary>
    Private Sub frmView_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim r_no As Integer
        Dim I As Integer
        If frmEmulator.Instance.EmulatorStarting Then
            e.Cancel = True
            Exit Sub
        End If

        If frmEmulator.Instance.Visible Then
            frmMsgBox.Instance.Disp( _
                My.Resources.CloseEmulatorMsg _
                , _
                    MsgBoxStyle.Exclamation, "", False)
            e.Cancel = True
            Exit Sub
        End If


        JobModeSw.Visible = False

        m_bRender = False
        Model2.Hide()

        If frmInfo.Instance.Visible Then frmInfo.Instance.Close()

        If (frmSetting.Instance.Visible) Then frmSetting.Instance.Close()
        If (frmErrorTraject.Instance.Visible) Then frmErrorTraject.Instance.Close()
        ' Saving marks counts as an edit, so the archive below is rebuilt.
        If g_ModelPath.bMark Then
            UserUtility.MarkSave(Model1.Blocks)
            g_ModelPath.bEdit = True
        End If
        If g_ModelPath.bEdit Then
            Dim bFileExist As Boolean = True
            Dim currentDir As String
            currentDir = My.Application.Info.DirectoryPath
            currentDir = Path.Combine(currentDir, "TMP")
            ' Both TMP\model1.eye and TMP\model2.eye must exist before ReZipCreate runs. If either
            ' is missing, bEdit stays True.
            For I = 1 To 2
                Dim fileName As String = String.Format("{0}\model{1}.eye", currentDir, I)
                If (Not File.Exists(fileName)) Then
                    bFileExist = False
                    Exit For
                End If

            Next
            If (bFileExist) Then
                frmProgress.Instance.Label1.Text = My.Resources.FF_View_24 'Save...
                frmProgress.Instance.ProgressBar1.Value = 0
                If (Not frmProgress.Instance.Visible) Then frmProgress.Instance.Show(Me)
                ' DoEvents lets the progress form paint before the rebuild runs.
                System.Windows.Forms.Application.DoEvents()
                frmRbtWorkCnv.Instance.ReZipCreate("")
                frmProgress.Instance.Close()
                g_ModelPath.bEdit = False
            End If
        End If
        For r_no = 0 To g_MAX_ROBOT_NO
            EnableConnTimer(r_no, False)
            ' bDisconnect is set before closing, so a pending TimConn_Tick exits without calling
            ' ChkState.
            g_CommRemote(r_no).bDisconnect = True
            g_CommRemote(r_no).CloseComm()
        Next
        If (frmStatus.Instance.Visible) Then frmStatus.Instance.Close() '2023/11/15

        StartStopComm(False)
        g_KOMMICSPosition.close()
        frmControl.Instance.Enabled = True
        If frmMake.Instance.Visible Then
            frmMake.Instance.WindowState = System.Windows.Forms.FormWindowState.Normal
        Else
            frmControl.Instance.Show()

        End If

        For r_no = 0 To g_MAX_ROBOT_NO
            If m_Cone(r_no) IsNot Nothing Then
                m_Cone(r_no) = Nothing '2021/6/21 Erase->Nothingに変更
            End If
        Next

        ' Errors while clearing the models are swallowed, so closing continues.
        Try
            Model1.Clear()
            Model2.Clear()
        Catch ex As Exception

        End Try


        frmEmulator.Instance.Close()
        For r_no = 0 To g_MAX_ROBOT_NO
            g_bCheckTool(r_no) = True
        Next
    End Sub

    ''' <summary>
    ''' The four connection timers share this handler. Each timer's Tag holds its robot number as
    ''' text, and Short.Parse throws if it isn't numeric.
    ''' </summary>
    Private Sub TimConn_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimConn_0.Tick, TimConn_1.Tick, TimConn_2.Tick, TimConn_3.Tick

        Dim r_no As Short

        r_no = Short.Parse(CStr(CType(sender, Timer).Tag))
        If (g_CommRemote(r_no).bDisconnect) Then
            Exit Sub
        End If
        g_CommRemote(r_no).ChkState()
    End Sub
    ''' <summary>
    ''' Refreshes the robot's kinematics from joint positions 0–5 and zeroes the positions of any
    ''' external axes 6–8 that don't exist. For the robot in g_CommRobot, it also passes the tool
    ''' point to OMP_Switch.
    ''' </summary>
    Private Sub Createwire(ByVal rNo As Integer)
        Dim X As Double, Y As Double, Z As Double
        Dim a As Double, b As Double, i As Integer
        If (g_RobotKinematic(rNo, 1) Is Nothing) Then Exit Sub

        If Not g_RobotKinematic(rNo, 1) Is Nothing Then
            With g_RobotKinematic(rNo, 1)
                For i = 0 To 5
                    .angle(i) = g_RobotPosition(rNo, i)
                Next
                .Cptob()
            End With
        End If

        If Not g_RobotAttribute(rNo, 6).existAxis Then
            g_RobotPosition(rNo, 6) = 0
        End If
        If Not g_RobotAttribute(rNo, 7).existAxis Then
            g_RobotPosition(rNo, 7) = 0
        End If
        If Not g_RobotAttribute(rNo, 8).existAxis Then
            g_RobotPosition(rNo, 8) = 0
        End If
        ' Kinematic X, Y and Z are scaled by 1000 before use, so 0.5 becomes 500.
        X = g_RobotKinematic(rNo, 1).X * 1000
        Y = g_RobotKinematic(rNo, 1).Y * 1000
        Z = g_RobotKinematic(rNo, 1).Z * 1000
        a = Utility.DegToRad(CDbl(g_RobotKinematic(rNo, 1).a))
        b = Utility.DegToRad(CDbl(g_RobotKinematic(rNo, 1).b))
        If rNo = g_CommRobot Then

            Dim pt As Point3D = New Point3D(X, Y, Z)
            Dim trn As Transformation = New Transformation(1)

            trn = CType(m_rbtOffsetMatrix(rNo).Clone(), Transformation)
            Dim trn2 As Transformation = New Transformation(1)
            trn2 = CType(getOffsetSouchiMatrix(rNo, Nothing).Clone(), Transformation)
            Dim trn3 As Transformation = New Transformation(1)
            ' The point is transformed by the product of getOffsetSouchiMatrix and
            ' m_rbtOffsetMatrix, the same pair whose inverse OMP_MouseDrag applies.
            trn3 = trn2 * trn
            pt.TransformBy(trn3)
            OMP_Switch(pt.X, pt.Y, pt.Z)
        End If


        Try

            ' The Static array keeps each robot's last g_SearchOn value across calls, indexed 0 to
            ' g_MAX_ROBOT_NO. A wire mesh is recoloured only when that value changes: yellow while
            ' it is on, brown while it is off.
            Static s_preEyfCircle1Disp_SearchOn(g_MAX_ROBOT_NO) As Boolean
            For i = 0 To g_MAX_ROBOT_NO
                If s_preEyfCircle1Disp_SearchOn(i) = g_SearchOn(i) Then

                ElseIf Not m_wireMesh(i) Is Nothing Then
                    If g_SearchOn(i) Then
                        m_wireMesh(i).Color = Color.Yellow '20220302SearchOn中
                    Else
                        m_wireMesh(i).Color = Color.Brown '20220302
                    End If
                End If
                s_preEyfCircle1Disp_SearchOn(i) = g_SearchOn(i)
            Next

        Catch

        End Try

        For i = 0 To g_MAX_ROBOT_NO '2024/6/21
            If m_ArcSphere(i) Is Nothing Then Continue For
            ' The arc sphere shows only when DisplayArcLight is "True" and the robot's g_ArcOn is
            ' set.
            m_ArcSphere(i).Visible = If(g_RegData.DisplayArcLight = "True", g_ArcOn(i), False)
        Next

    End Sub
    Private Sub Over_ObjectManipulator()
        m_MoveObjectManipulator = True
    End Sub
    ''' <summary>
    ''' Does nothing unless the manipulator is visible. Otherwise it converts the manipulator's
    ''' transformation into a robot target and updates joints 0–5 when the result is accepted.
    ''' </summary>
    Private Sub OMP_MouseDrag(ByVal sender As Object, ByVal e As Eyeshot.Control.ObjectManipulator.ObjectManipulatorEventArgs)
        Dim i As Integer
        Dim pTarget As Transformation
        Dim flag As Boolean
        Dim ori_mode As Boolean
        If Not Model1.ObjectManipulator.Visible Then Exit Sub
        m_MoveObjectManipulator = True
        Dim sw As New Stopwatch
        With g_RobotKinematic(g_CommRobot, 1)
            For i = 0 To 5
                .angle(i) = g_RobotPosition(g_CommRobot, i)
            Next
            .Cptob()
            pTarget = CType(Model1.ObjectManipulator.Transformation.Clone(), Transformation)
            ori_mode = False
            If (e.ActionMode = Eyeshot.Control.ObjectManipulator.actionType.Rotate) Then ori_mode = True


            Dim Rc As Transformation = New Transformation(1)
            ' Multiplying by the inverse of the offset product that Createwire applies expresses
            ' the manipulator target in the robot frame.
            Rc = CType(m_rbtOffsetMatrix(g_CommRobot).Clone(), Transformation)
            ''2020/3/19
            Dim RcS As Transformation = New Transformation(1)
            RcS = CType(getOffsetSouchiMatrix(g_CommRobot, Nothing).Clone(), Transformation)

            ''2020/3/19
            Dim RcSRc As Transformation = New Transformation(1)
            RcSRc = RcS * Rc
            RcSRc.Invert()
            Dim A As Transformation = New Transformation(1)
            A = RcSRc * pTarget

            ' External axis positions 6 and 7 are added to the X and Y translation. Axis 8 is
            ' added to Z only when its direction vector's Z is not negative.
            A.Matrix(0, 3) = A.Matrix(0, 3) + g_RobotPosition(g_CommRobot, 6)
            A.Matrix(1, 3) = A.Matrix(1, 3) + g_RobotPosition(g_CommRobot, 7)
            If g_RobotAttribute(g_CommRobot, 8).vec.Z < 0 Then
                A.Matrix(2, 3) = A.Matrix(2, 3)
            Else
                A.Matrix(2, 3) = A.Matrix(2, 3) + g_RobotPosition(g_CommRobot, 8)
            End If

            If Not ori_mode Then
                ' In translate mode, m_OMPMode selects the handler: 0 does nothing, 1 calls
                ' OMP_Robot with False, 2 and 3 call it with True, 4 calls OMP_Axis and 5 calls
                ' OMP_AxisTip. Any other value does nothing.
                Select Case m_OMPMode
                    Case 0
                    Case 1
                        OMP_Robot(A, False)
                    Case 2
                        OMP_Robot(A, True)
                    Case 3
                        OMP_Robot(A, True)
                    Case 4
                        OMP_Axis(A)
                    Case 5
                        OMP_AxisTip(A)
                End Select
            Else
                Dim ox As Transformation = New Transformation(1) * A
                ' The rotation about Z is read from the matrix's first column and added to the
                ' current C angle. For example, a 30° turn gives delta ≈ 0.524 rad.
                Dim delta As Double = System.Math.Atan2(ox.Matrix(1, 0), ox.Matrix(0, 0))
                Dim cc As Single = CSng(.c)
                ' .C and .c are the same member, since Visual Basic names are case-insensitive.
                .C = cc + Utility.RadToDeg(delta)
                ' If cbtop reads False, delta grows by one degree in its own direction until cbtop
                ' turns True or about a second has passed, so 5° tries 6°, 7° and so on.
                If .cbtop = False Then
                    Do
                        sw.Start()
                        If sw.ElapsedMilliseconds > 1000 Then Exit Do
                        If delta > 0 Then
                            delta = delta + Utility.DegToRad(1)
                        Else
                            delta = delta - Utility.DegToRad(1)
                        End If
                        .C = cc + Utility.RadToDeg(delta)
                        If .cbtop = True Then
                            Exit Do
                        End If
                    Loop
                End If
            End If
            flag = CBool(.Cbtop)
            ' Only a True Cbtop copies .angle back into joints 0–5 of g_RobotPosition here.
            If flag Then
                For i = 0 To 5
                    g_RobotPosition(g_CommRobot, i) = CSng(.angle(i))
                Next
            End If
        End With
        ' After the joint update, the scene is animated and Createwire recomputes kinematics from
        ' the new positions.
        animationExe(True, True, False)
        Createwire(g_CommRobot)
        Model1.Entities.ClearSelection()
    End Sub

End Class
