' Edits one welding facility record: a name, a robot, a power supply, a wire material and a wire
' diameter, plus, for each of four power supplies, a welding method, a wire extension and a 3-row
' by 7-column grid of current, output and feed values. Values come from and go back to the shared
' FacilitiesInformationSettingData.Instance: Load copies them into the controls, OK copies the
' controls back and saves them, and Open fills the form from a file while leaving the shared
' instance as it was. The load-from-data buttons read raw 32-bit values out of a robot binary
' file, and the file's length selects its layout. When an output cell edit ends, or one of the
' power-supply, wire or per-tab combos changes, the feed row is recomputed as a quadratic in the
' output value, with coefficients looked up by the combo texts. Key handlers attached to each
' grid's edit box limit and clamp what can be typed in each row.
Imports System.IO

''' <summary>
''' CalcFlag gates all feed recalculation and stays False while Load fills the form, so combo
''' changes raised by that filling do not overwrite stored feed values. CellEditFlag is set when an
''' edit box appears and cleared by the first key press, which lets that key wipe a full-length
''' starting value. In every grid, column 0 holds read-only row labels and columns 1 to 7 hold
''' values; row 0 is current, row 1 output and row 2 feed.
''' </summary>
Public Class frmFacilitiesRegistration

    ''' <summary>設定入力欄のグリッドリスト</summary>
    Private dataGridViewList As List(Of DataGridView) = New List(Of DataGridView)
    ''' <summary>溶接法コンボボックスリスト</summary>
    Private comboBoxWeldingMethodList As List(Of ComboBox) = New List(Of ComboBox)
    ''' <summary>突き出し長さコンボボックスリスト</summary>
    Private comboBoxWireExtensionList As List(Of ComboBox) = New List(Of ComboBox)
    ''' <summary>算出可否フラグ</summary>
    Private CalcFlag As Boolean = False
    ''' <summary>セル編集開始フラグ</summary>
    Private CellEditFlag As Boolean = False

    ''' <summary>C5 ディレクトリ名</summary>
    Private ReadOnly C5FolderName As String = "BDC40"

    ''' <summary>C5 プログラムファイル名</summary>
    Private ReadOnly C5FileName As String = "J-7C.RBT"

    ''' <summary>C5 一括バイナリーファイル名</summary>
    Private ReadOnly C5AllName As String = "ALL_DATA.C5BIN"

    ''' <summary>C3C4 ディレクトリ名</summary>
    Private ReadOnly C3C4FolderName As String = "BDC30"

    ''' <summary>C3C4 プログラムファイル名</summary>
    Private ReadOnly C3C4FileName As String = "J-50.RBT"

    ''' <summary>
    ''' 初期化処理
    ''' </summary>
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        'コンボボックスアイテムの設定
        ComboBoxWeldingRobot.Items.AddRange(FacilitiesInformationDataList.WeldingRobot.Cast(Of Object).ToArray)
        ' These combos, together with the robot combo above, are filled once here. The form stores
        ' and restores only their SelectedIndex, so a saved index means a position in these item
        ' lists.
        ComboBoxWeldingPowerSupply.Items.AddRange(FacilitiesInformationDataList.PowerSupply.Cast(Of Object).ToArray)
        ComboBoxWireMaterial.Items.AddRange(FacilitiesInformationDataList.WireMaterial.Cast(Of Object).ToArray)
        ComboBoxWireDiameter.Items.AddRange(FacilitiesInformationDataList.WireDiameter.Cast(Of Object).ToArray)

        ' Each of the four tabs gets the same welding-method and wire-extension items, so an index
        ' saved for one tab points to the same entry on any other tab.
        ComboBoxWeldingMethod1.Items.AddRange(FacilitiesInformationDataList.WeldingMethod.Cast(Of Object).ToArray)
        ComboBoxWireExtension1.Items.AddRange(FacilitiesInformationDataList.WireExtension.Cast(Of Object).ToArray)
        ComboBoxWeldingMethod2.Items.AddRange(FacilitiesInformationDataList.WeldingMethod.Cast(Of Object).ToArray)
        ComboBoxWireExtension2.Items.AddRange(FacilitiesInformationDataList.WireExtension.Cast(Of Object).ToArray)
        ComboBoxWeldingMethod3.Items.AddRange(FacilitiesInformationDataList.WeldingMethod.Cast(Of Object).ToArray)
        ComboBoxWireExtension3.Items.AddRange(FacilitiesInformationDataList.WireExtension.Cast(Of Object).ToArray)
        ComboBoxWeldingMethod4.Items.AddRange(FacilitiesInformationDataList.WeldingMethod.Cast(Of Object).ToArray)
        ComboBoxWireExtension4.Items.AddRange(FacilitiesInformationDataList.WireExtension.Cast(Of Object).ToArray)

        'データグリッドリストの生成
        dataGridViewList = New List(Of DataGridView) From {DataGridView1,
                                                           DataGridView2,
                                                           DataGridView3,
                                                           DataGridView4}

        'コンボボックスリストの生成
        comboBoxWeldingMethodList = New List(Of ComboBox) From {ComboBoxWeldingMethod1,
                                                                ComboBoxWeldingMethod2,
                                                                ComboBoxWeldingMethod3,
                                                                ComboBoxWeldingMethod4}
        ' Both lists, like dataGridViewList above, are in tab order, so list position i belongs to
        ' power supply i + 1. CalcOutputValue subtracts 1 from the digit at the end of a grid's
        ' name to reach these lists, and ButtonReset walks all three lists together by the same
        ' index.
        comboBoxWireExtensionList = New List(Of ComboBox) From {ComboBoxWireExtension1,
                                                                ComboBoxWireExtension2,
                                                                ComboBoxWireExtension3,
                                                                ComboBoxWireExtension4}
    End Sub

    ''' <summary>
    ''' フォームロード時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FormFacilitiesRegistration_Load(sender As Object, e As EventArgs) Handles Me.Load
        '算出可否フラグをOFFにする
        CalcFlag = False
        '言語設定による表示項目変更
        Text = My.Resources.ResourceManager.GetString("frmFacilitiesRegistration")
        ' These captions, like the form title above, are looked up by a resource key that matches
        ' the control's name. The repeated per-tab labels and buttons below instead share one key
        ' each.
        LabelFacilitiesName.Text = My.Resources.ResourceManager.GetString("LabelFacilitiesName")
        LabelWeldingRobot.Text = My.Resources.ResourceManager.GetString("LabelWeldingRobot")
        LabelWeldingPowerSupply.Text = My.Resources.ResourceManager.GetString("LabelWeldingPowerSupply")
        LabelWireMaterial.Text = My.Resources.ResourceManager.GetString("LabelWireMaterial")
        LabelWireDiameter.Text = My.Resources.ResourceManager.GetString("LabelWireDiameter")
        TabPagePowerSupply1.Text = My.Resources.ResourceManager.GetString("TabPagePowerSupply1")
        TabPagePowerSupply2.Text = My.Resources.ResourceManager.GetString("TabPagePowerSupply2")
        TabPagePowerSupply3.Text = My.Resources.ResourceManager.GetString("TabPagePowerSupply3")
        TabPagePowerSupply4.Text = My.Resources.ResourceManager.GetString("TabPagePowerSupply4")

        LabelWeldingMethod1.Text = My.Resources.ResourceManager.GetString("LabelWeldingMethod")
        LabelWeldingMethod2.Text = My.Resources.ResourceManager.GetString("LabelWeldingMethod")
        LabelWeldingMethod3.Text = My.Resources.ResourceManager.GetString("LabelWeldingMethod")
        LabelWeldingMethod4.Text = My.Resources.ResourceManager.GetString("LabelWeldingMethod")
        LabelWireExtension1.Text = My.Resources.ResourceManager.GetString("LabelWireExtension")
        LabelWireExtension2.Text = My.Resources.ResourceManager.GetString("LabelWireExtension")
        LabelWireExtension3.Text = My.Resources.ResourceManager.GetString("LabelWireExtension")
        LabelWireExtension4.Text = My.Resources.ResourceManager.GetString("LabelWireExtension")
        ButtonLoadFromData1.Text = My.Resources.ResourceManager.GetString("ButtonLoadFromData")
        ButtonLoadFromData2.Text = My.Resources.ResourceManager.GetString("ButtonLoadFromData")
        ButtonLoadFromData3.Text = My.Resources.ResourceManager.GetString("ButtonLoadFromData")
        ButtonLoadFromData4.Text = My.Resources.ResourceManager.GetString("ButtonLoadFromData")
        ButtonOpen.Text = My.Resources.ResourceManager.GetString("ButtonOpen")
        ButtonOK.Text = My.Resources.ResourceManager.GetString("ButtonOK")
        ButtonCancel.Text = My.Resources.ResourceManager.GetString("ButtonCancel")
        ButtonReset.Text = My.Resources.ResourceManager.GetString("ButtonReset")

        'DataGridの行を生成する
        For Each target In dataGridViewList
            ' Splits the grid height, less 2 pixels, among the three rows; a grid 92 pixels high
            ' gets rows of (92 - 2) / 3 = 30 pixels. The template is set before Rows.Add because
            ' new rows are created from it.
            target.RowTemplate.Height = (target.Height - 2) / 3
            '行を追加する
            target.Rows.Add()
            ' Exactly three rows are added: index 0 current, 1 output, 2 feed. Every later loop
            ' over rows 0 to 2, and the row tests in the key and edit handlers, rely on this
            ' order.
            target.Rows.Add()
            target.Rows.Add()
            '列幅の自動調整を行う場合に折り返し表示にする
            target(0, 0).Style.WrapMode = DataGridViewTriState.True
            target(0, 1).Style.WrapMode = DataGridViewTriState.True
            target(0, 2).Style.WrapMode = DataGridViewTriState.True
            '初期行名の設定(セルへの追加)
            target(0, 0).Value = My.Resources.ResourceManager.GetString("DataGridViewCurrent")
            target(0, 1).Value = My.Resources.ResourceManager.GetString("DataGridViewOutput")
            target(0, 2).Value = My.Resources.ResourceManager.GetString("DataGridViewFeed")
            '選択状態でも背景色を変更しないようにする
            target(0, 0).ReadOnly = True
            ' ReadOnly also keeps DataGridView_KeyDown from blanking a label, because it only
            ' clears cells whose ReadOnly is False.
            target(0, 0).Style.SelectionBackColor = SystemColors.Window
            target(0, 0).Style.SelectionForeColor = SystemColors.ControlText
            target(0, 1).ReadOnly = True
            target(0, 1).Style.SelectionBackColor = SystemColors.Window
            target(0, 1).Style.SelectionForeColor = SystemColors.ControlText
            target(0, 2).ReadOnly = True
            target(0, 2).Style.SelectionBackColor = SystemColors.Window
            target(0, 2).Style.SelectionForeColor = SystemColors.ControlText
            '各溶接電源番目の設定値をデータグリッドに設定
            Dim powerSupplyIndex As Integer = Integer.Parse(target.Name.Substring(target.Name.Length - 1)) - 1
            Dim targetIndex As Integer = 1
            ' Each stored array fills columns 1, 2, 3 and onward of its row, in order. An array
            ' longer than the seven value columns would index past the last column and throw. A
            ' shorter one leaves the remaining cells unset.
            For Each v In FacilitiesInformationSettingData.Instance.ListPowerSupplySettings(powerSupplyIndex).Current
                target(targetIndex, 0).Value = v
                targetIndex = targetIndex + 1
            Next
            targetIndex = 1
            For Each v In FacilitiesInformationSettingData.Instance.ListPowerSupplySettings(powerSupplyIndex).Output
                target(targetIndex, 1).Value = v
                targetIndex = targetIndex + 1
            Next
            targetIndex = 1
            ' ApplySettingData, called next, changes combo selections and so raises
            ' ComboBox_SelectedIndexChanged. CalcFlag is still False at that point, so the feed
            ' values just copied from the stored settings are kept and not recomputed from the
            ' output row.
            For Each v In FacilitiesInformationSettingData.Instance.ListPowerSupplySettings(powerSupplyIndex).Feed
                target(targetIndex, 2).Value = v
                targetIndex = targetIndex + 1
            Next
        Next

        '設定値の反映
        ApplySettingData()
        '算出可否フラグをONにする
        CalcFlag = True
    End Sub

    ''' <summary>
    ''' ボタン(キャンセル)クリック時
    ''' </summary>
    ''' <param name="sender">送信元</param>
    ''' <param name="e">イベント</param>
    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        ' Closing with Cancel leaves FacilitiesInformationSettingData.Instance and the linked
        ' facilities file path as they were; only the OK button copies the form back.
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' ボタン(OK)クリック時
    ''' </summary>
    ''' <param name="sender">送信元</param>
    ''' <param name="e">イベント</param>
    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        ' Yes saves to a chosen file, No accepts the values without a file, and Cancel, or closing
        ' the box, discards the edits.
        Dim result = MessageBox.Show(Me,
                                     My.Resources.ResourceManager.GetString("MsgFacilitiesRegistrationSave"),
                                     My.Resources.ResourceManager.GetString("FromNameFacilitiesRegistration"), MessageBoxButtons.YesNoCancel, MessageBoxIcon.None)
        If result = DialogResult.Yes Then
            '処理が選択された場合
            'ファイル名を保存しますか？を表示
            Dim sfd As SaveFileDialog = New SaveFileDialog()
            ' Proposes the facility name, then the current date as yyyyMMdd, then the time as
            ' HHmmss, each after an underscore, with a .csv extension. An empty name gives a file
            ' name that starts with the underscore.
            sfd.FileName = $"{TextBoxFacilitiesName.Text}_{Date.Now:yyyyMMdd}_{Date.Now:HHmmss}.csv"
            sfd.InitialDirectory = ""
            sfd.Filter = My.Resources.ResourceManager.GetString("FileFilterCSV")
            ' FilterIndex is 1-based, so this preselects the second filter pair in the localized
            ' FileFilterCSV string.
            sfd.FilterIndex = 2
            sfd.Title = My.Resources.ResourceManager.GetString("SaveFileDialogHeader")
            sfd.RestoreDirectory = True
            ' If the save dialog is cancelled, nothing is copied or saved and the form stays open
            ' with the edits intact.
            If sfd.ShowDialog() = DialogResult.OK Then
                '設備登録データを保存する
                If SaveFacilitiesResistrationData(sfd.FileName) Then
                    '条件出力にファイル名を設定
                    WeldCondGenSettingData.Instance.FacilitiesFilePath = sfd.FileName
                    '処理選択時のみOK
                    DialogResult = DialogResult.OK
                    Me.Close()
                Else
                    ' The values are already copied into the settings but no file holds them,
                    ' so no file is linked, the failure is shown and the form stays open.
                    WeldCondGenSettingData.Instance.FacilitiesFilePath = ""
                    MessageBox.Show(My.Resources.ResourceManager.GetString("MessageFailedSave"), My.Resources.ResourceManager.GetString("MessageError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        ElseIf result = DialogResult.No Then
            '処理がしない場合
            'OK
            SaveFacilitiesResistrationData(Nothing)
            ' The call above copies every control into the shared settings and passes Nothing as
            ' the path. Its result is not checked, and FacilitiesFilePath is emptied so that no
            ' earlier file stays linked to these values.
            WeldCondGenSettingData.Instance.FacilitiesFilePath = ""
            DialogResult = DialogResult.OK
            Me.Close()
        ElseIf result = DialogResult.Cancel Then
            'キャンセル
            DialogResult = DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' 設備登録データの保存
    ''' </summary>
    ''' <param name="path">保存先</param>
    ''' <returns>成否</returns>
    Private Function SaveFacilitiesResistrationData(ByVal path As String) As Boolean
        '設備名称
        FacilitiesInformationSettingData.Instance.FacilitiesName = TextBoxFacilitiesName.Text
        'ロボット
        FacilitiesInformationSettingData.Instance.WeldingRobot = ComboBoxWeldingRobot.SelectedIndex
        '溶接電源
        FacilitiesInformationSettingData.Instance.PowerSupply = ComboBoxWeldingPowerSupply.SelectedIndex
        'ワイヤ材質
        FacilitiesInformationSettingData.Instance.WireMaterial = ComboBoxWireMaterial.SelectedIndex
        'ワイヤ径[mm]
        FacilitiesInformationSettingData.Instance.WireDiameter = ComboBoxWireDiameter.SelectedIndex
        '溶接法(溶接電源1)
        FacilitiesInformationSettingData.Instance.WeldingMethod1 = ComboBoxWeldingMethod1.SelectedIndex
        '突出し長さ(溶接電源1)
        FacilitiesInformationSettingData.Instance.WireExtension1 = ComboBoxWireExtension1.SelectedIndex
        '溶接法(溶接電源2)
        FacilitiesInformationSettingData.Instance.WeldingMethod2 = ComboBoxWeldingMethod2.SelectedIndex
        '突出し長さ(溶接電源2)
        FacilitiesInformationSettingData.Instance.WireExtension2 = ComboBoxWireExtension2.SelectedIndex
        '溶接法(溶接電源3)
        FacilitiesInformationSettingData.Instance.WeldingMethod3 = ComboBoxWeldingMethod3.SelectedIndex
        '突出し長さ(溶接電源3)
        FacilitiesInformationSettingData.Instance.WireExtension3 = ComboBoxWireExtension3.SelectedIndex
        '溶接法(溶接電源4)
        FacilitiesInformationSettingData.Instance.WeldingMethod4 = ComboBoxWeldingMethod4.SelectedIndex
        '突出し長さ(溶接電源4)
        FacilitiesInformationSettingData.Instance.WireExtension4 = ComboBoxWireExtension4.SelectedIndex

        '溶接電源
        For Each target In dataGridViewList
            ' Uses the same name-digit mapping as Load, so DataGridView1 writes
            ' ListPowerSupplySettings(0).
            Dim powerSupplyIndex As Integer = Integer.Parse(target.Name.Substring(target.Name.Length - 1)) - 1
            Dim targetIndex As Integer = 0
            ' Seven values per row: array index 0 to 6 takes columns 1 to 7, so each stored array
            ' needs at least seven elements.
            Do While targetIndex <= 6
                ' CStr turns each cell value into text, whether it was typed, written as an
                ' Integer by LoadBinalyData, or set to "-" as the C5 output marker. The stored
                ' arrays hold those strings exactly as shown.
                FacilitiesInformationSettingData.Instance.ListPowerSupplySettings(powerSupplyIndex).Current(targetIndex) = CStr(target(targetIndex + 1, 0).Value)
                FacilitiesInformationSettingData.Instance.ListPowerSupplySettings(powerSupplyIndex).Output(targetIndex) = CStr(target(targetIndex + 1, 1).Value)
                FacilitiesInformationSettingData.Instance.ListPowerSupplySettings(powerSupplyIndex).Feed(targetIndex) = CStr(target(targetIndex + 1, 2).Value)
                targetIndex = targetIndex + 1
            Loop
        Next
        ' The result comes straight from Save, and ButtonOK_Click uses it to decide whether to
        ' close.
        Return FacilitiesInformationSettingData.Instance.Save(path)
    End Function

    ''' <summary>
    ''' 設備登録データの読込み
    ''' </summary>
    ''' <param name="path">読込先</param>
    Private Sub LoadFacilitiesResistrationData(ByVal path As String)
        ' The file is read into the shared settings only to fill the form: they are put back at the
        ' end, since they change only through OK.
        Dim saved As New FacilitiesInformationSettingData()
        ' Load writes directly into the shared instance, so its current contents are first copied
        ' into a separate object.
        saved.CopyFrom(FacilitiesInformationSettingData.Instance)
        ' A False from Load skips all control updates and only shows the load error, so the form
        ' keeps what it showed before.
        If FacilitiesInformationSettingData.Instance.Load(path) Then
            Try
                ' With CalcFlag on, the combo changes made here recompute feed from the grid's old
                ' output values. The grid fill that follows then overwrites the rows with the
                ' file's arrays, so the file's feed values are what stay on screen.
                ApplySettingData()
                For Each target In dataGridViewList
                    Dim powerSupplyIndex As Integer = Integer.Parse(target.Name.Substring(target.Name.Length - 1)) - 1
                    Dim targetIndex As Integer = 1
                    For Each v In FacilitiesInformationSettingData.Instance.ListPowerSupplySettings(powerSupplyIndex).Current
                        target(targetIndex, 0).Value = v
                        targetIndex = targetIndex + 1
                    Next
                    targetIndex = 1
                    For Each v In FacilitiesInformationSettingData.Instance.ListPowerSupplySettings(powerSupplyIndex).Output
                        target(targetIndex, 1).Value = v
                        targetIndex = targetIndex + 1
                    Next
                    targetIndex = 1
                    For Each v In FacilitiesInformationSettingData.Instance.ListPowerSupplySettings(powerSupplyIndex).Feed
                        target(targetIndex, 2).Value = v
                        targetIndex = targetIndex + 1
                    Next
                Next
            Catch
                ' Any exception while showing the loaded values ends up here, for example a stored
                ' combo index outside its item list or an array too long for the grid.
                MessageBox.Show(My.Resources.ResourceManager.GetString("MessageInvalidData"), My.Resources.ResourceManager.GetString("MessageError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Clear acts on the shared instance, which ApplySettingData then shows after the
                ' value cells are emptied. The CopyFrom below still restores the shared instance
                ' afterwards, so this clearing only changes what the form displays.
                FacilitiesInformationSettingData.Instance.Clear()

                For Each target In dataGridViewList
                    '登録されている値をクリア
                    For targetColumn As Integer = 1 To 7
                        For targetRow As Integer = 0 To 2
                            ' Columns 1 to 7 and rows 0 to 2 cover every value cell; the label
                            ' column is left alone.
                            target(targetColumn, targetRow).Value = ""
                        Next
                    Next
                Next
                ApplySettingData()
            End Try
        Else
            '読込み失敗
            MessageBox.Show(My.Resources.ResourceManager.GetString("MessageLoadBinaryError"), My.Resources.ResourceManager.GetString("MessageError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        ' Reached on all three paths: success, the Catch, and a failed Load.
        FacilitiesInformationSettingData.Instance.CopyFrom(saved)

    End Sub

    ''' <summary>
    ''' データの適用
    ''' </summary>
    Private Sub ApplySettingData()
        '設備名称
        TextBoxFacilitiesName.Text = FacilitiesInformationSettingData.Instance.FacilitiesName
        'ロボット
        ComboBoxWeldingRobot.SelectedIndex = FacilitiesInformationSettingData.Instance.WeldingRobot
        '溶接電源
        ComboBoxWeldingPowerSupply.SelectedIndex = FacilitiesInformationSettingData.Instance.PowerSupply
        'ワイヤ材質
        ComboBoxWireMaterial.SelectedIndex = FacilitiesInformationSettingData.Instance.WireMaterial
        'ワイヤ径[mm]
        ComboBoxWireDiameter.SelectedIndex = FacilitiesInformationSettingData.Instance.WireDiameter
        '溶接法(溶接電源1)
        ComboBoxWeldingMethod1.SelectedIndex = FacilitiesInformationSettingData.Instance.WeldingMethod1
        '突出し長さ(溶接電源1)
        ComboBoxWireExtension1.SelectedIndex = FacilitiesInformationSettingData.Instance.WireExtension1
        '溶接法(溶接電源2)
        ComboBoxWeldingMethod2.SelectedIndex = FacilitiesInformationSettingData.Instance.WeldingMethod2
        '突出し長さ(溶接電源2)
        ComboBoxWireExtension2.SelectedIndex = FacilitiesInformationSettingData.Instance.WireExtension2
        '溶接法(溶接電源3)
        ComboBoxWeldingMethod3.SelectedIndex = FacilitiesInformationSettingData.Instance.WeldingMethod3
        '突出し長さ(溶接電源3)
        ComboBoxWireExtension3.SelectedIndex = FacilitiesInformationSettingData.Instance.WireExtension3
        '溶接法(溶接電源4)
        ComboBoxWeldingMethod4.SelectedIndex = FacilitiesInformationSettingData.Instance.WeldingMethod4
        '突出し長さ(溶接電源4)
        ComboBoxWireExtension4.SelectedIndex = FacilitiesInformationSettingData.Instance.WireExtension4
    End Sub

    ''' <summary>
    ''' ボタン(データから読込み)クリック時
    ''' </summary>
    ''' <param name="sender">送信元</param>
    ''' <param name="e">イベント</param>
    Private Sub ButtonLoadFromData_Click(sender As Object, e As EventArgs) Handles ButtonLoadFromData1.Click,
                                                                                   ButtonLoadFromData2.Click,
                                                                                   ButtonLoadFromData3.Click,
                                                                                   ButtonLoadFromData4.Click

        'ロボットが選択されていない場合エラー
        If ComboBoxWeldingRobot.SelectedIndex = -1 Then
            ' The robot selection decides which folder and file are searched for below, so nothing
            ' is opened until a robot is chosen.
            MessageBox.Show(My.Resources.ResourceManager.GetString("MessageRobotNotSelect"), My.Resources.ResourceManager.GetString("MessageError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        'フォルダ選択ダイアログの生成
        Dim fbd As FolderBrowserDialog = New FolderBrowserDialog
        'フォルダ選択ダイアログの説明文の設定
        fbd.Description = My.Resources.ResourceManager.GetString("MessageSelectFolder")
        'ルートフォルダの設定
        fbd.RootFolder = Environment.SpecialFolder.MyComputer
        '初期値を指定
        fbd.SelectedPath = Environment.GetFolderPath(Environment.SpecialFolder.MyComputer)
        '「新しいフォルダーを作成する」ボタンを表示しない
        fbd.ShowNewFolderButton = False
        'フォルダを選択する
        If fbd.ShowDialog(Me) <> DialogResult.OK Then
            ' Cancelling the folder dialog leaves the grids untouched.
            Return
        End If
        'C5の場合
        If ComboBoxWeldingRobot.SelectedIndex = 2 Then
            'C5内のProgramディレクトリ
            Dim d = Path.Combine(fbd.SelectedPath, C5FolderName)
            '存在する場合
            If Directory.Exists(d) Then
                ' For robot index 2 the program file is looked for as <selected
                ' folder>\BDC40\J-7C.RBT.
                d = Path.Combine(d, C5FileName)
                If File.Exists(d) Then
                    'バイナリーファイルからデータを収集
                    If LoadBinalyData(d) Then
                        '溶接法順に算出
                        ComboBox_SelectedIndexChanged(Nothing, Nothing)
                    End If
                    ' Returns whether or not that file loaded, so a failing J-7C.RBT does not fall
                    ' back to the bulk file; the fallback below runs only when the BDC40 folder or
                    ' the file in it is missing. After a successful load, the direct
                    ' ComboBox_SelectedIndexChanged call finds "-" in the C5 output rows, and
                    ' CalcOutputValue skips those columns.
                    Return
                End If
            End If

            '一括バイナリーファイルを確認
            d = Path.Combine(fbd.SelectedPath, C5AllName)
            ' The bulk file is looked for directly in the selected folder, not inside BDC40.
            If File.Exists(d) Then
                'バイナリーファイルからデータを取得する
                If LoadBinalyData(d) Then
                    '溶接法順に算出
                    ComboBox_SelectedIndexChanged(Nothing, Nothing)
                End If
            Else
                '見つからない場合はダイアログ表示
                MessageBox.Show(My.Resources.ResourceManager.GetString("MessageFacilitiesFileNotFound"), My.Resources.ResourceManager.GetString("MessageError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else
            '上記以外（C3C4）
            'C3C4内のディレクトリ
            Dim d = Path.Combine(fbd.SelectedPath, C3C4FolderName)
            '存在する場合
            If Directory.Exists(d) Then
                ' Every robot index other than 2 takes this route, <selected
                ' folder>\BDC30\J-50.RBT, and has no bulk-file fallback.
                d = Path.Combine(d, C3C4FileName)
                ' After a successful load, the direct ComboBox_SelectedIndexChanged call repeats
                ' the feed calculation the loader already made for tabs 1 and 2. It leaves tabs 3
                ' and 4 alone because their output cells are blank.
                If File.Exists(d) Then
                    'バイナリーファイルからデータを収集
                    If LoadBinalyData(d) Then
                        '溶接法順に算出
                        ComboBox_SelectedIndexChanged(Nothing, Nothing)
                    End If
                Else
                    '見つからない場合はダイアログ表示
                    MessageBox.Show(My.Resources.ResourceManager.GetString("MessageFacilitiesFileNotFound"), My.Resources.ResourceManager.GetString("MessageError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Else
                '見つからない場合はダイアログ表示
                MessageBox.Show(My.Resources.ResourceManager.GetString("MessageFacilitiesFileNotFound"), My.Resources.ResourceManager.GetString("MessageError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        End If
    End Sub

    ''' <summary>
    ''' バイナリーデータの読込み
    ''' </summary>
    ''' <param name="path">読込み先</param>
    ''' <returns>成否</returns>
    Private Function LoadBinalyData(ByVal path As String) As Boolean
        ' Every error inside is caught at the end, from a missing file or AppSettings key to a
        ' parse or buffer-range failure, and is reported as a load error with False returned.
        Try
            Using fs As New FileStream(path, FileMode.Open, FileAccess.Read)
                ' The layout is chosen only by the file's byte length, which is compared in turn
                ' with three lengths from AppSettings. The robot selection and the file name play
                ' no part here, and if two configured lengths were equal the first matching branch
                ' would win.
                Dim c = fs.Length
                If c = Integer.Parse(System.Configuration.ConfigurationManager.AppSettings("C5Dedicated_AllCount")) Then
                    '妥当性をチェックする
                    Dim targetStart As Integer = Integer.Parse(System.Configuration.ConfigurationManager.AppSettings("C5Dedicated_Start"))
                    Dim targetCount As Integer = Integer.Parse(System.Configuration.ConfigurationManager.AppSettings("C5Dedicated_Count"))
                    Dim readIndex As Integer = 0
                    ' Diff is the byte distance between the blocks of consecutive power supplies:
                    ' supply k (0 to 3) is read at offset readIndex + Diff * k in the buffer.
                    Dim targetDiff As Integer = Integer.Parse(System.Configuration.ConfigurationManager.AppSettings("C5Dedicated_Diff"))

                    ' b(targetCount - 1) declares targetCount bytes, the slice that starts at
                    ' targetStart in the file. Every offset below is relative to that slice.
                    Dim b(targetCount - 1) As Byte
                    fs.Seek(targetStart, SeekOrigin.Begin)
                    fs.Read(b, 0, targetCount)
                    ' Each column uses 8 bytes per supply: a 4-byte current, then a 4-byte feed.
                    ' For column 3 and supply 2 (k = 1), current is at 16 + Diff and feed at 20 +
                    ' Diff, so the slice must reach at least 56 + 3 * Diff bytes.
                    For targetColumn As Integer = 1 To 7
                        ' BitConverter.ToInt32 reads in the machine's byte order, and the cell
                        ' receives an Integer object rather than text.
                        DataGridView1.Rows(0).Cells(targetColumn).Value = BitConverter.ToInt32(b, readIndex + (targetDiff * 0))
                        DataGridView2.Rows(0).Cells(targetColumn).Value = BitConverter.ToInt32(b, readIndex + (targetDiff * 1))
                        DataGridView3.Rows(0).Cells(targetColumn).Value = BitConverter.ToInt32(b, readIndex + (targetDiff * 2))
                        DataGridView4.Rows(0).Cells(targetColumn).Value = BitConverter.ToInt32(b, readIndex + (targetDiff * 3))
                        readIndex = readIndex + 4
                        ' C5 files carry no output value, so the output row gets "-".
                        ' CalcOutputValue treats that as the signal to skip the feed calculation
                        ' for the column.
                        DataGridView1.Rows(1).Cells(targetColumn).Value = "-"
                        DataGridView2.Rows(1).Cells(targetColumn).Value = "-"
                        DataGridView3.Rows(1).Cells(targetColumn).Value = "-"
                        DataGridView4.Rows(1).Cells(targetColumn).Value = "-"
                        ' Feed is read as a whole number here, so only 0 to 99 can pass the 99.9
                        ' limit below.
                        DataGridView1.Rows(2).Cells(targetColumn).Value = BitConverter.ToInt32(b, readIndex + (targetDiff * 0))
                        DataGridView2.Rows(2).Cells(targetColumn).Value = BitConverter.ToInt32(b, readIndex + (targetDiff * 1))
                        DataGridView3.Rows(2).Cells(targetColumn).Value = BitConverter.ToInt32(b, readIndex + (targetDiff * 2))
                        DataGridView4.Rows(2).Cells(targetColumn).Value = BitConverter.ToInt32(b, readIndex + (targetDiff * 3))
                        readIndex = readIndex + 4

                        ' The check runs after the column has been written, using late-bound
                        ' comparisons on the Integer cell values. Any current outside 0 to 999 or
                        ' feed outside 0 to 99.9, in any supply, empties every value cell of all
                        ' four grids, including columns accepted earlier.
                        If (DataGridView1.Rows(0).Cells(targetColumn).Value < 0 OrElse
                            DataGridView1.Rows(0).Cells(targetColumn).Value > 999 OrElse
                            DataGridView2.Rows(0).Cells(targetColumn).Value < 0 OrElse
                            DataGridView2.Rows(0).Cells(targetColumn).Value > 999 OrElse
                            DataGridView3.Rows(0).Cells(targetColumn).Value < 0 OrElse
                            DataGridView3.Rows(0).Cells(targetColumn).Value > 999 OrElse
                            DataGridView4.Rows(0).Cells(targetColumn).Value < 0 OrElse
                            DataGridView4.Rows(0).Cells(targetColumn).Value > 999 OrElse
                            DataGridView1.Rows(2).Cells(targetColumn).Value < 0 OrElse
                            DataGridView1.Rows(2).Cells(targetColumn).Value > 99.9 OrElse
                            DataGridView2.Rows(2).Cells(targetColumn).Value < 0 OrElse
                            DataGridView2.Rows(2).Cells(targetColumn).Value > 99.9 OrElse
                            DataGridView3.Rows(2).Cells(targetColumn).Value < 0 OrElse
                            DataGridView3.Rows(2).Cells(targetColumn).Value > 99.9 OrElse
                            DataGridView4.Rows(2).Cells(targetColumn).Value < 0 OrElse
                            DataGridView4.Rows(2).Cells(targetColumn).Value > 99.9 OrElse
                            False) Then
                            '範囲チェックに違反している
                            For targetColumnEmp As Integer = 1 To 7
                                For targetRowEmp As Integer = 0 To 2
                                    DataGridView1.Rows(targetRowEmp).Cells(targetColumnEmp).Value = ""
                                    DataGridView2.Rows(targetRowEmp).Cells(targetColumnEmp).Value = ""
                                    DataGridView3.Rows(targetRowEmp).Cells(targetColumnEmp).Value = ""
                                    DataGridView4.Rows(targetRowEmp).Cells(targetColumnEmp).Value = ""
                                Next
                            Next
                            '無効なデータが含まれているためエラー
                            MessageBox.Show(My.Resources.ResourceManager.GetString("MessageInvalidData"), My.Resources.ResourceManager.GetString("MessageError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                            ' Returning False keeps the caller from recalculating feed.
                            Return False
                        End If
                    Next
                ElseIf c = Integer.Parse(System.Configuration.ConfigurationManager.AppSettings("C5Compatible_AllCount")) Then
                    '妥当性をチェックする
                    Dim targetStart As Integer = Integer.Parse(System.Configuration.ConfigurationManager.AppSettings("C5Compatible_Start"))
                    ' This layout is read exactly like the one above, only with its own start,
                    ' count and Diff from AppSettings.
                    Dim targetCount As Integer = Integer.Parse(System.Configuration.ConfigurationManager.AppSettings("C5Compatible_Count"))
                    Dim readIndex As Integer = 0
                    Dim targetDiff As Integer = Integer.Parse(System.Configuration.ConfigurationManager.AppSettings("C5Compatible_Diff"))

                    Dim b(targetCount - 1) As Byte
                    fs.Seek(targetStart, SeekOrigin.Begin)
                    fs.Read(b, 0, targetCount)
                    ' Same 8-bytes-per-column walk and the same limits as the dedicated layout.
                    For targetColumn As Integer = 1 To 7
                        DataGridView1.Rows(0).Cells(targetColumn).Value = BitConverter.ToInt32(b, readIndex + (targetDiff * 0))
                        DataGridView2.Rows(0).Cells(targetColumn).Value = BitConverter.ToInt32(b, readIndex + (targetDiff * 1))
                        DataGridView3.Rows(0).Cells(targetColumn).Value = BitConverter.ToInt32(b, readIndex + (targetDiff * 2))
                        DataGridView4.Rows(0).Cells(targetColumn).Value = BitConverter.ToInt32(b, readIndex + (targetDiff * 3))
                        readIndex = readIndex + 4
                        DataGridView1.Rows(1).Cells(targetColumn).Value = "-"
                        DataGridView2.Rows(1).Cells(targetColumn).Value = "-"
                        DataGridView3.Rows(1).Cells(targetColumn).Value = "-"
                        DataGridView4.Rows(1).Cells(targetColumn).Value = "-"
                        DataGridView1.Rows(2).Cells(targetColumn).Value = BitConverter.ToInt32(b, readIndex + (targetDiff * 0))
                        DataGridView2.Rows(2).Cells(targetColumn).Value = BitConverter.ToInt32(b, readIndex + (targetDiff * 1))
                        DataGridView3.Rows(2).Cells(targetColumn).Value = BitConverter.ToInt32(b, readIndex + (targetDiff * 2))
                        DataGridView4.Rows(2).Cells(targetColumn).Value = BitConverter.ToInt32(b, readIndex + (targetDiff * 3))
                        readIndex = readIndex + 4

                        If (DataGridView1.Rows(0).Cells(targetColumn).Value < 0 OrElse
                            DataGridView1.Rows(0).Cells(targetColumn).Value > 999 OrElse
                            DataGridView2.Rows(0).Cells(targetColumn).Value < 0 OrElse
                            DataGridView2.Rows(0).Cells(targetColumn).Value > 999 OrElse
                            DataGridView3.Rows(0).Cells(targetColumn).Value < 0 OrElse
                            DataGridView3.Rows(0).Cells(targetColumn).Value > 999 OrElse
                            DataGridView4.Rows(0).Cells(targetColumn).Value < 0 OrElse
                            DataGridView4.Rows(0).Cells(targetColumn).Value > 999 OrElse
                            DataGridView1.Rows(2).Cells(targetColumn).Value < 0 OrElse
                            DataGridView1.Rows(2).Cells(targetColumn).Value > 99.9 OrElse
                            DataGridView2.Rows(2).Cells(targetColumn).Value < 0 OrElse
                            DataGridView2.Rows(2).Cells(targetColumn).Value > 99.9 OrElse
                            DataGridView3.Rows(2).Cells(targetColumn).Value < 0 OrElse
                            DataGridView3.Rows(2).Cells(targetColumn).Value > 99.9 OrElse
                            DataGridView4.Rows(2).Cells(targetColumn).Value < 0 OrElse
                            DataGridView4.Rows(2).Cells(targetColumn).Value > 99.9 OrElse
                            False) Then
                            '範囲チェックに違反している
                            For targetColumnEmp As Integer = 1 To 7
                                For targetRowEmp As Integer = 0 To 2
                                    DataGridView1.Rows(targetRowEmp).Cells(targetColumnEmp).Value = ""
                                    DataGridView2.Rows(targetRowEmp).Cells(targetColumnEmp).Value = ""
                                    DataGridView3.Rows(targetRowEmp).Cells(targetColumnEmp).Value = ""
                                    DataGridView4.Rows(targetRowEmp).Cells(targetColumnEmp).Value = ""
                                Next
                            Next
                            '無効なデータが含まれているためエラー
                            MessageBox.Show(My.Resources.ResourceManager.GetString("MessageInvalidData"), My.Resources.ResourceManager.GetString("MessageError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    Next
                ElseIf c = Integer.Parse(System.Configuration.ConfigurationManager.AppSettings("C3C4_AllCount")) Then
                    'C3C4一括ファイルの場合
                    Dim temp As String = ""
                    ' Feed for this layout is computed from a coefficient key, so the shared
                    ' combos and the method and extension combos of tabs 1 and 2 must all have
                    ' text. Each empty one adds its translated label followed by ", " to temp.
                    If ComboBoxWeldingPowerSupply.Text = "" Then
                        temp = temp & String.Format("{0}, ", My.Resources.ResourceManager.GetString("LabelWeldingPowerSupply"))
                    End If
                    If ComboBoxWireMaterial.Text = "" Then
                        temp = temp & String.Format("{0}, ", My.Resources.ResourceManager.GetString("LabelWireMaterial"))
                    End If
                    If ComboBoxWireDiameter.Text = "" Then
                        temp = temp & String.Format("{0}, ", My.Resources.ResourceManager.GetString("LabelWireDiameter"))
                    End If
                    If ComboBoxWeldingMethod1.Text = "" Then
                        temp = temp & String.Format("{0} {1}, ", My.Resources.ResourceManager.GetString("TabPagePowerSupply1"), My.Resources.ResourceManager.GetString("LabelWeldingMethod"))
                    End If
                    If ComboBoxWireExtension1.Text = "" Then
                        temp = temp & String.Format("{0} {1}, ", My.Resources.ResourceManager.GetString("TabPagePowerSupply1"), My.Resources.ResourceManager.GetString("LabelWireExtension"))
                    End If
                    If ComboBoxWeldingMethod2.Text = "" Then
                        temp = temp & String.Format("{0} {1}, ", My.Resources.ResourceManager.GetString("TabPagePowerSupply2"), My.Resources.ResourceManager.GetString("LabelWeldingMethod"))
                    End If
                    If ComboBoxWireExtension2.Text = "" Then
                        temp = temp & String.Format("{0} {1}, ", My.Resources.ResourceManager.GetString("TabPagePowerSupply2"), My.Resources.ResourceManager.GetString("LabelWireExtension"))
                    End If
                    If temp <> "" Then
                        ' Drops the final ", ", so missing wire material and diameter give "Wire
                        ' material, Wire diameter" ahead of the message.
                        temp = temp.Substring(0, temp.Length - 2)
                        MessageBox.Show($"{temp} {My.Resources.ResourceManager.GetString("MessageBinaryLoad")}", My.Resources.ResourceManager.GetString("MessageError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' This early return happens before the file is read, so the grids keep
                        ' their previous values.
                        Return False
                    End If
                    '妥当性をチェックする
                    Dim targetStart As Integer = Integer.Parse(System.Configuration.ConfigurationManager.AppSettings("C3C4_Start"))
                    Dim targetCount As Integer = Integer.Parse(System.Configuration.ConfigurationManager.AppSettings("C3C4_Count"))
                    Dim readIndex As Integer = 0
                    Dim targetDiff As Integer = Integer.Parse(System.Configuration.ConfigurationManager.AppSettings("C3C4_Diff"))

                    Dim b(targetCount - 1) As Byte
                    fs.Seek(targetStart, SeekOrigin.Begin)
                    fs.Read(b, 0, targetCount)
                    ' Only supplies 1 and 2 are read. Per column the slice holds a 4-byte current
                    ' and then a 4-byte output, so for column 2 and supply 2, current is at 8 +
                    ' Diff and output at 12 + Diff.
                    For targetColumn As Integer = 1 To 7
                        DataGridView1.Rows(0).Cells(targetColumn).Value = BitConverter.ToInt32(b, readIndex + (targetDiff * 0))
                        DataGridView2.Rows(0).Cells(targetColumn).Value = BitConverter.ToInt32(b, readIndex + (targetDiff * 1))
                        readIndex = readIndex + 4
                        ' Unlike the C5 layouts, the output row gets a real value here, and feed
                        ' is derived from it below instead of being read.
                        DataGridView1.Rows(1).Cells(targetColumn).Value = BitConverter.ToInt32(b, readIndex + (targetDiff * 0))
                        DataGridView2.Rows(1).Cells(targetColumn).Value = BitConverter.ToInt32(b, readIndex + (targetDiff * 1))
                        '指定のキーから係数を取得
                        Dim key1 = New FacilitiesInformationDataKey(ComboBoxWeldingPowerSupply.Text,
                                                                    ComboBoxWireMaterial.Text,
                                                                    Single.Parse(ComboBoxWireDiameter.Text),
                                                                    ComboBoxWeldingMethod1.Text,
                                                                    Integer.Parse(ComboBoxWireExtension1.Text))
                        ' Both keys reuse the text of the shared combos together with each tab's
                        ' method and extension. If Single.Parse or Integer.Parse rejects the combo
                        ' text, the outer Catch reports a load error, and this column's current
                        ' and output cells stay as already written.
                        Dim key2 = New FacilitiesInformationDataKey(ComboBoxWeldingPowerSupply.Text,
                                                                    ComboBoxWireMaterial.Text,
                                                                    Single.Parse(ComboBoxWireDiameter.Text),
                                                                    ComboBoxWeldingMethod2.Text,
                                                                    Integer.Parse(ComboBoxWireExtension2.Text))
                        Dim parameter1 As (a1 As Single, b1 As Single, c1 As Single, d As Single, e As Single, f As Single)
                        Dim parameter2 As (a1 As Single, b1 As Single, c1 As Single, d As Single, e As Single, f As Single)
                        ' parameter1 and parameter2 receive the coefficients stored for each key;
                        ' only a1, b1 and c1 are used.
                        FacilitiesInformationDataParameter.Factor.TryGetValue(key1, parameter1)
                        FacilitiesInformationDataParameter.Factor.TryGetValue(key2, parameter2)
                        '電源1の演算
                        Dim x1 As Single = DataGridView1.Rows(1).Cells(targetColumn).Value * (5 / 85)
                        Dim x2 As Single = DataGridView2.Rows(1).Cells(targetColumn).Value * (5 / 85)
                        ' Feed is a1·x² + b1·x + c1, rounded to one decimal with halves away from
                        ' zero: 12.25 becomes 12.3 and 7.04 becomes 7.0.
                        Dim y1 As Double = Math.Round(parameter1.a1 * x1 ^ 2 + parameter1.b1 * x1 + parameter1.c1, 1, MidpointRounding.AwayFromZero)
                        Dim y2 As Double = Math.Round(parameter2.a1 * x2 ^ 2 + parameter2.b1 * x2 + parameter2.c1, 1, MidpointRounding.AwayFromZero)

                        'Feedの範囲外の場合は空欄にする
                        If y1 < 0 Then
                            ' A negative feed leaves the cell blank, but the range check below
                            ' also fails on it, so the whole load is then discarded.
                            DataGridView1.Rows(2).Cells(targetColumn).Value = ""
                        Else
                            DataGridView1.Rows(2).Cells(targetColumn).Value = y1.ToString("0.0")
                        End If
                        If y2 < 0 Then
                            DataGridView2.Rows(2).Cells(targetColumn).Value = ""
                        Else
                            DataGridView2.Rows(2).Cells(targetColumn).Value = y2.ToString("0.0")
                        End If
                        readIndex = readIndex + 4
                        ' Tabs 3 and 4 are not part of this layout, so their column is blanked as
                        ' each column is read.
                        For targetRowEmp As Integer = 0 To 2
                            DataGridView3.Rows(targetRowEmp).Cells(targetColumn).Value = ""
                            DataGridView4.Rows(targetRowEmp).Cells(targetColumn).Value = ""
                        Next

                        ' The limits here are current 0 to 999, output 0 to 255 and computed feed
                        ' 0 to 99.9, tested on y1 and y2 rather than on the cell text. Any breach
                        ' empties every value cell of all four grids.
                        If (DataGridView1.Rows(0).Cells(targetColumn).Value < 0 OrElse
                            DataGridView1.Rows(0).Cells(targetColumn).Value > 999 OrElse
                            DataGridView2.Rows(0).Cells(targetColumn).Value < 0 OrElse
                            DataGridView2.Rows(0).Cells(targetColumn).Value > 999 OrElse
                            DataGridView1.Rows(1).Cells(targetColumn).Value < 0 OrElse
                            DataGridView1.Rows(1).Cells(targetColumn).Value > 255 OrElse
                            DataGridView2.Rows(1).Cells(targetColumn).Value < 0 OrElse
                            DataGridView2.Rows(1).Cells(targetColumn).Value > 255 OrElse
                            y1 < 0 OrElse
                            y1 > 99.9 OrElse
                            y2 < 0 OrElse
                            y2 > 99.9 OrElse
                            False) Then
                            '範囲チェックに違反している
                            For targetColumnEmp As Integer = 1 To 7
                                For targetRowEmp As Integer = 0 To 2
                                    DataGridView1.Rows(targetRowEmp).Cells(targetColumnEmp).Value = ""
                                    DataGridView2.Rows(targetRowEmp).Cells(targetColumnEmp).Value = ""
                                    DataGridView3.Rows(targetRowEmp).Cells(targetColumnEmp).Value = ""
                                    DataGridView4.Rows(targetRowEmp).Cells(targetColumnEmp).Value = ""
                                Next
                            Next
                            '無効なデータが含まれているためエラー
                            MessageBox.Show(My.Resources.ResourceManager.GetString("MessageInvalidData"), My.Resources.ResourceManager.GetString("MessageError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    Next
                Else
                    '該当なし
                    MessageBox.Show(My.Resources.ResourceManager.GetString("MessageLoadBinaryError"), My.Resources.ResourceManager.GetString("MessageError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' A length that matches none of the three configured sizes is reported as a
                    ' load error without touching the grids.
                    Return False
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(My.Resources.ResourceManager.GetString("MessageLoadBinaryError"), My.Resources.ResourceManager.GetString("MessageError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        ' True is reached only when every column of the chosen layout passed its checks.
        Return True
    End Function

    ''' <summary>
    ''' ボタン(ファイルから開く)クリック時
    ''' </summary>
    ''' <param name="sender">送信元</param>
    ''' <param name="e">イベント</param>
    Private Sub ButtonOpen_Click(sender As Object, e As EventArgs) Handles ButtonOpen.Click
        '設備登録データを開く
        Dim ofd As OpenFileDialog = New OpenFileDialog()
        ofd.FileName = ""
        ofd.InitialDirectory = ""
        ofd.Filter = My.Resources.ResourceManager.GetString("FileFilterCSV")
        ' Same 1-based second filter as the save dialog.
        ofd.FilterIndex = 2
        ofd.Title = My.Resources.ResourceManager.GetString("LoadFileDialogHeader")
        ofd.RestoreDirectory = True
        If ofd.ShowDialog() = DialogResult.OK Then
            ' Loading goes through LoadFacilitiesResistrationData, which fills the form but puts
            ' the shared settings back, so pressing Cancel after Open still discards the file's
            ' values.
            LoadFacilitiesResistrationData(ofd.FileName)
        End If
    End Sub

    ''' <summary>
    ''' 編集コントロール表示時
    ''' </summary>
    ''' <param name="sender">送信元</param>
    ''' <param name="e">イベント</param>
    Private Sub DataGridView_EditingControlShowing(sender As Object,
                                                   e As DataGridViewEditingControlShowingEventArgs) Handles DataGridView1.EditingControlShowing,
                                                                                                            DataGridView2.EditingControlShowing,
                                                                                                            DataGridView3.EditingControlShowing,
                                                                                                            DataGridView4.EditingControlShowing
        '列が項目名の場合
        '入力不要な為無視
        If sender.CurrentCell.ColumnIndex = 0 Then
            ' Nothing is attached for the read-only label column, and CellEditFlag is not set.
            Return
        End If

        'フラグをオン
        CellEditFlag = True
        ' CellEditFlag is now set, and the next KeyPress in this box clears it. The grid hands
        ' over its editing control, which is a TextBox for text cells and can be reused for later
        ' cells.
        Dim T As TextBox = TryCast(e.Control, TextBox)

        If T IsNot Nothing Then
            'イベントの破棄と登録
            If sender.CurrentCell.RowIndex = 0 Then
                ' Because the same TextBox can serve cells in other rows, the handlers of the
                ' other two rows are detached first. Each handler for this row is removed before
                ' it is added, so it is never attached twice; removing one that is not attached
                ' does nothing.
                RemoveHandler T.KeyPress, AddressOf DataGridViewCellOutput_KeyPress
                RemoveHandler T.KeyPress, AddressOf DataGridViewCellOutput_TextChenged
                RemoveHandler T.KeyPress, AddressOf DataGridViewCellFeed_KeyPress
                RemoveHandler T.KeyPress, AddressOf DataGridViewCellFeed_TextChenged

                RemoveHandler T.KeyPress, AddressOf DataGridViewCellCurrent_KeyPress
                ' KeyPress handlers run in the order they were added, so the character filter runs
                ' before the range check.
                AddHandler T.KeyPress, AddressOf DataGridViewCellCurrent_KeyPress
                RemoveHandler T.KeyPress, AddressOf DataGridViewCellCurrent_TextChenged
                ' The *_TextChenged methods take KeyPressEventArgs and are attached to KeyPress,
                ' not to TextChanged, so they see each key before the box changes.
                AddHandler T.KeyPress, AddressOf DataGridViewCellCurrent_TextChenged
            ElseIf sender.CurrentCell.RowIndex = 1 Then
                RemoveHandler T.KeyPress, AddressOf DataGridViewCellCurrent_KeyPress
                RemoveHandler T.KeyPress, AddressOf DataGridViewCellCurrent_TextChenged
                RemoveHandler T.KeyPress, AddressOf DataGridViewCellFeed_KeyPress
                RemoveHandler T.KeyPress, AddressOf DataGridViewCellFeed_TextChenged

                RemoveHandler T.KeyPress, AddressOf DataGridViewCellOutput_KeyPress
                ' Row 1 (output) gets the digit filter and the 255 cap.
                AddHandler T.KeyPress, AddressOf DataGridViewCellOutput_KeyPress
                RemoveHandler T.KeyPress, AddressOf DataGridViewCellOutput_TextChenged
                AddHandler T.KeyPress, AddressOf DataGridViewCellOutput_TextChenged
            Else
                RemoveHandler T.KeyPress, AddressOf DataGridViewCellOutput_KeyPress
                RemoveHandler T.KeyPress, AddressOf DataGridViewCellCurrent_KeyPress
                RemoveHandler T.KeyPress, AddressOf DataGridViewCellCurrent_TextChenged
                RemoveHandler T.KeyPress, AddressOf DataGridViewCellOutput_TextChenged

                RemoveHandler T.KeyPress, AddressOf DataGridViewCellFeed_KeyPress
                ' The remaining row, feed, gets the filter that accepts a decimal point and the
                ' check that caps feed at one decimal and 99.9.
                AddHandler T.KeyPress, AddressOf DataGridViewCellFeed_KeyPress
                RemoveHandler T.KeyPress, AddressOf DataGridViewCellFeed_TextChenged
                AddHandler T.KeyPress, AddressOf DataGridViewCellFeed_TextChenged
            End If
        End If

    End Sub

    ''' <summary>
    ''' グリッドテキストのチェック（設備設定(現在値)）
    ''' </summary>
    ''' <param name="sender">送信元</param>
    ''' <param name="e">イベント</param>
    Private Sub DataGridViewCellCurrent_TextChenged(ByVal sender As Object, e As KeyPressEventArgs)

        '[←][Back]の場合はそのままとする
        Dim vChangeText As String
        ' Backspace is checked against the text as it stands, so deleting never triggers the cap.
        If CStr(e.KeyChar) = vbBack Then
            vChangeText = sender.Text
        Else
            ' The text after the key is predicted by appending the key at the end; caret position
            ' and any selection are not taken into account.
            vChangeText = sender.Text + e.KeyChar
        End If

        Dim val As Decimal
        ' Text that is not a number is left to the KeyPress filter; only a parsable result above
        ' 999 is acted on.
        If Decimal.TryParse(vChangeText, val) Then
            ' Typing 0 after 100 predicts 1000, so the box is set to 999, the caret moves to its
            ' end, and the key is replaced by a null character instead of the typed digit.
            If val > 999 Then
                sender.Text = "999"
                sender.SelectionStart = sender.Text.Length
                e.KeyChar = ChrW(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' グリッドテキストのチェック（設備設定(出力値)）
    ''' </summary>
    ''' <param name="sender">送信元</param>
    ''' <param name="e">イベント</param>
    Private Sub DataGridViewCellOutput_TextChenged(ByVal sender As Object, e As KeyPressEventArgs)

        '[←][Back]の場合はそのままとする
        Dim vChangeText As String
        If CStr(e.KeyChar) = vbBack Then
            vChangeText = sender.Text
        Else
            vChangeText = sender.Text + e.KeyChar
        End If

        Dim val As Decimal
        If Decimal.TryParse(vChangeText, val) Then
            ' Same prediction as for current, with 255 as the cap: typing 6 after 25 predicts 256,
            ' so the box becomes 255.
            If val > 255 Then
                sender.Text = "255"
                sender.SelectionStart = sender.Text.Length
                e.KeyChar = ChrW(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' グリッドテキストのチェック（設備設定(Feed))
    ''' </summary>
    ''' <param name="sender">送信元</param>
    ''' <param name="e">イベント</param>
    Private Sub DataGridViewCellFeed_TextChenged(ByVal sender As Object, e As KeyPressEventArgs)
        '[←][Back]の場合はそのままとする
        Dim vChangeText As String
        If CStr(e.KeyChar) = vbBack Then
            vChangeText = sender.Text
        Else
            vChangeText = sender.Text + e.KeyChar
        End If
        ' A lone "." is allowed to stand as the start of a fraction.
        If vChangeText = "." Then
            Exit Sub
        End If
        ' More than one digit after the point is cut to one: typing 4 after 12.3 predicts 12.34,
        ' so the box is set to 12.3 and the key is dropped.
        If vChangeText.Contains(".") Then
            Dim d() = vChangeText.Split(".")
            If d.Length > 1 Then
                If d(1).Length > 1 Then
                    sender.Text = d(0) + "." + d(1).Substring(0, 1)
                    sender.SelectionStart = sender.Text.Length
                    e.KeyChar = ChrW(0)
                End If
            End If
        End If
        Dim val As Decimal
        If Decimal.TryParse(vChangeText, val) Then
            ' The cap is tested on the predicted text even after truncation: typing 9 after 99.9
            ' predicts 99.99, so the box ends as 99.9.
            If Convert.ToDouble(val) > 99.9 Then
                sender.text = "99.9"
                sender.SelectionStart = sender.Text.Length
                e.KeyChar = ChrW(0)
            End If
        Else
            ' An unparsable prediction drops the key unless it is empty, a lone point or a
            ' backspace. Typing "." after 1.2 predicts 1.2., which fails to parse, so the key is
            ' dropped.
            If vChangeText = "" OrElse
               vChangeText = "." OrElse
               CStr(e.KeyChar) = vbBack Then
            Else
                e.KeyChar = ChrW(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' グリッドの入力制限（設備設定(電流))
    ''' </summary>
    ''' <param name="sender">送信元</param>
    ''' <param name="e">イベント</param>
    Private Sub DataGridViewCellCurrent_KeyPress(ByVal sender As Object, e As KeyPressEventArgs)

        '数字と制御文字以外の時は、イベントをキャンセルする
        If Not Char.IsDigit(e.KeyChar) AndAlso
           Not Char.IsControl(e.KeyChar) Then
            ' Handled = True stops the character from reaching the box. The range-check handler
            ' attached after this one still runs for the same key.
            e.Handled = True
        End If

        '初期表示として入力されている文字列の場合は、消去する
        If CellEditFlag AndAlso sender.Text.Length = 3 Then
            ' Only the first key after the edit box appears can clear it, and only when the text
            ' is exactly 3 characters long, such as 120. A shorter value like 80 is kept, and the
            ' key is added to it.
            sender.Text = ""
        End If
        ' Cleared on every key, so typing further in the same box never clears it again.
        CellEditFlag = False
    End Sub

    ''' <summary>
    ''' グリッドの入力制限（設備設定(出力値))
    ''' </summary>
    ''' <param name="sender">送信元</param>
    ''' <param name="e">イベント</param>
    Private Sub DataGridViewCellOutput_KeyPress(ByVal sender As Object, e As KeyPressEventArgs)
        '数字と制御文字以外の時は、イベントをキャンセルする
        If Not Char.IsDigit(e.KeyChar) AndAlso
           Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If

        '初期表示として入力されている文字列の場合は、消去する
        If CellEditFlag AndAlso sender.Text.Length = 3 Then
            ' Three characters is the length of a full output value under the 255 cap, so such a
            ' value is replaced by the first key, while a value like 99 is added to.
            sender.Text = ""
        End If
        CellEditFlag = False
    End Sub

    ''' <summary>
    ''' グリッドの入力制限（設備設定(Feed))
    ''' </summary>
    ''' <param name="sender">送信元</param>
    ''' <param name="e">イベント</param>
    Private Sub DataGridViewCellFeed_KeyPress(ByVal sender As Object, e As KeyPressEventArgs)
        '数字と制御文字と.以外の時は、イベントをキャンセルする
        If Not Char.IsDigit(e.KeyChar) AndAlso
           Not Char.IsControl(e.KeyChar) AndAlso
           e.KeyChar <> "." Then
            ' Digits, control keys and the point pass; anything else is stopped.
            e.Handled = True
        End If

        '既に.が入力されていては入力できないようにする
        If e.KeyChar = "." AndAlso
           sender.Text.Contains(".") Then
            ' A second point is stopped here, and the feed range handler also rejects it because
            ' the predicted text does not parse.
            e.Handled = True
        End If

        '初期表示として入力されている文字列の場合は、消去する
        If CellEditFlag AndAlso sender.Text.Length = 4 Then
            ' Four characters is the length of a full feed value such as 12.5, which the first key
            ' then replaces.
            sender.Text = ""
        End If
        CellEditFlag = False
    End Sub

    ''' <summary>
    ''' セルの編集完了時
    ''' </summary>
    ''' <param name="sender">送信元</param>
    ''' <param name="e">イベント</param>
    Private Sub DataGridView_CellEndEdit(sender As Object,
                                         e As DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit,
                                                                                 DataGridView2.CellEndEdit,
                                                                                 DataGridView3.CellEndEdit,
                                                                                 DataGridView4.CellEndEdit
        ' The label column never takes part in clamping or recalculation.
        If e.ColumnIndex = 0 Then
            Return
        End If

        ' ?.ToString gives Nothing for an empty cell, which the next check treats as no input.
        Dim input As String = sender.Rows(e.RowIndex).Cells(e.ColumnIndex).Value?.ToString()
        '未入力の場合
        If String.IsNullOrWhiteSpace(input) Then
            ' A cell left empty is not clamped and triggers no recalculation, so emptying an
            ' output cell leaves its feed value as it was.
            Exit Sub
        End If
        Dim num As Decimal
        '数値変換可能か
        If Decimal.TryParse(input, num) Then
            ' Limits are applied by row: current 0 to 999, output 0 to 255, feed 0 to 99.9.
            If e.RowIndex = 0 Then
                If num > 999 Then
                    num = 999
                ElseIf num < 0 Then
                    num = 0
                End If
                ' Decimal.ToString keeps any entered decimals, so 120.5 stays 120.5 and 007
                ' becomes 7.
                sender.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = num.ToString()
            ElseIf e.RowIndex = 1 Then
                If num > 255 Then
                    num = 255
                ElseIf num < 0 Then
                    num = 0
                End If
                sender.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = num.ToString()
            Else
                ' Feed is compared as a Double against 99.9 and written with one decimal: 7
                ' becomes 7.0, 150 becomes 99.9 and 12.34 becomes 12.3.
                If Convert.ToDouble(num) > 99.9 Then
                    num = 99.9
                ElseIf num < 0 Then
                    num = 0
                End If
                sender.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = num.ToString("0.0")
            End If
        Else
            ' Text that does not parse as a number is emptied, and recalculation still follows.
            sender.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = ""
        End If

        '出力値の算出
        CalcOutputValue(sender, e.ColumnIndex, e.RowIndex)

    End Sub

    ''' <summary>
    ''' 算出可能な場合は出力値を算出し反映する
    ''' </summary>
    ''' <param name="sender">送信元</param>
    ''' <param name="column">列番号</param>
    ''' <param name="row">行番号</param>
    Private Sub CalcOutputValue(ByVal sender As Object, ByVal column As Integer, ByVal row As Integer)
        '行が算出の元となる行番号でない場合はスキップ
        If row = 0 OrElse row = 2 Then
            ' Only the output row feeds the calculation, so edits in the current or feed row end
            ' here.
            Return
        End If
        '先頭列の場合スキップ
        If column = 0 Then
            Return
        End If
        '算出可否フラグがOFFの場合スキップ
        If CalcFlag = False Then
            ' False while Load fills the form, so stored feed values are not replaced then.
            Return
        End If
        '出力値欄が「-」の場合スキップ
        If IsNumeric(sender(column, 1).Value) = False AndAlso
           sender(column, 1).Value = "-" Then
            ' C5 binary loads put "-" in the output row, so such a column keeps the feed value
            ' read from the file.
            Return
        End If

        '反映対象となる溶接電源番目を取得
        Dim powerSupplyIndex As Integer = CInt(Strings.Right(sender.Name, 1))
        ' powerSupplyIndex, taken from the last character of the grid name, is 1-based here, hence
        ' the -1 when it indexes the combo lists. A blank output cell leaves the feed cell as it
        ' is.
        If Not String.IsNullOrWhiteSpace(sender(column, 1).Value) Then
            Try
                '算出に必要な設定が全てされているか確認
                If String.IsNullOrWhiteSpace(ComboBoxWeldingPowerSupply.Text) OrElse
                   String.IsNullOrWhiteSpace(ComboBoxWireMaterial.Text) OrElse
                   String.IsNullOrWhiteSpace(ComboBoxWireDiameter.Text) OrElse
                   String.IsNullOrWhiteSpace(comboBoxWeldingMethodList(powerSupplyIndex - 1).Text) OrElse
                   String.IsNullOrWhiteSpace(comboBoxWireExtensionList(powerSupplyIndex - 1).Text) Then
                    '足りていない場合Feedを空欄にする
                    sender(column, 2).Value = ""
                    ' Any missing shared or per-tab combo text blanks feed instead of building an
                    ' incomplete key.
                    Return
                End If
                '指定のキーから係数を取得
                Dim key = New FacilitiesInformationDataKey(ComboBoxWeldingPowerSupply.Text,
                                                       ComboBoxWireMaterial.Text,
                                                       Single.Parse(ComboBoxWireDiameter.Text),
                                                       comboBoxWeldingMethodList(powerSupplyIndex - 1).Text,
                                                       Integer.Parse(comboBoxWireExtensionList(powerSupplyIndex - 1).Text))
                Dim parameter As (a1 As Single, b1 As Single, c1 As Single, d As Single, e As Single, f As Single)
                ' The key combines power supply, wire material, wire diameter, and this tab's
                ' method and extension; only a1, b1 and c1 of the looked-up tuple are used.
                FacilitiesInformationDataParameter.Factor.TryGetValue(key, parameter)

                '値を取得し計算
                Dim x As Double = Double.Parse(sender(column, 1).Value) * (5 / 85)
                ' Same formula as the C3C4 loader: an output of 170 gives x = 10, so y = 100·a1 +
                ' 10·b1 + c1, which is then rounded to one decimal with halves away from zero.
                Dim y As Double = parameter.a1 * x ^ 2 + parameter.b1 * x + parameter.c1
                'Feedの範囲外の場合は空欄にする
                If y < 0 Then
                    ' A negative result blanks feed; no upper limit is applied in this method.
                    sender(column, 2).Value = ""
                Else
                    ' Any exception above is caught below and blanks feed instead, for example a
                    ' non-numeric diameter or extension text, or an output value that Double.Parse
                    ' rejects.
                    sender(column, 2).Value = Math.Round(y, 1, MidpointRounding.AwayFromZero).ToString("0.0")
                End If
            Catch ex As Exception
                '算出できない場合は空欄にする
                sender(column, 2).Value = ""
            End Try
        End If
    End Sub

    ''' <summary>
    ''' コンボボックスの選択変更時
    ''' </summary>
    ''' <param name="sender">送信元</param>
    ''' <param name="e">イベント</param>
    Private Sub ComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxWeldingPowerSupply.SelectedIndexChanged,
                                                                                        ComboBoxWireMaterial.SelectedIndexChanged,
                                                                                        ComboBoxWireDiameter.SelectedIndexChanged,
                                                                                        ComboBoxWeldingMethod1.SelectedIndexChanged,
                                                                                        ComboBoxWeldingMethod2.SelectedIndexChanged,
                                                                                        ComboBoxWeldingMethod3.SelectedIndexChanged,
                                                                                        ComboBoxWeldingMethod4.SelectedIndexChanged,
                                                                                        ComboBoxWireExtension1.SelectedIndexChanged,
                                                                                        ComboBoxWireExtension2.SelectedIndexChanged,
                                                                                        ComboBoxWireExtension3.SelectedIndexChanged,
                                                                                        ComboBoxWireExtension4.SelectedIndexChanged
        '出力値欄の項目の数だけFeedを計算
        For Each dataGridView In dataGridViewList
            ' Any change to the power-supply, wire or per-tab combos recomputes all 7 output
            ' columns of all four grids, not only the affected tab; the robot combo is not in the
            ' handler list. ButtonLoadFromData_Click also calls this directly with Nothing
            ' arguments, which are never read.
            For targetColumn As Integer = 1 To 7
                ' Row 1 is passed so that CalcOutputValue runs its calculation. Its own checks
                ' still skip columns showing "-", columns with a blank output, and every column
                ' while CalcFlag is off.
                CalcOutputValue(dataGridView, targetColumn, 1)
            Next
        Next
    End Sub

    ''' <summary>
    ''' ボタン(リセット)クリック時
    ''' </summary>
    ''' <param name="sender">送信元</param>
    ''' <param name="e">イベント</param>
    Private Sub ButtonReset_Click(sender As Object, e As EventArgs) Handles ButtonReset.Click
        '設定項目をクリア

        TextBoxFacilitiesName.Text = ""
        ' Only the controls are cleared; the shared settings are not touched. Clearing these
        ' combos raises ComboBox_SelectedIndexChanged, which blanks feed wherever output still has
        ' a value, before the grid loop below empties every cell anyway.
        ComboBoxWeldingRobot.SelectedIndex = -1
        ComboBoxWeldingPowerSupply.SelectedIndex = -1
        ComboBoxWireMaterial.SelectedIndex = -1
        ComboBoxWireDiameter.SelectedIndex = -1

        ' targetIndex walks tabs 1 to 4 through the three parallel lists built in the constructor.
        For targetIndex As Integer = 0 To 3
            comboBoxWeldingMethodList(targetIndex).SelectedIndex = -1
            comboBoxWireExtensionList(targetIndex).SelectedIndex = -1

            For targetColumn As Integer = 1 To 7
                dataGridViewList(targetIndex)(targetColumn, 0).Value = ""
                dataGridViewList(targetIndex)(targetColumn, 1).Value = ""
                dataGridViewList(targetIndex)(targetColumn, 2).Value = ""
            Next
        Next
    End Sub

    ''' <summary>
    ''' キーダウン時
    ''' </summary>
    ''' <param name="sender">送信元</param>
    ''' <param name="e">イベント</param>
    Private Sub DataGridView1_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView1.KeyDown,
                                                                                   DataGridView2.KeyDown,
                                                                                   DataGridView3.KeyDown,
                                                                                   DataGridView4.KeyDown
        ' CurrentCell is Nothing when no cell is current. The grid gets KeyDown only outside edit
        ' mode, since while editing the keys go to the edit box.
        Dim targetCell As DataGridViewCell = sender.CurrentCell
        ' Delete blanks the current value cell directly, without entering edit mode, so
        ' CellEndEdit does not run and feed is not recomputed.
        If e.KeyCode = Keys.Delete Then
            '全てのセル
            'セルが選択されているかみる
            If targetCell IsNot Nothing AndAlso targetCell.ReadOnly = False Then
                'セルの値をDelete
                targetCell.Value = ""
            End If
        ElseIf e.KeyCode = Keys.[Back] Then
            'BackSpaceが押されている時
            '全てのセル
            'セルが選択されているかみる
            If targetCell IsNot Nothing AndAlso targetCell.ReadOnly = False Then
                'セルの値をDelete
                targetCell.Value = ""
                ' Backspace blanks the cell and opens the edit box with its content selected. If
                ' the edit ends with the cell still empty, CellEndEdit returns before
                ' recalculating.
                sender.BeginEdit(True)
            End If
        End If
    End Sub

End Class
