' Keeps a single recorder window that stores named snapshots of robot, positioner, device and
' search values, showing the names in lstPos while m_PosData holds the data at the same index.
' setPosData copies the current global positions into an entry; getPosData copies an entry back
' into those globals for the groups enabled in m_MoveAxis and can send them out. Entries come from
' binary PREC files or tab-separated Shift_JIS PTXT files, and are saved as PTXT through a copy in
' g_TempFolder. Menu items, toolbar buttons and arrow keys all route into these methods, and
' enableMenu recomputes which items are available after most actions. Text compare mode makes
' every string "=" here case-insensitive, so "ptxt", "#axis" or "job" match their upper-case
' literals.
Option Compare Text

Imports System.IO
Imports System.Text
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Text.RegularExpressions
Imports System.Windows.Forms


Partial Public Class frmRecorder
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Backing field for Instance; replaced with a new form once the old one has been disposed.
    ''' </summary>
    Private Shared _instance As frmRecorder
    ''' <summary>
    ''' Scale between kinematic coordinates and stored values: rbtpi X/Y/Z hold the kinematic X/Y/Z
    ''' times 1000, and PREC integers are divided by it, so a kinematic X of 1.5 is stored as 1500.
    ''' </summary>
    Private Const mc_CapUnit As Short = 1000
    ''' <summary>
    ''' True while renamePos or MoveUpDown runs; enableMenu returns at once while it is set, so menu
    ''' states are left untouched during those edits.
    ''' </summary>
    Private m_bEdit As Boolean

    ''' <summary>
    ''' Creates the form lazily. CreateControlArrays must run right after construction because the
    ''' menu arrays are empty until it does. A closed, disposed form is replaced by a fresh one with
    ''' an empty list.
    ''' </summary>
    Public Shared ReadOnly Property Instance As frmRecorder
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmRecorder()
                _instance.CreateControlArrays()
            End If
            Return _instance
        End Get
    End Property
    Public Property JsonFileName As String
    ' アクセス基本宣言
    Public ReadOnly Property GetPtxtFile As String
        Get
            ' Empty after New or a PREC load; set to the chosen path after a PTXT load or a
            ' completed save.
            Return m_FilePath
        End Get
    End Property

    ' フォーム内 宣言  ---------------------------------------------------------------------------------------
    Structure PosData
        ''' <summary>
        ''' One recorded entry. Array fields are indexed by robot or positioner 0/1; the
        ''' VBFixedArray attributes do not allocate anything, so Initialize must run before any
        ''' field is read or written.
        ''' </summary>
        Public itmname As String
        <VBFixedArray(1)> Public rbtpi() As Positi
        ''' <summary>
        ''' Nine axis values per robot; getPosData feeds entries 0–5 to the kinematic solver and
        ''' uses 6–8 directly or as an offset.
        ''' </summary>
        <VBFixedArray(1, 8)> Public robot(,) As Single
        <VBFixedArray(1, 5)> Public posi(,) As Single    ' ﾎﾟｼﾞｼｮﾅｰ曲率位置
        <VBFixedArray(14)> Public dev() As Single        ' ﾛｰﾀﾞｰA軸、B軸
        <VBFixedArray(1)> Public jmkfname() As String    ' Job内自動溶接制御でコメントされたﾒｲﾝ点群Job名
        <VBFixedArray(1)> Public jmkpos() As devDept.Geometry.Vector3D   ' Job内自動溶接制御でコメントされたﾒｲﾝ点座標
        <VBFixedArray(1)> Public jmknml() As devDept.Geometry.Vector3D   ' Job内自動溶接制御でコメントされたﾒｲﾝ点法線
        <VBFixedArray(1)> Public tdm() As Byte            ' Job内自動溶接制御でメインの倣い制御方法
        <VBFixedArray(1)> Public trch() As Byte           ' Job内自動溶接制御でRefrequencyの下位のチャンネル
        ''' <summary>
        ''' Indexed (robot, slot); each slot has integer X/Y/Z parts copied to and from g_Search.
        ''' </summary>
        <VBFixedArray(1, 1)> Public search(,) As SearchInfo    ' センサ機能を使用したか
        ''' <summary>
        ''' Allocates every array at its fixed size. Calling it again on an entry replaces the
        ''' arrays, discarding their values.
        ''' </summary>
        Public Sub Initialize()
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

            ' ﾒｲﾝ点群Job内自動溶接制御でコメントされた座標を、初期化する
            For i As Int32 = 0 To 1

                ' Puts a zero vector in every slot, so the fields are not Nothing when loadFile
                ' assigns X, Y and Z or CrtPtxtText reads them.
                Me.jmkpos(i) = New devDept.Geometry.Vector3D(0, 0, 0)
                Me.jmknml(i) = New devDept.Geometry.Vector3D(0, 0, 0)


            Next
        End Sub

        ''' <summary>
        ''' Copies element by element into this entry's own arrays, so the target must already be
        ''' initialized. Plain structure assignment copies only the array references and would leave
        ''' both entries sharing the same arrays; insertPos and appendPos rely on this copy when
        ''' they shift entries.
        ''' </summary>
        Public Sub DeepCopyFrom(ByVal source As frmRecorder.PosData)
            Me.itmname = source.itmname

            For i As Int32 = 0 To 1

                Me.rbtpi(i) = source.rbtpi(i)

                For j As Int32 = 0 To 8
                    Me.robot(i, j) = source.robot(i, j)
                Next
                For j As Int32 = 0 To 5
                    Me.posi(i, j) = source.posi(i, j)
                Next
                For j As Int32 = 0 To 14
                    Me.dev(j) = source.dev(j)
                Next
                Me.jmkfname(i) = source.jmkfname(i)
                Me.jmkpos(i) = source.jmkpos(i)
                Me.jmknml(i) = source.jmknml(i)
                Me.tdm(i) = source.tdm(i)
                Me.trch(i) = source.trch(i)

                For j As Int32 = 0 To 1
                    Me.search(i, j) = source.search(i, j)
                Next
            Next

        End Sub

    End Structure

    ''' <summary>
    ''' One element per lstPos item at the same index. After New, or a load that found no rows, it
    ''' still holds one initialized element while the list is empty.
    ''' </summary>
    Public m_PosData() As PosData
    ''' <summary>
    ''' Chooses which groups getPosData writes back to the globals; it is also written to and read
    ''' from the "#Axis" line of PTXT files.
    ''' </summary>
    Private m_MoveAxis As MoveAxis
    ''' <summary>
    ''' Also used as the default name in the save dialog; when empty the dialog proposes
    ''' Position.PTXT.
    ''' </summary>
    Private m_FilePath As String   ' 読込み完了後に設定
    Private m_WinWidth As Int32
    ''' <summary>
    ''' Set by lstPos_KeyDown for an unmodified Up/Down, so the next SelectedIndexChanged applies
    ''' and sends the new entry; cleared after that use and when the form is activated.
    ''' </summary>
    Private m_bKeyUpDown As Boolean ' Key Up/Down
    ''' <summary>
    ''' Toggled by point menu item 11; when True, getPosData applies only entries whose names pass
    ''' its label checks.
    ''' </summary>
    Private m_isIgnoreLbl As Boolean = False
    ' 移動軸
    Private Structure MoveAxis
        ' 移動軸
        <VBFixedArray(1)> Public robot() As Boolean
        ''' <summary>
        ''' Indexed by positioner 0/1; only index 0 has a menu item, index 1 changes only through
        ''' InitList or a PTXT "#Axis" line.
        ''' </summary>
        <VBFixedArray(1)> Public posi() As Boolean
        Public dev As Boolean
        ''' <summary>
        ''' Must run before the arrays are used; frmRecorder_Load calls it first.
        ''' </summary>
        Public Sub Initialize()
            ReDim robot(1)
            ReDim posi(1)

        End Sub
    End Structure
    ''' <summary>
    ''' Cartesian pose of one robot: sp byte, X/Y/Z scaled by mc_CapUnit, and A/B/C angles as the
    ''' solver gives them.
    ''' </summary>
    Public Structure Positi

        Public isp As Byte
        Public ix As Single
        Public iy As Single
        Public iz As Single

        Public ia As Single
        Public ib As Single
        Public ic As Single


    End Structure
    ''' <summary>
    ''' Three integer components of one search slot.
    ''' </summary>
    Public Structure SearchInfo
        Public isx As Integer
        Public isy As Integer
        Public isz As Integer

    End Structure

    ''' <summary>
    ''' Record layout of the older binary PREC format read by FileGet: a 24-character name followed
    ''' by integer arrays of the sizes given in the attributes, all values scaled by mc_CapUnit.
    ''' </summary>
    Private Structure OldPosData
        <VBFixedString(24), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=24)> Dim itmname() As Char
        <VBFixedArray(1, 8)> Dim robot(,) As Integer
        <VBFixedArray(1, 5)> Dim posi(,) As Integer    ' ﾎﾟｼﾞｼｮﾅｰ曲率位置
        <VBFixedArray(14)> Dim dev() As Integer        ' ﾛｰﾀﾞｰA軸、B軸
        ''' <summary>
        ''' Needed before FileGet so the arrays exist at their record sizes.
        ''' </summary>
        Sub Initialize()
            ReDim robot(1, 8)
            ReDim posi(1, 5)
            ReDim dev(14)
        End Sub
    End Structure

    ''' <summary>
    ''' Menu arrays indexed by the numeric suffix in each item's name; slots left as Nothing in
    ''' CreateControlArrays must not be touched, and enableMenu only uses filled ones.
    ''' </summary>
    Private mnSubFile(9) As System.Windows.Forms.ToolStripMenuItem
    Private mnSubPoint(11) As System.Windows.Forms.ToolStripMenuItem
    Private mnSub2Axis(3) As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Fills the menu arrays by hand, since the form is built through Instance rather than by a
    ''' designer that would set them.
    ''' </summary>
    Private Sub CreateControlArrays()
        '  インスタンスが自動作成される場合は、コントロール配列は自動設定されないので
        '   コード上で対応する。
        Me.mnSubFile(0) = Me._mnSubFile_0
        Me.mnSubFile(1) = Nothing
        Me.mnSubFile(2) = Me._mnSubFile_2
        Me.mnSubFile(3) = Me._mnSubFile_3
        Me.mnSubFile(4) = Nothing
        Me.mnSubFile(5) = Me._mnSubFile_5
        Me.mnSubFile(6) = Nothing
        Me.mnSubFile(7) = Me._mnSubFile_7
        Me.mnSubFile(8) = Nothing
        Me.mnSubFile(9) = Me._mnSubFile_9
        Me.mnSubPoint(0) = Me._mnSubPoint_0
        Me.mnSubPoint(1) = Me._mnSubPoint_1
        Me.mnSubPoint(2) = Nothing
        Me.mnSubPoint(3) = Me._mnSubPoint_3
        Me.mnSubPoint(4) = Me._mnSubPoint_4
        Me.mnSubPoint(5) = Me._mnSubPoint_5
        Me.mnSubPoint(6) = Nothing
        Me.mnSubPoint(7) = Me._mnSubPoint_7
        Me.mnSubPoint(8) = Nothing
        Me.mnSubPoint(9) = Me._mnSubPoint_9

        Me.mnSubPoint(10) = Me._mnSubPoint_10
        Me.mnSubPoint(11) = Me._mnSubPoint_11

        Me.mnSub2Axis(0) = Me._mnSub2Axis_0
        Me.mnSub2Axis(1) = Me._mnSub2Axis_1
        Me.mnSub2Axis(2) = Me._mnSub2Axis_2
        Me.mnSub2Axis(3) = Me._mnSub2Axis_3


    End Sub

    ''' <summary>
    ''' Catches Up/Down at form level and moves the list selection through MoveListIndex; returning
    ''' True keeps the key from any further handling.
    ''' </summary>
    <System.Security.Permissions.UIPermission(System.Security.Permissions.SecurityAction.Demand, Window:=System.Security.Permissions.UIPermissionWindow.AllWindows)>
    Protected Overloads Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim bUp As Boolean

        ' Masking with KeyCode drops modifier bits, so Shift+Up or Ctrl+Down also move the
        ' selection here.
        If (keyData And Keys.KeyCode) = Keys.Up Then
            ' KeyUp が押された時の処理
            bUp = True
            MoveListIndex(bUp)

            Return True
        ElseIf (keyData And Keys.KeyCode) = Keys.Down Then
            ' KeyDown が押された時の処理
            bUp = False
            MoveListIndex(bUp)

            Return True
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' Resets the move axes for the current robot link, offers to save a non-empty list, then
    ''' clears everything through the New branch of mnSubFile_Click. With g_CommRobot 0 robot 0,
    ''' positioner 0 and the devices move; otherwise only robot 1.
    ''' </summary>
    Public Sub InitList()    ' 登録参照list
        Dim cRet As Short

        ' 移動軸
        With m_MoveAxis
            If g_CommRobot = 0 Then
                .robot(0) = True : .robot(1) = False
                .posi(0) = True : .posi(1) = False
                .dev = True
            Else
                .robot(0) = False : .robot(1) = True
                .posi(0) = False : .posi(1) = False
                .dev = False
            End If
        End With
        ' ファイル内容の変更確認
        If lstPos.Items.Count > 0 Then
            ' A Yes runs saveFile without a path, which writes the temp file and then asks where
            ' to store it.
            cRet = frmMsgBox.Instance.Disp(My.Resources.str8700, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, , False)
            If cRet = vbYes Then
                saveFile()
            End If
        End If
        ' Reuses the New menu branch so the list, data and m_FilePath are cleared the same way as
        ' from the menu.
        mnSubFile_Click(mnSubFile(0), New System.EventArgs)
    End Sub
    ''' <summary>
    ''' Adds a capture of the current global position at the end of the list, whatever is selected.
    ''' bOrgFlg is passed on to setPosData, where it stops the Cartesian pose from being recomputed
    ''' from the joint angles.
    ''' </summary>
    Public Sub AppendList(ByRef sName As String, Optional ByVal bOrgFlg As Boolean = False)  ' append postion
        Dim idx As Int16

        ' Relies on m_PosData having one element per item: with 3 items idx is 3 and the array
        ' grows to indexes 0–3.
        idx = lstPos.Items.Count
        ReDim Preserve m_PosData(idx)
        m_PosData(idx).Initialize()
        setPosData(idx, bOrgFlg)
        m_PosData(idx).itmname = sName
        lstPos.Items.Add(m_PosData(idx).itmname)



    End Sub
    ''' <summary>
    ''' Finds the first selected entry whose name equals sName (case-insensitive), applies it
    ''' without sending, and reports the robot and positioner move flags through rEx/pEx, which need
    ''' at least two elements. Returns False when no selected entry matches.
    ''' </summary>
    Public Function FindListPosition(ByRef sName As String, ByRef rEx() As Boolean, ByRef pEx() As Boolean) As Boolean    ' 登録参照list
        Dim ipos As Int16
        Dim i As Int16


        For ipos = 0 To lstPos.Items.Count - 1
            ' And evaluates both sides, so m_PosData must have an element for every list index
            ' being checked.
            If lstPos.GetSelected(ipos) And sName = m_PosData(ipos).itmname Then

                getPosData(ipos, False)
                For i = 0 To 1

                    rEx(i) = m_MoveAxis.robot(i)
                    pEx(i) = m_MoveAxis.posi(i)
                Next i
                Return True
            End If
        Next
        Return False


    End Function
    ''' <summary>
    ''' Moves a single selection one step and applies the new entry with sending. Does nothing while
    ''' the list is disabled, which getPosData does while it works.
    ''' </summary>
    Public Sub MoveListIndex(ByRef bUp As Boolean)
        Dim bEdited As Boolean
        Dim idxDst As Integer
        Dim sList As System.Windows.Forms.ListBox

        sList = lstPos
        ' With nothing selected SelectedIndex is -1: Up does nothing, since -2 is below 0, while
        ' Down selects item 0, since -1 + 1 is within range.
        idxDst = sList.SelectedIndex

        If Not sList.Enabled Then Exit Sub
        bEdited = False
        If bUp Then
            If sList.SelectedIndex - 1 >= 0 Then
                sList.ClearSelected()
                idxDst -= 1
                sList.SelectedIndex = idxDst    ' ﾃﾞｰﾀ移動
                bEdited = True
            End If

        Else
            If sList.SelectedIndex + 1 <= sList.Items.Count - 1 Then
                sList.ClearSelected()
                idxDst += 1
                sList.SelectedIndex = idxDst    ' ﾃﾞｰﾀ移動
                bEdited = True
            End If
        End If
        If bEdited Then
            ' Reasserts the selection, then applies the entry and sends it out.
            selectIndex()
            getPosData(sList.SelectedIndex, True)   ' 関連ファイルの更新
        End If

    End Sub
    ''' <summary>
    ''' Clears a pending key flag so a later mouse selection is not taken as an arrow-key move, and
    ''' refreshes menus.
    ''' </summary>
    Private Sub frmRecorder_Activated(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        ' ﾄﾞｯｷﾝｸﾞ対策
        m_bKeyUpDown = False
        enableMenu()
    End Sub

    ''' <summary>
    ''' Sets the window position, localizes menu texts from resources, records the minimum width and
    ''' sets the starting move axes.
    ''' </summary>
    Private Sub frmRecorder_Load(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i As Short
        Dim cHnd As PixelsAndTwipsConverter

        ' Must come before anything reads m_MoveAxis.robot or .posi, since those arrays exist only
        ' after this call.
        m_MoveAxis.Initialize()

        cHnd = New PixelsAndTwipsConverter(Me)

        '  パピアコンを考慮した場所指定とする。
        Me.Left = 0
        ' Left edge of the screen and 400 twips below the top.
        Me.Top = cHnd.TwipsToPixelsY(400)

        ' 2022.12.06メニュー日本語化
        Me.Text = My.Resources.str6400 + "1"
        Me.mnFile.Text = My.Resources.str6401
        Dim cFile As ToolStripMenuItem = CType(Me._MainMenu.Items(0), ToolStripMenuItem)
        For i = 0 To 9
            ' File items 0–9 take resources str6402 to str6411; point items 0–9 take str6421 to
            ' str6430, and Send Axis items 0–3 take str6435 to str6438.
            cFile.DropDownItems(i).Text = My.Resources.ResourceManager.GetString("str" + CStr(6402 + i))
        Next i
        Me.mnPoint.Text = My.Resources.str6420
        Dim cPoint As ToolStripMenuItem = CType(Me._MainMenu.Items(1), ToolStripMenuItem)
        For i = 0 To 9
            cPoint.DropDownItems(i).Text = My.Resources.ResourceManager.GetString("str" + CStr(6421 + i))
        Next i
        ' Items 10 and 11 are looked up by their control Name instead of a numbered key.
        cPoint.DropDownItems(10).Text = My.Resources.ResourceManager.GetString(cPoint.DropDownItems(10).Name)
        cPoint.DropDownItems(11).Text = My.Resources.ResourceManager.GetString(cPoint.DropDownItems(11).Name)

        '' Send Axis サブメニューに文字列割り当て
        Dim cAxis As ToolStripMenuItem = CType(cPoint.DropDownItems(9), ToolStripMenuItem)
        For i = 0 To 3
            cAxis.DropDownItems(i).Text = My.Resources.ResourceManager.GetString("str" + CStr(6435 + i))
        Next i

        ' Form内Resize対策
        m_WinWidth = cHnd.PixelsToTwipsX(Me.Width)  ' Initial
        ' Called directly so the list is laid out before the form is first shown.
        frmRecorder_Resize(Me, New System.EventArgs())

        ' 移動軸
        For i = 0 To 1
            ' Starts with both robots, positioner 0 and the devices enabled; InitList later
            ' replaces this by g_CommRobot.
            m_MoveAxis.robot(i) = True
        Next
        m_MoveAxis.posi(0) = True : m_MoveAxis.posi(1) = False

        m_MoveAxis.dev = True

        ' menu active
        enableMenu()


        ToolTip1.SetToolTip(Me._tlbPos_Btn1, My.Resources.ResourceManager.GetString("FF_Recorder_01"))
        ToolTip1.SetToolTip(Me._tlbPos_Btn2, My.Resources.ResourceManager.GetString("FF_Recorder_02"))
        ToolTip1.SetToolTip(Me._tlbPos_Btn3, My.Resources.ResourceManager.GetString("FF_Recorder_03"))
        ToolTip1.SetToolTip(Me._tlbPos_Btn4, My.Resources.ResourceManager.GetString("FF_Recorder_04"))
        ToolTip1.SetToolTip(Me._tlbPos_Btn5, My.Resources.ResourceManager.GetString("FF_Recorder_05"))

    End Sub

    ''' <summary>
    ''' When a visible form closes with entries, InitList offers to save and clears the list;
    ''' closing itself is never cancelled.
    ''' </summary>
    Private Sub frmRecorder_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If lstPos.Items.Count > 0 And (Me.Visible = True) Then
            InitList()
        End If
    End Sub

    ''' <summary>
    ''' Turns Maximized back into Normal, skips layout when minimized, keeps width at or above the
    ''' load width and height at 2000 twips or more, and stretches lstPos over the client area with
    ''' 50-twip side margins.
    ''' </summary>
    Private Sub frmRecorder_Resize(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        Dim cHnd As PixelsAndTwipsConverter

        If Me.WindowState = System.Windows.Forms.FormWindowState.Maximized Then  '最大表示
            Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        End If
        If Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then Exit Sub

        cHnd = New PixelsAndTwipsConverter(Me)

        ' 幅の縮小は出来ないように
        If cHnd.PixelsToTwipsX(Me.Width) < m_WinWidth Then Me.Width = cHnd.TwipsToPixelsX(m_WinWidth)

        ' listbox
        lstPos.Left = cHnd.TwipsToPixelsX(50)
        ' Width in twips is client width minus the list's left edge minus a 50-twip right margin;
        ' the height below reaches the client bottom.
        lstPos.Width = cHnd.TwipsToPixelsX(cHnd.PixelsToTwipsX(Me.ClientRectangle.Width) - cHnd.PixelsToTwipsX(lstPos.Left) - 50)

        If cHnd.PixelsToTwipsY(Me.Height) < 2000 Then Me.Height = cHnd.TwipsToPixelsY(2000)
        lstPos.Height = cHnd.TwipsToPixelsY(cHnd.PixelsToTwipsY(Me.ClientRectangle.Height) - cHnd.PixelsToTwipsY(lstPos.Top))

    End Sub

    ''' <summary>
    ''' Applies and sends the entry only when the change came from an unmodified Up/Down key, so a
    ''' mouse click just selects; double-click is the mouse path that applies. Menus are refreshed
    ''' on every change.
    ''' </summary>
    Private Sub lstPos_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstPos.SelectedIndexChanged
        Dim idx As Int32

        If m_bKeyUpDown Then

            If lstPos.SelectedIndex >= 0 Then
                getPosData(lstPos.SelectedIndex, True)      ' 2022.10.06 関連ファイル更新を追加
            End If
            m_bKeyUpDown = False
        End If


        If lstPos.SelectedItem IsNot Nothing Then
            Dim listidx(lstPos.SelectedIndices.Count - 1) As Integer
            For idx = 0 To lstPos.SelectedIndices.Count - 1
                listidx(idx) = lstPos.SelectedIndices(idx)

            Next

        End If
        enableMenu()



    End Sub

    ''' <summary>
    ''' Applies the selected entry and sends it; nothing happens with no selection.
    ''' </summary>
    Private Sub lstPos_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstPos.DoubleClick
        If lstPos.SelectedIndex >= 0 Then getPosData(lstPos.SelectedIndex, True)
    End Sub

    ''' <summary>
    ''' Flags unmodified Up/Down for lstPos_SelectedIndexChanged and makes Ctrl+A select every item.
    ''' </summary>
    Private Sub lstPos_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles lstPos.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Modifier bits start at &H10000 (Shift), &H20000 (Control), &H40000 (Alt), so integer
        ' division gives 0 only with no modifier; Ctrl+Down gives 2 and leaves the flag unset.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim i As Integer

        If Shift = 0 And (KeyCode = System.Windows.Forms.Keys.Up Or KeyCode = System.Windows.Forms.Keys.Down) Then
            m_bKeyUpDown = True
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.A AndAlso eventArgs.Control = True Then
            ' Ctrl + A で全て選択
            For i = 0 To lstPos.Items.Count - 1
                lstPos.SetSelected(i, True)
            Next
        End If

    End Sub

    ' order入れ替え
    Public Sub mnSubFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _mnSubFile_5.Click, _mnSubFile_3.Click, _mnSubFile_2.Click, _mnSubFile_0.Click, _mnSubFile_7.Click, _mnSubFile_9.Click
        ' The menu index is the suffix of the control name, so "_mnSubFile_5" gives 5; a name
        ' without a numeric suffix would throw here.
        Dim Index As Short = Short.Parse(CType(eventSender, System.Windows.Forms.ToolStripMenuItem).Name.Substring("_mnSubFile_".Length))

        Select Case Index
            Case 0  ' New
                ' New: empty list, one blank entry and no remembered path.
                lstPos.Items.Clear()
                ReDim m_PosData(0)
                m_PosData(0).Initialize()
                m_FilePath = ""

            Case 2  ' Open
                ' After loading, the entries are run through setData and the joint mark item
                ' (point menu index 10) is checked.
                loadFile()

                If m_PosData IsNot Nothing Then

                    For i As Integer = 0 To m_PosData.Length - 1
                        Dim darray As Double(,) = setData(m_PosData(i)) '' 2023.07.12 *****
                    Next

                    _mnSubPoint_10.Checked = True

                End If

            Case 3  ' SaveAs
                ' Save As writes to the temp file and then asks for a destination.
                saveFile()

            Case 5  ' Write Postion Force
                exportJob()

            Case 7  ' New Window
                ' Opens the second recorder window; enableMenu disables this item while that
                ' window is visible.
                frmRecorder2.Instance.Show()
            Case 9  ' Close
                ' Close raises FormClosing, which may prompt to save; Exit Sub skips the menu
                ' refresh on a closing form.
                Me.Close()
                Exit Sub
        End Select

        enableMenu()
        ' Hands focus back to the view window after each file action.
        If frmView.Instance.Visible Then frmView.Instance.Activate()

    End Sub

    ' PTXTファイルを読み込む
    ' PTXTファイルは、各データ項目が区切りコード(Tab)で記録され、Split関数で、
    ' 多次元配列に組込むことが出来る。
    Private Sub loadFile()
        ' Reads a copy of the chosen file made in g_TempFolder, so the original is not held open.
        ' The list and data are cleared before reading, and the extension picks the binary PREC or
        ' tab-separated PTXT reader. Any error after the dialog shows a read-error message and
        ' leaves the rows read so far.
        Dim idxw As Int16
        Dim iFile As String ' ファイル名

        Dim i As Int16
        Dim j As Int16
        Dim iFNo As Int16   ' File Pointer
        Dim idx As Int16    ' m_PosData idx
        Dim iLine As Int16
        Dim posPTEXT As OldPosData

        Dim bTop As Boolean = False

        ' Held as Object so the row can be enlarged with ReDim Preserve and each field converts
        ' late to Single, Byte or Integer; non-numeric text raises an error handled at
        ' ErrReadSkip.
        Dim ary As Object
        Dim bTemp As Boolean

        posPTEXT = New OldPosData()

        Dim rWork As String

        Dim r As System.IO.StreamReader = Nothing

        ' Errors during the dialog go straight to LoadExit without a message.
        On Error GoTo LoadExit

        posPTEXT.Initialize()
        Dim cFullPath As String
        With cdgPosOpen
            .CheckFileExists = True
            .CheckPathExists = True
            .Filter = "(*.PTXT;*.PREC)|*.PTXT;*.PREC"

            ' The dialog result is compared with Cancel; any other result continues.
            iLine = .ShowDialog()
            If iLine = System.Windows.Forms.DialogResult.Cancel Then Exit Sub

            cFullPath = .FileName
            ' File Read
            If cFullPath = "" Then Exit Sub

        End With

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        ' From here on any error shows the read-error message.
        On Error GoTo ErrReadSkip
        ' ｺﾋﾟｰして短絡する
        iFile = g_TempFolder + "\Position.PTXT"
        ' Dir returns "" when the file is absent; an earlier temp copy is removed before copying.
        If Dir(iFile) <> "" Then Kill(iFile)
        FileCopy(cFullPath, iFile)

        ' Cleared before reading, so a failed read leaves a partial or empty list rather than the
        ' previous contents.
        lstPos.Items.Clear()
        ReDim m_PosData(0)
        m_PosData(0).Initialize()

        Dim extension As String = System.IO.Path.GetExtension(cFullPath)
        ' GetExtension includes the dot, so "a.ptxt" gives ".ptxt", then "ptxt", which equals
        ' "PTXT" under text comparison.
        If extension.Length > 0 Then
            ' "." を取り除く
            extension = extension.Substring(1)
        End If

        If extension = "PREC" Then
            ' PREC data keeps no path, so a later save proposes the default name.
            m_FilePath = ""

            '  古い形式のデータ
            iFNo = FreeFile()
            FileOpen(iFNo, iFile, OpenMode.Binary, OpenAccess.Read)
            FileClose(iFNo)

            FileOpen(iFNo, iFile, OpenMode.Binary, OpenAccess.Read)
            idx = 0
            ' Reads one OldPosData record per pass until the file position reaches the file
            ' length.
            Do While Loc(iFNo) < LOF(iFNo)
                ReDim Preserve m_PosData(idx)
                m_PosData(idx).Initialize()
                FileGet(iFNo, posPTEXT)


                With m_PosData(idx)
                    .itmname = posPTEXT.itmname
                    For i = 0 To 1
                        For j = 0 To 8
                            ' Integer values are divided by 1000, so 12345 becomes 12.345.
                            .robot(i, j) = posPTEXT.robot(i, j) / mc_CapUnit
                        Next
                        ' With a kinematic object, joint angles 0–5 go in and the pose computed by
                        ' Cptob is stored with X/Y/Z times 1000; without one, rbtpi keeps the
                        ' zeros from Initialize.
                        If g_RobotKinematic(i, 0) IsNot Nothing Then
                            For j = 0 To 5
                                g_RobotKinematic(i, 0).angle(j) = .robot(i, j)
                            Next
                            g_RobotKinematic(i, 0).Cptob()
                            .rbtpi(i).isp = g_RobotKinematic(i, 0).sp
                            .rbtpi(i).ix = g_RobotKinematic(i, 0).X * mc_CapUnit
                            .rbtpi(i).iy = g_RobotKinematic(i, 0).Y * mc_CapUnit
                            .rbtpi(i).iz = g_RobotKinematic(i, 0).z * mc_CapUnit

                            .rbtpi(i).ia = g_RobotKinematic(i, 0).a
                            .rbtpi(i).ib = g_RobotKinematic(i, 0).b
                            .rbtpi(i).ic = g_RobotKinematic(i, 0).c
                        End If
                        For j = 0 To 5
                            .posi(i, j) = posPTEXT.posi(i, j) / mc_CapUnit
                        Next
                    Next
                    For j = 0 To 14
                        .dev(j) = posPTEXT.dev(j) / mc_CapUnit
                    Next
                End With

                lstPos.Items.Add(m_PosData(idx).itmname)

                idx = idx + 1
            Loop

            FileClose(iFNo)
        ElseIf extension = "PTXT" Then
            ' The original path, not the temp copy, is remembered for the save dialog.
            m_FilePath = cFullPath


            ' PTXT File
            r = New IO.StreamReader(iFile, System.Text.Encoding.GetEncoding("Shift_JIS")) 'Shift_JISで読み込む
            idx = 0
            ' Peek returns -1 at end of file.
            Do While Not r.Peek() = -1
                '1行ずつ読み込む
                rWork = r.ReadLine()

                ' Blank lines are skipped.
                If rWork = "" Then GoTo Cont

                ' Chr(Keys.Tab) is the tab character, the column separator used by CrtPtxtText.
                ary = Split(rWork, Chr(Keys.Tab))
                ' Pads the row to 201 slots so reading past a short row gives Nothing instead of
                ' an index error; Nothing converts to 0 and compares equal to "", so missing
                ' trailing columns load as zeros.
                ReDim Preserve ary(200) ' 2022.08.19

                ' 移動軸、寸法

                If ary(0) = "#Axis" Then
                    ' "#Axis" columns 1–2 are the robots, 3–4 the positioners and 5 the devices;
                    ' only "1" enables a group.
                    idxw = 1
                    For i = 0 To 1
                        If ary(idxw) = "1" Then bTemp = True Else bTemp = False
                        m_MoveAxis.robot(i) = bTemp
                        idxw += 1
                    Next
                    For i = 0 To 1
                        If ary(idxw) = "1" Then bTemp = True Else bTemp = False
                        m_MoveAxis.posi(i) = bTemp
                        idxw += 1
                    Next

                    If ary(idxw) = "1" Then bTemp = True Else bTemp = False
                    m_MoveAxis.dev = bTemp

                Else
                    ' Data
                    If ary(0) = "#Name" Then
                        ' "#Name" marks the header row; rows before it, and rows with a blank
                        ' first column, are ignored.
                        bTop = True
                    Else
                        If bTop And Trim(ary(0)) <> "" Then
                            ReDim Preserve m_PosData(idx)
                            ' Each accepted row gets a freshly initialized element before its
                            ' fields are filled.
                            m_PosData(idx).Initialize()    ' 未定義時、データ設定
                            idxw = 0
                            With m_PosData(idx)
                                .itmname = ary(idxw)
                                idxw += 1

                                For i = 0 To 1 ' 2022.08.21

                                    ' Each robot takes 22 columns: sp, X, Y, Z, A, B, C, nine axis
                                    ' values and six positioner values; robot 0 uses columns 1–22
                                    ' and robot 1 columns 23–44.
                                    .rbtpi(i).isp = ary(idxw) : .rbtpi(i).ix = ary(idxw + 1) : .rbtpi(i).iy = ary(idxw + 2) : .rbtpi(i).iz = ary(idxw + 3)
                                    .rbtpi(i).ia = ary(idxw + 4) : .rbtpi(i).ib = ary(idxw + 5) : .rbtpi(i).ic = ary(idxw + 6)
                                    idxw += 7
                                    For j = 0 To 8
                                        .robot(i, j) = ary(idxw)
                                        idxw += 1
                                    Next
                                    For j = 0 To 5
                                        .posi(i, j) = ary(idxw)
                                        idxw += 1
                                    Next

                                Next

                                For i = 0 To 14
                                    .dev(i) = ary(idxw + i)
                                Next
                                ' After the loop i is 15, so idxw moves from 45 to 60, past the
                                ' device columns 45–59.
                                idxw += i
                                ' Mainﾊﾟﾗﾒｰﾀ現物処理
                                ' ﾒｲﾝ点群Ｘ，Ｙ，Ｚ，NX, NY, NZ
                                For i = 0 To 1
                                    '2022.08.19
                                    .jmkfname(i) = ary(idxw) : .jmkpos(i).X = ary(idxw + 1) : .jmkpos(i).Y = ary(idxw + 2) : .jmkpos(i).Z = ary(idxw + 3)
                                    .jmknml(i).X = ary(idxw + 4) : .jmknml(i).Y = ary(idxw + 5) : .jmknml(i).Z = ary(idxw + 6)
                                    ' Each joint mark group is seven columns, name then position
                                    ' X/Y/Z then normal X/Y/Z, filling columns 60–73.
                                    idxw += 7
                                Next
                                ' ''ﾒｲﾝ倣い制御方法、RefrequencyのCHno
                                For i = 0 To 1

                                    ' Columns 74–77 hold tdm and trch per robot; empty fields
                                    ' become 0.
                                    If ary(idxw) = "" Then : .tdm(i) = 0 : Else : .tdm(i) = ary(idxw) : End If
                                    If ary(idxw + 1) = "" Then : .trch(i) = 0 : Else : .trch(i) = ary(idxw + 1) : End If

                                    idxw += 2
                                Next
                                ' Skips columns 78 and 79, the two empty fields CrtPtxtText
                                ' writes, so search data starts at column 80.
                                idxw += 2

                                For i = 0 To 1
                                    For j = 0 To 1
                                        ' Search data is ordered robot, slot, then X/Y/Z, three
                                        ' columns each, filling columns 80–91.
                                        If ary(idxw) = "" Then : .search(i, j).isx = 0 : Else : .search(i, j).isx = ary(idxw) : End If
                                        If ary(idxw + 1) = "" Then : .search(i, j).isy = 0 : Else : .search(i, j).isy = ary(idxw + 1) : End If
                                        If ary(idxw + 2) = "" Then : .search(i, j).isz = 0 : Else : .search(i, j).isz = ary(idxw + 2) : End If
                                        idxw += 3

                                    Next
                                Next

                                ' If a conversion fails earlier in the row, control jumps to
                                ' ErrReadSkip before this line, so that row's element exists in
                                ' m_PosData while its name is not listed.
                                lstPos.Items.Add(m_PosData(idx).itmname)
                                idx = idx + 1
                            End With

                        End If

                    End If
                End If
Cont:
            Loop
            r.Close()
        End If

ErrReadSkip:
        ' FileClose with no argument closes every file opened by FileOpen; the stream reader is
        ' closed separately.
        If Err.Number > 0 Then
            ' previous file close
            FileClose()
            If r IsNot Nothing Then r.Close()
            frmMsgBox.Instance.Disp(My.Resources.str9008, MsgBoxStyle.Exclamation, , False)
            Err.Clear()
        End If

LoadExit:
        ' Runs on every path, including cancel, so the cursor and menus are always restored.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        enableMenu()
        If r IsNot Nothing Then
            r = Nothing
        End If

    End Sub


    ''' <summary>
    ''' Writes every entry as PTXT. With newFile it writes straight to that path and returns;
    ''' otherwise it writes Position.PTXT in g_TempFolder, asks for a destination, copies the file
    ''' there and remembers that path.
    ''' </summary>
    Private Sub saveFile(Optional ByVal newFile As String = "")
        Dim i As Short
        Dim [cStr] As String
        Dim cEx As String
        Dim ePath As String
        Dim selectedFile As String
        Dim retVal As Short
        ' string
        Dim r As StreamWriter

        On Error GoTo ErrSave

        '2025.02.26
        If String.IsNullOrEmpty(newFile) Then
            ' The temp copy is deleted first; the writer below also overwrites, since append is
            ' False.
            ePath = g_TempFolder + "\Position.PTXT"
            If File.Exists(ePath) Then
                File.Delete(ePath)
            End If
        Else
            ePath = newFile
        End If

        ' file open
        r = New StreamWriter(ePath, False, System.Text.Encoding.GetEncoding("Shift_JIS"))

        ' Info PanelのAxis状態
        ' move axis
        [cStr] = "#Axis" + vbTab
        ' Writes "#Axis" followed by "1" or "0" for robot 0, robot 1, positioner 0, positioner 1
        ' and devices, the order loadFile reads back.
        For i = 0 To 1
            If m_MoveAxis.robot(i) Then cEx = "1" Else cEx = "0"
            [cStr] = [cStr] + cEx + vbTab
        Next
        For i = 0 To 1
            If m_MoveAxis.posi(i) Then cEx = "1" Else cEx = "0"
            [cStr] = [cStr] + cEx + vbTab
        Next
        If m_MoveAxis.dev Then cEx = "1" Else cEx = "0"
        [cStr] = [cStr] + cEx
        r.WriteLine([cStr])


        ' Header row for readers; loadFile only checks for "#Name" in the first column and ignores
        ' the labels.
        [cStr] = "#Name" + vbTab
        [cStr] = [cStr] + "RB1 SP" + vbTab + "RB1 X" + vbTab + "RB1 Y" + vbTab + "RB1 Z" + vbTab + "RB1 A" + vbTab + "RB1 B" + vbTab + "RB1 C" + vbTab
        [cStr] = [cStr] + "RB1 1" + vbTab + "RB1 2" + vbTab + "RB1 3" + vbTab + "RB1 4" + vbTab + "RB1 5" + vbTab + "RB1 6" + vbTab
        [cStr] = [cStr] + "RB1 R" + vbTab + "RB1 S" + vbTab + "RB1 T" + vbTab + "RB1 U" + vbTab + "RB1 V" + vbTab + "RB1 W" + vbTab + "RB1 J" + vbTab + "RB1 K" + vbTab + "RB1 L" + vbTab
        [cStr] = [cStr] + "RB2 SP" + vbTab + "RB2 X" + vbTab + "RB2 Y" + vbTab + "RB2 Z" + vbTab + "RB2 A" + vbTab + "RB2 B" + vbTab + "RB2 C" + vbTab
        [cStr] = [cStr] + "RB2 1" + vbTab + "RB2 2" + vbTab + "RB2 3" + vbTab + "RB2 4" + vbTab + "RB2 5" + vbTab + "RB2 6" + vbTab
        [cStr] = [cStr] + "RB2 R" + vbTab + "RB2 S" + vbTab + "RB2 T" + vbTab + "RB2 U" + vbTab + "RB2 V" + vbTab + "RB1 W" + vbTab + "RB2 J" + vbTab + "RB2 K" + vbTab + "RB1 L"

        [cStr] = [cStr] + vbTab + "DEV1" + vbTab + "DEV2" + vbTab + "DEV3" + vbTab + "DEV4" + vbTab + "DEV5" + vbTab + "DEV6" + vbTab + "DEV7" + vbTab + "DEV8" _
                    + vbTab + "DEV9" + vbTab + "DEV10" + vbTab + "DEV11" + vbTab + "DEV12" + vbTab + "DEV13" + vbTab + "DEV14" + vbTab + "DEV15" + vbTab + "J1 FRAME" + vbTab + "J1 PX" + vbTab + "J1 PY" + vbTab + "J1 PZ" _
                    + vbTab + "J1 NX" + vbTab + "J1 NY" + vbTab + "J1 NZ" + vbTab + "J2 FRAME" + vbTab + "J2 PX" + vbTab + "J2 PY" + vbTab + "J2 PZ" _
                    + vbTab + "J2 NX" + vbTab + "J2 NY" + vbTab + "J2 NZ" + vbTab + "RB1 Tdm" + vbTab + "RB1 Trch" + vbTab + "RB2 Tdm" + vbTab + "RB2 Trch" _
                    + vbTab + "RB3 Tdm" + vbTab + "RB3 Trch"

        '' Sensor情報(search())
        ' searchの情報を追加　積層位置　1/2
        [cStr] = [cStr] + vbTab + "RB1 S1X" + vbTab + "RB1 S1Y" + vbTab + "RB1 S1Z" + vbTab + "RB1 S2X" + vbTab + "RB1 S2Y" + vbTab + "RB1 S2Z"
        [cStr] = [cStr] + vbTab + "RB2 S1X" + vbTab + "RB2 S1Y" + vbTab + "RB2 S1Z" + vbTab + "RB2 S2X" + vbTab + "RB2 S2Y" + vbTab + "RB2 S2Z"

        r.WriteLine([cStr])

        ' position data
        For i = 0 To UBound(m_PosData)
            ' One row per m_PosData element up to UBound, so a blank entry left by New is written
            ' as well.
            [cStr] = CrtPtxtText(i)
            r.WriteLine([cStr])
        Next

        r.Close()


        ' With an explicit path there is no dialog and m_FilePath stays as it was.
        If Not String.IsNullOrEmpty(newFile) Then Exit Sub '2025.02.26

        ' Errors while showing the dialog end at SaveExit without a message.
        On Error GoTo SaveExit
        With cdgPosSave
            .OverwritePrompt = True
            ' Proposes Position.PTXT when no file is remembered, else the name of the loaded or
            ' last saved file.
            If m_FilePath = "" Then
                ' p-text以外はUpdate
                .FileName = Path.GetFileName(g_TempFolder + "\Position.PTXT")
            Else
                ' 読込み元
                .FileName = Path.GetFileName(m_FilePath)
            End If
            .DefaultExt = "PTXT"


            Dim extension As String = "PTXT"
            ' Builds the filter "(*.PTXT)|*.PTXT".
            .Filter = $"(*.{extension})|*.{extension}"

            retVal = .ShowDialog()
            If retVal = System.Windows.Forms.DialogResult.Cancel Then Exit Sub

            selectedFile = .FileName

        End With

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        On Error GoTo ErrSave
        ' Overwrites the chosen file with the temp copy; the path is remembered only after the
        ' copy succeeds.
        File.Copy(ePath, selectedFile, True)

        m_FilePath = selectedFile

ErrSave:
        ' Normal completion also falls into ErrSave, where Err.Number is 0 and no message is
        ' shown.
        If Err.Number > 0 Then
            If r IsNot Nothing Then r.Close()
            frmMsgBox.Instance.Disp(My.Resources.str9009, MsgBoxStyle.Exclamation, , False)
            Err.Clear()
        End If

SaveExit:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        r = Nothing

    End Sub

    ''' <summary>
    ''' Asks for confirmation, adds a second confirmation when g_CommRobot is 1, preselects a job
    ''' number from the first selected entry named like "JOB&lt;n&gt;-...", shows frmSelectJobs
    ''' modally and, if a selection was made, runs CJobs.WriteJobPosition2. Returns False when a
    ''' confirmation is declined and True otherwise.
    ''' </summary>
    Private Function exportJob() As Boolean    ' Job単位作成へ
        Dim i As Short
        Dim retVal As Short
        Dim iStr As String
        Dim selectedJob As Short    ' 2022.03.07 GetSelectjobの対応　未確認 

        retVal = System.Windows.Forms.MessageBox.Show(My.Resources.str8605, "Check", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button1, System.Windows.Forms.MessageBoxOptions.DefaultDesktopOnly) ' Show the MsgBox and get the response.

        ' MessageBox's Yes and MsgBoxResult.Yes share the same value, so this comparison holds.
        If retVal <> MsgBoxResult.Yes Then Exit Function
        ' MELSERのみ
        If g_CommRobot = 1 Then
            retVal = frmMsgBox.Instance.Disp(My.Resources.str8706, MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, , False)
            If retVal <> vbOK Then Exit Function
        End If

        For i = 0 To lstPos.Items.Count - 1
            If lstPos.GetSelected(i) And Strings.Left(m_PosData(i).itmname, 3) = "JOB" Then
                ' For "JOB12-A" InStr gives 6, Mid from position 4 for two characters gives "12",
                ' so job 12 is preselected; "JOB-1" gives 4 and is skipped. With no match
                ' selectedJob stays 0.
                Dim cIdx As Short = CShort(InStr(m_PosData(i).itmname, "-"))
                If cIdx > 4 Then
                    iStr = Trim(Mid(m_PosData(i).itmname, 4, cIdx - 4))
                    If IsNumeric(iStr) Then
                        selectedJob = CShort(iStr)
                        Exit For
                    End If
                End If

            End If

        Next

        ' The preselected job number is passed as a one-element array.
        frmSelectJobs.Instance.DispMode = 2 ' Static Common
        Dim param(0) As Object
        param(0) = selectedJob
        frmSelectJobs.Instance.SelectJobs = param
        frmSelectJobs.Instance.ShowDialog(Me)
        ' バックグラウンドで非表示の場合にも、状態を取得する必要がある。
        If frmSelectJobs.Instance.bSelected Then
            If frmView.Instance.Visible Then frmView.Instance.Activate()

            Dim csJob As New Bridavel.CJobs
            ' prev window
            csJob.SelectJobs = frmSelectJobs.Instance.SelectJobs
            csJob.bDispMotion = frmSelectJobs.Instance.bDispMotion

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()

            csJob.CtopFlg = True

            csJob.WriteJobPosition2()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            csJob = Nothing
        End If
        frmSelectJobs.ClsDispose()
        exportJob = True

    End Function

    ' function
    ' config setting
    Public Sub mnSubPoint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _mnSubPoint_7.Click, _mnSubPoint_5.Click, _mnSubPoint_4.Click, _mnSubPoint_3.Click, _mnSubPoint_1.Click, _mnSubPoint_0.Click, _mnSubPoint_11.Click, _mnSubPoint_10.Click
        ' Dispatches point menu items by name suffix: insert, append, modify, rename, toggle name
        ' input, delete, toggle joint marks and toggle ignore-label. Items 10 and 11 return before
        ' the menu refresh.
        Dim Index As Short = Short.Parse(CType(eventSender, System.Windows.Forms.ToolStripMenuItem).Name.Substring("_mnSubPoint_".Length))
        Dim bNew As Boolean

        Select Case Index

            Case 0  ' insert
                insertPos()
                ' When name input (item 5) is checked, a new entry opens the naming dialog empty;
                ' otherwise it keeps its generated time-stamp name.
                If mnSubPoint(5).Checked Then
                    bNew = True
                    renamePos(bNew)
                End If

            Case 1  ' append
                appendPos()
                If mnSubPoint(5).Checked Then
                    bNew = True
                    renamePos(bNew)
                End If

            Case 3  ' modify
                modifyPos()

            Case 4  ' ReName
                bNew = False
                renamePos(bNew)

            Case 5  ' Input Name
                ' Only flips the check; insert and append read it.
                mnSubPoint(Index).Checked = Not mnSubPoint(Index).Checked

            Case 7  ' delete
                deletePos()
            Case 10 ' Dispay Joint JMKPos Mark
                DisplayCornMark()
                Exit Sub
            Case 11 ' Ignore Label
                ' Toggles the filter getPosData applies and mirrors it on the menu check.
                m_isIgnoreLbl = Not m_isIgnoreLbl
                _mnSubPoint_11.Checked = m_isIgnoreLbl
                Exit Sub


        End Select

        enableMenu()
        If frmView.Instance.Visible Then frmView.Instance.Activate()
    End Sub

    ' ツールバーの処理
    Private Sub tlbPos_BtnClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _tlbPos_Btn5.Click, _tlbPos_Btn3.Click, _tlbPos_Btn2.Click, _tlbPos_Btn4.Click, _tlbPos_Btn1.Click

        ' Buttons 1–3 pass the append, modify and delete menu items as sender so mnSubPoint_Click
        ' can parse their names; buttons 4 and 5 move the selected entry.
        If eventSender Is _tlbPos_Btn1 Then
            mnSubPoint_Click(mnSubPoint(1), New System.EventArgs())


        ElseIf eventSender Is _tlbPos_Btn2 Then
            mnSubPoint_Click(mnSubPoint(3), New System.EventArgs())


        ElseIf eventSender Is _tlbPos_Btn3 Then
            mnSubPoint_Click(mnSubPoint(7), New System.EventArgs())


        ElseIf eventSender Is _tlbPos_Btn4 Then
            MoveUpDown(True)

        ElseIf eventSender Is _tlbPos_Btn5 Then
            MoveUpDown(False)

        End If
    End Sub

    ''' <summary>
    ''' Recomputes enabled and checked states from list size, selection and move axes; does nothing
    ''' while m_bEdit is set.
    ''' </summary>
    Private Sub enableMenu()
        Dim bEnable As Boolean
        Dim i As Short

        If m_bEdit Then Exit Sub    ' SubWindow編集中
        ' New and Save As need at least one entry.
        If lstPos.Items.Count > 0 Then bEnable = True Else bEnable = False

        mnSubFile(0).Enabled = bEnable  ' New
        mnSubFile(3).Enabled = bEnable
        _tlbPos_Btn2.Enabled = bEnable

        ' wave点登録
        bEnable = False
        ' Write Position is enabled when a selected entry's first four characters are numeric, as
        ' in "0010 MOV", or its name begins with "$IN$".
        For i = 0 To lstPos.Items.Count - 1
            If lstPos.GetSelected(i) And IsNumeric(Strings.Left(m_PosData(i).itmname, 4)) Then
                bEnable = True
                Exit For
            End If
        Next

        If Not bEnable Then
            For i = 0 To lstPos.Items.Count - 1
                If lstPos.GetSelected(i) And m_PosData(i).itmname.IndexOf("$IN$") = 0 Then
                    bEnable = True
                    Exit For
                End If
            Next

        End If
        mnSubFile(5).Enabled = bEnable
        mnSubFile(7).Enabled = Not frmRecorder2.Instance.Visible

        ' append 
        If lstPos.SelectedItems.Count <= 1 And lstPos.SelectedIndex >= -1 Then
            bEnable = True
        Else
            bEnable = False
        End If
        mnSubPoint(1).Enabled = bEnable
        _tlbPos_Btn1.Enabled = bEnable

        ' Exactly one selected item enables insert, modify, rename, delete and Send Axis; this
        ' second assignment to the modify button is the one that stands.
        If (lstPos.SelectedItems.Count = 1 And lstPos.SelectedIndex >= 0) Then
            bEnable = True
        Else
            bEnable = False
        End If

        mnSubPoint(0).Enabled = bEnable
        mnSubPoint(3).Enabled = bEnable
        mnSubPoint(4).Enabled = bEnable
        mnSubPoint(7).Enabled = bEnable
        mnSubPoint(9).Enabled = bEnable  ' Send Axis

        _tlbPos_Btn2.Enabled = bEnable
        _tlbPos_Btn3.Enabled = bEnable

        ' Move up needs a single selection below the first item; move down needs one above the
        ' last item.
        If lstPos.SelectedItems.Count = 1 And lstPos.SelectedIndex > 0 Then
            bEnable = True
        Else
            bEnable = False
        End If
        _tlbPos_Btn4.Enabled = bEnable

        If (lstPos.SelectedItems.Count = 1 And lstPos.SelectedIndex >= 0) And (lstPos.SelectedIndex < lstPos.Items.Count - 1) Then
            bEnable = True
        Else
            bEnable = False
        End If
        _tlbPos_Btn5.Enabled = bEnable


        ' 移動軸の状態反映
        For i = 0 To 1
            mnSub2Axis(i).Checked = m_MoveAxis.robot(i)
        Next
        mnSub2Axis(2).Checked = m_MoveAxis.posi(0)
        mnSub2Axis(3).Checked = m_MoveAxis.dev

    End Sub

    ''' <summary>
    ''' Inserts a new capture before the selected entry. With 3 items and item 1 selected: the array
    ''' grows to 4, entries 2 and 1 move to 3 and 2, the capture goes into slot 1 and the name is
    ''' inserted at 1.
    ''' </summary>
    Private Sub insertPos()
        Dim idx As Int16
        Dim i As Int16

        Dim doublecoord As Double(,)

        ' データ確保
        idx = lstPos.Items.Count
        ReDim Preserve m_PosData(idx)
        m_PosData(idx).Initialize()

        ' Copies from the end downward so each source is read before it is overwritten; the value
        ' copy leaves the selected slot with its own arrays, so setPosData can overwrite it
        ' without changing the moved entry.
        For i = idx - 1 To lstPos.SelectedIndex Step -1
            m_PosData(i + 1).DeepCopyFrom(m_PosData(i))
        Next
        idx = lstPos.SelectedIndex
        ' New entries are named with the current time in "MM/dd HH:mm:ss" form.
        m_PosData(idx).itmname = Format(Now, "MM/dd HH:mm:ss")
        setPosData(idx)
        lstPos.Items.Insert(idx, m_PosData(idx).itmname)

        lstPos.ClearSelected()
        lstPos.SelectedIndex = idx
        selectIndex()

        doublecoord = setData(m_PosData(idx))

        Dim indexes(0) As Integer
        indexes(0) = idx

    End Sub
    ''' <summary>
    ''' Inserts a new capture after the selected entry, or at the top when nothing is selected. With
    ''' 3 items and no selection, SelectedIndex is -1, so entries 2, 1 and 0 shift down one and the
    ''' new entry lands at index 0.
    ''' </summary>
    Private Sub appendPos()
        Dim idx As Int16
        Dim i As Int16

        Dim doublecoord As Double(,)

        ' データ確保
        idx = lstPos.Items.Count
        ReDim Preserve m_PosData(idx)
        m_PosData(idx).Initialize()

        For i = idx - 1 To lstPos.SelectedIndex + 1 Step -1
            m_PosData(i + 1).DeepCopyFrom(m_PosData(i))
        Next

        ' With an empty list the shifting loop runs from -1 down to 0 and does nothing, and the
        ' capture goes into the only element.
        If idx = 0 Then
            idx = 0
        Else
            idx = lstPos.SelectedIndex + 1
        End If

        m_PosData(idx).itmname = Format(Now, "MM/dd HH:mm:ss")

        setPosData(idx)
        lstPos.Items.Insert(idx, m_PosData(idx).itmname)

        lstPos.ClearSelected()
        lstPos.SelectedIndex = idx
        selectIndex()

        doublecoord = setData(m_PosData(idx))


        Dim indexes(0) As Integer
        indexes(0) = idx
    End Sub

    ''' <summary>
    ''' Replaces the selected entry with a fresh capture; a time-stamp name is renewed by
    ''' setPosData. The change handler is detached while the item text is replaced, so the
    ''' replacement does not run lstPos_SelectedIndexChanged.
    ''' </summary>
    Private Sub modifyPos()
        Dim idx As Int16

        idx = lstPos.SelectedIndex

        setPosData(idx)
        RemoveHandler lstPos.SelectedIndexChanged, AddressOf lstPos_SelectedIndexChanged
        lstPos.Items(idx) = m_PosData(idx).itmname
        AddHandler lstPos.SelectedIndexChanged, AddressOf lstPos_SelectedIndexChanged

        Dim coord As Double(,)
        coord = setData(m_PosData(idx))


    End Sub

    ''' <summary>
    ''' Opens frmName to rename the selected entry, starting empty for a new entry or with its
    ''' current name otherwise. Empty input or a name longer than 24 bytes in the culture's encoding
    ''' is dropped without a message.
    ''' </summary>
    Private Sub renamePos(ByRef bNew As Boolean)
        Dim item As String
        Dim idx As Int16
        Dim sArray As Byte()

        ' 更新eventControl
        m_bEdit = True
        idx = lstPos.SelectedIndex
        Dim frm As frmName = New frmName()
        If bNew Then
            frm.InpName = ""
        Else
            frm.InpName = lstPos.Items.Item(idx)
        End If
        frm.Text = My.Resources.str6460
        frm.ShowDialog()

        item = frm.InpName
        frm.Dispose()
        If item <> "" Then
            Select Case System.Threading.Thread.CurrentThread.CurrentCulture.IetfLanguageTag
                Case "ja-JP"
                    sArray = System.Text.Encoding.Default.GetBytes(item)
                Case "zh-CN"
                    sArray = System.Text.Encoding.GetEncoding("gb2312").GetBytes(item)
                Case Else
                    sArray = System.Text.Encoding.Default.GetBytes(item)

            End Select

            '' 2021.04.19 Java版移植(文字数チェック処理)
            If UBound(sArray) + 1 < 25 Then
                lstPos.Items(idx) = item
                m_PosData(idx).itmname = item
            End If

        End If
        frm = Nothing
        m_bEdit = False
        enableMenu()

    End Sub

    ''' <summary>
    ''' Removes the selected entry by moving later entries up one slot and shrinking the array, then
    ''' selects the same index or the new last item. With one item the array keeps its single
    ''' element while the list becomes empty.
    ''' </summary>
    Private Sub deletePos()
        Dim idx As Int16
        Dim i As Int16

        idx = lstPos.SelectedIndex
        If lstPos.Items.Count > 1 Then
            ' データ移動
            For i = idx + 1 To lstPos.Items.Count - 1
                m_PosData(i - 1) = m_PosData(i)
            Next
            ' Shrinks before the list item is removed: with 4 items the new upper bound is 2.
            ReDim Preserve m_PosData(lstPos.Items.Count - 2)
        End If
        ' Data削除
        lstPos.Items.RemoveAt(idx)
        If idx > lstPos.Items.Count - 1 Then
            idx = lstPos.Items.Count - 1
        End If
        If idx >= 0 Then
            lstPos.ClearSelected()
            lstPos.SelectedIndex = idx

        End If
        If idx >= 0 Then
            selectIndex()

        End If

    End Sub


    ''' <summary>
    ''' Reselects the item at SelectedIndex; callers set SelectedIndex to a valid index first, so
    ''' the loop stops on that item.
    ''' </summary>
    Private Sub selectIndex()
        Dim i As Int16
        Dim IsSel As Boolean

        ' cntはselectされている数
        For i = 0 To lstPos.Items.Count - 1
            If i = lstPos.SelectedIndex Then
                IsSel = True
                Exit For
            Else
                IsSel = False
            End If
        Next
        lstPos.SetSelected(i, IsSel)

    End Sub

    ''' <summary>
    ''' Captures the current global positions into entry idx. For each robot the nine axis values
    ''' are stored; with a kinematic object, angles 0–5 are fed in and the pose is stored with X/Y/Z
    ''' times 1000, otherwise the pose is zeroed. Positioner, device and search values are copied;
    ''' joint marks, tdm and trch are left as they are.
    ''' </summary>
    Private Sub setPosData(ByRef idx As Int16, Optional ByVal bOrgFlg As Boolean = False)

        Dim i As Int16
        Dim j As Int16

        With m_PosData(idx)
            ' Names that read as a date-time get a fresh time stamp; user-given names are kept.
            If UserUtility.isDateTime(.itmname) Then .itmname = Format(Now, "MM/dd HH:mm:ss") ' 上書きする場合は'MM/dd HH:mm:ss'規定書式
            For i = 0 To 1

                For j = 0 To 8
                    .robot(i, j) = g_RobotPosition(i, j)
                Next
                If g_RobotKinematic(i, 0) IsNot Nothing Then


                    For j = 0 To 5
                        g_RobotKinematic(i, 0).angle(j) = g_RobotPosition(i, j)
                    Next

                    ' RB1 : X,Y,Z,Rz,Ry,Rx

                    If Not bOrgFlg Then
                        g_RobotKinematic(i, 0).Cptob()
                    End If

                    ' With bOrgFlg the pose read here is whatever the kinematic object already
                    ' holds, not one recomputed from the angles just set.
                    .rbtpi(i).isp = g_RobotKinematic(i, 0).sp
                    ' A kinematic X of 1.5 is stored as 1500.
                    .rbtpi(i).ix = g_RobotKinematic(i, 0).X * mc_CapUnit
                    .rbtpi(i).iy = g_RobotKinematic(i, 0).Y * mc_CapUnit
                    .rbtpi(i).iz = g_RobotKinematic(i, 0).z * mc_CapUnit

                    .rbtpi(i).ia = g_RobotKinematic(i, 0).a
                    .rbtpi(i).ib = g_RobotKinematic(i, 0).b
                    .rbtpi(i).ic = g_RobotKinematic(i, 0).c
                Else
                    .rbtpi(i).isp = 0
                    .rbtpi(i).ix = 0
                    .rbtpi(i).iy = 0
                    .rbtpi(i).iz = 0

                    .rbtpi(i).ia = 0
                    .rbtpi(i).ib = 0
                    .rbtpi(i).ic = 0
                End If


            Next
            For i = 0 To 1
                For j = 0 To 5
                    .posi(i, j) = g_PositionerPosition(i, j)
                Next
            Next
            ' @@@@@ Device単独を
            For i = 0 To 14
                .dev(i) = g_DevicePosition(i)
            Next
            '' searchの情報を追加　積層位置　2/2
            For i = 0 To 1
                For j = 0 To 1
                    .search(i, j).isx = g_Search(i, j).isx
                    .search(i, j).isy = g_Search(i, j).isy
                    .search(i, j).isz = g_Search(i, j).isz
                Next
            Next
        End With

    End Sub
    ' Move robot
    Public Function getPosData(ByRef idx As Short, ByRef bSend As Boolean) As Boolean
        ' Applies entry idx to the global positions for the enabled groups, optionally redraws the
        ' view and sends to both remotes. The Boolean result is False on every path; callers here
        ' do not use it.
        Dim i As Short
        Dim j As Short

        ' 復元対象
        If m_isIgnoreLbl Then
            ' With ignore-label on, entry 0 is never applied; other entries only when PtxtCmdChk
            ' accepts the name or it contains one or two digits, a slash and one or two digits, as
            ' generated time-stamp names do.
            If idx <> 0 Then
                Dim ck As New clsPtxtChk
                If Not ck.PtxtCmdChk(m_PosData(idx).itmname) Then
                    If Not Regex.IsMatch(m_PosData(idx).itmname, "\d{1,2}/\d{1,2}") Then Exit Function
                End If
            Else
                Return 0
            End If
        End If

        ' Disabled so MoveListIndex ignores keys while the entry is applied; the early exits above
        ' return before this, leaving the list enabled.
        lstPos.Enabled = False

        With m_PosData(idx)
            For i = 0 To 1

                If m_MoveAxis.robot(i) Then
                    If g_RobotKinematic(i, 0) IsNot Nothing Then
                        ' The stored pose is scaled back by 1000 before solving, reversing
                        ' setPosData.
                        g_RobotKinematic(i, 0).sp = .rbtpi(i).isp

                        ' X,Y,Z,Rz,Ry,Rx
                        g_RobotKinematic(i, 0).X = .rbtpi(i).ix / mc_CapUnit
                        g_RobotKinematic(i, 0).Y = .rbtpi(i).iy / mc_CapUnit
                        g_RobotKinematic(i, 0).z = .rbtpi(i).iz / mc_CapUnit

                        g_RobotKinematic(i, 0).a = .rbtpi(i).ia
                        g_RobotKinematic(i, 0).b = .rbtpi(i).ib
                        g_RobotKinematic(i, 0).c = .rbtpi(i).ic


                        ' 逆運動学計算
                        If g_RobotKinematic(i, 0).cbtop(True) Then
                            For j = 0 To 5
                                g_RobotPosition(i, j) = g_RobotKinematic(i, 0).angle(j)
                            Next
                            ' 7軸以降は、座標指定にする。
                            For j = 6 To 8
                                g_RobotPosition(i, j) = .robot(i, j)
                            Next
                        Else
                            ' kinematic error
                            MessageBox.Show(My.Resources.str9450 + ":R" + CStr(i + 1), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
                            For j = 0 To 5
                                g_RobotPosition(i, j) = .robot(i, j)
                            Next
                            ' 逆運動学で答えが求まらない時は、距離の変化として軸を移動する。
                            For j = 0 To 5
                                g_RobotKinematic(i, 0).angle(j) = .robot(i, j)
                            Next
                            ' Curr 位置
                            g_RobotKinematic(i, 0).Cptob()

                            ' Axes 6–8 take up the Cartesian difference between the stored pose
                            ' and the pose of the stored angles: stored X 1500, computed X 1.2
                            ' (1200) and stored axis 6 of 10 give 10 + 1500 - 1200 = 310.
                            g_RobotPosition(i, 6) = .robot(i, 6) + .rbtpi(i).ix - (g_RobotKinematic(i, 0).X * mc_CapUnit)
                            g_RobotPosition(i, 7) = .robot(i, 7) + .rbtpi(i).iy - (g_RobotKinematic(i, 0).Y * mc_CapUnit)
                            g_RobotPosition(i, 8) = .robot(i, 8) + .rbtpi(i).iz - (g_RobotKinematic(i, 0).z * mc_CapUnit)

                        End If
                    Else
                        '' ひとまず 0軸目のチェックのみを追加
                        For j = 0 To 8
                            ' Without a kinematic object all nine stored values are copied as they
                            ' are.
                            g_RobotPosition(i, j) = .robot(i, j)
                        Next
                    End If
                End If
            Next

            For i = 0 To 1
                If m_MoveAxis.posi(i) Then
                    For j = 0 To 5
                        g_PositionerPosition(i, j) = .posi(i, j)
                    Next
                End If
            Next
            ' @@@@@ Device単独
            For i = 0 To 14
                ' The device flag is tested for each of the 15 values; all are copied or none.
                If m_MoveAxis.dev Then g_DevicePosition(i) = .dev(i)

            Next
            '' searchの情報を追加　積層位置
            For i = 0 To 1
                For j = 0 To 1
                    ' Search values are copied whatever the move flags say.
                    g_Search(i, j).isx = .search(i, j).isx
                    g_Search(i, j).isy = .search(i, j).isy
                    g_Search(i, j).isz = .search(i, j).isz
                Next
            Next
        End With

        If bSend Then
            ' ダイアログViewの再描画
            frmView.Instance.animationExe(True, True, False)
            ' データ送信
            ' データ取得

            For i = 0 To 1
                ' Both remote links 0 and 1 send the new position and then read the robot position
                ' back.
                g_CommRemote(i).SendMyPosition()
                g_CommRemote(i).GetRobotPosition(True)

            Next

        End If
        lstPos.Enabled = True

    End Function

    ''' <summary>
    ''' Swaps the selected entry with its neighbor above or below, in both m_PosData and the list
    ''' text, and reselects it at its new index. Plain structure assignment moves each entry's array
    ''' references with it, so no element copy is needed.
    ''' </summary>
    Private Sub MoveUpDown(ByRef bUp As Boolean)

        m_bEdit = True
        Dim idx As Short
        Dim tempData As PosData
        tempData = New PosData()

        tempData.Initialize()
        idx = lstPos.SelectedIndex
        ' Holds the selected entry while its slot is overwritten by the neighbor.
        tempData = m_PosData(idx)  ' 入れ替え元をコピー
        If bUp Then
            If idx = 0 Then Exit Sub
            ' 1つ上に移動
            ' データ移動(前)
            m_PosData(idx) = m_PosData(idx - 1)
            Dim setWk As Double(,) = setData(m_PosData(idx - 1))
            ' The list text is taken from the neighbor's list item, the data from its array slot.
            lstPos.Items(idx) = lstPos.Items(idx - 1)

            ' データ移動(後)
            m_PosData(idx - 1) = tempData
            setWk = setData(tempData)
            lstPos.Items(idx - 1) = tempData.itmname

            lstPos.ClearSelected()
            lstPos.SelectedIndex = idx - 1

        Else
            If idx = lstPos.Items.Count - 1 Then Exit Sub
            ' 1つ下に移動
            ' データ移動(前)
            m_PosData(idx) = m_PosData(idx + 1)
            Dim setWk As Double(,) = setData(m_PosData(idx + 1))
            lstPos.Items(idx) = lstPos.Items(idx + 1)

            ' データ移動(後)
            m_PosData(idx + 1) = tempData
            setWk = setData(tempData)
            lstPos.Items(idx + 1) = tempData.itmname ' data
            lstPos.ClearSelected()
            lstPos.SelectedIndex = idx + 1
        End If

        m_bEdit = False

        enableMenu()
    End Sub
    ' 2022.05.09
    Public Sub mnSub2Axis_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _mnSub2Axis_3.Click, _mnSub2Axis_2.Click, _mnSub2Axis_1.Click, _mnSub2Axis_0.Click
        ' Toggles the clicked Send Axis item and mirrors it into m_MoveAxis: items 0 and 1 are the
        ' robots, 2 is positioner 0 and 3 the devices.
        Dim Index As Short = Short.Parse(CType(eventSender, System.Windows.Forms.ToolStripMenuItem).Name.Substring("_mnSub2Axis_".Length))

        mnSub2Axis(Index).Checked = Not mnSub2Axis(Index).Checked

        Select Case Index
            Case 0, 1
                m_MoveAxis.robot(Index) = mnSub2Axis(Index).Checked
            Case 2
                m_MoveAxis.posi(0) = mnSub2Axis(Index).Checked
            Case 3
                m_MoveAxis.dev = mnSub2Axis(Index).Checked
        End Select

        enableMenu()
        If frmView.Instance.Visible Then frmView.Instance.Activate()
    End Sub
    ''' <summary>
    ''' Builds one PTXT data row in exactly the column order loadFile reads: name, 22 columns per
    ''' robot, 15 device values, 14 joint mark columns, tdm/trch per robot, two empty fields, then
    ''' 12 search values. CStr formats with the current culture, and loadFile's conversions parse
    ''' with it too.
    ''' </summary>
    Private Function CrtPtxtText(ByVal pos As Integer) As String
        Dim i As Integer
        Dim j As Integer
        Dim textval As String

        With m_PosData(pos)
            textval = .itmname
            For i = 0 To 1

                textval = textval + vbTab + CStr(.rbtpi(i).isp) + vbTab + CStr(.rbtpi(i).ix) + vbTab +
                          CStr(.rbtpi(i).iy) + vbTab + CStr(.rbtpi(i).iz) + vbTab +
                          CStr(.rbtpi(i).ia) + vbTab + CStr(.rbtpi(i).ib) + vbTab +
                          CStr(.rbtpi(i).ic)

                For j = 0 To 8
                    textval = textval + vbTab + CStr(.robot(i, j))
                Next
                For j = 0 To 5
                    textval = textval + vbTab + CStr(.posi(i, j))
                Next

            Next
            For i = 0 To 14
                textval = textval + vbTab + CStr(.dev(i))

            Next
            '  Mainﾊﾟﾗﾒｰﾀの現物を書き込み
            For i = 0 To 1
                textval = textval + vbTab + .jmkfname(i) + vbTab +
                        CStr(.jmkpos(i).X) + vbTab + CStr(.jmkpos(i).Y) + vbTab + CStr(.jmkpos(i).Z) + vbTab +
                        CStr(.jmknml(i).X) + vbTab + CStr(.jmknml(i).Y) + vbTab + CStr(.jmknml(i).Z)

            Next

            For i = 0 To 1
                textval = textval + vbTab + CStr(.tdm(i)) + vbTab + CStr(.trch(i))   '' 2022.08.16

            Next

            ' Two empty fields fill the extra tdm/trch header columns, which loadFile skips.
            textval += vbTab + vbTab

            For i = 0 To 1
                textval = textval + vbTab + CStr(.search(i, 0).isx) + vbTab + CStr(.search(i, 0).isy) + vbTab + CStr(.search(i, 0).isz)
                textval = textval + vbTab + CStr(.search(i, 1).isx) + vbTab + CStr(.search(i, 1).isy) + vbTab + CStr(.search(i, 1).isz)

            Next


        End With
        Return textval

    End Function
    ''' <summary>
    ''' Collects every selected entry whose name begins with "$IN$": its list index into pos, the
    ''' teach number from GetTeachPos into inpos, and the remaining text into cmd. pos and inpos are
    ''' cleared first. Returns True if at least one entry was found.
    ''' </summary>
    Public Function GetInsMujin(ByRef pos As List(Of Integer), ByRef inpos As List(Of Integer), ByRef cmd As List(Of String)) As Boolean
        Dim i As Integer
        Dim p As Integer = 0
        Dim ret As Boolean = False

        pos.Clear()
        inpos.Clear()
        Dim start As Integer = -1

        For i = 0 To lstPos.Items.Count - 1

            start = m_PosData(i).itmname.IndexOf("$IN$")

            ' IndexOf returning 0 means the name starts with "$IN$"; -1 means the marker is
            ' absent.
            If lstPos.GetSelected(i) And start = 0 Then
                p = GetTeachPos(i)

                pos.Add(i)
                inpos.Add(p)
                ' Drops "$IN$" and one following space, so "$IN$ ABC" gives "ABC". cmd is appended
                ' to, not cleared here.
                If m_PosData(i).itmname.StartsWith("$IN$ ", StringComparison.Ordinal) Then
                    cmd.Add(m_PosData(i).itmname.Substring(5))
                Else
                    cmd.Add(m_PosData(i).itmname.Substring(4))
                End If
                ret = True

            End If


        Next

        Return ret

    End Function

    ''' <summary>
    ''' start以降の番号付リスト内容から、直近の番号を返す
    ''' </summary>
    ''' <param name="start">検索開始リスト位置</param>
    ''' <returns>見つかった番号値 負数の場合エラー</returns>

    Private Function GetTeachPos(start As Integer) As Integer

        ' Looks forward from start for a name whose first space-separated token is an integer and
        ' returns it minus one, so "0010 MOV" gives 9. A name with fewer than two tokens ends the
        ' search, returning -1 if it is the first checked, or 0 once an earlier TryParse has
        ' failed, since a failed TryParse sets x to 0.
        Dim i As Integer
        Dim x As Integer = -1
        Dim resultPtxtLst(2) As String

        For i = start To lstPos.Items.Count - 1

            resultPtxtLst = Split(m_PosData(i).itmname.Trim, " ")
            ' 文法エラー
            If resultPtxtLst.Length < 2 Then Return x

            If Int32.TryParse(resultPtxtLst(0), x) Then
                Return x - 1
            End If

        Next
        ' Reached only if the forward scan finds nothing; scans from the end and returns the
        ' number as it is, without subtracting one.
        For i = lstPos.Items.Count - 1 To 0 Step -1

            resultPtxtLst = Split(m_PosData(i).itmname.Trim, " ")
            ' 文法エラー
            If resultPtxtLst.Length < 2 Then Return x

            If Int32.TryParse(resultPtxtLst(0), x) Then
                Return x
            End If
        Next

        Return x
    End Function

    '2022.11.11
    Public Sub SetPosition(pos As Integer, ByRef rEx() As Boolean, ByRef pEx() As Boolean)
        ' Applies entry pos without sending and reports the robot and positioner move flags; pos
        ' is narrowed to Short, so values above 32767 throw.
        Dim i As Integer
        Dim p As Short = pos

        getPosData(p, False)
        pos = p
        For i = 0 To 1

            rEx(i) = m_MoveAxis.robot(i)
            pEx(i) = m_MoveAxis.posi(i)
        Next i

    End Sub

    ''' <summary>
    ''' pの位置データを座標値の配列に格納する
    ''' </summary>
    ''' <param name="p">PosData</param>
    ''' <returns>格納した座標値のArray</returns>

    Private Function setData(ByRef p As PosData) As Double(,)

        ' Returns a 15 by 2 array for robot 0 and positioner 0 only: rows 0–5 hold the stored pose
        ' (X/Y/Z still scaled), rows 6–8 robot axes 6–8, rows 9–14 positioner axes; column 1 stays
        ' zero.
        Dim i As Integer
        i = 0

        Dim pos(14, 1) As Double
        pos(0, 0) = p.rbtpi(i).ix
        pos(1, 0) = p.rbtpi(i).iy
        pos(2, 0) = p.rbtpi(i).iz
        pos(3, 0) = p.rbtpi(i).ia
        pos(4, 0) = p.rbtpi(i).ib
        pos(5, 0) = p.rbtpi(i).ic
        pos(6, 0) = p.robot(i, 6)
        pos(7, 0) = p.robot(i, 7)
        pos(8, 0) = p.robot(i, 8)
        pos(9, 0) = p.posi(i, 0)
        pos(10, 0) = p.posi(i, 1)
        pos(11, 0) = p.posi(i, 2)
        pos(12, 0) = p.posi(i, 3)
        pos(13, 0) = p.posi(i, 4)
        pos(14, 0) = p.posi(i, 5)
        Return pos
    End Function

    ''' <summary>
    ''' Flips the joint mark menu check when data exists; with no data the check is left alone.
    ''' </summary>
    Private Sub DisplayCornMark()
        Dim i As Integer

        If m_PosData IsNot Nothing Then


            Dim ary(m_PosData.Length - 1) As Integer

            For i = 0 To m_PosData.Length - 1
                ary(i) = i
            Next


            If _mnSubPoint_10.Checked Then
                _mnSubPoint_10.Checked = False
            Else
                _mnSubPoint_10.Checked = True
            End If

        End If


    End Sub

    ''' <summary>
    ''' Refreshes enabled states just before the File menu opens, so they match the current
    ''' selection.
    ''' </summary>
    Private Sub mnFile_DropDownOpening(sender As Object, e As EventArgs) Handles mnFile.DropDownOpening
        enableMenu()

    End Sub
End Class
