' Handles the settings dialog's events for robot I/O bit mapping, remote mode, evacuation posture,
' the remote controller path and the per-robot connection controls. Most handlers copy the
' control's new state into g_RegData, usually as a string such as "True"/"False" or a value
' formatted with two decimals, and then enable cmdOK so the change can be confirmed. Many handlers
' exit while g_DispCtrl.m_Setting is False, and the form's Paint handler sets that flag, so
' changes made while the controls are loaded are ignored. The evacuation text boxes share two
' name-keyed stores, m_txtBoxValues (last accepted text) and m_txtBoxSelectionStart (caret
' recorded on PreviewKeyDown), which let invalid input be rolled back. Option Compare Text makes
' every string = and <> in this file case-insensitive, including the "True" checks and the
' executable file-name check.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Globalization
Imports System.Windows.Forms

Partial Friend Class frmSetting
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stores the check state as the string "True"/"False" in RobotIOConnect and enables or
    ''' disables the whole first bit-mapping group to match, so disabled mappings cannot be edited.
    ''' </summary>
    Private Sub chkBit_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkBit.CheckStateChanged
        Dim chk As Boolean

        '初期表示中は処理なし
        If g_DispCtrl.m_Setting = False Then Exit Sub

        'チェックボックスはチェック状態によって
        If chkBit.CheckState = CheckState.Checked Then
            chk = True
            g_RegData.RobotIOConnect = "True"
        Else
            chk = False
            g_RegData.RobotIOConnect = "False"
        End If
        SetBitControlsEnable(chk) '全てのコントロールの有効・無効化

        'OKボタンの使用可能設定
        cmdOK.Enabled = True
    End Sub

    ''' <summary>
    ''' Walks the three control arrays separately, each by its own Length, so they need not have the
    ''' same number of entries; unlike the R3_4 variant it leaves cmdOK alone.
    ''' </summary>
    Private Sub SetBitControlsEnable(ByVal enable As Boolean)
        Dim i As Integer

        For i = 0 To lblBitId.Length - 1
            lblBitId(i).Enabled = enable
        Next
        For i = 0 To lblBit.Length - 1
            lblBit(i).Enabled = enable
        Next
        For i = 0 To cboBit.Length - 1
            cboBit(i).Enabled = enable
        Next
    End Sub

    ''' <summary>
    ''' Same pattern as the first bit group but for the second group, writing IOConnectR3_4 and
    ''' using the m_*R34 control arrays.
    ''' </summary>
    Private Sub ChkBit2_CheckStateChg(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBit2.CheckStateChanged
        Dim chk As Boolean

        If g_DispCtrl.m_Setting = False Then Exit Sub

        'チェックボックスはチェック状態によって
        If chkBit2.CheckState = CheckState.Checked Then
            chk = True
            g_RegData.IOConnectR3_4 = "True"
        Else
            chk = False
            g_RegData.IOConnectR3_4 = "False"
        End If
        SetBitCntlEnableR3_4(chk) '全てのコントロールの有効・無効化

        'OKボタンの使用可能設定
        cmdOK.Enabled = True
    End Sub


    ''' <summary>
    ''' Also enables cmdOK itself, so any call marks the dialog as changed, even one made while the
    ''' form is being set up.
    ''' </summary>
    Private Sub SetBitCntlEnableR3_4(ByVal enable As Boolean)
        Dim i As Integer

        For i = 0 To m_lblBitIdR34.Length - 1
            m_lblBitIdR34(i).Enabled = enable
        Next

        For i = 0 To m_lblBitR34.Length - 1
            m_lblBitR34(i).Enabled = enable
        Next

        For i = 0 To m_cboBitR34.Length - 1
            m_cboBitR34(i).Enabled = enable
        Next

        cmdOK.Enabled = True
    End Sub

    Private Sub cboBit_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _cboBit_0.SelectedIndexChanged, _cboBit_1.SelectedIndexChanged, _cboBit_2.SelectedIndexChanged, _cboBit_3.SelectedIndexChanged, _cboBit_4.SelectedIndexChanged, _cboBit_5.SelectedIndexChanged, _cboBit_6.SelectedIndexChanged, _cboBit_7.SelectedIndexChanged, _cboBit_8.SelectedIndexChanged, _cboBit_9.SelectedIndexChanged, _cboBit_10.SelectedIndexChanged, _cboBit_11.SelectedIndexChanged, _cboBit_12.SelectedIndexChanged, _cboBit_13.SelectedIndexChanged, _cboBit_14.SelectedIndexChanged, _cboBit_15.SelectedIndexChanged, _cboBit_16.SelectedIndexChanged, _cboBit_17.SelectedIndexChanged, _cboBit_18.SelectedIndexChanged, _cboBit_19.SelectedIndexChanged, _cboBit_20.SelectedIndexChanged, _cboBit_21.SelectedIndexChanged, _cboBit_22.SelectedIndexChanged, _cboBit_23.SelectedIndexChanged, _cboBit_24.SelectedIndexChanged, _cboBit_25.SelectedIndexChanged, _cboBit_26.SelectedIndexChanged, _cboBit_27.SelectedIndexChanged, _cboBit_28.SelectedIndexChanged, _cboBit_29.SelectedIndexChanged
        '初期表示中は処理なし
        If g_DispCtrl.m_Setting = False Then Exit Sub

        ' The index comes from the control name: "_cboBit_".Length is 8, so "_cboBit_12" gives
        ' Substring "12" and index 12. Control names, cboBit array positions and
        ' RobotIOConnectPort slots must therefore line up.
        Dim index As Short = Short.Parse(CType(eventSender, System.Windows.Forms.ComboBox).Name.Substring("_cboBit_".Length))

        g_RegData.RobotIOConnectPort(index) = cboBit(index).Text 'レジストリキー名
        cmdOK.Enabled = True 'OKボタンの使用可能設定
    End Sub

    Private Sub CboBitR34_SelectedIndexChg(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _cboBit2_0.SelectedIndexChanged, _cboBit2_1.SelectedIndexChanged, _cboBit2_2.SelectedIndexChanged, _cboBit2_3.SelectedIndexChanged, _cboBit2_4.SelectedIndexChanged, _cboBit2_5.SelectedIndexChanged, _cboBit2_6.SelectedIndexChanged, _cboBit2_7.SelectedIndexChanged, _cboBit2_8.SelectedIndexChanged, _cboBit2_9.SelectedIndexChanged, _cboBit2_10.SelectedIndexChanged, _cboBit2_11.SelectedIndexChanged, _cboBit2_12.SelectedIndexChanged, _cboBit2_13.SelectedIndexChanged, _cboBit2_14.SelectedIndexChanged, _cboBit2_15.SelectedIndexChanged, _cboBit2_16.SelectedIndexChanged, _cboBit2_17.SelectedIndexChanged, _cboBit2_18.SelectedIndexChanged, _cboBit2_19.SelectedIndexChanged, _cboBit2_20.SelectedIndexChanged, _cboBit2_21.SelectedIndexChanged, _cboBit2_22.SelectedIndexChanged, _cboBit2_23.SelectedIndexChanged, _cboBit2_24.SelectedIndexChanged, _cboBit2_25.SelectedIndexChanged, _cboBit2_26.SelectedIndexChanged, _cboBit2_27.SelectedIndexChanged, _cboBit2_28.SelectedIndexChanged, _cboBit2_29.SelectedIndexChanged
        '初期表示中は処理なし
        If g_DispCtrl.m_Setting = False Then Exit Sub

        ' "_cboBit2_".Length is 9, so "_cboBit2_7" yields "7" and index 7 for both m_cboBitR34 and
        ' IOPortR3_4.
        Dim index As Short = Short.Parse(CType(eventSender, System.Windows.Forms.ComboBox).Name.Substring("_cboBit2_".Length))

        g_RegData.IOPortR3_4(index) = m_cboBitR34(index).Text 'レジストリキー名
        cmdOK.Enabled = True 'OKボタンの使用可能設定
    End Sub

    ''' <summary>
    ''' Every repaint sets the flag, so from the first paint on, the m_Setting-gated handlers treat
    ''' control changes as user edits.
    ''' </summary>
    Private Sub frmSetting_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        g_DispCtrl.m_Setting = True

    End Sub

    ''' <summary>
    ''' Draws a flat 3D border around the client area of each listed tab frame; sender is late-bound
    ''' under Option Strict Off, so any sender with ClientRectangle works.
    ''' </summary>
    Private Sub GroupBox_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles _fraTab_2.Paint, _fraTab_7.Paint, _fraTab_6.Paint, _fraTab_5.Paint, _fraTab_4.Paint, _fraTab_1.Paint, _fraTab_0.Paint
        Dim myBoundsRect As Rectangle

        myBoundsRect = sender.ClientRectangle
        ControlPaint.DrawBorder3D(e.Graphics, myBoundsRect, Border3DStyle.Flat, Border3DSide.Middle)
        myBoundsRect = Nothing
    End Sub

    ''' <summary>
    ''' These three handlers form a drag tooltip: MouseDown sets m_bSliderShowValue and shows the
    ''' value, MouseMove refreshes it only while the flag is set, and MouseUp clears the flag and
    ''' empties the tooltip. The index comes from the "_sldOpe_" suffix, e.g. "_sldOpe_3" gives 3.
    ''' </summary>
    Private Sub sldCapture_MouseMoveEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _sldOpe_1.MouseMove, _sldOpe_5.MouseMove, _sldOpe_4.MouseMove, _sldOpe_3.MouseMove, _sldOpe_2.MouseMove, _sldOpe_0.MouseMove
        Dim numIndex As Short
        numIndex = Short.Parse(CType(sender, System.Windows.Forms.TrackBar).Name.Substring("_sldOpe_".Length))
        If m_bSliderShowValue = True Then ToolTip1.SetToolTip(sldOpe(numIndex), sldOpe(numIndex).Value.ToString)
    End Sub

    Private Sub sldCapture_MouseDownEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _sldOpe_1.MouseDown, _sldOpe_5.MouseDown, _sldOpe_4.MouseDown, _sldOpe_3.MouseDown, _sldOpe_2.MouseDown, _sldOpe_0.MouseDown
        Dim numIndex As Short
        numIndex = Short.Parse(CType(sender, System.Windows.Forms.TrackBar).Name.Substring("_sldOpe_".Length))
        m_bSliderShowValue = True
        ToolTip1.SetToolTip(sldOpe(numIndex), sldOpe(numIndex).Value.ToString)
    End Sub

    Private Sub sldCapture_MouseUpEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _sldOpe_1.MouseUp, _sldOpe_5.MouseUp, _sldOpe_4.MouseUp, _sldOpe_3.MouseUp, _sldOpe_2.MouseUp, _sldOpe_0.MouseUp
        Dim numIndex As Short
        numIndex = Short.Parse(CType(sender, System.Windows.Forms.TrackBar).Name.Substring("_sldOpe_".Length))
        m_bSliderShowValue = False
        ToolTip1.SetToolTip(sldOpe(numIndex), "")
    End Sub

    ''' <summary>
    ''' Not gated by m_Setting. While the emulator window is visible, turning remote mode on is
    ''' undone at once with a message, and the handler leaves before the registry or cmdOK is
    ''' touched.
    ''' </summary>
    Private Sub Remote_chkRemoteMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Remote_chkRemoteMode.Click
        If frmEmulator.Instance.Visible = True Then
            If Remote_chkRemoteMode.Checked = True Then
                Remote_chkRemoteMode.Checked = False
                frmMsgBox.Instance.Disp(My.Resources.ResourceManager.GetString("DisableRemoteModeByEmulator"), VB.MsgBoxStyle.Exclamation, "", False)
                Exit Sub
            End If
        End If

        If Remote_chkRemoteMode.Checked = True Then
            g_RegData.RemoteMode = "True"
            ' NoCommunicate is chosen in memory mode with the error-trajectory window open, or
            ' when the current robot's comm port is closed. Once that test fails the port is open
            ' and the memory-mode/window pair is false, so the ElseIf condition is always true and
            ' every other case becomes ActualMachine.
            If (g_OperateMode = enOperateMode.nMEM AndAlso
                frmErrorTraject.Instance.Visible) OrElse
                g_CommPosition(g_CommRobot).bOpen = False Then
                g_RemoteSubMode = enRemoteSubMode.NoCommunicate
                frmView.Instance.RmoteModeSwitch(Boolean.Parse(g_RegData.RemoteMode), g_RemoteSubMode)
            ElseIf g_OperateMode <> enOperateMode.nMEM OrElse
                (g_OperateMode = enOperateMode.nMEM AndAlso
                 Not frmErrorTraject.Instance.Visible) Then
                g_RemoteSubMode = enRemoteSubMode.ActualMachine
                frmView.Instance.RmoteModeSwitch(Boolean.Parse(g_RegData.RemoteMode), g_RemoteSubMode)
            End If
        Else
            ' Turning remote mode off passes False with the sub-mode left unchanged, then closes
            ' the error-trajectory window if it is open and tells the user its remote functions
            ' work only in remote mode.
            g_RegData.RemoteMode = "False"
            frmView.Instance.RmoteModeSwitch(Boolean.Parse(g_RegData.RemoteMode), g_RemoteSubMode)
            If frmErrorTraject.Instance.Visible = True Then
                frmErrorTraject.Instance.Close()
                MsgBox("遠隔アーク切れ対処機能を終了しました。" & vbCrLf & "遠隔関連機能は遠隔モードでのみ使用できます。")
            End If
        End If
        cmdOK.Enabled = True 'OKボタンの使用可能設定
        ' Runs on both the on and off paths so the view's job mode switch follows the new remote
        ' state.
        frmView.Instance.UpdateJobModeSwitch()
    End Sub

    ''' <summary>
    ''' Lets the user pick the disconnect-mode background colour with the colour dialog, which is
    ''' seeded with the button's current colour. Any runtime error jumps to the empty label and ends
    ''' the handler silently.
    ''' </summary>
    Private Sub Remote_btnDisconnectModeBack_Click(sender As Object, e As EventArgs) Handles Remote_btnDisconnectModeBack.Click
        If g_DispCtrl.m_Setting = False Then
            Exit Sub
        End If
        On Error GoTo cmb_Click_err

        Dim nResult As Short
        cdlSettingColor.Color = sender.BackColor
        nResult = cdlSettingColor.ShowDialog
        If nResult = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        ' Colours are compared by their OLE values, so picking the same colour again leaves the
        ' registry and cmdOK unchanged. A different colour is stored via GetD3DColor with 255 as
        ' the second argument.
        If System.Drawing.ColorTranslator.ToOle(sender.BackColor) <> System.Drawing.ColorTranslator.ToOle(cdlSettingColor.Color) Then
            g_RegData.DisconnectModeBackColor = GetD3DColor(System.Drawing.ColorTranslator.ToOle(cdlSettingColor.Color), 255)

            ' The view is redrawn at once only when remote mode is on in the NoCommunicate
            ' sub-mode, the state that uses this colour.
            If g_RegData.RemoteMode = "True" AndAlso g_RemoteSubMode = enRemoteSubMode.NoCommunicate Then
                frmView.Instance.RmoteModeSwitch(Boolean.Parse(g_RegData.RemoteMode), g_RemoteSubMode)
            End If

            cmdOK.Enabled = True
        End If

        ' The button always shows the dialog's colour afterwards, even when nothing was stored.
        sender.BackColor = cdlSettingColor.Color
        Exit Sub

cmb_Click_err:
    End Sub

    ''' <summary>
    ''' Returns True only when the cursor is inside the control's client area and the left button is
    ''' down. It reads the live MousePosition and Control.MouseButtons instead of event args, so a
    ''' timer tick can call it to see whether a button is still held. The screen position is first
    ''' converted to client coordinates.
    ''' </summary>
    Friend Shared Function GetMouseStatus(cntrl As System.Windows.Forms.Control) As Boolean
        Dim ret As Boolean = False
        Dim rectWin As Rectangle
        Dim pntCursoPos As Point
        Dim pntCurClient As Point
        Dim bIsInRect As Boolean

        rectWin = cntrl.ClientRectangle
        pntCursoPos = MousePosition
        pntCurClient = cntrl.PointToClient(pntCursoPos)
        bIsInRect = rectWin.Contains(pntCurClient)
        If bIsInRect = False Then
            ret = False
        Else
            If (Control.MouseButtons And MouseButtons.Left) = MouseButtons.Left Then ret = True
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Selecting all text on mouse down means typing replaces the whole axis value.
    ''' </summary>
    Private Sub txtEvacuationAxisMouseDown(sender As Object, e As MouseEventArgs) Handles Remote_txtEvacuationAxis1.MouseDown, Remote_txtEvacuationAxis2.MouseDown, Remote_txtEvacuationAxis3.MouseDown, Remote_txtEvacuationAxis4.MouseDown, Remote_txtEvacuationAxis5.MouseDown, Remote_txtEvacuationAxis6.MouseDown
        Dim textBox As TextBox = CType(sender, TextBox)

        textBox.SelectAll()
    End Sub

    ''' <summary>
    ''' Gives auto-repeat. The timer turns itself off first, then replays the saved mouse-down, and
    ''' that handler rearms the timer only while the button is still held. The result is one step
    ''' per tick until release.
    ''' </summary>
    Private Sub EvacuationAxisButtonTimerEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrEvacuationAxisButton.Tick
        tmrEvacuationAxisButton.Enabled = False

        Select Case m_TimerEventKind
            Case EventKind.EvacuationAxis
                btnEvacuationAxisMouseDown(m_TimerEventSender, m_TimerEventArgs)
        End Select
    End Sub

    ''' <summary>
    ''' Steps one evacuation axis value by ±1.0 for its Left/Right button. It is called both by the
    ''' real MouseDown and by the repeat timer.
    ''' </summary>
    Private Sub btnEvacuationAxisMouseDown(eventSender As Object, eventArgs As MouseEventArgs) Handles Remote_btnEvacuationAxis1Right.MouseDown, Remote_btnEvacuationAxis1Left.MouseDown, Remote_btnEvacuationAxis2Right.MouseDown, Remote_btnEvacuationAxis2Left.MouseDown, Remote_btnEvacuationAxis3Right.MouseDown, Remote_btnEvacuationAxis3Left.MouseDown, Remote_btnEvacuationAxis4Right.MouseDown, Remote_btnEvacuationAxis4Left.MouseDown, Remote_btnEvacuationAxis5Right.MouseDown, Remote_btnEvacuationAxis5Left.MouseDown, Remote_btnEvacuationAxis6Right.MouseDown, Remote_btnEvacuationAxis6Left.MouseDown
        Dim senderControl As Control
        Dim buttonIsHolding As Boolean

        senderControl = CType(eventSender, System.Windows.Forms.Control)
        buttonIsHolding = GetMouseStatus(senderControl)
        ' On a timer replay after the button has been released, this exit ends the repetition,
        ' because the timer is not rearmed.
        If buttonIsHolding = False Then Exit Sub

        Dim match As System.Text.RegularExpressions.Match
        ' The name gives the axis and direction: "Remote_btnEvacuationAxis3Left" yields AxisNo "3"
        ' and Direction "Left". \d matches a single digit, so only axes 1–9 can be parsed.
        match = System.Text.RegularExpressions.Regex.Match(eventSender.Name, "^Remote_btnEvacuationAxis(?<AxisNo>\d)(?<Direction>(Left|Right))$")

        If match.Success Then
            Dim txtBoxName As String
            Dim txtBox As Control
            Dim txtBoxValue As Single
            Dim axisNo As Integer
            Dim adjust As Single

            txtBoxName = "Remote_txtEvacuationAxis" & match.Groups("AxisNo").Value
            ' Controls.Item finds the text box by name among the group's direct children, e.g.
            ' "Remote_txtEvacuationAxis3".
            txtBox = Remote_grpEvacuationPosture.Controls.Item(txtBoxName)
            axisNo = Integer.Parse(match.Groups("AxisNo").Value)
            adjust = 0.0F
            If match.Groups("Direction").Value = "Left" Then
                adjust = -1.0F
            ElseIf match.Groups("Direction").Value = "Right" Then
                adjust = 1.0F
            End If

            ' Axis attributes are indexed by the current robot and the zero-based axis, so axis 3
            ' uses index 2.
            With g_RobotAttribute(g_CommRobot, axisNo - 1)
                If IsNumeric(txtBox.Text) = True Then
                    txtBoxValue = Single.Parse(txtBox.Text) + adjust

                    ' Only the bound in the direction of travel is enforced. For example, with min
                    ' 10.0, text "10.50" stepped Left gives 9.50, which is clamped to 10.00; a
                    ' value already above max can still step Left.
                    If .limitCheck = True Then
                        If match.Groups("Direction").Value = "Left" Then
                            If txtBoxValue < .min Then txtBoxValue = .min
                        ElseIf match.Groups("Direction").Value = "Right" Then
                            If .max < txtBoxValue Then txtBoxValue = .max
                        End If
                    End If

                    ' Writing Text fires the TextChanged handler, which validates the "0.00"
                    ' formatted value again. Non-numeric text skips this block, but the timer is
                    ' still rearmed below.
                    txtBox.Text = txtBoxValue.ToString("0.00")
                    g_RegData.EvacuationAxis(axisNo - 1) = txtBoxValue.ToString("0.00")
                    cmdOK.Enabled = True
                End If
            End With
        End If

        ' buttonIsHolding is always True at this point because of the earlier exit. The sender and
        ' args are saved so the timer tick can replay this handler.
        If buttonIsHolding = True Then
            '押しっぱなしなら呼ばれる
            m_TimerEventKind = EventKind.EvacuationAxis
            m_TimerEventSender = eventSender
            m_TimerEventArgs = eventArgs
            tmrEvacuationAxisButton.Enabled = True
        Else
            '押しっぱなしでない場合は監視しない
        End If
    End Sub

    ''' <summary>
    ''' Validates each keystroke in an evacuation axis box. The box name is mapped to axis index
    ''' 0–5, and any other name leaves at once.
    ''' </summary>
    Private Sub Remote_txtEvacuationAxis_Refresh(sender As Object, e As EventArgs) Handles Remote_txtEvacuationAxis1.TextChanged, Remote_txtEvacuationAxis2.TextChanged, Remote_txtEvacuationAxis3.TextChanged, Remote_txtEvacuationAxis4.TextChanged, Remote_txtEvacuationAxis5.TextChanged, Remote_txtEvacuationAxis6.TextChanged
        Dim eventSender As Object
        Dim value As String
        Dim selectionStart As Object
        Dim index As Integer
        Dim number As Single
        Dim limitIsChanged As Boolean
        Dim rc As System.Text.RegularExpressions.Match
        Dim ret As Object

        eventSender = sender
        value = eventSender.Text
        selectionStart = eventSender.SelectionStart
        limitIsChanged = False
        Select Case sender.Name
            Case "Remote_txtEvacuationAxis1"
                index = 0
            Case "Remote_txtEvacuationAxis2"
                index = 1
            Case "Remote_txtEvacuationAxis3"
                index = 2
            Case "Remote_txtEvacuationAxis4"
                index = 3
            Case "Remote_txtEvacuationAxis5"
                index = 4
            Case "Remote_txtEvacuationAxis6"
                index = 5
            Case Else
                Exit Sub
        End Select

        ' Under the ja-JP UI culture, StrConv with vbNarrow and the Japanese locale ID turns
        ' full-width digits, minus and point into their ASCII forms before matching.
        If CultureInfo.CurrentUICulture.Name = "ja-JP" Then
            value = StrConv(value, vbNarrow, &H411)
        End If

        ' Accepts an optional minus, up to three integer digits, an optional point and up to two
        ' decimals. Partial input such as "", "-" or "12." passes, so typing is not blocked. Text
        ' that fails, e.g. "1234", is replaced by the last accepted text and caret.
        rc = System.Text.RegularExpressions.Regex.Match(value, "^-?\d{0,3}\.?\d{0,2}$")
        If rc.Success = False Then
            selectionStart = m_txtBoxSelectionStart(eventSender.name)
            value = m_txtBoxValues(eventSender.name)
        End If

        ' Partial text that does not parse ("-", ".") is kept on screen, but the stored axis value
        ' is not updated.
        ret = Single.TryParse(value, number)
        If (ret = True) Then
            With g_RobotAttribute(g_CommRobot, index)
                If .limitCheck = True Then
                    If number < .min Then
                        number = .min
                        limitIsChanged = True
                    End If
                    If .max < number Then
                        number = .max
                        limitIsChanged = True
                    End If
                End If

                g_RegData.EvacuationAxis(index) = number.ToString("0.00")
                ' The text is rewritten only when clamping happened. With max 180, "190" stores
                ' "180.00" and the box shows "180.00", while an in-range "12." stays as typed so
                ' editing can continue.
                If limitIsChanged = True Then
                    value = g_RegData.EvacuationAxis(index)
                End If
                cmdOK.Enabled = True
            End With
        End If

        ' Setting Text re-enters this handler. The second pass sees text that already passes and
        ' does not change it, so the recursion stops there. The caret is then restored to the
        ' saved position.
        eventSender.Text = value
        m_txtBoxValues(eventSender.name) = value
        eventSender.Select(selectionStart, 0)
    End Sub

    ''' <summary>
    ''' When the box loses focus with a new path, the path must name the expected remote-control
    ''' executable. Otherwise the message is shown and the text reverts to the value stored under
    ''' this box's name in m_txtBoxValues.
    ''' </summary>
    Private Sub Remote_txtRemoteControllerPath_Leave(sender As Object, e As EventArgs) Handles Remote_txtRemoteControllerPath.Leave
        If g_RegData.RemoteControllerPath = Remote_txtRemoteControllerPath.Text Then Exit Sub

        If System.IO.Path.GetFileName(Remote_txtRemoteControllerPath.Text) <> "RobotRemoteControl.exe" Then
            MsgBox("遠隔操作ソフトの実行ファイルを指定してください。")
            Remote_txtRemoteControllerPath.Text = m_txtBoxValues(Remote_txtRemoteControllerPath.Name)
            Exit Sub
        End If

        g_RegData.RemoteControllerPath = Remote_txtRemoteControllerPath.Text
        cmdOK.Enabled = True
    End Sub

    ''' <summary>
    ''' The dialog starts in the folder of the typed path, or in the stored path's folder when the
    ''' box is empty. RestoreDirectory puts the process's current directory back after the dialog
    ''' closes.
    ''' </summary>
    Private Sub Remote_btnRemoteControllerPath_Click(sender As Object, e As EventArgs) Handles Remote_btnRemoteControllerPath.Click
        Using fileSelect As OpenFileDialog = New System.Windows.Forms.OpenFileDialog()

        If String.IsNullOrEmpty(Remote_txtRemoteControllerPath.Text) Then
            fileSelect.InitialDirectory = System.IO.Path.GetDirectoryName(g_RegData.RemoteControllerPath)
        Else
            fileSelect.InitialDirectory = System.IO.Path.GetDirectoryName(Remote_txtRemoteControllerPath.Text)
        End If
        fileSelect.Filter = "実行ファイル (*.exe)|*.exe"
        fileSelect.Title = Remote_lblRemoteSoftPath.Text
        fileSelect.RestoreDirectory = True
        If fileSelect.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ' A wrong file name is rejected before anything is written, so the text box and
            ' registry keep their previous path.
            If System.IO.Path.GetFileName(fileSelect.FileName) <> "RobotRemoteControl.exe" Then
                MsgBox("遠隔操作ソフトの実行ファイルを指定してください。")
                Exit Sub
            End If
            Remote_txtRemoteControllerPath.Text = fileSelect.FileName
            g_RegData.RemoteControllerPath = fileSelect.FileName
            cmdOK.Enabled = True
        End If
        End Using
    End Sub

    ''' <summary>
    ''' Records the caret before a key changes the text, so the TextChanged and Leave handlers can
    ''' put it back when they reject the edit.
    ''' </summary>
    Private Sub GetTextBoxSelectionStart(sender As Object, e As PreviewKeyDownEventArgs) Handles Remote_txtEvacuationAxis1.PreviewKeyDown, Remote_txtEvacuationAxis2.PreviewKeyDown, Remote_txtEvacuationAxis3.PreviewKeyDown, Remote_txtEvacuationAxis4.PreviewKeyDown, Remote_txtEvacuationAxis5.PreviewKeyDown, Remote_txtEvacuationAxis6.PreviewKeyDown
        With sender
            m_txtBoxSelectionStart(.name) = .SelectionStart
        End With
    End Sub

    ''' <summary>
    ''' Same validation as the TextChanged handler, but on leaving the box a parsed value is always
    ''' clamped and rewritten in "0.00" form. For example, "12." becomes "12.00" and, with min −90,
    ''' "-120" becomes "-90.00".
    ''' </summary>
    Private Sub Remote_txtEvacuationAxis_Leave(sender As Object, e As EventArgs) Handles Remote_txtEvacuationAxis1.Leave, Remote_txtEvacuationAxis2.Leave, Remote_txtEvacuationAxis3.Leave, Remote_txtEvacuationAxis4.Leave, Remote_txtEvacuationAxis5.Leave, Remote_txtEvacuationAxis6.Leave
        Dim eventSender As Object
        Dim value As String
        Dim selectionStart As Object
        Dim index As Integer
        Dim number As Single
        Dim rc As System.Text.RegularExpressions.Match
        Dim ret As Object

        eventSender = sender
        value = eventSender.Text
        selectionStart = eventSender.SelectionStart
        Select Case sender.Name
            Case "Remote_txtEvacuationAxis1"
                index = 0
            Case "Remote_txtEvacuationAxis2"
                index = 1
            Case "Remote_txtEvacuationAxis3"
                index = 2
            Case "Remote_txtEvacuationAxis4"
                index = 3
            Case "Remote_txtEvacuationAxis5"
                index = 4
            Case "Remote_txtEvacuationAxis6"
                index = 5
            Case Else
                Exit Sub
        End Select

        If CultureInfo.CurrentUICulture.Name = "ja-JP" Then
            value = StrConv(value, vbNarrow, &H411)
        End If

        rc = System.Text.RegularExpressions.Regex.Match(value, "^-?\d{0,3}\.?\d{0,2}$")
        If rc.Success = False Then
            selectionStart = m_txtBoxSelectionStart(eventSender.name)
            value = m_txtBoxValues(eventSender.name)
        End If

        ret = Single.TryParse(value, number)
        If (ret = True) Then
            With g_RobotAttribute(g_CommRobot, index)
                If .limitCheck = True Then
                    If number < .min Then number = .min
                    If .max < number Then number = .max
                End If

                g_RegData.EvacuationAxis(index) = number.ToString("0.00")
                value = g_RegData.EvacuationAxis(index)
                cmdOK.Enabled = True
            End With
        End If

        eventSender.Text = value
        m_txtBoxValues(eventSender.name) = value
        eventSender.Select(selectionStart, 0)
    End Sub

    ''' <summary>
    ''' Sets chkLight to the opposite of the stored Perspective flag: "True" clears the box, any
    ''' other value checks it. Any handler on chkLight then runs as if the user had clicked.
    ''' </summary>
    Public Sub TogglePerspective()
        If g_RegData.Perspective = "True" Then
            chkLight.Checked = False
        Else
            chkLight.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Stores the collision check state as "True"/"False" in EnableCollision.
    ''' </summary>
    Private Sub chkEnableCollision_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnableCollision.CheckStateChanged
        Dim chk As String
        '初期表示中は処理なし
        If g_DispCtrl.m_Setting = False Then Exit Sub

        'チェックボックスはチェック状態によって
        If chkEnableCollision.CheckState = CheckState.Checked Then
            chk = "True"
        Else
            chk = "False"
        End If
        g_RegData.EnableCollision = chk
        cmdOK.Enabled = True 'OKボタンの使用可能設定
    End Sub

    '---------------------------------------------------------------------------------------
    '   機能    : 　対象のControl受信のチェックボックスの状態が変更されたときの処理
    '   引数    :   robot　対象のControlはどのRobotのものか(1 Origin)
    '---------------------------------------------------------------------------------------
    Private Sub ConnectSettings_RecvCheckChanged(robot As Integer) Handles ConnectSettings1.RecvCheckChanged, ConnectSettings2.RecvCheckChanged, ConnectSettings3.RecvCheckChanged, ConnectSettings4.RecvCheckChanged
        ' robot is 1-based; m_RegNoRecvPosition maps the zero-based index to this robot's receive
        ' slot in RobotConnect. Boolean.ToString produces "True"/"False", matching the strings
        ' used elsewhere.
        Dim robotIndex As Integer = robot - 1

        g_RegData.RobotConnect(m_RegNoRecvPosition(robotIndex)) = m_ConnectSettings(robotIndex).RecvCheck.ToString()
        cmdOK.Enabled = True 'OKボタンの使用可能設定
    End Sub

    '---------------------------------------------------------------------------------------
    '   機能    : 　対象のControl送信のチェックボックスの状態が変更されたときの処理
    '   引数    :   robot　対象のControlはどのRobotのものか(1 Origin)
    '---------------------------------------------------------------------------------------
    Private Sub ConnectSettings_SendCheckChanged(robot As Integer) Handles ConnectSettings1.SendCheckChanged, ConnectSettings2.SendCheckChanged, ConnectSettings3.SendCheckChanged, ConnectSettings4.SendCheckChanged
        Dim robotIndex As Integer = robot - 1
        Dim checked As String = m_ConnectSettings(robotIndex).SendCheck.ToString()
        Dim regRet As String = g_RegData.RobotConnect(m_RegNoSendPosition(robotIndex))

        ' m_bIsChangeComm is raised only when the send flag really differs from the stored one and
        ' g_DispCtrl.m_Pannel is set; nothing here clears it again.
        If regRet <> checked Then
            If g_DispCtrl.m_Pannel Then
                m_bIsChangeComm = True
            End If
        End If

        g_RegData.RobotConnect(m_RegNoSendPosition(robotIndex)) = checked
        cmdOK.Enabled = True 'OKボタンの使用可能設定
    End Sub

    '---------------------------------------------------------------------------------------
    '   機能    : 　対象のControlのIPアドレスが変更されたときの処理
    '   引数    :   robot　対象のControlはどのRobotのものか(1 Origin)
    '---------------------------------------------------------------------------------------
    Private Sub ConnectSettings_IpAddressChanged(robot As Integer) Handles ConnectSettings1.IpAddressChanged, ConnectSettings2.IpAddressChanged, ConnectSettings3.IpAddressChanged, ConnectSettings4.IpAddressChanged
        ' Copies the address into RobotIPAddr; this handler does not enable cmdOK.
        Dim robotIndex As Integer = robot - 1

        g_RegData.RobotIPAddr(robotIndex) = m_ConnectSettings(robotIndex).IpAddress
    End Sub

    '---------------------------------------------------------------------------------------
    '   機能    : 　対象のControlの通信方法が変更されたときの処理
    '   引数    :   robot　対象のControlはどのRobotのものか(1 Origin)
    '---------------------------------------------------------------------------------------
    Private Sub ConnectSettings_RecvMethodChanged(robot As Integer) Handles ConnectSettings1.RecvMethodChanged, ConnectSettings2.RecvMethodChanged, ConnectSettings3.RecvMethodChanged, ConnectSettings4.RecvMethodChanged
        Dim robotIndex As Integer = robot - 1

        ' Stores the receive communication method for this robot and marks the dialog changed.
        g_RegData.RobotRecvCommType(robotIndex) = m_ConnectSettings(robotIndex).CommMethod
        cmdOK.Enabled = True

    End Sub

    '---------------------------------------------------------------------------------------
    '   機能    : 　対象のControlのCOMポートが変更されたときの処理
    '   引数    :   robot　対象のControlはどのRobotのものか(1 Origin)
    '---------------------------------------------------------------------------------------
    Private Sub ConnectSettings_ComPortChanged(robot As Integer) Handles ConnectSettings1.ComPortChanged, ConnectSettings2.ComPortChanged, ConnectSettings3.ComPortChanged, ConnectSettings4.ComPortChanged
        Dim robotIndex As Integer = robot - 1

        g_RegData.RobotComPort(robotIndex) = m_ConnectSettings(robotIndex).ComPort
        cmdOK.Enabled = True 'OKボタンの使用可能設定
    End Sub

    '---------------------------------------------------------------------------------------
    '   機能    : 　対象のControlのUDPポート番号が変更されたときの処理
    '   引数    :   robot　対象のControlはどのRobotのものか(1 Origin)
    '---------------------------------------------------------------------------------------
    Private Sub ConnectSettings_UdpPortNoChanged(robot As Integer) Handles ConnectSettings1.UdpPortNoChanged, ConnectSettings2.UdpPortNoChanged, ConnectSettings3.UdpPortNoChanged, ConnectSettings4.UdpPortNoChanged
        Dim robotIndex As Integer = robot - 1

        ' Stores the UDP port for this robot without touching cmdOK.
        g_RegData.UdpPort(robotIndex) = m_ConnectSettings(robotIndex).UdpPortNo
    End Sub

    '---------------------------------------------------------------------------------------
    '   機能    : 　対象のControlのロボットポート番号が変更されたときの処理
    '   引数    :   robot　対象のControlはどのRobotのものか(1 Origin)
    '---------------------------------------------------------------------------------------
    Private Sub ConnectSettings_RobotPortNoChanged(robot As Integer) Handles ConnectSettings1.RobotPortNoChanged, ConnectSettings2.RobotPortNoChanged, ConnectSettings3.RobotPortNoChanged, ConnectSettings4.RobotPortNoChanged
        Dim robotIndex As Integer = robot - 1

        g_RegData.RobotPort(robotIndex) = m_ConnectSettings(robotIndex).RobotPortNo
    End Sub

    '---------------------------------------------------------------------------------------
    '   機能    : 　次のコントロールへとフォーカスが移動する
    '   引数    :   robot　対象のControlはどのRobotのものか(1 Origin)
    '---------------------------------------------------------------------------------------
    Private Sub ConnectSettings_FocusNext(robot As Integer) Handles ConnectSettings1.FocusNext, ConnectSettings2.FocusNext, ConnectSettings3.FocusNext, ConnectSettings4.FocusNext
        ' Moves focus forward from this robot's connection control, counting only tab stops,
        ' including nested controls and wrapping at the end.
        Me.SelectNextControl(m_ConnectSettings(robot - 1), True, True, True, True)
    End Sub

    '---------------------------------------------------------------------------------------
    '   機能    : 　入力欄が変更された
    '   引数    :   robot　対象のControlはどのRobotのものか(1 Origin)
    '---------------------------------------------------------------------------------------
    Private Sub ConnectSettings_TextChanged(robot As Integer) Handles ConnectSettings1.TextBoxValueChanged, ConnectSettings2.TextBoxValueChanged, ConnectSettings3.TextBoxValueChanged, ConnectSettings4.TextBoxValueChanged

        cmdOK.Enabled = True

    End Sub

    '---------------------------------------------------------------------------------------
    '   機能    : 　タブが切り替わる前に、現在のタブに問題がないかの検証を行う
    '           : enterボタンから遷移してくるので、問題があればフォーカスが残る
    '   引数    :   e.Cancel = True   : キャンセル
    '               e.Cancel = False  : 切替え
    '---------------------------------------------------------------------------------------
    Private Sub tabSetting_Selecting(sender As Object, e As System.Windows.Forms.TabControlCancelEventArgs) Handles tabSetting.Selecting
        ' Checks all four connection controls; if any reports IsError the tab switch is cancelled
        ' and focus stays on the current tab.
        For i As Integer = 0 To 3
            If m_ConnectSettings(i).IsError Then
                e.Cancel = True
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Empty handlers: the events are wired but change no setting.
    ''' </summary>
    Private Sub lblMrkVal_Change(ByVal sender As Object, ByVal e As EventArgs) Handles lblMrkValNum.ValueChanged
        'nop
    End Sub

    Private Sub lblIntVal_Change(ByVal sender As Object, ByVal e As EventArgs) Handles lblIntValNum.ValueChanged
        'nop
    End Sub

    Private Sub txtLmt_Enter(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _txtLmt_7.MouseDown, _txtLmt_6.MouseDown, _txtLmt_5.MouseDown, _txtLmt_4.MouseDown, _txtLmt_3.MouseDown, _txtLmt_2.MouseDown, _txtLmt_23.MouseDown, _txtLmt_22.MouseDown, _txtLmt_21.MouseDown, _txtLmt_20.MouseDown, _txtLmt_19.MouseDown, _txtLmt_18.MouseDown, _txtLmt_17.MouseDown, _txtLmt_16.MouseDown, _txtLmt_15.MouseDown, _txtLmt_14.MouseDown, _txtLmt_13.MouseDown, _txtLmt_12.MouseDown, _txtLmt_11.MouseDown, _txtLmt_10.MouseDown, _txtLmt_1.MouseDown, _txtLmt_0.MouseDown, _txtLmt_9.MouseDown, _txtLmt_8.MouseDown
        'nop

    End Sub

    Private Sub lblSrchVal_Change(ByVal sender As Object, ByVal e As EventArgs) Handles lblSrchValNum.ValueChanged
        'nop
    End Sub

    ''' <summary>
    ''' The sender's identity picks the Singularity slot, 0 or 1; any other sender leaves without
    ''' enabling cmdOK.
    ''' </summary>
    Private Sub _lblSingValNum_0_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _lblSingValNum_0.ValueChanged, _lblSingValNum_1.ValueChanged
        '初期表示中は処理なし
        If g_DispCtrl.m_Setting = False Then Exit Sub
        If sender Is _lblSingValNum_0 Then
            g_RegData.Singularity(0) = _lblSingValNum_0.Value
        ElseIf sender Is _lblSingValNum_1 Then
            g_RegData.Singularity(1) = _lblSingValNum_1.Value
        Else
            Exit Sub
        End If
        cmdOK.Enabled = True 'OKボタンの使用可能設定
    End Sub

End Class
