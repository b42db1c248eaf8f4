''' <summary>
''' A single shared dialog edits the wire extension of the robot in g_CommRobot, for its current
''' torch and tool. Slot 1 of g_WireExt holds the value in use and slot 0 the standard value. Apply
''' writes the numeric box into slot 1, and Default copies slot 0 into slot 1. Both then push the
''' value to frmView and, in pre-collision-check mode, to the tool path form, then close.
''' UpdateOperateRobotNo reloads the title and value whenever the robot changes.
''' </summary>
Public Class frmWireExt

    Private Shared _Instance As frmWireExt   'インスタンスを格納するフィールド

    Public Shared ReadOnly Property Instance() As frmWireExt
        Get
            ' A closed form is disposed, so the next access builds a fresh one instead of
            ' returning the dead instance.
            If _Instance Is Nothing OrElse _Instance.IsDisposed Then
                _Instance = New frmWireExt
            End If
            Return _Instance
        End Get
    End Property

    Private Sub frmWireExt_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Owner must be set before showing; the dialog opens against the owner's right edge,
        ' aligned with its top.
        Me.Location = New Point(Me.Owner.Location.X + Me.Owner.Width, Me.Owner.Location.Y)

        '運転ロボットNo.更新
        UpdateOperateRobotNo()

        lblWireExt.Text = My.Resources.ResourceManager.GetString("TC_WireExt_01") '"突き出し(mm) :"
        btnApply.Text = My.Resources.ResourceManager.GetString("TC_WireExt_02") '"適用"
        btnDefault.Text = My.Resources.ResourceManager.GetString("TC_WireExt_03") '"標準に戻す"

    End Sub

    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click

        g_WireExt(g_CommRobot, g_TorchNo(g_CommRobot), g_ToolNo(g_CommRobot), 1) = numWireExt.Value
        frmView.Instance.changeWireExt(g_CommRobot, g_WireExt(g_CommRobot, g_TorchNo(g_CommRobot), g_ToolNo(g_CommRobot), 1)) 'View.vb
        ' The tool path form's wire length is synced only while that form is visible and in
        ' pre-collision-check mode.
        If (g_ModelType = enKind.PreCollCheck OrElse frmToolPath.Instance.m_FormOpenMode = frmToolPath.FormToolPathOpenMode.PreColCheck) AndAlso frmToolPath.Instance.Visible Then frmToolPath.Instance.numWireLength.Value = g_WireExt(g_CommRobot, g_TorchNo(g_CommRobot), g_ToolNo(g_CommRobot), 1)
        If frmView.Instance.Visible Then frmView.Instance.Activate() '2021.10.06 Add

        Me.Close()

    End Sub

    Private Sub btnDefault_Click(sender As Object, e As EventArgs) Handles btnDefault.Click

        '初期化
        numWireExt.Value = g_WireExt(g_CommRobot, g_TorchNo(g_CommRobot), g_ToolNo(g_CommRobot), 0)
        g_WireExt(g_CommRobot, g_TorchNo(g_CommRobot), g_ToolNo(g_CommRobot), 1) = g_WireExt(g_CommRobot, g_TorchNo(g_CommRobot), g_ToolNo(g_CommRobot), 0)
        frmView.Instance.changeWireExt(g_CommRobot, g_WireExt(g_CommRobot, g_TorchNo(g_CommRobot), g_ToolNo(g_CommRobot), 1)) 'View.vb
        If (g_ModelType = enKind.PreCollCheck OrElse frmToolPath.Instance.m_FormOpenMode = frmToolPath.FormToolPathOpenMode.PreColCheck) AndAlso frmToolPath.Instance.Visible Then frmToolPath.Instance.numWireLength.Value = g_WireExt(g_CommRobot, g_TorchNo(g_CommRobot), g_ToolNo(g_CommRobot), 1)
        If frmView.Instance.Visible Then frmView.Instance.Activate() '2021.10.06 Add

        Me.Close()

    End Sub

    ''' <summary>運転ロボットNo.更新処理</summary>
    Public Sub UpdateOperateRobotNo()

        ' g_CommRobot is zero-based, so robot 0 is titled "[RB1]".
        Me.Text = My.Resources.ResourceManager.GetString("TC_WireExt_Title") & "[RB" & (g_CommRobot + 1).ToString & "]"

        numWireExt.Value = g_WireExt(g_CommRobot, g_TorchNo(g_CommRobot), g_ToolNo(g_CommRobot), 1)
        ' If the box shows empty text, the value is written back so it is displayed.
        If numWireExt.Text = "" Then numWireExt.Text = numWireExt.Value.ToString

        '2022.11.04 Add 数値入力ボックス内のテキストを選択する
        '内部のテキストボックスを取得
        Dim guiTargetControl As TextBox = numWireExt.Controls.OfType(Of TextBox).FirstOrDefault()
        '取得したTextBoxを選択状態にする
        guiTargetControl.SelectAll()

        '20240820 Add
        Me.ActiveControl = numWireExt
    End Sub

End Class
