<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEmulator
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEmulator))
        Me.ButtonStart = New System.Windows.Forms.Button()
        Me._chk_R1 = New System.Windows.Forms.CheckBox()
        Me._chk_R2 = New System.Windows.Forms.CheckBox()
        Me._chk_R3 = New System.Windows.Forms.CheckBox()
        Me._chk_R4 = New System.Windows.Forms.CheckBox()
        Me.ButtonStop = New System.Windows.Forms.Button()
        Me.GroupBoxSpeed = New System.Windows.Forms.GroupBox()
        Me.ComboBoxSpeed = New System.Windows.Forms.ComboBox()
        Me.LabelSpeed = New System.Windows.Forms.Label()
        Me.GroupBoxCycleTime = New System.Windows.Forms.GroupBox()
        Me.ButtonSaveFile = New System.Windows.Forms.Button()
        Me.LabelStatus = New System.Windows.Forms.Label()
        Me.LabelTotalTime = New System.Windows.Forms.Label()
        Me.GroupBoxSkip = New System.Windows.Forms.GroupBox()
        Me.CheckBoxArcSens = New System.Windows.Forms.CheckBox()
        Me.CheckBoxWireExtAdj = New System.Windows.Forms.CheckBox()
        Me.CheckBoxSyncRobo = New System.Windows.Forms.CheckBox()
        Me.CheckBoxIfMoveSp = New System.Windows.Forms.CheckBox()
        Me.CheckBoxStopJob = New System.Windows.Forms.CheckBox()
        Me.CheckBoxSearch = New System.Windows.Forms.CheckBox()
        Me.CheckBoxSrchSft = New System.Windows.Forms.CheckBox()
        Me.CheckBoxSyncPosi = New System.Windows.Forms.CheckBox()
        Me.CheckBoxWaitDI = New System.Windows.Forms.CheckBox()
        Me.CheckBoxJobJump = New System.Windows.Forms.CheckBox()
        Me.CheckBoxJump = New System.Windows.Forms.CheckBox()
        Me.CheckBoxIfMove = New System.Windows.Forms.CheckBox()
        Me.ButtonInstantCalc = New System.Windows.Forms.Button()
        Me.EmulatorTime4 = New Bridavel.EmulatorTime()
        Me.EmulatorTime3 = New Bridavel.EmulatorTime()
        Me.EmulatorTime2 = New Bridavel.EmulatorTime()
        Me.EmulatorTime1 = New Bridavel.EmulatorTime()
        Me.GroupBoxSpeed.SuspendLayout()
        Me.GroupBoxCycleTime.SuspendLayout()
        Me.GroupBoxSkip.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonStart
        '
        Me.ButtonStart.Location = New System.Drawing.Point(133, 36)
        Me.ButtonStart.Name = "ButtonStart"
        Me.ButtonStart.Size = New System.Drawing.Size(65, 23)
        Me.ButtonStart.TabIndex = 0
        Me.ButtonStart.Text = "起動"
        Me.ButtonStart.UseVisualStyleBackColor = True
        '
        '_chk_R1
        '
        Me._chk_R1.AutoSize = True
        Me._chk_R1.Location = New System.Drawing.Point(12, 12)
        Me._chk_R1.Name = "_chk_R1"
        Me._chk_R1.Size = New System.Drawing.Size(38, 16)
        Me._chk_R1.TabIndex = 1
        Me._chk_R1.Text = "R1"
        Me._chk_R1.UseVisualStyleBackColor = True
        '
        '_chk_R2
        '
        Me._chk_R2.AutoSize = True
        Me._chk_R2.Location = New System.Drawing.Point(56, 12)
        Me._chk_R2.Name = "_chk_R2"
        Me._chk_R2.Size = New System.Drawing.Size(38, 16)
        Me._chk_R2.TabIndex = 1
        Me._chk_R2.Text = "R2"
        Me._chk_R2.UseVisualStyleBackColor = True
        '
        '_chk_R3
        '
        Me._chk_R3.AutoSize = True
        Me._chk_R3.Location = New System.Drawing.Point(100, 12)
        Me._chk_R3.Name = "_chk_R3"
        Me._chk_R3.Size = New System.Drawing.Size(38, 16)
        Me._chk_R3.TabIndex = 1
        Me._chk_R3.Text = "R3"
        Me._chk_R3.UseVisualStyleBackColor = True
        '
        '_chk_R4
        '
        Me._chk_R4.AutoSize = True
        Me._chk_R4.Location = New System.Drawing.Point(144, 12)
        Me._chk_R4.Name = "_chk_R4"
        Me._chk_R4.Size = New System.Drawing.Size(38, 16)
        Me._chk_R4.TabIndex = 1
        Me._chk_R4.Text = "R4"
        Me._chk_R4.UseVisualStyleBackColor = True
        '
        'ButtonStop
        '
        Me.ButtonStop.Enabled = False
        Me.ButtonStop.Location = New System.Drawing.Point(207, 36)
        Me.ButtonStop.Name = "ButtonStop"
        Me.ButtonStop.Size = New System.Drawing.Size(65, 23)
        Me.ButtonStop.TabIndex = 3
        Me.ButtonStop.Text = "終了"
        Me.ButtonStop.UseVisualStyleBackColor = True
        '
        'GroupBoxSpeed
        '
        Me.GroupBoxSpeed.Controls.Add(Me.ComboBoxSpeed)
        Me.GroupBoxSpeed.Controls.Add(Me.LabelSpeed)
        Me.GroupBoxSpeed.Location = New System.Drawing.Point(7, 65)
        Me.GroupBoxSpeed.Name = "GroupBoxSpeed"
        Me.GroupBoxSpeed.Size = New System.Drawing.Size(270, 69)
        Me.GroupBoxSpeed.TabIndex = 4
        Me.GroupBoxSpeed.TabStop = False
        Me.GroupBoxSpeed.Text = "早送り"
        '
        'ComboBoxSpeed
        '
        Me.ComboBoxSpeed.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxSpeed.FormattingEnabled = True
        Me.ComboBoxSpeed.Items.AddRange(New Object() {"高速", "低速"})
        Me.ComboBoxSpeed.Location = New System.Drawing.Point(127, 29)
        Me.ComboBoxSpeed.MaxDropDownItems = 2
        Me.ComboBoxSpeed.Name = "ComboBoxSpeed"
        Me.ComboBoxSpeed.Size = New System.Drawing.Size(121, 20)
        Me.ComboBoxSpeed.TabIndex = 12
        '
        'LabelSpeed
        '
        Me.LabelSpeed.Location = New System.Drawing.Point(21, 32)
        Me.LabelSpeed.Name = "LabelSpeed"
        Me.LabelSpeed.Size = New System.Drawing.Size(100, 12)
        Me.LabelSpeed.TabIndex = 1
        Me.LabelSpeed.Text = "再生速度"
        Me.LabelSpeed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBoxCycleTime
        '
        Me.GroupBoxCycleTime.Controls.Add(Me.ButtonInstantCalc)
        Me.GroupBoxCycleTime.Controls.Add(Me.EmulatorTime4)
        Me.GroupBoxCycleTime.Controls.Add(Me.EmulatorTime3)
        Me.GroupBoxCycleTime.Controls.Add(Me.EmulatorTime2)
        Me.GroupBoxCycleTime.Controls.Add(Me.EmulatorTime1)
        Me.GroupBoxCycleTime.Controls.Add(Me.ButtonSaveFile)
        Me.GroupBoxCycleTime.Controls.Add(Me.LabelStatus)
        Me.GroupBoxCycleTime.Controls.Add(Me.LabelTotalTime)
        Me.GroupBoxCycleTime.Location = New System.Drawing.Point(7, 139)
        Me.GroupBoxCycleTime.Name = "GroupBoxCycleTime"
        Me.GroupBoxCycleTime.Size = New System.Drawing.Size(270, 162)
        Me.GroupBoxCycleTime.TabIndex = 3
        Me.GroupBoxCycleTime.TabStop = False
        Me.GroupBoxCycleTime.Text = "サイクルタイム"
        '
        'ButtonSaveFile
        '
        Me.ButtonSaveFile.Location = New System.Drawing.Point(89, 131)
        Me.ButtonSaveFile.Name = "ButtonSaveFile"
        Me.ButtonSaveFile.Size = New System.Drawing.Size(83, 23)
        Me.ButtonSaveFile.TabIndex = 18
        Me.ButtonSaveFile.Text = "ファイル出力"
        Me.ButtonSaveFile.UseVisualStyleBackColor = True
        '
        'LabelStatus
        '
        Me.LabelStatus.AutoSize = True
        Me.LabelStatus.Location = New System.Drawing.Point(135, 26)
        Me.LabelStatus.Name = "LabelStatus"
        Me.LabelStatus.Size = New System.Drawing.Size(29, 12)
        Me.LabelStatus.TabIndex = 1
        Me.LabelStatus.Text = "状態"
        '
        'LabelTotalTime
        '
        Me.LabelTotalTime.Location = New System.Drawing.Point(27, 26)
        Me.LabelTotalTime.Name = "LabelTotalTime"
        Me.LabelTotalTime.Size = New System.Drawing.Size(100, 12)
        Me.LabelTotalTime.TabIndex = 0
        Me.LabelTotalTime.Text = "積算時間"
        Me.LabelTotalTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBoxSkip
        '
        Me.GroupBoxSkip.Controls.Add(Me.CheckBoxArcSens)
        Me.GroupBoxSkip.Controls.Add(Me.CheckBoxWireExtAdj)
        Me.GroupBoxSkip.Controls.Add(Me.CheckBoxSyncRobo)
        Me.GroupBoxSkip.Controls.Add(Me.CheckBoxIfMoveSp)
        Me.GroupBoxSkip.Controls.Add(Me.CheckBoxStopJob)
        Me.GroupBoxSkip.Controls.Add(Me.CheckBoxSearch)
        Me.GroupBoxSkip.Controls.Add(Me.CheckBoxSrchSft)
        Me.GroupBoxSkip.Controls.Add(Me.CheckBoxSyncPosi)
        Me.GroupBoxSkip.Controls.Add(Me.CheckBoxWaitDI)
        Me.GroupBoxSkip.Controls.Add(Me.CheckBoxJobJump)
        Me.GroupBoxSkip.Controls.Add(Me.CheckBoxJump)
        Me.GroupBoxSkip.Controls.Add(Me.CheckBoxIfMove)
        Me.GroupBoxSkip.Location = New System.Drawing.Point(7, 306)
        Me.GroupBoxSkip.Name = "GroupBoxSkip"
        Me.GroupBoxSkip.Size = New System.Drawing.Size(270, 281)
        Me.GroupBoxSkip.TabIndex = 5
        Me.GroupBoxSkip.TabStop = False
        Me.GroupBoxSkip.Text = "スキップ設定"
        '
        'CheckBoxArcSens
        '
        Me.CheckBoxArcSens.AutoSize = True
        Me.CheckBoxArcSens.Location = New System.Drawing.Point(12, 261)
        Me.CheckBoxArcSens.Name = "CheckBoxArcSens"
        Me.CheckBoxArcSens.Size = New System.Drawing.Size(53, 16)
        Me.CheckBoxArcSens.TabIndex = 11
        Me.CheckBoxArcSens.Text = "センサ"
        Me.CheckBoxArcSens.UseVisualStyleBackColor = True
        '
        'CheckBoxWireExtAdj
        '
        Me.CheckBoxWireExtAdj.AutoSize = True
        Me.CheckBoxWireExtAdj.Location = New System.Drawing.Point(12, 239)
        Me.CheckBoxWireExtAdj.Name = "CheckBoxWireExtAdj"
        Me.CheckBoxWireExtAdj.Size = New System.Drawing.Size(76, 16)
        Me.CheckBoxWireExtAdj.TabIndex = 10
        Me.CheckBoxWireExtAdj.Text = "ワイヤ調整"
        Me.CheckBoxWireExtAdj.UseVisualStyleBackColor = True
        '
        'CheckBoxSyncRobo
        '
        Me.CheckBoxSyncRobo.AutoSize = True
        Me.CheckBoxSyncRobo.Location = New System.Drawing.Point(12, 218)
        Me.CheckBoxSyncRobo.Name = "CheckBoxSyncRobo"
        Me.CheckBoxSyncRobo.Size = New System.Drawing.Size(60, 16)
        Me.CheckBoxSyncRobo.TabIndex = 9
        Me.CheckBoxSyncRobo.Text = "シンクロ"
        Me.CheckBoxSyncRobo.UseVisualStyleBackColor = True
        '
        'CheckBoxIfMoveSp
        '
        Me.CheckBoxIfMoveSp.AutoSize = True
        Me.CheckBoxIfMoveSp.Location = New System.Drawing.Point(12, 196)
        Me.CheckBoxIfMoveSp.Name = "CheckBoxIfMoveSp"
        Me.CheckBoxIfMoveSp.Size = New System.Drawing.Size(77, 16)
        Me.CheckBoxIfMoveSp.TabIndex = 8
        Me.CheckBoxIfMoveSp.Text = "イフ直線＊"
        Me.CheckBoxIfMoveSp.UseVisualStyleBackColor = True
        '
        'CheckBoxStopJob
        '
        Me.CheckBoxStopJob.AutoSize = True
        Me.CheckBoxStopJob.Location = New System.Drawing.Point(12, 174)
        Me.CheckBoxStopJob.Name = "CheckBoxStopJob"
        Me.CheckBoxStopJob.Size = New System.Drawing.Size(48, 16)
        Me.CheckBoxStopJob.TabIndex = 7
        Me.CheckBoxStopJob.Text = "停止"
        Me.CheckBoxStopJob.UseVisualStyleBackColor = True
        '
        'CheckBoxSearch
        '
        Me.CheckBoxSearch.AutoSize = True
        Me.CheckBoxSearch.Location = New System.Drawing.Point(12, 152)
        Me.CheckBoxSearch.Name = "CheckBoxSearch"
        Me.CheckBoxSearch.Size = New System.Drawing.Size(53, 16)
        Me.CheckBoxSearch.TabIndex = 6
        Me.CheckBoxSearch.Text = "サーチ"
        Me.CheckBoxSearch.UseVisualStyleBackColor = True
        '
        'CheckBoxSrchSft
        '
        Me.CheckBoxSrchSft.AutoSize = True
        Me.CheckBoxSrchSft.Location = New System.Drawing.Point(12, 130)
        Me.CheckBoxSrchSft.Name = "CheckBoxSrchSft"
        Me.CheckBoxSrchSft.Size = New System.Drawing.Size(79, 16)
        Me.CheckBoxSrchSft.TabIndex = 5
        Me.CheckBoxSrchSft.Text = "サーチシフト"
        Me.CheckBoxSrchSft.UseVisualStyleBackColor = True
        '
        'CheckBoxSyncPosi
        '
        Me.CheckBoxSyncPosi.AutoSize = True
        Me.CheckBoxSyncPosi.Location = New System.Drawing.Point(12, 108)
        Me.CheckBoxSyncPosi.Name = "CheckBoxSyncPosi"
        Me.CheckBoxSyncPosi.Size = New System.Drawing.Size(94, 16)
        Me.CheckBoxSyncPosi.TabIndex = 4
        Me.CheckBoxSyncPosi.Text = "ポジショナ同期"
        Me.CheckBoxSyncPosi.UseVisualStyleBackColor = True
        '
        'CheckBoxWaitDI
        '
        Me.CheckBoxWaitDI.AutoSize = True
        Me.CheckBoxWaitDI.Location = New System.Drawing.Point(12, 86)
        Me.CheckBoxWaitDI.Name = "CheckBoxWaitDI"
        Me.CheckBoxWaitDI.Size = New System.Drawing.Size(69, 16)
        Me.CheckBoxWaitDI.TabIndex = 3
        Me.CheckBoxWaitDI.Text = "入力待ち"
        Me.CheckBoxWaitDI.UseVisualStyleBackColor = True
        '
        'CheckBoxJobJump
        '
        Me.CheckBoxJobJump.AutoSize = True
        Me.CheckBoxJobJump.Location = New System.Drawing.Point(12, 64)
        Me.CheckBoxJobJump.Name = "CheckBoxJobJump"
        Me.CheckBoxJobJump.Size = New System.Drawing.Size(73, 16)
        Me.CheckBoxJobJump.TabIndex = 2
        Me.CheckBoxJobJump.Text = "ジョブ分岐"
        Me.CheckBoxJobJump.UseVisualStyleBackColor = True
        '
        'CheckBoxJump
        '
        Me.CheckBoxJump.AutoSize = True
        Me.CheckBoxJump.Location = New System.Drawing.Point(12, 42)
        Me.CheckBoxJump.Name = "CheckBoxJump"
        Me.CheckBoxJump.Size = New System.Drawing.Size(48, 16)
        Me.CheckBoxJump.TabIndex = 1
        Me.CheckBoxJump.Text = "分岐"
        Me.CheckBoxJump.UseVisualStyleBackColor = True
        '
        'CheckBoxIfMove
        '
        Me.CheckBoxIfMove.AutoSize = True
        Me.CheckBoxIfMove.Location = New System.Drawing.Point(12, 18)
        Me.CheckBoxIfMove.Name = "CheckBoxIfMove"
        Me.CheckBoxIfMove.Size = New System.Drawing.Size(65, 16)
        Me.CheckBoxIfMove.TabIndex = 0
        Me.CheckBoxIfMove.Text = "イフ直線"
        Me.CheckBoxIfMove.UseVisualStyleBackColor = True
        '
        'ButtonInstantCalc
        '
        Me.ButtonInstantCalc.Enabled = False
        Me.ButtonInstantCalc.Location = New System.Drawing.Point(177, 131)
        Me.ButtonInstantCalc.Name = "ButtonInstantCalc"
        Me.ButtonInstantCalc.Size = New System.Drawing.Size(83, 23)
        Me.ButtonInstantCalc.TabIndex = 23
        Me.ButtonInstantCalc.Text = "即時算出"
        Me.ButtonInstantCalc.UseVisualStyleBackColor = True
        '
        'EmulatorTime4
        '
        Me.EmulatorTime4.Location = New System.Drawing.Point(10, 107)
        Me.EmulatorTime4.Name = "EmulatorTime4"
        Me.EmulatorTime4.RobotNo = 4
        Me.EmulatorTime4.Size = New System.Drawing.Size(250, 20)
        Me.EmulatorTime4.Status = "工程間一時停止"
        Me.EmulatorTime4.StatusColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.EmulatorTime4.TabIndex = 22
        Me.EmulatorTime4.TotalTime = CType(0UL, ULong)
        '
        'EmulatorTime3
        '
        Me.EmulatorTime3.Location = New System.Drawing.Point(10, 86)
        Me.EmulatorTime3.Name = "EmulatorTime3"
        Me.EmulatorTime3.RobotNo = 3
        Me.EmulatorTime3.Size = New System.Drawing.Size(250, 20)
        Me.EmulatorTime3.Status = "工程間一時停止"
        Me.EmulatorTime3.StatusColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.EmulatorTime3.TabIndex = 21
        Me.EmulatorTime3.TotalTime = CType(0UL, ULong)
        '
        'EmulatorTime2
        '
        Me.EmulatorTime2.Location = New System.Drawing.Point(10, 65)
        Me.EmulatorTime2.Name = "EmulatorTime2"
        Me.EmulatorTime2.RobotNo = 2
        Me.EmulatorTime2.Size = New System.Drawing.Size(250, 20)
        Me.EmulatorTime2.Status = "工程間一時停止"
        Me.EmulatorTime2.StatusColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.EmulatorTime2.TabIndex = 20
        Me.EmulatorTime2.TotalTime = CType(0UL, ULong)
        '
        'EmulatorTime1
        '
        Me.EmulatorTime1.Location = New System.Drawing.Point(10, 44)
        Me.EmulatorTime1.Name = "EmulatorTime1"
        Me.EmulatorTime1.RobotNo = 1
        Me.EmulatorTime1.Size = New System.Drawing.Size(250, 20)
        Me.EmulatorTime1.Status = "工程間一時停止"
        Me.EmulatorTime1.StatusColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(45, Byte), Integer))
        Me.EmulatorTime1.TabIndex = 19
        Me.EmulatorTime1.TotalTime = CType(0UL, ULong)
        Me.EmulatorTime1.UseWaitCursor = True
        '
        'frmEmulator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 592)
        Me.Controls.Add(Me.GroupBoxSkip)
        Me.Controls.Add(Me.GroupBoxCycleTime)
        Me.Controls.Add(Me.GroupBoxSpeed)
        Me.Controls.Add(Me.ButtonStop)
        Me.Controls.Add(Me._chk_R4)
        Me.Controls.Add(Me._chk_R3)
        Me.Controls.Add(Me._chk_R2)
        Me.Controls.Add(Me._chk_R1)
        Me.Controls.Add(Me.ButtonStart)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmEmulator"
        Me.Text = "Emulator"
        Me.GroupBoxSpeed.ResumeLayout(False)
        Me.GroupBoxCycleTime.ResumeLayout(False)
        Me.GroupBoxCycleTime.PerformLayout()
        Me.GroupBoxSkip.ResumeLayout(False)
        Me.GroupBoxSkip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonStart As Button
    Friend WithEvents _chk_R1 As CheckBox
    Friend WithEvents _chk_R2 As CheckBox
    Friend WithEvents _chk_R3 As CheckBox
    Friend WithEvents _chk_R4 As CheckBox
    Friend WithEvents ButtonStop As Button
    Friend WithEvents GroupBoxSpeed As GroupBox
    Friend WithEvents LabelSpeed As Label
    Friend WithEvents GroupBoxCycleTime As GroupBox
    Friend WithEvents GroupBoxSkip As GroupBox
    Friend WithEvents CheckBoxArcSens As CheckBox
    Friend WithEvents CheckBoxWireExtAdj As CheckBox
    Friend WithEvents CheckBoxSyncRobo As CheckBox
    Friend WithEvents CheckBoxIfMoveSp As CheckBox
    Friend WithEvents CheckBoxStopJob As CheckBox
    Friend WithEvents CheckBoxSearch As CheckBox
    Friend WithEvents CheckBoxSrchSft As CheckBox
    Friend WithEvents CheckBoxSyncPosi As CheckBox
    Friend WithEvents CheckBoxWaitDI As CheckBox
    Friend WithEvents CheckBoxJobJump As CheckBox
    Friend WithEvents CheckBoxJump As CheckBox
    Friend WithEvents CheckBoxIfMove As CheckBox
    Friend WithEvents LabelStatus As Label
    Friend WithEvents LabelTotalTime As Label
    Friend WithEvents ComboBoxSpeed As ComboBox
    Friend WithEvents ButtonSaveFile As Button
    Friend WithEvents EmulatorTime4 As EmulatorTime
    Friend WithEvents EmulatorTime3 As EmulatorTime
    Friend WithEvents EmulatorTime2 As EmulatorTime
    Friend WithEvents EmulatorTime1 As EmulatorTime
    Friend WithEvents ButtonInstantCalc As Button
End Class
