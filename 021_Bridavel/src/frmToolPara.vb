' Shows the tool parameters of one robot in 18 read-only labels arranged in three frames of six.
' The first two frames come from the kinematic data at indexes 0 and 1, and the third comes from
' torch data at index 1. Load fills the labels for g_CommRobot and sets up the robot radio
' buttons. The shared CheckedChanged handler refills the labels when the user picks another robot,
' and ToolParaUpdate lets outside code refresh the robot that is currently checked. Every fill
' path ends with the same formatLabelVal pass, which turns each label into a two-decimal number or
' "-".
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmToolPara
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Holds the single form object that the Instance property hands out.
	''' </summary>
	Private Shared _instance As frmToolPara

	Public Shared ReadOnly Property Instance() As frmToolPara
		Get
			' A new form is built when none exists yet or the last one was disposed, for example
			' after it was closed, so callers can always show the result.
			If _instance Is Nothing OrElse _instance.IsDisposed Then
				_instance = New frmToolPara
			End If
			Return _instance
		End Get
	End Property

	Private Sub frmToolPara_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim cont As Short
		Dim j_count As Short
		Dim j As Object
        Dim lblVal As Label

        TopMost = False  '20140404 Eyeshot Control対応?

		' Twips become pixels at the screen's DPI. At 96 DPI a pixel is 15 twips, so 400 twips
		' places the form about 27 pixels from the top.
		Dim PXC As PixelsAndTwipsConverter = New PixelsAndTwipsConverter(Me)

        With Me
			.Left = 0
			.Top = PXC.TwipsToPixelsY(400)
		End With

		Me.Text = My.Resources.str6800
		' Frame captions are found by building the resource name, so "str" & 6801 looks up
		' "str6801".
		Me._fraTool_0.Text = My.Resources.ResourceManager.GetString("str" & 6801)
		Me._fraTool_1.Text = My.Resources.ResourceManager.GetString("str" & 6802)
		Me._fraTool_2.Text = My.Resources.ResourceManager.GetString("str" & 6803)
		Me.cmdOK.Text = My.Resources.str6810

		' j is late-bound because it is declared as Object, which Option Strict Off allows. The
		' toolx through toolc members are resolved at run time. A frame's labels are written only
		' when its torch is attached; otherwise they keep their current text.
		j = g_RobotKinematic(g_CommRobot, 0)
		If (g_TorchInfo(g_CommRobot, 0, 0).attach) Then
			' Translations are multiplied by 1000, and angles are shown unscaled. For example,
			' toolx = 0.0125 becomes 12.5, and the format pass then shows it as "12.50".
			Me._lblToolPara_0.Text = j.toolx * 1000
			Me._lblToolPara_1.Text = j.tooly * 1000
			Me._lblToolPara_2.Text = j.toolz * 1000
			Me._lblToolPara_3.Text = j.toola
			Me._lblToolPara_4.Text = j.toolb
			Me._lblToolPara_5.Text = j.toolc
		End If
		j = Nothing
		j = g_RobotKinematic(g_CommRobot, 1)
		If (g_TorchInfo(g_CommRobot, 1, 0).attach) Then
			Me._lblToolPara_6.Text = j.toolx * 1000
			Me._lblToolPara_7.Text = j.tooly * 1000
			Me._lblToolPara_8.Text = j.toolz * 1000
			Me._lblToolPara_9.Text = j.toola
			Me._lblToolPara_10.Text = j.toolb
			Me._lblToolPara_11.Text = j.toolc
		End If
		j = Nothing
        ' Only torch 0's attach flag gates this frame. X, Y and Z are the mean of torch 0 and
        ' torch 1 at index 1, times 1000. For example, 0.010 and 0.020 give 15. The angles come
        ' from torch 0 alone.
        With g_TorchInfo(g_CommRobot, 0, 1)
            '20170208
            If (.attach) Then
                Me._lblToolPara_12.Text = ((g_TorchInfo(g_CommRobot, 1, 1).toolx + .toolx) / 2) * 1000
                Me._lblToolPara_13.Text = ((g_TorchInfo(g_CommRobot, 1, 1).tooly + .tooly) / 2) * 1000
                Me._lblToolPara_14.Text = ((g_TorchInfo(g_CommRobot, 1, 1).toolz + .toolz) / 2) * 1000
                Me._lblToolPara_15.Text = .toola
                Me._lblToolPara_16.Text = .toolb
                Me._lblToolPara_17.Text = .toolc
            End If
        End With
        ' Each label is found by name inside its frame: labels 0 to 5 are in _fraTool_0, 6 to 11
        ' in _fraTool_1, and 12 to 17 in _fraTool_2. Renaming or moving a control breaks this
        ' lookup.
        cont = 0
		Do While (cont <= 5)
			j_count = 2
			lblVal = Me.Controls("_fraTool_0").Controls("_lblToolPara_" & cont.ToString)
            formatLabelVal(j_count, lblVal)
			cont = cont + 1
		Loop 
		cont = 6
		Do While (cont <= 11)
			j_count = 2
			lblVal = Me.Controls("_fraTool_1").Controls("_lblToolPara_" & cont.ToString)
            formatLabelVal(j_count, lblVal)
			cont = cont + 1
		Loop 
		cont = 12
		Do While (cont <= 17)
			j_count = 2
            lblVal = Me.Controls("_fraTool_2").Controls("_lblToolPara_" & cont.ToString)
            formatLabelVal(j_count, lblVal)
			cont = cont + 1
		Loop 

		Me._fraTool_8.Text = My.Resources.ResourceManager.GetString("str" & 6041)
		Dim ctlRadio As RadioButton
		' A robot's radio button can be clicked only where its g_DispRobotEnable entry is
		' non-zero.
		For cont = 0 To 3
			ctlRadio = Me.Controls("_fraTool_8").Controls("_optRobot_" & cont.ToString)
			ctlRadio.Enabled = (g_DispRobotEnable(cont) <> 0)
		Next

        ' Checking the button raises CheckedChanged, which refills and reformats the labels for
        ' g_CommRobot. The event is raised only if the button was not already checked.
        ctlRadio = Me.Controls("_fraTool_8").Controls("_optRobot_" & g_CommRobot.ToString)
        ctlRadio.Checked = True '20140410 こうしないとLoad時に設定されている項目がｸﾘｯｸされない

	End Sub

	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		Me.Close()
	End Sub

    ''' <summary>
    ''' Builds a format string with pCount decimal places: 2 gives "0.00", so 3.14159 shows as
    ''' "3.14". A value of zero or less gives "0", which rounds to an integer. Text that is not
    ''' numeric becomes "-". Neither ByRef argument is reassigned.
    ''' </summary>
    Private Sub formatLabelVal(ByRef pCount As Short, ByRef lblVal As Label)
        Dim FmtStr As String
        Dim Nloop As Short

        If pCount <= 0 Then
            FmtStr = "0"
        Else
            FmtStr = "0."
            For Nloop = 1 To pCount
                FmtStr = FmtStr & "0"
            Next Nloop
        End If

        If (IsNumeric(lblVal.Text)) Then
            Dim tmpDbl As Double = Double.Parse(lblVal.Text)
            lblVal.Text = tmpDbl.ToString(FmtStr)
        Else
            lblVal.Text = "-"
        End If
    End Sub

    ''' <summary>
    ''' Handles all four robot buttons. A change of choice fires it twice, once for the button being
    ''' unchecked and once for the one being checked, and only the checked button reloads data.
    ''' </summary>
    Private Sub _optRobot_0_CheckedChanged(sender As Object, e As EventArgs) Handles _optRobot_0.CheckedChanged, _optRobot_1.CheckedChanged, _optRobot_2.CheckedChanged, _optRobot_3.CheckedChanged

        Dim cont As Integer
        Dim j_count As Short
        Dim j As Object
        Dim lblVal As Label
        Dim CHNo As Short

        If sender.Checked Then
            ' The robot number is the suffix of the control name, so "_optRobot_2" gives 2.
            CHNo = Short.Parse(DirectCast(sender, Control).Name.Substring("_optRobot_".Length))
            ' Clears all 18 labels first, so a tool that is not attached shows "-" instead of the
            ' previous robot's values. The frame index is cont \ 6; for example, 13 \ 6 = 2.
            For cont = 0 To 17
                Me.Controls("_fraTool_" & (cont \ 6).ToString).Controls("_lblToolPara_" & cont.ToString).Text = "-"
            Next

            j = g_RobotKinematic(CHNo, 0)
            If (g_TorchInfo(CHNo, 0, 0).attach = True) Then
                Me._lblToolPara_0.Text = j.toolx * 1000
                Me._lblToolPara_1.Text = j.tooly * 1000
                Me._lblToolPara_2.Text = j.toolz * 1000
                Me._lblToolPara_3.Text = j.toola
                Me._lblToolPara_4.Text = j.toolb
                Me._lblToolPara_5.Text = j.toolc
            End If
            j = Nothing
            j = g_RobotKinematic(CHNo, 1)
            If (g_TorchInfo(CHNo, 1, 0).attach = True) Then
                Me._lblToolPara_6.Text = j.toolx * 1000
                Me._lblToolPara_7.Text = j.tooly * 1000
                Me._lblToolPara_8.Text = j.toolz * 1000
                Me._lblToolPara_9.Text = j.toola
                Me._lblToolPara_10.Text = j.toolb
                Me._lblToolPara_11.Text = j.toolc
            End If
            j = Nothing
            With g_TorchInfo(CHNo, 0, 1)
                '20170208 
                If (.attach = True) Then
                    Me._lblToolPara_12.Text = ((g_TorchInfo(CHNo, 1, 1).toolx + .toolx) / 2) * 1000
                    Me._lblToolPara_13.Text = ((g_TorchInfo(CHNo, 1, 1).tooly + .tooly) / 2) * 1000
                    Me._lblToolPara_14.Text = ((g_TorchInfo(CHNo, 1, 1).toolz + .toolz) / 2) * 1000
                    Me._lblToolPara_15.Text = .toola
                    Me._lblToolPara_16.Text = .toolb
                    Me._lblToolPara_17.Text = .toolc
                End If
            End With
        End If


        ' This also runs for the button being unchecked. Reformatting text that is already
        ' formatted keeps it unchanged: "12.50" stays "12.50" and "-" stays "-".
        cont = 0
        Do While (cont <= 5)
            j_count = 2
            lblVal = Me.Controls("_fraTool_0").Controls("_lblToolPara_" & cont.ToString)
            formatLabelVal(j_count, lblVal)
            cont = cont + 1
        Loop
        cont = 6
        Do While (cont <= 11)
            j_count = 2
            lblVal = Me.Controls("_fraTool_1").Controls("_lblToolPara_" & cont.ToString)
            formatLabelVal(j_count, lblVal)
            cont = cont + 1
        Loop
        cont = 12
        Do While (cont <= 17)
            j_count = 2
            lblVal = Me.Controls("_fraTool_2").Controls("_lblToolPara_" & cont.ToString)
            formatLabelVal(j_count, lblVal)
            cont = cont + 1
        Loop

    End Sub

    ''' <summary>
    ''' Refreshes the labels for whichever robot button is checked. It returns with no change when
    ''' none is checked or when g_ToolExist is False for that robot's g_ToolNo entry. Unlike the
    ''' CheckedChanged handler, it does not clear the labels first, so labels for a tool that is not
    ''' attached keep their earlier values.
    ''' </summary>
    Public Sub ToolParaUpdate()

        Dim cont As Integer
        Dim j_count As Short
        Dim j As Object
        Dim lblVal As Label
        Dim CHNo As Integer = -1

        If (_optRobot_0.Checked) Then
            CHNo = 0
        ElseIf (_optRobot_1.Checked) Then
            CHNo = 1
        ElseIf (_optRobot_2.Checked) Then
            CHNo = 2
        ElseIf (_optRobot_3.Checked) Then
            CHNo = 3
        End If

        If (CHNo = -1) Then Exit Sub
        If g_ToolExist(CHNo, g_ToolNo(CHNo)) = False Then Exit Sub

        ' Uses the same fill rules as Load, but for CHNo instead of g_CommRobot.
        j = g_RobotKinematic(CHNo, 0)
        If (g_TorchInfo(CHNo, 0, 0).attach = True) Then
            Me._lblToolPara_0.Text = j.toolx * 1000
            Me._lblToolPara_1.Text = j.tooly * 1000
            Me._lblToolPara_2.Text = j.toolz * 1000
            Me._lblToolPara_3.Text = j.toola
            Me._lblToolPara_4.Text = j.toolb
            Me._lblToolPara_5.Text = j.toolc
        End If
        j = Nothing
        j = g_RobotKinematic(CHNo, 1)
        If (g_TorchInfo(CHNo, 1, 0).attach = True) Then
            Me._lblToolPara_6.Text = j.toolx * 1000
            Me._lblToolPara_7.Text = j.tooly * 1000
            Me._lblToolPara_8.Text = j.toolz * 1000
            Me._lblToolPara_9.Text = j.toola
            Me._lblToolPara_10.Text = j.toolb
            Me._lblToolPara_11.Text = j.toolc
        End If
        j = Nothing
        '20170208
        With g_TorchInfo(CHNo, 0, 1)
            If (.attach = True) Then
                Me._lblToolPara_12.Text = ((g_TorchInfo(CHNo, 1, 1).toolx + .toolx) / 2) * 1000
                Me._lblToolPara_13.Text = ((g_TorchInfo(CHNo, 1, 1).tooly + .tooly) / 2) * 1000
                Me._lblToolPara_14.Text = ((g_TorchInfo(CHNo, 1, 1).toolz + .toolz) / 2) * 1000
                Me._lblToolPara_15.Text = .toola
                Me._lblToolPara_16.Text = .toolb
                Me._lblToolPara_17.Text = .toolc
            End If
        End With

        ' Applies the same two-decimal format pass that Load and the radio handler use.
        cont = 0
        Do While (cont <= 5)
            j_count = 2
            lblVal = Me.Controls("_fraTool_0").Controls("_lblToolPara_" & cont.ToString)
            formatLabelVal(j_count, lblVal)
            cont = cont + 1
        Loop
        cont = 6
        Do While (cont <= 11)
            j_count = 2
            lblVal = Me.Controls("_fraTool_1").Controls("_lblToolPara_" & cont.ToString)
            formatLabelVal(j_count, lblVal)
            cont = cont + 1
        Loop
        cont = 12
        Do While (cont <= 17)
            j_count = 2
            lblVal = Me.Controls("_fraTool_2").Controls("_lblToolPara_" & cont.ToString)
            formatLabelVal(j_count, lblVal)
            cont = cont + 1
        Loop

    End Sub


End Class
