' Refreshes the info window's device, robot-coordinate and singularity fields from global position
' arrays, and applies the user's posture and torch edits to the robot view through
' refreshPosture/refreshTorch and then sendAxis. The per-row flags m_EditDev, m_EditCrdnt,
' m_EditPosture and m_EditTorch protect rows the user is typing in. Display routines skip a
' flagged row, mouse-down sets a flag and Leave clears it. The search-step menu keeps
' g_RegData.RemoteVMove and its check marks in step through SetMenuCheck and checkSearch, which
' share one index-to-value mapping. Most handlers finish by reactivating frmView so keyboard focus
' returns to the view.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports devDept.Geometry
Partial Friend Class frmInfo
	Inherits System.Windows.Forms.Form
#Region "Public Function"
	'デバイス情報表示
	Public Sub DispDevice()
		' Walks the 15 device rows and skips any row flagged in m_EditDev, so a value being typed
		' is not overwritten by a refresh. If the device axis exists, the row shows its position
		' to two decimals with its arrow buttons enabled. Otherwise the row shows "-" and its
		' controls are disabled.
		Dim intIndex As Short
		For intIndex = 0 To 14
			If Not m_EditDev(intIndex) Then
				If g_DeviceAttribute(intIndex).existAxis Then
					' With Option Strict Off the Single converts implicitly to text, and
					' formatTextVal then parses it back and rounds it for display.
					txtDev(intIndex).Text = g_DevicePosition(intIndex)
					formatTextVal(2, txtDev(intIndex))
					txtDev(intIndex).Enabled = True
					Select Case intIndex
						Case 0
							_txtDevBtnL_0.Enabled = True
							_txtDevBtnR_0.Enabled = True
						Case 1
							_txtDevBtnL_1.Enabled = True
							_txtDevBtnR_1.Enabled = True
						Case 2
							_txtDevBtnL_2.Enabled = True
							_txtDevBtnR_2.Enabled = True
						Case 3
							_txtDevBtnL_3.Enabled = True
							_txtDevBtnR_3.Enabled = True
						Case 4
							_txtDevBtnL_4.Enabled = True
							_txtDevBtnR_4.Enabled = True
						Case 5
							_txtDevBtnL_5.Enabled = True
							_txtDevBtnR_5.Enabled = True
						Case 6
							_txtDevBtnL_6.Enabled = True
							_txtDevBtnR_6.Enabled = True
						Case 7
							_txtDevBtnL_7.Enabled = True
							_txtDevBtnR_7.Enabled = True
						Case 8
							_txtDevBtnL_8.Enabled = True
							_txtDevBtnR_8.Enabled = True
						Case 9
							_txtDevBtnL_9.Enabled = True
							_txtDevBtnR_9.Enabled = True
						Case 10
							_txtDevBtnL_10.Enabled = True
							_txtDevBtnR_10.Enabled = True
						Case 11
							_txtDevBtnL_11.Enabled = True
							_txtDevBtnR_11.Enabled = True
						Case 12
							_txtDevBtnL_12.Enabled = True
							_txtDevBtnR_12.Enabled = True
						Case 13
							_txtDevBtnL_13.Enabled = True
							_txtDevBtnR_13.Enabled = True
						Case 14
							_txtDevBtnL_14.Enabled = True
							_txtDevBtnR_14.Enabled = True
					End Select
				Else
					txtDev(intIndex).Text = "-"
					' Resetting BackColor removes any edit highlight left from an earlier edit of
					' this row.
					txtDev(intIndex).BackColor = System.Drawing.SystemColors.Window
					txtDev(intIndex).Enabled = False
					Select Case intIndex
						Case 0
							_txtDevBtnL_0.Enabled = False
							_txtDevBtnR_0.Enabled = False
						Case 1
							_txtDevBtnL_1.Enabled = False
							_txtDevBtnR_1.Enabled = False
						Case 2
							_txtDevBtnL_2.Enabled = False
							_txtDevBtnR_2.Enabled = False
						Case 3
							_txtDevBtnL_3.Enabled = False
							_txtDevBtnR_3.Enabled = False
						Case 4
							_txtDevBtnL_4.Enabled = False
							_txtDevBtnR_4.Enabled = False
						Case 5
							_txtDevBtnL_5.Enabled = False
							_txtDevBtnR_5.Enabled = False
						Case 6
							_txtDevBtnL_6.Enabled = False
							_txtDevBtnR_6.Enabled = False
						Case 7
							_txtDevBtnL_7.Enabled = False
							_txtDevBtnR_7.Enabled = False
						Case 8
							_txtDevBtnL_8.Enabled = False
							_txtDevBtnR_8.Enabled = False
						Case 9
							_txtDevBtnL_9.Enabled = False
							_txtDevBtnR_9.Enabled = False
						Case 10
							_txtDevBtnL_10.Enabled = False
							_txtDevBtnR_10.Enabled = False
						Case 11
							_txtDevBtnL_11.Enabled = False
							_txtDevBtnR_11.Enabled = False
						Case 12
							_txtDevBtnL_12.Enabled = False
							_txtDevBtnR_12.Enabled = False
						Case 13
							_txtDevBtnL_13.Enabled = False
							_txtDevBtnR_13.Enabled = False
						Case 14
							_txtDevBtnL_14.Enabled = False
							_txtDevBtnR_14.Enabled = False
					End Select
				End If
			End If
		Next intIndex
	End Sub
	
	'ロボット位置表示
	Public Sub DispPosition(ByRef typ As Short, ByRef bDisp As Boolean, ByRef pos() As Single, ByRef fps As Single)
		' The typ argument picks which block of coordinate rows is refreshed, and AdjNo maps a row
		' number to an index into pos and the robot arrays.
		Dim idx As Short
        Dim bDispAxis As Boolean
        Dim iStart, iEnd, AdjNo As Short
        Dim txt As System.Windows.Forms.TextBox = Nothing
		Dim btnL As System.Windows.Forms.Button = Nothing
		Dim btnR As System.Windows.Forms.Button = Nothing
		' The frame rate is only stored on the form here and is not read by the other methods
		' shown.
		m_FrameRate = fps
		' When typ is 0, rows 9..20 are refreshed with offset -6, so row 10 reads pos(4) and row
		' 12 reads robot axis 6. Any other typ refreshes rows 0..8 with no offset.
		If typ = 0 Then
			iStart = 9
			iEnd = 20
			AdjNo = -6
		Else
			iStart = 0
			iEnd = 8
			AdjNo = 0
		End If
		For idx = iStart To iEnd
			txt = Nothing
			' Each row's text box and arrow buttons are separate named controls, so the row number
			' is mapped to them here. Every idx from 0 to 20 has a case, so btnL and btnR are
			' always set for the current row.
			Select Case idx
				Case 0
					txt = _txtCrdnt_0
					btnL = _txtCrdntBtnL_0
					btnR = _txtCrdntBtnR_0
				Case 1
					txt = _txtCrdnt_1
					btnL = _txtCrdntBtnL_1
					btnR = _txtCrdntBtnR_1
				Case 2
					txt = _txtCrdnt_2
					btnL = _txtCrdntBtnL_2
					btnR = _txtCrdntBtnR_2
				Case 3
					txt = _txtCrdnt_3
					btnL = _txtCrdntBtnL_3
					btnR = _txtCrdntBtnR_3
				Case 4
					txt = _txtCrdnt_4
					btnL = _txtCrdntBtnL_4
					btnR = _txtCrdntBtnR_4
				Case 5
					txt = _txtCrdnt_5
					btnL = _txtCrdntBtnL_5
					btnR = _txtCrdntBtnR_5
				Case 6
					txt = _txtCrdnt_6
					btnL = _txtCrdntBtnL_6
					btnR = _txtCrdntBtnR_6
				Case 7
					txt = _txtCrdnt_7
					btnL = _txtCrdntBtnL_7
					btnR = _txtCrdntBtnR_7
				Case 8
					txt = _txtCrdnt_8
					btnL = _txtCrdntBtnL_8
					btnR = _txtCrdntBtnR_8
				Case 9
					txt = _txtCrdnt_9
					btnL = _txtCrdntBtnL_9
					btnR = _txtCrdntBtnR_9
				Case 10
					txt = _txtCrdnt_10
					btnL = _txtCrdntBtnL_10
					btnR = _txtCrdntBtnR_10
				Case 11
					txt = _txtCrdnt_11
					btnL = _txtCrdntBtnL_11
					btnR = _txtCrdntBtnR_11
				Case 12
					txt = _txtCrdnt_12
					btnL = _txtCrdntBtnL_12
					btnR = _txtCrdntBtnR_12
				Case 13
					txt = _txtCrdnt_13
					btnL = _txtCrdntBtnL_13
					btnR = _txtCrdntBtnR_13
				Case 14
					txt = _txtCrdnt_14
					btnL = _txtCrdntBtnL_14
					btnR = _txtCrdntBtnR_14
				Case 15
					txt = _txtCrdnt_15
					btnL = _txtCrdntBtnL_15
					btnR = _txtCrdntBtnR_15
				Case 16
					txt = _txtCrdnt_16
					btnL = _txtCrdntBtnL_16
					btnR = _txtCrdntBtnR_16
				Case 17
					txt = _txtCrdnt_17
					btnL = _txtCrdntBtnL_17
					btnR = _txtCrdntBtnR_17
				Case 18
					txt = _txtCrdnt_18
					btnL = _txtCrdntBtnL_18
					btnR = _txtCrdntBtnR_18
				Case 19
					txt = _txtCrdnt_19
					btnL = _txtCrdntBtnL_19
					btnR = _txtCrdntBtnR_19
				Case 20
					txt = _txtCrdnt_20
					btnL = _txtCrdntBtnL_20
					btnR = _txtCrdntBtnR_20
			End Select
			' A row the user is editing keeps its typed text and enabled state until the edit flag
			' is cleared.
			If Not m_EditCrdnt(idx) Then
				bDispAxis = False
				Select Case idx
					' Rows 0-5 and 9-11 read from the caller's pos array, and only when bDisp is
					' True. When bDisp is False the row falls through to the "-" branch.
					Case 0, 1, 2, 3, 4, 5, 9, 10, 11
						If bDisp Then
							bDispAxis = True
							txt.Text = pos(idx + AdjNo)
						Else
						End If
					' Rows 6-8 and 12-14 map to robot axes 6-8 of g_CommRobot and are shown only
					' when bDisp is True and that axis exists on the robot.
					Case 6, 7, 8, 12, 13, 14
						If bDisp Then
							If g_RobotAttribute(g_CommRobot, idx + AdjNo).existAxis Then
								bDispAxis = True
								txt.Text = g_RobotPosition(g_CommRobot, idx + AdjNo)
							End If
						End If
					' Rows 15-20 map to positioner axes 0-5 (idx - 15) and ignore bDisp. These
					' rows are reached only when typ is 0.
					Case Else
						If g_PositionerAttribute(g_CommRobot, idx - 15).existAxis Then
							bDispAxis = True
							txt.Text = g_PositionerPosition(g_CommRobot, idx - 15)
						End If
				End Select
				If bDispAxis Then
					formatTextVal(2, txt)
					txt.Enabled = True
					btnL.Enabled = True
					btnR.Enabled = True
				Else
					txt.Text = "-"
					txt.BackColor = System.Drawing.SystemColors.Window
					txt.Enabled = False
					btnL.Enabled = False
					btnR.Enabled = False
				End If
			End If
		Next idx
	End Sub
	
	Public Sub DIspSingularity(ByRef bDisp As Boolean, ByRef pos() As Single)
		' Shows two singularity values, and both need bDisp. Field 0 is pos(6) scaled by 1000, so
		' 0.01234 becomes "12.34" after formatting. Field 1 is robot axis 4, shown only when that
		' axis exists. A field with no value shows "-" and is disabled.
		Dim idx As Short
		Dim bDispAxis As Boolean
		For idx = 0 To 1
			bDispAxis = False
			If idx = 0 Then
				If bDisp Then
					txtSngl(idx).Text = pos(6) * 1000
					bDispAxis = True
				End If
			Else
				If bDisp Then
					If g_RobotAttribute(g_CommRobot, 4).existAxis Then
						txtSngl(idx).Text = g_RobotPosition(g_CommRobot, 4)
						bDispAxis = True
					End If
				End If
			End If
			If bDispAxis Then
				formatTextVal(2, txtSngl(idx))
				txtSngl(idx).Enabled = True
			Else
				txtSngl(idx).Text = "-"
				txtSngl(idx).Enabled = False
			End If
		Next idx
	End Sub

	Public Sub SetMenuCheck()
		' m_SelMenuSearch caches the last value applied to the menu, so the check marks are
		' rebuilt only when RemoteVMove has changed.
		If m_SelMenuSearch <> g_RegData.RemoteVMove Then
			m_SelMenuSearch = g_RegData.RemoteVMove
			checkSearch()
		End If
	End Sub
#End Region
#Region "Event"
	Private Sub frmInfo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		' Stops the repeat timer so a held arrow button cannot keep firing after the form closes,
		' and tells g_DispCtrl that the info window is no longer open.
		m_MouseFix = False
		g_DispCtrl.m_Info = False
		TimerForButton.Enabled = False
	End Sub
    Private Sub tabInfo_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles tabInfo.Selected
        '-- アクティブにする
        Call TabSelected()
    End Sub
    Private Sub TabSelected()

        ' Clears edit highlights and disables cmdTorch when the tab changes, then sizes the form
        ' to the selected tab's frame. The new height is the frame bottom plus the menu height
        ' plus 70, passed through twips and back. The tab control is set to that height minus 300
        ' twips.
        Dim idx As Short = tabInfo.SelectedIndex
        For i As Short = 0 To 1
            txtPosture(i).BackColor = System.Drawing.SystemColors.Window
            txtTorch(i).BackColor = System.Drawing.SystemColors.Window
        Next i
        cmdTorch.Enabled = False
        m_MouseFix = False

        Dim Conv As New PixelsAndTwipsConverter(Me)
        Height = Conv.TwipsToPixelsY(Conv.PixelsToTwipsY(fraTab(idx).Top) + Conv.PixelsToTwipsY(fraTab(idx).Height)) + _MainMenu.Height + 70
        tabInfo.Height = Conv.TwipsToPixelsY(Conv.PixelsToTwipsY(Height) - 300)

        Dim maxTabHight As Integer = fraTab(idx).Top + fraTab(idx).Height + _MainMenu.Height + 70
        Dim formHight = Me.Height
        If (frmView.Instance.Visible) Then
            frmView.Instance.Activate()
        End If

    End Sub
    Sub mnSubSearch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _mnSubSearch_0.Click, _mnSubSearch_1.Click, _mnSubSearch_2.Click, _mnSubSearch_3.Click, _mnSubSearch_4.Click, _mnSubSearch_5.Click, _mnSubSearch_6.Click, _mnSubSearch_7.Click, _mnSubSearch_8.Click, _mnSubSearch_9.Click, _mnSubSearch_10.Click, _mnSubSearch_11.Click, _mnSubSearch_12.Click, _mnSubSearch_13.Click
        ' The menu index comes from the numeric suffix of the clicked item's name, so renaming an
        ' item breaks this parse.
        Dim idx As Short = Short.Parse(CType(eventSender, System.Windows.Forms.ToolStripMenuItem).Name.Substring("_mnSubSearch_".Length))
        Dim vM As Short
        ' Items 0-3 give steps 1-4, and items 4-13 give multiples of 5 from 5 to 50. For example,
        ' item 6 gives (6-3)*5 = 15.
        If idx <= 3 Then
            vM = idx + 1
        Else
            vM = (idx - 3) * 5
        End If
        g_RegData.RemoteVMove = vM
        SetMenuCheck()
        If (frmView.Instance.Visible) Then
            frmView.Instance.Activate()
        End If

    End Sub
    Sub mnSubWire_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnWire.Click

        ' Nothing happens unless the robot's current tool is registered in g_ToolExist.
        If Not g_ToolExist(g_CommRobot, g_ToolNo(g_CommRobot)) Then Exit Sub

        ' The menu toggles the wire-extension dialog, closing it if it is already visible. Grinder
        ' and laser-distance tools are refused with a message instead of opening it.
        If frmWireExt.Instance.Visible Then
            frmWireExt.Instance.Close()
        Else
            '-- ツールのタイプ確認
            If g_CurrentToolType = enKind.grinder OrElse g_CurrentToolType = enKind.laserDis Then
                Dim str As String = My.Resources.ResourceManager.GetString("TC_Error_6")
                Call frmMsgBox.Instance.Disp(str, MsgBoxStyle.Exclamation, "", False)
            Else
                Call frmWireExt.Instance.ShowDialog(Me)
            End If
        End If

    End Sub
    Private Sub checkSearch()
        Dim i As Short
        ' Unchecks every search item, then applies the inverse of the mapping in mnSubSearch_Click
        ' to find the item for m_SelMenuSearch. If no item matches, the loop ends with i = 14 and
        ' no item is left checked.
        For i = 0 To 13
            mnSubSearch(i).Checked = False
        Next i

        For i = 0 To 13
            If i <= 3 Then
                If (i + 1) = m_SelMenuSearch Then Exit For
            Else
                If ((i - 3) * 5) = m_SelMenuSearch Then Exit For
            End If
        Next i

        If i <= 13 Then mnSubSearch(i).Checked = True

    End Sub
    ''' <summary>
    ''' Closes the form and hands focus back to the view window if it is visible.
    ''' </summary>
    Private Sub cmdClose_Click()
        Me.Close()
        If (frmView.Instance.Visible) Then
            frmView.Instance.Activate()
        End If

    End Sub
    Private Sub cmdInit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _cmdInit_1.Click, _cmdInit_0.Click
        ' Button 0 restores the live device positions from the saved registry data. Button 1 asks
        ' for confirmation, then copies each numeric device field into the registry data, writes
        ' it to TMP\model1.INI and marks the model as edited. A field holding non-numeric text
        ' keeps its previously stored value.
        Dim idx As Short = Short.Parse(CType(eventSender, System.Windows.Forms.Control).Name.Substring("_cmdInit_".Length))
        Dim i As Short
        Select Case idx
            Case 0
                For i = 0 To 14
                    g_DevicePosition(i) = g_RegData.DevicePosition(i)
                Next i

            Case 1
                Dim yn As Short = frmMsgBox.Instance.Disp(My.Resources.str8600, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "", False)
                If yn = MsgBoxResult.Yes Then
                    For i = 0 To 14
                        If IsNumeric(txtDev(i).Text) Then g_RegData.DevicePosition(i) = txtDev(i).Text
                    Next i
                    g_RegData.WriteRobotReg(My.Application.Info.DirectoryPath & "\TMP\model1.INI")
                    g_ModelPath.bEdit = True
                End If
        End Select
        If (frmView.Instance.Visible) Then
            frmView.Instance.Activate()
        End If

    End Sub
    Private Sub cmdDelJMark_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelJMark.Click
        ' Removes both joint marks, 0 and 1, from the view before returning focus to it.
        frmView.Instance.JointMarkDelete(0)
        frmView.Instance.JointMarkDelete(1)
        frmView.Instance.Activate()
    End Sub
    Private Sub cmdAngle_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAngle.Click
        Dim i As Short
        ' Passes the three joint vector components to frmLeg through its indexer, then shows it
        ' modally. Only a confirmed input replaces posture field 1, and it is applied at once when
        ' that posture checkbox is checked.
        For i = 0 To 2
            frmLeg.Instance(i) = m_JointVec(i)
        Next i
        frmLeg.Instance.ShowDialog(Me)
        If frmLeg.Instance.bInput = False Then Exit Sub
        txtPosture(1).Text = frmLeg.Instance.JointAngle
        If chkPosture(1).CheckState = 1 Then
            cmdPosture.PerformClick()
        End If
    End Sub
    Private Sub formatTextVal(ByRef pCount As Short, ByRef txtVal As System.Windows.Forms.TextBox)
        ' Builds a fixed-decimal format string, so a pCount of 2 gives "0.00" and 3.14159 becomes
        ' "3.14". Text that is not numeric is replaced by zero, so "abc" becomes "0.00".
        Dim format As String
        If pCount <= 0 Then
            format = "0"
        Else
            format = "0."
            Dim i As Short
            For i = 1 To pCount
                format = format + "0"
            Next i
        End If
        Dim f As Double = 0
        If IsNumeric(txtVal.Text) Then f = Double.Parse(txtVal.Text)
        txtVal.Text = f.ToString(format)
    End Sub
    Private Sub chkPosture_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _chkPosture_0.CheckStateChanged, _chkPosture_2.CheckStateChanged, _chkPosture_1.CheckStateChanged
        ' A CheckState of 1 (Checked) enables the matching posture field. Checkbox 1 also controls
        ' the button that opens the angle dialog.
        Dim idx As Short = Short.Parse(CType(eventSender, System.Windows.Forms.Control).Name.Substring("_chkPosture_".Length))
        Dim enab As Boolean
        If chkPosture(idx).CheckState = 1 Then
            enab = True
        Else
            enab = False
        End If
        txtPosture(idx).Enabled = enab
        If idx = 1 Then cmdAngle.Enabled = enab
    End Sub
    Private Sub txtPosture_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtPosture_2.MouseDown, _txtPosture_1.MouseDown, _txtPosture_0.MouseDown
        ' Runs on mouse-down rather than focus. Only the first press highlights the field and
        ' selects all its text, so later clicks while editing can place the caret normally.
        Dim idx As Short = Short.Parse(CType(eventSender, System.Windows.Forms.Control).Name.Substring("_txtPosture_".Length))
        If Not m_EditPosture(idx) Then
            m_EditPosture(idx) = True
            txtPosture(idx).BackColor = System.Drawing.ColorTranslator.FromOle(mc_BackColorEdit)
            txtPosture(idx).SelectionStart = 0
            txtPosture(idx).SelectionLength = Len(txtPosture(idx).Text)
        End If
    End Sub
    Private Sub txtPosture_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtPosture_2.Leave, _txtPosture_1.Leave, _txtPosture_0.Leave
        Dim idx As Short = Short.Parse(CType(eventSender, System.Windows.Forms.Control).Name.Substring("_txtPosture_".Length))
        m_EditPosture(idx) = False
        txtPosture(idx).BackColor = System.Drawing.SystemColors.Window
    End Sub
    Private Sub txtPosture_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles _txtPosture_2.KeyDown, _txtPosture_1.KeyDown, _txtPosture_0.KeyDown
        ' On Enter the posture is applied, and on success the button's click path runs, which
        ' applies it again and then sends the axes.
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim idx As Short = Short.Parse(CType(eventSender, System.Windows.Forms.Control).Name.Substring("_txtPosture_".Length))
        Select Case KeyCode
            Case System.Windows.Forms.Keys.Enter
                If refreshPosture() = True Then cmdPosture.PerformClick()
        End Select
    End Sub
    Private Sub cmdPosture_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPosture.Click
        ' The button stays disabled while sendAxis runs, so repeated clicks cannot start
        ' overlapping sends.
        If refreshPosture() = True Then
            cmdPosture.Enabled = False
            sendAxis()
            cmdPosture.Enabled = True
        End If
        If (frmView.Instance.Visible) Then
            frmView.Instance.Activate()
        End If
    End Sub
    Private Function refreshPosture() As Boolean
        ' Collects targets from enabled, numeric posture fields, which are first rounded to two
        ' decimals. Bit idx of conf is set when checkbox idx is checked, so fields 0 and 2 checked
        ' give conf = 5. A disabled or non-numeric field leaves its target at 0 with its bit
        ' clear. The undo position is saved before setjointangle is called. If the view is hidden,
        ' nothing is applied and the function returns False.
        Dim idx, conf As Integer
        Dim target(2) As Double
        For idx = 0 To 2
            If txtPosture(idx).Enabled Then
                formatTextVal(2, txtPosture(idx))
                If IsNumeric(txtPosture(idx).Text) Then
                    target(idx) = CDbl(txtPosture(idx).Text)
                    If chkPosture(idx).CheckState = 1 Then
                        conf = conf + 2 ^ idx
                    End If
                End If
            End If
            txtPosture(idx).BackColor = System.Drawing.SystemColors.Window
        Next idx

        If frmView.Instance.Visible() Then
            g_CommRemote(g_CommRobot).SaveUndoPosition()
            refreshPosture = frmView.Instance.setjointangle(conf, target)
        End If
    End Function
	
    Private Sub udTorch_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles _txtTorchBtnL_0.MouseDown, _txtTorchBtnR_0.MouseDown, _txtTorchBtnL_1.MouseDown, _txtTorchBtnR_1.MouseDown
        ' MouseButtons.Left is &H100000, so bEnter becomes 1 for a left press, and that bit is
        ' what allows the final send. Handlers return at once while m_bInit is set.
        Dim bEnter As Short = eventArgs.Button \ &H100000
        Dim bData As Short = -1
        If m_bInit = True Then Exit Sub
        Dim tmp As String
        Dim num As Single

        '値設定 
        If eventSender Is _txtTorchBtnL_0 Then
            bData = 0
            num = -1.0#
        ElseIf eventSender Is _txtTorchBtnR_0 Then
            bData = 0
            num = 1.0#
        ElseIf eventSender Is _txtTorchBtnL_1 Then
            bData = 1
            num = -1.0#
        ElseIf eventSender Is _txtTorchBtnR_1 Then
            bData = 1
            num = 1.0#
        End If

        Dim bKeyFix As Boolean
        Dim ctl = DirectCast(eventSender, System.Windows.Forms.Control)
        ' GetMouseStatus decides whether a press counts as held. When it does not, no step is made
        ' and the code goes straight to the send check.
        bKeyFix = frmSetting.GetMouseStatus(ctl)

        If bKeyFix = False Then
        Else
            If txtTorch(bData).Enabled = True And IsNumeric(txtTorch(bData).Text) Then
                tmp = txtTorch(bData).Text
                ' Steps the value by one, so "12.5" with the right arrow becomes 13.5. If
                ' refreshTorch rejects the new value, the previous text is restored.
                txtTorch(bData).Text = CSng(txtTorch(bData).Text) + num
                If refreshTorch() = False Then
                    '前の値に戻す
                    txtTorch(bData).Text = tmp
                End If
            End If

            If bKeyFix Then
                ' For a held press, the event details are saved so TimerForButton can repeat the
                ' step. The method then returns without sending, because the repeat handles the
                ' following steps.
                m_eventKind = EventKind.Torch      'ボタン連続
                m_eventSender = eventSender
                m_eventArgs = eventArgs
                TimerForButton.Enabled = True
                Exit Sub
            End If
        End If

        'ポジション送信 
        If (bEnter And 1) <> 0 Then
            ' The clicked button is disabled during sendAxis so another press cannot re-enter the
            ' send.
            eventSender.Enabled = False
            sendAxis()
            eventSender.Enabled = True
        End If
    End Sub
    Private Sub txtTorch_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtTorch_0.MouseDown, _txtTorch_1.MouseDown
        ' Uses the same first-press select-all and highlight behaviour as the posture fields,
        ' tracked separately in m_EditTorch.
        Dim idx As Short = Short.Parse(CType(eventSender, System.Windows.Forms.Control).Name.Substring("_txtTorch_".Length))
        If Not m_EditTorch(idx) Then
            m_EditTorch(idx) = True
            txtTorch(idx).BackColor = System.Drawing.ColorTranslator.FromOle(mc_BackColorEdit)
            txtTorch(idx).SelectionStart = 0
            txtTorch(idx).SelectionLength = Len(txtTorch(idx).Text)
        End If
    End Sub
    Private Sub txtTorch_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtTorch_0.Leave, _txtTorch_1.Leave
        Dim idx As Short = Short.Parse(CType(eventSender, System.Windows.Forms.Control).Name.Substring("_txtTorch_".Length))
        m_EditTorch(idx) = False
        txtTorch(idx).BackColor = System.Drawing.SystemColors.Window
    End Sub
    Private Sub txtTorch_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles _txtTorch_0.KeyDown, _txtTorch_1.KeyDown
        ' On Enter, only the arrows of the edited torch row are disabled while the values are
        ' applied and sent, which blocks stepping that row during the send.
        Dim KeyCode As Short = eventArgs.KeyCode
        Select Case KeyCode
            Case Is = System.Windows.Forms.Keys.Enter
                If eventSender Is _txtTorch_0 Then
                    _txtTorchBtnL_0.Enabled = False
                    _txtTorchBtnR_0.Enabled = False
                    If refreshTorch() = True Then sendAxis()
                    _txtTorchBtnL_0.Enabled = True
                    _txtTorchBtnR_0.Enabled = True

                ElseIf eventSender Is _txtTorch_1 Then
                    _txtTorchBtnL_1.Enabled = False
                    _txtTorchBtnR_1.Enabled = False
                    If refreshTorch() = True Then sendAxis()
                    _txtTorchBtnL_1.Enabled = True
                    _txtTorchBtnR_1.Enabled = True

                Else
                    Exit Sub
                End If
        End Select
    End Sub

    Private Sub cmdTorch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdTorch.Click
        ' All four torch arrows are disabled during sendAxis, since this button sends both torch
        ' values together.
        If refreshTorch() = True Then
            _txtTorchBtnL_0.Enabled = False
            _txtTorchBtnR_0.Enabled = False
            _txtTorchBtnL_1.Enabled = False
            _txtTorchBtnR_1.Enabled = False
            sendAxis()
            _txtTorchBtnL_0.Enabled = True
            _txtTorchBtnR_0.Enabled = True
            _txtTorchBtnL_1.Enabled = True
            _txtTorchBtnR_1.Enabled = True
        End If
        If (frmView.Instance.Visible) Then
            frmView.Instance.Activate()
        End If
    End Sub
#End Region
End Class
