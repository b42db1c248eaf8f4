' Keeps one shared instance that stores and restores form screen positions in JobEditor.ini,
' resolved against the current directory. The section is "FRM_POS_" plus the robot number. The key
' is the form name, with "_" and SeqNo added when SeqNo is positive. The value has the form
' "left,top". SetMoniPos reads the value and applies it only if it parses and falls inside the
' working area of the screen found for that point. SavePosition writes the form's current Left and
' Top under the same section and key.
Option Explicit On
Option Strict On
Option Compare Binary

Public Class ClsMoniPosMgr

#Region "変数宣言"
    Private Shared _instance As ClsMoniPosMgr
    Private Const SEC_NAME As String = "FRM_POS_"

    Private m_CjobComm As ClsJobEditCmm
    Private m_FrmName As String
    Private m_RbtNo As Integer
    Private m_SeqNo As Integer
#End Region


#Region "コンストラクタ"
    Private Sub New()
        m_CjobComm = New ClsJobEditCmm
    End Sub

    Public Shared ReadOnly Property Instance() As ClsMoniPosMgr
        Get
            ' The instance is created on first access and the same one is returned afterwards.
            If _instance Is Nothing Then _instance = New ClsMoniPosMgr
            Return _instance
        End Get
    End Property
#End Region

#Region "モニター表示位置取得"
    Public Sub SetMoniPos(ByRef Frm As Form, ByVal RbtNo As Integer, Optional ByVal SeqNo As Integer = 0)
        Dim DispX As Integer = 0
        Dim DispY As Integer = 0
        Dim Result As Boolean

        '情報記憶
        m_FrmName = Frm.Name
        m_RbtNo = RbtNo
        m_SeqNo = SeqNo

        'モニタ位置を取得
        Result = GetPosition(DispX, DispY)
        ' On any failure the form keeps whatever location it already had.
        If Result = False Then Exit Sub

        Frm.Left = DispX
        Frm.Top = DispY

    End Sub

    '----------------------------------------------
    '　モニター表示位置を取得
    '　　戻り：読込成功=True/読込失敗=False
    '----------------------------------------------
    Private Function GetPosition(ByRef DispX As Integer, ByRef DispY As Integer) As Boolean

        '----------------------------------------------
        'セクション名、キー名を編集
        '----------------------------------------------
        Dim WorkSec As String = SEC_NAME & m_RbtNo.ToString
        Dim WorkKey As String = m_FrmName
        ' For example, a form named A with robot 1 and SeqNo 3 uses section FRM_POS_1 and key A_3.
        ' A SeqNo of 0 or less uses the bare name.
        If m_SeqNo > 0 Then WorkKey &= "_" & m_SeqNo.ToString

        '----------------------------------------------
        'モニタの位置を取得
        '----------------------------------------------
        Dim StrV As String = m_CjobComm.ReadIniStr(WorkSec, WorkKey, "", ".\JobEditor.ini")
        If String.IsNullOrEmpty(StrV) Then Return False

        Dim Pos() As String = Split(StrV, ",")
        ' Only the first two comma-separated fields are used, and any extra fields are ignored.
        If Pos.Length < 2 Then Return False

        Dim Disp(1) As Integer
        For i As Integer = 0 To 1
            If Integer.TryParse(Pos(i), Disp(i)) = False Then Return False
        Next

        ' The parsed coordinates are passed back even when the check fails, but SetMoniPos
        ' discards them on False.
        Dim Result As Boolean = ChkMonitor(Disp(0), Disp(1))

        DispX = Disp(0)
        DispY = Disp(1)

        Return Result
    End Function

    Private Function ChkMonitor(ByVal DispX As Integer, ByVal DispY As Integer) As Boolean
        Dim DispP As New Point(DispX, DispY)
        ' When no display contains the point, Screen.FromPoint returns the nearest display. The
        ' bounds check below then rejects the point.
        Dim Scr As Screen = Screen.FromPoint(DispP)
        Dim Result As Boolean = False
        Dim Right As Integer
        Dim Bottom As Integer

        Right = Scr.WorkingArea.X + Scr.WorkingArea.Width
        Bottom = Scr.WorkingArea.Y + Scr.WorkingArea.Height

        ' The bounds are inclusive. With a working area at X 0 and width 1920, X 1920 passes and X
        ' 1921 fails.
        If DispX < Scr.WorkingArea.X Or DispX > Right Then Return Result
        If DispY < Scr.WorkingArea.Y Or DispY > Bottom Then Return Result

        Result = True

        Return Result
    End Function
#End Region

#Region "モニター表示位置保存"
    '--------------------------------------------
    '　モニター位置を保存
    '　　入力：Frm=フォーム名
    '　　　　：RbtNo=ロボットNo
    '　　　　：SeqNo=自動機能No
    '--------------------------------------------
    Public Sub SavePosition(ByRef Frm As Form, ByVal RbtNo As Integer, Optional ByVal SeqNo As Integer = 0)
        Dim WorkSec As String = SEC_NAME & RbtNo.ToString
        Dim WorkKey As String = Frm.Name

        If SeqNo > 0 Then WorkKey &= "_" & SeqNo.ToString
        ' The "left,top" text is the format GetPosition splits on the comma.
        Dim StrPosi As String = String.Format("{0},{1}", Frm.Left.ToString, Frm.Top.ToString)
        m_CjobComm.WriteIniStr(WorkSec, WorkKey, StrPosi, ".\JobEditor.ini")
    End Sub
#End Region

End Class
