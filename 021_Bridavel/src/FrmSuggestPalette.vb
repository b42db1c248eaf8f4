Option Strict Off
Option Explicit On

''' <summary>
''' 命令追加(FrmEdit 追加モード)の横に出す命令パレット。
''' 命令定義の表示順(CMD_Seq)に命令とタイプを並べ、ダブルクリックで親の FrmEdit に命令を設定する。
''' </summary>
Public Class FrmSuggestPalette
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each entry is one list row: a command and its type number.
    ''' </summary>
    Private Structure CMD_TYPE
        Dim CmdNo As Integer
        Dim TypeNo As Integer
    End Structure

    Private WithEvents ListCmd As New ListBox
    ''' <summary>
    ''' This list runs parallel to ListCmd.Items. Load appends to both together, so a list index
    ''' picks the matching entry here.
    ''' </summary>
    Private m_Items As New List(Of CMD_TYPE)

    Public Sub New()
        FormBorderStyle = FormBorderStyle.SizableToolWindow
        ShowInTaskbar = False
        StartPosition = FormStartPosition.Manual
        Size = New Size(220, 400)
        Text = ClsResource.Instance.GetString("FJ_Edit_01")
        ListCmd.Dock = DockStyle.Fill
        ListCmd.IntegralHeight = False
        Controls.Add(ListCmd)
    End Sub

    Private Sub FrmSuggestPalette_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim JobDef As ClsJobDefine = ClsJobDefine.Instance
        Dim CmdList As New List(Of Integer)
        ' CmdList receives the command numbers in display order, and the list is built in that
        ' order.
        JobDef.GetCmdDispListSem(CmdList)
        For Each CmdNo As Integer In CmdList
            Dim Types As New List(Of ClsJobDefine.CODE_NAME)
            JobDef.GetTypeNameListSem(CmdNo, Types)
            ' Names holds two strings that are joined with a space to form the row text.
            Dim Names(1) As String
            For Each T As ClsJobDefine.CODE_NAME In Types
                ' A pair whose names cannot be read is skipped in both lists at once, which keeps
                ' the indexes of the two lists aligned.
                If JobDef.GetCmdTypeNameSem(CByte(CmdNo), CByte(T.Code), Names) = False Then Continue For
                m_Items.Add(New CMD_TYPE With {.CmdNo = CmdNo, .TypeNo = T.Code})
                ' Trim removes the joining space when one of the two names is empty.
                ListCmd.Items.Add((Names(0) & " " & Names(1)).Trim())
            Next
        Next
        ' The palette is placed against the owner's right edge. This and the closing handler need
        ' Owner to be set before Show.
        If Owner IsNot Nothing Then Location = New Point(Owner.Right, Owner.Top)
        ' 持ち主(命令追加)と一緒に閉じる
        If Owner IsNot Nothing Then AddHandler Owner.FormClosed, Sub(s, ev) Close()
    End Sub

    ''' <summary>パレットの使用可否</summary>
    Public Sub SetEnable(ByVal Enable As Boolean)
        ' A disabled list takes no double-clicks, so nothing reaches the owner while it is
        ' disabled.
        ListCmd.Enabled = Enable
    End Sub

    Private Sub ListCmd_DoubleClick(sender As Object, e As EventArgs) Handles ListCmd.DoubleClick
        Dim Index As Integer = ListCmd.SelectedIndex
        Dim Edit As FrmEdit = TryCast(Owner, FrmEdit)
        ' Nothing happens when no row is selected or when the owner is not a FrmEdit.
        If Index < 0 OrElse Edit Is Nothing Then Exit Sub
        ' The chosen command and type go to the owner first. Then the owner's Button1_Click runs
        ' as if it had been clicked, with the palette as sender.
        Edit.SetCmdAndType(m_Items(Index).CmdNo, m_Items(Index).TypeNo)
        Edit.Button1_Click(Me, EventArgs.Empty)
    End Sub

End Class
