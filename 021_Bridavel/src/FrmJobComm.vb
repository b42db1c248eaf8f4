Imports System.ComponentModel
Imports System.IO
Imports System.Net.Sockets
Imports Bridavel.FrmMain
Imports Bridavel.mdlFunc

Partial Public Class FrmJobComm
    Private Const mc_ENQ As Byte = &H5              'Cmd head
    Private Const mc_CR As Byte = &HD               'Cmd tail
    Private Const mc_STX As Byte = &H2              'Data head
    Private Const mc_ETB As Byte = &H17             'Data tail
    Private Const mc_DRC As Byte = &H41             'JobList Reqest Cmd
    Private Const mc_JFC As Byte = &H42             'JobFile Cmd
    Private Const mc_JWC As Byte = &H55             'JobWrite Cmd
    Private Const mc_JRC As Byte = &H56             'JobRead Cmd
    Private Const mc_DEC As Byte = &H57             'JobDelete Cmd
    Private Const mc_RWC As Byte = &H4C             'RomWrite Cmd
    Private Const mc_MRC As Byte = &H4D             'MonWrite Cmd
    Private Const mc_MWC As Byte = &H4E             'MonWrite Cmd
    Private Const mc_SRC As Byte = &H74             'SysFile Reqest Cmd
    Private Const mc_QIT As Byte = &H51             'Quit Cmd
    Private Const mc_ACK As Byte = &H6              'Ack reply
    Private Const mc_NCK As Byte = &H15             'Nck reply
    Private Const mc_END As Byte = &H5A             'Command end reply
    ''' <summary>
    ''' This is the number of seconds allowed for one whole frame in RecievChk.
    ''' </summary>
    Private Const mc_Timeout As Short = 10          'Timeout (sec)
    ''' <summary>
    ''' The error codes are negative so the connect check can test m_ErrCode &lt; 0.
    ''' </summary>
    Private Enum ERRCODE
        NoErr = 0
        Connect = -10
        CommErr = -9
        JobNon = -8
        FileOpe = -7
    End Enum
    Public Delegate Sub InpJobDelegate()
    Public Delegate Sub ComFirmDelegate(ByVal AllBut As Boolean,
                                        ByVal jobNo As String)
    Private m_DelgRes As DialogResult   'Delegate result
    Private m_RbtNo As Integer          'Robot no
    Private m_Type As Integer           'Proc type
    Private m_JobPath As String         'ROBOT Copy path
    Private m_JobNo As String = ""      'Jon no
    Private m_Stream As NetworkStream   'TCP stream
    Private m_Tcp As TcpClient          'TCP
    Private m_System(1) As Byte         'System info
    Private m_Block As Integer          'File block
    Private m_Bytes As Integer          'Last byte
    Private m_JobList As New List(Of Integer)   'JobNo list on the robot
    Private m_SendJob As New List(Of String)    'Send job list
    Private m_EndJob As New List(Of String)     'Send completed job list
    Private m_JobTabList As New List(Of JOBNO_TAB)      'Job List
    Private m_ErrCode As Integer        '<0 Error Cord
    Private m_CjobComm As New ClsJobEditCmm
    Public Property SendInterval As Integer = 0
    Public Property JobPath As String
        Get
            Return m_JobPath
        End Get
        Set(value As String)
            m_JobPath = value
        End Set
    End Property
    Public WriteOnly Property RbtNo As Integer
        Set(value As Integer)
            m_RbtNo = value
        End Set
    End Property
    Public Property ProcType As Integer
        Get
            Return m_Type
        End Get
        Set(value As Integer)
            m_Type = value
        End Set
    End Property
    Public Property JobNo As String
        Get
            Return m_JobNo
        End Get
        Set(value As String)
            m_JobNo = value
        End Set
    End Property
    Public Property SendJobs As List(Of String)
        Get
            Return m_SendJob
        End Get
        Set(value As List(Of String))
            m_SendJob = value
        End Set
    End Property
    Public Property TabList As List(Of JOBNO_TAB)
        Get
            Return m_JobTabList
        End Get
        Set(value As List(Of JOBNO_TAB))
            m_JobTabList = value
        End Set
    End Property
    ''' <summary>
    ''' ROBOTに送信したJOBファイルのパス
    ''' </summary>
    ''' <returns></returns>
    Public Property ReceiveJobFile As String
    ''' <summary>
    ''' 強制的に送信するフラグ
    ''' </summary>
    ''' <returns></returns>
    Public Property SendForce As Boolean = False
    ''' <summary>
    ''' 完了メッセージを表示するフラグ
    ''' </summary>
    ''' <returns></returns>
    Public Property ShowCompleteMessage As Boolean = True
    ''' <summary>
    ''' ロボット番号を表示するフラグ
    ''' </summary>
    ''' <returns></returns>
    Public Property ShowRobotNo As Boolean = False
    Public Property JobMap As Dictionary(Of String, String)
    Private Sub FrmJobComm_Load(sender As Object,
                                e As EventArgs) Handles MyBase.Load
        'Init error code
        m_ErrCode = ERRCODE.NoErr

        'Init form Text
        If m_Type = 0 Then
            'Send Job
            Text = ClsResource.Instance.GetString("FJ_JobComm_01")
        Else
            'Receive Job
            Text = ClsResource.Instance.GetString("FJ_JobComm_02")
        End If

        If ShowRobotNo Then
            Text = Text & String.Format(" R{0}", m_RbtNo + 1)
        End If
        'Set form position
        ClsMoniPosMgr.Instance.SetMoniPos(Me, m_RbtNo, m_Type + 1)

        '>>ROBOT>>
        'Connect Comm
        CommConnect()

        'Error process
        If m_ErrCode < 0 Then
            ' The form closes before RunWorkerAsync, so the worker never starts. The completion
            ' handler and CloseComm do not run for a failed connection, and CommConnect has
            ' already shown the error.
            Close()

            Exit Sub
        End If

        'BackgroundWorker execute
        BgWorker1.WorkerReportsProgress = True
        BgWorker1.RunWorkerAsync()
        '<<ROBOT<<
    End Sub
    Private Sub CommConnect()
        'Init IpAddr & Port
        Dim IpAddr = ""
        Dim Port = 0

        'Get IPaddr & Port
        GetIpPort(IpAddr, Port)

        'Instantiation TCP
        m_Tcp = New TcpClient

        'Comm connect
        Try
            m_Tcp.Connect(IpAddr, Port)

            'Instantiation net stream
            m_Stream = m_Tcp.GetStream()
        Catch ex As Exception
            'Set connect error
            m_ErrCode = ERRCODE.Connect
            m_Tcp.Close()
        End Try

        'Check connect
        If m_ErrCode = ERRCODE.Connect Then
            Dim msg = ClsResource.Instance.GetString("FJ_JobComm_03")
            msg += vbCrLf & "IP=" & IpAddr
            msg += vbCrLf & "Port=" & Port.ToString

            MessageBox.Show(msg, "Error",
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
    'Get IpAddr & Port
    Private Sub GetIpPort(ByRef IpAddr As String,
                          ByRef Port As Integer)

        ' Robot numbers are zero-based, so robot 0 reads section COMM_1. The port defaults to
        ' 3011, and the ini path is relative to the current directory.
        Dim sect = "COMM_" & (m_RbtNo + 1).ToString
        IpAddr = m_CjobComm.ReadIniStr(sect, "IP", "",
                                                  ".\JobEditor.ini")
        Port = m_CjobComm.ReadIniInt(sect, "Port", 3011,
                                                  ".\JobEditor.ini")

    End Sub
    ''' <summary>
    ''' This is only valid after a successful connect, because m_Stream is Nothing otherwise. Its
    ''' only caller is the completion handler, and the worker starts only after connecting.
    ''' </summary>
    Private Sub CloseComm()
        m_Stream.Close()
        m_Tcp.Close()
        m_Tcp = Nothing
    End Sub

    'To backgrond process
    Private Sub BgWorker1_DoWork(sender As Object,
                                 e As DoWorkEventArgs) _
                                 Handles BgWorker1.DoWork
        ' Type 0 reads job m_JobNo from the robot into m_JobPath. Any other type writes the jobs
        ' in m_SendJob to the robot.
        If m_Type = 0 Then
            'For Send JOB
            'Display job no reg dialog
            InpJobDialog()

            ' Cancelling the job number dialog ends with NoErr and nothing transferred.
            If Not (m_DelgRes = DialogResult.OK) Then
                Exit Sub
            End If

            '<V1.05> ADD START
            '----->>
            Dim findNum = m_JobTabList.FindIndex(
                Function(n) n.JobNo = m_JobNo)
            ' A job found in TabList with a nonzero TabNo is refused before any robot command is
            ' sent. The form then closes with Cancel and no result message.
            If findNum >= 0 Then
                If Not m_JobTabList.Item(findNum).TabNo = 0 Then
                    Dim msg = ClsResource.Instance.GetString("FJ_Main_66")
                    MessageBox.Show(msg, "Warning",
                                    MessageBoxButtons.OK, MessageBoxIcon.Warning)

                    Exit Sub
                End If
            End If
            '<-----<<
            '<V1.05> ADD E N D
        End If

        'Get Job List from Robot
        Dim Irc = GetJobList()

        'Error process
        If Not Irc Then
            'Set comm error 
            m_ErrCode = ERRCODE.CommErr

            Exit Sub
        End If

        If m_Type = 0 Then
            'Save Job to Robot
            SaveJob()
        Else
            'Load Job to robot
            Irc = LoadJobProc()
            If Not Irc Then
                'Set comm error
                m_ErrCode = ERRCODE.CommErr
            End If
        End If
    End Sub
    'Form update
    Private Sub BgWorker1_ProgressChg(sender As Object,
                                      e As ProgressChangedEventArgs) _
                                      Handles BgWorker1.ProgressChanged
        'Set progress number
        ProgressBar1.Value = e.ProgressPercentage
        ' m_Block is the frame count and the reported value counts completed frames, so the bar is
        ' full after the last frame.
        ProgressBar1.Maximum = m_Block
        Label2.Text = m_JobNo
    End Sub
    'BackgroundWorker process end
    Private Sub BgWorker1_WorkerCompleted(ByVal sender As Object,
                                          ByVal e As RunWorkerCompletedEventArgs) _
                                          Handles BgWorker1.RunWorkerCompleted
        'Init
        Dim msg = ""
        Dim jLis = ""
        Dim tit = "Error"
        Dim Ico = MessageBoxIcon.Error
        ' The result stays Cancel unless the code is NoErr and at least one job was transferred.
        ' ShowCompleteMessage hides only the message, not the OK result.
        Me.DialogResult = DialogResult.Cancel
        If e.Error IsNot Nothing Then
            m_ErrCode = ERRCODE.CommErr
        End If

        'Select error
        Select Case m_ErrCode
            Case ERRCODE.JobNon
                'Job non
                msg = ClsResource.Instance.GetString("FJ_JobComm_07")
            Case ERRCODE.NoErr
                'Save Job
                If m_EndJob.Count <= 0 Then
                    Exit Select
                End If

                tit = Me.Text
                Ico = MessageBoxIcon.None

                'Check proc type
                If m_Type = 0 Then
                    'Send Job
                    msg = ClsResource.Instance.GetString("FJ_JobComm_04") &
                          vbCrLf
                Else
                    'Load Job
                    msg = ClsResource.Instance.GetString("FJ_JobComm_05") &
                          vbCrLf
                End If

                'Create save Job List
                For i = 0 To m_EndJob.Count - 1
                    ' Job numbers are listed ten per line, comma-separated with no trailing comma.
                    ' For example, 12 jobs give "J1,...,J10" and "J11,J12". A count that is a
                    ' multiple of 10 leaves jLis empty, so no blank line is added.
                    jLis += m_EndJob(i)     'Job No
                    If (i + 1) Mod 10 = 0 Then
                        'Add List
                        msg += jLis & vbCrLf
                        jLis = ""   'Clear
                        Continue For
                    End If

                    If (Not i = m_EndJob.Count - 1) Then
                        jLis += ","     'Job list addstring
                    End If
                Next

                If Not String.IsNullOrEmpty(jLis) Then
                    msg += jLis & vbCrLf
                End If

                Me.DialogResult = DialogResult.OK
                'set a message display
                If Not ShowCompleteMessage Then msg = ""

            Case ERRCODE.CommErr
                'Process error
                msg = ClsResource.Instance.GetString("FJ_JobComm_06")
        End Select

        'Result display
        If Not String.IsNullOrEmpty(msg) Then
            MessageBox.Show(msg, tit, MessageBoxButtons.OK, Ico)
        End If

        'End now
        CloseComm()
        Close()
    End Sub
    'Input Job no dialog
    'Delegate since it may be called from a separate thread
    Private Sub InpJobDialog()

        'Delegate if called from a separate thread
        If (Me.InvokeRequired) Then
            ' DoWork runs off the UI thread, so the dialog is shown through Invoke. m_DelgRes and
            ' m_JobNo are set before Invoke returns.
            Me.Invoke(New InpJobDelegate(AddressOf InpJobDialog))
            Return
        End If

        Dim DlgIpt = New FrmInpJob

        'Set data to dialog input
        DlgIpt.JobNo = m_JobNo
        DlgIpt.SetPosX = Me.Top + 30
        DlgIpt.SetPosY = Me.Left + 30

        'Display Dialog
        m_DelgRes = DlgIpt.ShowDialog()
        If m_DelgRes = DialogResult.OK Then
            m_JobNo = DlgIpt.JobNo
        End If
        DlgIpt.Dispose()
    End Sub
    'Comfirm dialog
    'Delegate since it may be called from a separate thread
    Private Sub ComFirmDialog(ByVal AllBut As Boolean,
                              ByVal jobNo As String)

        'Delegate if called from a separate thread
        If (Me.InvokeRequired) Then
            ' As with the job dialog, the result is read from m_DelgRes after Invoke returns.
            Me.Invoke(New ComFirmDelegate(AddressOf ComFirmDialog),
                      New Object() {AllBut, jobNo})
            Return
        End If

        Dim mgs = ClsResource.Instance.GetString("FJ_JobComm_08")
        Dim msg2 As String = ""
        If Not jobNo = "" Then
            Dim msgR = ClsResource.Instance.GetString("FJ_JobComm_09")
            ' JobMap must contain every job number passed here, or the lookup throws.
            msg2 = String.Format(msgR, jobNo, JobMap(jobNo))
        End If
        Dim DlgIpt As New FrmComFirm With {.SetMsg = mgs}
        DlgIpt.MsgDetail = msg2

        DlgIpt.AllBut = AllBut

        'Display Dialog
        m_DelgRes = DlgIpt.ShowDialog()
        DlgIpt.Dispose()
    End Sub
#Region "Get Job List from Robot"
    'Get Job List from Robot
    'RES1
    Private Function GetJobList() As Boolean
        GetJobList = False

        'Send job list request command
        '---------------------------------------------------------------------------
        Dim RecSts As Byte = 0      'ACK|NCK Dummy
        Dim Irc As Byte

        'Job List reqest Cmd
        SendCmd(mc_DRC)

        'Data recieve
        If RecievSts(RecSts) Then
            'Process autput digit
            '---------------------------------------------------------------------------
            Select Case RecSts
                ' NCK is treated as success. The sequence is closed with END and the job list
                ' stays empty, so SaveJob then reports JobNon.
                Case mc_NCK
                    'Recieve NCK
                    '-----------------------------------------------------------------------
                    'End command sequence
                    SendCmd(mc_END)

                    Irc = mc_END

                    RecievSts(Irc)  'Dummy input

                    'System error exit
                    Return True
                Case mc_ACK
                    'Recieve ACK
                    '-----------------------------------------------------------------------
                    'Recieve ACK
                    SendCmd(mc_ACK)

                    'Recieve control info
                    If Not RecievCtr() Then
                        Exit Select
                    End If

                    'Send ACK
                    SendCmd(mc_ACK)

                    'Recieve Job NO
                    If Not RecievJobList() Then
                        Exit Select
                    End If

                    'Recieve SUM & dummy
                    Irc = mc_END
                    If Not RecievSts(Irc) Then
                        Exit Select
                    End If

                    'Job list complete
                    Return True
            End Select
        End If

        'Process error
        '------------------------------------------------------------------------------
        'Send end cmmand
        SendCmd(mc_QIT)

        'Recievi sum & dummy
        Irc = mc_END
        RecievSts(Irc)

        Exit Function
    End Function
    'Send frm command
    Private Sub SendCmd(ByVal Cmd As Byte)
        Dim Irc As Boolean = True
        Dim Coma(2) As Byte

        'Create tx data
        Coma(0) = mc_ENQ    'Cmd head
        Coma(1) = Cmd       'Cmd
        Coma(2) = mc_CR     'Cmd tail

        'Send data
        Try
            m_Stream.Write(Coma, 0, Coma.Length)
        Catch ex As Exception
            ' A failed write is not reported. The next RecievSts then fails by stream error or
            ' timeout, which leads to the QIT path.
            Exit Sub
        End Try
    End Sub
    'Check recievd data
    Private Function RecievSts(ByRef Sts As Byte) As Boolean
        'Init
        RecievSts = False
        Dim Robo(2) As Byte
        Dim Irc = RecievChk(3, Robo)
        If Not Irc Then
            Exit Function
        End If

        'Check data frame
        RecievSts = False
        If Robo(0) = mc_ENQ And Robo(2) = mc_CR Then
            ' A Sts of 0 accepts any command byte and returns it through Sts. A nonzero Sts must
            ' match byte 1 exactly.
            If Sts = 0 Then
                'Cmd no replye Sts store
                Sts = Robo(1)
                Return True
            End If
            'Cmd reply check
            If Robo(1) = Sts Then Return True
        End If
    End Function
    'Ctrl info Recieve
    Private Function RecievCtr() As Boolean
        Dim Robo(261) As Byte
        Dim Irc = RecievChk(262, Robo)
        If Not Irc Then Return Irc

        ' The control frame holds the system bytes at 3-4, the block count at 7-8, and the byte
        ' count of the last block at 9-10.
        m_System(0) = CByte(GetVal(Robo, 3, 1))
        m_System(1) = CByte(GetVal(Robo, 4, 1))
        m_Block = GetVal(Robo, 7, 2)
        m_Bytes = GetVal(Robo, 9, 2)

        Return Irc
    End Function
    'Recieve message frame check
    'Input:  1st Cnt    Message total bytes
    '                   Max bytes      (271)
    '        2nd Str()  Recieve data
    'Return: 1st flag   True   Recieve complete
    '                   False  Comm value
    Private Function RecievChk(ByVal Cnt As Integer,
                               ByVal Str() As Byte) As Boolean
        'Init
        Dim Sad(270) As Byte
        Dim Dos As Single
        Dim i, j, k1, k2 As Integer

        k1 = 0
        Dos = DateAndTime.Timer
        k2 = Cnt
        Try
            ' Each read asks only for the bytes still missing (k2), so one frame never takes bytes
            ' of the next. Cnt must not exceed 271, the size of Sad, and Str must hold Cnt bytes.
            While Not Cnt = k1
                'Check timeout
                If DateAndTime.Timer > Dos + mc_Timeout Then
                    Return False
                End If

                'Check message length
                If m_Stream.DataAvailable Then
                    'Recieve message read
                    i = m_Stream.Read(Sad, 0, k2)

                    'Recieve message store 
                    For j = 0 To i - 1
                        Str(k1 + j) = Sad(j)
                    Next

                    k1 += i
                    k2 -= i
                End If
            End While
        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function
    'Recieve job no
    'Return: 1st false   Recieve error
    Private Function RecievJobList() As Boolean
        'Init
        m_JobList.Clear()

        'Recieve Job No
        Dim Irc As Boolean
        Dim i, j, k As Integer
        Dim Robo(261) As Byte
        ' With m_Block = 0 no block is read and Irc keeps its default False, so the list request
        ' counts as failed.
        For k = 1 To m_Block
            'Recieve
            Irc = RecievChk(262, Robo)
            If Not Irc Then
                Return Irc
            End If

            'Process data count
            If k = m_Block Then
                'Last blocbk
                i = m_Bytes
            Else
                i = 256
            End If

            'Get out Job No
            For j = 1 To i Step 64
                'Read out Job No
                i = GetVal(Robo, j + 2, 2)

                'Check range
                If i < 1 Or i > 9999 Then
                    Continue For
                End If

                'Add list
                m_JobList.Add(i)
            Next

            'Send ACK
            SendCmd(mc_ACK)
        Next

        Return Irc
    End Function
#End Region
#Region "Save Job"
    'Save Job
    Private Sub SaveJob()
        'Check job list
        If Not (m_JobList.Count > 0) Then
            m_ErrCode = ERRCODE.JobNon

            Exit Sub
        End If

        'Check job non
        Dim JobI = m_JobList.IndexOf(Integer.Parse(m_JobNo))
        If JobI < 0 Then
            m_ErrCode = ERRCODE.JobNon

            Exit Sub
        End If

        'Check overwrite files
        Dim fpath As String = CrtRbtFile(m_JobNo)

        ' CrtRbtFile builds the same path that RecievJobProc copies to, so this asks about the
        ' exact file to be replaced. Answering No ends with NoErr and an empty m_EndJob, which
        ' means no message and DialogResult Cancel.
        If File.Exists(fpath) Then
            Dim msg = ClsResource.Instance.GetString("FJ_JobComm_08")
            Dim Rslt = MessageBox.Show(msg, "Comfirm",
                                       MessageBoxButtons.YesNo,
                                       MessageBoxIcon.Question)
            If Rslt = DialogResult.No Then Exit Sub
        End If

        'Ftp folder create
        If Not Directory.Exists(g_TempFolder) Then
            Try
                Directory.CreateDirectory(g_TempFolder)
            Catch ex As Exception
                ' The transfer continues after this error. FileOpe has no case in the completion
                ' handler, so the form ends with Cancel and shows no message.
                m_ErrCode = ERRCODE.FileOpe
            End Try
        End If

        'Command sequence start
        '---------------------------------------------------------------------------
        'Request Job Read command
        If RecievJobProc() Then
            'Save end job list update
            m_EndJob.Add(m_JobNo)
        Else
            'Set comm error
            m_ErrCode = ERRCODE.CommErr
        End If
    End Sub
    ''' <summary>
    ''' The sequence is JRC, ACK, job number frame, ACK, our ACK, data frames, END. Any failure
    ''' sends QIT and returns False.
    ''' </summary>
    Private Function RecievJobProc() As Boolean
        'Set data read command
        SendCmd(mc_JRC)

        'Recieve ACK
        Dim Irc As Byte = mc_ACK
        If Not RecievSts(Irc) Then
            'Job read non
            GoTo NCK
        End If

        'Send read job no
        SendJobNo(m_JobNo)

        'Recieve ACK
        Irc = mc_ACK
        If Not RecievSts(Irc) Then GoTo NCK

        'Send ACK
        SendCmd(mc_ACK)

        'Recieve job data
        If Not RecievJob() Then GoTo NCK

        'Recieve SUM & end mark
        Irc = mc_END
        If Not RecievSts(Irc) Then GoTo NCK


        'Copy the work file to the specified path.
        '-------------------------------------------------
        'Set work file
        Dim f_Work = Path.Combine(g_TempFolder, "WorkJob")

        '<V1.05> move direktori set
        '<-----------------------
        'Get file directory and file name
        Dim job_file As New ClsJobFile
        Dim dir_name = job_file.JobDirName(Integer.Parse(m_JobNo))
        Dim file_name = job_file.JobFileName(Integer.Parse(m_JobNo))

        'Create directory
        dir_name = Path.Combine(m_JobPath, dir_name)
        If Not Directory.Exists(dir_name) Then
            Try
                Directory.CreateDirectory(dir_name)
            Catch ex As Exception
                m_ErrCode = ERRCODE.FileOpe
                MessageBox.Show(ex.Message & vbCrLf & dir_name, "Error",
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' The robot sequence has already ended with END, so returning True avoids sending
                ' QIT. SaveJob still records the job, but the FileOpe code suppresses the success
                ' message.
                Return True
            End Try
        End If

        'ディレクトリ作成後にディレクトリ＋ファイル名に変更　Ver1.05_2022/08/31
        Dim f_Rbt = Path.Combine(dir_name, file_name)
        '----------------------------------------->>

        'Copy job file
        Try
            File.Copy(f_Work, f_Rbt, True)
        Catch ex As Exception
            m_ErrCode = ERRCODE.FileOpe
            MessageBox.Show(ex.Message & vbCrLf & f_Rbt, "Error",
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return True
        End Try
        '戻り値追加　Ver1.05_2022/09/12
        ReceiveJobFile = f_Rbt

        Return True

        'Send end command 
NCK:    '---------------------------------------------------------------------------
        SendCmd(mc_QIT)

        'Revieve sum 
        Irc = mc_END
        RecievSts(Irc)
        Return False
    End Function
    'Send job no
    Private Sub SendJobNo(ByVal JobNo As String)
        'Init variables
        Dim Irc As Boolean
        Dim i As Integer
        Dim Coma(261) As Byte
        Dim Sm As Integer = 0
        Dim bDat() = BitConverter.GetBytes(Integer.Parse(JobNo))

        'Array clear
        m_CjobComm.ArrayClear(0, Coma)

        'Create tx data
        Coma(0) = mc_STX            'Data head
        Coma(3) = m_System(0)       '(O/Ignore) SYSTEM CTR byte 0
        Coma(4) = m_System(1)       '(O/Ignore) SYSTEM CTR byte 1
        ' Only the low two bytes of the job number are sent, and numbers up to 9999 fit. Bytes 1-2
        ' stay zero, which marks block 0.
        Coma(5) = bDat(0)           'Job No
        Coma(6) = bDat(1)           'Job No
        'Create sum
        For i = 1 To 258
            Sm += Coma(i)
        Next
        'Create sum dummy
        bDat = BitConverter.GetBytes(Sm)
        Coma(259) = bDat(0)
        Coma(260) = bDat(1)
        Coma(261) = mc_ETB          'Data tail

        'Send job no
        Try
            'Send job no
            m_Stream.Write(Coma, 0, Coma.Length)
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    'Recieve job
    'Output   1st true   Recieve normal
    '                    False  Recieve error or file error
    Private Function RecievJob() As Boolean
        'Init variables
        Dim Tx(261) As Byte
        Dim Rx(255) As Byte
        Dim Irc As Boolean
        Dim i As Integer
        Dim j As Integer = 0
        Dim k As Integer = 0
        Dim No As Boolean = True

        'Work file reinstall
        Dim fPat = Path.Combine(g_TempFolder, "WorkJob")

        'Loop until recieve job program complete 
        While True
            'Recieve job data
            Irc = RecievChk(262, Tx)
            If Not Irc Then Return False

            'Get the number of blocks to be transmitted
            If j = 0 Then
                ' The first frame's bytes 7-8 hold the block count minus one, so 9 gives 10
                ' frames. This replaces the job list's block count and becomes the progress
                ' maximum.
                m_Block = GetVal(Tx, 7, 2)
                m_Block += 1

                'Progress display value set
                BgWorker1.ReportProgress(j)     'Job receive = 0
            End If

            'Check data sum
            k = 0
            For i = 1 To 258
                k += Tx(i)
            Next
            ' The two-byte field is compared with the full sum of bytes 1-258. Any mismatch
            ' returns False, and the caller then quits the sequence.
            If Not GetVal(Tx, 259, 2) = k Then
                Return False
            End If

            'Create data
            For i = 0 To 255
                Rx(i) = Tx(i + 3)
            Next

            'Output job program
            Irc = WriteBin(fPat, No, 256, Rx)
            If Not Irc Then Return False
            ' The first block uses Create, which truncates the work file so no data from an
            ' earlier transfer remains. Later blocks append.
            No = False

            'ACK send
            SendCmd(mc_ACK)
            j += 1

            'Progress display value set
            BgWorker1.ReportProgress(j)     'Job receive = 0

            'Comfirm process complete
            If j = m_Block Then Exit While
        End While
        Return True
    End Function
#End Region
#Region "Delete Job"
    ''' <summary>
    ''' The sequence is DEC, ACK, job number frame, ACK, our ACK, END. Any failure sends QIT and
    ''' returns False.
    ''' </summary>
    Private Function DeleteJob(ByVal JobNo As String) As Boolean
        Dim Irc As Boolean
        Dim CmdCk As Byte

        'Send Job delete command
        '---------------------------------------------------------------------------
        SendCmd(mc_DEC)

        'Recieve ACK
        CmdCk = mc_ACK
        Irc = RecievSts(CmdCk)
        If Not Irc Then GoTo CmdErr

        'Send Job no
        SendJobNo(JobNo)

        'Send ACK & Recieve ACK
        CmdCk = mc_ACK
        Irc = RecievSts(CmdCk)
        If Not Irc Then GoTo CmdErr

        SendCmd(mc_ACK)

        'Recieve job no delete sum & end mark
        CmdCk = mc_END
        Irc = RecievSts(CmdCk)
        If Not Irc Then GoTo CmdErr

        Return True

CmdErr:
        '<V1.05> ADD START
        '----->>
        'Request Quit 
        SendCmd(mc_QIT)

        'Recievi sum & end mark
        CmdCk = mc_END
        RecievSts(CmdCk)
        '<-----<<
        '<V1.05> ADD E N D

        Return False
    End Function
#End Region
#Region "Load Job"
    'Load Job
    Private Function LoadJobProc() As Boolean
        'Init
        Dim Irc As Boolean = True
        Dim JobIndex As Integer
        Dim ComMsg As String = ""
        Dim ComAllBut As Boolean = True

        'Comfirm ロボット上にJOBファイルが存在する場合への対応　Ver1.05_2022/08/17
        'Get Send Job Exist Count
        Dim cntExist = GetExistCnt()

        'Comfirm force option flag
        'Process if overwrite option is enabled
        Dim ComRes As DialogResult = DialogResult.None
        ' Ignore means no further confirmation. Once SendForce or the dialog sets it, all later
        ' jobs are overwritten without asking.
        If SendForce Then
            ComRes = DialogResult.Ignore
        End If

        'Process by number of acquisitions
        For i = 0 To m_SendJob.Count - 1
            'Process if JOB file exists
            If cntExist > 0 AndAlso m_JobList.IndexOf(CInt(m_SendJob.Item(i))) >= 0 Then
                ' When only one selected job exists on the robot, AllBut is passed as False.
                If cntExist = 1 Then
                    ComAllBut = False
                End If

                '<V1.05>
                'If comfirm overWrite option is disabled
                If Not ComRes = DialogResult.Ignore Then
                    'Display overwrite dialog
                    ComFirmDialog(ComAllBut, m_SendJob(i))
                    ComRes = m_DelgRes

                    'Button processing
                    If ComRes = DialogResult.Cancel Then
                        ' Cancel stops the loop but returns True. Jobs already sent stay in
                        ' m_EndJob and are reported as transferred.
                        Return True
                    End If
                    If ComRes = DialogResult.No Then
                        ' No skips only this job, and the next job asks again.
                        Continue For
                    End If
                End If
            End If


            '<V1.06>　Zero fill notation change
            'If the job to write exists, delete the job.
            'JOB名は削除イベント時に0パディングされるため0パディング判定を行う
            'm_SendJobは0パディングされているので、0パディングを戻す
            JobIndex = m_JobList.IndexOf(CInt(m_SendJob.Item(i)))

            ' An existing job is deleted before the write. A failed delete returns False, which
            ' DoWork turns into CommErr.
            If JobIndex >= 0 Then
                Irc = DeleteJob(m_SendJob.Item(i))

                'Process error
                If Not Irc Then Return Irc
            End If


            'Sends one job and ends the process
            Irc = LoadJob(m_SendJob.Item(i))
            'Process error
            If Not Irc Then Return Irc
            'Send end
            m_EndJob.Add(m_SendJob.Item(i))

            '送信間隔を設定できるように変更　Ver1.05_2022/09/02
            Sleep(SendInterval)

        Next

        Return True
    End Function
    'ロボット上にJOBファイルが何個あるか？ Ver1.05_2022/08/17
    Private Function GetExistCnt() As Integer
        Dim cntExist = 0

        Dim JobIndex = 0
        For i = 0 To m_SendJob.Count - 1
            JobIndex = m_JobList.IndexOf(CInt(m_SendJob.Item(i)))
            If JobIndex >= 0 Then cntExist += 1
        Next
        Return cntExist
    End Function
    'Load Job and plogram
    Private Function LoadJob(ByVal JobNo As String) As Boolean
        Dim Irc As Boolean
        Dim CmdCk As Byte

        'Send Job write command
        '---------------------------------------------------------------------------
        SendCmd(mc_JWC)

        'Recieve ACK
        CmdCk = mc_ACK
        Irc = RecievSts(CmdCk)
        If Not Irc Then GoTo CmdErr

        'Send job
        If Not SendJob(JobNo) Then GoTo CmdErr

        'Send end mark & recieve sum
        SendCmd(mc_END)
        CmdCk = mc_END
        Irc = RecievSts(CmdCk)
        If Not Irc Then GoTo CmdErr

        Return True

        'Process error
CmdErr: '---------------------------------------------------------------------------
        'Request End command sequence
        SendCmd(mc_QIT)

        'Recievi sum & end mark
        CmdCk = mc_END
        RecievSts(CmdCk)

        'Set comm error
        m_ErrCode = ERRCODE.CommErr

        Return False
    End Function
    'Send job
    Private Function SendJob(ByVal JobNo As String) As Boolean
        'Init
        Dim Irc As Boolean = True
        Dim i As Integer
        Dim j As Integer = 0
        Dim sm As Integer
        Dim bsData(255) As Byte     'Read 256bytes from open file
        Dim bCnts As Integer        'Read bytes by ReadFile
        Dim bData(261) As Byte      'Send bytes
        Dim Cksm(3) As Byte
        Dim R_Job = CrtRbtFile(JobNo)

        'Array clear
        m_CjobComm.ArrayClear(0, bData)

        'Send job prog
        Try
            Using fs As New FileStream(R_Job, FileMode.Open, FileAccess.Read)
                While True
                    'Read source file
                    bCnts = fs.Read(bsData, 0, 256)
                    ' Only whole 256-byte blocks are sent, and a shorter tail is dropped. An empty
                    ' file sends no frames and returns True. Files written by RecievJob always
                    ' consist of whole blocks.
                    If bCnts < 256 Then
                        'End reading file
                        Exit While
                    End If

                    'Set send data
                    bData(0) = mc_STX

                    'First transmission ---------------------------------
                    If j = 0 Then
                        'Set network number & system info
                        bData(3) = m_System(0)
                        bData(4) = m_System(1)

                        'Set send data
                        For i = 2 To 255
                            bData(i + 3) = bsData(i)
                        Next

                        'Get block count job Variable initialization
                        m_Block = GetVal(bsData, 4, 2) + 1

                        ' This is set so the progress handler's Label2 shows the job being sent.
                        m_JobNo = JobNo

                        'Progress display value set
                        BgWorker1.ReportProgress(j)     'Job send = 0

                        'Second transmission ---------------------------------
                    Else
                        'Set block counter
                        bData(1) = CByte(j Mod 256)    'Low bytes
                        bData(2) = CByte(j \ 256)      'High bytes

                        'Job program increment after 3rd time
                        For i = 0 To 255
                            bData(i + 3) = bsData(i)
                        Next
                    End If

                    'Create sum
                    sm = 0
                    For i = 1 To 258
                        sm += bData(i)
                    Next
                    'Create sum dummy
                    Cksm = BitConverter.GetBytes(sm)
                    bData(259) = Cksm(0)
                    bData(260) = Cksm(1)

                    'Data end set
                    bData(261) = mc_ETB

                    m_Stream.Write(bData, 0, bData.Length)

                    'Recieve ACK
                    Dim CmdCk As Byte = mc_ACK
                    Irc = RecievSts(CmdCk)
                    If Not Irc Then Return False

                    'Progress display value set
                    j += 1
                    BgWorker1.ReportProgress(j)

                End While
            End Using
        Catch ex As Exception
            Return False
        End Try

        Return Irc
    End Function
#End Region
#Region "Write Binary File"
    ''' <summary>
    ''' The download target in SaveJob and the upload source in SendJob both come from this path.
    ''' </summary>
    Private Function CrtRbtFile(ByVal JobNo As String) As String
        'Create source file path
        Dim job_file As New ClsJobFile
        Dim dir_name = job_file.JobDirName(Integer.Parse(JobNo))
        Dim file_name = job_file.JobFileName(Integer.Parse(JobNo))

        Dim rbtFile = Path.Combine(m_JobPath, dir_name)
        rbtFile = Path.Combine(rbtFile, file_name)
        Return rbtFile

    End Function
    'Get the value at the specified digit number
    'Input    1st InpByte   Recieve data
    '         2nd Pos       Start poision
    '         3rd Len       Length 
    'Return   1st Value     Specific value
    Private Function GetVal(ByVal InpByte() As Byte,
                            ByVal Pos As Integer,
                            ByVal Len As Integer) As Integer
        'Init
        Dim Bdat(3) As Byte

        'Convert cnt
        For i = 0 To Len - 1
            ' Len must be 1 to 4. Unfilled high bytes stay zero, so the result is never negative.
            ' BitConverter uses machine byte order, which is low byte first on Windows PCs. For
            ' example, bytes &H34,&H12 at Pos give &H1234 = 4660.
            Bdat(i) = InpByte(Pos + i)
        Next

        'Create value
        Return BitConverter.ToInt32(Bdat, 0)
    End Function
    'Write Binary File
    '<V1.05> A change
    '        Thrown an exception and change
    '        to display the message on the function side.
    '        2022/08/24
    Private Function WriteBin(ByVal File As String,
                              ByVal FileNew As Boolean,
                              ByVal Len As Integer,
                              ByVal Bd() As Byte) As Boolean
        'Init
        'File create or append
        Dim Md As FileMode
        WriteBin = True
        If FileNew Then
            Md = FileMode.Create
        Else
            ' Open requires the file to exist, which the first block's Create guarantees. Seeking
            ' to the end makes every later write an append.
            Md = FileMode.Open
        End If

        'Write file
        Try
            Using fs As New FileStream(File, Md, FileAccess.Write)

                'Add write
                fs.Seek(0, SeekOrigin.End)
                fs.Write(Bd, 0, Len)
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf & File, "Error",
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function
#End Region
    ''' <summary>
    ''' The position is saved under the same robot number and m_Type+1 key that Load uses.
    ''' </summary>
    Private Sub FrmJobComm_FormClose(sender As Object, e As FormClosingEventArgs) _
                                     Handles MyBase.FormClosing
        'Set position
        ClsMoniPosMgr.Instance.SavePosition(Me, m_RbtNo, m_Type + 1)

    End Sub
End Class
