' Shows and edits, per command name, an on/off flag and a color held by the shared ClsColor
' instance. Load copies the flags and colors into arrays, fills a three-column grid from them and
' loads the color dialog's custom colors. A color cell click updates the array and the cell at
' once. SaveProc writes the grid back to ClsColor and persists it. Closing runs ChkChange, offers
' to save if anything differs, then stores the custom colors and the window position.
Imports System.ComponentModel

Public Class FrmJobColor

    ''' <summary>
    ''' Must be set through RbtNo before the form loads; it is the key for restoring and saving the
    ''' window position.
    ''' </summary>
    Private m_RbtNo As Integer
    Private m_Color As ClsColor
    Private m_StName As New List(Of ClsJobDefine.CODE_NAME)
    ''' <summary>
    ''' Flags as last loaded or saved; ChkChange compares the grid's check column against this
    ''' snapshot.
    ''' </summary>
    Private m_ChkData() As Boolean
    ''' <summary>
    ''' Updated as soon as a color is picked, so color edits are found by comparing this array
    ''' against ClsColor, not against the grid.
    ''' </summary>
    Private m_ColData() As Color
    Private m_ColorDlg As New ColorDialog
    ''' <summary>
    ''' Set by ChkChange when the grid differs from the stored data, and cleared after every save.
    ''' </summary>
    Private m_ColFlg As Boolean
    ''' <summary>
    ''' Only ever goes from False to True after Load, when a save follows a detected difference.
    ''' </summary>
    Private m_ChgFlg As Boolean
    '**********************************************************************************
    '   機能          :外部読込み
    '
    '   返り値        :TRUE:変更あり
    '                  FALSE:変更なし
    '**********************************************************************************
    Public ReadOnly Property GetChange() As Boolean
        Get
            GetChange = m_ChgFlg
        End Get
    End Property
    '**********************************************************************************
    '   機能          :外部書込み
    '**********************************************************************************
    Public WriteOnly Property RbtNo() As Integer
        Set(ByVal RBTValue As Integer)
            m_RbtNo = RBTValue
        End Set
    End Property

    Private Sub FrmJobColor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = ClsResource.Instance.GetString("FJ_JobColor_01")
        Button1.Text = ClsResource.Instance.GetString("FJ_JobColor_02")
        Button2.Text = ClsResource.Instance.GetString("FJ_JobColor_03")

        ' Order matters: the arrays need m_Color and m_StName, and SetDataGrid reads the arrays.
        m_Color = ClsColor.Instance
        m_StName = m_Color.GetCmdName
        GetChkColData()
        InitDataGrid()
        SetDataGrid()
        SetColorDlg()

        ' Flags are reset only after the grid is filled, so setup itself never counts as a change.
        m_ChgFlg = False
        m_ColFlg = False

        Dim MpMgr As ClsMoniPosMgr = ClsMoniPosMgr.Instance
        MpMgr.SetMoniPos(Me, m_RbtNo, 0)
    End Sub

    Private Sub GetChkColData()
        ' With no names, Count - 1 is -1 and both arrays become empty, so every loop below does
        ' nothing.
        ReDim m_ChkData(m_StName.Count - 1)
        ReDim m_ColData(m_StName.Count - 1)

        For I As Integer = 0 To m_StName.Count - 1
            m_ChkData(I) = m_Color.GetPosChk(I)
            m_ColData(I) = m_Color.GetPosCol(I)
        Next
    End Sub

    Private Sub InitDataGrid()
        Dim TmpCap() As String = {"FJ_JobColor_04", "FJ_JobColor_05", "FJ_JobColor_06"}
        Dim TmpWidth() As Integer = {100, 70, 70}

        DataGridView1.Width = 260
        DataGridView1.EnableHeadersVisualStyles = False

        'ヘッダーセル背景色
        DataGridView1.ColumnHeadersDefaultCellStyle.BackColor = Color.FromArgb(255, 200, 200, 200)

        Dim I As Integer
        ' Columns 0 to 2 must already exist on the grid, because they are reached by index.
        For I = 0 To TmpCap.Length - 1
            With DataGridView1.Columns.Item(I)
                .HeaderText = ClsResource.Instance.GetString(TmpCap(I))
            End With
        Next I

        For I = 0 To TmpCap.Length - 1
            With DataGridView1.Columns.Item(I)
                .Width = TmpWidth(I)
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
        Next

        DataGridView1.AllowUserToResizeRows = False     '行のサイズを変更できないようにする
        DataGridView1.AllowUserToAddRows = False        '新しい行を手動で追加できないようにする
        DataGridView1.AutoGenerateColumns = False       '列を自動生成しないようにする
        DataGridView1.RowHeadersVisible = False         '行ヘッダーを非表示にする
        DataGridView1.BackgroundColor = Color.White     'DataGridViewの背景色を白にする
    End Sub
    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged
        ' No cell stays selected, so a selection highlight never hides a color cell's background.
        DataGridView1.ClearSelection()
    End Sub
    '**********************************************************************************
    '   機能          :DataGridViewにデータを追加する
    '**********************************************************************************
    Private Sub SetDataGrid()
        With Me.DataGridView1
            ' Column 1, the check column, stays editable.
            .Columns(0).ReadOnly = True 'カラム
            .Columns(2).ReadOnly = True 'カラー
        End With

        For I As Integer = 0 To m_StName.Count - 1
            DataGridView1.Rows.Add()

            DataGridView1.Rows(I).Cells(0).Value = m_StName(I).Name
            DataGridView1.Rows(I).Cells(1).Value = m_ChkData(I)
            ' The color is shown only as the cell background, and the cell has no value.
            DataGridView1.Rows(I).Cells(2).Style.BackColor = m_ColData(I)
        Next
    End Sub
    Private Sub SetColorDlg()
        m_ColorDlg.FullOpen = True
        ' Bound 15 gives 16 entries, one for each custom color slot in the dialog.
        Dim CusColor(15) As Integer

        For I As Integer = 0 To 15
            CusColor(I) = m_Color.GetUserCol(I)
        Next

        m_ColorDlg.CustomColors = CusColor
    End Sub
    Private Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If e.ColumnIndex = 2 Then
            ' A header click gives RowIndex -1, which has no row to edit.
            If e.RowIndex < 0 Then Exit Sub

            m_ColorDlg.Color = DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor

            ' On Cancel, both the array and the cell keep their old color.
            If m_ColorDlg.ShowDialog = DialogResult.OK Then
                Dim TmpColor As Color = m_ColorDlg.Color

                m_ColData(e.RowIndex) = TmpColor
                DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = TmpColor
            End If
        End If
    End Sub
    '**********************************************************************************
    '   機能          :保存ボタン
    '**********************************************************************************
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        SaveProc()
    End Sub
    Private Sub SaveProc()
        ' Must run before the loop below overwrites m_ChkData, or no check change would ever be
        ' found.
        ChkChange()

        Dim Chk As Boolean

        For I As Integer = 0 To m_StName.Count - 1
            ' The cell value is converted to Boolean for storage.
            Chk = DataGridView1.Rows(I).Cells(1).Value
            m_Color.SetPosChk(I, Chk)
            m_ChkData(I) = Chk

            m_Color.SetPosCol(I, DataGridView1.Rows(I).Cells(2).Style.BackColor)
            m_ColData(I) = DataGridView1.Rows(I).Cells(2).Style.BackColor
        Next

        m_Color.SaveJobColor()

        If m_ColFlg = True Then
            m_ChgFlg = True
        End If
        m_ColFlg = False
    End Sub
    '**********************************************************************************
    '   機能          :終了ボタン
    '**********************************************************************************
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Close()
    End Sub
    Private Sub FrmJobColor_FormClose(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' If the user answers No, ClsColor keeps its old values even though m_ColData may already
        ' hold new colors.
        ChkChange()
        If (m_ColFlg = True) Then
            Dim Mess As String = ClsResource.Instance.GetString("FJ_JobColor_07")
            Dim Result As DialogResult = MessageBox.Show(Mess, "Warning",
                                                         MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            If (Result = DialogResult.Yes) Then
                SaveProc()
            End If
        End If

        ' Custom colors are stored on every close, whatever the answer to the prompt.
        For I As Integer = 0 To m_ColorDlg.CustomColors.Length - 1
            m_Color.SetUserCol(I, m_ColorDlg.CustomColors(I))
        Next

        m_Color.SaveUserColor()

        Dim MpMgr As ClsMoniPosMgr = ClsMoniPosMgr.Instance
        ' Saved under the same key used by SetMoniPos at load.
        MpMgr.SavePosition(Me, m_RbtNo, 0)
    End Sub
    Private Sub ChkChange()
        Dim Chk As Boolean

        For I As Integer = 0 To m_StName.Count - 1
            Chk = DataGridView1.Rows(I).Cells(1).Value
            If m_ChkData(I) <> Chk Then
                m_ColFlg = True
            End If

            ' Example: picking a new color for row 0 changes m_ColData(0) but not ClsColor, so
            ' this differs until SaveProc writes the color back.
            If m_ColData(I) <> m_Color.GetPosCol(I) Then
                m_ColFlg = True
            End If
        Next
    End Sub

End Class
