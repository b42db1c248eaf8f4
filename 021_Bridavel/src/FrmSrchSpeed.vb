''' <summary>
''' Dialog for choosing search speeds: the user ticks rows and sets a numeric speed for each, and
''' the caller reads the results back through GetData and GetSetFlg. The caller must set RbtNo
''' before showing the form, because Load restores the window position under that robot number and
''' FormClosing saves it under the same number. OK fills both arrays from controls found by name
''' (CheckBoxN and NumUpDownN) and closes the dialog only when at least one row is ticked. Cancel
''' closes the dialog and leaves the arrays as they were.
''' </summary>
Public Class FrmSrchSpeed
    'サーチスピード数
    Const ITEM_CNT As Integer = 10
    ''' <summary>
    ''' Declared with upper bound ITEM_CNT, so the array holds 11 entries, indexes 0 to 10. Index i
    ''' matches the controls numbered i+1.
    ''' </summary>
    Dim m_Speed(ITEM_CNT) As Double         'Output 速度
    Dim m_SetFlg(ITEM_CNT) As Boolean       'Output Check状態
    Private m_RbtNo As Integer              'ロボットNo.

    ''' <summary>
    ''' 速度プロパティ
    ''' </summary>
    Public ReadOnly Property GetData() As Double()
        Get
            ' Returns the array itself, so the caller sees whatever the last OK click wrote. Read
            ' it only after ShowDialog returns OK.
            Return m_Speed
        End Get
    End Property
    ''' <summary>
    ''' 選択状態プロパティ
    ''' </summary>
    Public ReadOnly Property GetSetFlg() As Boolean()
        Get
            Return m_SetFlg
        End Get
    End Property
    ''' <summary>
    ''' ロボットNo.セット
    ''' </summary>
    Public WriteOnly Property RbtNo() As Integer
        Set(value As Integer)
            m_RbtNo = value
        End Set
    End Property

    ''' <summary>
    ''' フォームロード
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FrmSrchSpeed_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Call SetChar()

        'ダイアログの位置を復元
        ClsMoniPosMgr.Instance.SetMoniPos(Me, m_RbtNo, 0)
    End Sub
    Private Sub SetChar()
        'フォーム名日本語表示
        Me.Text = ClsResource.Instance.GetString("FJ_SrchSpeed_01")
        'Button
        Me.Button1.Text = ClsResource.Instance.GetString("FJ_SrchSpeed_02")
        Me.Button2.Text = ClsResource.Instance.GetString("FJ_SrchSpeed_03")

        Dim ctlChk As Control = Nothing  'CheckBox
        Dim ctlJpn As String = ""

        ' Runs 11 times, from CheckBox1 to CheckBox11. Any name that has no control on the form is
        ' skipped.
        For i As Integer = 0 To ITEM_CNT
            'ラベル
            ctlJpn = "CheckBox" + (i + 1).ToString
            'ラベル
            ctlChk = Me.Controls.Item(ctlJpn)
            If ctlChk IsNot Nothing Then
                ' Caption keys are offset by 4 and padded to two digits, so i=0 gives
                ' FJ_SrchSpeed_04 for CheckBox1 and i=10 gives FJ_SrchSpeed_14 for CheckBox11.
                ctlChk.Text = ClsResource.Instance.GetString("FJ_SrchSpeed_" & (i + 4).ToString("00"))
            End If
        Next

    End Sub
    ''' <summary>
    ''' ボタン処理(OK)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim clsCmm As New ClsJobEditCmm
        Dim ctlSpd As Control = Nothing  'NumericUpDown
        Dim ctlChk As Control = Nothing  'CheckBox
        Dim clsChk As CheckBox
        Dim clsSpd As NumericUpDown
        Dim ctlJpn As String = ""
        Dim Count As Integer = 0

        'WK初期化
        clsCmm.ArrayClear(0, m_Speed)
        ' Both arrays are reset on every click, so flags from an earlier attempt cannot carry
        ' over.
        clsCmm.ArrayClear(False, m_SetFlg)

        For i As Integer = 0 To ITEM_CNT
            'チェックボックス
            ctlJpn = "CheckBox" + (i + 1).ToString
            'チェックボックス
            ctlChk = Me.Controls.Item(ctlJpn)
            ' If the checkbox is missing or unticked, m_SetFlg(i) stays False from the reset
            ' above.
            If ctlChk IsNot Nothing Then
                clsChk = ctlChk
                'チェック状態
                If clsChk.Checked Then
                    m_SetFlg(i) = True
                    Count += 1
                End If
            End If

            '速度
            ctlJpn = "NumUpDown" + (i + 1).ToString
            ctlSpd = Me.Controls.Item(ctlJpn)
            clsSpd = ctlSpd
            If ctlSpd IsNot Nothing Then
                ' The speed is stored whether or not the row is ticked, so m_Speed holds values
                ' for unselected rows as well. The caller should use m_SetFlg to decide which
                ' speeds apply.
                m_Speed(i) = Double.Parse(clsSpd.Value)
            End If
        Next

        'チェックが１つもない際はメッセージ出力
        If Count = 0 Then
            ' Because DialogResult is not set here, the dialog stays open for another try. The
            ' arrays have already been overwritten at this point.
            Dim mes As String = ClsResource.Instance.GetString("FJ_SrchSpeed_15")
            MessageBox.Show(mes, _
                            "Warning", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Warning)
        Else
            ' Assigning DialogResult on a modal form closes it and makes ShowDialog return OK.
            Me.DialogResult = DialogResult.OK
        End If
    End Sub
    ''' <summary>
    ''' ボタン処理(Cancel)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' The arrays are not touched, so they keep the result of any earlier OK click.
        Me.DialogResult = DialogResult.Cancel
    End Sub
    ''' <summary>
    ''' NumericUP/Downフォーカスアウト処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub NumUpDown_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumUpDown1.Leave, _
                                                                                             NumUpDown2.Leave, _
                                                                                             NumUpDown3.Leave, _
                                                                                             NumUpDown4.Leave, _
                                                                                             NumUpDown5.Leave, _
                                                                                             NumUpDown6.Leave, _
                                                                                             NumUpDown7.Leave, _
                                                                                             NumUpDown8.Leave, _
                                                                                             NumUpDown9.Leave, _
                                                                                             NumUpDown11.Leave
        Dim ctls As Control
        Dim clsUpDwn As NumericUpDown

        ctls = sender
        clsUpDwn = sender

        ' Writes the numeric Value back as the display text when focus leaves, so the box shows
        ' the value that OK will read.
        ctls.Text = clsUpDwn.Value.ToString()
    End Sub

    ''' <summary>
    ''' フォームクローズ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FrmSrchSpeed_FormClose(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'ダイアログの位置を保管
        ClsMoniPosMgr.Instance.SavePosition(Me, m_RbtNo, 0)
    End Sub
End Class
