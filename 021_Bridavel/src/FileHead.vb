Option Strict Off
Option Explicit On

''' <summary>
''' ジョブ索引ファイル(rc30.idx)の1レコード(128 バイト、ジョブファイルのヘッダ先頭と同じ並び)。
''' Attr はジョブNo.(0 は索引の終わり)。
''' </summary>
Public Class FileHead

    ''' <summary>
    ''' JobNo and Steps are 16-bit values and StatNo and ToolNo single bytes. JobName and CrDate
    ''' hold characters decoded from the record.
    ''' </summary>
    Public Structure JOB_CONT
        Public JobNo As Short
        Public Steps As Short
        Public StatNo As Byte
        Public ToolNo As Byte
        Public JobName() As Char
        Public CrDate() As Char
    End Structure

    Public Const RECORD_SIZE As Integer = 128

    Public Attr As Short
    Public JobCont As JOB_CONT

    Public Sub Initialize()
        Attr = 0
        ' A fresh head is padded with blanks to 20 and 12 characters. SetData trims instead, so
        ' after a read the arrays can be shorter.
        JobCont = New JOB_CONT With {.JobName = New String(" "c, 20).ToCharArray(), .CrDate = New String(" "c, 12).ToCharArray()}
    End Sub

    ''' <summary>ジョブヘッダのバイト列(先頭 128 バイト)から読む</summary>
    Public Sub SetData(ByVal Data() As Byte)
        Dim Sjis As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
        ' Attr is at offset 2, JobNo at 8, Steps at 10, the two bytes at 12 and 13, the name at
        ' 24–43 and the date at 44–55. BitConverter uses the machine byte order.
        Attr = BitConverter.ToInt16(Data, 2)
        JobCont.JobNo = BitConverter.ToInt16(Data, 8)
        JobCont.Steps = BitConverter.ToInt16(Data, 10)
        JobCont.StatNo = Data(12)
        JobCont.ToolNo = Data(13)
        JobCont.JobName = Sjis.GetString(Data, 24, 20).TrimEnd(" "c, ChrW(0)).ToCharArray()
        JobCont.CrDate = Sjis.GetString(Data, 44, 12).TrimEnd(" "c, ChrW(0)).ToCharArray()
    End Sub

End Class

Public Module mdlFileHead

    ''' <summary>
    ''' FileOpen(Binary) で開いた索引ファイル FileNo の位置 Position(1始まり)から1レコード読む。
    ''' ファイルの終わりより先は空レコード(Attr = 0)になる。
    ''' </summary>
    Public Sub FileGetFHead(ByVal FileNo As Integer, ByRef Head As FileHead, ByVal Position As Integer)
        Dim Data(FileHead.RECORD_SIZE - 1) As Byte
        ' Past the end of the file the buffer stays zeroed, giving Attr 0, which marks the end of
        ' the index. Position 1 is the first record and 129 the second.
        If Position <= LOF(FileNo) Then
            FileGet(FileNo, Data, Position)
        End If
        ' An existing Head is reused and simply overwritten by SetData.
        If Head Is Nothing Then
            Head = New FileHead
            Head.Initialize()
        End If
        Head.SetData(Data)
    End Sub

End Module
