' Loads a counter file made of a 256-byte header followed by counter data. The header becomes a
' display string through ClsRbtData and ClsRbtHdText, and the data is listed in a grid as
' consecutive signed 16-bit values. ReadFile must run before SetDataGrid with the same DataNo,
' because only ReadFile enlarges the buffer that SetDataGrid reads.
Option Strict On
Option Explicit On
Option Infer Off

Public Class ClsCounterData
    ''' <summary>
    ''' Counter payload, 510 bytes from the constructor, resized to 4096 by ReadFile when DataNo is
    ''' 50400.
    ''' </summary>
    Private m_Cdata() As Byte
    Private m_Header As String

    Public Sub New()
        ReDim m_Cdata(509)
    End Sub

    ''' <summary> ヘッダー参照 </summary>
    ReadOnly Property GetHeader() As String
        Get
            Return m_Header
        End Get
    End Property

    Public Function ReadFile(ByVal DataNo As Integer, ByVal File As String) As Boolean
        Dim m_rData(255) As Byte

        Dim ReadSize As Integer = 510

        If DataNo = 50400 Then
            ReadSize = 4096
            ReDim m_Cdata(ReadSize - 1)
        End If

        Try
            Using fs As New System.IO.FileStream(File, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                fs.Read(m_rData, 0, 256)
                ' The payload starts right after the 256-byte header, so the two reads must stay
                ' in this order.
                fs.Read(m_Cdata, 0, ReadSize)
            End Using
        Catch ex As Exception
            ' Any open or read failure shows the message with the path and returns False, leaving
            ' the header string as it was.
            System.Windows.Forms.MessageBox.Show(ex.Message & vbCrLf & File, "Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return False
        End Try

        CrtHeader(m_rData)

        Return True

    End Function

    Private Sub CrtHeader(ByVal Data() As Byte)

        Dim RbtData As New ClsRbtData
        Dim HdText As New ClsRbtHdText

        Dim RbtType As Integer = RbtData.GetMdRbtType(Data)
        Dim MdDate As String = RbtData.CrtMdDate(Data)

        Dim Sname As String = HdText.GetSysName
        Dim Rname As String = HdText.GetRbtName(RbtType)

        m_Header = MdDate & " " & Sname & " " & Rname

    End Sub

    Public Sub SetDataGrid(ByVal DataNo As Integer, ByRef Dgv As System.Windows.Forms.DataGridView)

        Dim No As Integer = 0
        Dim Value As String = ""
        Dim ChkStart As Integer = 0

        Dim Int16Value As Integer
        Dim Bst As Integer = 255

        If DataNo = 50400 Then Bst = 2048

        ' Bst values of 2 bytes each cover the buffer exactly: 255 × 2 = 510 and 2048 × 2 = 4096.
        ' Row i reads bytes 2(i-1) and 2(i-1)+1 in platform byte order, so row 3 reads bytes 4 and
        ' 5.
        For i As Integer = 1 To Bst
            Dgv.Rows.Add()
            Dgv.Rows(i - 1).Cells(0).Value = "No." & i.ToString("000")
            Int16Value = System.BitConverter.ToInt16(m_Cdata, ChkStart)
            Dgv.Rows(i - 1).Cells(1).Value = Int16Value
            ChkStart += 2
        Next

    End Sub


End Class
