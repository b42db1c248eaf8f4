''' <summary>
''' Modal dialog that collects up to fifteen axis coordinate values and an optional 4-bit SP value
''' typed in binary, each enabled by its own checkbox. On load, the header passed through SetHeader
''' is turned into an axis-configuration bitmask. That mask greys out and locks the spinners and
''' checkboxes for axes not present, and the saved window position for the robot number is restored.
''' The radio buttons set the spin step of every unlocked spinner, while the SP box accepts only 0/1
''' keys and is range-checked when focus leaves it. OK copies the checked flags, SP and all spinner
''' values into fields the caller reads through GetData, GetSetFlg and GetSetSp, so SetHeader and
''' SetRbtNo must be assigned before the form loads.
''' </summary>
Public Class FrmAxisInput2

    ''---------------------------------------------------------------
    ''   変数定義
    ''---------------------------------------------------------------
    Private m_RbtNo As Integer                      ''// ロボットNo(0,1,..)
    ''' <summary>
    ''' Passed to ClsDefToText.GetAxisUm during Load; it must be set before the form is shown, or
    ''' the axis configuration cannot be derived.
    ''' </summary>
    Private m_Header As String                      ''// ランゲージのヘッダ部
    Private m_AxisUm As Integer                     ''// 軸構成
    ''' <summary>
    ''' Holds the SP value parsed from binary when CheckBoxSP is ticked at OK, or -1 when it is not;
    ''' it keeps 0 until OK is pressed.
    ''' </summary>
    Private m_SP As Integer = 0
    ''' <summary>
    ''' Index i holds the value of NumUpDown(i+1), so index 0 is NumUpDown1 and index 14 is
    ''' NumUpDown15; m_SetFlg uses the same indexing.
    ''' </summary>
    Private m_Axis(14) As Double                    ''// 入力座標データ
    Private m_SetFlg(14) As Boolean                 ''// 入力座標設定有効／無効フラグ(true:有効,false:無効)
    ''' <summary>
    ''' Set by TextBox1_Leave when the SP text is invalid, and consumed by the next OK click, which
    ''' then does nothing but clear it.
    ''' </summary>
    Private m_ErrFlg As Boolean                     ''//<HACK># 2003.09.15
    ''' <summary>
    ''' Only true after Load has restored the window position, so FormClosing saves a position only
    ''' for a form that loaded successfully.
    ''' </summary>
    Private m_PosApplied As Boolean                 ''// 表示位置適用済み

    ''---------------------------------------------------------------
    ''   プロパティ定義
    ''---------------------------------------------------------------
    ''-----------------------------------
    ''   ヘッダ部のセット
    ''-----------------------------------
    Public WriteOnly Property SetHeader() As String
        Set(ByVal value As String)
            m_Header = value
        End Set
    End Property

    ''-----------------------------------
    ''   入力座標データの取得
    ''-----------------------------------
    Public ReadOnly Property GetData() As Double()
        Get
            ' Returns the form's own array rather than a copy, so it reflects the values stored by
            ' the last accepted OK click.
            GetData = m_Axis
        End Get
    End Property

    ''-----------------------------------
    ''   座標設定フラグの取得
    ''-----------------------------------
    Public ReadOnly Property GetSetFlg() As Boolean()
        Get
            GetSetFlg = m_SetFlg
        End Get
    End Property
    Public ReadOnly Property GetSetSp() As Integer
        Get
            ' Meaningful only after OK: -1 means SP was not selected, otherwise it is a value from
            ' 0 to 15.
            GetSetSp = m_SP
        End Get
    End Property
    ''-----------------------------------
    ''   ロボットNo(0,1,...)のセット
    ''-----------------------------------
    Public WriteOnly Property SetRbtNo() As Integer
        Set(ByVal value As Integer)
            ' Used by Load for the title suffix and for the per-robot window position, so it must
            ' be assigned before the form is shown.
            m_RbtNo = value
        End Set
    End Property

    ''-----------------------------------
    ''   オンロード処理
    ''-----------------------------------
    Private Sub FrmAxisInput2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ''//# 2003.07.16
        ''// フォームの文字セット
        Call SetChar()

        ''// データの変換（定義文->表示文)
        Dim cls As New ClsDefToText
        Dim stat As Boolean
        ' A False result means the header could not be interpreted; the form then skips all
        ' control setup and position handling.
        stat = cls.GetAxisUm(m_Header)

        If stat = False Then
            ' Setting DialogResult during Load ends a dialog opened with ShowDialog, so the caller
            ' sees Cancel without any input.
            Me.DialogResult = DialogResult.Cancel           ''//2003.02.05
        Else
            ''// 軸構成の取得
            m_AxisUm = cls.GetAxisInfo

            ''// numericのスピン設定
            Call SetNumeric()

            ''//2003.09.15
            m_ErrFlg = False                                ''// エラーフラグのクリア

            ''//----------------------------------------------------
            ''//# 2006.01.16 Add
            Dim clsPos As ClsMoniPosMgr
            clsPos = ClsMoniPosMgr.Instance
            ' Restores this robot's saved window position for slot 0, which is the same key that
            ' FormClosing uses to save it.
            clsPos.SetMoniPos(Me, m_RbtNo, 0)
            m_PosApplied = True
            ''//----------------------------------------------------

        End If
    End Sub

    Private Sub SetChar()
        Dim str As String
        ''// u Attention v
        str = ClsResource.Instance.GetString("FJ_AxisInput2_01")
        ''// Rbt追加
        str &= " [Rbt" & (m_RbtNo + 1).ToString & "]"
        Me.Text = str

        ''// uCancelv
        Button1.Text = ClsResource.Instance.GetString("FJ_AxisInput2_02")
        Button2.Text = ClsResource.Instance.GetString("FJ_AxisInput2_03")

        ' Each load resets SP to four binary zeros; MaxLength 4 caps the entry at 1111, which is
        ' 15.
        TextBox1.Text = "0000"              ''//<HACK> 2007.06.14　マニュアル変更の方で、追加要 ver.1.02.00.04
        TextBox1.MaxLength = 4              ''//<HACK> 2007.06.14　マニュアル変更の方で、追加要 ver.1.02.00.04

    End Sub

    ''-----------------------------------
    ''   numericのスピン設定
    ''-----------------------------------
    Private Sub SetNumeric()
        Dim ctlBase As Control = Nothing
        Dim cnm As String
        Dim num As NumericUpDown

        cnm = ""

        ''//座標値
        ''//2003.07.08 軸構成による設定
        If (m_AxisUm And &H200) = 0 Then
            ''// ?AP?AR軸なしの場合はRT,XT,YT,ZTは設定不可にする
            Dim i As Integer
            ' This block runs only when bit &H200 of the axis mask is clear; it locks spinners 1
            ' to 6 by greying them, zeroing their step and making them read-only, and it disables
            ' their checkboxes.
            For i = 0 To 5
                cnm = "NumUpDown" & (i + 1).ToString
                ctlBase = Me.Controls(cnm)
                If ctlBase IsNot Nothing Then
                    num = ctlBase
                    num.BackColor = Drawing.Color.DimGray
                    num.Increment = 0
                    num.ReadOnly = True         ''//2003.08.08
                End If
                cnm = "CheckBox" & (i + 1).ToString
                ctlBase = Me.Controls(cnm)
                If ctlBase IsNot Nothing Then
                    ctlBase.Enabled = False
                End If
            Next
        End If
        ' The mask starts at &H100 and is shifted right once per pass, so control 7 tests &H100,
        ' control 8 tests &H80, and so on down to control 15, which tests &H1.
        Dim axischk As Integer = &H100          ''//座標軸チェック用(bit:8='AP),(bit:9='AR'),(bit:10='BP'),(bit:11='BR')
        Dim i2 As Integer
        For i2 = 7 To 15
            If (m_AxisUm And axischk) = 0 Then
                cnm = "NumUpDown" & i2.ToString
                ctlBase = Me.Controls(cnm)
                If ctlBase IsNot Nothing Then
                    num = ctlBase
                    num.BackColor = Drawing.Color.DimGray
                    num.Increment = 0
                    num.ReadOnly = True         ''//2003.08.08

                End If
                cnm = "CheckBox" & (i2).ToString
                ctlBase = Me.Controls(cnm)
                If ctlBase IsNot Nothing Then
                    ctlBase.Enabled = False
                End If
            End If
            ' The right shift pairs each later control with a lower bit; for example, after two
            ' passes the mask is &H40 for control 9.
            axischk = axischk >> 1
        Next
    End Sub

    ''-----------------------------------
    ''   OKボタン（ボタン１）
    ''-----------------------------------
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ''//2003.09.15 RTCDしたが、ForcusOutでvalidateエラーが働いている時にボタン１が押されると
        ''//             旧値が表示されてしまいそう。その為にエラーフラグをONにしてbutton1_clickから
        ''//             のデータ統合処理を行わない（エラー事象が解決され、再度button1を押されたら
        ''//             統合処理を行う)
        If m_ErrFlg = True Then
            ' Clearing the flag here means this click is swallowed, and a second click after the
            ' SP entry has been corrected performs the real commit.
            m_ErrFlg = False
            Return
        End If

        Dim ctlBase As Control = Nothing
        Dim cnm As String
        Dim chk As CheckBox
        Dim num As NumericUpDown
        Dim i As Integer
        Dim setCount As Integer = 0

        ''//<HACK> 2007.06.14 
        Dim cls As New ClsJobEditCmm
        ' Flags from an earlier OK are passed to ArrayClear with False first, because the loop
        ' below only ever sets entries to True.
        cls.ArrayClear(False, m_SetFlg)

        If CheckBoxSP.Checked Then
            ' The text is read as base 2, so "0101" gives 5; the SP checkbox counts toward the
            ' required selection just like an axis checkbox.
            m_SP = Convert.ToInt32(TextBox1.Text, 2)
            setCount += 1
        Else
            ' -1 marks SP as unused for callers reading GetSetSp.
            m_SP = -1
        End If

        ''// SETフラグのチェック及び、座標値有効数字のチェック
        For i = 0 To 14
            cnm = "CheckBox" & (i + 1).ToString
            ctlBase = Me.Controls(cnm)
            If ctlBase IsNot Nothing Then
                chk = ctlBase
                If chk.Checked = True Then
                    m_SetFlg(i) = True
                    setCount += 1
                End If
            End If
        Next

        ' At least one checkbox, SP included, must be ticked; otherwise a warning is shown and the
        ' form stays open with DialogResult unchanged.
        If setCount = 0 Then
            ''//<Hack># 2005.11.17 条件分変更 マニュアル変更
            Dim wMsg As String = ClsResource.Instance.GetString("FJ_AxisInput2_04")
            MessageBox.Show(wMsg, "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        Else       ''//SETフラグが１つでも有効なら以下を実行
            For i = 0 To 14
                cnm = "NumUpDown" & (i + 1).ToString
                ctlBase = Me.Controls(cnm)
                num = ctlBase
                If ctlBase IsNot Nothing Then
                    ' Every spinner's value is stored whether or not its checkbox is ticked;
                    ' m_SetFlg is what records which axes were chosen.
                    m_Axis(i) = Double.Parse(num.Value)
                Else
                    m_Axis(i) = 0               ''//設定できない軸へは０を設定する
                End If
            Next
            ' Only this path returns OK, after m_SetFlg, m_SP and m_Axis have all been filled in.
            DialogResult = Windows.Forms.DialogResult.OK
            '2005.05.30
            Me.Close()
        End If

    End Sub

    ''-----------------------------------
    ''   Cancelボタン（ボタン２）
    ''-----------------------------------
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        '2005.05.30
        Me.Close()
    End Sub

    ''------------------------------------------
    '' resistar upDown
    ''------------------------------------------
    Private Sub NumUpDown_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles NumUpDown1.Leave, NumUpDown2.Leave, NumUpDown3.Leave, NumUpDown4.Leave, NumUpDown5.Leave, _
         NumUpDown6.Leave, NumUpDown7.Leave, NumUpDown8.Leave, NumUpDown9.Leave, NumUpDown10.Leave, _
         NumUpDown11.Leave, NumUpDown12.Leave, NumUpDown13.Leave, NumUpDown14.Leave, NumUpDown15.Leave

        Dim tbxNumUpDown As Control = CType(sender, Control)
        Dim numUpDown As NumericUpDown = CType(sender, NumericUpDown)
        ' Rewrites the displayed text from the committed Value when the spinner loses focus, so
        ' the box shows the number OK will read.
        tbxNumUpDown.Text = numUpDown.Value.ToString
    End Sub

    ''------------------------------------------
    '' resister radbtn
    ''------------------------------------------
    Private Sub RadioButton_Changed(ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) Handles _
                    RadioButton1.CheckedChanged, RadioButton2.CheckedChanged, _
                   RadioButton3.CheckedChanged, RadioButton4.CheckedChanged

        Dim errFlg(3) As Boolean
        Dim val(3) As Double

        ' The four radio buttons map in order to steps of 0.1, 1, 10 and 100.
        val(0) = 0.1
        val(1) = 1
        val(2) = 10
        val(3) = 100

        Dim increment As Double

        Dim radioButton As RadioButton = CType(sender, RadioButton)
        ' CheckedChanged also fires on the button being unchecked; returning here means the step
        ' is applied once per change, by the newly checked button.
        If radioButton.Checked = False Then     ''// チェックボタンがfalseならキャンセル
            Exit Sub
        End If
        errFlg(0) = RadioButton1.Checked
        errFlg(1) = RadioButton2.Checked
        errFlg(2) = RadioButton3.Checked
        errFlg(3) = RadioButton4.Checked

        Dim i As Integer
        ' If more than one radio button reads as checked, the highest-numbered one sets the step,
        ' because later matches overwrite earlier ones.
        For i = 0 To 3
            If errFlg(i) Then
                increment = val(i)
            End If
        Next

        Dim cbaNumUpDown As Control = Nothing
        Dim cr As NumericUpDown
        Dim cnm As String = ""
        Dim k As Integer

        '' control name
        For k = 0 To 14
            cnm = "NumUpDown" & (k + 1).ToString
            cbaNumUpDown = Me.Controls(cnm)

            '' cast control class
            cr = CType(cbaNumUpDown, NumericUpDown)
            ' Read-only spinners are skipped, so axes locked by SetNumeric keep Increment 0 and
            ' cannot be stepped.
            If cbaNumUpDown IsNot Nothing AndAlso Not cr.ReadOnly Then
                cr.Increment = increment
            End If
        Next
    End Sub

    ''-------------------------------------------------------------------
    ''   16進数入力可能データタイプのキー入力チェック及びコントロール
    ''   sp
    ''-------------------------------------------------------------------
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim checkFlag As Boolean
        Select Case e.KeyChar
            Case "1"c, "0"c             ''// 0..1のみ入力を許可
                checkFlag = True
            Case ChrW(Keys.Back)        ''// BackSpaceのアスキーコード：8
                checkFlag = True
            Case Else
                checkFlag = False
        End Select
        ' Marking the key as handled discards it, leaving only 0, 1 and Backspace able to reach
        ' the box.
        If Not checkFlag Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Leave
        Dim tbxValue As TextBox = CType(sender, TextBox)

        Try
            ''//<HACK> 2007.06.14 SPのデータタイプは2進数に変更
            Dim iVal As Integer = Convert.ToInt32(tbxValue.Text, 2)        ''// 2215.02.09
            ' With at most four binary digits the value falls within 0 to 15; anything outside
            ' that range is treated like a parse failure.
            If iVal < 0 Or iVal > 15 Then
                Try
                    Me.ActiveControl = tbxValue
                Catch ex As Exception
                End Try
                tbxValue.SelectAll()
                ' Focus is pulled back and the text selected so it can be retyped, and the error
                ' flag makes the next OK click a no-op.
                m_ErrFlg = True
                Exit Sub
            End If
            Dim cls As New ClsToText
            Dim strVal As String = Convert.ToString(iVal, 2)
            ' A valid entry is redisplayed in canonical binary form, aligned by
            ' ClsToText.DegitAlign to the box's MaxLength of 4.
            strVal = cls.DegitAlign(strVal, tbxValue.MaxLength)
            tbxValue.Text = strVal
        Catch ex As Exception
            Try
                Me.ActiveControl = tbxValue
            Catch ex2 As Exception
            End Try

            tbxValue.SelectAll()
            m_ErrFlg = True
        End Try
    End Sub

    Private Sub FrmAxisInput2_FormClose(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ''//  位置の保存
        Dim clsPos As ClsMoniPosMgr
        clsPos = ClsMoniPosMgr.Instance
        ' Skipped when Load cancelled early, so a form whose position was never restored does not
        ' overwrite the saved one.
        If m_PosApplied Then clsPos.SavePosition(Me, m_RbtNo, 0)
    End Sub
End Class
