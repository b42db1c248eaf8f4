' Keeps one process-wide manager for four editor windows, one slot per robot number 0 to 3. Each
' slot pairs a FrmMain with a flag that tells whether that editor was started. EditorStart gives a
' slot's form the robot number and job path and shows it, first recreating the form if it was
' closed and disposed. ChkStart and ChkClose read the flags. ReadJobDef loads the job definition
' workbook for a culture into ClsJobDefine.Instance and skips the load when that culture is
' already loaded.
Option Strict On

Public Class ClsEditorMgr

    ''' <summary>Editor Struct</summary>
    Public Structure ST_EDITOR
        Public EditMain As FrmMain
        Public Boot As Boolean
    End Structure
    ''' <summary>
    ''' Created on the first read of Instance and reused afterwards.
    ''' </summary>
    Private Shared _instance As ClsEditorMgr  '自信のインスタンスを格納するフィールド 
    ''' <summary>
    ''' Four slots, indexed by robot number 0 to 3.
    ''' </summary>
    Private m_Editor() As ST_EDITOR
    Private m_JobDefine As ClsJobDefine
    Private m_JobResorce As ClsResource
    Private m_DefCulture As String = ""
    ''' <summary>インスタンス取得</summary>
    Public Shared ReadOnly Property Instance() As ClsEditorMgr
        Get
            'まだインスタンスが生成されていなかったら生成する 
            If _instance Is Nothing Then
                _instance = New ClsEditorMgr()
            End If
            Return _instance
        End Get
    End Property
    ''' <summary> Editor使用フラグ</summary>
    ''' <param name="RobotNo">Robot No.</param>
    ''' <value>True-起動中</value>
    ''' <remarks></remarks>
    Default Public Property Boot(ByVal RobotNo As Integer) As Boolean
        Get
            ' There is no range check here: a RobotNo outside 0 to 3 raises an index exception,
            ' whereas EditorStart returns -1.
            Return m_Editor(RobotNo).Boot
        End Get
        Set(ByVal Value As Boolean)
            m_Editor(RobotNo).Boot = Value
        End Set
    End Property
    ''' <summary>MainFormインスタンス</summary>
    ''' <param name="RobotNo">Robot No.</param>
    ''' <remarks></remarks>
    Public ReadOnly Property EditMain(ByVal RobotNo As Integer) As FrmMain
        Get
            Return m_Editor(RobotNo).EditMain
        End Get
    End Property
    ''' <summary>コンストラクタ</summary>
    Public Sub New()
        ' ReDim(3) gives four slots; each form is constructed here but not shown.
        ReDim m_Editor(3)
        '初期化
        For i = 0 To 3
            m_Editor(i).EditMain = New FrmMain()
            m_Editor(i).Boot = False
        Next
        '定義ファイル(未読込)
        m_JobDefine = Nothing
        m_JobResorce = ClsResource.Instance
    End Sub
    ''' <summary>Editor起動</summary>
    ''' <param name="RobotNo">Robot No.</param>
    ''' <param name="Path">編集JOB PATH</param>
    ''' <returns>成否 0 - 成功, Else - Error No.</returns>
    ''' <remarks></remarks>
    Public Function EditorStart(ByVal RobotNo As Integer, ByVal Path As String) As Integer
        'パラメータチェック
        If (RobotNo < 0 Or RobotNo >= 4) Then
            Return -1
        End If
        Dim Cnt As Integer = 0
        For i = 0 To 3
            If Not m_Editor(i).Boot Then
                Cnt += 1
            End If
            'CLOSE状態の場合、インスタンス再生成
            If m_Editor(RobotNo).EditMain.IsDisposed Then
                m_Editor(RobotNo).EditMain = New FrmMain()
            End If
        Next
        Dim frm = m_Editor(RobotNo).EditMain
        frm.SetRbtNo = RobotNo
        frm.SetJobPath = Path
        ' The flag is set before Show and is not cleared here.
        m_Editor(RobotNo).Boot = True
        frm.Show()
        Return 0
    End Function
    ''' <summary>終了チェック</summary>
    ''' <param name="RobotNo">Robot No.</param>
    ''' <returns>True-終了可能</returns>
    Public Function ChkClose(ByVal RobotNo As Integer) As Boolean
        Dim bRet As Boolean = True
        Dim bCls As Boolean = True
        '未起動は終了
        If Not m_Editor(RobotNo).Boot Then
            Return bRet
        End If
        'データ変更ならば終了チェック
        bRet = m_Editor(RobotNo).EditMain.ChkEdit()
        ' bCls is always True, so Xor inverts ChkEdit: ChkEdit returning False gives True, and
        ' True gives False.
        bRet = bRet Xor bCls
        Return bRet
    End Function
    ''' <summary>全部の編集機能起動チェック</summary>
    ''' <returns>True - 未起動</returns>
    Public Function ChkStart() As Boolean
        Dim bRet As Boolean = True
        ' Any started slot makes the result False and shows one warning.
        For i As Integer = 0 To 3
            If m_Editor(i).Boot Then
                bRet = False
            End If
        Next
        If Not bRet Then
            Dim Msg As String = ClsResource.Instance.GetString("CJ_EditorMgr_01")
            MessageBox.Show(Msg, "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        Return bRet
    End Function
    ''' <summary>定義ファイル読込み</summary>
    ''' <returns>True - 読込み成功 or 既に読込み済み</returns>
    Public Function ReadJobDef(Optional ByVal CultureName As String = "") As Boolean
        ' The workbook is loaded once. A failure resets it to Nothing so the next call retries.
        ' A culture name other than the loaded one reloads that language's workbook.
        If m_JobDefine IsNot Nothing AndAlso (CultureName = "" OrElse CultureName = m_DefCulture) Then
            ' With an empty CultureName, a loaded workbook is kept even if the current culture has
            ' changed since. Example: after loading ja-JP, a call with "" returns True with no
            ' reload, while a call with "zh-CN" loads the CN file.
            Return True
        End If
        ' Cultures are matched exactly, so anything but ja-JP or zh-CN, e.g. en-GB or a neutral
        ' ja, uses the US workbook.
        Dim DefPath As String = ".\JobDefine_US.xlsx"
        Dim CultureInfo As String = If(CultureName <> "", CultureName, System.Globalization.CultureInfo.CurrentCulture.Name)
        If CultureInfo = "ja-JP" Then
            DefPath = ".\JobDefine_JP.xlsx"
        ElseIf CultureInfo = "zh-CN" Then
            DefPath = ".\JobDefine_CN.xlsx"
        End If
        m_JobDefine = ClsJobDefine.Instance
        Dim bRet As Boolean = m_JobDefine.ReadJobDef(DefPath)
        ' m_DefCulture is recorded even on failure; the reset to Nothing below still forces the
        ' next call to load.
        m_DefCulture = CultureInfo
        If Not bRet Then
            m_JobDefine = Nothing
        End If
        Return bRet
    End Function


End Class
