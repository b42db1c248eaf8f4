''' <summary>
''' Shows welding condition rows in a grid whose columns come from display settings, draws a
''' three-band grouped column header by hand, and lets the user change only the command current of
''' each row. Load builds the columns and fills the rows from WeldingConditionDataList, which the
''' caller supplies through SetWeldingConditionDataList before the form loads. Edit takes a snapshot
''' of the editable values into m_EditDataList. Each finished current edit runs Recalculation, which
''' derives wire feed, voltage, welding speed and heat input from parent-form data and stores them
''' for that row. OK copies the snapshot back into the list and asks the parent to reload; Cancel
''' redraws the grid from the unchanged list; the parent's generation button is disabled from Edit
''' until OK, Cancel or closing.
''' </summary>
Public Class frmWeldingCondition
    ''' <summary>
    ''' Holds the five values that a current edit can change for one row. Entries in m_EditDataList
    ''' line up by index with grid rows and with WeldingConditionDataList, so ReflectEditData can
    ''' copy them back index for index.
    ''' </summary>
    Structure EditWeldingConditionData
        Dim Current As Integer
        Dim WireFeed As Decimal
        Dim Voltage As Decimal
        Dim WeldingSpeed As Integer
        Dim HeatInput As Integer
    End Structure

    ''' <summary>
    ''' Owner form given to the constructor. Recalculation reads its power supply combo box,
    ''' interpolation and loss helpers, welding position and m_AstList. CellValidated reads its
    ''' current limits. The edit buttons and FormClosing switch its ButtonConditionGeneration on and
    ''' off.
    ''' </summary>
    Private m_ParentForm As frmWeldCondGen

    ' グリッドの見出し（Formの改行が使えないため）
    Private headList As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Middle-band header text for each displayed column of a group, in column order. A group's
    ''' columns are added one after another, so each list's Count is also that group's width in
    ''' columns; CellPainting uses these counts to find where groups start and end.
    ''' </summary>
    Private toolShiftMidList As List(Of String) = New List(Of String)
    Private powerMidList As List(Of String) = New List(Of String)
    Private weavingMidList As List(Of String) = New List(Of String)
    Private arcSensorMidList As List(Of String) = New List(Of String)
    Private craterMidList As List(Of String) = New List(Of String)

    ''' <summary>
    ''' Bottom-band header text. It is filled in step with the matching middle-band list, so both
    ''' lists have the same Count for each group.
    ''' </summary>
    Private toolShiftBotList As List(Of String) = New List(Of String)
    Private powerBotList As List(Of String) = New List(Of String)
    Private weavingBotList As List(Of String) = New List(Of String)
    Private arcSensorBotList As List(Of String) = New List(Of String)
    Private craterBotList As List(Of String) = New List(Of String)

    ''' <summary>
    ''' Grid column index of each power-group value, or -1 when that column is hidden. Load sets it
    ''' to ColumnCount - 1 right after adding the column, and CellEndEdit skips writing to any
    ''' column left at -1.
    ''' </summary>
    Private m_CurrentColumnNo As Integer = -1
    Private m_WireFeedColumnNo As Integer = -1
    Private m_VoltageColumnNo As Integer = -1
    Private m_WeldingSpeedColumnNo As Integer = -1
    Private m_HeatInputColumnNo As Integer = -1

    ''' <summary>
    ''' Row that DataGridViewColorUpdate highlights. It stays -1 until a data cell is clicked, so no
    ''' row matches before then.
    ''' </summary>
    Private m_ClickedRowNo As Integer = -1

    ''' <summary>
    ''' Stores the owner after designer setup; every later call into m_ParentForm depends on this
    ''' reference.
    ''' </summary>
    Public Sub New(ParentForm As frmWeldCondGen)
        InitializeComponent()
        m_ParentForm = ParentForm
    End Sub

    ''' <summary>
    ''' Rows shown in the grid. Load, DataListRefresh, Recalculation and ReflectEditData all index
    ''' it by grid row number, so its order must match the grid's row order.
    ''' </summary>
    Private WeldingConditionDataList As List(Of WeldingConditionData) = New List(Of WeldingConditionData)

    ''' <summary>
    ''' Working copy filled by ButtonEdit_Click. CellEndEdit replaces the entry for the edited row
    ''' and ReflectEditData reads it back. It has one entry per list item only after Edit has been
    ''' pressed.
    ''' </summary>
    Private m_EditDataList As List(Of EditWeldingConditionData) = New List(Of EditWeldingConditionData)

    ''' <summary>
    ''' Stores the list reference itself, not a copy. It must be called before the form loads;
    ''' otherwise Load iterates the initial empty list and the grid gets no rows.
    ''' </summary>
    Public Sub SetWeldingConditionDataList(list As List(Of WeldingConditionData))
        WeldingConditionDataList = list
    End Sub

    ''' <summary>
    ''' Builds the grid in three passes: add a column and its header texts for each enabled display
    ''' setting, size the columns group by group, then fill one row per WeldingConditionData. Double
    ''' buffering is switched on through reflection because DoubleBuffered is a protected member of
    ''' Control; this reduces flicker from the custom header painting.
    ''' </summary>
    Private Sub frmWeldingCondition_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' ダブルバッファ处理
        DataGridView.GetType().InvokeMember("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.SetProperty, Nothing, DataGridView, New Object() {True})

        ' キャプション
        Me.Text = My.Resources.ResourceManager.GetString("frmWeldingCondition")

        ' Button captions are looked up by resource key, so they follow the current UI culture.
        ButtonEdit.Text = My.Resources.ResourceManager.GetString("WC_Edit")
        ButtonOK.Text = My.Resources.ResourceManager.GetString("ButtonOK")
        ButtonCancel.Text = My.Resources.ResourceManager.GetString("ButtonCancel")

        ' The header lists are recreated so their counts reflect only the columns added during
        ' this Load.
        headList = New List(Of String)
        toolShiftMidList = New List(Of String)
        powerMidList = New List(Of String)
        weavingMidList = New List(Of String)
        arcSensorMidList = New List(Of String)
        craterMidList = New List(Of String)
        toolShiftBotList = New List(Of String)
        powerBotList = New List(Of String)
        weavingBotList = New List(Of String)
        arcSensorBotList = New List(Of String)
        craterBotList = New List(Of String)

        ' 表示項目
        If WeldCondGenSettingData.Instance.LayerCountDisplay Then
            ' Columns are added in a fixed order: layer and pass, tool shift, power, weaving, arc
            ' sensor, crater. Row filling here and in DataListRefresh writes values in the same
            ' order, and each group's labels go into its own Mid and Bot lists. Adding or moving a
            ' column therefore means changing all three places together.
            DataGridView.Columns.Add("LayerCount", "LayerCount")
            headList.Add(My.Resources.ResourceManager.GetString("LayerCountHeader"))
        End If
        If WeldCondGenSettingData.Instance.PassCountDisplay Then
            DataGridView.Columns.Add("PassCount", "PassCount")
            headList.Add(My.Resources.ResourceManager.GetString("PassCountHeader"))
        End If
        If WeldCondGenSettingData.Instance.ToolShiftXDisplay Then
            DataGridView.Columns.Add("ToolShiftX", "ToolShiftX")
            toolShiftMidList.Add(My.Resources.ResourceManager.GetString("ToolShiftXMidHeader"))
            toolShiftBotList.Add(My.Resources.ResourceManager.GetString("ToolShiftXBotHeader"))
        End If
        If WeldCondGenSettingData.Instance.ToolShiftYDisplay Then
            DataGridView.Columns.Add("ToolShiftY", "ToolShiftY")
            toolShiftMidList.Add(My.Resources.ResourceManager.GetString("ToolShiftYMidHeader"))
            toolShiftBotList.Add(My.Resources.ResourceManager.GetString("ToolShiftYBotHeader"))
        End If
        If WeldCondGenSettingData.Instance.ToolShiftZDisplay Then
            DataGridView.Columns.Add("ToolShiftZ", "ToolShiftZ")
            toolShiftMidList.Add(My.Resources.ResourceManager.GetString("ToolShiftZMidHeader"))
            toolShiftBotList.Add(My.Resources.ResourceManager.GetString("ToolShiftZBotHeader"))
        End If
        If WeldCondGenSettingData.Instance.ToolShiftBDisplay Then
            DataGridView.Columns.Add("ToolShiftB", "ToolShiftB")
            toolShiftMidList.Add(My.Resources.ResourceManager.GetString("ToolShiftBMidHeader"))
            toolShiftBotList.Add(My.Resources.ResourceManager.GetString("ToolShiftBBotHeader"))
        End If
        If WeldCondGenSettingData.Instance.CommandCurrentValueDisplay Then
            DataGridView.Columns.Add("CommandCurrentValue", "CommandCurrentValue")
            powerMidList.Add(My.Resources.ResourceManager.GetString("CommandCurrentValueMidHeader"))
            powerBotList.Add(My.Resources.ResourceManager.GetString("CommandCurrentValueBotHeader"))
            ' Remembers the current column for editing, validation and colouring. Load enables the
            ' Edit button only in this branch.
            m_CurrentColumnNo = DataGridView.ColumnCount - 1
            ButtonEdit.Enabled = True
        End If
        If WeldCondGenSettingData.Instance.WireFeedRateDisplay Then
            DataGridView.Columns.Add("WireFeedRate", "WireFeedRate")
            powerMidList.Add(My.Resources.ResourceManager.GetString("WireFeedRateMidHeader"))
            powerBotList.Add(My.Resources.ResourceManager.GetString("WireFeedRateBotHeader"))
            ' Recorded so that CellEndEdit can write recalculated wire feed back into this column.
            m_WireFeedColumnNo = DataGridView.ColumnCount - 1
        End If
        If WeldCondGenSettingData.Instance.CommandVoltageValueDisplay Then
            DataGridView.Columns.Add("CommandVoltageValue", "CommandVoltageValue")
            powerMidList.Add(My.Resources.ResourceManager.GetString("CommandVoltageMidHeader"))
            powerBotList.Add(My.Resources.ResourceManager.GetString("CommandVoltageBotHeader"))
            m_VoltageColumnNo = DataGridView.ColumnCount - 1
        End If
        If WeldCondGenSettingData.Instance.WeldingSpeedDisplay Then
            DataGridView.Columns.Add("WeldingSpeed", "WeldingSpeed")
            powerMidList.Add(My.Resources.ResourceManager.GetString("WeldingSpeedMidHeader"))
            powerBotList.Add(My.Resources.ResourceManager.GetString("WeldingSpeedBotHeader"))
            m_WeldingSpeedColumnNo = DataGridView.ColumnCount - 1
        End If
        If WeldCondGenSettingData.Instance.HeatIntakeDisplay Then
            DataGridView.Columns.Add("HeatIntake", "HeatIntake")
            powerMidList.Add(My.Resources.ResourceManager.GetString("HeatIntakeMidHeader"))
            powerBotList.Add(My.Resources.ResourceManager.GetString("HeatIntakeBotHeader"))
            m_HeatInputColumnNo = DataGridView.ColumnCount - 1
        End If
        If WeldCondGenSettingData.Instance.WeavingAmplitudeDisplay Then
            DataGridView.Columns.Add("WeavingAmplitude", "WeavingAmplitude")
            weavingMidList.Add(My.Resources.ResourceManager.GetString("WeavingAmplitudeMidHeader"))
            weavingBotList.Add(My.Resources.ResourceManager.GetString("WeavingAmplitudeBotHeader"))
        End If
        If WeldCondGenSettingData.Instance.WeavingFrequencyDisplay Then
            DataGridView.Columns.Add("WeavingFrequency", "WeavingFrequency")
            weavingMidList.Add(My.Resources.ResourceManager.GetString("WeavingFrequencyMidHeader"))
            weavingBotList.Add(My.Resources.ResourceManager.GetString("WeavingFrequencyBotHeader"))
        End If
        If WeldCondGenSettingData.Instance.WeavingTiltDisplay Then
            DataGridView.Columns.Add("WeavingTilt", "WeavingTilt")
            weavingMidList.Add(My.Resources.ResourceManager.GetString("WeavingTiltMidHeader"))
            weavingBotList.Add(My.Resources.ResourceManager.GetString("WeavingTiltBotHeader"))
        End If
        If WeldCondGenSettingData.Instance.WeavingRotationDisplay Then
            DataGridView.Columns.Add("WeavingRotation", "WeavingRotation")
            weavingMidList.Add(My.Resources.ResourceManager.GetString("WeavingRotationMidHeader"))
            weavingBotList.Add(My.Resources.ResourceManager.GetString("WeavingRotationBotHeader"))
        End If
        If WeldCondGenSettingData.Instance.ArcSensorXAimDisplay Then
            DataGridView.Columns.Add("ArcSensorXAim", "ArcSensorXAim")
            arcSensorMidList.Add(My.Resources.ResourceManager.GetString("ArcSensorXAimMidHeader"))
            arcSensorBotList.Add(My.Resources.ResourceManager.GetString("ArcSensorXAimBotHeader"))
        End If
        If WeldCondGenSettingData.Instance.ArcSensorXCorrectionDisplay Then
            DataGridView.Columns.Add("ArcSensorXCorrection", "ArcSensorXCorrection")
            arcSensorMidList.Add(My.Resources.ResourceManager.GetString("ArcSensorXCorrectionMidHeader"))
            arcSensorBotList.Add(My.Resources.ResourceManager.GetString("ArcSensorXCorrectionBotHeader"))
        End If
        If WeldCondGenSettingData.Instance.ArcSensorZAimDisplay Then
            DataGridView.Columns.Add("ArcSensorZAim", "ArcSensorZAim")
            arcSensorMidList.Add(My.Resources.ResourceManager.GetString("ArcSensorZAimMidHeader"))
            arcSensorBotList.Add(My.Resources.ResourceManager.GetString("ArcSensorZAimBotHeader"))
        End If
        If WeldCondGenSettingData.Instance.ArcSensorZCorrectionDisplay Then
            DataGridView.Columns.Add("ArcSensorZCorrection", "ArcSensorZCorrection")
            arcSensorMidList.Add(My.Resources.ResourceManager.GetString("ArcSensorZCorrectionMidHeader"))
            arcSensorBotList.Add(My.Resources.ResourceManager.GetString("ArcSensorZCorrectionBotHeader"))
        End If
        If WeldCondGenSettingData.Instance.CraterCurrentDisplay Then
            DataGridView.Columns.Add("CraterCurrent", "CraterCurrent")
            craterMidList.Add(My.Resources.ResourceManager.GetString("CraterCurrentMidHeader"))
            craterBotList.Add(My.Resources.ResourceManager.GetString("CraterCurrentBotHeader"))
        End If
        If WeldCondGenSettingData.Instance.CraterVoltageDisplay Then
            DataGridView.Columns.Add("CraterVoltage", "CraterVoltage")
            craterMidList.Add(My.Resources.ResourceManager.GetString("CraterVoltageMidHeader"))
            craterBotList.Add(My.Resources.ResourceManager.GetString("CraterVoltageBotHeader"))
        End If
        If WeldCondGenSettingData.Instance.CraterTimeDisplay Then
            DataGridView.Columns.Add("CraterTime", "CraterTime")
            craterMidList.Add(My.Resources.ResourceManager.GetString("CraterTimeMidHeader"))
            craterBotList.Add(My.Resources.ResourceManager.GetString("CraterTimeBotHeader"))
        End If


        ' Each value is the index of the first column of the group before it. powerStartIndex is
        ' where the tool shift columns begin, weavingStartIndex is where the power columns begin,
        ' and so on. Example: with layer and pass shown (2), two tool shift columns and five power
        ' columns, the values are 2, 4 and 9.
        Dim toolShiftStartIndex As Integer = 0
        Dim powerStartIndex As Integer = headList.Count
        Dim weavingStartIndex As Integer = headList.Count + toolShiftMidList.Count
        Dim arcSensorStartIndex As Integer = headList.Count + toolShiftMidList.Count + powerMidList.Count
        Dim craterStartIndex As Integer = headList.Count + toolShiftMidList.Count + powerMidList.Count + weavingMidList.Count

        ' Grid
        Dim colulms As Integer = 0

        ' Columns are sized in the same group order they were added, so colulms walks from 0 to
        ' the last column and each group gets its own width setting.
        For index As Integer = 0 To headList.Count - 1
            DataGridView.Columns(colulms).Width = WeldCondGenSettingData.Instance.HeadWidth
            colulms += 1
        Next
        For index As Integer = 0 To toolShiftMidList.Count - 1
            DataGridView.Columns(colulms).Width = WeldCondGenSettingData.Instance.ToolShiftWidth
            colulms += 1
        Next
        For index As Integer = 0 To powerMidList.Count - 1
            DataGridView.Columns(colulms).Width = WeldCondGenSettingData.Instance.PowerWidth
            colulms += 1
        Next
        For index As Integer = 0 To weavingMidList.Count - 1
            DataGridView.Columns(colulms).Width = WeldCondGenSettingData.Instance.WeavingWidth
            colulms += 1
        Next
        For index As Integer = 0 To arcSensorMidList.Count - 1
            DataGridView.Columns(colulms).Width = WeldCondGenSettingData.Instance.ArcSensorWidth
            colulms += 1
        Next
        For index As Integer = 0 To craterMidList.Count - 1
            DataGridView.Columns(colulms).Width = WeldCondGenSettingData.Instance.CraterWidth
            colulms += 1
        Next

        ' Sorting is disabled so a header click cannot reorder rows. Handlers look up
        ' WeldingConditionDataList, m_EditDataList and m_AstList by grid row index.
        For Each column As DataGridViewColumn In DataGridView.Columns
            column.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        ' Clearing first makes the rows added below start at index 0, so rowCount matches the grid
        ' row index.
        DataGridView.Rows.Clear()

        Dim rowCount As Integer = 0
        ' One grid row per list item; rowCount is both the grid row index and the list index.
        For Each Data As WeldingConditionData In WeldingConditionDataList

            DataGridView.Rows.Add()

            Dim column As Integer = 0
            ' column advances only for settings that are switched on, mirroring the Columns.Add
            ' calls so each value lands in its own column.
            If WeldCondGenSettingData.Instance.LayerCountDisplay Then
                DataGridView(column, rowCount).Value = Data.Layer.ToString()
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.PassCountDisplay Then
                DataGridView(column, rowCount).Value = Data.Pass.ToString()
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.ToolShiftXDisplay Then
                ' Tool shift values use two decimals. Wire feed, voltage, weaving values, crater
                ' voltage and crater time use one. Layer, pass, current, speed, heat input and
                ' crater current use the default ToString.
                DataGridView(column, rowCount).Value = Data.ToolShiftX.ToString("0.00")
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.ToolShiftYDisplay Then
                DataGridView(column, rowCount).Value = Data.ToolShiftY.ToString("0.00")
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.ToolShiftZDisplay Then
                DataGridView(column, rowCount).Value = Data.ToolShiftZ.ToString("0.00")
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.ToolShiftBDisplay Then
                DataGridView(column, rowCount).Value = Data.ToolShiftB.ToString("0.00")
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.CommandCurrentValueDisplay Then
                DataGridView(column, rowCount).Value = Data.Current.ToString()
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.WireFeedRateDisplay Then
                DataGridView(column, rowCount).Value = Data.Fead.ToString("0.0")
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.CommandVoltageValueDisplay Then
                DataGridView(column, rowCount).Value = Data.Voltage.ToString("0.0")
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.WeldingSpeedDisplay Then
                DataGridView(column, rowCount).Value = Data.Speed.ToString()
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.HeatIntakeDisplay Then
                DataGridView(column, rowCount).Value = Data.Intake.ToString()
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.WeavingAmplitudeDisplay Then
                DataGridView(column, rowCount).Value = Data.Amplitude.ToString("0.0")
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.WeavingFrequencyDisplay Then
                DataGridView(column, rowCount).Value = Data.Frequency.ToString("0.0")
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.WeavingTiltDisplay Then
                DataGridView(column, rowCount).Value = Data.Tilt.ToString("0.0")
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.WeavingRotationDisplay Then
                DataGridView(column, rowCount).Value = Data.Rotation.ToString("0.0")
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.ArcSensorXAimDisplay Then
                ' Arc sensor values are shown only on the first row; every later row shows "-" in
                ' these columns.
                If rowCount = 0 Then
                    DataGridView(column, rowCount).Value = Data.ArcSensorXAim.ToString()
                Else
                    DataGridView(column, rowCount).Value = "-"
                End If
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.ArcSensorXCorrectionDisplay Then
                If rowCount = 0 Then
                    DataGridView(column, rowCount).Value = Data.ArcSensorXCorrection.ToString()
                Else
                    DataGridView(column, rowCount).Value = "-"
                End If
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.ArcSensorZAimDisplay Then
                If rowCount = 0 Then
                    DataGridView(column, rowCount).Value = Data.ArcSensorZAim.ToString()
                Else
                    DataGridView(column, rowCount).Value = "-"
                End If
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.ArcSensorZCorrectionDisplay Then
                If rowCount = 0 Then
                    DataGridView(column, rowCount).Value = Data.ArcSensorZCorrection.ToString()
                Else
                    DataGridView(column, rowCount).Value = "-"
                End If
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.CraterCurrentDisplay Then
                DataGridView(column, rowCount).Value = Data.CraterCurrent.ToString()
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.CraterVoltageDisplay Then
                DataGridView(column, rowCount).Value = Data.CraterVoltage.ToString("0.0")
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.CraterTimeDisplay Then
                DataGridView(column, rowCount).Value = Data.CraterTime.ToString("0.0")
                column = column + 1
            End If
            rowCount = rowCount + 1
        Next
    End Sub


    ''' <summary>
    ''' Re-enables the parent's generation button whatever the edit state. Closing during an edit
    ''' therefore leaves the edits unapplied but the parent usable.
    ''' </summary>
    Private Sub frmWeldingCondition_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        m_ParentForm.ButtonConditionGeneration.Enabled = True
    End Sub

    ''' <summary>
    ''' Draws every column-header cell by hand in three horizontal bands. The top band holds the
    ''' group label spanning all columns of the group; the middle and bottom bands hold the column's
    ''' own texts. Layer and pass columns instead get one label over the full header height. Data
    ''' cells are left to the default painting.
    ''' </summary>
    Private Sub DataGridView_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles DataGridView.CellPainting
        '見出しの部分でなければ何もしない
        If e.RowIndex <> -1 Then Return

        ' Middle-band text for each column index. headList comes first so that an index equal to
        ' e.ColumnIndex lines up with the grid column, even though the leading columns never use
        ' these entries.
        Dim orgCellsBody As New List(Of String)
        orgCellsBody.AddRange(headList)
        orgCellsBody.AddRange(toolShiftMidList)
        orgCellsBody.AddRange(powerMidList)
        orgCellsBody.AddRange(weavingMidList)
        orgCellsBody.AddRange(arcSensorMidList)
        orgCellsBody.AddRange(craterMidList)

        ' Bottom-band text for each column index, built the same way; despite its name it feeds
        ' the third band.
        Dim orgCellsHead As New List(Of String)
        orgCellsHead.AddRange(headList)
        orgCellsHead.AddRange(toolShiftBotList)
        orgCellsHead.AddRange(powerBotList)
        orgCellsHead.AddRange(weavingBotList)
        orgCellsHead.AddRange(arcSensorBotList)
        orgCellsHead.AddRange(craterBotList)

        Dim toolShiftStartIndex As Integer = 0
        Dim powerStartIndex As Integer = headList.Count
        Dim weavingStartIndex As Integer = headList.Count + toolShiftMidList.Count
        Dim arcSensorStartIndex As Integer = headList.Count + toolShiftMidList.Count + powerMidList.Count
        Dim craterStartIndex As Integer = headList.Count + toolShiftMidList.Count + powerMidList.Count + weavingMidList.Count
        ' colulms is the index of the first crater column. No group follows the crater group, so
        ' the crater branches use this value as their start.
        Dim colulms As Integer = headList.Count + toolShiftMidList.Count + powerMidList.Count + weavingMidList.Count + arcSensorMidList.Count

        'セルを描画する
        e.Paint(e.CellBounds, DataGridViewPaintParts.None)

        '描画が完了したことを知らせる
        e.Handled = True

        '文字を描く場所を決定する

        Dim drawtext As String = ""
        Dim drawtextRct As New Rectangle

        ' ラベルがある場所を検索する
        If e.ColumnIndex < powerStartIndex Then
            ' Layer and pass columns land here, and so does the row-header corner, whose
            ' ColumnIndex is -1. Height is tripled so the later division by 3 restores the full
            ' cell height, which makes this label cover all three bands. Example: height 60
            ' becomes 180, then 60 again.
            drawtextRct = e.CellBounds
            drawtextRct.Height = drawtextRct.Height * 3
            ' Column 0 is the layer column when that is shown, otherwise the pass column. Column 1
            ' falls in this range only when both are shown, so it is the pass column.
            If e.ColumnIndex = 0 Then
                If WeldCondGenSettingData.Instance.LayerCountDisplay Then
                    drawtext = My.Resources.ResourceManager.GetString("LayerCountHeader")
                Else
                    If WeldCondGenSettingData.Instance.PassCountDisplay Then
                        drawtext = My.Resources.ResourceManager.GetString("PassCountHeader")
                    End If
                End If
            ElseIf e.ColumnIndex = 1 Then
                drawtext = My.Resources.ResourceManager.GetString("PassCountHeader")
            End If
        ElseIf toolShiftMidList.Count <> 0 AndAlso e.ColumnIndex = powerStartIndex Then
            'indexがtoolShiftのStartIndexにあったら、その見出し中央部の幅を足す
            'toolShiftが存在する場合、そのタイトル位置に文字が書かれる
            drawtextRct = e.CellBounds
            ' At a group's first column the label rectangle is widened by the widths of the
            ' group's remaining columns, so one label spans the whole group. Example: three tool
            ' shift columns of width 60 starting at column 2 give a 180-pixel label drawn from
            ' column 2.
            For i = 1 To toolShiftMidList.Count - 1
                drawtextRct.Width += sender.Columns(powerStartIndex + i).Width
            Next i
            drawtext = My.Resources.ResourceManager.GetString("ToolShiftHeader")
            ' Narrows the label by one pixel when no power, weaving or arc sensor columns exist,
            ' so this group is followed directly by crater columns or ends the grid.
            If weavingStartIndex = colulms Then drawtextRct.Width -= 1
        ElseIf (toolShiftMidList.Count <> 0 AndAlso e.ColumnIndex > powerStartIndex AndAlso e.ColumnIndex < weavingStartIndex) AndAlso
                e.ColumnIndex = sender.FirstDisplayedScrollingColumnIndex Then
            ' When the grid is scrolled so that a middle column of the group is the leftmost
            ' column shown, the group's first column is not painted. The label is then drawn from
            ' this cell instead.
            If sender.FirstDisplayedScrollingColumnIndex > powerStartIndex Then
                'スクロールされて左端の列が中央付近の列の時、その左側の列の幅を足す
                drawtextRct = sender.GetCellDisplayRectangle(sender.FirstDisplayedScrollingColumnIndex, -1, True)
                ' X is moved left by the widths of the group columns scrolled out of view, so the
                ' label keeps the position it would have if the group's start were visible.
                ' Example: for a group starting at 2 with column 4 leftmost, the widths of columns
                ' 3 and 2 are subtracted.
                drawtextRct.X = e.CellBounds.X
                For i As Integer = 1 To sender.FirstDisplayedScrollingColumnIndex - powerStartIndex
                    drawtextRct.X -= sender.Columns(sender.FirstDisplayedScrollingColumnIndex - i).Width
                Next i

                ' Width is rebuilt from all of the group's columns, not from the display
                ' rectangle, so the label text centres on the whole group as it does in the
                ' unscrolled view.
                drawtextRct.Width = 0
                For i = 0 To toolShiftMidList.Count - 1
                    drawtextRct.Width += sender.Columns(powerStartIndex + i).Width
                Next i
                drawtext = My.Resources.ResourceManager.GetString("ToolShiftHeader")

            End If
        ElseIf powerMidList.Count <> 0 AndAlso e.ColumnIndex = weavingStartIndex Then
            '指定x列目で見出し中央部の幅を足す
            '上記と同様
            drawtextRct = e.CellBounds

            ' Same widening for the group whose first column is weavingStartIndex, labelled with
            ' the WeldingHeader resource.
            For i As Integer = 1 To powerMidList.Count - 1
                drawtextRct.Width += sender.Columns(weavingStartIndex + i).Width
            Next i
            drawtext = My.Resources.ResourceManager.GetString("WeldingHeader")
            ' Trimmed by one pixel when no weaving or arc sensor columns follow this group.
            If arcSensorStartIndex = colulms Then drawtextRct.Width -= 1
        ElseIf (powerMidList.Count <> 0 AndAlso e.ColumnIndex > weavingStartIndex AndAlso e.ColumnIndex < arcSensorStartIndex) AndAlso
                e.ColumnIndex = sender.FirstDisplayedScrollingColumnIndex Then

            ' Scrolled case for the same group, with weavingStartIndex as its first column.
            If sender.FirstDisplayedScrollingColumnIndex > weavingStartIndex Then
                'スクロールされて左端の列が中央付近の列の時、その左側の列の幅を足す
                drawtextRct = sender.GetCellDisplayRectangle(sender.FirstDisplayedScrollingColumnIndex, -1, True)
                drawtextRct.X = e.CellBounds.X
                For i As Integer = 1 To sender.FirstDisplayedScrollingColumnIndex - weavingStartIndex
                    drawtextRct.X -= sender.Columns(sender.FirstDisplayedScrollingColumnIndex - i).Width
                Next i

                drawtextRct.Width = 0
                For i As Integer = 0 To powerMidList.Count - 1
                    drawtextRct.Width += sender.Columns(weavingStartIndex + i).Width
                Next i

                drawtext = My.Resources.ResourceManager.GetString("WeldingHeader")
            End If
        ElseIf weavingMidList.Count <> 0 AndAlso e.ColumnIndex = arcSensorStartIndex Then
            '指定x列目で見出し中央部の幅を足す
            '上記と同様
            drawtextRct = e.CellBounds

            ' Widening for the group starting at arcSensorStartIndex, labelled with WeavingHeader.
            For i As Integer = 1 To weavingMidList.Count - 1
                drawtextRct.Width += sender.Columns(arcSensorStartIndex + i).Width
            Next i

            drawtext = My.Resources.ResourceManager.GetString("WeavingHeader")
            ' Trimmed when no arc sensor columns follow, so crater columns or the end of the grid
            ' come next.
            If craterStartIndex = colulms Then drawtextRct.Width -= 1
        ElseIf (weavingMidList.Count <> 0 AndAlso e.ColumnIndex > arcSensorStartIndex AndAlso e.ColumnIndex < craterStartIndex) AndAlso
                e.ColumnIndex = sender.FirstDisplayedScrollingColumnIndex Then
            ' Scrolled case for the group starting at arcSensorStartIndex.
            If sender.FirstDisplayedScrollingColumnIndex > arcSensorStartIndex Then
                'スクロールされて左端の列が中央付近の列の時、その左側の列の幅を足す
                drawtextRct = sender.GetCellDisplayRectangle(sender.FirstDisplayedScrollingColumnIndex, -1, True)
                drawtextRct.X = e.CellBounds.X
                For i As Integer = 1 To sender.FirstDisplayedScrollingColumnIndex - arcSensorStartIndex
                    drawtextRct.X -= sender.Columns(sender.FirstDisplayedScrollingColumnIndex - i).Width
                Next i

                drawtextRct.Width = 0
                For i As Integer = 0 To weavingMidList.Count - 1
                    drawtextRct.Width += sender.Columns(arcSensorStartIndex + i).Width
                Next i

                drawtext = My.Resources.ResourceManager.GetString("WeavingHeader")
            End If
        ElseIf arcSensorMidList.Count <> 0 AndAlso e.ColumnIndex = craterStartIndex Then
            '指定x列目で見出し中央部の幅を足す
            '上記と同様
            drawtextRct = e.CellBounds

            ' Widening for the group starting at craterStartIndex, labelled with ArcSensorHeader.
            For i As Integer = 1 To arcSensorMidList.Count - 1
                drawtextRct.Width += sender.Columns(craterStartIndex + i).Width
            Next i

            drawtext = My.Resources.ResourceManager.GetString("ArcSensorHeader")
            ' Trimmed only when no crater columns exist, which makes this the last group.
            If craterMidList.Count = 0 Then drawtextRct.Width -= 1
        ElseIf (arcSensorMidList.Count <> 0 AndAlso e.ColumnIndex > craterStartIndex AndAlso e.ColumnIndex < colulms) AndAlso
                e.ColumnIndex = sender.FirstDisplayedScrollingColumnIndex Then
            ' Scrolled case for the group starting at craterStartIndex, bounded on the right by
            ' the first crater column.
            If sender.FirstDisplayedScrollingColumnIndex > craterStartIndex Then
                'スクロールされて左端の列が中央付近の列の時、その左側の列の幅を足す
                drawtextRct = sender.GetCellDisplayRectangle(sender.FirstDisplayedScrollingColumnIndex, -1, True)
                drawtextRct.X = e.CellBounds.X
                For i As Integer = 1 To sender.FirstDisplayedScrollingColumnIndex - craterStartIndex
                    drawtextRct.X -= sender.Columns(sender.FirstDisplayedScrollingColumnIndex - i).Width
                Next i

                drawtextRct.Width = 0
                For i As Integer = 0 To arcSensorMidList.Count - 1
                    drawtextRct.Width += sender.Columns(craterStartIndex + i).Width
                Next i

                drawtext = My.Resources.ResourceManager.GetString("ArcSensorHeader")
            End If
        ElseIf craterMidList.Count <> 0 AndAlso e.ColumnIndex = colulms Then
            '指定x列目で見出し中央部の幅を足す
            '上記と同様
            drawtextRct = e.CellBounds

            ' Widening for the crater group starting at colulms. As the last group, its label is
            ' narrowed by one pixel every time.
            For i As Integer = 1 To craterMidList.Count - 1
                drawtextRct.Width += sender.Columns(colulms + i).Width
            Next i

            drawtext = My.Resources.ResourceManager.GetString("CraterHeader")
            drawtextRct.Width -= 1
        ElseIf craterMidList.Count <> 0 AndAlso e.ColumnIndex > colulms AndAlso e.ColumnIndex = sender.FirstDisplayedScrollingColumnIndex Then
            ' Scrolled case for the crater group. Its range has no upper bound because no group
            ' follows it.
            If sender.FirstDisplayedScrollingColumnIndex > colulms Then
                'スクロールされて左端の列が中央付近の列の時、その左側の列の幅を足す
                drawtextRct = sender.GetCellDisplayRectangle(sender.FirstDisplayedScrollingColumnIndex, -1, True)
                drawtextRct.X = e.CellBounds.X
                For i As Integer = 1 To sender.FirstDisplayedScrollingColumnIndex - colulms
                    drawtextRct.X -= sender.Columns(sender.FirstDisplayedScrollingColumnIndex - i).Width
                Next i

                drawtextRct.Width = 0
                For i As Integer = 0 To craterMidList.Count - 1
                    drawtextRct.Width += sender.Columns(colulms + i).Width
                Next i

                drawtext = My.Resources.ResourceManager.GetString("CraterHeader")
            End If
        End If

        '１段目に文字を描画する
        drawtextRct.Height = drawtextRct.Height / 3
        ' Cells that match no branch, such as a group's inner columns while its first column is
        ' visible, keep an empty rectangle and empty text, so they add no top-band label. The top
        ' band is one third of the rectangle's height. It is shifted up and left by one pixel and
        ' widened by one so neighbouring borders overlap instead of doubling. Height / 3 gives a
        ' Double that is rounded back to Integer on assignment; a 60-pixel cell gives a 20-pixel
        ' band.
        drawtextRct.X = drawtextRct.X - 1
        drawtextRct.Width = drawtextRct.Width + 1
        drawtextRct.Y = drawtextRct.Y - 1

        ' Filling with the control colour before drawing the border and text covers whatever lies
        ' under the band, since e.Paint above painted no parts.
        e.Graphics.FillRectangle(SystemBrushes.Control, drawtextRct)
        e.Graphics.DrawRectangle(Pens.Black, drawtextRct)
        ' Text is centred in the band and cut with an ellipsis when a narrow group cannot fit its
        ' label.
        TextRenderer.DrawText(e.Graphics, drawtext, sender.ColumnHeadersDefaultCellStyle.Font, drawtextRct, Color.Black, TextFormatFlags.EndEllipsis Or TextFormatFlags.VerticalCenter Or TextFormatFlags.HorizontalCenter)

        ''２段目を描画する(下段)
        If e.ColumnIndex >= headList.Count Then
            ' Leading layer and pass columns skip these bands because their label already fills
            ' the full height. Every other column draws its own middle-band text, taken from
            ' orgCellsBody by column index.
            drawtext = orgCellsBody(e.ColumnIndex)
            drawtextRct = e.CellBounds
            ' Band positions come from the cell height alone, not from CellBounds.Y, so they are
            ' measured from the top of the grid, where the header row sits. With height 60 the
            ' middle band starts at 20, is moved to 19, and is 20 high.
            drawtextRct.Y = e.CellBounds.Height / 3
            drawtextRct.Height = e.CellBounds.Height / 3
            drawtextRct.X = drawtextRct.X - 1
            drawtextRct.Y = drawtextRct.Y - 1
            e.Graphics.FillRectangle(SystemBrushes.Control, drawtextRct)
            e.Graphics.DrawRectangle(Pens.Black, drawtextRct)
            TextRenderer.DrawText(e.Graphics, drawtext, sender.ColumnHeadersDefaultCellStyle.Font, drawtextRct, Color.Black, TextFormatFlags.EndEllipsis Or TextFormatFlags.VerticalCenter Or TextFormatFlags.HorizontalCenter)

            '３段目を描画する(下段)
            drawtext = orgCellsHead(e.ColumnIndex)
            drawtextRct = e.CellBounds
            ' The bottom band starts at two thirds of the height and is one pixel taller, so it
            ' reaches the header's bottom edge. With height 60 it starts at 40, is moved to 39,
            ' and is 21 high.
            drawtextRct.Y = e.CellBounds.Height / 3 * 2
            drawtextRct.Height = e.CellBounds.Height / 3 + 1
            drawtextRct.X = drawtextRct.X - 1
            drawtextRct.Y = drawtextRct.Y - 1
            e.Graphics.FillRectangle(SystemBrushes.Control, drawtextRct)
            e.Graphics.DrawRectangle(Pens.Black, drawtextRct)
            TextRenderer.DrawText(e.Graphics, drawtext, sender.ColumnHeadersDefaultCellStyle.Font, drawtextRct, Color.Black, TextFormatFlags.EndEllipsis Or TextFormatFlags.VerticalCenter Or TextFormatFlags.HorizontalCenter)
        End If
    End Sub

    ''' <summary>
    ''' Clearing every selection keeps the grid's selection colours from covering the row colours
    ''' set by DataGridViewColorUpdate; m_ClickedRowNo tracks the clicked row instead.
    ''' </summary>
    Private Sub DataGridView_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView.SelectionChanged
        DataGridView.ClearSelection()
    End Sub

    Private Sub DataGridView_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView.CellClick
        ' Clicks on the header row (RowIndex -1) are ignored, so the highlight only ever points to
        ' a data row.
        If e.RowIndex = -1 Then
            Return
        End If

        m_ClickedRowNo = e.RowIndex
        ' Recolouring every cell right away moves the highlight to the clicked row.
        DataGridViewColorUpdate()
    End Sub

    Private Sub DataGridView_Scroll(sender As Object, e As ScrollEventArgs) Handles DataGridView.Scroll
        ' Group labels can span several columns and can be drawn from whichever column is
        ' leftmost, so the whole grid is repainted on each scroll rather than only the newly
        ' exposed cells.
        DataGridView.Invalidate()
    End Sub

    ''' <summary>
    ''' Sets the back and fore colours of every cell from two facts: whether its row is
    ''' m_ClickedRowNo and whether the grid is in edit mode. It must run after every change of
    ''' ReadOnly or of the clicked row, as the handlers here do. Example in edit mode with two
    ''' leading columns and the current at column 6: on the clicked row, columns 0, 1 and 6 are
    ''' yellow and the rest are olive.
    ''' </summary>
    Private Sub DataGridViewColorUpdate()
        For row As Integer = 0 To DataGridView.RowCount - 1
            For column As Integer = 0 To DataGridView.ColumnCount - 1
                With DataGridView.Rows(row).Cells(column)
                    If row = m_ClickedRowNo Then
                        ' In edit mode, cells outside the layer and pass columns and the current column
                        ' are greyed to show they are locked. The clicked row turns olive on those
                        ' cells and yellow elsewhere.
                        If Not DataGridView.ReadOnly AndAlso column >= headList.Count AndAlso Not m_CurrentColumnNo = column Then
                            .Style.BackColor = Color.FromArgb(160, 160, 0)
                            .Style.ForeColor = SystemColors.GrayText
                        Else
                            .Style.BackColor = Color.Yellow
                            .Style.ForeColor = SystemColors.WindowText
                        End If
                    Else
                        ' Same test for the other rows: in edit mode, locked cells get the dark
                        ' control colour and the rest get the window colour. When the grid is
                        ' read-only, every cell takes the plain or yellow colours.
                        If Not DataGridView.ReadOnly AndAlso column >= headList.Count AndAlso Not m_CurrentColumnNo = column Then
                            .Style.BackColor = SystemColors.ControlDark
                            .Style.ForeColor = SystemColors.GrayText
                        Else
                            .Style.BackColor = SystemColors.Window
                            .Style.ForeColor = SystemColors.WindowText
                        End If
                    End If
                End With
            Next
        Next
    End Sub

    ''' <summary>
    ''' Switches to edit mode, where only the command current column accepts input. It takes a
    ''' snapshot of the editable values and locks the parent's generation button until OK, Cancel or
    ''' closing.
    ''' </summary>
    Private Sub ButtonEdit_Click(sender As Object, e As EventArgs) Handles ButtonEdit.Click
        ' Grid-level ReadOnly is cleared first and then every column is locked one by one, leaving
        ' the current column as the only writable one. DataGridViewColorUpdate reads the
        ' grid-level ReadOnly to decide whether to grey cells.
        DataGridView.ReadOnly = False
        For index As Integer = 0 To DataGridView.Columns.Count - 1
            DataGridView.Columns(index).ReadOnly = True
        Next
        ' Relies on m_CurrentColumnNo holding a real column index. Load sets it when the current
        ' column is displayed, which is the same case in which Load enables the Edit button.
        DataGridView.Columns(m_CurrentColumnNo).ReadOnly = False
        DataGridViewColorUpdate()

        ' The snapshot starts from the list's own values, so ReflectEditData writes rows that were
        ' never edited back unchanged.
        m_EditDataList.Clear()
        For Each data As WeldingConditionData In WeldingConditionDataList
            Dim EditData As EditWeldingConditionData
            EditData.Current = data.Current
            EditData.WireFeed = data.Fead
            EditData.Voltage = data.Voltage
            EditData.WeldingSpeed = data.Speed
            EditData.HeatInput = data.Intake
            m_EditDataList.Add(EditData)
        Next

        ButtonEdit.Enabled = False
        ButtonOK.Enabled = True
        ButtonCancel.Enabled = True

        m_ParentForm.ButtonConditionGeneration.Enabled = False
    End Sub

    ''' <summary>
    ''' Applies the edits. ReflectEditData copies the snapshot into the list and reloads the parent,
    ''' and then the grid returns to read-only and the colours and buttons are reset.
    ''' </summary>
    Private Sub ButtonOK_Click(sender As Object, e As EventArgs) Handles ButtonOK.Click
        ReflectEditData()
        DataGridView.ReadOnly = True
        DataGridViewColorUpdate()
        ButtonEdit.Enabled = True
        ButtonOK.Enabled = False
        ButtonCancel.Enabled = False

        m_ParentForm.ButtonConditionGeneration.Enabled = True
    End Sub

    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        ' Rewrites every cell from WeldingConditionDataList, which has not been changed since
        ' Edit, so typed currents and recalculated values disappear. m_EditDataList keeps the
        ' discarded values until the next Edit clears it.
        DataListRefresh()
        DataGridView.ReadOnly = True
        DataGridViewColorUpdate()
        ButtonEdit.Enabled = True
        ButtonOK.Enabled = False
        ButtonCancel.Enabled = False

        m_ParentForm.ButtonConditionGeneration.Enabled = True
    End Sub

    ''' <summary>
    ''' Runs when a cell edit ends. Only the current column is writable, so this handler
    ''' recalculates the row's dependent values from the current now in the grid, saves them in
    ''' m_EditDataList, and refreshes whichever of those columns are displayed.
    ''' </summary>
    Private Sub DataGridView_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView.CellEndEdit
        Dim row As Integer = DataGridView.CurrentCell.RowIndex
        Dim column As Integer = DataGridView.CurrentCell.ColumnIndex

        ' Reads the row's current column, whatever cell ended editing. CellValidating cancels
        ' edits whose text is not an integer, so Integer.Parse receives integer text.
        Dim current As Integer = Integer.Parse(DataGridView(m_CurrentColumnNo, row).Value)
        Dim wireFeed As Decimal
        Dim voltage As Decimal
        Dim weldingSpeed As Integer
        Dim heatInput As Integer
        ' The four outputs start at zero. Recalculation assigns them only when interpolation gives
        ' a nonzero wire feed, so after its error message this row stores and shows zeros.
        Recalculation(row, current, wireFeed, voltage, weldingSpeed, heatInput)

        Dim Data As New EditWeldingConditionData
        Data.Current = current
        Data.WireFeed = wireFeed
        Data.Voltage = voltage
        Data.WeldingSpeed = weldingSpeed
        Data.HeatInput = heatInput
        ' Replacing the entry by row index requires ButtonEdit_Click to have filled m_EditDataList
        ' with one entry per row.
        m_EditDataList(row) = Data

        ' Wire feed and voltage use one decimal, as in Load; speed and heat input are written as
        ' plain Integers.
        If Not m_WireFeedColumnNo = -1 Then DataGridView(m_WireFeedColumnNo, row).Value = wireFeed.ToString("0.0")
        If Not m_VoltageColumnNo = -1 Then DataGridView(m_VoltageColumnNo, row).Value = voltage.ToString("0.0")
        If Not m_WeldingSpeedColumnNo = -1 Then DataGridView(m_WeldingSpeedColumnNo, row).Value = weldingSpeed
        If Not m_HeatInputColumnNo = -1 Then DataGridView(m_HeatInputColumnNo, row).Value = heatInput
    End Sub

    ''' <summary>
    ''' Derives wire feed, voltage, welding speed and heat input for one row from a command current.
    ''' The current becomes wire feed by interpolating over the power supply's seven table points.
    ''' Wire feed becomes voltage through a quadratic. Wire feed and wire cross-section give speed
    ''' according to the welding position. Current, voltage and speed then give heat input. Results
    ''' come back through the ByRef parameters.
    ''' </summary>
    Private Sub Recalculation(Row As Integer, Current As Integer, ByRef WireFeed As Decimal, ByRef Voltage As Decimal, ByRef WeldingSpeed As Integer, ByRef HeatInput As Integer)

        '使用する電源装置の状態を取得（定格内の最後の値）
        Dim PowerSupply As Integer = Integer.Parse(m_ParentForm.ComboBoxPowerSupply.Text)
        ' The combo box text is a 1-based power supply number, so index PowerSupply - 1 selects
        ' its table. Text that is not an integer makes Integer.Parse throw.
        Dim fiSettings As FacilitiesInformationSettingData = FacilitiesInformationSettingData.Instance
        ' Seven (current, feed) pairs are parsed from the setting strings in table order for
        ' LinearInterpolation, so each Current and Feed array needs at least seven parseable
        ' entries.
        Dim CurrentBalance = {
            Tuple.Create(Double.Parse(fiSettings.ListPowerSupplySettings(PowerSupply - 1).Current(0)), Double.Parse(fiSettings.ListPowerSupplySettings(PowerSupply - 1).Feed(0))),
            Tuple.Create(Double.Parse(fiSettings.ListPowerSupplySettings(PowerSupply - 1).Current(1)), Double.Parse(fiSettings.ListPowerSupplySettings(PowerSupply - 1).Feed(1))),
            Tuple.Create(Double.Parse(fiSettings.ListPowerSupplySettings(PowerSupply - 1).Current(2)), Double.Parse(fiSettings.ListPowerSupplySettings(PowerSupply - 1).Feed(2))),
            Tuple.Create(Double.Parse(fiSettings.ListPowerSupplySettings(PowerSupply - 1).Current(3)), Double.Parse(fiSettings.ListPowerSupplySettings(PowerSupply - 1).Feed(3))),
            Tuple.Create(Double.Parse(fiSettings.ListPowerSupplySettings(PowerSupply - 1).Current(4)), Double.Parse(fiSettings.ListPowerSupplySettings(PowerSupply - 1).Feed(4))),
            Tuple.Create(Double.Parse(fiSettings.ListPowerSupplySettings(PowerSupply - 1).Current(5)), Double.Parse(fiSettings.ListPowerSupplySettings(PowerSupply - 1).Feed(5))),
            Tuple.Create(Double.Parse(fiSettings.ListPowerSupplySettings(PowerSupply - 1).Current(6)), Double.Parse(fiSettings.ListPowerSupplySettings(PowerSupply - 1).Feed(6)))}
        Dim inputCommandCurrent As Integer = Current
        ' The parent's LinearInterpolation maps the current onto wire feed; the check below treats
        ' a result of 0 as failure.
        Dim CommandWire As Double = m_ParentForm.LinearInterpolation(CurrentBalance, inputCommandCurrent)

        ' On failure, only the error message is shown and the ByRef outputs are left as the caller
        ' passed them.
        If CommandWire = 0 Then
            MessageBox.Show(My.Resources.ResourceManager.GetString("MessageErrorGenerationg"), My.Resources.ResourceManager.GetString("MessageError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            'ワイヤー送給速度と電流比例定数から電気抵抗を求める
            Dim CommandVoltage As Double
            ' The key for the voltage coefficients combines the configured power supply, wire
            ' material and wire diameter with the welding method and wire extension of the
            ' selected supply.
            Dim key As FacilitiesInformationDataKey =
                New FacilitiesInformationDataKey(
                    FacilitiesInformationDataList.PowerSupply(fiSettings.PowerSupply),
                    FacilitiesInformationDataList.WireMaterial(fiSettings.WireMaterial),
                    FacilitiesInformationDataList.WireDiameter(fiSettings.WireDiameter),
                    FacilitiesInformationDataList.WeldingMethod(fiSettings.GetWeldingMethod(PowerSupply)), FacilitiesInformationDataList.WireExtension(fiSettings.GetWireExtension(PowerSupply)))
            Dim faciecities As (Value As Single, Min As Single, Max As Single, VIsA As Single, VIsB As Single, VIsC As Single)
            FacilitiesInformationDataParameter.Factor.TryGetValue(key, faciecities)
            ' Voltage is a quadratic in wire feed: A·w² + B·w + C. Example with A 0.001, B 0.5, C
            ' 15 and w 10: 0.1 + 5 + 15 = 20.1.
            CommandVoltage = (faciecities.VIsA * Math.Pow(CommandWire, 2)) + (faciecities.VIsB * CommandWire) + faciecities.VIsC

            '---------------------------------------------------------------------------------
            Dim spatterloss As Double = m_ParentForm.SpatterLossCorrect(CType(fiSettings.GetWeldingMethod(PowerSupply), FacilitiesInformationSettingData.WeldingMethod))
            ' Excess loss depends on the parent's welding position and is used only in the Horizon
            ' branch. Spatter loss from the line above multiplies the speed in both speed
            ' formulas.
            Dim excessloss As Double = m_ParentForm.ExcessLossCorrect(m_ParentForm.m_WeldingPos)
            ' wireArea becomes the circular cross-section d²·π/4 of the configured wire diameter;
            ' with d 1.2 it is about 1.131.
            Dim wireArea As Double
            'スパッタは溶融池のファクターでもあり、巨視的な見地では全溶接パターンに対して、スパッタロスは一定であるので、ロス初期値から取り出す
            'これは初期値作り直しが発生したときにPGScriptExcelでの修正が必要であることを纏わせる
            wireArea = Math.Pow(FacilitiesInformationDataList.WireDiameter(fiSettings.WireDiameter), 2) * Math.PI / 4
            Dim WeldingSpeedX As Double
            ' Speed is wire feed × wire area × 100, divided by the row's m_AstList value (adjusted
            ' for Horizon), multiplied by spatter loss, and floored. Positions other than DownWard
            ' and Horizon leave WeldingSpeedX at its initial 0.
            Select Case m_ParentForm.m_WeldingPos
                Case WeldingPosition.DownWard
                    ' Example: wire feed 10, area 1.131, m_AstList value 30 and spatter loss 0.9
                    ' give 10 × 1.131 × 100 / 30 × 0.9 = 33.93, floored to 33.
                    WeldingSpeedX = CommandWire * wireArea * 100 / m_ParentForm.m_AstList(Row) * spatterloss
                    WeldingSpeedX = Math.Floor(WeldingSpeedX)
                Case WeldingPosition.Horizon
                    '-----------------------------------------------------
                    Dim Max As Integer
                    Dim Present As Integer
                    Dim base As Double
                    Dim excessX As Double
                    Dim afterExcessX As Double
                    Dim afterExcess As Double
                    Dim Astdx As Double
                    Dim Ast As Double
                    base = excessloss
                    ' Max is the Layer of the last list item and Present is the Layer of this row;
                    ' the branch below treats Present = Max as the final layer.
                    Max = WeldingConditionDataList(WeldingConditionDataList.Count - 1).Layer
                    Present = WeldingConditionDataList(Row).Layer
                    ' excessX scales the row's m_AstList value by base / (1 - base); afterExcess
                    ' then multiplies that by 2·Max - 1 and divides by (Max - 1)². Example: base
                    ' 0.1, m_AstList value 30 and Max 3 give 3.333, then 16.667, then 4.167.
                    excessX = (base * m_ParentForm.m_AstList(Row)) / (1 - base)
                    afterExcessX = excessX * (((Max * 2) - 1))
                    ' With Max 1 the divisor is 0, and Double division yields Infinity or NaN
                    ' instead of throwing. That value is used only when Present differs from Max.
                    afterExcess = (afterExcessX) / ((Max - 1) ^ 2)

                    Astdx = 0
                    Ast = 0
                    ' On the final layer no excess is added. A single-layer weld divides the
                    ' m_AstList value by 1 - base (30 / 0.9 = 33.33 in the example); a multi-layer
                    ' weld uses the value as it is.
                    If (Present = (Max)) Then
                        If (Present = 1) Then
                            Ast = (m_ParentForm.m_AstList(Row)) / (1 - base)
                        Else
                            Ast = m_ParentForm.m_AstList(Row)
                        End If
                        WeldingSpeedX = (CommandWire * wireArea * 100 / Ast * spatterloss)
                        WeldingSpeedX = Math.Floor(WeldingSpeedX)
                    Else
                        ' Earlier layers use the m_AstList value plus afterExcess. Continuing the
                        ' example, 30 + 4.167 = 34.167, which gives those layers a lower speed
                        ' than the final one.
                        Astdx = (m_ParentForm.m_AstList(Row)) + (afterExcess)
                        WeldingSpeedX = (CommandWire * wireArea * 100 / Astdx * spatterloss)
                        WeldingSpeedX = Math.Floor(WeldingSpeedX)
                    End If
                Case Else
            End Select
            '---------------------------------------------------------------------------------

            Dim HeatInputD As Double = inputCommandCurrent * CommandVoltage * 60 / WeldingSpeedX

            ' Heat input above is current × voltage × 60 / speed; current 200, voltage 20.1 and
            ' speed 33 give 7309.09, rounded to 7309. Wire feed and voltage are rounded to one
            ' decimal with midpoints away from zero, so 10.25 becomes 10.3.
            WireFeed = Math.Round(CommandWire, 1, MidpointRounding.AwayFromZero)
            Voltage = Math.Round(CommandVoltage, 1, MidpointRounding.AwayFromZero)
            ' Math.Round without a mode rounds halves to even, and the result is narrowed to
            ' Integer on assignment.
            WeldingSpeed = Math.Round(WeldingSpeedX)
            HeatInput = Math.Round(HeatInputD)
        End If
    End Sub

    ''' <summary>
    ''' Rejects text in the current column that is not an integer: CancelEdit restores the cell's
    ''' previous value and e.Cancel keeps the focus in the cell. Unchanged (not dirty) cells and
    ''' other columns pass without a check.
    ''' </summary>
    Private Sub DataGridView_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles DataGridView.CellValidating
        Dim dgv As DataGridView = CType(sender, DataGridView)
        If Not dgv.IsCurrentCellDirty Then Return
        If e.ColumnIndex = m_CurrentColumnNo Then
            Dim num As Integer
            Dim success = Integer.TryParse(e.FormattedValue.ToString(), num)
            If Not success Then
                dgv.CancelEdit()
                e.Cancel = True
            Else
            End If
        Else
        End If
    End Sub

    ''' <summary>
    ''' Clamps the current to the parent's CommandCurrentMin and CommandCurrentMax once validation
    ''' has passed. Example: with limits 50 and 300, a typed 20 becomes 50 and 400 becomes 300. It
    ''' runs whenever a cell in that column is left, whether or not it was edited.
    ''' </summary>
    Private Sub DataGridView_CellValidated(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView.CellValidated
        Dim dgv As DataGridView = CType(sender, DataGridView)
        If e.ColumnIndex = m_CurrentColumnNo Then
            Dim Current As Integer = Integer.Parse(dgv(e.ColumnIndex, e.RowIndex).Value)
            If Current < m_ParentForm.CommandCurrentMin Then
                dgv(e.ColumnIndex, e.RowIndex).Value = m_ParentForm.CommandCurrentMin
            ElseIf Current > m_ParentForm.CommandCurrentMax Then
                dgv(e.ColumnIndex, e.RowIndex).Value = m_ParentForm.CommandCurrentMax
            Else
            End If
        Else
        End If
    End Sub

    ''' <summary>
    ''' Rewrites every cell value from WeldingConditionDataList in the same column order and formats
    ''' as Load, without adding rows. It therefore expects the grid to already have one row per list
    ''' item.
    ''' </summary>
    Public Sub DataListRefresh()
        Dim rowCount As Integer = 0
        For Each Data As WeldingConditionData In WeldingConditionDataList

            Dim column As Integer = 0
            If WeldCondGenSettingData.Instance.LayerCountDisplay Then
                DataGridView(column, rowCount).Value = Data.Layer.ToString()
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.PassCountDisplay Then
                DataGridView(column, rowCount).Value = Data.Pass.ToString()
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.ToolShiftXDisplay Then
                DataGridView(column, rowCount).Value = Data.ToolShiftX.ToString("0.00")
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.ToolShiftYDisplay Then
                DataGridView(column, rowCount).Value = Data.ToolShiftY.ToString("0.00")
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.ToolShiftZDisplay Then
                DataGridView(column, rowCount).Value = Data.ToolShiftZ.ToString("0.00")
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.ToolShiftBDisplay Then
                DataGridView(column, rowCount).Value = Data.ToolShiftB.ToString("0.00")
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.CommandCurrentValueDisplay Then
                DataGridView(column, rowCount).Value = Data.Current.ToString()
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.WireFeedRateDisplay Then
                DataGridView(column, rowCount).Value = Data.Fead.ToString("0.0")
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.CommandVoltageValueDisplay Then
                DataGridView(column, rowCount).Value = Data.Voltage.ToString("0.0")
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.WeldingSpeedDisplay Then
                DataGridView(column, rowCount).Value = Data.Speed.ToString()
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.HeatIntakeDisplay Then
                DataGridView(column, rowCount).Value = Data.Intake.ToString()
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.WeavingAmplitudeDisplay Then
                DataGridView(column, rowCount).Value = Data.Amplitude.ToString("0.0")
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.WeavingFrequencyDisplay Then
                DataGridView(column, rowCount).Value = Data.Frequency.ToString("0.0")
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.WeavingTiltDisplay Then
                DataGridView(column, rowCount).Value = Data.Tilt.ToString("0.0")
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.WeavingRotationDisplay Then
                DataGridView(column, rowCount).Value = Data.Rotation.ToString("0.0")
                column = column + 1
            End If
            ' As in Load, arc sensor values appear only on row 0.
            If WeldCondGenSettingData.Instance.ArcSensorXAimDisplay Then
                If rowCount = 0 Then
                    DataGridView(column, rowCount).Value = Data.ArcSensorXAim.ToString()
                Else
                    DataGridView(column, rowCount).Value = "-"
                End If
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.ArcSensorXCorrectionDisplay Then
                If rowCount = 0 Then
                    DataGridView(column, rowCount).Value = Data.ArcSensorXCorrection.ToString()
                Else
                    DataGridView(column, rowCount).Value = "-"
                End If
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.ArcSensorZAimDisplay Then
                If rowCount = 0 Then
                    DataGridView(column, rowCount).Value = Data.ArcSensorZAim.ToString()
                Else
                    DataGridView(column, rowCount).Value = "-"
                End If
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.ArcSensorZCorrectionDisplay Then
                If rowCount = 0 Then
                    DataGridView(column, rowCount).Value = Data.ArcSensorZCorrection.ToString()
                Else
                    DataGridView(column, rowCount).Value = "-"
                End If
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.CraterCurrentDisplay Then
                DataGridView(column, rowCount).Value = Data.CraterCurrent.ToString()
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.CraterVoltageDisplay Then
                DataGridView(column, rowCount).Value = Data.CraterVoltage.ToString("0.0")
                column = column + 1
            End If
            If WeldCondGenSettingData.Instance.CraterTimeDisplay Then
                DataGridView(column, rowCount).Value = Data.CraterTime.ToString("0.0")
                column = column + 1
            End If
            rowCount = rowCount + 1
        Next
    End Sub

    ''' <summary>
    ''' Copies the five values of each snapshot entry onto the list item at the same index, then has
    ''' the parent reload its conditions. It expects m_EditDataList to hold at least as many entries
    ''' as the list, which ButtonEdit_Click provides.
    ''' </summary>
    Private Sub ReflectEditData()
        For index As Integer = 0 To WeldingConditionDataList.Count - 1
            Dim data As WeldingConditionData = WeldingConditionDataList(index)
            'データの更新
            data.Current = m_EditDataList(index).Current
            data.Fead = m_EditDataList(index).WireFeed
            data.Voltage = m_EditDataList(index).Voltage
            data.Speed = m_EditDataList(index).WeldingSpeed
            data.Intake = m_EditDataList(index).HeatInput
        Next
        ' The reload is requested once, after all rows are updated.
        m_ParentForm.ReloadWeldingConditions()
    End Sub


    ''' <summary>
    ''' Ctrl+C copies the whole grid, not just a selection, as tab-separated text. Each cell is
    ''' followed by a tab and each row by a line break, so each line ends with a trailing tab, and
    ''' header texts are not included. The modifier test also matches Ctrl+Shift+C and other
    ''' combinations that include Ctrl.
    ''' </summary>
    Private Sub DataGridView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView.KeyDown
        '通常の貼り付けはSystem.Windows.Forms.SendKeys.Send("^v");を使用
        '（でも落ちる）
        If (e.Modifiers And Keys.Control) <> 0 AndAlso e.KeyCode = Keys.C Then
            'Ctrl+ｃが押されたのを検出した時の処理
            Dim stBuilder As String = ""

            Dim rowContents As DataGridViewRow
            Dim cell As DataGridViewCell
            For Each rowContents In DataGridView.Rows
                For Each cell In rowContents.Cells
                    ' Each cell's value text is appended, followed by vbTab.
                    stBuilder = stBuilder + cell.Value.ToString + vbTab
                Next
                stBuilder &= ControlChars.NewLine
            Next
            ' SetDataObject with a String puts plain text on the clipboard; without the copy
            ' argument, the data does not stay on the clipboard after the application exits.
            Clipboard.SetDataObject(stBuilder)
        End If
    End Sub

End Class
