' Builds the index files for a set of job header files. CrtIdxFile makes sure rc.id exists by
' copying the rc_id template, then writes rc30.idx and rc30.srt into the given folder and returns
' the paths produced so far. CreateIdx appends a zero sector, a header sector and a 128-byte
' record per job, taken from the file named in column 0 of each table row, and records each
' record's 16-bit job number in m_JobNo. CrtFileSrt then writes those numbers into the sort file,
' so SetDataTbl must be called first and the two writers must run in this order. Any failure is
' shown in a message box and stops the chain.
Option Strict On

Imports System.IO
Imports System.Text

Public Class ClsCreateIdx
    Private m_DataTbl As DataTable
    Private m_JobNo() As UShort
    Private m_CjobComm As New ClsJobEditCmm()
    ''' <summary>DataTableセット</summary>
    ''' <remarks>ジョブ番号ーデータテーブル</remarks>
    Public WriteOnly Property SetDataTbl As DataTable
        Set(value As DataTable)
            m_DataTbl = value
        End Set
    End Property
    ''' <summary>インデックスファイル作成</summary>
    ''' <param name="Path">作成場所</param>
    ''' <returns>作成したファイルのパス</returns>
    ''' <remarks></remarks>
    Public Function CrtIdxFile(ByVal Path As String) As List(Of String)
        Dim List As New List(Of String)()
        'rc.id
        Dim File As String = System.IO.Path.Combine(Path, "rc.id")
        Try
            If Not System.IO.File.Exists(File) Then
                ' An existing rc.id is kept. The template is looked up relative to the current
                ' directory, and the path is listed whether it was copied or already present.
                System.IO.File.Copy(".\rc_id", File)
            End If
            List.Add(File)
        Catch ex As Exception
            MessageBox.Show(ex.Message + vbCrLf + "rc.id", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' On a failure the count of returned paths tells how far creation got: 0 when rc.id
            ' failed, 1 when rc30.idx failed, 2 when rc30.srt failed, 3 when all succeeded.
            Return List
        End Try
        'rc30.idx
        ReDim m_JobNo(m_DataTbl.Rows.Count - 1)
        ' m_JobNo was just sized to one entry per row (an empty array for zero rows) for CreateIdx
        ' to fill. File is passed ByRef and comes back holding the rc30.idx path, which is why the
        ' same variable is added next.
        Dim bRet As Boolean = CreateIdx(Path, File)
        If Not bRet Then
            Return List
        End If
        List.Add(File)
        'rc30.srt
        bRet = CrtFileSrt(Path, File)
        If Not bRet Then
            Return List
        End If
        ' CrtFileSrt replaced File with the rc30.srt path.
        List.Add(File)
        Return List
    End Function
    ''' <summary>インデックスファイル(rc30.idx)作成</summary>
    ''' <param name="Path">作成場所</param>
    ''' <param name="idxFile">戻り パス</param>
    ''' <returns>成否</returns>
    Private Function CreateIdx(ByVal Path As String, ByRef idxFile As String) As Boolean
        Dim file As String = System.IO.Path.Combine(Path, "rc30.idx")
        Dim bData(255) As Byte
        Dim iOfst As Integer = 0
        'クリア
        m_CjobComm.ArrayClear(0, bData)
        'ファイル作成
        Dim bRet As Boolean = WriteBin(file, True, 256, bData)
        ' The first WriteBin creates or truncates rc30.idx and writes 256 zero bytes; every later
        ' write opens the file and appends, so the header lands at bytes 256 to 511.
        If Not bRet Then
            Return bRet
        End If
        'ヘッダ作成
        SetHeader(m_DataTbl.Rows.Count, bData)
        bRet = WriteBin(file, False, 256, bData)
        If Not bRet Then
            Return bRet
        End If
        '先頭2バイト格納場所
        iOfst = 256
        ' Each job contributes only the first 128 bytes of the header read for it, and iOfst
        ' tracks the end of the records from a base of 256. The job number is bytes 2 and 3 of
        ' that record, read as UInt16 via BitConverter.
        For i As Integer = 0 To m_DataTbl.Rows.Count - 1
            'ジョブヘッダ読込み
            bRet = JobHdRead(CStr(m_DataTbl.Rows(i).Item(0)), bData)
            If Not bRet Then
                Return bRet
            End If
            bRet = WriteBin(file, False, 128, bData)
            If Not bRet Then
                Return bRet
            End If
            iOfst += 128
            m_JobNo(i) = BitConverter.ToUInt16(bData, 2)
        Next
        'ダミーセクター書込み
        m_CjobComm.ArrayClear(0, bData)
        ' Pads the records to whole 256-byte sectors. For 3 jobs iOfst is 256 + 3×128 = 640, and
        ' 640 Mod 256 = 128, so one zeroed 128-byte block is added and the file is 1024 bytes
        ' long.
        If (iOfst Mod 256) <> 0 Then
            bRet = WriteBin(file, False, 128, bData)
            If Not bRet Then
                Return bRet
            End If
        End If
        ' idxFile is set only when every write succeeded.
        idxFile = file
        Return bRet
    End Function
    ''' <summary>ヘッダーセット</summary>
    ''' <param name="Fcnt">対象ファイル数</param>
    ''' <param name="Bd">ヘッダデータバッファ</param>
    Private Sub SetHeader(ByVal Fcnt As Integer, ByRef Bd As Byte())
        'セクター数
        Dim iVal As Integer
        ' The sector count is the job count rounded up to pairs, since two 128-byte records fill a
        ' 256-byte sector: 5 jobs give 3. Only the low two bytes of the Int32 go into offsets 4
        ' and 5.
        If (Fcnt Mod 2) = 0 Then
            iVal = CInt(Fcnt / 2)
        Else
            iVal = CInt((Fcnt + 1) / 2)
        End If
        Dim Num() As Byte = BitConverter.GetBytes(iVal)
        For i As Integer = 0 To 1
            Bd(4 + i) = Num(i) 'テーブル書込みアドレス
        Next
        'セクターサイズ
        iVal = 256
        ' The size field at offsets 6 and 7 is 128 for an odd job count and 256 otherwise,
        ' including zero jobs.
        If (Fcnt Mod 2) <> 0 Then
            iVal = 128
        End If
        Num = BitConverter.GetBytes(iVal)
        For i As Integer = 0 To 1
            Bd(6 + i) = Num(i)
        Next
        '作成日付
        Dim dt As Date = DateTime.Now
        ' The creation time is stored as 12 characters in code page 932, at offsets 78 to 89.
        Dim sTime As String = dt.ToString("yyyyMMddHHmm")
        Dim Val() As Byte = Encoding.GetEncoding(932).GetBytes(sTime)
        For i As Integer = 0 To Val.Length - 1
            Bd(78 + i) = Val(i)
        Next
    End Sub
    ''' <summary>ヘッダデータ読込み</summary>
    ''' <param name="File">Job Number File Name</param>
    ''' <param name="Bd">データバッファ</param>
    ''' <returns>True - 成功</returns>
    Private Function JobHdRead(ByVal File As String, ByRef Bd As Byte()) As Boolean
        Dim bRet As Boolean = True

        Try
            ' Reads up to 256 bytes into Bd. A missing or unreadable file shows its path and
            ' returns False, which aborts CreateIdx.
            Using fs As New FileStream(File, FileMode.Open, FileAccess.Read)
                fs.Read(Bd, 0, 256)
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message + vbCrLf + File, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            bRet = False
        End Try
        Return bRet
    End Function
    ''' <summary>バイナリデータ</summary>
    ''' <param name="File">ファイル名</param>
    ''' <param name="FileNew">True - Create, False - Open</param>
    ''' <param name="Len">書込みデータ長</param>
    ''' <param name="Bd">書込みデータバッファ</param>
    ''' <returns>True - Success</returns>
    Private Function WriteBin(ByVal File As String, ByVal FileNew As Boolean, ByVal Len As Integer,
                               ByVal Bd As Byte()) As Boolean
        Dim bRet As Boolean = True
        Dim eMode As FileMode
        ' Create makes or truncates the file, while Open needs it to exist already. Seeking to the
        ' end makes every call append, so calls must come in the order the file layout needs.
        If (FileNew) Then
            eMode = FileMode.Create
        Else
            eMode = FileMode.Open
        End If
        Try
            Using fs As New FileStream(File, eMode, FileAccess.Write)
                fs.Seek(0, SeekOrigin.End)
                ' Only the first Len bytes of Bd are written.
                fs.Write(Bd, 0, Len)
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message + vbCrLf + File, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            bRet = False
        End Try
        Return bRet
    End Function
    ''' <summary>ソートファイル(rc30.srt)作成</summary>
    ''' <param name="Path">作成場所</param>
    ''' <param name="srtFile">戻り パス</param>
    ''' <returns>成否</returns>
    Private Function CrtFileSrt(ByVal Path As String, ByRef srtFile As String) As Boolean
        Dim file As String = System.IO.Path.Combine(Path, "rc30.srt")
        Dim bData(255) As Byte
        Dim Buff() As Byte
        Dim bRet As Boolean = True
        'クリア
        m_CjobComm.ArrayClear(&H20, bData)
        '先頭バイト
        Dim Fcnt As Integer = m_DataTbl.Rows.Count
        Try
            ' Layout: 256 bytes prepared by ArrayClear(&H20), then two bytes per job number in
            ' table order, then two 256-byte blocks prepared by ArrayClear(&HFF), then zero
            ' padding.
            Using bw As New IO.FileStream(file, IO.FileMode.Create, IO.FileAccess.Write)
                '先頭 256
                bw.Write(bData, 0, 256)
                'ジョブ番号
                For i As Integer = 0 To Fcnt - 1
                    ' m_JobNo is filled by CreateIdx, so this must not run before it.
                    Buff = BitConverter.GetBytes(m_JobNo(i))
                    bw.Write(Buff, 0, 2)
                Next
                'ダミーセクター
                m_CjobComm.ArrayClear(&HFF, bData)
                bw.Write(bData, 0, 256)
                'ダミーセクター
                bw.Write(bData, 0, 256)
                'ダミーセクター(768+Fcnt*2)
                Dim Ad As Integer = 768 + Fcnt * 2
                ' Ad is the byte count written so far (256, plus 2 per job, plus 512), and the
                ' file is padded to a multiple of 128. For 3 jobs Ad = 774 and Cnt becomes 7, so
                ' 896 − 774 = 122 zero bytes are written. The padding is at most 127 bytes, which
                ' fits in bData.
                If (Ad Mod 128) <> 0 Then
                    Dim Cnt As Integer = Ad \ 128
                    Cnt += 1
                    Dim Len As Integer = Cnt * 128 - Ad
                    m_CjobComm.ArrayClear(0, bData)
                    bw.Write(bData, 0, Len)
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message + vbCrLf + file, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            bRet = False
        End Try
        ' srtFile is assigned even when writing failed; the caller stops on False.
        srtFile = file
        Return bRet
    End Function
End Class
