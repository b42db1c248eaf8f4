Partial Friend Class frmSetting
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSetting))
        Me._cboBit2_6.Items.AddRange(New Object() {resources.GetString("_cboBit2_6.Items"), resources.GetString("_cboBit2_6.Items1"), resources.GetString("_cboBit2_6.Items2"), resources.GetString("_cboBit2_6.Items3"), resources.GetString("_cboBit2_6.Items4"), resources.GetString("_cboBit2_6.Items5"), resources.GetString("_cboBit2_6.Items6"), resources.GetString("_cboBit2_6.Items7"), resources.GetString("_cboBit2_6.Items8"), resources.GetString("_cboBit2_6.Items9"), resources.GetString("_cboBit2_6.Items10"), resources.GetString("_cboBit2_6.Items11"), resources.GetString("_cboBit2_6.Items12"), resources.GetString("_cboBit2_6.Items13"), resources.GetString("_cboBit2_6.Items14"), resources.GetString("_cboBit2_6.Items15")})
        resources.ApplyResources(Me._cboBit2_6, "_cboBit2_6")
        Me._cboBit2_6.Name = "_cboBit2_6"
        Me._cboBit2_5.BackColor = System.Drawing.SystemColors.Window
        Me._cboBit2_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboBit2_5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboBit2_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboBit2_5.Items.AddRange(New Object() {resources.GetString("_cboBit2_5.Items"), resources.GetString("_cboBit2_5.Items1"), resources.GetString("_cboBit2_5.Items2"), resources.GetString("_cboBit2_5.Items3"), resources.GetString("_cboBit2_5.Items4"), resources.GetString("_cboBit2_5.Items5"), resources.GetString("_cboBit2_5.Items6"), resources.GetString("_cboBit2_5.Items7"), resources.GetString("_cboBit2_5.Items8"), resources.GetString("_cboBit2_5.Items9"), resources.GetString("_cboBit2_5.Items10"), resources.GetString("_cboBit2_5.Items11"), resources.GetString("_cboBit2_5.Items12"), resources.GetString("_cboBit2_5.Items13"), resources.GetString("_cboBit2_5.Items14"), resources.GetString("_cboBit2_5.Items15")})
        resources.ApplyResources(Me._cboBit2_5, "_cboBit2_5")
        Me._cboBit2_5.Name = "_cboBit2_5"
        Me._cboBit2_4.BackColor = System.Drawing.SystemColors.Window
        Me._cboBit2_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboBit2_4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboBit2_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboBit2_4.Items.AddRange(New Object() {resources.GetString("_cboBit2_4.Items"), resources.GetString("_cboBit2_4.Items1"), resources.GetString("_cboBit2_4.Items2"), resources.GetString("_cboBit2_4.Items3"), resources.GetString("_cboBit2_4.Items4"), resources.GetString("_cboBit2_4.Items5"), resources.GetString("_cboBit2_4.Items6"), resources.GetString("_cboBit2_4.Items7"), resources.GetString("_cboBit2_4.Items8"), resources.GetString("_cboBit2_4.Items9"), resources.GetString("_cboBit2_4.Items10"), resources.GetString("_cboBit2_4.Items11"), resources.GetString("_cboBit2_4.Items12"), resources.GetString("_cboBit2_4.Items13"), resources.GetString("_cboBit2_4.Items14"), resources.GetString("_cboBit2_4.Items15")})
        resources.ApplyResources(Me._cboBit2_4, "_cboBit2_4")
        Me._cboBit2_4.Name = "_cboBit2_4"
        Me._cboBit2_3.BackColor = System.Drawing.SystemColors.Window
        Me._cboBit2_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboBit2_3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboBit2_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboBit2_3.Items.AddRange(New Object() {resources.GetString("_cboBit2_3.Items"), resources.GetString("_cboBit2_3.Items1"), resources.GetString("_cboBit2_3.Items2"), resources.GetString("_cboBit2_3.Items3"), resources.GetString("_cboBit2_3.Items4"), resources.GetString("_cboBit2_3.Items5"), resources.GetString("_cboBit2_3.Items6"), resources.GetString("_cboBit2_3.Items7"), resources.GetString("_cboBit2_3.Items8"), resources.GetString("_cboBit2_3.Items9"), resources.GetString("_cboBit2_3.Items10"), resources.GetString("_cboBit2_3.Items11"), resources.GetString("_cboBit2_3.Items12"), resources.GetString("_cboBit2_3.Items13"), resources.GetString("_cboBit2_3.Items14"), resources.GetString("_cboBit2_3.Items15")})
        resources.ApplyResources(Me._cboBit2_3, "_cboBit2_3")
        Me._cboBit2_3.Name = "_cboBit2_3"
        Me._cboBit2_2.BackColor = System.Drawing.SystemColors.Window
        Me._cboBit2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboBit2_2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboBit2_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboBit2_2.Items.AddRange(New Object() {resources.GetString("_cboBit2_2.Items"), resources.GetString("_cboBit2_2.Items1"), resources.GetString("_cboBit2_2.Items2"), resources.GetString("_cboBit2_2.Items3"), resources.GetString("_cboBit2_2.Items4"), resources.GetString("_cboBit2_2.Items5"), resources.GetString("_cboBit2_2.Items6"), resources.GetString("_cboBit2_2.Items7"), resources.GetString("_cboBit2_2.Items8"), resources.GetString("_cboBit2_2.Items9"), resources.GetString("_cboBit2_2.Items10"), resources.GetString("_cboBit2_2.Items11"), resources.GetString("_cboBit2_2.Items12"), resources.GetString("_cboBit2_2.Items13"), resources.GetString("_cboBit2_2.Items14"), resources.GetString("_cboBit2_2.Items15")})
        resources.ApplyResources(Me._cboBit2_2, "_cboBit2_2")
        Me._cboBit2_2.Name = "_cboBit2_2"
        Me._cboBit2_1.BackColor = System.Drawing.SystemColors.Window
        Me._cboBit2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboBit2_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboBit2_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboBit2_1.Items.AddRange(New Object() {resources.GetString("_cboBit2_1.Items"), resources.GetString("_cboBit2_1.Items1"), resources.GetString("_cboBit2_1.Items2"), resources.GetString("_cboBit2_1.Items3"), resources.GetString("_cboBit2_1.Items4"), resources.GetString("_cboBit2_1.Items5"), resources.GetString("_cboBit2_1.Items6"), resources.GetString("_cboBit2_1.Items7"), resources.GetString("_cboBit2_1.Items8"), resources.GetString("_cboBit2_1.Items9"), resources.GetString("_cboBit2_1.Items10"), resources.GetString("_cboBit2_1.Items11"), resources.GetString("_cboBit2_1.Items12"), resources.GetString("_cboBit2_1.Items13"), resources.GetString("_cboBit2_1.Items14"), resources.GetString("_cboBit2_1.Items15")})
        resources.ApplyResources(Me._cboBit2_1, "_cboBit2_1")
        Me._cboBit2_1.Name = "_cboBit2_1"
        Me._cboBit2_0.BackColor = System.Drawing.SystemColors.Window
        Me._cboBit2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboBit2_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboBit2_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboBit2_0.Items.AddRange(New Object() {resources.GetString("_cboBit2_0.Items"), resources.GetString("_cboBit2_0.Items1"), resources.GetString("_cboBit2_0.Items2"), resources.GetString("_cboBit2_0.Items3"), resources.GetString("_cboBit2_0.Items4"), resources.GetString("_cboBit2_0.Items5"), resources.GetString("_cboBit2_0.Items6"), resources.GetString("_cboBit2_0.Items7"), resources.GetString("_cboBit2_0.Items8"), resources.GetString("_cboBit2_0.Items9"), resources.GetString("_cboBit2_0.Items10"), resources.GetString("_cboBit2_0.Items11"), resources.GetString("_cboBit2_0.Items12"), resources.GetString("_cboBit2_0.Items13"), resources.GetString("_cboBit2_0.Items14"), resources.GetString("_cboBit2_0.Items15")})
        resources.ApplyResources(Me._cboBit2_0, "_cboBit2_0")
        Me._cboBit2_0.Name = "_cboBit2_0"
        resources.ApplyResources(Me._lblBitId2_1, "_lblBitId2_1")
        Me._lblBitId2_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblBitId2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBitId2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBitId2_1.Name = "_lblBitId2_1"
        resources.ApplyResources(Me._lblBit2_29, "_lblBit2_29")
        Me._lblBit2_29.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit2_29.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit2_29.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit2_29.Name = "_lblBit2_29"
        resources.ApplyResources(Me._lblBit2_28, "_lblBit2_28")
        Me._lblBit2_28.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit2_28.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit2_28.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit2_28.Name = "_lblBit2_28"
        resources.ApplyResources(Me._lblBit2_27, "_lblBit2_27")
        Me._lblBit2_27.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit2_27.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit2_27.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit2_27.Name = "_lblBit2_27"
        resources.ApplyResources(Me._lblBit2_26, "_lblBit2_26")
        Me._lblBit2_26.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit2_26.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit2_26.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit2_26.Name = "_lblBit2_26"
        resources.ApplyResources(Me._lblBit2_25, "_lblBit2_25")
        Me._lblBit2_25.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit2_25.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit2_25.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit2_25.Name = "_lblBit2_25"
        resources.ApplyResources(Me._lblBit2_24, "_lblBit2_24")
        Me._lblBit2_24.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit2_24.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit2_24.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit2_24.Name = "_lblBit2_24"
        resources.ApplyResources(Me._lblBit2_23, "_lblBit2_23")
        Me._lblBit2_23.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit2_23.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit2_23.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit2_23.Name = "_lblBit2_23"
        resources.ApplyResources(Me._lblBit2_22, "_lblBit2_22")
        Me._lblBit2_22.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit2_22.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit2_22.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit2_22.Name = "_lblBit2_22"
        resources.ApplyResources(Me._lblBit2_21, "_lblBit2_21")
        Me._lblBit2_21.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit2_21.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit2_21.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit2_21.Name = "_lblBit2_21"
        resources.ApplyResources(Me._lblBit2_20, "_lblBit2_20")
        Me._lblBit2_20.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit2_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit2_20.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit2_20.Name = "_lblBit2_20"
        resources.ApplyResources(Me._lblBit2_19, "_lblBit2_19")
        Me._lblBit2_19.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit2_19.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit2_19.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit2_19.Name = "_lblBit2_19"
        resources.ApplyResources(Me._lblBit2_18, "_lblBit2_18")
        Me._lblBit2_18.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit2_18.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit2_18.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit2_18.Name = "_lblBit2_18"
        resources.ApplyResources(Me._lblBit2_17, "_lblBit2_17")
        Me._lblBit2_17.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit2_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit2_17.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit2_17.Name = "_lblBit2_17"
        resources.ApplyResources(Me._lblBit2_16, "_lblBit2_16")
        Me._lblBit2_16.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit2_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit2_16.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit2_16.Name = "_lblBit2_16"
        resources.ApplyResources(Me._lblBit2_15, "_lblBit2_15")
        Me._lblBit2_15.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit2_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit2_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit2_15.Name = "_lblBit2_15"
        resources.ApplyResources(Me._lblBitId2_0, "_lblBitId2_0")
        Me._lblBitId2_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblBitId2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBitId2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBitId2_0.Name = "_lblBitId2_0"
        resources.ApplyResources(Me._lblBit2_0, "_lblBit2_0")
        Me._lblBit2_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit2_0.Name = "_lblBit2_0"
        resources.ApplyResources(Me._lblBit2_1, "_lblBit2_1")
        Me._lblBit2_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit2_1.Name = "_lblBit2_1"
        resources.ApplyResources(Me._lblBit2_2, "_lblBit2_2")
        Me._lblBit2_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit2_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit2_2.Name = "_lblBit2_2"
        resources.ApplyResources(Me._lblBit2_3, "_lblBit2_3")
        Me._lblBit2_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit2_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit2_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit2_3.Name = "_lblBit2_3"
        resources.ApplyResources(Me._lblBit2_4, "_lblBit2_4")
        Me._lblBit2_4.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit2_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit2_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit2_4.Name = "_lblBit2_4"
        resources.ApplyResources(Me._lblBit2_5, "_lblBit2_5")
        Me._lblBit2_5.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit2_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit2_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit2_5.Name = "_lblBit2_5"
        resources.ApplyResources(Me._lblBit2_6, "_lblBit2_6")
        Me._lblBit2_6.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit2_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit2_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit2_6.Name = "_lblBit2_6"
        resources.ApplyResources(Me._lblBit2_7, "_lblBit2_7")
        Me._lblBit2_7.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit2_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit2_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit2_7.Name = "_lblBit2_7"
        resources.ApplyResources(Me._lblBit2_8, "_lblBit2_8")
        Me._lblBit2_8.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit2_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit2_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit2_8.Name = "_lblBit2_8"
        resources.ApplyResources(Me._lblBit2_9, "_lblBit2_9")
        Me._lblBit2_9.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit2_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit2_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit2_9.Name = "_lblBit2_9"
        resources.ApplyResources(Me._lblBit2_10, "_lblBit2_10")
        Me._lblBit2_10.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit2_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit2_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit2_10.Name = "_lblBit2_10"
        resources.ApplyResources(Me._lblBit2_11, "_lblBit2_11")
        Me._lblBit2_11.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit2_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit2_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit2_11.Name = "_lblBit2_11"
        resources.ApplyResources(Me._lblBit2_12, "_lblBit2_12")
        Me._lblBit2_12.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit2_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit2_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit2_12.Name = "_lblBit2_12"
        resources.ApplyResources(Me._lblBit2_13, "_lblBit2_13")
        Me._lblBit2_13.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit2_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit2_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit2_13.Name = "_lblBit2_13"
        resources.ApplyResources(Me._lblBit2_14, "_lblBit2_14")
        Me._lblBit2_14.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit2_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit2_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit2_14.Name = "_lblBit2_14"
        Me._cmdInit2_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._cmdInit2_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdInit2_6.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._cmdInit2_6, "_cmdInit2_6")
        Me._cmdInit2_6.Name = "_cmdInit2_6"
        Me._cmdInit2_6.UseVisualStyleBackColor = False
        Me.TabPage7.Controls.Add(Me._fraTab_6)
        resources.ApplyResources(Me.TabPage7, "TabPage7")
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.UseVisualStyleBackColor = True
        Me._fraTab_6.BackColor = System.Drawing.SystemColors.Control
        Me._fraTab_6.Controls.Add(Me.Remote_grpModeChange)
        Me._fraTab_6.Controls.Add(Me._cmdInit_7)
        Me._fraTab_6.Controls.Add(Me.Remote_grpTrajectFolder)
        Me._fraTab_6.Controls.Add(Me.Remote_grpEvacuationPosture)
        resources.ApplyResources(Me._fraTab_6, "_fraTab_6")
        Me._fraTab_6.Name = "_fraTab_6"
        Me._fraTab_6.TabStop = False
        Me.Remote_grpModeChange.Controls.Add(Me.Remote_btnDisconnectModeBack)
        Me.Remote_grpModeChange.Controls.Add(Me.Remote_lblDisconnectModeBack)
        Me.Remote_grpModeChange.Controls.Add(Me.Remote_chkRemoteMode)
        resources.ApplyResources(Me.Remote_grpModeChange, "Remote_grpModeChange")
        Me.Remote_grpModeChange.Name = "Remote_grpModeChange"
        Me.Remote_grpModeChange.TabStop = False
        Me.Remote_btnDisconnectModeBack.BackColor = System.Drawing.SystemColors.Control
        Me.Remote_btnDisconnectModeBack.Cursor = System.Windows.Forms.Cursors.Default
        Me.Remote_btnDisconnectModeBack.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Remote_btnDisconnectModeBack, "Remote_btnDisconnectModeBack")
        Me.Remote_btnDisconnectModeBack.Name = "Remote_btnDisconnectModeBack"
        Me.Remote_btnDisconnectModeBack.UseVisualStyleBackColor = False
        resources.ApplyResources(Me.Remote_lblDisconnectModeBack, "Remote_lblDisconnectModeBack")
        Me.Remote_lblDisconnectModeBack.Name = "Remote_lblDisconnectModeBack"
        resources.ApplyResources(Me.Remote_chkRemoteMode, "Remote_chkRemoteMode")
        Me.Remote_chkRemoteMode.Name = "Remote_chkRemoteMode"
        Me.Remote_chkRemoteMode.UseVisualStyleBackColor = True
        Me.Remote_grpTrajectFolder.Controls.Add(Me.Remote_btnRemoteControllerPath)
        Me.Remote_grpTrajectFolder.Controls.Add(Me.Remote_lblRemoteSoftPath)
        Me.Remote_grpTrajectFolder.Controls.Add(Me.Remote_txtRemoteControllerPath)
        resources.ApplyResources(Me.Remote_grpTrajectFolder, "Remote_grpTrajectFolder")
        Me.Remote_grpTrajectFolder.Name = "Remote_grpTrajectFolder"
        Me.Remote_grpTrajectFolder.TabStop = False
        Me.Remote_btnRemoteControllerPath.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.Remote_btnRemoteControllerPath, "Remote_btnRemoteControllerPath")
        Me.Remote_btnRemoteControllerPath.Name = "Remote_btnRemoteControllerPath"
        Me.Remote_btnRemoteControllerPath.UseVisualStyleBackColor = False
        resources.ApplyResources(Me.Remote_lblRemoteSoftPath, "Remote_lblRemoteSoftPath")
        Me.Remote_lblRemoteSoftPath.Name = "Remote_lblRemoteSoftPath"
        resources.ApplyResources(Me.Remote_txtRemoteControllerPath, "Remote_txtRemoteControllerPath")
        Me.Remote_txtRemoteControllerPath.Name = "Remote_txtRemoteControllerPath"
        Me.Remote_grpEvacuationPosture.Controls.Add(Me.Remote_btnEvacuationAxis6Right)
        Me.Remote_grpEvacuationPosture.Controls.Add(Me.Remote_btnEvacuationAxis5Right)
        Me.Remote_grpEvacuationPosture.Controls.Add(Me.Remote_btnEvacuationAxis4Right)
        Me.Remote_grpEvacuationPosture.Controls.Add(Me.Remote_btnEvacuationAxis3Right)
        Me.Remote_grpEvacuationPosture.Controls.Add(Me.Remote_btnEvacuationAxis2Right)
        Me.Remote_grpEvacuationPosture.Controls.Add(Me.Remote_btnEvacuationAxis1Right)
        Me.Remote_grpEvacuationPosture.Controls.Add(Me.Remote_btnEvacuationAxis6Left)
        Me.Remote_grpEvacuationPosture.Controls.Add(Me.Remote_btnEvacuationAxis5Left)
        Me.Remote_grpEvacuationPosture.Controls.Add(Me.Remote_btnEvacuationAxis4Left)
        Me.Remote_grpEvacuationPosture.Controls.Add(Me.Remote_btnEvacuationAxis3Left)
        Me.Remote_grpEvacuationPosture.Controls.Add(Me.Remote_btnEvacuationAxis2Left)
        Me.Remote_grpEvacuationPosture.Controls.Add(Me.Remote_btnEvacuationAxis1Left)
        Me.Remote_grpEvacuationPosture.Controls.Add(Me.Remote_lblEvacuationAxis1)
        Me.Remote_grpEvacuationPosture.Controls.Add(Me.Remote_txtEvacuationAxis1)
        Me.Remote_grpEvacuationPosture.Controls.Add(Me.Remote_txtEvacuationAxis2)
        Me.Remote_grpEvacuationPosture.Controls.Add(Me.Remote_lblEvacuationAxis2)
        Me.Remote_grpEvacuationPosture.Controls.Add(Me.Remote_lblEvacuationAxis3)
        Me.Remote_grpEvacuationPosture.Controls.Add(Me.Remote_txtEvacuationAxis3)
        Me.Remote_grpEvacuationPosture.Controls.Add(Me.Remote_lblEvacuationAxis4)
        Me.Remote_grpEvacuationPosture.Controls.Add(Me.Remote_txtEvacuationAxis4)
        Me.Remote_grpEvacuationPosture.Controls.Add(Me.Remote_lblEvacuationAxis5)
        Me.Remote_grpEvacuationPosture.Controls.Add(Me.Remote_txtEvacuationAxis5)
        Me.Remote_grpEvacuationPosture.Controls.Add(Me.Remote_lblEvacuationAxis6)
        Me.Remote_grpEvacuationPosture.Controls.Add(Me.Remote_txtEvacuationAxis6)
        resources.ApplyResources(Me.Remote_grpEvacuationPosture, "Remote_grpEvacuationPosture")
        Me.Remote_grpEvacuationPosture.Name = "Remote_grpEvacuationPosture"
        Me.Remote_grpEvacuationPosture.TabStop = False
        resources.ApplyResources(Me.Remote_btnEvacuationAxis6Right, "Remote_btnEvacuationAxis6Right")
        Me.Remote_btnEvacuationAxis6Right.ImageList = Me.ImageList
        Me.Remote_btnEvacuationAxis6Right.Name = "Remote_btnEvacuationAxis6Right"
        Me.Remote_btnEvacuationAxis6Right.TabStop = False
        Me.Remote_btnEvacuationAxis6Right.UseVisualStyleBackColor = True
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList.Images.SetKeyName(0, "TriangleLeft.png")
        Me.ImageList.Images.SetKeyName(1, "TriangleRight.png")
        resources.ApplyResources(Me.Remote_btnEvacuationAxis5Right, "Remote_btnEvacuationAxis5Right")
        Me.Remote_btnEvacuationAxis5Right.ImageList = Me.ImageList
        Me.Remote_btnEvacuationAxis5Right.Name = "Remote_btnEvacuationAxis5Right"
        Me.Remote_btnEvacuationAxis5Right.TabStop = False
        Me.Remote_btnEvacuationAxis5Right.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.Remote_btnEvacuationAxis4Right, "Remote_btnEvacuationAxis4Right")
        Me.Remote_btnEvacuationAxis4Right.ImageList = Me.ImageList
        Me.Remote_btnEvacuationAxis4Right.Name = "Remote_btnEvacuationAxis4Right"
        Me.Remote_btnEvacuationAxis4Right.TabStop = False
        Me.Remote_btnEvacuationAxis4Right.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.Remote_btnEvacuationAxis3Right, "Remote_btnEvacuationAxis3Right")
        Me.Remote_btnEvacuationAxis3Right.ImageList = Me.ImageList
        Me.Remote_btnEvacuationAxis3Right.Name = "Remote_btnEvacuationAxis3Right"
        Me.Remote_btnEvacuationAxis3Right.TabStop = False
        Me.Remote_btnEvacuationAxis3Right.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.Remote_btnEvacuationAxis2Right, "Remote_btnEvacuationAxis2Right")
        Me.Remote_btnEvacuationAxis2Right.ImageList = Me.ImageList
        Me.Remote_btnEvacuationAxis2Right.Name = "Remote_btnEvacuationAxis2Right"
        Me.Remote_btnEvacuationAxis2Right.TabStop = False
        Me.Remote_btnEvacuationAxis2Right.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.Remote_btnEvacuationAxis1Right, "Remote_btnEvacuationAxis1Right")
        Me.Remote_btnEvacuationAxis1Right.ImageList = Me.ImageList
        Me.Remote_btnEvacuationAxis1Right.Name = "Remote_btnEvacuationAxis1Right"
        Me.Remote_btnEvacuationAxis1Right.TabStop = False
        Me.Remote_btnEvacuationAxis1Right.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.Remote_btnEvacuationAxis6Left, "Remote_btnEvacuationAxis6Left")
        Me.Remote_btnEvacuationAxis6Left.ImageList = Me.ImageList
        Me.Remote_btnEvacuationAxis6Left.Name = "Remote_btnEvacuationAxis6Left"
        Me.Remote_btnEvacuationAxis6Left.TabStop = False
        Me.Remote_btnEvacuationAxis6Left.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.Remote_btnEvacuationAxis5Left, "Remote_btnEvacuationAxis5Left")
        Me.Remote_btnEvacuationAxis5Left.ImageList = Me.ImageList
        Me.Remote_btnEvacuationAxis5Left.Name = "Remote_btnEvacuationAxis5Left"
        Me.Remote_btnEvacuationAxis5Left.TabStop = False
        Me.Remote_btnEvacuationAxis5Left.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.Remote_btnEvacuationAxis4Left, "Remote_btnEvacuationAxis4Left")
        Me.Remote_btnEvacuationAxis4Left.ImageList = Me.ImageList
        Me.Remote_btnEvacuationAxis4Left.Name = "Remote_btnEvacuationAxis4Left"
        Me.Remote_btnEvacuationAxis4Left.TabStop = False
        Me.Remote_btnEvacuationAxis4Left.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.Remote_btnEvacuationAxis3Left, "Remote_btnEvacuationAxis3Left")
        Me.Remote_btnEvacuationAxis3Left.ImageList = Me.ImageList
        Me.Remote_btnEvacuationAxis3Left.Name = "Remote_btnEvacuationAxis3Left"
        Me.Remote_btnEvacuationAxis3Left.TabStop = False
        Me.Remote_btnEvacuationAxis3Left.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.Remote_btnEvacuationAxis2Left, "Remote_btnEvacuationAxis2Left")
        Me.Remote_btnEvacuationAxis2Left.ImageList = Me.ImageList
        Me.Remote_btnEvacuationAxis2Left.Name = "Remote_btnEvacuationAxis2Left"
        Me.Remote_btnEvacuationAxis2Left.TabStop = False
        Me.Remote_btnEvacuationAxis2Left.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.Remote_btnEvacuationAxis1Left, "Remote_btnEvacuationAxis1Left")
        Me.Remote_btnEvacuationAxis1Left.ImageList = Me.ImageList
        Me.Remote_btnEvacuationAxis1Left.Name = "Remote_btnEvacuationAxis1Left"
        Me.Remote_btnEvacuationAxis1Left.TabStop = False
        Me.Remote_btnEvacuationAxis1Left.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.Remote_lblEvacuationAxis1, "Remote_lblEvacuationAxis1")
        Me.Remote_lblEvacuationAxis1.Name = "Remote_lblEvacuationAxis1"
        resources.ApplyResources(Me.Remote_txtEvacuationAxis1, "Remote_txtEvacuationAxis1")
        Me.Remote_txtEvacuationAxis1.Name = "Remote_txtEvacuationAxis1"
        resources.ApplyResources(Me.Remote_txtEvacuationAxis2, "Remote_txtEvacuationAxis2")
        Me.Remote_txtEvacuationAxis2.Name = "Remote_txtEvacuationAxis2"
        resources.ApplyResources(Me.Remote_lblEvacuationAxis2, "Remote_lblEvacuationAxis2")
        Me.Remote_lblEvacuationAxis2.Name = "Remote_lblEvacuationAxis2"
        resources.ApplyResources(Me.Remote_lblEvacuationAxis3, "Remote_lblEvacuationAxis3")
        Me.Remote_lblEvacuationAxis3.Name = "Remote_lblEvacuationAxis3"
        resources.ApplyResources(Me.Remote_txtEvacuationAxis3, "Remote_txtEvacuationAxis3")
        Me.Remote_txtEvacuationAxis3.Name = "Remote_txtEvacuationAxis3"
        resources.ApplyResources(Me.Remote_lblEvacuationAxis4, "Remote_lblEvacuationAxis4")
        Me.Remote_lblEvacuationAxis4.Name = "Remote_lblEvacuationAxis4"
        resources.ApplyResources(Me.Remote_txtEvacuationAxis4, "Remote_txtEvacuationAxis4")
        Me.Remote_txtEvacuationAxis4.Name = "Remote_txtEvacuationAxis4"
        resources.ApplyResources(Me.Remote_lblEvacuationAxis5, "Remote_lblEvacuationAxis5")
        Me.Remote_lblEvacuationAxis5.Name = "Remote_lblEvacuationAxis5"
        resources.ApplyResources(Me.Remote_txtEvacuationAxis5, "Remote_txtEvacuationAxis5")
        Me.Remote_txtEvacuationAxis5.Name = "Remote_txtEvacuationAxis5"
        resources.ApplyResources(Me.Remote_lblEvacuationAxis6, "Remote_lblEvacuationAxis6")
        Me.Remote_lblEvacuationAxis6.Name = "Remote_lblEvacuationAxis6"
        resources.ApplyResources(Me.Remote_txtEvacuationAxis6, "Remote_txtEvacuationAxis6")
        Me.Remote_txtEvacuationAxis6.Name = "Remote_txtEvacuationAxis6"
        Me.tmrEvacuationAxisButton.Enabled = True
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.tabSetting)
        Me.Controls.Add(Me._cmdInit_0)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me._MainMenu)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmSetting"
        Me._MainMenu.ResumeLayout(False)
        Me._MainMenu.PerformLayout()
        Me._fraTab_5.ResumeLayout(False)
        Me._fraRbt_2.ResumeLayout(False)
        Me._fraRbt_2.PerformLayout()
        Me.fraBit.ResumeLayout(False)
        Me.fraBit.PerformLayout()
        Me._fraTab_2.ResumeLayout(False)
        Me._fraLmt_3.ResumeLayout(False)
        Me._fraLmt_3.PerformLayout()
        Me._fraLmt_2.ResumeLayout(False)
        Me._fraLmt_2.PerformLayout()
        Me._fraLmt_1.ResumeLayout(False)
        Me._fraLmt_1.PerformLayout()
        Me._fraLmt_0.ResumeLayout(False)
        Me._fraLmt_0.PerformLayout()
        Me._fraTab_4.ResumeLayout(False)
        Me.fraLanguage.ResumeLayout(False)
        Me.fraLanguage.PerformLayout()
        Me.fraCollision.ResumeLayout(False)
        Me.fraCollision.PerformLayout()
        Me.fraLight.ResumeLayout(False)
        Me.fraLight.PerformLayout()
        Me.fraSrch.ResumeLayout(False)
        Me.fraSrch.PerformLayout()
        CType(Me.lblSrchValNum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraOpe.ResumeLayout(False)
        Me.fraOpe.PerformLayout()
        CType(Me._sldOpe_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._sldOpe_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._sldOpe_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._sldOpe_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._sldOpe_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._sldOpe_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me._fraTab_1.ResumeLayout(False)
        Me.grpToolChange.ResumeLayout(False)
        Me.grpToolChange.PerformLayout()
        Me.fraSing.ResumeLayout(False)
        Me.fraSing.PerformLayout()
        CType(Me._lblSingValNum_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._lblSingValNum_0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraGrid.ResumeLayout(False)
        Me.fraGrid.PerformLayout()
        CType(Me.lblIntValNum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraColor.ResumeLayout(False)
        Me.fraColor.PerformLayout()
        Me._fraTab_0.ResumeLayout(False)
        Me.fraTouch.ResumeLayout(False)
        Me.fraTouch.PerformLayout()
        CType(Me._lblTouchValNum_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._lblTouchValNum_0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraTCP.ResumeLayout(False)
        Me.fraTCP.PerformLayout()
        CType(Me._lblTCPValNum_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._lblTCPValNum_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._lblTCPValNum_0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraJMrk.ResumeLayout(False)
        Me.fraJMrk.PerformLayout()
        CType(Me._lblJMrkValNum_0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraMExt.ResumeLayout(False)
        Me.fraMExt.PerformLayout()
        Me.fraMrk.ResumeLayout(False)
        Me.fraMrk.PerformLayout()
        CType(Me.lblMrkValNum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSetting.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage8.ResumeLayout(False)
        Me._fraTab_7.ResumeLayout(False)
        Me.fraBit2.ResumeLayout(False)
        Me.fraBit2.PerformLayout()
        Me.TabPage7.ResumeLayout(False)
        Me._fraTab_6.ResumeLayout(False)
        Me.Remote_grpModeChange.ResumeLayout(False)
        Me.Remote_grpModeChange.PerformLayout()
        Me.Remote_grpTrajectFolder.ResumeLayout(False)
        Me.Remote_grpTrajectFolder.PerformLayout()
        Me.Remote_grpEvacuationPosture.ResumeLayout(False)
        Me.Remote_grpEvacuationPosture.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
