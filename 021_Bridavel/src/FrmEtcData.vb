' Shows one kind of robot data as a read-only grid, with the kind chosen by a numeric data type.
' The constructor takes the file path, the type as text and a display name. On Load, InitDgv
' builds the column layout for that type, the form is sized around the grid and placed through
' ClsMoniPosMgr, and then DataRead creates the matching reader and loads the file. SetData then
' has that same reader fill the grid and the heading, so DataRead and SetData must branch on the
' same type values. ResizeEnd gives any extra width to the last column, and FormClosing saves the
' form's position.
Imports System.Windows.Forms

Public Class FrmEtcData
    ''' <summary>
    ''' Robot number that ClsMoniPosMgr uses to place the form on Load and to save its position on
    ''' closing; set it before the form is shown, otherwise it stays 0.
    ''' </summary>
    Public WriteOnly Property RbtNo() As Integer
        Set(ByVal value As Integer)
            m_RbtNo = value
        End Set
    End Property

    Private m_RbtNo As Integer               ' ロボット番号
    Private m_File As String                 ' Pathファイル名
    ''' <summary>
    ''' Parsed from the constructor's text; 0 means the text could not be parsed, and Load then
    ''' closes the form at once.
    ''' </summary>
    Private m_DataNo As Integer              ' データタイプNo
    Private m_DataName As String             ' データ名称
    ''' <summary>
    ''' Form width at the last ResizeEnd, or at Load; ResizeEnd subtracts this baseline to find how
    ''' much to widen the last column.
    ''' </summary>
    Private m_BeWidth As Integer
    ''' <summary>
    ''' DataRead sets at most one of these six reader fields per form, according to m_DataNo; the
    ''' rest stay Nothing, and SetData uses only the one that matches the same type.
    ''' </summary>
    Private m_Machine As ClsMachineData
    Private m_Counter As ClsCounterData
    Private m_Register As ClsRegisterData
    Private m_NameData As ClsNameData
    Private m_EnvData As ClsEnvData
    Private m_C5EnvData As ClsC5EnvData

    '==========================================================================
    '   機能｜コンストラクタ
    '   引数｜Non
    '　返値｜
    '--------------------------------------------------------------------------
    '   機能説明｜
    '   備考　　｜
    '==========================================================================
    Public Sub New(ByVal File As String, ByVal Dno As String, ByVal Name As String)
        InitializeComponent()
        Me.m_File = File

        ' Non-numeric text fails to parse and leaves the type at 0, which Load treats as nothing
        ' to show.
        If Integer.TryParse(Dno, Me.m_DataNo) = False Then
            Me.m_DataNo = 0
        End If

        Me.m_DataName = Name
    End Sub

    '==========================================================================
    '   機能｜フォームロード
    '   引数｜Non
    '　返値｜
    '--------------------------------------------------------------------------
    '   機能説明｜
    '   備考　　｜
    '==========================================================================
    Private Sub FrmEtcData_Load(ByVal sender As System.Object, _
           ByVal e As System.EventArgs) Handles MyBase.Load
        Dim MoniPos As ClsMoniPosMgr
        Dim ret As Boolean

        If Me.m_DataNo = 0 Then
            Me.Close()

        Else
            Me.Text = Me.m_DataName

            ' データグリッド初期化
            Me.InitDgv()

            ' InitDgv must run first because it sets Dgv1.Width. For example, the default columns
            ' 60+100+400 give a grid 605 wide and a form 645 wide. The minimum size then stops the
            ' form from becoming narrower than this starting size.
            Me.Width = Me.Dgv1.Width + 40
            Me.MinimumSize = New Size(Me.Width, Me.Height)
            Me.m_BeWidth = Me.Width

            ' 位置調整
            MoniPos = ClsMoniPosMgr.Instance
            Call MoniPos.SetMoniPos(Me, m_RbtNo, 0)

            ' Reading and filling happen only after the grid layout exists. If DataRead returns
            ' False, the form closes without a message. Any exception from either step is shown
            ' with the text GetExceptStr builds from its stack trace, and then the form closes.
            Try
                ' データ読込み
                ret = Me.DataRead

                If ret = False Then
                    Me.Close()
                    Exit Sub
                End If

                ' データをセット
                Me.SetData()

            Catch oExcept As Exception
                Dim sMsg As String
                Dim cmn As ClsJobEditCmm
                Dim sEmsg As String

                sMsg = oExcept.Message

                cmn = New ClsJobEditCmm
                sEmsg = cmn.GetExceptStr(oExcept.StackTrace)
                sMsg = sMsg & "(" & sEmsg & ")"
                MessageBox.Show(sMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                Me.Close()
            End Try
        End If
    End Sub

    '==========================================================================
    '   機能｜リサイズエンド
    '   引数｜Non
    '　返値｜
    '--------------------------------------------------------------------------
    '   機能説明｜
    '   備考　　｜
    '==========================================================================
    Private Sub FrmEtcData_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        Dim Columns As Integer      ' 列数
        Dim UpSize As Integer

        Columns = Me.Dgv1.ColumnCount                ' 列数を取得
        ' UpSize is the change since the last baseline: positive when the form was widened,
        ' negative when it was narrowed, and 0 when the form was only moved, since a move also
        ' raises ResizeEnd.
        UpSize = Me.Width - Me.m_BeWidth             ' サイズ差分を取得

        ' Guards against Columns(-1) when the grid has no columns.
        If Columns = 0 Then
            Exit Sub
        End If

        ' 最後の列の幅を広げる
        With Me.Dgv1.Columns(Columns - 1)
            ' Example: with the default layout loaded at 645, dragging to 745 gives UpSize 100 and
            ' the 400 column becomes 500; narrowing back to 700 takes it to 455. Because the
            ' baseline is updated each time, the changes add up to the total widening since Load.
            .Width = .Width + UpSize
        End With

        Me.m_BeWidth = Me.Width
    End Sub

    '==========================================================================
    '   機能｜データグリッド初期化
    '   引数｜Non
    '　返値｜
    '--------------------------------------------------------------------------
    '   機能説明｜
    '   備考　　｜
    '==========================================================================
    Private Sub InitDgv()
        Dim Width() As Integer
        Dim Idx As Integer
        Dim Size As Integer         ' 幅合計

        ' Three columns by default. Every layout here adds up to 560 (60+100+200+200 for four
        ' columns, 560 for one), so the grid is always set to 605 wide.
        Width = {60, 100, 400}

        If (Me.m_DataNo = 52000) Then
            ' 4列の場合
            ReDim Width(3)
            Width = {60, 100, 200, 200}
        End If

        ' ReDim without Preserve makes a new one-element array, so the single column takes the
        ' whole 560 width.
        If (Me.m_DataNo = 51000) Or (Me.m_DataNo = 50300) Then
            ' 1列の場合
            ReDim Width(0)
            Width(0) = 560
        End If

        ' 列数
        Me.Dgv1.ColumnCount = Width.Length
        Me.Dgv1.RowHeadersVisible = False       ' rowヘッダーを非表示にする
        Me.Dgv1.ColumnHeadersVisible = False       ' columnヘッダーを非表示にする
        Me.Dgv1.BackgroundColor = System.Drawing.Color.White    ' 背景色
        Me.Dgv1.ReadOnly = True                                 ' Readonly
        Me.Dgv1.Font = New Font("MS Gothic", 9, FontStyle.Regular) ' フォント

        ' データグリッドViewのサイズを合計列幅 + 45の幅にする
        Size = 0
        For Idx = 0 To Width.Length - 1
            Size = Size + Width(Idx)
        Next
        Me.Dgv1.Width = Size + 45

        Me.Dgv1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Me.Dgv1.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
        Me.Dgv1.DefaultCellStyle.SelectionBackColor = Color.Cyan

        ' 列のサイズを設定
        For Idx = 0 To Width.Length - 1
            Me.Dgv1.Columns(Idx).Width = Width(Idx)
            Me.Dgv1.Columns(Idx).SortMode = DataGridViewColumnSortMode.NotSortable

            ' ヘッダーは右寄せ
            Me.Dgv1.Columns(Idx).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Only the second column's alignment depends on the type: left for 54000, 52000 and
            ' 50500, right for all others. Single-column layouts never reach Case 1, and every
            ' other column is left-aligned.
            Select Case Idx
                Case 1
                    ' 2列目は右寄せ
                    Dim bFlg As Boolean
                    bFlg = False

                    If Me.m_DataNo = 54000 Or Me.m_DataNo = 52000 Then
                        bFlg = True
                    End If

                    If Me.m_DataNo = 50500 Then
                        bFlg = True
                    End If

                    ' 項目の場合
                    If bFlg = True Then
                        Me.Dgv1.Columns(Idx).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    Else   ' 機種番号などの場合
                        Me.Dgv1.Columns(Idx).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    End If

                Case Else
                    ' 1列目,3列目は左寄せ・
                    Me.Dgv1.Columns(Idx).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

            End Select
        Next

        ' View
        Me.Dgv1.AllowUserToResizeRows = False
        Me.Dgv1.AllowUserToAddRows = False          ' 行追加禁止
        Me.Dgv1.AutoGenerateColumns = False         ' データ自動登録無し

    End Sub

    '==========================================================================
    '   機能｜
    '   引数｜
    '　返値｜
    '--------------------------------------------------------------------------
    '   機能説明｜
    '   備考　　｜
    '==========================================================================
    Private Function DataRead() As Boolean
        Dim bRet As Boolean

        bRet = True

        ' Each case creates a new reader and returns its ReadFile result; the counter and register
        ' readers also get the type number. A type that matches no case keeps bRet True and
        ' creates nothing, so Load carries on, and SetData, which has the same case list, leaves
        ' the grid empty.
        Select Case Me.m_DataNo

            Case 50100  ' マシン   JOBマシンデータ項目 
                ' インスタンス作成
                Me.m_Machine = New ClsMachineData()
                ' 読込み
                bRet = Me.m_Machine.ReadFile(Me.m_File)

            Case 50000, 50200
                ' インスタンス作成
                Me.m_Machine = New ClsMachineData()
                ' 読込み
                bRet = Me.m_Machine.ReadFile(Me.m_File)

            Case 50400, 53000  ' カウンター
                ' インスタンス作成
                Me.m_Counter = New ClsCounterData()
                ' 読込み
                bRet = Me.m_Counter.ReadFile(Me.m_DataNo, Me.m_File)

            Case 50500, 54000  ' レジスタ
                ' インスタンス作成
                Me.m_Register = New ClsRegisterData()
                ' 読込み
                bRet = Me.m_Register.ReadFile(Me.m_DataNo, Me.m_File)

            Case 52000
                ' インスタンス作成
                Me.m_NameData = New ClsNameData()
                ' 読込み
                bRet = Me.m_NameData.ReadFile(Me.m_File)

            Case 51000
                ' インスタンス作成
                Me.m_EnvData = New ClsEnvData()
                ' 読込み
                bRet = Me.m_EnvData.ReadFile(Me.m_File)

            Case 50300
                ' インスタンス作成
                Me.m_C5EnvData = New ClsC5EnvData()
                ' 読込み
                bRet = Me.m_C5EnvData.ReadFile(Me.m_File)

        End Select

        Return bRet
    End Function

    '==========================================================================
    '   機能｜値をセットする
    '   引数｜無し：
    '　返値｜無し：
    '--------------------------------------------------------------------------
    '   機能説明｜
    '   備考　　｜
    '==========================================================================
    Private Sub SetData()
        ' Every case holds back grid layout with SuspendLayout/ResumeLayout while the reader fills
        ' the grid, then shows the data name followed by the reader's GetHeader text in Label1.
        Select Case Me.m_DataNo

            Case 50100  ' マシン   JOBマシンデータ項目
                Me.Dgv1.SuspendLayout()
                Call Me.m_Machine.SetDataGrid(Me.m_DataNo, Me.Dgv1)
                Me.Dgv1.ResumeLayout()
                Me.Label1.Text = Me.m_DataName + " " + Me.m_Machine.GetHeader

            Case 50000, 50200
                Me.Dgv1.SuspendLayout()
                Call Me.m_Machine.SetDataGrid(Me.m_DataNo, Me.Dgv1)
                Me.Dgv1.ResumeLayout()
                Me.Label1.Text = Me.m_DataName + " " + Me.m_Machine.GetHeader

            Case 50400, 53000  ' カウンター
                Me.Dgv1.SuspendLayout()
                Call Me.m_Counter.SetDataGrid(Me.m_DataNo, Me.Dgv1)
                Me.Dgv1.ResumeLayout()
                Me.Label1.Text = Me.m_DataName + " " + Me.m_Counter.GetHeader

            Case 50500, 54000  ' レジスタ
                Me.Dgv1.SuspendLayout()
                Call Me.m_Register.SetDataGrid(Me.m_DataNo, Me.Dgv1)
                Me.Dgv1.ResumeLayout()
                Me.Label1.Text = Me.m_DataName + " " + Me.m_Register.GetHeader

            Case 52000
                Me.Dgv1.SuspendLayout()
                Call Me.m_NameData.SetDataGrid(Me.Dgv1)
                Me.Dgv1.ResumeLayout()
                Me.Label1.Text = Me.m_DataName + " " + Me.m_NameData.GetHeader

            Case 51000
                Me.Dgv1.SuspendLayout()
                Call Me.m_EnvData.SetDataGrid(Me.Dgv1)
                Me.Dgv1.ResumeLayout()
                Me.Label1.Text = Me.m_DataName + " " + Me.m_EnvData.GetHeader

            Case 50300
                Me.Dgv1.SuspendLayout()
                Call Me.m_C5EnvData.SetDataGrid(Me.Dgv1)
                Me.Dgv1.ResumeLayout()
                Me.Label1.Text = Me.m_DataName + " " + Me.m_C5EnvData.GetHeader

        End Select

    End Sub

    '==========================================================================
    '   機能｜フォームクローズ時のモニターポジション保存
    '   引数｜
    '　返値｜無し：
    '--------------------------------------------------------------------------
    '   機能説明｜
    '   備考　　｜
    '==========================================================================
    Private Sub FrmEtcData_FormClose(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim MoniPos As ClsMoniPosMgr

        ' 位置調整
        MoniPos = ClsMoniPosMgr.Instance
        ' Stores the position under the same robot number and index 0 that Load passed to
        ' SetMoniPos.
        Call MoniPos.SavePosition(Me, m_RbtNo, 0)

        Exit Sub

    End Sub

End Class
