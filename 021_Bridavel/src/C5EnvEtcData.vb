''' <summary>
''' Decodes four fixed-layout blocks from a byte buffer in SetData and writes them as text rows into
''' a DataGridView in SetDataGrid. SetData must run first, because each block's arrays stay Nothing
''' until it allocates them.
''' </summary>
Public Class ClsDigPowerData
    Const BLK_SIZE As Integer = 4
    ''' <summary>
    ''' Each block is laid out as D_SIZE single bytes, then a D_SIZE_1 × D_SIZE_2 grid of Int32 for
    ''' Curr, then the same grid for Volt: 6 + 56 + 56 = 118 bytes.
    ''' </summary>
    Const D_SIZE As Integer = 6
    Const D_SIZE_1 As Integer = 7
    Const D_SIZE_2 As Integer = 2

    Public Sub New()
        ReDim m_DigPower(BLK_SIZE - 1)
    End Sub

    ''' <summary>
    ''' One block as SetData fills it. Data holds six bytes, and Curr and Volt are 7 × 2 grids whose
    ''' columns 0 and 1 are printed on separate rows.
    ''' </summary>
    Public Structure ST_DIGPOWER
        Dim Data() As Byte
        Dim Curr(,) As Integer
        Dim Volt(,) As Integer
    End Structure

    Private m_DigPower() As ST_DIGPOWER

    ''' <summary>
    ''' Returns a fixed literal rather than a value derived from the constants. SetData reads 4 ×
    ''' 118 = 472 bytes from offset 0.
    ''' </summary>
    ReadOnly Property GetTotalSize As Integer
        Get
            Return 985
        End Get
    End Property

    Sub SetData(ByVal Data() As Byte)
        Dim Index As Integer
        Dim BlkIdx As Integer
        Dim I As Integer, J As Integer

        Index = 0

        ' Allocates every block's arrays before any byte is read, replacing whatever an earlier
        ' call stored.
        For BlkIdx = 0 To BLK_SIZE - 1
            ReDim m_DigPower(BlkIdx).Data(D_SIZE - 1)
            ReDim m_DigPower(BlkIdx).Curr(D_SIZE_1 - 1, D_SIZE_2 - 1)
            ReDim m_DigPower(BlkIdx).Volt(D_SIZE_1 - 1, D_SIZE_2 - 1)
        Next

        ' Index runs through the buffer across all blocks, so block 1 starts at offset 118, block
        ' 2 at 236 and block 3 at 354. A buffer shorter than 472 bytes makes an indexer or
        ' BitConverter throw part way, after the earlier blocks have already been overwritten.
        For BlkIdx = 0 To BLK_SIZE - 1
            For I = 0 To D_SIZE - 1
                m_DigPower(BlkIdx).Data(I) = Data(Index)
                Index += 1
            Next

            ' The grid is filled with the second index varying fastest, so Curr(0,0), Curr(0,1)
            ' and Curr(1,0) sit at consecutive 4-byte offsets, read in the platform's byte order
            ' by BitConverter.
            For I = 0 To D_SIZE_1 - 1
                For J = 0 To D_SIZE_2 - 1
                    m_DigPower(BlkIdx).Curr(I, J) = BitConverter.ToInt32(Data, Index)
                    Index += 4
                Next
            Next

            For I = 0 To D_SIZE_1 - 1
                For J = 0 To D_SIZE_2 - 1
                    m_DigPower(BlkIdx).Volt(I, J) = BitConverter.ToInt32(Data, Index)
                    Index += 4
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Appends one leading empty row, then six rows per block. They are a numbered heading, the six
    ''' byte items, Curr column 0 raw, and then Curr column 1, Volt column 0 and Volt column 1
    ''' scaled by 0.1. All text goes into cell 0, so the grid needs at least one column.
    ''' </summary>
    Sub SetDataGrid(ByRef Dgv As DataGridView)
        Dim RowNo As Integer
        Dim BlkIdx As Integer
        Dim LineStr As String
        Dim ItemData(D_SIZE - 1) As String
        Dim ItemData1(BLK_SIZE - 1) As String

        RowNo = 0
        Dgv.Rows.Add()
        Dim Block As String = ClsResource.Instance.GetString("CJ_C5EnvEtcData_11")

        SetItem(ItemData)
        ItemData1(0) = ClsResource.Instance.GetString("CJ_C5EnvEtcData_08")
        ItemData1(1) = ClsResource.Instance.GetString("CJ_C5EnvEtcData_18")
        ItemData1(2) = ClsResource.Instance.GetString("CJ_C5EnvEtcData_10")
        ItemData1(3) = ClsResource.Instance.GetString("CJ_C5EnvEtcData_09")

        For BlkIdx = 0 To BLK_SIZE - 1
            Dgv.Rows.Add()
            ' RowNo is taken from the grid's count after the append, so existing rows are kept and
            ' this block's rows follow them. The later += 1 steps assume each Rows.Add appends
            ' exactly one row at the end.
            RowNo = Dgv.Rows.Count - 1
            LineStr = Block + " " + (BlkIdx + 1).ToString()
            Dgv.Rows(RowNo).Cells(0).Value = LineStr

            Dgv.Rows.Add()
            RowNo += 1
            Dgv.Rows(RowNo).Cells(0).Value = " " + OutData(ItemData, m_DigPower(BlkIdx).Data)

            Dgv.Rows.Add()
            RowNo += 1
            Dgv.Rows(RowNo).Cells(0).Value = " " + ItemData1(0) + " " + OutData2(m_DigPower(BlkIdx).Curr)

            Dgv.Rows.Add()
            RowNo += 1
            Dgv.Rows(RowNo).Cells(0).Value = " " + ItemData1(1) + " " + OutData3(1, m_DigPower(BlkIdx).Curr)

            Dgv.Rows.Add()
            RowNo += 1
            Dgv.Rows(RowNo).Cells(0).Value = " " + ItemData1(2) + " " + OutData3(0, m_DigPower(BlkIdx).Volt)

            Dgv.Rows.Add()
            RowNo += 1
            Dgv.Rows(RowNo).Cells(0).Value = " " + ItemData1(3) + " " + OutData3(1, m_DigPower(BlkIdx).Volt)
        Next
    End Sub

    ''' <summary>
    ''' Fills Item with resource strings keyed CJ_C5EnvEtcData_12 through CJ_C5EnvEtcData_17. Idx +
    ''' 12 is formatted with two digits, so Idx 0 gives "12".
    ''' </summary>
    Private Sub SetItem(ByRef Item() As String)
        Dim Idx As Integer

        For Idx = 0 To D_SIZE - 1
            Item(Idx) = ClsResource.Instance.GetString("CJ_C5EnvEtcData_" & (Idx + 12).ToString("00"))

        Next
    End Sub

    ''' <summary>
    ''' The first four bytes print as whole numbers padded to width 2. Bytes 4 and 5 are scaled by
    ''' 0.1, so a byte of 123 prints "12.3" and 5 prints "0.5", using the current culture's decimal
    ''' separator.
    ''' </summary>
    Private Function OutData(ByVal Item() As String, ByVal Data() As Byte) As String
        Dim OutString As String
        Dim LineStr As String
        Dim Idx As Integer
        Dim dbData As Double

        OutString = ""

        For Idx = 0 To 3
            LineStr = Data(Idx).ToString
            OutString &= Item(Idx) + " " + LineStr.PadLeft(2) + " "
        Next
        For Idx = 4 To 5
            dbData = CDbl(Data(Idx)) * 0.1
            LineStr = dbData.ToString("0.0")
            OutString &= Item(Idx) + " " + LineStr.PadLeft(3) + " "
        Next

        Return OutString
    End Function

    ''' <summary>
    ''' Prints only column 0 of the grid, unscaled, with each of the seven values right-aligned to
    ''' width 4. Column 1 is printed by OutData3.
    ''' </summary>
    Private Function OutData2(ByVal Data(,) As Integer) As String
        Dim OutString As String
        Dim LineStr As String
        Dim Idx As Integer


        OutString = ""

        For Idx = 0 To D_SIZE_1 - 1
            LineStr = Data(Idx, 0).ToString
            OutString &= " " + LineStr.PadLeft(4) + " "
        Next

        Return OutString
    End Function

    ''' <summary>
    ''' Posi selects column 0 or 1 of the grid, and each of the seven values is divided by ten, so
    ''' 1234 becomes "123.4".
    ''' </summary>
    Private Function OutData3(ByVal Posi As Integer, ByVal Data(,) As Integer) As String
        Dim OutString As String
        Dim LineStr As String
        Dim Idx As Integer
        Dim dbData As Double

        OutString = ""

        For Idx = 0 To D_SIZE_1 - 1
            dbData = CDbl(Data(Idx, Posi)) * 0.1
            LineStr = dbData.ToString("0.0")
            OutString &= " " + LineStr.PadLeft(4) + " "
        Next

        Return OutString
    End Function
End Class

''' <summary>
''' Decodes two 264-byte records in SetData and prints a summary of each in SetDataGrid. SetData
''' must run before SetDataGrid, because InCond and Range are Nothing until it allocates them.
''' </summary>
Public Class ClsOperatArea
    Const BLK_SIZE As Integer = 2
    ''' <summary>
    ''' Each record holds five header fields (20 bytes), five ST_IN of 16 bytes (80), ST_OUT (12),
    ''' Shape (4) and 37 Range values (148), which sum to 264.
    ''' </summary>
    Const ST_SIZE As Integer = 264
    Const D_SIZE_1 As Integer = 5
    Const D_SIZE_2 As Integer = 37

    Public Sub New()
        ReDim m_Operat(BLK_SIZE - 1)
    End Sub

    Public Structure ST_IN
        Dim Type As Integer
        Dim Mno As Integer
        Dim No As Integer
        Dim Status As Integer
    End Structure

    Public Structure ST_OUT
        Dim Type As Integer
        Dim Mno As Integer
        Dim No As Integer
    End Structure

    Public Structure ST_OPERATE
        Dim AreaNo As Integer
        Dim Enable As Integer
        Dim Alarm As Integer
        Dim Type As UInt32
        Dim RbtNo As UInt32
        Dim InCond() As ST_IN
        Dim OutCond As ST_OUT
        Dim Shape As Integer
        Dim Range() As Integer
    End Structure

    Public Structure ST_XY
        Dim X As Integer
        Dim Y As Integer
    End Structure

    Public Structure ST_PRIZM
        Dim Mtype As Integer
        Dim Coord As Integer
        Dim Upper As Integer
        Dim Lower As Integer
        Dim PointCnt As Integer

        Dim Point() As ST_XY
    End Structure

    Private m_Operat() As ST_OPERATE

    ''' <summary>
    ''' Gives 264 × 2 + 1 = 529. SetData reads the first 528 bytes.
    ''' </summary>
    ReadOnly Property GetTotalSize As Integer
        Get
            Return ST_SIZE * BLK_SIZE + 1
        End Get
    End Property

    Sub SetData(ByVal Data() As Byte)
        Dim Index As Integer
        Dim BlkIdx As Integer
        Dim I As Integer

        Index = 0

        For BlkIdx = 0 To BLK_SIZE - 1
            ReDim m_Operat(BlkIdx).InCond(D_SIZE_1 - 1)
            ReDim m_Operat(BlkIdx).Range(D_SIZE_2 - 1)
        Next

        ' Fields are read in declaration order with no padding between them. Type and RbtNo are
        ' read as unsigned and the rest as signed.
        For BlkIdx = 0 To BLK_SIZE - 1
            m_Operat(BlkIdx).AreaNo = BitConverter.ToInt32(Data, Index)
            Index += 4
            m_Operat(BlkIdx).Enable = BitConverter.ToInt32(Data, Index)
            Index += 4
            m_Operat(BlkIdx).Alarm = BitConverter.ToInt32(Data, Index)
            Index += 4
            m_Operat(BlkIdx).Type = BitConverter.ToUInt32(Data, Index)
            Index += 4
            m_Operat(BlkIdx).RbtNo = BitConverter.ToUInt32(Data, Index)
            Index += 4

            For I = 0 To D_SIZE_1 - 1
                m_Operat(BlkIdx).InCond(I).Type = BitConverter.ToInt32(Data, Index)
                Index += 4
                m_Operat(BlkIdx).InCond(I).Mno = BitConverter.ToInt32(Data, Index)
                Index += 4
                m_Operat(BlkIdx).InCond(I).No = BitConverter.ToInt32(Data, Index)
                Index += 4
                m_Operat(BlkIdx).InCond(I).Status = BitConverter.ToInt32(Data, Index)
                Index += 4

            Next

            m_Operat(BlkIdx).OutCond.Type = BitConverter.ToInt32(Data, Index)
            Index += 4
            m_Operat(BlkIdx).OutCond.Mno = BitConverter.ToInt32(Data, Index)
            Index += 4
            m_Operat(BlkIdx).OutCond.No = BitConverter.ToInt32(Data, Index)
            Index += 4

            m_Operat(BlkIdx).Shape = BitConverter.ToInt32(Data, Index)
            Index += 4

            For I = 0 To D_SIZE_2 - 1
                m_Operat(BlkIdx).Range(I) = BitConverter.ToInt32(Data, Index)
                Index += 4

            Next

        Next

    End Sub

    ''' <summary>
    ''' Appends a leading empty row, then five rows per record. They are a heading with the enable
    ''' text, four X/Y points from Range, Range(2) and Range(3), the five input conditions, and the
    ''' output condition number.
    ''' </summary>
    Sub SetDataGrid(ByRef Dgv As DataGridView)
        Dim RowNo As Integer
        Dim BlkIdx As Integer
        Dim OutStr As String

        RowNo = 0
        Dgv.Rows.Add()
        Dim Block As String = ClsResource.Instance.GetString("CJ_C5EnvEtcData_19")

        For BlkIdx = 0 To BLK_SIZE - 1
            Dgv.Rows.Add()
            RowNo = Dgv.Rows.Count - 1
            OutStr = Block + " " + (BlkIdx + 1).ToString() + " " + GetEnable(m_Operat(BlkIdx).Enable)
            Dgv.Rows(RowNo).Cells(0).Value = OutStr

            Dgv.Rows.Add()
            RowNo += 1
            Dgv.Rows(RowNo).Cells(0).Value = " " + OutData(m_Operat(BlkIdx).Range)

            Dgv.Rows.Add()
            RowNo += 1
            Dgv.Rows(RowNo).Cells(0).Value = " " + OutData2(m_Operat(BlkIdx).Range)

            Dgv.Rows.Add()
            RowNo += 1
            Dgv.Rows(RowNo).Cells(0).Value = " " + OutData3(m_Operat(BlkIdx).InCond)

            Dgv.Rows.Add()
            RowNo += 1
            Dgv.Rows(RowNo).Cells(0).Value = " " + OutData4(m_Operat(BlkIdx).OutCond)

        Next

    End Sub

    ''' <summary>
    ''' Maps 0, 1 and 2 to resource strings. Any other value yields an empty string, so the heading
    ''' ends with a trailing blank.
    ''' </summary>
    Private Function GetEnable(ByVal Data As Integer) As String
        Dim ReturnData As String = ""

        Select Case (Data)
            Case 0
                ReturnData = ClsResource.Instance.GetString("CJ_C5EnvEtcData_20")
            Case 1
                ReturnData = ClsResource.Instance.GetString("CJ_C5EnvEtcData_21")
            Case 2
                ReturnData = ClsResource.Instance.GetString("CJ_C5EnvEtcData_22")
        End Select

        Return ReturnData
    End Function

    ''' <summary>
    ''' Reads Range(5) through Range(12) as four X/Y pairs, so point 1 is Range(5), Range(6) and
    ''' point 4 is Range(11), Range(12). Each number is right-aligned to width 6.
    ''' </summary>
    Private Function OutData(ByVal Data() As Integer) As String
        Dim Item() As String = {"X", "Y"}
        Dim OutString As String, LineStr As String
        Dim Idx As Integer, Idx2 As Integer
        Dim Index As Integer
        Dim innerStr As String = ClsResource.Instance.GetString("CJ_C5EnvEtcData_23")

        OutString = ""
        Index = 5
        For Idx = 0 To 3
            OutString &= innerStr + (Idx + 1).ToString() + " "
            For Idx2 = 0 To 1
                LineStr = CStr(Data(Index))
                OutString &= Item(Idx2) + " " + LineStr.PadLeft(6) + " "
                Index += 1

            Next
        Next

        Return OutString
    End Function

    ''' <summary>
    ''' Idx runs from 2 to 3, so Idx - 2 picks the matching title. Range(2) gets the
    ''' CJ_C5EnvEtcData_24 label and Range(3) the _25 label.
    ''' </summary>
    Private Function OutData2(ByVal Data() As Integer) As String
        Dim TitlStr() As String
        Dim OutString As String, LineStr As String
        Dim Idx As Integer

        ReDim TitlStr(1)
        TitlStr(0) = ClsResource.Instance.GetString("CJ_C5EnvEtcData_24")
        TitlStr(1) = ClsResource.Instance.GetString("CJ_C5EnvEtcData_25")

        OutString = ""
        For Idx = 2 To 3

            LineStr = CStr(Data(Idx))
            OutString &= TitlStr(Idx - 2) + " " + LineStr.PadLeft(6) + " "
        Next

        Return OutString
    End Function

    ''' <summary>
    ''' Prints only No and the status text of all five input conditions. Type and Mno are decoded
    ''' but not shown.
    ''' </summary>
    Private Function OutData3(ByVal Struct() As ST_IN) As String
        Dim OutString As String, LineStr As String
        Dim Idx As Integer
        Dim innerStr As String = ClsResource.Instance.GetString("CJ_C5EnvEtcData_26")

        OutString = innerStr
        For Idx = 0 To 4
            LineStr = Struct(Idx).No.ToString()
            OutString &= " " + LineStr + " " + GetOnoff(Struct(Idx).Status)
        Next

        Return OutString
    End Function

    ''' <summary>
    ''' Maps 0 and 1 to resource strings and -1 to "---". Any other status prints as an empty
    ''' string.
    ''' </summary>
    Private Function GetOnoff(ByVal Data As Integer) As String
        Dim ReturnData As String = ""

        Select Case (Data)
            Case 0
                ReturnData = ClsResource.Instance.GetString("CJ_C5EnvEtcData_27")
            Case 1
                ReturnData = ClsResource.Instance.GetString("CJ_C5EnvEtcData_28")
            Case -1
                ReturnData = "---"
        End Select

        Return ReturnData
    End Function

    ''' <summary>
    ''' Shows only the output condition's No after its label.
    ''' </summary>
    Private Function OutData4(ByVal Struct As ST_OUT) As String
        Dim OutString As String
        Dim No As String

        OutString = ClsResource.Instance.GetString("CJ_C5EnvEtcData_29")
        No = Struct.No.ToString()
        OutString &= " " + No

        Return OutString
    End Function

End Class

''' <summary>
''' Decodes an enable byte for each of eight entries and five ST_SHAPE records per entry, then
''' prints them. SetData must run first, because the X, Y and Z arrays are Nothing until it
''' allocates them.
''' </summary>
Public Class ClsToolShape
    Const D_SIZE_1 As Integer = 8
    Const D_SIZE_2 As Integer = 5
    Const D_SIZE_3 As Integer = 2

    Public Structure ST_SHAPE
        Dim X() As Integer
        Dim Y() As Integer
        Dim Z() As Integer
        Dim Radius As Integer
    End Structure


    Public Sub New()
        ReDim m_Enable(D_SIZE_1 - 1)
        ReDim m_Shape(D_SIZE_1 - 1, D_SIZE_2 - 1)
    End Sub

    Private m_Enable() As Byte
    Private m_Shape(,) As ST_SHAPE

    ReadOnly Property GetTotalSize As Integer
        Get
            ' Adds 8 enable bytes and 8 × 5 records of 28 bytes each (two X, two Y and two Z Int32
            ' values plus Radius), giving 8 + 1120 + 1 = 1129. SetData reads 1128 bytes.
            Return (D_SIZE_1 * 1) + D_SIZE_1 * D_SIZE_2 * (3 * D_SIZE_3 * 4 + 4) + 1
        End Get
    End Property

    Sub SetData(ByVal Data() As Byte)
        Dim Index As Integer
        Dim ToolIdx As Integer
        Dim PosiIdx As Integer
        Dim Idx As Integer

        Index = 0

        For ToolIdx = 0 To D_SIZE_1 - 1
            For PosiIdx = 0 To D_SIZE_2 - 1
                ReDim m_Shape(ToolIdx, PosiIdx).X(D_SIZE_3 - 1)
                ReDim m_Shape(ToolIdx, PosiIdx).Y(D_SIZE_3 - 1)
                ReDim m_Shape(ToolIdx, PosiIdx).Z(D_SIZE_3 - 1)
            Next
        Next

        ' Enable bytes are copied from offsets 0 to 7 by ToolIdx. Index is advanced in step, so
        ' the shape data starts at offset 8.
        For ToolIdx = 0 To D_SIZE_1 - 1
            m_Enable(ToolIdx) = Data(ToolIdx)
            Index += 1
        Next

        For ToolIdx = 0 To D_SIZE_1 - 1
            ' Within a record the buffer groups values by axis: X(0), X(1), Y(0), Y(1), Z(0),
            ' Z(1), then Radius. Record (t, p) starts at 8 + (t × 5 + p) × 28, so (1, 2) starts at
            ' 204.
            For PosiIdx = 0 To D_SIZE_2 - 1
                For Idx = 0 To D_SIZE_3 - 1
                    m_Shape(ToolIdx, PosiIdx).X(Idx) = BitConverter.ToInt32(Data, Index)
                    Index += 4
                Next
                For Idx = 0 To D_SIZE_3 - 1
                    m_Shape(ToolIdx, PosiIdx).Y(Idx) = BitConverter.ToInt32(Data, Index)
                    Index += 4
                Next
                For Idx = 0 To D_SIZE_3 - 1
                    m_Shape(ToolIdx, PosiIdx).Z(Idx) = BitConverter.ToInt32(Data, Index)
                    Index += 4
                Next
                m_Shape(ToolIdx, PosiIdx).Radius = BitConverter.ToInt32(Data, Index)
                Index += 4
            Next

        Next

    End Sub

    ''' <summary>
    ''' Appends a leading empty row, then a heading per entry. The heading uses CJ_C5EnvEtcData_04
    ''' when the enable byte is 0 and _05 for any other value, and five rows numbered 1 to 5 follow
    ''' it.
    ''' </summary>
    Sub SetDataGrid(ByRef Dgv As DataGridView)
        Dim RowNo As Integer
        Dim ToolIdx As Integer, ICnt As Integer
        Dim OutStr As String

        RowNo = 0
        Dgv.Rows.Add()
        Dim Block As String = ClsResource.Instance.GetString("CJ_C5EnvEtcData_30")

        For ToolIdx = 0 To D_SIZE_1 - 1
            Dgv.Rows.Add()
            RowNo = Dgv.Rows.Count - 1
            OutStr = Block + " " + (ToolIdx + 1).ToString() + " "
            If m_Enable(ToolIdx) = 0 Then
                OutStr &= ClsResource.Instance.GetString("CJ_C5EnvEtcData_04")
            Else
                OutStr &= ClsResource.Instance.GetString("CJ_C5EnvEtcData_05")
            End If
            Dgv.Rows(RowNo).Cells(0).Value = OutStr

            For ICnt = 0 To D_SIZE_2 - 1
                Dgv.Rows.Add()
                RowNo += 1
                Dgv.Rows(RowNo).Cells(0).Value = " " + (ICnt + 1).ToString() + OutData(m_Shape(ToolIdx, ICnt))
            Next

        Next

    End Sub

    ''' <summary>
    ''' Prints the coordinates per index, X(0) Y(0) Z(0) then X(1) Y(1) Z(1), an order that differs
    ''' from the layout SetData reads. Every number is right-aligned to width 5.
    ''' </summary>
    Private Function OutData(ByVal Struct As ST_SHAPE) As String
        Dim OutString As String, LineStr As String
        Dim Idx As Integer

        OutString = ""
        For Idx = 0 To D_SIZE_3 - 1
            LineStr = Struct.X(Idx).ToString()
            OutString &= " X " + LineStr.PadLeft(5)

            LineStr = Struct.Y(Idx).ToString()
            OutString &= " Y " + LineStr.PadLeft(5)

            LineStr = Struct.Z(Idx).ToString()
            OutString &= " Z " + LineStr.PadLeft(5)
        Next
        Dim InnerStr As String = ClsResource.Instance.GetString("CJ_C5EnvEtcData_31")
        LineStr = Struct.Radius.ToString()
        OutString &= " " + InnerStr + " " + LineStr.PadLeft(5)

        Return OutString
    End Function
End Class

''' <summary>
''' Decodes three Int32 values from the start of a buffer and prints them as a heading row and a
''' value row.
''' </summary>
Public Class ClsRiggData
    Const D_SIZE As Integer = 12


    Public Sub New()
    End Sub

    Private m_Weight As Integer
    Private m_Cx As Integer
    Private m_Cz As Integer

    ''' <summary>
    ''' Reports 13, while SetData reads 12 bytes at offsets 0, 4 and 8.
    ''' </summary>
    ReadOnly Property GetTotalSize As Integer
        Get
            Return 13        'バイトデータなし
        End Get
    End Property

    Sub SetData(ByVal Data() As Byte)
        Dim Index As Integer

        Index = 0
        m_Weight = BitConverter.ToInt32(Data, Index)
        Index += 4
        m_Cx = BitConverter.ToInt32(Data, Index)
        Index += 4
        m_Cz = BitConverter.ToInt32(Data, Index)
    End Sub

    ''' <summary>
    ''' Appends two rows and writes the heading into the second, leaving the first empty, then
    ''' appends a third row for the values.
    ''' </summary>
    Sub SetDataGrid(ByRef Dgv As DataGridView)
        Dgv.Rows.Add()
        Dgv.Rows.Add()
        Dim RowNo As Integer
        Dim LineStr As String = ""

        RowNo = Dgv.Rows.Count - 1
        Dgv.Rows(RowNo).Cells(0).Value = ClsResource.Instance.GetString("CJ_C5EnvEtcData_32")

        LineStr = " " + ClsResource.Instance.GetString("CJ_C5EnvEtcData_33")
        ' The weight is divided by ten, so 250 becomes "25.0". Cx and Cz print unscaled,
        ' right-aligned to width 5.
        Dim dbData As Double = CDbl(m_Weight) * 0.1

        Dim T_str As String = dbData.ToString("0.0")
        LineStr += (" " + T_str.PadLeft(4))
        LineStr += (" " + ClsResource.Instance.GetString("CJ_C5EnvEtcData_34"))
        T_str = m_Cx.ToString
        LineStr += (" " + T_str.PadLeft(5))
        LineStr += (" " + ClsResource.Instance.GetString("CJ_C5EnvEtcData_35"))
        T_str = m_Cz.ToString
        LineStr += (" " + T_str.PadLeft(5))
        Dgv.Rows.Add()
        RowNo += 1
        Dgv.Rows(RowNo).Cells(0).Value = LineStr
    End Sub


End Class

''' <summary>
''' Every check except the two mismatch functions returns True immediately when the stored robot
''' type for RbtNo is 0, which skips the comparison.
''' </summary>
Public Class ClsChkModel
    Public Sub New()
    End Sub

    Public Function ChkRobot(ByVal RbtNo As Integer, ByVal RbtType As Integer) As Boolean
        ' エラーコード9139
        ' コマンドで選択されているロボットが実機に接続されている
        ' ロボットで異なる場合エラーが発生する。
        If g_RobotAttribute(RbtNo, 0).m_RobotType = 0 Then
            Return True
        End If

        ' A nonzero stored type must equal RbtType exactly.
        If RbtType <> g_RobotAttribute(RbtNo, 0).m_RobotType Then
            Return False
        End If

        Return True

    End Function

    Public Function ChkExtAxis(ByVal RbtNo As Integer, ByVal Axis As Integer) As Boolean
        ' エラーコード9140
        ' 外部軸のタイプが異なっている場合にエラーが発生する。
        ' （自由度ならＺ軸のみしか動作しない）他はエラーが発生しない。
        Dim Data(8) As Byte

        ' Keeps the low nine bits, one per axis flag, so caller bits above 0x100 do not affect the
        ' comparison.
        Axis = Axis And &H1FF
        If g_RobotAttribute(RbtNo, 0).m_RobotType = 0 Then
            Return True
        End If

        Dim I As Integer

        ' Data(0) to Data(2) take existAxis from robot attribute entries 6 to 8, and Data(3) to
        ' Data(8) take it from positioner entries 0 to 5.
        For I = 0 To 2
            Data(I) = CByte(g_RobotAttribute(RbtNo, I + 6).existAxis)
        Next I

        For I = 3 To 8
            Data(I) = CByte(g_PositionerAttribute(RbtNo, I - 3).existAxis)
        Next I

        Dim BitShift As Integer = 0
        Dim AxisVal As Integer = 0
        For I = 8 To 0 Step -1
            If Data(I) Then
                AxisVal = AxisVal Or (1 << BitShift)
            End If
            BitShift += 1
        Next I

        ' True only when all nine bits agree, so an extra axis fails just as a missing one does.
        Dim chkRtn As Boolean = False
        If Axis = AxisVal Then
            chkRtn = True
        End If
        Return chkRtn

    End Function

    ''' <summary>
    ''' With a nonzero type, the result is True only when g_ToolExist reports the tool and it
    ''' differs from the robot's g_ToolNo.
    ''' </summary>
    Public Function ChkExistTool(ByVal RbtNo As Integer, ByVal ToolNo As Integer) As Boolean
        ' エラーコード9141
        ' 選択されているツールが存在しているとき発生する

        If g_RobotAttribute(RbtNo, 0).m_RobotType = 0 Then
            Return True
        End If

        ' Assigning to the function name sets the return value, so Exit Function returns False
        ' here.
        ChkExistTool = g_ToolExist(RbtNo, ToolNo)
        If ChkExistTool = False Then Exit Function

        If g_ToolNo(RbtNo) = ToolNo Then
            ChkExistTool = False
        End If

    End Function

    ''' <summary>機種軸長の不一致(長さは /100 mm)</summary>
    Public Structure AXIS_LENGTH_MISMATCH
        Public AxisNo As Integer
        Public ModelLength As Integer
        Public ControllerLength As Integer
    End Structure

    ''' <summary>ツールパラメータの不一致</summary>
    Public Structure TOOL_PARAMETER_MISMATCH
        Public ToolNo As Integer
        Public ModelParameter() As Double
        Public MachineParameter() As Double
    End Structure

    ''' <summary>
    ''' コントローラの軸長(/100 mm、軸1から)をモデルの機種軸長(g_RobotKinematic の jiku)と比べる
    ''' </summary>
    Public Function GetAxisLengthMismatch(ByVal RbtNo As Integer, ByVal Lengths() As Integer) As List(Of AXIS_LENGTH_MISMATCH)
        Dim Ret As New List(Of AXIS_LENGTH_MISMATCH)
        ' Returns an empty list when either input is Nothing. Otherwise only the shorter of the
        ' two lengths is compared, so extra entries on either side are ignored.
        If Lengths Is Nothing OrElse g_RobotKinematic(RbtNo, 0) Is Nothing Then Return Ret
        With g_RobotKinematic(RbtNo, 0)
            For i As Integer = 0 To Math.Min(Lengths.Length, .jiku.Length) - 1
                ' Scales jiku by 100000 and rounds with Math.Round's default half-to-even rule, so
                ' 0.35 becomes 35000. Any difference from the controller value, however small, is
                ' reported with a 1-based AxisNo.
                Dim Model As Integer = CInt(Math.Round(.jiku(i) * 100000.0))
                If Model <> Lengths(i) Then
                    Ret.Add(New AXIS_LENGTH_MISMATCH With {.AxisNo = i + 1, .ModelLength = Model, .ControllerLength = Lengths(i)})
                End If
            Next
        End With
        Return Ret
    End Function

    ''' <summary>
    ''' コントローラのツールパラメータ(ツール0-7 × TX,TY,TZ[mm],TA,TB,TC[deg])を、モデルに取り付けたツールと比べる
    ''' </summary>
    Public Function GetToolParameterMismatch(ByVal RbtNo As Integer, ByVal Params(,) As Double) As List(Of TOOL_PARAMETER_MISMATCH)
        Dim Ret As New List(Of TOOL_PARAMETER_MISMATCH)
        Dim ToolNo As Integer = g_ToolNo(RbtNo)
        ' Checks only the tool currently selected in g_ToolNo, so the list holds at most one
        ' entry. A number outside Params' first dimension, or a tool g_ToolExist rejects, gives an
        ' empty list.
        If ToolNo < 0 OrElse ToolNo > Params.GetUpperBound(0) OrElse Not g_ToolExist(RbtNo, ToolNo) Then Return Ret
        With g_MoniToolPara(RbtNo)
            ' Multiplies translations by 1000, leaves angles as they are, then rounds each value
            ' to two decimals. For example, toolx 0.1234 gives 123.4, and a machine value of
            ' 123.404 differs by 0.004, which is inside the 0.005 tolerance.
            Dim Model() As Double = {.toolx * 1000.0, .tooly * 1000.0, .toolz * 1000.0, .toola, .toolb, .toolc}
            Dim Mach(5) As Double
            Dim Diff As Boolean = False
            For i As Integer = 0 To 5
                Model(i) = Math.Round(Model(i), 2)
                Mach(i) = Params(ToolNo, i)
                If Math.Abs(Model(i) - Mach(i)) > 0.005 Then Diff = True
            Next
            ' The reported ToolNo is one-based, and both arrays carry all six values even when
            ' only one of them exceeded the tolerance.
            If Diff Then Ret.Add(New TOOL_PARAMETER_MISMATCH With {.ToolNo = ToolNo + 1, .ModelParameter = Model, .MachineParameter = Mach})
        End With
        Return Ret
    End Function

End Class
