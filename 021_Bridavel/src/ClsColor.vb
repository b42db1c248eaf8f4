' Keeps, in one shared instance, a display color and an on/off flag for each job command, plus 16
' user colors. It loads them from JobEditor.ini in the current directory when the instance is
' built. The command list starts with a no-color entry of code 0, followed by the names that
' ClsJobDefine supplies, and m_Check and m_Color hold one entry per list item at the same index.
' Callers reach entries either by list position or by command code: getters return defaults for
' unknown ones and setters ignore them. SaveJobColor and SaveUserColor write the current values
' back to the same file.
Option Strict On
Option Explicit On

Public Class ClsColor
    'シングルトン用
    Private Shared _instance As ClsColor

    '------------------------------------------------------------------------------------------
    '定数定義
    '------------------------------------------------------------------------------------------
    Private Const SEC_COLOR As String = "JOB_COLOR"     'セクション
    Private Const SEC_USER_COLOR As String = "USER_COLOR"     'セクション
    Private Const KEY_CMD As String = "Cmd_"            'キー
    Private Const KEY_USE As String = "Check_"          'キー
    Private Const KEY_COLOR As String = "Color_"        'キー
    Private Const KEY_POS As String = "Pos_"            'キー
    '------------------------------------------------------------------------------------------
    '変数定義
    '------------------------------------------------------------------------------------------
    Private m_JobDefine As ClsJobDefine             '直接法定義クラス
    ''' <summary>
    ''' Index-matched with m_Check and m_Color; index 0 is the no-color entry.
    ''' </summary>
    Private m_StCmdName As List(Of ClsJobDefine.CODE_NAME)    'コードと名称
    Private m_Check() As Boolean                    '設定チェック
    Private m_Color() As Color                      'コマンド色
    ''' <summary>
    ''' Sixteen user colors, read and written as plain integers without the byte reordering used for
    ''' command colors.
    ''' </summary>
    Private m_UserCol() As Integer                  'ユーザー色
    Private m_CjobComm As ClsJobEditCmm             '共用サブルーチン

    ''' <summary>
    ''' インスタンスの取得
    ''' </summary>
    ''' <value>クラスインスタンス</value>
    ''' <returns>インスタンス</returns>
    Public Shared ReadOnly Property Instance As ClsColor
        Get
            If _instance Is Nothing Then
                _instance = New ClsColor()
            End If
            Return _instance
        End Get
    End Property

    Public ReadOnly Property GetCmdName() As List(Of ClsJobDefine.CODE_NAME)
        Get
            Return (m_StCmdName)
        End Get
    End Property

    Public Sub New()
        m_StCmdName = New List(Of ClsJobDefine.CODE_NAME)
        ReDim m_UserCol(15)
        m_CjobComm = New ClsJobEditCmm
        m_JobDefine = ClsJobDefine.Instance
        ' The command list must exist before the two arrays are sized from its count, and the
        ' arrays must exist before SetJobColor fills them.
        GetCmdList()
        ReDim m_Check(m_StCmdName.Count - 1)
        ReDim m_Color(m_StCmdName.Count - 1)
        SetJobColor()
        SetUserColor()
    End Sub

    '----------------------------------------------------------------------------
    'コマンドのリストを作成する関数
    '  m_StCmdName
    '----------------------------------------------------------------------------
    Private Sub GetCmdList()
        Dim NoColor As ClsJobDefine.CODE_NAME

        'リスト生成
        NoColor.Code = 0
        ' Code 0 marks the no-color entry at index 0. The list already holding it is then passed
        ' to ClsJobDefine.GetCmdNameListSem.
        NoColor.Name = ClsResource.Instance.GetString("CJ_Color_01")   '"色無し"
        m_StCmdName.Clear()
        m_StCmdName.Add(NoColor)
        m_JobDefine.GetCmdNameListSem(m_StCmdName)
    End Sub

    Private Sub SetJobColor()
        Dim Key As String = ""
        Dim iWork As Integer

        For i As Integer = 0 To m_StCmdName.Count - 1
            '設定取得
            Key = KEY_USE & m_StCmdName(i).Code.ToString
            ' A missing Check_<code> reads as 0, so a command is unchecked unless its value is
            ' nonzero; the -1 that SaveJobColor writes for True therefore reads back as True.
            iWork = m_CjobComm.ReadIniInt(SEC_COLOR, Key, 0, ".\JobEditor.ini")
            m_Check(i) = False
            If (iWork <> 0) Then
                m_Check(i) = True
            End If

            '設定取得
            Key = KEY_COLOR & m_StCmdName(i).Code.ToString
            ' A missing Color_<code> reads as -1, whose four bytes are all 255, so IntToColor
            ' turns it into opaque white.
            iWork = m_CjobComm.ReadIniInt(SEC_COLOR, Key, -1, ".\JobEditor.ini")
            m_Color(i) = IntToColor(iWork)
        Next
    End Sub

    Private Sub SetUserColor()
        Dim Key As String = ""
        Dim iWork As Integer

        For i As Integer = 0 To 15
            '設定取得
            Key = KEY_COLOR & i.ToString
            ' Missing entries default to &HFFFFFF, the same value GetUserCol returns for a bad
            ' index.
            iWork = m_CjobComm.ReadIniInt(SEC_USER_COLOR, Key, &HFFFFFF, ".\JobEditor.ini")
            m_UserCol(i) = iWork
        Next
    End Sub

    ''' <summary>
    ''' Splits the integer into its four bytes in BitConverter order, least significant first on a
    ''' little-endian machine, and uses them as A, R, G and B. ColorToInt reverses this exactly, so
    ''' a saved color reads back unchanged; the layout differs from Color.ToArgb, which puts alpha
    ''' in the top byte.
    ''' </summary>
    Private Function IntToColor(ByVal IntCol As Integer) As Color
        Dim wk() As Byte

        wk = System.BitConverter.GetBytes(IntCol)
        Dim Col As Color = Color.FromArgb(CInt(wk(0)), CInt(wk(1)), CInt(wk(2)), CInt(wk(3)))

        Return (Col)
    End Function

    Private Function ColorToInt(ByVal Col As Color) As Integer
        Dim wk(3) As Byte

        wk(0) = Col.A
        wk(1) = Col.R
        wk(2) = Col.G
        wk(3) = Col.B
        ' For example, A = 255, R = 16, G = 32 and B = 48 give the bytes 255, 16, 32, 48, which
        ' become an integer with 48 in its top byte.
        Dim IntCol As Integer = System.BitConverter.ToInt32(wk, 0)

        Return (IntCol)
    End Function

    ''' <summary>
    ''' Index is a position in the command list; outside the array this returns White.
    ''' </summary>
    Public Function GetPosCol(ByVal Index As Integer) As Color
        Dim Col As Color = Color.White

        Try
            Col = m_Color(Index)
        Catch ex As Exception
        End Try
        Return (Col)
    End Function

    ''' <summary>
    ''' An index outside the array is ignored.
    ''' </summary>
    Public Sub SetPosCol(ByVal Index As Integer, ByVal Col As Color)
        Try
            m_Color(Index) = Col
        Catch ex As Exception
        End Try
    End Sub

    Public Function GetCmdCol(ByVal CmdNo As Integer) As Color
        Dim Col As Color = Color.White

        Try
            ' FindIndex gives the first entry with this code, or -1 when none matches; then the
            ' array access throws and White is returned.
            Dim Index As Integer = m_StCmdName.FindIndex(Function(n) n.Code = CmdNo)
            Col = m_Color(Index)
        Catch ex As Exception
        End Try
        Return (Col)
    End Function

    Public Sub SetCmdCol(ByVal CmdNo As Integer, ByVal Col As Color)
        Try
            ' An unknown code gives -1, so the change is dropped.
            Dim Index As Integer = m_StCmdName.FindIndex(Function(n) n.Code = CmdNo)
            m_Color(Index) = Col
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Out-of-range positions report False.
    ''' </summary>
    Public Function GetPosChk(ByVal Index As Integer) As Boolean
        Dim Chk As Boolean = False

        Try
            Chk = m_Check(Index)
        Catch ex As Exception
        End Try
        Return (Chk)
    End Function

    Public Sub SetPosChk(ByVal Index As Integer, ByVal Chk As Boolean)
        Try
            m_Check(Index) = Chk
        Catch ex As Exception
        End Try
    End Sub

    Public Function GetCmdChk(ByVal CmdNo As Integer) As Boolean
        Dim Chk As Boolean = False

        Try
            ' Same code lookup as GetCmdCol; an unknown code gives False.
            Dim Index As Integer = m_StCmdName.FindIndex(Function(n) n.Code = CmdNo)
            Chk = m_Check(Index)
        Catch ex As Exception
        End Try
        Return (Chk)
    End Function

    Public Sub SetCmdChk(ByVal CmdNo As Integer, ByVal Chk As Boolean)
        Try
            Dim Index As Integer = m_StCmdName.FindIndex(Function(n) n.Code = CmdNo)
            m_Check(Index) = Chk
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Index runs from 0 to 15; outside that range &amp;HFFFFFF is returned.
    ''' </summary>
    Public Function GetUserCol(ByVal Index As Integer) As Integer
        Dim Col As Integer = &HFFFFFF

        Try
            Col = m_UserCol(Index)
        Catch ex As Exception
        End Try
        Return (Col)
    End Function

    ''' <summary>
    ''' Indexes outside 0 to 15 are ignored.
    ''' </summary>
    Public Sub SetUserCol(ByVal Index As Integer, ByVal Col As Integer)
        Try
            m_UserCol(Index) = Col
        Catch ex As Exception
        End Try
    End Sub

    Public Sub SaveJobColor()
        Dim Key As String = ""
        Dim iWork As Integer
        Dim ret As Boolean

        Try
            For i As Integer = 0 To m_StCmdName.Count - 1
                Key = KEY_USE & m_StCmdName(i).Code.ToString
                ' CInt(True) is -1 in Visual Basic, so the flag is written as -1 or 0, and
                ' SetJobColor treats any nonzero value as checked.
                iWork = CInt(m_Check(i))
                ret = m_CjobComm.WriteIniStr(SEC_COLOR, Key, iWork.ToString, ".\JobEditor.ini")
                ' A failed write jumps to the error message; entries written before it stay in the
                ' file.
                If (ret = False) Then
                    Throw New Exception
                End If

                Key = KEY_COLOR & m_StCmdName(i).Code.ToString
                ' Stored in the ColorToInt byte layout so that IntToColor in SetJobColor restores
                ' the same color.
                iWork = ColorToInt(m_Color(i))
                ret = m_CjobComm.WriteIniStr(SEC_COLOR, Key, iWork.ToString, ".\JobEditor.ini")
                If (ret = False) Then
                    Throw New Exception
                End If
            Next
        Catch ex As Exception
            'エラーメッセージ
            Dim sMsg As String = ClsResource.Instance.GetString("CJ_Color_02")   '"色設定のセーブに失敗"
            MessageBox.Show(sMsg, "Error",
            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub SaveUserColor()
        Dim Key As String = ""
        Dim ret As Boolean

        Try
            For i As Integer = 0 To 15
                Key = KEY_COLOR & i.ToString
                ' User colors are stored as plain integers, in the same form SetUserColor reads
                ' them. The first failed write stops the loop and shows the error.
                ret = m_CjobComm.WriteIniStr(SEC_USER_COLOR, Key, m_UserCol(i).ToString, ".\JobEditor.ini")
                If (ret = False) Then
                    Throw New Exception
                End If
            Next
        Catch ex As Exception
            'エラーメッセージ
            Dim sMsg As String = ClsResource.Instance.GetString("CJ_Color_02")   '"色設定のセーブに失敗"
            MessageBox.Show(sMsg, "Error",
            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
