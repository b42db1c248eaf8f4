Option Strict Off
Option Explicit On

Imports System.IO

''' <summary>
''' ジョブ(J-*.RBT)の位置の読み書き。レコーダーで呼び出した位置(ロボット・ポジショナの現在位置)を、
''' 選んだジョブへ書き込む(WriteJobPosition2)。readInst(CJobsR3000)が読む命令の位置部分もここで読む。
''' 位置の単位: ix, iy, iz は 1/100000 m(=1/100 mm)、角度・外部軸は 1/100。
''' </summary>
Partial Friend Class CJobs

#Region "型"
    ''' <summary>位置(ジョブの位置データ1組)</summary>
    Private Structure Positi
        ''' <summary>
        ''' Only isp and ix through ic are filled by readInstPos. PositionText writes isp, ix
        ''' through ic and the nine axes ir through il.
        ''' </summary>
        Dim isp As Integer
        Dim ix As Integer, iy As Integer, iz As Integer
        Dim ia As Integer, ib As Integer, ic As Integer
        Dim ir As Integer, is_Renamed As Integer, it As Integer
        Dim iu As Integer, iv As Integer, iw As Integer, ij As Integer, ik As Integer, il As Integer
        Dim is1x As Integer, is1y As Integer, is1z As Integer
        Dim is2x As Integer, is2y As Integer, is2z As Integer
    End Structure

    ''' <summary>姿勢(n, o, a ベクトル)</summary>
    Private Structure Positf
        ''' <summary>
        ''' The three columns (n, o, a) of the tool rotation are filled by cetov from Euler angles
        ''' and turned back into angles by cbtos.
        ''' </summary>
        Dim nx As Double, ny As Double, nz As Double
        Dim ox As Double, oy As Double, oz As Double
        Dim ax As Double, ay As Double, az As Double
    End Structure

    ''' <summary>読込んだ位置(レジスタ・ポイントの読込み先)</summary>
    Private Structure Posit
        ''' <summary>
        ''' valid becomes True only after a whole position block has been read, and pos is stored at
        ''' that same point.
        ''' </summary>
        Dim pos As Positi
        Dim valid As Boolean
    End Structure

    ''' <summary>ライン(ステーション)情報。stNo = 1 はロボット座標のまま</summary>
    Private Structure Linf
        Dim stNo As Integer
    End Structure

    ''' <summary>読込み中の命令</summary>
    Private Structure JobElm2
        Dim FuncNo As Integer
        Dim TypeNo As Integer
    End Structure

    ''' <summary>シフト状態</summary>
    Private Structure Shift
        Dim bxyz As Boolean
        Dim btoool As Boolean
        <VBFixedArray(1)> Dim tangb() As Double
    End Structure

    ''' <summary>命令の先頭5バイト(前の命令の大きさ, この命令の大きさ, 命令No, タイプNo, 予備)</summary>
    Private Structure InstHead
        Dim PreSize As Byte
        Dim CurSize As Byte
        Dim InstNo As Byte
        Dim TypeNo As Byte
        Dim Reserve As Byte
    End Structure
#End Region

    ''' <summary>
    ''' This is expected to hold an Array of job numbers. WriteJobPosition2 casts it to Array and
    ''' parses each element's text as an Integer.
    ''' </summary>
    Private m_SelectJobs As Object
    Private m_bDispMotion As Boolean
    Private m_CtopFlg As Boolean

    Public Sub New()
        m_Linf.stNo = 1
        ' This gives m_SrcPosit three slots, 0 to 2, which are the Index values readInstPos and
        ' readPoint can store into.
        ReDim m_SrcPosit(2)
        ' VBFixedArray only records a size for file I/O; the array itself must still be allocated,
        ' here with two elements (0 and 1).
        ReDim m_Shift.tangb(1)
        m_PosSize = 23
    End Sub

    ''' <summary>書込み先のジョブNo.(frmSelectJobs の選択)</summary>
    Public Property SelectJobs As Object
        Get
            Return m_SelectJobs
        End Get
        Set(value As Object)
            m_SelectJobs = value
        End Set
    End Property

    ''' <summary>書込み後にそのジョブをジョブエディタで開き直す</summary>
    Public Property bDispMotion As Boolean
        Get
            Return m_bDispMotion
        End Get
        Set(value As Boolean)
            m_bDispMotion = value
        End Set
    End Property

    ''' <summary>True: 位置をポイント(P)として書く, False: 命令内の位置として書く</summary>
    Public Property CtopFlg As Boolean
        Get
            Return m_CtopFlg
        End Get
        Set(value As Boolean)
            m_CtopFlg = value
        End Set
    End Property

#Region "書込み"
    ''' <summary>
    ''' 通信ロボット(g_CommRobot)の現在位置を、選んだジョブのエンド命令の前に移動命令として追加する
    ''' </summary>
    Public Function WriteJobPosition2() As Boolean
        ' False is returned before any file is touched when nothing is selected, the folder is
        ' missing, or the current position cannot be read.
        If m_SelectJobs Is Nothing Then Return False
        Dim Folder As String = frmSelectJobs.Instance.txtFolder.Text
        If Not Directory.Exists(Folder) Then Return False
        ' The flags have slots 0 to 3 and only g_CommRobot's slot is set. A g_CommRobot outside 0
        ' to 3 throws here.
        Dim rEx(3) As Boolean, pEx(3) As Boolean
        rEx(g_CommRobot) = True
        pEx(g_CommRobot) = True
        Dim Base As New Positi
        Dim Pos As New Positi
        ' The position is read once, and the same Pos is then written into every selected job.
        If getRobotWorld2(Base, rEx, pEx, Pos) = False Then Return False

        Dim Ok As Boolean = True
        ' A non-numeric entry is skipped. A job that fails to write sets Ok to False, but the loop
        ' goes on with the remaining jobs.
        For Each Job As Object In CType(m_SelectJobs, Array)
            Dim JobNo As Integer
            If Not Integer.TryParse(CStr(Job), JobNo) Then Continue For
            Dim JobFile As New ClsJobFile
            Dim File As String = Path.Combine(Path.Combine(Folder, JobFile.JobDirName(JobNo)), JobFile.JobFileName(JobNo))
            If WriteOne(File, Pos) = False Then Ok = False
        Next
        ' The editor is refreshed once, after all jobs are written, and only when bDispMotion is
        ' set.
        If m_bDispMotion AndAlso ClsEditorMgr.Instance(g_CommRobot) Then
            ClsEditorMgr.Instance.EditMain(g_CommRobot).UpdateJobWindow()
        End If
        Return Ok
    End Function

    ''' <summary>1ジョブへ追加して保存する</summary>
    Private Function WriteOne(ByVal File As String, ByRef Pos As Positi) As Boolean
        If Not IO.File.Exists(File) Then Return False
        Dim Job As New ClsJobFile
        Dim Tbl As New DataTable
        For i As Integer = 0 To 6
            Tbl.Columns.Add()
        Next
        ' JobList receives the folder two levels above the job file, i.e. the folder holding the
        ' BD** job folders.
        Job.JobList(Path.GetDirectoryName(Path.GetDirectoryName(File)), Tbl)
        ' If the job cannot be parsed, the method returns before ClsToBin runs, so the file is
        ' left unchanged.
        If Job.CrtHeaderInfo(File) = False OrElse Job.TextProc(File) = False Then Return False
        Dim Def As ClsJobDefine = ClsJobDefine.Instance
        ' Grid layout: row 0 cell 1 holds the header text. Every other row holds "FuncNo,TypeNo"
        ' in cell 0 and the operand text in cell 4, which is the form TextToBin reads back.
        Dim Dgv As New DataGridView With {.ColumnCount = 5, .AllowUserToAddRows = False}
        Dgv.Rows.Add()
        Dgv.Rows(0).Cells(1).Value = Job.GetHeaderInfo
        Dim EndRow As Integer = -1
        Dim PointMax As Integer = 0
        ' Steps are added first, then points, so all points end up below every step. If there are
        ' several End rows, EndRow keeps the last one.
        For i As Integer = 0 To Job.GetSetpCnt - 1
            Dim r As Integer = AddTextRow(Dgv, Def, Job.GetCmdInfo(i), Job.GetJobText(i))
            If CStr(Dgv.Rows(r).Cells(0).Value) = EndJob.ToString & ",0" Then EndRow = r
        Next
        For i As Integer = 0 To Job.GetPointCnt - 1
            Dim r As Integer = AddTextRow(Dgv, Def, POINT_CMD_TYPE, Job.GetPointText(i))
            ' The second space-separated token of a point row is its number, and PointMax keeps
            ' the largest. For points 1, 4 and 2 it is 4, so a new point becomes P 5.
            Dim Sp() As String = Split(CStr(Dgv.Rows(r).Cells(4).Value), " ")
            Dim No As Integer
            If Sp.Length > 1 AndAlso Integer.TryParse(Sp(1), No) Then PointMax = Math.Max(PointMax, No)
        Next
        ' A job with no End command is not changed.
        If EndRow < 0 Then Return False

        Dim PosText As String = PositionText(Pos)
        ' Inserting at EndRow pushes End down one row, so the new move becomes the step just
        ' before End.
        Dgv.Rows.Insert(EndRow, 1)
        ' Example with CtopFlg set, End at row 3 and PointMax 4: row 3 becomes "V 50 P 5", End
        ' moves to row 4, and "P 5 <position>" is appended after the existing points. Without
        ' CtopFlg the position text goes into the move itself.
        If m_CtopFlg Then
            Dgv.Rows(EndRow).Cells(0).Value = Move.ToString & "," & Move_Point.ToString
            Dgv.Rows(EndRow).Cells(4).Value = "V 50 P " & (PointMax + 1).ToString
            Dim r As Integer = Dgv.Rows.Add()
            Dgv.Rows(r).Cells(0).Value = POINT_CMD_TYPE
            Dgv.Rows(r).Cells(4).Value = "P " & (PointMax + 1).ToString & " " & PosText
        Else
            Dgv.Rows(EndRow).Cells(0).Value = Move.ToString & "," & Move_Pos.ToString
            Dgv.Rows(EndRow).Cells(4).Value = "V 50 " & PosText
        End If
        Dim Head() As String = Split(CStr(Dgv.Rows(0).Cells(1).Value), " ")
        ' The eleventh header token is set to the End command's new row number, EndRow + 1 (4 in
        ' the example above). A header with 10 or fewer tokens is left as it is.
        If Head.Length > 10 Then
            Head(10) = (EndRow + 1).ToString
            Dgv.Rows(0).Cells(1).Value = String.Join(" ", Head)
        End If
        Return New ClsToBin().TextToBin(File, Dgv)
    End Function

    ''' <summary>位置ブロック(CNTL, SP, X..C, R..L)のテキスト(定義の表記)</summary>
    Private Function PositionText(ByRef p As Positi) As String
        Dim Inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        ' Invariant culture keeps "." as the decimal mark whatever the PC's regional settings are.
        Dim f2 As Func(Of Double, String) = Function(v) v.ToString("0.00", Inv)
        Dim Items As New List(Of String)
        ' The two empty items leave the first name/value pair blank, so the text begins with two
        ' spaces before "SP".
        Items.Add("") : Items.Add("")
        ' Only the low three bits of isp are written, as three binary digits: isp 5 gives "101"
        ' and isp 2 gives "010".
        Items.Add("SP") : Items.Add(Convert.ToString(p.isp And 7, 2).PadLeft(3, "0"c))
        ' Each value in hundredths is divided by 100 and written with two decimals: ix 123456
        ' becomes "1234.56" and ia -9000 becomes "-90.00".
        Items.Add("X") : Items.Add(f2(p.ix / 100.0))
        Items.Add("Y") : Items.Add(f2(p.iy / 100.0))
        Items.Add("Z") : Items.Add(f2(p.iz / 100.0))
        Items.Add("A") : Items.Add(f2(p.ia / 100.0))
        Items.Add("B") : Items.Add(f2(p.ib / 100.0))
        Items.Add("C") : Items.Add(f2(p.ic / 100.0))
        ' The nine external axes follow in the fixed name order R through L, each scaled the same
        ' way.
        Dim Ext() As Integer = {p.ir, p.is_Renamed, p.it, p.iu, p.iv, p.iw, p.ij, p.ik, p.il}
        Dim Names() As String = {"R", "S", "T", "U", "V", "W", "J", "K", "L"}
        For k As Integer = 0 To 8
            Items.Add(Names(k)) : Items.Add(f2(Ext(k) / 100.0))
        Next
        Return String.Join(" ", Items)
    End Function

    Private Shared Function AddTextRow(ByVal Dgv As DataGridView, ByVal Def As ClsJobDefine, ByVal CmdType As String, ByVal Text As String) As Integer
        Dim s() As String = Split(CmdType, ",")
        Dim CInfo As New ClsJobDefine.CMD_INFO
        Dim DInfo As New List(Of ClsJobDefine.DATA_INFO)
        ' CmdType must be "FuncNo,TypeNo". The definition supplies the command and type names that
        ' prefix the job text.
        Def.GetDefineSem(CByte(s(0)), CByte(s(1)), CInfo, DInfo)
        Dim Head As String = CInfo.CmdName & " " & CInfo.TypeName
        Dim r As Integer = Dgv.Rows.Add()
        Dgv.Rows(r).Cells(0).Value = CmdType
        ' The "CmdName TypeName" prefix is cut off by length and leading spaces are trimmed. Text
        ' no longer than that prefix leaves an empty operand.
        Dgv.Rows(r).Cells(4).Value = If(Text.Length > Head.Length, Text.Substring(Head.Length).TrimStart(" "c), "")
        Return r
    End Function
#End Region

#Region "座標変換"
    ''' <summary>オイラー角(ia, ib, ic)から姿勢ベクトル。n は姿勢の数(1)</summary>
    Private Sub cetov(ByRef p As Positi, ByRef f As Positf, ByRef n As Integer)
        Dim nv As New devDept.Geometry.Vector3D(), ov As New devDept.Geometry.Vector3D(), av As New devDept.Geometry.Vector3D()
        ' Angles stored in hundredths are turned into degrees before conversion to n, o, a
        ' vectors. n is set to 1.
        UserUtility.cetov(New devDept.Geometry.Point3D(p.ia / 100.0, p.ib / 100.0, p.ic / 100.0), nv, ov, av)
        f.nx = nv.X : f.ny = nv.Y : f.nz = nv.Z
        f.ox = ov.X : f.oy = ov.Y : f.oz = ov.Z
        f.ax = av.X : f.ay = av.Y : f.az = av.Z
        n = 1
    End Sub

    ''' <summary>
    ''' ロボット座標からステーション座標へ。ステーションの変換は持たないので、姿勢を正規化して書き戻すだけ。
    ''' </summary>
    Private Sub cbtos(ByRef l As Linf, ByRef f As Positf, ByRef p As Positi, ByVal n As Integer)
        Dim eul As New devDept.Geometry.Point3D()
        ' Only the orientation is rewritten: the vectors go back to Euler angles, and X, Y, Z and
        ' the external axes stay as they were.
        UserUtility.cvtoe(New devDept.Geometry.Vector3D(f.nx, f.ny, f.nz), New devDept.Geometry.Vector3D(f.ox, f.oy, f.oz), New devDept.Geometry.Vector3D(f.ax, f.ay, f.az), eul)
        ' Rounding is to hundredths with .NET's default half-to-even rule: 12.345° gives 1234.5,
        ' which rounds to 1234.
        p.ia = CInt(Math.Round(eul.X * 100))
        p.ib = CInt(Math.Round(eul.Y * 100))
        p.ic = CInt(Math.Round(eul.Z * 100))
    End Sub
#End Region

#Region "命令の位置の読込み(readInst から)"
    ''' <summary>命令内の位置ブロック(CNTL 2, SP 1, X Y Z 4, A B C 2, 外部軸 4)を m_SrcPosit(Index) へ読む</summary>
    Private Function readInstPos(ByVal ex As Boolean, ByVal Relative As Boolean, ByVal Move As Boolean, ByVal Index As Integer) As Boolean
        Try
            Dim p As New Positi
            ' Reading starts at m_InstPt with FileGet's 1-based file positions. The leading Short
            ' is read into s and then overwritten by later reads.
            Dim pt As Integer = m_InstPt
            Dim s As Short, b As Byte, i As Integer
            FileGet(m_JobFileNo, s, pt) : pt += 2
            FileGet(m_JobFileNo, b, pt) : pt += 1
            p.isp = b
            FileGet(m_JobFileNo, i, pt) : p.ix = i : pt += 4
            FileGet(m_JobFileNo, i, pt) : p.iy = i : pt += 4
            FileGet(m_JobFileNo, i, pt) : p.iz = i : pt += 4
            FileGet(m_JobFileNo, s, pt) : p.ia = s : pt += 2
            FileGet(m_JobFileNo, s, pt) : p.ib = s : pt += 2
            FileGet(m_JobFileNo, s, pt) : p.ic = s : pt += 2
            ' The results are stored only after every read has succeeded. A failed read returns
            ' False and leaves m_SrcPosit(Index) as it was.
            m_SrcPosit(Index).pos = p
            m_SrcPosit(Index).valid = True
            m_SccPositi = p
            ' m_PosPt is left just past the 21 bytes read, i.e. m_InstPt + 21.
            m_PosPt = pt
            Return True
        Catch ex2 As Exception
            Return False
        End Try
    End Function

    ''' <summary>ポイント番号 No の位置(ポイント領域)を読む</summary>
    Private Function readPoint(ByVal No As Short, ByVal ex As Boolean, ByVal Move As Boolean, ByVal Index As Integer) As Boolean
        Try
            Dim Head(255) As Byte
            ' The first 256 bytes of the file are read as the header that locates the point area.
            FileGet(m_JobFileNo, Head, 1)
            ' The Int32 at header offset 60 is taken as the point area's start and the one at 64
            ' as its last byte. Head(70) + 2 is the size of one point record. Example: start 100,
            ' end 199, record size 25 gives (199 - 100 + 1) \ 25 = 4 records.
            Dim Addr As Integer = BitConverter.ToInt32(Head, 60)
            Dim Size As Integer = Head(70) + 2
            Dim Cnt As Integer = (BitConverter.ToInt32(Head, 64) - Addr + 1) \ Size
            Dim Save As Integer = m_InstPt
            For k As Integer = 0 To Cnt - 1
                ' Records are located relative to the 256-byte header block; each begins with its
                ' 2-byte point number.
                Dim pt As Integer = 257 + Addr + k * Size
                Dim pNo As Short
                FileGet(m_JobFileNo, pNo, pt)
                If pNo <> No Then Continue For
                ' m_InstPt is pointed past the point number so that readInstPos reads this record.
                ' It is restored afterwards, so the caller's instruction position is unchanged.
                m_InstPt = pt + 2
                Dim r As Boolean = readInstPos(ex, False, Move, Index)
                m_InstPt = Save
                Return r
            Next
        Catch ex2 As Exception
        End Try
        ' Reached when no record has the requested number or a read throws; only the first
        ' matching record is ever used.
        Return False
    End Function

    ''' <summary>レジスタの位置(レジスタファイルは扱わない)</summary>
    Private Function readAReg(ByVal RegNo As Byte, ByVal ex As Boolean, ByVal Move As Boolean, ByVal Index As Integer) As Boolean
        Return False
    End Function

    ''' <summary>レジスタへの位置設定(レジスタファイルは扱わない)</summary>
    Private Sub setAReg(ByVal RegNo As Byte, ByVal Index As Integer)
    End Sub

    ''' <summary>相対位置(オフセット)命令</summary>
    Private Function readRelat(ByVal Move As Boolean) As Boolean
        Return False
    End Function

    ''' <summary>ポジショナ位置</summary>
    Private Sub readPstPos(ByVal ex As Boolean, ByVal Index As Integer)
    End Sub

    ''' <summary>偏差(DEVIAT)</summary>
    Private Sub readDevPos()
    End Sub

    ''' <summary>ツールシフト値</summary>
    Private Function readToolShft(ByVal Move As Boolean) As Boolean
        Return False
    End Function
#End Region

End Class
