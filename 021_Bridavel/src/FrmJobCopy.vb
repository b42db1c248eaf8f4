' Shows a dialog that either copies a job file under a new job number or renames a job, possibly
' giving it a new number, and then writes the number, name and timestamp into the file's first 256
' bytes. The caller sets JobPath, ProcType, JobFile, JobNo, JobName and RbtNo before showing the
' form. After OK, the caller reads back JobFile, JobNo, JobName, GetDate and GetJobNoChg. On OK,
' the click handler checks the name length, copies the file when needed, rewrites the header, and
' deletes the original after a renumbering rename. The window position is restored on load and
' saved on close, keyed by m_RbtNo and m_Type + 1.
Imports System.IO

Public Class FrmJobCopy

    Public Const JOB_COPY As Integer = 0
    Public Const NAME_CHG As Integer = 1
    Private m_RbtNo As Integer

    Private m_JobPath As String
    Private m_Type As Integer
    Private m_JobFile As String
    Private m_JobNo As String
    Private m_JobName As String
    Private m_OrgJobFile As String
    Private m_Date As String
    ''' <summary>
    ''' Set only when ProcType is NAME_CHG and the number on the form differs from the incoming
    ''' JobNo; it makes a rename copy to a new file and delete the old one.
    ''' </summary>
    Private m_JobNoChg As Boolean

    Public Property JobPath() As String
        Get
            Return m_JobPath
        End Get
        Set(ByVal value As String)
            m_JobPath = value
        End Set
    End Property
    Public Property ProcType() As Integer
        Get
            Return m_Type
        End Get
        Set(ByVal value As Integer)
            m_Type = value
        End Set
    End Property

    Public Property JobFile() As String
        Get
            Return m_JobFile
        End Get
        Set(ByVal value As String)
            m_JobFile = value
        End Set
    End Property

    Public Property JobNo() As String
        Get
            Return m_JobNo
        End Get
        Set(ByVal value As String)
            m_JobNo = value
        End Set
    End Property
    Public Property JobName() As String
        Get
            Return m_JobName
        End Get
        Set(ByVal value As String)
            m_JobName = value
        End Set
    End Property
    Public ReadOnly Property GetDate() As String
        Get
            Return m_Date
        End Get
    End Property
    Public ReadOnly Property GetJobNoChg() As Boolean
        Get
            Return m_JobNoChg
        End Get
    End Property

    Public WriteOnly Property RbtNo() As Integer
        Set(ByVal value As Integer)
            m_RbtNo = value
        End Set
    End Property

    Private Sub FrmJobCopy_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SetChar()

        ClsMoniPosMgr.Instance.SetMoniPos(Me, m_RbtNo, m_Type + 1)

    End Sub

    Private Sub SetChar()

        If m_Type = JOB_COPY Then

            Me.Text = ClsResource.Instance.GetString("FJ_JobCopy_01") 'Job Copy
        Else

            Me.Text = ClsResource.Instance.GetString("FJ_JobCopy_02") 'Job Name Change

        End If

        Dim i As Integer

        ' ラベル セット
        Dim ctls() As Label = {Label1, Label2}
        For i = 0 To ctls.Length - 1
            ' i + 3 formatted with two digits gives the resource ids FJ_JobCopy_03 and
            ' FJ_JobCopy_04.
            Dim id As String = "FJ_JobCopy_" & (i + 3).ToString("00")
            ctls(i).Text = ClsResource.Instance.GetString(id)
        Next

        Button1.Text = ClsResource.Instance.GetString("FJ_JobCopy_05") 'OK
        Button2.Text = ClsResource.Instance.GetString("FJ_JobCopy_06") 'Cancel

        ' m_JobNo must hold a numeric string before the form loads, or CDec throws here.
        NumericUpDown1.Value = CDec(m_JobNo)
        TextBox1.Text = m_JobName

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim JobEditCmm As New ClsJobEditCmm
        Dim bCnt As Integer

        ' ジョブ名が20バイトを超える場合中断
        bCnt = JobEditCmm.GetByteCount(TextBox1.Text)
        ' The 20-byte cap matches the name field that SetJobName fills at offset 24, which holds
        ' exactly 20 bytes.
        If bCnt > 20 Then
            ' ジョブ名を選択する
            Me.ActiveControl = TextBox1
            TextBox1.SelectAll()
            Return
        End If

        ' Keeps the source path before CopyFile replaces m_JobFile, so DelFile can still remove
        ' the original afterwards.
        m_OrgJobFile = m_JobFile

        Dim JobNo As Integer = Integer.Parse(CStr(NumericUpDown1.Value))

        ' ジョブNo変更チェック
        m_JobNoChg = False
        If m_Type = NAME_CHG Then
            If CDbl(m_JobNo) <> JobNo Then
                m_JobNoChg = True
            End If
        End If

        ' The copy comes first, ChgWrite then patches the copy because m_JobFile now points to it,
        ' and the original is deleted only after a successful write. Any failure returns without
        ' setting DialogResult, which leaves the dialog open.
        If m_Type = JOB_COPY Or m_JobNoChg Then
            ' ジョブコピー
            If CopyFile() = False Then
                Return
            End If
        End If

        ' ChgWrite reads the number and name from these fields, so they must be stored first.
        m_JobNo = Int32.Parse(NumericUpDown1.Value)
        m_JobName = TextBox1.Text
        '変更書き込み
        If ChgWrite() = False Then
            Return
        End If

        '元ジョブを削除
        If m_JobNoChg Then
            If DelFile() = False Then
                Return
            End If
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub
    Private Function CopyFile() As Boolean

        Dim mFrmJobFile As New FrmNewJobFile
        mFrmJobFile.JobPath = m_JobPath

        ' When ChkJob returns False the number is treated as taken: a warning is shown, focus
        ' moves to the number box, and nothing is copied.
        m_JobNo = Int32.Parse(NumericUpDown1.Value)
        ' ジョブNoチェック
        Dim res As Boolean = mFrmJobFile.ChkJob(CInt(m_JobNo))
        If res = False Then

            Dim msg As String = ClsResource.Instance.GetString("FJ_JobCopy_07") '指定されたジョブNoはすでに使用されています
            MessageBox.Show(msg, "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.ActiveControl = NumericUpDown1
            Return res
        End If

        Dim newfile As String = mFrmJobFile.GetJobFile

        Try
            ' Overwrite is False, so an existing destination file raises an exception, which is
            ' shown and makes the method return False.
            File.Copy(m_JobFile, newfile, False)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        m_JobFile = newfile

        Return res

    End Function

    Private Function ChgWrite() As Boolean

        Dim bs(255) As Byte

        ' ジョブファイルOpen
        Try
            ' Only the first 256 bytes are read, patched in memory and written back at position 0;
            ' the rest of the file is left as it was.
            Using fs As New FileStream(m_JobFile, FileMode.Open, FileAccess.ReadWrite)
                fs.Read(bs, 0, 256)
                SetJobNo(bs)
                SetJobName(bs)
                SetDate(bs)
                fs.Seek(0, SeekOrigin.Begin)
                fs.Write(bs, 0, 256)
            End Using
        Catch ex As Exception
            Dim wmsg As String = ex.Message & vbNewLine & m_JobFile
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        Return True

    End Function

    Private Sub SetJobNo(ByRef bs() As Byte)

        Dim iJobNo As Integer = Integer.Parse(m_JobNo)
        ' Only the low two bytes of the number are kept, at offsets 2–3 and 8–9. On a
        ' little-endian machine 8123 (0x1FBB) is stored as BB 1F.
        Dim bn() As Byte = System.BitConverter.GetBytes(iJobNo)

        '念の為 ２バイト固定
        For i As Integer = 0 To 1
            bs(2 + i) = bn(i)
            bs(8 + i) = bn(i) ' 登録No
        Next

        ' Byte 15 is set by range: up to 7999 gives 1, 8000–8999 gives 3, and 9000–9999 gives 4.
        ' Above 9999 the byte keeps the value read from the file. For example, 8123 gives 3.
        If CDbl(m_JobNo) <= 7999 Then            '0 & 1は社内確認
            bs(15) = 1
        ElseIf CDbl(m_JobNo) >= 8000 And CDbl(m_JobNo) <= 8999 Then '0 & 1は顧客確認
            bs(15) = 3
        ElseIf CDbl(m_JobNo) >= 9000 And CDbl(m_JobNo) <= 9999 Then   '0 & 1は上記以外(M/C等)
            bs(15) = 4
        End If

    End Sub

    Private Sub SetJobName(ByRef bs() As Byte)
        ' job nameを書き込み
        Dim jobname() As Byte = System.Text.Encoding.GetEncoding(932).GetBytes(m_JobName)

        For i As Integer = 0 To 19
            If i <= (jobname.Length - 1) Then
                bs(24 + i) = jobname(i)
            Else
                ' 空白
                bs(24 + i) = &H20
            End If

        Next

    End Sub

    Private Sub SetDate(ByRef bs() As Byte)

        Dim dt As Date = Date.Now
        Dim datestr As String
        datestr = dt.ToString("yyyyMMddHHmm")

        Dim bsdate() As Byte = System.Text.Encoding.GetEncoding(932).GetBytes(datestr)

        ' For each of the 12 timestamp bytes, the old byte at 44+i moves to 78+i before the new
        ' one is written. Bytes 78–89 end up holding the previous save time and bytes 44–55 the
        ' current one.
        For i As Integer = 0 To bsdate.Length - 1
            ' 保存 74 * 2 + 78
            bs(78 + i) = bs(44 + i)
            bs(44 + i) = bsdate(i)
        Next

        ' GetDate returns this display form of the same moment written into the header.
        m_Date = dt.ToString("yyyy-MM-dd HH:mm")

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

    Private Function DelFile() As Boolean

        Try
            File.Delete(m_OrgJobFile)

            Dim DirName As String = System.IO.Path.GetDirectoryName(m_OrgJobFile)

            ' Searches the original's folder recursively; if nothing is left, the empty folder is
            ' removed with a non-recursive delete.
            Dim FileArry() As String = System.IO.Directory.GetFiles(DirName, "*", System.IO.SearchOption.AllDirectories)

            If FileArry.Length = 0 Then
                System.IO.Directory.Delete(DirName, False)
            End If

        Catch ex As System.Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        Return True

    End Function

    Private Sub FrmJobCopy_FormClose(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Uses the same key as SetMoniPos in the Load handler, so the next open restores this
        ' position.
        ClsMoniPosMgr.Instance.SavePosition(Me, m_RbtNo, m_Type + 1)

    End Sub

End Class
