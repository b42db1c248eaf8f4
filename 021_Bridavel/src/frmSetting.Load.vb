' Builds the settings form's single shared instance, binds numbered designer controls into arrays
' by name lookup, and, on load, fills tab, menu, group and button captions from resource strings.
' Instance creates the form and calls CreateControlArrays straight away, so lblOpe, lblBitId and
' m_ConnectSettings are filled before the Load handler uses them. Load sets the captions and hides
' the tool-change tab's controls outside Japanese culture. It then keeps the four connection
' panels in Initializing status while DisplayReg runs and switches them to editable afterwards.
' Last, it resets the OK button and the communication-changed flag and refreshes soft-limit
' enablement.
#Region "Option Definitions"
Option Strict Off
Option Explicit On
#End Region
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports System.Math
Imports System.Configuration
Imports System.Drawing
Imports System.Threading
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports Bridavel.My.Resources


Partial Friend Class frmSetting
	Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナで生成されたコード "
	Public WithEvents _txtLmt_15 As System.Windows.Forms.TextBox
	Public WithEvents _txtLmt_14 As System.Windows.Forms.TextBox
	Public WithEvents _txtLmt_13 As System.Windows.Forms.TextBox
	Public WithEvents _txtLmt_12 As System.Windows.Forms.TextBox
	Public WithEvents _lblLmt_17 As System.Windows.Forms.Label
	Public WithEvents _lblLmt_16 As System.Windows.Forms.Label
	Public WithEvents _lblLmt_15 As System.Windows.Forms.Label
	Public WithEvents _lblLmt_14 As System.Windows.Forms.Label
	Public WithEvents _lblLmt_13 As System.Windows.Forms.Label
	Public WithEvents _lblLmt_12 As System.Windows.Forms.Label
	Public WithEvents chkDispCable As CheckBox
#End Region


	''' <summary>
	''' Builds a new form whenever the previous one is missing or disposed, and rebuilds the control
	''' arrays each time.
	''' </summary>
	Public Shared ReadOnly Property Instance As frmSetting
		Get
			If _instance Is Nothing OrElse _instance.IsDisposed Then
				_instance = New frmSetting()
				_instance.CreateControlArrays()
			End If
			Return _instance
		End Get
	End Property

	''' <summary>
	''' mnSubFile slots 1, 4 and 6 are set to Nothing, so code that walks this array must skip them.
	''' Most loops index the first Controls.Find match directly, so a missing control such as
	''' "_cboBit_3" raises an index error. Only the soft-limit loop checks Length &gt; 0, and it
	''' leaves unmatched slots unset.
	''' </summary>
	Private Sub CreateControlArrays()
		mnSubFile(0) = _mnSubFile_0
		mnSubFile(1) = Nothing
		mnSubFile(2) = _mnSubFile_2
		mnSubFile(3) = _mnSubFile_3
		mnSubFile(4) = Nothing
		mnSubFile(5) = _mnSubFile_5
		mnSubFile(6) = Nothing
		mnSubFile(7) = _mnSubFile_7


		Dim i As Integer = 0

		' cboBit and lblBit are paired by index and the loop length comes from cboBit, so lblBit
		' must be at least as long.
		For i = 0 To cboBit.Length - 1
			Dim controls = Me.Controls.Find("_cboBit_" & i.ToString(), True)
			cboBit(i) = controls(0)
			Dim controls2 = Me.Controls.Find("_lblBit_" & i.ToString(), True)
			lblBit(i) = controls2(0)

		Next

		For i = 0 To lblBitId.Length - 1
			Dim conrtols = Me.Controls.Find("_lblBitId_" & i.ToString(), True)
			lblBitId(i) = conrtols(0)
		Next


		For i = 0 To lblOpe.Length - 1
			Dim conrtols = Me.Controls.Find("_lblOpe_" & i.ToString(), True)
			lblOpe(i) = conrtols(0)
		Next

		For i = 0 To optView.Length - 1
			optView(i) = Nothing
		Next

		For i = 0 To sldOpe.Length - 1
			Dim controls = Me.Controls.Find("_sldOpe_" & i.ToString(), True)
			sldOpe(i) = controls(0)
		Next

		' The R3/R4 arrays read designer names with a "2" suffix, so index 1 maps to "_cboBit2_1"
		' and "_lblBit2_1".
		For i = 0 To m_cboBitR34.Length - 1
			Dim controls = Me.Controls.Find("_cboBit2_" & i.ToString(), True)
			m_cboBitR34(i) = controls(0)
			Dim controls2 = Me.Controls.Find("_lblBit2_" & i.ToString(), True)
			m_lblBitR34(i) = controls2(0)

		Next

		For i = 0 To m_lblBitIdR34.Length - 1
			Dim conrtols = Me.Controls.Find("_lblBitId2_" & i.ToString(), True)
			m_lblBitIdR34(i) = conrtols(0)
		Next

		m_ConnectSettings(0) = ConnectSettings1
		m_ConnectSettings(1) = ConnectSettings2
		m_ConnectSettings(2) = ConnectSettings3
		m_ConnectSettings(3) = ConnectSettings4

		' Each index maps to its own name, for example 12 to "_txtLmt_12"; a name that is not
		' found leaves that slot unchanged.
		For i = 0 To m_txtSoftLimit.Length - 1
			Dim keys = "_txtLmt_" & i.ToString()
			Dim Lmt = Me.Controls.Find(keys, True)
			If Lmt.Length > 0 Then
				m_txtSoftLimit(i) = Lmt(0)
			End If

		Next

	End Sub

	Private Sub frmSetting_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim cnt As Short

		Me.Text = str2000 & " model1.INI"
		mnFile.Text = str2800 
		mnFile.Visible = False

		' File Menu
		Dim file As ToolStripMenuItem = _MainMenu.Items(0)
		' Drop-down items 0 to 7 take resources str2801 to str2808, so cnt = 3 reads "str2804";
		' the File menu needs at least eight items.
		For cnt = 0 To 7
			file.DropDownItems(cnt).Text = My.Resources.ResourceManager.GetString("str" & (2801 + cnt).ToString())
		Next


		SetOperationText()
		SetModelText()
		SetSoftLimText()
		SetComSetText()
		ToolTip1 = New ToolTip()
		ToolTip1.InitialDelay = 1
		ToolTip1.ReshowDelay = 1
		SetTransText()
        ' Set ToolChange Setting items
        tabSetting.TabPages(6).Text = My.Resources.ResourceManager.GetString("FF_Setting_03")

        ' Any culture other than ja-JP sets RemoteMode to the text "False" and hides every control
        ' on tab 6. The tab caption set above stays.
        Dim cultureInfo As CultureInfo = Thread.CurrentThread.CurrentCulture
        Dim ci As New CultureInfo("ja-JP")
        If Not cultureInfo.Equals(ci) Then
            g_RegData.RemoteMode = False.ToString()
            For Each ctl As System.Windows.Forms.Control In tabSetting.TabPages(6).Controls
                ctl.Visible = False
            Next
        End If


        cmdOK.Text = str2900
        cmdCancel.Text = str2901
		_cmdInit_7.Text = str2903
		_cmdInit_0.Text = str5101

		SetSoftLimitMap()

		' Load all setting and display them

		For cnt = 0 To 3
			m_ConnectSettings(cnt).ControlStatus = ConnectSettings.Status.Initializing
		Next

		DisplayReg()

		For cnt = 0 To 3
			m_ConnectSettings(cnt).ControlStatus = ConnectSettings.Status.Edittable
			m_ConnectSettings(cnt).SetControlsEnable()

		Next

		' Runs after DisplayReg, so the bit controls follow the check box states it leaves.
		SetBitControlsEnable(chkBit.CheckState = CheckState.Checked)
		SetBitCntlEnableR3_4((chkBit2.CheckState = CheckState.Checked))


		' Enable and disable controls that are enmabled and disabled


		cmdOK.Enabled = False
		' Done last, so the form opens with OK disabled and no pending communication change,
		' whatever ran while loading.
		m_bIsChangeComm = False
		' The map's keys come from SetSoftLimitMap, which must run earlier in this handler.
		For Each cb As CheckBox In m_SoftLimitContolMap.Keys
			SetSoftLimitEnable(cb)
		Next


	End Sub
	Private Sub SetOperationText()
        ' Operation tab
        tabSetting.TabPages(0).Text = str2950
        fraMrk.Text = str2080
        lblMrk.Text = str2085
        _chkMrk_0.Text = str2081
        _lblColor_6.Text = str2008
        _lblColor_7.Text = str2009
        fraJMrk.Text = str2170
        _lblJMrk_0.Text = str2171
        _lblColor_15.Text = str2017 : _lblColor_16.Text = str2018

		fraMExt.Text = str2055
		_chkMExt_0.Text = str2056
		_chkMExt_1.Text = str2057
		_chkMExt_2.Text = str2058
		_chkMExt_3.Text = str2059

		fraTCP.Text = str2037
		_lblTCP_0.Text = str2038
		_lblTCP_1.Text = str2039 : _lblTCP_2.Text = str2040
		_lblColor_5.Text = str2007

		fraTouch.Text = str2041
		_lblTouch_0.Text = str2042 : _lblTouch_1.Text = str2043
		_lblColor_9.Text = str2001 : _lblColor_10.Text = str2012

		_cmdInit_1.Text = str2903

	End Sub
	Private Sub SetModelText()

        ' Model tab
        tabSetting.TabPages(1).Text = str2951
        fraColor.Text = My.Resources.ResourceManager.GetString("str2098")
        chkDispArc.Text = str2035
        chkDispCable.Text = My.Resources.ResourceManager.GetString("str2099")
        fraGrid.Text = str2023
		_chkGrid_0.Text = str2024 : _chkGrid_1.Text = str2025
		_chkGrid_2.Text = str2026 : _chkGrid_3.Text = str2027
		_chkGrid_4.Text = str2028 : _chkGrid_5.Text = str2029

        lblInt.Text = str2030

		_lblColor_1.Text = str2003
		_lblColor_2.Text = str2004

		fraSing.Text = str2061
		_lblSing_0.Text = str2062
		_lblSing_1.Text = str2063

        grpToolChange.Text = My.Resources.ResourceManager.GetString("TC_SettingGroupToolChange")
        chkToolAutoChange.Text = My.Resources.ResourceManager.GetString("TC_SettingItemToolAutoChange")

        _cmdInit_2.Text = str2903

    End Sub
	Private Sub SetSoftLimText()
		tabSetting.TabPages(2).Text = str2952
		' SoftLimit
		For cnt As Integer = 0 To 3
			' Frames "_fraLmt_0" to "_fraLmt_3" get str4, the 1-based number and str2180; cnt = 0
			' gives str4 & "1 " & str2180.
			Dim keys As String = "_fraLmt_" & cnt.ToString()
			Dim fraLmt = Me.Controls.Find(keys, True)
			If fraLmt.Length > 0 Then
				fraLmt(0).Text = str4 & (cnt + 1).ToString() & " " & str2180
			End If

		Next

		Dim chkLmtText() As String = {str2181, str2182, str2183}

		For cnt As Integer = 0 To 3
			For i As Integer = 0 To 2
				' Each group has three check boxes numbered cnt*3+i, so group 2, i = 1 is
				' "_chkLmt_7" and gets str2182.
				Dim keys As String = "_chkLmt_" & (cnt * 3 + i).ToString()
				Dim chkLmt = Me.Controls.Find(keys, True)
				If chkLmt.Length > 0 Then
					chkLmt(0).Text = chkLmtText(i)
				End If

			Next
		Next

		For cnt As Integer = 0 To 3
			For i As Integer = 0 To 5
				' Each group has six labels numbered cnt*6+i; even i gets str2184 and odd i gets
				' str2185, so cnt = 2, i = 3 is "_lblLmt_15" with str2185.
				Dim keys As String = "_lblLmt_" & (cnt * 6 + i).ToString()
				Dim lblLmt = Me.Controls.Find(keys, True)
				If lblLmt.Length > 0 Then
					If i Mod 2 = 0 Then
						lblLmt(0).Text = str2184
					Else
						lblLmt(0).Text = str2185
					End If
				End If

			Next
		Next
		_cmdInit_3.Text = str2903
	End Sub
	Private Sub SetComSetText()
		tabSetting.TabPages(3).Text = str2954

		' Motor Power Comnunication Setting form
		fraOpe.Text = str2300
		lblQuick.Text = str2301 : lblSlow.Text = str2302
		For cnt As Integer = 0 To 5
			' lblOpe(0) to lblOpe(5) take str2304 to str2309, so this relies on
			' CreateControlArrays having filled lblOpe.
			lblOpe(cnt).Text = My.Resources.ResourceManager.GetString("str" & (2304 + cnt).ToString)
		Next

		fraSrch.Text = str2100 : chkSrch.Text = str2102

		lblSrch.Text = str2109

		fraLight.Text = str2130 : chkLight.Text = str2131

		fraCollision.Text = str2070 : chkEnableCollision.Text = str2070

		_cmdInit_5.Text = str2903
		fraLanguage.Text = My.Resources.ResourceManager.GetString("FF_Setting_08")
	End Sub
	Private Sub SetTransText()
		' Tabs 4 and 5 share the str2955 caption and differ only by the appended "R1R2" or "R3R4".
		tabSetting.TabPages(4).Text = str2955 & "R1R2"
		tabSetting.TabPages(5).Text = str2955 & "R3R4"
		fraBit.Text = str2120 : chkBit.Text = str2121
		For cnt As Integer = 0 To 1
			' The two R1/R2 bit ID labels take str2122 and str2123 from the array built in
			' CreateControlArrays.
			lblBitId(cnt).Text = My.Resources.ResourceManager.GetString("str" & (2122 + cnt).ToString)
		Next
		' R3R4
		fraBit2.Text = str2120 : chkBit2.Text = str2121

		' The R3/R4 ID labels are set through their designer fields, not through m_lblBitIdR34,
		' and use FF_Setting_04 and FF_Setting_05.
		_lblBitId2_0.Text = My.Resources.ResourceManager.GetString("FF_Setting_04")
		_lblBitId2_1.Text = My.Resources.ResourceManager.GetString("FF_Setting_05")

		_cmdInit_6.Text = str2903
		_cmdInit2_6.Text = str2903

        _fraRbt_2.Text = My.Resources.ResourceManager.GetString("FF_Setting_06")
    End Sub


End Class
