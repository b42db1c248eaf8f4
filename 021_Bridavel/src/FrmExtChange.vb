' Dialog that lets the user pick two different extension axes and returns their axis numbers. The
' caller sets SetHeader and SetRbtNo before showing it. On Load, ChkExtAxis reads the axis
' information for the header and marks which of the nine entries in m_ExtAxis are present; if
' fewer than two are present, the dialog warns and cancels. Both combo boxes list the same marked
' axes, and each box's change handler clears a selection that matches the other box. The execute
' button turns the two chosen names into numbers in m_Replace, which the caller reads through
' GetData after an OK result.
Imports System.Windows.Forms
Imports System.Drawing

Public Class FrmExtChange

    Private m_RbtNo As Integer                      ' ロボット番号

    ''' <summary>
    ''' Data name passed to ClsDefToText.GetAxisUm in ChkExtAxis, so it must be set before the form
    ''' loads.
    ''' </summary>
    Public WriteOnly Property SetHeader() As String
        Set(ByVal value As String)
            m_Header = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the two axis numbers written by Button1; the entries stay 0 unless Button1 got past
    ''' its checks.
    ''' </summary>
    Public ReadOnly Property GetData() As Integer()
        Get
            Return m_Replace
        End Get
    End Property

    ''' <summary>
    ''' Used in the title and as the key for saving and restoring the form's position.
    ''' </summary>
    Public WriteOnly Property SetRbtNo() As Integer
        Set(ByVal value As Integer)
            m_RbtNo = value
        End Set
    End Property

    '==========================================================================
    '   機能｜フォームロード
    '   引数｜無し
    '   戻値｜無し
    '==========================================================================
    Private Sub FrmExtChange_Load(ByVal sender As System.Object, _
           ByVal e As System.EventArgs) Handles MyBase.Load

        Dim MoniPos As ClsMoniPosMgr

        ' 表示文字列セット
        Me.SetChar()

        Dim ExtChk As Integer           ' 拡張ｶｳﾝﾄ
        ' ChkExtAxis also fills m_AxisFlg, which SetComboBox needs, so it must run before the
        ' combo boxes are filled.
        ExtChk = Me.ChkExtAxis()        ' 拡張軸数を求める

        ' Two axes are needed, so the dialog cancels before the combo boxes are filled when 0 or 1
        ' axis is present, or when GetAxisUm fails and ChkExtAxis returns 0.
        If ExtChk < 2 Then
            Dim ErrMsg As String
            ErrMsg = ClsResource.Instance.GetString("FJ_ExtChange_04")

            MessageBox.Show(ErrMsg, "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
            Exit Sub
        End If

        Me.SetComboBox(Me.ComboBox1)
        Me.SetComboBox(Me.ComboBox2)

        ' Indexes 0 and 1 pick the first two listed axes, which differ; the check above guarantees
        ' that at least two entries exist.
        Me.ComboBox1.SelectedIndex = 0
        Me.ComboBox2.SelectedIndex = 1

        ' 位置調整
        MoniPos = ClsMoniPosMgr.Instance
        Call MoniPos.SetMoniPos(Me, m_RbtNo, 0)

    End Sub

#Region "文字列処理"
    '==========================================================================
    '   機能｜表示文字列セット
    '   引数｜無し
    '　返値｜無し
    '--------------------------------------------------------------------------
    '   機能説明｜
    '   備考　　｜
    '==========================================================================
    Private Sub SetChar()
        Dim Title As String

        'タイトル
        Title = ClsResource.Instance.GetString("FJ_ExtChange_01")

        ' The robot number is shown plus one, so 0 appears as [Rbt1].
        Title = Title & " [Rbt" & (m_RbtNo + 1).ToString & "]"
        Me.Text = Title

        'ボタン
        Me.Button1.Text = ClsResource.Instance.GetString("FJ_ExtChange_02")         ' 実行
        Me.Button2.Text = ClsResource.Instance.GetString("FJ_ExtChange_03")         ' 閉じる

    End Sub

#End Region


#Region "拡張軸を求める"
    '==========================================================================
    '   機能｜拡張軸を求める
    '   引数｜無し：
    '　返値｜無し：
    '--------------------------------------------------------------------------
    '   機能説明｜
    '   備考　　｜
    '==========================================================================
    Private Function ChkExtAxis() As Integer
        Dim Defn As ClsDefToText
        Dim bRet As Boolean
        Dim Axis As Integer
        Dim Chk As Integer
        Dim Count As Integer
        Dim Idx As Integer

        Dim cmn As ClsJobEditCmm

        Defn = New ClsDefToText
        '軸情報を取得
        bRet = Defn.GetAxisUm(m_Header)
        If Not bRet Then
            Return 0
        End If
        Axis = Defn.GetAxisInfo

        Chk = &H100                 ' 拡張軸U(256)から

        cmn = New ClsJobEditCmm

        ' 配列クリア
        Call cmn.ArrayClear(False, Me.m_AxisFlg)

        Count = 0
        ' Tests nine bits from 256 down to 1, one per m_ExtAxis entry: 256 maps to index 0 ("R"),
        ' 128 to index 1 ("S"), and so on down to 1 for index 8 ("L"). Example: axis info 384
        ' (256+128) flags R and S and returns 2.
        For Idx = 0 To 8
            If (Axis And Chk) <> 0 Then
                ' 拡張軸判定
                m_AxisFlg(Idx) = True
                Count = Count + 1       ' 拡張軸カウント
            End If
            Chk = Chk >> 1
        Next

        Return Count
    End Function

#End Region


#Region "コンボボックスセット"
    '==========================================================================
    '   機能｜コンボボックスセット
    '   引数｜無し：
    '　返値｜無し：
    '--------------------------------------------------------------------------
    '   機能説明｜
    '   備考　　｜
    '==========================================================================
    Private Sub SetComboBox(ByRef Combo As ComboBox)
        Dim Idx As Integer

        Combo.Items.Clear()

        ' Items keep the order of m_ExtAxis, so the same axis has the same index in both combo
        ' boxes, which the change handlers rely on when they compare SelectedIndex.
        For Idx = 0 To Me.m_ExtAxis.Length - 1
            If Me.m_AxisFlg(Idx) = True Then
                Combo.Items.Add(Me.m_ExtAxis(Idx))
            End If
        Next
    End Sub

#End Region


#Region "ボタン処理"
    '==========================================================================
    '   機能｜実行ボタン処理
    '   引数｜無し：
    '　返値｜無し：
    '--------------------------------------------------------------------------
    '   機能説明｜
    '               実行ボタンを押して情報を渡し、ダイアログを閉じ、呼び元で
    '               動作を行う。
    '   備考　　｜
    '==========================================================================
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Combo() As ComboBox
        Dim ErrMsg As String
        Dim Idx As Integer
        Dim Varstr As String
        Dim VarInt As Integer

        Combo = {Me.ComboBox1, Me.ComboBox2}
        Idx = 0

        For Idx = 0 To Combo.Length - 1
            ' A box can be left empty when a change handler has cleared a duplicate choice; in
            ' that case the dialog warns and stays open.
            If Combo(Idx).SelectedIndex = -1 Then
                ErrMsg = ClsResource.Instance.GetString("FJ_ExtChange_05")

                MessageBox.Show(ErrMsg, "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
        Next

        For Idx = 0 To Combo.Length - 1
            Varstr = CStr(Combo(Idx).SelectedItem)
            ' The name is looked up again in the full nine-entry array, so the number comes from
            ' its position there, not from its position in the shorter combo list. For example,
            ' with only T and U present, choosing U (combo index 1) gives index 3 and the value 9.
            VarInt = Array.IndexOf(Me.m_ExtAxis, Varstr)

            If VarInt < 0 Then
                ErrMsg = ClsResource.Instance.GetString("FJ_ExtChange_06")

                MessageBox.Show(ErrMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' 拡張軸番号のためR軸は6から
            Me.m_Replace(Idx) = VarInt + 6
        Next

        ' When the form is shown with ShowDialog, setting DialogResult closes it and returns OK to
        ' the caller, which then reads GetData.
        Me.DialogResult = DialogResult.OK
    End Sub

    '==========================================================================
    '   機能｜閉じるボタン処理
    '   引数｜無し：
    '　返値｜無し：
    '--------------------------------------------------------------------------
    '   機能説明｜
    '   備考　　｜
    '==========================================================================
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Me.DialogResult = DialogResult.Cancel

    End Sub

#End Region

#Region "コンボボックスの処理"
    '==========================================================================
    '   機能｜コンボ１でコンボ２と同じ値を選択した時の処理
    '   引数｜無し：
    '　返値｜無し：
    '--------------------------------------------------------------------------
    '   機能説明｜
    '   備考　　｜
    '==========================================================================
    Private Sub ComboBox1_SelectChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

        ' Choosing the axis already selected in ComboBox2 clears this box instead, so the two
        ' boxes can't hold the same axis; Button1 then asks for a selection.
        If Me.ComboBox1.SelectedIndex = Me.ComboBox2.SelectedIndex Then

            Me.ComboBox1.SelectedIndex = -1
        End If

    End Sub

    '==========================================================================
    '   機能｜コンボ２でコンボ１と同じ値を選択した時の処理
    '   引数｜無し：
    '　返値｜無し：
    '--------------------------------------------------------------------------
    '   機能説明｜
    '   備考　　｜
    '==========================================================================
    Private Sub ComboBox2_SelectChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged


        ' Same rule as ComboBox1's handler, with the roles of the two boxes swapped.
        If Me.ComboBox2.SelectedIndex = Me.ComboBox1.SelectedIndex Then

            Me.ComboBox2.SelectedIndex = -1
        End If

    End Sub

#End Region

    '==========================================================================
    '   機能｜フォームクローズ時のモニターポジション保存
    '   引数｜無し：
    '　返値｜無し：
    '--------------------------------------------------------------------------
    '   機能説明｜
    '   備考　　｜
    '==========================================================================
    Private Sub FrmExtChange_FormClose(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim MoniPos As ClsMoniPosMgr

        ' 位置調整
        MoniPos = ClsMoniPosMgr.Instance
        Call MoniPos.SavePosition(Me, m_RbtNo, 0)

        Exit Sub

    End Sub

    ''' <summary>
    ''' Nine axis names, matching the nine flags in m_AxisFlg and the nine bits tested in
    ''' ChkExtAxis.
    ''' </summary>
    Private m_ExtAxis() As String = {"R", "S", "T", "U", "V", "W", "J", "K", "L"}         ' 拡張軸
    Private m_Header As String                                  ' 格納データ名
    Private m_AxisUm As Integer                                 ' 軸情報
    Private m_AxisFlg(8) As Boolean                             ' 軸フラグ
    ''' <summary>
    ''' Two entries, one per combo box, filled by Button1 in box order.
    ''' </summary>
    Private m_Replace(1) As Integer                             ' 交換軸

End Class
