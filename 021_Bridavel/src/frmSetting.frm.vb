' Settings window that copies the global settings object g_RegData into its controls and writes it
' back out to INI files. DisplayReg is the single refresh path: it runs after a reset, after an
' INI file is opened, and it hands the soft-limit rows and the four connection panels to
' SetRegSoftLimit and SetRegTrans. Save requests from the OK button, the file menu and the closing
' prompt all go through saveFile, which also calls frmView.setExtLimit. An enabled, visible OK
' button signals unsaved edits; it is set after a reset and cleared after a save. Closing is
' blocked while the focused input or any of the four connection panels is in error.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Text
Imports System.Math
Imports System.ComponentModel
Imports ClosedXML.Excel

Partial Friend Class frmSetting
    Inherits System.Windows.Forms.Form

    '=========================================================
    'ソフトリミット
    '=========================================================
    Private Sub SetSoftLimitMap()

        ' Repeat calls return here, so each check box is added only once and a second call cannot
        ' add duplicate keys.
        If 0 < m_SoftLimitContolMap.Count Then Return

        ' Check box n owns labels and text boxes 2n and 2n+1 plus the index n; for example,
        ' _chkLmt_3 maps to _txtLmt_6 and _txtLmt_7 with index 3.
        m_SoftLimitContolMap.Add(_chkLmt_0, New SoftLimitControl(_lblLmt_0, _lblLmt_1, _txtLmt_0, _txtLmt_1, 0))
        m_SoftLimitContolMap.Add(_chkLmt_1, New SoftLimitControl(_lblLmt_2, _lblLmt_3, _txtLmt_2, _txtLmt_3, 1))
        m_SoftLimitContolMap.Add(_chkLmt_2, New SoftLimitControl(_lblLmt_4, _lblLmt_5, _txtLmt_4, _txtLmt_5, 2))
        m_SoftLimitContolMap.Add(_chkLmt_3, New SoftLimitControl(_lblLmt_6, _lblLmt_7, _txtLmt_6, _txtLmt_7, 3))
        m_SoftLimitContolMap.Add(_chkLmt_4, New SoftLimitControl(_lblLmt_8, _lblLmt_9, _txtLmt_8, _txtLmt_9, 4))
        m_SoftLimitContolMap.Add(_chkLmt_5, New SoftLimitControl(_lblLmt_10, _lblLmt_11, _txtLmt_10, _txtLmt_11, 5))
        m_SoftLimitContolMap.Add(_chkLmt_6, New SoftLimitControl(_lblLmt_12, _lblLmt_13, _txtLmt_12, _txtLmt_13, 6))
        m_SoftLimitContolMap.Add(_chkLmt_7, New SoftLimitControl(_lblLmt_14, _lblLmt_15, _txtLmt_14, _txtLmt_15, 7))
        m_SoftLimitContolMap.Add(_chkLmt_8, New SoftLimitControl(_lblLmt_16, _lblLmt_17, _txtLmt_16, _txtLmt_17, 8))
        m_SoftLimitContolMap.Add(_chkLmt_9, New SoftLimitControl(_lblLmt_18, _lblLmt_19, _txtLmt_18, _txtLmt_19, 9))
        m_SoftLimitContolMap.Add(_chkLmt_10, New SoftLimitControl(_lblLmt_20, _lblLmt_21, _txtLmt_20, _txtLmt_21, 10))
        m_SoftLimitContolMap.Add(_chkLmt_11, New SoftLimitControl(_lblLmt_22, _lblLmt_23, _txtLmt_22, _txtLmt_23, 11))

    End Sub

    ''' <summary>
    ''' Every boolean setting is stored as a string and tested against CStr(True), which is "True".
    ''' Option Compare Text makes the test case-insensitive, so "true" also checks the box. Any
    ''' other value, including an empty string, leaves the box unchecked.
    ''' </summary>
    Private Sub DisplayReg()

        '画面表示
        _cmdColor_1.BackColor = clsCommFunc.StrColor(g_RegData.AxisColor)
        _cmdColor_2.BackColor = clsCommFunc.StrColor(g_RegData.GridColor)

        'TCコントロール
        _cmdColor_5.BackColor = clsCommFunc.StrColor(g_RegData.TorchProjectionColor)
        _cmdColor_6.BackColor = clsCommFunc.StrColor(g_RegData.MarkColor(0))
        _cmdColor_7.BackColor = clsCommFunc.StrColor(g_RegData.MarkColor(1))
        _cmdColor_9.BackColor = clsCommFunc.StrColor(g_RegData.TouchMarkColor(0))
        _cmdColor_10.BackColor = clsCommFunc.StrColor(g_RegData.TouchMarkColor(1))
        _cmdColor_15.BackColor = clsCommFunc.StrColor(g_RegData.JointMarkColor(0))
        _cmdColor_16.BackColor = clsCommFunc.StrColor(g_RegData.JointMarkColor(1))

        'アーク照射点表示
        If g_RegData.DisplayArcLight = CStr(True) Then
            chkDispArc.CheckState = CheckState.Checked
        Else
            chkDispArc.CheckState = CheckState.Unchecked
        End If

        'Cableの可視化
        If g_RegData.DisplayCable = CStr(True) Then
            chkDispCable.CheckState = CheckState.Checked
        Else
            chkDispCable.CheckState = CheckState.Unchecked
        End If

        'Gridコントロール
        If g_RegData.GridPlane(0) = CStr(True) Then
            _chkGrid_0.CheckState = CheckState.Checked
        Else
            _chkGrid_0.CheckState = CheckState.Unchecked
        End If
        If g_RegData.GridPlane(1) = CStr(True) Then
            _chkGrid_1.CheckState = CheckState.Checked
        Else
            _chkGrid_1.CheckState = CheckState.Unchecked
        End If
        If g_RegData.GridPlane(2) = CStr(True) Then
            _chkGrid_2.CheckState = CheckState.Checked
        Else
            _chkGrid_2.CheckState = CheckState.Unchecked
        End If
        If g_RegData.GridPlane(3) = CStr(True) Then
            _chkGrid_3.CheckState = CheckState.Checked
        Else
            _chkGrid_3.CheckState = CheckState.Unchecked
        End If
        If g_RegData.GridPlane(4) = CStr(True) Then
            _chkGrid_4.CheckState = CheckState.Checked
        Else
            _chkGrid_4.CheckState = CheckState.Unchecked
        End If
        If g_RegData.GridPlane(5) = CStr(True) Then
            _chkGrid_5.CheckState = CheckState.Checked
        Else
            _chkGrid_5.CheckState = CheckState.Unchecked
        End If

        ' Numeric settings are assigned straight to the controls' Value properties; Option Strict
        ' Off lets the stored values convert implicitly.
        lblIntValNum.Value = g_RegData.GridInterval
        _lblTCPValNum_0.Value = g_RegData.TorchProjLength(0)
        _lblTCPValNum_1.Value = g_RegData.TorchProjLength(1)
        _lblTCPValNum_2.Value = g_RegData.TorchProjLength(2)

        'TouchMarkコントロール
        _lblTouchValNum_0.Value = g_RegData.TouchMarkDiameter
        _lblTouchValNum_1.Value = g_RegData.TouchMarkDepth

        'Markコントロール
        If g_RegData.Marking = CStr(True) Then
            _chkMrk_0.CheckState = CheckState.Checked
        Else
            _chkMrk_0.CheckState = CheckState.Unchecked
        End If
        lblMrkValNum.Value = g_RegData.MarkDiameter

        'Joint Markコントロール
        _lblJMrkValNum_0.Value = g_RegData.JointMarkDiameter

        'メインコントロールのRemoteExt
        For i As Short = 0 To 3
            ' RemoteExt entries 0 to 3 map to _chkMExt_0 to _chkMExt_3 through the Select Case,
            ' because these controls are not held in an array.
            Dim chk As CheckState
            If g_RegData.RemoteExt(i) = CStr(True) Then
                chk = CheckState.Checked
            Else
                chk = CheckState.Unchecked
            End If
            Select Case i
                Case 0 : _chkMExt_0.CheckState = chk
                Case 1 : _chkMExt_1.CheckState = chk
                Case 2 : _chkMExt_2.CheckState = chk
                Case 3 : _chkMExt_3.CheckState = chk
            End Select
        Next

        For i As Short = 0 To 11
            Dim chk As CheckState
            'ソフトリミットチェック
            If g_RegData.SoftlimitCheck(i) = CStr(True) Then
                chk = CheckState.Checked
            Else
                chk = CheckState.Unchecked
            End If
            ' SetRegSoftLimit finds the controls for row i by name and fills the check box and
            ' both limit text boxes.
            SetRegSoftLimit(i, chk)
        Next

        For i As Short = 0 To 2
            ' The six sliders share one array: slots 0 to 2 hold key speeds and slots 3 to 5 hold
            ' mouse speeds, so KeySpeed(1) goes to sldOpe(1) and MouseSpeed(1) to sldOpe(4).
            sldOpe(i).Value = g_RegData.KeySpeed(i)
            sldOpe(i + 3).Value = g_RegData.MouseSpeed(i)
        Next

        ' This fills the four connection panels in m_ConnectSettings from the stored robot
        ' connection values.
        SetRegTrans()

        'KOMMICS設定
        '===================================
        If g_RegData.KOMMICSConnect(0) = CStr(True) Then
            chkKOMMICS.CheckState = CheckState.Checked
        Else
            chkKOMMICS.CheckState = CheckState.Unchecked
        End If

        'ロボット入出力設定
        '==================

        'リモート
        If g_RegData.RobotIOConnect = CStr(True) Then
            chkBit.CheckState = CheckState.Checked
        Else
            chkBit.CheckState = CheckState.Unchecked
        End If
        For i As Short = 0 To 29

            ' All 30 remote I/O port combos take their stored text as is; it is not checked
            ' against the combo's item list.
            cboBit(i).Text = g_RegData.RobotIOConnectPort(i)

        Next

        'R3,4
        If g_RegData.IOConnectR3_4 = CStr(True) Then
            chkBit2.CheckState = CheckState.Checked
        Else
            chkBit2.CheckState = CheckState.Unchecked
        End If
        For i As Short = 0 To 29

            m_cboBitR34(i).Text = g_RegData.IOPortR3_4(i)

        Next

        'ダミーサーチ
        If g_RegData.DummySearch = CStr(True) Then
            chkSrch.CheckState = CheckState.Checked
        Else
            chkSrch.CheckState = CheckState.Unchecked
        End If
        lblSrchValNum.Value = g_RegData.DummySearchDistance

        '遠近法
        If g_RegData.Perspective = CStr(True) Then
            chkLight.CheckState = CheckState.Checked
        Else
            chkLight.CheckState = CheckState.Unchecked
        End If
        ' ====================================
        '3DViewer内の当たり判定有効／無効
        '====================================
        If g_RegData.EnableCollision = CStr(True) Then
            chkEnableCollision.CheckState = CheckState.Checked
        Else
            chkEnableCollision.CheckState = CheckState.Unchecked
        End If

        '言語設定
        If g_RegData.Language = 0 Then
            ' If Language is neither 0 nor 1, neither radio button is changed and the previous
            ' selection stays.
            rdoLanguage0.Checked = True
        ElseIf g_RegData.Language = 1 Then   '英語 
            rdoLanguage1.Checked = True
        End If

        '2016.10.12: リモート対応関連　START
        'リモートモードで起動
        If g_RegData.RemoteMode = CStr(True) Then
            Remote_chkRemoteMode.CheckState = CheckState.Checked
        Else
            Remote_chkRemoteMode.CheckState = CheckState.Unchecked
        End If

        '通信切断時耐避行動状態の背景色
        Remote_btnDisconnectModeBack.BackColor = clsCommFunc.StrColor(g_RegData.DisconnectModeBackColor)

        '耐避行動の関節動作
        Remote_txtEvacuationAxis1.Text = g_RegData.EvacuationAxis(0)
        Remote_txtEvacuationAxis2.Text = g_RegData.EvacuationAxis(1)
        Remote_txtEvacuationAxis3.Text = g_RegData.EvacuationAxis(2)
        Remote_txtEvacuationAxis4.Text = g_RegData.EvacuationAxis(3)
        Remote_txtEvacuationAxis5.Text = g_RegData.EvacuationAxis(4)
        Remote_txtEvacuationAxis6.Text = g_RegData.EvacuationAxis(5)
        ' 2016.10.19: 耐避行動の設定値を保持(無操作30分タイマー)
        Me.m_txtBoxValues(Me.Remote_txtEvacuationAxis1.Name) = Me.Remote_txtEvacuationAxis1.Text
        Me.m_txtBoxValues(Me.Remote_txtEvacuationAxis2.Name) = Me.Remote_txtEvacuationAxis2.Text
        Me.m_txtBoxValues(Me.Remote_txtEvacuationAxis3.Name) = Me.Remote_txtEvacuationAxis3.Text
        Me.m_txtBoxValues(Me.Remote_txtEvacuationAxis4.Name) = Me.Remote_txtEvacuationAxis4.Text
        Me.m_txtBoxValues(Me.Remote_txtEvacuationAxis5.Name) = Me.Remote_txtEvacuationAxis5.Text
        Me.m_txtBoxValues(Me.Remote_txtEvacuationAxis6.Name) = Me.Remote_txtEvacuationAxis6.Text
        ' 2016.10.22: 耐避行動の動作軸設定値のカーソル初期位置
        Me.m_txtBoxSelectionStart(Me.Remote_txtEvacuationAxis1.Name) = 0
        Me.m_txtBoxSelectionStart(Me.Remote_txtEvacuationAxis2.Name) = 0
        Me.m_txtBoxSelectionStart(Me.Remote_txtEvacuationAxis3.Name) = 0
        Me.m_txtBoxSelectionStart(Me.Remote_txtEvacuationAxis4.Name) = 0
        Me.m_txtBoxSelectionStart(Me.Remote_txtEvacuationAxis5.Name) = 0
        Me.m_txtBoxSelectionStart(Me.Remote_txtEvacuationAxis6.Name) = 0

        Remote_txtRemoteControllerPath.Text = g_RegData.RemoteControllerPath
        ' The controller path text is recorded under its control Name in the same way as the axis
        ' values.
        Me.m_txtBoxValues(Me.Remote_txtRemoteControllerPath.Name) = Me.Remote_txtRemoteControllerPath.Text

        '2016.10.12: リモート対応関連　END

        '特異点確認
        '================
        _lblSingValNum_0.Value = g_RegData.Singularity(0)
        _lblSingValNum_1.Value = g_RegData.Singularity(1)

        'ツール判別設定
        If g_RegData.ToolAutoChange = CStr(True) Then
            chkToolAutoChange.CheckState = CheckState.Checked
        Else
            chkToolAutoChange.CheckState = CheckState.Unchecked
        End If

    End Sub

    'ソフトリミットの設定をレジストリから取得
    '===============================================================================
    Private Sub SetRegSoftLimit(ByVal Index As Integer, ByVal Chk As CheckState)
        Dim ctrls() As Control
        Dim chkBox As CheckBox

        ' Controls.Find with True also searches nested containers; a name that is not found is
        ' skipped with no error.
        Dim ctrlName As String = "_chkLmt_" & Index.ToString
        ctrls = Controls.Find(ctrlName, True)
        If ctrls.Length > 0 Then
            chkBox = DirectCast(ctrls(0), CheckBox)
            ' The CheckState is assigned to a Boolean through Option Strict Off: Checked (1)
            ' becomes True and Unchecked (0) becomes False.
            chkBox.Checked = Chk
        End If
        ' Row Index uses text box 2*Index for the minimum and 2*Index+1 for the maximum; for
        ' example, row 5 uses _txtLmt_10 and _txtLmt_11.
        Dim pos As Integer = Index * 2
        ctrlName = "_txtLmt_" & (pos).ToString
        ctrls = Controls.Find(ctrlName, True)
        If ctrls.Length > 0 Then
            ' Decimal.Parse throws if the stored value is not numeric. A parsed value is shown
            ' with two decimals, so "12.5" becomes "12.50".
            ctrls(0).Text = (Decimal.Parse(g_RegData.SoftlimitMin(Index))).ToString("0.00")
        End If

        ctrlName = "_txtLmt_" & (pos + 1).ToString
        ctrls = Controls.Find(ctrlName, True)
        If ctrls.Length > 0 Then
            ctrls(0).Text = (Decimal.Parse(g_RegData.SoftlimitMax(Index))).ToString("0.00")
        End If
    End Sub
    Private Sub SetRegTrans()
        For i As Integer = 0 To 3
            ' The receive and send flags are not at index i of RobotConnect. Their positions come
            ' from m_RegNoRecvPosition and m_RegNoSendPosition, and each flag becomes 1 or 0.
            m_ConnectSettings(i).RecvCheck = If(g_RegData.RobotConnect(m_RegNoRecvPosition(i)) = CStr(True), 1, 0)
            m_ConnectSettings(i).ComPort = g_RegData.RobotComPort(i)
            m_ConnectSettings(i).SendCheck = If(g_RegData.RobotConnect(m_RegNoSendPosition(i)) = CStr(True), 1, 0)
            m_ConnectSettings(i).IpAddress = g_RegData.RobotIPAddr(i)
            m_ConnectSettings(i).UdpPortNo = g_RegData.UdpPort(i)
            m_ConnectSettings(i).RobotPortNo = g_RegData.RobotPort(i)
            m_ConnectSettings(i).CommMethod = g_RegData.RobotRecvCommType(i)
            ' This runs after every field of the panel is set, so enabling reflects the new
            ' values.
            m_ConnectSettings(i).SetControlsEnable()
        Next i
    End Sub

    'フォームアンロード
    '==================================
    Private Sub frmSetting_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Dim retval As Short

        ' Focus may still be inside a connection panel whose edit has not yet been applied.
        ' Applying it here catches a bad value before the window closes.
        Dim selectedControl = TryCast(Me.ActiveControl, ConnectSettings)
        Dim IsInputError = False
        If selectedControl IsNot Nothing Then
            If Not selectedControl.ApplyActiveControlSetting Then
                IsInputError = True
            End If
        End If

        For i As Integer = 0 To m_txtSoftLimit.Length - 1 Step 1
            ' Only the focused soft-limit box can hold an unapplied edit. A non-numeric entry is
            ' fully selected for retyping; a numeric one is cleared of its edit flag and committed
            ' with setLmt.
            If Me.ActiveControl Is m_txtSoftLimit(i) Then
                If Not IsNumeric(m_txtSoftLimit(i).Text) Then
                    m_txtSoftLimit(i).SelectionStart = 0
                    m_txtSoftLimit(i).SelectionLength = m_txtSoftLimit(i).Text.Length
                    IsInputError = True
                Else
                    m_EditLmt(i) = False
                    setLmt(i)
                End If
                Exit For
            End If
        Next

        Dim IsCommError As Boolean = False
        For i As Integer = 0 To 3
            If Me.m_ConnectSettings(i).IsError Then
                IsCommError = True
            End If
        Next
        ' Any input or connection error cancels the close, so the form stays open with the bad
        ' value in place.
        If IsInputError OrElse IsCommError Then
            frmMsgBox.Instance.Disp(My.Resources.ResourceManager.GetString("str9003"), MsgBoxStyle.Exclamation, "", False)
            e.Cancel = True
        Else
            ' A visible, enabled OK button means changes are unsaved. OK is disabled whether the
            ' user says Yes or No, so the prompt does not return.
            If Me.cmdOK.Visible And Me.cmdOK.Enabled Then
                retval = frmMsgBox.Instance.Disp(My.Resources.str8110, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "", False)

                If retval = vbYes Then
                    Call saveFile("")
                End If
                Me.cmdOK.Enabled = False
            End If

            ' When connection settings changed and the panel window is shown, the panel is closed
            ' and reopened under the same owner so it picks up the new settings.
            If Me.m_bIsChangeComm And g_DispCtrl.m_Pannel Then
                Dim hOwner = frmPannel.Instance.Owner

                frmPannel.Instance.Close()
                frmPannel.Instance.Show(hOwner)
                frmPannel.Instance.CheckGetMode()
            End If
            ' Clearing this flag makes the reset buttons ignore clicks until the setting mode is
            ' entered again.
            g_DispCtrl.m_Setting = False
        End If
    End Sub

    'リセットボタンクリック
    '==================================
    Private Sub cmdInit_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _cmdInit_6.Click, _cmdInit_3.Click, _cmdInit_5.Click, _cmdInit_2.Click, _cmdInit_1.Click, _cmdInit_0.Click, _cmdInit_7.Click, _cmdInit2_6.Click
        Dim retval As Short
        ' Resets are ignored unless the setting mode flag is set; FormClosing clears it.
        If Not g_DispCtrl.m_Setting Then Exit Sub
        ' Items 0, 6 and 8 reset connection-related settings, so their connection error flags must
        ' be cleared afterwards.
        Dim bIsConnectInit = False
        Dim iItem As Short = 0
        If eventSender Is _cmdInit_0 Then
            iItem = 0
            bIsConnectInit = True
        ElseIf eventSender Is _cmdInit_1 Then
            iItem = 1    'ソフトリミット
        ElseIf eventSender Is _cmdInit_2 Then
            iItem = 2  'スピード
        ElseIf eventSender Is _cmdInit_3 Then
            iItem = 3   '送受信
        ElseIf eventSender Is _cmdInit_5 Then
            iItem = 5 '表示
        ElseIf eventSender Is _cmdInit_6 Then
            iItem = 6
            bIsConnectInit = True
        ElseIf eventSender Is _cmdInit_7 Then
            iItem = 7                 'ツール判別
        ElseIf eventSender Is _cmdInit2_6 Then
            ' _cmdInit2_6 resets item 8, not item 6 like _cmdInit_6.
            iItem = 8
            bIsConnectInit = True
        End If

        ' Item 0 needs explicit confirmation first; answering No returns without changing
        ' anything.
        If iItem = 0 Then
            retval = frmMsgBox.Instance.Disp(My.Resources.str8400, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "", False)
            If retval = vbYes Then
                Dim tmp As Short = 0
                Call InitializeReg(tmp)
            Else
                Exit Sub
            End If
        Else
            Call InitializeReg(iItem)
        End If
        ' The reset values are shown at once, and OK is enabled because the shown settings now
        ' differ from the saved file.
        Call DisplayReg()
        Me.cmdOK.Enabled = True
        If bIsConnectInit Then
            For i As Integer = 0 To 3
                ' The error flags are cleared only after DisplayReg has put fresh values into the
                ' panels, so stale errors do not block OK or closing.
                Me.m_ConnectSettings(i).IsError = False
            Next
        End If

    End Sub

    'OKボタンクリック
    '==================================
    Private Sub cmdOK_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdOK.Click
        Dim retval As Short
        On Error GoTo ErrHandler

        ' Saving is refused while any of the four connection panels reports an error.
        For i As Integer = 0 To 3
            If Me.m_ConnectSettings(i).IsError Then
                frmMsgBox.Instance.Disp(My.Resources.ResourceManager.GetString("str9003"), MsgBoxStyle.Exclamation, "", False)
                Exit Sub
            End If
        Next

        retval = frmMsgBox.Instance.Disp(My.Resources.str8111, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "", False)

        If retval = vbYes Then
            'ファイル保存
            Call saveFile("")
            ' OK is disabled only after a confirmed save; answering No leaves the edits marked
            ' unsaved.
            Me.cmdOK.Enabled = False
        End If
        Exit Sub

ErrHandler:
        ' Any runtime error in the handler, such as a failed write, is shown in a message box and
        ' then cleared instead of propagating.
        If Err.Number Then
            frmMsgBox.Instance.Disp(Err.Description, MsgBoxStyle.Critical, "", False)
            Err.Clear()
        End If
    End Sub

    'レジストリデータをファイル保存
    '==================================
    Public Sub saveFile(ByRef dstPath As String)

        ' An empty path writes the working copy TMP\model1.INI under the application folder and
        ' sets g_ModelPath.bEdit. An explicit path writes only that file and leaves the flag
        ' alone.
        If dstPath = "" Then
            Call g_RegData.WriteRobotReg(My.Application.Info.DirectoryPath + "\TMP\model1.INI")
            g_ModelPath.bEdit = True
        Else
            g_RegData.WriteRobotReg(dstPath)
        End If
        '部品情報を反映
        Call frmView.Instance.setExtLimit()

    End Sub

    'キャンセルボタンクリック
    '==================================
    Private Sub cmdCancel_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdCancel.Click
        ' Closing goes through frmSetting_FormClosing, so Cancel still validates input and offers
        ' to save pending changes.
        Me.Close()
    End Sub

    'メニュー　内部処理
    '==================================
    Public Sub mnSubFile_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles _mnSubFile_0.Click, _mnSubFile_1.Click, _mnSubFile_2.Click, _mnSubFile_3.Click, _mnSubFile_4.Click, _mnSubFile_5.Click, _mnSubFile_6.Click, _mnSubFile_7.Click
        ' The menu index is the number after the name prefix; for example, "_mnSubFile_3" yields
        ' 3. A name without a numeric suffix makes Short.Parse throw.
        Dim index As Short = Short.Parse(DirectCast(eventSender, ToolStripMenuItem).Name.Substring("_mnSubFile_".Length))

        Dim action As Short
        On Error GoTo ErrHandler
        Select Case index
            Case 0
                With cdlSettingOpen
                    .CheckFileExists = True
                    .CheckPathExists = True
                    .Filter = "(*.INI)|*.INI"
                    action = .ShowDialog()

                    ' ShowDialog returns 2 (DialogResult.Cancel) when the user cancels, which ends
                    ' the handler with nothing loaded.
                    If action = 2 Then Exit Sub
                    ' A file that cannot be read goes to ErrHandler before DisplayReg is reached.
                    g_RegData.ReadRobotReg(.FileName)
                    ' Loading a file redisplays its values but does not enable OK.
                    Call DisplayReg()
                End With
            Case 1
            Case 2
                Call saveFile("")
                ' This matches the OK button flow but skips its confirmation and connection error
                ' check.
                Me.cmdOK.Enabled = False
            Case 3
                With cdlSettingSave
                    ' Save As starts at the working-copy path. Choosing another file writes only
                    ' there, so bEdit is not set.
                    .FileName = My.Application.Info.DirectoryPath & "\TMP\model1.INI"
                    .OverwritePrompt = True
                    .Filter = "(*.INI)|*.INI"
                    action = .ShowDialog()

                    If action = 2 Then Exit Sub
                    Call saveFile(.FileName)
                End With
            Case 4
            Case 5
                ' Item 5 writes every setting to defbridavel.ini in the application folder, but
                ' only after confirmation.
                action = frmMsgBox.Instance.Disp(My.Resources.str8112, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "", False)
                If action = vbYes Then
                    g_RegData.WriteAllReg(My.Application.Info.DirectoryPath & "\defbridavel.ini")
                End If
            Case 6
            Case 7
                ' This closes through FormClosing, the same path as the Cancel button.
                Me.Close()
        End Select
        Exit Sub

ErrHandler:
        ' Any runtime error in the menu actions is shown in a message box and then cleared.
        If Err.Number Then
            frmMsgBox.Instance.Disp(Err.Description, MsgBoxStyle.Critical, "", False)
            Err.Clear()
        End If
    End Sub

End Class
