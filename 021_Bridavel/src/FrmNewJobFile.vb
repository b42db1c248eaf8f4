''' <summary>
''' Dialog that creates a new, nearly empty job file for one robot. On load it fills its texts from
''' resources, then pre-selects the system and axis check boxes, either from a machine data file
''' given through Mdfile or from the live robot and positioner attributes. On OK it checks the input
''' and resolves the target path with ChkJob. It then builds a space-separated header line and
''' passes a two-row grid holding that header to ClsToBin, which writes the file. The caller sets
''' JobPath, Mdfile, RbtNo and SetKind before showing the dialog and reads the Get properties after
''' an OK result.
''' </summary>
Public Class FrmNewJobFile
    ''' <summary>
    ''' Starting indices into the machine data for the nine axis values read by SetMachine; which
    ''' one is used depends on m_Kind.
    ''' </summary>
    Private Const M_EXT_C4 = 131
    Private Const M_EXT_C5 = 55

    Private m_JobPath As String : Private m_JobFile As String
    ''' <summary>
    ''' Built by CrtJobHeader and consumed by CrtJobFile, so the header must be built before the
    ''' file is written.
    ''' </summary>
    Private m_Header As String
    Private m_JobNo As String : Private m_JobName As String
    Private m_sgyNo As String : Private m_StepCnt As String
    Private m_Tool As String : Private m_kansho As String
    Private m_Date As String
    Private m_MdFile As String
    Private m_RbtNo As Integer : Private m_Kind As Integer


    Public Property JobPath() As String
        Set(ByVal strValue As String)
            m_JobPath = strValue
        End Set
        Get
            Return m_JobPath
        End Get
    End Property

    Public ReadOnly Property GetJobFile() As String
        Get
            Return m_JobFile
        End Get
    End Property

    Public ReadOnly Property GetJobNo() As String
        Get
            Return m_JobNo
        End Get
    End Property

    Public ReadOnly Property GetJobName() As String
        Get
            Return m_JobName
        End Get
    End Property

    Public ReadOnly Property GetSagyoNo() As String
        Get
            Return m_sgyNo
        End Get
    End Property

    Public ReadOnly Property GetStepCnt() As String
        Get
            Return m_StepCnt
        End Get
    End Property

    Public ReadOnly Property GetToolNo() As String
        Get
            Return m_Tool
        End Get
    End Property

    Public ReadOnly Property GetKansho() As String
        Get
            Return m_kansho
        End Get
    End Property

    Public ReadOnly Property GetDate() As String
        Get
            Return m_Date
        End Get
    End Property

    Public WriteOnly Property Mdfile() As String
        Set(value As String)
            m_MdFile = value
        End Set
    End Property

    Public WriteOnly Property RbtNo() As Integer
        Set(value As Integer)
            m_RbtNo = value
        End Set
    End Property

    ''' <summary>
    ''' A value of 1 makes SetMachine read from M_EXT_C5; any other value uses M_EXT_C4.
    ''' </summary>
    Public WriteOnly Property SetKind() As Integer
        Set(value As Integer)
            m_Kind = value
        End Set
    End Property


    Private Sub FrmNewJobFile_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' SetChar must run first, because SetDefault selects the system by matching text against
        ' the combo items that SetChar adds.
        SetChar()
        SetDefault()

        Me.TextBox1.Text = ""

        Dim Position As ClsMoniPosMgr = ClsMoniPosMgr.Instance
        ' Restores the window position kept per robot number; FrmNewJobFile_FormClose saves it
        ' again under the same key.
        Position.SetMoniPos(Me, m_RbtNo, 0)
        Return
    End Sub

    Private Sub SetChar()
        Me.Text = ClsResource.Instance.GetString("FJ_NewJobFile_01")

        Dim i As Integer = 0
        Dim aryLabel() As System.Windows.Forms.Label = {Label1, Label2, Label3, Label4, Label5, Label6, Label7 _
            }
        Dim strname As String
        For i = 0 To aryLabel.Length - 1
            ' The seven labels take resource keys 02 to 08, which follow the title key 01.
            strname = "FJ_NewJobFile_" + (i + 2).ToString("00")
            aryLabel(i).Text = ClsResource.Instance.GetString(strname)
        Next i
        Me.Button1.Text = ClsResource.Instance.GetString("FJ_NewJobFile_09")
        Me.Button2.Text = ClsResource.Instance.GetString("FJ_NewJobFile_10")

        Dim strSys As String
        ' Adds nine system names to the combo, from resource keys 10 to 18.
        For i = 10 To 18
            strSys = "CJ_RbtHdText_" + i.ToString("00")
            strSys = ClsResource.Instance.GetString(strSys)
            Me.ComboBox1.Items.Add(strSys)
        Next i
    End Sub

    Private Sub SetDefault()
        ' Without a machine data file, defaults come from the live attributes only while frmView
        ' is visible; otherwise the controls keep their designer values.
        If String.IsNullOrEmpty(Me.m_MdFile) Then
            If frmView.Instance.Visible Then SetModel()
            Return
        End If

        SetMachine()
    End Sub

    Private Sub SetMachine()
        Dim MdFile As New ClsMachineData
        Dim ret As Boolean = MdFile.ReadFile(m_MdFile)
        If ret = False Then Return

        Dim strHead As String = MdFile.GetHeader
        Dim strAry() As String = Split(strHead, " ")
        ' The fourth space-separated header field is looked up as a combo item. IndexOf gives -1
        ' when no item matches, which leaves nothing selected, and Button1 then refuses to
        ' continue.
        Dim index As Integer = Me.ComboBox1.Items.IndexOf(strAry(3))
        Me.ComboBox1.SelectedIndex = index

        Dim aryCheck() As CheckBox = {Me.CheckBox1, Me.CheckBox2, Me.CheckBox3, Me.CheckBox4, Me.CheckBox5, Me.CheckBox6 _
            , Me.CheckBox7, Me.CheckBox8, Me.CheckBox9}
        Dim offset As Integer = M_EXT_C4
        If m_Kind = 1 Then offset = M_EXT_C5
        For mecha = 0 To aryCheck.Length - 1
            ' The nine values are consecutive from the offset: with m_Kind = 1, CheckBox1 reads
            ' index 55 and CheckBox9 reads index 63. A nonzero value ticks the box, and boxes are
            ' never cleared here.
            index = mecha + offset
            Dim strValue As Integer = MdFile(index)
            If strValue <> 0 Then aryCheck(mecha).Checked = True
        Next mecha
        Return
    End Sub

    Private Sub SetModel()
        Dim RbtHdText As New ClsRbtHdText
        Dim rbtType As Integer = g_RobotAttribute(Me.m_RbtNo, 0).m_RobotType
        Dim strName As String = RbtHdText.GetRbtName(rbtType)
        Dim index As Integer = Me.ComboBox1.Items.IndexOf(strName)
        Me.ComboBox1.SelectedIndex = index

        Dim aryCheck() As CheckBox = {Me.CheckBox1, Me.CheckBox2, Me.CheckBox3, Me.CheckBox4, Me.CheckBox5, Me.CheckBox6 _
            , Me.CheckBox7, Me.CheckBox8, Me.CheckBox9}
        ' Robot axes 6 to 8 map to CheckBox1 to CheckBox3.
        For i = 6 To 8
            If g_RobotAttribute(Me.m_RbtNo, i).existAxis Then aryCheck(i - 6).Checked = True
        Next i
        ' Positioner axes 0 to 5 map to CheckBox4 to CheckBox9.
        For i = 0 To 5
            If g_PositionerAttribute(Me.m_RbtNo, i).existAxis Then aryCheck(i + 3).Checked = True
        Next i

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If Me.ComboBox1.SelectedIndex < 0 Then
            Dim strErr As String = ClsResource.Instance.GetString("FJ_NewJobFile_11")
            MessageBox.Show(strErr, "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.ActiveControl = Me.ComboBox1
            Return
        End If
        Dim JobEdit As New ClsJobEditCmm
        Dim ByteCnt As Integer = JobEdit.GetByteCount(Me.TextBox1.Text)
        ' A name over 20 bytes, as counted by ClsJobEditCmm, is rejected silently: focus returns
        ' to the text box with its text selected.
        If ByteCnt > 20 Then
            Me.ActiveControl = Me.TextBox1
            Me.TextBox1.SelectAll()
            Return
        End If

        Dim JobNo As Integer = Integer.Parse(CStr(Me.NumericUpDown1.Value))
        Dim ret As Boolean = ChkJob(JobNo)
        If ret = False Then
            Dim strErr As String = ClsResource.Instance.GetString("FJ_NewJobFile_12")
            MessageBox.Show(strErr, "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.ActiveControl = Me.NumericUpDown1
            Return
        End If

        ' ChkJob has already set m_JobFile, and CrtJobHeader must fill m_Header before CrtJobFile
        ' uses both.
        CrtJobHeader()
        ret = CrtJobFile()
        ' If writing fails, the dialog stays open with no result set.
        If ret = False Then Return

        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Public Function ChkJob(ByVal JobNo As Integer) As Boolean
        Dim JobFile As New ClsJobFile
        Dim JobDir As String = JobFile.JobDirName(JobNo)
        Dim JobPath As String = IO.Path.Combine(m_JobPath, JobDir)
        Dim FileName As String = JobFile.JobFileName(JobNo)

        ' m_JobFile is set even when the check then fails.
        m_JobFile = IO.Path.Combine(JobPath, FileName)
        ' A newly created directory cannot hold the file yet, so creating it successfully returns
        ' True without the file check. A creation error is shown and returns False.
        If IO.Directory.Exists(JobPath) = False Then
            Try
                IO.Directory.CreateDirectory(JobPath)
            Catch ex As Exception
                Dim strMsg As String = ex.Message
                MessageBox.Show(strMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try
            Return True
        End If

        ' An existing job file of the same number is never overwritten.
        If IO.File.Exists(m_JobFile) Then Return False

        Return True
    End Function

    Private Sub CrtJobHeader()
        Dim RbtHdText As New ClsRbtHdText
        Dim HdText(17) As String    ' 2021.09.30 字数をかえる
        Dim strText As String
        Dim i As Integer

        ' The header has 18 fields; those left empty still add a separator in the join, so each
        ' value keeps its field position.
        For i = 0 To HdText.Length - 1
            HdText(i) = ""
        Next i
        HdText(1) = Me.NumericUpDown1.Value.ToString            ' JobNo
        m_JobNo = HdText(1)

        strText = Me.TextBox1.Text                              ' JobName
        ' Spaces in the name become Chr(&H2), so the name cannot add separators to the
        ' space-joined header. GetJobName returns this converted text.
        strText = strText.Replace(" ", Chr(&H2))
        HdText(2) = "[" + strText + "]"
        m_JobName = strText

        HdText(4) = Me.NumericUpDown2.Value.ToString            ' 作業位置
        m_sgyNo = HdText(4)

        HdText(6) = Me.NumericUpDown3.Value.ToString            ' ToolNo
        m_Tool = HdText(6)

        HdText(8) = Me.NumericUpDown4.Value.ToString            ' 干渉エリア
        m_kansho = HdText(8)

        HdText(10) = "1"                                        ' 登録数
        m_StepCnt = HdText(10)

        Dim dt As DateTime = DateTime.Now                       ' 作成日時
        Dim strDate As String = dt.ToString("yyyy-MM-dd")
        Dim strTime As String = dt.ToString("HH:mm")
        HdText(11) = strDate
        HdText(12) = strTime

        ' Bit &H200 is always set; the nine boxes map from &H100 down to &H1. For example, ticking
        ' CheckBox1 and CheckBox9 gives &H200 Or &H100 Or &H1 = &H301.
        Dim intWork As Integer = &H200
        Dim Chk As Integer = &H100
        Dim aryCheck() As CheckBox = {Me.CheckBox1, Me.CheckBox2, Me.CheckBox3, Me.CheckBox4, Me.CheckBox5, Me.CheckBox6 _
            , Me.CheckBox7, Me.CheckBox8, Me.CheckBox9}
        For mecha = 0 To aryCheck.Length - 1
            If aryCheck(mecha).Checked Then intWork = intWork Or Chk
            Chk = Chk >> 1
        Next mecha
        strText = RbtHdText.GetAxisUm(intWork)
        HdText(14) = strText
        HdText(17) = Me.ComboBox1.Text                 ' System

        m_Header = String.Join(" ", HdText)
    End Sub

    Private Function CrtJobFile() As Boolean
        ' Never shown on screen; it only carries rows in the shape ClsToBin.TextToBin reads.
        Dim DataGridView1 As New DataGridView With {
            .Name = "DataGridVew1",
            .RowHeadersVisible = False,
            .ColumnHeadersVisible = False,
            .AllowUserToResizeRows = False,
            .AllowUserToAddRows = False,
            .AutoGenerateColumns = False
        }
        DataGridView1.ColumnCount = 5

        DataGridView1.Rows.Add()
        ' Row 0 holds the whole header in column 1; its other cells stay unset.
        DataGridView1.Rows(0).Cells(1).Value = m_Header

        DataGridView1.Rows.Add()
        Dim i As Integer
        For i = 0 To DataGridView1.ColumnCount - 1
            DataGridView1.Rows(1).Cells(i).Value = ""
        Next

        ' Row 1 has empty strings in every cell except column 0.
        Dim strText As String = (57).ToString + ",0"
        DataGridView1.Rows(1).Cells(0).Value = strText

        Dim tobin As New ClsToBin         ' Bin作成・処理
        Dim ret As Boolean = tobin.TextToBin(Me.m_JobFile, DataGridView1)
        ' The date is taken from the converter only after a successful write.
        If ret Then m_Date = tobin.GetDate
        Return ret
    End Function

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Runs on OK, Cancel or any other close, so the position is always saved.
    ''' </summary>
    Private Sub FrmNewJobFile_FormClose(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim Position As ClsMoniPosMgr = ClsMoniPosMgr.Instance
        Position.SavePosition(Me, m_RbtNo, 0)
        Return
    End Sub
End Class
