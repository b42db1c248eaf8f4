' Dialog that collects per-axis values for one robot and hands them back through GetData and
' GetAxisFlg. The caller sets SetHeader and SetRbtNo before showing it. Load looks up an axis
' bitmask for that header, and SetNumeric greys out the boxes and check boxes whose bits are
' clear. After that, the check boxes and the two RadioBut buttons switch single boxes on and off,
' and the step radios set the shared m_Inc used as the increment of enabled boxes. On OK,
' Button1_Click copies the enabled boxes into m_Axis with matching m_AxisFlg entries, and the
' window position is restored in Load and saved on closing through ClsMoniPosMgr.
Imports System.Windows.Forms

Public Class FrmMirror

    Private m_RbtNo As Integer
    Private m_Header As String
    ''' <summary>
    ''' Axis bitmask from ClsDefToText.GetAxisInfo; SetNumeric tests 512 for NumUpDown1/2 and 256
    ''' down to 1 for NumUpDown4 to NumUpDown12.
    ''' </summary>
    Private m_AxisUm As Integer
    ''' <summary>
    ''' Fifteen slots, indices 0 to 14; Button1_Click fills 0 and 1 from NumUpDown1/2 and 6 to 14
    ''' from NumUpDown4 to 12, so slots 2 to 5 are not filled from any box.
    ''' </summary>
    Private m_Axis(14) As Double
    ''' <summary>
    ''' Parallel to m_Axis: True marks a slot that was read from an enabled box.
    ''' </summary>
    Private m_AxisFlg(14) As Boolean
    ''' <summary>
    ''' Step copied into the Increment of boxes being enabled; 1.0 until a step radio is chosen.
    ''' </summary>
    Private m_Inc As Double
    Private m_PosApplied As Boolean

    ''' <summary>
    ''' Must be set before the form loads, because Load passes it to GetAxisUm.
    ''' </summary>
    Public WriteOnly Property SetHeader As String
        Set(ByVal value As String)
            m_Header = value
        End Set
    End Property


    ''' <summary>
    ''' Returns the field's array itself, so the caller sees m_Axis as Button1_Click left it;
    ''' meaningful after an OK result.
    ''' </summary>
    Public ReadOnly Property GetData As Double()
        Get
            Return m_Axis
        End Get
    End Property

    Public ReadOnly Property GetAxisFlg As Boolean()
        Get
            Return m_AxisFlg
        End Get
    End Property

    ''' <summary>
    ''' Zero-based robot number: the title shows it plus one (0 gives Rbt1), and it is passed to the
    ''' position calls in Load and FormClosing.
    ''' </summary>
    Public WriteOnly Property SetRbtNo As Integer
        Set(ByVal value As Integer)
            m_RbtNo = value
        End Set
    End Property

    ''' <summary>
    ''' The bitmask is read only after GetAxisUm succeeds, and SetNumeric needs it. On failure,
    ''' setting DialogResult to Cancel ends the dialog before the position is applied, which leaves
    ''' m_PosApplied False.
    ''' </summary>
    Private Sub FrmMirror_Load(sender As Object, e As EventArgs) Handles Me.Load
        SetChar()

        Dim Def As New ClsDefToText
        Dim Ret As Boolean
        Ret = Def.GetAxisUm(m_Header)
        If Not Ret Then
            DialogResult = Windows.Forms.DialogResult.Cancel
            Exit Sub
        End If

        m_AxisUm = Def.GetAxisInfo

        SetNumeric()

        Dim cls As ClsMoniPosMgr = ClsMoniPosMgr.Instance()
        cls.SetMoniPos(Me, m_RbtNo, 0)
        m_PosApplied = True

    End Sub

    Private Sub SetChar()

        Dim title As String = ClsResource.Instance.GetString("FJ_Mirror_01")
        title &= " " & "[" & "Rbt" & (m_RbtNo + 1).ToString & "]"

        Me.Text = title
        Button1.Text = ClsResource.Instance.GetString("FJ_Mirror_02")

        Button2.Text = ClsResource.Instance.GetString("FJ_Mirror_03")

        CheckBoxRbt.Text = ClsResource.Instance.GetString("FJ_Mirror_04")
        RadioBut1.Text = ClsResource.Instance.GetString("FJ_Mirror_05")
        RadioBut2.Text = ClsResource.Instance.GetString("FJ_Mirror_06")

    End Sub

    ''' <summary>
    ''' Locks the boxes whose axes the bitmask lacks: each locked box gets Increment 0 and ReadOnly,
    ''' so neither the arrows nor typing change it.
    ''' </summary>
    Private Sub SetNumeric()

        Dim ctrl As Control = Nothing
        Dim num As NumericUpDown
        Dim ctrlName As String = ""

        Dim chk As CheckBox

        ' Set before RadioBut1.Checked changes below, because that change can raise
        ' AxisRadio_CheckedChanged, which copies m_Inc into NumUpDown1's Increment.
        Me.m_Inc = 1.0

        Dim i As Integer

        ' Bit 512 clear locks NumUpDown1 and NumUpDown2 and unchecks and disables CheckBoxRbt and
        ' both RadioBut controls. Bit 512 set preselects RadioBut1, but both radios stay disabled
        ' until CheckBoxRbt is checked.
        If (Me.m_AxisUm And 512) = 0 Then
            For i = 0 To 1

                ctrlName = "NumUpDown" & (i + 1).ToString
                ' Me.Controls searches only the form's direct children and returns Nothing for a
                ' missing name, which the check below skips.
                ctrl = Me.Controls(ctrlName)
                If Not ctrl Is Nothing Then
                    num = CType(ctrl, NumericUpDown)
                    num.BackColor = Color.DimGray
                    num.Increment = 0
                    num.ReadOnly = True
                End If

                '自動姿勢有効無効
                Me.CheckBoxRbt.Checked = False
                Me.CheckBoxRbt.Enabled = False

                Me.RadioBut1.Checked = False
                Me.RadioBut2.Checked = False
                Me.RadioBut1.Enabled = False
                Me.RadioBut2.Enabled = False

            Next
        Else
            Me.RadioBut1.Checked = True
            Me.RadioBut2.Checked = False
            Me.RadioBut1.Enabled = False
            Me.RadioBut2.Enabled = False

            Me.CheckBoxRbt.Checked = False

        End If

        ' The mask walks 256, 128, ... 1 as i goes from 4 to 12. For example, i = 4 tests 256 for
        ' NumUpDown4 and CheckBox1, and i = 12 tests 1 for NumUpDown12 and CheckBox9.
        Dim AxisMsk As Integer = 256
        For i = 4 To 12

            If (Me.m_AxisUm And AxisMsk) = 0 Then

                ctrlName = "NumUpDown" & (i).ToString
                ctrl = Me.Controls(ctrlName)
                If Not ctrl Is Nothing Then
                    num = CType(ctrl, NumericUpDown)
                    num.BackColor = Color.DimGray
                    num.Increment = 0
                    num.ReadOnly = True
                End If

                ctrlName = "CheckBox" & (i - 3).ToString
                ' Find with True also searches nested containers, unlike Me.Controls.
                Dim ar() As Control = Me.Controls.Find(ctrlName, True)
                If ar.Length > 0 Then
                    chk = CType(ar(0), CheckBox)
                    chk.Checked = False
                    chk.Enabled = False
                End If

            Else

                ' Available axes still start unchecked, so the user opts each one in.
                ctrlName = "CheckBox" & (i - 3).ToString
                Dim ar() As Control = Me.Controls.Find(ctrlName, True)
                If ar.Length > 0 Then
                    chk = CType(ar(0), CheckBox)
                    chk.Checked = False
                End If

            End If

            AxisMsk >>= 1

        Next

    End Sub

    ''' <summary>
    ''' An axis counts only when its box is Enabled; ReadOnly and the grey colour are not consulted
    ''' here.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim ctrl As Control = Nothing
        Dim num As NumericUpDown
        Dim ctrlName As String = ""

        Dim i As Integer

        Dim cmm As New ClsJobEditCmm
        ' Both arrays go through ArrayClear before the loops, which write only the enabled axes.
        cmm.ArrayClear(0.0, m_Axis)
        cmm.ArrayClear(False, m_AxisFlg)

        For i = 0 To 1

            ctrlName = "NumUpDown" & (i + 1).ToString
            ctrl = Me.Controls(ctrlName)
            num = CType(ctrl, NumericUpDown)
            If Not ctrl Is Nothing Then
                If num.Enabled Then
                    ' The Decimal Value is passed through a string into Double.
                    m_Axis(i) = Double.Parse(CStr(num.Value))
                    m_AxisFlg(i) = True
                End If
            End If
        Next

        '直動軸 X:2 Y:3
        '回転軸 R:4 S:5 T:6 U:7 V:8 W:9
        For i = 6 To 14
            ' i - 2 maps m_Axis(6) to NumUpDown4, up to m_Axis(14) to NumUpDown12.
            ctrlName = "NumUpDown" & (i - 2).ToString
            ctrl = Me.Controls(ctrlName)
            num = CType(ctrl, NumericUpDown)

            If Not ctrl Is Nothing Then
                If num.Enabled Then
                    m_Axis(i) = Double.Parse(CStr(num.Value))
                    m_AxisFlg(i) = True
                End If
            End If
        Next

        ' With no enabled box the dialog warns and stays open, and DialogResult is left unset.
        Dim cnt As Integer = 0
        For i = 0 To 14
            If m_AxisFlg(i) Then
                cnt += 1
            End If
        Next

        If cnt = 0 Then
            If cnt = 0 Then
                Dim msg As String = ClsResource.Instance.GetString("FJ_Mirror_07")
                MessageBox.Show(msg, "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Handles NumUpDown1, NumUpDown2 and NumUpDown4 to NumUpDown12, and rewrites the text from
    ''' Value so the displayed text matches Value after focus leaves.
    ''' </summary>
    Private Sub NumUpDown_Leave(sender As Object, e As EventArgs) Handles NumUpDown1.Leave, NumUpDown11.Leave, NumUpDown10.Leave, _
        NumUpDown12.Leave, NumUpDown5.Leave, NumUpDown7.Leave, NumUpDown8.Leave, NumUpDown2.Leave, NumUpDown4.Leave, NumUpDown6.Leave, NumUpDown9.Leave

        Dim c As Control = CType(sender, Control)
        Dim n As NumericUpDown = CType(sender, NumericUpDown)

        c.Text = n.Value.ToString

    End Sub

    ''' <summary>
    ''' Switching the radio raises CheckedChanged for the button being unchecked as well; the early
    ''' exit keeps only the newly checked one. For example, RadioButton3 gives m_Inc = 10.0.
    ''' </summary>
    Private Sub RadioButton_Changed(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged, _
        RadioButton2.CheckedChanged, RadioButton3.CheckedChanged, RadioButton4.CheckedChanged

        Dim rdo(3) As Boolean
        Dim time() As Double = {0.1, 1.0, 10.0, 100.0}

        Dim b As RadioButton = CType(sender, RadioButton)
        If b.Checked = False Then
            Exit Sub
        End If

        rdo(0) = RadioButton1.Checked
        rdo(1) = RadioButton2.Checked
        rdo(2) = RadioButton3.Checked
        rdo(3) = RadioButton4.Checked

        Dim i As Integer
        For i = 0 To 3
            If rdo(i) Then
                m_Inc = time(i)
            End If
        Next

        Dim ctrl As Control = Nothing
        Dim num As NumericUpDown
        Dim ctrlName As String = ""

        ' Looks up NumUpDown1 to NumUpDown15 by name and skips names that are not found.
        For i = 0 To 14

            ctrlName = "NumUpDown" & (i + 1).ToString
            ctrl = Me.Controls(ctrlName)
            num = CType(ctrl, NumericUpDown)
            If Not ctrl Is Nothing Then
                num.Increment = CType(m_Inc, Decimal)
            End If

        Next

    End Sub

    ''' <summary>
    ''' The box to enable follows the raising button's name, not its Checked value. RadioBut1
    ''' enables NumUpDown1 with step m_Inc and disables NumUpDown2 with Increment 0, and RadioBut2
    ''' does the reverse.
    ''' </summary>
    Private Sub AxisRadio_CheckedChanged(sender As Object, e As EventArgs) Handles RadioBut1.CheckedChanged, RadioBut2.CheckedChanged

        Dim selectButtom As RadioButton = CType(sender, RadioButton)
        Dim ctrl As Control = Nothing
        Dim num As NumericUpDown
        Dim ctrlName As String = ""

        Dim rdo(2) As Boolean

        For i = 0 To 1
            ctrlName = "RadioBut" & (i + 1).ToString
            If selectButtom.Name = ctrlName Then
                rdo(i) = True
            Else
                rdo(i) = False
            End If
        Next

        For i = 0 To 1

            ctrlName = "NumUpDown" & (i + 1).ToString
            ctrl = Me.Controls(ctrlName)
            num = CType(ctrl, NumericUpDown)
            If Not ctrl Is Nothing Then
                If rdo(i) Then
                    num.Enabled = True
                    num.Increment = CType(m_Inc, Decimal)
                Else
                    num.Enabled = False
                    num.Increment = 0
                End If
            End If
        Next


    End Sub

    ''' <summary>
    ''' Any single change re-syncs all nine pairs, with CheckBox n driving NumUpDown n+3 (CheckBox1
    ''' to NumUpDown4, CheckBox9 to NumUpDown12). A pair with either control missing is skipped.
    ''' </summary>
    Private Sub ExtAxisCheck_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged, _
        CheckBox2.CheckedChanged, _
        CheckBox2.CheckedChanged, _
        CheckBox3.CheckedChanged, _
        CheckBox4.CheckedChanged, _
        CheckBox5.CheckedChanged, _
        CheckBox6.CheckedChanged, _
        CheckBox7.CheckedChanged, _
        CheckBox8.CheckedChanged, _
        CheckBox9.CheckedChanged

        Dim ctrl As Control = Nothing
        Dim chk As CheckBox
        Dim num As NumericUpDown
        Dim ctrlName As String = ""

        For i = 0 To 8

            ctrlName = "CheckBox" & (i + 1).ToString
            Dim ar() As Control = Me.Controls.Find(ctrlName, True)
            If ar.Length < 1 Then
                Continue For
            End If

            chk = CType(ar(0), CheckBox)

            ctrlName = "NumUpDown" & (i + 4).ToString
            ctrl = Me.Controls(ctrlName)
            If ctrl Is Nothing Then
                Continue For
            End If
            num = CType(ctrl, NumericUpDown)
            If chk.Checked Then
                num.Enabled = True
                num.Increment = CType(m_Inc, Decimal)
            Else
                num.Enabled = False
                num.Increment = 0
            End If
        Next

    End Sub

    ''' <summary>
    ''' Checked unlocks the radios and enables the box for the selected radio; unchecked disables
    ''' the radios and both boxes. Increment is left as it is.
    ''' </summary>
    Private Sub CheckRbt_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxRbt.CheckedChanged

        Dim chk As CheckBox = CType(sender, CheckBox)

        If chk.Checked Then
            '自動姿勢有効
            Me.RadioBut1.Enabled = True
            Me.RadioBut2.Enabled = True
            If Me.RadioBut1.Checked Then
                Me.NumUpDown1.Enabled = True
                Me.NumUpDown2.Enabled = False
            Else
                Me.NumUpDown1.Enabled = False
                Me.NumUpDown2.Enabled = True
            End If
        Else
            '自動姿勢無効
            Me.RadioBut1.Enabled = False
            Me.RadioBut2.Enabled = False
            Me.NumUpDown1.Enabled = False
            Me.NumUpDown2.Enabled = False
        End If
    End Sub

    Private Sub FrmMirror_FormClose(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim cls As ClsMoniPosMgr = ClsMoniPosMgr.Instance()
        ' The position is saved only when Load applied the stored one, so the Cancel set in Load
        ' leaves it untouched.
        If m_PosApplied Then
            ' Uses the same robot number and 0 as the SetMoniPos call in Load.
            cls.SavePosition(Me, m_RbtNo, 0)
        End If

    End Sub
End Class
