''' <summary>
''' Dialog for editing the weld-start and weld-end line-shift Y values. The constructor loads both
''' spin boxes, OK copies them back into the parent form's fields, and Cancel leaves the parent
''' unchanged.
''' </summary>
Public Class frmLineShift

    Private m_ParentForm As frmJobOutput

    Public Sub New(ParentForm As frmJobOutput, LineShiftY_WeldStart As Double, LineShiftY_WeldEnd As Double)

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        m_ParentForm = ParentForm
        ' Assigning a value outside the control's Minimum/Maximum range throws, so callers must
        ' pass values within it.
        NumericUpDownY1.Value = CDec(LineShiftY_WeldStart)
        NumericUpDownY2.Value = CDec(LineShiftY_WeldEnd)

    End Sub

    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click

        ' Results go back by writing directly into the parent's fields, not through DialogResult.
        m_ParentForm.m_LineShiftY_WeldStart = CDbl(NumericUpDownY1.Value)
        m_ParentForm.m_LineShiftY_WeldEnd = CDbl(NumericUpDownY2.Value)
        Me.Close()

    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

    Private Sub frmVLine_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Captions load from localized resources, and a missing key leaves that caption empty.
        Me.Text = My.Resources.ResourceManager.GetString("JO_frmLineShiftTitle")
        GroupBoxWeldStart.Text = My.Resources.ResourceManager.GetString("JO_WeldStart")
        GroupBoxWeldEnd.Text = My.Resources.ResourceManager.GetString("JO_WeldEnd")
        LabelLineShift1.Text = My.Resources.ResourceManager.GetString("JO_CmdNameLineShift")
        LabelLineShift2.Text = My.Resources.ResourceManager.GetString("JO_CmdNameLineShift")
        LabelSkip1.Text = My.Resources.ResourceManager.GetString("JO_TypeNameLineShiftSkip")
        LabelSkip2.Text = My.Resources.ResourceManager.GetString("JO_TypeNameLineShiftSkip")
        ButtonOK.Text = My.Resources.ResourceManager.GetString("JO_OK")
        ButtonCancel.Text = My.Resources.ResourceManager.GetString("JO_Cancel")

    End Sub

End Class
