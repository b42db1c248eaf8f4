Partial Class frmMake
    Inherits System.Windows.Forms.Form

    Public WithEvents _MainMenu As System.Windows.Forms.MenuStrip
    Public WithEvents mnFile As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnSubFile_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnDisp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnSubDisp_3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnHelp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnSubHelp_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnSubHelp_1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents _mnSubHelp_2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents tlbMake As System.Windows.Forms.ToolStrip
    Public WithEvents _tlsb_Save As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents AssemblyTreeViewEx1 As devDept.CustomControls.AssemblyTreeViewEx
    Friend WithEvents dg As System.Windows.Forms.DataGridView
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents Model1 As Global.Bridavel.WindowsApplication1.MyModel
    Friend WithEvents Timer1 As Timer
    Friend WithEvents Model2 As Global.Bridavel.WindowsApplication1.MyModel

    Friend WithEvents Timer2 As Timer
    Friend WithEvents _btn_bulk_color As Button
    Friend WithEvents RemoveHistryBtn As Button
    Friend WithEvents Label7 As Label
    Friend WithEvents OpenHistoryBtn As Button
    Friend WithEvents SaveHistoryBtn As Button
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents LabelFsize As Label
    Friend WithEvents SaveTimer As Timer
    Public WithEvents mnLayer As ToolStripMenuItem
    Public WithEvents _mnSubLayer_0 As ToolStripMenuItem
    Public WithEvents _mnSubLayer_1 As ToolStripMenuItem
    Public WithEvents _mnSubLayer_2 As ToolStripMenuItem
    Public WithEvents _mnSubLayer_3 As ToolStripMenuItem
    Public WithEvents _mnSubLayer_4 As ToolStripMenuItem
    Public WithEvents _mnSubLayer_5 As ToolStripMenuItem
    Friend WithEvents Label1 As Label
    Friend WithEvents _btn_bulk_layer As Button
    Friend WithEvents ColorLabel As Label
    Friend WithEvents alphaCombo As ComboBox

    Friend WithEvents LayerCombo As ComboBox

    Public WithEvents _list_History As ListBox
    Friend WithEvents _menu_RightClick As ContextMenuStrip
End Class
