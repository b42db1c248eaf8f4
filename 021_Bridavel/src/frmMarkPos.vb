' A dialog that collects three numbers and two choices and hands them back through read-only
' properties once it closes. Callers reach it through the shared Instance. Load sets captions from
' resources and resets the inputs. In each box, the first click selects the text, leaving the box
' reformats it to one decimal, and keystrokes are filtered. OK copies the option states and the
' parsed box values into the fields and sets bSet. Cancel only closes, so bSet keeps the False
' that Load gave it.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmMarkPos
	Inherits System.Windows.Forms.Form

    Private Shared _instance As frmMarkPos
    Public Shared ReadOnly Property Instance() As frmMarkPos
        Get
            ' A disposed form cannot be shown again, so a new one is built; otherwise the same
            ' form, with its last results, is returned.
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmMarkPos
            End If

            Return _instance
        End Get
    End Property

    Private m_bSet As Boolean          'OK/CANCELﾎﾞﾀﾝ選択状態
    Public ReadOnly Property bSet() As Boolean
        Get
            Return m_bSet
        End Get
    End Property

    Private m_bAbs As Boolean          '座標指定/相対量指定
    Public ReadOnly Property bAbs() As Boolean
        Get
            Return m_bAbs
        End Get
    End Property

    Private m_bSetAtt As Boolean       'ｻｲｽﾞも同じにする
    Public ReadOnly Property bSetAtt() As Boolean
        Get
            Return m_bSetAtt
        End Get
    End Property

    Private m_Pos As devDept.Geometry.Point3D      '座標/相対量
    Public ReadOnly Property pos() As devDept.Geometry.Point3D
        Get
            Return m_Pos
        End Get
    End Property

	''' <summary>
	''' One flag per text box, indexes 0 to 2. It is True from the click that selected the box's
	''' text until the box loses focus, so later clicks place the caret normally.
	''' </summary>
	Private m_EditPos(2) As Boolean      'ｴﾃﾞｨｯﾄﾌﾗｸﾞ
	
	
    Private Sub frmMarkPos_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Me.Text = My.Resources.str4900
        cmdOK.Text = My.Resources.str4910
        cmdCancel.Text = My.Resources.str4911

		'ﾗｼﾞｵｵﾌﾞｼﾞｪｸﾄ作成
        _optPos_0.Text = My.Resources.ResourceManager.GetString("str" & 4901)
        _optPos_1.Text = My.Resources.ResourceManager.GetString("str" & 4902)
        chkPos.Text = My.Resources.str4903

		'値初期化
		initValue()
		
		' Reset on every load, so a reused form reports False until OK is pressed again.
		m_bSet = False
	End Sub
	
	''' <summary>
	''' 値の初期化
	''' </summary>
	Private Sub initValue()
		
		'ﾗｼﾞｵｵﾌﾞｼﾞｪｸﾄ
		Me._optPos_0.Checked = True
		
		'ﾁｪｯｸﾎﾞｯｸｽ
		Me.chkPos.Checked = False
		
		'ﾃｷｽﾄﾎﾞｯｸｽ
		Me._txtPos_0.Text = 0
		' Zero formatted with one decimal shows as "0.0".
		Call formatTextVal(1, Me._txtPos_0)
		
		Me._txtPos_1.Text = 0
		Call formatTextVal(1, Me._txtPos_1)
		
		Me._txtPos_2.Text = 0
		Call formatTextVal(1, Me._txtPos_2)
		
	End Sub
	
	''' <summary>
	''' 座標指定選択
	''' </summary>
    Private Sub optPos_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _optPos_1.CheckedChanged, _optPos_0.CheckedChanged
        ' CheckedChanged fires for both the button turning off and the one turning on; acting only
        ' on the checked sender sets chkPos once. The user may still change chkPos afterwards.
        If eventSender.Checked Then
            If _optPos_0.Checked Then
                chkPos.CheckState = System.Windows.Forms.CheckState.Unchecked
            Else
                chkPos.CheckState = System.Windows.Forms.CheckState.Checked
            End If
        End If
	End Sub
	
	''' <summary>
	''' ﾃｷｽﾄﾎﾞｯｸｽ MouseDown event.
	''' </summary>
	Private Sub txtPos_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtPos_2.MouseDown, _txtPos_1.MouseDown, _txtPos_0.MouseDown
		
		' Index stays 0 if the sender matches none of the boxes.
		Dim Index As Short
		If eventSender Is _txtPos_0 Then
			Index = 0
		ElseIf eventSender Is _txtPos_1 Then
			Index = 1
		ElseIf eventSender Is _txtPos_2 Then
			Index = 2
		End If
		
		' Only the first click after entering selects everything.
		If (Not Me.m_EditPos(Index)) Then
			Me.m_EditPos(Index) = True
			With eventSender
				.SelectionStart = 0
				.SelectionLength = Len(.Text)
			End With
		End If
	End Sub

    ''' <summary>
    ''' ﾃｷｽﾄﾎﾞｯｸｽ LostFocus event.
    ''' </summary>
    Private Sub txtPos_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtPos_2.Leave, _txtPos_1.Leave, _txtPos_0.Leave

        Dim Index As Short
        If eventSender Is _txtPos_0 Then
            Index = 0
        ElseIf eventSender Is _txtPos_1 Then
            Index = 1
        ElseIf eventSender Is _txtPos_2 Then
            Index = 2
        End If

        Me.m_EditPos(Index) = False
        Call formatTextVal(1, eventSender)
    End Sub

    ''' <summary>
    ''' pCount decimals are appended to "0.", so 1 gives "0.0". With that format, "12.34" becomes
    ''' "12.3", and empty or non-numeric text becomes "0.0".
    ''' </summary>
    Private Sub formatTextVal(ByRef pCount As Short, ByRef txtVal As System.Windows.Forms.TextBox)
        Dim sFormat As String
        If (pCount > 0) Then
            sFormat = "0."
            Dim i As Short
            For i = 1 To pCount
                sFormat = sFormat & "0"
            Next i
        Else
            sFormat = "0"
        End If

        Dim dRet As Double
        dRet = 0.0
        ' The key filter still lets through text such as "-" or "1.2.3". IsNumeric keeps
        ' Double.Parse from throwing on it.
        If IsNumeric(txtVal.Text) Then
            dRet = Double.Parse(txtVal.Text)
        End If
        txtVal.Text = dRet.ToString(sFormat)
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' OKﾎﾞﾀﾝ選択
    ''' </summary>
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click

        ' bAbs is True when option 0 is selected. bSetAtt follows the check box on its own,
        ' whatever option is chosen.
        m_bSet = True

        '座標指定/相対量指定
        m_bAbs = (_optPos_0.Checked)

        'ｻｲｽﾞも同じにする
        If chkPos.CheckState = System.Windows.Forms.CheckState.Checked Then
            m_bSetAtt = True
        Else
            m_bSetAtt = False
        End If

        'テキストボックス
        m_Pos = New devDept.Geometry.Point3D(CDbl(Me._txtPos_0.Text), CDbl(Me._txtPos_1.Text), CDbl(Me._txtPos_2.Text))

        Me.Close()
    End Sub
	
    ''' <summary>
    ''' キー入力制御
    ''' </summary>
    Private Sub Key_Control(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _txtPos_2.KeyPress, _txtPos_1.KeyPress, _txtPos_0.KeyPress
        ' Only digits, backspace, '.' and '-' get through; any other key is marked handled and not
        ' inserted. Where '.' or '-' appear, and how often, is not checked here.
        If (e.KeyChar < "0"c Or e.KeyChar > "9"c) And e.KeyChar <> vbBack And e.KeyChar <> "."c And e.KeyChar <> "-"c Then
            e.Handled = True
        End If

    End Sub


End Class
