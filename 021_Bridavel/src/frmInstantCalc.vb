' Runs an instant cycle-time calculation on up to four robots by exchanging flags through shared
' global arrays. It keeps each finished run as a named entry, shows per-robot weld and total
' times, and exports all runs to an Excel sheet with ClosedXML. Execute checks each enabled robot
' and opens the name dialog; StartInstantCalc then sends start signal 1 to the checked robots and
' sets their wait flags. Each call to CheckInstantCalc moves each robot's handshake forward (1 to
' 2 once the robot moves, then back to 0 when the robot reports 2 or 3), and once no robot is
' waiting it stores the result, converted to seconds, in CalcDataList. ListBox items and
' CalcDataList entries share indices, and the selection handler and export depend on this.
Imports ClosedXML.Excel
Imports System.IO

''' <summary>
''' The g_ arrays read and written here are indexed by robot number 0 to 3. Each change to a send
''' flag is followed by SendBitComm on that robot's g_CommPosition entry.
''' </summary>
Public Class frmInstantCalc
    ''' <summary>
    ''' 計算名
    ''' </summary>
    ''' <remarks></remarks>
    Public CalcName As String = ""

    ''' <summary>
    ''' 即時計算データリスト
    ''' </summary>
    ''' <remarks></remarks>
    Public CalcDataList As New List(Of clsInstantCalc)

    ''' <summary>
    ''' チェックボックスの有効無効リスト
    ''' </summary>
    ''' <remarks></remarks>
    Public CheckBoxEnableList As New List(Of Boolean)(New Boolean(3) {})

    ''' <summary>
    ''' チェックボックスコントロールのリスト
    ''' </summary>
    ''' <remarks></remarks>
    Private RobotCheckBoxList As List(Of CheckBox)

    ''' <summary>
    ''' 各ロボットが動作中かどうかを示すリスト
    ''' </summary>
    ''' <remarks></remarks>
    Private WaitFlag As New List(Of Boolean)(New Boolean(3) {})

    ''' <summary>
    ''' 計算中のデータを一時的に格納する変数
    ''' </summary>
    ''' <remarks></remarks>
    Private TmpData As clsInstantCalc

    ''' <summary>
    ''' 即時計算データの追加待機中かを示すフラグ
    ''' </summary>
    ''' <remarks></remarks>
    Private AddFlag As Boolean = False

    ''' <summary>
    ''' エクスポート時のデフォルトパス
    ''' </summary>
    ''' <remarks></remarks>
    Private SavePath As String = ""

    ''' <summary>
    ''' シングルトンのインスタンス
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared _instance As frmInstantCalc

    ''' <summary>
    ''' シングルトンのインスタンス
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property Instance() As frmInstantCalc
        Get
            ' A closed modeless form is disposed, so the next access builds a fresh form whose
            ' lists and flags start empty.
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmInstantCalc()
            End If
            Return _instance
        End Get
    End Property

    ''' <summary>
    ''' 実行ボタン押下時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonExcute_Click(sender As Object, e As EventArgs) Handles ButtonExcute.Click
        ' Every enabled robot must pass both checks. The first robot that fails shows its message
        ' and aborts the run without opening the name dialog.
        For RobotNo As Integer = 0 To 3

            If RobotCheckBoxList(RobotNo).Enabled = False Then
                Continue For
            End If

            '非RUNリモート中の場合のエラー
            If g_CycleTimeInstantCalcOperateMode(RobotNo) <> 4 AndAlso g_CycleTimeInstantCalcOperateMode(RobotNo) <> 5 Then
                ' Operate modes 4 and 5 are the only accepted values; any other mode on an enabled
                ' robot stops here.
                MessageBox.Show(My.Resources.Resources.frmInstantCalc_009, My.Resources.Resources.frmInstantCalc_008, MessageBoxButtons.OK)
                Exit Sub
            End If

            '動作中の場合のエラー
            If g_RobotMove(RobotNo) = True Then
                MessageBox.Show(My.Resources.Resources.frmInstantCalc_010, My.Resources.Resources.frmInstantCalc_008, MessageBoxButtons.OK)
                Exit Sub
            End If
        Next

        ' StartInstantCalc is public and reads CalcName, so CalcName must be set before that call
        ' starts a run.
        frmInstantCalcName.Instance.Show(Me)
    End Sub

    ''' <summary>
    ''' 詳細出力ボタンクリック時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonOutput_Click(sender As Object, e As EventArgs) Handles ButtonOutput.Click

        ' The workbook is disposed when this block ends, whether or not the user saves it.
        Using workbook As XLWorkbook = New XLWorkbook()
            'Excelでサイクルタイムリストを出力する
            Dim worksheet As IXLWorksheet = workbook.AddWorksheet("Sheet1")

            worksheet.Cell("A1").Value = My.Resources.Resources.frmInstantCalc_013

            ' Robot n (1 to 4) owns the five columns 5n-3 to 5n+1 after the name column. Robot 1
            ' uses B to F and robot 4 uses Q to U, which gives 21 columns; that is why the styling
            ' and borders stop at U and column 21.
            For RobotNo As Integer = 1 To 4
                worksheet.Cell(1, RobotNo * 5 - 3).Value = String.Format("R{0}_{1}[s]", RobotNo, My.Resources.Resources.frmInstantCalc_014)
                worksheet.Cell(1, RobotNo * 5 - 2).Value = String.Format("R{0}_{1}[s]", RobotNo, My.Resources.Resources.frmInstantCalc_015)
                worksheet.Cell(1, RobotNo * 5 - 1).Value = String.Format("R{0}_{1}[s]", RobotNo, My.Resources.Resources.frmInstantCalc_016)
                worksheet.Cell(1, RobotNo * 5).Value = String.Format("R{0}_{1}[s]", RobotNo, My.Resources.Resources.frmInstantCalc_017)
                worksheet.Cell(1, RobotNo * 5 + 1).Value = String.Format("R{0}_{1}[s]", RobotNo, My.Resources.Resources.frmInstantCalc_018)
            Next

            ' スタイルを設定
            With worksheet.Range("A1:U1").Style
                .Fill.BackgroundColor = XLColor.FromHtml("#1F4E79") ' ヘッダー背景色
                .Font.FontColor = XLColor.FromHtml("#FFFFFF") ' フォント色
                .Font.FontName = "Arial"
                .Font.FontSize = 11
                .Font.Bold = False
                .Font.Italic = False
            End With

            '2行目以降にデータをセット
            Dim RowNo As Integer = 0
            ' One row is written per stored run, in CalcDataList order, which is also the ListBox
            ' order.
            For Each instance As clsInstantCalc In CalcDataList
                worksheet.Cell(RowNo + 2, 1).Value = instance.Name

                ' RobotNo is 0-based here, so RobotNo*5+2 to +6 lands on the same columns as the
                ' 1-based header formula; for example, RobotNo 1 writes columns 7 to 11. The
                ' values are already whole seconds.
                For RobotNo As Integer = 0 To 3
                    worksheet.Cell(RowNo + 2, RobotNo * 5 + 2).Value = ToStringForExcel(CInt(instance.List(RobotNo).Weld))
                    worksheet.Cell(RowNo + 2, RobotNo * 5 + 3).Value = ToStringForExcel(CInt(instance.List(RobotNo).Move))
                    worksheet.Cell(RowNo + 2, RobotNo * 5 + 4).Value = ToStringForExcel(CInt(instance.List(RobotNo).Wait))
                    worksheet.Cell(RowNo + 2, RobotNo * 5 + 5).Value = ToStringForExcel(CInt(instance.List(RobotNo).Search))
                    worksheet.Cell(RowNo + 2, RobotNo * 5 + 6).Value = ToStringForExcel(CInt(instance.List(RobotNo).Sum))
                Next

                RowNo += 1
            Next

            ' RowNo now equals the number of stored runs, so rows 1 to RowNo+1 cover the header
            ' and every data row.
            worksheet.Range(1, 1, RowNo + 1, 21).Style.Border.OutsideBorder = XLBorderStyleValues.Thin
            worksheet.Range(1, 1, RowNo + 1, 21).Style.Border.InsideBorder = XLBorderStyleValues.Thin

            With worksheet.Range(2, 1, RowNo + 1, 21).Style
                .Font.FontName = "Arial"
                .Font.FontSize = 11
                .Font.Bold = False
                .Font.Italic = False
            End With

            Dim sfd = New SaveFileDialog()
            ' The file name includes the selected list item, so a selection is required. The
            ' button is disabled whenever SelectedIndex is -1.
            sfd.FileName = $"{My.Resources.Resources.frmInstantCalc_011}_{ListBox.Items(ListBox.SelectedIndex)}_{DateTime.Now.ToString("yyyyMMdd")}.xlsx"
            ' The first export opens on the desktop; later exports open in the folder of the last
            ' saved file.
            If SavePath = "" Then
                sfd.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
            Else
                sfd.InitialDirectory = SavePath
            End If
            sfd.Filter = My.Resources.Resources.frmInstantCalc_012
            sfd.FilterIndex = 2
            sfd.Title = My.Resources.Resources.frmInstantCalc_008
            sfd.RestoreDirectory = True
            sfd.OverwritePrompt = True
            sfd.CheckPathExists = True

            If sfd.ShowDialog() = DialogResult.OK Then
                ' FileMode.Create truncates an existing file, so the overwrite prompt is the only
                ' confirmation.
                Using stream = New FileStream(sfd.FileName, FileMode.Create)
                    workbook.SaveAs(stream)
                End Using
                ' The folder is remembered only after a successful save.
                SavePath = Path.GetDirectoryName(sfd.FileName)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' ロード時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmInstantCalc_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'チェックボックスの有効無効設定
        RobotCheckBoxList = New List(Of CheckBox) From {CheckBox1, CheckBox2, CheckBox3, CheckBox4}
        ' CheckBoxEnableList holds four entries and is read here, so it must be filled before the
        ' form loads. A disabled box cannot be toggled by the user, and Execute skips that robot.
        For RobotNo As Integer = 0 To (CheckBoxEnableList.Count - 1)
            RobotCheckBoxList(RobotNo).Enabled = CheckBoxEnableList(RobotNo)
        Next

        'フォームの操作制限
        frmEmulator.Instance.Enabled = False


        'フォームに初期設定
        ListBox.Items.Clear()
        ' Starting both lists empty keeps ListBox items and CalcDataList entries index-aligned.
        CalcDataList.Clear()
        ButtonOutput.Enabled = False
        ' Execute becomes enabled again only through CheckBox_CheckedChanged or when a run
        ' completes.
        ButtonExcute.Enabled = False
        ButtonClear.Enabled = False

        '値に言語設定
        Me.Text = My.Resources.Resources.frmInstantCalc_001
        ButtonExcute.Text = My.Resources.Resources.frmInstantCalc_002
        ButtonClear.Text = My.Resources.Resources.frmInstantCalc_003
        GroupBox.Text = My.Resources.Resources.frmInstantCalc_004
        LabelSumTime.Text = My.Resources.Resources.frmInstantCalc_005
        LabelWeldTime.Text = My.Resources.Resources.frmInstantCalc_006
        ButtonOutput.Text = My.Resources.Resources.frmInstantCalc_007

    End Sub

    ''' <summary>
    ''' チェックボックスの状態によって「実行」ボタンの有効無効を切り替える処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged, CheckBox3.CheckedChanged, CheckBox2.CheckedChanged, CheckBox4.CheckedChanged
        ' Execute is enabled only when at least one box is checked and no run is waiting to be
        ' added, so a new run cannot start while AddFlag is set.
        If (CheckBox1.Checked OrElse CheckBox2.Checked OrElse CheckBox3.Checked OrElse CheckBox4.Checked) = False Then
            ButtonExcute.Enabled = False
        Else
            ButtonExcute.Enabled = Not AddFlag
        End If
    End Sub

    ''' <summary>
    ''' データ作成開始処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub StartInstantCalc()

        'リストボックスに計算名を追加
        ListBox.Items.Add(CalcName)
        ' Clearing the selection raises SelectedIndexChanged with -1, which blanks the labels and
        ' disables Output while live values arrive. The new item has no CalcDataList entry until
        ' the run completes.
        ListBox.ClearSelected()
        LabelCalcName.Text = CalcName

        'フォームの操作制限
        ButtonClear.Enabled = True
        ButtonExcute.Enabled = False
        ' The ListBox stays disabled until CheckInstantCalc adds the result, so no selection can
        ' index the missing entry.
        ListBox.Enabled = False

        ' TmpData collects the per-robot results; its Name is set from CalcName again when the run
        ' completes.
        TmpData = New clsInstantCalc(CalcName) '計算データの生成

        'チェックボックスのON/OFFでロボット選択
        For RobotNo As Integer = 0 To 3
            ' Only checked robots get start signal 1 and a wait flag. AddFlag ends up set only if
            ' at least one robot is checked.
            If RobotCheckBoxList(RobotNo).Checked = False Then Continue For
            g_CycleTimeInstantCalcFlagSend(RobotNo) = 1 '開始信号
            g_CommPosition(RobotNo).SendBitComm()

            WaitFlag(RobotNo) = True '完了待機フラグセット
            AddFlag = True '計算データの追加待機フラグセット
        Next

    End Sub

    ''' <summary>
    ''' データチェック処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CheckInstantCalc()
        'ロボットごとに繰り返し
        'データ作成中のみ実行
        For RobotNo As Integer = 0 To 3

            ' A robot is handled if it is checked or still waiting, so unchecking a box mid-run
            ' does not drop a robot whose handshake is still open.
            If RobotCheckBoxList(RobotNo).Checked = False AndAlso WaitFlag(RobotNo) = False Then
                Continue For
            End If

            'データ到達後の処理
            If g_CycleTimeInstantCalcFlagSend(RobotNo) = 1 AndAlso g_RobotMove(RobotNo) = True Then
                ' Signal 1 moves to 2, the request for the collected data, only once the robot
                ' reports motion.
                g_CycleTimeInstantCalcFlagSend(RobotNo) = 2 '収集データ要求信号
                g_CommPosition(RobotNo).SendBitComm()
            End If

            '収集データ要求中の処理
            If g_CycleTimeInstantCalcFlagSend(RobotNo) = 2 Then
                ' While the request is pending, the labels show live values from
                ' g_CycleTimeInstantCalcData, in milliseconds floored to seconds. For example,
                ' Weld 12345 shows 00:00:12, and the total adds Weld, Move, Search and Wait before
                ' dividing.
                Select Case RobotNo
                    Case 0
                        LabelR1WeldTime.Text = ToStringForDisp(CInt(Int(g_CycleTimeInstantCalcData.List(RobotNo).Weld / 1000)))
                        LabelR1SumTime.Text = ToStringForDisp(CInt(Int((g_CycleTimeInstantCalcData.List(RobotNo).Weld + g_CycleTimeInstantCalcData.List(RobotNo).Move + g_CycleTimeInstantCalcData.List(RobotNo).Search + g_CycleTimeInstantCalcData.List(RobotNo).Wait) / 1000)))

                    Case 1
                        LabelR2WeldTime.Text = ToStringForDisp(CInt(Int(g_CycleTimeInstantCalcData.List(RobotNo).Weld / 1000)))
                        LabelR2SumTime.Text = ToStringForDisp(CInt(Int((g_CycleTimeInstantCalcData.List(RobotNo).Weld + g_CycleTimeInstantCalcData.List(RobotNo).Move + g_CycleTimeInstantCalcData.List(RobotNo).Search + g_CycleTimeInstantCalcData.List(RobotNo).Wait) / 1000)))
                    Case 2
                        LabelR3WeldTime.Text = ToStringForDisp(CInt(Int(g_CycleTimeInstantCalcData.List(RobotNo).Weld / 1000)))
                        LabelR3SumTime.Text = ToStringForDisp(CInt(Int((g_CycleTimeInstantCalcData.List(RobotNo).Weld + g_CycleTimeInstantCalcData.List(RobotNo).Move + g_CycleTimeInstantCalcData.List(RobotNo).Search + g_CycleTimeInstantCalcData.List(RobotNo).Wait) / 1000)))
                    Case 3
                        LabelR4WeldTime.Text = ToStringForDisp(CInt(Int(g_CycleTimeInstantCalcData.List(RobotNo).Weld / 1000)))
                        LabelR4SumTime.Text = ToStringForDisp(CInt(Int((g_CycleTimeInstantCalcData.List(RobotNo).Weld + g_CycleTimeInstantCalcData.List(RobotNo).Move + g_CycleTimeInstantCalcData.List(RobotNo).Search + g_CycleTimeInstantCalcData.List(RobotNo).Wait) / 1000)))
                End Select
            End If

            ' Receive flag 2 means the data was delivered: the signal goes back to 0, a Clone of
            ' the robot's entry is stored in TmpData, and waiting ends for that robot.
            If g_CycleTimeInstantCalcFlagReceive(RobotNo) = 2 Then '収集データ受領

                g_CycleTimeInstantCalcFlagSend(RobotNo) = 0 '信号のリセット要求
                g_CommPosition(RobotNo).SendBitComm()

                TmpData.List(RobotNo) = g_CycleTimeInstantCalcData.List(RobotNo).Clone()

                WaitFlag(RobotNo) = False '完了待機フラグリセット

            ElseIf g_CycleTimeInstantCalcFlagReceive(RobotNo) = 3 Then '異常データ到要求（×4000）

                ' Receive flag 3 is the abnormal case: the signal is reset and waiting ends, but
                ' nothing is copied, so TmpData keeps what its constructor gave that robot.
                g_CycleTimeInstantCalcFlagSend(RobotNo) = 0 '信号のリセット要求
                g_CommPosition(RobotNo).SendBitComm()

                WaitFlag(RobotNo) = False '完了待機フラグリセット
            End If

        Next

        '全てのロボットの処理が終了している
        If WaitFlag.Contains(True) = False AndAlso AddFlag = True Then

            'チェックの有無でデータを分ける
            RobotCheckBoxList = New List(Of CheckBox) From {CheckBox1, CheckBox2, CheckBox3, CheckBox4}

            ' The checked state at completion, not at start, decides the result. Unchecked robots
            ' get -1 in every field, which the display shows as --:--:-- and the export as -.
            For RobotNo As Integer = 0 To 3

                If RobotCheckBoxList(RobotNo).Checked = False Then
                    TmpData.List(RobotNo).Move = -1
                    TmpData.List(RobotNo).Weld = -1
                    TmpData.List(RobotNo).Search = -1
                    TmpData.List(RobotNo).Wait = -1
                    TmpData.List(RobotNo).Sum = -1

                Else
                    '秒単位に変換
                    TmpData.List(RobotNo).Move = CLng(Int(TmpData.List(RobotNo).Move / 1000))
                    TmpData.List(RobotNo).Weld = CLng(Int(TmpData.List(RobotNo).Weld / 1000))
                    TmpData.List(RobotNo).Search = CLng(Int(TmpData.List(RobotNo).Search / 1000))
                    TmpData.List(RobotNo).Wait = CLng(Int(TmpData.List(RobotNo).Wait / 1000))
                    ' Each part is floored to whole seconds separately and Sum is rebuilt from the
                    ' floored parts, so Sum can be lower than the live total. For example, Move
                    ' 1500 and Weld 1500 ms give 1 + 1 = 2 s, while the live label showed 3 s.
                    TmpData.List(RobotNo).Sum = TmpData.List(RobotNo).Move + TmpData.List(RobotNo).Weld + TmpData.List(RobotNo).Search + TmpData.List(RobotNo).Wait
                End If

            Next

            '全てのロボットの処理が終了している
            TmpData.Name = CalcName '計算名を格納
            ' The added entry takes the index of the ListBox item added in StartInstantCalc, which
            ' keeps both lists aligned.
            CalcDataList.Add(TmpData.Clone) '計算データリストにデータを追加
            ' Clearing AddFlag stops this completion block from running again and lets the
            ' checkbox handler enable Execute.
            AddFlag = False '追加待機をオフ
            ButtonOutput.Enabled = True
            ButtonExcute.Enabled = True
            ListBox.Enabled = True
            ButtonClear.Enabled = False

            ' Selecting the new last item raises SelectedIndexChanged, which shows the stored
            ' seconds for this run.
            ListBox.SelectedIndex = ListBox.Items.Count - 1
        End If

    End Sub

    ''' <summary>
    ''' クリアボタン押下時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonClear_Click(sender As Object, e As EventArgs) Handles ButtonClear.Click

        ' Initialize signal 3 goes only to checked robots. WaitFlag and AddFlag are left unchanged
        ' here and are cleared only through the receive flags in CheckInstantCalc.
        For RobotNo As Integer = 0 To 3
            If RobotCheckBoxList(RobotNo).Checked = False Then Continue For
            g_CycleTimeInstantCalcFlagSend(RobotNo) = 3 '初期化信号
            g_CommPosition(RobotNo).SendBitComm()
        Next

    End Sub

    ''' <summary>
    ''' フォームを閉じる前の処理（クリア・フォームのロック解除）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmInstantCalc_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        CalcDataList.Clear()

        '計算データもクリアする
        For RobotNo As Integer = 0 To 3
            ' Every robot, checked or not, gets mode 7 and a send-flag reset, so no handshake is
            ' left open after the form closes.
            g_CommRemote(RobotNo).SendMode(7) 'MODE7
            g_CycleTimeInstantCalcFlagSend(RobotNo) = 0 '信号のリセット
            g_CommPosition(RobotNo).SendBitComm()
        Next

        ' Re-enables the emulator form that was disabled on load.
        frmEmulator.Instance.Enabled = True

    End Sub

    ''' <summary>
    ''' リストボックスの選択が変わった時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ListBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox.SelectedIndexChanged

        ' -1 means nothing is selected, as after ClearSelected. The labels are blanked through the
        ' negative path of ToStringForDisp, and Output is disabled because the export needs a
        ' selected name.
        If ListBox.SelectedIndex = -1 Then
            ButtonOutput.Enabled = False
            LabelCalcName.Text = "-"

            LabelR1WeldTime.Text = ToStringForDisp(-1)
            LabelR1SumTime.Text = ToStringForDisp(-1)
            LabelR2WeldTime.Text = ToStringForDisp(-1)
            LabelR2SumTime.Text = ToStringForDisp(-1)
            LabelR3WeldTime.Text = ToStringForDisp(-1)
            LabelR3SumTime.Text = ToStringForDisp(-1)
            LabelR4WeldTime.Text = ToStringForDisp(-1)
            LabelR4SumTime.Text = ToStringForDisp(-1)
        Else

            ' The selected index is used directly in CalcDataList. This relies on each ListBox
            ' item the user can select having a matching entry at the same index.
            ButtonOutput.Enabled = True
            LabelCalcName.Text = CalcDataList(ListBox.SelectedIndex).Name

            LabelR1WeldTime.Text = ToStringForDisp(CInt(CalcDataList(ListBox.SelectedIndex).List(0).Weld))
            LabelR1SumTime.Text = ToStringForDisp(CInt(CalcDataList(ListBox.SelectedIndex).List(0).Sum))
            LabelR2WeldTime.Text = ToStringForDisp(CInt(CalcDataList(ListBox.SelectedIndex).List(1).Weld))
            LabelR2SumTime.Text = ToStringForDisp(CInt(CalcDataList(ListBox.SelectedIndex).List(1).Sum))
            LabelR3WeldTime.Text = ToStringForDisp(CInt(CalcDataList(ListBox.SelectedIndex).List(2).Weld))
            LabelR3SumTime.Text = ToStringForDisp(CInt(CalcDataList(ListBox.SelectedIndex).List(2).Sum))
            LabelR4WeldTime.Text = ToStringForDisp(CInt(CalcDataList(ListBox.SelectedIndex).List(3).Weld))
            LabelR4SumTime.Text = ToStringForDisp(CInt(CalcDataList(ListBox.SelectedIndex).List(3).Sum))
        End If

    End Sub

    ''' <summary>
    ''' サイクルタイムの表示用の文字列を生成する関数
    ''' </summary>
    ''' <param name="sec"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ToStringForDisp(sec As Integer) As String
        ' Negative values mark unchecked robots or an empty selection.
        If sec < 0 Then Return "--:--:--"

        ' For example, 3725 s gives 1 h, 2 min and 5 s, shown as 01:02:05.
        Dim hour As Integer = sec \ 3600
        Dim min As Integer = (sec Mod 3600) \ 60
        Dim secRemain As Integer = sec Mod 60

        '99時間を超える場合は99時間59分59秒とする
        If hour > 99 Then Return "99:59:59"

        ' Values of 100 hours or more (360000 s and up) were already replaced by 99:59:59, so the
        ' hour field never needs more than two digits.
        Return $"{hour:00}:{min:00}:{secRemain:00}"

    End Function

    ''' <summary>
    ''' サイクルタイムの表示用の文字列を生成する関数(秒単位)
    ''' </summary>
    ''' <param name="sec"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ToStringForExcel(sec As Integer) As String
        ' The sheet keeps plain whole seconds, and the -1 of unchecked robots becomes -.
        If sec < 0 Then Return "-"

        Return sec.ToString()
    End Function
End Class
