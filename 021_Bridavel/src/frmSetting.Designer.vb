<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetting
    Inherits System.Windows.Forms.Form

    Private m_SoftLimitContolMap As New Dictionary(Of CheckBox, SoftLimitControl)
    Private m_EditLmt(23) As Boolean
    Private m_txtBoxValues As New Dictionary(Of String, String)
    Private m_txtBoxSelectionStart As New Dictionary(Of String, Integer)
    Public mnSubFile(7) As System.Windows.Forms.ToolStripMenuItem
    Public cboBit(29) As System.Windows.Forms.ComboBox
    Public lblBit(29) As System.Windows.Forms.Label
    Public lblBitId(1) As System.Windows.Forms.Label
    Public lblOpe(5) As System.Windows.Forms.Label
    Public optView(1) As System.Windows.Forms.RadioButton
    Public sldOpe(5) As System.Windows.Forms.TrackBar
    Private m_cboBitR34(29) As System.Windows.Forms.ComboBox
    Private m_lblBitR34(29) As System.Windows.Forms.Label
    Private m_lblBitIdR34(1) As System.Windows.Forms.Label
    Private m_ConnectSettings(3) As ConnectSettings
    Private m_txtSoftLimit(23) As System.Windows.Forms.TextBox
    Private m_RegNoRecvPosition() As Integer = {0, 2, 4, 6}
    Private m_RegNoSendPosition() As Integer = {1, 3, 5, 7}

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents _mnSubFile_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnSubFile_1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents _mnSubFile_2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnSubFile_3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnSubFile_4 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents _mnSubFile_5 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnSubFile_6 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents _mnSubFile_7 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnFile As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _MainMenu As System.Windows.Forms.MenuStrip
    Public WithEvents chkBit As System.Windows.Forms.CheckBox
    Public WithEvents _cboBit_29 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit_28 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit_27 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit_26 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit_25 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit_24 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit_23 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit_22 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit_21 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit_20 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit_19 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit_18 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit_15 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit_16 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit_17 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit_14 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit_13 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit_12 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit_11 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit_10 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit_9 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit_8 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit_7 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit_6 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit_5 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit_4 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit_3 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit_2 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit_1 As System.Windows.Forms.ComboBox
    Public WithEvents _cboBit_0 As System.Windows.Forms.ComboBox
    Public WithEvents _lblBitId_1 As System.Windows.Forms.Label
    Public WithEvents _lblBit_29 As System.Windows.Forms.Label
    Public WithEvents _lblBit_28 As System.Windows.Forms.Label
    Public WithEvents _lblBit_27 As System.Windows.Forms.Label
End Class
