' Shows a single shared panel form holding four groups of eight buttons, one group per robot,
' where button index is 8 × robot + key. On load it fills captions from the string table and
' stacks only the groups whose robot is shown. CheckGetMode enables each robot's keys only when
' that robot can be reached, and a click sends the key's mode through g_CommRemote and highlights
' the active mode key with SetKeyColor. Paint and FormClosing set and clear g_DispCtrl.m_Pannel,
' and SetEnable re-queries modes before enabling controls.
Option Compare Text
Friend Class frmPannel

    Private Shared _instance As frmPannel

    Public Shared ReadOnly Property Instance As frmPannel
        Get
            ' A disposed form cannot be shown again, so a new one is built, and its control arrays
            ' must be rebuilt because the old buttons belong to the disposed instance.
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmPannel()
                _instance.CreateControlArrays()
            End If
            Return _instance
        End Get
    End Property

    Private m_ShowRobot() As Boolean = {True, True, True, True}
    ''' <summary>
    ''' Default property indexed by robot 0–3, read as Me(Index) during Load; an index outside 0–3
    ''' throws.
    ''' </summary>
    Default Property ShowRobot(rbtno As Integer) As Boolean
        Get
            Return (m_ShowRobot(rbtno))
        End Get
        Set(value As Boolean)
            m_ShowRobot(rbtno) = value
        End Set
    End Property
    Private cmdKey(31) As Button
    Private fraPannel(3) As GroupBox

    ''' <summary>
    ''' Keys are searched recursively because they sit inside the group boxes, while groups are
    ''' looked up among top-level controls only; a name that is not found leaves that slot Nothing.
    ''' </summary>
    Private Sub CreateControlArrays()
        For i As Integer = 0 To 31
            Dim name As String = "_cmdKey_" & i.ToString()
            Dim btn() = Me.Controls.Find(name, True)
            If btn.Length > 0 Then
                cmdKey(i) = CType(btn(0), Button)
            End If
        Next
        For i As Integer = 0 To 3
            Dim name As String = "_fraPannel_" & i.ToString()
            Dim pnl = Me.Controls(name)
            If Not pnl Is Nothing Then
                fraPannel(i) = CType(pnl, GroupBox)
            End If

        Next
    End Sub

    Private Sub frmPannel_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim Index As Short
        Dim i As Short

        With New PixelsAndTwipsConverter(Me)
            Left = 0
            ' The form is placed at the left edge, 400 twips down, converted to pixels.
            Top = CInt(.TwipsToPixelsY(400))
        End With

        '画面のキャプションを設定
        Me.Text = GetStr(6700)
        For Index = 0 To 3
            For i = 0 To 7
                ' Every robot group gets the same eight captions, strings 6701 to 6708.
                cmdKey(8 * Index + i).Text = GetStr(6701 + i)
            Next i
        Next Index

        For Index = 0 To 3
            fraPannel(Index).Text = GetStr(4) & (Index + 1)
        Next Index

        Dim LastBottom%
        ' Hidden groups take no space. For example, if only groups 0 and 2 show, each 100 high,
        ' starting at 10, they land at 10 and 110 and LastBottom ends at 210.
        LastBottom = fraPannel(0).Top
        For Index = 0 To 3
            fraPannel(Index).Visible = Me(Index)
            If fraPannel(Index).Visible Then
                fraPannel(Index).Top = LastBottom
                LastBottom += fraPannel(Index).Height
            End If
        Next Index
        ' The left margin of group 0 is reused as the bottom margin.
        Me.ClientSize = New Size(Width, LastBottom + fraPannel(0).Left)
    End Sub


    Public Sub CheckGetMode()
        Dim iData As Short

        For RbtNo = 0 To 3
            For Index = 0 To 7
                ' All keys start disabled and are re-enabled only when OutEnb is set.
                cmdKey(8 * RbtNo + Index).Enabled = False
            Next Index

            Dim OutEnb As Boolean = False
            If g_CommPosition(RbtNo).bOpen Then
                OutEnb = True
            ElseIf g_RegData.RobotConnect(RbtNo * 2 + 1) = "True" Then
                If (g_DispRobotEnable(RbtNo) <> 0) Then
                    If (g_CommRemote(RbtNo).GetMode(iData)) Then
                        SetKeyColor(RbtNo, iData)
                        OutEnb = True
                    Else
                        ' On a failed mode read, the keys for this robot stay disabled.
                        frmMsgBox.Instance.Disp(GetStr(4) & (RbtNo + 1) & " : " & GetStr(9100), vbCritical + vbMsgBoxSetForeground, GetStr(6700), False)
                    End If
                End If
            End If

            If OutEnb Then
                For Index = 0 To 7
                    cmdKey(8 * RbtNo + Index).Enabled = True
                Next Index
            End If
        Next RbtNo
    End Sub

    Private Sub frmPannel_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        g_DispCtrl.m_Pannel = False
    End Sub

    Private Sub cmdKey_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _cmdKey_0.Click, _cmdKey_15.Click, _cmdKey_14.Click, _cmdKey_13.Click, _cmdKey_12.Click, _cmdKey_11.Click, _cmdKey_10.Click, _cmdKey_1.Click, _cmdKey_9.Click, _cmdKey_8.Click, _cmdKey_7.Click, _cmdKey_6.Click, _cmdKey_5.Click, _cmdKey_4.Click, _cmdKey_31.Click, _cmdKey_30.Click, _cmdKey_3.Click, _cmdKey_29.Click, _cmdKey_28.Click, _cmdKey_27.Click, _cmdKey_26.Click, _cmdKey_25.Click, _cmdKey_24.Click, _cmdKey_23.Click, _cmdKey_22.Click, _cmdKey_21.Click, _cmdKey_20.Click, _cmdKey_2.Click, _cmdKey_19.Click, _cmdKey_18.Click, _cmdKey_17.Click, _cmdKey_16.Click
        ' For example, "_cmdKey_13" gives 13, which is robot 1, key 5.
        Dim Index = Short.Parse(CType(eventSender, Control).Name.Substring("_cmdKey_".Length))

        ' Disabling the form during the synchronous send blocks repeat clicks until it finishes.
        Me.Enabled = False
        Dim Rbtno As Short = CShort(Index \ 8)
        Dim i As Short = Index Mod 8
        Dim SonVal As Short
        Select Case i
            Case 0  'EMG解除
                ' Passing -1 matches no key from 2 to 5, so all highlights clear.
                If (g_CommRemote(Rbtno).SendMode(i)) Then SetKeyColor(Rbtno, -1)

            Case 1  'SON
                If (g_CommRemote(Rbtno).GetMode(SonVal)) Then
                    ' SON is sent only when the read mode is -1; key 2 is highlighted before the
                    ' send.
                    If SonVal = -1 Then
                        'シリアル通信ならリモートから設定できる
                        SetKeyColor(Rbtno, 2) 'TEACHに見せる
                        If (g_CommRemote(Rbtno).SendMode(i)) Then SetKeyColor(Rbtno, 2)
                    End If
                End If
            Case 2 To 5
                If (g_CommRemote(Rbtno).SendMode(i)) Then SetKeyColor(Rbtno, i)
            Case Else
                ' Keys 6 and 7 send without any recolour, and the result is ignored.
                g_CommRemote(Rbtno).SendMode(i)
        End Select
        Me.Enabled = True
    End Sub

    Public Sub SetKeyColor(ByVal iRobot As Short, ByVal Index As Short)
        Dim iOment As Short
        Dim iKey As Short
        iOment = iRobot * 8
        ' Only mode keys 2 to 5 change colour: the matching one is highlighted and the rest turn
        ' white.
        For iKey = 2 To 5
            If iKey = Index Then
                cmdKey((iOment + iKey)).BackColor = ColorTranslator.FromOle(&H40FFFF)
            Else
                cmdKey((iOment + iKey)).BackColor = ColorTranslator.FromOle(&HFFFFFF)
            End If
        Next iKey
    End Sub

    Private Sub frmPannel_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        g_DispCtrl.m_Pannel = True
    End Sub

    ''' <summary>
    ''' Returns the key number that SetKeyColor highlights; -1 clears every highlight.
    ''' </summary>
    Public Function GetOperationModeIndex(ByVal mode As OperationModeEnum) As Short
        Select Case mode
            Case OperationModeEnum.Teach
                Return 2
            Case OperationModeEnum.Welding
                Return 4
            Case OperationModeEnum.Trying
                Return 3
            Case OperationModeEnum.Home
                Return 5
            Case Else '他画面表示中は操作を無効にする
                Return -1
        End Select
    End Function

    Public Sub SetEnable(enable As Boolean)
        KeyPreview = enable
        If enable Then
            ' Modes are refreshed first, and the loop then enables only the top-level group boxes,
            ' so each key keeps the state set by CheckGetMode.
            CheckGetMode()
        End If
        For Each ctrl As Control In Controls
            ctrl.Enabled = enable
        Next
    End Sub
End Class
