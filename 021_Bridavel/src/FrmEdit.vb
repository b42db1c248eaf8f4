' Implements the command edit dialog for one robot. In mode 0 it edits an existing job step whose
' command/type pair and parameter string are passed in; in mode 1 it builds a new command chosen
' from a history list. The command's definition (one CMD_INFO plus one DATA_INFO per field) is
' loaded, the space-separated parameter string is split into m_Param, and CrtControls creates
' labels and input controls in SplitCon1.Panel1, named so that field position and token sequence
' can be parsed back out. Leave handlers validate input and set m_ErrFlg, which makes the next
' EntryProc return without saving. EntryProc writes control text back into m_Param, joins it,
' tracks point-number changes and passes the result to FrmMain or FrmJobFilter.
Imports System.ComponentModel
Imports devDept.Geometry

Public Class FrmEdit

    ''' <summary>
    ''' Added to the Left of the command and type labels in mode 0 only, through m_OffSet, which
    ''' stays 0 in mode 1.
    ''' </summary>
    Private Const STEP_OFFSET = 60                                      'ラベル位置オフセット
    ''' <summary>
    ''' Largest number of history entries that are read from the INI file and kept in m_HistList.
    ''' HistoryAdd drops the oldest entry once the list grows past this.
    ''' </summary>
    Private Const HIST_CNT = 10
    ''' <summary>
    ''' The INI section is this prefix plus the zero-based robot number, so each robot keeps its own
    ''' command history.
    ''' </summary>
    Private Const SEC_CMDHIST = "CMD_HIST_"
    ''' <summary>
    ''' Key prefix for history entries, numbered from 1: Hist_1 is the most recent entry.
    ''' </summary>
    Private Const KEY_HIST = "Hist_"
    Private m_CJobDef As ClsJobDefine
    Private m_CEditParts As ClsEditParts
    Private m_CmdInfo As ClsJobDefine.CMD_INFO
    ''' <summary>
    ''' One entry per definition field, filled by GetDefineSem. Its index is the Pos that is encoded
    ''' in control names and returned by GetNameToPos.
    ''' </summary>
    Private m_DataInfo As New List(Of ClsJobDefine.DATA_INFO)
    Private m_RbtNo As Integer
    ''' <summary>
    ''' 0 edits an existing step; 1 adds new commands through the history list and palette. Most
    ''' branches in this form test this value.
    ''' </summary>
    Private m_Mode As Integer
    Private m_CmdNo As Integer
    Private m_TypeNo As Integer
    Private m_CmdName As String
    Private m_TypeName As String
    Private m_StepNo As String
    ''' <summary>
    ''' Parameter string as it was when the dialog opened, or after the last save. EntryProc
    ''' compares the edited string with it to choose OK or Cancel. AddControl sets it to "".
    ''' </summary>
    Private m_OrgParam As String
    ''' <summary>
    ''' Parameter string that the current controls were built from; split into m_Param.
    ''' </summary>
    Private m_SrcParam As String
    Private m_Param As String()
    Private m_OffSet As Integer
    ''' <summary>
    ''' Current NumericUpDown increment. The starting value 1 matches RadioButton2, which Load
    ''' checks.
    ''' </summary>
    Private m_Inc As Double = 1
    ''' <summary>
    ''' Bit flags per parameter token, indexed by Seq. Bit 1 marks a disabled axis, which is saved
    ''' wrapped in parentheses. Bit 2 marks a "---" value, which EntryProc leaves untouched.
    ''' </summary>
    Private m_AxisDisable As Integer()
    ''' <summary>
    ''' Control that ContextMenuStrip1 was opened on, read by the enable and disable menu items.
    ''' </summary>
    Private m_SelCntl As Control
    Private m_EditParam As String
    ''' <summary>
    ''' Kept parallel to ListBox1.Items: entry i holds the command and type shown by item i.
    ''' </summary>
    Private m_HistList As New List(Of HISTORY_DATA)
    Private m_Header As String
    ''' <summary>
    ''' Set by a Leave validator on bad input. The next EntryProc consumes it and returns without
    ''' saving.
    ''' </summary>
    Private m_ErrFlg As Boolean
    ''' <summary>
    ''' Point-number changes returned to the caller through GetPointInfo. It holds entries for UN_P
    ''' controls and entries made from registered positions.
    ''' </summary>
    Private m_PointInfo As New List(Of POINT_INFO)
    Private m_RbtPosi As ClsRbtPosition
    Private m_AxisUm As Integer                                         '軸単位
    Private m_CjobComm As New ClsJobEditCmm
    Private m_Cpoint As ClsPoint
    Private m_FrmParent As FrmMain
    Private m_FrmFilter As FrmJobFilter
    ''' <summary>
    ''' Last parameters entered for each command/type, shared through FrmMain. AddControl reads it
    ''' and EntryProc stores into it.
    ''' </summary>
    Private m_CmdMemory As ClsCmdMemory
    ''' <summary>
    ''' Only created in mode 1 (FrmEdit_Shown), so code that uses it runs only in that mode.
    ''' </summary>
    Private m_FrmPalette As FrmSuggestPalette
    ''' <summary>
    ''' Registered positions parsed from the parameters the controls were built from; paired index
    ''' by index with m_NewRegPoint in SetRegPoint.
    ''' </summary>
    Private m_SrcRegPoint As New ClsRegPoint
    Private m_NewRegPoint As New ClsRegPoint

    ''' <summary>
    ''' Name fragments that identify generated NumericUpDown and pull-down controls. ReSetMaxMin
    ''' casts controls whose names contain PULLNAME to ComboBox.
    ''' </summary>
    Private Const NUMUPDOWN = "Nu_"
    Private Const PULLNAME = "Pm_"

    'Controlの識別名：Tb ... 数値テキストボックス
    'Controlの識別名：Nu ... 数値アップダウン
    'Controlの識別名：Pm ... パルス信号
    '(Nu,Pmは上限下限があるテキストボックス)

    Public Structure HISTORY_DATA
        ''' <summary>
        ''' Command/type pair for one history entry, identified in SearchHist by both numbers
        ''' together.
        ''' </summary>
        Dim CmdNo As Integer
        Dim TypeNo As Integer
    End Structure

    ''' <summary>
    ''' Maps a point-number control to its number at load time and the number now entered. Entries
    ''' with an empty CntlName come from SetRegPoint instead.
    ''' </summary>
    Public Structure POINT_INFO
        Dim CntlName As String
        Dim SrcPointNo As Integer
        Dim NewPointNo As Integer
    End Structure

    Public Property RbtNo As Integer
        Get
            Return m_RbtNo
        End Get
        Set(value As Integer)
            m_RbtNo = value
        End Set
    End Property

    Public ReadOnly Property GetEditParam As String
        Get
            Return m_EditParam
        End Get
    End Property

    ''' <summary>
    ''' Header text that ClsDefToText reads for the axis unit and the default parameters. Set it
    ''' before Load and before any AddControl call.
    ''' </summary>
    Public WriteOnly Property SetHeader As String
        Set(value As String)
            m_Header = value
        End Set
    End Property

    Public ReadOnly Property GetCmdNo As Integer
        Get
            Return m_CmdNo
        End Get
    End Property

    Public ReadOnly Property GetTypeNo As Integer
        Get
            Return m_TypeNo
        End Get
    End Property

    Public ReadOnly Property GetCmdName As String
        Get
            Return m_CmdName
        End Get
    End Property

    Public ReadOnly Property GetTypeName As String
        Get
            Return m_TypeName
        End Get
    End Property

    Public ReadOnly Property GetPointInfo As List(Of POINT_INFO)
        Get
            Return m_PointInfo
        End Get
    End Property

    ''' <summary>
    ''' Point table checked by SetPointNo for POINT_NO commands in mode 0. It must be set before
    ''' saving such a step.
    ''' </summary>
    Public Property PointCls As ClsPoint
        Set(value As ClsPoint)
            m_Cpoint = value
        End Set
        Get
            Return m_Cpoint
        End Get
    End Property

    Public ReadOnly Property GetMode As Integer
        Get
            Return m_Mode
        End Get
    End Property

    ''' <summary>
    ''' When set, step moves and edited results go to this filter form instead of FrmMain.
    ''' </summary>
    Public WriteOnly Property SetFrmFilter As FrmJobFilter
        Set(value As FrmJobFilter)
            m_FrmFilter = value
        End Set
    End Property

    ''' <summary>
    ''' Mode 0 needs CmdType as "command,type" plus the step's parameter string and step number. In
    ''' mode 1 those arguments are ignored and command/type stay -1 until a history entry is chosen.
    ''' </summary>
    Public Sub New(FrmParent As FrmMain, Mode As Integer, CmdType As String, Param As String, StepNo As String)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        m_Mode = Mode
        m_CmdNo = -1
        m_TypeNo = -1
        m_OffSet = 0
        m_OrgParam = ""
        m_SrcParam = ""
        m_ErrFlg = False
        m_PointInfo.Clear()
        m_FrmParent = FrmParent
        m_CmdMemory = FrmParent.GetCmdMemory
        If Mode = 0 Then
            m_OffSet = STEP_OFFSET
            'CmdType="命令No,ﾀｲﾌﾟNo"
            Dim AryCmdType As String() = Split(CmdType, ",")
            ' For example, CmdType "12,3" gives m_CmdNo 12 and m_TypeNo 3. Integer.Parse throws on
            ' any other shape, and the constructor does not catch it.
            m_CmdNo = Integer.Parse(AryCmdType(0))
            m_TypeNo = Integer.Parse(AryCmdType(1))
            m_OrgParam = Param
            ' Both start equal. m_OrgParam is kept for change detection, and m_SrcParam drives
            ' control creation.
            m_SrcParam = Param
            m_StepNo = StepNo
        End If

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    Private Sub FrmEdit_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Selecting the middle option keeps the 1.0 increment that m_Inc starts with.
        RadioButton2.Checked = True
        SetChar()
        ' With InitFlg True, mode 1 hides the command/type labels and the add buttons until a
        ' command is picked.
        SetDisable(True)
        m_CJobDef = ClsJobDefine.Instance
        m_CEditParts = New ClsEditParts
        Dim ClsMoniPos As ClsMoniPosMgr = ClsMoniPosMgr.Instance
        ' Restores the saved window position for this robot; FrmEdit_FormClose saves it again.
        ClsMoniPos.SetMoniPos(Me, m_RbtNo, 0)
        Dim ok As Boolean
        If m_Mode = 0 Then
            ' In mode 0 an unknown command/type closes the dialog with Cancel before any control
            ' is built.
            ok = m_CJobDef.GetDefineSem(m_CmdNo, m_TypeNo, m_CmdInfo, m_DataInfo)
            If ok = False Then
                DialogResult = DialogResult.Cancel
                Me.Close()
                Return
            End If
            SetButDisp()
        Else
            ' Mode 1 fills the list from the INI history instead, and builds no controls until a
            ' selection is made.
            SetHistory()
        End If
        SuspendLayout()
        Try

            ' Returns at once in mode 1, because m_CmdInfo is still empty there.
            SetCmdType(True)
            If m_Mode = 0 Then
                Dim CdefToText As New ClsDefToText
                ' m_AxisUm keeps its previous value if the header gives no axis unit.
                ok = CdefToText.GetAxisUm(m_Header)
                If ok Then
                    m_AxisUm = CdefToText.GetAxisInfo
                End If
                ' CrtControls reads these tokens by Seq, so this split must happen before it.
                m_Param = Split(m_SrcParam, " ")
                CrtControls()
            End If
        Catch ex As Exception
            ' Any failure while building controls is shown with its stack excerpt and closes the
            ' dialog as Cancel.
            Dim MessageError As String = ex.Message + vbCrLf
            MessageError += "(" + m_CjobComm.GetExceptStr(ex.StackTrace) + ")"
            MessageBox.Show(MessageError, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            DialogResult = DialogResult.Cancel
            Me.Close()
        Finally
            ResumeLayout()
        End Try

    End Sub

    Private Sub FrmEdit_FormClose(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Button3 is disabled while a three-point command is pending in mode 1 (see SetDisable),
        ' so closing is refused until that step is added.
        If Button3.Enabled = False Then
            e.Cancel = True
        Else
            Dim ClsMoniPos As ClsMoniPosMgr = ClsMoniPosMgr.Instance
            ClsMoniPos.SavePosition(Me, m_RbtNo, 0)
        End If
    End Sub

    Private Sub FrmEdit_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        If m_Mode = 1 Then
            ' The palette is owned by this form. FrmEdit_Move keeps it docked at this form's right
            ' edge.
            m_FrmPalette = New FrmSuggestPalette
            m_FrmPalette.Show(Me)
        End If
    End Sub

    Private Sub SetChar()
        Dim ResText As ClsResource = ClsResource.Instance
        Dim Title As String = ""

        If m_Mode = 0 Then
            Title = ResText.GetString("FJ_Edit_06")
        Else
            Title = ResText.GetString("FJ_Edit_01")
        End If
        ' Robots are shown 1-based: m_RbtNo 0 gives " [Rbt1]". RbtNo must therefore be set before
        ' Load.
        Title += " [Rbt" + (m_RbtNo + 1).ToString + "]"
        Text = Title

        Label1.Text = ResText.GetString("FJ_Edit_02")
        Button2.Text = ResText.GetString("FJ_Edit_04")
        Button3.Text = ResText.GetString("FJ_Edit_05")
        ToolStripMenuItem1.Text = ResText.GetString("FJ_Edit_07")
        ToolStripMenuItem2.Text = ResText.GetString("FJ_Edit_08")
        ButDir.Text = ResText.GetString("FJ_Edit_10")
        ButDir2.Text = ResText.GetString("FJ_Edit_16")
        ButSearch.Text = ResText.GetString("FJ_Edit_11")
        LabStep.Text = ResText.GetString("FJ_Edit_13")
        ButAddUp.Text = ResText.GetString("FJ_Edit_14")
        ButAddDown.Text = ResText.GetString("FJ_Edit_15")

    End Sub

    Private Sub SetDisable(InitFlg As Boolean)
        ' Mode 1 hides the step-editing controls (step label, search buttons, position buttons,
        ' up/down, Button2). Mode 0 hides the history list and the add buttons.
        If m_Mode = 1 Then
            LabelStep.Visible = False
            If InitFlg Then
                LabelCmd.Visible = False
                LabelType.Visible = False
            Else
                LabelCmd.Visible = True
                LabelType.Visible = True
            End If
            ButDir.Enabled = False
            ButDir.Visible = False
            ButDir2.Enabled = False
            ButDir2.Visible = False
            ButSearch.Enabled = False
            ButSearch.Visible = False
            Dim ButPos() As Button = {ButPos1, ButPos2, ButPos3}
            For I As Integer = 0 To ButPos.Length - 1
                ButPos(I).Enabled = False
                ButPos(I).Visible = False
            Next
            LabStep.Visible = False
            ButUp.Visible = False
            ButDown.Visible = False
            ButUp.Enabled = False
            ButDown.Enabled = False
            Button2.Visible = False
            Button2.Enabled = False
            Dim RowChk As Integer              '0:追加可   -1:上限まで   1:下限まで
            ' FrmMain reports whether rows can still be added. At -1 only add-above stays enabled,
            ' and at 1 only add-below.
            RowChk = m_FrmParent.ChkAddRow
            If RowChk = -1 Then
                ButAddUp.Enabled = True
                ButAddDown.Enabled = False
            ElseIf RowChk = 1 Then
                ButAddUp.Enabled = False
                ButAddDown.Enabled = True
            Else
                ButAddUp.Enabled = True
                ButAddDown.Enabled = True
            End If
            ' When the current command is one of the ChkArc3 numbers, the user cannot cancel or
            ' pick another command. Only add-below is left.
            If ChkArc3() Then
                Button3.Enabled = False
                ListBox1.Enabled = False
                ButAddUp.Enabled = False
                ButAddDown.Enabled = True
            Else
                Button3.Enabled = True
            End If
            ' Before any command is picked (Load), both add buttons stay off whatever the checks
            ' above decided.
            If InitFlg Then
                ButAddUp.Enabled = False
                ButAddDown.Enabled = False
            End If
        Else
            Label1.Visible = False
            ListBox1.Visible = False
            ListBox1.Enabled = False
            ButAddUp.Visible = False
            ButAddDown.Visible = False
            ButAddUp.Enabled = False
            ButAddDown.Enabled = False
        End If
    End Sub

    Private Sub SetCmdType(InitFlg As Boolean)
        ' During Load in mode 1 there is no definition yet, so nothing is laid out.
        If m_Mode = 1 And InitFlg Then Return
        If m_Mode = 0 Then LabelStep.Text = m_StepNo
        LabelCmd.Text = m_CmdInfo.CmdName
        m_CmdName = m_CmdInfo.CmdName
        m_TypeName = m_CmdInfo.TypeName
        Dim flg As Boolean = String.IsNullOrEmpty(m_CmdInfo.TypeName)
        ' The type label is shown only when both the type name and its display position are
        ' present. SetTypePos then skips hidden labels.
        If flg = True Or String.IsNullOrEmpty(m_CmdInfo.DispType) = True Then
            LabelType.Visible = False
        Else
            LabelType.Visible = True
            LabelType.Text = m_CmdInfo.TypeName
        End If

        SetCmdPos(m_CmdInfo.DispCmd, m_CmdInfo.RecCmd)
        SetTypePos(m_CmdInfo.DispType, m_CmdInfo.RecType)

    End Sub

    ''' <summary>
    ''' StrPos is "X,Y" and StrSize is "Width,Height". For example "10,5" and "80,20" with m_OffSet
    ''' 60 give Left 70, Top 5 and size 80x20.
    ''' </summary>
    Private Sub SetCmdPos(StrPos As String, StrSize As String)
        'StrPos",".."(X,Y)
        'StrSize",".."(Width,Height)
        Dim AryPos As String() = Split(StrPos, ",")
        Dim AryPsize As String() = Split(StrSize, ",")
        LabelCmd.Left = Integer.Parse(AryPos(0))
        LabelCmd.Left += m_OffSet
        LabelCmd.Top = Integer.Parse(AryPos(1))
        LabelCmd.Width = Integer.Parse(AryPsize(0))
        LabelCmd.Height = Integer.Parse(AryPsize(1))
        If m_Mode = 0 Then
            ' In mode 0 the step label shares the command label's row and height.
            LabelStep.Top = Integer.Parse(AryPos(1))
            LabelStep.Height = Integer.Parse(AryPsize(1))
        End If

    End Sub

    Private Sub SetTypePos(StrPos As String, StrSize As String)
        If LabelType.Visible = False Then Return
        'StrPos",".."(X,Y)
        'StrSize",".."(Width,Height)
        Dim AryPos As String() = Split(StrPos, ",")
        Dim AryPsize As String() = Split(StrSize, ",")
        LabelType.Left = Integer.Parse(AryPos(0))
        LabelType.Left += m_OffSet
        LabelType.Top = Integer.Parse(AryPos(1))
        LabelType.Width = Integer.Parse(AryPsize(0))
        LabelType.Height = Integer.Parse(AryPsize(1))
    End Sub

    ''' <summary>
    ''' Walks the definition fields in order, creating a label for each DisName and an input control
    ''' for each DisData. Seq tracks the matching token in m_Param. IsLabel is never reset to True,
    ''' so once the first label or data field is seen, Seq advances twice for every field. For a
    ''' field with both label and data: the label takes Seq 0 and the control reads m_Param(1), and
    ''' the next field uses 2 and 3. A string like "X 10.00 Y 20.00" fits this layout.
    ''' </summary>
    Private Sub CrtControls()
        'm_Param() と m_DataInfo() は 1-1 で対応している
        Dim Seq As Integer = 0                                  '制御する引数の場所(Seq<m_Param.Length)
        Dim Cntl As Control
        Dim StrParam As String = ""                             '分解された引数
        Dim IsLabel As Boolean = True
        ' Edit parts must know the current definition before labels, controls or ranges are made.
        m_CEditParts.SetDataInfo = m_DataInfo
        m_CEditParts.InitMaxMin(m_DataInfo.Count)
        m_CEditParts.PosOffset = m_OffSet

        m_RbtPosi = New ClsRbtPosition
        ' One flag slot per token, cleared to 0. SetNumUpDown then records the axis status for
        ' axis controls.
        ReDim m_AxisDisable(m_Param.Length - 1)
        m_CjobComm.ArrayClear(0, m_AxisDisable)
        ' Index in Panel1.Controls of the first input control, used to set the initial focus.
        Dim CntlTabIdx As Integer = -1                                      'エラー時最初のコントロールデフォーカスするためのインデックス
        For Pos As Integer = 0 To m_DataInfo.Count - 1
            If String.IsNullOrEmpty(m_DataInfo.Item(Pos).DisName) = False Then
                'ラベルあり
                Cntl = m_CEditParts.CrtLabel(Pos, Seq, False)
                'ラベルは必ずあるとは限らない(tab順序）
                SplitCon1.Panel1.Controls.Add(Cntl)
                IsLabel = False
            End If
            If IsLabel = False Then Seq += 1
            '最大値、最小値をセットする
            m_CEditParts.SetMaxMinValue(m_Param, Pos)
            '引数ありの場合制御の種類を判定
            If String.IsNullOrEmpty(m_DataInfo.Item(Pos).DisData) = False Then
                StrParam = m_Param(Seq)

                DataTypePro(Pos, Seq, m_DataInfo.Item(Pos), StrParam)
                IsLabel = False
                ' Controls.Count - 1 is the control DataTypePro has just added, because it appends
                ' to the same collection.
                If CntlTabIdx = -1 Then CntlTabIdx = SplitCon1.Panel1.Controls.Count - 1
            End If
            If IsLabel = False Then Seq += 1
        Next

        'SetRegPoint 有効位置を登録してくる
        Dim ret As Boolean
        ' Mode 0 registers positions from the string the dialog opened with. Mode 1 uses the
        ' string built from history or defaults.
        If m_Mode = 0 Then
            ret = m_SrcRegPoint.SetRegPoint(m_OrgParam, m_DataInfo)
        Else
            ret = m_SrcRegPoint.SetRegPoint(m_SrcParam, m_DataInfo)
        End If
        If ret = False Then
            DialogResult = DialogResult.Cancel
            Me.Close()
        Else
            If CntlTabIdx <> -1 Then
                Me.ActiveControl = SplitCon1.Panel1.Controls(CntlTabIdx)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Creates the input control for one field by its Dtype and wires validation through
    ''' SetPullDown, SetNumUpDown or SetTextBox. Types not listed are axis types. If GetRbtExtIndex
    ''' rejects them, no control is created.
    ''' </summary>
    Private Sub DataTypePro(Pos As Integer, Seq As Integer, DataInfo As ClsJobDefine.DATA_INFO, Str As String)
        Dim Cntl As Control
        Dim ClsRbtData As New ClsRbtData
        Dim SubNo As Integer = 0
        Dim ExtIdx As Integer = 0

        ' Taken before the Add, so each control's TabIndex equals its position in Panel1 and tab
        ' order follows creation order.
        Dim CntlCount As Integer = SplitCon1.Panel1.Controls.Count

        '制御の種類
        Select Case DataInfo.Dtype
            '数値パラメーター
            Case "UN", "N", "UN_AX", "N_SPD", "UN_RP"
                ' Numeric fields with a value list get a pull-down; others get a NumericUpDown
                ' stepped by the current increment.
                If String.IsNullOrEmpty(DataInfo.PullDown) = False Then
                    '数値リスト有りは PullDown表示
                    Cntl = m_CEditParts.CrtPullDown(Pos, Seq, Str)
                    SetPullDown(Cntl)
                Else
                    Cntl = m_CEditParts.CrtNumeric(Pos, Seq, Str, m_Inc)
                    SetNumUpDown(Cntl, DataInfo.Dtype, Str)
                End If
                Cntl.TabIndex = CntlCount                                   'フォーカスの位置
                SplitCon1.Panel1.Controls.Add(Cntl)
            Case "UN_CN", "UN_P"
                '軸パラメーター
                Cntl = m_CEditParts.CrtNumeric(Pos, Seq, Str, m_Inc)
                SetNumUpDown(Cntl, DataInfo.Dtype, Str)
                Cntl.TabIndex = CntlCount                                   'フォーカスの位置
                SplitCon1.Panel1.Controls.Add(Cntl)
                If DataInfo.Dtype = "UN_P" Then
                    Dim PointInfo As New POINT_INFO
                    PointInfo.CntlName = Cntl.Name
                    ' The starting point number is kept so SetPointNo can tell whether it changed.
                    ' A non-numeric token makes Integer.Parse throw here.
                    PointInfo.SrcPointNo = Integer.Parse(Str)
                    PointInfo.NewPointNo = PointInfo.SrcPointNo
                    m_PointInfo.Add(PointInfo)
                End If

            Case "UB", "B", "UB_SP"
                'バイト型パラメーター
                Dim ToText As New ClsToText
                'データベースにデフォルトのStr=*の場合0のビット列に変更
                If Str.IndexOf("*") >= 0 Then Str = ToText.SetFixStr(DataInfo.Len, "0")
                Cntl = m_CEditParts.CrtTextBox(Pos, Seq, "D", Str)
                SetTextBox(Cntl, DataInfo.Dtype)
                Cntl.TabIndex = CntlCount                                   'フォーカスの位置
                SplitCon1.Panel1.Controls.Add(Cntl)
            Case "UH", "H"
                'ワード型パラメーター
                Cntl = m_CEditParts.CrtTextBox(Pos, Seq, "D", Str)
                SetTextBox(Cntl, DataInfo.Dtype)
                Cntl.TabIndex = CntlCount                                   'フォーカスの位置
                SplitCon1.Panel1.Controls.Add(Cntl)
            Case "UC", "C"
                '文字列パラメーター
                Str = Str.Replace(ChrW(2), " ")
                Cntl = m_CEditParts.CrtTextBox(Pos, Seq, "D", Str)
                SetTextBox(Cntl, DataInfo.Dtype)
                Cntl.TabIndex = CntlCount                                   'フォーカスの位置
                SplitCon1.Panel1.Controls.Add(Cntl)
            Case "U_PM"
                'Dword型テキストボックス
                Cntl = m_CEditParts.CrtTextBox(Pos, Seq, "D", Str)
                SetTextBox(Cntl, DataInfo.Dtype)
                Cntl.TabIndex = CntlCount                                   'フォーカスの位置
                SplitCon1.Panel1.Controls.Add(Cntl)
            Case "UB_REG"
                'Byte型レジスタテキストボックス
                Cntl = m_CEditParts.CrtTextBox(Pos, Seq, "D", Str)
                SetTextBox(Cntl, DataInfo.Dtype)
                Cntl.TabIndex = CntlCount                                   'フォーカスの位置
                SplitCon1.Panel1.Controls.Add(Cntl)
            Case Else
                ' A negative SubNo means the type is not a robot axis type, so no control is
                ' created for this field.
                SubNo = ClsRbtData.GetRbtExtIndex(DataInfo.Dtype, ExtIdx)          'SubNo = 1 - 3 ExtIdx = X Y Z
                If SubNo < 0 Then Return
                Cntl = m_CEditParts.CrtNumeric(Pos, Seq, Str, m_Inc)
                SetNumUpDown(Cntl, DataInfo.Dtype, Str)
                Cntl.TabIndex = CntlCount                                   'フォーカスの位置
                SplitCon1.Panel1.Controls.Add(Cntl)
        End Select
    End Sub


    Public Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Point changes belong to the previous command, so they are dropped before switching.
        m_PointInfo.Clear()
        HistoryAdd()                                                  '登録
        AddControl()
    End Sub

    ''' <summary>
    ''' Only stores the numbers. The controls change only when AddControl runs.
    ''' </summary>
    Public Sub SetCmdAndType(CmdNo As Integer, TypeNo As Integer)
        m_CmdNo = CmdNo
        m_TypeNo = TypeNo
    End Sub

    ''' <summary>
    ''' Rebuilds the controls for m_CmdNo/m_TypeNo in mode 1. It prefers the parameters last used
    ''' for this command from m_CmdMemory, and falls back to the defaults built from the header.
    ''' Screen updates are held between BeginCntlUpdate and EndCntlUpdate.
    ''' </summary>
    Private Sub AddControl()
        Dim ok As Boolean
        Dim ClsCntlUP As New ClsJobEditCmm
        ClsCntlUP.BeginCntlUpdate(Me)
        ' Old controls must go before the new definition is laid out, or their names would collide
        ' with the new Pos/Seq names.
        DelControl()
        SetDisable(False)
        ok = m_CJobDef.GetDefineSem(m_CmdNo, m_TypeNo, m_CmdInfo, m_DataInfo)
        If ok = False Then
            DialogResult = DialogResult.Cancel
            Me.Close()
            Return
        End If
        SetCmdType(False)
        Dim CDefToText As New ClsDefToText
        ' Builds the default parameter string for the definition, read below through GetParam.
        ok = CDefToText.DefToText(m_Header, m_DataInfo)
        If ok = False Then
            DialogResult = DialogResult.Cancel
            Me.Close()
            Return
        End If
        'コマンド履歴を参照 
        Dim Param As String = ""
        ok = m_CmdMemory.GetParam(m_CmdNo, m_TypeNo, Param)
        If ok Then
            'Param    AX(X方向直線軸)履歴を反映 
            Param = m_CmdMemory.AxisFormat(m_CmdNo, m_TypeNo, Param, CDefToText.GetParam)
        Else
            Param = CDefToText.GetParam
        End If
        ' An empty original string means any built parameters count as changed.
        m_OrgParam = ""
        m_SrcParam = Param
        m_Param = Split(m_SrcParam, " ")
        m_AxisUm = CDefToText.GetAxisInfo
        SetButDisp()
        Try
            ' Errors here are reported, but the dialog stays open, unlike in Load.
            CrtControls()
        Catch ex As Exception
            Dim MessageError As String = ex.Message + vbCrLf
            MessageError += "(" + m_CjobComm.GetExceptStr(ex.StackTrace) + ")"
            MessageBox.Show(MessageError, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ClsCntlUP.EndCntlUpdate(Me)
        End Try

    End Sub

    ''' <summary>
    ''' Removes only generated controls, whose names split into exactly four parts on "_" (like
    ''' "Pm_009_00_1"). It walks backwards so RemoveAt does not shift the indexes still to be
    ''' visited.
    ''' </summary>
    Private Sub DelControl()
        Dim AryName As String()
        For I As Integer = SplitCon1.Panel1.Controls.Count - 1 To 0 Step -1
            AryName = Split(SplitCon1.Panel1.Controls(I).Name, "_")
            If AryName.Length <> 4 Then Continue For
            SplitCon1.Panel1.Controls.RemoveAt(I)
        Next
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' False means add below, although in mode 0 the Upper argument is only passed on in the
        ' mode 1 branch.
        EntryProc(False)
    End Sub

    ''' <summary>
    ''' Writes control values back into m_Param and joins them into m_EditParam. It then checks
    ''' point numbers and the search-shift rule, registers positions and reports the result. Mode 0
    ''' goes to FrmMain/FrmJobFilter.EndCmdChange, and mode 1 goes to EndCmdAdd above or below.
    ''' </summary>
    Private Sub EntryProc(Upper As Boolean)           '上または下に追加  True:上  False:下
        ' A Leave validator has already run when the button took focus. If it flagged an error,
        ' this click is consumed and the flag is reset.
        If m_ErrFlg = True Then
            m_ErrFlg = False
            Return
        End If

        Dim AryName As String()
        For I As Integer = 0 To SplitCon1.Panel1.Controls.Count - 1
            AryName = Split(SplitCon1.Panel1.Controls(I).Name, "_")
            If AryName.Length <> 4 Then Continue For
            ' Controls whose second name part is "T" are skipped, as in SearchCntl.
            If AryName(1) = "T" Then Continue For
            Dim Seq As Integer = m_CEditParts.GetNameToSeq(SplitCon1.Panel1.Controls(I).Name)
            Dim Val As String = SplitCon1.Panel1.Controls(I).Text
            ' A disabled axis is saved in parentheses: "12.50" becomes "(12.50)".
            If (m_AxisDisable(Seq) And 1) <> 0 Then Val = "(" + Val + ")"
            ' "---" tokens are read-only and keep their original text.
            If (m_AxisDisable(Seq) And 2) <> 0 Then Continue For
            If AryName(0) = "Tb" Then Val = Val.Replace(" ", ChrW(2))
            m_Param(Seq) = Val
            Dim ret As Boolean
            ret = SetPointNo(SplitCon1.Panel1.Controls(I).Name, Val)
            If ret = False Then Return
        Next
        ' Tokens are joined with single spaces, the same separator used by Split elsewhere, so the
        ' result round-trips.
        If m_Param IsNot Nothing Then m_EditParam = String.Join(" ", m_Param)

        ' Search-shift steps whose X, Y and Z moves are all zero are refused with the FJ_Edit_17
        ' message.
        If m_CmdNo = SrchSft Then '軸シフト微移動
            'サーチシフト復帰軸微移動は０２000０移動しない
            If CheckSearchShift(m_Param) = False Then
                frmMsgBox.Disp(ClsResource.Instance.GetString("FJ_Edit_17"), MsgBoxStyle.OkOnly, "", False)
                Return
            End If
        End If

        'SetRegPoint 有効位置を登録してくる
        Dim ok As Boolean
        ' Positions from the edited string are paired in SetRegPoint with those registered in
        ' CrtControls.
        ok = m_NewRegPoint.SetRegPoint(m_EditParam, m_DataInfo)
        If ok = False Then
            DialogResult = DialogResult.Cancel
            Me.Close()
            Return
        End If
        SetRegPoint()                                                 '位置パラメータの入れ替え処理

        ' The history list order is written back to the INI file only when a command is actually
        ' added.
        If m_Mode = 1 Then CmdHistOut()                               'History出力

        'ダイヤログオープン時引数と変更されていない場合"DialogResult.Ok"で閉じる
        '登録   "DialogResult.Ok", 閉じる場合"DialogResult.Cancel = 2"
        Dim result As DialogResult
        ' With no command picked (-1) nothing is reported. In mode 0 OK is returned only if the
        ' string changed, and mode 1 always returns OK.
        If m_CmdNo = -1 Then
            result = DialogResult.Cancel
        Else
            If m_OrgParam <> m_EditParam Then
                result = DialogResult.OK
            Else
                result = DialogResult.Cancel
            End If
            If m_Mode = 1 Then result = DialogResult.OK
            DialogResult = result
        End If

        If DialogResult = DialogResult.OK Then
            If m_Mode = 0 Then
                If m_FrmFilter Is Nothing Then
                    m_FrmParent.EndCmdChange(Me)                            'MainFormへCOM設定を反映する
                Else
                    m_FrmFilter.EndCmdChange(Me)
                End If
                ' The saved string becomes the new baseline, so saving again without edits gives
                ' Cancel.
                m_OrgParam = m_EditParam
            Else
                Dim Arc3Exec As Boolean              'Arc3を登録した場合TRUE
                Arc3Exec = ChkArc3()
                ' The caller is told whether the command just added is a ChkArc3 one.
                m_FrmParent.EndCmdAdd(Me, Upper, Arc3Exec)
            End If
            ' Remembered per command/type, so AddControl can offer these values next time.
            m_CmdMemory.CmdEntry(m_CmdNo, m_TypeNo, m_EditParam)
        End If
    End Sub

    ''' <summary>
    ''' サーチシフト復帰軸の微移動はエラーとする
    ''' </summary>
    ''' <param name="param"></param>
    ''' <returns></returns>
    Private Function CheckSearchShift(param() As String) As Boolean
        Dim a As New List(Of Boolean)
        Dim idx = Array.IndexOf(param, "X")
        If param(idx + 1) = "0.00" Then
            a.Add(False)
        Else
            a.Add(True)
        End If
        idx = Array.IndexOf(param, "Y")
        If param(idx + 1) = "0.00" Then
            a.Add(False)
        Else
            a.Add(True)
        End If
        idx = Array.IndexOf(param, "Z")
        If param(idx + 1) = "0.00" Then
            a.Add(False)
        Else
            a.Add(True)
        End If

        If (a.Contains(True) = True) Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Records the number entered in each UN_P control. In mode 0 an unchanged number is skipped.
    ''' For a POINT_NO command, a number that m_Cpoint already holds is refused with a message where
    ''' "$?$" becomes the value, and the save is aborted.
    ''' </summary>
    Private Function SetPointNo(CntlName As String, Val As String) As Boolean
        'ポイントNoの更新
        Dim NewPointNo As Integer = 0
        Dim PointInfo As POINT_INFO
        For Dcnt As Integer = 0 To m_PointInfo.Count - 1
            If CntlName = m_PointInfo(Dcnt).CntlName Then
                NewPointNo = Integer.Parse(Val)
                If m_Mode = 0 And NewPointNo = m_PointInfo(Dcnt).SrcPointNo Then Continue For
                If m_Mode = 0 And m_CmdNo = POINT_NO Then            '目標位置変更の場合は新規の場合未登録チェック
                    If m_Cpoint.ChkPoint(NewPointNo) = True Then
                        Dim Message As String = ClsResource.Instance.GetString("FJ_Edit_09")
                        Message = Message.Replace("$?$", Val)
                        MessageBox.Show(Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End If
                ' List(Of structure) returns a copy, so the changed copy has to be stored back.
                PointInfo = m_PointInfo(Dcnt)
                PointInfo.NewPointNo = NewPointNo
                m_PointInfo(Dcnt) = PointInfo
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Replaces the name-less entries from any earlier save with fresh pairs from the two
    ''' registered-position lists, matched by index. New -1 entries are skipped, and a source -1
    ''' takes the new number. For example source {3, -1} and new {5, 7} give 3→5 and 7→7.
    ''' </summary>
    Private Sub SetRegPoint()
        'コントロール削除された位置情報を消す
        Dim SrcPointNo As New List(Of Integer)
        Dim NewPointNo As New List(Of Integer)
        Dim PointInfo As New POINT_INFO
        For I As Integer = m_PointInfo.Count - 1 To 0 Step -1
            If m_PointInfo(I).CntlName = "" Then m_PointInfo.RemoveAt(I)
        Next
        SrcPointNo = m_SrcRegPoint.RegPoint
        NewPointNo = m_NewRegPoint.RegPoint
        If SrcPointNo.Count <= 0 Then Return
        PointInfo.CntlName = ""
        For I As Integer = 0 To SrcPointNo.Count - 1
            If NewPointNo(I) = -1 Then Continue For
            PointInfo.SrcPointNo = SrcPointNo(I)
            PointInfo.NewPointNo = NewPointNo(I)
            If PointInfo.SrcPointNo = -1 Then PointInfo.SrcPointNo = PointInfo.NewPointNo
            m_PointInfo.Add(PointInfo)
        Next
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Setting DialogResult before Close lets the caller see Cancel.
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub RadioButton_Changed(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged, RadioButton3.CheckedChanged
        Dim checks As Boolean() = New Boolean(2) {}
        ' Maps the three radio buttons to increments 0.1, 1 and 10.
        Dim Inc As Double() = {0.1, 1, 10}
        Dim RadBut As RadioButton = CType(sender, RadioButton)                  'Senderに関する情報
        ' CheckedChanged fires for both the button being cleared and the one being set. Only the
        ' newly checked one acts.
        If RadBut.Checked = False Then Return
        checks(0) = RadioButton1.Checked
        checks(1) = RadioButton2.Checked
        checks(2) = RadioButton3.Checked

        For I As Integer = 0 To 2
            If checks(I) Then
                NumUpDownInc(Inc(I))
                m_Inc = Inc(I)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Applies the chosen step to every generated NumericUpDown. Read-only ones ("---" values) keep
    ''' their increment of 0.
    ''' </summary>
    Private Sub NumUpDownInc(Inc As Double)
        Dim CntlCount As Integer = SplitCon1.Panel1.Controls.Count
        Dim CntlName As String
        Dim NumUpDown As NumericUpDown
        For I As Integer = 0 To CntlCount - 1
            CntlName = SplitCon1.Panel1.Controls(I).Name
            If CntlName.IndexOf(FrmEdit.NUMUPDOWN) < 0 Then Continue For
            NumUpDown = CType(SplitCon1.Panel1.Controls(I), NumericUpDown)
            If NumUpDown.ReadOnly = True Then Continue For
            NumUpDown.Increment = CDec(Inc)
        Next
    End Sub

    ''' <summary>
    ''' Wires validation by type. UC/C are checked by byte count on Leave. UB, B and UB_SP accept
    ''' binary digits. UH and H accept hex digits. U_PM and UB_REG must fill MaxLength, and accept
    ''' the characters of ChkKey2 and ChkKey1 respectively. The IME is off for the non-text types.
    ''' </summary>
    Private Sub SetTextBox(ByRef Tb As TextBox, Dtype As String)
        Select Case Dtype
            Case "UC", "C"
                AddHandler Tb.Leave, AddressOf TextBox_Leave
            Case "UB", "B", "UB_SP"
                Tb.ImeMode = ImeMode.Disable
                AddHandler Tb.Leave, AddressOf TextBox_Leave2
                AddHandler Tb.KeyPress, AddressOf TextBox_KeyPress1
            Case "UH", "H"
                Tb.ImeMode = ImeMode.Disable
                AddHandler Tb.Leave, AddressOf TextBox_Leave16
                AddHandler Tb.KeyPress, AddressOf TextBox_KeyPress3
            Case "U_PM"
                Tb.ImeMode = ImeMode.Disable
                AddHandler Tb.Leave, AddressOf TextBox_LeavePm
                AddHandler Tb.KeyPress, AddressOf TextBox_KeyPress2
            Case "UB_REG"
                Tb.ImeMode = ImeMode.Disable
                AddHandler Tb.Leave, AddressOf TextBox_LeavePm
                AddHandler Tb.KeyPress, AddressOf TextBox_KeyPress1
        End Select

    End Sub

    Private Sub SetPullDown(ByRef Cb As ComboBox)
        'DropDownStyle
        AddHandler Cb.SelectedIndexChanged, AddressOf ComboBox_SelIndexChanged
        ' A DropDownList cannot hold typed text, so only editable combos need the Leave range
        ' check.
        If Cb.DropDownStyle = ComboBoxStyle.DropDownList Then Return
        AddHandler Cb.Leave, AddressOf ComboBox_Leave
    End Sub

    ''' <summary>
    ''' Non-axis types get range tracking (ValueChanged updates dependent limits) and an empty
    ''' context menu. Axis types get a status from the token. "(" sets bit 1 and shows light gray.
    ''' "---" sets bit 2, turns dark gray and is read-only with increment 0. The status is stored in
    ''' m_AxisDisable(Seq). For example "(12.50)" gives status 1 and "---" gives 2.
    ''' </summary>
    Private Sub SetNumUpDown(ByRef Nud As NumericUpDown, Dtype As String, Str As String)
        Dim ClsRbtData As New ClsRbtData
        Dim SubNo As Integer = 0
        Dim ExtIdx As Integer = 0
        SubNo = ClsRbtData.GetRbtExtIndex(Dtype, ExtIdx)          'SubNo = 1 - 3 ExtIdx = X Y Z
        If SubNo < 0 Then
            Nud.ContextMenu = New ContextMenu
            AddHandler Nud.ValueChanged, AddressOf NumericUpDown_Changed
            AddHandler Nud.Leave, AddressOf NumericUpDown_Leave
        Else
            Dim Seq As Integer = m_CEditParts.GetNameToSeq(Nud.Name)
            Dim Status As Integer = 0
            If Str.IndexOf("("c) >= 0 Then Status = 1
            If Str.IndexOf("---") >= 0 Then Status = Status Or 2
            If (Status And 1) <> 0 Then Nud.BackColor = Color.LightGray
            If (Status And 2) <> 0 Then
                Nud.BackColor = Color.DimGray
                Nud.Increment = 0
                Nud.ReadOnly = True
            End If
            If (Status And 2) <> 0 Then
                Nud.ContextMenu = New ContextMenu
            Else
                ' Only editable axis controls get the enable/disable axis menu.
                Nud.ContextMenuStrip = ContextMenuStrip1
            End If
            m_AxisDisable(Seq) = Status
            AddHandler Nud.Leave, AddressOf NumericUpDown_Leave
        End If
    End Sub

    Private Sub ContextMenu1_Opening(sender As Object, e As CancelEventArgs) Handles ContextMenuStrip1.Opening
        Dim cms As ContextMenuStrip = CType(sender, ContextMenuStrip)
        ' Recorded for the menu item handlers, which act on this control.
        m_SelCntl = cms.SourceControl                           'ポップアップコントロール
    End Sub

    ''' <summary>
    ''' Clears bit 1 (enabled) but keeps bit 2, then applies the same to every axis control through
    ''' SetNumericAxis.
    ''' </summary>
    Private Sub ToolMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        Dim Seq As Integer = m_CEditParts.GetNameToSeq(m_SelCntl.Name)
        If m_SelCntl Is Nothing Then Return
        Dim NumUpDown As NumericUpDown = CType(m_SelCntl, NumericUpDown)
        NumUpDown.BackColor = Color.White
        '無効解除
        Dim Status As Integer
        Status = m_AxisDisable(Seq)
        Status = Status And 2
        m_AxisDisable(Seq) = Status
        SetNumericAxis(0)
    End Sub

    ''' <summary>
    ''' Sets bit 1 (disabled), so EntryProc writes the axis values in parentheses.
    ''' </summary>
    Private Sub ToolMenuItem2_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem2.Click
        Dim Seq As Integer = m_CEditParts.GetNameToSeq(m_SelCntl.Name)
        If m_SelCntl Is Nothing Then Return
        Dim NumUpDown As NumericUpDown = CType(m_SelCntl, NumericUpDown)
        NumUpDown.BackColor = Color.LightGray
        '無効指定
        Dim Status As Integer
        Status = m_AxisDisable(Seq)
        Status = Status Or 1
        m_AxisDisable(Seq) = Status
        SetNumericAxis(1)
    End Sub

    ''' <summary>
    ''' Applies enable (0) or disable (1) to every NumericUpDown whose type maps to axis index 0 to
    ''' 5. The selected control's own type must map there too, or nothing changes. Enabling clears
    ''' only bit 1 and disabling sets it, so the "---" bit 2 always survives.
    ''' </summary>
    Private Sub SetNumericAxis(Val As Integer)
        Dim ClsRbtData As New ClsRbtData
        Dim Pos As Integer
        Dim Seq As Integer
        Dim SubNo As Integer = 0
        Dim ExtIdx As Integer = 0
        If m_SelCntl Is Nothing Then Return
        Pos = m_CEditParts.GetNameToPos(m_SelCntl.Name)
        SubNo = ClsRbtData.GetRbtExtIndex(m_DataInfo(Pos).Dtype, ExtIdx)          'SubNo = 1 - 3 ExtIdx = X Y Z
        If SubNo > 5 Then Return
        'ExtIdx 0 - 2 = X Y Z  3 - 5 =U V W
        For Each Ctl As Control In SplitCon1.Panel1.Controls
            If Ctl.Name.IndexOf(NUMUPDOWN) < 0 Then Continue For
            Pos = m_CEditParts.GetNameToPos(Ctl.Name)
            Seq = m_CEditParts.GetNameToSeq(Ctl.Name)
            SubNo = ClsRbtData.GetRbtExtIndex(m_DataInfo(Pos).Dtype, ExtIdx)          'SubNo = 1 - 3 ExtIdx = X Y Z
            If (SubNo < 0) Or (SubNo > 5) Then Continue For

            If Val = 0 Then
                Ctl.BackColor = Color.White
                m_AxisDisable(Seq) = m_AxisDisable(Seq) And 2
            ElseIf Val = 1 Then
                Ctl.BackColor = Color.LightGray
                m_AxisDisable(Seq) = m_AxisDisable(Seq) Or Val
            End If
        Next
    End Sub

    Private Sub SetHistory()
        ListBox1.Items.Clear()
        SetCmdHist()
    End Sub

    ''' <summary>
    ''' Reads Hist_1 upward from the robot's section in .\JobEditor.ini, which is relative to the
    ''' working directory. It stops at the first empty key and stops on a malformed entry or an
    ''' unknown command. Each entry is shown as its command and type names joined by a space.
    ''' </summary>
    Private Sub SetCmdHist()
        m_HistList.Clear()
        Dim section As String = SEC_CMDHIST + m_RbtNo.ToString
        Dim KeyTxt As String = ""
        Dim StrData As String
        Dim AryCmdType As String() = {"", ""}
        For I As Integer = 1 To HIST_CNT
            KeyTxt = KEY_HIST + I.ToString
            StrData = m_CjobComm.ReadIniStr(section, KeyTxt, "", ".\JobEditor.ini")              '命令関連No
            If String.IsNullOrEmpty(StrData) Then Return
            ' ある場合の処理
            Dim AryIni As String() = Split(StrData, ",")
            Dim CmdNo As Integer
            Dim TypeNo As Integer
            Try
                CmdNo = Integer.Parse(AryIni(0))
                TypeNo = Integer.Parse(AryIni(1))
            Catch ex As Exception
                Exit For
            End Try
            Dim ok As Boolean
            AryCmdType(0) = (AryCmdType(1) = "")
            ok = m_CJobDef.GetCmdTypeNameSem(CmdNo, TypeNo, AryCmdType)
            If ok = False Then Return

            Dim HistData As HISTORY_DATA
            HistData.CmdNo = CmdNo
            HistData.TypeNo = TypeNo
            m_HistList.Add(HistData)
            StrData = String.Join(" ", AryCmdType)
            ListBox1.Items.Add(StrData)
        Next
    End Sub

    ''' <summary>
    ''' Writes the list in its current order as Hist_1..Hist_n, most recent first, as
    ''' "command,type".
    ''' </summary>
    Private Sub CmdHistOut()
        Dim Section As String = SEC_CMDHIST + m_RbtNo.ToString
        Dim KeyTxt As String = ""
        Dim StrData As String
        For I As Integer = 0 To m_HistList.Count - 1
            KeyTxt = KEY_HIST + (I + 1).ToString
            StrData = String.Format("{0},{1}", m_HistList(I).CmdNo.ToString, m_HistList(I).TypeNo.ToString)
            m_CjobComm.WriteIniStr(Section, KeyTxt, StrData, ".\JobEditor.ini")
        Next
    End Sub

    ''' <summary>
    ''' Moves the chosen entry to the top of both the list and m_HistList, then rebuilds the
    ''' controls if the command/type differs from the current one.
    ''' </summary>
    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged
        Dim Index As Integer = ListBox1.SelectedIndex
        If Index < 0 Then Return
        If ListBox1.Items.Count < 1 Then Return
        Dim Search As Integer = SearchHist(m_HistList(Index).CmdNo, m_HistList(Index).TypeNo)
        If Search < 0 Then Return
        ' Detached so that setting SelectedIndex to 0 below does not re-enter this handler in the
        ' middle of the move.
        RemoveHandler ListBox1.SelectedIndexChanged, AddressOf ListBox1_SelectedIndexChanged
        Dim NewData As String = ListBox1.Items(Index).ToString
        ListBox1.Items.RemoveAt(Index)
        ListBox1.Items.Insert(0, NewData)
        ListBox1.SelectedIndex = 0
        AddHandler ListBox1.SelectedIndexChanged, AddressOf ListBox1_SelectedIndexChanged
        Dim NewHistData As HISTORY_DATA = m_HistList(Index)
        m_HistList.RemoveAt(Index)
        m_HistList.Insert(0, NewHistData)
        If m_CmdNo = m_HistList(0).CmdNo And m_TypeNo = m_HistList(0).TypeNo Then Return
        m_CmdNo = m_HistList(0).CmdNo
        m_TypeNo = m_HistList(0).TypeNo
        m_PointInfo.Clear()
        AddControl()
    End Sub

    ''' <summary>
    ''' Returns the first index matching both numbers, or -1.
    ''' </summary>
    Private Function SearchHist(CmdNo As Integer, TypeNo As Integer) As Integer
        For I As Integer = 0 To m_HistList.Count - 1
            If CmdNo = m_HistList(I).CmdNo And TypeNo = m_HistList(I).TypeNo Then Return I
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Puts the current command at the top of the history. An existing copy is removed first, and
    ''' the oldest entry is dropped past HIST_CNT. With 10 entries and a new command, the result is
    ''' the new one at 0 and the old tenth removed.
    ''' </summary>
    Private Sub HistoryAdd()
        Dim Pos As Integer = SearchHist(m_CmdNo, m_TypeNo)
        Dim StrData As String = ""
        If Pos >= 0 Then
            m_HistList.RemoveAt(Pos)
            ListBox1.Items.RemoveAt(Pos)
        End If
        'コマンド名称、タイプ名称
        Dim StrCmd As String() = {"", ""}
        Dim ok As Boolean
        ok = m_CJobDef.GetCmdTypeNameSem(m_CmdNo, m_TypeNo, StrCmd)                     'ジョブ定義ファイルアクセス
        If ok = False Then Return
        StrData = String.Join(" ", StrCmd)
        Dim HistData As HISTORY_DATA
        HistData.CmdNo = m_CmdNo
        HistData.TypeNo = m_TypeNo
        m_HistList.Insert(0, HistData)
        ListBox1.Items.Insert(0, StrData)
        If m_HistList.Count > HIST_CNT Then
            m_HistList.RemoveAt(m_HistList.Count - 1)
            ListBox1.Items.RemoveAt(ListBox1.Items.Count - 1)
        End If
        ListBox1.Text = StrData
        ' This raises ListBox1_SelectedIndexChanged. Since index 0 already matches
        ' m_CmdNo/m_TypeNo, that handler returns without rebuilding, and Button1_Click calls
        ' AddControl itself.
        ListBox1.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Search-shift buttons appear only for the SrchSft command. Position buttons follow the
    ''' definition's group count from MultiPosCount: none (or SrchSft) hides all three, and
    ''' otherwise the first GroupCount are shown. One group labels ButPos1 with FJ_Edit_12 alone,
    ''' and several groups append 1, 2, 3. Each button's visibility follows its Enabled state.
    ''' </summary>
    Private Sub SetButDisp()
        If m_CmdNo = SrchSft Then '軸シフト微移動
            ButDir.Enabled = True
            ButDir2.Enabled = True
            ButSearch.Enabled = True
        Else
            ButDir.Enabled = False
            ButDir2.Enabled = False
            ButSearch.Enabled = False
        End If
        ButDir.Visible = ButDir.Enabled
        ButDir2.Visible = ButDir2.Enabled
        ButSearch.Visible = ButSearch.Enabled
        Dim ClsDataInfo As New ClsDataInfo
        Dim buts As Button() = {ButPos1, ButPos2, ButPos3}
        Dim GroupCount As Integer = ClsDataInfo.MultiPosCount(m_DataInfo)

        If GroupCount < 1 Or m_CmdNo = SrchSft Then
            For I As Integer = 0 To buts.Length - 1
                buts(I).Enabled = False
                buts(I).Visible = False
            Next
        Else
            For I As Integer = 1 To buts.Length
                If I > GroupCount Then
                    buts(I - 1).Enabled = False
                Else
                    buts(I - 1).Enabled = True
                End If
                buts(I - 1).Visible = buts(I - 1).Enabled
                If GroupCount = 1 Then ButPos1.Text = ClsResource.Instance.GetString("FJ_Edit_12")
                ' For example GroupCount 2 shows ButPos1 and ButPos2 with suffixes 1 and 2.
                ' ButPos3 also gets its text but stays hidden.
                If GroupCount > 1 Then buts(I - 1).Text = ClsResource.Instance.GetString("FJ_Edit_12") + I.ToString
            Next
        End If
    End Sub

    Private Sub ButPos1_Click(sender As Object, e As EventArgs) Handles ButPos1.Click
        Dim ClsDataInfo As New ClsDataInfo
        Dim Ret As Boolean
        ' Multi-position definitions fill group 1 only; others fill every position field.
        Ret = ClsDataInfo.MultiPosChk(m_DataInfo)
        If Ret = True Then
            SetMultPosit(1)
        Else
            SetRbtPosit()
        End If
    End Sub

    Private Sub SetRbtPosit()
        ' Reads the robot's current position once. Each field's control is then filled from it.
        m_RbtPosi.GetRbtPosition(m_RbtNo)
        Try
            Dim Cntl As Control
            For I As Integer = 0 To m_DataInfo.Count - 1
                Cntl = SearchCntl(I)
                ' Mirror status fields get the binary status. Axis fields get their axis value,
                ' and SetRbtAxis ignores other types.
                If m_DataInfo(I).Dtype = "UB_SP" Then SetRbtSp(m_DataInfo(I), Cntl)                                  'ミラーステータス
                SetRbtAxis(m_DataInfo(I), Cntl)
            Next
        Catch ex As Exception
            Dim MessageError As String = ex.Message
            MessageError += "(" + m_CjobComm.GetExceptStr(ex.StackTrace) + ")"
            MessageBox.Show(MessageError, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub SetRbtSp(DataInfo As ClsJobDefine.DATA_INFO, ByRef Cntl As Control)
        'ミラーステータス
        Dim ToTxt As New ClsToText
        Dim Val As Integer
        Dim StrVal As String = ""
        Val = m_RbtPosi.GetSp
        ' For example a status of 5 becomes "101", then ClsToText.DegitAlign aligns it to
        ' DataInfo.Len.
        StrVal = Convert.ToString(Val, 2)
        StrVal = ToTxt.DegitAlign(StrVal, DataInfo.Len)
        Cntl.Text = StrVal
    End Sub

    Private Sub SetRbtAxis(DataInfo As ClsJobDefine.DATA_INFO, ByRef Cntl As Control)
        Dim ret As Integer
        Dim ClsRbtData As New ClsRbtData
        Dim ExtIdx As Integer = 0
        Dim DblVal As Double
        Dim StrVal As String = ""
        ret = ClsRbtData.GetRbtExtIndex(DataInfo.Dtype, ExtIdx)
        If ret < 0 Then Return
        ' The index returned for the field's type selects the value from the position read in
        ' SetRbtPosit or SetMultPosit.
        DblVal = m_RbtPosi(ret)
        StrVal = m_CjobComm.FormatVal(DataInfo.Len, DblVal)
        Cntl.Text = StrVal
    End Sub

    Private Sub ButPos2_Click(sender As Object, e As EventArgs) Handles ButPos2.Click
        SetMultPosit(2)
    End Sub

    Private Sub ButPos3_Click(sender As Object, e As EventArgs) Handles ButPos3.Click
        SetMultPosit(3)
    End Sub

    ''' <summary>
    ''' GetGroupPos gives the group's start field Pos and its Count. The loop fills Pos+1 to
    ''' Pos+Count-1, so the field at Pos itself is not written. For example Pos 4 and Count 5 fill
    ''' fields 5 to 8.
    ''' </summary>
    Private Sub SetMultPosit(GroupNo As Integer)
        Dim ClsDataInfo As New ClsDataInfo
        Dim Pos As Integer
        Dim Count As Integer
        Count = ClsDataInfo.GetGroupPos(m_DataInfo, GroupNo, Pos)
        m_RbtPosi.GetRbtPosition(m_RbtNo)
        Try
            Dim Cntl As Control
            For I As Integer = Pos + 1 To Pos + Count - 1
                Cntl = SearchCntl(I)
                If m_DataInfo(I).Dtype = "UB_SP" Then SetRbtSp(m_DataInfo(I), Cntl)                                  'ミラーステータス
                SetRbtAxis(m_DataInfo(I), Cntl)
            Next
        Catch ex As Exception
            Dim MessageError As String = ex.Message
            MessageError += "(" + m_CjobComm.GetExceptStr(ex.StackTrace) + ")"
            MessageBox.Show(MessageError, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    ''' <summary>
    ''' Fills the search direction fields. ButDir takes the arrow direction from ClsSearchShift.
    ''' ButDir2 uses the unit vector from the tool to the current mark, and the values stay 0 when
    ''' that vector is not longer than the threshold. SetSrchDirPosi gives the field for each of X,
    ''' Y and Z, and negative entries are skipped.
    ''' </summary>
    Private Sub ButDir_Click(sender As Object, e As EventArgs) Handles ButDir.Click, ButDir2.Click
        Dim ClsSearchShift As New ClsSearchShift                'サーチシフトクラス
        Dim CurDir As Double() = New Double(2) {}               'サーチシフト方向      X  Y  Z
        Dim StrVal As String                                    '値の書式変換用文字列
        If sender Is ButDir Then
            Dim ok As Boolean
            ok = ClsSearchShift.GetSrchShiftDir(CurDir)             '矢印方向
            If ok = False Then Return
        ElseIf sender Is ButDir2 Then
            Dim ToolToCmd As New Point3D
            If frmView.Instance.GetToolToCurrentMarkVector(m_RbtNo, ToolToCmd) = False Then Return         'カレント・マーク座標情報（Z向き基準・アップデート）    
            Dim ToolToCmd_V As Vector3D = ToolToCmd.AsVector
            If ToolToCmd_V.Length > 0.0000873 Then
                ToolToCmd_V.Normalize()
                ' The cast to Vector2D supplies the X and Y parts; Z is read directly.
                CurDir(0) = CType(ToolToCmd_V, Vector2D).X
                CurDir(1) = CType(ToolToCmd_V, Vector2D).Y
                CurDir(2) = ToolToCmd_V.Z
            End If
        End If
        Dim SrchDirIdx As Integer() = {-1, -1, -1}      'コマンド電文のX Y Z座標の位置
        ClsSearchShift.SetSrchDirPosi(m_TypeNo, SrchDirIdx)
        For I As Integer = 0 To 2
            If SrchDirIdx(I) < 0 Then Continue For
            StrVal = m_CjobComm.FormatVal(m_DataInfo(SrchDirIdx(I)).Len, CurDir(I))
            Dim Cntl As Control = SearchCntl(SrchDirIdx(I))
            Cntl.Text = StrVal
        Next

    End Sub

    ''' <summary>
    ''' Runs a search shift with the parameters and direction typed in the fields. It then writes
    ''' back the three result coordinates, the target object as a binary string and six reference
    ''' values. The form is disabled during SrcShiftExec and re-enabled on return and in the error
    ''' path.
    ''' </summary>
    Private Sub ButSearch_Click(sender As Object, e As EventArgs) Handles ButSearch.Click
        Dim SrchParam As Integer() = Nothing            'サーチシフト パラメータ
        Dim SrchObject As Integer                                   'サーチ対象リファレンス
        Dim SrchDirection As Double() = New Double(2) {}            'サーチ進行方向  X-Z
        Dim SrchResult As Double() = New Double(2) {}               'サーチシフトによる現在位置 X-Z
        Dim SrchRefResult As Double() = New Double(5) {}            'サーチシフトによるリファレンス値 X-W
        Dim SrchObjIdx As Integer                                   'サーチ対象リファレンス引数位置
        Dim SrchIndex As Integer() = New Integer(2) {}              'サーチ方向引数位置
        Dim SrchResIdx As Integer() = New Integer(2) {}             'サーチ方向結果引数位置
        Dim SrcRefIdx As Integer() = New Integer(5) {}              'ret_refflag.orig(0)-ref(5)
        Dim Cntl As Control
        Dim ToText As New ClsToText
        Dim StrVal As String
        Dim ok As Boolean
        Dim ClsSearchShift As New ClsSearchShift        'Step > サーチシフトクラス
        Try
            SetSrchParam(SrchParam)                     'サーチパラメーター設定

            If SrchParam Is Nothing Then
                MessageBox.Show("SetSrchParam() Error", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If
            '                                                   'サーチ進行方向位置
            ClsSearchShift.SetSrchDirPosi(m_TypeNo, SrchIndex)      '進行方向インデックス位置の取得
            'SrchDirIdx はX-Z の順位
            For I As Integer = 0 To 2
                Cntl = SearchCntl(SrchIndex(I))
                ' Direction fields must hold plain numbers; a parse failure lands in the Catch.
                SrchDirection(I) = Double.Parse(Cntl.Text)
            Next
            ok = ClsSearchShift.SetSrchPosi(m_TypeNo, SrchResIdx, SrchObjIdx, SrcRefIdx)                    'リファレンスの位置インデックスを取得
            If ok = False Then
                MessageBox.Show("SetSrchPosi() Error", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If
            Enabled = False
            'Step > サーチシフト位置算出
            ok = ClsSearchShift.SrcShiftExec(m_RbtNo, m_TypeNo, SrchParam, SrchDirection, SrchResult, SrchObject, SrchRefResult)

            Enabled = True
            If ok = False Then
                ' On failure the fields are left unchanged.
                Return                                                  'TestRun未接続はエラー終了する
            End If
            For I As Integer = 0 To 2                                   'SrchResIdx はX-Z の順位
                StrVal = m_CjobComm.FormatVal(m_DataInfo(SrchResIdx(I)).Len, SrchResult(I))
                Cntl = SearchCntl(SrchResIdx(I))
                Cntl.Text = StrVal
            Next
            '目標位置-更新
            StrVal = Convert.ToString(SrchObject, 2)
            StrVal = ToText.DegitAlign(StrVal, m_DataInfo(SrchObjIdx).Len)
            Cntl = SearchCntl(SrchObjIdx)
            Cntl.Text = StrVal
            '                                                           'X-U, Y-V, Z-W
            For I As Integer = 0 To 5                                   'SrchRefIdx はX-W の順位
                StrVal = m_CjobComm.FormatVal(m_DataInfo(SrcRefIdx(I)).Len, SrchRefResult(I))
                Cntl = SearchCntl(SrcRefIdx(I))
                Cntl.Text = StrVal
            Next
        Catch ex As Exception
            Dim MessageError As String = ex.Message + vbCrLf
            MessageError += "(" + m_CjobComm.GetExceptStr(ex.StackTrace) + ")"
            MessageBox.Show(MessageError, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Enabled = True
        End Try


    End Sub

    ''' <summary>
    ''' Collects the integer values of the fields listed by SetSrchParamPosi. If that list is
    ''' Nothing, Param stays Nothing and ButSearch_Click reports the error.
    ''' </summary>
    Private Sub SetSrchParam(ByRef Param As Integer())
        Dim ClsSearchShift As New ClsSearchShift      'サーチシフト  
        Dim ArySrchParam As Integer() = Nothing               'SrchParam = Step > サーチシフト パラメーターインデックス
        Dim Cntl As Control
        ArySrchParam = ClsSearchShift.SetSrchParamPosi(m_TypeNo)
        If ArySrchParam Is Nothing Then Return
        ReDim Param(ArySrchParam.Length - 1)
        For I As Integer = 0 To ArySrchParam.Length - 1
            Cntl = SearchCntl(ArySrchParam(I))
            Param(I) = Integer.Parse(Cntl.Text)
        Next
    End Sub

    Private Sub ButUp_Click(sender As Object, e As EventArgs) Handles ButUp.Click
        SetChgCmd(True)
    End Sub

    Private Sub ButDown_Click(sender As Object, e As EventArgs) Handles ButDown.Click
        SetChgCmd(False)
    End Sub

    ''' <summary>
    ''' Moves the selection up or down in the grid of FrmMain or of the filter form. If the move
    ''' happened, the dialog reloads that step's command, parameters and step number and rebuilds
    ''' the controls. Values not yet saved on the previous step are dropped.
    ''' </summary>
    Private Sub SetChgCmd(UpFlg As Boolean)
        Dim Result As Boolean
        If m_FrmFilter Is Nothing Then
            Result = m_FrmParent.RowUpDown(UpFlg)
        Else
            Result = m_FrmFilter.RowUpDown(UpFlg)
        End If

        If Result = False Then Return
        Dim CmdStepNo As String = ""      '命令
        Dim CmdParam As String = ""     'パラメータ
        Dim Step_No As String = ""
        ' Point changes belonged to the previous step, so they are cleared before loading the next
        ' one.
        m_PointInfo.Clear()
        If m_FrmFilter Is Nothing Then
            m_FrmParent.GetCmdParam(CmdStepNo, CmdParam, Step_No)
            m_FrmParent.GetCmdType(CmdStepNo, m_CmdNo, m_TypeNo)
        Else
            m_FrmFilter.GetCmdParam(CmdStepNo, CmdParam, Step_No)
            m_FrmFilter.GetCmdType(CmdStepNo, m_CmdNo, m_TypeNo)
        End If
        m_OrgParam = CmdParam
        m_SrcParam = CmdParam
        m_StepNo = Step_No
        Result = m_CJobDef.GetDefineSem(m_CmdNo, m_TypeNo, m_CmdInfo, m_DataInfo)
        If Result = False Then
            DialogResult = DialogResult.Cancel
            Me.Close()
        Else
            Dim ClsCntlUP As New ClsJobEditCmm      'コントロール書き換え開始
            ClsCntlUP.BeginCntlUpdate(Me)
            Try
                SetButDisp()
                DelControl()
                SetCmdType(True)
                m_Param = Split(m_SrcParam, " ")
                CrtControls()
            Catch ex As Exception
                Dim MessageError As String = ex.Message + vbCrLf
                MessageError += "(" + m_CjobComm.GetExceptStr(ex.StackTrace) + ")"
                MessageBox.Show(MessageError, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                DialogResult = DialogResult.Cancel
                Me.Close()
            Finally
                ClsCntlUP.EndCntlUpdate(Me)
            End Try
        End If

    End Sub

    Private Sub ButAddUp_Click(sender As Object, e As EventArgs) Handles ButAddUp.Click
        AddCmd(True)
    End Sub

    Private Sub ButAddDown_Click(sender As Object, e As EventArgs) Handles ButAddDown.Click
        AddCmd(False)
    End Sub

    ''' <summary>
    ''' Adds the current command above or below after FrmMain.ChkCmdAdd approves. Adding a ChkArc2
    ''' command switches straight to its three-point counterpart through Arc3Add, which disables the
    ''' palette and, through SetDisable, blocks cancel and the list. Adding that ChkArc3 command
    ''' then restores them. Any other command simply resets the display for the next add.
    ''' </summary>
    Private Sub AddCmd(Upper As Boolean)
        Dim AddFlg As Boolean
        AddFlg = ChkArc2()
        Dim OK As Boolean
        OK = m_FrmParent.ChkCmdAdd(AddFlg)
        If OK = False Then Return
        EntryProc(Upper)
        If ChkArc3() Then
            ButAddUp.Enabled = False
            ButAddDown.Enabled = False
            Button3.Enabled = True
            ButPos1.Enabled = False
            ListBox1.Enabled = True
            m_FrmPalette.SetEnable(True)
        End If
        If AddFlg Then
            Arc3Add()
            m_FrmPalette.SetEnable(False)
        End If

        ' After Arc3Add, m_CmdNo is a ChkArc3 number, so this reset is skipped in that case too.
        If AddFlg = False And ChkArc3() = False Then
            SetDisable(False)
            SetCmdType(False)
            SetButDisp()
        End If

    End Sub

    ''' <summary>
    ''' Swaps each two-point command constant for its three-point one, then rebuilds the controls
    ''' for it. Other commands only get the rebuild.
    ''' </summary>
    Private Sub Arc3Add()
        Select Case m_CmdNo
            Case CMove2
                m_CmdNo = CMove3
            Case CMove2Sp
                m_CmdNo = CMove3Sp
            Case ExCMove2
                m_CmdNo = ExCMove3
            Case ExCMove2Sp
                m_CmdNo = ExCMove3Sp
        End Select
        AddControl()
    End Sub

    ''' <summary>
    ''' True when m_CmdNo is one of the four listed numbers; ChkArc3 uses a second list of four.
    ''' </summary>
    Private Function ChkArc2() As Boolean
        Dim CheckArr As Integer() = {4, 84, 12, 92}
        For I As Integer = 0 To CheckArr.Length - 1
            If m_CmdNo = CheckArr(I) Then Return True
        Next
        Return False
    End Function

    Private Function ChkArc3() As Boolean
        Dim CheckArr As Integer() = {5, 85, 13, 93}
        For I As Integer = 0 To CheckArr.Length - 1
            If m_CmdNo = CheckArr(I) Then Return True
        Next
        Return False
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        ' Tab and Shift+Tab first move within SplitCon1 without wrapping. At either end, the
        ' form's own tab handling moves focus out of the container. The key is always consumed.
        If keyData = Keys.Tab OrElse keyData = (Keys.Tab Or Keys.Shift) Then
            Dim bForward As Boolean = True
            If (keyData And Keys.Shift) = Keys.Shift Then
                bForward = False
            End If
            Dim bOK As Boolean = SplitCon1.SelectNextControl(SplitCon1.ActiveControl, bForward, True, True, False)
            If bOK = False Then
                ProcessTabKey(bForward)
            End If
            Return True
        Else
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If

    End Function

    ''' <summary>
    ''' Keeps the palette's top-left corner on this form's right edge.
    ''' </summary>
    Private Sub FrmEdit_Move(sender As Object, e As EventArgs) Handles MyBase.Move
        Dim Point As New System.Drawing.Point(Left, Top)
        Point.X += Width
        If m_FrmPalette IsNot Nothing Then m_FrmPalette.Location = Point
    End Sub

    ''' <summary>
    ''' Makes each entered point number the new baseline. The caller is expected to call this after
    ''' applying the changes, so a later save compares against them.
    ''' </summary>
    Public Sub PointInfoUpdate()
        For I As Integer = 0 To m_PointInfo.Count - 1
            Dim PointInfo As POINT_INFO = m_PointInfo(I)
            PointInfo.SrcPointNo = PointInfo.NewPointNo
            m_PointInfo(I) = PointInfo
        Next
    End Sub

    ''' <summary>
    ''' Refuses text whose byte count exceeds the field's Size: focus returns, the text is selected
    ''' and m_ErrFlg blocks the next save.
    ''' </summary>
    Private Sub TextBox_Leave(sender As Object, e As EventArgs)
        Dim Tb As TextBox = CType(sender, TextBox)
        Dim ByteCnt As Integer = m_CjobComm.GetByteCount(Tb.Text)
        Dim SetPos As Integer = m_CEditParts.GetNameToPos(Tb.Name)
        If ByteCnt <= m_DataInfo.Item(SetPos).Size Then Return
        Try
            ' Setting ActiveControl during Leave may throw; it is ignored, and the error flag is
            ' still set.
            Me.ActiveControl = Tb
        Catch ex As Exception

        End Try
        Tb.SelectAll()
        m_ErrFlg = True
    End Sub

    ''' <summary>
    ''' Requires exactly MaxLength characters; shorter text is flagged as an error.
    ''' </summary>
    Private Sub TextBox_LeavePm(sender As Object, e As EventArgs)       'Pm_009_00_1
        Dim Tb As TextBox = CType(sender, TextBox)
        Dim TextLen As Integer = Tb.Text.Length
        If TextLen = Tb.MaxLength Then Return
        Try
            Me.ActiveControl = Tb
        Catch ex As Exception

        End Try
        Tb.SelectAll()
        m_ErrFlg = True

    End Sub

    ''' <summary>
    ''' Parses the text as binary and checks it against the field's range. A valid value is written
    ''' back through DegitAlign to MaxLength, so "11" with MaxLength 8 is reformatted from the value
    ''' 3. Non-binary text or an out-of-range value flags an error.
    ''' </summary>
    Private Sub TextBox_Leave2(sender As Object, e As EventArgs)
        Dim Tb As TextBox = CType(sender, TextBox)
        Dim SetPos As Integer = m_CEditParts.GetNameToPos(Tb.Name)
        Dim MaxVal As Double = m_CEditParts.GetMaxValue(SetPos)
        Dim MinVal As Double = m_CEditParts.GetMinValue(SetPos)
        Try
            Dim Value As Integer = Convert.ToInt32(Tb.Text, 2)
            If Value < MinVal Or Value > MaxVal Then
                Try
                    Me.ActiveControl = Tb
                Catch ex As Exception

                End Try
                Tb.SelectAll()
                m_ErrFlg = True
                Return
            End If
            Dim StrVal As String = Convert.ToString(Value, 2)
            Dim ToText As New ClsToText
            StrVal = ToText.DegitAlign(StrVal, Tb.MaxLength)
            Tb.Text = StrVal
        Catch ex As Exception
            Try
                Me.ActiveControl = Tb
            Catch ex1 As Exception

            End Try
            Tb.SelectAll()
            m_ErrFlg = True
        End Try
    End Sub

    ''' <summary>
    ''' The same as TextBox_Leave2 but base 16. Convert.ToString writes the hex digits in lower
    ''' case, for example "1F" is shown again as "1f".
    ''' </summary>
    Private Sub TextBox_Leave16(sender As Object, e As EventArgs)
        Dim Tb As TextBox = CType(sender, TextBox)
        Dim SetPos As Integer = m_CEditParts.GetNameToPos(Tb.Name)
        Dim MaxVal As Double = m_CEditParts.GetMaxValue(SetPos)
        Dim MinVal As Double = m_CEditParts.GetMinValue(SetPos)
        Try
            Dim Value As Integer = Convert.ToInt32(Tb.Text, 16)
            If Value < MinVal Or Value > MaxVal Then
                Try
                    Me.ActiveControl = Tb
                Catch ex As Exception

                End Try
                Tb.SelectAll()
                m_ErrFlg = True
                Return
            End If
            ' 16 → 16進
            Dim StrVal As String = Convert.ToString(Value, 16)
            Dim ToText As New ClsToText
            StrVal = ToText.DegitAlign(StrVal, Tb.MaxLength)
            Tb.Text = StrVal
        Catch ex As Exception
            Try
                Me.ActiveControl = Tb
            Catch ex1 As Exception

            End Try
            Tb.SelectAll()
            m_ErrFlg = True
        End Try
    End Sub

    Private Sub TextBox_KeyPress1(sender As Object, e As KeyPressEventArgs)
        If ChkKey1(e.KeyChar) = False Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox_KeyPress2(sender As Object, e As KeyPressEventArgs)
        If ChkKey2(e.KeyChar) = False Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox_KeyPress3(sender As Object, e As KeyPressEventArgs)
        If ChkKey3(e.KeyChar) = False Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Allows only "0", "1" and Backspace.
    ''' </summary>
    Private Function ChkKey1(Key As Char) As Boolean
        Select Case Key
            Case "0"c To "1"c
                '0と1
            Case vbBack
                'バックスペースキー（Backspace）
            Case Else
                Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Like ChkKey1, but also allows ".".
    ''' </summary>
    Private Function ChkKey2(Key As Char) As Boolean     'CHK2PULSE
        '不正な文字が入力された時には、KeyPressイベント内で「.」「0」「1」「BackSpace」入力以外はキャンセルする
        Select Case Key
            Case "0"c To "1"c, "."c
                '0と1 , .
            Case vbBack
                'バックスペースキー（Backspace）
            Case "/"c
                Return False
            Case Else
                Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Allows 0-9, a-f, A-F and Backspace.
    ''' </summary>
    Private Function ChkKey3(Key As Char) As Boolean
        '０～９ a～f A～F 以外はキャンセル
        Select Case Key
            Case "0"c To "9"c
                '数値
            Case "a"c To "f"c, "A"c To "F"c
                '16進
            Case vbBack
                'バックスペースキー（Backspace）
            Case ":"c, ";"c, "<"c, "="c, ">"c, "?"c, "@"c
                Return False
            Case Else
                Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' A typed value (no list item selected) is checked against the range. Out of range or
    ''' unparsable input flags an error and stays as typed. A valid value is reformatted to the
    ''' field's format. In both the selected and valid typed cases, dependent ranges are then
    ''' recomputed.
    ''' </summary>
    Private Sub ComboBox_Leave(sender As Object, e As EventArgs)
        Dim Cb As ComboBox = CType(sender, ComboBox)
        Dim SetPos As Integer = m_CEditParts.GetNameToPos(Cb.Name)
        If Cb.SelectedIndex < 0 Then
            Dim Dval As Double = 0
            Dim JudgeErr As Boolean
            JudgeErr = JudgeMaxMin(SetPos, Cb.Text, Dval)
            If JudgeErr Then
                Try
                    Me.ActiveControl = Cb
                Catch ex As Exception
                End Try
                Cb.SelectAll()
                m_ErrFlg = True
                Return
            End If
            Cb.Text = ValFormat(Dval, m_DataInfo(SetPos).Len)
        End If

        Dim ChgErr As Boolean
        ChgErr = SetChgMaxMin(sender.Name, Cb.Text)
        If ChgErr = False Then Return
        ReSetMaxMin(sender.Name)
    End Sub

    Private Sub ComboBox_SelIndexChanged(sender As Object, e As EventArgs)
        Dim Cb As ComboBox = CType(sender, ComboBox)
        Dim SetPos As Integer = m_CEditParts.GetNameToPos(Cb.Name)
        ' Unlike the Leave handler, a value is clamped and reformatted here without setting the
        ' error flag.
        If Cb.SelectedIndex = -1 Then
            Dim Dval As Double = 0
            JudgeMaxMin(SetPos, Cb.Text, Dval)
            Cb.Text = ValFormat(Dval, m_DataInfo(SetPos).Len)
        End If
        Dim ChgErr As Boolean
        '入力チェック 前回と変わっていない場合スキップ
        ChgErr = SetChgMaxMin(sender.Name, Cb.Text)
        If ChgErr = False Then Return
        ReSetMaxMin(sender.Name)
    End Sub

    ''' <summary>
    ''' Parses Str into Dval, clamped to the field's range, and returns True if anything was wrong.
    ''' For example with range 0 to 100, "150" gives Dval 100 and True. "abc" and "" become 0, are
    ''' then clamped to the minimum, and return True.
    ''' </summary>
    Private Function JudgeMaxMin(Index As Integer, Str As String, ByRef Dval As Double) As Boolean
        Dval = 0
        Dim ErrFlg As Boolean = False
        If String.IsNullOrEmpty(Str) Then
            Str = "0"
            ErrFlg = True
        End If
        If Double.TryParse(Str, Dval) = False Then
            Dval = 0
            ErrFlg = True
        End If
        Dim MaxVal As Double = m_CEditParts.GetMaxValue(Index)
        Dim MinVal As Double = m_CEditParts.GetMinValue(Index)
        If Dval < MinVal Then
            Dval = MinVal
            ErrFlg = True
        End If
        If Dval > MaxVal Then
            Dval = MaxVal
            ErrFlg = True
        End If
        Return ErrFlg
    End Function

    ''' <summary>
    ''' With no "." in Form the value's integer part is returned, so 3.7 gives "3". Otherwise the
    ''' number after the "." sets the decimals: Form "3.2" builds "0.00", and 3.14159 gives "3.14".
    ''' </summary>
    Private Function ValFormat(Value As Double, Form As String) As String
        ' "0.00"
        ' "0."
        Dim RetValue As String = ""
        Dim ary As String() = Split(Form, ".")
        If ary.Length = 1 Then
            RetValue = Value.ToString

            Dim AryLen As String() = Split(RetValue, ".")
            RetValue = AryLen(0)
        End If

        If ary.Length = 2 Then
            Dim Length As Integer = Integer.Parse(ary(1))
            Dim OutStr As String = "0." + New String("0"c, Length)
            RetValue = Value.ToString(OutStr)
        End If
        Return RetValue
    End Function

    ''' <summary>
    ''' Recomputes the limits of the fields that depend on field Pos, using Str as that field's
    ''' token. It returns False when Pos drives no other field. Param is the same array as m_Param,
    ''' so writing Param(Seq) also changes m_Param.
    ''' </summary>
    Private Function SetChgMaxMin(Name As String, Str As String) As Boolean
        Dim Pos As Integer = m_CEditParts.GetNameToPos(Name)
        Dim Seq As Integer = m_CEditParts.GetNameToSeq(Name)
        If m_CEditParts(Pos) = False Then Return False         'Set(Index  As Integer)に値を作用させない
        Dim Ary As Integer() = m_CEditParts.GetMaxMinPos(Pos)
        Dim Param As String() = m_Param
        Param(Seq) = Str

        For I As Integer = 0 To Ary.Length - 1
            m_CEditParts.SetMaxMinValue(Param, Ary(I))
        Next
        Return True
    End Function

    ''' <summary>
    ''' Applies the recomputed limits to the dependent controls. It stops at the first dependent
    ''' that has no control.
    ''' </summary>
    Private Sub ReSetMaxMin(Name As String)
        Dim Pos As Integer = m_CEditParts.GetNameToPos(Name)
        Dim Ary As Integer() = m_CEditParts.GetMaxMinPos(Pos)
        Dim Cntl As Control
        For I As Integer = 0 To Ary.Length - 1
            Cntl = SearchCntl(Ary(I))
            If Cntl Is Nothing Then Return
            If Cntl.Name.IndexOf(NUMUPDOWN) >= 0 Then ReNumMaxMin(Cntl)
            If Cntl.Name.IndexOf(PULLNAME) >= 0 Then RePullMaxMin(Cntl)
        Next
    End Sub

    ''' <summary>
    ''' Returns the first generated control, skipping "T" names, whose encoded Pos equals Index, or
    ''' Nothing.
    ''' </summary>
    Private Function SearchCntl(Index As Integer) As Control
        Dim RetCntl As Control = Nothing
        Dim AryName As String()
        Dim Pos As Integer
        For I As Integer = 0 To SplitCon1.Panel1.Controls.Count - 1
            AryName = Split(SplitCon1.Panel1.Controls(I).Name, "_")
            If AryName.Length <> 4 Then Continue For
            If AryName(1) = "T" Then Continue For
            Pos = m_CEditParts.GetNameToPos(SplitCon1.Panel1.Controls(I).Name)
            If Pos = Index Then
                RetCntl = SplitCon1.Panel1.Controls(I)
                Exit For
            End If
        Next
        Return RetCntl
    End Function

    Private Sub ReNumMaxMin(Cntl As Control)
        Dim NumUpDown As NumericUpDown = CType(Cntl, NumericUpDown)
        Dim Pos As Integer = m_CEditParts.GetNameToPos(NumUpDown.Name)
        ' A NumericUpDown moves its Value into the new range when the limits move past it.
        NumUpDown.Maximum = m_CEditParts.GetMaxValue(Pos)
        NumUpDown.Minimum = m_CEditParts.GetMinValue(Pos)
    End Sub

    Private Sub RePullMaxMin(Cntl As Control)
        Dim ComboBox As ComboBox = CType(Cntl, ComboBox)
        ' A selected list item is left alone; only typed values are clamped again.
        If ComboBox.SelectedIndex >= 0 Then Return
        Dim Pos As Integer = m_CEditParts.GetNameToPos(ComboBox.Name)
        Dim Dval As Double = 0
        JudgeMaxMin(Pos, ComboBox.Text, Dval)
        ComboBox.Text = ValFormat(Dval, m_DataInfo(Pos).Len)
    End Sub


    Private Sub NumericUpDown_Changed(sender As Object, e As EventArgs)
        Dim Nud As NumericUpDown = CType(sender, NumericUpDown)

        '入力チェック 前回と変わっていない場合スキップ
        Dim ChgErr As Boolean
        ' Each value change is pushed to the fields whose limits depend on this one.
        ChgErr = SetChgMaxMin(sender.Name, Nud.Value.ToString)
        If ChgErr = False Then Return
        ReSetMaxMin(Nud.Name)
    End Sub

    Private Sub NumericUpDown_Leave(sender As Object, e As EventArgs)
        '最大最小の幅は時によっては異なる
        Dim Cntl As Control = CType(sender, Control)
        Dim Nud As NumericUpDown = CType(sender, NumericUpDown)
        ' Copies the committed Value back into Text, because EntryProc reads Text when saving.
        Cntl.Text = Nud.Value.ToString
    End Sub


End Class
