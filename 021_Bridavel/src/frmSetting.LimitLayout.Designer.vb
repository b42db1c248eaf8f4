Partial Class frmSetting
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナによる生成コード "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSetting))
        Me._cboBit_7.Items.AddRange(New Object() {resources.GetString("_cboBit_7.Items"), resources.GetString("_cboBit_7.Items1"), resources.GetString("_cboBit_7.Items2"),
            resources.GetString("_cboBit_7.Items3"), resources.GetString("_cboBit_7.Items4"), resources.GetString("_cboBit_7.Items5"), resources.GetString("_cboBit_7.Items6"),
            resources.GetString("_cboBit_7.Items7"), resources.GetString("_cboBit_7.Items8"), resources.GetString("_cboBit_7.Items9"), resources.GetString("_cboBit_7.Items10"),
            resources.GetString("_cboBit_7.Items11"), resources.GetString("_cboBit_7.Items12"), resources.GetString("_cboBit_7.Items13"), resources.GetString("_cboBit_7.Items14"),
            resources.GetString("_cboBit_7.Items15")})
        resources.ApplyResources(Me._cboBit_7, "_cboBit_7")
        Me._cboBit_7.Name = "_cboBit_7"
        Me._cboBit_6.BackColor = System.Drawing.SystemColors.Window
        Me._cboBit_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboBit_6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboBit_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboBit_6.Items.AddRange(New Object() {resources.GetString("_cboBit_6.Items"), resources.GetString("_cboBit_6.Items1"), resources.GetString("_cboBit_6.Items2"),
            resources.GetString("_cboBit_6.Items3"), resources.GetString("_cboBit_6.Items4"), resources.GetString("_cboBit_6.Items5"), resources.GetString("_cboBit_6.Items6"),
            resources.GetString("_cboBit_6.Items7"), resources.GetString("_cboBit_6.Items8"), resources.GetString("_cboBit_6.Items9"), resources.GetString("_cboBit_6.Items10"),
            resources.GetString("_cboBit_6.Items11"), resources.GetString("_cboBit_6.Items12"), resources.GetString("_cboBit_6.Items13"), resources.GetString("_cboBit_6.Items14"),
            resources.GetString("_cboBit_6.Items15")})
        resources.ApplyResources(Me._cboBit_6, "_cboBit_6")
        Me._cboBit_6.Name = "_cboBit_6"
        Me._cboBit_5.BackColor = System.Drawing.SystemColors.Window
        Me._cboBit_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboBit_5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboBit_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboBit_5.Items.AddRange(New Object() {resources.GetString("_cboBit_5.Items"), resources.GetString("_cboBit_5.Items1"), resources.GetString("_cboBit_5.Items2"),
            resources.GetString("_cboBit_5.Items3"), resources.GetString("_cboBit_5.Items4"), resources.GetString("_cboBit_5.Items5"), resources.GetString("_cboBit_5.Items6"),
            resources.GetString("_cboBit_5.Items7"), resources.GetString("_cboBit_5.Items8"), resources.GetString("_cboBit_5.Items9"), resources.GetString("_cboBit_5.Items10"),
            resources.GetString("_cboBit_5.Items11"), resources.GetString("_cboBit_5.Items12"), resources.GetString("_cboBit_5.Items13"), resources.GetString("_cboBit_5.Items14"),
            resources.GetString("_cboBit_5.Items15")})
        resources.ApplyResources(Me._cboBit_5, "_cboBit_5")
        Me._cboBit_5.Name = "_cboBit_5"
        Me._cboBit_4.BackColor = System.Drawing.SystemColors.Window
        Me._cboBit_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboBit_4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboBit_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboBit_4.Items.AddRange(New Object() {resources.GetString("_cboBit_4.Items"), resources.GetString("_cboBit_4.Items1"), resources.GetString("_cboBit_4.Items2"),
            resources.GetString("_cboBit_4.Items3"), resources.GetString("_cboBit_4.Items4"), resources.GetString("_cboBit_4.Items5"), resources.GetString("_cboBit_4.Items6"),
            resources.GetString("_cboBit_4.Items7"), resources.GetString("_cboBit_4.Items8"), resources.GetString("_cboBit_4.Items9"), resources.GetString("_cboBit_4.Items10"),
            resources.GetString("_cboBit_4.Items11"), resources.GetString("_cboBit_4.Items12"), resources.GetString("_cboBit_4.Items13"), resources.GetString("_cboBit_4.Items14"),
            resources.GetString("_cboBit_4.Items15")})
        resources.ApplyResources(Me._cboBit_4, "_cboBit_4")
        Me._cboBit_4.Name = "_cboBit_4"
        Me._cboBit_3.BackColor = System.Drawing.SystemColors.Window
        Me._cboBit_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboBit_3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboBit_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboBit_3.Items.AddRange(New Object() {resources.GetString("_cboBit_3.Items"), resources.GetString("_cboBit_3.Items1"), resources.GetString("_cboBit_3.Items2"),
            resources.GetString("_cboBit_3.Items3"), resources.GetString("_cboBit_3.Items4"), resources.GetString("_cboBit_3.Items5"), resources.GetString("_cboBit_3.Items6"),
            resources.GetString("_cboBit_3.Items7"), resources.GetString("_cboBit_3.Items8"), resources.GetString("_cboBit_3.Items9"), resources.GetString("_cboBit_3.Items10"),
            resources.GetString("_cboBit_3.Items11"), resources.GetString("_cboBit_3.Items12"), resources.GetString("_cboBit_3.Items13"), resources.GetString("_cboBit_3.Items14"),
            resources.GetString("_cboBit_3.Items15")})
        resources.ApplyResources(Me._cboBit_3, "_cboBit_3")
        Me._cboBit_3.Name = "_cboBit_3"
        Me._cboBit_2.BackColor = System.Drawing.SystemColors.Window
        Me._cboBit_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboBit_2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboBit_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboBit_2.Items.AddRange(New Object() {resources.GetString("_cboBit_2.Items"), resources.GetString("_cboBit_2.Items1"), resources.GetString("_cboBit_2.Items2"),
            resources.GetString("_cboBit_2.Items3"), resources.GetString("_cboBit_2.Items4"), resources.GetString("_cboBit_2.Items5"), resources.GetString("_cboBit_2.Items6"),
            resources.GetString("_cboBit_2.Items7"), resources.GetString("_cboBit_2.Items8"), resources.GetString("_cboBit_2.Items9"), resources.GetString("_cboBit_2.Items10"),
            resources.GetString("_cboBit_2.Items11"), resources.GetString("_cboBit_2.Items12"), resources.GetString("_cboBit_2.Items13"), resources.GetString("_cboBit_2.Items14"),
            resources.GetString("_cboBit_2.Items15")})
        resources.ApplyResources(Me._cboBit_2, "_cboBit_2")
        Me._cboBit_2.Name = "_cboBit_2"
        Me._cboBit_1.BackColor = System.Drawing.SystemColors.Window
        Me._cboBit_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboBit_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboBit_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboBit_1.Items.AddRange(New Object() {resources.GetString("_cboBit_1.Items"), resources.GetString("_cboBit_1.Items1"), resources.GetString("_cboBit_1.Items2"),
            resources.GetString("_cboBit_1.Items3"), resources.GetString("_cboBit_1.Items4"), resources.GetString("_cboBit_1.Items5"), resources.GetString("_cboBit_1.Items6"),
            resources.GetString("_cboBit_1.Items7"), resources.GetString("_cboBit_1.Items8"), resources.GetString("_cboBit_1.Items9"), resources.GetString("_cboBit_1.Items10"),
            resources.GetString("_cboBit_1.Items11"), resources.GetString("_cboBit_1.Items12"), resources.GetString("_cboBit_1.Items13"), resources.GetString("_cboBit_1.Items14"),
            resources.GetString("_cboBit_1.Items15")})
        resources.ApplyResources(Me._cboBit_1, "_cboBit_1")
        Me._cboBit_1.Name = "_cboBit_1"
        Me._cboBit_0.BackColor = System.Drawing.SystemColors.Window
        Me._cboBit_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cboBit_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cboBit_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cboBit_0.Items.AddRange(New Object() {resources.GetString("_cboBit_0.Items"), resources.GetString("_cboBit_0.Items1"), resources.GetString("_cboBit_0.Items2"),
            resources.GetString("_cboBit_0.Items3"), resources.GetString("_cboBit_0.Items4"), resources.GetString("_cboBit_0.Items5"), resources.GetString("_cboBit_0.Items6"),
            resources.GetString("_cboBit_0.Items7"), resources.GetString("_cboBit_0.Items8"), resources.GetString("_cboBit_0.Items9"), resources.GetString("_cboBit_0.Items10"),
            resources.GetString("_cboBit_0.Items11"), resources.GetString("_cboBit_0.Items12"), resources.GetString("_cboBit_0.Items13"), resources.GetString("_cboBit_0.Items14"),
            resources.GetString("_cboBit_0.Items15")})
        resources.ApplyResources(Me._cboBit_0, "_cboBit_0")
        Me._cboBit_0.Name = "_cboBit_0"
        resources.ApplyResources(Me._lblBitId_1, "_lblBitId_1")
        Me._lblBitId_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblBitId_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBitId_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBitId_1.Name = "_lblBitId_1"
        resources.ApplyResources(Me._lblBit_29, "_lblBit_29")
        Me._lblBit_29.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit_29.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit_29.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit_29.Name = "_lblBit_29"
        resources.ApplyResources(Me._lblBit_28, "_lblBit_28")
        Me._lblBit_28.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit_28.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit_28.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit_28.Name = "_lblBit_28"
        resources.ApplyResources(Me._lblBit_27, "_lblBit_27")
        Me._lblBit_27.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit_27.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit_27.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit_27.Name = "_lblBit_27"
        resources.ApplyResources(Me._lblBit_26, "_lblBit_26")
        Me._lblBit_26.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit_26.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit_26.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit_26.Name = "_lblBit_26"
        resources.ApplyResources(Me._lblBit_25, "_lblBit_25")
        Me._lblBit_25.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit_25.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit_25.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit_25.Name = "_lblBit_25"
        resources.ApplyResources(Me._lblBit_24, "_lblBit_24")
        Me._lblBit_24.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit_24.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit_24.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit_24.Name = "_lblBit_24"
        resources.ApplyResources(Me._lblBit_23, "_lblBit_23")
        Me._lblBit_23.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit_23.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit_23.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit_23.Name = "_lblBit_23"
        resources.ApplyResources(Me._lblBit_22, "_lblBit_22")
        Me._lblBit_22.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit_22.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit_22.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit_22.Name = "_lblBit_22"
        resources.ApplyResources(Me._lblBit_21, "_lblBit_21")
        Me._lblBit_21.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit_21.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit_21.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit_21.Name = "_lblBit_21"
        resources.ApplyResources(Me._lblBit_20, "_lblBit_20")
        Me._lblBit_20.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit_20.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit_20.Name = "_lblBit_20"
        resources.ApplyResources(Me._lblBit_19, "_lblBit_19")
        Me._lblBit_19.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit_19.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit_19.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit_19.Name = "_lblBit_19"
        resources.ApplyResources(Me._lblBit_18, "_lblBit_18")
        Me._lblBit_18.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit_18.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit_18.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit_18.Name = "_lblBit_18"
        resources.ApplyResources(Me._lblBit_17, "_lblBit_17")
        Me._lblBit_17.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit_17.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit_17.Name = "_lblBit_17"
        resources.ApplyResources(Me._lblBit_16, "_lblBit_16")
        Me._lblBit_16.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit_16.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit_16.Name = "_lblBit_16"
        resources.ApplyResources(Me._lblBit_15, "_lblBit_15")
        Me._lblBit_15.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit_15.Name = "_lblBit_15"
        resources.ApplyResources(Me._lblBitId_0, "_lblBitId_0")
        Me._lblBitId_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblBitId_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBitId_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBitId_0.Name = "_lblBitId_0"
        resources.ApplyResources(Me._lblBit_0, "_lblBit_0")
        Me._lblBit_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit_0.Name = "_lblBit_0"
        resources.ApplyResources(Me._lblBit_1, "_lblBit_1")
        Me._lblBit_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit_1.Name = "_lblBit_1"
        resources.ApplyResources(Me._lblBit_2, "_lblBit_2")
        Me._lblBit_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit_2.Name = "_lblBit_2"
        resources.ApplyResources(Me._lblBit_3, "_lblBit_3")
        Me._lblBit_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit_3.Name = "_lblBit_3"
        resources.ApplyResources(Me._lblBit_4, "_lblBit_4")
        Me._lblBit_4.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit_4.Name = "_lblBit_4"
        resources.ApplyResources(Me._lblBit_5, "_lblBit_5")
        Me._lblBit_5.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit_5.Name = "_lblBit_5"
        resources.ApplyResources(Me._lblBit_6, "_lblBit_6")
        Me._lblBit_6.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit_6.Name = "_lblBit_6"
        resources.ApplyResources(Me._lblBit_7, "_lblBit_7")
        Me._lblBit_7.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit_7.Name = "_lblBit_7"
        resources.ApplyResources(Me._lblBit_8, "_lblBit_8")
        Me._lblBit_8.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit_8.Name = "_lblBit_8"
        resources.ApplyResources(Me._lblBit_9, "_lblBit_9")
        Me._lblBit_9.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit_9.Name = "_lblBit_9"
        resources.ApplyResources(Me._lblBit_10, "_lblBit_10")
        Me._lblBit_10.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit_10.Name = "_lblBit_10"
        resources.ApplyResources(Me._lblBit_11, "_lblBit_11")
        Me._lblBit_11.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit_11.Name = "_lblBit_11"
        resources.ApplyResources(Me._lblBit_12, "_lblBit_12")
        Me._lblBit_12.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit_12.Name = "_lblBit_12"
        resources.ApplyResources(Me._lblBit_13, "_lblBit_13")
        Me._lblBit_13.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit_13.Name = "_lblBit_13"
        resources.ApplyResources(Me._lblBit_14, "_lblBit_14")
        Me._lblBit_14.BackColor = System.Drawing.SystemColors.Control
        Me._lblBit_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBit_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblBit_14.Name = "_lblBit_14"
        Me._cmdInit_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._cmdInit_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdInit_6.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._cmdInit_6, "_cmdInit_6")
        Me._cmdInit_6.Name = "_cmdInit_6"
        Me._cmdInit_6.UseVisualStyleBackColor = False
        Me._fraTab_2.BackColor = System.Drawing.SystemColors.Control
        Me._fraTab_2.Controls.Add(Me._fraLmt_3)
        Me._fraTab_2.Controls.Add(Me._fraLmt_2)
        Me._fraTab_2.Controls.Add(Me._fraLmt_1)
        Me._fraTab_2.Controls.Add(Me._cmdInit_3)
        Me._fraTab_2.Controls.Add(Me._fraLmt_0)
        Me._fraTab_2.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._fraTab_2, "_fraTab_2")
        Me._fraTab_2.Name = "_fraTab_2"
        Me._fraTab_2.TabStop = False
        Me._fraLmt_3.BackColor = System.Drawing.SystemColors.Control
        Me._fraLmt_3.Controls.Add(Me._chkLmt_11)
        Me._fraLmt_3.Controls.Add(Me._chkLmt_10)
        Me._fraLmt_3.Controls.Add(Me._chkLmt_9)
        Me._fraLmt_3.Controls.Add(Me._txtLmt_18)
        Me._fraLmt_3.Controls.Add(Me._txtLmt_19)
        Me._fraLmt_3.Controls.Add(Me._txtLmt_20)
        Me._fraLmt_3.Controls.Add(Me._txtLmt_21)
        Me._fraLmt_3.Controls.Add(Me._txtLmt_22)
        Me._fraLmt_3.Controls.Add(Me._txtLmt_23)
        Me._fraLmt_3.Controls.Add(Me._lblLmt_18)
        Me._fraLmt_3.Controls.Add(Me._lblLmt_19)
        Me._fraLmt_3.Controls.Add(Me._lblLmt_20)
        Me._fraLmt_3.Controls.Add(Me._lblLmt_21)
        Me._fraLmt_3.Controls.Add(Me._lblLmt_22)
        Me._fraLmt_3.Controls.Add(Me._lblLmt_23)
        Me._fraLmt_3.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._fraLmt_3, "_fraLmt_3")
        Me._fraLmt_3.Name = "_fraLmt_3"
        Me._fraLmt_3.TabStop = False
        resources.ApplyResources(Me._chkLmt_11, "_chkLmt_11")
        Me._chkLmt_11.Name = "_chkLmt_11"
        Me._chkLmt_11.UseVisualStyleBackColor = True
        resources.ApplyResources(Me._chkLmt_10, "_chkLmt_10")
        Me._chkLmt_10.Name = "_chkLmt_10"
        Me._chkLmt_10.UseVisualStyleBackColor = True
        resources.ApplyResources(Me._chkLmt_9, "_chkLmt_9")
        Me._chkLmt_9.Name = "_chkLmt_9"
        Me._chkLmt_9.UseVisualStyleBackColor = True
        Me._txtLmt_18.AcceptsReturn = True
        Me._txtLmt_18.BackColor = System.Drawing.SystemColors.Window
        Me._txtLmt_18.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLmt_18.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me._txtLmt_18, "_txtLmt_18")
        Me._txtLmt_18.Name = "_txtLmt_18"
        Me._txtLmt_19.AcceptsReturn = True
        Me._txtLmt_19.BackColor = System.Drawing.SystemColors.Window
        Me._txtLmt_19.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLmt_19.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me._txtLmt_19, "_txtLmt_19")
        Me._txtLmt_19.Name = "_txtLmt_19"
        Me._txtLmt_20.AcceptsReturn = True
        Me._txtLmt_20.BackColor = System.Drawing.SystemColors.Window
        Me._txtLmt_20.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLmt_20.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me._txtLmt_20, "_txtLmt_20")
        Me._txtLmt_20.Name = "_txtLmt_20"
        Me._txtLmt_21.AcceptsReturn = True
        Me._txtLmt_21.BackColor = System.Drawing.SystemColors.Window
        Me._txtLmt_21.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLmt_21.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me._txtLmt_21, "_txtLmt_21")
        Me._txtLmt_21.Name = "_txtLmt_21"
        Me._txtLmt_22.AcceptsReturn = True
        Me._txtLmt_22.BackColor = System.Drawing.SystemColors.Window
        Me._txtLmt_22.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLmt_22.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me._txtLmt_22, "_txtLmt_22")
        Me._txtLmt_22.Name = "_txtLmt_22"
        Me._txtLmt_23.AcceptsReturn = True
        Me._txtLmt_23.BackColor = System.Drawing.SystemColors.Window
        Me._txtLmt_23.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLmt_23.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me._txtLmt_23, "_txtLmt_23")
        Me._txtLmt_23.Name = "_txtLmt_23"
        resources.ApplyResources(Me._lblLmt_18, "_lblLmt_18")
        Me._lblLmt_18.BackColor = System.Drawing.SystemColors.Control
        Me._lblLmt_18.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLmt_18.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLmt_18.Name = "_lblLmt_18"
        resources.ApplyResources(Me._lblLmt_19, "_lblLmt_19")
        Me._lblLmt_19.BackColor = System.Drawing.SystemColors.Control
        Me._lblLmt_19.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLmt_19.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLmt_19.Name = "_lblLmt_19"
        resources.ApplyResources(Me._lblLmt_20, "_lblLmt_20")
        Me._lblLmt_20.BackColor = System.Drawing.SystemColors.Control
        Me._lblLmt_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLmt_20.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLmt_20.Name = "_lblLmt_20"
        resources.ApplyResources(Me._lblLmt_21, "_lblLmt_21")
        Me._lblLmt_21.BackColor = System.Drawing.SystemColors.Control
        Me._lblLmt_21.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLmt_21.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLmt_21.Name = "_lblLmt_21"
        resources.ApplyResources(Me._lblLmt_22, "_lblLmt_22")
        Me._lblLmt_22.BackColor = System.Drawing.SystemColors.Control
        Me._lblLmt_22.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLmt_22.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLmt_22.Name = "_lblLmt_22"
        resources.ApplyResources(Me._lblLmt_23, "_lblLmt_23")
        Me._lblLmt_23.BackColor = System.Drawing.SystemColors.Control
        Me._lblLmt_23.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLmt_23.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLmt_23.Name = "_lblLmt_23"
        Me._fraLmt_2.BackColor = System.Drawing.SystemColors.Control
        Me._fraLmt_2.Controls.Add(Me._chkLmt_8)
        Me._fraLmt_2.Controls.Add(Me._chkLmt_7)
        Me._fraLmt_2.Controls.Add(Me._chkLmt_6)
        Me._fraLmt_2.Controls.Add(Me._txtLmt_17)
        Me._fraLmt_2.Controls.Add(Me._txtLmt_16)
        Me._fraLmt_2.Controls.Add(Me._txtLmt_15)
        Me._fraLmt_2.Controls.Add(Me._txtLmt_14)
        Me._fraLmt_2.Controls.Add(Me._txtLmt_13)
        Me._fraLmt_2.Controls.Add(Me._txtLmt_12)
        Me._fraLmt_2.Controls.Add(Me._lblLmt_17)
        Me._fraLmt_2.Controls.Add(Me._lblLmt_16)
        Me._fraLmt_2.Controls.Add(Me._lblLmt_15)
        Me._fraLmt_2.Controls.Add(Me._lblLmt_14)
        Me._fraLmt_2.Controls.Add(Me._lblLmt_13)
        Me._fraLmt_2.Controls.Add(Me._lblLmt_12)
        Me._fraLmt_2.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._fraLmt_2, "_fraLmt_2")
        Me._fraLmt_2.Name = "_fraLmt_2"
        Me._fraLmt_2.TabStop = False
        resources.ApplyResources(Me._chkLmt_8, "_chkLmt_8")
        Me._chkLmt_8.Name = "_chkLmt_8"
        Me._chkLmt_8.UseVisualStyleBackColor = True
        resources.ApplyResources(Me._chkLmt_7, "_chkLmt_7")
        Me._chkLmt_7.Name = "_chkLmt_7"
        Me._chkLmt_7.UseVisualStyleBackColor = True
        resources.ApplyResources(Me._chkLmt_6, "_chkLmt_6")
        Me._chkLmt_6.Name = "_chkLmt_6"
        Me._chkLmt_6.UseVisualStyleBackColor = True
        Me._txtLmt_17.AcceptsReturn = True
        Me._txtLmt_17.BackColor = System.Drawing.SystemColors.Window
        Me._txtLmt_17.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLmt_17.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me._txtLmt_17, "_txtLmt_17")
        Me._txtLmt_17.Name = "_txtLmt_17"
        Me._txtLmt_16.AcceptsReturn = True
        Me._txtLmt_16.BackColor = System.Drawing.SystemColors.Window
        Me._txtLmt_16.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLmt_16.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me._txtLmt_16, "_txtLmt_16")
        Me._txtLmt_16.Name = "_txtLmt_16"
        Me._txtLmt_15.AcceptsReturn = True
        Me._txtLmt_15.BackColor = System.Drawing.SystemColors.Window
        Me._txtLmt_15.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLmt_15.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me._txtLmt_15, "_txtLmt_15")
        Me._txtLmt_15.Name = "_txtLmt_15"
        Me._txtLmt_14.AcceptsReturn = True
        Me._txtLmt_14.BackColor = System.Drawing.SystemColors.Window
        Me._txtLmt_14.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLmt_14.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me._txtLmt_14, "_txtLmt_14")
        Me._txtLmt_14.Name = "_txtLmt_14"
        Me._txtLmt_13.AcceptsReturn = True
        Me._txtLmt_13.BackColor = System.Drawing.SystemColors.Window
        Me._txtLmt_13.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLmt_13.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me._txtLmt_13, "_txtLmt_13")
        Me._txtLmt_13.Name = "_txtLmt_13"
        Me._txtLmt_12.AcceptsReturn = True
        Me._txtLmt_12.BackColor = System.Drawing.SystemColors.Window
        Me._txtLmt_12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLmt_12.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me._txtLmt_12, "_txtLmt_12")
        Me._txtLmt_12.Name = "_txtLmt_12"
        resources.ApplyResources(Me._lblLmt_17, "_lblLmt_17")
        Me._lblLmt_17.BackColor = System.Drawing.SystemColors.Control
        Me._lblLmt_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLmt_17.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLmt_17.Name = "_lblLmt_17"
        resources.ApplyResources(Me._lblLmt_16, "_lblLmt_16")
        Me._lblLmt_16.BackColor = System.Drawing.SystemColors.Control
        Me._lblLmt_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLmt_16.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLmt_16.Name = "_lblLmt_16"
        resources.ApplyResources(Me._lblLmt_15, "_lblLmt_15")
        Me._lblLmt_15.BackColor = System.Drawing.SystemColors.Control
        Me._lblLmt_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLmt_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLmt_15.Name = "_lblLmt_15"
        resources.ApplyResources(Me._lblLmt_14, "_lblLmt_14")
        Me._lblLmt_14.BackColor = System.Drawing.SystemColors.Control
        Me._lblLmt_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLmt_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLmt_14.Name = "_lblLmt_14"
        resources.ApplyResources(Me._lblLmt_13, "_lblLmt_13")
        Me._lblLmt_13.BackColor = System.Drawing.SystemColors.Control
        Me._lblLmt_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLmt_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLmt_13.Name = "_lblLmt_13"
        resources.ApplyResources(Me._lblLmt_12, "_lblLmt_12")
        Me._lblLmt_12.BackColor = System.Drawing.SystemColors.Control
        Me._lblLmt_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLmt_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLmt_12.Name = "_lblLmt_12"
        Me._fraLmt_1.BackColor = System.Drawing.SystemColors.Control
        Me._fraLmt_1.Controls.Add(Me._chkLmt_5)
        Me._fraLmt_1.Controls.Add(Me._chkLmt_4)
        Me._fraLmt_1.Controls.Add(Me._chkLmt_3)
        Me._fraLmt_1.Controls.Add(Me._txtLmt_6)
        Me._fraLmt_1.Controls.Add(Me._txtLmt_7)
        Me._fraLmt_1.Controls.Add(Me._txtLmt_8)
        Me._fraLmt_1.Controls.Add(Me._txtLmt_9)
        Me._fraLmt_1.Controls.Add(Me._txtLmt_10)
        Me._fraLmt_1.Controls.Add(Me._txtLmt_11)
        Me._fraLmt_1.Controls.Add(Me._lblLmt_6)
        Me._fraLmt_1.Controls.Add(Me._lblLmt_7)
        Me._fraLmt_1.Controls.Add(Me._lblLmt_8)
        Me._fraLmt_1.Controls.Add(Me._lblLmt_9)
        Me._fraLmt_1.Controls.Add(Me._lblLmt_10)
        Me._fraLmt_1.Controls.Add(Me._lblLmt_11)
        Me._fraLmt_1.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._fraLmt_1, "_fraLmt_1")
        Me._fraLmt_1.Name = "_fraLmt_1"
        Me._fraLmt_1.TabStop = False
        resources.ApplyResources(Me._chkLmt_5, "_chkLmt_5")
        Me._chkLmt_5.Name = "_chkLmt_5"
        Me._chkLmt_5.UseVisualStyleBackColor = True
        resources.ApplyResources(Me._chkLmt_4, "_chkLmt_4")
        Me._chkLmt_4.Name = "_chkLmt_4"
        Me._chkLmt_4.UseVisualStyleBackColor = True
        resources.ApplyResources(Me._chkLmt_3, "_chkLmt_3")
        Me._chkLmt_3.Name = "_chkLmt_3"
        Me._chkLmt_3.UseVisualStyleBackColor = True
        Me._txtLmt_6.AcceptsReturn = True
        Me._txtLmt_6.BackColor = System.Drawing.SystemColors.Window
        Me._txtLmt_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLmt_6.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me._txtLmt_6, "_txtLmt_6")
        Me._txtLmt_6.Name = "_txtLmt_6"
        Me._txtLmt_7.AcceptsReturn = True
        Me._txtLmt_7.BackColor = System.Drawing.SystemColors.Window
        Me._txtLmt_7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLmt_7.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me._txtLmt_7, "_txtLmt_7")
        Me._txtLmt_7.Name = "_txtLmt_7"
        Me._txtLmt_8.AcceptsReturn = True
        Me._txtLmt_8.BackColor = System.Drawing.SystemColors.Window
        Me._txtLmt_8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLmt_8.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me._txtLmt_8, "_txtLmt_8")
        Me._txtLmt_8.Name = "_txtLmt_8"
        Me._txtLmt_9.AcceptsReturn = True
        Me._txtLmt_9.BackColor = System.Drawing.SystemColors.Window
        Me._txtLmt_9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLmt_9.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me._txtLmt_9, "_txtLmt_9")
        Me._txtLmt_9.Name = "_txtLmt_9"
        Me._txtLmt_10.AcceptsReturn = True
        Me._txtLmt_10.BackColor = System.Drawing.SystemColors.Window
        Me._txtLmt_10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLmt_10.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me._txtLmt_10, "_txtLmt_10")
        Me._txtLmt_10.Name = "_txtLmt_10"
        Me._txtLmt_11.AcceptsReturn = True
        Me._txtLmt_11.BackColor = System.Drawing.SystemColors.Window
        Me._txtLmt_11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLmt_11.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me._txtLmt_11, "_txtLmt_11")
        Me._txtLmt_11.Name = "_txtLmt_11"
        resources.ApplyResources(Me._lblLmt_6, "_lblLmt_6")
        Me._lblLmt_6.BackColor = System.Drawing.SystemColors.Control
        Me._lblLmt_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLmt_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLmt_6.Name = "_lblLmt_6"
        resources.ApplyResources(Me._lblLmt_7, "_lblLmt_7")
        Me._lblLmt_7.BackColor = System.Drawing.SystemColors.Control
        Me._lblLmt_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLmt_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLmt_7.Name = "_lblLmt_7"
        resources.ApplyResources(Me._lblLmt_8, "_lblLmt_8")
        Me._lblLmt_8.BackColor = System.Drawing.SystemColors.Control
        Me._lblLmt_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLmt_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLmt_8.Name = "_lblLmt_8"
        resources.ApplyResources(Me._lblLmt_9, "_lblLmt_9")
        Me._lblLmt_9.BackColor = System.Drawing.SystemColors.Control
        Me._lblLmt_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLmt_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLmt_9.Name = "_lblLmt_9"
        resources.ApplyResources(Me._lblLmt_10, "_lblLmt_10")
        Me._lblLmt_10.BackColor = System.Drawing.SystemColors.Control
        Me._lblLmt_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLmt_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLmt_10.Name = "_lblLmt_10"
        resources.ApplyResources(Me._lblLmt_11, "_lblLmt_11")
        Me._lblLmt_11.BackColor = System.Drawing.SystemColors.Control
        Me._lblLmt_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLmt_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLmt_11.Name = "_lblLmt_11"
        Me._cmdInit_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._cmdInit_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdInit_3.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._cmdInit_3, "_cmdInit_3")
        Me._cmdInit_3.Name = "_cmdInit_3"
        Me._cmdInit_3.UseVisualStyleBackColor = False
        Me._fraLmt_0.BackColor = System.Drawing.SystemColors.Control
        Me._fraLmt_0.Controls.Add(Me._chkLmt_2)
        Me._fraLmt_0.Controls.Add(Me._chkLmt_1)
        Me._fraLmt_0.Controls.Add(Me._chkLmt_0)
        Me._fraLmt_0.Controls.Add(Me._txtLmt_5)
        Me._fraLmt_0.Controls.Add(Me._txtLmt_4)
        Me._fraLmt_0.Controls.Add(Me._txtLmt_3)
        Me._fraLmt_0.Controls.Add(Me._txtLmt_2)
        Me._fraLmt_0.Controls.Add(Me._txtLmt_1)
        Me._fraLmt_0.Controls.Add(Me._txtLmt_0)
        Me._fraLmt_0.Controls.Add(Me._lblLmt_5)
        Me._fraLmt_0.Controls.Add(Me._lblLmt_4)
        Me._fraLmt_0.Controls.Add(Me._lblLmt_3)
        Me._fraLmt_0.Controls.Add(Me._lblLmt_2)
        Me._fraLmt_0.Controls.Add(Me._lblLmt_1)
        Me._fraLmt_0.Controls.Add(Me._lblLmt_0)
        Me._fraLmt_0.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._fraLmt_0, "_fraLmt_0")
        Me._fraLmt_0.Name = "_fraLmt_0"
        Me._fraLmt_0.TabStop = False
        resources.ApplyResources(Me._chkLmt_2, "_chkLmt_2")
        Me._chkLmt_2.Name = "_chkLmt_2"
        Me._chkLmt_2.UseVisualStyleBackColor = True
        resources.ApplyResources(Me._chkLmt_1, "_chkLmt_1")
        Me._chkLmt_1.Name = "_chkLmt_1"
        Me._chkLmt_1.UseVisualStyleBackColor = True
        resources.ApplyResources(Me._chkLmt_0, "_chkLmt_0")
        Me._chkLmt_0.Name = "_chkLmt_0"
        Me._chkLmt_0.UseVisualStyleBackColor = True
        Me._txtLmt_5.AcceptsReturn = True
        Me._txtLmt_5.BackColor = System.Drawing.SystemColors.Window
        Me._txtLmt_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLmt_5.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me._txtLmt_5, "_txtLmt_5")
        Me._txtLmt_5.Name = "_txtLmt_5"
        Me._txtLmt_4.AcceptsReturn = True
        Me._txtLmt_4.BackColor = System.Drawing.SystemColors.Window
        Me._txtLmt_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLmt_4.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me._txtLmt_4, "_txtLmt_4")
        Me._txtLmt_4.Name = "_txtLmt_4"
        Me._txtLmt_3.AcceptsReturn = True
        Me._txtLmt_3.BackColor = System.Drawing.SystemColors.Window
        Me._txtLmt_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLmt_3.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me._txtLmt_3, "_txtLmt_3")
        Me._txtLmt_3.Name = "_txtLmt_3"
        Me._txtLmt_2.AcceptsReturn = True
        Me._txtLmt_2.BackColor = System.Drawing.SystemColors.Window
        Me._txtLmt_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLmt_2.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me._txtLmt_2, "_txtLmt_2")
        Me._txtLmt_2.Name = "_txtLmt_2"
        Me._txtLmt_1.AcceptsReturn = True
        Me._txtLmt_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtLmt_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLmt_1.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me._txtLmt_1, "_txtLmt_1")
        Me._txtLmt_1.Name = "_txtLmt_1"
        Me._txtLmt_0.AcceptsReturn = True
        Me._txtLmt_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtLmt_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtLmt_0.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me._txtLmt_0, "_txtLmt_0")
        Me._txtLmt_0.Name = "_txtLmt_0"
        resources.ApplyResources(Me._lblLmt_5, "_lblLmt_5")
        Me._lblLmt_5.BackColor = System.Drawing.SystemColors.Control
        Me._lblLmt_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLmt_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLmt_5.Name = "_lblLmt_5"
        resources.ApplyResources(Me._lblLmt_4, "_lblLmt_4")
        Me._lblLmt_4.BackColor = System.Drawing.SystemColors.Control
        Me._lblLmt_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLmt_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLmt_4.Name = "_lblLmt_4"
        resources.ApplyResources(Me._lblLmt_3, "_lblLmt_3")
        Me._lblLmt_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblLmt_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLmt_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLmt_3.Name = "_lblLmt_3"
        resources.ApplyResources(Me._lblLmt_2, "_lblLmt_2")
        Me._lblLmt_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblLmt_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLmt_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLmt_2.Name = "_lblLmt_2"
        resources.ApplyResources(Me._lblLmt_1, "_lblLmt_1")
        Me._lblLmt_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblLmt_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLmt_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLmt_1.Name = "_lblLmt_1"
        resources.ApplyResources(Me._lblLmt_0, "_lblLmt_0")
        Me._lblLmt_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblLmt_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblLmt_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblLmt_0.Name = "_lblLmt_0"
        Me._fraTab_4.BackColor = System.Drawing.SystemColors.Control
        Me._fraTab_4.Controls.Add(Me.fraLanguage)
        Me._fraTab_4.Controls.Add(Me.fraCollision)
        Me._fraTab_4.Controls.Add(Me._cmdInit_5)
        Me._fraTab_4.Controls.Add(Me.fraLight)
        Me._fraTab_4.Controls.Add(Me.fraSrch)
        Me._fraTab_4.Controls.Add(Me.fraOpe)
        Me._fraTab_4.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._fraTab_4, "_fraTab_4")
        Me._fraTab_4.Name = "_fraTab_4"
        Me._fraTab_4.TabStop = False
        Me.fraLanguage.Controls.Add(Me.rdoLanguage1)
        Me.fraLanguage.Controls.Add(Me.rdoLanguage0)
        resources.ApplyResources(Me.fraLanguage, "fraLanguage")
        Me.fraLanguage.Name = "fraLanguage"
        Me.fraLanguage.TabStop = False
        resources.ApplyResources(Me.rdoLanguage1, "rdoLanguage1")
        Me.rdoLanguage1.Name = "rdoLanguage1"
        Me.rdoLanguage1.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.rdoLanguage0, "rdoLanguage0")
        Me.rdoLanguage0.Name = "rdoLanguage0"
        Me.rdoLanguage0.UseVisualStyleBackColor = True
        Me.fraCollision.Controls.Add(Me.chkEnableCollision)
        resources.ApplyResources(Me.fraCollision, "fraCollision")
        Me.fraCollision.Name = "fraCollision"
        Me.fraCollision.TabStop = False
        resources.ApplyResources(Me.chkEnableCollision, "chkEnableCollision")
        Me.chkEnableCollision.Checked = True
        Me.chkEnableCollision.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEnableCollision.Name = "chkEnableCollision"
        Me.chkEnableCollision.UseVisualStyleBackColor = True
        Me._cmdInit_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._cmdInit_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmdInit_5.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._cmdInit_5, "_cmdInit_5")
        Me._cmdInit_5.Name = "_cmdInit_5"
        Me._cmdInit_5.UseVisualStyleBackColor = False
        Me.fraLight.BackColor = System.Drawing.SystemColors.Control
        Me.fraLight.Controls.Add(Me.chkLight)
        Me.fraLight.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.fraLight, "fraLight")
        Me.fraLight.Name = "fraLight"
        Me.fraLight.TabStop = False
        resources.ApplyResources(Me.chkLight, "chkLight")
        Me.chkLight.BackColor = System.Drawing.SystemColors.Control
        Me.chkLight.Checked = True
        Me.chkLight.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLight.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkLight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLight.Name = "chkLight"
        Me.chkLight.UseVisualStyleBackColor = False
        Me.fraSrch.BackColor = System.Drawing.SystemColors.Control
        Me.fraSrch.Controls.Add(Me.lblSrchValNum)
        Me.fraSrch.Controls.Add(Me.chkSrch)
        Me.fraSrch.Controls.Add(Me.lblSrch)
        Me.fraSrch.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.fraSrch, "fraSrch")
        Me.fraSrch.Name = "fraSrch"
        Me.fraSrch.TabStop = False
        resources.ApplyResources(Me.lblSrchValNum, "lblSrchValNum")
        Me.lblSrchValNum.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.lblSrchValNum.Name = "lblSrchValNum"
        Me.lblSrchValNum.ReadOnly = True
        Me.lblSrchValNum.Value = New Decimal(New Integer() {10, 0, 0, 0})
        resources.ApplyResources(Me.chkSrch, "chkSrch")
        Me.chkSrch.BackColor = System.Drawing.SystemColors.Control
        Me.chkSrch.Checked = True
        Me.chkSrch.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSrch.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSrch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSrch.Name = "chkSrch"
        Me.chkSrch.UseVisualStyleBackColor = False
        resources.ApplyResources(Me.lblSrch, "lblSrch")
        Me.lblSrch.BackColor = System.Drawing.SystemColors.Control
        Me.lblSrch.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSrch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSrch.Name = "lblSrch"
        Me.fraOpe.BackColor = System.Drawing.SystemColors.Control
        Me.fraOpe.Controls.Add(Me._sldOpe_5)
        Me.fraOpe.Controls.Add(Me._sldOpe_0)
        Me.fraOpe.Controls.Add(Me._sldOpe_4)
        Me.fraOpe.Controls.Add(Me._lblOpe_0)
        Me.fraOpe.Controls.Add(Me._sldOpe_3)
        Me.fraOpe.Controls.Add(Me._lblOpe_1)
        Me.fraOpe.Controls.Add(Me._sldOpe_2)
        Me.fraOpe.Controls.Add(Me._lblOpe_2)
        Me.fraOpe.Controls.Add(Me._sldOpe_1)
        Me.fraOpe.Controls.Add(Me._lblOpe_3)
        Me.fraOpe.Controls.Add(Me._lblOpe_4)
        Me.fraOpe.Controls.Add(Me._lblOpe_5)
        Me.fraOpe.Controls.Add(Me.lblQuick)
        Me.fraOpe.Controls.Add(Me.lblSlow)
        Me.fraOpe.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.fraOpe, "fraOpe")
        Me.fraOpe.Name = "fraOpe"
        Me.fraOpe.TabStop = False
        resources.ApplyResources(Me._sldOpe_5, "_sldOpe_5")
        Me._sldOpe_5.Maximum = 100
        Me._sldOpe_5.Minimum = 1
        Me._sldOpe_5.Name = "_sldOpe_5"
        Me._sldOpe_5.TickStyle = System.Windows.Forms.TickStyle.None
        Me._sldOpe_5.Value = 1
        resources.ApplyResources(Me._sldOpe_0, "_sldOpe_0")
        Me._sldOpe_0.Maximum = 100
        Me._sldOpe_0.Minimum = 1
        Me._sldOpe_0.Name = "_sldOpe_0"
        Me._sldOpe_0.TickStyle = System.Windows.Forms.TickStyle.None
        Me._sldOpe_0.Value = 1
        resources.ApplyResources(Me._sldOpe_4, "_sldOpe_4")
        Me._sldOpe_4.Maximum = 100
        Me._sldOpe_4.Minimum = 1
        Me._sldOpe_4.Name = "_sldOpe_4"
        Me._sldOpe_4.TickStyle = System.Windows.Forms.TickStyle.None
        Me._sldOpe_4.Value = 1
        resources.ApplyResources(Me._lblOpe_0, "_lblOpe_0")
        Me._lblOpe_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblOpe_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOpe_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOpe_0.Name = "_lblOpe_0"
        resources.ApplyResources(Me._sldOpe_3, "_sldOpe_3")
        Me._sldOpe_3.Maximum = 100
        Me._sldOpe_3.Minimum = 1
        Me._sldOpe_3.Name = "_sldOpe_3"
        Me._sldOpe_3.TickStyle = System.Windows.Forms.TickStyle.None
        Me._sldOpe_3.Value = 1
        resources.ApplyResources(Me._lblOpe_1, "_lblOpe_1")
        Me._lblOpe_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblOpe_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOpe_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOpe_1.Name = "_lblOpe_1"
        resources.ApplyResources(Me._sldOpe_2, "_sldOpe_2")
        Me._sldOpe_2.Maximum = 100
        Me._sldOpe_2.Minimum = 1
        Me._sldOpe_2.Name = "_sldOpe_2"
        Me._sldOpe_2.TickStyle = System.Windows.Forms.TickStyle.None
        Me._sldOpe_2.Value = 1
        resources.ApplyResources(Me._lblOpe_2, "_lblOpe_2")
        Me._lblOpe_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblOpe_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOpe_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOpe_2.Name = "_lblOpe_2"
        resources.ApplyResources(Me._sldOpe_1, "_sldOpe_1")
        Me._sldOpe_1.Maximum = 100
        Me._sldOpe_1.Minimum = 1
        Me._sldOpe_1.Name = "_sldOpe_1"
        Me._sldOpe_1.TickStyle = System.Windows.Forms.TickStyle.None
        Me._sldOpe_1.Value = 1
        resources.ApplyResources(Me._lblOpe_3, "_lblOpe_3")
        Me._lblOpe_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblOpe_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOpe_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOpe_3.Name = "_lblOpe_3"
        resources.ApplyResources(Me._lblOpe_4, "_lblOpe_4")
        Me._lblOpe_4.BackColor = System.Drawing.SystemColors.Control
        Me._lblOpe_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOpe_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOpe_4.Name = "_lblOpe_4"
        resources.ApplyResources(Me._lblOpe_5, "_lblOpe_5")
        Me._lblOpe_5.BackColor = System.Drawing.SystemColors.Control
        Me._lblOpe_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOpe_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOpe_5.Name = "_lblOpe_5"
        Me.lblQuick.BackColor = System.Drawing.SystemColors.Control
        Me.lblQuick.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblQuick.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.lblQuick, "lblQuick")
        Me.lblQuick.Name = "lblQuick"
        resources.ApplyResources(Me.lblSlow, "lblSlow")
        Me.lblSlow.BackColor = System.Drawing.SystemColors.Control
        Me.lblSlow.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSlow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSlow.Name = "lblSlow"
        Me._fraTab_1.BackColor = System.Drawing.SystemColors.Control
        Me._fraTab_1.Controls.Add(Me.grpToolChange)
        Me._fraTab_1.Controls.Add(Me.fraSing)
        Me._fraTab_1.Controls.Add(Me.fraGrid)
        Me._fraTab_1.Controls.Add(Me._cmdInit_2)
        Me._fraTab_1.Controls.Add(Me.fraColor)
        Me._fraTab_1.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me._fraTab_1, "_fraTab_1")
        Me._fraTab_1.Name = "_fraTab_1"
        Me._fraTab_1.TabStop = False
        Me.grpToolChange.Controls.Add(Me.chkToolAutoChange)
        resources.ApplyResources(Me.grpToolChange, "grpToolChange")
        Me.grpToolChange.Name = "grpToolChange"
        Me.grpToolChange.TabStop = False
        resources.ApplyResources(Me.chkToolAutoChange, "chkToolAutoChange")
        Me.chkToolAutoChange.Name = "chkToolAutoChange"
        Me.chkToolAutoChange.UseVisualStyleBackColor = True
        Me.fraSing.Controls.Add(Me._lblSingValNum_1)
        Me.fraSing.Controls.Add(Me._lblSingValNum_0)
        Me.fraSing.Controls.Add(Me._lblSing_1)
        Me.fraSing.Controls.Add(Me._lblSing_0)
        resources.ApplyResources(Me.fraSing, "fraSing")
        Me.fraSing.Name = "fraSing"
        Me.fraSing.TabStop = False
        resources.ApplyResources(Me._lblSingValNum_1, "_lblSingValNum_1")
        Me._lblSingValNum_1.Maximum = New Decimal(New Integer() {90, 0, 0, 0})
        Me._lblSingValNum_1.Name = "_lblSingValNum_1"
        Me._lblSingValNum_1.ReadOnly = True
        Me._lblSingValNum_0.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        resources.ApplyResources(Me._lblSingValNum_0, "_lblSingValNum_0")
        Me._lblSingValNum_0.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me._lblSingValNum_0.Name = "_lblSingValNum_0"
        Me._lblSingValNum_0.ReadOnly = True
        resources.ApplyResources(Me._lblSing_1, "_lblSing_1")
        Me._lblSing_1.Name = "_lblSing_1"
        resources.ApplyResources(Me._lblSing_0, "_lblSing_0")
        Me._lblSing_0.Name = "_lblSing_0"
        Me.fraGrid.BackColor = System.Drawing.SystemColors.Control
        Me.fraGrid.Controls.Add(Me.lblIntValNum)
        Me.fraGrid.Controls.Add(Me._chkGrid_5)
        Me.fraGrid.Controls.Add(Me._chkGrid_4)
        Me.fraGrid.Controls.Add(Me._cmdColor_1)
        Me.fraGrid.Controls.Add(Me._cmdColor_2)
        Me.fraGrid.Controls.Add(Me._chkGrid_2)
        Me.fraGrid.Controls.Add(Me._chkGrid_1)
        Me.fraGrid.Controls.Add(Me._chkGrid_0)
        Me.fraGrid.Controls.Add(Me._chkGrid_3)
        Me.fraGrid.Controls.Add(Me.lblInt)
        Me.fraGrid.Controls.Add(Me._lblColor_1)
        Me.fraGrid.Controls.Add(Me._lblColor_2)
        Me.fraGrid.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.fraGrid, "fraGrid")
        Me.fraGrid.Name = "fraGrid"
        Me.fraGrid.TabStop = False
        resources.ApplyResources(Me.lblIntValNum, "lblIntValNum")
        Me.lblIntValNum.Increment = New Decimal(New Integer() {100, 0, 0, 0})
    End Sub
#End Region
End Class
