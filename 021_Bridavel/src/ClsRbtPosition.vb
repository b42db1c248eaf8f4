''' <summary>
''' Captures the current pose of one robot as fifteen values read by index. GetRbtPosition copies
''' six joint values into the robot's kinematic object, calls Cptob, and then stores X, Y and Z
''' times 1000, the angles a, b and c, three more robot axes and six positioner axes. When there is
''' no kinematic object for the robot, every value and GetSp stay zero.
''' </summary>
Public Class ClsRbtPosition
    Dim m_RbtPosi As Double() = New Double(14) {}
    Dim m_Sp As Integer
    Public ReadOnly Property GetSp As Integer
        Get
            Return m_Sp
        End Get
    End Property

    Default Public ReadOnly Property GetPosi(ByVal Index As Integer) As Double
        Get
            Return m_RbtPosi(Index)
        End Get
    End Property

    Public Sub GetRbtPosition(ByVal RbtNo As Integer)

        Dim Common As New ClsJobEditCmm()

        m_Sp = 0
        Common.ArrayClear(0.0, m_RbtPosi)
        If Not (g_RobotKinematic(RbtNo, 1) Is Nothing) Then
            Dim r = g_RobotKinematic(RbtNo, 1)
            For i = 0 To 5
                r.angle(i) = g_RobotPosition(RbtNo, i)
            Next
            r.Cptob()

            m_Sp = CInt(r.SP)
            m_RbtPosi(0) = r.X * 1000S
            m_RbtPosi(1) = r.Y * 1000S
            m_RbtPosi(2) = r.Z * 1000S
            m_RbtPosi(3) = r.a
            m_RbtPosi(4) = r.b
            m_RbtPosi(5) = r.c
            For i = 0 To 2    'T,U,V
                m_RbtPosi(6 + i) = g_RobotPosition(RbtNo, 6 + i)
            Next

            For i = 0 To 5     '外部軸X,Y,Z,r,s,t
                m_RbtPosi(9 + i) = g_PositionerPosition(RbtNo, i)
            Next
            r = Nothing
        End If
    End Sub
End Class
