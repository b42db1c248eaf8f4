' Bridges a property grid and the selected model entities. Each grid row holds the fields of one
' entity from m_selEntList, whose EntityData is a comma-separated string. SetEntityDataToGridSub
' decides per row which cells may be edited and which are blanked. dgCellChange writes an edited
' cell back into the matching EntityData field and renames block definitions through GetBlockName
' when a block reference changes. Colours move between the grid's "RRGGBB" text and VB RGB values
' through getColorHex and getColorVal, and dg_CellPainting draws the colour column as a swatch.
Option Explicit On
Imports System.Drawing.Text
Imports devDept.Eyeshot.Translators
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot
Imports devDept.CustomControls
Imports System.Runtime.InteropServices

Partial Public Class frmMake
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Locks and clears cells of grid row count according to whether ent is a block reference and
    ''' the kind code. Setting Value to Nothing is what later blanks the cell in the grid. It is
    ''' also what makes dg_CellPainting and dg_CellClick ignore the colour column.
    ''' </summary>
    Private Sub SetEntityDataToGridSub(ent As Entity, count As Integer, kind As Integer) '데이타그리드속성
        ' Block-reference rows: column 1 and columns 12 to 15 are always locked and cleared, and
        ' the other columns depend on kind.
        If TypeOf (ent) Is BlockReference Then '선택개체가 로봇인경우
            dg.Rows(count).Cells(1).ReadOnly = True
            dg.Rows(count).Cells(1).Value = Nothing
            ' Column 2 stays editable only for kind 26. Kinds 4, 39, 40 and 41 lock it but keep
            ' its text, and every other kind locks and clears it.
            Select Case kind
                Case 26 '그룹
                Case 4, 39, 40, 41 '와이어익스.웰드리드.웰드라인.에지
                    dg.Rows(count).Cells(2).ReadOnly = True
                Case Else
                    dg.Rows(count).Cells(2).ReadOnly = True
                    dg.Rows(count).Cells(2).Value = Nothing
            End Select
            Select Case kind
                Case 0, 28, 29, 37
                    dg.Rows(count).Cells(3).ReadOnly = True
                    dg.Rows(count).Cells(3).Value = Nothing
            End Select
            ' Columns 4 and 5 are locked and cleared only for the listed kinds; other kinds leave
            ' them as they were.
            Select Case kind
                Case 26, 0, 4, 28, 29, 37, 39, 40, 41
                    dg.Rows(count).Cells(4).ReadOnly = True
                    dg.Rows(count).Cells(4).Value = Nothing
            End Select
            Select Case kind
                Case 26, 0, 4, 28, 29, 37, 39, 40, 41
                    dg.Rows(count).Cells(5).ReadOnly = True
                    dg.Rows(count).Cells(5).Value = Nothing
            End Select
            ' Robot columns 6 to 8: kinds 26, 0, 28, 29, 37 and 2 lock and blank them, while 4,
            ' 39, 40 and 41 lock them but keep the values visible. Any other kind leaves them
            ' untouched.
            Select Case kind
                Case 26, 0, 28, 29, 37
                    dg.Rows(count).Cells(6).ReadOnly = True
                    dg.Rows(count).Cells(7).ReadOnly = True
                    dg.Rows(count).Cells(8).ReadOnly = True
                    dg.Rows(count).Cells(6).Value = Nothing '로봇
                    dg.Rows(count).Cells(7).Value = Nothing '로봇높이
                    dg.Rows(count).Cells(8).Value = Nothing '로봇원점
                Case 2 '별점
                    dg.Rows(count).Cells(6).ReadOnly = True
                    dg.Rows(count).Cells(7).ReadOnly = True
                    dg.Rows(count).Cells(8).ReadOnly = True
                    dg.Rows(count).Cells(6).Value = Nothing '로봇
                    dg.Rows(count).Cells(7).Value = Nothing '로봇높이
                    dg.Rows(count).Cells(8).Value = Nothing '로봇원점
                Case 4, 39, 40, 41 '와이어익스.웰드리드.웰드라인.에지
                    dg.Rows(count).Cells(6).ReadOnly = True
                    dg.Rows(count).Cells(7).ReadOnly = True
                    dg.Rows(count).Cells(8).ReadOnly = True
            End Select
            Select Case kind
                Case 26, 0, 28, 29, 37
                    dg.Rows(count).Cells(9).ReadOnly = True '그립X
                    dg.Rows(count).Cells(10).ReadOnly = True '그립Y
                    dg.Rows(count).Cells(11).ReadOnly = True '그립z
                    dg.Rows(count).Cells(9).Value = Nothing '그립X
                    dg.Rows(count).Cells(10).Value = Nothing '그립Y
                    dg.Rows(count).Cells(11).Value = Nothing '그립z
                Case 4, 39, 40, 41 '와이어익스.웰드리드.웰드라인.에지
                    dg.Rows(count).Cells(9).ReadOnly = True '그립X
                    dg.Rows(count).Cells(10).ReadOnly = True '그립Y
                    dg.Rows(count).Cells(11).ReadOnly = True '그립z
            End Select
            dg.Rows(count).Cells(12).ReadOnly = True '레이어
            dg.Rows(count).Cells(12).Value = Nothing '레이어
            dg.Rows(count).Cells(13).ReadOnly = True '색상
            dg.Rows(count).Cells(13).Value = Nothing  '색상
            dg.Rows(count).Cells(14).ReadOnly = True '투명도
            dg.Rows(count).Cells(14).Value = Nothing  '색상-투명도
            dg.Rows(count).Cells(15).ReadOnly = True 'OFF,ON
            dg.Rows(count).Cells(15).Value = Nothing 'OFF,ON
            ' Column 16 is left alone for kind 26, locked but kept for 28, 29 and 37, and locked
            ' and cleared otherwise.
            Select Case kind
                Case 26 '그룹
                Case 28, 29, 37
                    dg.Rows(count).Cells(16).ReadOnly = True '설명
                Case Else
                    dg.Rows(count).Cells(16).ReadOnly = True '설명
                    dg.Rows(count).Cells(16).Value = Nothing '설명
            End Select
        Else
            ' Plain-entity rows: column 1 is locked without clearing, and column 2 is locked only
            ' for kind 14.
            dg.Rows(count).Cells(1).ReadOnly = True
            If kind = 14 Then dg.Rows(count).Cells(2).ReadOnly = True
            ' Column 3 stays editable for kinds 0 and 13. It is locked but shown for the listed
            ' tool and compliance kinds and for 42 and 43. Any other kind locks and blanks it.
            Select Case kind
                Case 14, 15, 27, 38, 45, 46 '툴포인트,툴정보,베이스,조인트포인트,캠포인트, 컴플라이언스 데이타 는 전체 편집안되게
                    dg.Rows(count).Cells(3).ReadOnly = True
                Case 0, 13
                Case 42, 43
                    dg.Rows(count).Cells(3).ReadOnly = True
                Case Else
                    dg.Rows(count).Cells(3).ReadOnly = True '설명
                    dg.Rows(count).Cells(3).Value = Nothing
            End Select
            dg.Rows(count).Cells(4).ReadOnly = True
            dg.Rows(count).Cells(4).Value = Nothing
            dg.Rows(count).Cells(5).ReadOnly = True
            dg.Rows(count).Cells(5).Value = Nothing
            ' Kind 14 keeps its robot values visible in read-only cells; every other kind has them
            ' blanked.
            If kind = 14 Then '툴포인트
                dg.Rows(count).Cells(6).ReadOnly = True
                dg.Rows(count).Cells(7).ReadOnly = True
                dg.Rows(count).Cells(8).ReadOnly = True

            Else ' 이외 경우 읽기 전용및 값제거
                dg.Rows(count).Cells(6).ReadOnly = True
                dg.Rows(count).Cells(7).ReadOnly = True
                dg.Rows(count).Cells(8).ReadOnly = True
                dg.Rows(count).Cells(6).Value = Nothing
                dg.Rows(count).Cells(7).Value = Nothing
                dg.Rows(count).Cells(8).Value = Nothing
            End If

            If kind = 14 Then '툴포인트
                dg.Rows(count).Cells(9).ReadOnly = True '그립X
                dg.Rows(count).Cells(10).ReadOnly = True '그립Y
                dg.Rows(count).Cells(11).ReadOnly = True '그립z
            Else ' 이외 경우 읽기 전용및 값제거
                dg.Rows(count).Cells(9).ReadOnly = True '그립X
                dg.Rows(count).Cells(10).ReadOnly = True '그립Y
                dg.Rows(count).Cells(11).ReadOnly = True '그립z
                dg.Rows(count).Cells(9).Value = Nothing '그립X
                dg.Rows(count).Cells(10).Value = Nothing '그립Y
                dg.Rows(count).Cells(11).Value = Nothing '그립z
            End If
            ' Only these kinds lock the layer column; other plain entities keep its current edit
            ' state.
            Select Case kind
                Case 14, 15, 27, 38, 45, 46 '툴포인트,툴정보,베이스,조인트포인트,캠포인트, 컴플라이언스 데이타 는 전체 편집안되게
                    dg.Rows(count).Cells(12).ReadOnly = True '레이어
            End Select
            dg.Rows(count).Cells(13).ReadOnly = True '색상
            ' Column 14 is explicitly reopened for editing on plain entities, while column 13 is
            ' locked and changed only through the palette opened by dg_CellClick.
            dg.Rows(count).Cells(14).ReadOnly = False '투명도
            Select Case kind
                Case 14
                Case Else
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Turns a VB RGB value (&amp;H00BBGGRR) into "RRGGBB" text by zero-padding the hex to six
    ''' digits and reversing the byte pairs. Only the low six hex digits are kept. The twenty
    ''' trailing spaces are removed again by the Trim in dg_CellPainting and by the space stripping
    ''' in dgCellChange.
    ''' </summary>
    Public Function getColorHex(color As Long) As String '색상'OSG_COLOR_TO_HEXSTRING
        Dim sHex As String = Microsoft.VisualBasic.Right("000000" & Hex(color), 6)
        Dim s1, s2, s3 As String

        s1 = Mid(sHex, 1, 2)
        s2 = Mid(sHex, 3, 2)
        s3 = Mid(sHex, 5, 2)
        ' Example: RGB(255,128,0) is 33023, Hex gives "80FF", padded to "0080FF", so s1="00",
        ' s2="80", s3="FF" and the result is "FF8000" followed by spaces.
        Return s3 & s2 & s1 & Space(20)

    End Function
    ''' <summary>
    ''' Inverse of getColorHex: takes "RRGGBB" text, pads it to six digits and builds each channel
    ''' as a "&amp;H00xx" literal that CShort parses as hex.
    ''' </summary>
    Private Function getColorVal(sColor As String) As Long '색상'OSG_HEXSTRING_TO_COLOR
        Dim sHex As String = Microsoft.VisualBasic.Right("000000" & Trim(sColor), 6)
        Dim s1, s2, s3 As String
        s1 = "&H00" & Mid(sHex, 5, 2)
        s2 = "&H00" & Mid(sHex, 3, 2)
        s3 = "&H00" & Mid(sHex, 1, 2)
        ' Example: "FF8000" gives red "&H00FF"=255, green "&H0080"=128 and blue "&H0000"=0, so RGB
        ' returns 33023.
        Return RGB(CShort(s3), CShort(s2), CShort(s1))
    End Function

    ''' <summary>
    ''' Custom painting applies only to data cells of the colour column; all other cells fall
    ''' through to default painting. Any parse failure is swallowed and the brush is disposed in
    ''' Finally.
    ''' </summary>
    Private Sub dg_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles dg.CellPainting
        Dim selectedBrush As SolidBrush = Nothing
        Try

            If e.RowIndex = -1 Then Exit Sub
            If e.ColumnIndex = -1 Then Exit Sub
            selectedBrush = New SolidBrush(Color.White)
            Dim rct1, rct2 As Rectangle
            rct1 = New Rectangle(e.CellBounds.Left, e.CellBounds.Top, e.CellBounds.Width - 1, e.CellBounds.Height - 1)
            rct2 = New Rectangle(e.CellBounds.Left - 1, e.CellBounds.Top - 1, e.CellBounds.Width, e.CellBounds.Height)

            Dim ptS, Pt1 As Entities.Point
            ptS = New Entities.Point(e.CellBounds.Left + 1, e.CellBounds.Top + 4)
            Pt1 = New Entities.Point(e.CellBounds.Right - 2, e.CellBounds.Top + 4)
            If e.ColumnIndex = 13 Then '색상
                ' Placeholder text and empty cells keep their default painting, so only real hex
                ' values become swatches.
                If dg.Item(e.ColumnIndex, e.RowIndex).Value = "-" Then Exit Sub
                Dim sDrawText As String = My.Resources.FF_Make_197
                If dg.Item(e.ColumnIndex, e.RowIndex).Value = sDrawText Then Exit Sub

                If Nothing Is dg.Item(e.ColumnIndex, e.RowIndex).Value Then Exit Sub
                e.Graphics.FillRectangle(selectedBrush, rct1)

                Dim iColor As Integer

                Dim strColorHex As String = CStr(dg.Item(e.ColumnIndex, e.RowIndex).Value)
                strColorHex = strColorHex.Trim
                ' The trimmed "RRGGBB" text parses as an Int32. OR-ing in &HFF000000 forces full
                ' alpha, so FromArgb reads it as opaque. For example "FF8000" becomes &HFFFF8000,
                ' which is orange.
                iColor = Convert.ToInt32(strColorHex, 16)
                iColor = (iColor Or &HFF000000)
                Dim myBrush As New SolidBrush(Color.FromArgb(iColor))
                Dim myRect As New Rectangle(e.CellBounds.Left + 22, e.CellBounds.Top + 4, 20, 10)
                e.Graphics.FillRectangle(myBrush, myRect)
                myBrush.Dispose()

                e.Graphics.DrawRectangle(Pens.Black, myRect)
                e.Graphics.DrawRectangle(Pens.DarkGray, rct2) '외곽라인
                ' Handled suppresses the default drawing, so the cell shows only the white fill,
                ' the 20x10 swatch and its borders, without the hex text.
                e.Handled = True
            End If
        Catch ex As Exception

        Finally
            If selectedBrush IsNot Nothing Then selectedBrush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Any click first hides an open palette. Editable cells then enter edit mode with their text
    ''' selected, and combo cells drop their list at once. The colour column bypasses the read-only
    ''' check and opens the palette instead.
    ''' </summary>
    Private Sub dg_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dg.CellClick
        If frmPalette.Instance.Visible = True Then
            frmPalette.Instance.Visible = False
        End If
        If e.RowIndex = -1 Then Exit Sub
        If e.ColumnIndex = -1 Then Exit Sub

        ' Column 13 is always read-only for plain entities, so this exception is what lets a
        ' colour be picked at all.
        If e.ColumnIndex <> 13 Then '색상이 아닌경우
            If dg.Item(e.ColumnIndex, e.RowIndex).ReadOnly = True Then Exit Sub
        End If
        dg.BeginEdit(True)
        ' DroppedDown can be set only after BeginEdit has created the editing control.
        If TypeOf (dg.Columns(e.ColumnIndex)) Is DataGridViewComboBoxColumn And e.ColumnIndex <> 13 Then '색상 이외 콤보 셀인경우
            Dim cb As DataGridViewComboBoxEditingControl = dg.EditingControl
            cb.DroppedDown = True
        End If
        If e.ColumnIndex = 13 Then '색상인경우
            ' A blanked colour cell opens no palette, and CellEditing is then left unchanged.
            If Nothing Is dg.Item(13, e.RowIndex).Value Then Exit Sub
            frmPalette.Instance.Visible = False
            ' The palette is told which cell it edits through its row and column fields before it
            ' is shown, owned by this form.
            frmPalette.Instance.g_nColumnIndex = e.ColumnIndex
            frmPalette.Instance.g_nRowIndex = e.RowIndex
            frmPalette.Instance.Show(Me)
            Dim xCurs, yCurs As Integer
            xCurs = Cursor.Position.X
            yCurs = Cursor.Position.Y
            Dim pt As Drawing.Point
            ' Places the palette at the cursor, 100 pixels above it.
            pt = New Drawing.Point(xCurs, yCurs - 100)
            frmPalette.Instance.Location = pt
        End If

        CellEditing = True
    End Sub
    ''' <summary>
    ''' Copies one edited cell into the entity's comma-separated EntityData, then refreshes grid,
    ''' model and tree. The handler detaches itself while it rewrites grid cells. Every exit after
    ''' detaching must re-attach it, or later edits would stop being saved.
    ''' </summary>
    Private Sub dgCellChange(sender As Object, e As DataGridViewCellEventArgs) Handles dg.CellValueChanged
        Dim bcolor As Boolean = False
        Try
            Dim i As Integer
            ' EntityData is joined with commas, so a comma in any cell of columns 0 to 16 would
            ' shift every later field. The edit is refused before anything is written.
            For i = 0 To 16
                If Not String.IsNullOrEmpty(dg.Rows(e.RowIndex).Cells(i).Value) Then
                    If dg.Rows(e.RowIndex).Cells(i).Value.ToString().Contains(",") Then
                        MessageBox.Show(My.Resources.FF_Make_238)
                        Exit Sub
                    End If
                End If
            Next

            ' Detached so that SetEntityDataToGrid and the cell writes below do not re-enter this
            ' handler.
            RemoveHandler dg.CellValueChanged, AddressOf dgCellChange
            Dim yPos, xPos As Integer
            xPos = e.ColumnIndex
            yPos = e.RowIndex
            ' Field layout used below: 1 name, 2 tree level, 3 kind code, 4 type index, 5 colour
            ' hex, 6 transparency, 7 on/off, 8 layer index, 12 robot ref, 13-15 robot values,
            ' 16-18 grip values, 19 tool description.
            Dim strArr() As String = Split(m_selEntList(yPos).EntityData, ",")
            If Not String.IsNullOrEmpty(dg.Rows(yPos).Cells(5).Value) Then
                strArr(12) = dg.Rows(yPos).Cells(5).Value.Replace("RB", "")
            End If
            ' The tree level is stored minus one. A root node (level 0) leaves field 2 unchanged.
            If Not AssemblyTreeViewEx1.AssemblyTreeView.SelectedNode.Level - 1 < 0 Then
                strArr(2) = AssemblyTreeViewEx1.AssemblyTreeView.SelectedNode.Level - 1
            End If
            ' Only the field belonging to the edited column is updated; fields 2 and 12 above are
            ' refreshed on every edit.
            Select Case xPos '데이타 그리드 컬럼별 데이타 일치 작성.
                Case 2 '명칭
                    If Nothing IsNot dg.Rows(yPos).Cells(xPos).Value Then
                        strArr(1) = dg.Rows(yPos).Cells(xPos).Value
                    End If
                Case 3 '설명
                    If Not String.IsNullOrEmpty(dg.Rows(yPos).Cells(3).Value) Then
                        Dim strtext As String = dg.Rows(yPos).Cells(3).Value
                        ' Maps the chosen description text back to its numeric kind code. Text
                        ' matching no case leaves field 3 unchanged.
                        Select Case strtext
                            Case My.Resources.FF_Make_150 '그룹 
                                strArr(3) = 0
                            Case My.Resources.FF_Make_151 '와이어익스 
                                strArr(3) = 1
                            Case My.Resources.FF_Make_152 '웰드리드 
                                strArr(3) = 2
                            Case My.Resources.FF_Make_153 '웰드라인 
                                strArr(3) = 3
                            Case My.Resources.FF_Make_154 '에지 
                                strArr(3) = 4
                            Case My.Resources.FF_Make_155
                                strArr(3) = 9 '툴정보
                            Case My.Resources.FF_Make_156
                                strArr(3) = 10 '베이스
                            Case My.Resources.FF_Make_157
                                strArr(3) = 11 '조인트
                            Case N_TORCHPARTS
                                strArr(3) = 13 '토치팁
                            Case N_WIREEXT
                                strArr(3) = 14 '와이어익스
                            Case N_WELDLINE
                                strArr(3) = 15 '웰드라인
                            Case N_EDGE
                                strArr(3) = 16 '에지
                            Case N_GROUP
                                strArr(3) = 26 '그룹
                            Case N_WELDSOLID '웰드솔리드
                                strArr(3) = 38
                            Case My.Resources.FF_Make_260 '드레스팩그램퍼
                                strArr(3) = 39
                            Case My.Resources.FF_Make_261 '드레스팩패킹
                                strArr(3) = 40
                            Case My.Resources.FF_Make_262 '드레스팩지올
                                strArr(3) = 41

                        End Select
                    End If
                Case 4 '타입
                    Dim yy As Integer
                    Dim objComboBox As DataGridViewComboBoxCell = DirectCast(dg.Rows(yPos).Cells(4), DataGridViewComboBoxCell)
                    For yy = 0 To objComboBox.Items.Count - 1
                        If objComboBox.Value = objComboBox.Items(yy) Then
                            strArr(4) = yy
                            Exit For
                        End If
                    Next
                ' All three robot cells must be numeric before any is stored. Note the order:
                ' column 7 goes to field 15 and column 8 to field 14, each with four decimals,
                ' e.g. "2" becomes "2.0000".
                Case 6, 7, 8 '로봇,로봇높이,로봇원점
                    If Not checkNumeric(dg.Rows(yPos).Cells(6).Value) Then
                        AddHandler dg.CellValueChanged, AddressOf dgCellChange
                        Exit Sub
                    End If
                    If Not checkNumeric(dg.Rows(yPos).Cells(7).Value) Then
                        AddHandler dg.CellValueChanged, AddressOf dgCellChange
                        Exit Sub
                    End If
                    If Not checkNumeric(dg.Rows(yPos).Cells(8).Value) Then
                        AddHandler dg.CellValueChanged, AddressOf dgCellChange
                        Exit Sub
                    End If
                    strArr(13) = Double.Parse(dg.Rows(yPos).Cells(6).Value).ToString("0.0000")
                    strArr(15) = Double.Parse(dg.Rows(yPos).Cells(7).Value).ToString("0.0000")
                    strArr(14) = Double.Parse(dg.Rows(yPos).Cells(8).Value).ToString("0.0000")
                Case 9, 10, 11 '그립x,그립y,그립Z
                    If Not checkNumeric(dg.Rows(yPos).Cells(9).Value) Then
                        AddHandler dg.CellValueChanged, AddressOf dgCellChange
                        Exit Sub
                    End If
                    If Not checkNumeric(dg.Rows(yPos).Cells(10).Value) Then
                        AddHandler dg.CellValueChanged, AddressOf dgCellChange
                        Exit Sub
                    End If
                    If Not checkNumeric(dg.Rows(yPos).Cells(11).Value) Then
                        AddHandler dg.CellValueChanged, AddressOf dgCellChange
                        Exit Sub
                    End If
                    ' The grip values keep the same crossed order: column 10 goes to field 18 and
                    ' column 11 to field 17.
                    strArr(16) = Double.Parse(dg.Rows(yPos).Cells(9).Value).ToString("0.0000")
                    strArr(18) = Double.Parse(dg.Rows(yPos).Cells(10).Value).ToString("0.0000")
                    strArr(17) = Double.Parse(dg.Rows(yPos).Cells(11).Value).ToString("0.0000")
                Case 12 '레이어
                    Dim yy As Integer
                    Dim objComboBox1 As DataGridViewComboBoxCell = DirectCast(dg.Rows(yPos).Cells(12), DataGridViewComboBoxCell)
                    ' The loop has no early exit, so with duplicate item texts the last matching
                    ' index is stored.
                    For yy = 0 To objComboBox1.Items.Count - 1
                        If objComboBox1.Value = objComboBox1.Items(yy) Then
                            strArr(8) = yy.ToString()
                        End If
                    Next
                Case 13, 14 '색상 투명도
                    If Nothing IsNot dg.Rows(yPos).Cells(13).Value Then
                        ' Spaces are stripped so the padding added by getColorHex never reaches
                        ' EntityData or FromHtml.
                        strArr(5) = dg.Rows(yPos).Cells(13).Value.ToString.Replace(" ", "")
                    End If
                    If Nothing IsNot dg.Rows(yPos).Cells(14).Value Then
                        strArr(6) = dg.Rows(yPos).Cells(14).Value
                    End If
                Case 15 'OFF,ON
                    Dim ncolor As Integer
                    Dim objComboBox1 As DataGridViewComboBoxCell = DirectCast(dg.Rows(yPos).Cells(15), DataGridViewComboBoxCell)
                    ' With a two-item list the second item is stored as 7 rather than 1; larger
                    ' lists store the plain index. bcolor makes ChangeLayer run after the refresh.
                    For i = 0 To objComboBox1.Items.Count - 1
                        ncolor = i
                        If objComboBox1.Value = objComboBox1.Items(ncolor) Then
                            If objComboBox1.Items.Count = 2 Then
                                If ncolor = 1 Then
                                    ncolor = 7
                                End If
                            End If
                            strArr(7) = ncolor.ToString
                        End If
                    Next
                    bcolor = True
                Case 16 '툴설명
                    strArr(19) = dg.Rows(yPos).Cells(xPos).Value
            End Select
            ' Block references also get their definition renamed to "prefix_robot_level_type_n" so
            ' the name tracks the edited level and type fields.
            If TypeOf (m_selEntList(yPos)) Is BlockReference Then
                Dim tmp As BlockReference
                tmp = m_selEntList(yPos)
                tmp.EntityData = String.Join(",", strArr)
                ' A block whose fourth name segment is 33 keeps its name and only gets the new
                ' EntityData.
                If tmp.BlockName.Split(New Char() {"_"c})(3) = 33 Then
                Else
                    Dim sBname As String = Model1.Blocks(tmp.BlockName).Name '이름
                    Dim strBArr() As String = sBname.Split(New Char() {"_"c})
                    Dim strName As String = ""
                    ' Prefix "0" takes the robot number from the parent block through
                    ' getParentRobotNo; prefix "1" keeps the number already in the name.
                    If strBArr(0) = "0" Then '올드로봇
                        Dim kk As Integer = getParentRobotNo(tmp)
                        strName = strBArr(0) & "_" & kk.ToString & "_" & strArr(2) & "_" & strArr(4) & "_0"
                    ElseIf strBArr(0) = "1" Then '뉴로봇
                        strName = strBArr(0) & "_" & strBArr(1) & "_" & strArr(2) & "_" & strArr(4) & "_0"
                    End If
                    strName = GetBlockName(strName)
                    ' The definition is renamed through the old name first, because the
                    ' reference's BlockName is the lookup key until the next line.
                    Model1.Blocks(tmp.BlockName).Name = strName
                    tmp.BlockName = strName
                End If
            ElseIf TypeOf (m_selEntList(yPos)) Is Entity Then
                Dim tmp As Entity
                tmp = m_selEntList(yPos)
                tmp.EntityData = String.Join(",", strArr)
                If xPos = 13 Or xPos = 14 Then '색상
                    Dim alpha As Double = strArr(6)
                    ' A transparency of 0 is treated as fully opaque (1.0) for display.
                    If alpha = 0 Then
                        strArr(6) = "1.0"
                    End If
                    ' Example: "0.5" gives 127.5, which converts to 128 for FromArgb. Values above
                    ' 1 exceed 255, so FromArgb throws and the catch logs it.
                    alpha = 255 * Double.Parse(strArr(6))
                    Dim rColor As Color
                    rColor = ColorTranslator.FromHtml("#" & (strArr(5)))
                    tmp.Color = Color.FromArgb(alpha, rColor)
                End If
            End If

            ' The grid is rebuilt from the entities, the model regenerated and the tree refreshed
            ' before the handler is re-attached.
            Call SetEntityDataToGrid()
            RemoveHandler dg.CellValueChanged, AddressOf dgCellChange
            Model1.Entities.Regen()
            Call TreeViewRefresh()
            UnderEdit = True
            AddHandler dg.CellValueChanged, AddressOf dgCellChange
            If bcolor = True Then
                ChangeLayer()
            End If
        Catch ex As Exception
            Console.WriteLine(ex.StackTrace)
            ' Removing before adding leaves exactly one subscription whether the failure happened
            ' before or after the handler was detached.
            RemoveHandler dg.CellValueChanged, AddressOf dgCellChange
            AddHandler dg.CellValueChanged, AddressOf dgCellChange
        End Try
    End Sub

    ''' <summary>
    ''' Finds the block whose entity list contains target and returns the second underscore segment
    ''' of the first parent GetParentMain reports for it, such as 3 for "1_3_0_2_0". Returns 0 when
    ''' no parent is found.
    ''' </summary>
    Private Function getParentRobotNo(target As Entity) As Integer
        Dim lstParent As New List(Of Block)
        For Each oBlock As Block In Model1.Blocks
            ' Exit For leaves only this inner loop, so if several blocks contain target the last
            ' one scanned decides.
            For Each oEntity In oBlock.Entities
                If oEntity.Equals(target) Then
                    lstParent = Me.GetParentMain(oBlock, True)
                    Exit For
                End If
            Next
        Next
        If lstParent.Count <> 0 Then
            Dim sNo = lstParent(0).Name.ToString().Split("_"c)
            Return CInt(sNo(1))
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Counts blocks whose first four underscore segments equal those of bname and returns that
    ''' count minus one, so -1 means no match. bname must have at least four segments.
    ''' </summary>
    Public Function GetDuplicateNumber(bname As String) As Integer
        Dim str() As String = bname.Split(New Char() {"_"c})
        Dim tmp(3) As String
        For i = 0 To 3
            tmp(i) = str(i)
        Next
        Dim strName As String = String.Join("_", tmp)
        Dim idx As Integer = -1
        For Each oBlock As Block In Model1.Blocks
            If oBlock.Name.Contains("_") Then
                Dim strArr = oBlock.Name.Split(New Char() {"_"c})
                Dim tmpName As String = strArr(0) & "_" & strArr(1) & "_" & strArr(2) & "_" & strArr(3)
                If strName = tmpName Then
                    idx += 1
                End If
            End If
        Next
        ' Example: with blocks "1_2_0_3_0" and "1_2_0_3_1", "1_2_0_3_9" returns 1.
        Return idx
    End Function

    ''' <summary>
    ''' Keeps the first four segments of bname and tries suffixes 0, 1, 2, … until no block in
    ''' Model1.Blocks has that exact name. bname must contain at least four underscores-separated
    ''' parts.
    ''' </summary>
    Public Function GetBlockName(bname As String) As String ' 중복되지 않은 블럭명 리턴함.
        Dim strName As String = ""
        Dim bResult As Boolean = False
        Dim i As Integer = 0
        Dim tmp() As String
        ' Example: with "1_2_0_3_0" and "1_2_0_3_1" already present, the loop returns "1_2_0_3_2".
        ' The loop ends because the block list is finite.
        Do
            tmp = bname.Split(New Char() {"_"c})
            strName = tmp(0) & "_" & tmp(1) & "_" & tmp(2) & "_" & tmp(3) & "_" & i.ToString
            bResult = False
            For Each oBlock As Block In Model1.Blocks
                If oBlock.Name = strName Then
                    bResult = True
                End If
            Next
            If Not bResult Then
                Return strName
            End If
            i += 1
        Loop
    End Function
End Class
