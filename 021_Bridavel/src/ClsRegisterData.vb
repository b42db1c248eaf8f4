' Loads a register data file and shows each register as a row of a DataGridView. ReadFile reads a
' 256-byte header, which CrtHeader turns into a text of date, system name and robot name, and then
' reads 57-byte records into m_Rdata. SetDataGrid walks those records, formatting each field
' listed in m_RegInfo through DataForm and AxisData. ReadFile must run before SetDataGrid. The
' first field of each record sets m_CntlData and m_RegName, which the later fields of the same
' record read, so the table order matters.
Imports System.Windows.Forms
Imports System.IO

Public Class ClsRegisterData
    Public Structure REG_INFO
        Public Name As String
        Public Pos As Integer
        Public Size As Integer
        Public Dtype As String
        Public Len As String
    End Structure
    ''' <summary>
    ''' Layout of one 57-byte record: Pos is the byte offset and Size the byte count passed to
    ''' ClsRbtData.GetValue, Dtype selects the formatting path in DataForm, and Len is handed on to
    ''' the text formatter. The last field ends at 53 + 4 = 57 bytes, matching the record stride.
    ''' The "UN_CN" entry must stay first because it sets the control word the other fields test.
    ''' </summary>
    Dim m_RegInfo() As REG_INFO = {
            New REG_INFO With {.Name = "", .Pos = 0, .Size = 2, .Dtype = "UN_CN", .Len = 0},
            New REG_INFO With {.Name = "SP", .Pos = 2, .Size = 1, .Dtype = "UB_SP", .Len = 4},
            New REG_INFO With {.Name = "X", .Pos = 3, .Size = 4, .Dtype = "N_X", .Len = 0.2},
            New REG_INFO With {.Name = "Y", .Pos = 7, .Size = 4, .Dtype = "N_Y", .Len = 0.2},
            New REG_INFO With {.Name = "Z", .Pos = 11, .Size = 4, .Dtype = "N_Z", .Len = 0.2},
            New REG_INFO With {.Name = "A", .Pos = 15, .Size = 2, .Dtype = "N_A", .Len = 0.2},
            New REG_INFO With {.Name = "B", .Pos = 17, .Size = 2, .Dtype = "N_B", .Len = 0.2},
            New REG_INFO With {.Name = "C", .Pos = 19, .Size = 2, .Dtype = "N_C", .Len = 0.2},
            New REG_INFO With {.Name = "R", .Pos = 21, .Size = 4, .Dtype = "N_R", .Len = 0.2},
            New REG_INFO With {.Name = "S", .Pos = 25, .Size = 4, .Dtype = "N_S", .Len = 0.2},
            New REG_INFO With {.Name = "T", .Pos = 29, .Size = 4, .Dtype = "N_T", .Len = 0.2},
            New REG_INFO With {.Name = "U", .Pos = 33, .Size = 4, .Dtype = "N_U", .Len = 0.2},
            New REG_INFO With {.Name = "V", .Pos = 37, .Size = 4, .Dtype = "N_V", .Len = 0.2},
            New REG_INFO With {.Name = "W", .Pos = 41, .Size = 4, .Dtype = "N_W", .Len = 0.2},
            New REG_INFO With {.Name = "J", .Pos = 45, .Size = 4, .Dtype = "N_J", .Len = 0.2},
            New REG_INFO With {.Name = "K", .Pos = 49, .Size = 4, .Dtype = "N_K", .Len = 0.2},
            New REG_INFO With {.Name = "L", .Pos = 53, .Size = 4, .Dtype = "N_L", .Len = 0.2}
            }
    Dim m_CRbtData As ClsRbtData
    ''' <summary>
    ''' Sized for 255 records of 57 bytes (255 × 57 = 14535); ReadFile enlarges it for data number
    ''' 50500.
    ''' </summary>
    Dim m_Rdata(14534) As Byte
    Dim m_Header As String
    Dim m_CntlData As Integer
    Dim m_RegName As String

    Public ReadOnly Property GetHeader As String
        Get
            Return m_Header
        End Get
    End Property

    Public Function ReadFile(DataNo As Integer, [File] As String) As Boolean
        Dim RBt(255) As Byte
        Dim Len As Integer = 14535
        ' Data number 50500 holds 2048 records instead of 255, so 2048 × 57 = 116736 bytes are
        ' read.
        If DataNo = 50500 Then
            Len = 116736
            ReDim m_Rdata(Len - 1)
        End If
        Try
            Using Strm = New FileStream([File], FileMode.Open, FileAccess.Read)
                ' The first 256 bytes are the header passed to CrtHeader, and the records start
                ' right after them.
                Strm.Read(RBt, 0, 256)
                Strm.Read(m_Rdata, 0, Len)
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message + vbCrLf + [File], "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        CrtHeader(RBt)
        Return True
    End Function

    Private Sub CrtHeader(Data() As Byte)
        Dim CData As New ClsRbtData
        Dim CRbtHeader As New ClsRbtHdText
        Dim RbtType As Integer
        Dim RbtDate As String
        Dim SysName As String
        Dim RbtName As String
        RbtType = CData.GetMdRbtType(Data)
        RbtDate = CData.CrtMdDate(Data)
        SysName = CRbtHeader.GetSysName
        RbtName = CRbtHeader.GetRbtName(RbtType)
        m_Header = RbtDate + " " + SysName + " " + RbtName

    End Sub

    Public Sub SetDataGrid(DataNo As Integer, ByRef Dgv As DataGridView)
        Dim RbtData(56) As Byte
        Dim Line As String = ""
        Dim Strs As String = ""
        Dim Spos As Integer = 0
        m_CRbtData = New ClsRbtData

        ' The control field's label is read from resources on each call.
        m_RegInfo(0).Name = ClsResource.Instance.GetString("CJ_RegisterData_01")

        Dim iEnd As Integer = 255
        If DataNo = 50500 Then iEnd = 2048

        ' Row ii takes 57 bytes starting at (ii - 1) × 57; for example, row 3 copies m_Rdata(114)
        ' through m_Rdata(170). Cell writes use index ii - 1, which matches the newly added row
        ' only when the grid starts empty.
        For ii As Integer = 1 To iEnd
            Dgv.Rows.Add()
            Dgv.Rows(ii - 1).Cells(0).Value = "No." + ii.ToString("000")
            Line = ""
            For jj = 0 To 56
                RbtData(jj) = m_Rdata(Spos + jj)
            Next
            For jj As Integer = 0 To m_RegInfo.Count - 1
                Strs = DataForm(RbtData, m_RegInfo(jj))
                If jj = 0 Then
                    Line = Strs
                Else
                    Line = Line + " " + Strs
                End If
            Next
            ' m_RegName was set while formatting this record's first field.
            Dgv.Rows(ii - 1).Cells(1).Value = m_RegName
            Dgv.Rows(ii - 1).Cells(2).Value = Line
            Spos = Spos + 57
        Next


    End Sub

    Private Function DataForm(Data() As Byte, RegInfo As REG_INFO) As String

        Dim DataInfo As New ClsJobDefine.DATA_INFO With {.Pos = RegInfo.Pos, .Size = RegInfo.Size, .Dtype = RegInfo.Dtype, .Len = RegInfo.Len}
        Dim Cdata As New ClsToText
        Dim Val As Object
        Dim Res As String = ""
        Dim Status As String = ""
        Select Case DataInfo.Dtype
            Case "UN_CN"
                ' Bit 8192 of the control word chooses between two resource names for the
                ' register, and bit 4096 gives the status letter "A" or "I".
                m_CntlData = CInt(m_CRbtData.GetValue(Data, DataInfo))
                If (m_CntlData And 8192) <> 0 Then
                    m_RegName = ClsResource.Instance.GetString("CJ_RegisterData_02")
                Else
                    m_RegName = ClsResource.Instance.GetString("CJ_RegisterData_03")
                End If
                If (m_CntlData And 4096) <> 0 Then
                    Status = "A"
                Else
                    Status = "I"
                End If
                Res = RegInfo.Name + " " + Status
            Case "UB_SP"
                Val = m_CRbtData.GetValue(Data, DataInfo)
                ' Shown as binary digits, aligned by DegitAlign with Len 4.
                Res = Convert.ToString(Val, 2)
                Res = Cdata.DegitAlign(Res, DataInfo.Len)
                ' When the control word has none of the KYOUJI_CNTL bits, the value shows as "*",
                ' as AxisData also does for the axis fields.
                If (m_CntlData And KYOUJI_CNTL) = 0 Then
                    Res = "*"
                End If
                Res = RegInfo.Name + " " + Res
            Case Else
                Res = AxisData(Data, DataInfo)
                Res = RegInfo.Name + " " + Res
        End Select
        Return Res
    End Function

    Private Function AxisData(Data() As Byte, DataInfo As ClsJobDefine.DATA_INFO) As String
        Dim Res As String = ""
        Dim Val As Object
        Dim WorkVal As Integer = 0
        Dim Id As Integer
        If (m_CntlData And KYOUJI_CNTL) = 0 Then Return "*"
        Id = m_CRbtData.GetRbtExtIndex(DataInfo.Dtype, WorkVal)

        Dim CToText = New ClsToText()

        Val = m_CRbtData.GetValue(Data, DataInfo)
        ' The raw value from GetValue is formatted by NumFormat with the field's Len of 0.2.
        Res = CToText.NumFormat(Val, DataInfo.Len)
        If ((m_CntlData And KYOUJI_CNTL) And (m_CntlData And WorkVal) = 0) <> 0 Then
            Res = "(" + Res + ")"
        End If

        Return Res
    End Function

End Class
