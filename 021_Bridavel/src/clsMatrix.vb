' Reads a matrix as three vectors Mx, My and Mz through ClsVector.SetData, each made of three
' 8-byte doubles, so 72 bytes from Posi; GetMatPosi then gives the offset just past them.
Option Strict On
Option Explicit On

Public Class ClsMatrix
    Private m_Posi As Integer

    ReadOnly Property GetMatPosi() As Integer
        Get
            Return m_Posi
        End Get
    End Property

    Public Sub SetData(ByVal Data() As Byte, ByVal Posi As Integer, ByRef Mat As ST_MATRIX)
        m_Posi = Posi

        Dim V As New ClsVector

        V.SetData(Data, m_Posi, Mat.Mx)
        m_Posi = V.GetVecPosi

        V.SetData(Data, m_Posi, Mat.My)
        m_Posi = V.GetVecPosi

        V.SetData(Data, m_Posi, Mat.Mz)
        m_Posi = V.GetVecPosi

    End Sub

End Class
