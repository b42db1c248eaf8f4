' Drives the pass map of the welding condition form: it range-checks condition records, copies the
' selected weld line's joint dimensions into the input controls, and draws a clickable map of weld
' passes for fillet joints in downward and horizontal position. PaintLaminateMethod picks the
' layout from the shape and position combo boxes, optionally fits the cell size
' m_LaminateMethodSize to the panel, and calls one of the two painters. Both painters first
' release the previous map through ClearLaminateControls. The pass buttons and the condition grid
' share m_PathSelectedNumber, the selected pass number as text, which PassSelectChange and the
' mouse handlers use to colour them, while Ctrl+wheel rescales the cell size and repaints.
Imports System.Drawing.Imaging
Partial Public Class frmWeldCondGen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when every one of the 22 fields lies inside its range; the first field out
    ''' of range returns False at once, so the caller cannot tell which field failed. Bounds are
    ''' inclusive because each test uses strict comparisons: Layer 999 passes and 1000 fails, and
    ''' ToolShiftB accepts both -180 and 180.
    ''' </summary>
    Private Function CheckConditionData(ByVal data As WeldingConditionData) As Boolean
        ' 層
        If (0 > data.Layer OrElse data.Layer > 999) Then
            Return False
        End If

        ' パス
        If (0 > data.Pass OrElse data.Pass > 999) Then
            Return False
        End If

        ' ツールシフトX
        If (-9999.99 > data.ToolShiftX OrElse data.ToolShiftX > 9999.99) Then
            Return False
        End If

        ' ツールシフトY
        If (-9999.99 > data.ToolShiftY OrElse data.ToolShiftY > 9999.99) Then
            Return False
        End If

        ' ツールシフトZ
        If (-9999.99 > data.ToolShiftZ OrElse data.ToolShiftZ > 9999.99) Then
            Return False
        End If

        ' ツールシフトB
        If (-180 > data.ToolShiftB OrElse data.ToolShiftB > 180) Then
            Return False
        End If

        ' 溶接電流
        If (0 > data.Current OrElse data.Current > 999) Then
            Return False
        End If

        ' 送給量
        If (0 > data.Fead OrElse data.Fead > 99.9) Then
            Return False
        End If

        ' 溶接電圧
        If (0 > data.Voltage OrElse data.Voltage > 99.9) Then
            Return False
        End If

        ' 溶接速度
        If (0 > data.Speed OrElse data.Speed > 999) Then
            Return False
        End If

        ' 積算溶接時間
        If (0 > data.Intake OrElse data.Intake > 999999) Then
            Return False
        End If

        ' 振幅
        If (-99.9 > data.Amplitude OrElse data.Amplitude > 99.9) Then
            ' Amplitude, the tool shifts, tilt, rotation, both aims and crater time may be
            ' negative; the other fields must be zero or more.
            Return False
        End If

        ' 振動数
        If (0 > data.Frequency OrElse data.Frequency > 99.9) Then
            Return False
        End If

        ' チルト角
        If (-90 > data.Tilt OrElse data.Tilt > 90) Then
            Return False
        End If

        ' ローテーション角
        If (-90 > data.Rotation OrElse data.Rotation > 90) Then
            Return False
        End If

        ' アークセンサエイムX
        If (-99 > data.ArcSensorXAim OrElse data.ArcSensorXAim > 99) Then
            Return False
        End If

        ' アークセンサコレクションX
        If (0 > data.ArcSensorXCorrection OrElse data.ArcSensorXCorrection > 99) Then
            Return False
        End If

        ' アークセンサエイムZ
        If (-99 > data.ArcSensorZAim OrElse data.ArcSensorZAim > 99) Then
            Return False
        End If

        ' アークセンサコレクションZ
        If (0 > data.ArcSensorZCorrection OrElse data.ArcSensorZCorrection > 99) Then
            Return False
        End If

        ' クレータ電流
        If (0 > data.CraterCurrent OrElse data.CraterCurrent > 999) Then
            Return False
        End If

        ' クレータ電圧
        If (0 > data.CraterVoltage OrElse data.CraterVoltage > 99.9) Then
            Return False
        End If

        ' クレータ時間
        If (-9.9 > data.CraterTime OrElse data.CraterTime > 9.9) Then
            Return False
        End If

        ' Reached only after all 22 range tests have passed.
        Return True
    End Function

    ''' <summary>
    ''' The dialog receives this form, the job edit form and both lists; it is shown only when its
    ''' constructor reports a successful load through m_LoadOK, and an OK result also closes this
    ''' form.
    ''' </summary>
    Private Sub ButtonJobOutput_Click(sender As Object, e As EventArgs) Handles ButtonJobOutput.Click
        Dim mFrmJobOutput = New frmJobOutput(Me, m_JobEditForm, JobList, WeldingConditionDataList)
        If mFrmJobOutput.m_LoadOK Then
            If mFrmJobOutput.ShowDialog(Me) = DialogResult.OK Then Me.Close()
        End If
        ' Dispose runs whether or not the dialog was shown, because a form shown with ShowDialog
        ' is not disposed when it closes.
        mFrmJobOutput.Dispose()
    End Sub

    ''' <summary>
    ''' g_WeldLineInfo is read as an array of strings by fixed position: 1 shape, 2 and 3 leg
    ''' lengths, 11 groove length, 12 root gap, 13 root face, 14 root radius, 15 groove angle.
    ''' </summary>
    Private Sub ButtonLoad_Click(sender As Object, e As EventArgs) Handles ButtonLoad.Click
        Dim shape As String
        Dim legLength1 As String
        Dim legLength2 As String
        Dim grooveLength As String
        Dim rootGap As String
        Dim rootFace As String
        Dim rootRadius As String
        Dim grooveAngle As String
        Dim tempDecimal As Decimal
        ' tempDecimal is reused by every parse; a failed TryParse skips that spinner, so a blank
        ' or non-numeric field keeps the spinner's earlier value.
        tempDecimal = 0

        ' Without a selected weld line there is nothing to read, so only a message is shown and no
        ' control changes.
        If (g_WeldLineInfo Is Nothing) Then
            MessageBox.Show(My.Resources.ResourceManager.GetString("MessageWeldLineNotSelected"), My.Resources.ResourceManager.GetString("frmMain"))
            Return
        End If

        shape = g_WeldLineInfo(1)
        legLength1 = g_WeldLineInfo(2)
        legLength2 = g_WeldLineInfo(3)
        grooveLength = g_WeldLineInfo(11)
        rootGap = g_WeldLineInfo(12)
        rootFace = g_WeldLineInfo(13)
        rootRadius = g_WeldLineInfo(14)
        grooveAngle = g_WeldLineInfo(15)

        ' Each recognised shape selects a fixed combo index, 0 for "Fillet" up to 5 for
        ' "Fillet+J", and fills only the dimensions that shape uses; for example "Bevel" sets
        ' index 1 plus groove angle, groove length, root gap and root face, leaving leg lengths
        ' and root radius as they were. The combo's item order must match these indices.
        Select Case shape
            Case "Fillet"
                ComboBoxJointShape.SelectedIndex = 0
                ' NumericUpDown.Value throws ArgumentOutOfRangeException for a value outside the
                ' control's Minimum and Maximum, so loaded values must fit those limits;
                ' Decimal.TryParse reads numbers in the current culture's format.
                If Decimal.TryParse(legLength1, tempDecimal) Then
                    NumericUpDownLegLength1.Value = tempDecimal
                End If
                If Decimal.TryParse(legLength2, tempDecimal) Then
                    NumericUpDownLegLength2.Value = tempDecimal
                End If
            Case "Bevel"
                ComboBoxJointShape.SelectedIndex = 1
                If Decimal.TryParse(grooveAngle, tempDecimal) Then
                    NumericUpDownGrooveAngle.Value = tempDecimal
                End If
                If Decimal.TryParse(grooveLength, tempDecimal) Then
                    NumericUpDownGrooveLength.Value = tempDecimal
                End If
                If Decimal.TryParse(rootGap, tempDecimal) Then
                    NumericUpDownRootGap.Value = tempDecimal
                End If
                If Decimal.TryParse(rootFace, tempDecimal) Then
                    NumericUpDownRootFace.Value = tempDecimal
                End If
            ' "J" uses the same four groove values as "Bevel" and "V" and adds the root radius.
            Case "J"
                ComboBoxJointShape.SelectedIndex = 2
                If Decimal.TryParse(grooveAngle, tempDecimal) Then
                    NumericUpDownGrooveAngle.Value = tempDecimal
                End If
                If Decimal.TryParse(grooveLength, tempDecimal) Then
                    NumericUpDownGrooveLength.Value = tempDecimal
                End If
                If Decimal.TryParse(rootGap, tempDecimal) Then
                    NumericUpDownRootGap.Value = tempDecimal
                End If
                If Decimal.TryParse(rootFace, tempDecimal) Then
                    NumericUpDownRootFace.Value = tempDecimal
                End If
                If Decimal.TryParse(rootRadius, tempDecimal) Then
                    NumericUpDownRootRadius.Value = tempDecimal
                End If
            Case "V"
                ComboBoxJointShape.SelectedIndex = 3
                If Decimal.TryParse(grooveAngle, tempDecimal) Then
                    NumericUpDownGrooveAngle.Value = tempDecimal
                End If
                If Decimal.TryParse(grooveLength, tempDecimal) Then
                    NumericUpDownGrooveLength.Value = tempDecimal
                End If
                If Decimal.TryParse(rootGap, tempDecimal) Then
                    NumericUpDownRootGap.Value = tempDecimal
                End If
                If Decimal.TryParse(rootFace, tempDecimal) Then
                    NumericUpDownRootFace.Value = tempDecimal
                End If
            ' The combined shapes fill the fillet leg lengths and the groove values together;
            ' "Fillet+J" also sets the root radius.
            Case "Fillet+Bevel"
                ComboBoxJointShape.SelectedIndex = 4
                If Decimal.TryParse(legLength1, tempDecimal) Then
                    NumericUpDownLegLength1.Value = tempDecimal
                End If
                If Decimal.TryParse(legLength2, tempDecimal) Then
                    NumericUpDownLegLength2.Value = tempDecimal
                End If
                If Decimal.TryParse(grooveAngle, tempDecimal) Then
                    NumericUpDownGrooveAngle.Value = tempDecimal
                End If
                If Decimal.TryParse(grooveLength, tempDecimal) Then
                    NumericUpDownGrooveLength.Value = tempDecimal
                End If
                If Decimal.TryParse(rootGap, tempDecimal) Then
                    NumericUpDownRootGap.Value = tempDecimal
                End If
                If Decimal.TryParse(rootFace, tempDecimal) Then
                    NumericUpDownRootFace.Value = tempDecimal
                End If
            Case "Fillet+J"
                ComboBoxJointShape.SelectedIndex = 5
                If Decimal.TryParse(legLength1, tempDecimal) Then
                    NumericUpDownLegLength1.Value = tempDecimal
                End If
                If Decimal.TryParse(legLength2, tempDecimal) Then
                    NumericUpDownLegLength2.Value = tempDecimal
                End If
                If Decimal.TryParse(grooveAngle, tempDecimal) Then
                    NumericUpDownGrooveAngle.Value = tempDecimal
                End If
                If Decimal.TryParse(grooveLength, tempDecimal) Then
                    NumericUpDownGrooveLength.Value = tempDecimal
                End If
                If Decimal.TryParse(rootGap, tempDecimal) Then
                    NumericUpDownRootGap.Value = tempDecimal
                End If
                If Decimal.TryParse(rootFace, tempDecimal) Then
                    NumericUpDownRootFace.Value = tempDecimal
                End If
                If Decimal.TryParse(rootRadius, tempDecimal) Then
                    NumericUpDownRootRadius.Value = tempDecimal
                End If
            ' Shape matching is exact and case-sensitive; any other text shows a message and
            ' changes no control.
            Case Else
                MessageBox.Show(My.Resources.ResourceManager.GetString("MessageShapeNotSupported"), My.Resources.ResourceManager.GetString("frmMain"))
        End Select

    End Sub


    ''' <summary>
    ''' A positive wheel delta multiplies the cell size by 1.2 and any other delta divides it by
    ''' 1.2, each before NearestEven is applied; for example, size 40 scrolled up becomes
    ''' NearestEven(48.0). The map is then repainted at the new size.
    ''' </summary>
    Private Sub PanelBack_CtrlWheelScrolled(sender As Object, e As MouseEventArgs) Handles PanelBack.CtrlWheelScrolled
        Dim temPos As Point
        ' The scroll offset is saved before repainting, because the repaint resizes PanelFront and
        ' can move the scroll.
        temPos = PanelBack.AutoScrollPosition

        If e.Delta > 0 Then
            ' PanelFront stays hidden while its children are disposed and rebuilt, so the
            ' half-built map is never drawn.
            PanelFront.Visible = False
            m_LaminateMethodSize = NearestEven(m_LaminateMethodSize * 1.2)
            PaintLaminateMethod()
            PanelFront.Visible = True
        Else
            PanelFront.Visible = False
            m_LaminateMethodSize = NearestEven(m_LaminateMethodSize / 1.2)
            PaintLaminateMethod()
            PanelFront.Visible = True
        End If

        ' The getter of AutoScrollPosition returns negative coordinates while the setter takes
        ' positive ones, hence the sign flip that restores the saved offset.
        PanelFront.Location = New Point(0, 0)
        PanelBack.AutoScrollPosition = New Point(-temPos.X, -temPos.Y)
    End Sub

    ''' <summary>
    ''' Control.DoubleBuffered is protected, so it is set through reflection with NonPublic and
    ''' SetProperty; this works on any control type, including the custom pass buttons.
    ''' </summary>
    Public Shared Sub EnableDoubleBuffering(control As Control)
        'アドレス：http://stackoverflow.com/questions/14128542/double-buffered-panel-containing-buttons
        control.[GetType]().InvokeMember("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.SetProperty, Nothing, control, New Object() {True})
    End Sub

    ''' <summary>
    ''' Marks a pass as selected in both views: buttons whose text equals the number get the
    ''' selected colour and the rest the normal colour, and grid row number - 1 turns yellow while
    ''' every other row is reset to the window colour. The number is kept as text because button
    ''' text is compared with it here and in ButtonPass_MouseLeave.
    ''' </summary>
    Private Sub PassSelectChange(number As Integer)

        m_PathSelectedNumber = number.ToString

        ' Controls are read as Object, so Text and BackColor are resolved by late binding; the
        ' type test skips the PictureBox that holds the drawing.
        For Each temControl As Object In PanelFront.Controls

            If Not TypeOf temControl Is TriangleButton AndAlso
                            Not TypeOf temControl Is ParallelogramButton AndAlso
                            Not TypeOf temControl Is TrapezoidButton Then
                Continue For
            End If

            If temControl.Text = m_PathSelectedNumber Then
                temControl.backcolor = mc_PathSelectedColor
            Else
                temControl.backcolor = mc_PathNormalColor
            End If
        Next

        Dim I As Integer
        ' Rows are zero-based, so pass 1 is row 0; a number of 0 or above the row count leaves
        ' every row unhighlighted.
        For I = 0 To DataGridViewGenerationConditions.RowCount - 1
            For Each temCell As DataGridViewCell In DataGridViewGenerationConditions.Rows(I).Cells
                If I = number - 1 Then
                    temCell.Style.BackColor = Color.Yellow
                Else
                    temCell.Style.BackColor = SystemColors.Window
                End If

            Next
        Next
    End Sub

    ''' <summary>
    ''' Each pass button's Text is its pass number; clicking the button labelled "7" selects pass 7
    ''' and scrolls grid row 6 to the top. That row must exist, or setting
    ''' FirstDisplayedScrollingRowIndex throws.
    ''' </summary>
    Private Sub ButtonPass_Click(sender As Object, e As EventArgs)
        Dim passNumberString As String
        Dim passNumber As Integer

        passNumberString = sender.Text
        passNumber = Integer.Parse(passNumberString)

        PassSelectChange(passNumber)

        DataGridViewGenerationConditions.FirstDisplayedScrollingRowIndex = passNumber - 1
    End Sub

    ''' <summary>
    ''' The hover colour replaces even the selected colour; MouseLeave restores the right one from
    ''' m_PathSelectedNumber.
    ''' </summary>
    Private Sub ButtonPass_MouseEnter(sender As Object, e As EventArgs)
        sender.BackColor = mc_PathOnCorsorColor
    End Sub

    Private Sub ButtonPass_MouseLeave(sender As Object, e As EventArgs)
        If sender.Text = m_PathSelectedNumber Then
            sender.backcolor = mc_PathSelectedColor
        Else
            sender.BackColor = mc_PathNormalColor
        End If
    End Sub

    ''' <summary>
    ''' The layout is chosen by comparing the combo texts with localized resource strings; only
    ''' fillet downward and fillet horizontal are drawn, and any other combination leaves the
    ''' current map. With reset the cell size is first fitted to the panel width; without it the
    ''' current size, such as one set by zooming, is reused.
    ''' </summary>
    Private Sub PaintLaminateMethod(Optional reset As Boolean = False)
        If ComboBoxJointShape.Text = My.Resources.ResourceManager.GetString("SettingDataJointShapeFillet") AndAlso
              ComboBoxWeldingPotision.Text = My.Resources.ResourceManager.GetString("SettingDataWeldingPositionDownward") Then

            ' The loop grows the size in steps of 2 from the minimum while the layout still fits
            ' and stops at the first size that does not, so subtracting 2 returns the last fitting
            ' size, which is then cut by 1.2. If even the minimum did not fit, the result drops
            ' below it and PaintFilletDownward raises it again.
            If reset Then
                'まず横幅を基準に大きさを決める
                m_LaminateMethodSize = mc_FilletDownWardMinSize
                'そして横幅に収まる最大の大きさをチェック
                Do While PanelBack.Width - mc_WallWidth >= 60 + (m_LaminateMethodSize * (WeldingConditionDataList.Count + 1)) + mc_Origin + mc_FliletHorizonMinSize
                    m_LaminateMethodSize += 2
                Loop
                'もしかしたら少し余裕ができるかも
                m_LaminateMethodSize -= 2
                m_LaminateMethodSize = NearestEven(m_LaminateMethodSize / 1.2)
            End If

            ' The downward layout has one layer per condition record.
            PaintFilletDownward(WeldingConditionDataList.Count)
            If reset Then
                ' After a reset the view is scrolled to the horizontal centre: half the amount by
                ' which PanelFront is wider than the visible area.
                PanelBack.AutoScrollPosition = New Point((PanelFront.Width - PanelBack.ClientSize.Width) / 2, 0)
            End If
        ElseIf ComboBoxJointShape.Text = My.Resources.ResourceManager.GetString("SettingDataJointShapeFillet") AndAlso
            ComboBoxWeldingPotision.Text = My.Resources.ResourceManager.GetString("SettingDataWeldingPositionHorizon") Then

            If reset Then

                ' The same grow-then-step-back search, here fitting a square of side size × √count
                ' plus two origin margins into the panel width less 2.
                m_LaminateMethodSize = mc_FliletHorizonMinSize
                '横幅中に収まる最大の大きさをチェック
                Do While PanelBack.Width - 2 >= (m_LaminateMethodSize * (WeldingConditionDataList.Count ^ 0.5)) + (mc_Origin * 2)
                    m_LaminateMethodSize += 2
                Loop
                m_LaminateMethodSize -= 2
            End If
            ' The horizontal layout holds layer² passes, so the layer count is the square root of
            ' the record count rounded by CInt: 9 records give 3 layers, 12 give 3 (3.46) and 13
            ' give 4 (3.61).
            PaintFilletHorizon(CInt(WeldingConditionDataList.Count ^ 0.5))
        End If

    End Sub

    ''' <summary>
    ''' Builds the horizontal fillet map as a staircase of rows. The row for layer n holds a corner
    ''' triangle labelled n² and then 2n - 2 parallelograms labelled n² - 1 down to (n - 1)² + 1,
    ''' each half a cell further right and down. For 3 layers the rows hold 9 with 8 7 6 5, then 4
    ''' with 3 2, then 1, so passes 1 to 9 each appear once.
    ''' </summary>
    Private Sub PaintFilletHorizon(layer As Integer)
        ' Sizes below the minimum, such as those from repeated zoom-out or a failed fit, are
        ' raised to it.
        If m_LaminateMethodSize < mc_FliletHorizonMinSize Then
            m_LaminateMethodSize = mc_FliletHorizonMinSize
        End If

        Dim temFontSize As Integer = 0
        ' The font point size grows in steps with the cell size so the numbers scale with the
        ' buttons; sizes above 150 use 24.
        Select Case m_LaminateMethodSize
            Case 0 To mc_FliletHorizonMinSize
                temFontSize = 7
            Case 31 To 34
                temFontSize = 8
            Case 35 To 42
                temFontSize = 9
            Case 43 To 50
                temFontSize = 10
            Case 51 To 60
                temFontSize = 12
            Case 61 To 72
                temFontSize = 14
            Case 73 To 86
                temFontSize = 16
            Case 87 To 104
                temFontSize = 18
            Case 105 To 124
                temFontSize = 20
            Case 125 To 150
                temFontSize = 22
            Case Else
                temFontSize = 24
        End Select

        ' The old buttons, fonts and bitmap are released first, so each repaint replaces the map
        ' instead of adding to it.
        ClearLaminateControls()

        'PanelFrontとPictureBoxFrontの設定を行う
        Dim Ox As Integer = mc_Origin
        Dim Oy As Integer = mc_Origin

        Dim panelX As Integer
        Dim panelY As Integer
        Dim panelLeftChange As Integer
        Dim panelTopChange As Integer

        panelX = PanelFront.Left + (PanelFront.Width / 2)
        panelY = PanelFront.Top + (PanelFront.Height / 2)
        ' The panel is a square of layer cells with an mc_Origin margin on each side.
        PanelFront.Size = New Size(m_LaminateMethodSize * layer + Ox * 2, m_LaminateMethodSize * layer + Oy * 2)

        panelLeftChange = panelX - (PanelFront.Size.Width / 2)
        panelTopChange = panelY - (PanelFront.Size.Height / 2)
        PanelFront.SetBounds(panelLeftChange, panelTopChange, PanelFront.Size.Width, PanelFront.Size.Height)

        ' Whatever the centred bounds were, the panel ends at the top-left of PanelBack's scroll
        ' area; the callers handle scrolling.
        PanelFront.Location = New Point(0, 0)

        Dim xPossition As Integer
        Dim yPossition As Integer
        xPossition = 1

        For layer2 As Integer = layer To 1 Step -1
            Dim tbFilletVertical As New TriangleButton
            tbFilletVertical.Size = New Size(m_LaminateMethodSize, m_LaminateMethodSize)
            tbFilletVertical.Location = New Point(Ox, Oy + (m_LaminateMethodSize * (xPossition - 1)))
            tbFilletVertical.BackColor = mc_PathNormalColor
            tbFilletVertical.ForeColor = mc_PathForeColor
            tbFilletVertical.Text = (layer2 * layer2).ToString
            tbFilletVertical.Font = New Font(tbFilletVertical.Font.Name, temFontSize, FontStyle.Bold)
            tbFilletVertical.Direction = TriangleButton.TriangleDirection.DownLeft
            EnableDoubleBuffering(tbFilletVertical)
            PanelFront.Controls.Add(tbFilletVertical)
            AddHandler tbFilletVertical.MouseEnter, AddressOf ButtonPass_MouseEnter
            AddHandler tbFilletVertical.MouseLeave, AddressOf ButtonPass_MouseLeave
            AddHandler tbFilletVertical.Click, AddressOf ButtonPass_Click
            If tbFilletVertical.Text = m_PathSelectedNumber Then
                tbFilletVertical.BackColor = mc_PathSelectedColor
            End If
            yPossition = 1

            ' n² - (n - 1)² - 1 equals 2n - 2, which is zero for the last layer, so layer 1 has
            ' only its triangle.
            For layer3 As Integer = layer2 ^ 2 - (layer2 - 1) ^ 2 - 1 To 1 Step -1
                Dim tbFilletTraverse As New ParallelogramButton
                ' Dividing with / gives a Double, which is converted to Integer when the Size and
                ' Point are built; each parallelogram is 1.5 cells wide and half a cell high.
                tbFilletTraverse.Size = New Size(m_LaminateMethodSize * 1.5, m_LaminateMethodSize / 2)
                tbFilletTraverse.Location = New Point(Ox + (m_LaminateMethodSize / 2 * (yPossition - 1)), Oy + (m_LaminateMethodSize * xPossition) + (m_LaminateMethodSize / 2 * (yPossition - 1)))
                tbFilletTraverse.BackColor = mc_PathNormalColor
                tbFilletTraverse.ForeColor = mc_PathForeColor
                ' The Double result, such as 9 - 1 = 8, becomes the text "8" when assigned.
                tbFilletTraverse.Text = (layer2 ^ 2 - (yPossition).ToString)
                tbFilletTraverse.Font = New Font(tbFilletTraverse.Font.Name, temFontSize, FontStyle.Bold)
                tbFilletTraverse.Direction = ParallelogramButton.ParallelogramDirection.Left
                EnableDoubleBuffering(tbFilletTraverse)
                PanelFront.Controls.Add(tbFilletTraverse)
                AddHandler tbFilletTraverse.MouseEnter, AddressOf ButtonPass_MouseEnter
                AddHandler tbFilletTraverse.MouseLeave, AddressOf ButtonPass_MouseLeave
                AddHandler tbFilletTraverse.Click, AddressOf ButtonPass_Click
                If tbFilletTraverse.Text = m_PathSelectedNumber Then
                    tbFilletTraverse.BackColor = mc_PathSelectedColor
                End If
                yPossition += 1
            Next
            xPossition += 1

        Next

        ' The drawing is a PictureBox covering the whole panel; it is added after the buttons and
        ' sent to the back so the buttons stay visible and clickable above it.
        Dim pbFront As New PictureBox ' 前面図
        pbFront.BackColor = mc_PathBackgroundColor
        pbFront.Size = PanelFront.Size
        pbFront.Location = New Point(0, 0)
        PanelFront.Controls.Add(pbFront)

        Dim bmpFront As New Bitmap(pbFront.Width, pbFront.Height) ' 前面図

        Dim gFront As Graphics = Graphics.FromImage(bmpFront)

        ' rRightWall is a vertical plate just left of the origin, reaching below the last row, and
        ' rBottomWall is a horizontal plate under the last row extending one wall width past the
        ' right edge.
        Dim rRightWall As New Rectangle(Ox - mc_WallWidth, Oy - mc_WallWidth, mc_WallWidth, m_LaminateMethodSize * layer + Oy + 10)
        Dim rBottomWall As New Rectangle(Ox, m_LaminateMethodSize * layer + Oy, m_LaminateMethodSize * layer + mc_WallWidth, mc_WallWidth)

        Dim p As New Pen(mc_PathForeColor, 2)

        '前面
        gFront.FillRectangle(mc_PathPlateBrush, rRightWall)
        gFront.DrawRectangle(p, rRightWall)
        gFront.FillRectangle(mc_PathPlateBrush, rBottomWall)
        gFront.DrawRectangle(p, rBottomWall)
        ' The diagonal from the origin to the far corner of the cell square runs along the slanted
        ' side of the staircase of passes.
        gFront.DrawLine(p, Ox + 0, Oy, Ox + (layer * m_LaminateMethodSize), Oy + (layer * m_LaminateMethodSize))

        'To prevent  memory leak
        p.Dispose()
        ' Pen and Graphics are released here, but the bitmap stays in use as the PictureBox image
        ' until ClearLaminateControls disposes it.
        gFront.Dispose()
        pbFront.Image = bmpFront
        pbFront.SendToBack()

    End Sub

    ''' <summary>
    ''' Builds the downward fillet map as a V. Layers from layer down to 2 are trapezoids labelled
    ''' with their layer number, each one cell high, 2 cells narrower than the one above and shifted
    ''' one cell right and down; layer 1 is a triangle two cells high. For 3 layers with cell s: "3"
    ''' sits at (60,60) and is 8s wide, "2" at (60+s,60+s) is 6s wide, and "1" at (60+2s,60+2s) is
    ''' 4s wide, ending at y = 60+4s.
    ''' </summary>
    Private Sub PaintFilletDownward(layer As Integer)

        If m_LaminateMethodSize < mc_FilletDownWardMinSize Then
            m_LaminateMethodSize = mc_FilletDownWardMinSize
        End If

        Dim temFontSize As Integer = 0
        Select Case m_LaminateMethodSize
            Case 0 To 16
                temFontSize = 9
            Case 17 To 20
                temFontSize = 10
            Case 21 To 26
                temFontSize = 12
            Case 27 To 30
                temFontSize = 14
            Case 31 To 36
                temFontSize = 16
            Case 37 To 42
                temFontSize = 18
            Case 43 To 52
                temFontSize = 20
            Case Else
                temFontSize = 22
        End Select

        ClearLaminateControls()

        'PanelFrontとPictureBoxFrontの設定を行う
        Dim Ox As Integer = 60
        ' A fixed margin of 60 is used here; the fit loop in PaintLaminateMethod also counts 60.
        Dim Oy As Integer = 60

        Dim panelX As Integer
        Dim panelY As Integer
        Dim panelLeftChange As Integer
        Dim panelTopChange As Integer

        panelX = PanelFront.Left + (PanelFront.Width / 2)
        panelY = PanelFront.Top + (PanelFront.Height / 2)
        ' Width is 2·layer+2 cells plus both margins, which is the width of the top trapezoid plus
        ' room for the side plates.
        PanelFront.Size = New Size(m_LaminateMethodSize * (layer * 2 + 2) + Ox * 2, Oy + m_LaminateMethodSize * (layer + 1) + mc_Origin + mc_FliletHorizonMinSize)

        panelLeftChange = panelX - (PanelFront.Size.Width / 2)
        panelTopChange = panelY - (PanelFront.Size.Height / 2)
        PanelFront.SetBounds(panelLeftChange, panelTopChange, PanelFront.Size.Width, PanelFront.Size.Height)

        PanelFront.Location = New Point(0, 0)

        Dim whitch As Integer
        whitch = 1

        ' A single record (layer 1) produces no trapezoids, only the triangle.
        For layer2 As Integer = layer To 2 Step -1
            Dim tbFilletVertical As New TrapezoidButton
            tbFilletVertical.Size = New Size(m_LaminateMethodSize * (layer2 * 2 + 2), m_LaminateMethodSize)
            tbFilletVertical.Location = New Point(Oy + (m_LaminateMethodSize * (whitch - 1)), Oy + (m_LaminateMethodSize * (whitch - 1)))
            tbFilletVertical.BackColor = mc_PathNormalColor
            tbFilletVertical.ForeColor = mc_PathForeColor
            tbFilletVertical.Text = layer2.ToString
            tbFilletVertical.Font = New Font(tbFilletVertical.Font.Name, temFontSize, FontStyle.Bold)
            tbFilletVertical.Direction = TrapezoidButton.TrapezoidDirection.Down
            PanelFront.Controls.Add(tbFilletVertical)
            AddHandler tbFilletVertical.MouseEnter, AddressOf ButtonPass_MouseEnter
            AddHandler tbFilletVertical.MouseLeave, AddressOf ButtonPass_MouseLeave
            AddHandler tbFilletVertical.Click, AddressOf ButtonPass_Click
            If tbFilletVertical.Text = m_PathSelectedNumber Then
                tbFilletVertical.BackColor = mc_PathSelectedColor
            End If
            whitch += 1
        Next

        Dim tbFilletHorizon As New TriangleButton
        tbFilletHorizon.Size = New Size(m_LaminateMethodSize * 4, m_LaminateMethodSize * 2)
        tbFilletHorizon.Location = New Point(Oy + (m_LaminateMethodSize * (whitch - 1)), Oy + (m_LaminateMethodSize * (whitch - 1)))
        tbFilletHorizon.BackColor = mc_PathNormalColor
        tbFilletHorizon.ForeColor = mc_PathForeColor
        ' The bottom triangle is always pass 1.
        tbFilletHorizon.Text = "1"
        tbFilletHorizon.Font = New Font(tbFilletHorizon.Font.Name, temFontSize, FontStyle.Bold)
        tbFilletHorizon.Direction = TriangleButton.TriangleDirection.Down
        PanelFront.Controls.Add(tbFilletHorizon)
        AddHandler tbFilletHorizon.MouseEnter, AddressOf ButtonPass_MouseEnter
        AddHandler tbFilletHorizon.MouseLeave, AddressOf ButtonPass_MouseLeave
        AddHandler tbFilletHorizon.Click, AddressOf ButtonPass_Click

        If tbFilletHorizon.Text = m_PathSelectedNumber Then
            tbFilletHorizon.BackColor = mc_PathSelectedColor
        End If

        Dim pbFront As New PictureBox ' 前面図
        pbFront.BackColor = mc_PathBackgroundColor
        pbFront.Size = PanelFront.Size
        pbFront.Location = New Point(0, 0)
        PanelFront.Controls.Add(pbFront)

        Dim bmpFront As New Bitmap(pbFront.Width, pbFront.Height) ' 前面図

        Dim gFront As Graphics = Graphics.FromImage(bmpFront)

        Dim p As New Pen(mc_PathForeColor, 2)

        Dim PointDownwardLeftUp As Point
        Dim PointDownwardRightUp As Point
        Dim PointDownwardBottom As Point

        PointDownwardLeftUp = New Point(Ox, Oy)
        PointDownwardRightUp = New Point(Ox + (m_LaminateMethodSize * (layer * 2 + 2)), Oy)
        ' The bottom point is midway between the two upper corners and layer+1 cells below them;
        ' for layer 3 it is (60+4s, 60+4s), the tip of triangle "1".
        PointDownwardBottom = New Point(Ox + ((m_LaminateMethodSize * (layer * 2 + 2)) / 2), Oy + (m_LaminateMethodSize * (layer + 1)))

        ' Each plate is a four-point polygon running from just outside an upper corner of the V
        ' down past its bottom point.
        Dim pointRWallDownside() As Point = {
        New Point(PointDownwardLeftUp.X - mc_WallWidth, PointDownwardLeftUp.Y - mc_WallWidth),
        New Point(PointDownwardBottom.X + 10 + 20, PointDownwardBottom.Y + 10 + 20),
        New Point(PointDownwardBottom.X + 10, PointDownwardBottom.Y + 10 + 20 + 20),
        New Point(PointDownwardLeftUp.X - mc_WallWidth - mc_WallWidth, PointDownwardLeftUp.Y - mc_WallWidth + mc_WallWidth)
        }
        Dim pointLWallDownside() As Point = {
        New Point(PointDownwardRightUp.X + mc_WallWidth, PointDownwardRightUp.Y - mc_WallWidth),
        New Point(PointDownwardBottom.X, PointDownwardBottom.Y),
        New Point(PointDownwardBottom.X + mc_WallWidth, PointDownwardBottom.Y + mc_WallWidth),
        New Point(PointDownwardRightUp.X + mc_WallWidth + mc_WallWidth, PointDownwardRightUp.Y - mc_WallWidth + mc_WallWidth)
        }

        '前面
        gFront.FillPolygon(mc_PathPlateBrush, pointRWallDownside, System.Drawing.Drawing2D.FillMode.Winding)
        gFront.DrawPolygon(p, pointRWallDownside)
        gFront.FillPolygon(mc_PathPlateBrush, pointLWallDownside, System.Drawing.Drawing2D.FillMode.Winding)
        gFront.DrawPolygon(p, pointLWallDownside)
        ' The line between the upper corners closes the top of the V.
        gFront.DrawLine(p, PointDownwardLeftUp, PointDownwardRightUp)
        ' Because PointDownwardBottom.Y equals Oy + size·(layer+1), this gives the same height
        ' that was set above, and the PictureBox keeps its size.
        PanelFront.Height = (PointDownwardBottom.Y + mc_Origin) + mc_FliletHorizonMinSize

        'To prevent  memory leak
        p.Dispose()
        gFront.Dispose()
        pbFront.Image = bmpFront
        pbFront.SendToBack()

    End Sub

    ''' <summary>
    ''' Removes the map's pass buttons and drawing and releases them, together with the fonts and the
    ''' bitmap that each paint makes for them.
    ''' </summary>
    Private Sub ClearLaminateControls()
        ' The collection is copied to an array first, because disposing a control removes it from
        ' PanelFront.Controls and the live collection cannot change during enumeration.
        For Each c As Control In PanelFront.Controls.Cast(Of Control)().ToArray()
            Dim img As Image = If(TypeOf c Is PictureBox, DirectCast(c, PictureBox).Image, Nothing)
            ' Image and font are read before Dispose. The PictureBox's font is skipped because it
            ' never gets its own font here, so its Font would be the one inherited from the panel.
            Dim fnt As Font = If(TypeOf c Is PictureBox, Nothing, c.Font)
            c.Dispose()
            img?.Dispose()
            fnt?.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Returns the map to its empty state: no buttons or drawing, PanelFront 2 pixels smaller than
    ''' PanelBack each way (500×300 gives 498×298), and no selected pass, since an empty string
    ''' matches no button's number text.
    ''' </summary>
    Private Sub ClearLaminateMethod()
        'Initialize LaminateMethod controls
        ClearLaminateControls()

        PanelFront.Size = New Size(PanelBack.Size.Width - 2, PanelBack.Size.Height - 2)

        m_PathSelectedNumber = ""

    End Sub


End Class
