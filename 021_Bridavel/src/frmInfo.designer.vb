Partial Class frmInfo
    Inherits System.Windows.Forms.Form

    Private m_EditPosture(2) As Boolean
    Private m_EditTorch(1) As Boolean
    Private m_EditAxis(14) As Boolean
    Private m_EditDev(14) As Boolean
    Private m_EditCrdnt(20) As Boolean
    Private m_JointVec(2) As devDept.Geometry.Vector3D
    Private m_TorchVec(2) As devDept.Geometry.Vector3D
    Private m_RobotVec(2) As devDept.Geometry.Vector3D
    Private m_AxisSpeed(14) As Single
    Public chkPosture(2) As System.Windows.Forms.CheckBox
    Public cmdInit(1) As System.Windows.Forms.Button
    Public fraInfo(11) As System.Windows.Forms.GroupBox
    Public fraTab(4) As System.Windows.Forms.GroupBox
    Public lblSngl(1) As System.Windows.Forms.Label
    Public lblPosture(6) As System.Windows.Forms.Label
    Public lblTorch(4) As System.Windows.Forms.Label
    Public mnSubSearch(13) As System.Windows.Forms.ToolStripMenuItem
    Public mnSubWire(42) As System.Windows.Forms.ToolStripMenuItem
    Public optRAxis(3) As System.Windows.Forms.RadioButton
    Public optRCrdnt(3) As System.Windows.Forms.RadioButton
    Public optRobot(3) As System.Windows.Forms.RadioButton
    Public optSpeed1(2) As System.Windows.Forms.RadioButton
    Public optSpeed2(2) As System.Windows.Forms.RadioButton
    Public optSpeed3(2) As System.Windows.Forms.RadioButton
    Public optSpeed4(2) As System.Windows.Forms.RadioButton
    Public txtAxis(14) As System.Windows.Forms.TextBox
    Public txtCrdnt(20) As System.Windows.Forms.TextBox
    Public txtCursor(11) As System.Windows.Forms.TextBox
    Public txtDev(14) As System.Windows.Forms.TextBox
    Public txtMouse(5) As System.Windows.Forms.TextBox
    Public txtPosture(2) As System.Windows.Forms.TextBox
    Public txtPostureVal(3) As System.Windows.Forms.TextBox
    Public txtSngl(1) As System.Windows.Forms.TextBox
    Public txtTorch(1) As System.Windows.Forms.TextBox
    Public txtTorchVal(2) As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        '이 호출은 Windows Form 디자이너에 필요합니다.
        InitializeComponent()
    End Sub

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Public WithEvents _mnSubSearch_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnSubSearch_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnSubSearch_2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnSubSearch_3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnSubSearch_4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnSubSearch_5 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnSubSearch_6 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnSubSearch_7 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnSubSearch_8 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnSubSearch_9 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnSubSearch_10 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnSubSearch_11 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnSubSearch_12 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnSubSearch_13 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnSearch As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnWire As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _MainMenu As System.Windows.Forms.MenuStrip
    Public WithEvents _optSpeed3_0 As System.Windows.Forms.RadioButton
    Public WithEvents _optSpeed3_1 As System.Windows.Forms.RadioButton
    Public WithEvents _optSpeed3_2 As System.Windows.Forms.RadioButton
    Public WithEvents fraSpeed3 As System.Windows.Forms.GroupBox
    Public WithEvents _cmdInit_1 As System.Windows.Forms.Button
    Public WithEvents _txtDev_14 As System.Windows.Forms.TextBox
    Public WithEvents _txtDev_13 As System.Windows.Forms.TextBox
    Public WithEvents _txtDev_12 As System.Windows.Forms.TextBox
    Public WithEvents _txtDev_11 As System.Windows.Forms.TextBox
    Public WithEvents _txtDev_10 As System.Windows.Forms.TextBox
    Public WithEvents _txtDev_9 As System.Windows.Forms.TextBox
    Public WithEvents _txtDev_8 As System.Windows.Forms.TextBox
    Public WithEvents _txtDev_7 As System.Windows.Forms.TextBox
    Public WithEvents _txtDev_6 As System.Windows.Forms.TextBox
    Public WithEvents _txtDev_5 As System.Windows.Forms.TextBox
    Public WithEvents _cmdInit_0 As System.Windows.Forms.Button
    Public WithEvents _txtDev_0 As System.Windows.Forms.TextBox
    Public WithEvents _txtDev_1 As System.Windows.Forms.TextBox
    Public WithEvents _txtDev_2 As System.Windows.Forms.TextBox
End Class
