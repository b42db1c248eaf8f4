' Collects fifteen numeric values for a parallel-move command and returns them through GetData
' when the dialog ends with OK. On load it reads a display-unit bitmask for m_Header, locks the
' fields that the mask leaves out, and restores the window position stored under m_RbtNo and
' m_TitleNo. The user picks a robot or work coordinate system and a step size. Two buttons can
' fill fields from the vector between the tool tip and the current mark; in the work system that
' vector is first moved through the robot, positioner and offset matrices. The caller must set
' SetHeader, SetTitleNo and RbtNo before showing the form, because Load uses all three.
Option Explicit On

Imports devDept.Eyeshot
Imports devDept.Geometry

''' <summary>
''' m_Axis index i always mirrors the field NumUpDown(i+1). m_CoordinateChangeErrReturn lets
''' RadioButton6's handler make RadioButton5's handler skip one run.
''' </summary>
Public Class FrmParallel

    'タイトルコード
    Private m_TitleNo As Integer
    '呼び出し元は常に外部コマンド起動のPARALLELなので登録ヘッダー(フルネーム)固定
    Private m_Header As String
    '表示単位の区分
    Private m_AxisUm As Integer
    '入力された内容
    Private m_Axis(14) As Double
    '教示クラスの生成
    Private m_CjobComm As New ClsJobEditCmm
    '処理中のロボットＮｏ
    Private m_RbtNo As Integer
    '座標系の切替の場合にキャンセルが押下された時の為
    Private m_CoordinateChangeErrReturn As Boolean = False
    '画面位置を復元済みか
    Private m_PosApplied As Boolean = False

    '=====================================================================
    ' 機能：タイトルコードプロパティ変更
    ' 説明：
    ' 備考：
    '=====================================================================
    WriteOnly Property SetTitleNo() As Integer
        Set(ByVal Value As Integer)
            ' Together with m_RbtNo, this is the key under which ClsMoniPosMgr restores the window
            ' position on load and saves it on closing.
            m_TitleNo = Value
        End Set
    End Property

    '=====================================================================
    ' 機能：ヘッダープロパティ変更
    ' 説明：
    ' 備考：
    '=====================================================================
    WriteOnly Property SetHeader() As String
        Set(ByVal Value As String)
            ' Load passes this to GetAxisUm to fetch the display units, so it must be set before
            ' the form is shown.
            m_Header = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the m_Axis array itself, which is filled only by the OK button. After Cancel it
    ''' still holds whatever an earlier OK stored, or zeros.
    ''' </summary>
    ReadOnly Property GetData() As Double()
        Get
            Return m_Axis
        End Get
    End Property

    '=====================================================================
    ' 機能  ：ロボットＮｏプロパティ
    ' 返り値：なし
    ' 機能説明：
    ' 備考  ：
    '=====================================================================
    Property RbtNo() As Integer
        Set(ByVal Value As Integer)
            ' Selects the robot used for the window position key, the tool-to-mark vector, the
            ' offset matrices and the row of g_RobotPosition.
            m_RbtNo = Value
        End Set
        Get
            Return m_RbtNo
        End Get
    End Property

    '=====================================================================
    ' 機能：フォームロード
    ' 説明：
    ' 備考：
    '=====================================================================
    Private Sub FrmAxisInput_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Captions are set first, so they are in place even when the unit lookup below cancels the
        ' load.
        SetChar()

        '教示内容のチェック
        Dim CcheckCmm As New ClsDefToText  '定義､教示内容のﾁｪｯｸ(全部の軸が対象=0)

        '表示単位の取得
        Dim ret As Boolean = CcheckCmm.GetAxisUm(m_Header)
        ' If the units cannot be read, the dialog cancels. Exit Sub then skips SetNumeric and the
        ' position restore, and m_PosApplied stays False.
        If ret = False Then
            DialogResult = DialogResult.Cancel
            Exit Sub
        End If

        ' This is the bitmask that SetNumeric reads: bit 512 governs fields 1 to 6, and bits 256
        ' down to 1 govern fields 7 to 15.
        m_AxisUm = CcheckCmm.GetAxisInfo

        '初期設定
        SetNumeric()

        '画面位置復元
        Dim ClsPos As ClsMoniPosMgr = ClsMoniPosMgr.Instance
        With ClsPos
            ' The restore runs after SetNumeric, so the fields are already locked or unlocked when
            ' the window appears.
            .SetMoniPos(Me, m_RbtNo, m_TitleNo)
        End With
        ' Marks that a position was restored, so FormClosing may save one. A load that cancelled
        ' early leaves this False.
        m_PosApplied = True
    End Sub

    '=====================================================================
    ' 機能：キャラクター設定
    ' 説明：使用されるキャラクターの設定
    ' 備考：
    '=====================================================================
    Private Sub SetChar()
        Text = ClsResource.Instance.GetString("FJ_AxisInput_01")          '外部軸

        Button1.Text = ClsResource.Instance.GetString("FJ_AxisInput_02")  'OK
        Button2.Text = ClsResource.Instance.GetString("FJ_AxisInput_03")

        GroupBox1.Text = ClsResource.Instance.GetString("FJ_Parallel_05") '座標系
        RadioButton5.Text = ClsResource.Instance.GetString("FJ_Parallel_06") 'ロボット
        RadioButton6.Text = ClsResource.Instance.GetString("FJ_Parallel_07") 'ワーク

        GroupBox2.Text = ClsResource.Instance.GetString("FJ_Parallel_08") 'ツール先端とカレントマーク距離
        Button3.Text = ClsResource.Instance.GetString("FJ_Parallel_09") 'XYZにセット
        Button4.Text = ClsResource.Instance.GetString("FJ_Parallel_10") 'RSTにセット

        CheckBox1.Text = ClsResource.Instance.GetString("FJ_Parallel_11") '走行軸固定
        CheckBox2.Text = ClsResource.Instance.GetString("FJ_Parallel_12") 'ABC固定
    End Sub

    '=====================================================================
    ' 機能：数値入力設定
    ' 説明：表示単位により有効な数値入力の設定
    ' 備考：
    '=====================================================================
    Private Sub SetNumeric()

        Dim CcontrolCmm As System.Windows.Forms.Control = Nothing           'コントロール

        Dim CupCmm As NumericUpDown         'アップダウンコントロール
        Dim StrName As String = ""          'コントロール名

        '単位なし軸の場合は操作不可
        If (m_AxisUm And 512) = 0 Then
            ' When bit 512 is clear, fields 1 to 6 are locked together: they are greyed, their
            ' increment is set to 0 and they become read-only.
            For i As Integer = 0 To 5
                StrName = "NumUpDown" & CStr(i + 1)
                ' The lookup by name searches only the form's own Controls collection. A name that
                ' is not found gives Nothing and is skipped.
                CcontrolCmm = Me.Controls.Item(StrName)
                If Not CcontrolCmm Is Nothing Then
                    CupCmm = CType(CcontrolCmm, NumericUpDown)
                    CupCmm.BackColor = Color.DimGray
                    CupCmm.Increment = 0
                    CupCmm.ReadOnly = True
                End If
            Next i
        End If

        '表示単位を保存
        Dim BitWorkCmm As Integer = 256
        ' Each field has its own bit. Field 7 tests 256, field 8 tests 128, and so on down to
        ' field 15, which tests 1. For example, m_AxisUm = 960 (512+256+128+64) leaves fields 1 to
        ' 9 editable and locks fields 10 to 15.
        For i As Integer = 7 To 15
            If (m_AxisUm And BitWorkCmm) = 0 Then
                StrName = "NumUpDown" & CStr(i)
                CcontrolCmm = Me.Controls(StrName)
                If Not CcontrolCmm Is Nothing Then
                    CupCmm = CType(CcontrolCmm, NumericUpDown)
                    CupCmm.BackColor = Color.DimGray
                    CupCmm.Increment = 0
                    CupCmm.ReadOnly = True
                End If
            End If
            ' Shifts the test bit one place right for the next field number.
            BitWorkCmm >>= 1
        Next i
    End Sub
    '=====================================================================
    ' 機能：OK
    ' 説明：
    ' 備考：
    '=====================================================================
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim CcontrolCmm As System.Windows.Forms.Control = Nothing     'コントロール
        Dim CupCmm As NumericUpDown   'アップダウンコントロール
        Dim StrName As String = ""    'コントロール名

        ' Copies all fifteen fields into m_Axis(0..14), whether they are read-only or not. A field
        ' that cannot be found stores 0.
        For i As Integer = 0 To 14
            'コントロール名の取得
            StrName = "NumUpDown" & CStr(i + 1)
            CcontrolCmm = Me.Controls.Item(StrName)
            CupCmm = CType(CcontrolCmm, NumericUpDown)
            If Not CcontrolCmm Is Nothing Then
                ' With Option Strict off, the Decimal Value is turned into a string and then
                ' parsed back, so both steps use the current culture.
                m_Axis(i) = Double.Parse(CupCmm.Value)
            Else
                m_Axis(i) = 0
            End If
        Next i

        ' The caller should read GetData only after this OK result.
        DialogResult = DialogResult.OK
        Close()
    End Sub
    '=====================================================================
    ' 機能：CANCEL
    ' 説明：
    ' 備考：
    '=====================================================================
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Leaves m_Axis untouched.
        DialogResult = DialogResult.Cancel
        Close()
    End Sub
    '=====================================================================
    ' 機能：NumUpDownLeaveイベント
    ' 説明：テキストをそのまま表示
    ' 備考：
    '=====================================================================
    Private Sub NumUpDown_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
                                                                            NumUpDown1.Leave, NumUpDown2.Leave, _
                                                                            NumUpDown3.Leave, NumUpDown4.Leave, _
                                                                            NumUpDown5.Leave, NumUpDown6.Leave, _
                                                                            NumUpDown7.Leave, NumUpDown8.Leave, _
                                                                            NumUpDown9.Leave, NumUpDown10.Leave, _
                                                                            NumUpDown11.Leave, NumUpDown12.Leave, _
                                                                            NumUpDown13.Leave, NumUpDown14.Leave, _
                                                                            NumUpDown15.Leave

        ' On leaving a field, its text is rewritten from the committed Value, so the display shows
        ' exactly what OK will read.
        Dim CControl As System.Windows.Forms.Control = sender
        Dim CupCmm As NumericUpDown = sender

        CControl.Text = CupCmm.Value.ToString

    End Sub

    '=====================================================================
    ' 機能：ラジオボタン変更イベント
    ' 説明：
    ' 備考：
    '=====================================================================
    Private Sub RadioButton_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
                                        RadioButton1.CheckedChanged, RadioButton2.CheckedChanged, RadioButton3.CheckedChanged, _
                                        RadioButton4.CheckedChanged

        Dim ABChecked() As Boolean = New Boolean(3) {}
        Dim ABValue() As Double = {0.1, 1, 10, 100}
        Dim SelectedValue As Double

        Dim RadioButton As RadioButton = CType(sender, RadioButton)
        ' CheckedChanged fires both for the button losing its check and the one gaining it. Acting
        ' only on the checked one handles each switch once.
        If RadioButton.Checked = False Then
            Return
        End If

        ABChecked(0) = RadioButton1.Checked
        ABChecked(1) = RadioButton2.Checked
        ABChecked(2) = RadioButton3.Checked
        ABChecked(3) = RadioButton4.Checked

        ' RadioButton1 to RadioButton4 map to steps of 0.1, 1, 10 and 100. For example, checking
        ' RadioButton3 makes each arrow click change a value by 10.
        For i As Integer = 0 To 3
            If ABChecked(i) = True Then
                SelectedValue = ABValue(i)
            End If
        Next

        Dim CcontrolCmm As System.Windows.Forms.Control = Nothing     'コントロール
        Dim Cupcmm As NumericUpDown   'アップダウンコントロール
        Dim StrName As String = ""    'コントロール名

        ' The new step is applied to every field that exists, as long as SetNumeric did not lock
        ' it.
        For i As Integer = 0 To 14
            'コントロール名の取得
            StrName = "NumUpDown" & CStr(i + 1)
            CcontrolCmm = Me.Controls.Item(StrName)
            Cupcmm = CType(CcontrolCmm, NumericUpDown)
            If Not CcontrolCmm Is Nothing Then
                ' This sets the step on the editable fields only; those that SetNumeric made
                ' read-only keep an increment of 0.
                If Not Cupcmm.ReadOnly Then
                    Cupcmm.Increment = SelectedValue
                End If
            End If
        Next i

    End Sub

    '=====================================================================
    ' 機能：RadioButton5_CheckedChangedイベント(ロボット座標)
    ' 説明：
    ' 備考：
    '=====================================================================
    Private Sub RadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged

        'エラー発生時の戻りの為、CheckedChangedイベントを発生させない
        If m_CoordinateChangeErrReturn = True Then
            ' Set by RadioButton6's handler just before it forces this button back on. This run
            ' only clears the flag and returns, so enabled states and field values are not
            ' touched.
            m_CoordinateChangeErrReturn = False
            Exit Sub
        End If

        ' In the robot system, the RST button and fields 7 to 9 are enabled and the two fix check
        ' boxes are hidden. Every field is reset to 0, because values typed for the other system
        ' no longer apply.
        If RadioButton5.Checked = True Then

            Button4.Enabled = True
            NumUpDown7.Enabled = True
            NumUpDown8.Enabled = True
            NumUpDown9.Enabled = True

            CheckBox1.Visible = False
            CheckBox2.Visible = False

            '全てのｺﾝﾄﾛｰﾙを 0 にする
            NumUpDown1.Value = 0
            NumUpDown2.Value = 0
            NumUpDown3.Value = 0
            NumUpDown4.Value = 0
            NumUpDown5.Value = 0
            NumUpDown6.Value = 0
            NumUpDown7.Value = 0
            NumUpDown8.Value = 0
            NumUpDown9.Value = 0
            NumUpDown10.Value = 0
            NumUpDown11.Value = 0
            NumUpDown12.Value = 0
            NumUpDown13.Value = 0
            NumUpDown14.Value = 0
            NumUpDown15.Value = 0
        End If
    End Sub

    '=====================================================================
    ' 機能：RadioButton6_CheckedChangedイベント(ワーク座標)
    ' 説明：
    ' 備考：
    '=====================================================================
    Private Sub RadioButton6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton6.CheckedChanged
        If RadioButton6.Checked = True Then

            ' The work system needs the current mark, m_JointMark(3). Without it the error is
            ' shown, the flag is set and the selection goes back to RadioButton5.
            If frmView.Instance.m_JointMark(3).Exist = False Then
                m_CoordinateChangeErrReturn = True      'RadioButton5_CheckedChangedイベント発生防止
                Dim StrCmm As String = ClsResource.Instance.GetString("FJ_Parallel_01")
                MessageBox.Show(StrCmm, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                RadioButton5.Checked = True     'RadioButton5_CheckedChangedイベントに戻す＝軸情報が変化する可能性有り
                Exit Sub
            End If

            ' In the work system, the RST button and fields 7 to 9 are disabled, so RST input is
            ' possible only in the robot system. The fix check boxes are shown, and all fields are
            ' zeroed, as in the robot case.
            Button4.Enabled = False
            NumUpDown7.Enabled = False
            NumUpDown8.Enabled = False
            NumUpDown9.Enabled = False

            CheckBox1.Visible = True
            CheckBox2.Visible = True

            '全てのｺﾝﾄﾛｰﾙを 0 にする
            NumUpDown1.Value = 0
            NumUpDown2.Value = 0
            NumUpDown3.Value = 0
            NumUpDown4.Value = 0
            NumUpDown5.Value = 0
            NumUpDown6.Value = 0
            NumUpDown7.Value = 0
            NumUpDown8.Value = 0
            NumUpDown9.Value = 0
            NumUpDown10.Value = 0
            NumUpDown11.Value = 0
            NumUpDown12.Value = 0
            NumUpDown13.Value = 0
            NumUpDown14.Value = 0
            NumUpDown15.Value = 0
        End If
    End Sub

    '=====================================================================
    ' 機能：XYZセットボタンイベント
    ' 説明：
    ' 備考：
    '=====================================================================
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim current As New Point3D
        Dim vectorToCurrent As New Vector3D

        ' When no vector is available, the handler returns and leaves the fields unchanged.
        If frmView.Instance.GetToolToCurrentMarkVector(m_RbtNo, current) = False Then Exit Sub

        vectorToCurrent.X = current.X
        vectorToCurrent.Y = current.Y
        vectorToCurrent.Z = current.Z

        ' In the robot system, the tool-to-mark vector goes straight into fields 1 to 3.
        If RadioButton5.Checked = True Then

            'ロボット座標の場合
            NumUpDown1.Value = CType(vectorToCurrent.X, Decimal)
            NumUpDown2.Value = CType(vectorToCurrent.Y, Decimal)
            NumUpDown3.Value = CType(vectorToCurrent.Z, Decimal)

        ElseIf RadioButton6.Checked = True Then

            'ワーク座標の場合
            Dim path As List(Of String) = UserUtility.GetParent(frmView.Instance.Model1.Blocks, frmView.Instance.m_JointMark(3).Entity)
            Dim tmat As New Transformation(1.0)
            Dim RbtPos(8) As Single
            Dim PosiPos(5) As Single

            ' Copies the robot's nine joint values and positioner 0's six values into the Single
            ' arrays that GetMatrix expects.
            For i As Integer = 0 To 8 Step 1    'ロボット座標取得
                RbtPos(i) = g_RobotPosition(RbtNo, i)
            Next i

            For i As Integer = 0 To 5 Step 1    'ポジショナ座標取得
                PosiPos(i) = g_PositionerPosition(0, i)
            Next i

            '計算用オフセット行列を取得する 31　ロボット　　33　加工物　　32　回転工具・測定子
            Dim Uoffset As New Transformation(1.0)
            Dim Too_offset As New Transformation(1.0)

            ' Clones are taken so that the multiplications below work on copies rather than on the
            ' matrices held by frmView.
            Uoffset = CType(frmView.Instance.m_rbtOffsetMatrix(m_RbtNo).Clone, Transformation)
            Too_offset = CType(frmView.Instance.getOffsetSouchiMatrix(m_RbtNo, Nothing).Clone, Transformation)

            Dim Too As New Transformation(1.0)
            ' Too combines the device offset with the robot offset, in that order of
            ' multiplication.
            Too = Too_offset * Uoffset

            ' tmat is the transform along the block path to the current mark entity for the
            ' present robot and positioner values. Inverting it and multiplying by Too gives
            ' inverse(mark) * Too, and the vector is mapped through that product.
            tmat = UserUtility.GetMatrix(frmView.Instance.Model1.Blocks, RbtPos, PosiPos, path)
            tmat.Invert()
            tmat *= Too
            Dim WorkVtr As Vector3D = CType(tmat * vectorToCurrent, Vector3D)

            ' Only X, Y and Z are filled. Fields 4 to 15 keep their values.
            NumUpDown1.Value = CType(WorkVtr.X, Decimal)
            NumUpDown2.Value = CType(WorkVtr.Y, Decimal)
            NumUpDown3.Value = CType(WorkVtr.Z, Decimal)
        End If

    End Sub

    '=====================================================================
    ' 機能：RSTセットボタンイベント
    ' 説明：
    ' 備考：
    '=====================================================================
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim WorldCurrent As New Point3D

        ' In each axis, the world vector goes into field 7, 8 or 9. If that field was locked by
        ' SetNumeric, the value goes into field 1, 2 or 3 instead. For example, with bit 256
        ' clear, X lands in NumUpDown1.
        If frmView.Instance.GetToolToCurrentMarkVector(m_RbtNo, WorldCurrent) = False Then Exit Sub

        If NumUpDown7.ReadOnly = True Then
            NumUpDown1.Value = CType(WorldCurrent.X, Decimal)
        Else
            NumUpDown7.Value = CType(WorldCurrent.X, Decimal)
        End If

        If NumUpDown8.ReadOnly = True Then
            NumUpDown2.Value = CType(WorldCurrent.Y, Decimal)
        Else
            NumUpDown8.Value = CType(WorldCurrent.Y, Decimal)
        End If

        If NumUpDown9.ReadOnly = True Then
            NumUpDown3.Value = CType(WorldCurrent.Z, Decimal)
        Else
            NumUpDown9.Value = CType(WorldCurrent.Z, Decimal)
        End If

    End Sub

    Private Sub FrmParallel_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' The current mark may have been removed while the dialog was inactive. If the work system
        ' is still selected, switching to the robot system runs RadioButton5's handler, which
        ' zeroes all fields.
        If frmView.Instance.m_JointMark(3).Exist = False Then
            'カレントマークが無い場合の為
            If RadioButton6.Checked = True Then
                RadioButton5.Checked = True
            End If
        End If
    End Sub

    '=====================================================================
    ' 機能：NumUpDownEnterイベント
    ' 説明：数値を全選択する
    ' 備考：
    '=====================================================================
    Private Sub NumUpDownSelectAll(ByVal sender As Object, ByVal e As EventArgs) _
        Handles NumUpDown1.Enter, NumUpDown2.Enter, NumUpDown3.Enter, NumUpDown4.Enter, NumUpDown5.Enter _
              , NumUpDown6.Enter, NumUpDown7.Enter, NumUpDown8.Enter, NumUpDown9.Enter, NumUpDown10.Enter _
              , NumUpDown11.Enter, NumUpDown12.Enter, NumUpDown13.Enter, NumUpDown14.Enter, NumUpDown15.Enter

        ' sender is an Object, so Select(start, length) is called late-bound under Option Strict
        ' off. Selecting the whole text means typing replaces the value.
        sender.Select(0, sender.Text.Length)

    End Sub

    '=====================================================================
    ' 機能：フォームクロージング
    ' 説明：
    ' 備考：
    '=====================================================================
    Private Sub FrmParallel_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '画面位置保存
        If Not m_PosApplied Then Exit Sub
        ' Saving happens only after a load that reached the restore, so a cancelled load never
        ' writes a position.
        Dim ClsPos As ClsMoniPosMgr = ClsMoniPosMgr.Instance
        With ClsPos
            .SavePosition(Me, m_RbtNo, m_TitleNo)
        End With
    End Sub
End Class
