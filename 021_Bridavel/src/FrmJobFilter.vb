' Shows a filtered copy of the parent form's job list, keeping only rows whose command number is
' switched on in the CMD_FILTER section of JobEditor.ini, and lets the user edit those rows and
' send the edits back. SetParent, SetDgv and RbtNo must be set before the form loads, because Load
' uses them to build the command list (GetCmdNo), copy matching rows (InitDgv) and set captions
' (SetChar). The command change menu opens FrmEdit on the current row, and EndCmdChange writes
' that editor's result into the row and marks it changed. The apply menu sends each marked row to
' the parent, and closing is refused while changes are still waiting to be applied.
Option Strict On
''' <summary>
'''  ジョブフィルター
''' </summary>
Public Class FrmJobFilter

    ''' <summary>
    ''' The ini key is KEY_USE followed by the command number, so command 12 is looked up as
    ''' Check_12 in this section.
    ''' </summary>
    Private Const SEC_FILTER As String = "CMD_FILTER"
    Private Const KEY_USE As String = "Check_"

    ''' <summary>ジョブデファインクラス</summary>
    Private m_CJobDef As ClsJobDefine

    ''' <summary>このジョプで使用している命令リスト</summary>
    Private m_CmdList As New List(Of Integer)

    ''' <summary>変更フラグ  True:変更した</summary>
    Private m_ChgFlg As Boolean = False

    ''' <summary>直前のフォームの横幅</summary>
    Private m_BeWidth As Integer

    ''' <summary>親フォーム（FrmMain)</summary>
    Private m_FrmParent As FrmMain
    ''' <summary>親フォームからのセット 親フォーム</summary>
    Public WriteOnly Property SetParent() As FrmMain
        Set(value As FrmMain)
            m_FrmParent = value
        End Set
    End Property

    ''' <summary>親フォームからのセット 使用ロボットNo ALLは-1</summary>
    Private m_RbtNo As Integer
    ''' <summary>親フォームからのセット 使用ロボットNo ALLは-1</summary>
    Public WriteOnly Property RbtNo() As Integer
        Set(value As Integer)
            m_RbtNo = value
        End Set
    End Property

    ''' <summary>親フォームからのセット　現ロボット名</summary>
    Private m_Header As String
    ''' <summary>親フォームからのセット　現ロボット名</summary>
    Public WriteOnly Property SetHeader() As String
        Set(value As String)
            m_Header = value
        End Set
    End Property

    ''' <summary>取得する命令名称</summary>
    Private m_CmdName As String
    Public ReadOnly Property GetCmdName() As String
        Get
            Return m_CmdName
        End Get
    End Property


    ''' <summary>取得する動作タイプ名称</summary>
    Private m_TypeName As String
    Public ReadOnly Property GetTypeName() As String
        Get
            Return m_TypeName
        End Get
    End Property

    ''' <summary>呼び出し元のジョブ一覧（フィルターしていない状態) </summary>
    Private m_OrgDgv As DataGridView
    ''' <summary>
    ''' Row 0 of this grid is treated as a header: InitDgv skips it, and its cell 1 is passed to the
    ''' edit form as the header text.
    ''' </summary>
    Public WriteOnly Property SetDgv() As DataGridView
        Set(value As DataGridView)
            m_OrgDgv = value
        End Set
    End Property
    ''' <summary>命令の変更状態配列</summary>
    Private m_CmdChg() As Boolean

    ''' <summary>ポイント情報クラス</summary>
    Private m_Cpoint As ClsPoint
    ''' <summary>ポイント情報クラスの呼び出し</summary>
    Public Property PointCls() As ClsPoint
        Set(value As ClsPoint)
            m_Cpoint = value
        End Set
        Get
            Return m_Cpoint
        End Get
    End Property

    ''' <summary>ポイント情報ステップ 複数の場合、配列追加</summary>
    Private m_PointInfo As New List(Of FrmEdit.POINT_INFO)
    ''' <summary>
    ''' Returns the live list; FrmEdit_FormClosed replaces it with the edit form's list each time an
    ''' edit form closes.
    ''' </summary>
    Public ReadOnly Property GetPointInfo() As List(Of FrmEdit.POINT_INFO)
        Get
            Return m_PointInfo
        End Get
    End Property
    Private Sub FrmJobFilter_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' The size at load becomes the minimum, so the grid can never shrink below its starting
        ' layout; m_BeWidth is the baseline that ResizeEnd measures width changes against.
        MinimumSize = New Size(Me.Width, Me.Height)
        m_BeWidth = Me.Width

        '位置設定
        ClsMoniPosMgr.Instance.SetMoniPos(Me, m_RbtNo, 0)

        '一覧のサイズ
        Dgv1.Width = ClientSize.Width - 40
        ' A 40-pixel margin is left on each axis, and anchoring to all four sides keeps that
        ' margin on later resizes.
        Dgv1.Height = ClientSize.Height - 40
        Dgv1.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right

        '使用している命令の取得
        GetCmdNo()
        '初期化
        InitDgv()

        ' No row passed the filter; the form closes at once and SetChar is skipped. m_ChgFlg is
        ' still False, so the closing handler saves the position instead of cancelling.
        If Dgv1.Rows.Count = 0 Then
            ' &i  エラー！\n抽出する命令がありません。        
            Dim msg = ClsResource.Instance.GetString("FJ_JobFilter_02")
            MessageBox.Show(msg, "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.Close()
            Return
        End If

        '文字列変更
        SetChar()

    End Sub
    Private Sub FrmJobFilter_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        Dim colcount As Integer = Dgv1.ColumnCount
        ' Only the last column takes up the width change: widening the form from 800 to 900 adds
        ' 100 to it. A plain move also raises ResizeEnd, but the change is then 0.
        Dim ChgWidth = Me.Width - m_BeWidth

        If colcount = 0 Then
            Return
        End If

        With Dgv1.Columns(colcount - 1)
            .Width += ChgWidth
        End With

        '直前の横幅
        m_BeWidth = Me.Width
    End Sub

    ''' <summary>
    ''' While edits are unapplied, every close is cancelled, including the title-bar close;
    ''' otherwise the window position is saved for this robot number.
    ''' </summary>
    Private Sub FrmJobFilter_FormClose(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        If m_ChgFlg Then
            ' &i  エラー！\n命令の変更が確定されていません。\n一度、反映してから閉じてください。
            Dim msg = ClsResource.Instance.GetString("FJ_JobFilter_03")
            MessageBox.Show(msg, "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            e.Cancel = True
        Else
            '位置保存
            ClsMoniPosMgr.Instance.SavePosition(Me, m_RbtNo, 0)
        End If
    End Sub

    ''' <summary>
    ''' 使用している命令番号の取得
    ''' </summary>
    Private Sub GetCmdNo()

        m_CJobDef = ClsJobDefine.Instance

        ' 命令リストの取得

        Dim CmdList As New List(Of Integer)

        CmdList.Clear()
        ' CmdList receives the candidate command numbers, which GetIniFilter then narrows.
        m_CJobDef.GetCmdDispListSem(CmdList)

        GetIniFilter(CmdList)

    End Sub

    ''' <summary>
    ''' ini ファイルから使用している命令番号を取得
    ''' </summary>
    ''' <param name="CmdList">命令リスト</param>
    Private Sub GetIniFilter(ByVal CmdList As List(Of Integer))

        Dim Cjem As New ClsJobEditCmm

        Dim kname As String = ""
        Dim UseFlg As Integer

        m_CmdList.Clear()
        For indx As Integer = 0 To CmdList.Count - 1

            kname = KEY_USE + CmdList(indx).ToString
            ' The default of 0 means a missing key counts as off, so only commands with a nonzero
            ' Check_ entry are kept, in CmdList order. The path is relative to the current working
            ' directory.
            UseFlg = Cjem.ReadIniInt(SEC_FILTER, kname, 0, ".\JobEditor.ini")

            If UseFlg <> 0 Then m_CmdList.Add(CmdList(indx))

        Next

    End Sub

    ''' <summary>
    ''' フォーム情報の初期化
    ''' </summary>
    Private Sub InitDgv()
        '-------------------------------------------------------------------------------
        '   機能：一覧表示の初期化を行う
        '-------------------------------------------------------------------------------

        Dim ColWidth As Integer() = {0, 40, 100, 100, 0, 600}

        ' The six-entry template is resized to the source grid's column count, which truncates it
        ' or pads it with zero widths.
        Dim Clms As Integer = m_OrgDgv.ColumnCount
        ReDim Preserve ColWidth(Clms - 1)

        ' Columns after index 4 share 600 pixels: with 8 columns ResLine is 3, so columns 5 to 7
        ' get 200 each; with 6 columns, column 5 gets all 600.
        Dim ResLine As Integer = Clms - 4 - 1

        Dim indx As Integer
        For indx = 1 To ResLine
            ColWidth(4 + indx) = CInt(600 / ResLine)
        Next

        'データグリッドビューの設定 230329
        Dgv1.ReadOnly = True
        Dgv1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Dgv1.MultiSelect = False
        Dgv1.RowHeadersVisible = False
        Dgv1.ColumnHeadersVisible = False
        '選択時の前景色・背景色を設定する
        Dgv1.DefaultCellStyle.SelectionForeColor =
            System.Drawing.Color.Black
        Dgv1.DefaultCellStyle.SelectionBackColor =
            System.Drawing.Color.Cyan

        '背景色設定
        Dgv1.BackgroundColor = System.Drawing.Color.White

        '列ヘッダーの書式設定を行う
        'ユーザーの設定したスタイルを使用するようにする
        Dgv1.EnableHeadersVisualStyles = False

        '背景色を変更する
        Dgv1.ColumnHeadersDefaultCellStyle.BackColor = Color.DimGray

        ' The filtered grid has exactly as many columns as the source, so cell indexes match
        ' between the two.
        Dgv1.ColumnCount = ColWidth.Length

        ' Column 0 (the command/type key) and column 4 (the parameter string) are hidden but are
        ' still read by the edit, apply and GetCmdParam code.
        Dgv1.Columns(0).Visible = False
        Dgv1.Columns(4).Visible = False

        'データの設定(フィルタ後)
        Dim cmdno As Integer, SrchNo As Integer
        Dim tmpNo As Integer
        Dim cmdtype As Integer
        Dim FiltNo As Integer = 0

        ' Starts at 1 to skip the header row; FiltNo is the index of the next appended row in
        ' Dgv1.
        For tmpNo = 1 To m_OrgDgv.Rows.Count - 1

            '使用ロボット一覧のヘッダー行は無視

            '一覧の命令NO取得（一覧には命令番号(0)と動作NO(1)で格納されている ＝ 実際の命令番号と異なる)
            m_FrmParent.GetCmdType(m_OrgDgv.Rows(tmpNo).Cells(0).Value.ToString, cmdno, cmdtype)

            ' cmdno comes from the parent decoding cell 0, and the row is kept only if that number
            ' is in the ini-enabled list.
            SrchNo = m_CmdList.IndexOf(cmdno)
            If SrchNo < 0 Then Continue For

            '行追加
            Dgv1.Rows.Add()
            For colIdx As Integer = 0 To Clms - 1
                ' Both the value and the back colour are copied for each cell, so the highlighting
                ' from the source list is carried over.
                Dgv1.Rows(FiltNo).Cells(colIdx).Value = m_OrgDgv.Rows(tmpNo).Cells(colIdx).Value
                Dgv1.Rows(FiltNo).Cells(colIdx).Style.BackColor = m_OrgDgv.Rows(tmpNo).Cells(colIdx).Style.BackColor
            Next

            Dgv1.Rows(FiltNo).Cells(1).Style.Alignment = DataGridViewContentAlignment.MiddleRight
            FiltNo += 1
        Next

        ''列ヘッダーの表示・ソート不可・位置
        With Dgv1

            For indx = 0 To ColWidth.Length - 1
                ' A width is never set below the column's MinimumWidth, so the zero entries for
                ' hidden columns fall back to that minimum.
                .Columns(indx).Width = Math.Max(ColWidth(indx), .Columns(indx).MinimumWidth)
                .Columns(indx).SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns(indx).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Next
            ''データグリッドビューのカラム・位置
            .Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            .AllowUserToResizeRows = False
            .AllowUserToAddRows = False
            .AutoGenerateColumns = False

        End With

        ' One change flag per filtered row, all False at first. Index i matches Dgv1 row i;
        ' sorting is turned off, so the rows keep their order.
        ReDim m_CmdChg(Dgv1.Rows.Count - 1)
        Dim Cjem As New ClsJobEditCmm
        Cjem.ArrayClear(False, m_CmdChg)

    End Sub

    Private Sub SetChar()
        '--------------------------------------------------------------------
        '	機能：文字列を利用言語に設定する
        '--------------------------------------------------------------------
        Dim indx As Integer
        Dim MsgNo As Integer
        Dim Msg As String

        'フォーム
        ' &1  FrmJobFilter | ジョブフィルター
        Msg = ClsResource.Instance.GetString("FJ_JobFilter_01")
        ' The robot number is shown 1-based: m_RbtNo 0 gives [Rbt1].
        Msg &= " [Rbt" & (m_RbtNo + 1).ToString & "]"

        Me.Text = Msg

        Dim TSMenuItems =
            {ToolStripMenuItem1,    '命令変更
             ToolStripMenuItem2,    '反映
             ToolStripMenuItem3}    '閉じる

        ' The three menu captions come from resource keys FJ_JobFilter_04 to FJ_JobFilter_06,
        ' using the "00" format.
        Msg = "FJ_JobFilter_"
        MsgNo = 4
        For indx = 0 To TSMenuItems.Length - 1
            TSMenuItems(indx).Text = ClsResource.Instance.GetString(Msg & MsgNo.ToString("00"))
            MsgNo += 1
        Next

    End Sub

    Private Sub TSMenuItem1_Click(ByVal sender As System.Object,
                           ByVal e As System.EventArgs) _
                           Handles ToolStripMenuItem1.Click
        '---------------------------------------------------
        ' メニューアイテム 命令変更がクリックされた時の処理
        '---------------------------------------------------
        Dim RowsIndex As Integer

        'カレントデータグリッドビューのいちを調べる
        RowsIndex = Dgv1.CurrentCell.RowIndex

        Dim CmdType As String = CType(Dgv1.Rows(RowsIndex).Cells(0).Value, String)
        Dim ParamSeq As String = CType(Dgv1.Rows(RowsIndex).Cells(4).Value, String)
        Dim StepNo As String = CType(Dgv1.Rows(RowsIndex).Cells(1).Value, String)

        ' A row with no parameter string cannot be edited.
        If String.IsNullOrEmpty(ParamSeq) Then Exit Sub

        'ポイント情報取得
        Dim CPoint As ClsPoint = New ClsPoint
        ' A new point object is filled from the unfiltered grid for each edit; m_Cpoint is not
        ' reused here.
        CPoint.SetCmdPoint(m_OrgDgv)

        Dim FCEdit As New FrmEdit(m_FrmParent, 0, CmdType, ParamSeq, StepNo) With {.SetFrmFilter = Me,
            .RbtNo = m_RbtNo,
            .PointCls = CPoint,
            .SetHeader = CType(m_OrgDgv.Rows(0).Cells(1).Value, String)
            }

        ' Hiding the control box and disabling the grid stop the user from closing this form or
        ' changing the current row while the editor is open. EndCmdChange writes to whichever row
        ' is current.
        Me.ControlBox = False

        Dgv1.Enabled = False

        'クローズイベント追加
        AddHandler FCEdit.FormClosed, AddressOf FrmEdit_FormClosed
        FCEdit.Show()

    End Sub

    Private Sub FrmEdit_FormClosed(sender As Object, e As FormClosedEventArgs)
        'ポイント情報クラスの画面へも返す

        Dim CFEdit As FrmEdit
        CFEdit = CType(sender, FrmEdit)

        Me.ControlBox = True
        Dgv1.Enabled = True

        ' The point class and point info are taken from the closing editor and replace this form's
        ' copies.
        m_Cpoint = CFEdit.PointCls

        'ポイント情報 get内で変更コマンドも再描画 231111
        m_PointInfo = CFEdit.GetPointInfo

        RemoveHandler CFEdit.FormClosed, AddressOf FrmEdit_FormClosed

    End Sub

    Private Sub TSMenuItem2_Click(ByVal sender As System.Object,
                           ByVal e As System.EventArgs) _
                           Handles ToolStripMenuItem2.Click
        '---------------------------------------------------
        ' メニューアイテム 反映がクリックされた時の処理
        '---------------------------------------------------
        Dim CmdNo As Integer
        Dim ParamStr As String

        '変更した命令を親フォームに送る
        For indx = 0 To Dgv1.Rows.Count - 1

            '変更されたものだけ
            If m_CmdChg(indx) = False Then Continue For

            ' The number sent to the parent is parsed from cell 1, the step number column, so a
            ' non-numeric value there would throw.
            CmdNo = Integer.Parse(CStr(Dgv1.Rows(indx).Cells(1).Value))
            ParamStr = Dgv1.Rows(indx).Cells(4).Value.ToString
            m_FrmParent.FilterCmdChange(Me, CmdNo, ParamStr)

            ' Each row's flag is cleared once it has been sent, so the next apply sends only rows
            ' edited after this one.
            m_CmdChg(indx) = False

        Next

        ' Clearing the form-level flag lifts the close guard in FormClosing.
        m_ChgFlg = False

    End Sub

    Private Sub TSMenuItem3_Click(ByVal sender As System.Object,
                           ByVal e As System.EventArgs) _
                           Handles ToolStripMenuItem3.Click
        '---------------------------------------------------
        ' メニューアイテム 閉じるがクリックされた時の処理
        '---------------------------------------------------

        If m_ChgFlg Then
            ' 未反映の変更を反映するか確認
            Dim msg = ClsResource.Instance.GetString("FJ_JobFilter_07")
            Dim ans = MessageBox.Show(msg, "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            If ans = DialogResult.Yes Then

                ' PerformClick runs the apply handler on this thread before returning, so m_ChgFlg
                ' is already False and the loop ends after one one-second sleep.
                ToolStripMenuItem2.PerformClick()
                Do
                    System.Threading.Thread.Sleep(1000)
                Loop Until m_ChgFlg = False

            Else
                ' Choosing No drops the pending flag so the close can go through; the edited rows
                ' are never sent to the parent.
                m_ChgFlg = False
            End If
        End If

        '閉じる
        Me.Close()

    End Sub

    ''' <summary>変更命令名確定</summary>
    ''' <param name="FCEdit">変更する命令名称のフォーム</param>
    Public Sub EndCmdChange(ByVal FCEdit As FrmEdit)

        Dim RowsIdx As Integer

        'カレントデータグリッドビューのいちを調べる
        RowsIdx = Dgv1.CurrentCell.RowIndex

        'パラメータ比較
        Dim BeParam As String = CType(Dgv1.Rows(RowsIdx).Cells(4).Value, String)
        ' The edited parameter is compared with the row's hidden parameter string; if they are
        ' identical, nothing is marked or changed.
        Dim FAParam As String = FCEdit.GetEditParam

        '変更なし
        If BeParam = FAParam Then Exit Sub

        ' 命令変更を反映します。
        m_ChgFlg = True                        '命令変更フラグ

        ' This marks the current row for the next apply.
        m_CmdChg(RowsIdx) = True               'コマンド変更フラグ

        m_CmdName = FCEdit.GetCmdName          '命令名
        m_TypeName = FCEdit.GetTypeName        '動作

        '命令
        Dgv1.Rows(RowsIdx).Cells(2).Value = m_CmdName
        '動作
        Dgv1.Rows(RowsIdx).Cells(3).Value = m_TypeName
        'パラメータ
        Dgv1.Rows(RowsIdx).Cells(4).Value = FAParam

        ' The updated row is handed to the parent's SetParamSeq after its cells have been
        ' rewritten.
        m_FrmParent.SetParamSeq(Dgv1.Rows(RowsIdx))


    End Sub

    Public Function RowUpDown(ByVal UpFlg As Boolean) As Boolean
        '--------------------------------------------------------------------
        '	機能：カーソル上下命令の場合、表示行を切り替える
        '	引数：UpFlg	(I)   ： True: ↑  False:↓
        '	戻値：True: 移動あり／ False: 移動なし
        '--------------------------------------------------------------------
        Dim RowsIndex As Integer
        Dim Incre As Integer

        'カレントデータグリッドビューのいちを調べる
        RowsIndex = Dgv1.CurrentCell.RowIndex
        ' There is no move at either edge: Up on row 0 returns False, and with 3 rows, Down on row
        ' 2 returns False. Otherwise the current cell moves to column 1 of the row above or below.
        If UpFlg And RowsIndex = 0 Then
            RowUpDown = False
            Exit Function
        End If
        If UpFlg = False And RowsIndex = Dgv1.Rows.Count - 1 Then
            RowUpDown = False
            Exit Function
        End If

        Incre = 1
        If UpFlg Then Incre = -1
        Dgv1.CurrentCell = Dgv1.Rows(RowsIndex + Incre).Cells(1)

        RowUpDown = True

    End Function

    Public Sub GetCmdParam(ByRef CmdTypeNo As String,
                           ByRef Param As String,
                           ByRef StepNo As String)
        '--------------------------------------------------------------------
        '	機能：選択行の命令、パラメータ、ステップNoを取得する
        '	引数：CmdTypeNo	(O)   ：命令・動作番号
        '         Param  (O)   : パラメータ文字列
        '         StepNo (O)   : ステップNo
        '--------------------------------------------------------------------
        Dim RowsIndex As Integer

        'カレントデータグリッドビューのいちを調べる
        RowsIndex = Dgv1.CurrentCell.RowIndex
        'RowsIndex の行の命令タイプ、パラメータを取得
        CmdTypeNo = Dgv1.Rows(RowsIndex).Cells(0).Value.ToString
        ' All three values come from the current row as text: cell 0 is the command/type key, cell
        ' 4 the parameter and cell 1 the step number.
        Param = Dgv1.Rows(RowsIndex).Cells(4).Value.ToString
        StepNo = Dgv1.Rows(RowsIndex).Cells(1).Value.ToString

    End Sub

    ''' <summary>
    ''' This passes the call straight to the parent's GetCmdType, the same decoding that InitDgv
    ''' uses to filter rows.
    ''' </summary>
    Public Sub GetCmdType(ByVal CmdTypeNo As String,
                           ByRef CmdNo As Integer,
                           ByRef TypeNo As Integer)
        '--------------------------------------------------------------------
        '	機能：親の同処理
        '--------------------------------------------------------------------

        m_FrmParent.GetCmdType(CmdTypeNo, CmdNo, TypeNo)

    End Sub

End Class
