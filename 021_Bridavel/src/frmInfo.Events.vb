Option Strict Off
Option Explicit On

Imports devDept.Geometry

''' <summary>
''' ジョグパネル(frmInfo)の起動・ボタン連続・座標タブ(直交座標の入力と送り)のイベント
''' </summary>
Partial Friend Class frmInfo
    Inherits System.Windows.Forms.Form

    ''' <summary>座標タブの角度(A,B,C)の送り量[deg]</summary>
    Private m_ABCSpeed As Single = 1

    ''' <summary>
    ''' m_bInit stays True for the whole load so that the radio-button changes below cannot trigger
    ''' a step through udCrdnt_Change. It is cleared only after TabSelected has resized the form.
    ''' </summary>
    Private Sub frmInfo_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        m_bInit = True
        ' The control arrays are built only on the first load. A form that is shown again reuses
        ' the arrays it already has.
        If txtCrdnt(0) Is Nothing Then CreateControlArrays()
        m_FrameRate = mc_StdFps
        ClearData()
        ' Checking option 1 in each speed group selects the middle step. For optSpeed4 this runs
        ' optSpeed4_CheckedChanged, which sets m_ABCSpeed to 0.5 and replaces the field's initial
        ' value of 1.
        optSpeed1(1).Checked = True
        optSpeed2(1).Checked = True
        optSpeed3(1).Checked = True
        optSpeed4(1).Checked = True
        ' Marks the panel as shown. frmInfo_FormClosing sets the flag back to False.
        g_DispCtrl.m_Info = True
        TabSelected()
        m_bInit = False
    End Sub

    ''' <summary>枠(フレーム)の縁取り</summary>
    Private Sub fra_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint, _fraInfo_7.Paint, _fraTab_0.Paint, _fraTab_1.Paint, _fraTab_2.Paint, _fraTab_3.Paint, _fraTab_4.Paint
        ' sender is either the form itself or one of the frames, and the border is drawn around
        ' that control's client area.
        Dim c As Control = CType(sender, Control)
        ControlPaint.DrawBorder(e.Graphics, c.ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid)
    End Sub

    ''' <summary>
    ''' ボタンを押し続けている間、同じ送りを繰り返す(各ボタン処理が押下中なら再びタイマーを起こす)
    ''' </summary>
    Private Sub TimerForButton_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimerForButton.Tick
        ' The timer fires only once per arming. The saved kind is cleared before the handler is
        ' called again, and the handler re-enables the timer only while its button is still held,
        ' so the repeat stops once the button is released.
        TimerForButton.Enabled = False
        Dim Kind As Integer = m_eventKind
        m_eventKind = EventKind.None
        ' When no sender or args were saved, nothing is repeated and the timer stays off.
        If m_eventSender Is Nothing OrElse m_eventArgs Is Nothing Then Exit Sub
        Select Case Kind
            Case EventKind.Torch
                udTorch_Change(m_eventSender, m_eventArgs)
            Case EventKind.Axis
                udAxis_Change(m_eventSender, m_eventArgs)
            Case EventKind.Dev
                udDev_Change(m_eventSender, m_eventArgs)
            Case EventKind.Crdnt
                udCrdnt_Change(m_eventSender, m_eventArgs)
            Case EventKind.Tool
                udTool_Change(m_eventSender, m_eventArgs)
        End Select
    End Sub

    Private Sub optRCrdnt_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _optRCrdnt_0.CheckedChanged, _optRCrdnt_1.CheckedChanged, _optRCrdnt_2.CheckedChanged, _optRCrdnt_3.CheckedChanged
        ' The robot number is the digits after "_optRCrdnt_", e.g. _optRCrdnt_2 selects robot 2.
        If eventSender.Checked Then
            Dim No As Short = Short.Parse(CType(eventSender, Control).Name.Substring("_optRCrdnt_".Length))
            ' 軸・座標タブと同じロボットを選ぶ(g_CommRobot は optRobot_CheckedChanged で変わる)
            optRobot(No).Checked = True
            ' Checking the matching axis-tab option keeps the axis tab on the same robot as the
            ' coordinate tab.
            optRAxis(No).Checked = True
        End If
    End Sub

    ''' <summary>座標タブの角度送り量(低速 0.1, ノーマル 0.5, 高速 1.0 deg)</summary>
    Private Sub optSpeed4_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _optSpeed4_0.CheckedChanged, _optSpeed4_1.CheckedChanged, _optSpeed4_2.CheckedChanged
        If eventSender.Checked Then
            ' A name suffix other than 0, 1 or 2 leaves m_ABCSpeed unchanged.
            Select Case Short.Parse(CType(eventSender, Control).Name.Substring("_optSpeed4_".Length))
                Case 0
                    m_ABCSpeed = 0.1
                Case 1
                    m_ABCSpeed = 0.5
                Case 2
                    m_ABCSpeed = 1.0
            End Select
            ' Focus goes back to the view after the choice, so the view keeps receiving input.
            If frmView.Instance.Visible Then
                frmView.Instance.Activate()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Parses the digits after the last underscore, so _txtCrdnt_7, _txtCrdntBtnL_7 and
    ''' _txtCrdntBtnR_7 all give 7. A name that does not end in digits throws.
    ''' </summary>
    Private Function CrdntIndex(ByVal sender As Object) As Short
        Dim Name As String = CType(sender, Control).Name
        Return Short.Parse(Name.Substring(Name.LastIndexOf("_"c) + 1))
    End Function

    Private Sub txtCrdnt_MouseDown(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs) Handles _txtCrdnt_0.MouseDown, _txtCrdnt_1.MouseDown, _txtCrdnt_2.MouseDown, _txtCrdnt_3.MouseDown, _txtCrdnt_4.MouseDown, _txtCrdnt_5.MouseDown, _txtCrdnt_6.MouseDown, _txtCrdnt_7.MouseDown, _txtCrdnt_8.MouseDown, _txtCrdnt_9.MouseDown, _txtCrdnt_10.MouseDown, _txtCrdnt_11.MouseDown, _txtCrdnt_12.MouseDown, _txtCrdnt_13.MouseDown, _txtCrdnt_14.MouseDown, _txtCrdnt_15.MouseDown, _txtCrdnt_16.MouseDown, _txtCrdnt_17.MouseDown, _txtCrdnt_18.MouseDown, _txtCrdnt_19.MouseDown, _txtCrdnt_20.MouseDown
        Dim Index As Short = CrdntIndex(eventSender)
        ' 最初のクリックだけ全選択・編集色にする(以後のクリックはカーソル位置)
        If m_EditCrdnt(Index) = False Then
            ' While this flag is set, DispPosition skips the field, so a periodic refresh does not
            ' overwrite typed text.
            m_EditCrdnt(Index) = True
            txtCrdnt(Index).BackColor = System.Drawing.ColorTranslator.FromOle(mc_BackColorEdit)
            txtCrdnt(Index).SelectionStart = 0
            txtCrdnt(Index).SelectionLength = Len(txtCrdnt(Index).Text)
        End If
    End Sub

    Private Sub txtCrdnt_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles _txtCrdnt_0.KeyDown, _txtCrdnt_1.KeyDown, _txtCrdnt_2.KeyDown, _txtCrdnt_3.KeyDown, _txtCrdnt_4.KeyDown, _txtCrdnt_5.KeyDown, _txtCrdnt_6.KeyDown, _txtCrdnt_7.KeyDown, _txtCrdnt_8.KeyDown, _txtCrdnt_9.KeyDown, _txtCrdnt_10.KeyDown, _txtCrdnt_11.KeyDown, _txtCrdnt_12.KeyDown, _txtCrdnt_13.KeyDown, _txtCrdnt_14.KeyDown, _txtCrdnt_15.KeyDown, _txtCrdnt_16.KeyDown, _txtCrdnt_17.KeyDown, _txtCrdnt_18.KeyDown, _txtCrdnt_19.KeyDown, _txtCrdnt_20.KeyDown
        ' Keys other than Enter pass through to the text box unchanged.
        If eventArgs.KeyCode <> Keys.Enter Then Exit Sub
        Dim Index As Short = CrdntIndex(eventSender)
        ' Enter で確定して送信する
        If refreshCrdnt(Index, CSng(0)) Then sendAxis()
        ' The flag is cleared even when refreshCrdnt failed, so the next refresh replaces the
        ' rejected text with the current value.
        m_EditCrdnt(Index) = False
        txtCrdnt(Index).BackColor = SystemColors.Window
    End Sub

    Private Sub txtCrdnt_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _txtCrdnt_0.Leave, _txtCrdnt_1.Leave, _txtCrdnt_2.Leave, _txtCrdnt_3.Leave, _txtCrdnt_4.Leave, _txtCrdnt_5.Leave, _txtCrdnt_6.Leave, _txtCrdnt_7.Leave, _txtCrdnt_8.Leave, _txtCrdnt_9.Leave, _txtCrdnt_10.Leave, _txtCrdnt_11.Leave, _txtCrdnt_12.Leave, _txtCrdnt_13.Leave, _txtCrdnt_14.Leave, _txtCrdnt_15.Leave, _txtCrdnt_16.Leave, _txtCrdnt_17.Leave, _txtCrdnt_18.Leave, _txtCrdnt_19.Leave, _txtCrdnt_20.Leave
        Dim Index As Short = CrdntIndex(eventSender)
        ' Enter で確定していない入力は位置に反映しない
        m_EditCrdnt(Index) = False
        txtCrdnt(Index).BackColor = SystemColors.Window
    End Sub

    ''' <summary>座標の送りボタン(L: 減, R: 増)。押し続けると繰り返す</summary>
    Private Sub udCrdnt_Change(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs) Handles _txtCrdntBtnL_0.MouseDown, _txtCrdntBtnR_0.MouseDown, _txtCrdntBtnL_1.MouseDown, _txtCrdntBtnR_1.MouseDown, _txtCrdntBtnL_2.MouseDown, _txtCrdntBtnR_2.MouseDown, _txtCrdntBtnL_3.MouseDown, _txtCrdntBtnR_3.MouseDown, _txtCrdntBtnL_4.MouseDown, _txtCrdntBtnR_4.MouseDown, _txtCrdntBtnL_5.MouseDown, _txtCrdntBtnR_5.MouseDown, _txtCrdntBtnL_6.MouseDown, _txtCrdntBtnR_6.MouseDown, _txtCrdntBtnL_7.MouseDown, _txtCrdntBtnR_7.MouseDown, _txtCrdntBtnL_8.MouseDown, _txtCrdntBtnR_8.MouseDown, _txtCrdntBtnL_9.MouseDown, _txtCrdntBtnR_9.MouseDown, _txtCrdntBtnL_10.MouseDown, _txtCrdntBtnR_10.MouseDown, _txtCrdntBtnL_11.MouseDown, _txtCrdntBtnR_11.MouseDown, _txtCrdntBtnL_12.MouseDown, _txtCrdntBtnR_12.MouseDown, _txtCrdntBtnL_13.MouseDown, _txtCrdntBtnR_13.MouseDown, _txtCrdntBtnL_14.MouseDown, _txtCrdntBtnR_14.MouseDown, _txtCrdntBtnL_15.MouseDown, _txtCrdntBtnR_15.MouseDown, _txtCrdntBtnL_16.MouseDown, _txtCrdntBtnR_16.MouseDown, _txtCrdntBtnL_17.MouseDown, _txtCrdntBtnR_17.MouseDown, _txtCrdntBtnL_18.MouseDown, _txtCrdntBtnR_18.MouseDown, _txtCrdntBtnL_19.MouseDown, _txtCrdntBtnR_19.MouseDown, _txtCrdntBtnL_20.MouseDown, _txtCrdntBtnR_20.MouseDown
        ' Clicks are ignored while the form is still loading.
        If m_bInit Then Exit Sub
        Dim Name As String = CType(eventSender, Control).Name
        Dim Index As Short = CrdntIndex(eventSender)
        ' L buttons step down and R buttons step up, e.g. R on field 0 with m_XYZSpeed 1 gives Inc
        ' = +1.
        Dim Sign As Single = If(Name.StartsWith("_txtCrdntBtnL"), -1.0F, 1.0F)
        Dim Inc As Single
        ' Fields 3 to 5 and 12 to 14 step by m_ABCSpeed, and every other field steps by
        ' m_XYZSpeed.
        Select Case Index
            Case 3, 4, 5, 12, 13, 14
                Inc = Sign * m_ABCSpeed
            Case Else
                Inc = Sign * m_XYZSpeed
        End Select
        ' The result decides between a held press, which steps and re-arms the timer, and a
        ' finished press, which only sends.
        Dim bTracking As Boolean = frmSetting.GetMouseStatus(CType(eventSender, Control))
        ' 押している間だけ送り、離した後(タイマーの最後の呼び出し)は送信だけ
        If bTracking Then
            ' A field that is disabled or shows "-" is not stepped, but the timer is still
            ' re-armed while the button is held.
            If txtCrdnt(Index).Enabled AndAlso IsNumeric(txtCrdnt(Index).Text) Then
                refreshCrdnt(Index, Inc)
            End If
            m_eventKind = EventKind.Crdnt
            m_eventSender = eventSender
            m_eventArgs = eventArgs
            TimerForButton.Enabled = True
            Exit Sub
        End If
        ' Only the left button sends. The control is disabled during sendAxis so it cannot be
        ' clicked again mid-send.
        If (eventArgs.Button And MouseButtons.Left) = MouseButtons.Left Then
            CType(eventSender, Control).Enabled = False
            sendAxis()
            CType(eventSender, Control).Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' 座標欄 Index の値(+Inc)を位置に反映する。0-5: ロボット座標の X,Y,Z[mm],A,B,C[deg](逆変換),
    ''' 6-8・12-14: 走行軸, 15-20: ポジショナ軸。9-11 は表示のみ。解が無い時は変えずに False。
    ''' </summary>
    Private Function refreshCrdnt(ByVal Index As Short, ByVal Inc As Single) As Boolean
        If Not IsNumeric(txtCrdnt(Index).Text) Then Return False
        ' Val is the shown value plus the step, e.g. "250.00" with Inc -1 gives 249.
        Dim Val As Single = CSng(txtCrdnt(Index).Text) + Inc
        Dim r As Integer = g_CommRobot
        Select Case Index
            Case 0 To 5
                ' Without a kinematic model for this robot, nothing changes and the function
                ' returns False.
                If g_RobotKinematic(r, 1) Is Nothing Then Return False
                With g_RobotKinematic(r, 1)
                    ' The current joint angles are loaded and Cptob then gives the current pose,
                    ' so the five components that are not edited keep their present values.
                    For k As Integer = 0 To 5
                        .angle(k) = g_RobotPosition(r, k)
                    Next
                    .Cptob()
                    Select Case Index
                        ' The model holds X, Y and Z at one thousandth of the shown value, e.g.
                        ' 249 becomes 0.249.
                        Case 0 : .X = Val / 1000
                        Case 1 : .Y = Val / 1000
                        Case 2 : .Z = Val / 1000
                        Case 3 : .a = Val
                        Case 4 : .b = Val
                        Case 5 : .c = Val
                    End Select
                    ' When Cbtop finds no joint solution, the function returns before the undo
                    ' point is saved and g_RobotPosition is left unchanged.
                    If Not .Cbtop(True) Then Return False
                    ' The undo point is saved only after a successful solve and before the angles
                    ' are overwritten, so pos_reverse restores the previous pose.
                    g_CommRemote(r).SaveUndoPosition()
                    For k As Integer = 0 To 5
                        g_RobotPosition(r, k) = .angle(k)
                    Next
                End With
            Case 6, 7, 8, 12, 13, 14
                ' Fields 6 to 8 and fields 12 to 14 both map to robot axes 6 to 8, e.g. field 13
                ' writes axis 7.
                g_RobotPosition(r, If(Index < 9, Index, Index - 6)) = Val
            Case 15 To 20
                ' Fields 15 to 20 write positioner axes 0 to 5.
                g_PositionerPosition(r, Index - 15) = Val
            Case Else
                ' Fields 9 to 11 and any other index are display-only and return False.
                Return False
        End Select
        ' The text is rewritten with the new value to two decimals and the view is redrawn.
        ' Sending is left to the caller.
        txtCrdnt(Index).Text = CStr(Val)
        formatTextVal(2, txtCrdnt(Index))
        frmView.Instance.animationExe(True, True, False)
        Return True
    End Function

    ''' <summary>継手角度で向けた姿勢を元に戻す(ひとつ前の位置)</summary>
    Private Sub pos_reverse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles pos_reverse.Click
        ' The view is redrawn and the position sent only when an undo point existed and
        ' UndoPosition returned True.
        If g_CommRemote(g_CommRobot).UndoPosition() Then
            frmView.Instance.animationExe(True, True, False)
            sendAxis()
        End If
    End Sub

End Class
