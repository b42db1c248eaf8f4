''' <summary>
''' A two-state switch drawn in a picture box, choosing one of four images by value and enabled
''' state. A click on an enabled control raises Clicked; if no handler sets cancel, the value flips
''' and ToggleChanged is raised. Setting Value or Enabled from code only redraws and raises neither
''' event.
''' </summary>
Public Class ToggleButton

    Public Enum ValueEnum
        SwOn
        SwOff
    End Enum

    Dim m_value As ValueEnum

    Public Property ImageOn As Image
    Public Property ImageOff As Image
    Public Property ImageOnGray As Image
    Public Property ImageOffGray As Image

    Public Property Value() As ValueEnum
        Get
            Return m_value
        End Get
        Set(ByVal value As ValueEnum)
            m_value = value
            UpdateControl()
        End Set
    End Property

    Public Overloads Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal value As Boolean)
            MyBase.Enabled = value
            UpdateControl()
        End Set
    End Property

    Public Event Clicked(ByRef cancel As Boolean)
    Public Event ToggleChanged()

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        If Enabled = False Then Return

        Dim cancel As Boolean = False
        ' cancel is passed ByRef, so any handler that sets it to True stops the flip.
        RaiseEvent Clicked(cancel)
        If cancel Then Return

        Dim oldValue = Value
        ' Any value other than SwOn becomes SwOn, and SwOn becomes SwOff.
        Value = If(Value <> ValueEnum.SwOn, ValueEnum.SwOn, ValueEnum.SwOff)
        UpdateControl()
        RaiseEvent ToggleChanged()

    End Sub

    ''' <summary>
    ''' The gray images are used whenever the control is disabled, whatever the value.
    ''' </summary>
    Private Sub UpdateControl()
        If Enabled Then
            If Value = ValueEnum.SwOn Then
                PictureBox1.Image = ImageOn
            Else
                PictureBox1.Image = ImageOff
            End If
        Else
            If Value = ValueEnum.SwOn Then
                PictureBox1.Image = ImageOnGray
            Else
                PictureBox1.Image = ImageOffGray
            End If
        End If
    End Sub
End Class
