' Records and replays snapshots of two robots, two positioners, fifteen device values and search
' values as a named list. The list is held in lstPos, and m_PosData is a parallel array in which
' entry i backs list item i. setPosData captures the global position arrays and, when a kinematic
' object exists, its Cartesian result. getPosData writes back the robot, positioner and device
' groups enabled in m_MoveAxis, and can then send them on. loadFile reads a tab-separated PTXT or
' a fixed-record binary PREC through a copy in g_TempFolder, and saveFile writes PTXT to that temp
' file before copying it to the chosen path. After each change, enableMenu recomputes the menu and
' toolbar states, except while m_bEdit is set.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Text
Imports devDept.Geometry
Friend Class frmRecorder2
	Inherits System.Windows.Forms.Form

	Private Shared _instance As frmRecorder2    'SingletonのインスタンスをFormの型で定義
	''' <summary>
	''' Returns the one shared form. A new form is built whenever none exists or the previous one
	''' was disposed after closing, so callers get a live form with its menu arrays filled.
	''' </summary>
	Public Shared ReadOnly Property Instance() As frmRecorder2
		Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmRecorder2
                ' Must run right after construction. The click handlers and enableMenu index
                ' mnSubFile, mnSubPoint and mnSub2Axis, which stay empty until this call.
                _instance.CreateControlArrays()
            End If
            'インスタンスを返す
            Return _instance
        End Get
	End Property

	'コントロールの配列を作成する
	Private Sub CreateControlArrays()
		' The slots left Nothing are the indices the click handlers treat as separator cases. Code
		' must not dereference mnSubFile 1, 4, 6, 8 or mnSubPoint 2, 6, 8.
		mnSubFile(0) = _mnSubFile_0
		mnSubFile(1) = Nothing
		mnSubFile(2) = _mnSubFile_2
		mnSubFile(3) = _mnSubFile_3
		mnSubFile(4) = Nothing
		mnSubFile(5) = _mnSubFile_5
		mnSubFile(6) = Nothing
		mnSubFile(7) = _mnSubFile_7
		mnSubFile(8) = Nothing
		mnSubFile(9) = _mnSubFile_9
		mnSubPoint(0) = _mnSubPoint_0
		mnSubPoint(1) = _mnSubPoint_1
		mnSubPoint(2) = Nothing
		mnSubPoint(3) = _mnSubPoint_3
		mnSubPoint(4) = _mnSubPoint_4
		mnSubPoint(5) = _mnSubPoint_5
		mnSubPoint(6) = Nothing
		mnSubPoint(7) = _mnSubPoint_7
		mnSubPoint(8) = Nothing
		mnSubPoint(9) = _mnSubPoint_9
		mnSub2Axis(0) = _mnSub2Axis_0
		mnSub2Axis(1) = _mnSub2Axis_1
		mnSub2Axis(2) = _mnSub2Axis_2
		mnSub2Axis(3) = _mnSub2Axis_3
	End Sub


	''' <summary>
	''' While True, enableMenu returns at once, so menu states are not recomputed during a rename
	''' dialog or a row move.
	''' </summary>
	Private m_bEdit As Boolean
	''' <summary>
	''' Entry i holds the data shown as lstPos item i. Even with an empty list the array keeps one
	''' initialized slot, as after New or after deleting the last row, so its upper bound is never
	''' below zero.
	''' </summary>
	Private m_PosData() As PosData
	''' <summary>
	''' Selects which groups getPosData writes back; setPosData captures every group regardless. It
	''' is saved and loaded as the #Axis line.
	''' </summary>
	Private m_MoveAxis As MoveAxis
	''' <summary>
	''' Path of the last PTXT opened or saved. It is empty after New or after opening a PREC file,
	''' and then Save As proposes Position.PTXT.
	''' </summary>
	Private m_FilePath As String

	''' <summary>
	''' Form width in twips measured at load; Resize never lets the form get narrower than this.
	''' </summary>
	Private m_WinWidth As Integer

	''' <summary>
	''' Set by an unmodified Up or Down key and consumed by the next SelectedIndexChanged. Keyboard
	''' navigation therefore replays positions, while a mouse click only selects.
	''' </summary>
	Private m_bKeyUpDown As Boolean

	''' <summary>
	''' Scale between stored and kinematic values. PREC integers are divided by it on load, and
	''' Cartesian X, Y and Z are multiplied by it when stored and divided by it when replayed.
	''' </summary>
	Private Const mc_CapUnit As Short = 1000

	''' <summary>
	''' The bounds 0 to 9 and 0 to 3 follow the indices the click handlers parse from control names.
	''' </summary>
	Private mnSubFile(9) As System.Windows.Forms.ToolStripMenuItem
	Private mnSubPoint(9) As System.Windows.Forms.ToolStripMenuItem
	Private mnSub2Axis(3) As System.Windows.Forms.ToolStripMenuItem


	''' <summary>
	''' Fixed-layout record that FileGet reads from PREC files: a 24-character name, then integer
	''' robot, positioner and device values. VBFixedArray gives upper bounds, so robot holds 2 x 9
	''' values and dev holds 15.
	''' </summary>
	Private Structure OldPosData
        <VBFixedString(24), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=24)> Public itmname() As Char                 '項目名
        <VBFixedArray(1, 8)> Public robot(,) As Integer      'ロボット(XYZ UVW R23)
        <VBFixedArray(1, 5)> Public posi(,) As Integer      'ポジショナー
        <VBFixedArray(14)> Public dev() As Integer                'デバイス

		'初期化
		Public Sub Initialize()
            ' FileGet fills arrays of exactly these shapes, so loadFile calls this before reading.
            ReDim robot(1, 8)
            ReDim posi(1, 5)
            ReDim dev(14)
		End Sub
	End Structure

	''' <summary>
	''' One recorded point. The first index of the two-dimensional arrays, and the index of rbtpi,
	''' jmk*, tdm and trch, picks unit 0 or 1. search adds a second index for two search sets per
	''' unit.
	''' </summary>
	Private Structure PosData
		Public itmname As String                                                                          '項目名
		<VBFixedArray(1)> Public rbtpi() As Positi                                   '位置情報
		<VBFixedArray(1, 8)> Public robot(,) As Single       'ロボット(XYZ UVW R23)
		<VBFixedArray(1, 5)> Public posi(,) As Single      'ポジショナー
		<VBFixedArray(14)> Public dev() As Single                                      'デバイス
		<VBFixedArray(1)> Public jmkfname() As String                                '位置ジャーナル用ファイル名
		<VBFixedArray(1)> Public jmkpos() As Vector3D                                '位置ジャーナル用位置
        <VBFixedArray(1)> Public jmknml() As Vector3D                                '位置ジャーナル用法線
		<VBFixedArray(1)> Public tdm() As Byte                                       '同期モデル
		<VBFixedArray(1)> Public trch() As Byte                                      '倣い方向
		<VBFixedArray(1, 1)> Public search(,) As SearchInfo     '倣い数量

		'初期化
		Public Sub Initialize()
            ' Every array member must be allocated here before use. loadFile, insertPos and
            ' appendPos call this on each new slot, and DeepCopyFrom writes into these arrays
            ' rather than replacing them.
            ReDim rbtpi(1)
            ReDim robot(1, 8)
            ReDim posi(1, 5)
            ReDim dev(14)
            ReDim jmkfname(1)
            ReDim jmkpos(1)
            ReDim jmknml(1)
            ReDim tdm(1)
            ReDim trch(1)
            ReDim search(1, 1)


            ' Gives each vector slot an object, so loadFile can assign X, Y and Z on it directly.
            For i = 0 To 1
                jmkpos(i) = New Vector3D(0, 0, 0)
                jmknml(i) = New Vector3D(0, 0, 0)
            Next
        End Sub

        ''' <summary>
        ''' Copies element by element into this entry's own arrays, so the destination must already
        ''' be initialized. insertPos and appendPos rely on this: after shifting, the source slot
        ''' keeps arrays separate from the copy, and setPosData can overwrite them without changing
        ''' the shifted row.
        ''' </summary>
        Public Sub DeepCopyFrom(ByVal source As PosData)
            itmname = source.itmname
            For i = 0 To 1
                rbtpi(i) = source.rbtpi(i) '単純な値渡し
                For j = 0 To 8
                    robot(i, j) = source.robot(i, j)
                Next
                For j = 0 To 5
                    posi(i, j) = source.posi(i, j)
                Next
                For j = 0 To 14
                    dev(j) = source.dev(j)
                Next

                jmkfname(i) = source.jmkfname(i) '単純な値渡し
                jmkpos(i) = source.jmkpos(i) 'ベクター型の値はOK
                jmknml(i) = source.jmknml(i) 'ベクター型の値はOK

                tdm(i) = source.tdm(i) '単純な値渡し
                trch(i) = source.trch(i) '単純な値渡し

                For j = 0 To 1
                    search(i, j) = source.search(i, j) '構造体の値はOK
                Next
            Next

        End Sub
    End Structure

    ''' <summary>
    ''' Flags consulted by getPosData: one per robot, one per positioner, and one shared by all 15
    ''' device values.
    ''' </summary>
    Private Structure MoveAxis
        <VBFixedArray(1)> Public robot() As Boolean                 'ロボット
        <VBFixedArray(1)> Public posi() As Boolean                 'ポジショナー
        Public dev As Boolean                                                             'デバイス
        '初期化
        Public Sub Initialize()
            ' dev is a plain Boolean, so only the two arrays need sizing.
            ReDim robot(1)
            ReDim posi(1)
        End Sub
    End Structure

    ''' <summary>
    ''' Cartesian record per robot, filled from the kinematic object. ix, iy and iz are stored
    ''' multiplied by mc_CapUnit; the remaining fields are stored as read.
    ''' </summary>
    Private Structure Positi
        Public isp As Byte 'サイクルポイント
        Public ix As Single 'x座標
        Public iy As Single 'y座標
        Public iz As Single 'z座標
        Public ia As Single 'A軸角度
        Public ib As Single 'B軸角度
        Public ic As Single 'C軸角度

    End Structure

    ''' <summary>
    ''' Three integer components per search set, copied unchanged between g_Search and
    ''' PosData.search.
    ''' </summary>
    Public Structure SearchInfo
        Public isx As Integer
        Public isy As Integer
        Public isz As Integer
    End Structure

    '初期化処理を行う
    Public Sub InitList()
        If lstPos.Items.Count > 0 Then
            Dim iRet As Short
            iRet = frmMsgBox.Instance.Disp(My.Resources.str8701, MsgBoxStyle.Question + MsgBoxStyle.YesNo) 'データを保存しますか？
            If iRet = MsgBoxResult.Yes Then saveFile()
        End If

        ' Passing mnSubFile(0) makes the handler parse index 0 from the control name.
        mnSubFile_Click(mnSubFile(0), New System.EventArgs()) 'クリア
    End Sub

    Private Sub frmRecorder2_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated

        ' Drops any pending arrow-key flag, so a stale flag cannot make a later selection change
        ' replay a position.
        m_bKeyUpDown = False

        enableMenu()
    End Sub

    Private Sub frmRecorder2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim converter As PixelsAndTwipsConverter
        Dim i As Short
        m_MoveAxis.Initialize()
        converter = New PixelsAndTwipsConverter(Me)
        Me.Left = 0
        ' Pins the form to the left edge, 400 twips below the top, and keeps it above other
        ' windows.
        Me.Top = converter.TwipsToPixelsY(400) '<0:N:display:ならTwips>
        TopMost = True
        'フォームのキャプションを設定
        Me.Text = My.Resources.str6400 + "2"
        'ファイル
        mnFile.Text = My.Resources.str6401
        With DirectCast(_MainMenu.Items(0), ToolStripMenuItem)
            For i = 0 To 9
                ' Concatenation binds looser than addition, so this reads resource keys str6402 to
                ' str6411 for items 0 to 9.
                .DropDownItems(i).Text = My.Resources.ResourceManager.GetString("str" & 6402 + i)
            Next i
        End With
        'ポイント
        mnPoint.Text = My.Resources.str6420
        With DirectCast(_MainMenu.Items(1), ToolStripMenuItem)
            For i = 0 To 9
                ' Point items use str6421 to str6430, and the axis submenu under item 9 uses
                ' str6435 to str6438.
                .DropDownItems(i).Text = My.Resources.ResourceManager.GetString("str" & 6421 + i)
            Next i
            'Axis作成
            With DirectCast(.DropDownItems(9), ToolStripMenuItem)
                For i = 0 To 3
                    .DropDownItems(i).Text = My.Resources.ResourceManager.GetString("str" & 6435 + i)
                Next i
            End With
        End With

        ' Records the designed width as the minimum before Resize first runs, so the first layout
        ' pass never narrows the form.
        m_WinWidth = converter.PixelsToTwipsX(Me.Width)
        frmRecorder2_Resize(Me, New System.EventArgs())
        '駆動軸をＯＮにする
        For i = 0 To 1
            m_MoveAxis.robot(i) = True
        Next i
        m_MoveAxis.posi(0) = True
        m_MoveAxis.posi(1) = False
        m_MoveAxis.dev = True
        enableMenu()

        'ツールチップ
        Me.ToolTip1.SetToolTip(Me._tlbPos_Btn1, My.Resources.ResourceManager.GetString("FF_Recorder_01"))
        Me.ToolTip1.SetToolTip(Me._tlbPos_Btn2, My.Resources.ResourceManager.GetString("FF_Recorder_02"))
        Me.ToolTip1.SetToolTip(Me._tlbPos_Btn3, My.Resources.ResourceManager.GetString("FF_Recorder_03"))
        Me.ToolTip1.SetToolTip(Me._tlbPos_Btn4, My.Resources.ResourceManager.GetString("FF_Recorder_04"))
        Me.ToolTip1.SetToolTip(Me._tlbPos_Btn5, My.Resources.ResourceManager.GetString("FF_Recorder_05"))


    End Sub

    Private Sub frmRecorder2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Runs the save prompt and the clear only when a visible form still holds rows; a hidden
        ' or empty form closes silently.
        If lstPos.Items.Count > 0 And Me.Visible = True Then
            InitList()
        End If
    End Sub

    Private Sub frmRecorder2_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        Dim converter As PixelsAndTwipsConverter

        ' Maximizing is undone, so the form is only ever normal or minimized.
        If Me.WindowState = System.Windows.Forms.FormWindowState.Maximized Then
            Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        End If

        'フォームが最小化ならば何もしない
        If Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then
            Exit Sub
        End If


        ' No layout is applied while minimized; every other pass converts through twips.
        converter = New PixelsAndTwipsConverter(Me)

        'フォームを縮めすぎないようにする
        If converter.PixelsToTwipsX(Me.Width) < m_WinWidth Then
            Me.Width = converter.TwipsToPixelsX(m_WinWidth)
        End If

        '位置リスト
        lstPos.Left = converter.TwipsToPixelsX(50)
        ' Keeps a 50-twip margin on both sides of the list. For example, a 5000-twip client area
        ' with the list at 50 gives a width of 4900.
        lstPos.Width = converter.TwipsToPixelsX(converter.PixelsToTwipsX(Me.ClientRectangle.Width) - converter.PixelsToTwipsX(lstPos.Left) - 50)
        '上の設定でフォーム高さが小さすぎるのは妥当ではない
        If converter.PixelsToTwipsY(Me.Height) < 2000 Then
            ' 2000 twips is the minimum form height; below it the list height computed next would
            ' shrink too far.
            Me.Height = converter.TwipsToPixelsY(2000)
        End If
        ' The list fills the client height below its own top edge.
        lstPos.Height = converter.TwipsToPixelsY(converter.PixelsToTwipsY(Me.ClientRectangle.Height) - converter.PixelsToTwipsY(lstPos.Top))
    End Sub

    Private Sub lstPos_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstPos.SelectedIndexChanged
        Dim idx As Short

        ' Only keyboard-driven changes replay the position; lstPos_KeyDown sets the flag.
        If m_bKeyUpDown Then
            ' キーUpDownならば
            If lstPos.SelectedIndex >= 0 Then
                With lstPos
                    idx = .SelectedIndex
                    ' Loads and sends the point, then reselects idx, because getPosData disables
                    ' and re-enables the list meanwhile.
                    getPosData(idx, True)
                    .SelectedIndex = idx
                End With
            End If
            m_bKeyUpDown = False
        End If

        enableMenu()
    End Sub

    Private Sub lstPos_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstPos.DoubleClick
        Dim idx As Short

        ' A double-click replays and sends the selected point whatever m_bKeyUpDown holds.
        If lstPos.SelectedIndex >= 0 Then
            With lstPos
                idx = .SelectedIndex
                getPosData(idx, True)
                .SelectedIndex = idx
            End With
        End If


    End Sub

    Private Sub lstPos_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles lstPos.KeyDown
        Dim key As Short
        Dim shift As Short

        With eventArgs
            key = .KeyCode
            ' Modifier bits lie above the low 16 bits of KeyData, so the quotient is 0 only when
            ' no Shift, Ctrl or Alt is held. Shift+Down, for instance, does not set the flag.
            shift = .KeyData \ &H10000
        End With

        'カーソル移動キーならばフラッグON
        If shift = 0 And (key = System.Windows.Forms.Keys.Up Or key = System.Windows.Forms.Keys.Down) Then
            m_bKeyUpDown = True
        End If

    End Sub

    Public Sub mnSubFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _mnSubFile_0.Click, _mnSubFile_2.Click, _mnSubFile_3.Click, _mnSubFile_5.Click, _mnSubFile_7.Click, _mnSubFile_9.Click
        ' The index comes from the control name suffix, for example _mnSubFile_3 gives 3, so
        ' renaming a menu item breaks the dispatch.
        Dim index As Short = Short.Parse(DirectCast(eventSender, System.Windows.Forms.ToolStripMenuItem).Name.Substring("_mnSubFile_".Length))

        Select Case index
            Case 0 '新規作成
                '位置リストと位置データを初期化
                lstPos.Items.Clear()
                ' Leaves one initialized slot rather than an empty array, which the rest of the
                ' form expects.
                ReDim m_PosData(0)
                m_PosData(0).Initialize()
                m_FilePath = ""
            Case 1 '-
            Case 2 '開く
                loadFile()
            Case 3 '名前を付けて保存
                saveFile()
            Case 4 '-

            Case 9 '閉じる
                Me.Close()
                ' Returns before enableMenu because the form is closing.
                Exit Sub
        End Select


        enableMenu()

        ' After each handled command, activation goes back to frmView when that form is shown.
        If frmView.Instance.Visible = True Then
            frmView.Instance.Activate()
        End If

    End Sub

    Private Sub loadFile()
        Dim f As String = ""
        Dim fs As StreamReader = Nothing
        Dim ln As String

        Dim newdata As Object

        Dim itmFg As Boolean

        Dim sbFile As String
        Dim hFile As Short
        Dim oldData As OldPosData
        Dim axisSTR As Boolean
        Dim i, j, k, m As Short

        Dim iRet As Short

        Dim extension As String
        ' Until the dialog returns, errors and cancel go to ErrHand1. That path only resets the
        ' cursor and menus: it shows no message and leaves the current list untouched.
        On Error GoTo ErrHand1
        oldData.Initialize()

        With cdgPosOpen
            .CheckFileExists = True
            .CheckPathExists = True
            .Filter = "(*.PTXT;*.PREC)|*.PTXT;*.PREC"

            iRet = .ShowDialog()

            If iRet = System.Windows.Forms.DialogResult.Cancel Then
                GoTo ErrHand1
            End If
            f = .FileName

            If f = "" Then
                Exit Sub
            End If
        End With

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        ' From here on, failures show the load error message through ErrHand.
        On Error GoTo ErrHand 'ハンドラを設定


        '一時フォルダにコピー
        sbFile = g_TempFolder & "\Position.PTXT" '一時フォルダに保存する
        ' The chosen file is read through a fixed temp name; any earlier copy there is deleted
        ' first.
        If Dir(sbFile, FileAttribute.Normal) <> "" Then
            Kill(sbFile)
        End If
        FileCopy(f, sbFile)

        '位置リストとデータのメモリを初期化
        lstPos.Items.Clear()
        ' Existing data is discarded only after the copy succeeds. A failure later in parsing
        ' leaves whatever rows were read before it.
        ReDim m_PosData(0)
        m_PosData(0).Initialize()


        '拡張子によって処理を変える
        extension = Path.GetExtension(f)
        ' Strips the leading dot. Option Compare Text makes the comparisons below
        ' case-insensitive, so .prec and .ptxt also match. Any other extension matches neither
        ' branch and leaves the list empty.
        If extension.Length > 0 Then
            extension = extension.Substring(1)
        End If
        If extension = "PREC" Then '旧データVer
            ' PREC data is never kept as the save target, so a later save asks for a new PTXT
            ' name.
            m_FilePath = ""
            hFile = FreeFile()
            FileOpen(hFile, sbFile, OpenMode.Binary, OpenAccess.Read)
            FileClose(hFile)
            FileOpen(hFile, sbFile, OpenMode.Binary, OpenAccess.Read)
            j = 0
            ' Reads fixed-size records until the read position reaches the file length; each
            ' record becomes one list entry.
            While (Loc(hFile) < LOF(hFile))
                ReDim Preserve m_PosData(j)
                m_PosData(j).Initialize()
                FileGet(hFile, oldData)
                With m_PosData(j)
                    .itmname = New String(oldData.itmname)
                    For m = 0 To 1
                        For k = 0 To 8
                            ' Integers are divided by 1000, so a stored 12345 becomes 12.345.
                            .robot(m, k) = oldData.robot(m, k) / mc_CapUnit
                        Next

                        ' 一度軸角度に変換します。
                        If g_RobotKinematic(m, 0) IsNot Nothing Then
                            For k = 0 To 5
                                g_RobotKinematic(m, 0).angle(k) = .robot(m, k)
                            Next
                            ' 変換
                            g_RobotKinematic(m, 0).Cptob()

                            ' Ver.1.0.0.11 或る時から直交座標成分を計算して書き出してました。
                            .rbtpi(m).isp = g_RobotKinematic(m, 0).sp
                            .rbtpi(m).ix = g_RobotKinematic(m, 0).X * mc_CapUnit
                            .rbtpi(m).iy = g_RobotKinematic(m, 0).Y * mc_CapUnit
                            .rbtpi(m).iz = g_RobotKinematic(m, 0).z * mc_CapUnit
                            .rbtpi(m).ia = g_RobotKinematic(m, 0).a
                            .rbtpi(m).ib = g_RobotKinematic(m, 0).b
                            .rbtpi(m).ic = g_RobotKinematic(m, 0).c

                        End If

                        For k = 0 To 5
                            .posi(m, k) = oldData.posi(m, k) / mc_CapUnit
                        Next
                    Next
                    For k = 0 To 14
                        .dev(k) = oldData.dev(k) / mc_CapUnit
                    Next
                    lstPos.Items.Add(m_PosData(j).itmname)
                End With
                j = j + 1
            End While
            FileClose(hFile)
        ElseIf extension = "PTXT" Then '新規
            ' A PTXT file becomes the default target of the next Save As.
            m_FilePath = f

            '位置データファイルをオープン
            fs = New StreamReader(sbFile, System.Text.Encoding.GetEncoding("Shift_JIS"))

            'データを読み込む
            j = 0
            ' Reads line by line to the end of the stream; blank lines are skipped.
            While fs.Peek() <> -1
                ln = fs.ReadLine()
                If ln <> "" Then
                    newdata = Split(ln, vbTab)
                    ' Pads the split fields to 201 slots. A row shorter than the full 92 columns
                    ' then reads padding instead of indexing past the end.
                    ReDim Preserve newdata(200)
                    ' #Axis carries five 0/1 flags in the order robot 0, robot 1, positioner 0,
                    ' positioner 1, device; any value other than "1" counts as off. For example, 1
                    ' 0 1 0 1 turns off robot 1 and positioner 1.
                    If newdata(0) = "#Axis" Then
                        k = 1
                        For i = 0 To 1
                            If newdata(k) = "1" Then
                                axisSTR = True
                            Else
                                axisSTR = False
                            End If
                            m_MoveAxis.robot(i) = axisSTR
                            k = k + 1
                        Next i
                        For i = 0 To 1
                            If newdata(k) = "1" Then
                                axisSTR = True
                            Else
                                axisSTR = False
                            End If
                            m_MoveAxis.posi(i) = axisSTR
                            k = k + 1
                        Next i
                        If newdata(k) = "1" Then
                            axisSTR = True
                        Else
                            axisSTR = False
                        End If
                        m_MoveAxis.dev = axisSTR
                    ElseIf newdata(0) = "#Name" Then
                        ' Data rows are read only after the #Name header. Rows before it, and rows
                        ' whose first column is blank, are ignored.
                        itmFg = True
                    ElseIf itmFg And Trim(newdata(0)) <> "" Then
                        ReDim Preserve m_PosData(j)
                        m_PosData(j).Initialize()
                        k = 0
                        With m_PosData(j)
                            ' Column layout: 0 name; 1 to 22 unit 0 and 23 to 44 unit 1 (7
                            ' Cartesian, 9 robot, 6 positioner each); 45 to 59 devices; 60 to 73
                            ' two name/point/normal groups; 74 to 77 tdm and trch; 78 and 79
                            ' skipped; 80 to 91 search values.
                            .itmname = newdata(k)
                            k = k + 1
                            For i = 0 To 1
                                .rbtpi(i).isp = newdata(k)
                                .rbtpi(i).ix = newdata(k + 1)
                                .rbtpi(i).iy = newdata(k + 2)
                                .rbtpi(i).iz = newdata(k + 3)
                                .rbtpi(i).ia = newdata(k + 4)
                                .rbtpi(i).ib = newdata(k + 5)
                                .rbtpi(i).ic = newdata(k + 6)
                                k = k + 7
                                For m = 0 To 8
                                    .robot(i, m) = newdata(k + m)
                                Next m
                                ' After For m = 0 To 8 the loop variable is 9, so k advances by
                                ' exactly the nine values read; the same holds for 6 below and 15
                                ' after the device loop. For unit 0, k goes 1, 8, 17, 23.
                                k = k + m
                                For m = 0 To 5
                                    .posi(i, m) = newdata(k + m)
                                Next m
                                k = k + m
                            Next i
                            For i = 0 To 14
                                .dev(i) = newdata(k + i)
                            Next i
                            k = k + i


                            For i = 0 To 1
                                .jmkfname(i) = newdata(k)
                                k = k + 1
                                .jmkpos(i).X = CSng(newdata(k))
                                .jmkpos(i).Y = CSng(newdata(k + 1))
                                .jmkpos(i).Z = CSng(newdata(k + 2))
                                .jmknml(i).X = CSng(newdata(k + 3))
                                .jmknml(i).Y = CSng(newdata(k + 4))
                                .jmknml(i).Z = CSng(newdata(k + 5))
                                k = k + 6
                            Next i

                            For i = 0 To 1
                                ' Empty cells, including padded ones from short rows, become 0
                                ' instead of failing conversion; the search columns below do the
                                ' same.
                                If newdata(k) = "" Then
                                    .tdm(i) = 0
                                Else
                                    .tdm(i) = newdata(k)
                                End If
                                If newdata(k + 1) = "" Then
                                    .trch(i) = 0
                                Else
                                    .trch(i) = newdata(k + 1)
                                End If
                                k = k + 2
                            Next i
                            'RB3 の Tdm / Trch 列を読み飛ばす
                            k = k + 2

                            For i = 0 To 1
                                For m = 0 To 1
                                    If newdata(k) = "" Then
                                        .search(i, m).isx = 0
                                    Else
                                        .search(i, m).isx = newdata(k)
                                    End If
                                    If newdata(k + 1) = "" Then
                                        .search(i, m).isy = 0
                                    Else
                                        .search(i, m).isy = newdata(k + 1)
                                    End If
                                    If newdata(k + 2) = "" Then
                                        .search(i, m).isz = 0
                                    Else
                                        .search(i, m).isz = newdata(k + 2)
                                    End If

                                    k = k + 3
                                Next m
                            Next i

                            ' The list item and the array slot are added together, keeping index j
                            ' in step with the list.
                            lstPos.Items.Add(m_PosData(j).itmname)
                        End With 'm_PosData(j)
                        j = j + 1
                    End If
                End If
            End While

            'ファイルクローズ
            fs.Close()

        End If
ErrHand: 'エラーハンドラ
        ' ErrHand is also reached by normal fall-through, and a zero error number skips the
        ' message. FileClose without arguments closes every file opened with FileOpen.
        If Err.Number > 0 Then 'エラー発生？
            FileClose()
            If fs IsNot Nothing Then
                fs.Close()
            End If
            frmMsgBox.Instance.Disp(My.Resources.str9008, MsgBoxStyle.Exclamation, "")
            Err.Clear() 'エラークリア
        End If
ErrHand1:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        ' Runs on every path after the dialog, including cancel.
        enableMenu()

        If fs IsNot Nothing Then
            fs = Nothing
        End If

    End Sub

    Private Sub saveFile()
        Dim i, j, k As Short
        Dim sbFile As String
        Dim str0 As String
        Dim filename As String
        Dim extension As String
        Dim iRet As Short
        Dim str1 As String
        filename = ""

        ' Errors while writing the temp file show the save error through ErrHand.
        On Error GoTo ErrHand 'ハンドラを設定

        '一時ファイルをオープン
        sbFile = g_TempFolder & "\Position.PTXT"
        ' Each save rebuilds the temp file from scratch before any dialog appears.
        If File.Exists(sbFile) Then
            File.Delete(sbFile)
        End If
        Dim fs As StreamWriter = New StreamWriter(sbFile, False, System.Text.Encoding.GetEncoding("Shift_JIS"))


        '軸指定を書き出す
        str0 = "#Axis" & vbTab

        For i = 0 To 1
            If m_MoveAxis.robot(i) Then
                str1 = "1"
            Else
                str1 = "0"
            End If
            str0 = str0 & str1 & vbTab
        Next i
        For i = 0 To 1
            If m_MoveAxis.posi(i) Then
                str1 = "1"
            Else
                str1 = "0"
            End If
            str0 = str0 & str1 & vbTab
        Next i
        If m_MoveAxis.dev Then
            str1 = "1"
        Else
            str1 = "0"
        End If
        str0 = str0 & str1
        ' Writes #Axis with the five flags in the order loadFile reads them; the defaults give 1 1
        ' 1 0 1.
        fs.WriteLine(str0)


        'ヘッダを書き出す
        str0 = "#Name" & vbTab _
                & "RB1 SP" & vbTab & "RB1 X" & vbTab & "RB1 Y" & vbTab & "RB1 Z" & vbTab & "RB1 A" & vbTab & "RB1 B" & vbTab & "RB1 C" & vbTab & _
                  "RB1 1" & vbTab & "RB1 2" & vbTab & "RB1 3" & vbTab & "RB1 4" & vbTab & "RB1 5" & vbTab & "RB1 6" & vbTab & "RB1 R" & vbTab & "RB1 S" & vbTab & "RB1 T" & vbTab & "RB1 U" & vbTab & "RB1 V" & vbTab & "RB1 W" & vbTab & "RB1 J" & vbTab & "RB1 K" & vbTab & "RB1 L" & vbTab & _
                "RB2 SP" & vbTab & "RB2 X" & vbTab & "RB2 Y" & vbTab & "RB2 Z" & vbTab & "RB2 A" & vbTab & "RB2 B" & vbTab & "RB2 C" & vbTab & _
                  "RB2 1" & vbTab & "RB2 2" & vbTab & "RB2 3" & vbTab & "RB2 4" & vbTab & "RB2 5" & vbTab & "RB2 6" & vbTab & "RB2 R" & vbTab & "RB2 S" & vbTab & "RB2 T" & vbTab & "RB2 U" & vbTab & "RB2 V" & vbTab & "RB1 W" & vbTab & "RB2 J" & vbTab & "RB2 K" & vbTab & "RB1 L"
        str0 = str0 & vbTab & "DEV1" & vbTab & "DEV2" & vbTab & "DEV3" & vbTab & "DEV4" & vbTab & "DEV5" & vbTab & "DEV6" & vbTab & "DEV7" & vbTab & "DEV8" & vbTab & "DEV9" & vbTab & "DEV10" & vbTab & "DEV11" & vbTab & "DEV12" & vbTab & "DEV13" & vbTab & "DEV14" & vbTab & "DEV15" _
                    & vbTab & "J1 FRAME" & vbTab & "J1 PX" & vbTab & "J1 PY" & vbTab & "J1 PZ" & vbTab & "J1 NX" & vbTab & "J1 NY" & vbTab & "J1 NZ" _
                    & vbTab & "J2 FRAME" & vbTab & "J2 PX" & vbTab & "J2 PY" & vbTab & "J2 PZ" & vbTab & "J2 NX" & vbTab & "J2 NY" & vbTab & "J2 NZ" _
                    & vbTab & "RB1 Tdm" & vbTab & "RB1 Trch" & vbTab & "RB2 Tdm" & vbTab & "RB2 Trch" & vbTab & "RB3 Tdm" & vbTab & "RB3 Trch"

        str0 = str0 & vbTab & "RB1 S1X" & vbTab & "RB1 S1Y" & vbTab & "RB1 S1Z" & vbTab & "RB1 S2X" & vbTab & "RB1 S2Y" & vbTab & "RB1 S2Z" & vbTab & "RB2 S1X" & vbTab & "RB2 S1Y" & vbTab & "RB2 S1Z" & vbTab & "RB2 S2X" & vbTab & "RB2 S2Y" & vbTab & "RB2 S2Z"

        ' The header has 92 tab-separated columns, matching each data row. It starts with #Name,
        ' which loadFile treats as the marker after which rows are data.
        fs.WriteLine(str0)

        'データを書き出す
        For j = 0 To UBound(m_PosData)
            With m_PosData(j)
                str0 = .itmname
                For i = 0 To 1
                    str0 = str0 & vbTab & .rbtpi(i).isp & vbTab & .rbtpi(i).ix & vbTab & .rbtpi(i).iy & vbTab & .rbtpi(i).iz & vbTab & .rbtpi(i).ia & vbTab & .rbtpi(i).ib & vbTab & .rbtpi(i).ic
                    For k = 0 To 8
                        str0 = str0 & vbTab & .robot(i, k)
                    Next k
                    For k = 0 To 5
                        str0 = str0 & vbTab & .posi(i, k)
                    Next k
                Next i
                For i = 0 To 14
                    str0 = str0 & vbTab & .dev(i)
                Next i


                For i = 0 To 1
                    str0 = str0 & vbTab & .jmkfname(i) & vbTab & .jmkpos(i).X & vbTab & .jmkpos(i).Y & vbTab & .jmkpos(i).Z & vbTab & .jmknml(i).X & vbTab & .jmknml(i).Y & vbTab & .jmknml(i).Z
                Next

                For i = 0 To 1
                    str0 = str0 & vbTab & .tdm(i) & vbTab & .trch(i)
                Next

                ' Two empty columns fill RB3 Tdm and RB3 Trch, matching the two columns loadFile
                ' skips.
                str0 = str0 & vbTab & vbTab

                For i = 0 To 1
                    str0 = str0 & vbTab & .search(i, 0).isx & vbTab & .search(i, 0).isy & vbTab & .search(i, 0).isz
                    str0 = str0 & vbTab & .search(i, 1).isx & vbTab & .search(i, 1).isy & vbTab & .search(i, 1).isz
                Next
                fs.WriteLine(str0)
            End With
        Next j

        'ファイルクローズ
        fs.Close()

        'ファイル名取得
        On Error GoTo ErrHand1
        ' The user picks a target only after the file is written. Cancelling goes to ErrHand1 and
        ' leaves m_FilePath unchanged.
        With cdgPosSave
            .OverwritePrompt = True
            If m_FilePath = "" Then
                ' Without a previous PTXT path, the proposed name is Position.PTXT.
                .FileName = Path.GetFileName(g_TempFolder & "\Position.PTXT")
            Else
                .FileName = Path.GetFileName(m_FilePath)
            End If
            extension = "PTXT"
            .Filter = "(*." & extension & ")|*." & extension

            iRet = .ShowDialog()

            If iRet = System.Windows.Forms.DialogResult.Cancel Then
                GoTo ErrHand1
            End If
            filename = .FileName
        End With

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()


        On Error GoTo ErrHand
        ' Replaces any existing file at the chosen name; OverwritePrompt has already asked the
        ' user.
        File.Copy(sbFile, filename, True)
        ' Later saves propose this name.
        m_FilePath = filename


ErrHand: 'エラーハンドラ
        ' As in loadFile, a zero error number means normal completion and skips the message.
        If Err.Number > 0 Then 'エラー発生？
            If fs IsNot Nothing Then
                fs.Close()
            End If
            frmMsgBox.Instance.Disp(My.Resources.str9009, MsgBoxStyle.Exclamation, "")
            Err.Clear() 'エラークリア
        End If
ErrHand1:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        fs = Nothing
    End Sub

    Public Sub mnSubPoint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _mnSubPoint_0.Click, _mnSubPoint_1.Click, _mnSubPoint_3.Click, _mnSubPoint_4.Click, _mnSubPoint_5.Click, _mnSubPoint_7.Click, _mnSubPoint_9.Click
        ' The index is parsed from the control name, as in mnSubFile_Click; separator indices
        ' never arrive here.
        Dim index As Short = Short.Parse(DirectCast(eventSender, System.Windows.Forms.ToolStripMenuItem).Name.Substring("_mnSubPoint_".Length))


        Select Case index
            Case 0 '追加
                insertPos()
                ' Item 0 inserts at the selected row and item 1 after it. With item 5 checked,
                ' each new point asks for a name at once.
                If mnSubPoint(5).Checked Then
                    Dim bNew As Boolean = True
                    renamePos(bNew)
                End If
            Case 1 '挿入
                appendPos()
                If mnSubPoint(5).Checked Then
                    Dim bNew As Boolean = True
                    renamePos(bNew)
                End If
            Case 2 '-

            Case 3 '修正
                modifyPos()
            Case 4 '名前変更
                Dim bNew As Boolean = False
                Call renamePos(bNew)
            Case 5 '入力
                ' Item 5 is only a toggle, read by the add cases above.
                mnSubPoint(index).Checked = Not mnSubPoint(index).Checked
            Case 6 '-

            Case 7 '削除
                deletePos()
            Case 8 '-

            Case 9 '軸指定
                ' Item 9 only opens the axis submenu, so nothing is refreshed.
                Exit Sub

        End Select


        '画面更新
        enableMenu()

        If frmView.Instance.Visible = True Then
            frmView.Instance.Activate()
        End If
    End Sub

    Private Sub tlbPos_BtnClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _tlbPos_Btn1.Click, _tlbPos_Btn2.Click, _tlbPos_Btn3.Click, _tlbPos_Btn4.Click, _tlbPos_Btn5.Click
        Dim bUp As Boolean
        ' Button 1 appends after the selection, 2 modifies, 3 deletes, and 4 and 5 move the
        ' selected row up or down.
        If eventSender Is _tlbPos_Btn1 Then
            Call mnSubPoint_Click(mnSubPoint(1), New System.EventArgs())
        ElseIf eventSender Is _tlbPos_Btn2 Then
            Call mnSubPoint_Click(mnSubPoint(3), New System.EventArgs())
        ElseIf eventSender Is _tlbPos_Btn3 Then
            Call mnSubPoint_Click(mnSubPoint(7), New System.EventArgs())
        ElseIf eventSender Is _tlbPos_Btn4 Then
            bUp = True
            MoveUpDown(bUp)
        ElseIf eventSender Is _tlbPos_Btn5 Then
            bUp = False
            MoveUpDown(bUp)
        End If
    End Sub


    '画面状態を設定する
    Private Sub enableMenu()
        Dim bEnable As Boolean
        Dim i As Short

        ' Skipped during a rename or a move; renamePos and MoveUpDown call enableMenu again after
        ' clearing the flag.
        If m_bEdit Then
            'ファイルを操作しているときは何もしない
            Exit Sub
        End If

        ' Clear and Save As need a non-empty list.
        If lstPos.Items.Count > 0 Then
            bEnable = True
        Else
            bEnable = False
        End If
        mnSubFile(0).Enabled = bEnable
        mnSubFile(3).Enabled = bEnable

        _tlbPos_Btn2.Enabled = bEnable

        '選択項目に数字の開始文字列があればフラッグON
        bEnable = False
        For i = 0 To lstPos.Items.Count - 1
            If lstPos.GetSelected(i) And IsNumeric(VB.Left(m_PosData(i).itmname, 4)) Then
                bEnable = True
                Exit For
            End If
        Next
        ' Appending needs at most one selected row, so it also works on an empty list, where
        ' appendPos writes slot 0.
        If (lstPos.SelectedItems.Count <= 1) And (lstPos.SelectedIndex >= -1) Then
            bEnable = True
        Else
            bEnable = False
        End If
        mnSubPoint(1).Enabled = bEnable
        _tlbPos_Btn1.Enabled = bEnable

        '単一選択ならば
        If (lstPos.SelectedItems.Count = 1) And (lstPos.SelectedIndex >= 0) Then
            'フラッグON
            bEnable = True
        Else
            bEnable = False
        End If
        ' Commands that act on a single row need exactly one selection.
        mnSubPoint(0).Enabled = bEnable
        mnSubPoint(3).Enabled = bEnable
        mnSubPoint(4).Enabled = bEnable
        mnSubPoint(5).Enabled = bEnable
        mnSubPoint(7).Enabled = bEnable
        _tlbPos_Btn2.Enabled = bEnable
        _tlbPos_Btn3.Enabled = bEnable

        '単一選択でインデックスが０より大
        If (lstPos.SelectedItems.Count = 1) And (lstPos.SelectedIndex > 0) Then
            'フラッグON
            bEnable = True
        Else
            bEnable = False
        End If
        ' Up needs a row above and down a row below. With 4 rows, row 0 can only go down and row 3
        ' only up.
        _tlbPos_Btn4.Enabled = bEnable

        '単一選択でインデックスが０以上かつ最後の要素より小
        If (lstPos.SelectedItems.Count = 1) And (lstPos.SelectedIndex >= 0) And (lstPos.SelectedIndex < (lstPos.Items.Count - 1)) Then
            'フラッグON
            bEnable = True
        Else
            bEnable = False
        End If
        _tlbPos_Btn5.Enabled = bEnable

        'サブメニュー
        For i = 0 To 1
            ' The checks mirror m_MoveAxis, so they stay correct after a file load changes the
            ' flags.
            mnSub2Axis(i).Checked = m_MoveAxis.robot(i)
        Next i
        mnSub2Axis(2).Checked = m_MoveAxis.posi(0)
        mnSub2Axis(3).Checked = m_MoveAxis.dev
    End Sub

    'カーソル示す位置に追加（挿入）する
    Private Sub insertPos()
        Dim idx As Short
        Dim i As Short

        ' Grows the array by one at the end, then shifts rows from the selection onward back one
        ' place. With 3 rows and row 1 selected, slot 3 receives row 2 and slot 2 receives row 1.
        ' Slot 1 then gets the new capture.
        idx = lstPos.Items.Count
        ReDim Preserve m_PosData(idx)
        m_PosData(idx).Initialize()

        '現在カーソル示す位置のデータをひとつずつ後ろへずらす
        For i = idx - 1 To lstPos.SelectedIndex Step -1
            m_PosData(i + 1).DeepCopyFrom(m_PosData(i))
        Next i

        '現在カーソル示す位置にコントローラの位置データを取り込む
        idx = lstPos.SelectedIndex
        With m_PosData(idx)
            '日付を設定
            .itmname = Format(Now, "MM/dd HH:mm:ss")
        End With
        ' setPosData renews the timestamp name and reads every current position.
        setPosData(idx)

        '位置リストに追加
        lstPos.Items.Insert(idx, m_PosData(idx).itmname)

        '新しく追加した位置を選択状態にする
        lstPos.ClearSelected()
        ' Setting SelectedIndex raises SelectedIndexChanged, which replays only when the arrow-key
        ' flag is set.
        lstPos.SelectedIndex = idx
        selectIndex()
    End Sub

    '末尾へ追加する
    Private Sub appendPos()
        Dim idx As Short
        Dim i As Short

        ' With 3 rows and row 1 selected, slot 2 moves to 3 and the new point lands at 2. On an
        ' empty list, SelectedIndex is -1, the shift loop runs from -1 down to 0 and does nothing,
        ' and the point goes to slot 0.
        idx = lstPos.Items.Count
        ReDim Preserve m_PosData(idx)
        m_PosData(idx).Initialize()

        '現在カーソル示す位置のひとつ後のデータをひとつずつ後ろへずらす
        For i = idx - 1 To lstPos.SelectedIndex + 1 Step -1
            m_PosData(i + 1).DeepCopyFrom(m_PosData(i))
        Next i

        '現在カーソル示す位置のひとつ後にコントローラの位置データを取り込む
        If idx = 0 Then
            idx = 0
        Else
            idx = lstPos.SelectedIndex + 1
        End If
        With m_PosData(idx)
            '日付を設定
            .itmname = Format(Now, "MM/dd HH:mm:ss")
        End With
        setPosData(idx)

        '位置リストに追加
        lstPos.Items.Insert(idx, m_PosData(idx).itmname)

        '新しく追加した位置を選択状態にする
        lstPos.ClearSelected()
        lstPos.SelectedIndex = idx
        selectIndex()
    End Sub

    '現在の位置を上書きする
    Private Sub modifyPos()
        Dim idx As Short
        idx = lstPos.SelectedIndex
        ' Overwrites the selected slot with current positions. If its name is a timestamp,
        ' setPosData renews it, hence the list text update.
        setPosData(idx)

        '位置リストの制御選択(SelectedIndexChanged)で位置データを復元するので置換
        RemoveHandler lstPos.SelectedIndexChanged, AddressOf lstPos_SelectedIndexChanged
        lstPos.Items.Item(idx) = m_PosData(idx).itmname
        AddHandler lstPos.SelectedIndexChanged, AddressOf lstPos_SelectedIndexChanged
    End Sub

    '項目名を変更する
    Private Sub renamePos(ByRef bNew As Boolean)
        Dim idx As Short
        Dim frm As frmName
        Dim str As String
        Dim bytes() As Byte
        ' Blocks enableMenu until the dialog has closed and the name has been applied.
        m_bEdit = True
        idx = lstPos.SelectedIndex
        frm = New frmName
        ' A new point starts with an empty prompt; a rename starts from the current text.
        If bNew Then
            frm.InpName = ""
        Else
            frm.InpName = lstPos.Items(idx)
        End If
        frm.Text = My.Resources.str6460
        frm.ShowDialog()
        str = frm.InpName
        frm.Dispose()
        ' An empty answer keeps the old name.
        If str <> "" Then
            If Threading.Thread.CurrentThread.CurrentCulture.IetfLanguageTag = "ja-JP" Then
                bytes = System.Text.Encoding.Default.GetBytes(str)
            ElseIf Threading.Thread.CurrentThread.CurrentCulture.IetfLanguageTag = "zh-CN" Then
                bytes = System.Text.Encoding.GetEncoding("gb2312").GetBytes(str)
            Else
                bytes = System.Text.Encoding.Default.GetBytes(str)
            End If
            ' Accepts names of at most 24 bytes in the encoding chosen by culture, the length of
            ' OldPosData's name field. With two bytes per character, 12 characters pass and 13 are
            ' dropped without notice.
            If UBound(bytes) + 1 < 25 Then
                lstPos.Items.Item(idx) = str
                m_PosData(idx).itmname = str
            End If
        End If
        frm = Nothing
        m_bEdit = False
        enableMenu()
    End Sub

    '削除
    Private Sub deletePos()
        Dim idx As Short
        Dim i As Short


        idx = lstPos.SelectedIndex

        ' Shifts later rows down one and trims the last slot. With a single row, the array is left
        ' at one slot so it never becomes empty.
        If lstPos.Items.Count > 1 Then
            For i = idx + 1 To lstPos.Items.Count - 1
                m_PosData(i - 1) = m_PosData(i)
            Next i
            ReDim Preserve m_PosData(lstPos.Items.Count - 2)
        End If
        lstPos.Items.RemoveAt(idx)

        '新しく追加した位置を選択状態にする
        If idx > lstPos.Items.Count - 1 Then idx = lstPos.Items.Count - 1
        ' idx was clamped to the new last row, so deleting row 2 of 3 selects row 1; an emptied
        ' list gives -1 and no selection.
        If idx >= 0 Then
            lstPos.ClearSelected()
            lstPos.SelectedIndex = idx
        End If
        If idx >= 0 Then
            selectIndex()
        End If
    End Sub

    '選択された項目を選択状態にする
    Private Sub selectIndex()
        Dim i As Short
        Dim flg As Boolean

        ' Finds the row equal to SelectedIndex and marks it selected.
        For i = 0 To lstPos.Items.Count - 1
            If i = lstPos.SelectedIndex Then
                flg = True
                Exit For
            Else
                flg = False
            End If
        Next
        lstPos.SetSelected(i, flg)

    End Sub

    ''' <summary>
    ''' Fills slot idx from the global robot, positioner, device and search arrays, whatever
    ''' m_MoveAxis says. The robot Cartesian part is recomputed through the kinematic object.
    ''' </summary>
    Private Sub setPosData(ByRef idx As Short)
        Dim i, k As Short

        With m_PosData(idx)

            '日付の形式ならば、ここでも日付で上書き（項目リストを書き換えた場合、SelectedIndexChanged が発生しない？）
            If isDateTime(.itmname) Then
                ' Names that still look like a timestamp are renewed; names chosen by the user are
                ' kept.
                .itmname = Format(Now, "MM/dd HH:mm:ss")
            End If
            'ロボット現在位置を設定
            For i = 0 To 1
                For k = 0 To 8
                    .robot(i, k) = g_RobotPosition(i, k)
                Next

                ' 直交座標成分を計算してモデルに格納 * Ver.1.0.0.11追加
                If g_RobotKinematic(i, 0) IsNot Nothing Then
                    ' Feeds the first six values to the kinematic object and calls Cptob. X, Y and
                    ' Z are then stored times 1000, and sp, a, b and c unchanged; for example, X =
                    ' 0.25 is stored as 250.
                    For k = 0 To 5
                        g_RobotKinematic(i, 0).angle(k) = g_RobotPosition(i, k)
                    Next
                    g_RobotKinematic(i, 0).Cptob()

                    .rbtpi(i).isp = g_RobotKinematic(i, 0).sp
                    .rbtpi(i).ix = g_RobotKinematic(i, 0).X * mc_CapUnit
                    .rbtpi(i).iy = g_RobotKinematic(i, 0).Y * mc_CapUnit
                    .rbtpi(i).iz = g_RobotKinematic(i, 0).z * mc_CapUnit

                    .rbtpi(i).ia = g_RobotKinematic(i, 0).a
                    .rbtpi(i).ib = g_RobotKinematic(i, 0).b
                    .rbtpi(i).ic = g_RobotKinematic(i, 0).c
                Else
                    ' Without a kinematic object, the Cartesian record is zeroed, and replay then
                    ' uses the raw robot values.
                    .rbtpi(i).isp = 0
                    .rbtpi(i).ix = 0
                    .rbtpi(i).iy = 0
                    .rbtpi(i).iz = 0
                    .rbtpi(i).ia = 0
                    .rbtpi(i).ib = 0
                    .rbtpi(i).ic = 0
                End If

            Next
            'ポジショナー現在位置を設定
            For i = 0 To 1
                For k = 0 To 5
                    .posi(i, k) = g_PositionerPosition(i, k)
                Next
            Next
            'デバイス現在位置を設定
            For i = 0 To 14
                .dev(i) = g_DevicePosition(i)
            Next
            '探査位置を設定
            For i = 0 To 1
                For k = 0 To 1
                    .search(i, k).isx = g_Search(i, k).isx
                    .search(i, k).isy = g_Search(i, k).isy
                    .search(i, k).isz = g_Search(i, k).isz
                Next k
            Next i
        End With
    End Sub

    ''' <summary>
    ''' Writes slot idx back into the globals for the groups enabled in m_MoveAxis, and always
    ''' writes the search values. With bSend True, it then drives frmView and both g_CommRemote
    ''' entries.
    ''' </summary>
    Private Function getPosData(ByRef idx As Short, ByRef bSend As Boolean) As Boolean
        Dim i, k As Short

        ' Disabled while writing and sending, so the list cannot change selection midway.
        lstPos.Enabled = False

        With m_PosData(idx)
            For i = 0 To 1
                If m_MoveAxis.robot(i) Then
                    If g_RobotKinematic(i, 0) IsNot Nothing Then
                        g_RobotKinematic(i, 0).sp = .rbtpi(i).isp
                        ' The division by mc_CapUnit undoes the scaling that setPosData
                        ' applies to X/Y/Z.
                        g_RobotKinematic(i, 0).X = .rbtpi(i).ix / mc_CapUnit
                        g_RobotKinematic(i, 0).Y = .rbtpi(i).iy / mc_CapUnit
                        g_RobotKinematic(i, 0).z = .rbtpi(i).iz / mc_CapUnit
                        g_RobotKinematic(i, 0).a = .rbtpi(i).ia
                        g_RobotKinematic(i, 0).b = .rbtpi(i).ib
                        g_RobotKinematic(i, 0).c = .rbtpi(i).ic
                        ' 必要な場合の処理
                        If g_RobotKinematic(i, 0).Cbtop(True) Then
                            ' 変換OKならば
                            '角度取得
                            For k = 0 To 5
                                'XYZ UVW取得
                                g_RobotPosition(i, k) = g_RobotKinematic(i, 0).angle(k)
                            Next
                            '追従量取得
                            For k = 6 To 8
                                ' On success, the first six values come from the kinematic object
                                ' and values 6 to 8 are taken as stored.
                                g_RobotPosition(i, k) = .robot(i, k)
                            Next
                        Else
                            ' On failure, the stored first six values are used as they are. Values
                            ' 6 to 8 absorb the gap between the stored Cartesian point and the one
                            ' those values give: robot(i,6) = 5, ix = 1200 and a recomputed X of
                            ' 1.19 give 5 + 1200 - 1190 = 15.
                            frmMsgBox.Instance.Disp(My.Resources.str9450 + ":R" + CStr(i + 1), MsgBoxStyle.Exclamation, "", False) '動作可能範囲外です
                            '角度・追従量取得
                            For k = 0 To 5
                                'XYZ UVW取得
                                g_RobotPosition(i, k) = .robot(i, k)
                            Next

                            '軸角度に変換します。
                            For k = 0 To 5
                                g_RobotKinematic(i, 0).angle(k) = .robot(i, k)
                            Next
                            ' 変換
                            g_RobotKinematic(i, 0).Cptob()

                            '追従量取得
                            g_RobotPosition(i, 6) = CSng(.robot(i, 6) + .rbtpi(i).ix - (g_RobotKinematic(i, 0).X * mc_CapUnit))
                            g_RobotPosition(i, 7) = CSng(.robot(i, 7) + .rbtpi(i).iy - (g_RobotKinematic(i, 0).Y * mc_CapUnit))
                            g_RobotPosition(i, 8) = CSng(.robot(i, 8) + .rbtpi(i).iz - (g_RobotKinematic(i, 0).z * mc_CapUnit))
                        End If
                    Else
                        ' Without a kinematic object, all nine stored values are written directly.
                        For k = 0 To 8
                            g_RobotPosition(i, k) = .robot(i, k)
                        Next
                    End If '<ﾛﾎﾞｯﾄキネマが設定されている？
                End If '<動作を選択
            Next
            For i = 0 To 1
                If m_MoveAxis.posi(i) Then
                    For k = 0 To 5
                        g_PositionerPosition(i, k) = .posi(i, k)
                    Next
                End If
            Next
            For i = 0 To 14
                ' One flag governs all 15 device values.
                If m_MoveAxis.dev Then
                    g_DevicePosition(i) = .dev(i)
                End If
            Next
            '探査位置を設定
            For i = 0 To 1
                For k = 0 To 1
                    ' Search values are restored whatever m_MoveAxis holds.
                    g_Search(i, k).isx = .search(i, k).isx
                    g_Search(i, k).isy = .search(i, k).isy
                    g_Search(i, k).isz = .search(i, k).isz
                Next k
            Next i
        End With

        ' Only the replay paths pass True. The view is animated first, then SendMyPosition and
        ' GetRobotPosition(True) run on g_CommRemote 0 and 1.
        If bSend Then
            ' 位置送信
            frmView.Instance.animationExe(True, True)
            For i = 0 To 1
                g_CommRemote(i).SendMyPosition()
                g_CommRemote(i).GetRobotPosition(True)
            Next i
        End If

        lstPos.Enabled = True
    End Function

    '上下移動
    Private Sub MoveUpDown(ByRef bUp As Boolean)
        Dim idx As Short
        Dim BufPosData As PosData

        ' Swaps the selected slot and its list text with the neighbour, and moves the selection
        ' along. For idx 2 moving up, rows 1 and 2 trade places and row 1 becomes selected.
        m_bEdit = True

        BufPosData.Initialize()

        idx = lstPos.SelectedIndex

        ' Plain assignment copies the structure, so BufPosData keeps the selected row's members
        ' while the slot is overwritten.
        BufPosData = m_PosData(idx)

        If bUp Then 'up
            'インデックスが最初の要素なら、何もせずにMSB800
            If idx = 0 Then Exit Sub
            '位置リストの制御選択(SelectedIndexChanged)で位置データを復元するので置換
            m_PosData(idx) = m_PosData(idx - 1)
            lstPos.Items.Item(idx) = lstPos.Items.Item(idx - 1)
            m_PosData(idx - 1) = BufPosData
            lstPos.Items.Item(idx - 1) = BufPosData.itmname
            lstPos.ClearSelected()
            lstPos.SelectedIndex = idx - 1
        Else 'down
            'インデックスが最後の要素なら、何もせずにMSB800
            If idx = lstPos.Items.Count - 1 Then Exit Sub
            '位置リストの制御選択(SelectedIndexChanged)で位置データを復元するので置換
            m_PosData(idx) = m_PosData(idx + 1)
            lstPos.Items.Item(idx) = lstPos.Items.Item(idx + 1)
            m_PosData(idx + 1) = BufPosData
            lstPos.Items.Item(idx + 1) = BufPosData.itmname
            lstPos.ClearSelected()
            lstPos.SelectedIndex = idx + 1
        End If

        m_bEdit = False

        enableMenu()

    End Sub

    '軸指定
    Public Sub mnSub2Axis_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _mnSub2Axis_0.Click, _mnSub2Axis_1.Click, _mnSub2Axis_2.Click, _mnSub2Axis_3.Click
        Dim index As Short = Short.Parse(DirectCast(eventSender, System.Windows.Forms.ToolStripMenuItem).Name.Substring("_mnSub2Axis_".Length))
        ' The check is toggled first and then copied into m_MoveAxis. Indices 0 and 1 map to the
        ' robots, 2 to positioner 0 and 3 to the devices.
        mnSub2Axis(index).Checked = Not mnSub2Axis(index).Checked
        Select Case index
            Case 0, 1 'ロボット
                m_MoveAxis.robot(index) = mnSub2Axis(index).Checked
            Case 2 'ポジショナ
                m_MoveAxis.posi(0) = mnSub2Axis(index).Checked
            Case 3 'デバイス
                m_MoveAxis.dev = mnSub2Axis(index).Checked
        End Select


        '画面更新
        enableMenu()

        If frmView.Instance.Visible = True Then
            frmView.Instance.Activate()
        End If

    End Sub


    Private Sub frmRecorder2_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        TopMost = False
    End Sub


End Class
