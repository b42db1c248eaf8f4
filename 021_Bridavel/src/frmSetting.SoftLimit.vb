' Handles the settings form's language, tool auto-change, cable display and soft-limit inputs,
' writing each change straight into g_RegData as text and enabling cmdOK. UpdateSoftLimit copies
' one group's stored check states and min/max values into controls found by their numbered names.
' The KeyPress handler shared by the twenty-four limit text boxes filters typing so that each box
' holds a signed number with at most two decimals within ±99999.99. Option Compare Text makes the
' string comparisons here ignore case.
Option Compare Text
Option Explicit On
Imports System.Text

Partial Friend Class frmSetting
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Groups the min and max labels and text boxes of one limit row with that row's index.
    ''' </summary>
    Private Structure SoftLimitControl
		Dim lblMin As Label
		Dim lblMax As Label
		Dim txtMin As TextBox
		Dim txtMax As TextBox
		'追加
		Dim index As Integer
		Public Sub New(ByVal lmin As Label,
						ByVal lmax As Label,
						ByVal tmin As TextBox,
						ByVal tmax As TextBox,
						ByVal idx As Integer)
			lblMin = lmin
			lblMax = lmax
			txtMin = tmin
			txtMax = tmax
			index = idx
		End Sub
	End Structure

	'イベントの種類
	Private Enum EventKind
		None = 0
		EvacuationAxis = 1 '避難軸
	End Enum


	Private Sub rdoLanguage_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rdoLanguage0.CheckedChanged, rdoLanguage1.CheckedChanged
		' keep holds the language from before this event, so the FF_Setting_09 notice and cmdOK
		' are triggered only when the stored value actually changes; keep is turned into a string
		' and compared as text.
		Dim keep As Integer
		keep = g_RegData.Language
		If rdoLanguage0.Checked = True Then
			g_RegData.Language = 0
		ElseIf rdoLanguage1.Checked = True Then
			g_RegData.Language = 1
		End If
		If keep.ToString <> g_RegData.Language Then
			Call MessageBox.Show(My.Resources.ResourceManager.GetString("FF_Setting_09"), "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
			cmdOK.Enabled = True
		End If
	End Sub

	Private Sub chkToolAutoChange_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkToolAutoChange.CheckStateChanged
		' Any state other than Checked, including Indeterminate, is stored as the text "False".
		If chkToolAutoChange.CheckState <> CheckState.Checked Then
			g_RegData.ToolAutoChange = "False"
		Else
			g_RegData.ToolAutoChange = "True"
		End If
		cmdOK.Enabled = True
	End Sub

	''' <summary>
	''' Group rbtno starts at check index rbtno * 3 and covers four indices, and each check index
	''' idx owns text boxes idx * 2 for min and idx * 2 + 1 for max. For example, rbtno = 1 and i =
	''' 2 give idx = 5, which reads _chkLmt_5, _txtLmt_10 and _txtLmt_11. The search reaches nested
	''' containers, and a name that is not found is skipped.
	''' </summary>
	Public Sub UpdateSoftLimit(rbtno As Integer)
		'上限・下限・限上限・下限下限(Log)
		For i As Integer = 0 To 3
			Dim idx As Integer = rbtno * 3 + i
			Dim nameSearch As String
			'チェックボタン
			nameSearch = "_chkLmt_" & idx.ToString
			Dim found() As Control = Controls.Find(nameSearch, True)
			Dim chk As CheckBox
			If found.Length > 0 Then
				chk = CType(found(0), CheckBox)
				' Boolean.Parse throws unless the stored text reads True or False, ignoring case.
				chk.Checked = Boolean.Parse(g_RegData.SoftlimitCheck(idx))
			End If
			Dim idxText As Integer = idx * 2
			'Min
			nameSearch = "_txtLmt_" & idxText.ToString
			found = Controls.Find(nameSearch, True)
			If found.Length > 0 Then
				found(0).Text = g_RegData.SoftlimitMin(idx)
			End If
			'Max
			idxText += 1
			nameSearch = "_txtLmt_" & idxText.ToString
			found = Controls.Find(nameSearch, True)
			If found.Length > 0 Then
				found(0).Text = g_RegData.SoftlimitMax(idx)
			End If
		Next
	End Sub

	''' <summary>
	''' Setting e.Handled rejects the typed key, while returning without setting it lets the key
	''' through. The digit check works on the text as it would be once the key replaces the current
	''' selection.
	''' </summary>
	Private Sub txtLmt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles _txtLmt_0.KeyPress, _txtLmt_1.KeyPress, _txtLmt_2.KeyPress, _txtLmt_3.KeyPress, _txtLmt_4.KeyPress, _txtLmt_5.KeyPress, _txtLmt_6.KeyPress, _txtLmt_7.KeyPress, _txtLmt_8.KeyPress, _txtLmt_9.KeyPress, _txtLmt_10.KeyPress, _txtLmt_11.KeyPress, _txtLmt_12.KeyPress, _txtLmt_13.KeyPress, _txtLmt_14.KeyPress, _txtLmt_15.KeyPress, _txtLmt_16.KeyPress, _txtLmt_17.KeyPress, _txtLmt_18.KeyPress, _txtLmt_19.KeyPress, _txtLmt_20.KeyPress, _txtLmt_21.KeyPress, _txtLmt_22.KeyPress, _txtLmt_23.KeyPress
		Dim target As TextBox = TryCast(sender, TextBox)
		If target Is Nothing Then
			Return
		End If

		Dim ch As Char = e.KeyChar

		'バックスペースや制御文字(\nや\rなど)の場合はそのまま
		If Char.IsControl(ch) Then
			Return
		End If

		'数字でもなくマイナス符号でもなく、小数点でもない場合は受け付けない
		If Not (Char.IsDigit(ch) OrElse ch = "-"c OrElse ch = "."c) Then
			e.Handled = True
			Return
		End If

		'マイナス符号の場合
		If ch = "-"c Then
			'文字列の先頭以外にある場合や、すでにマイナス符号がある場合は無効
			If target.SelectionStart <> 0 OrElse target.Text.Contains("-") Then
				' Contains checks the whole text, so a minus goes in only at the caret start and
				' only when no minus is already present.
				e.Handled = True
			End If
			Return
		End If

		'小数点の場合
		If ch = "."c Then
			'すでに小数点がある場合は無効
			If target.Text.Contains(".") Then
				' Otherwise, characters after the selection would become decimals. For example,
				' text "1234" with the caret at 1 leaves 4 - 1 - 0 = 3 digits after the point, so
				' the key is refused.
				e.Handled = True
			ElseIf target.Text.Length - target.SelectionStart - target.SelectionLength > 2 Then
				'小数点以下が3桁以上になる場合は無効
				e.Handled = True
			End If
			Return
		End If

		'数字の場合、入力後の文字列を調べる
		Dim str As String =
      target.Text.Remove(target.SelectionStart, target.SelectionLength).
      Insert(target.SelectionStart, ch.ToString())
		'値のチェック
		If str <> "-" AndAlso str <> "." AndAlso str <> "-." Then
			' A lone "-", "." or "-." is a partial entry that would not parse, so it skips these
			' checks and is accepted.
			Dim val As Decimal
			' TryParse uses the current culture, and text it cannot read is refused.
			If Decimal.TryParse(str, val) Then
				If str.Contains(".") Then
					' The digits after the point are counted. For example, "12.345" has length 6
					' with the point at 2, and 6 - 2 - 1 = 3 > 2, so the key is refused.
					Dim v = str.IndexOf("."c)
					If str.Length - v - 1 > 2 Then
						e.Handled = True
						Return
					End If
				End If
				' An out-of-range value is replaced by the nearest bound rather than refused.
				' Typing 9 after "99999" gives 999999, so the box becomes "99999.99".
				If 99999.99D < val Then
					target.Text = "99999.99"
					' Caret 5 sits just before the point of "99999.99", and the key itself is
					' dropped because the text was already set.
					target.SelectionStart = 5
					e.Handled = True
				ElseIf val < -99999.99D Then
					target.Text = "-99999.99"
					' Caret 6 is the same spot in "-99999.99", after the sign and five nines.
					target.SelectionStart = 6
					e.Handled = True
				Else
				End If
			Else
				e.Handled = True
				Return
			End If
		End If
	End Sub

	Private Sub chkDispCable_CheckStateChanged(sender As Object, e As EventArgs) Handles chkDispCable.CheckStateChanged
		If chkDispCable.CheckState <> CheckState.Checked Then
			g_RegData.DisplayCable = "False"
		Else
			g_RegData.DisplayCable = "True"
		End If
		' The view is redrawn only while this form is shown; when the form is hidden, only the
		' stored setting changes.
		If Visible Then
			frmView.Instance.UpdateCableCurve(True)
		End If
		cmdOK.Enabled = True
	End Sub
End Class
