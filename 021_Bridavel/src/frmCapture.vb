' Records and replays the motion of robots, positioners and devices through a random-access file
' of fixed-length AnimationData2 records in g_TempFolder. While recording, SaveData is fed elapsed
' milliseconds, scales positions to integer hundredths and keeps a pending record that is written
' only when a later sample differs, so unchanged time is folded into that record's stime. While
' playing, LoadData moves m_Clock by speed and direction, and setTimePosition keeps two records
' around m_Clock, holding and then linearly interpolating positions back into g_RobotPosition,
' g_PositionerPosition and g_DevicePosition. The checkboxes _chkBtn_0 to _chkBtn_3 start
' recording, backward play, forward play and stop, and openRecFile or openPlayFile must open
' m_FileNo before SaveData or setTimePosition touch it. Two job lists store the clock at which
' each job started, so picking a row or moving the slider seeks m_Clock.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmCapture
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Height in twips used when the job list frame is hidden; the form height becomes this plus
	''' the menu height, both in the Resize handler and in resizeForm.
	''' </summary>
	Private Const mc_OpeHeight As Short = 1905 '最小化された時の高さ

	Private m_bRec As Boolean       '録画中？
	Private m_bPlay As Boolean      '再生中？
	''' <summary>
	''' Set to 1 for forward and -1 for backward by the checkbox handler; LoadData multiplies the
	''' speed by it to get a signed clock step, and its initial 0 makes LoadData only re-apply the
	''' current position and press stop.
	''' </summary>
	Private m_PlayMode As Short     '再生モード
	
	'録画、再生用ファイル
	Private Structure AnimationData2
		''' <summary>
		''' One instance is one fixed-length file record; Len() of an initialized instance is the
		''' record length passed to FileOpen, so the VBFixedArray bounds fix the file layout.
		''' </summary>
		Dim version As Integer  'データバージョン
		Dim clock As Integer '開始からの時刻
		''' <summary>
		''' Playback holds this record's positions from clock until clock+stime, and interpolates
		''' toward the next record only after that.
		''' </summary>
		Dim stime As Integer        '前回から同一データの経過ms
		''' <summary>
		''' Values are stored as CInt(position*100), so 12.3456 becomes 1235, and playback divides
		''' by 100 again.
		''' </summary>
		<VBFixedArray(3, 8)> Dim robot(,) As Integer  'ロボット位置(1/100mm)
		<VBFixedArray(3, 5)> Dim posi(,) As Integer   '位置決め機位置(1/100mm)
		<VBFixedArray(14)> Dim dev() As Integer      '装置位置(1/100mm)
		<VBFixedArray(3, 1)> Dim ejobstep(,) As Short '実行中ステップ(array(ロボット注目番号,実行中ｼﾞｮﾌﾞ番号,実行中ｽﾃｯﾌﾟ番号))(録画開始後はスレーブは開始時及び群間接続時に利用)
		<VBFixedArray(3, 1)> Dim cjobstep(,) As Short '新呼び出しステップ(録画開始後に開始した呼び出しは利用、スレーブは開始時及び群間接続時は既存全てが対象になる。直前にサインプルされたものには開始時刻を持たない)
		<VBFixedArray(3)> Dim arcon() As Byte          'アーク状態ON(1:On)
		<VBFixedArray(3)> Dim searchon() As Byte     'サーチ状態ON(1:On)
		''' <summary>
		''' SaveData sets bit value 1 when g_CaptureInfo.cld was seen and 2 when g_CaptureInfo.sngl
		''' was seen for that robot; loadFile turns each 0-to-set edge into a called-job list row.
		''' </summary>
		<VBFixedArray(3)> Dim escp() As Byte           'ESC状態(2bit:0=呼び出しESCcalled、1bit0=実行中ESC)
		<VBFixedArray(3)> Dim yflag() As Byte         'Y軸ON
		''' <summary>
		''' SaveData sets this to 1 on the first record it writes after a new recording starts and
		''' clears it after that write; loadFile adds an executed-job row for any record with start
		''' &gt; 0.
		''' </summary>
		Dim start As Byte          '開始データフラグ(0=スレーブ群間接続結果含む)
		''' <summary>
		''' A fresh AnimationData2 has no arrays allocated; this sizes every array to its
		''' VBFixedArray bounds so element writes, Len() and FileGet work.
		''' </summary>
		Sub Initialize()
			ReDim robot(3, 8) : ReDim posi(3, 5) : ReDim dev(14)
			ReDim ejobstep(3, 1) : ReDim cjobstep(3, 1) : ReDim arcon(3)
			ReDim searchon(3) : ReDim escp(3) : ReDim yflag(3)
		End Sub
	End Structure
	
	''' <summary>
	''' Appended to g_TempFolder to give the one working file that recording writes and playback
	''' reads; loadFile copies a chosen file into it and saveFile copies it out.
	''' </summary>
	Private Const ANIMATIONFILE As String = "\Animation.ANIM2"
	''' <summary>
	''' Converted with CInt into the version field of every record SaveData writes.
	''' </summary>
	Private Const VERSION As String = "2" 'データバージョン
	Private Const FileExtAnimation As String = "ANIM2"
	''' <summary>
	''' Enables the backward and forward play buttons and the save menu item; set by closeRecFile
	''' and loadFile, cleared by the new-recording menu item.
	''' </summary>
	Private m_bFileExist As Boolean        '作業ディレクトリに存在する
	''' <summary>
	''' Path of the file last loaded or saved, used as the default name in the save dialog; cleared
	''' on a new recording.
	''' </summary>
	Private m_FilePath As String
	
	Private m_RecData As AnimationData2        '録画用データ
	''' <summary>
	''' Element 0 holds the record at or before m_Clock and element 1 the record after it;
	''' setTimePosition keeps them bracketing the clock.
	''' </summary>
	Private m_PlayData(3) As AnimationData2     '再生用データ
	''' <summary>
	''' One handle shared by recording and playback; each open routine takes a new number from
	''' FreeFile.
	''' </summary>
	Private m_FileNo As Short       'ファイル番号
	''' <summary>
	''' Recording advances it by dtime; playback advances it by speed times dtime and
	''' setTimePosition clamps it to 0..m_RecTime.
	''' </summary>
	Private m_Clock As Integer        '開始からの時刻(ms)
	''' <summary>
	''' Set by openRecFile; the next SaveData call then resets the pending record and comparison
	''' state instead of flushing.
	''' </summary>
	Private m_bNewRec As Boolean    '時刻０の録画データ
	''' <summary>
	''' Total length of the recording in ms; the slider maps 0..100 onto 0..m_RecTime and playback
	''' stops at it.
	''' </summary>
	Private m_RecTime As Integer          '最終時刻(ms)
	''' <summary>
	''' Last sampled values for change detection; set to -1 at each new recording so the first check
	''' counts any other value as a change.
	''' </summary>
	Private m_PreRobotPosition(3, 8) As Integer  'ロボットデータ
	Private m_PrePositionerPosition(3, 5) As Integer  '位置決め機データ
	Private m_PreDevicePosition(14) As Integer   '装置データ
	''' <summary>
	''' Start clock of each called-job list row, stored at row index + 1 because setJobList's reset
	''' leaves a placeholder at index 0.
	''' </summary>
	Private m_CldJobTime() As Integer               '呼び出しジョブの開始時刻
	Private m_ExcJobTime() As Integer               '実行ジョブの開始時刻
	''' <summary>
	''' True only while the mouse button is down on the slider, so MouseMove shows the value tooltip
	''' during a drag.
	''' </summary>
	Private m_bSliderShowValue As Boolean   'スライダ位置表示
	''' <summary>
	''' Widths of the three status bar items read at load; the Resize handler adds spare width on
	''' top of items 0 and 1.
	''' </summary>
	Private m_nSliderSizeDefault(2) As Integer  'スライダ幅

	Private Shared _instance As frmCapture

	Public Shared ReadOnly Property Instance() As frmCapture
		Get
			' A closed form is disposed, so a new instance is built the next time Instance is
			' read.
			If _instance Is Nothing OrElse _instance.IsDisposed Then _instance = New frmCapture()
			Return _instance
		End Get
	End Property
	
	Public ReadOnly Property Rec() As Boolean
		Get
            ' True between a successful openRecFile and the stop button or form close.
            Rec = m_bRec
		End Get
	End Property
	
	Public ReadOnly Property Play() As Boolean
		Get
            ' True from the first play button until stop or form close, including while the
            ' direction is switched.
            Play = m_bPlay
		End Get
	End Property
	
	Public Sub SaveData(ByRef dtime As Integer, Optional ByRef pt As Boolean = False, Optional ByRef sv As Boolean = False)
		' Milliseconds accumulated since the last change check; a check runs once it exceeds 100
		' or sv is passed.
		Static ct As Integer             'ファイル書き換え用計測デルタ
		' True until the first record of a new recording is written, so job state and the start
		' flag are stamped into that record.
		Static init As Boolean        '保存系列リセット
		
		Dim i As Short
		Dim j As Short
		Dim bchg As Boolean
		Dim c As Boolean
		Dim robot(3, 8) As Integer
		Dim posi(3, 5) As Integer
		Dim dev(14) As Integer
		
		' Every record carries the version, including the flush records written below.
		m_RecData.version = CInt(VERSION)
		'前回最後データの書き込み
		If pt Then
			' With pt, the pending record is written and, if its clock is not the final time,
			' written again at m_RecTime with stime 0, so the file ends at the real end time;
			' closeRecFile passes pt this way.
			If Not m_bNewRec Then
                FilePut((m_FileNo), m_RecData)
				If Not m_RecData.clock = m_RecTime Then
					With m_RecData
						.clock = m_RecTime : .stime = 0
                        FilePut((m_FileNo), m_RecData)
					End With
				End If
			End If
		End If
		
		'新規録画
		If m_bNewRec Then
			' c makes the block further down refill the pending record with the current sample.
			c = True
			m_bNewRec = False
			init = True : ct = 0
			With m_RecData
				' Clock -1 marks that no pending record exists yet, so the first change check does
				' not write it.
				.clock = -1
				For i = 0 To 3
					For j = 0 To 1
						.ejobstep(i, j) = 0 : .cjobstep(i, j) = 0
					Next j
				Next i
				For i = 0 To 3
					For j = 0 To 8
						m_PreRobotPosition(i, j) = -1
					Next j
					For j = 0 To 5
						m_PrePositionerPosition(i, j) = -1
					Next j
				Next i
				For i = 0 To 14
					m_PreDevicePosition(i) = -1
				Next i
			End With
		End If
		
		' m_RecTime follows m_Clock so a flush or stop knows the final time.
		m_Clock = m_Clock + dtime
		m_RecTime = m_Clock
		ct = ct + dtime
		' The limit is 72,000,000 ms, 20 hours; checking the stop button runs
		' chkBtn_CheckStateChanged, which ends the recording.
		If m_Clock > (20 * 3600 * 1000) Then
			'最大連続録画時間エラー
			_chkBtn_3.CheckState = System.Windows.Forms.CheckState.Checked
			Exit Sub
		End If
		
		For i = 0 To 3
			For j = 0 To 8
				' CInt rounds the scaled value, so 123.456 gives 12346.
				robot(i, j) = CInt(g_RobotPosition(i, j) * 100)
			Next j
		Next i
		
		For i = 0 To 3
			For j = 0 To 5
				posi(i, j) = CInt(g_PositionerPosition(i, j) * 100)
			Next j
		Next i
		
		For i = 0 To 14
			dev(i) = CInt(g_DevicePosition(i) * 100)
		Next i
		
		' Limits the file to at most about one record per 100 ms of accumulated time unless the
		' caller forces a check with sv.
		If ct > 100 Or sv Then
			'データ変化チェック
			For i = 0 To 3
				For j = 0 To 8
					' Every element that differs both sets bchg and updates the stored value, so
					' the next check compares against this sample.
					If Not (robot(i, j) = m_PreRobotPosition(i, j)) Then
						bchg = True
						m_PreRobotPosition(i, j) = robot(i, j)
					End If
				Next j
			Next i
			For i = 0 To 3
				For j = 0 To 5
					If Not (posi(i, j) = m_PrePositionerPosition(i, j)) Then
						bchg = True
						m_PrePositionerPosition(i, j) = posi(i, j)
					End If
				Next j
			Next i
			For i = 0 To 14
				If Not (dev(i) = m_PreDevicePosition(i)) Then
					bchg = True
					m_PreDevicePosition(i) = dev(i)
				End If
			Next i
			
			'経過時刻＞0
			If bchg Then
				'書き込み
				If m_RecData.clock >= 0 Then
					' The first write adds an executed-job row at the current clock and stamps
					' current job and step into ejobstep; cjobstep is refreshed only where it is
					' already nonzero.
					If init Then
						'ロボット
						Call setJobList(0, g_JobNo(g_CommRobot), g_StepNo(g_CommRobot), m_Clock)
						With m_RecData
							For i = 0 To 3
								.ejobstep(i, 0) = g_JobNo(i)
								.ejobstep(i, 1) = g_StepNo(i)
								If Not (.cjobstep(i, 0) = 0) Then
									.cjobstep(i, 0) = g_JobNo(i)
									.cjobstep(i, 1) = g_StepNo(i)
								End If
							Next i
                            .start = 1
						End With
						init = False
					End If
                    ' What is written is the previous pending sample with its accumulated stime;
                    ' the current sample becomes the new pending record below.
                    FilePut((m_FileNo), m_RecData)
                    ' Cleared after the write so later records, including the flush ones, carry 0.
                    m_RecData.start = 0
				End If
				' A write always refills the pending record with the current sample.
				c = True
			Else
				'デルタタイム
				m_RecData.stime = m_RecData.stime + ct
				' After 30,000 ms without change the clock is pulled back by 30,000, stime is
				' reset and recording is stopped through the stop button.
				If m_RecData.stime > (30 * 1000) Then
					'時刻差があまりにも開く場合。
					m_Clock = m_Clock - (30 * 1000)
					m_RecTime = m_Clock
					m_RecData.stime = 0
					_chkBtn_3.CheckState = System.Windows.Forms.CheckState.Checked
					Exit Sub
				End If
			End If
			' Reset only after a check, so ct keeps growing across calls until it passes 100.
			ct = 0
		End If
		
		' c is True on a new recording or right after a write; otherwise the pending record is
		' left as is.
		If c Then
			'時刻
			With m_RecData
				.clock = m_Clock
				.stime = 0
				'ロボット位置
				For i = 0 To 3
					For j = 0 To 8
						.robot(i, j) = robot(i, j)
					Next j
				Next i
				'位置決め位置
				For i = 0 To 3
					For j = 0 To 5
						.posi(i, j) = posi(i, j)
					Next j
				Next i
				'装置位置
				For i = 0 To 14
					.dev(i) = dev(i)
				Next i
				'カレントジョブ
				If Not (.ejobstep(g_CommRobot, 0) = 0) And Not (.ejobstep(g_CommRobot, 0) = g_JobNo(g_CommRobot)) Then
					Call setJobList(0, g_JobNo(g_CommRobot), g_StepNo(g_CommRobot), m_Clock)
				End If
				For i = 0 To 3
					.ejobstep(i, 0) = g_JobNo(i)
					.ejobstep(i, 1) = g_StepNo(i)
				Next i
				' Tells whether any robot saw a call flag in this sample; if none did, the call
				' fields are cleared below.
				Dim bncld As Boolean '呼び出しが変化したデータを含む
				For i = 0 To 3
					bncld = False
					' g_CaptureInfo.cld applies to every robot and wins over sngl(i); a row is
					' added only on the first sample that sets the bit, and the row always uses
					' g_CommRobot's job and step.
					If g_CaptureInfo.cld Or g_CaptureInfo.sngl(i) Then
						bncld = True
						If g_CaptureInfo.cld Then
							If (.escp(i) And 1) = 0 Then
								Call setJobList(1, g_JobNo(g_CommRobot), g_StepNo(g_CommRobot), m_Clock)
							End If
							.escp(i) = .escp(i) Or 1
						ElseIf g_CaptureInfo.sngl(i) Then
							If (.escp(i) And 2) = 0 Then
								Call setJobList(2, g_JobNo(g_CommRobot), g_StepNo(g_CommRobot), m_Clock)
							End If
							.escp(i) = .escp(i) Or 2
						End If
						.cjobstep(i, 0) = g_JobNo(i)
						.cjobstep(i, 1) = g_StepNo(i)
					End If
					' The flags are consumed only when a sample is taken into the pending record,
					' so a flag raised while nothing changes waits for the next change.
					g_CaptureInfo.sngl(i) = False
				Next i
				g_CaptureInfo.cld = False
				' Clearing escp and cjobstep here lets loadFile see a fresh 0-to-set edge when the
				' next call is flagged.
				If Not bncld Then
					For i = 0 To 3
						.escp(i) = 0
						.cjobstep(i, 0) = 0 : .cjobstep(i, 1) = 0
					Next i
				End If
				For i = 0 To 3
					.arcon(i) = g_ArcOn(i)
					.searchon(i) = g_SearchOn(i)
				Next i
			End With
		End If
		' Runs on every call; dispStatus redraws only when the whole second changes and setSlider
		' only when the percentage changes.
		Call dispStatus(m_RecData.ejobstep(g_CommRobot, 0), m_RecData.ejobstep(g_CommRobot, 1), m_Clock)
		Call setSlider(m_Clock)
	End Sub
	
	'再生用データ読み込み(dtime=経過時間ms,wait=一時停止)
    Public Sub LoadData(ByRef dtime As Integer, ByRef wait As Boolean)
		' Called with elapsed ms; wait holds playback by making the speed 0, in which case nothing
		' changes and the clock stays put.
		Dim spd As Single
        Dim fwd As Boolean
		
		If m_PlayMode = 0 Then
			'一時停止
            Call setTimePosition(True)
            _chkBtn_3.CheckState = System.Windows.Forms.CheckState.Checked
		Else
			'前進、後退
			spd = getPlaySpeed(wait)
			If spd = 0 Then Exit Sub
			' Signed step: at speed 2 backward with dtime 50, m_Clock drops by 100 ms.
			spd = m_PlayMode * spd
			m_Clock = m_Clock + (spd * dtime)
			If spd > 0 Then
                fwd = True
			Else
                fwd = False
			End If
            ' setTimePosition returns False when the clock reached 0 or m_RecTime; the slider then
            ' goes to its start, or to its end for backward play with repeat (menu item 7) on, and
            ' the Scroll handler recomputes m_Clock from it.
            If Not setTimePosition(fwd) Then '再生終了
                '再生開始位置に戻る。
                sldCapture.Value = sldCapture.Minimum
                If _mnSubPlay_7.Checked Then
                    '繰り返し再生ONならば
                    If fwd Then
                    Else
                        sldCapture.Value = sldCapture.Maximum
                    End If
                Else
                    '繰り返し再生OFFならば
                    If Not m_PlayMode = 0 Then
                        ' Without repeat, checking the stop button ends playback and closes the
                        ' file.
                        _chkBtn_3.CheckState = System.Windows.Forms.CheckState.Checked
                    End If
                End If
                Call sldCapture_SCroll(sldCapture, New System.EventArgs())
            End If
        End If
	End Sub
	
	Private Sub setFront()
		' Puts the form at the left screen edge, 400 twips from the top.
		Me.TopMost = False
		Dim fCnvr As PixelsAndTwipsConverter = New PixelsAndTwipsConverter(Me)
		Me.Left = 0 : Me.Top = fCnvr.TwipsToPixelsY(400)
    End Sub


    Private Sub frmCapture_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim i As Short
		
		' Allocates the capture flag arrays if no one has yet, since SaveData indexes
		' g_CaptureInfo.sngl.
		If g_CaptureInfo.sngl Is Nothing Then g_CaptureInfo.Initialize()
		m_RecData = New AnimationData2 : m_PlayData(0) = New AnimationData2 : m_PlayData(1) = New AnimationData2
		' Arrays must be allocated before Len() gives the record length and before FileGet or
		' element writes.
		m_RecData.Initialize() : m_PlayData(0).Initialize() : m_PlayData(1).Initialize()

		Call setFront()
		
		With Me
			.Text = My.Resources.Resources.str6500
			For i = 0 To 1
				' Captions come from numbered resources: labels from str6501 on, file menu items
				' from str6511, play items from str6521, display items from str6541.
				CType(.Controls.Item("fralist").Controls.Item("_lblList_" & i.ToString()), System.Windows.Forms.Label).Text = My.Resources.ResourceManager.GetString("str" & CStr(6501 + i))
			Next i
			.mnFile.Text = My.Resources.Resources.str6510
			With CType(._MainMenu.Items(0), System.Windows.Forms.ToolStripMenuItem)
				For i = 0 To 5
					.DropDownItems.Item(i).Text = My.Resources.ResourceManager.GetString("str" & CStr(6511 + i))
				Next i
			End With
			.mnPlay.Text = My.Resources.Resources.str6520
			With CType(._MainMenu.Items(1), System.Windows.Forms.ToolStripMenuItem)
				For i = 0 To 9
					.DropDownItems.Item(i).Text = My.Resources.ResourceManager.GetString("str" & CStr(6521 + i))
				Next i
			End With
			.mnDisplay.Text = My.Resources.Resources.str6540
			With CType(._MainMenu.Items(2), System.Windows.Forms.ToolStripMenuItem)
				For i = 0 To 0
					.DropDownItems.Item(i).Text = My.Resources.ResourceManager.GetString("str" & CStr(6541 + i))
				Next i
			End With
			
			' Speed item 0 means 1x in getPlaySpeed; display item 0 shows the job lists.
			._mnSubPlay_0.Checked = True
			._mnSubDisplay_0.Checked = True
			
			For i = 1 To 2
				' Play buttons stay disabled until a recording or loaded file exists; stop is
				' disabled until recording or playing starts.
				CType(.Controls.Item("fractrl").Controls.Item("_chkBtn_" & i.ToString()), System.Windows.Forms.CheckBox).Enabled = False
			Next i
			._chkBtn_0.CheckState = System.Windows.Forms.CheckState.Unchecked : ._chkBtn_3.Enabled = False
			
		End With
		
		' The call resets the session through the new-recording menu handler on the following
		' line, deleting any old working file.
		Call frmCapture_Resize(Me, New System.EventArgs())

		'新規録画
		Call mnSubFile_Click(_mnSubFile_0, New System.EventArgs())

		m_bSliderShowValue = False
		
		' Read after the initial resize; later Resize calls add spare width to these defaults.
		m_nSliderSizeDefault(0) = stbCapture.Items(0).Width
		m_nSliderSizeDefault(1) = stbCapture.Items(1).Width
		m_nSliderSizeDefault(2) = stbCapture.Items(2).Width
	End Sub
	
    Private Sub frmCapture_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        Dim Listlst As Short
        Dim mlst As Short
        Dim FLeft As Integer
        Dim CAWidth As Integer
        Dim ListHeight As Integer

        ' g_DispCtrl.m_Capture is set by the first Paint and cleared on closing, so layout runs
        ' only while the form is live.
        If Not g_DispCtrl.m_Capture Then Exit Sub
        If Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then Exit Sub

        Dim boutput As Boolean = Me._mnSubDisplay_0.Checked

        Me.fraList.Visible = boutput

        Dim fcnvr As PixelsAndTwipsConverter = New PixelsAndTwipsConverter(Me)

        '幅と高さの下限
        If fcnvr.PixelsToTwipsX(Me.Width) < 4000 Then
            ' Minimum width 4000 twips; with lists shown the minimum height is 3000 twips, with
            ' lists hidden the height is fixed.
            Me.Width = fcnvr.TwipsToPixelsX(4000)
        End If

        If boutput Then
            If fcnvr.PixelsToTwipsY(Me.Height) < 3000 Then
                Me.Height = fcnvr.TwipsToPixelsY(3000)
            End If
        Else
            Me.Height = fcnvr.TwipsToPixelsY(mc_OpeHeight) + Me._MainMenu.Height
        End If

        FLeft = Me.ClientRectangle.Width
        FLeft = fcnvr.PixelsToTwipsX(FLeft)

        If boutput Then
            '高さ
            Me.fraList.Left = 0
            Me.fraList.Width = fcnvr.TwipsToPixelsX(FLeft)

            '高さ
            For mlst = 0 To 1
                '左上
                CAWidth = 50
                If mlst = 1 Then
                    ' The lists split the width in half: with FLeft 6000 twips, list 0 sits at 50,
                    ' list 1 at 3050, each 2900 wide.
                    CAWidth = CAWidth + FLeft / 2
                End If
                CType(Me.Controls.Item("fralist").Controls.Item("_lblList_" & mlst.ToString()), System.Windows.Forms.Label).Left = fcnvr.TwipsToPixelsX(CAWidth)
                CType(Me.Controls.Item("fralist").Controls.Item("_lstJob_" & mlst.ToString()), System.Windows.Forms.ListBox).Left = fcnvr.TwipsToPixelsX(CAWidth)
                CType(Me.Controls.Item("fralist").Controls.Item("_lstJob_" & mlst.ToString()), System.Windows.Forms.ListBox).Width = fcnvr.TwipsToPixelsX(FLeft / 2 - 100)
            Next mlst
        End If

        '高さ
        Me.fraCtrl.Left = 0
        Me.fraCtrl.Width = fcnvr.TwipsToPixelsX(FLeft)
        Me.sldCapture.Left = fcnvr.TwipsToPixelsX(50)
        Me.sldCapture.Width = fcnvr.TwipsToPixelsX(FLeft - 100)
        For Listlst = 0 To 3
            ' Buttons are placed around the centre by button width: with centre 3000 and width 400
            ' twips, buttons 0 to 3 land at 2200, 2600, 3000 and 3400.
            CType(Me.Controls.Item("fractrl").Controls.Item("_chkBtn_" & Listlst.ToString()), System.Windows.Forms.CheckBox).Left = fcnvr.TwipsToPixelsX(FLeft / 2 + (Listlst - 2) * fcnvr.PixelsToTwipsX(Me._chkBtn_0.Width))
        Next Listlst

        ' Height left for the list frame after the status bar and the control frame.
        ListHeight = fcnvr.PixelsToTwipsY(Me.ClientRectangle.Height) - fcnvr.PixelsToTwipsY(Me.stbCapture.Height) - fcnvr.PixelsToTwipsY(Me.fraCtrl.Height)
        If boutput Then
            '高さ
            ListHeight = ListHeight - fcnvr.PixelsToTwipsY(Me.fraList.Top)
            Me.fraList.Height = fcnvr.TwipsToPixelsY(ListHeight)
            For mlst = 0 To 1
                ' Each list reaches the bottom of the frame, less its own top offset.
                CType(Me.Controls.Item("fralist").Controls.Item("_lstJob_" & mlst.ToString()), System.Windows.Forms.ListBox).Height = fcnvr.TwipsToPixelsY(ListHeight - fcnvr.PixelsToTwipsY(CType(Me.Controls.Item("fralist").Controls.Item("_lstJob_" & mlst.ToString()), System.Windows.Forms.ListBox).Top))

                '左上
                Me.fraCtrl.Top = fcnvr.TwipsToPixelsY(fcnvr.PixelsToTwipsY(Me.fraList.Top) + ListHeight)
            Next mlst
        Else
            ' With lists hidden the control frame takes the space right above the status bar.
            Me.fraCtrl.Top = fcnvr.TwipsToPixelsY(ListHeight)
        End If

        '--- Slider 幅可変対応 ---'
        Dim nWidth As Integer
        Dim nDivWidth As Integer
        '余白幅(残りの幅)
        nWidth = ClientRectangle.Width - 15
        nWidth -= m_nSliderSizeDefault(0)
        nWidth -= m_nSliderSizeDefault(1)
        nWidth -= m_nSliderSizeDefault(2)
        ' Under 3 pixels of spare width, the items return to their defaults.
        If 3 <= nWidth Then
            '余白を3分割(progress用/空/Value用)
            nDivWidth = CInt(nWidth / 3)
            stbCapture.Items(0).Width = m_nSliderSizeDefault(0) + nDivWidth '(前半が表示用)
            stbCapture.Items(1).Width = m_nSliderSizeDefault(1) + nDivWidth '(後半がValue)
        Else
            stbCapture.Items(0).Width = m_nSliderSizeDefault(0)
            stbCapture.Items(1).Width = m_nSliderSizeDefault(1)
        End If
    End Sub

    Private Sub frmCapture_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closes the one open file handle whether recording or playing, without flushing a pending
        ' record.
        If m_bRec Or m_bPlay Then
            m_bRec = False : m_bPlay = False
            FileClose(m_FileNo)
        End If

        'CommFuncのグローバル登録
        mdlGlobal.g_DispCtrl.m_Capture = False
    End Sub

    Private Sub chkBtn_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _chkBtn_3.CheckedChanged, _chkBtn_2.CheckedChanged, _chkBtn_1.CheckedChanged, _chkBtn_0.CheckedChanged
        ' The control index is the numeric suffix of the checkbox name.
        Dim Index As Short = CShort(CType(eventSender, System.Windows.Forms.CheckBox).Name.Replace("_chkBtn_", ""))

        ' Only becoming checked acts; the code below unchecks buttons, which raises this handler
        ' again but does nothing.
        If CType(Me.Controls.Item("fractrl").Controls.Item("_chkBtn_" & Index.ToString), System.Windows.Forms.CheckBox).CheckState = System.Windows.Forms.CheckState.Checked Then
            Dim i As Short

            Select Case Index
                Case 0   '録画
                    Call dispStatus(0, 0, 0, True)

                    ' A failed open leaves the record button unchecked and no state changed.
                    If Not openRecFile() Then
                        _chkBtn_0.CheckState = System.Windows.Forms.CheckState.Unchecked
                        Exit Sub
                    End If

                    ' Recording locks out the other three buttons until stop.
                    m_bRec = True

                    _chkBtn_3.Enabled = True
                    For i = 0 To 2
                        CType(Me.Controls.Item("fractrl").Controls.Item("_chkBtn_" & i.ToString()), System.Windows.Forms.CheckBox).Enabled = False
                    Next i

                Case 1   '再生（後退）
                    ' The file is opened only on the first play button, so switching direction
                    ' keeps the file and the current position.
                    If Not m_bPlay Then
                        '再生用ファイルのオープン
                        If Not openPlayFile(False) Then
                            _chkBtn_1.CheckState = System.Windows.Forms.CheckState.Unchecked
                            Exit Sub
                        End If
                    End If
                    '後退再生
                    m_bPlay = True
                    m_PlayMode = -1
                    _chkBtn_3.Enabled = True
                    _chkBtn_0.Enabled = False : _chkBtn_1.Enabled = False : _chkBtn_2.Enabled = True
                    ' Unchecking the other direction lets it be pressed again to switch.
                    _chkBtn_2.CheckState = System.Windows.Forms.CheckState.Unchecked

                Case 2  '再生(前進)
                    If Not m_bPlay Then
                        '再生用ファイルのオープン
                        If Not openPlayFile(True) Then
                            _chkBtn_2.CheckState = System.Windows.Forms.CheckState.Unchecked
                            Exit Sub
                        End If
                    End If
                    '再生ON
                    m_bPlay = True
                    m_PlayMode = 1
                    _chkBtn_3.Enabled = True
                    _chkBtn_0.Enabled = False : _chkBtn_1.Enabled = True : _chkBtn_2.Enabled = False
                    _chkBtn_1.CheckState = System.Windows.Forms.CheckState.Unchecked

                Case 3  '停止
                    ' Recording and playing exclude each other, so only one close runs.
                    If m_bRec Then
                        m_bRec = False
                        '録画終了
                        Call closeRecFile()
                    ElseIf m_bPlay Then
                        m_bPlay = False
                        '再生終了
                        Call closePlayFile()
                    End If
                    For i = 0 To 3
                        CType(Me.Controls.Item("fractrl").Controls.Item("_chkBtn_" & i.ToString()), System.Windows.Forms.CheckBox).CheckState = System.Windows.Forms.CheckState.Unchecked
                    Next i
                    _chkBtn_0.Enabled = True
                    For i = 1 To 2
                        ' Play buttons and the save item are enabled only if a recording with data
                        ' exists.
                        CType(Me.Controls.Item("fractrl").Controls.Item("_chkBtn_" & i.ToString()), System.Windows.Forms.CheckBox).Enabled = m_bFileExist
                    Next i
                    _chkBtn_3.Enabled = False
                    _mnSubFile_3.Enabled = m_bFileExist
            End Select
            ' File menu is locked during recording and playback; play menu only during recording.
            mnFile.Enabled = Not (m_bRec Or m_bPlay)
            mnPlay.Enabled = Not m_bRec
        End If
    End Sub

    Private Sub sldCapture_SCroll(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles sldCapture.Scroll
        '録画中は操作不能
        If m_bRec Then Exit Sub

        ' Maps 0..100 to 0..m_RecTime: value 25 with m_RecTime 80,000 gives 20,000. CLng keeps the
        ' product from overflowing Integer.
        m_Clock = CInt(CLng(sldCapture.Value) * m_RecTime / 100)

        If Not m_bPlay Then
            ' When not playing, opening the file runs setTimePosition once so the positions at the
            ' new clock are shown, then it is closed.
            If openPlayFile(True) = False Then Exit Sub
            Call closePlayFile()
        End If
        sldCapture.Focus()
    End Sub

    Private Sub lstJob_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _lstJob_1.SelectedIndexChanged, _lstJob_0.SelectedIndexChanged
        Dim Index As Short = CShort(CType(eventSender, System.Windows.Forms.ListBox).Name.Replace("_lstJob_", ""))
        Dim JobIndex As Integer
        '録画中は操作不能
        If m_bRec Then Exit Sub

        ' SelectedIndex + 1 matches the time arrays, whose index 0 is a placeholder; with no
        ' selection, -1 + 1 picks that placeholder, 0.
        JobIndex = CType(Me.Controls.Item("fralist").Controls.Item("_lstJob_" & Index.ToString()), System.Windows.Forms.ListBox).SelectedIndex + 1
        If Index = 0 Then
            ' List 0 holds executed jobs and list 1 called jobs; an index past the array leaves
            ' m_Clock unchanged.
            If JobIndex <= UBound(m_ExcJobTime, 1) Then m_Clock = m_ExcJobTime(JobIndex)

        Else
            If JobIndex <= UBound(m_CldJobTime, 1) Then m_Clock = m_CldJobTime(JobIndex)
        End If

        If Not m_bPlay Then
            If openPlayFile(True) = False Then Exit Sub
            Call closePlayFile()
        End If
        CType(Me.Controls.Item("fralist").Controls.Item("_lstJob_" & Index.ToString()), System.Windows.Forms.ListBox).Focus()
    End Sub

    Public Sub mnSubFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _mnSubFile_5.Click, _mnSubFile_4.Click, _mnSubFile_3.Click, _mnSubFile_2.Click, _mnSubFile_1.Click, _mnSubFile_0.Click
        If TryCast(eventSender, System.Windows.Forms.ToolStripMenuItem) Is Nothing Then Exit Sub
        Dim Index As Short = CShort(CType(eventSender, System.Windows.Forms.ToolStripMenuItem).Name.Replace("_mnSubFile_", ""))
        ' File actions are ignored while recording or playing.
        If m_bRec Or m_bPlay Then Exit Sub
        Select Case Index
            Case 0
                Dim file As String
                '録画ストップ
                Call dispStatus(0, 0, 0, True)
                Call setSlider(1, True)
                ' A new recording deletes the working file so openRecFile starts an empty file at
                ' clock 0.
                file = g_TempFolder & ANIMATIONFILE
                If Dir(file) <> "" Then Kill(file)
                m_Clock = 0
                m_RecTime = 0
                m_bFileExist = False
                m_FilePath = ""
                ' Job 9999 has its step set to 1 here, and closeRecFile adds 1 to it after each
                ' recording.
                If g_JobNo(g_CommRobot) = 9999 Then g_StepNo(g_CommRobot) = 1
                _mnSubFile_3.Enabled = m_bFileExist
                ' Index is reused as a loop variable to reset both job lists.
                For Index = 0 To 1
                    Call setJobList(Index, CShort(0), CShort(0), 0, True)
                Next Index
            Case 1
            Case 2
                'ファイル読み込み
                Call loadFile()
            Case 3
                Call saveFile()
            Case 4
            Case 5
                'ウィンドウを閉じる
                Me.Close()
        End Select
        If Not Me.Controls.Item("fractrl") Is Nothing Then
            For Index = 1 To 2
                ' Play buttons follow m_bFileExist after any file action.
                CType(Me.Controls.Item("fractrl").Controls.Item("_chkBtn_" & Index.ToString()), System.Windows.Forms.CheckBox).Enabled = m_bFileExist
            Next Index
        End If
    End Sub
	
	Private Sub loadFile()
		'ファイルを読み込む
		
        Dim fileSelected, fNameDst As String
		Dim i As Integer
        Dim IndexM As Integer
		Dim FirstDat As AnimationData2
        Dim workdat(1) As AnimationData2
		
		FirstDat.Initialize()
		
		workdat(0).Initialize() : workdat(1).Initialize()
		
		' Errors before the copy, such as in the dialog, skip the message and only restore the
		' cursor.
		On Error GoTo cdgError
		
		With Me.cdgCaptureOpen
			.CheckFileExists = True
			.CheckPathExists = True
			.Filter = "(*." & FileExtAnimation & ")|*." & FileExtAnimation
			Select Case .ShowDialog()
				Case System.Windows.Forms.DialogResult.Cancel
					Exit Sub
			End Select
			fileSelected = .FileName
		End With
		
		If fileSelected = "" Then Exit Sub
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		
		System.Windows.Forms.Application.DoEvents()
		
		' From here, errors show their description and then restore the cursor.
		On Error GoTo loadError
		
		' The chosen file replaces the working file, so later playback and saving work on the
		' copy.
		fNameDst = g_TempFolder & ANIMATIONFILE
		If Dir(fNameDst) <> "" Then
			Kill(fNameDst)
		End If
		
		'ファイルコピー(一時ファイルへ)
		FileCopy(fileSelected, fNameDst)
		
		m_Clock = 0
		Call setJobList(0, CShort(0), CShort(0), 0, True)
		Call setJobList(1, CShort(0), CShort(0), 0, True)
		
		m_FileNo = CShort(FreeFile())
		FileOpen((m_FileNo), fNameDst, OpenMode.Random, , , Len(workdat(0)))
		FileClose((m_FileNo))
		FileOpen((m_FileNo), fNameDst, OpenMode.Random, , , Len(workdat(0)))
		Dim fc As Integer
		' Record count is file length divided by record length; with no records the copy is
		' deleted and nothing is loaded.
		fc = CInt(LOF(m_FileNo) \ Len(workdat(0)))
		If fc < 1 Then
			FileClose((m_FileNo))
			Kill(fNameDst)
			
		Else
			For i = 1 To fc
				' workdat(0) is the previous record and workdat(1) the current one; before the
				' first read, workdat(0) is an empty record with zero jobs.
				workdat(0) = workdat(1)
                FileGet((m_FileNo), workdat(1))
				If i = 1 Then
					FirstDat = workdat(1)
				End If
				' An executed-job row is added for the start record and whenever g_CommRobot's
				' executed job changes from one record to the next.
				If workdat(1).start > 0 Or Not (workdat(0).ejobstep(g_CommRobot, 0) = workdat(1).ejobstep(g_CommRobot, 0)) Then
                    Call setJobList(0, workdat(1).ejobstep(g_CommRobot, 0), workdat(1).ejobstep(g_CommRobot, 1), workdat(1).clock)
				End If
				' Only robots 0 and 1 are scanned for called jobs. With escp 0 a row is added when
				' cjobstep turns from 0 to positive; otherwise one row per escp bit that turns on,
				' bit 2 rows marked with an asterisk by setJobList.
				For IndexM = 0 To 1
					If workdat(1).escp(IndexM) = 0 Then
						If (workdat(0).cjobstep(IndexM, 0) = 0) And (workdat(1).cjobstep(IndexM, 0) > 0) Then
							setJobList(1, workdat(1).cjobstep(IndexM, 0), workdat(1).cjobstep(IndexM, 1), workdat(1).clock)
						End If
					Else
						If (workdat(0).escp(IndexM) And 1) = 0 And (workdat(1).escp(IndexM) And 1) = 1 Then
							setJobList(1, workdat(1).cjobstep(IndexM, 0), workdat(1).cjobstep(IndexM, 1), workdat(1).clock)
						End If
						If (workdat(0).escp(IndexM) And 2) = 0 And (workdat(1).escp(IndexM) And 2) = 2 Then
							setJobList(2, workdat(1).cjobstep(IndexM, 0), workdat(1).cjobstep(IndexM, 1), workdat(1).clock)
						End If
					End If
				Next IndexM
			Next i
			FileClose((m_FileNo))
			
			' Total length is the last record's clock plus its hold time.
			m_RecTime = workdat(1).clock + workdat(1).stime
			
			' Status shows the first record's job with the total time, and the slider range is set
			' to that time.
			Call dispStatus(FirstDat.ejobstep(g_CommRobot, 0), FirstDat.ejobstep(g_CommRobot, 1), m_RecTime, True)
			
			Call setSlider(m_RecTime, True)
			
			m_bFileExist = True
			
			m_FilePath = fileSelected
		End If
' Reached on success too; Err.Number is then 0 and no message is shown.
loadError: 
		If Err.Number > 0 Then
            frmMsgBox.Instance.Disp(Err.Description, MsgBoxStyle.Critical, "", False)
			Err.Clear()
		End If
cdgError: 
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub
	
	Private Sub saveFile()
		Dim supscrDstFile As String
		Dim fileSelected As String

		' Nothing to save until a recording or load has produced the working file.
		If Not m_bFileExist Then Exit Sub

		On Error GoTo saveError
		
        With Me.cdgCaptureSave
			If m_FilePath = "" Then
                ' Default name is the working file's name for a fresh recording, else the name
                ' last loaded or saved.
                .FileName = System.IO.Path.GetFileName(g_TempFolder & ANIMATIONFILE)
			Else
                .FileName = System.IO.Path.GetFileName(m_FilePath)
            End If
			.OverwritePrompt = True
			.Filter = "(*." & FileExtAnimation & ")|*." & FileExtAnimation
            Select Case .ShowDialog()
                Case System.Windows.Forms.DialogResult.Cancel
                    Exit Sub
            End Select
			fileSelected = .FileName
		End With
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		System.Windows.Forms.Application.DoEvents()
		
		' Copies the working file as is; the closed recording already contains its flush records.
		FileCopy(g_TempFolder & ANIMATIONFILE, fileSelected)
		m_FilePath = fileSelected
' Save errors report and then restore the cursor.
saveError: 
		If Err.Number > 0 Then
            frmMsgBox.Instance.Disp(Err.Description, MsgBoxStyle.Critical, "", False)
			Err.Clear()
		End If
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub
	
    Public Sub mnSubPlay_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _mnSubPlay_9.Click, _mnSubPlay_8.Click, _mnSubPlay_7.Click, _mnSubPlay_6.Click, _mnSubPlay_5.Click, _mnSubPlay_4.Click, _mnSubPlay_3.Click, _mnSubPlay_2.Click, _mnSubPlay_1.Click, _mnSubPlay_0.Click
        If TryCast(eventSender, System.Windows.Forms.ToolStripMenuItem) Is Nothing Then Exit Sub
        Dim Index As Short = CShort(CType(eventSender, System.Windows.Forms.ToolStripMenuItem).Name.Replace("_mnSubPlay_", ""))
        ' Items 0 to 5 are a radio group of speeds read by getPlaySpeed; items 7 and 9 toggle
        ' repeat and skip-while-still.
        If Index <= 5 Then
            _mnSubPlay_0.Checked = False : _mnSubPlay_1.Checked = False : _mnSubPlay_2.Checked = False : _mnSubPlay_3.Checked = False : _mnSubPlay_4.Checked = False
            _mnSubPlay_5.Checked = False
            CType(eventSender, System.Windows.Forms.ToolStripMenuItem).Checked = True
        ElseIf Index = 7 Or Index = 9 Then
            CType(eventSender, System.Windows.Forms.ToolStripMenuItem).Checked = Not CType(eventSender, System.Windows.Forms.ToolStripMenuItem).Checked
        End If
    End Sub

    Public Sub mnSubDisplay_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _mnSubDisplay_0.Click
        If TryCast(eventSender, System.Windows.Forms.ToolStripMenuItem) Is Nothing Then Exit Sub

        Dim Index As Short = CShort(CType(eventSender, System.Windows.Forms.ToolStripMenuItem).Name.Replace("_mnSubDisplay_", ""))

        ' The Resize event raised by resizeForm's height change redoes the layout for the new
        ' state.
        Me._mnSubDisplay_0.Checked = Not Me._mnSubDisplay_0.Checked
        Call resizeForm()

    End Sub
	
	Private Sub resizeForm()
		' Remembers the expanded height in twips when the lists are hidden so showing them
		' restores it; if they are shown before ever being hidden it is 0, and the Resize
		' handler's 3000-twip minimum then sets the height.
		Static s_OpeHeight As Integer
		Dim fcnvr As PixelsAndTwipsConverter = New PixelsAndTwipsConverter(Me)
		If Me._mnSubDisplay_0.Checked Then
			Me.Height = fcnvr.TwipsToPixelsY(s_OpeHeight)
        Else
            s_OpeHeight = fcnvr.PixelsToTwipsY(Me.Height)
            Me.Height = fcnvr.TwipsToPixelsY(mc_OpeHeight) + Me._MainMenu.Height
        End If
    End Sub

    Private Function openRecFile() As Boolean
        Dim fname As String

        Dim w As AnimationData2
        On Error GoTo openRecError
        w.Initialize()

        ' Recording always goes into the working file in g_TempFolder.
        fname = g_TempFolder & ANIMATIONFILE

        m_FileNo = CShort(FreeFile())


        FileOpen((m_FileNo), fname, OpenMode.Random, , , Len(w))

        FileClose((m_FileNo))

        ' Random mode with the record length of AnimationData2, so each FilePut writes one whole
        ' record.
        FileOpen((m_FileNo), fname, OpenMode.Random, , , Len(w))
        ' The clock continues from the existing length, so a second recording appends after the
        ' first in time.
        m_Clock = m_RecTime : m_bNewRec = True
        g_CaptureInfo.cld = False
        Dim rnum As Integer
        rnum = CInt(LOF(m_FileNo) \ Len(w))
        'ファイルポインタ（読み込み直しの場合）
        If rnum > 0 Then Seek(m_FileNo, rnum + 1)
        Call dispStatus(CShort(0), CShort(0), m_Clock, True)
        ' The slider range is at least 300,000 ms (5 minutes): with m_RecTime 120,000 the range is
        ' 300,000 and the slider starts at 40.
        If m_Clock < (5 * 60 * 1000) Then
            rnum = 5 * 60 * 1000
        Else
            rnum = m_Clock
        End If
        Call setSlider(rnum, True)
        Call setSlider(m_Clock, False)
        openRecFile = True

        Exit Function
openRecError: 
        If Err.Number > 0 Then
            frmMsgBox.Instance.Disp(Err.Description, MsgBoxStyle.Critical, "", False)
            Err.Clear()
        End If
        ' On failure the handle is closed and the function returns False.
        On Error Resume Next
        FileClose((m_FileNo))
    End Function

    Private Function openPlayFile(ByRef fwd As Boolean) As Boolean
        Dim fname As String

        Dim w As AnimationData2

        w.Initialize()

        fname = g_TempFolder & ANIMATIONFILE
        ' With no working file the function returns False without opening anything.
        If Dir(fname) = "" Then
            Exit Function
        End If

        m_FileNo = CShort(FreeFile())
        FileOpen((m_FileNo), fname, OpenMode.Random, , , Len(w))

        FileClose((m_FileNo))
        FileOpen((m_FileNo), fname, OpenMode.Random, , , Len(w))

        ' An empty file is treated as a failure and closed.
        If LOF((m_FileNo)) = 0 Then '長さ０
            GoTo openPlayError
        End If

        ' Reloads record 1 and seeks to m_Clock; if the clock is at 0 or the end and play is
        ' forward, it restarts from 0.
        If Not setTimePosition(fwd, True) Then
            If fwd Then
                m_Clock = 0
            End If
            setTimePosition(fwd)
        End If

        openPlayFile = True

        Exit Function

openPlayError: 
        If Err.Number > 0 Then
            frmMsgBox.Instance.Disp(Err.Description, MsgBoxStyle.Critical, "", False)
            Err.Clear()
        End If
        On Error Resume Next
        FileClose((m_FileNo))
    End Function

	Private Function setTimePosition(ByRef fwd As Boolean, Optional ByRef rst As Boolean = False) As Boolean
		Dim i As Short
		Dim j As Short
        ' Record numbers (from 1) of m_PlayData(0) and (1); kept between calls so each seek moves
        ' step by step from the last position.
        Static Filecnt(1) As Integer
        Dim fcmax As Integer
		Dim w As Single
		
		setTimePosition = False
		
		If rst Then
			' rst loads record 1 into both elements, which makes both clocks equal.
			Filecnt(0) = 1 : Filecnt(1) = 1
            FileGet((m_FileNo), m_PlayData(0), (Filecnt(0)))
            m_PlayData(1) = m_PlayData(0)
		End If
		
		' Clock before element 0: step back one record at a time, shifting element 0 into 1, until
		' element 0 is before the clock or record 1 is reached.
		If m_Clock < m_PlayData(0).clock Then
			'時刻が前の時前進
			Do 
				m_PlayData(1) = m_PlayData(0) : Filecnt(1) = Filecnt(0)
				If (Filecnt(0) - 1) < 1 Then
					Exit Do
				Else
					Filecnt(0) = Filecnt(0) - 1
					FileGet((m_FileNo), m_PlayData(0), (Filecnt(0)))
				End If
			Loop Until m_PlayData(0).clock < m_Clock
		Else
			' Clock after element 1: step forward, shifting element 1 into 0, until element 1 is
			' at or after the clock or the last record is reached.
			If m_PlayData(1).clock < m_Clock Then
				'時刻が後の時は後退
				fcmax = CInt(LOF(m_FileNo) \ Len(m_PlayData(0)))
				Do 
					m_PlayData(0) = m_PlayData(1)
					Filecnt(0) = Filecnt(1)
					If Filecnt(1) + 1 > fcmax Then
						Exit Do
					Else
						Filecnt(1) = Filecnt(1) + 1
                        FileGet((m_FileNo), m_PlayData(1), (Filecnt(1)))
						If m_PlayData(1).clock < m_Clock Then
							
						Else
							Exit Do
						End If
					End If
				Loop 
			End If
		End If
		
		' Equal clocks happen after a reset or at either end of the file, so element 0 is used as
		' is.
		If m_PlayData(0).clock = m_PlayData(1).clock Then
			For i = 0 To 3
				For j = 0 To 8
					g_RobotPosition(i, j) = m_PlayData(0).robot(i, j) / 100
				Next j
			Next i
			
			For i = 0 To 3
				For j = 0 To 5
					g_PositionerPosition(i, j) = m_PlayData(0).posi(i, j) / 100
				Next j
			Next i
			
			For i = 0 To 14
				g_DevicePosition(i) = m_PlayData(0).dev(i) / 100
			Next i
		Else
			' Hold ends at element 0's clock plus stime. With clocks 1000 and 2000 and stime 400,
			' m_Clock 1200 holds, and 1700 gives w = 300/600 = 0.5, halfway between the records.
			fcmax = m_PlayData(0).clock + m_PlayData(0).stime
			If m_Clock <= fcmax Then
				'stimeまでは静止
				For i = 0 To 3
					For j = 0 To 8
						g_RobotPosition(i, j) = m_PlayData(0).robot(i, j) / 100
					Next j
				Next i
				
				For i = 0 To 3
					For j = 0 To 5
						g_PositionerPosition(i, j) = m_PlayData(0).posi(i, j) / 100
					Next j
				Next i
				
				For i = 0 To 14
					g_DevicePosition(i) = m_PlayData(0).dev(i) / 100
				Next i
                ' With skip-still (menu item 9) on, the clock jumps past the hold: to its end
                ' going forward, to its start going backward.
                If _mnSubPlay_9.Checked Then
                    '静止スキッブ
                    If fwd Then
                        m_Clock = fcmax
                    Else
                        m_Clock = m_PlayData(0).clock
                    End If
                End If
			Else
				w = (m_Clock - fcmax) / (m_PlayData(1).clock - fcmax)
				'stimeの後は補間
				For i = 0 To 3
					For j = 0 To 8
						g_RobotPosition(i, j) = (m_PlayData(1).robot(i, j) - m_PlayData(0).robot(i, j)) * w / 100
						g_RobotPosition(i, j) = g_RobotPosition(i, j) + m_PlayData(0).robot(i, j) / 100
					Next j
				Next i
				
				For i = 0 To 3
					For j = 0 To 5
						g_PositionerPosition(i, j) = (m_PlayData(1).posi(i, j) - m_PlayData(0).posi(i, j)) * w / 100
						g_PositionerPosition(i, j) = g_PositionerPosition(i, j) + m_PlayData(0).posi(i, j) / 100
					Next j
				Next i
				
				For i = 0 To 14
					g_DevicePosition(i) = (m_PlayData(1).dev(i) - m_PlayData(0).dev(i)) * w / 100
					g_DevicePosition(i) = g_DevicePosition(i) + m_PlayData(0).dev(i) / 100
				Next i
				
			End If
		End If
		
		'--
		For i = 0 To 3
			' Arc and search states are not interpolated; they come from element 0.
			g_CaptureInfo.arcon(i) = (m_PlayData(0).arcon(i) <> 0)
			g_CaptureInfo.searchon(i) = (m_PlayData(0).searchon(i) <> 0)
		Next i
		
		' Returns True only for a clock strictly between 0 and m_RecTime; LoadData treats False as
		' end of playback.
		If m_Clock <= 0 Then
			'最小
			m_Clock = 0
		Else
			If m_Clock >= m_RecTime Then
				'最大
				m_Clock = m_RecTime
			Else
				setTimePosition = True
			End If
		End If
		
		Call dispStatus(m_PlayData(0).ejobstep(g_CommRobot, 0), m_PlayData(0).ejobstep(g_CommRobot, 1), m_Clock)
		Call setSlider(m_Clock)
	End Function
	
	Private Function closeRecFile() As Boolean
        On Error GoTo closeError

		' Writes the pending record and the final-time record before the length check and close.
		Call SaveData(0, True)
        ' A zero-length file means nothing was recorded, so play stays disabled.
        If LOF((m_FileNo)) = 0 Then
            '長さ０
            FileClose((m_FileNo))
            m_bFileExist = False
        Else
            FileClose((m_FileNo))
            ' Sets the slider range to the recorded length and puts the thumb at its end.
            Call setSlider(m_RecTime, True)
            Call setSlider(m_RecTime)
            m_bFileExist = True
        End If
		If g_JobNo(g_CommRobot) = 9999 Then g_StepNo(g_CommRobot) = g_StepNo(g_CommRobot) + 1
		
		closeRecFile = True
		Exit Function
		
closeError: 
        If Err.Number > 0 Then
            frmMsgBox.Instance.Disp(Err.Description, MsgBoxStyle.Critical, "", False)
            Err.Clear()
        End If
    End Function

    Private Function closePlayFile() As Boolean
        On Error GoTo closeError

        FileClose((m_FileNo))
        closePlayFile = True
        Exit Function

closeError: 
        If Err.Number > 0 Then
            frmMsgBox.Instance.Disp(Err.Description, MsgBoxStyle.Critical, "", False)
            Err.Clear()
        End If
    End Function

    Private Function getPlaySpeed(ByRef wait As Boolean) As Single
        Static ss As String
		Dim sf As String
		
        ' wait gives speed 0 and shows HOLD; otherwise speed items 1 to 5 give 0.2, 2, 3, 5 and
        ' 10, and anything else gives 1.
        If wait Then
            getPlaySpeed = 0
            sf = "HOLD"
        Else
            getPlaySpeed = 1
            If _mnSubPlay_1.Checked Then
                getPlaySpeed = 0.2
            ElseIf _mnSubPlay_2.Checked Then 
                getPlaySpeed = 2
            ElseIf _mnSubPlay_3.Checked Then 
                getPlaySpeed = 3
            ElseIf _mnSubPlay_4.Checked Then 
                getPlaySpeed = 5
            ElseIf _mnSubPlay_5.Checked Then 
                getPlaySpeed = 10
            End If
            sf = CStr(getPlaySpeed) & "x"
        End If
        ' The static last text keeps the status bar from being rewritten every tick.
        If Not ss = sf Then
            stbCapture.Items(1).Text = sf : ss = sf
        End If
    End Function
	
	Private Sub dispStatus(ByRef JobNo As Short, ByRef stepNo As Short, ByRef clock As Integer, Optional ByRef rst As Boolean = False)
		Static cls_Renamed As Integer
		Dim ss As String
		
		If Not rst Then
			' Without rst, the status is redrawn only when the whole second changes.
			If (clock \ 1000) = cls_Renamed Then Exit Sub
		End If
		cls_Renamed = clock \ 1000
		'ジョブ番号-ステップ番号
		With stbCapture
			' JobNo 12 and stepNo 3 show as 0012 - 0003.
			ss = String.Format("{0:#0000}", JobNo) & " - " & String.Format("{0:#0000}", stepNo)
			.Items(0).Text = ss
			' Clock 3,725,000 ms is 3725 seconds, shown as 01:02:05.
			ss = String.Format("{0:00}:", cls_Renamed \ 3600) & String.Format("{0:00}:", (cls_Renamed Mod 3600) \ 60) & String.Format("{0:00}", cls_Renamed Mod 60)
			.Items(2).Text = ss
		End With
		
	End Sub
	
	Private Sub setSlider(ByRef clock As Integer, Optional ByRef rst As Boolean = False)
		Static rtime As Integer
		Static sv As Integer
		Dim i As Integer
		
		If rst Then
			' rst sets the range in ms; the new-recording menu item passes 1.
			rtime = clock : sv = 0
			sldCapture.Value = 0
		Else
			If clock > rtime Then
				' A clock past the range doubles it once: range 300,000 with clock 310,000 becomes
				' 600,000, giving 51.
				rtime = 2 * rtime
			End If
			i = CInt(CLng(clock) * 100 \ rtime)
			' The slider is set only when the whole percentage changes, capped at 100.
			If i = sv Then Exit Sub
			If i > 100 Then i = 100
			sv = i
			sldCapture.Value = i
		End If
	End Sub
	
	Private Sub setJobList(ByRef idx As Short, ByRef JobNo As Short, ByRef stepNo As Short, ByRef clock As Integer, Optional ByRef rst As Boolean = False)
		Static sss As Short
		Dim larry As Integer
		Dim ss As String
		If rst Then
            CType(Me.Controls.Item("fralist").Controls.Item("_lstJob_" & idx.ToString()), System.Windows.Forms.ListBox).Items.Clear()
			' Reset clears the list and leaves a one-element array whose index 0 is the
			' placeholder used by row index + 1.
			If idx = 0 Then
				sss = 0
				ReDim m_ExcJobTime(0)
			Else
				ReDim m_CldJobTime(0)
			End If
		Else
			' Rows with job or step 0 are skipped, so the empty start of a recording adds nothing.
			If JobNo > 0 And stepNo > 0 Then
                ss = JobNo.ToString("#0000") & " - " & stepNo.ToString("#0000")
                If idx = 0 Then
                    Me._lstJob_0.Items.Add(ss)
                    sss = JobNo
                    larry = UBound(m_ExcJobTime, 1) + 1
                    ReDim Preserve m_ExcJobTime(larry)
                    m_ExcJobTime(larry) = clock
                Else
                    '呼び出しはジョブ番号のみ
                    If idx = 2 Then ss = ss & " *"
                    Me._lstJob_1.Items.Add(ss)
                    larry = UBound(m_CldJobTime, 1) + 1
                    ' The time array grows with the list so row n pairs with time index n + 1.
                    ReDim Preserve m_CldJobTime(larry)
                    m_CldJobTime(larry) = clock
                End If
            End If
        End If
    End Sub

    Private Sub frmCapture_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' The first paint lets the Resize handler start laying out the form.
        g_DispCtrl.m_Capture = True
    End Sub

    Private Sub GroupBox_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles fraCtrl.Paint, fraList.Paint
        Dim rect As Rectangle

        ' sender is late-bound under Option Strict Off, so this works for both frames.
        rect = sender.ClientRectangle
        ' Draws a flat 3D border around each frame's client area.
        ControlPaint.DrawBorder3D(e.Graphics, rect, Border3DStyle.Flat, Border3DSide.Middle)

    End Sub

    Private Sub sldCapture_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles sldCapture.MouseMove
        'マウスドラッグで値変化中に値表示
        If m_bSliderShowValue = True Then
            ' Refreshes the tooltip while dragging; the Scroll handler moves the clock in the
            ' meantime.
            ToolTip1.SetToolTip(sldCapture, sldCapture.Value.ToString)
        End If
    End Sub

    Private Sub sldCapture_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles sldCapture.MouseDown
        '値表示ON
        m_bSliderShowValue = True
        'マウスクリック時に現在の値を表示
        ToolTip1.SetToolTip(sldCapture, sldCapture.Value.ToString)
    End Sub

    Private Sub sldCapture_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles sldCapture.MouseUp
        '値表示OFF
        m_bSliderShowValue = False
        ' An empty tooltip hides the value once the button is released.
        ToolTip1.SetToolTip(sldCapture, "")
    End Sub

    Private Sub _lstJob_0_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _lstJob_0.SelectedIndexChanged

    End Sub

    Private Sub _lstJob_1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _lstJob_1.SelectedIndexChanged

    End Sub

    Private Sub mnFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnFile.Click

    End Sub

    Private Sub _mnSubFile_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _mnSubFile_0.Click

    End Sub

    Private Sub _mnSubDisplay_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _mnSubDisplay_0.Click

    End Sub

    Private Sub _mnSubPlay_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _mnSubPlay_0.Click

    End Sub
End Class
