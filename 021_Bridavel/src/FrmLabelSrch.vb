''' <summary>
''' Dialog that searches a job-listing DataGridView, supplied by its owner, for Label command rows
''' whose label column matches either a name (partial match) or a number (exact match), stepping up
''' or down from the current row. Loading fills m_DataInfo from the Label command definition, and
''' ChkLabel later uses it to decide which token of the row text to compare, so SetMaxMin must run
''' before any search. m_CurrRow carries the last hit so repeated clicks continue onward. Recent
''' names are kept most-recent-first in the combo box, read from JobEditor.ini section LABEL_SRCH
''' keys NAME_1 to NAME_10 on load and written back on closing.
''' </summary>
Public Class FrmLabelSrch
    '定数定義
    Private Const LABEL_CMD As Integer = 15     'Labelコマンド
    Private Const MAX_HIST As Integer = 10      '履歴最大件数
    Private Const SEC_NAME As String = "LABEL_SRCH"     '読み込みセクション名
    'ボタン上下指定
    Private Const UP As Integer = 0             '上方向
    Private Const DOWN As Integer = 1           '下方向
    '変数定義
    Private m_JobDefine As ClsJobDefine         'ジョブ定義情報
    Private m_CmdInfo As ClsJobDefine.CMD_INFO  'サブルーチンコマンド情報
    Private m_DataInfo As New List(Of ClsJobDefine.DATA_INFO)   'データ情報リスト
    Private m_Dgv As DataGridView       '表示用Dgv
    ''' <summary>
    ''' -1 means no search has run yet; after a hit it holds that row, so the next click starts one
    ''' row beyond it.
    ''' </summary>
    Private m_CurrRow As Integer = -1   'カレント行番号
    Private m_FrmParent As FrmMain      '親フォーム
    Private m_RbtNo As Integer          '使用ロボット№
    ''' <summary>
    ''' プロパティ　データグリッドビュー
    ''' </summary>
    ''' <value>データグリッドビュー</value>
    Public WriteOnly Property SetDgv As DataGridView
        Set(value As DataGridView)
            m_Dgv = value
        End Set
    End Property
    ''' <summary>
    ''' プロパティ　親フォーム
    ''' </summary>
    ''' <value>フォームメイン</value>
    Public WriteOnly Property SetParent As FrmMain
        Set(value As FrmMain)
            m_FrmParent = value
        End Set
    End Property
    ''' <summary>
    ''' プロパティ　使用ロボット№セット
    ''' </summary>
    ''' <value>使用ロボット№</value>
    Public WriteOnly Property RbtNo As Integer
        Set(value As Integer)
            ' Used by Load and FormClosing to restore and save the window position, so it must be
            ' set before the form is shown.
            m_RbtNo = value
        End Set
    End Property
    ''' <summary>
    ''' フォームロード
    ''' </summary>
    ''' <param name="sender">発生元オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    Private Sub FrmLabelSrch_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        m_JobDefine = ClsJobDefine.Instance             'ジョブ定義インスタンス生成
        SetChar()
        ' Besides setting the range, this fills m_CmdInfo and m_DataInfo, which ChkLabel relies on
        ' for every comparison.
        SetMaxMin()                                     'ラベル番号最大値-最小値セット
        SetComboBox()                                   'コンボボックス初期化
        RadioBut1.Checked = True                        'ラベル名ラジオボタンチェック

        Dim ClsMoniPos As ClsMoniPosMgr = ClsMoniPosMgr.Instance
        ' The final argument 0 matches the one passed to SavePosition when the form closes.
        ClsMoniPos.SetMoniPos(Me, m_RbtNo, 0)
    End Sub
    ''' <summary>
    ''' 文字セット
    ''' </summary>
    Private Sub SetChar()
        Me.Text = ClsResource.Instance.GetString("FJ_LabelSrch_01")
        RadioBut1.Text = ClsResource.Instance.GetString("FJ_LabelSrch_02")
        RadioBut2.Text = ClsResource.Instance.GetString("FJ_LabelSrch_03")
        Button1.Text = ClsResource.Instance.GetString("FJ_LabelSrch_04")
        Button2.Text = ClsResource.Instance.GetString("FJ_LabelSrch_05")
    End Sub
    ''' <summary>
    ''' ラベル番号最大値-最小値セット
    ''' </summary>
    Private Sub SetMaxMin()
        Dim MaxMin(1) As Double
        GetMaxMin(MaxMin)           'ラベル番号数値範囲取得
        NumUpDown1.Maximum = MaxMin(0)
        NumUpDown1.Minimum = MaxMin(1)
    End Sub
    ''' <summary>
    ''' ラベル番号数値範囲取得
    ''' </summary>
    ''' <param name="MaxMin">数値範囲</param>
    Private Sub GetMaxMin(ByRef MaxMin() As Double)
        Dim ret As Boolean
        Dim Pos As Integer
        ' LABEL_CMD with subtype 0 is the same command and subtype that CurrRow accepts as a
        ' match.
        ret = m_JobDefine.GetDefineSem(LABEL_CMD, 0, m_CmdInfo, m_DataInfo)
        If ret = False Then
            ' When no definition is found, the number box falls back to a range of 0 to 9999.
            MaxMin(0) = 9999
            MaxMin(1) = 0
            Exit Sub
        End If
        ' A "UN" data entry is preferred, and plain "N" is the fallback.
        Pos = m_DataInfo.FindIndex(Function(n) n.Dtype = "UN") '数値範囲にUN指定
        If Pos < 0 Then
            Pos = m_DataInfo.FindIndex(Function(n) n.Dtype = "N")
            If Pos < 0 Then
                MaxMin(0) = 9999
                MaxMin(1) = 0
                Exit Sub
            End If
        End If
        Dim sLimit As String = m_DataInfo(Pos).Limit
        ' Limit is read as "max,min"; for example "999,1" gives Maximum 999 and Minimum 1.
        Dim sVal As String() = Split(sLimit, ",")
        MaxMin(0) = Double.Parse(sVal(0))
        MaxMin(1) = Double.Parse(sVal(1))
    End Sub
    ''' <summary>
    ''' コンボボックスセット(ラベル名)
    ''' </summary>
    Private Sub SetComboBox()
        Dim Pos As Integer
        Dim sKey As String = ""
        Dim read_str As String = ""
        Dim CmmCls As New ClsJobEditCmm
        ComboBox1.Items.Clear()
        For i = 1 To MAX_HIST
            sKey = "NAME_" & i.ToString
            ' Empty or missing keys are skipped, so gaps in NAME_1 to NAME_10 are tolerated.
            read_str = CmmCls.ReadIniStr(SEC_NAME, sKey, "", ".\JobEditor.ini")
            If String.IsNullOrEmpty(read_str) Then
                Continue For
            End If
            Pos = ComboBox1.FindStringExact(read_str)   'ポジションにコンボボックスの文字列を入れる
            ' FindStringExact is case-insensitive, so entries differing only in case are kept
            ' once, as the first one read.
            If Pos >= 0 Then                            '重複したら入れない
                Continue For
            End If
            ComboBox1.Items.Add(read_str)               'コンボボックスに追加
        Next
        If ComboBox1.Items.Count > 0 Then
            ComboBox1.SelectedIndex = 0
        End If

    End Sub
    ''' <summary>
    ''' 上検索ボタンクリック
    ''' </summary>
    ''' <param name="sender">発生元オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If m_CurrRow = -1 Then                              'カレント行なし
            SetStartRow(UP)                                 '上開始行セット
        End If
        ' Up search begins one row above the current hit or start row; if no start row could be
        ' found, StartRow is -2 and CurrRow reports not found at once.
        CurrRow(UP, m_CurrRow - 1)                          '上検索
    End Sub
    ''' <summary>
    ''' 下検索ボタンクリック
    ''' </summary>
    ''' <param name="sender">発生元オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If m_CurrRow = -1 Then                              'カレント行なし
            SetStartRow(DOWN)                               '下開始行セット
        End If
        ' With no start row, m_CurrRow stays -1 and the down search begins at row 0.
        CurrRow(DOWN, m_CurrRow + 1)                        '下検索
    End Sub
    ''' <summary>
    ''' 開始行セット
    ''' </summary>
    ''' <param name="Type">上下指定 0:UP 1:DOWN</param>
    Private Sub SetStartRow(Type As Integer)
        Dim SelCnt As Integer = m_Dgv.SelectedRows.Count
        ' With one or no row selected the current row is the start; with several, up search starts from
        ' SelectedRows(0) and down search from the last entry.
        If SelCnt <= 1 Then
            ' If the grid has no current row, m_CurrRow stays -1.
            If m_Dgv.CurrentRow IsNot Nothing Then m_CurrRow = m_Dgv.CurrentRow.Index '1行選択時はカレント行がそのまま開始行
        Else
            If Type = UP Then                       '複数行選択
                m_CurrRow = m_Dgv.SelectedRows(0).Index                     '上検索の場合は最初に選択された行
            Else
                m_CurrRow = m_Dgv.SelectedRows(SelCnt - 1).Index            '一番下の行
            End If
        End If
    End Sub
    ''' <summary>
    ''' Labelコマンドを探す処理
    ''' </summary>
    ''' <param name="Type">上下指定 0:UP 1:DOWN</param>
    ''' <param name="StartRow">開始行</param>
    Private Sub CurrRow(Type As Integer, StartRow As Integer)
        Dim EndRow As Integer
        Dim i As Integer        'カウンタ
        Dim ByVal_Label As Boolean
        Dim ret As Boolean
        Dim sMsg As String
        Dim cmd As Integer
        Dim stype As Integer
        Dim StepCnt As Integer = 1          '繰り返しカウンタ変数
        EndRow = m_Dgv.Rows.Count - 1       '終了行(表示の最終行)
        If RadioBut1.Checked = True Then
            ' The typed name is moved to the top of the history before the scan, so every searched
            ' name is remembered.
            ChgComboBox()                   'コンボボックスの内容を先頭にする
        End If

        If Type = UP Then                   '上検索の場合
            StepCnt = -1
            ' Up search stops at row 1, so row 0 is never examined; a start of 1 or less is
            ' reported as not found without scanning.
            EndRow = 1
            If StartRow <= 1 Then
                sMsg = ClsResource.Instance.GetString("FJ_LabelSrch_06")
                MessageBox.Show(sMsg, "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
        End If
        Dim Pos As Integer = -1
        ' For example, with m_CurrRow 5 an up search checks rows 4, 3, 2, 1, and a down search
        ' checks 6 onward to the last row; a down start past the last row skips the loop and falls
        ' through to the not-found message.
        For i = StartRow To EndRow Step StepCnt
            m_FrmParent.GetCmdType(m_Dgv.Rows(i).Cells(0).Value.ToString, cmd, stype)
            ' An EndJob row ends the scan in either direction, even if rows remain beyond it.
            If cmd = EndJob Then        '終端に来たら検索終了
                Exit For
            End If
            If cmd <> LABEL_CMD Then
                Continue For
            End If
            If stype <> 0 Then
                Continue For
            End If
            ' Column 4 holds the parameter text that ChkLabel splits into tokens.
            ByVal_Label = ChkLabel(m_Dgv.Rows(i).Cells(4).Value.ToString)        'ラベル部テキストセットにて判定
            If ByVal_Label = True Then
                Pos = i
                Exit For
            End If
        Next
        ' On a miss m_CurrRow is left unchanged, so the next click repeats from the same place.
        If Pos = -1 Then
            sMsg = ClsResource.Instance.GetString("FJ_LabelSrch_06")    '未検出
            MessageBox.Show(sMsg, "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            ' Selecting column 1 of the hit row moves the grid's current row there and scrolls it
            ' into view.
            m_Dgv.CurrentCell = m_Dgv.Rows(Pos).Cells(1)
            m_CurrRow = Pos
        End If
    End Sub
    ''' <summary>
    ''' ラベル部判定
    ''' </summary>
    ''' <param name="Param">表示列(ラベル部)文字列</param>
    ''' <returns>検出true</returns>
    Private Function ChkLabel(Param As String) As Boolean
        Dim Pos As Integer
        Dim DataCls As New ClsDataInfo
        Dim sType As String = ""

        If RadioBut1.Checked = True Then
            ' Name search looks for a "UC" data entry and number search for "UN"; if neither
            ' exists, the "U" is stripped and "C" or "N" is tried.
            sType = "UC"            'ユーザーラベル名
        Else
            sType = "UN"            'ユーザーラベル番号
        End If
        Pos = m_DataInfo.FindIndex(Function(n) n.Dtype = sType)     '指定範囲検索
        If Pos < 0 Then
            sType = sType.Replace("U", "")
            Pos = m_DataInfo.FindIndex(Function(n) n.Dtype = sType) '非参照で再検索
            If Pos < 0 Then
                Return False
            End If
        End If
        Dim Strval() As String = Split(Param, " ")
        ' GetItemPos converts the data entry's position into the index of its token within the
        ' split text; a negative result is treated as no match.
        Dim index As Integer = DataCls.GetItemPos(Pos, m_DataInfo)
        If index < 0 Then           '行数取得エラー
            Return False
        End If
        Dim Val1 As String = Strval(index)
        Dim Ret As Boolean = False
        If RadioBut1.Checked = True Then            'ラベル名
            Dim Val2 As String = ComboBox1.Text
            ' Tokens come from splitting on spaces, so they never contain one; spaces in the
            ' search text are turned into ChrW(&H2) so a name with spaces can still be compared.
            Val2 = Val2.Replace(" ", ChrW(&H2))     '半角をエスケープに
            ' IndexOf here is ordinal and case-sensitive, so "AB" matches the token "XABY" but not
            ' "xaby".
            If Val1.IndexOf(Val2) >= 0 Then         '部分一致
                Ret = True
            End If
        Else            'ラベル番号等
            ' This is an exact text comparison, so a Value of 12 matches the token "12" but not
            ' "012" or "12.0".
            If Val1 = NumUpDown1.Value.ToString Then
                Ret = True
            End If
        End If
        Return Ret
    End Function
    ''' <summary>
    ''' ラジオボタン変化イベント
    ''' </summary>
    ''' <param name="sender">発生元オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    Private Sub RadioBut_Changed(sender As Object, e As EventArgs) Handles RadioBut1.CheckedChanged, RadioBut2.CheckedChanged
        ' Exactly one search input is enabled, matching the mode ChkLabel reads from RadioBut1.
        If RadioBut1.Checked = True Then
            ComboBox1.Enabled = True
            NumUpDown1.Enabled = False
        Else
            ComboBox1.Enabled = False
            NumUpDown1.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' ヌメリックアップダウン フォーカス喪失
    ''' </summary>
    ''' <param name="sender">発生元オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    Private Sub NumUpDown_Leave(sender As Object, e As EventArgs) Handles NumUpDown1.Leave
        Dim Cntrl As Control = sender
        Dim NumUp As NumericUpDown = sender
        ' Reading Value commits any typed text, and writing it back to Text makes the box display
        ' the committed value.
        Cntrl.Text = NumUp.Value.ToString
    End Sub

    ''' <summary>
    ''' フォームクローズ時 コンボデータをファイルに保存
    ''' </summary>
    ''' <param name="sender">発生元オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    Private Sub FrmLabelSrch_FormClose(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Dim sKey As String = ""
        Dim write_str As String = ""
        Dim CmmCls As New ClsJobEditCmm
        ' Only the first MAX_HIST entries are saved, even if searches have grown the list beyond
        ' ten.
        Dim iItems As Integer = Math.Min(ComboBox1.Items.Count, MAX_HIST)
        Dim i As Integer
        For i = 1 To iItems
            sKey = "NAME_" & i.ToString
            write_str = ComboBox1.Items.Item(i - 1).ToString
            ' A value with a leading space is wrapped in double quotes so that the space is kept
            ' when it is stored and read back.
            If write_str.IndexOf(" ") = 0 Then               '先頭スペース時
                write_str = """" & ComboBox1.Items.Item(i - 1).ToString & """"
            End If
            CmmCls.WriteIniStr(SEC_NAME, sKey, write_str, ".\JobEditor.ini")
        Next
        '位置保存
        Dim ClsMoniPos As ClsMoniPosMgr = ClsMoniPosMgr.Instance
        ClsMoniPos.SavePosition(Me, m_RbtNo, 0)

    End Sub
    ''' <summary>
    ''' コンボドロップダウンリスト実行時
    ''' </summary>
    ''' <param name="sender">発生元オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    Private Sub ComboBox1_SelChangeCommit(sender As Object, e As EventArgs) Handles ComboBox1.SelectionChangeCommitted
        Dim Pos As Integer = ComboBox1.SelectedIndex
        If Pos < 0 Then
            Exit Sub
        End If
        If ComboBox1.Items.Count < 1 Then
            Exit Sub
        End If
        ' Moves the chosen entry to the front so the list stays most-recent-first; for example,
        ' choosing C from A, B, C gives C, A, B.
        Dim sText As String = ComboBox1.Items.Item(Pos).ToString
        ComboBox1.Items.RemoveAt(Pos)
        ComboBox1.Items.Insert(0, sText)
        ComboBox1.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' コンボボックス内容を先頭に変更
    ''' </summary>
    Private Sub ChgComboBox()
        Dim Pos As Integer
        Dim sText As String = ComboBox1.Text
        ' An existing entry with the same text is removed first so that inserting at the top
        ' creates no duplicate, and new text is simply added at the front.
        Pos = ComboBox1.FindStringExact(sText)
        If Pos >= 0 Then
            ComboBox1.Items.RemoveAt(Pos)
        End If
        ComboBox1.Items.Insert(0, sText)
        ComboBox1.SelectedIndex = 0
    End Sub
End Class
