''' <summary>
''' Lists the rows of a caller-supplied DataTable as fixed-width, comma-separated text in TextBox1.
''' SetDataTbl and RbtNo need to be set before the form loads, because Load builds the listing from
''' m_DataTbl immediately. CrtJobList writes a header line and then one line per row, built by
''' CrtJobInfo. The window position is restored on load and saved on closing, keyed by m_RbtNo.
''' </summary>
Public Class FrmJobTextList

    Private m_DataTbl As DataTable
    Private m_RbtNo As Integer

    Public WriteOnly Property SetDataTbl As DataTable
        Set(value As DataTable)
            m_DataTbl = value
        End Set
    End Property

    Public WriteOnly Property RbtNo As Integer
        Set(value As Integer)
            m_RbtNo = value
        End Set
    End Property

    Private Sub FrmJobTextList_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' フォームの最小サイズを制限する
        Me.MinimumSize = New Size(Me.Width, Me.Height)
        Me.Text = ClsResource.Instance.GetString("FJ_JobTextList_01")

        '一覧表示
        CrtJobList()

        'フォームの表示位置、サイズ設定
        Dim MoniPosMgr As ClsMoniPosMgr = ClsMoniPosMgr.Instance
        MoniPosMgr.SetMoniPos(Me, m_RbtNo, 0)
    End Sub
    Private Sub CrtJobList()
        Dim STrText As String = ""

        Dim STr As String = $"FileName    , Job# , JobName             , Work, Tool, StepN, Date"

        STrText = STr & vbCrLf

        Dim StrInfo As String = ""
        For ii As Integer = 0 To m_DataTbl.Rows.Count - 1

            StrInfo = CrtJobInfo(m_DataTbl.AsEnumerable()(ii))
            STrText = $"{STrText}{StrInfo}" & vbCrLf

        Next

        Me.TextBox1.Text = STrText

    End Sub
    Private Function CrtJobInfo(Data As DataRow) As String


        ' There is one width per output column, and columns 1–6 count their leading space inside
        ' the width.
        Dim len() As Integer = New Integer() {12, 6, 21, 5, 5, 6, 17}
        Dim buffer(len.Length - 1) As String
        Dim tmpstr As String = ""
        Dim StrList(len.Length - 1) As String

        ' Only the file-name part of column 0 is kept, padded and then cut to exactly 12
        ' characters.
        tmpstr = System.IO.Path.GetFileName(Data(0).ToString()) & Space(len(0))
        buffer(0) = Strings.Left(tmpstr, len(0))

        For i = 1 To 6
            tmpstr = $" {Data(i).ToString()}" & Space(len(i))
            ' Columns 1–6 are measured in Shift_JIS bytes, so a double-byte character takes two
            ' units of width.
            buffer(i) = StrByteCut(tmpstr, len(i))
        Next
        Return String.Join(",", buffer)

    End Function
    Private Function StrByteCut(ByVal Str As String, ByVal Len As Integer) As String

        'shift_jisの変更、バイト取得
        Dim sjisEnc As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        Dim byteCount As Integer = sjisEnc.GetByteCount(Str)
        Dim sjisByte() As Byte = sjisEnc.GetBytes(Str)

        '指定文字で切捨て
        Return sjisEnc.GetString(sjisByte, 0, Len)

    End Function
    Private Sub FrmJobTextList_FormClose(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        '座標を記録		
        Dim MoniPosMgr As ClsMoniPosMgr = ClsMoniPosMgr.Instance
        MoniPosMgr.SavePosition(Me, m_RbtNo, 0)
    End Sub

End Class
