<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFacilitiesRegistration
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
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFacilitiesRegistration))
        Me.LabelFacilitiesName = New System.Windows.Forms.Label()
        Me.LabelWeldingRobot = New System.Windows.Forms.Label()
        Me.LabelWeldingPowerSupply = New System.Windows.Forms.Label()
        Me.LabelWireMaterial = New System.Windows.Forms.Label()
        Me.LabelWireDiameter = New System.Windows.Forms.Label()
        Me.TextBoxFacilitiesName = New System.Windows.Forms.TextBox()
        Me.ComboBoxWeldingRobot = New System.Windows.Forms.ComboBox()
        Me.ComboBoxWeldingPowerSupply = New System.Windows.Forms.ComboBox()
        Me.ComboBoxWireMaterial = New System.Windows.Forms.ComboBox()
        Me.ComboBoxWireDiameter = New System.Windows.Forms.ComboBox()
        Me.TabControl = New System.Windows.Forms.TabControl()
        Me.TabPagePowerSupply1 = New System.Windows.Forms.TabPage()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ButtonLoadFromData1 = New System.Windows.Forms.Button()
        Me.ComboBoxWireExtension1 = New System.Windows.Forms.ComboBox()
        Me.ComboBoxWeldingMethod1 = New System.Windows.Forms.ComboBox()
        Me.LabelWireExtension1 = New System.Windows.Forms.Label()
        Me.LabelWeldingMethod1 = New System.Windows.Forms.Label()
        Me.TabPagePowerSupply2 = New System.Windows.Forms.TabPage()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ButtonLoadFromData2 = New System.Windows.Forms.Button()
        Me.ComboBoxWireExtension2 = New System.Windows.Forms.ComboBox()
        Me.ComboBoxWeldingMethod2 = New System.Windows.Forms.ComboBox()
        Me.LabelWireExtension2 = New System.Windows.Forms.Label()
        Me.LabelWeldingMethod2 = New System.Windows.Forms.Label()
        Me.TabPagePowerSupply3 = New System.Windows.Forms.TabPage()
        Me.DataGridView3 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ButtonLoadFromData3 = New System.Windows.Forms.Button()
        Me.ComboBoxWireExtension3 = New System.Windows.Forms.ComboBox()
        Me.ComboBoxWeldingMethod3 = New System.Windows.Forms.ComboBox()
        Me.LabelWireExtension3 = New System.Windows.Forms.Label()
        Me.LabelWeldingMethod3 = New System.Windows.Forms.Label()
        Me.TabPagePowerSupply4 = New System.Windows.Forms.TabPage()
        Me.DataGridView4 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn22 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn23 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn24 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ButtonLoadFromData4 = New System.Windows.Forms.Button()
        Me.ComboBoxWireExtension4 = New System.Windows.Forms.ComboBox()
        Me.ComboBoxWeldingMethod4 = New System.Windows.Forms.ComboBox()
        Me.LabelWireExtension4 = New System.Windows.Forms.Label()
        Me.LabelWeldingMethod4 = New System.Windows.Forms.Label()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.ButtonOpen = New System.Windows.Forms.Button()
        Me.ButtonReset = New System.Windows.Forms.Button()
        Me.TabControl.SuspendLayout()
        Me.TabPagePowerSupply1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPagePowerSupply2.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPagePowerSupply3.SuspendLayout()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPagePowerSupply4.SuspendLayout()
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelFacilitiesName
        '
        Me.LabelFacilitiesName.AutoSize = True
        Me.LabelFacilitiesName.Location = New System.Drawing.Point(15, 23)
        Me.LabelFacilitiesName.Name = "LabelFacilitiesName"
        Me.LabelFacilitiesName.Size = New System.Drawing.Size(55, 15)
        Me.LabelFacilitiesName.TabIndex = 0
        Me.LabelFacilitiesName.Text = "設備名称"
        '
        'LabelWeldingRobot
        '
        Me.LabelWeldingRobot.AutoSize = True
        Me.LabelWeldingRobot.Location = New System.Drawing.Point(15, 63)
        Me.LabelWeldingRobot.Name = "LabelWeldingRobot"
        Me.LabelWeldingRobot.Size = New System.Drawing.Size(65, 15)
        Me.LabelWeldingRobot.TabIndex = 1
        Me.LabelWeldingRobot.Text = "溶接ロボット"
        '
        'LabelWeldingPowerSupply
        '
        Me.LabelWeldingPowerSupply.AutoSize = True
        Me.LabelWeldingPowerSupply.Location = New System.Drawing.Point(15, 104)
        Me.LabelWeldingPowerSupply.Name = "LabelWeldingPowerSupply"
        Me.LabelWeldingPowerSupply.Size = New System.Drawing.Size(55, 15)
        Me.LabelWeldingPowerSupply.TabIndex = 2
        Me.LabelWeldingPowerSupply.Text = "溶接電源"
        '
        'LabelWireMaterial
        '
        Me.LabelWireMaterial.AutoSize = True
        Me.LabelWireMaterial.Location = New System.Drawing.Point(15, 143)
        Me.LabelWireMaterial.Name = "LabelWireMaterial"
        Me.LabelWireMaterial.Size = New System.Drawing.Size(59, 15)
        Me.LabelWireMaterial.TabIndex = 3
        Me.LabelWireMaterial.Text = "ワイヤ材質"
        '
        'LabelWireDiameter
        '
        Me.LabelWireDiameter.AutoSize = True
        Me.LabelWireDiameter.Location = New System.Drawing.Point(15, 183)
        Me.LabelWireDiameter.Name = "LabelWireDiameter"
        Me.LabelWireDiameter.Size = New System.Drawing.Size(81, 15)
        Me.LabelWireDiameter.TabIndex = 4
        Me.LabelWireDiameter.Text = "ワイヤ径[mm]"
        '
        'TextBoxFacilitiesName
        '
        Me.TextBoxFacilitiesName.Location = New System.Drawing.Point(174, 19)
        Me.TextBoxFacilitiesName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TextBoxFacilitiesName.MaxLength = 50
        Me.TextBoxFacilitiesName.Name = "TextBoxFacilitiesName"
        Me.TextBoxFacilitiesName.Size = New System.Drawing.Size(140, 23)
        Me.TextBoxFacilitiesName.TabIndex = 0
        '
        'ComboBoxWeldingRobot
        '
        Me.ComboBoxWeldingRobot.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxWeldingRobot.FormattingEnabled = True
        Me.ComboBoxWeldingRobot.Location = New System.Drawing.Point(174, 59)
        Me.ComboBoxWeldingRobot.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ComboBoxWeldingRobot.Name = "ComboBoxWeldingRobot"
        Me.ComboBoxWeldingRobot.Size = New System.Drawing.Size(140, 23)
        Me.ComboBoxWeldingRobot.TabIndex = 1
        '
        'ComboBoxWeldingPowerSupply
        '
        Me.ComboBoxWeldingPowerSupply.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxWeldingPowerSupply.FormattingEnabled = True
        Me.ComboBoxWeldingPowerSupply.Location = New System.Drawing.Point(174, 100)
        Me.ComboBoxWeldingPowerSupply.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ComboBoxWeldingPowerSupply.Name = "ComboBoxWeldingPowerSupply"
        Me.ComboBoxWeldingPowerSupply.Size = New System.Drawing.Size(140, 23)
        Me.ComboBoxWeldingPowerSupply.TabIndex = 2
        '
        'ComboBoxWireMaterial
        '
        Me.ComboBoxWireMaterial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxWireMaterial.FormattingEnabled = True
        Me.ComboBoxWireMaterial.Location = New System.Drawing.Point(174, 139)
        Me.ComboBoxWireMaterial.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ComboBoxWireMaterial.Name = "ComboBoxWireMaterial"
        Me.ComboBoxWireMaterial.Size = New System.Drawing.Size(140, 23)
        Me.ComboBoxWireMaterial.TabIndex = 3
        '
        'ComboBoxWireDiameter
        '
        Me.ComboBoxWireDiameter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxWireDiameter.FormattingEnabled = True
        Me.ComboBoxWireDiameter.Location = New System.Drawing.Point(174, 179)
        Me.ComboBoxWireDiameter.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ComboBoxWireDiameter.Name = "ComboBoxWireDiameter"
        Me.ComboBoxWireDiameter.Size = New System.Drawing.Size(140, 23)
        Me.ComboBoxWireDiameter.TabIndex = 4
        '
        'TabControl
        '
        Me.TabControl.Controls.Add(Me.TabPagePowerSupply1)
        Me.TabControl.Controls.Add(Me.TabPagePowerSupply2)
        Me.TabControl.Controls.Add(Me.TabPagePowerSupply3)
        Me.TabControl.Controls.Add(Me.TabPagePowerSupply4)
        Me.TabControl.Location = New System.Drawing.Point(8, 218)
        Me.TabControl.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(483, 240)
        Me.TabControl.TabIndex = 5
        '
        'TabPagePowerSupply1
        '
        Me.TabPagePowerSupply1.Controls.Add(Me.DataGridView1)
        Me.TabPagePowerSupply1.Controls.Add(Me.ButtonLoadFromData1)
        Me.TabPagePowerSupply1.Controls.Add(Me.ComboBoxWireExtension1)
        Me.TabPagePowerSupply1.Controls.Add(Me.ComboBoxWeldingMethod1)
        Me.TabPagePowerSupply1.Controls.Add(Me.LabelWireExtension1)
        Me.TabPagePowerSupply1.Controls.Add(Me.LabelWeldingMethod1)
        Me.TabPagePowerSupply1.Location = New System.Drawing.Point(4, 24)
        Me.TabPagePowerSupply1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabPagePowerSupply1.Name = "TabPagePowerSupply1"
        Me.TabPagePowerSupply1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabPagePowerSupply1.Size = New System.Drawing.Size(475, 212)
        Me.TabPagePowerSupply1.TabIndex = 0
        Me.TabPagePowerSupply1.Text = "電源1"
        Me.TabPagePowerSupply1.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeColumns = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.ColumnHeadersVisible = False
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column8})
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle9
        Me.DataGridView1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.DataGridView1.Location = New System.Drawing.Point(7, 70)
        Me.DataGridView1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DataGridView1.RowTemplate.Height = 21
        Me.DataGridView1.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridView1.Size = New System.Drawing.Size(460, 135)
        Me.DataGridView1.TabIndex = 5
        Me.DataGridView1.TabStop = False
        '
        'Column1
        '
        Me.Column1.HeaderText = "Column1"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column2
        '
        Me.Column2.HeaderText = "Column2"
        Me.Column2.Name = "Column2"
        Me.Column2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column3
        '
        Me.Column3.HeaderText = "Column3"
        Me.Column3.Name = "Column3"
        Me.Column3.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column4
        '
        Me.Column4.HeaderText = "Column4"
        Me.Column4.Name = "Column4"
        Me.Column4.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column5
        '
        Me.Column5.HeaderText = "Column5"
        Me.Column5.Name = "Column5"
        Me.Column5.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column6
        '
        Me.Column6.HeaderText = "Column6"
        Me.Column6.Name = "Column6"
        Me.Column6.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column7
        '
        Me.Column7.HeaderText = "Column7"
        Me.Column7.Name = "Column7"
        Me.Column7.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column8
        '
        Me.Column8.HeaderText = "Column8"
        Me.Column8.Name = "Column8"
        Me.Column8.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ButtonLoadFromData1
        '
        Me.ButtonLoadFromData1.Location = New System.Drawing.Point(335, 36)
        Me.ButtonLoadFromData1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonLoadFromData1.Name = "ButtonLoadFromData1"
        Me.ButtonLoadFromData1.Size = New System.Drawing.Size(127, 29)
        Me.ButtonLoadFromData1.TabIndex = 2
        Me.ButtonLoadFromData1.Text = "データから読込み"
        Me.ButtonLoadFromData1.UseVisualStyleBackColor = True
        '
        'ComboBoxWireExtension1
        '
        Me.ComboBoxWireExtension1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxWireExtension1.FormattingEnabled = True
        Me.ComboBoxWireExtension1.Location = New System.Drawing.Point(164, 38)
        Me.ComboBoxWireExtension1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ComboBoxWireExtension1.Name = "ComboBoxWireExtension1"
        Me.ComboBoxWireExtension1.Size = New System.Drawing.Size(140, 23)
        Me.ComboBoxWireExtension1.TabIndex = 1
        '
        'ComboBoxWeldingMethod1
        '
        Me.ComboBoxWeldingMethod1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxWeldingMethod1.FormattingEnabled = True
        Me.ComboBoxWeldingMethod1.Location = New System.Drawing.Point(164, 6)
        Me.ComboBoxWeldingMethod1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ComboBoxWeldingMethod1.Name = "ComboBoxWeldingMethod1"
        Me.ComboBoxWeldingMethod1.Size = New System.Drawing.Size(140, 23)
        Me.ComboBoxWeldingMethod1.TabIndex = 0
        '
        'LabelWireExtension1
        '
        Me.LabelWireExtension1.AutoSize = True
        Me.LabelWireExtension1.Location = New System.Drawing.Point(10, 42)
        Me.LabelWireExtension1.Name = "LabelWireExtension1"
        Me.LabelWireExtension1.Size = New System.Drawing.Size(94, 15)
        Me.LabelWireExtension1.TabIndex = 1
        Me.LabelWireExtension1.Text = "突出し長さ[mm]"
        '
        'LabelWeldingMethod1
        '
        Me.LabelWeldingMethod1.AutoSize = True
        Me.LabelWeldingMethod1.Location = New System.Drawing.Point(10, 10)
        Me.LabelWeldingMethod1.Name = "LabelWeldingMethod1"
        Me.LabelWeldingMethod1.Size = New System.Drawing.Size(43, 15)
        Me.LabelWeldingMethod1.TabIndex = 0
        Me.LabelWeldingMethod1.Text = "溶接法"
        '
        'TabPagePowerSupply2
        '
        Me.TabPagePowerSupply2.Controls.Add(Me.DataGridView2)
        Me.TabPagePowerSupply2.Controls.Add(Me.ButtonLoadFromData2)
        Me.TabPagePowerSupply2.Controls.Add(Me.ComboBoxWireExtension2)
        Me.TabPagePowerSupply2.Controls.Add(Me.ComboBoxWeldingMethod2)
        Me.TabPagePowerSupply2.Controls.Add(Me.LabelWireExtension2)
        Me.TabPagePowerSupply2.Controls.Add(Me.LabelWeldingMethod2)
        Me.TabPagePowerSupply2.Location = New System.Drawing.Point(4, 24)
        Me.TabPagePowerSupply2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabPagePowerSupply2.Name = "TabPagePowerSupply2"
        Me.TabPagePowerSupply2.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabPagePowerSupply2.Size = New System.Drawing.Size(475, 212)
        Me.TabPagePowerSupply2.TabIndex = 1
        Me.TabPagePowerSupply2.Text = "電源2"
        Me.TabPagePowerSupply2.UseVisualStyleBackColor = True
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.AllowUserToResizeColumns = False
        Me.DataGridView2.AllowUserToResizeRows = False
        Me.DataGridView2.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.ColumnHeadersVisible = False
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8})
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView2.DefaultCellStyle = DataGridViewCellStyle10
        Me.DataGridView2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.DataGridView2.Location = New System.Drawing.Point(7, 70)
        Me.DataGridView2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DataGridView2.MultiSelect = False
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.RowHeadersVisible = False
        Me.DataGridView2.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DataGridView2.RowTemplate.Height = 21
        Me.DataGridView2.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.DataGridView2.Size = New System.Drawing.Size(460, 135)
        Me.DataGridView2.TabIndex = 11
        Me.DataGridView2.TabStop = False
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Column1"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Column2"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Column3"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "Column4"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "Column5"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "Column6"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "Column7"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.HeaderText = "Column8"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ButtonLoadFromData2
        '
        Me.ButtonLoadFromData2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonLoadFromData2.Location = New System.Drawing.Point(335, 36)
        Me.ButtonLoadFromData2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonLoadFromData2.Name = "ButtonLoadFromData2"
        Me.ButtonLoadFromData2.Size = New System.Drawing.Size(127, 29)
        Me.ButtonLoadFromData2.TabIndex = 2
        Me.ButtonLoadFromData2.Text = "データから読込み"
        Me.ButtonLoadFromData2.UseVisualStyleBackColor = True
        '
        'ComboBoxWireExtension2
        '
        Me.ComboBoxWireExtension2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxWireExtension2.FormattingEnabled = True
        Me.ComboBoxWireExtension2.Location = New System.Drawing.Point(164, 38)
        Me.ComboBoxWireExtension2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ComboBoxWireExtension2.Name = "ComboBoxWireExtension2"
        Me.ComboBoxWireExtension2.Size = New System.Drawing.Size(140, 23)
        Me.ComboBoxWireExtension2.TabIndex = 1
        '
        'ComboBoxWeldingMethod2
        '
        Me.ComboBoxWeldingMethod2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxWeldingMethod2.FormattingEnabled = True
        Me.ComboBoxWeldingMethod2.Location = New System.Drawing.Point(164, 6)
        Me.ComboBoxWeldingMethod2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ComboBoxWeldingMethod2.Name = "ComboBoxWeldingMethod2"
        Me.ComboBoxWeldingMethod2.Size = New System.Drawing.Size(140, 23)
        Me.ComboBoxWeldingMethod2.TabIndex = 0
        '
        'LabelWireExtension2
        '
        Me.LabelWireExtension2.AutoSize = True
        Me.LabelWireExtension2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelWireExtension2.Location = New System.Drawing.Point(10, 42)
        Me.LabelWireExtension2.Name = "LabelWireExtension2"
        Me.LabelWireExtension2.Size = New System.Drawing.Size(94, 15)
        Me.LabelWireExtension2.TabIndex = 7
        Me.LabelWireExtension2.Text = "突出し長さ[mm]"
        '
        'LabelWeldingMethod2
        '
        Me.LabelWeldingMethod2.AutoSize = True
        Me.LabelWeldingMethod2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelWeldingMethod2.Location = New System.Drawing.Point(10, 10)
        Me.LabelWeldingMethod2.Name = "LabelWeldingMethod2"
        Me.LabelWeldingMethod2.Size = New System.Drawing.Size(43, 15)
        Me.LabelWeldingMethod2.TabIndex = 6
        Me.LabelWeldingMethod2.Text = "溶接法"
        '
        'TabPagePowerSupply3
        '
        Me.TabPagePowerSupply3.Controls.Add(Me.DataGridView3)
        Me.TabPagePowerSupply3.Controls.Add(Me.ButtonLoadFromData3)
        Me.TabPagePowerSupply3.Controls.Add(Me.ComboBoxWireExtension3)
        Me.TabPagePowerSupply3.Controls.Add(Me.ComboBoxWeldingMethod3)
        Me.TabPagePowerSupply3.Controls.Add(Me.LabelWireExtension3)
        Me.TabPagePowerSupply3.Controls.Add(Me.LabelWeldingMethod3)
        Me.TabPagePowerSupply3.Location = New System.Drawing.Point(4, 24)
        Me.TabPagePowerSupply3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabPagePowerSupply3.Name = "TabPagePowerSupply3"
        Me.TabPagePowerSupply3.Size = New System.Drawing.Size(475, 212)
        Me.TabPagePowerSupply3.TabIndex = 2
        Me.TabPagePowerSupply3.Text = "電源3"
        Me.TabPagePowerSupply3.UseVisualStyleBackColor = True
        '
        'DataGridView3
        '
        Me.DataGridView3.AllowUserToAddRows = False
        Me.DataGridView3.AllowUserToDeleteRows = False
        Me.DataGridView3.AllowUserToResizeColumns = False
        Me.DataGridView3.AllowUserToResizeRows = False
        Me.DataGridView3.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView3.ColumnHeadersVisible = False
        Me.DataGridView3.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn9, Me.DataGridViewTextBoxColumn10, Me.DataGridViewTextBoxColumn11, Me.DataGridViewTextBoxColumn12, Me.DataGridViewTextBoxColumn13, Me.DataGridViewTextBoxColumn14, Me.DataGridViewTextBoxColumn15, Me.DataGridViewTextBoxColumn16})
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView3.DefaultCellStyle = DataGridViewCellStyle11
        Me.DataGridView3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.DataGridView3.Location = New System.Drawing.Point(7, 70)
        Me.DataGridView3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DataGridView3.MultiSelect = False
        Me.DataGridView3.Name = "DataGridView3"
        Me.DataGridView3.RowHeadersVisible = False
        Me.DataGridView3.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DataGridView3.RowTemplate.Height = 21
        Me.DataGridView3.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.DataGridView3.Size = New System.Drawing.Size(460, 135)
        Me.DataGridView3.TabIndex = 17
        Me.DataGridView3.TabStop = False
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.HeaderText = "Column1"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn9.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.HeaderText = "Column2"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn10.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.HeaderText = "Column3"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn11.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.HeaderText = "Column4"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn12.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.HeaderText = "Column5"
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn13.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.HeaderText = "Column6"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn14.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn15
        '
        Me.DataGridViewTextBoxColumn15.HeaderText = "Column7"
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        Me.DataGridViewTextBoxColumn15.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn15.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn16
        '
        Me.DataGridViewTextBoxColumn16.HeaderText = "Column8"
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        Me.DataGridViewTextBoxColumn16.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn16.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ButtonLoadFromData3
        '
        Me.ButtonLoadFromData3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonLoadFromData3.Location = New System.Drawing.Point(335, 36)
        Me.ButtonLoadFromData3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonLoadFromData3.Name = "ButtonLoadFromData3"
        Me.ButtonLoadFromData3.Size = New System.Drawing.Size(127, 29)
        Me.ButtonLoadFromData3.TabIndex = 2
        Me.ButtonLoadFromData3.Text = "データから読込み"
        Me.ButtonLoadFromData3.UseVisualStyleBackColor = True
        '
        'ComboBoxWireExtension3
        '
        Me.ComboBoxWireExtension3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxWireExtension3.FormattingEnabled = True
        Me.ComboBoxWireExtension3.Location = New System.Drawing.Point(164, 38)
        Me.ComboBoxWireExtension3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ComboBoxWireExtension3.Name = "ComboBoxWireExtension3"
        Me.ComboBoxWireExtension3.Size = New System.Drawing.Size(140, 23)
        Me.ComboBoxWireExtension3.TabIndex = 1
        '
        'ComboBoxWeldingMethod3
        '
        Me.ComboBoxWeldingMethod3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxWeldingMethod3.FormattingEnabled = True
        Me.ComboBoxWeldingMethod3.Location = New System.Drawing.Point(164, 6)
        Me.ComboBoxWeldingMethod3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ComboBoxWeldingMethod3.Name = "ComboBoxWeldingMethod3"
        Me.ComboBoxWeldingMethod3.Size = New System.Drawing.Size(140, 23)
        Me.ComboBoxWeldingMethod3.TabIndex = 0
        '
        'LabelWireExtension3
        '
        Me.LabelWireExtension3.AutoSize = True
        Me.LabelWireExtension3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelWireExtension3.Location = New System.Drawing.Point(10, 42)
        Me.LabelWireExtension3.Name = "LabelWireExtension3"
        Me.LabelWireExtension3.Size = New System.Drawing.Size(94, 15)
        Me.LabelWireExtension3.TabIndex = 13
        Me.LabelWireExtension3.Text = "突出し長さ[mm]"
        '
        'LabelWeldingMethod3
        '
        Me.LabelWeldingMethod3.AutoSize = True
        Me.LabelWeldingMethod3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelWeldingMethod3.Location = New System.Drawing.Point(10, 10)
        Me.LabelWeldingMethod3.Name = "LabelWeldingMethod3"
        Me.LabelWeldingMethod3.Size = New System.Drawing.Size(43, 15)
        Me.LabelWeldingMethod3.TabIndex = 12
        Me.LabelWeldingMethod3.Text = "溶接法"
        '
        'TabPagePowerSupply4
        '
        Me.TabPagePowerSupply4.Controls.Add(Me.DataGridView4)
        Me.TabPagePowerSupply4.Controls.Add(Me.ButtonLoadFromData4)
        Me.TabPagePowerSupply4.Controls.Add(Me.ComboBoxWireExtension4)
        Me.TabPagePowerSupply4.Controls.Add(Me.ComboBoxWeldingMethod4)
        Me.TabPagePowerSupply4.Controls.Add(Me.LabelWireExtension4)
        Me.TabPagePowerSupply4.Controls.Add(Me.LabelWeldingMethod4)
        Me.TabPagePowerSupply4.Location = New System.Drawing.Point(4, 24)
        Me.TabPagePowerSupply4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TabPagePowerSupply4.Name = "TabPagePowerSupply4"
        Me.TabPagePowerSupply4.Size = New System.Drawing.Size(475, 212)
        Me.TabPagePowerSupply4.TabIndex = 3
        Me.TabPagePowerSupply4.Text = "電源4"
        Me.TabPagePowerSupply4.UseVisualStyleBackColor = True
        '
        'DataGridView4
        '
        Me.DataGridView4.AllowUserToAddRows = False
        Me.DataGridView4.AllowUserToDeleteRows = False
        Me.DataGridView4.AllowUserToResizeColumns = False
        Me.DataGridView4.AllowUserToResizeRows = False
        Me.DataGridView4.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridView4.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView4.ColumnHeadersVisible = False
        Me.DataGridView4.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn17, Me.DataGridViewTextBoxColumn18, Me.DataGridViewTextBoxColumn19, Me.DataGridViewTextBoxColumn20, Me.DataGridViewTextBoxColumn21, Me.DataGridViewTextBoxColumn22, Me.DataGridViewTextBoxColumn23, Me.DataGridViewTextBoxColumn24})
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView4.DefaultCellStyle = DataGridViewCellStyle12
        Me.DataGridView4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.DataGridView4.Location = New System.Drawing.Point(7, 70)
        Me.DataGridView4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DataGridView4.MultiSelect = False
        Me.DataGridView4.Name = "DataGridView4"
        Me.DataGridView4.RowHeadersVisible = False
        Me.DataGridView4.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DataGridView4.RowTemplate.Height = 21
        Me.DataGridView4.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.DataGridView4.Size = New System.Drawing.Size(460, 135)
        Me.DataGridView4.TabIndex = 17
        Me.DataGridView4.TabStop = False
        '
        'DataGridViewTextBoxColumn17
        '
        Me.DataGridViewTextBoxColumn17.HeaderText = "Column1"
        Me.DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
        Me.DataGridViewTextBoxColumn17.ReadOnly = True
        Me.DataGridViewTextBoxColumn17.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn17.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn18
        '
        Me.DataGridViewTextBoxColumn18.HeaderText = "Column2"
        Me.DataGridViewTextBoxColumn18.Name = "DataGridViewTextBoxColumn18"
        Me.DataGridViewTextBoxColumn18.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn18.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn19
        '
        Me.DataGridViewTextBoxColumn19.HeaderText = "Column3"
        Me.DataGridViewTextBoxColumn19.Name = "DataGridViewTextBoxColumn19"
        Me.DataGridViewTextBoxColumn19.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn19.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn20
        '
        Me.DataGridViewTextBoxColumn20.HeaderText = "Column4"
        Me.DataGridViewTextBoxColumn20.Name = "DataGridViewTextBoxColumn20"
        Me.DataGridViewTextBoxColumn20.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn20.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn21
        '
        Me.DataGridViewTextBoxColumn21.HeaderText = "Column5"
        Me.DataGridViewTextBoxColumn21.Name = "DataGridViewTextBoxColumn21"
        Me.DataGridViewTextBoxColumn21.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn21.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn22
        '
        Me.DataGridViewTextBoxColumn22.HeaderText = "Column6"
        Me.DataGridViewTextBoxColumn22.Name = "DataGridViewTextBoxColumn22"
        Me.DataGridViewTextBoxColumn22.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn22.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn23
        '
        Me.DataGridViewTextBoxColumn23.HeaderText = "Column7"
        Me.DataGridViewTextBoxColumn23.Name = "DataGridViewTextBoxColumn23"
        Me.DataGridViewTextBoxColumn23.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn23.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn24
        '
        Me.DataGridViewTextBoxColumn24.HeaderText = "Column8"
        Me.DataGridViewTextBoxColumn24.Name = "DataGridViewTextBoxColumn24"
        Me.DataGridViewTextBoxColumn24.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn24.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ButtonLoadFromData4
        '
        Me.ButtonLoadFromData4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonLoadFromData4.Location = New System.Drawing.Point(335, 36)
        Me.ButtonLoadFromData4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonLoadFromData4.Name = "ButtonLoadFromData4"
        Me.ButtonLoadFromData4.Size = New System.Drawing.Size(127, 29)
        Me.ButtonLoadFromData4.TabIndex = 2
        Me.ButtonLoadFromData4.Text = "データから読込み"
        Me.ButtonLoadFromData4.UseVisualStyleBackColor = True
        '
        'ComboBoxWireExtension4
        '
        Me.ComboBoxWireExtension4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxWireExtension4.FormattingEnabled = True
        Me.ComboBoxWireExtension4.Location = New System.Drawing.Point(164, 38)
        Me.ComboBoxWireExtension4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ComboBoxWireExtension4.Name = "ComboBoxWireExtension4"
        Me.ComboBoxWireExtension4.Size = New System.Drawing.Size(140, 23)
        Me.ComboBoxWireExtension4.TabIndex = 1
        '
        'ComboBoxWeldingMethod4
        '
        Me.ComboBoxWeldingMethod4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxWeldingMethod4.FormattingEnabled = True
        Me.ComboBoxWeldingMethod4.Location = New System.Drawing.Point(164, 6)
        Me.ComboBoxWeldingMethod4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ComboBoxWeldingMethod4.Name = "ComboBoxWeldingMethod4"
        Me.ComboBoxWeldingMethod4.Size = New System.Drawing.Size(140, 23)
        Me.ComboBoxWeldingMethod4.TabIndex = 0
        '
        'LabelWireExtension4
        '
        Me.LabelWireExtension4.AutoSize = True
        Me.LabelWireExtension4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelWireExtension4.Location = New System.Drawing.Point(10, 42)
        Me.LabelWireExtension4.Name = "LabelWireExtension4"
        Me.LabelWireExtension4.Size = New System.Drawing.Size(94, 15)
        Me.LabelWireExtension4.TabIndex = 13
        Me.LabelWireExtension4.Text = "突出し長さ[mm]"
        '
        'LabelWeldingMethod4
        '
        Me.LabelWeldingMethod4.AutoSize = True
        Me.LabelWeldingMethod4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelWeldingMethod4.Location = New System.Drawing.Point(10, 10)
        Me.LabelWeldingMethod4.Name = "LabelWeldingMethod4"
        Me.LabelWeldingMethod4.Size = New System.Drawing.Size(43, 15)
        Me.LabelWeldingMethod4.TabIndex = 12
        Me.LabelWeldingMethod4.Text = "溶接法"
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(289, 462)
        Me.ButtonOK.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(87, 29)
        Me.ButtonOK.TabIndex = 7
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Location = New System.Drawing.Point(384, 462)
        Me.ButtonCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(87, 29)
        Me.ButtonCancel.TabIndex = 8
        Me.ButtonCancel.Text = "キャンセル"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'ButtonOpen
        '
        Me.ButtonOpen.Location = New System.Drawing.Point(174, 462)
        Me.ButtonOpen.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ButtonOpen.Name = "ButtonOpen"
        Me.ButtonOpen.Size = New System.Drawing.Size(108, 29)
        Me.ButtonOpen.TabIndex = 6
        Me.ButtonOpen.Text = "ファイルから開く"
        Me.ButtonOpen.UseVisualStyleBackColor = True
        '
        'ButtonReset
        '
        Me.ButtonReset.Location = New System.Drawing.Point(373, 63)
        Me.ButtonReset.Name = "ButtonReset"
        Me.ButtonReset.Size = New System.Drawing.Size(75, 23)
        Me.ButtonReset.TabIndex = 9
        Me.ButtonReset.Text = "リセット"
        Me.ButtonReset.UseVisualStyleBackColor = True
        '
        'frmFacilitiesRegistration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(493, 496)
        Me.Controls.Add(Me.ButtonReset)
        Me.Controls.Add(Me.ButtonOpen)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.TabControl)
        Me.Controls.Add(Me.ComboBoxWireDiameter)
        Me.Controls.Add(Me.ComboBoxWireMaterial)
        Me.Controls.Add(Me.ComboBoxWeldingPowerSupply)
        Me.Controls.Add(Me.ComboBoxWeldingRobot)
        Me.Controls.Add(Me.TextBoxFacilitiesName)
        Me.Controls.Add(Me.LabelWireDiameter)
        Me.Controls.Add(Me.LabelWireMaterial)
        Me.Controls.Add(Me.LabelWeldingPowerSupply)
        Me.Controls.Add(Me.LabelWeldingRobot)
        Me.Controls.Add(Me.LabelFacilitiesName)
        Me.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFacilitiesRegistration"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "設備登録"
        Me.TabControl.ResumeLayout(False)
        Me.TabPagePowerSupply1.ResumeLayout(False)
        Me.TabPagePowerSupply1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPagePowerSupply2.ResumeLayout(False)
        Me.TabPagePowerSupply2.PerformLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPagePowerSupply3.ResumeLayout(False)
        Me.TabPagePowerSupply3.PerformLayout()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPagePowerSupply4.ResumeLayout(False)
        Me.TabPagePowerSupply4.PerformLayout()
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelFacilitiesName As Label
    Friend WithEvents LabelWeldingRobot As Label
    Friend WithEvents LabelWeldingPowerSupply As Label
    Friend WithEvents LabelWireMaterial As Label
    Friend WithEvents LabelWireDiameter As Label
    Friend WithEvents TextBoxFacilitiesName As TextBox
    Friend WithEvents ComboBoxWeldingRobot As ComboBox
    Friend WithEvents ComboBoxWeldingPowerSupply As ComboBox
    Friend WithEvents ComboBoxWireMaterial As ComboBox
    Friend WithEvents ComboBoxWireDiameter As ComboBox
    Friend WithEvents TabControl As TabControl
    Friend WithEvents TabPagePowerSupply1 As TabPage
    Friend WithEvents ComboBoxWireExtension1 As ComboBox
    Friend WithEvents ComboBoxWeldingMethod1 As ComboBox
    Friend WithEvents LabelWireExtension1 As Label
    Friend WithEvents LabelWeldingMethod1 As Label
    Friend WithEvents TabPagePowerSupply2 As TabPage
    Friend WithEvents TabPagePowerSupply3 As TabPage
    Friend WithEvents TabPagePowerSupply4 As TabPage
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents ButtonLoadFromData1 As Button
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents Column5 As DataGridViewTextBoxColumn
    Friend WithEvents Column6 As DataGridViewTextBoxColumn
    Friend WithEvents Column7 As DataGridViewTextBoxColumn
    Friend WithEvents Column8 As DataGridViewTextBoxColumn
    Friend WithEvents ButtonOK As Button
    Friend WithEvents ButtonCancel As Button
    Friend WithEvents ButtonOpen As Button
    Friend WithEvents DataGridView2 As DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As DataGridViewTextBoxColumn
    Friend WithEvents ButtonLoadFromData2 As Button
    Friend WithEvents ComboBoxWireExtension2 As ComboBox
    Friend WithEvents ComboBoxWeldingMethod2 As ComboBox
    Friend WithEvents LabelWireExtension2 As Label
    Friend WithEvents LabelWeldingMethod2 As Label
    Friend WithEvents DataGridView3 As DataGridView
    Friend WithEvents DataGridViewTextBoxColumn9 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn10 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn11 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn12 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn13 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn14 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn15 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn16 As DataGridViewTextBoxColumn
    Friend WithEvents ButtonLoadFromData3 As Button
    Friend WithEvents ComboBoxWireExtension3 As ComboBox
    Friend WithEvents ComboBoxWeldingMethod3 As ComboBox
    Friend WithEvents LabelWireExtension3 As Label
    Friend WithEvents LabelWeldingMethod3 As Label
    Friend WithEvents DataGridView4 As DataGridView
    Friend WithEvents DataGridViewTextBoxColumn17 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn18 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn19 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn20 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn21 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn22 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn23 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn24 As DataGridViewTextBoxColumn
    Friend WithEvents ButtonLoadFromData4 As Button
    Friend WithEvents ComboBoxWireExtension4 As ComboBox
    Friend WithEvents ComboBoxWeldingMethod4 As ComboBox
    Friend WithEvents LabelWireExtension4 As Label
    Friend WithEvents LabelWeldingMethod4 As Label
    Friend WithEvents ButtonReset As Button
End Class
