' Shows a fixed-size, read-only two-column list of shortcut descriptions and keys taken from
' resource strings, through a single shared form instance. On load the grid is emptied, styled,
' given its two columns and filled from the first resource set. When frmMake's instance is not
' visible, a second resource set is appended and the window is made taller to fit it. Resource key
' numbers are derived from the row index, so rows and resource names must stay in step.
Imports Bridavel.frmMake

Public Class frmShortcutList

  'インスタンス
  Private Shared _instance As frmShortcutList
  '文字列数
  Private Const strCount As Integer = 7
	''' <summary>
	''' Number of rows in the second set, rows 8 to 23, used when sizing the taller window.
	''' </summary>
	Private Const strCount2 As Integer = 16

	'カスタムのグリッド行ヘッダー
	Public Class myDataGridViewRowHeaderCell
		Inherits DataGridViewRowHeaderCell
		Protected Overrides Sub Paint(ByVal graphics As Graphics, _
				ByVal clipBounds As Rectangle, _
				ByVal cellBounds As Rectangle, _
				ByVal rowIndex As Integer, _
				ByVal cellState As DataGridViewElementStates, _
				ByVal value As Object, _
				ByVal formattedValue As Object, _
				ByVal errorText As String, _
				ByVal cellStyle As DataGridViewCellStyle, _
				ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle, _
				ByVal paintParts As DataGridViewPaintParts)
			'ContentBackgroundフラグを除外し、背景上にテキストを描画する
			MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, _
				cellState, value, formattedValue, errorText, cellStyle, _
				advancedBorderStyle, paintParts And (Not DataGridViewPaintParts.ContentBackground))
		End Sub
	End Class

	'インスタンスの取得
	Public Shared ReadOnly Property Instance() As frmShortcutList
		Get
			' A disposed instance, for example after the form was closed, is replaced instead of
			' being returned.
			If _instance Is Nothing OrElse _instance.IsDisposed Then
				_instance = New frmShortcutList()
			End If
			Return _instance
		End Get
	End Property

	Private Sub frmShortcutList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    Dim intLength As Integer = 600
    Me.Text = My.Resources.ResourceManager.GetString("FF_View_02")

    'サイズ
    Me.MaximumSize = New Size(intLength, dgv.RowTemplate.Height * strCount + 115)
    Me.MinimumSize = New Size(intLength, dgv.RowTemplate.Height * strCount + 115)

    'グリッドクリア
    Dim i As Integer
    ' The For bound is read once, so removing index 0 that many times empties the grid, whereas
    ' removing by a rising index would skip rows.
    For i = 0 To dgv.Rows.Count - 1
      dgv.Rows.RemoveAt(0)
    Next
    For i = 0 To dgv.Columns.Count - 1
      dgv.Columns.RemoveAt(0)
    Next

    'フォント設定
    dgv.Font = New Font("MS UI Gothic", 9)
    dgv.ColumnHeadersDefaultCellStyle.Font = dgv.Font
    dgv.DefaultCellStyle.SelectionForeColor = Color.Black
    dgv.DefaultCellStyle.SelectionBackColor = Color.White
    dgv.RowHeadersDefaultCellStyle.SelectionForeColor = Color.Black
    dgv.RowHeadersDefaultCellStyle.SelectionBackColor = SystemColors.Control
    dgv.RowTemplate.HeaderCell = _
      New myDataGridViewRowHeaderCell

    dgv.RowHeadersVisible = False
    'カラム
    dgv.Columns.Add("0", My.Resources.ResourceManager.GetString("FF_ShortcutValue_000"))
    dgv.Columns.Add("1", My.Resources.ResourceManager.GetString("FF_ShortcutKey_000"))
    ' 600 / 2 gives 300 per column, so together the two columns fill the fixed width.
    dgv.Columns(0).Width = intLength / 2
    dgv.Columns(1).Width = intLength / 2
    dgv.Columns(0).Resizable = DataGridViewTriState.False
    dgv.Columns(1).Resizable = DataGridViewTriState.False
    dgv.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
    dgv.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
    ' Runs for i = 0 to 7, which is eight rows, with resource suffixes 001 to 008. Because the
    ' grid was just emptied, Rows(i) is the row added on this pass.
    For i = 0 To strCount
      Dim strKey As String = My.Resources.ResourceManager.GetString("FF_ShortcutKey_" & (i + 1).ToString("000"))
      Dim strVal As String = My.Resources.ResourceManager.GetString("FF_ShortcutValue_" & (i + 1).ToString("000"))
      dgv.Rows.Add()
      dgv.Rows(i).Resizable = DataGridViewTriState.False
      dgv.Rows(i).Cells(0).Value = strVal
      dgv.Rows(i).Cells(1).Value = strKey
    Next i
		' The second set fills rows 8 to 23 with suffix i - 7, that is FF_ShortcutValue2_001 to
		' _016. The height grows to 7 + 16 = 23 template rows plus 115.
		If frmMake.Instance.Visible = False Then
			'サイズ
			Me.MaximumSize = New Size(intLength, dgv.RowTemplate.Height * (strCount + strCount2) + 115)
			Me.MinimumSize = New Size(intLength, dgv.RowTemplate.Height * (strCount + strCount2) + 115)
			For i = 8 To 23
				Dim strKey As String = My.Resources.ResourceManager.GetString("FF_ShortcutKey2_" & (i - 7).ToString("000"))
				Dim strVal As String = My.Resources.ResourceManager.GetString("FF_ShortcutValue2_" & (i - 7).ToString("000"))
				dgv.Rows.Add()
				dgv.Rows(i).Resizable = DataGridViewTriState.False
				dgv.Rows(i).Cells(0).Value = strVal
				dgv.Rows(i).Cells(1).Value = strKey
			Next i
		End If
    ' Set only after filling, so the list can be viewed but not edited.
    dgv.ReadOnly = True
  End Sub
End Class
