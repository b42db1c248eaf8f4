Option Strict On
Option Explicit On

''' <summary>
''' 溶接条件生成のジョブ出力で使う V 直線(VMOVE OFFSET 命令)の速度・PASS・オフセット X,Y,Z の設定画面
''' </summary>
Public Class frmVLine
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The dialog edits this object in place; its fields are written back only in ButtonOK_Click,
    ''' so Cancel leaves them as they were.
    ''' </summary>
    Private ReadOnly m_Data As VLineData
    Private ReadOnly numSpeed As New NumericUpDown With {.Minimum = 1, .Maximum = 9999}
    Private ReadOnly numPass As New NumericUpDown With {.Minimum = 0, .Maximum = 3}
    ''' <summary>
    ''' The X, Y and Z offset boxes get two decimals and a range of -9999.99 to 9999.99 in the
    ''' constructor, after the layout loop.
    ''' </summary>
    Private ReadOnly numXyz() As NumericUpDown = {New NumericUpDown, New NumericUpDown, New NumericUpDown}
    Private WithEvents ButtonOK As New Button With {.Text = "OK"}
    ''' <summary>
    ''' A button whose DialogResult is Cancel closes a modal dialog without running any write-back
    ''' code.
    ''' </summary>
    Private WithEvents ButtonCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}

    Public Sub New(ByVal Data As VLineData)
        m_Data = Data
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(240, 210)
        ' Labels and boxes are paired by index, and each row sits 30 px below the previous one.
        Dim Names() As String = {"V", "PASS", "X", "Y", "Z"}
        Dim Nums() As NumericUpDown = {numSpeed, numPass, numXyz(0), numXyz(1), numXyz(2)}
        For i As Integer = 0 To Names.Length - 1
            Controls.Add(New Label With {.Text = Names(i), .Location = New Point(16, 14 + i * 30), .AutoSize = True})
            Nums(i).Location = New Point(90, 12 + i * 30)
            Nums(i).Width = 120
            Controls.Add(Nums(i))
        Next
        For Each n As NumericUpDown In numXyz
            n.DecimalPlaces = 2
            n.Minimum = -9999.99D
            n.Maximum = 9999.99D
        Next
        ButtonOK.Location = New Point(40, 170)
        ButtonCancel.Location = New Point(130, 170)
        Controls.AddRange(New Control() {ButtonOK, ButtonCancel})
        AcceptButton = ButtonOK
        CancelButton = ButtonCancel
    End Sub

    Private Sub frmVLine_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Text = My.Resources.ResourceManager.GetString("JO_frmVLineTitle")
        ' Speed and Pass are clamped first because setting Value outside Minimum to Maximum
        ' throws; for example, a stored Speed of 0 shows as 1.
        numSpeed.Value = Math.Max(numSpeed.Minimum, Math.Min(numSpeed.Maximum, m_Data.Speed))
        numPass.Value = Math.Max(numPass.Minimum, Math.Min(numPass.Maximum, m_Data.Pass))
        ' These values are not clamped, so X, Y and Z must already lie within ±9999.99.
        numXyz(0).Value = CDec(m_Data.X)
        numXyz(1).Value = CDec(m_Data.Y)
        numXyz(2).Value = CDec(m_Data.Z)
    End Sub

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        m_Data.Speed = CInt(numSpeed.Value)
        m_Data.Pass = CInt(numPass.Value)
        m_Data.X = CDbl(numXyz(0).Value)
        m_Data.Y = CDbl(numXyz(1).Value)
        m_Data.Z = CDbl(numXyz(2).Value)
        ' Setting DialogResult closes the form when it was shown with ShowDialog.
        DialogResult = DialogResult.OK
    End Sub

End Class
