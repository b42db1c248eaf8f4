' Turns the job steps selected in the job editor into an editable locus table and, on OK, writes a
' block of job commands for each welding condition back into the editor's grid. The constructor
' runs ConvertLocusData, which parses the rows, proposes a weld section from the F-speed pattern,
' and then fills the grid through AddLocusData and the groove segments through
' MakeGrooveCorrectionData. Grid rows match m_LocusList by position, and
' m_GrooveCorrectionDataList holds one segment per move in the same order. ButtonOK_Click
' validates and clamps the grid values, checks the step limit, inserts commands through
' ClsCmdAddEdit and calls UndoExecution on failure.
Imports Bridavel.ClsJobDefine
Imports System.Text.RegularExpressions

''' <summary>
''' The grid columns used throughout are: 0 point label, 1 command text, 2 type text, 3 number, 4
''' speed, 5 path and 6 weld section. Grid row i always describes m_LocusList(i), so any code that
''' adds, removes or reorders rows must do the same to m_LocusList. The groove, V-line and
''' line-shift dialogs are handed state held in this form's fields, and ButtonOK_Click reads that
''' state.
''' </summary>
Public Class frmJobOutput
#Region "定数"
    ''' <summary>
    ''' 出力ジョブ命令レジスタ番号Min
    ''' </summary>
    Public Const mc_OutputCmdRegNoMin As Integer = 1
    ''' <summary>
    ''' 出力ジョブ命令レジスタ番号Max
    ''' </summary>
    Public Const mc_OutputCmdRegNoMax As Integer = 239
#End Region
#Region "メンバー変数"
    ''' <summary>
    ''' 溶接条件生成フォーム
    ''' </summary>
    Private m_WeldConditionGenForm As frmWeldCondGen
    ''' <summary>
    ''' ジョブ編集フォーム
    ''' </summary>
    Private m_JobEditForm As FrmMain
    ''' <summary>
    ''' ジョブ編集フォームで選択されているステップリスト
    ''' </summary>
    Private m_StepList As New List(Of DataGridViewRow)
    ''' <summary>
    ''' 軌跡リスト
    ''' </summary>
    Private m_LocusList As New List(Of JobOutputData)
    ''' <summary>
    ''' 開先補正リスト
    ''' </summary>
    Private m_GrooveCorrectionDataList As New List(Of GrooveCorrectionData)
    ''' <summary>
    ''' V直線データ
    ''' </summary>
    Private m_VLineData As New VLineData
    ''' <summary>
    ''' ラインシフト値（溶接開始）
    ''' </summary>
    Public m_LineShiftY_WeldStart As Double
    ''' <summary>
    ''' ラインシフト値（溶接終了）
    ''' </summary>
    Public m_LineShiftY_WeldEnd As Double
    ''' <summary>
    ''' 溶接条件リスト
    ''' </summary>
    Private m_WeldConditionList As New List(Of WeldingConditionData)
    ''' <summary>
    ''' ロード正常終了フラグ
    ''' </summary>
    Public m_LoadOK As Boolean = False
    ''' <summary>
    ''' セル編集中フラグ
    ''' </summary>
    Private m_CellEditFlag As Boolean = False
#End Region
    ''' <summary>
    ''' コンストラクタ　
    ''' </summary>
    ''' <param name="WeldConditionGenForm">溶接条件生成フォーム</param>
    ''' <param name="JobEditForm">ジョブ編集フォーム</param>
    ''' <param name="stepList">ジョブ編集フォームで選択されているステップリスト</param>
    ''' <param name="weldCondList">溶接条件リスト</param>
    Public Sub New(ByVal WeldConditionGenForm As frmWeldCondGen,
                   ByVal JobEditForm As FrmMain,
                   ByVal stepList As List(Of DataGridViewRow),
                   ByVal weldCondList As List(Of WeldingConditionData))
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        ' 溶接条件生成フォーム設定
        m_WeldConditionGenForm = WeldConditionGenForm
        ' ジョブ編集フォーム設定
        m_JobEditForm = JobEditForm
        ' 選択されているステップリスト設定
        m_StepList = stepList
        ' 溶接条件リスト設定
        m_WeldConditionList = weldCondList
        ' ラインシフト値（溶接開始）
        m_LineShiftY_WeldStart = 0
        ' ラインシフト値（溶接終了）
        m_LineShiftY_WeldEnd = 0
        ' 軌跡データを作成
        Dim res As String = ConvertLocusData()
        ' ConvertLocusData returns an empty string on success and a resource message on failure.
        ' It also returns empty when one step or none is selected; the grid then stays empty but
        ' the load still counts as successful.
        If Not String.IsNullOrWhiteSpace(res) Then
            ' ロード異常終了
            frmMsgBox.Instance.Disp(res, MsgBoxStyle.Exclamation, "", False)
            ' On failure m_LoadOK is left False, and that public flag is how the caller can tell
            ' that loading did not succeed.
            Me.Close()
        Else
            ' ロード正常終了
            m_LoadOK = True
        End If
    End Sub

    ''' <summary>
    ''' 開先補正チェックボックスのチェックが変わった時の処理
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">e</param>
    Private Sub CheckBoxGrooveCorrection_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxGrooveCorrection.CheckedChanged
        ' 開先補正ボタン有効／無効設定（開先補正チェックボックスの状態と同じ）
        Me.ButtonGrooveCorrection.Enabled = Me.CheckBoxGrooveCorrection.Checked
    End Sub

    ''' <summary>
    ''' V直線チェックボックスのチェックが変わった時の処理
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">e</param>
    Private Sub CheckBoxVLine_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxVLine.CheckedChanged
        ' V直線ボタン有効／無効設定（V直線チェックボックスの状態と同じ）
        Me.ButtonVLine.Enabled = Me.CheckBoxVLine.Checked
    End Sub

    ''' <summary>
    ''' 開先補正ボタンをクリックされた時の処理
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">e</param>
    Private Sub ButtonGrooveCorrection_Click(sender As Object, e As EventArgs) Handles ButtonGrooveCorrection.Click
        ' 軌跡のスピードと姿勢チェック
        For ii As Integer = 0 To m_LocusList.Count - 1
            ' 溶接区間セット
            If DataGridView(6, ii).Value = My.Resources.JO_WeldStart Then
                ' Only the section column is copied back here. Speed and path in m_LocusList still
                ' hold the values set when the list was built, or by an earlier OK attempt.
                m_LocusList(ii).Section = Section.Start
            ElseIf DataGridView(6, ii).Value = My.Resources.JO_WeldEnd Then
                m_LocusList(ii).Section = Section.Finish
            ElseIf DataGridView(6, ii).Value = "" Then
                ' A cell holding any other value leaves the previous Section unchanged.
                m_LocusList(ii).Section = Section.None
            End If
            '初期値セット
            If String.IsNullOrWhiteSpace(m_LocusList(ii).Speed) Then
                ' An empty speed is defaulted before the rule below is checked: F1 for each-axis
                ' moves and 1 for straight and arc moves. An empty cell therefore never fails the
                ' speed rule.
                If m_LocusList(ii).Order = Order.Axis Then
                    m_LocusList(ii).Speed = "F1"
                Else
                    m_LocusList(ii).Speed = "1"
                End If
            End If
            ' Speed rule: each-axis moves must use an F speed, and both arc rows must use a
            ' numeric speed; straight moves accept either form. The first row that breaks the rule
            ' stops the handler before any clamping or before the groove dialog opens.
            If CType(m_LocusList(ii).Order, Integer) = Order.Axis _
            AndAlso Not m_LocusList(ii).Speed.StartsWith("F") Then
                ' エラーメッセージ("有効なスピードではありません。")を表示
                frmMsgBox.Instance.Disp(My.Resources.JO_MessageInvalidSpeed, MsgBoxStyle.Exclamation, "", False)
                Exit Sub
            ElseIf (m_LocusList(ii).Order = Order.Round2 OrElse m_LocusList(ii).Order = Order.Round3) _
            AndAlso m_LocusList(ii).Speed.StartsWith("F") Then
                ' エラーメッセージ("有効なスピードではありません。")を表示
                frmMsgBox.Instance.Disp(My.Resources.JO_MessageInvalidSpeed, MsgBoxStyle.Exclamation, "", False)
                Exit Sub
            End If
        Next
        '開先補正変数を初期化
        Dim SpeedStrLeft = ""
        ' WeldStartCount and WeldEndCount count the section marks. WeldEndFastFlag records a
        ' Finish that was seen while no Start had been counted yet.
        Dim WeldStartCount As Integer = 0
        Dim WeldEndCount As Integer = 0
        Dim WeldEndFastFlag As Boolean = False

        ' 速度数値
        Dim SpeedNumStr As String

        ' 軌跡変数分ループ（i=変数番号）
        For i As Integer = 0 To m_LocusList.Count - 1
            ' パス
            ' パスが０より小さい場合にパスに０をセット
            ' パスが３より大きい場合にパスに３をセット
            If m_LocusList(i).Path < 0 Then
                ' Path is clamped into 0 to 3. For example, -2 becomes 0 and 7 becomes 3.
                m_LocusList(i).Path = &H0
            ElseIf m_LocusList(i).Path > &H3 Then
                m_LocusList(i).Path = &H3
            End If

            ' 速さがFコマンドの場合
            If m_LocusList(i).Speed.StartsWith("F") Then
                ' Fのみの場合はF1をセット
                If m_LocusList(i).Speed.Length = 1 Then
                    ' A bare F becomes F1, so the one-character read below has a digit position to
                    ' read.
                    m_LocusList(i).Speed = "F1"
                End If
                ' Fから後ろを数値化
                SpeedNumStr = m_LocusList(i).Speed.Substring(1, 1)
                ' Fコマンドの後ろの値が1より小さい場合
                If Integer.Parse(SpeedNumStr) < 1 Then
                    ' Only the single character after F is parsed as the level. F0 becomes F1, F7
                    ' becomes F4, and F1 to F4 are kept as they are.
                    m_LocusList(i).Speed = "F1"
                ' Fコマンドの後ろの値が4より大きい場合
                ElseIf Integer.Parse(SpeedNumStr) > 4 Then
                    m_LocusList(i).Speed = "F4"
                End If
            ElseIf String.IsNullOrWhiteSpace(m_LocusList(i).Speed) Then
                m_LocusList(i).Speed = "1"
            Else
                ' 速さが数字の場合
                ' 速度値が1より小さい場合
                If Integer.Parse(m_LocusList(i).Speed) < 1 Then
                    ' A numeric speed is clamped into 1 to 999, and the clamped text replaces the
                    ' stored Speed. For example, 0 becomes 1 and 1500 becomes 999.
                    m_LocusList(i).Speed = "1"
                ' 速度値が999より大きい場合
                ElseIf Integer.Parse(m_LocusList(i).Speed) > 999 Then
                    m_LocusList(i).Speed = "999"
                End If
            End If

            If m_LocusList(i).Section = Section.Start Then
                ' 溶接開始カウント
                WeldStartCount += 1
            ElseIf m_LocusList(i).Section = Section.Finish Then
                If WeldStartCount = 0 Then
                    ' A Finish before any Start is flagged even when the counts end up as one and
                    ' one.
                    WeldEndFastFlag = True
                End If
                ' 溶接終了カウント
                WeldEndCount += 1
            End If
        Next

        ' With an empty list every section check is skipped, and the groove dialog opens on an
        ' empty segment list.
        If Not m_LocusList.Count = 0 Then
            ' 溶接開始・溶接終了が1つずつでない場合 または 溶接終了が溶接開始より前にある場合
            If Not (WeldStartCount = 1 AndAlso WeldEndCount = 1) OrElse WeldEndFastFlag Then
                ' エラーメッセージ("溶接区間の記載が不正です。")を表示
                frmMsgBox.Instance.Disp(My.Resources.JO_MessageInvalidSection, MsgBoxStyle.Exclamation, "", False)
                ' Exactly one Start and one Finish are required, with Start first. For example,
                ' Start, Finish, Start fails on the count, and Finish, Start fails on order.
                Exit Sub
            End If
            ' フラグ初期化
            Dim sectionFlag As Boolean = False
            ' This second pass walks from the top down to the Finish row. It rejects a Start or
            ' Finish placed on a Round2 row, and any F speed on the rows after Start up to and
            ' including Finish.
            For Each locus In m_LocusList
                ' The Start row sets sectionFlag and is itself exempt from the F check. Rows
                ' before it may use F speeds.
                If locus.Section = Section.Start AndAlso Not locus.Order = Order.Round2 Then
                    sectionFlag = True
                Else
                    If locus.Section = Section.Start AndAlso locus.Order = Order.Round2 Then
                        ' エラーメッセージ("溶接区間の記載が不正です。")を表示
                        frmMsgBox.Instance.Disp(My.Resources.JO_MessageInvalidSection, MsgBoxStyle.Exclamation, "", False)
                        Exit Sub
                    End If
                    If sectionFlag AndAlso locus.Speed.StartsWith("F") Then
                        ' エラーメッセージ("溶接区間の記載が不正です。")を表示
                        frmMsgBox.Instance.Disp(My.Resources.JO_MessageInvalidSection, MsgBoxStyle.Exclamation, "", False)
                        Exit Sub
                    End If
                    ' Leaving the loop at the Finish row ends the checks, so rows after the weld
                    ' section may use F speeds.
                    If locus.Section = Section.Finish AndAlso Not locus.Order = Order.Round2 Then
                        Exit For
                    End If
                    If locus.Section = Section.Finish AndAlso locus.Order = Order.Round2 Then
                        ' エラーメッセージ("溶接区間の記載が不正です。")を表示
                        frmMsgBox.Instance.Disp(My.Resources.JO_MessageInvalidSection, MsgBoxStyle.Exclamation, "", False)
                        Exit Sub
                    End If
                End If
            Next
        End If

        ' 開先補正格納フラグ初期化
        Dim storeFlag As Boolean = False
        ' 開先補正索引初期化
        Dim grooveIndex As Integer = 0

        ' 軌跡分ループ（i=軌跡番号）（Locus Index）
        For i As Integer = 0 To m_LocusList.Count - 2
            ' storeFlag turns on at the first section row and off at the second, so it is True
            ' from the Start row up to the row before Finish. grooveIndex advances once per move,
            ' which matches the segment order built by MakeGrooveCorrectionData. Example with four
            ' straight rows None, Start, None, Finish: segments 0, 1 and 2 get DispFlag False,
            ' True and True.
            If Not storeFlag AndAlso m_LocusList(i).Section <> 0 Then
                ' 格納中でない場合 ・ 溶接区間(Section)がある場合は格納反転
                storeFlag = True
            ElseIf storeFlag AndAlso m_LocusList(i).Section <> 0 Then
                ' 格納中の場合 ・ 溶接区間(Section)がある場合は格納反転
                storeFlag = False
            End If

            If storeFlag Then
                ' 格納中の場合
                ' 　開先補正ありフラグをTrue
                m_GrooveCorrectionDataList(grooveIndex).DispFlag = True
            Else
                ' 格納中でない場合
                ' 　開先補正ありフラグをFalse
                m_GrooveCorrectionDataList(grooveIndex).DispFlag = False
            End If

            ' 開先補正索引をカウントアップ
            grooveIndex += 1

            ' 円弧２の場合、円弧２は処理をしないので、次の軌跡へ
            If m_LocusList(i + 1).Order = Order.Round2 Then
                ' Changing i inside the For loop skips the Round2 row, because
                ' MakeGrooveCorrectionData merged Round2 and the following Round3 into one
                ' segment. Without the skip, grooveIndex would fall out of step with the segment
                ' list.
                i += 1
            End If
        Next

        ' 開先補正フォームのオープン
        Dim f As New frmGrooveCorrection(m_GrooveCorrectionDataList)
        ' The dialog receives the same list instance that this form keeps. ButtonOK_Click later
        ' reads Distance, StandardWidth and both measurement widths from that instance for the
        ' segments inside the weld section.
        f.ShowDialog()
        ' A form shown with ShowDialog is hidden, not disposed, when it closes, so it is disposed
        ' explicitly here.
        f.Dispose()
    End Sub

    ''' <summary>
    ''' V直線ボタンをクリックされた時の処理
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">e</param>
    Private Sub ButtonVLine_Click(sender As Object, e As EventArgs) Handles ButtonVLine.Click
        ' V直線フォームのオープン
        Dim f As New frmVLine(m_VLineData)
        ' The dialog is handed m_VLineData. ButtonOK_Click reads Speed, Pass, X, Y and Z from that
        ' field when the V-line box is checked.
        f.ShowDialog()
        f.Dispose()
    End Sub
    ''' <summary>
    ''' 待ち時間パネルのクリックされた時の処理
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">e</param>
    Private Sub PanelWaitTime_Click(sender As Object, e As EventArgs) Handles PanelWaitTime.Click
        ' 数値アップダウンフォーカス設定
        Me.NumericUpDownWaitTime.Focus()
    End Sub

    ''' <summary>
    ''' 待ち時間チェックボックスのチェックが変わった時の処理
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">e</param>
    Private Sub CheckBoxWaitTime_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxWaitTime.CheckedChanged
        ' 待ち時間チェックボックスのチェック状態がTrueの場合
        If Me.CheckBoxWaitTime.Checked Then
            ' パネル背景色設定（変更可）
            Me.PanelWaitTime.BackColor = Color.FromKnownColor(KnownColor.Control)
            ' 数値アップダウン背景色設定
            Me.NumericUpDownWaitTime.BackColor = Color.FromKnownColor(KnownColor.Control)
        Else
            ' パネル背景色設定（変更不可）
            Me.PanelWaitTime.BackColor = Color.FromKnownColor(KnownColor.ControlDark)
            ' 数値アップダウン背景色設定
            Me.NumericUpDownWaitTime.BackColor = Color.FromKnownColor(KnownColor.ControlDark)
        End If
        ' 数値アップダウン有効／無効設定
        Me.PanelWaitTime.Enabled = Me.CheckBoxWaitTime.Checked
        ' The panel is disabled together with the up-down, so the panel's Click handler, which
        ' focuses the up-down, cannot fire while the wait time is off.
        Me.NumericUpDownWaitTime.Enabled = Me.CheckBoxWaitTime.Checked
    End Sub

    ''' <summary>
    ''' フォームのロード時の処理
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">e</param>
    Private Sub frmJobOutput_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '文言設定
        Me.Text = My.Resources.JO_FormJobOutput
        ' Load runs after the constructor, so the grid already holds the rows from
        ' ConvertLocusData and the Enabled states it set. The code here only sets captions, locks
        ' columns and resets check states.
        Me.GroupBoxSetting.Text = My.Resources.JO_Setting
        Me.GroupBoxPattern.Text = My.Resources.JO_Pattern
        Me.GroupBoxLocus.Text = My.Resources.JO_Locus
        Me.CheckBoxAddLabel.Text = My.Resources.JO_AddLabel
        Me.CheckBoxGrooveCorrection.Text = My.Resources.JO_GrooveCorrection
        Me.CheckBoxVLine.Text = My.Resources.JO_Vline
        Me.CheckBoxWaitTime.Text = My.Resources.JO_WaitTime
        Me.CheckBoxLineShift.Text = My.Resources.JO_CmdNameLineShift
        Me.ButtonGrooveCorrection.Text = My.Resources.JO_Open
        Me.ButtonVLine.Text = My.Resources.JO_Open
        Me.ButtonLineShift.Text = My.Resources.JO_Open
        Me.ButtonCancel.Text = My.Resources.JO_Cancel
        Me.ButtonOK.Text = My.Resources.JO_OK
        Me.LabelSec.Text = My.Resources.JO_Sec
        Me.RadioButtonNormal.Text = My.Resources.JO_PatternNormal
        Me.RadioButtonReverse.Text = My.Resources.JO_PatternReverse
        Me.DataGridView.Columns(1).HeaderText = My.Resources.JO_Order
        Me.DataGridView.Columns(2).HeaderText = My.Resources.JO_Type
        Me.DataGridView.Columns(3).HeaderText = My.Resources.JO_Number
        Me.DataGridView.Columns(4).HeaderText = My.Resources.JO_Speed
        Me.DataGridView.Columns(5).HeaderText = My.Resources.JO_Path
        Me.DataGridView.Columns(6).HeaderText = My.Resources.JO_WeldSection
        ' These three items (empty, weld start and weld end) are the exact strings that
        ' ButtonOK_Click and the groove handler compare column 6 against to map to Section.None,
        ' Start and Finish.
        Column7.Items.Clear()
        Column7.Items.Add("")
        Column7.Items.Add(My.Resources.JO_WeldStart)
        Column7.Items.Add(My.Resources.JO_WeldEnd)

        ' 軌跡のカラム編集不可設定（0～3）
        For ii As Integer = 0 To 3
            ' Columns 0 to 3 describe the parsed step and cannot be edited. Only speed, path and
            ' section stay editable, and AddLocusData further locks speed and path on Round3 rows.
            Me.DataGridView.Columns(ii).ReadOnly = True
        Next ii

        ' ラベル追加チェックボックスのチェック状態設定
        Me.CheckBoxAddLabel.Checked = False
        ' 開先補正チェックボックスのチェック状態設定
        Me.CheckBoxGrooveCorrection.Checked = False
        ' V直線チェックボックスのチェック状態設定
        Me.CheckBoxVLine.Checked = False
        ' 待ち時間チェックボックスのチェック状態設定
        Me.CheckBoxWaitTime.Checked = False
        ' 順逆ラジオボタンのチェック状態設定（初期値Checked）
        Me.RadioButtonReverse.Checked = True
    End Sub

    ''' <summary>
    ''' 軌跡データの作成
    ''' </summary>
    ''' <returns>作成結果</returns>
    ''' <remarks></remarks>
    Private Function ConvertLocusData() As String
        ' Every selected row is parsed into CmdDatalist first. The rows are copied into the form
        ' through AddLocusData and MakeGrooveCorrectionData only after all of them pass, so an
        ' error return leaves the grid and both lists empty.
        Dim CmdDatalist = New List(Of JobOutputData)

        ' コマンド索引初期化
        Dim cmdCnt As Integer = 0

        ' ステップが複数の場合
        If m_StepList.Count > 1 Then
            ' 開先補正チェックボックスを有効にする
            Me.CheckBoxGrooveCorrection.Enabled = True
            ' 順転ラジオを有効にする
            Me.RadioButtonNormal.Enabled = True
            ' 順逆ラジオを有効にする
            Me.RadioButtonReverse.Enabled = True
        Else
            ' 開先補正チェックボックスを無効にする
            Me.CheckBoxGrooveCorrection.Enabled = False
            ' 順転ラジオを無効にする
            Me.RadioButtonNormal.Enabled = False
            ' 順逆ラジオを無効にする
            Me.RadioButtonReverse.Enabled = False
            ' With one step or none there is no path to build. The grid stays empty, the
            ' constructor still reports success, and ButtonOK_Click then takes its single-step
            ' branch.
            Return ""
        End If

        ' 選択されているステップ数まで繰り返し
        For Each row In m_StepList
            ' Cells(0) holds the command number and the type number separated by a comma. The
            ' first part selects the order below, and both parts are parsed as bytes for the
            ' definition lookup.
            Dim wordValueSplit() As String = Split(row.Cells(0).Value, ",")

            ' 命令のチェック
            Dim cmdOrder As Order
            ' Only the four move commands imported from ClsJobDefine are accepted. Any other
            ' command number aborts the whole conversion with JO_MessageOrder.
            Select Case wordValueSplit(0)
                Case ExMove.ToString
                    cmdOrder = Order.Axis
                Case ExSMove.ToString
                    cmdOrder = Order.Straight
                Case ExCMove2.ToString
                    cmdOrder = Order.Round2
                Case ExCMove3.ToString
                    cmdOrder = Order.Round3
                Case Else
                    Return My.Resources.JO_MessageOrder
            End Select

            ' 最初の命令が円弧２の場合
            If cmdCnt = 0 AndAlso cmdOrder = Order.Round2 Then
                ' A Round2 row in first position would leave the arc with no preceding point, so
                ' the conversion is rejected.
                Return My.Resources.JO_MessageFirstArc
            End If

            ' タイプのチェック
            Dim wordValueSplit3() As String = Split(row.Cells(3).Value, " ")
            Dim cmdType As OrderType
            Dim cnt As Integer
            ' Cells(3) must split on a single space into exactly two words, and the second word
            ' must be an integer. That integer becomes the locus Index; for example, a second word
            ' of 12 gives cnt = 12.
            If wordValueSplit3.Length = 2 Then
                ' The type comes from the second part of Cells(0): 7 maps to PositionGet and 3
                ' maps to Register. Anything else fails with JO_MessageType.
                Select Case wordValueSplit(1)
                    Case CByte(7).ToString
                        cmdType = OrderType.PositionGet
                    Case CByte(3).ToString
                        cmdType = OrderType.Register
                    Case Else
                        Return My.Resources.JO_MessageType
                End Select
                ' 番号のチェック
                If Not Integer.TryParse(wordValueSplit3(1), cnt) Then
                    Return My.Resources.JO_MessageType
                End If
            Else
                Return My.Resources.JO_MessageType
            End If

            ' 定義ファイル取得
            Dim sem As New CMD_INFO
            Dim data As New List(Of DATA_INFO)
            ' GetDefineSem fills sem and data for this command and type. The Name strings in data
            ' are the parameter names that are searched for among the words of Cells(4) below.
            ClsJobDefine.Instance.GetDefineSem(Byte.Parse(wordValueSplit(0)), Byte.Parse(wordValueSplit(1)), sem, data)

            ' 走行指令１
            Dim runOrder As Integer = -1
            ' runOrder and runReg are indexes into data. runOrder picks the speed parameter name
            ' and runReg picks the path parameter name, and -1 means that name is not looked for
            ' at all.
            Dim runReg As Integer = -1

            ' 命令、タイプから軌跡の取得元を選択
            Select Case cmdOrder
                ' An each-axis move with position get looks for neither name, so such a row ends
                ' up with an empty speed and path 0.
                Case Order.Axis
                    Select Case cmdType
                        ' 各軸位置取得
                        Case OrderType.PositionGet
                            runOrder = -1
                            runReg = -1
                        ' レジスタ
                        Case OrderType.Register
                            runOrder = 1
                            runReg = 2
                    End Select
                Case Order.Straight
                    Select Case cmdType
                        ' 位置取得
                        Case OrderType.PositionGet
                            runOrder = 1
                            runReg = 2
                        ' レジスタ
                        Case OrderType.Register
                            runOrder = 1
                            runReg = 2
                    End Select
                ' Round2 looks only for the speed name and Round3 only for the path name, both at
                ' data index 1. The value found is stored in Speed in both cases, so a Round3
                ' locus carries its path number in its Speed field until ButtonOK_Click reads the
                ' grid back.
                Case Order.Round2
                    Select Case cmdType
                        ' 位置取得（片方）
                        Case OrderType.PositionGet
                            runOrder = 1
                            runReg = -1
                        ' レジスタ（片方）
                        Case OrderType.Register
                            runOrder = 1
                            runReg = -1
                    End Select
                Case Order.Round3
                    Select Case cmdType
                        ' 位置取得（片方）
                        Case OrderType.PositionGet
                            runOrder = -1
                            runReg = 1
                        ' レジスタ（片方）
                        Case OrderType.Register
                            runOrder = -1
                            runReg = 1
                    End Select
            End Select

            ' 速度名取得
            Dim SpeedString As String = ""
            If Not runOrder < 0 Then
                SpeedString = data(runOrder).Name
            End If

            ' パス名取得
            Dim PathString As String = ""
            If Not runReg < 0 Then
                PathString = data(runReg).Name
            End If

            ' 速度数値
            Dim SpeedNum As String = ""

            ' パス数値
            Dim PathNum As Integer = 0

            ' 速度を切り分けてループ
            Dim splitword() As String = Split(row.Cells(4).Value, " ")
            ' Cells(4) is split on spaces into name and value pairs. For moves other than arcs,
            ' the word after the speed name becomes SpeedNum and the word after the path name is
            ' parsed into PathNum. For example, the words "<speed name> 50 <path name> 2" give
            ' SpeedNum "50" and PathNum 2.
            For ii As Integer = 0 To splitword.Count - 1
                ' 命令が円弧２、円弧３以外の場合
                If Not cmdOrder = Order.Round2 AndAlso Not cmdOrder = Order.Round3 Then
                    ' 速度名が速度名の場合
                    If splitword(ii) = SpeedString Then
                        ' 速度を取得
                        SpeedNum = splitword(ii + 1)
                        ' ｉｉを増加
                        ii += 1
                    ElseIf splitword(ii) = PathString Then
                        ' パスを取得
                        ' パス数値
                        PathNum = Integer.Parse(splitword(ii + 1))
                        ' ｉｉを増加
                        ii += 1
                    End If
                Else
                    ' 速度名かパスが選択されている場合
                    If splitword(ii) = SpeedString OrElse splitword(ii) = PathString Then
                        ' Arc rows take the value after the first matching name and stop, with
                        ' PathNum forced to 0.
                        SpeedNum = splitword(ii + 1)
                        PathNum = 0
                        Exit For
                    End If
                End If
            Next

            ' 軌跡定義(CmdNo,Order,Type,Speed,Path,Text,Section)
            If Not row.Cells.Count > 6 Then
                ' Rows with at most six cells get an empty Text; otherwise Cells(6) becomes Text,
                ' which ButtonOK_Click passes to the position-get commands. Every locus starts as
                ' Section.None, and sections are assigned after the loop.
                Dim locus As New JobOutputData(cnt, cmdOrder, cmdType, SpeedNum, PathNum, "", Section.None)
                ' 軌跡データリストへ追加
                CmdDatalist.Add(locus)
            Else
                Dim locus As New JobOutputData(cnt, cmdOrder, cmdType, SpeedNum, PathNum, CStr(row.Cells(6).Value), Section.None)
                ' 軌跡データリストへ追加
                CmdDatalist.Add(locus)
            End If

            ' cmdCnt is only used to detect the first row for the Round2 check above.
            cmdCnt += 1
        Next

        ' An arc cannot end with its Round2 row.
        If CmdDatalist(CmdDatalist.Count - 1).Order = Order.Round2 Then
            ' AddLocusData reads the next element for every Round2 row, so a Round2 in last
            ' position would have no row to read.
            Return My.Resources.JO_MessageOrder
        End If

        ' Fコマンドの連続区間を検索
        Dim firstFIndex As Integer = -1
        ' Finds the first run of consecutive F-speed rows, where a speed is F followed by exactly
        ' one digit. firstFIndex and lastFIndex bound the run, fCount counts its rows, and the
        ' scan stops at the first non-F row after the run.
        Dim lastFIndex As Integer = -1
        Dim nextFIndex As Integer = -1
        Dim fCount As Integer = 0
        For ii As Integer = 0 To CmdDatalist.Count - 1
            If Regex.IsMatch(CmdDatalist(ii).Speed, "^F\d$") Then
                fCount += 1
                If firstFIndex = -1 Then
                    firstFIndex = ii
                End If
                lastFIndex = ii
            ElseIf Not lastFIndex = -1 Then
                Exit For
            End If
        Next

        ' 連続区間の後ろにあるFコマンドを検索
        If Not lastFIndex = -1 Then
            ' nextFIndex becomes the first F-speed row after that run, or stays -1 if there is
            ' none.
            For ii As Integer = lastFIndex + 1 To CmdDatalist.Count - 1
                If Regex.IsMatch(CmdDatalist(ii).Speed, "^F\d$") Then
                    nextFIndex = ii
                    Exit For
                End If
            Next
        End If

        ' セットする場所(Index)
        Dim startIndex As Integer = 0
        Dim endIndex As Integer = CmdDatalist.Count - 1
        ' The proposed weld section lies between F-speed rows. With no F rows it spans the whole
        ' list. With another F after the first run, it goes from the run's last row to the row
        ' before that F. If the run ends at the last row, it goes from the top to the row before
        ' the run. Otherwise it goes from the run's last row to the end. Example with speeds F1,
        ' F1, 50, 60, F2: first 0, last 1, next 4, so Start is row 1 and Finish is row 3.
        If fCount = 0 Then
            startIndex = 0
            endIndex = CmdDatalist.Count - 1
        ElseIf Not nextFIndex = -1 Then
            startIndex = lastFIndex
            endIndex = nextFIndex - 1
        ElseIf lastFIndex = CmdDatalist.Count - 1 Then
            startIndex = 0
            endIndex = firstFIndex - 1
        Else
            startIndex = lastFIndex
            endIndex = CmdDatalist.Count - 1
        End If

        ' 溶接区間(Section)をセット
        If startIndex < endIndex Then
            ' A range of one row or an inverted range sets no section. For example, if all rows
            ' use F speeds, startIndex is 0 and endIndex is -1, and the OK check then rejects the
            ' output until both marks are set in the grid.
            CmdDatalist(startIndex).Section = Section.Start
            CmdDatalist(endIndex).Section = Section.Finish
        End If

        ' フォームに追加
        AddLocusData(CmdDatalist)

        ' Groove segments are built from the same CmdDatalist, so their order follows the grid row
        ' order.
        MakeGrooveCorrectionData(CmdDatalist)
        ' OKリターン設定
        Return ""
    End Function

    ''' <summary>
    ''' 軌跡データの追加
    ''' </summary>
    ''' <param name="locusList">軌跡リスト</param>
    ''' <remarks></remarks>
    Private Sub AddLocusData(ByVal locusList As List(Of JobOutputData))
        ' 軌跡リストがない場合
        If locusList.Count = 0 Then
            '終了
            Exit Sub
        End If

        ' シーケンス初期化
        Dim seqNo As Integer = 1

        ' seqNo is 1-based. It labels the row, and because the current element is at seqNo - 1,
        ' locusList(seqNo) is the next element and locusList(seqNo - 2) is the previous one.
        For Each locus In locusList
            Dim order_str As String = ""
            Dim type_str As String = ""
            Dim speed_str As String = ""
            Dim pass_str As String = ""
            Dim section_str As String = ""

            ' 命令文字列
            Select Case locus.Order
                Case Order.Axis
                    order_str = My.Resources.JO_EachAxis
                Case Order.Straight
                    order_str = My.Resources.JO_Straight
                Case Order.Round2
                    order_str = My.Resources.JO_Arc2
                Case Order.Round3
                    order_str = My.Resources.JO_Arc3
            End Select

            ' タイプ文字列
            Select Case locus.Type
                ' 位置取得
                Case OrderType.PositionGet
                    type_str = My.Resources.JO_PositionGet
                ' レジスタ
                Case OrderType.Register
                    type_str = My.Resources.JO_ARegister
            End Select

            ' Both rows of an arc show the same speed and path. The Round2 row shows its own Speed
            ' and takes its path from the following Round3 row, whose Speed field holds the path
            ' number. The Round3 row shows the Round2 speed and its own stored path.
            If locus.Order = Order.Round2 Then
                ' 命令が円弧２の場合は次の軌跡からパスを取得する
                speed_str = locus.Speed
                pass_str = locusList(seqNo).Speed
            ElseIf locus.Order = Order.Round3 Then
                ' 命令が円弧３の場合は１つ前の軌跡から速度を取得する
                speed_str = locusList(seqNo - 2).Speed
                pass_str = locus.Speed
            Else
                ' それ以外は軌跡から速度／パスを取得する
                speed_str = locus.Speed
                ' Straight and each-axis rows show Path as a number, so a row where no path name
                ' was found shows 0.
                pass_str = locus.Path.ToString
            End If

            ' 溶接区間文字列
            Select Case locus.Section
                Case Section.Start
                    section_str = My.Resources.JO_WeldStart
                Case Section.Finish
                    section_str = My.Resources.JO_WeldEnd
                Case Section.None
                    section_str = ""
            End Select

            '繰り返し分行数追加
            DataGridView.Rows.Add(String.Format("{0}{1}", seqNo.ToString, My.Resources.JO_Point),
                                              order_str,
                                              type_str,
                                              locus.Index.ToString,
                                              speed_str,
                                              pass_str,
                                              section_str)
            ' The Round3 speed and path cells are locked, so edits go through the Round2 row.
            ' DataGridView_CellEndEdit copies those edits down, so both rows stay equal.
            If locus.Order = Order.Round3 Then
                DataGridView.Item(4, seqNo - 1).ReadOnly = True
                DataGridView.Item(5, seqNo - 1).ReadOnly = True
            End If
            ' 軌跡のSeqNo番目に繰り返しデータをセット
            m_LocusList.Add(locus)

            ' シーケンスインクリメント
            seqNo += 1
        Next
    End Sub

    ''' <summary>
    ''' 開先補正データの作成
    ''' </summary>
    ''' <param name="locusList">軌跡リスト</param>
    ''' <remarks></remarks>
    Private Sub MakeGrooveCorrectionData(ByVal locusList As List(Of JobOutputData))
        ' Builds one segment per move, from point ii to the next point, holding the two locus
        ' Index numbers and four empty values. When the next row is Round2, the segment ends at
        ' the Round3 row instead and the loop resumes from that Round3. Example with orders
        ' Straight, Round2, Round3, Straight: two segments, from the number on row 0 to that on
        ' row 2, and from row 2 to row 3.
        For ii As Integer = 0 To locusList.Count - 2
            '開始を追加
            Dim startIndex As Integer = locusList(ii).Index

            '円弧２が来た場合終了に次の軌跡をセット
            If locusList(ii + 1).Order = Order.Round2 Then
                ii += 1
            End If

            '終了を追加
            Dim data As New GrooveCorrectionData(startIndex, locusList(ii + 1).Index, Nothing, Nothing, Nothing, Nothing)
            m_GrooveCorrectionDataList.Add(data)
        Next
    End Sub

    ''' <summary>
    ''' 開先補正データの反転
    ''' </summary>
    ''' <param name="list">開先補正リスト</param>
    ''' <remarks></remarks>
    Private Function ReverseGrooveCorrectionData(ByVal list As List(Of GrooveCorrectionData)) As List(Of GrooveCorrectionData)
        ' Returns a new list in reverse order in which each segment's Start and Finish are swapped
        ' and Distance and the widths are copied unchanged. The input list is left as it was.
        ' Example: segments 1 to 2 and 2 to 5 become 5 to 2 and 2 to 1.
        Dim temp As New List(Of GrooveCorrectionData)
        For ii As Integer = (list.Count - 1) To 0 Step -1
            Dim data As New GrooveCorrectionData(list(ii).Finish, list(ii).Start, list(ii).Distance, list(ii).StandardWidth, list(ii).MeasurementWidth1, list(ii).MeasurementWidth2)
            temp.Add(data)
        Next

        Return temp
    End Function

    ''' <summary>
    ''' データグリッドビューセルのキー入力時処理（0-9のみ）
    ''' </summary>
    ''' <param name="sender">sender（TextBox）</param>
    ''' <param name="e">e</param>
    ''' <remarks></remarks>
    Private Sub DataGridView_KeyPress(ByVal sender As System.Object, _
                                                ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' キーが数値、コントロールキー以外の場合、または貼り付けの場合
        If Not (Char.IsDigit(e.KeyChar) OrElse Char.IsControl(e.KeyChar)) OrElse e.KeyChar = ChrW(22) Then
            ' キーを反映しないように設定
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' データグリッドビューセルのキー入力時処理（FまたはF1-F9）
    ''' </summary>
    ''' <param name="sender">sender（TextBox）</param>
    ''' <param name="e">e</param>
    ''' <remarks></remarks>
    Private Sub DataGridView_KeyPressF(ByVal sender As System.Object, _
                                                ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' 編集されているテキストボックス
        Dim tb As TextBox = CType(sender, TextBox)
        ' テキストボックスの文字
        Dim cellText As String = If(m_CellEditFlag, "", tb.Text)

        ' キーがコントロールキーの場合
        If Char.IsControl(e.KeyChar) Then
            ' 貼り付けの場合はキーを反映しないように設定
            If e.KeyChar = ChrW(22) Then
                ' Ctrl+V arrives as character 22 and is blocked, so pasted text cannot get past
                ' the per-key rule.
                e.Handled = True
            End If
            ' Leaving here keeps m_CellEditFlag set after keys such as Backspace, so the next
            ' printable key is still treated as the first key of the edit.
            Exit Sub
        End If

        ' 英字小文字（ｆ）を英字大文字（Ｆ）に変換
        If e.KeyChar = "f"c Then
            ' Lower-case f is accepted by rewriting the key itself to F.
            e.KeyChar = "F"c
        End If

        '文字の先頭がFの場合
        If cellText.StartsWith("F") Then
            ' Accepted speed text is either F plus one digit, or digits only. While the first key
            ' of an edit is pending, cellText counts as empty, because that key replaces the
            ' cell's old contents below. Once F is present, one more character is allowed, and
            ' only if it is a digit.
            If cellText.Length = 2 Then
                ' 文字が長さ制限に達している場合
                ' キーを反映しないように設定
                e.Handled = True
            ElseIf Not Char.IsDigit(e.KeyChar) Then
                ' キーが数字以外の場合
                ' キーを反映しないように設定
                e.Handled = True
            End If
        Else
            ' キーが数字以外で、Ｆ以外か文字が空でない場合
            If Not Char.IsDigit(e.KeyChar) AndAlso (e.KeyChar <> "F"c OrElse cellText <> "") Then
                ' キーを反映しないように設定
                e.Handled = True
            End If
        End If

        ' セル編集フラグがTrue、かつキーがＦの場合
        If m_CellEditFlag AndAlso e.KeyChar = "F"c Then
            ' Ｆをセット
            sender.Text = "F"
            ' キーを反映しないように設定
            e.Handled = True
            ' カーソル末尾移動
            tb.Select(tb.TextLength, 0)
        ElseIf m_CellEditFlag Then
            ' セル編集フラグがTrueでＦでない場合
            ' テキストを空に変換
            sender.Text = ""
        End If

        ' セル編集中フラグFalse
        m_CellEditFlag = False
    End Sub

    ''' <summary>
    ''' データグリッドビューの編集コントロールが表示された時の処理
    ''' </summary>
    ''' <param name="sender">sender（DataGridView</param>
    ''' <param name="e">e</param>
    ''' <remarks></remarks>
    Private Sub DataGridView_EditingControlShowing(sender As System.Object, _
                                                ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) _
                                                Handles DataGridView.EditingControlShowing

        ' セル編集中フラグTrue
        m_CellEditFlag = True

        ' m_CellEditFlag is raised every time an editing control appears, so the F-key handler
        ' treats the next printable key as replacing the whole cell.
        Dim dgv As System.Windows.Forms.DataGridView = CType(sender, System.Windows.Forms.DataGridView)
        ' TryCast gives Nothing for an editor that is not a TextBox; tb is only used for columns 4
        ' and 5.
        Dim tb As TextBox = TryCast(e.Control, TextBox)

        'カレントセルの列Index＝４（速度）の場合
        If dgv.CurrentCell.ColumnIndex = 4 Then
            ' 最大長設定
            tb.MaxLength = 5

            ' IMEモード
            tb.ImeMode = ImeMode.Disable

            ' キーイベントセット
            RemoveHandler tb.KeyPress, AddressOf DataGridView_KeyPress
            ' The DataGridView reuses its editing TextBox across cells, so both handlers are
            ' removed before one is added. Removing a handler that is not attached does nothing.
            ' This keeps exactly one key filter on the box, and a path filter is never left on a
            ' speed cell.
            RemoveHandler tb.KeyPress, AddressOf DataGridView_KeyPressF
            AddHandler tb.KeyPress, AddressOf DataGridView_KeyPressF

        ' カレントセルの列Index＝５（パス）の場合
        ElseIf dgv.CurrentCell.ColumnIndex = 5 Then
            ' 最大長設定
            tb.MaxLength = 4

            ' IMEモード
            tb.ImeMode = ImeMode.Disable

            ' キーイベントセット
            RemoveHandler tb.KeyPress, AddressOf DataGridView_KeyPressF
            ' Path cells take digits only, up to 4 characters, and ButtonOK_Click later clamps the
            ' value to 0 to 3.
            RemoveHandler tb.KeyPress, AddressOf DataGridView_KeyPress
            AddHandler tb.KeyPress, AddressOf DataGridView_KeyPress
        End If
    End Sub


    ''' <summary>
    ''' Cancelボタンが押された時の処理
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">e</param>
    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        ' 自画面を閉じる
        Me.Close()
    End Sub

    ''' <summary>
    ''' データグリッドビューのセル編集後
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DataGridView_CellEndEdit(ByVal sender As Object,
                                         ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView.CellEndEdit
        ' 速度またはパスが編集された列の場合
        If e.ColumnIndex = 4 OrElse e.ColumnIndex = 5 Then
            ' 編集された行の命令が円弧２の場合
            If sender(1, e.RowIndex).Value = My.Resources.JO_Arc2 Then
                ' 次の行へデータコピー
                sender(e.ColumnIndex, e.RowIndex + 1).Value = sender(e.ColumnIndex, e.RowIndex).Value
            End If
        End If
    End Sub

    ''' <summary>
    ''' OKボタンがクリックされたときの処理
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">e</param>
    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        ' 命令番号
        Dim cmdNo As Integer

        ' 軌跡変数分ループ（ii=変数番号）
        For ii As Integer = 0 To m_LocusList.Count - 1
            ' 速度とパスを取得
            m_LocusList(ii).Speed = CStr(DataGridView(4, ii).Value)
            ' Speed and path are read back from the grid for every row. Both rows of an arc show
            ' the same values, so from here on each locus, Round3 included, holds a real speed in
            ' Speed and the path in Path, which the command calls below rely on. A path that does
            ' not parse as an integer becomes 0.
            Integer.TryParse(CStr(DataGridView(5, ii).Value), m_LocusList(ii).Path)
            If DataGridView(6, ii).Value = My.Resources.JO_WeldStart Then
                ' 溶接区間開始(Start)の場合
                m_LocusList(ii).Section = Section.Start
            ElseIf DataGridView(6, ii).Value = My.Resources.JO_WeldEnd Then
                ' 溶接区間終了(Finish)の場合
                m_LocusList(ii).Section = Section.Finish
            ElseIf DataGridView(6, ii).Value = "" Then
                ' 溶接区間(Section)がない場合
                m_LocusList(ii).Section = Section.None
            End If
            '初期値セット
            If String.IsNullOrWhiteSpace(m_LocusList(ii).Speed) Then
                ' The defaulting, speed rule, clamping and section checks from here on match those
                ' in ButtonGrooveCorrection_Click, now applied to the values just read from the
                ' grid. The two copies must be kept in step.
                If m_LocusList(ii).Order = Order.Axis Then
                    m_LocusList(ii).Speed = "F1"
                Else
                    m_LocusList(ii).Speed = "1"
                End If
            End If
            If CType(m_LocusList(ii).Order, Integer) = Order.Axis _
            AndAlso Not m_LocusList(ii).Speed.StartsWith("F") Then
                frmMsgBox.Instance.Disp(My.Resources.JO_MessageInvalidSpeed, MsgBoxStyle.Exclamation, "", False)
                Exit Sub
            ElseIf (m_LocusList(ii).Order = Order.Round2 OrElse m_LocusList(ii).Order = Order.Round3) _
            AndAlso m_LocusList(ii).Speed.StartsWith("F") Then
                frmMsgBox.Instance.Disp(My.Resources.JO_MessageInvalidSpeed, MsgBoxStyle.Exclamation, "", False)
                Exit Sub
            End If
        Next

        Dim SpeedStrLeft = ""
        Dim WeldStartCount As Integer = 0
        Dim WeldEndCount As Integer = 0
        Dim WeldEndFastFlag As Boolean = False

        For i As Integer = 0 To m_LocusList.Count - 1
            ' パスを０～３に制限
            If m_LocusList(i).Path < 0 Then
                m_LocusList(i).Path = 0
            ElseIf m_LocusList(i).Path > 3 Then
                m_LocusList(i).Path = 3
            End If

            ' 速さがFコマンドの場合
            If m_LocusList(i).Speed.StartsWith("F") Then
                If m_LocusList(i).Speed.Length = 1 Then
                    m_LocusList(i).Speed = "F1"
                End If
                ' Only the character after F is parsed: F2 stays F2 and F9 becomes F4.
                Dim speedNumStr As String = m_LocusList(i).Speed.Substring(1, 1)
                If Integer.Parse(speedNumStr) < 1 Then
                    m_LocusList(i).Speed = "F1"
                ElseIf Integer.Parse(speedNumStr) > 4 Then
                    m_LocusList(i).Speed = "F4"
                End If
            ElseIf String.IsNullOrWhiteSpace(m_LocusList(i).Speed) Then
                m_LocusList(i).Speed = "1"
            Else
                If Integer.Parse(m_LocusList(i).Speed) < 1 Then
                    m_LocusList(i).Speed = "1"
                ElseIf Integer.Parse(m_LocusList(i).Speed) > 999 Then
                    m_LocusList(i).Speed = "999"
                End If
            End If

            If m_LocusList(i).Section = Section.Start Then
                WeldStartCount += 1
            ElseIf m_LocusList(i).Section = Section.Finish Then
                If WeldStartCount = 0 Then
                    WeldEndFastFlag = True
                End If
                WeldEndCount += 1
            End If
        Next

        If Not m_LocusList.Count = 0 Then
            If Not (WeldStartCount = 1 AndAlso WeldEndCount = 1) OrElse WeldEndFastFlag Then
                frmMsgBox.Instance.Disp(My.Resources.JO_MessageInvalidSection, MsgBoxStyle.Exclamation, "", False)
                Exit Sub
            End If
            Dim sectionFlag As Boolean = False
            For Each locus In m_LocusList
                If locus.Section = Section.Start AndAlso Not locus.Order = Order.Round2 Then
                    sectionFlag = True
                Else
                    If locus.Section = Section.Start AndAlso locus.Order = Order.Round2 Then
                        frmMsgBox.Instance.Disp(My.Resources.JO_MessageInvalidSection, MsgBoxStyle.Exclamation, "", False)
                        Exit Sub
                    End If
                    If sectionFlag AndAlso locus.Speed.StartsWith("F") Then
                        frmMsgBox.Instance.Disp(My.Resources.JO_MessageInvalidSection, MsgBoxStyle.Exclamation, "", False)
                        Exit Sub
                    End If
                    If locus.Section = Section.Finish AndAlso Not locus.Order = Order.Round2 Then
                        Exit For
                    End If
                    If locus.Section = Section.Finish AndAlso locus.Order = Order.Round2 Then
                        frmMsgBox.Instance.Disp(My.Resources.JO_MessageInvalidSection, MsgBoxStyle.Exclamation, "", False)
                        Exit Sub
                    End If
                End If
            Next
        End If

        ' 開先補正の開始・終了索引
        Dim grooveStart As Integer = -1
        Dim grooveEnd As Integer = -1
        Dim grooveIndex As Integer = 0
        ' 開先補正有りの場合
        If CheckBoxGrooveCorrection.Checked Then
            ' 軌跡分ループ（i=軌跡番号）（Locus Index）
            For i As Integer = 0 To m_LocusList.Count - 1
                ' grooveIndex counts segments the same way MakeGrooveCorrectionData built them:
                ' one per row, with a Round2 row folded into its Round3. The Start row gives the
                ' first segment to check, and the segment before the Finish row is the last.
                ' Example with rows None, Start, None, Finish: grooveStart is 1 and grooveEnd is
                ' 2.
                If m_LocusList(i).Section = Section.Start Then
                    ' 溶接区間開始(Start)の場合
                    grooveStart = grooveIndex
                ElseIf m_LocusList(i).Section = Section.Finish Then
                    ' 溶接区間終了(Finish)の場合
                    grooveEnd = grooveIndex - 1
                End If
                If m_LocusList(i).Order = Order.Round2 Then
                    ' Stepping past Round2 here also checks the Round3 row's section, since a
                    ' section may sit on Round3 but not on Round2. For example, with Straight,
                    ' Round2, and a Round3 marked Finish, grooveEnd is 0, the segment that ends at
                    ' that Round3.
                    i += 1
                    If m_LocusList(i).Section = Section.Start Then
                        grooveStart = grooveIndex
                    ElseIf m_LocusList(i).Section = Section.Finish Then
                        grooveEnd = grooveIndex - 1
                    End If
                End If
                grooveIndex += 1
            Next
            ' 溶接区間の開先補正データが未入力の場合
            For i As Integer = grooveStart To grooveEnd
                ' Every segment inside the weld section must have all four values. Segments
                ' outside it may stay empty, because they produce no groove command.
                If Not m_GrooveCorrectionDataList(i).Distance.HasValue _
                OrElse Not m_GrooveCorrectionDataList(i).StandardWidth.HasValue _
                OrElse Not m_GrooveCorrectionDataList(i).MeasurementWidth1.HasValue _
                OrElse Not m_GrooveCorrectionDataList(i).MeasurementWidth2.HasValue Then
                    frmMsgBox.Instance.Disp(My.Resources.JO_MessageCheckGrooveCorr, MsgBoxStyle.Exclamation, "", False)
                    Exit Sub
                End If
            Next
        End If

        ' コマンド追加クラス
        Dim cmdAddEdit As New ClsCmdAddEdit(m_JobEditForm)
        ' 結果フラグ
        Dim result As Boolean = False
        ' レイヤー名
        Dim layer As String = ""
        ' パス名
        Dim pass As String = ""
        ' 定義情報取得
        Dim jobDefine As ClsJobDefine = ClsJobDefine.Instance
        ' 命令定義情報
        Dim sem As New CMD_INFO
        ' データ定義情報
        Dim data As New List(Of DATA_INFO)
        ' 処理始点、終点、方向
        Dim startStep As Integer = 0
        Dim endStep As Integer = 0
        Dim stepDirection As Integer = 0
        ' 線区間初期化
        Dim lineSection As Boolean = True
        ' ジョブ編集フォームのタブコントロール選択インデックス
        Dim tabIndex As Integer = m_JobEditForm.TabControl1.SelectedIndex
        ' ジョブ編集フォームのジョブコマンドデータグリッドビュー
        Dim jobDgv As System.Windows.Forms.DataGridView = CType(m_JobEditForm.TabControl1.TabPages(tabIndex).Controls(0), System.Windows.Forms.DataGridView)

        ' 先頭が溶接開始でない／末尾が溶接終了でない場合のフラグ（順逆時）
        Dim noStartAtFirst As Boolean = False
        ' These flags are only set in reverse mode and only look at the two end rows. They drive
        ' both the step skips in the output loop and the matching reduction of totalCount.
        Dim noFinishAtLast As Boolean = False
        If m_LocusList.Count > 0 AndAlso RadioButtonReverse.Checked Then
            If Not m_LocusList(0).Section = Section.Start Then
                noStartAtFirst = True
            End If
            If Not m_LocusList(m_LocusList.Count - 1).Section = Section.Finish Then
                noFinishAtLast = True
            End If
        End If

        ' 軌跡リスト数 ＋ 開先補正が有効の場合の溶接区間内の数
        Dim cmdCount As Integer = m_LocusList.Count
        ' Adds one step per groove command: every non-Round2 row from the Start row up to the row
        ' before Finish, which equals the number of segments checked above. Example with rows
        ' None, Start, None, Finish: 2 are added, giving cmdCount 6.
        If CheckBoxGrooveCorrection.Checked Then
            Dim storeFlag As Boolean = False
            For Each locus In m_LocusList
                If Not storeFlag AndAlso locus.Section <> 0 Then
                    storeFlag = True
                ElseIf storeFlag AndAlso locus.Section <> 0 Then
                    Exit For
                End If
                If storeFlag AndAlso Not locus.Order = Order.Round2 Then
                    cmdCount += 1
                End If
            Next
        End If

        ' １溶接条件の処理数 ＋ ラベル（＋ １） ＋ V直線（＋ １） ＋ 待ち時間（＋ １） ＋ ラインシフト（＋ ２）
        Dim condStepCount As Integer = 5 + cmdCount
        ' The 5 base steps per condition are the tool shift, weld, weave, weld end and shot cancel
        ' commands. Label, V-line and wait add one each when checked, and line shift adds one at
        ' weld start and one at weld end.
        If CheckBoxAddLabel.Checked Then
            condStepCount += 1
        End If
        If CheckBoxVLine.Checked Then
            condStepCount += 1
        End If
        If CheckBoxWaitTime.Checked Then
            condStepCount += 1
        End If
        If CheckBoxLineShift.Checked Then
            condStepCount += 2
        End If

        ' 全処理行数
        Dim totalCount As Integer = condStepCount * m_WeldConditionList.Count + 1
        ' 溶接開始が先頭にない場合に処理しないコマンド数
        Dim skipStartCount As Integer = m_WeldConditionList.Count \ 2
        ' The + 1 in totalCount is the arc sensor command, which only the first condition emits.
        ' skipStartCount is the number of forward passes after the first, in each of which row 0
        ' is skipped. For 4 conditions, passes 0 and 2 run forward, giving 4 \ 2 - 1 = 1; for 5
        ' conditions, passes 2 and 4 give 2.
        If m_WeldConditionList.Count Mod 2 = 0 Then
            skipStartCount -= 1
        End If
        ' 溶接終了が末尾にない場合に処理しないコマンド数
        Dim skipEndCount As Integer = m_WeldConditionList.Count \ 2
        ' skipEndCount is the number of backward passes, the odd indexes, each of which skips the
        ' last row. Example: 3 conditions with 8 steps each and both flags set give 8 × 3 + 1 − 1
        ' − 1 = 23.
        If m_WeldConditionList.Count >= 3 AndAlso noStartAtFirst Then
            totalCount -= skipStartCount
        End If
        If m_WeldConditionList.Count >= 2 AndAlso noFinishAtLast Then
            totalCount -= skipEndCount
        End If

        ' ジョブのステップ数（選択範囲の行数が２行以上の場合はその分を引く）
        Dim jobStepCount As Integer = m_JobEditForm.GetJobStepsCount()
        ' Selected rows are subtracted because DelStep removes them after the insert when more
        ' than one is selected. The result plus totalCount must not exceed 9999 steps.
        If jobDgv.SelectedRows.Count > 1 Then
            jobStepCount -= jobDgv.SelectedRows.Count
        End If

        ' 全処理行数 ＞ 最大ステップ数の場合
        If jobStepCount + totalCount > 9999 Then
            ' 処理行制限メッセージ
            MsgBox(My.Resources.JO_StepsOverLimitMassage, MsgBoxStyle.OkOnly)
        Else
            ' 履歴追加実行
            result = m_JobEditForm.HistoryVersionUpDate()
            ' ジョブ出力失敗の場合
            If Not result Then
                ' エラーメッセージ表示
                MsgBox(My.Resources.JO_OutputFault, MsgBoxStyle.OkOnly)
            Else
                ' プログレスフォームが非表示の場合に表示
                If Not frmProgress.Instance.Visible Then
                    frmProgress.Instance.Show()
                End If
                ' プログレスバーメッセージ
                frmProgress.Instance.Label1.Text = My.Resources.JO_OutputProgress

                ' 挿入位置（選択範囲の先頭行）
                Dim insertRow As Integer = jobDgv.CurrentCell.RowIndex
                ' Inserting starts at the top of the selection: the current row, moved up to the
                ' smallest selected row index.
                For rl As Integer = 0 To jobDgv.SelectedRows.Count - 1
                    If insertRow > jobDgv.SelectedRows(rl).Index Then
                        insertRow = jobDgv.SelectedRows(rl).Index
                    End If
                Next

                ' Every Exit Try and any exception leave result False, so the Finally block shows
                ' JO_OutputFault and calls UndoExecution. The history entry from
                ' HistoryVersionUpDate was recorded just before.
                Try
                    ' 電源
                    Dim powerSupply As Integer = Integer.Parse(m_WeldConditionGenForm.ComboBoxPowerSupply.Text)
                    ' 最初の溶接条件フラグ
                    Dim firstCond As Boolean = True

                    ' 選択されている溶接条件群分ループ
                    For qq As Integer = 0 To m_WeldConditionList.Count - 1
                        ' レイヤー
                        layer = m_WeldConditionList(qq).Layer.ToString
                        ' パス
                        pass = m_WeldConditionList(qq).Pass.ToString

                        ' 溶接区間格納中フラグ
                        Dim storing As Boolean = False
                        ' 開先補正索引
                        Dim grooveIdx As Integer = 0
                        ' ステップが１つの場合のフラグ
                        Dim singleStep As Boolean = False
                        ' 開先補正挿入位置調整フラグ
                        Dim labelShift As Boolean = False

                        ' Fewer than two steps means an empty locus list. The jj loop then runs
                        ' once with no move commands, emitting the weld start block and the weld
                        ' end block back to back.
                        If m_StepList.Count < 2 Then
                            startStep = 0
                            endStep = 0
                            stepDirection = 1
                            singleStep = True
                        ElseIf RadioButtonReverse.Checked AndAlso qq Mod 2 = 1 Then
                            ' パスが逆転かつ溶接条件が奇数番目の場合
                            startStep = m_StepList.Count - 1
                            ' In reverse mode, odd condition indexes run from the last row back to
                            ' row 0, so passes alternate forward, backward, forward. grooveIdx
                            ' starts one past either end because it is stepped at every row after
                            ' the groove check, so its first stepped value is the first segment in
                            ' travel order.
                            endStep = 0
                            stepDirection = -1
                            grooveIdx = m_GrooveCorrectionDataList.Count
                        Else
                            startStep = 0
                            endStep = m_StepList.Count - 1
                            stepDirection = 1
                            grooveIdx = -1
                        End If

                        ' 選択されているステップ分ループ
                        For jj As Integer = startStep To endStep Step stepDirection
                            ' Both flags are recomputed for each row, and at most one of them is
                            ' set for a given row.
                            Dim weldStartFlag As Boolean = False
                            Dim weldEndFlag As Boolean = False

                            If Not singleStep Then
                                Dim splitData() As String
                                Dim cmdKind As Integer
                                Dim speedIdx As Integer
                                Dim pathIdx As Integer
                                Dim grooveRow As Integer
                                Dim width1 As Integer
                                Dim width2 As Integer

                                ' 開先補正が有効で溶接区間内の場合
                                If storing AndAlso CheckBoxGrooveCorrection.Checked Then
                                    ' Inside the weld section, a groove command goes in before
                                    ' each move. It uses the segment that ends at this row in
                                    ' travel order; going forward without arcs, row jj uses
                                    ' segment jj - 1.
                                    grooveRow = insertRow
                                    ' In the first condition, the first groove command goes one
                                    ' row higher, above the arc sensor command that only the first
                                    ' condition inserts after the weld start. labelShift limits
                                    ' this to the first groove command after each weld start.
                                    If firstCond AndAlso labelShift Then
                                        grooveRow -= 1
                                        labelShift = False
                                    End If
                                    ' 開先補正データ取得
                                    width1 = m_GrooveCorrectionDataList(grooveIdx).MeasurementWidth1.Value
                                    width2 = m_GrooveCorrectionDataList(grooveIdx).MeasurementWidth2.Value
                                    ' On backward travel the two measurement widths are swapped
                                    ' before the groove command is added.
                                    If stepDirection = -1 Then
                                        width1 = m_GrooveCorrectionDataList(grooveIdx).MeasurementWidth2.Value
                                        width2 = m_GrooveCorrectionDataList(grooveIdx).MeasurementWidth1.Value
                                    End If
                                    result = cmdAddEdit.AddWeaveFillGapCmd(CDec(m_GrooveCorrectionDataList(grooveIdx).Distance.Value), m_GrooveCorrectionDataList(grooveIdx).StandardWidth.Value, width1, width2, False, grooveRow)
                                    ' insertRow still advances by one when the command went one
                                    ' row higher, because either way one row was added above the
                                    ' current end.
                                    insertRow += 1
                                    If Not result Then Exit Try
                                End If
                                ' 開先補正カウントアップ
                                grooveIdx += stepDirection

                                splitData = New String() {"", ""}
                                ' Forward passes take the command kind and speed from row jj.
                                ' Backward passes take them from row jj + 1, the row that followed
                                ' jj in forward order. The first backward row has no such row and
                                ' uses row 0. pathIdx is jj - 1 on backward passes and is only
                                ' used by the arc commands.
                                speedIdx = jj
                                pathIdx = jj
                                If RadioButtonReverse.Checked AndAlso qq Mod 2 = 1 Then
                                    pathIdx -= 1
                                End If
                                If stepDirection = -1 Then
                                    speedIdx += 1
                                    If jj = m_StepList.Count - 1 Then
                                        speedIdx = 0
                                        splitData = Split(m_StepList(0).Cells(0).Value.ToString, ",")
                                        cmdNo = Integer.Parse(splitData(0))
                                        cmdKind = Integer.Parse(splitData(1))
                                    Else
                                        splitData = Split(m_StepList(speedIdx).Cells(0).Value.ToString, ",")
                                        cmdNo = Integer.Parse(splitData(0))
                                        cmdKind = Integer.Parse(splitData(1))
                                    End If
                                Else
                                    splitData = Split(m_StepList(speedIdx).Cells(0).Value.ToString, ",")
                                    cmdNo = Integer.Parse(splitData(0))
                                    cmdKind = Integer.Parse(splitData(1))
                                End If

                                ' ２つ目以降の溶接条件の場合
                                If Not firstCond Then
                                    ' 溶接終了が末尾にない場合は処理しない
                                    If stepDirection = -1 AndAlso noFinishAtLast AndAlso jj = m_StepList.Count - 1 Then
                                        ' Continue For skips the move and the section test for
                                        ' this row. The groove index was already stepped above, so
                                        ' it stays aligned. These skips are what skipStartCount
                                        ' and skipEndCount subtract from totalCount.
                                        Continue For
                                    End If
                                    ' 溶接開始が先頭にない場合は処理しない
                                    If stepDirection = 1 AndAlso noStartAtFirst AndAlso jj = 0 Then
                                        Continue For
                                    End If
                                    ' 位置取得はレジスタに変換
                                    If cmdKind = 7 Then
                                        ' From the second condition on, kind 7, which
                                        ' ConvertLocusData maps to position get, is emitted as
                                        ' kind 3, the register form.
                                        cmdKind = 3
                                    End If
                                End If

                                ' ジョブコマンド登録
                                Select Case True
                                    ' The cases are tested in order, so a kind-3 or kind-7 row
                                    ' that does not match one of the straight or each-axis
                                    ' combinations above falls to the arc branches.
                                    Case cmdNo = ExMove And cmdKind = ExMove_AReg
                                        ' Position and path come from row jj and the speed from
                                        ' speedIdx. The common increment below moves insertRow
                                        ' past the new command.
                                        result = cmdAddEdit.AddEXMoveARegCmd(m_LocusList(jj).Index, m_LocusList(speedIdx).Speed, m_LocusList(jj).Path, False, insertRow)
                                    Case cmdNo = ExSMove And cmdKind = ExSMove_AReg
                                        result = cmdAddEdit.AddEXSMoveARegCmd(m_LocusList(jj).Index, m_LocusList(speedIdx).Speed, m_LocusList(jj).Path, False, insertRow)
                                    Case cmdNo = ExSMove And cmdKind = ExSMove_PosGet
                                        result = cmdAddEdit.AddEXSMovePosGetCmd(m_LocusList(jj).Index, m_LocusList(speedIdx).Speed, m_LocusList(jj).Path, m_LocusList(jj).Text, False, insertRow)
                                    Case cmdKind = 3
                                        ' 円弧（レジスタ）
                                        result = cmdAddEdit.AddEXCMoveARegCmd(m_LocusList(jj).Index, m_LocusList(jj + stepDirection).Index, m_LocusList(speedIdx).Speed, m_LocusList(pathIdx).Path, False, insertRow)
                                        jj += stepDirection
                                        insertRow += 1
                                    Case cmdKind = 7
                                        ' 円弧（位置取得）
                                        result = cmdAddEdit.AddEXCMovePosGetCmd(m_LocusList(jj).Index, m_LocusList(jj + stepDirection).Index, m_LocusList(speedIdx).Speed, m_LocusList(pathIdx).Path, m_LocusList(jj).Text, m_LocusList(jj + stepDirection).Text, False, insertRow)
                                        jj += stepDirection
                                        insertRow += 1
                                End Select
                                insertRow += 1
                                If Not result Then Exit Try

                                ' 溶接区間の開始・終了判定
                                If Not storing AndAlso m_LocusList(jj).Section <> 0 Then
                                    weldStartFlag = True
                                ElseIf storing AndAlso m_LocusList(jj).Section <> 0 Then
                                    weldEndFlag = True
                                End If
                            End If

                            ' 溶接開始の場合
                            If weldStartFlag OrElse singleStep Then
                                Dim toolRow As Integer
                                ' Label and tool shift go in above the move just emitted, one row
                                ' up, or two rows up when cmdNo is an arc command, so they come
                                ' before the move to the weld start point. With a single step
                                ' there is no move, and they go at insertRow.
                                If CheckBoxAddLabel.Checked Then
                                    Dim labelRow As Integer = insertRow
                                    If Not singleStep Then
                                        If cmdNo = ExCMove2 OrElse cmdNo = ExCMove3 Then
                                            labelRow -= 2
                                        Else
                                            labelRow -= 1
                                        End If
                                    End If
                                    ' The label is an asterisk, the layer, an asterisk and the
                                    ' pass, padded with spaces to 20 characters. For layer 2 and
                                    ' pass 1 it is *2*1 followed by 16 spaces.
                                    Dim labelName As String = "*" & layer & "*" & pass
                                    labelName = labelName.PadRight(20)
                                    result = cmdAddEdit.AddLabelCmd(0, labelName, False, labelRow)
                                    insertRow += 1
                                    If Not result Then Exit Try
                                End If
                                toolRow = insertRow
                                If Not singleStep Then
                                    If cmdNo = ExCMove2 OrElse cmdNo = ExCMove3 Then
                                        toolRow -= 2
                                    Else
                                        toolRow -= 1
                                    End If
                                End If
                                result = cmdAddEdit.AddToolSftOffsetCmd(1, m_WeldConditionList(qq).ToolShiftX, m_WeldConditionList(qq).ToolShiftY, m_WeldConditionList(qq).ToolShiftZ, m_WeldConditionList(qq).ToolShiftB, False, toolRow)
                                insertRow += 1
                                If Not result Then Exit Try
                                If CheckBoxLineShift.Checked Then
                                    ' The start line shift uses m_LineShiftY_WeldStart, which
                                    ' stays 0 unless the line shift dialog changes it.
                                    result = cmdAddEdit.AddLineSftSkipCmd(CDec(m_LineShiftY_WeldStart), False, insertRow)
                                    insertRow += 1
                                    If Not result Then Exit Try
                                End If
                                ' Weld, weave and, in the first condition only, the arc sensor
                                ' command follow the move in that order.
                                result = cmdAddEdit.AddWeldCmd(CDec(m_WeldConditionList(qq).Current), m_WeldConditionList(qq).Voltage, CDec(m_WeldConditionList(qq).Speed), 0D, powerSupply, False, insertRow)
                                insertRow += 1
                                If Not result Then Exit Try
                                result = cmdAddEdit.AddWeaveSinCmd(m_WeldConditionList(qq).Tilt, m_WeldConditionList(qq).Rotation, 0, m_WeldConditionList(qq).Amplitude, m_WeldConditionList(qq).Frequency, 0D, False, insertRow)
                                insertRow += 1
                                If Not result Then Exit Try
                                If firstCond Then
                                    result = cmdAddEdit.AddArcSensCmd(m_WeldConditionList(qq).ArcSensorXAim, m_WeldConditionList(qq).ArcSensorXCorrection, m_WeldConditionList(qq).ArcSensorZAim, m_WeldConditionList(qq).ArcSensorZCorrection, False, insertRow)
                                    insertRow += 1
                                    If Not result Then Exit Try
                                End If
                                ' storing stays True until the end row, so a groove command is
                                ' added before each move inside the section. labelShift arms the
                                ' one-row shift of the first groove command.
                                storing = True
                                labelShift = True
                            End If

                            ' 溶接終了の場合
                            If weldEndFlag OrElse singleStep Then
                                If CheckBoxLineShift.Checked Then
                                    ' The end line shift goes above the move that reached the end
                                    ' point, mirroring the label placement.
                                    Dim lineShiftRow As Integer = insertRow
                                    If Not singleStep Then
                                        If cmdNo = ExCMove2 OrElse cmdNo = ExCMove3 Then
                                            lineShiftRow -= 2
                                        Else
                                            lineShiftRow -= 1
                                        End If
                                    End If
                                    result = cmdAddEdit.AddLineSftSkipCmd(CDec(m_LineShiftY_WeldEnd), False, lineShiftRow)
                                    insertRow += 1
                                    If Not result Then Exit Try
                                End If
                                ' Weld end, shot cancel and the optional V-line and wait commands
                                ' follow the end move. The V-line values come from m_VLineData and
                                ' the wait from NumericUpDownWaitTime.
                                result = cmdAddEdit.AddWeldEndCmd(CDec(m_WeldConditionList(qq).CraterCurrent), m_WeldConditionList(qq).CraterVoltage, m_WeldConditionList(qq).CraterTime, 1, powerSupply, False, insertRow)
                                insertRow += 1
                                If Not result Then Exit Try
                                result = cmdAddEdit.AddShtCancelCmd(False, insertRow)
                                insertRow += 1
                                If Not result Then Exit Try
                                If CheckBoxVLine.Checked Then
                                    result = cmdAddEdit.AddVSMoveOffsetCmd(m_VLineData.Speed, m_VLineData.Pass, CDec(m_VLineData.X), CDec(m_VLineData.Y), CDec(m_VLineData.Z), False, insertRow)
                                    insertRow += 1
                                    If Not result Then Exit Try
                                End If
                                If CheckBoxWaitTime.Checked Then
                                    result = cmdAddEdit.AddWaitTimeCmd(NumericUpDownWaitTime.Value, False, insertRow)
                                    insertRow += 1
                                    If Not result Then Exit Try
                                End If
                                storing = False
                            End If
                        Next jj

                        ' firstCond clears after the first condition. This turns off the arc
                        ' sensor command and the first groove row shift, and turns on the kind 7
                        ' to 3 rewrite and the end-row skips.
                        firstCond = False
                        ' qq is 0-based, so with 4 conditions the bar shows 0, 25, 50 and 75
                        ' during the loop.
                        frmProgress.Instance.ProgressBar1.Value = CInt(qq / m_WeldConditionList.Count * 100)
                        frmProgress.Instance.Refresh()
                    Next qq

                    ' 選択されている領域を削除
                    If jobDgv.SelectedRows.Count > 1 Then
                        ' DelStep only runs after every insert has succeeded, which matches the
                        ' rows already subtracted from jobStepCount.
                        result = m_JobEditForm.DelStep(False, 0)
                        If Not result Then Exit Try
                    End If
                Catch ex As Exception
                    ' An exception shows its own message first, and then, with result False, also
                    ' takes the failure path in Finally.
                    MsgBox(ex.Message, MsgBoxStyle.OkOnly)
                    result = False
                Finally
                    If Not result Then
                        ' エラーメッセージ表示
                        MsgBox(My.Resources.JO_OutputFault, MsgBoxStyle.OkOnly)
                        ' UndoExecution is called on the job editor for any failure that happened
                        ' after the history entry was made.
                        m_JobEditForm.UndoExecution()
                    Else
                        ' 追加した行を選択
                        m_JobEditForm.m_SelChgRest = True
                        ' On success the inserted block is selected, from the last inserted row,
                        ' insertRow - 1, back over totalCount rows. m_SelChgRest is True only
                        ' while this selection is being changed.
                        jobDgv.CurrentCell = jobDgv(2, insertRow - 1)
                        jobDgv.Rows(jobDgv.CurrentRow.Index).Selected = False
                        For ul As Integer = insertRow - 1 To insertRow - totalCount Step -1
                            jobDgv.Rows(ul).Selected = True
                        Next
                        m_JobEditForm.m_SelChgRest = False
                    End If
                    ' These steps run on success and on failure alike: the progress form is hidden
                    ' and the condition generator form is closed.
                    frmProgress.Instance.Visible = False
                    '溶接条件生成フォームを閉じる
                    m_WeldConditionGenForm.Close()
                    ' Mono leaves a form under a modal dialog open when it is closed: the dialog ends
                    ' with OK and the generator closes itself then.
                    Me.DialogResult = DialogResult.OK
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' DataGridViewのキーダウン
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">e</param>
    ''' <remarks></remarks>
    Private Sub DataGridView_KeyDown(ByVal sender As System.Object,
                                     ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView.KeyDown
        'カレントセル
        Dim cell As DataGridViewCell = CType(sender.CurrentCell, DataGridViewCell)

        ' Delete empties an editable cell without entering edit mode. The empty value later takes
        ' the defaults when checked: F1 for each-axis, 1 otherwise, or None for a section cell.
        If e.KeyCode = Keys.Delete Then
            '入力なしセルに変換
            If cell IsNot Nothing AndAlso Not cell.ReadOnly Then
                cell.Value = ""
            End If
        ElseIf e.KeyCode = Keys.Back Then
            If cell IsNot Nothing AndAlso Not cell.ReadOnly Then
                '入力なしセルに変換して編集開始
                cell.Value = ""
                ' Backspace empties the cell and opens the editor with its content selected.
                ' BeginEdit raises EditingControlShowing, which arms m_CellEditFlag for the first
                ' key.
                sender.BeginEdit(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' ラインシフトボタンをクリックされた時の処理
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">e</param>
    Private Sub ButtonLineShift_Click(sender As Object, e As EventArgs) Handles ButtonLineShift.Click
        ' ラインシフトフォームのオープン
        Dim f As New frmLineShift(Me, m_LineShiftY_WeldStart, m_LineShiftY_WeldEnd)
        ' The dialog gets this form and the two current values. ButtonOK_Click reads
        ' m_LineShiftY_WeldStart and m_LineShiftY_WeldEnd when line shift is checked, and both
        ' start at 0 in the constructor.
        f.ShowDialog()
        f.Dispose()
    End Sub

    ''' <summary>
    ''' ラインシフトチェックボックスのチェックが変わった時の処理
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">e</param>
    Private Sub CheckBoxLineShift_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxLineShift.CheckedChanged
        ' ラインシフトボタン有効／無効設定（ラインシフトチェックボックスの状態と同じ）
        Me.ButtonLineShift.Enabled = Me.CheckBoxLineShift.Checked
    End Sub

End Class
