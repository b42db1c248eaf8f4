''' <summary>
''' Selects between job editing and emulation by wrapping a ToggleButton between two labels, and
''' hides itself in any other mode. Clicks on the inner toggle are passed on through Clicked, so a
''' handler can cancel them. A completed toggle sets Mode, and setting Mode from code takes the same
''' path: it refreshes the toggle, then raises ModeChanged with the previous mode.
''' </summary>
Public Class JobModeSwitch
    Private m_Mode As ModeEnum

    Public Enum ModeEnum
        None
        JobEdit
        Emulate
        ' neither editing nor emulating: the view follows the robots
        Monitor = None
    End Enum

    Public Property Mode() As ModeEnum
        Get
            Return m_Mode
        End Get
        Set(ByVal value As ModeEnum)
            Dim oldMode = m_Mode
            m_Mode = value
            ' Assigning the current mode again returns before UpdateControl, so ModeChanged fires
            ' only on an actual change.
            If m_Mode = oldMode Then Exit Property

            UpdateControl()
            RaiseEvent ModeChanged(oldMode)
        End Set
    End Property

    Public Shadows Property Enabled As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal value As Boolean)
            MyBase.Enabled = value
            UpdateControl()
        End Set
    End Property

    Public Event Clicked(ByRef cancel As Boolean)
    Public Event ModeChanged(ByVal before As ModeEnum)

    Private Sub JobModeSwitch_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.lblJobEdit.Text = My.Resources.Resources.ResourceManager.GetString("FF_View_41")
        Me.lblJobCheck.Text = My.Resources.Resources.ResourceManager.GetString("FF_View_42")

        ' Lays out the first label, the toggle and the second label left to right, then sizes the
        ' control to end at the right edge of the second label.
        Me.ToggleSw.Left = Me.lblJobEdit.Left + Me.lblJobEdit.Width
        Me.lblJobCheck.Left = Me.ToggleSw.Left + Me.ToggleSw.Width

        Me.Width = Me.lblJobCheck.Left + Me.lblJobCheck.Width
    End Sub

    Public Sub UpdateControl()
        If Mode = ModeEnum.JobEdit Then
            ToggleSw.Value = ToggleButton.ValueEnum.SwOff
            Me.Visible = True
        ElseIf Mode = ModeEnum.Emulate Then
            ToggleSw.Value = ToggleButton.ValueEnum.SwOn
            Me.Visible = True
        Else
            Me.Visible = False
        End If

        ' Runs in every mode, so the inner toggle greys out together with this control.
        ToggleSw.Enabled = Me.Enabled
    End Sub

    Private Sub ToggleSw_Clicked(ByRef cancel As Boolean) Handles ToggleSw.Clicked
        RaiseEvent Clicked(cancel)
    End Sub

    Private Sub ToggleSw_ToggleChanged() Handles ToggleSw.ToggleChanged
        ' SwOn maps to Emulate and SwOff to JobEdit, the reverse of the mapping in UpdateControl.
        Mode = If(ToggleSw.Value = ToggleButton.ValueEnum.SwOn, ModeEnum.Emulate, ModeEnum.JobEdit)
    End Sub
End Class
