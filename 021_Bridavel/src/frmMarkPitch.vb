' Dialog that collects a weld length plus either a weld interval or a weld count, and then exposes
' the accepted values through read-only properties. Load fills the captions, sets defaults and
' clears the accepted flag. The two option buttons decide which of the second and third boxes is
' editable. Clicking a box selects its text, leaving it reformats the value, and the KeyPress
' filter limits which characters can be typed. OK validates the active fields, sets the flag only
' when all of them pass, and closes, so callers should check bSet before reading the weld values.
Option Compare Text

Friend Class frmMarkPitch
	Inherits System.Windows.Forms.Form

	Private Shared _instance As frmMarkPitch

	''' <summary>
	''' Returns the shared form, creating a new one when none exists yet or the previous one has
	''' been disposed.
	''' </summary>
	Public Shared ReadOnly Property Instance() As frmMarkPitch
		Get
			If _instance Is Nothing OrElse _instance.IsDisposed Then
				_instance = New frmMarkPitch()
			End If

			Return _instance
		End Get
	End Property
	'******************************************************************************************
	'
	' Member Variables
	Private m_bSet As Boolean
	''' <summary>
	''' Copied from the first option button when OK is pressed; it chooses whether m_Int or m_Num
	''' was validated.
	''' </summary>
	Private m_bInt As Boolean
	Private m_Len As Single
	Private m_Int As Single
	''' <summary>
	''' OK accepts only 1 to 1000 here, so the Short returned by WeldNum can hold any accepted
	''' value.
	''' </summary>
	Private m_Num As Integer
	' Boolean check that the pitch of TEXT box 0~2 is changed
	Private m_EditPitch(2) As Boolean
	'******************************************************************************************

	'**************************************************************************
	'  Property Name : bSet
	'  Type          : Boolean (Read Only)
	'  Reference     : True  - Setting has been made
	'                  False - Setting has not been made
	'**************************************************************************
	Public ReadOnly Property bSet() As Boolean
		Get

			bSet = m_bSet

		End Get
	End Property

	'**************************************************************************
	'  Property Name : bInt
	'  Type          : Boolean (Read Only)
	'  Reference     : True  - Interval Length was set
	'                  False - Number of Welding was set
	'**************************************************************************
	Public ReadOnly Property bInt() As Boolean
		Get

			bInt = m_bInt

		End Get
	End Property

	'**************************************************************************
	'  Property Name : WeldLen
	'  Type          : Single (Read Only)
	'  Reference     : Length of welding
	'**************************************************************************
	Public ReadOnly Property WeldLen() As Single
		Get

			WeldLen = m_Len

		End Get
	End Property

	'**************************************************************************
	'  Property Name : WeldInt
	'  Type          : Single (Read Only)
	'  Reference     : Interval of welding
	'**************************************************************************
	Public ReadOnly Property WeldInt() As Single
		Get

			WeldInt = m_Int

		End Get
	End Property

	'**************************************************************************
	'  Property Name : WeldNum
	'  Type          : Short (Read Only)
	'  Reference     : Number of welding
	'**************************************************************************
	Public ReadOnly Property WeldNum() As Short
		Get

			WeldNum = m_Num

		End Get
	End Property
	Private Sub frmMarkPitch_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		Me.Text = My.Resources.str4950
		Me.lblPitch.Text = My.Resources.str4951
		Me._optPitch_0.Text = My.Resources.ResourceManager.GetString("str" & 4952)
		Me._optPitch_1.Text = My.Resources.ResourceManager.GetString("str" & 4953)
		Me.cmdOK.Text = My.Resources.str4960
		Me.cmdCancel.Text = My.Resources.str4961

		Call initValue()

		' Cleared after the defaults are in place, so every load starts as not accepted until OK
		' succeeds.
		m_bSet = False

	End Sub

	'**************************************************************************
	'  Method Name   : initValue
	'  Arguments     : None
	'  Return Value  : None
	'  Processing    : Initializing values
	'  Note          : 
	'**************************************************************************
	Private Sub initValue()
		Dim Custmz As Short

		' Interval mode is the default, which leaves the count box disabled.
		Me._optPitch_0.Checked = True

		Me._txtPitch_0.Text = CStr(50)
		Custmz = 1
		' One decimal place, so the default 50 is shown as "50.0".
		Call formatTextVal(Custmz, Me._txtPitch_0)
		Me._txtPitch_1.Text = CStr(50)
		Custmz = 1
		Call formatTextVal(Custmz, Me._txtPitch_1)
		Me._txtPitch_2.Text = CStr(10)
		Custmz = 0
		' No decimals, so the count box shows a whole number such as "10".
		Call formatTextVal(Custmz, Me._txtPitch_2)

	End Sub

	Private Sub optPitch_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _optPitch_1.CheckedChanged, _optPitch_0.CheckedChanged
		' Both buttons raise this event when the selection moves, and the button being unchecked
		' is ignored so each change is handled once.
		If eventSender.Checked Then

			If eventSender Is _optPitch_0 Then

				Me._txtPitch_1.Enabled = True    'interval
				Me._txtPitch_2.Enabled = False

			ElseIf eventSender Is _optPitch_1 Then

				Me._txtPitch_1.Enabled = False
				Me._txtPitch_2.Enabled = True    'number of welding

			End If

		End If
	End Sub
	''' <summary>
	''' Despite its name, this runs on MouseDown; it selects all text only while the box's
	''' m_EditPitch flag is still False, so later clicks can place the caret normally.
	''' </summary>
	Private Sub txtPitch_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtPitch_2.MouseDown, _txtPitch_1.MouseDown, _txtPitch_0.MouseDown
		Dim Index As Short
		If eventSender Is _txtPitch_0 Then
			Index = 0
		ElseIf eventSender Is _txtPitch_1 Then
			Index = 1
		ElseIf eventSender Is _txtPitch_2 Then
			Index = 2
		End If

		If m_EditPitch(Index) = False Then
			m_EditPitch(Index) = True

			CType(Me.Controls("_txtPitch_" & Index.ToString), TextBox).SelectionStart = 0
			CType(Me.Controls("_txtPitch_" & Index.ToString), TextBox).SelectionLength = Len(CType(Me.Controls("_txtPitch_" & Index.ToString), TextBox).Text)
		End If

	End Sub

	Private Sub txtPitch_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtPitch_2.Leave, _txtPitch_1.Leave, _txtPitch_0.Leave
		Dim Index As Short
		If eventSender Is _txtPitch_0 Then
			Index = 0
		ElseIf eventSender Is _txtPitch_1 Then
			Index = 1
		ElseIf eventSender Is _txtPitch_2 Then
			Index = 2
		End If
		Dim Custmz As Short

		' Resetting the flag lets the next click into this box select its whole text again.
		m_EditPitch(Index) = False

		Select Case Index
			Case 0
				Custmz = 1
				Call formatTextVal(Custmz, Me._txtPitch_0)
			Case 1
				Custmz = 1
				Call formatTextVal(Custmz, Me._txtPitch_1)
			Case 2
				Custmz = 0
				Call formatTextVal(Custmz, Me._txtPitch_2)
		End Select

	End Sub
	'**************************************************************************
	'  Method Name   : formatTextVal
	'  Arguments     : pCount - The number of digits after decimal point
	'                  txtVal - Text box objct
	'  Return Value  : None
	'  Processing    : 
	'  Note          : 
	'**************************************************************************
	Private Sub formatTextVal(ByRef pCount As Short, ByRef txtVal As TextBox)
		Dim strFmt As String
		Dim strTmp As Short
		Dim Val As Double

		' Builds the format string from the digit count; for example 2 gives "0.00" and 0 gives
		' "0".
		If pCount > 0 Then
			strFmt = "0."
			For strTmp = 1 To pCount
				strFmt = strFmt & "0"
			Next strTmp
		Else
			strFmt = "0"
		End If
		Val = 0
		' Text that is not numeric, including an empty box, is replaced by zero in the chosen
		' format, for example "0.0".
		If IsNumeric(txtVal.Text) Then
			Val = Double.Parse(txtVal.Text)
		End If
		txtVal.Text = Val.ToString(strFmt)

	End Sub

	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		Me.Close()
	End Sub

	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click

		' The mode is recorded before any check, so it reflects the last OK press even when
		' validation fails.
		m_bInt = Me._optPitch_0.Checked

		Try
			' A conversion error and a non-positive length are handled alike: focus returns to the
			' box and the dialog stays open with m_bSet unchanged.
			m_Len = CSng(Me._txtPitch_0.Text)
			If m_Len <= 0 Then
				Me._txtPitch_0.Focus()
				Exit Sub
			End If
		Catch ex As Exception
			Me._txtPitch_0.Focus()
			Exit Sub
		End Try

		' Only the field for the chosen mode is validated; the other keeps whatever value it held
		' from before.
		If m_bInt Then
			Try
				m_Int = CSng(Me._txtPitch_1.Text)
				If m_Int <= 0 Then
					Me._txtPitch_1.Focus()
					Exit Sub
				End If
			Catch ex As Exception
				Me._txtPitch_1.Focus()
				Exit Sub
			End Try
		Else
			Try
				m_Num = CShort(Me._txtPitch_2.Text)
				' A count of 0, a negative count or one over 1000 is rejected; text too large for
				' a Short throws and is caught below.
				If m_Num <= 0 Or m_Num > 1000 Then
					Me._txtPitch_2.Focus()
					Exit Sub
				End If
			Catch ex As Exception
				Me._txtPitch_2.Focus()
				Exit Sub
			End Try
		End If

		' Set only after every check for the chosen mode has passed.
		m_bSet = True
		Me.Close()

	End Sub

	'**************************************************************************
	'  Method Name   : Key_Control
	'  Arguments     : eventSender
	'                  e
	'  Return Value  : None
	'  Processing    : Checking input value
	'  Note          : 
	'**************************************************************************
	Private Sub Key_Control(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _txtPitch_2.KeyPress, _txtPitch_1.KeyPress, _txtPitch_0.KeyPress

		' Lets only digits, Backspace, '.' and '-' through; marking any other key as handled drops
		' it before it reaches the box.
		If (e.KeyChar < "0"c Or e.KeyChar > "9"c) And e.KeyChar <> vbBack And Not (e.KeyChar = "."c) And Not (e.KeyChar = "-"c) Then
			e.Handled = True
		End If

	End Sub
End Class
