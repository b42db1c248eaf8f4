' Reads a 3-D vector from bytes in either of two encodings and formats it. SetData takes three
' 8-byte doubles (24 bytes) and SetData2 takes three 32-bit integers in hundredths (12 bytes).
' Both leave GetVecPosi just past the data, so callers such as ClsMatrix can chain reads.
Option Strict On
Option Explicit On

Public Class ClsVector
    Private m_Posi As Integer

    ReadOnly Property GetVecPosi() As Integer
        Get
            Return m_Posi
        End Get
    End Property

    Public Sub SetData(ByVal Data() As Byte, ByVal Posi As Integer, ByRef Vec As ST_VECTOR)
        m_Posi = Posi
        Dim f As Double = 0.0
        Vec.x = System.BitConverter.ToDouble(Data, m_Posi)
        m_Posi += 8
        Vec.y = System.BitConverter.ToDouble(Data, m_Posi)
        m_Posi += 8
        Vec.z = System.BitConverter.ToDouble(Data, m_Posi)
        m_Posi += 8
    End Sub
    Public Sub SetData2(ByVal Data() As Byte, ByVal Posi As Integer, ByRef Vec As ST_VECTOR)
        m_Posi = Posi
        ' A stored 1050 gives 10.5.
        Dim value As Integer = System.BitConverter.ToInt32(Data, m_Posi)
        Vec.x = value * 0.01
        m_Posi += 4
        value = System.BitConverter.ToInt32(Data, m_Posi)
        Vec.y = value * 0.01
        m_Posi += 4
        value = System.BitConverter.ToInt32(Data, m_Posi)
        Vec.z = value * 0.01
        m_Posi += 4
    End Sub

    Public Function StrFormat(ByVal Vec As ST_VECTOR) As String

        ' Produces text such as " X 1.00 Y -2.50 Z 0.00".
        Dim Result As String = " X " & Vec.x.ToString("0.00")
        Result += " Y " & Vec.y.ToString("0.00")
        Result += " Z " & Vec.z.ToString("0.00")

        Return Result

    End Function

End Class
