' Decodes a robot position from bytes and formats it as text. A record is a 16-bit control word, a
' 1-byte speed value, then 15 axes in m_AxisInfo order stored in hundredths. Each axis takes 4
' bytes except A, B and C, which take 2, giving 57 bytes in all, after which GetRbtPosi gives the
' next offset. StrFormat writes the control word in binary and each axis with two decimals, asking
' ClsRbtData which control bit belongs to each axis.
Option Strict Off
Option Explicit On

Public Class ClsRbtPosi
    Public Structure AXIS_INFO
        Dim Name As String
        Dim Size As Integer
        Dim Dtype As String
    End Structure

    ''' <summary>
    ''' Order and Size define the record layout read by SetData and the text order; Dtype is the key
    ''' passed to GetRbtExtIndex.
    ''' </summary>
    Private m_AxisInfo() As AXIS_INFO = New AXIS_INFO() {New AXIS_INFO With {.Name = "X", .Size = 4, .Dtype = "N_X"}, _
                                                         New AXIS_INFO With {.Name = "Y", .Size = 4, .Dtype = "N_Y"}, _
                                                         New AXIS_INFO With {.Name = "Z", .Size = 4, .Dtype = "N_Z"}, _
                                                         New AXIS_INFO With {.Name = "A", .Size = 2, .Dtype = "N_A"}, _
                                                         New AXIS_INFO With {.Name = "B", .Size = 2, .Dtype = "N_B"}, _
                                                         New AXIS_INFO With {.Name = "C", .Size = 2, .Dtype = "N_C"}, _
                                                         New AXIS_INFO With {.Name = "R", .Size = 4, .Dtype = "N_R"}, _
                                                         New AXIS_INFO With {.Name = "S", .Size = 4, .Dtype = "N_S"}, _
                                                         New AXIS_INFO With {.Name = "T", .Size = 4, .Dtype = "N_T"}, _
                                                         New AXIS_INFO With {.Name = "U", .Size = 4, .Dtype = "N_U"}, _
                                                         New AXIS_INFO With {.Name = "V", .Size = 4, .Dtype = "N_V"}, _
                                                         New AXIS_INFO With {.Name = "W", .Size = 4, .Dtype = "N_W"}, _
                                                         New AXIS_INFO With {.Name = "J", .Size = 4, .Dtype = "N_J"}, _
                                                         New AXIS_INFO With {.Name = "K", .Size = 4, .Dtype = "N_K"}, _
                                                         New AXIS_INFO With {.Name = "L", .Size = 4, .Dtype = "N_L"}}
    Private m_CRbtData As New ClsRbtData
    Private m_Posi As Integer

    ReadOnly Property GetRbtPosi() As Integer
        Get
            Return m_Posi
        End Get
    End Property

    Public Sub SetData(ByVal Data() As Byte, ByVal Posi As Integer, ByRef RbtPosi As ST_POSITION)

        Dim workPosi As Integer
        Dim i As Integer

        m_Posi = Posi

        ' Always 15 axes, matching m_AxisInfo; the loop below indexes both arrays by i.
        ReDim RbtPosi.Axis(14)
        RbtPosi.Cntl = System.BitConverter.ToInt16(Data, m_Posi)
        m_Posi += 2
        RbtPosi.Sp = Data(m_Posi)
        m_Posi += 1

        For i = 0 To RbtPosi.Axis.Length - 1
            If m_AxisInfo(i).Size = 2 Then
                workPosi = System.BitConverter.ToInt16(Data, m_Posi)
            Else
                workPosi = System.BitConverter.ToInt32(Data, m_Posi)
            End If

            ' Values are stored in hundredths, so a raw 12345 gives 123.45 and a 2-byte -500 gives
            ' -5.00.
            RbtPosi.Axis(i) = CDbl(workPosi) * 0.01
            m_Posi += m_AxisInfo(i).Size
        Next

    End Sub

    Public Function StrFormat(ByVal RbtPosi As ST_POSITION) As String
        Dim CText As New ClsToText
        Dim ResultStr As String = "SP "
        Dim Value As String
        Dim Ext As Integer = 0
        Dim Index As Integer = 0

        ' When the KYOUJI_CNTL bit is clear, every value is printed as "*".
        If (RbtPosi.Cntl And KYOUJI_CNTL) = 0 Then Return StrFormat2()

        ' Cntl in base 2, aligned to 4 digits by DegitAlign.
        Value = System.Convert.ToString(RbtPosi.Cntl, 2)

        ResultStr = ResultStr & CText.DegitAlign(Value, 4)

        For i As Integer = 0 To RbtPosi.Axis.Length - 1
            ResultStr = ResultStr & " "
            ResultStr = ResultStr & m_AxisInfo(i).Name
            ResultStr = ResultStr & " "
            Value = RbtPosi.Axis(i).ToString("0.00")
            Index = m_CRbtData.GetRbtExtIndex(m_AxisInfo(i).Dtype, Ext)

            ' The first operand is non-zero here, and under Option Strict Off the comparison's
            ' True (-1) keeps all its bits. The test therefore reduces to whether Cntl lacks the
            ' axis's Ext bit, and such axes are shown in parentheses.
            If (RbtPosi.Cntl And KYOUJI_CNTL) And _
               (RbtPosi.Cntl And Ext) = 0 Then
                Value = "(" & Value & ")"
            End If

            ResultStr = ResultStr & Value

        Next

        Return ResultStr
    End Function

    Private Function StrFormat2() As String
        Dim ResultStr As String = "SP *"

        ' Output begins "SP * X * Y *" and covers all 15 axes.
        For i As Integer = 0 To m_AxisInfo.Length - 1
            ResultStr += " " & m_AxisInfo(i).Name
            ResultStr += " *"
        Next

        Return ResultStr
    End Function

End Class
