''' <summary>
''' Collects a three-value tool projection coordinate for one robot in a dialog. The caller sets the
''' robot number and DEF header through the write-only properties before showing it. Load checks the
''' header's axis information, then either closes with Cancel or labels the form and restores its
''' saved position. OK copies the three inputs into the array exposed by GetData. The radio buttons
''' set the step size shared by all three inputs.
''' </summary>
Public Class FrmToolDir
  '*****************************************************
  ' 定義名 ： ツール投影座標画面（ティーチ画面から呼び出し）
  '*****************************************************
  ' メンバー変数
  Private m_RbtNo As Integer             ' ロボット番号(0～)
  Private m_Header As String             ' ＤＥＦヘッダ
  ''' <summary>
  ''' Three elements, all zero until OK is pressed; index i holds the value of NumUpDown(i+1), so
  ''' the caller should read it only after a DialogResult of OK.
  ''' </summary>
  Private m_Tool As Double() = New Double(2) {}      ' 投影座標
  ''' <summary>
  ''' Set only on the successful load path, so a form closed by the failed robot check does not save
  ''' a position it never restored.
  ''' </summary>
  Private m_PosApplied As Boolean = False            ' 表示位置適用済み
  ' コンストラクタ
  Public Sub New()
    InitializeComponent()
  End Sub

#Region "UserProperty"
  '*****************************************************
  ' 処理　 ： WO-154
  '*****************************************************
  Public WriteOnly Property SetHeader() As String
    Set(value As String)
      ' Must be assigned before the form is shown, because Load passes it to the axis check.
      m_Header = value
    End Set
  End Property

  '*****************************************************
  ' 処理　 ： WO-154
  '*****************************************************
  Public ReadOnly Property GetData() As Double()
    Get
      ' Returns the form's own array rather than a copy, so changes made by the caller reach
      ' m_Tool.
      Return m_Tool
    End Get
  End Property

  '*****************************************************
  ' 処理　 ： WO-154
  '*****************************************************
  Public WriteOnly Property SetRbtNo() As Integer
    Set(value As Integer)
      m_RbtNo = value
    End Set
  End Property
#End Region

#Region "UserFunction"
  '*****************************************************
  '　処理    ：　ロード処理
  '*****************************************************
  Private Sub FrmToolDir_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
    ' Closing from inside Load with Cancel leaves m_PosApplied False, so FormClosing skips the
    ' position save.
    If ChkRobot() = False Then
      Dim s As String = ClsResource.Instance.GetString("FJ_ToolDir_05")
      MessageBox.Show(s, "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
      Close()
    Else
      SetChar()
      ClsMoniPosMgr.Instance.SetMoniPos(Me, m_RbtNo, 0)
      m_PosApplied = True
    End If
  End Sub
  ''' <summary>
  ''' WO-CX　'23/10/04 
  ''' </summary>
  Private Function ChkRobot() As Boolean
    Dim AxisInfo As Integer
    Dim axisChk As ClsDefToText = New ClsDefToText
    ' Fails when the header's axis data cannot be obtained; otherwise only the 512 bit of the axis
    ' info decides, e.g. 511 gives False and 513 gives True.
    If axisChk.GetAxisUm(m_Header) = False Then Return False
    AxisInfo = axisChk.GetAxisInfo
    If (AxisInfo And 512) = 0 Then Return False
    Return True
  End Function
  '*****************************************************
  '　処理    ： 表示文字設定処理
  '*****************************************************
  Private Sub SetChar()
    Dim s As String = ClsResource.Instance.GetString("FJ_ToolDir_01")
    ' The robot number is shown one-based, so m_RbtNo 0 produces a title ending in [Rbt1].
    s = s & " [Rbt" & (m_RbtNo + 1).ToString & "]"
    MyBase.Text = s
    Button1.Text = ClsResource.Instance.GetString("FJ_ToolDir_02")
    Button2.Text = ClsResource.Instance.GetString("FJ_ToolDir_03")
    Label4.Text = ClsResource.Instance.GetString("FJ_ToolDir_04")
  End Sub

  '*****************************************************
  '　処理    ： 決定ボタン処理
  '*****************************************************
  Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
    Dim Ctrl As Control = Nothing
    Dim Up As NumericUpDown
    Dim str As String = ""
    For i As Integer = 0 To 2
      str = "NumUpDown" + (i + 1).ToString
      ' Inputs are looked up by the names NumUpDown1 to NumUpDown3, so these names must match the
      ' designer controls.
      Ctrl = Me.Controls.Item(str)
      Up = CType(Ctrl, NumericUpDown)
      m_Tool(i) = Double.Parse(CStr(Up.Value))
    Next
    ' An OK result is what tells the caller that GetData now holds the entered values.
    DialogResult = System.Windows.Forms.DialogResult.OK
    Close()
  End Sub

  '*****************************************************
  '　処理    ： キャンセルボタン処理
  '*****************************************************
  Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
    DialogResult = System.Windows.Forms.DialogResult.Cancel
    Close()
  End Sub

  '*****************************************************
  '　処理    ： NumericUpDownが数字以外を入力した時の操作
  '*****************************************************
  Private Sub NumUpDown_Leave(sender As Object, e As System.EventArgs) Handles NumUpDown1.Leave, NumUpDown2.Leave, NumUpDown3.Leave
    Dim linput As Windows.Forms.Control = CType(sender, Windows.Forms.Control)
    Dim lNum As System.Windows.Forms.NumericUpDown = CType(sender, System.Windows.Forms.NumericUpDown)

    ' Writing Value back into the text replaces whatever was typed with the number the control
    ' actually holds when focus leaves.
    linput.Text = lNum.Value.ToString
  End Sub

  '*****************************************************
  '　処理    ： ラジオボタンが選択された時の処理
  '*****************************************************
  Private Sub RadioButton_Changed(sender As Object, e As System.EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged, RadioButton3.CheckedChanged, RadioButton4.CheckedChanged
    Dim linput As System.Windows.Forms.RadioButton = CType(sender, System.Windows.Forms.RadioButton)
    ' CheckedChanged fires for the button being cleared as well as the one being set; only the
    ' newly checked one continues, so the increments are updated once per change.
    If linput.Checked = False Then Exit Sub
    Dim lcheck(3) As Boolean
    Dim lvalue() As Double = New Double() {0.1, 1, 10, 100}
    Dim lset As Double = 0
    lcheck(0) = RadioButton1.Checked
    lcheck(1) = RadioButton2.Checked
    lcheck(2) = RadioButton3.Checked
    lcheck(3) = RadioButton4.Checked
    For i As Integer = 0 To 3
      ' RadioButton1 to RadioButton4 map to steps 0.1, 1, 10 and 100; with RadioButton3 checked,
      ' lset becomes 10 and every input then steps by 10.
      If lcheck(i) = True Then lset = lvalue(i)
    Next
    Dim Ctrl As Control = Nothing
    Dim Up As NumericUpDown
    Dim str As String = ""
    For i As Integer = 0 To 2
      str = "NumUpDown" + (i + 1).ToString
      Ctrl = Me.Controls.Item(str)
      Up = CType(Ctrl, NumericUpDown)
      If Not Ctrl Is Nothing Then Up.Increment = CType(lset, Decimal)
    Next
  End Sub

  '*****************************************************
  ' 定義名 ： FormClosing
  ' 処理　 ： WO-650
  '*****************************************************
  Private Sub FrmToolDir_FormClose(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
    ' Uses the same robot number and 0 argument that SetMoniPos used at load, so the next opening
    ' restores this position.
    If m_PosApplied Then ClsMoniPosMgr.Instance.SavePosition(Me, m_RbtNo, 0)
  End Sub

#End Region
End Class
