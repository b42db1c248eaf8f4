' Keeps the info form's read-outs in step with the scene and the shared robot state. Numbered
' designer controls are first gathered into index arrays, and every method that loops over a
' control array relies on that having run. ClearData empties and disables everything, and the Disp
' methods then write values and enable only the parts that have data: joints, torch, cursor and
' mouse coordinates, and axis positions. m_MouseFix, toggled by AltMouseFix, freezes and recolors
' the cursor and mouse boxes. m_JointVec, m_TorchVec and m_RobotVec keep the vectors last passed
' in, and m_EditAxis shields axis boxes that are being edited from live updates.
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry

Partial Friend Class frmInfo
    Inherits System.Windows.Forms.Form

#Region "Functions - Public"
    ''' <summary>
    ''' Binds each numbered designer control to the array slot matching its name suffix, so the
    ''' other methods can address controls by index. The Disp and Clear loops assume these ranges,
    ''' for example txtCursor 0 to 11 and txtAxis 0 to 14. A control added to the designer must be
    ''' placed here at the same index, or a loop will reach a slot holding no control.
    ''' </summary>
    Private Sub CreateControlArrays()
        '========================================================================Form Control Arrays -- BEGIN
        chkPosture(0) = _chkPosture_0
        chkPosture(1) = _chkPosture_1
        chkPosture(2) = _chkPosture_2
        cmdInit(0) = _cmdInit_0
        cmdInit(1) = _cmdInit_1
        fraInfo(0) = _fraInfo_0
        fraInfo(1) = _fraInfo_1
        fraInfo(2) = _fraInfo_2
        fraInfo(3) = _fraInfo_3
        fraInfo(4) = _fraInfo_4
        fraInfo(5) = _fraInfo_5
        fraInfo(6) = _fraInfo_6
        fraInfo(7) = _fraInfo_7
        fraInfo(8) = _fraInfo_8
        fraInfo(9) = _fraInfo_9
        fraInfo(10) = _fraInfo_10
        fraInfo(11) = _fraInfo_11
        fraTab(0) = _fraTab_0
        fraTab(1) = _fraTab_1
        fraTab(2) = _fraTab_2
        fraTab(3) = _fraTab_3
        fraTab(4) = _fraTab_4
        lblSngl(0) = _lblSngl_0
        lblSngl(1) = _lblSngl_1
        lblPosture(0) = _lblPosture_0
        lblPosture(1) = _lblPosture_1
        lblPosture(2) = _lblPosture_2
        lblPosture(3) = _lblPosture_3
        lblPosture(4) = _lblPosture_4
        lblPosture(5) = _lblPosture_5
        lblPosture(6) = _lblPosture_6
        lblTorch(0) = _lblTorch_0
        lblTorch(1) = _lblTorch_1
        lblTorch(2) = _lblTorch_2
        lblTorch(3) = _lblTorch_3
        lblTorch(4) = _lblTorch_4
        mnSubSearch(0) = _mnSubSearch_0
        mnSubSearch(1) = _mnSubSearch_1
        mnSubSearch(2) = _mnSubSearch_2
        mnSubSearch(3) = _mnSubSearch_3
        mnSubSearch(4) = _mnSubSearch_4
        mnSubSearch(5) = _mnSubSearch_5
        mnSubSearch(6) = _mnSubSearch_6
        mnSubSearch(7) = _mnSubSearch_7
        mnSubSearch(8) = _mnSubSearch_8
        mnSubSearch(9) = _mnSubSearch_9
        mnSubSearch(10) = _mnSubSearch_10
        mnSubSearch(11) = _mnSubSearch_11
        mnSubSearch(12) = _mnSubSearch_12
        mnSubSearch(13) = _mnSubSearch_13
        ' The three robot option groups share index meaning: ClearData enables slot n of all three
        ' from one flag and checks the same slot, g_CommRobot, in each group.
        optRAxis(0) = _optRAxis_0
        optRAxis(1) = _optRAxis_1
        optRAxis(2) = _optRAxis_2
        optRAxis(3) = _optRAxis_3
        optRCrdnt(0) = _optRCrdnt_0
        optRCrdnt(1) = _optRCrdnt_1
        optRCrdnt(2) = _optRCrdnt_2
        optRCrdnt(3) = _optRCrdnt_3
        optRobot(0) = _optRobot_0
        optRobot(1) = _optRobot_1
        optRobot(2) = _optRobot_2
        optRobot(3) = _optRobot_3
        optSpeed1(0) = _optSpeed1_0
        optSpeed1(1) = _optSpeed1_1
        optSpeed1(2) = _optSpeed1_2
        optSpeed2(0) = _optSpeed2_0
        optSpeed2(1) = _optSpeed2_1
        optSpeed2(2) = _optSpeed2_2
        optSpeed3(0) = _optSpeed3_0
        optSpeed3(1) = _optSpeed3_1
        optSpeed3(2) = _optSpeed3_2
        optSpeed4(0) = _optSpeed4_0
        optSpeed4(1) = _optSpeed4_1
        optSpeed4(2) = _optSpeed4_2
        ' DispAxis feeds txtAxis slots 0 to 8 from robot axes and 9 to 14 from positioner axes.
        ' The left and right buttons beside each box are not in an array and are reached by name.
        txtAxis(0) = _txtAxis_0
        txtAxis(1) = _txtAxis_1
        txtAxis(2) = _txtAxis_2
        txtAxis(3) = _txtAxis_3
        txtAxis(4) = _txtAxis_4
        txtAxis(5) = _txtAxis_5
        txtAxis(6) = _txtAxis_6
        txtAxis(7) = _txtAxis_7
        txtAxis(8) = _txtAxis_8
        txtAxis(9) = _txtAxis_9
        txtAxis(10) = _txtAxis_10
        txtAxis(11) = _txtAxis_11
        txtAxis(12) = _txtAxis_12
        txtAxis(13) = _txtAxis_13
        txtAxis(14) = _txtAxis_14
        txtCrdnt(0) = _txtCrdnt_0
        txtCrdnt(1) = _txtCrdnt_1
        txtCrdnt(2) = _txtCrdnt_2
        txtCrdnt(3) = _txtCrdnt_3
        txtCrdnt(4) = _txtCrdnt_4
        txtCrdnt(5) = _txtCrdnt_5
        txtCrdnt(6) = _txtCrdnt_6
        txtCrdnt(7) = _txtCrdnt_7
        txtCrdnt(8) = _txtCrdnt_8
        txtCrdnt(9) = _txtCrdnt_9
        txtCrdnt(10) = _txtCrdnt_10
        txtCrdnt(11) = _txtCrdnt_11
        txtCrdnt(12) = _txtCrdnt_12
        txtCrdnt(13) = _txtCrdnt_13
        txtCrdnt(14) = _txtCrdnt_14
        txtCrdnt(15) = _txtCrdnt_15
        txtCrdnt(16) = _txtCrdnt_16
        txtCrdnt(17) = _txtCrdnt_17
        txtCrdnt(18) = _txtCrdnt_18
        txtCrdnt(19) = _txtCrdnt_19
        txtCrdnt(20) = _txtCrdnt_20
        ' txtCursor holds two groups of six: slots 0 to 5 for sel = 1 and 6 to 11 otherwise.
        ' DispMouse1 fills each group in the order l, lxy, angle, X, Y, z.
        txtCursor(0) = _txtCursor_0
        txtCursor(1) = _txtCursor_1
        txtCursor(2) = _txtCursor_2
        txtCursor(3) = _txtCursor_3
        txtCursor(4) = _txtCursor_4
        txtCursor(5) = _txtCursor_5
        txtCursor(6) = _txtCursor_6
        txtCursor(7) = _txtCursor_7
        txtCursor(8) = _txtCursor_8
        txtCursor(9) = _txtCursor_9
        txtCursor(10) = _txtCursor_10
        txtCursor(11) = _txtCursor_11
        txtDev(0) = _txtDev_0
        txtDev(1) = _txtDev_1
        txtDev(2) = _txtDev_2
        txtDev(3) = _txtDev_3
        txtDev(4) = _txtDev_4
        txtDev(5) = _txtDev_5
        txtDev(6) = _txtDev_6
        txtDev(7) = _txtDev_7
        txtDev(8) = _txtDev_8
        txtDev(9) = _txtDev_9
        txtDev(10) = _txtDev_10
        txtDev(11) = _txtDev_11
        txtDev(12) = _txtDev_12
        txtDev(13) = _txtDev_13
        txtDev(14) = _txtDev_14
        ' txtMouse likewise holds two groups of three (X, Y, z), which DispMouse2 splits at index
        ' 3.
        txtMouse(0) = _txtMouse_0
        txtMouse(1) = _txtMouse_1
        txtMouse(2) = _txtMouse_2
        txtMouse(3) = _txtMouse_3
        txtMouse(4) = _txtMouse_4
        txtMouse(5) = _txtMouse_5
        ' txtPosture and chkPosture pair up by index. DispJoint changes a txtPosture box's enabled
        ' state only while its check box is checked.
        txtPosture(0) = _txtPosture_0
        txtPosture(1) = _txtPosture_1
        txtPosture(2) = _txtPosture_2
        txtPostureVal(0) = _txtPostureVal_0
        txtPostureVal(1) = _txtPostureVal_1
        txtPostureVal(2) = _txtPostureVal_2
        txtPostureVal(3) = _txtPostureVal_3
        txtSngl(0) = _txtSngl_0
        txtSngl(1) = _txtSngl_1
        txtTorch(0) = _txtTorch_0
        txtTorch(1) = _txtTorch_1
        txtTorchVal(0) = _txtTorchVal_0
        txtTorchVal(1) = _txtTorchVal_1
        txtTorchVal(2) = _txtTorchVal_2
        '========================================================================Form Control Arrays -- END
    End Sub
#End Region

#Region "Read-Only Properties"
    ''' <summary>
    ''' Returns the zero-based SelectedIndex of tabInfo; a TabControl reports -1 when no page is
    ''' selected.
    ''' </summary>
    Public ReadOnly Property infoNo() As Integer
        Get
            infoNo = tabInfo.SelectedIndex
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Flips the freeze flag read by DispMouse1 and DispMouse2. The change shows on the next call
    ''' of each method, which recolors its boxes instead of writing values.
    ''' </summary>
    Public Sub AltMouseFix()
        m_MouseFix = Not m_MouseFix
    End Sub
    ''' <summary>
    ''' Returns every read-out to its empty state: value boxes show "-" and are disabled, posture
    ''' and torch inputs show "0.00", and the step buttons are disabled. The Disp methods later
    ''' enable only what has data, so after this call nothing from earlier data stays enabled. The
    ''' exception is the robot option buttons, which are enabled or disabled from g_DispRobotEnable.
    ''' </summary>
    Public Sub ClearData()
        Dim lSel As Short
        Dim b As Boolean
        ' Both menu selections are set to -1, which lies outside the zero-based range of a menu
        ' item array such as mnSubSearch.
        m_SelMenuSearch = -1
        m_SelMenuWireExt = -1

        '   Clear axis name and value.
        For lSel = 0 To 14
            txtAxis(lSel).Text = "-"
            txtAxis(lSel).Enabled = False
        Next

        '   Clear axis key pad.
        _txtAxisBtnL_0.Enabled = False
        ' The step buttons beside each axis box are separate controls, so each pair is disabled by
        ' name rather than in the loop above.
        _txtAxisBtnR_0.Enabled = False
        _txtAxisBtnL_1.Enabled = False
        _txtAxisBtnR_1.Enabled = False
        _txtAxisBtnL_2.Enabled = False
        _txtAxisBtnR_2.Enabled = False
        _txtAxisBtnL_3.Enabled = False
        _txtAxisBtnR_3.Enabled = False
        _txtAxisBtnL_4.Enabled = False
        _txtAxisBtnR_4.Enabled = False
        _txtAxisBtnL_5.Enabled = False
        _txtAxisBtnR_5.Enabled = False
        _txtAxisBtnL_6.Enabled = False
        _txtAxisBtnR_6.Enabled = False
        _txtAxisBtnL_7.Enabled = False
        _txtAxisBtnR_7.Enabled = False
        _txtAxisBtnL_8.Enabled = False
        _txtAxisBtnR_8.Enabled = False
        _txtAxisBtnL_9.Enabled = False
        _txtAxisBtnR_9.Enabled = False
        _txtAxisBtnL_10.Enabled = False
        _txtAxisBtnR_10.Enabled = False
        _txtAxisBtnL_11.Enabled = False
        _txtAxisBtnR_11.Enabled = False
        _txtAxisBtnL_12.Enabled = False
        _txtAxisBtnR_12.Enabled = False
        _txtAxisBtnL_13.Enabled = False
        _txtAxisBtnR_13.Enabled = False
        _txtAxisBtnL_14.Enabled = False
        _txtAxisBtnR_14.Enabled = False

        '   Clear mouse coordination name and value.
        For lSel = 0 To 5
            txtMouse(lSel).Text = "-"
            txtMouse(lSel).Enabled = False
        Next 'lSel

        '   Clear cursor name and value.
        For lSel = 0 To 11
            txtCursor(lSel).Text = "-"
            txtCursor(lSel).Enabled = False
        Next 'lSel

        '   Clear device name and value.
        For lSel = 0 To 14
            txtDev(lSel).Text = "-"
            txtDev(lSel).Enabled = False
        Next 'lSel

        '   Clear device key pad.
        _txtDevBtnL_0.Enabled = False
        _txtDevBtnR_0.Enabled = False
        _txtDevBtnL_1.Enabled = False
        _txtDevBtnR_1.Enabled = False
        _txtDevBtnL_2.Enabled = False
        _txtDevBtnR_2.Enabled = False
        _txtDevBtnL_3.Enabled = False
        _txtDevBtnR_3.Enabled = False
        _txtDevBtnL_4.Enabled = False
        _txtDevBtnR_4.Enabled = False
        _txtDevBtnL_5.Enabled = False
        _txtDevBtnR_5.Enabled = False
        _txtDevBtnL_6.Enabled = False
        _txtDevBtnR_6.Enabled = False
        _txtDevBtnL_7.Enabled = False
        _txtDevBtnR_7.Enabled = False
        _txtDevBtnL_8.Enabled = False
        _txtDevBtnR_8.Enabled = False
        _txtDevBtnL_9.Enabled = False
        _txtDevBtnR_9.Enabled = False
        _txtDevBtnL_10.Enabled = False
        _txtDevBtnR_10.Enabled = False
        _txtDevBtnL_11.Enabled = False
        _txtDevBtnR_11.Enabled = False
        _txtDevBtnL_12.Enabled = False
        _txtDevBtnR_12.Enabled = False
        _txtDevBtnL_13.Enabled = False
        _txtDevBtnR_13.Enabled = False
        _txtDevBtnL_14.Enabled = False
        _txtDevBtnR_14.Enabled = False

        '   Clear joint value.
        For lSel = 0 To 3
            txtPostureVal(lSel).Text = "-"
            txtPostureVal(lSel).Enabled = False
        Next
        ' Posture inputs reset to 0.00 with their check box checked. In that state DispJoint will
        ' enable the input once its joints become displayable.
        For lSel = 0 To 2
            txtPosture(lSel).Text = "0.00"
            txtPosture(lSel).Enabled = False
            chkPosture(lSel).CheckState = CheckState.Checked
            chkPosture(lSel).Enabled = False
        Next

        '   Clear torch value.
        For lSel = 0 To 2
            txtTorchVal(lSel).Text = "-"
            txtTorchVal(lSel).Enabled = False
        Next

        ' The two torch inputs and their step buttons are not looped because the buttons have no
        ' array.
        _txtTorch_0.Text = "0.00"
        _txtTorch_0.Enabled = False
        _txtTorchBtnL_0.Enabled = False
        _txtTorchBtnR_0.Enabled = False
        _txtTorch_1.Text = "0.00"
        _txtTorch_1.Enabled = False
        _txtTorchBtnL_1.Enabled = False
        _txtTorchBtnR_1.Enabled = False
        chkTorch.Enabled = False

        '   Clear coordination value.
        _txtCrdnt_0.Text = "-"
        ' Only txtCrdnt slots 0 to 8 are reset here, each together with its own step buttons;
        ' slots 9 to 20 of the array are left as they are.
        _txtCrdnt_0.Enabled = False
        _txtCrdntBtnL_0.Enabled = False
        _txtCrdntBtnR_0.Enabled = False
        _txtCrdnt_1.Text = "-"
        _txtCrdnt_1.Enabled = False
        _txtCrdntBtnL_1.Enabled = False
        _txtCrdntBtnR_1.Enabled = False
        _txtCrdnt_2.Text = "-"
        _txtCrdnt_2.Enabled = False
        _txtCrdntBtnL_2.Enabled = False
        _txtCrdntBtnR_2.Enabled = False
        _txtCrdnt_3.Text = "-"
        _txtCrdnt_3.Enabled = False
        _txtCrdntBtnL_3.Enabled = False
        _txtCrdntBtnR_3.Enabled = False
        _txtCrdnt_4.Text = "-"
        _txtCrdnt_4.Enabled = False
        _txtCrdntBtnL_4.Enabled = False
        _txtCrdntBtnR_4.Enabled = False
        _txtCrdnt_5.Text = "-"
        _txtCrdnt_5.Enabled = False
        _txtCrdntBtnL_5.Enabled = False
        _txtCrdntBtnR_5.Enabled = False
        _txtCrdnt_6.Text = "-"
        _txtCrdnt_6.Enabled = False
        _txtCrdntBtnL_6.Enabled = False
        _txtCrdntBtnR_6.Enabled = False
        _txtCrdnt_7.Text = "-"
        _txtCrdnt_7.Enabled = False
        _txtCrdntBtnL_7.Enabled = False
        _txtCrdntBtnR_7.Enabled = False
        _txtCrdnt_8.Text = "-"
        _txtCrdnt_8.Enabled = False
        _txtCrdntBtnL_8.Enabled = False
        _txtCrdntBtnR_8.Enabled = False

        '   Clear single coordination value.
        For lSel = 0 To 1
            txtSngl(lSel).Text = "-"
            txtSngl(lSel).Enabled = False
        Next 'lSel

        ' CBool turns each g_DispRobotEnable entry into a flag. Zero disables, and any other value
        ' enables, the matching option button in all three groups.
        For lSel = 0 To 3
            b = CBool(g_DispRobotEnable(lSel))
            optRobot(lSel).Enabled = b
            optRAxis(lSel).Enabled = b
            optRCrdnt(lSel).Enabled = b
        Next
        ' g_CommRobot is used directly as an index, so it must lie in 0 to 3. Its button is
        ' checked in each group even if the loop above just disabled it.
        optRobot(g_CommRobot).Checked = True
        optRAxis(g_CommRobot).Checked = True
        optRCrdnt(g_CommRobot).Checked = True

        ' These buttons stay disabled until DispJoint or DispTorch finds something for them to act
        ' on.
        cmdAngle.Enabled = False
        cmdTorch.Enabled = False
        cmdDelJMark.Enabled = False

    End Sub
    ''' <summary>
    ''' Refreshes the joint panel from four display flags and angles, keeps the direction vectors,
    ''' and enables the posture inputs and buttons from two derived flags. bDisp and ang need at
    ''' least four elements, nml three and bMark two; all are only read. cmdAngle follows the second
    ''' flag only while chkPosture(1) is checked; otherwise it keeps its state, for example disabled
    ''' from ClearData.
    ''' </summary>
    Public Sub DispJoint(ByRef bMark() As Boolean, ByRef bDisp() As Boolean, ByRef ang() As Single, ByRef nml() As Vector3D)
        Dim lSel As Short
        Dim b() As Boolean = New Boolean(1) {}

        '   Change the displayable joint.
        For lSel = 0 To 3
            If bDisp(lSel) Then
                lblPosture(lSel).Enabled = True
                ' The Single is written as text first, and formatTextVal is then handed the box to
                ' format that text.
                txtPostureVal(lSel).Text = ang(lSel)
                formatTextVal(2, txtPostureVal(lSel))
                txtPostureVal(lSel).Enabled = True
            Else
                lblPosture(lSel).Enabled = False
                txtPostureVal(lSel).Text = "-"
                txtPostureVal(lSel).Enabled = False
            End If
        Next

        '   Backup the direction vector.
        For lSel = 0 To 2
            ' All three vectors are stored on every call, whether or not the joints are displayed,
            ' so m_JointVec holds the vectors from the latest call.
            m_JointVec(lSel) = nml(lSel)
        Next 'lSel

        '   Test if the high boom point the low boom point and the maa point is displayable.
        If bDisp(0) And (Not bDisp(1) Or Not bDisp(2)) Then
            ' b(0) is True when joint 0 is shown but joints 1 and 2 are not both shown. For
            ' example, bDisp True, True, False gives b(0) = True and b(1) = False, so only the
            ' first posture row becomes active.
            b(0) = True
        Else
            b(0) = False
        End If

        '   Change the current boom joint if the high boom point the low boom point and the maa point disappeared.
        lblPosture(4).Enabled = b(0)
        ' The input follows b(0) only while its check box is checked; if unchecked, the box keeps
        ' its previous enabled state. BackColor is restored to the default window colour when the
        ' row goes inactive.
        If chkPosture(0).CheckState = CheckState.Checked Then txtPosture(0).Enabled = b(0)
        If Not b(0) Then txtPosture(0).BackColor = System.Drawing.SystemColors.Window
        chkPosture(0).Enabled = b(0)

        '   Test if the low boom point, the maa point and the wristcenter point is disappeared.
        If bDisp(1) And bDisp(2) Then
            ' b(1) needs both joint 1 and joint 2 shown. It drives posture rows 1 and 2 together
            ' with labels 5 and 6.
            b(1) = True
        Else
            b(1) = False
        End If

        '   Change the joint arm and joint cable if the low boom point, the maa point and the wristcenter point is disappeared.
        For lSel = 1 To 2
            lblPosture(lSel + 4).Enabled = b(1)
            If chkPosture(lSel).CheckState = CheckState.Checked Then txtPosture(lSel).Enabled = b(1)
            If Not b(1) Then
                txtPosture(lSel).BackColor = System.Drawing.SystemColors.Window
            End If
            chkPosture(lSel).Enabled = b(1)
        Next

        '   Enable the [Angle] button.
        If chkPosture(1).CheckState = CheckState.Checked Then cmdAngle.Enabled = b(1)

        '   Enable the [P] button.
        If b(0) Or b(1) Then
            b(0) = True
        Else
            b(0) = False
        End If
        ' b(0) was reused just above to hold whether either posture group is active, so cmdPosture
        ' is enabled if either group is; from there on b(0) no longer holds the first-row result.
        cmdPosture.Enabled = b(0)

        '   Enable the [Del] button.
        If bMark(0) Or bMark(1) Then
            ' The delete button depends only on the first two mark flags, not on whether the
            ' joints are displayed.
            cmdDelJMark.Enabled = True
        Else
            cmdDelJMark.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Shows or hides the three torch angles and the two torch inputs together, driven by one flag;
    ''' ang, vec and noa need at least three elements. When shown, the vectors are copied into
    ''' m_TorchVec and m_RobotVec. When hidden, those arrays are left alone and keep the vectors
    ''' from the last shown call. Unlike DispJoint, the inputs are enabled without regard to the
    ''' state of chkTorch.
    ''' </summary>
    Public Sub DispTorch(ByRef bDisp As Boolean, ByRef ang() As Single, ByRef vec() As Vector3D, ByRef noa() As Vector3D)
        Dim lSel As Short

        '   Change the displayable torch.
        For lSel = 0 To 2
            If bDisp Then
                lblTorch(lSel).Enabled = True
                txtTorchVal(lSel).Text = ang(lSel)
                formatTextVal(2, txtTorchVal(lSel))
                txtTorchVal(lSel).Enabled = True

                m_TorchVec(lSel) = vec(lSel)
                m_RobotVec(lSel) = noa(lSel)
            Else
                lblTorch(lSel).Enabled = False
                txtTorchVal(lSel).Text = "-"
                txtTorchVal(lSel).Enabled = False
            End If
        Next 'lSel
        ' Labels 3 and 4 belong to the two torch inputs. chkTorch is set on both passes and ends
        ' equal to bDisp.
        For lSel = 0 To 1
            lblTorch(lSel + 3).Enabled = bDisp
            chkTorch.Enabled = bDisp
        Next 'lSel
        _txtTorch_0.Enabled = bDisp
        _txtTorchBtnL_0.Enabled = bDisp
        _txtTorchBtnR_0.Enabled = bDisp
        _txtTorch_1.Enabled = bDisp
        _txtTorchBtnL_1.Enabled = bDisp
        _txtTorchBtnR_1.Enabled = bDisp
        ' BackColor is reset only when hiding, returning both inputs to the default window colour.
        If Not bDisp Then
            _txtTorch_0.BackColor = System.Drawing.SystemColors.Window
            _txtTorch_1.BackColor = System.Drawing.SystemColors.Window
        End If

        '   Enable the [Torch] button.
        cmdTorch.Enabled = bDisp
    End Sub
    ''' <summary>
    ''' Writes one group of six cursor values unless the read-out is frozen. The Static dk remembers
    ''' the m_MouseFix value seen on the last call. When the flag has changed, this call only
    ''' recolors all twelve boxes (FromOle(255) is red, 0 is black), records the new value, and
    ''' drops the values passed in. While frozen, later calls exit at once and the boxes keep their
    ''' last text.
    ''' </summary>
    Public Sub DispMouse1(ByVal sel As Short, bDisp As Boolean, ByVal X As Single, ByVal Y As Single, ByVal z As Single, ByRef l As Single, ByRef lxy As Single, ByRef angle As Single)
        Static dk As Boolean
        Dim lSel, lStart, lEnd As Short
        Dim bActive As Boolean

        If dk <> m_MouseFix Then
            Dim col As Integer
            If m_MouseFix Then col = 255 Else col = 0
            For lSel = 0 To 11
                txtCursor(lSel).ForeColor = System.Drawing.ColorTranslator.FromOle(col)
            Next 'lSel
            dk = m_MouseFix
        Else
            If m_MouseFix Then Exit Sub
            ' sel = 1 selects slots 0 to 5; any other value, for example 2, selects slots 6 to 11.
            If sel = 1 Then lStart = 0 Else lStart = 6
            If bDisp Then
                ' The Singles are converted to text implicitly. They are formatted in the loop
                ' below only when the group is active, so the "-" placeholders are not passed to
                ' formatTextVal.
                txtCursor(lStart).Text = l
                txtCursor(lStart + 1).Text = lxy
                txtCursor(lStart + 2).Text = angle
                txtCursor(lStart + 3).Text = X
                txtCursor(lStart + 4).Text = Y
                txtCursor(lStart + 5).Text = z
                bActive = True
            Else
                For lSel = lStart To lStart + 5
                    txtCursor(lSel).Text = "-"
                Next 'lSel
                bActive = False
            End If
            For lSel = lStart To lStart + 5
                If bActive Then
                    formatTextVal(2, txtCursor(lSel))
                End If
                txtCursor(lSel).Enabled = bActive
            Next 'lSel
        End If
    End Sub
    ''' <summary>
    ''' Uses the same freeze and recolor scheme as DispMouse1, with its own Static dk, over the six
    ''' txtMouse boxes. sel = 1 writes slots 0 to 2, and any other value writes slots 3 to 5.
    ''' Because each method keeps its own dk, each spends its own first call after AltMouseFix on
    ''' recoloring.
    ''' </summary>
    Public Sub DispMouse2(ByVal sel As Short, bDisp As Boolean, ByVal X As Single, ByVal Y As Single, ByRef z As Single)
        Static dk As Boolean
        Dim lSel, lStart, lEnd As Short
        Dim bActive As Boolean

        If dk <> m_MouseFix Then
            Dim col As Integer
            If m_MouseFix Then col = 255 Else col = 0
            For lSel = 0 To 5
                txtMouse(lSel).ForeColor = System.Drawing.ColorTranslator.FromOle(col)
            Next 'lSel
            dk = m_MouseFix
        Else
            If m_MouseFix Then Exit Sub
            If sel = 1 Then lStart = 0 Else lStart = 3
            If bDisp Then
                txtMouse(lStart).Text = X
                txtMouse(lStart + 1).Text = Y
                txtMouse(lStart + 2).Text = z
                bActive = True
            Else
                For lSel = lStart To lStart + 2
                    txtMouse(lSel).Text = "-"
                Next 'lSel
                bActive = False
            End If
            For lSel = lStart To lStart + 2
                If bActive Then
                    formatTextVal(2, txtMouse(lSel))
                End If
                txtMouse(lSel).Enabled = bActive
            Next 'lSel
        End If
    End Sub
    ''' <summary>
    ''' Stores fps in m_FrameRate and refreshes the fifteen axis boxes for the robot chosen by
    ''' g_CommRobot. Slots 0 to 8 read robot axes, and slots 9 to 14 read positioner axes 0 to 5;
    ''' for example, slot 12 shows positioner axis 3. A slot whose axis exists gets its value
    ''' formatted and its box and buttons enabled. Otherwise it shows "-" and all three controls are
    ''' disabled.
    ''' </summary>
    Public Sub DispAxis(ByVal fps As Single)
        Dim lSel As Short
        Dim b As Boolean

        '   Set the display frame rate.
        m_FrameRate = fps

        '   Display the current position of each robot and positioner.
        For lSel = 0 To 14

            ' b starts False on each pass, so a slot with no existing axis falls to the disabled
            ' branch. A slot flagged in m_EditAxis is skipped entirely, so a value being typed is
            ' not overwritten and its buttons keep their state.
            b = False

            '   Display the editable robot and positioner position only.
            If Not m_EditAxis(lSel) Then

                ' Indices above 8 are shifted down by 9 to address the positioner tables for the
                ' same g_CommRobot.
                If lSel <= 8 Then
                    '   Display the current position of each robot and positioner.
                    If g_RobotAttribute(g_CommRobot, lSel).existAxis Then
                        txtAxis(lSel).Text = g_RobotPosition(g_CommRobot, lSel)
                        b = True
                    End If
                Else
                    '   Display the current position of the robot and positioner.
                    If g_PositionerAttribute(g_CommRobot, lSel - 9).existAxis Then
                        txtAxis(lSel).Text = g_PositionerPosition(g_CommRobot, lSel - 9)
                        b = True
                    End If
                End If

                If b Then
                    formatTextVal(2, txtAxis(lSel))
                    txtAxis(lSel).Enabled = True
                    ' The step buttons are separate named controls, hence one Case per slot. A new
                    ' slot needs a Case both here and in the matching block below.
                    Select Case lSel
                        Case 0
                            _txtAxisBtnL_0.Enabled = True
                            _txtAxisBtnR_0.Enabled = True
                        Case 1
                            _txtAxisBtnL_1.Enabled = True
                            _txtAxisBtnR_1.Enabled = True
                        Case 2
                            _txtAxisBtnL_2.Enabled = True
                            _txtAxisBtnR_2.Enabled = True
                        Case 3
                            _txtAxisBtnL_3.Enabled = True
                            _txtAxisBtnR_3.Enabled = True
                        Case 4
                            _txtAxisBtnL_4.Enabled = True
                            _txtAxisBtnR_4.Enabled = True
                        Case 5
                            _txtAxisBtnL_5.Enabled = True
                            _txtAxisBtnR_5.Enabled = True
                        Case 6
                            _txtAxisBtnL_6.Enabled = True
                            _txtAxisBtnR_6.Enabled = True
                        Case 7
                            _txtAxisBtnL_7.Enabled = True
                            _txtAxisBtnR_7.Enabled = True
                        Case 8
                            _txtAxisBtnL_8.Enabled = True
                            _txtAxisBtnR_8.Enabled = True
                        Case 9
                            _txtAxisBtnL_9.Enabled = True
                            _txtAxisBtnR_9.Enabled = True
                        Case 10
                            _txtAxisBtnL_10.Enabled = True
                            _txtAxisBtnR_10.Enabled = True
                        Case 11
                            _txtAxisBtnL_11.Enabled = True
                            _txtAxisBtnR_11.Enabled = True
                        Case 12
                            _txtAxisBtnL_12.Enabled = True
                            _txtAxisBtnR_12.Enabled = True
                        Case 13
                            _txtAxisBtnL_13.Enabled = True
                            _txtAxisBtnR_13.Enabled = True
                        Case 14
                            _txtAxisBtnL_14.Enabled = True
                            _txtAxisBtnR_14.Enabled = True
                    End Select
                Else
                    ' BackColor is reset only on the disabled path, matching how DispJoint and
                    ' DispTorch clear inactive inputs.
                    txtAxis(lSel).BackColor = System.Drawing.SystemColors.Window
                    txtAxis(lSel).Text = "-"
                    txtAxis(lSel).Enabled = False
                    Select Case lSel
                        Case 0
                            _txtAxisBtnL_0.Enabled = False
                            _txtAxisBtnR_0.Enabled = False
                        Case 1
                            _txtAxisBtnL_1.Enabled = False
                            _txtAxisBtnR_1.Enabled = False
                        Case 2
                            _txtAxisBtnL_2.Enabled = False
                            _txtAxisBtnR_2.Enabled = False
                        Case 3
                            _txtAxisBtnL_3.Enabled = False
                            _txtAxisBtnR_3.Enabled = False
                        Case 4
                            _txtAxisBtnL_4.Enabled = False
                            _txtAxisBtnR_4.Enabled = False
                        Case 5
                            _txtAxisBtnL_5.Enabled = False
                            _txtAxisBtnR_5.Enabled = False
                        Case 6
                            _txtAxisBtnL_6.Enabled = False
                            _txtAxisBtnR_6.Enabled = False
                        Case 7
                            _txtAxisBtnL_7.Enabled = False
                            _txtAxisBtnR_7.Enabled = False
                        Case 8
                            _txtAxisBtnL_8.Enabled = False
                            _txtAxisBtnR_8.Enabled = False
                        Case 9
                            _txtAxisBtnL_9.Enabled = False
                            _txtAxisBtnR_9.Enabled = False
                        Case 10
                            _txtAxisBtnL_10.Enabled = False
                            _txtAxisBtnR_10.Enabled = False
                        Case 11
                            _txtAxisBtnL_11.Enabled = False
                            _txtAxisBtnR_11.Enabled = False
                        Case 12
                            _txtAxisBtnL_12.Enabled = False
                            _txtAxisBtnR_12.Enabled = False
                        Case 13
                            _txtAxisBtnL_13.Enabled = False
                            _txtAxisBtnR_13.Enabled = False
                        Case 14
                            _txtAxisBtnL_14.Enabled = False
                            _txtAxisBtnR_14.Enabled = False
                    End Select
                End If
            End If
        Next 'lSel
    End Sub

End Class
