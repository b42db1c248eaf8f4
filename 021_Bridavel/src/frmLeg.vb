' A dialog that reads two positive leg lengths, saves them to g_RegData, and derives a signed
' joint angle in degrees from three joint normals. The caller gets the form through Instance, sets
' JointNormal(0) to (2) through the default property, shows it, and then reads bInput and
' JointAngle. bInput is True only after OK succeeds.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports devDept.Geometry
Friend Class frmLeg
	Inherits System.Windows.Forms.Form
	'-------------------------------------------------------------------------------
	'	機能説明:継手角度と脚長
	'-------------------------------------------------------------------------------
	'
	
	
	Private Shared _instance As frmLeg
	''' <summary>
	''' All three must be set before OK is pressed. Index 2 is the reference normal used for both
	''' the projection and the sign of the angle.
	''' </summary>
	Private m_JointNormal(2) As Vector3D
	
	Private m_bInput As Boolean
	Private m_JointAngle As Single
	
	Public Shared ReadOnly Property Instance As frmLeg
	    Get
	        ' A disposed form is replaced by a new one, and its control arrays are rebuilt before
	        ' Load indexes them.
	        If _instance Is Nothing OrElse _instance.IsDisposed Then
	            _instance = New frmLeg
	            _instance.CreateControlArrays()
	        End If
	        Return _instance
	    End Get
	 End Property
	
	''' <summary>
	''' Maps designer controls into arrays so the handlers can reach them by index.
	''' </summary>
	Private Sub CreateControlArrays()
	    lblLeg(0) = _lblLeg_0
        lblLeg(1) = _lblLeg_1
        txtLeg(0) = _txtLeg_0
	    txtLeg(1) = _txtLeg_1
    End Sub
   
    Private m_EditLeg(1) As Boolean
    
    Private lblLeg(1) As Label
    Private txtLeg(1) As TextBox
	
	Public ReadOnly Property bInput() As Boolean
		Get
            bInput = m_bInput
        End Get
	End Property
	Public ReadOnly Property JointAngle() As Single
		Get
            JointAngle = m_JointAngle
        End Get
    End Property
	
	Default Public WriteOnly Property JointNormal(ByVal Index As Short) As Vector3D
		Set(ByVal value As Vector3D)
			m_JointNormal(Index) = value
		End Set
	End Property
	Private Sub frmLeg_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim i As Short
		
		Me.Text = My.Resources.str6200 ''ﾀﾞｲｱﾛｸﾞ ｷｬﾌﾟｼｮﾝ


        For i = 0 To 1
            ' Label captions come from resources str6201 and str6202.
            lblLeg(i).Text = My.Resources.ResourceManager.GetString("str" & CStr(6201 + i))
        Next i
        For i = 0 To 1
            If IsNumeric(g_RegData.LegLength(i)) Then
                txtLeg(i).Text = g_RegData.LegLength(i)
            End If
            ' Count 1 gives one decimal place: "12.345" shows as "12.3", and non-numeric text
            ' shows as "0.0".
            Call formatTextVal(1, txtLeg(i))
        Next i

        cmdOK.Text = My.Resources.str4960
        cmdCancel.Text = My.Resources.str4961

        ' Reset on each load, so Cancel or closing the window leaves bInput False.
        m_bInput = False

    End Sub
	
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		Dim i As Short
        Dim Length(1) As Single
		Dim DirVec(1) As Vector3D
        Dim pCh(1) As Vector3D
        Dim vec_1(2) As Vector3D
		
		For i = 0 To 1
            ' A zero or negative length focuses that box and leaves without saving or closing.
            If CSng(txtLeg(i).Text) <= 0.0! Then
                txtLeg(i).Focus()
                Exit Sub
            End If
            Length(i) = CSng(txtLeg(i).Text)
		Next i
        
        For i = 0 To 1
            g_RegData.LegLength(i) = txtLeg(i).Text
        Next i

        ' 方向ベクトル算出
        DirVec(0) = Vector3D.Cross(m_JointNormal(2), m_JointNormal(0))
        DirVec(0).Normalize()

        DirVec(1) = Vector3D.Cross(m_JointNormal(1), m_JointNormal(2))
        DirVec(1).Normalize()

        ' ベクトル１
        vec_1(0) = DirVec(0) + DirVec(1)
        vec_1(0).Normalize()

        For i = 0 To 1
            pCh(i) = DirVec(i) * Length(i)
        Next i
        ' 作図平面に投影したベクトル、２
        vec_1(1) = pCh(0) - pCh(1)
        vec_1(1) = Vector3D.Cross(vec_1(1), m_JointNormal(2))
        vec_1(1).Normalize()

        ' ベクトル１と２からなす角
        Dim dot_res, avec As Single
        dot_res = CSng(Vector3D.Dot(vec_1(0), vec_1(1)))
		' Rounding can push the dot product past ±1, which would make the square root below
		' negative.
		If Math.Abs(dot_res) >= 1 Then
			If dot_res > 0 Then
				avec = 0
			Else
				avec = 180.0!
			End If
		Else
            ' The sine is never negative, so Atn2 gives 0 to 180 degrees. For example, a dot of 0
            ' gives 90.
            Dim sin_res As Single = CSng(Math.Sqrt(1 - (dot_res) ^ 2))
            avec = CSng(Atn2(sin_res, dot_res) * 180.0! / 3.1415926535897)
        End If
        ' ベクトル作成、３
        vec_1(2) = Vector3D.Cross(vec_1(0), vec_1(1))
        ' 継手法線ベクトルとなす角
        dot_res = CSng(Vector3D.Dot(vec_1(2), m_JointNormal(2)))
        ' The angle is negated when vector1 × vector2 points against normal 2, so the result
        ' ranges from -180 to 180.
        If dot_res < 0.0! Then
            avec = -avec
        End If

        m_JointAngle = avec
        m_bInput = True

        Me.Close()
    End Sub
	
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
	
	Private Sub txtLeg_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtLeg_0.MouseDown, _txtLeg_1.MouseDown
        ' Index comes from the control name suffix: "_txtLeg_1" gives 1.
        Dim Index As Short = Short.Parse(CType(eventSender, Control).Name.Substring("_txtLeg_".Length))
        With txtLeg(Index)
            ' Text is selected only on the first mouse press after entering. Leave clears the
            ' flag.
            If m_EditLeg(Index) = False Then
                m_EditLeg(Index) = True
                .SelectionStart = 0
                .SelectionLength = Len(.Text)
            End If
        End With
    End Sub
	
	Private Sub txtLeg_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtLeg_0.Leave, _txtLeg_1.Leave
        Dim Index As Short = Short.Parse(CType(eventSender, Control).Name.Substring("_txtLeg_".Length))
        m_EditLeg(Index) = False

        Call formatTextVal(1, txtLeg(Index))

    End Sub
	
    Private Sub formatTextVal(ByRef pCount As Short, ByRef txtVal As TextBox)
        Dim Ctrl As String
        Dim i As Short
        Dim aNum As Double

        ' pCount 2 gives the format "0.00", and zero or less gives "0".
        If pCount <= 0 Then
            Ctrl = "0"
        Else
            Ctrl = "0."
            For i = 1 To pCount
                Ctrl = Ctrl & "0"
            Next i
        End If

        aNum = 0.0#
        If IsNumeric(txtVal.Text) Then
            aNum = Double.Parse(txtVal.Text)
        End If

        txtVal.Text = aNum.ToString(Ctrl)

    End Sub

    Private Sub Key_Control(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _txtLeg_0.KeyPress, _txtLeg_1.KeyPress
		' Only typed characters are filtered. The full value is checked on Leave and in OK.
		If (e.KeyChar < "0"c Or e.KeyChar > "9"c) And _
           e.KeyChar <> vbBack And e.KeyChar <> "."c And e.KeyChar <> "-"c Then
			e.Handled = True
		End If
	End Sub
End Class
