' Loads a machine-data file made of a 256-byte header followed by 2000 32-bit values. The values
' are kept as raw bytes, and a display header is built from the header bytes. The values are read
' by zero-based index through the default property. They are also listed in a grid with per-number
' decimals and captions from ClsJobDefine.GetSysMacSem, and mined for limit pairs, axis lengths
' and tool parameters. Parameter numbers are 1-based, so every lookup subtracts one to get the
' index. Until ReadFile succeeds, the buffer is all zeros.
Option Explicit On
Option Strict On
Option Compare Binary
Imports Bridavel.ClsJobDefine

Public Class ClsMachineData
#Region "宣言"

    Private m_Mdata() As Byte
    Private m_Header As String

#End Region

#Region "プロパティー"

    ReadOnly Property GetHeader As String
        Get
            Return m_Header
        End Get
    End Property

    ''' <summary>
    ''' Index is zero-based and reads 4 bytes at Index × 4, so valid indices run from 0 to 1999.
    ''' </summary>
    Default ReadOnly Property GetMdData(ByVal Index As Integer) As Integer
        Get
            Return BitConverter.ToInt32(m_Mdata, Index * 4)
        End Get
    End Property

#End Region

#Region "コンストラクタ"

    Public Sub New()
        ReDim m_Mdata(2000 * 4 - 1)
    End Sub

#End Region

#Region "データ読込"

    Public Function ReadFile(ByVal File As String) As Boolean
        Dim Dat(255) As Byte

        Try
            Using Sr As New IO.FileStream(File, IO.FileMode.Open, IO.FileAccess.Read)
                ' A short read returns False before the header is built. After a short second
                ' read, m_Mdata may already be partly overwritten.
                If Sr.Read(Dat, 0, 0 + 256) < 256 Then Return False
                If Sr.Read(m_Mdata, 0, 2000 * 4) < 2000 * 4 Then Return False
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbNewLine & File, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        CrtHeader(Dat)

        Return True
    End Function

    Private Sub CrtHeader(ByVal Data() As Byte)
        Dim CRbt As New ClsRbtData
        Dim CText As New ClsRbtHdText
        Dim RbtType As Integer
        Dim StrDate As String
        Dim StrSys As String
        Dim StrRbt As String

        RbtType = CRbt.GetMdRbtType(Data)
        StrDate = CRbt.CrtMdDate(Data)
        StrSys = CText.GetSysName
        StrRbt = CText.GetRbtName(RbtType)

        m_Header = StrDate & " " & StrSys & " " & StrRbt
    End Sub

#End Region

#Region "データグリッド設定"

    ''' <summary>
    ''' DataNo selects the definition set. For each number i, GetSysMacSem supplies its decimal
    ''' count and caption, and row i−1 shows "No.0001" and onward with the scaled value.
    ''' </summary>
    Public Sub SetDataGrid(ByVal DataNo As Integer, ByRef Dgv As DataGridView)
        Dim Job As ClsJobDefine = ClsJobDefine.Instance
        Dim Dec As Integer = 0
        Dim StrC As String = ""
        Dim Data As Integer
        Dim Posi As Integer = 0

        For i As Integer = 1 To 2000
            Dgv.Rows.Add()

            Job.GetSysMacSem(DataNo, i, Dec, StrC)

            Dgv.Rows(i - 1).Cells(0).Value = "No." & i.ToString("0000")
            Data = BitConverter.ToInt32(m_Mdata, Posi)
            Dgv.Rows(i - 1).Cells(1).Value = NumFormat(Data, Dec)
            Dgv.Rows(i - 1).Cells(2).Value = StrC

            Posi += 4
        Next

    End Sub

    ''' <summary>
    ''' The raw integer is divided by 10^Dec and formatted with exactly Dec decimals. For example,
    ''' 12345 with Dec 2 becomes "123.45", and -5 with Dec 1 becomes "-0.5". Dec 0 returns the
    ''' integer unchanged.
    ''' </summary>
    Public Function NumFormat(ByVal Data As Integer, ByVal Dec As Integer) As String
        Dim Div As Double
        Dim Num As Double
        Dim StrFmt As String

        If Dec = 0 Then Return Data.ToString

        Div = 10 ^ Dec                      '小数点付加
        Num = Data / Div
        StrFmt = "0."

        For i As Integer = 1 To Dec
            StrFmt &= "0"
        Next

        Return Double.Parse(CStr(Num)).ToString(StrFmt)
    End Function

#End Region

    ''' <summary>
    ''' Returns 15 rows of two values taken from 30 consecutive numbers. Kind 0 uses numbers 351–380
    ''' with definition set 50000. Any other Kind uses 301–330 with set 50100.
    ''' </summary>
    Public Function GetLimitData(ByVal Kind As Integer) As Double(,)
        Dim ResAry(14, 1) As Double
        Dim Job As ClsJobDefine = ClsJobDefine.Instance
        Dim Dec As Integer = 0
        Dim StrC As String = ""
        Dim Data As Integer
        Dim Posi As Integer = 0
        Dim Sta As Integer = 0
        Dim Ed As Integer = 0

        If Kind = 0 Then
            Sta = 351
            Ed = 380
        Else
            Sta = 301
            Ed = 330
        End If

        For i As Integer = 1 To 2000

            If Kind = 0 Then
                Job.GetSysMacSem(50000, i, Dec, StrC)
            Else
                Job.GetSysMacSem(50100, i, Dec, StrC)
            End If

            Data = BitConverter.ToInt32(m_Mdata, Posi)
            StrC = NumFormat(Data, Dec)

            ' WK = (i − Sta) \ 2, and the parity picks the column. With Kind 0, number 351 goes to
            ' (0,0), 352 to (0,1), and 380 to (14,1).
            If i >= Sta And i <= Ed Then
                Dim WK As Integer = (i - Sta) \ 2
                If (i - Sta) Mod 2 = 0 Then
                    ' The value is parsed back from the formatted text, so it carries the decimal
                    ' scaling from the definition.
                    ResAry(WK, 0) = Double.Parse(StrC)
                Else
                    ResAry(WK, 1) = Double.Parse(StrC)
                End If
            End If

            Posi += 4
        Next

        Return ResAry
    End Function

#Region "機種軸長・ツールパラメータ"
    ''' <summary>軸長の定数No.(1始まり、軸1-8、/100 mm)</summary>
    Private Const AXIS_LENGTH_NO As Integer = 101
    Private Const AXIS_LENGTH_CNT As Integer = 8
    ''' <summary>ツールパラメータの定数No.(ツール n の先頭 = 401 + n * 6、TX,TY,TZ,TA,TB,TC /100)</summary>
    Private Const TOOL_PARAM_NO As Integer = 401

    ''' <summary>C4 機械データの機種軸長</summary>
    Public Function GetC4RobotAxisLengths() As Integer()
        ' Axis lengths are numbers 101–108, stored at indices 100–107.
        Dim Ret(AXIS_LENGTH_CNT - 1) As Integer
        For i As Integer = 0 To AXIS_LENGTH_CNT - 1
            Ret(i) = GetMdData(AXIS_LENGTH_NO - 1 + i)
        Next
        Return Ret
    End Function

    ''' <summary>C5 システムデータの機種軸長と走行軸長・BWS長。全て 0 なら False</summary>
    Public Function TryGetC5RobotAxisLengths(ByRef Lengths() As Integer, ByRef RLength As Integer, ByRef BwsLength As Integer) As Boolean
        ' RLength is number 109 and BwsLength is number 110. Only the eight axis lengths decide
        ' the result, which is True when any of them is non-zero.
        Lengths = GetC4RobotAxisLengths()
        RLength = GetMdData(AXIS_LENGTH_NO - 1 + AXIS_LENGTH_CNT)
        BwsLength = GetMdData(AXIS_LENGTH_NO + AXIS_LENGTH_CNT)
        Return Lengths.Any(Function(v) v <> 0)
    End Function

    ''' <summary>ツール ToolNo(0-7)のパラメータ(TX,TY,TZ[mm], TA,TB,TC[deg])。小数桁は定義の Machine シート</summary>
    Public Function GetToolParameter(ByVal DataNo As Integer, ByVal ToolNo As Integer) As Double()
        Dim Ret(5) As Double
        Dim Job As ClsJobDefine = ClsJobDefine.Instance
        For i As Integer = 0 To 5
            ' Tool n, field i is number 401 + n × 6 + i. For example, tool 2's field 5 is number
            ' 418, read at index 417 and divided by 10^Dec.
            Dim No As Integer = TOOL_PARAM_NO + ToolNo * 6 + i
            Dim Dec As Integer = 0
            Dim Name As String = ""
            Job.GetSysMacSem(DataNo, No, Dec, Name)
            Ret(i) = GetMdData(No - 1) / (10 ^ Dec)
        Next
        Return Ret
    End Function
#End Region

End Class
