''' <summary>
''' Shows one robot's number, elapsed time and a status text with a background color in labels. Each
''' property setter writes straight into its label. Status and StatusColor keep no field of their
''' own and read back from the label. Disabling the control blanks the time and status with
''' placeholder text but keeps the stored robot number and time.
''' </summary>
Public Class EmulatorTime
    Dim m_robotNo As Integer
    Dim m_totalTime As ULong

    Public Property RobotNo() As Integer
        Get
            Return m_robotNo
        End Get
        Set(ByVal value As Integer)
            m_robotNo = value
            lblRobotNo.Text = String.Format("R{0}", m_robotNo)
        End Set
    End Property

    Public Property TotalTime() As ULong
        Get
            Return m_totalTime
        End Get
        Set(ByVal value As ULong)
            m_totalTime = value
            ' TotalTime is read as milliseconds. For example, 3723000 shows as "01 : 02 : 03".
            ' "hh" gives only the hours part, so whole days are dropped, and values above
            ' Integer.MaxValue cannot pass through CInt.
            Dim t As New TimeSpan(0, 0, 0, 0, CInt(m_totalTime))
            lblTotalTime.Text = t.ToString("hh\ \:\ mm\ \:\ ss")
        End Set
    End Property

    Public Property Status() As String
        Get
            Return lblStatus.Text
        End Get
        Set(ByVal value As String)
            lblStatus.Text = value
        End Set
    End Property

    Public Property StatusColor() As Color
        Get
            Return lblStatus.BackColor
        End Get
        Set(value As Color)
            lblStatus.BackColor = value
        End Set
    End Property


    Public Shadows Property Enabled As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal value As Boolean)
            MyBase.Enabled = value
            If value = False Then
                lblTotalTime.Text = "-- : -- : --"
                lblStatus.Text = "----------------"
                lblStatus.BackColor = Color.Transparent
            Else
                'Nop
            End If
        End Set
    End Property
End Class
