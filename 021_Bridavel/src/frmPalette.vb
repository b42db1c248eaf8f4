' Presents an 8-by-6 grid of colour swatches and a no-selection button, and writes the picked
' colour back to frmMake before closing. Callers set g_nColumnIndex and g_nRowIndex before the
' form is shown. A choice then goes to frmMake's ColorLabel when both are 0, and otherwise into
' that cell of frmMake's grid. Colours are kept as integers with red in the low byte: RGBtoABGR
' turns them into swatch Colors, and ABGRtoBGR turns a clicked swatch back into the same integer,
' which is stored in m_strColor as decimal text.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Friend Class frmPalette
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Decimal text of the chosen colour integer, read through GetColor; it is empty after Load
    ''' until a swatch or the no-selection button is used.
    ''' </summary>
    Private m_strColor As String

	''' <summary>
	''' Target in frmMake, given as the column and row of its grid cell; the pair 0,0 means its
	''' ColorLabel instead.
	''' </summary>
	Public g_nColumnIndex As Integer
	Public g_nRowIndex As Integer

	Private Shared _instance As frmPalette
	Public Shared ReadOnly Property Instance As frmPalette
		Get
			' A fresh form is built when none exists or the last one was disposed, so a disposed
			' palette is never handed out.
			If _instance Is Nothing OrElse _instance.IsDisposed Then
				_instance = New frmPalette
			End If
			Return _instance
		End Get
	End Property

    ReadOnly Property GetColor As String
        Get
            Return m_strColor
        End Get
    End Property
    Private Sub cmdNoSel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNoSel.Click
		'色を「指定しない」に設定
		If frmMake.Instance.dg.Rows.Count < 1 Then
			Me.Close()
            Exit Sub
        End If
        Dim col As Integer
        ' LightGray stands for no colour, and its integer is stored the same way as any swatch.
        col = ABGRtoBGR(Color.LightGray)
        m_strColor = col.ToString
		If g_nColumnIndex = 0 And g_nRowIndex = 0 Then
			frmMake.Instance.ColorLabel.BackColor = Color.LightGray 
		Else
			' CLng turns the decimal text back into the number that getColorHex takes.
			frmMake.Instance.dg(g_nColumnIndex, g_nRowIndex).Value = frmMake.Instance.getColorHex(CLng(m_strColor))
		End If
		Me.Close()
	End Sub

	Private Sub dg_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg.CellClick
        Dim col As Integer 
		' The swatch's back colour, set in Load, is converted back to the integer it was built
		' from.
		col = ABGRtoBGR(dg(e.ColumnIndex, e.RowIndex).Style.BackColor)
		m_strColor = col.ToString
		If g_nColumnIndex = 0 And g_nRowIndex = 0 Then
			frmMake.Instance.ColorLabel.BackColor = dg(e.ColumnIndex, e.RowIndex).Style.BackColor
		Else
			frmMake.Instance.dg(g_nColumnIndex, g_nRowIndex).Value = frmMake.Instance.getColorHex(CLng(m_strColor))
		End If
		Me.Close()
	End Sub

	''' <summary>
	''' Escape closes the form without choosing. This works because Load sets KeyPreview, so the
	''' form sees keys before the grid does.
	''' </summary>
	Private Sub frmPalette_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000

		If KeyCode = System.Windows.Forms.Keys.Escape Then
			Me.Close()
		End If
	End Sub

	Private Sub frmPalette_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim i As Integer
		m_strColor = ""
		Me.KeyPreview = True

        cmdNoSel.Text = My.Resources.FF_Make_197

		'initialize dataGridView
		For i = 0 To dg.Rows.Count - 1
			dg.Rows.RemoveAt(0)
		Next 

		For i = 0 To dg.Columns.Count - 1
			dg.Columns.RemoveAt(0)
		Next 
		' Builds 8 fixed 17-pixel columns and 6 rows; dg(column, row) below addresses them column
		' first.
		For i = 0 To 7
			dg.Columns.Add("1", "")
			dg.Columns(i).Width = 17
			dg.Columns(i).Resizable = System.Windows.Forms.DataGridViewTriState.[False]
		Next i
		For i = 0 To 5
			dg.Rows.Add(New [Object]() {""})
			dg.Rows(i).Height = 17
			dg.Rows(i).Resizable = System.Windows.Forms.DataGridViewTriState.[False]
		Next i

		' A transparent selection colour and clearing the current cell's selection keep each
		' swatch showing its own colour.
		dg.DefaultCellStyle.SelectionBackColor = Color.Transparent
		dg.CurrentCell.Selected = False 

        dg(0, 0).Style.BackColor = RGBtoABGR(16777215)
		dg(0, 1).Style.BackColor = RGBtoABGR(15198183)
		dg(0, 2).Style.BackColor = RGBtoABGR(13027014)
		dg(0, 3).Style.BackColor = RGBtoABGR(8684676)
		dg(0, 4).Style.BackColor = RGBtoABGR(4342338)
		dg(0, 5).Style.BackColor = RGBtoABGR(1)
		dg(1, 0).Style.BackColor = RGBtoABGR(13027071)
		dg(1, 1).Style.BackColor = RGBtoABGR(8684799)
		dg(1, 2).Style.BackColor = RGBtoABGR(255)
		dg(1, 3).Style.BackColor = RGBtoABGR(198)
		dg(1, 4).Style.BackColor = RGBtoABGR(132)
		dg(1, 5).Style.BackColor = RGBtoABGR(66)
		dg(2, 0).Style.BackColor = RGBtoABGR(13035519)
		dg(2, 1).Style.BackColor = RGBtoABGR(8701695)
		dg(2, 2).Style.BackColor = RGBtoABGR(34047)
		dg(2, 3).Style.BackColor = RGBtoABGR(17094)
		dg(2, 4).Style.BackColor = RGBtoABGR(17028)
		dg(2, 5).Style.BackColor = RGBtoABGR(4342404)
		dg(3, 0).Style.BackColor = RGBtoABGR(13041663)
		dg(3, 1).Style.BackColor = RGBtoABGR(8716287)
		dg(3, 2).Style.BackColor = RGBtoABGR(65535)
		dg(3, 3).Style.BackColor = RGBtoABGR(50886)
		dg(3, 4).Style.BackColor = RGBtoABGR(33924)
		dg(3, 5).Style.BackColor = RGBtoABGR(16962)
		dg(4, 0).Style.BackColor = RGBtoABGR(13041606)
		dg(4, 1).Style.BackColor = RGBtoABGR(8716164)
		dg(4, 2).Style.BackColor = RGBtoABGR(65280)
		dg(4, 3).Style.BackColor = RGBtoABGR(50688)
		dg(4, 4).Style.BackColor = RGBtoABGR(33792)
		dg(4, 5).Style.BackColor = RGBtoABGR(16896)
		dg(5, 0).Style.BackColor = RGBtoABGR(16777158)
		dg(5, 1).Style.BackColor = RGBtoABGR(16777092)
		dg(5, 2).Style.BackColor = RGBtoABGR(16776960)
		dg(5, 3).Style.BackColor = RGBtoABGR(13026816)
		dg(5, 4).Style.BackColor = RGBtoABGR(8684544)
		dg(5, 5).Style.BackColor = RGBtoABGR(4342272)
		dg(6, 0).Style.BackColor = RGBtoABGR(16762566)
		dg(6, 1).Style.BackColor = RGBtoABGR(16745604)
		dg(6, 2).Style.BackColor = RGBtoABGR(16711680)
		dg(6, 3).Style.BackColor = RGBtoABGR(12976128)
		dg(6, 4).Style.BackColor = RGBtoABGR(8650752)
		dg(6, 5).Style.BackColor = RGBtoABGR(4325376)
		dg(7, 0).Style.BackColor = RGBtoABGR(16762623)
		dg(7, 1).Style.BackColor = RGBtoABGR(16745727)
		dg(7, 2).Style.BackColor = RGBtoABGR(16711935)
		dg(7, 3).Style.BackColor = RGBtoABGR(12976326)
		dg(7, 4).Style.BackColor = RGBtoABGR(8650884)
		dg(7, 5).Style.BackColor = RGBtoABGR(4325442)
    End Sub


    ''' <summary>
    ''' Only body cells are custom painted, and header cells (index -1) fall through to default
    ''' drawing. Setting Handled stops the grid from painting the cell again with its focus frame.
    ''' </summary>
    Private Sub dg_CellPainting(sender As Object, e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles dg.CellPainting
        'セルを描画する場合
        If e.ColumnIndex >= 0 And e.RowIndex >= 0 Then
            'フォーカス枠以外の描画を行う
            Dim paintParts As DataGridViewPaintParts = _
                e.PaintParts And (Not DataGridViewPaintParts.Focus)

            e.Paint(e.ClipBounds, paintParts)
            '描画が完了したことを知らせる
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Swaps the red and blue bytes and forces full opacity. For example, &amp;H123456 gives r =
    ''' &amp;H12, g = &amp;H3400 and b = &amp;H560000, so the result is ARGB &amp;HFF563412. The
    ''' literal &amp;HFF000000 is the negative Integer -16777216, so the combined Long stays within
    ''' Integer range and CInt does not overflow.
    ''' </summary>
    Public Function RGBtoABGR(ByVal nColor As Integer) As System.Drawing.Color
        Dim a As Long
        Dim b As Long
        Dim g As Long
        Dim r As Long

        a = &HFF000000 'Alphaの設定
        r = (nColor And &HFF0000) >> 16 'Rの設定
        g = (nColor And &HFF00&) 'Gの設定
        b = (nColor And &HFF&) << 16  'Bの設定
        nColor = CInt(a Or r Or g Or b)
        Return Color.FromArgb(nColor)
    End Function

    ''' <summary>
    ''' Works as the inverse of RGBtoABGR with alpha dropped. For example, R=&amp;H56, G=&amp;H34,
    ''' B=&amp;H12 gives &amp;H56 + &amp;H3400 + &amp;H120000 = &amp;H123456, the value originally
    ''' passed in.
    ''' </summary>
    Public Function ABGRtoBGR(ByVal col As System.Drawing.Color) As Integer
        Dim a As Long
        Dim b As Long
        Dim g As Long
        Dim r As Long

        a = col.A  'Alphaの反映
        r = col.R  'Rの反映
        g = col.G  'Gの反映
        b = col.B  'Bの反映
        g = g * 256  'Gの反映
        b = b * 256 * 256  'Bの反映

        Return CInt(r Or g Or b)
    End Function

    '罫線の描画
    Private Sub frmPalette_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Draws a one-pixel line along the top edge of Line1, as wide as Line1, in the system text
        ' colour; Using releases the pen after each paint.
        Dim ptStart As New System.Drawing.Point(Line1.Location.X, Line1.Location.Y)
        Dim ptEnd As New System.Drawing.Point(Line1.Location.X + Line1.Width, Line1.Location.Y)
        Using pen As New Pen(System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.WindowText))
            e.Graphics.DrawLine(pen, ptStart, ptEnd)
        End Using
    End Sub
End Class
