''' <summary>
''' A dialog that collects up to fifteen axis values for one robot and returns them through GetData.
''' The caller must set the robot number, title number and header before showing it, because Load
''' uses all three. Load sets the localized texts, asks ClsDefToText for an axis bitmask derived
''' from the header, greys out the inputs that mask excludes, and restores the saved window
''' position. The OK button copies every NumericUpDown value into m_Axis. Closing saves the window
''' position only if Load got far enough to restore it.
''' </summary>
Public Class FrmAxisInput
    Private m_RbtNo As Integer
    Private m_TitleNo As Integer
    Private m_Header As String
    Private m_AxisUm As Integer
    ''' <summary>
    ''' Holds 15 elements: index 0 maps to NumUpDown1 and index 14 to NumUpDown15.
    ''' </summary>
    Private m_Axis(14) As Double
    Private m_CjobComm As New ClsJobEditCmm()
    Private m_PosApplied As Boolean

    Public WriteOnly Property SetTitleNo() As Integer
        Set(ByVal value As Integer)
            m_TitleNo = value
        End Set
    End Property

    Public WriteOnly Property SetHeader() As String
        Set(ByVal value As String)
            m_Header = value
        End Set
    End Property

    Public ReadOnly Property GetData() As Double()
        Get
            Return m_Axis
        End Get
    End Property

    Public WriteOnly Property SetRbtNo() As Integer
        Set(ByVal value As Integer)
            m_RbtNo = value
        End Set
    End Property


    Private Sub FrmAxisInput_Load(
    ByVal sender As System.Object,
    ByVal e As System.EventArgs
    ) Handles MyBase.Load
        Dim Ret As Boolean

        Call SetChar()

        Dim CfilesOperation As New ClsDefToText()

        ' If the axis lookup fails, the result is set to Cancel and no position is applied, so
        ' FormClosing will not save one.
        Ret = CfilesOperation.GetAxisUm(m_Header)
        If False = Ret Then
            Me.DialogResult = DialogResult.Cancel
        Else
            m_AxisUm = CfilesOperation.GetAxisInfo

            Call SetNumeric()


            '----モニターポジションの設定
            Dim MoniPosMgr = ClsMoniPosMgr.Instance()
            Call MoniPosMgr.SetMoniPos(Me, m_RbtNo, m_TitleNo)
            ' FormClosing checks this flag, so a position is saved only after one was restored
            ' here.
            m_PosApplied = True
        End If
    End Sub

    ''' 
    ''' 多言語対応
    ''' テキスト設定
    ''' 
    Private Sub SetChar()
        Dim Title As String = ""
        ' Any title number other than 1 or 2 leaves the title text empty, so only the robot suffix
        ' is shown.
        Select Case m_TitleNo
            Case 1
                Title = ClsResource.Instance.GetString("FJ_AxisInput_01")
            Case 2
                Title = ClsResource.Instance.GetString("FJ_AxisInput_04")
        End Select
        ' The robot number is shown counting from 1: m_RbtNo = 0 gives "[Rbt1]".
        Title = Title & " [Rbt" & (m_RbtNo + 1).ToString & "]"

        Me.Text = Title
        Me.Button1.Text = ClsResource.Instance.GetString("FJ_AxisInput_02")
        Me.Button2.Text = ClsResource.Instance.GetString("FJ_AxisInput_03")
    End Sub

    'XYZの矯正入力が無効なのでグレー表示にする
    Private Sub SetNumeric()
        Dim Ctrl As Control = Nothing
        Dim NumUpDown As NumericUpDown
        Dim NumUpDownNo As String = ""

        ' A single bit, &H200, controls the first six inputs (NumUpDown1 to NumUpDown6) as one
        ' group.
        If (m_AxisUm And &H200) = 0 Then
            For i As Integer = 0 To 5
                NumUpDownNo = "NumUpDown" & (i + 1).ToString
                Ctrl = Me.Controls(NumUpDownNo)
                If Not Ctrl Is Nothing Then
                    NumUpDown = CType(Ctrl, NumericUpDown)
                    NumUpDown.BackColor = Color.DimGray
                    ' A zero increment together with ReadOnly stops the spin arrows from changing
                    ' a disabled input.
                    NumUpDown.Increment = 0
                    NumUpDown.ReadOnly = True
                End If
            Next
        End If

        ' The mask starts at &H100 and is halved for each input. NumUpDown7 tests &H100,
        ' NumUpDown8 tests &H80, and so on down to NumUpDown15, which tests &H1. For example, an
        ' m_AxisUm of &H180 leaves only 7 and 8 editable among these inputs.
        Dim i2 As Integer = &H100
        For i As Integer = 7 To 15
            If (m_AxisUm And i2) = 0 Then
                NumUpDownNo = "NumUpDown" & i.ToString
                Ctrl = Me.Controls(NumUpDownNo)
                If Not Ctrl Is Nothing Then
                    NumUpDown = CType(Ctrl, NumericUpDown)
                    NumUpDown.BackColor = Color.DimGray
                    NumUpDown.Increment = 0
                    NumUpDown.ReadOnly = True
                End If
            End If
            i2 = i2 >> 1
        Next
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Ctrl As Control = Nothing
        Dim NumUpDown As NumericUpDown
        Dim NumUpDownNo As String = ""

        ' All fifteen slots are filled, including disabled inputs, which keep their current
        ' values. A control that is not found stores 0.0.
        For i As Integer = 0 To 14
            NumUpDownNo = "NumUpDown" & (i + 1).ToString
            Ctrl = Me.Controls(NumUpDownNo)
            NumUpDown = CType(Ctrl, NumericUpDown)

            If Not Ctrl Is Nothing Then
                m_Axis(i) = Double.Parse(NumUpDown.Value)
            Else
                m_Axis(i) = 0.0
            End If
        Next


        '----
        Me.DialogResult = DialogResult.OK

        Call Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.DialogResult = DialogResult.Cancel

        Call Me.Close()
    End Sub

    Private Sub NumUpDown_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumUpDown1.Leave, NumUpDown2.Leave, NumUpDown3.Leave, NumUpDown4.Leave, NumUpDown5.Leave, NumUpDown6.Leave, NumUpDown7.Leave, NumUpDown8.Leave, NumUpDown9.Leave, NumUpDown10.Leave, NumUpDown11.Leave, NumUpDown12.Leave, NumUpDown13.Leave, NumUpDown14.Leave, NumUpDown15.Leave
        Dim Ctrl As Control = CType(sender, Control)
        Dim NumUpDown As NumericUpDown = CType(sender, NumericUpDown)

        ' Rewrites the displayed text from Value when focus leaves, so the text matches the value
        ' that is actually kept.
        Ctrl.Text = NumUpDown.Value.ToString
    End Sub

    Private Sub RadioButton_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged, RadioButton3.CheckedChanged, RadioButton4.CheckedChanged
        Dim RbChecked() As Boolean = {False, False, False, False}
        Dim Rb() As Double = {0.1, 1.0, 10.0, 100.0}
        Dim i As Integer
        Dim Inc As Double
        Dim Ctrl As Control = Nothing
        Dim NumUpDown As NumericUpDown
        Dim NumUpDownNo As String = ""

        Dim Check As RadioButton = CType(sender, RadioButton)

        ' CheckedChanged fires for the button being unchecked as well as the one being checked.
        ' Only the newly checked button continues, so the update runs once per switch.
        If Not Check.Checked Then
            Exit Sub
        End If

        RbChecked(0) = RadioButton1.Checked
        RbChecked(1) = RadioButton2.Checked
        RbChecked(2) = RadioButton3.Checked
        RbChecked(3) = RadioButton4.Checked

        ' RadioButton1 to RadioButton4 select steps of 0.1, 1, 10 and 100. Because the sender is
        ' checked, Inc is always set.
        For i = 0 To 3
            If RbChecked(i) Then
                Inc = Rb(i)
            End If
        Next


        '----Set Increment to All NumericUpDown
        For i = 0 To 14
            NumUpDownNo = "NumUpDown" & (i + 1).ToString
            Ctrl = Me.Controls(NumUpDownNo)
            NumUpDown = CType(Ctrl, NumericUpDown)

            ' ReadOnly inputs are skipped, so the disabled ones keep the zero increment set in
            ' SetNumeric.
            If Not Ctrl Is Nothing AndAlso Not NumUpDown.ReadOnly Then
                NumUpDown.Increment = Inc
            End If
        Next
    End Sub

    Private Sub FrmAxisInput_FormClose(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim MoniPosMgr = ClsMoniPosMgr.Instance()
        If m_PosApplied Then Call MoniPosMgr.SavePosition(Me, m_RbtNo, m_TitleNo)

    End Sub

End Class
