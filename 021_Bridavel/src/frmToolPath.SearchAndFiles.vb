' Runs the weld-line workflow of frmToolPath in three parts: it searches the model for weld edges,
' saves the results for each edge to a CSV file, and rebuilds edges and results from such a file.
' All three handlers share the same state. _ListBox_Edge has the "All" entry at row 0, and its
' later rows pair by index with m_ColResult and with the edge lists in frmView.Instance; entry 0
' of m_ColResult holds the overall result. Search and open both remove every existing edge before
' creating new ones through frmView.Instance.EdgeCreate and EdgeGetKey. Every path disables the UI
' with UIAbleSwitch(False) and shows frmProgress, and every return after that point undoes both.
Imports System.Runtime.InteropServices
Imports devDept.CustomControls.Ribbon.Ribbon
Imports devDept.CustomControls.Ribbon.RibbonControlView
Imports devDept.Data
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports NPOI.HSSF.UserModel
Imports NPOI.POIFS.FileSystem
Imports System.IO
Partial Public Class frmToolPath
    Inherits System.Windows.Forms.Form

    ' 検索結果

    Private Sub _btn_WeldLineSearch_Click(sender As Object, e As EventArgs) Handles _btn_WeldLineSearch.Click

        ' m_InProcess and m_InWeldLineSearch mark the search as running, and each of the three
        ' exits below resets them. m_ForceStop is cleared here and checked in the creation loop.
        ' _btn_Stop is enabled again after UIAbleSwitch(False) so the user can raise that flag.
        m_InProcess = True
        m_InWeldLineSearch = True
        UIAbleSwitch(False)
        _btn_Stop.Enabled = True
        m_ForceStop = False
        ' The progress form is shown only if it is hidden, so a form that is already open is
        ' reused.
        If frmProgress.Instance.Visible = False Then
            frmProgress.Instance.Show()
        End If
        frmProgress.Instance.Label1.Text = My.Resources.FF_ToolPath_64
        frmProgress.Instance.ProgressBar1.Value = 0
        frmProgress.Instance.Refresh()

        Dim lEntityList As New List(Of Entity)
        Dim lBlockList As New List(Of devDept.Eyeshot.Block)
        ' SearchWeldLine fills lEntityList and lBlockList in parallel, and the edge at index i is
        ' later created inside the block at the same index. A False result shows a message and
        ' restores the UI the same way the normal exit does.
        If SearchWeldLine(lEntityList, lBlockList) = False Then
            MsgBox(My.Resources.FF_ToolPath_65)

            If frmProgress.Instance.Visible = True Then
                frmProgress.Instance.Visible = False
            End If
            UIAbleSwitch(True)
            _btn_Stop.Enabled = False
            m_InWeldLineSearch = False
            m_InProcess = False
            Return
        End If

        ' Reports how many edges were found and lets the user cancel before anything is removed.
        ' Cancel leaves the current edges untouched.
        Dim lMsg As String = My.Resources.FF_ToolPath_66 & lEntityList.Count.ToString & vbCrLf & My.Resources.FF_ToolPath_67
        Dim lResult As MsgBoxResult = MsgBox(lMsg, MsgBoxStyle.OkCancel)
        If lResult = MsgBoxResult.Cancel Then
            If frmProgress.Instance.Visible = True Then
                frmProgress.Instance.Visible = False
            End If
            UIAbleSwitch(True)
            _btn_Stop.Enabled = False
            m_InWeldLineSearch = False
            m_InProcess = False
            Return
        End If

        ' 抽出したエッジのデータを保存する
        Dim lEdgeDataList As New List(Of devDept.Eyeshot.Entities.Entity)
        ' EdgeCreate below receives these clones, not the entities returned by the search. The
        ' clones keep the same index order as lBlockList.
        For Each lEdge In lEntityList
            lEdgeDataList.Add(CType(lEdge.Clone, devDept.Eyeshot.Entities.Entity))
        Next

        ' 既存のEdge情報をクリアする
        Dim i As Integer
        ' Removes one entry per edge row from the four parallel lists in frmView.Instance; the
        ' upper bound leaves out the "All" row. With rows ["All", e1, e2] (Count 3), indices 1 and
        ' 0 are removed from each list.
        For i = _ListBox_Edge.Items.Count - 2 To 0 Step -1
            frmView.Instance.m_EdgeList.RemoveAt(i)
            frmView.Instance.m_V1List.RemoveAt(i)
            frmView.Instance.m_V2List.RemoveAt(i)
            frmView.Instance.m_V3List.RemoveAt(i)
        Next
        Dim lRow As Integer
        ' Walks the rows from last to first. For each row it deletes every Line or Arc in any
        ' block whose comma-separated EntityData has the row text in its Tag field. Looping
        ' backward over both rows and entities keeps the remaining indices valid while items are
        ' removed.
        For lRow = _ListBox_Edge.Items.Count - 1 To 0 Step -1
            For Each lBlock As devDept.Eyeshot.Block In frmView.Instance.Model1.Blocks
                For i = lBlock.Entities.Count - 1 To 0 Step -1
                    Dim lEnt As devDept.Eyeshot.Entities.Entity = lBlock.Entities(i)
                    If TypeOf lEnt Is devDept.Eyeshot.Entities.Line Or TypeOf lEnt Is devDept.Eyeshot.Entities.Arc Then
                        If Not String.IsNullOrEmpty(lEnt.EntityData) Then
                            If lEnt.EntityData.ToString.Contains(",") Then
                                Dim lDatas() As String = lEnt.EntityData.ToString.Split(",")
                                If lDatas(enEnty.Tag) = _ListBox_Edge.Items(lRow) Then
                                    lBlock.Entities.Remove(lEnt)
                                End If
                            End If
                        End If
                    End If
                Next
            Next

            ' The "All" row stays in the list, so row 0 remains the overall entry; every other row
            ' is removed.
            If _ListBox_Edge.Items(lRow) <> "All" Then
                RemoveItemFromListBox(_ListBox_Edge.Items(lRow))
            End If
        Next

        ' Resets the per-edge caches and leaves m_ColResult with only entry 0, the overall result.
        ' Later entries then line up with list rows starting at 1.
        m_ColorKeyCache.Clear()
        m_LastActiveKey = ""
        m_AngleList.Clear()
        m_ColResult.Clear()
        m_ColResult.Add(New ColData)
        frmProgress.Instance.Label1.Text = My.Resources.FF_ToolPath_68
        ' List box painting is suspended and TrackBar1 hidden during the bulk insert. Both are
        ' restored after the loop, even when m_ForceStop ends it early.
        _ListBox_Edge.BeginUpdate()
        TrackBar1.Visible = False
        For i = 0 To lEdgeDataList.Count - 1
            ' Stop is checked once per edge. Edges created before the stop stay in place and are
            ' still selected and displayed below.
            If m_ForceStop Then
                Exit For
            End If
            ' Progress scales the 1-based position to the bar's Maximum. With 4 edges and Maximum
            ' 100, i = 0 sets 25 and the last edge sets exactly 100.
            frmProgress.Instance.ProgressBar1.Value = CInt((((i + 1) * frmProgress.Instance.ProgressBar1.Maximum)) / (lEdgeDataList.Count))
            frmProgress.Instance.Refresh()
            Dim lBlock As devDept.Eyeshot.Block = lBlockList(i)
            ' Creates the edge in the block paired with it and registers its key with AddSelKey.
            ' DoEvents lets a Stop click be handled between edges.
            frmView.Instance.EdgeCreate(lBlock.Name, lEdgeDataList(i), False, 0)

            Dim lEdgeKey As String = frmView.Instance.EdgeGetKey(lEdgeDataList(i))
            AddSelKey(lEdgeKey)
            Application.DoEvents()
        Next
        _ListBox_Edge.EndUpdate()
        TrackBar1.Visible = True
        frmProgress.Instance.Label1.Text = My.Resources.FF_ToolPath_69
        frmProgress.Instance.Refresh()

        ' Row 1 is the first real edge. It is selected only if the search produced at least one
        ' row besides "All".
        lRow = 1
        If _ListBox_Edge.Items.Count > lRow Then
            Dim lSelKey As String = _ListBox_Edge.Items(lRow).ToString
            ' The previous selection is saved before m_EdgeSelKeyList is replaced by the single
            ' new key.
            CopySelKeyToPrevious()

            m_EdgeSelKeyList.Clear()
            m_EdgeSelKeyList.Add(lSelKey)
            Try
                ' The handler is detached while the selection is set, so
                ' _ListBox_Edge_SelectedIndexChanged does not run. Finally reattaches it even if
                ' setting the selection throws, and DispEdgeInfoToForm is then called once
                ' directly.
                RemoveHandler _ListBox_Edge.SelectedIndexChanged, AddressOf _ListBox_Edge_SelectedIndexChanged
                _ListBox_Edge.BeginUpdate()
                _ListBox_Edge.ClearSelected()
                _ListBox_Edge.SetSelected(lRow, True)
                _ListBox_Edge.EndUpdate()
            Finally
                AddHandler _ListBox_Edge.SelectedIndexChanged, AddressOf _ListBox_Edge_SelectedIndexChanged
            End Try
            DispEdgeInfoToForm()
        End If

        ' シーンに色反映
        ReflectEdgeColorToEntity()

        ' 検出結果をフォーム表示
        DispWeldInfo()

        ' This is the normal exit, which restores the same state as the two early returns above.
        If frmProgress.Instance.Visible = True Then
            frmProgress.Instance.Visible = False
        End If
        UIAbleSwitch(True)
        _btn_Stop.Enabled = False
        m_InWeldLineSearch = False
        m_InProcess = False
    End Sub

    ''' <summary>
    ''' Writes one CSV line per edge row, from row 1 onward, under a fixed header. Each line holds
    ''' the edge's EntityData fields, the selection key from EdgeGetItems, 19 values from the
    ''' matching m_ColResult entry and 20 empty reserve fields. The open handler reads this same
    ''' layout back.
    ''' </summary>
    Private Sub mnFileSave_Click(sender As Object, e As EventArgs) Handles mnFileSave.Click

        ' A count of 1 means only "All" is listed, so there is nothing to save.
        If _ListBox_Edge.Items.Count = 1 Then
            MsgBox(My.Resources.FF_ToolPath_70)
            Exit Sub
        End If
        Dim sfd As New SaveFileDialog
        sfd.RestoreDirectory = True
        sfd.Filter = "csv|*.csv;"
        ' The UI is disabled only after a file name is chosen. A cancelled dialog falls through to
        ' the shared restore at the end.
        If sfd.ShowDialog = Windows.Forms.DialogResult.OK Then
            UIAbleSwitch(False)
            If frmProgress.Instance.Visible = False Then
                frmProgress.Instance.Show()
            End If
            frmProgress.Instance.Label1.Text = My.Resources.FF_ToolPath_71
            frmProgress.Instance.ProgressBar1.Value = 0
            frmProgress.Instance.Refresh()
            Dim lEdgeKey As String = ""
            Dim lEdgeName As String = ""
            Dim lSelKey As String = ""
            Dim lEntityList As New List(Of devDept.Eyeshot.Entities.Entity)
            Dim lOutList As New List(Of String)
            Dim lOutDataList As New List(Of String)
            Dim iRow As Integer
            For iRow = 1 To _ListBox_Edge.Items.Count - 1
                lEdgeName = _ListBox_Edge.Items(iRow).ToString
                lEntityList.Clear()
                ' EdgeGetItems returns the entities and selection key for the edge name, and only
                ' the first entity's EntityData is written. Lines are buffered in lOutList, so if
                ' any edge cannot be resolved the save stops before the file is opened.
                If frmView.Instance.EdgeGetItems(lEdgeName, False, lSelKey, lEntityList) = True Then
                    lOutDataList.Clear()
                    Dim lEnts() As String = lEntityList(0).EntityData.ToString.Split(",")
                    lOutDataList.AddRange(lEnts)
                    lOutDataList.Add(lSelKey)

                    ' The interference result is written as its integer code. m_ColResult(iRow)
                    ' pairs by index with list row iRow.
                    lOutDataList.Add(Decimal.Parse(CInt(m_ColResult(iRow).interference)).ToString)
                    lOutDataList.Add(m_ColResult(iRow).Katamuki.ToString)            'トーチ角度
                    lOutDataList.Add(m_ColResult(iRow).Zenshinkaku.ToString)             'トーチ前進角
                    lOutDataList.Add(m_ColResult(iRow).Offset.X.ToString)            'X位置
                    lOutDataList.Add(m_ColResult(iRow).Offset.Y.ToString)            'Y位置
                    lOutDataList.Add(m_ColResult(iRow).Offset.Z.ToString)            'Z位置
                    lOutDataList.Add(m_ColResult(iRow).extension.ToString)           'アーク長
                    lOutDataList.Add(m_ColResult(iRow).weaving.ToString)                 'ウィービング長
                    lOutDataList.Add(m_ColResult(iRow).Positioner.ToString)          'ポジショナー
                    ' The interference codes for all points are joined with no separator into a
                    ' single field. The open handler reads that field back one character per
                    ' point, so the two match only while each code is a single digit.
                    Dim lInterferencePosStr As String = ""
                    For Each lInterferencePos In m_ColResult(iRow).InterferencePos
                        lInterferencePosStr += Decimal.Parse(CInt(lInterferencePos)).ToString
                    Next
                    lOutDataList.Add(lInterferencePosStr)
                    lOutDataList.Add(m_ColResult(iRow).R.ToString)            'R
                    lOutDataList.Add(m_ColResult(iRow).S.ToString)           'S
                    lOutDataList.Add(m_ColResult(iRow).T.ToString)           'T
                    lOutDataList.Add(m_ColResult(iRow).ABC.ToString)             'ABC
                    lOutDataList.Add(m_ColResult(iRow).C.ToString)               'C
                    lOutDataList.Add(m_ColResult(iRow).PosiKatamuki.ToString)        'ポジショナー角度
                    lOutDataList.Add(m_ColResult(iRow).leg1.ToString)         'leg1
                    lOutDataList.Add(m_ColResult(iRow).leg2.ToString)         'leg2
                    lOutDataList.Add(m_ColResult(iRow).PosiJokashin.ToString)            'ポジショナー上下進角
                    ' Twenty blanks fill yobi1 to yobi20. An edge whose EntityData has 80 fields
                    ' gives 80 + 1 + 19 + 20 = 120 fields, which is the count the open handler
                    ' checks.
                    For i As Integer = 0 To 19
                        lOutDataList.Add("")
                    Next
                    lOutList.Add(String.Join(",", lOutDataList))
                    ' Progress divides by the full item count, including "All". With 4 edges
                    ' (Count 5) and Maximum 100, the last edge sets 80.
                    frmProgress.Instance.ProgressBar1.Value = CInt(((iRow * frmProgress.Instance.ProgressBar1.Maximum)) / (_ListBox_Edge.Items.Count))
                    frmProgress.Instance.Refresh()
                Else
                    MsgBox(My.Resources.FF_ToolPath_72)
                    UIAbleSwitch(True)
                    If frmProgress.Instance.Visible = True Then
                        frmProgress.Instance.Visible = False
                    End If
                    Exit Sub
                End If
            Next

            Try
                ' False overwrites any existing file. The first 80 header names cover the entity
                ' fields, and the rest name the result columns in the order they are written
                ' above.
                Using sw As New StreamWriter(sfd.FileName, False)
                    Dim strLine As String
                    strLine = "head,name,mount,kind,axis,color,alpha,layer,clsn,shade,smplfy,div,ctrlgrp,posX,posY,posZ,vecX,vecY,vecZ,Tag,Jiyu1,Jiyu2,robotype,tx,ty,tz,ta,tb,tc,ext,Jiyu3,mat55,m00,m01,m02,m03,m10,m11,m12,m13,m20,m21,m22,m23,m30,m31,m32,m33,WELD_ID,WELD_MARK,WELD_MARK_S,WELD_MARK_S_2,WELD_NOTE,STEP_WELD_L,STEP_WELD_N,STEP_WELD_P,WELD_MARK_L,WELD_SEC_AREA,WELD_WEIGHT,WELD_GROOVE,WELD_MARK_R,WELD_MARK_T,ROOT_RADIUS,WELD_MARK_A,WELD_SURF_FINISH,WELD_MARK_F,WELD_GC,WELD_GR,GOUGING,WELD_PENETRATION,WELD_POWERFUL,WELD_OUTWARD,WELD_GROUP,WELD_CONVEX,WELD_CONCAVE,SPOT_WELD_NUMBER,SPOT_WELD_P,SPOT_GRADE,NUGGET_D,WELD_MATERIAL," & "Parent,Result,_Numeric_TorchKatamuki,_Numeric_TorchZenshinkaku,OffsetX,OffsetY,OffsetZ,extension,weaving,Positioner,ResultDetails,R,S,T,ABC,C,_Numeric_PosiKatamuki,leg1,leg2,_Numeric_PosiJokashin,yobi1,yobi2,yobi3,yobi4,yobi5,yobi6,yobi7,yobi8,yobi9,yobi10,yobi11,yobi12,yobi13,yobi14,yobi15,yobi16,yobi17,yobi18,yobi19,yobi20"

                    sw.WriteLine(strLine)
                    For Each Line As String In lOutList
                        sw.WriteLine(Line)
                    Next
                End Using
            Catch ex As System.Exception
                ' ファイルを開くのに失敗したとき
                MsgBox(ex.Message)
                ' A write failure shows the exception text and restores the UI, which leaves the
                ' file in whatever state the writer reached.
                UIAbleSwitch(True)
                If frmProgress.Instance.Visible = True Then
                    frmProgress.Instance.Visible = False
                End If
                Exit Sub
            End Try
        End If
        ' Shared exit, reached after a successful write and after a cancelled dialog.
        UIAbleSwitch(True)
        If frmProgress.Instance.Visible = True Then
            frmProgress.Instance.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds all edges and their results from a CSV in the save handler's layout. The whole file
    ''' is read before anything is cleared. Rows are then checked one at a time while edges are
    ''' created, so a bad row stops the load after the old edges are gone and with the earlier rows
    ''' already built.
    ''' </summary>
    Private Sub mnFileOpen_Click(sender As Object, e As EventArgs) Handles mnFileOpen.Click

        Dim ofd As New OpenFileDialog()
        ofd.RestoreDirectory = True
        ofd.Filter = "csv|*.csv;"

        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            UIAbleSwitch(False)
            If frmProgress.Instance.Visible = False Then
                frmProgress.Instance.Show()
            End If
            frmProgress.Instance.Label1.Text = My.Resources.FF_ToolPath_73
            frmProgress.Instance.ProgressBar1.Value = 0
            frmProgress.Instance.Refresh()
            Dim iRow As Integer

            ' デバイスデータ取得
            Dim StringData As New List(Of String)
            Try
                ' FileShare.ReadWrite lets the file be read while another program has it open for
                ' writing. Disposing the StreamReader also closes this stream.
                Dim fs As New FileStream(ofd.FileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Using sr As New StreamReader(fs)
                    ' An empty file is rejected before any existing edge is touched.
                    If sr.Peek() <= -1 Then
                        MsgBox(My.Resources.FF_ToolPath_74)
                        UIAbleSwitch(True)
                        If frmProgress.Instance.Visible = True Then
                            frmProgress.Instance.Visible = False
                        End If
                        Exit Sub
                    End If
                    ' The header line is skipped without being checked, so only the data rows are
                    ' validated.
                    sr.ReadLine() 'skip the first line
                    While sr.Peek() > -1
                        StringData.Add(sr.ReadLine())
                    End While
                End Using
            Catch ex As System.Exception
                ' ファイルを開くのに失敗したとき
                MsgBox(ex.Message)
                UIAbleSwitch(True)
                If frmProgress.Instance.Visible = True Then
                    frmProgress.Instance.Visible = False
                End If
                Exit Sub
            End Try
            ' 既存のEdge情報をクリアする
            Dim i As Integer
            ' Same teardown as in the search handler: parallel lists first, then the tagged
            ' entities and list rows.
            For i = _ListBox_Edge.Items.Count - 2 To 0 Step -1
                frmView.Instance.m_EdgeList.RemoveAt(i)
                frmView.Instance.m_V1List.RemoveAt(i)
                frmView.Instance.m_V2List.RemoveAt(i)
                frmView.Instance.m_V3List.RemoveAt(i)
            Next
            Dim lRow As Integer
            For lRow = _ListBox_Edge.Items.Count - 1 To 0 Step -1
                For Each lBlock As devDept.Eyeshot.Block In frmView.Instance.Model1.Blocks
                    For i = lBlock.Entities.Count - 1 To 0 Step -1
                        Dim lEnt As devDept.Eyeshot.Entities.Entity = lBlock.Entities(i)
                        If TypeOf lEnt Is devDept.Eyeshot.Entities.Line Or TypeOf lEnt Is devDept.Eyeshot.Entities.Arc Then
                            If Not String.IsNullOrEmpty(lEnt.EntityData) Then
                                If lEnt.EntityData.ToString.Contains(",") Then
                                    Dim lDatas() As String = lEnt.EntityData.ToString.Split(",")
                                    If lDatas(enEnty.Tag) = _ListBox_Edge.Items(lRow) Then
                                        lBlock.Entities.Remove(lEnt)
                                    End If
                                End If
                            End If
                        End If
                    Next
                Next

                If _ListBox_Edge.Items(lRow) <> "All" Then
                    RemoveItemFromListBox(_ListBox_Edge.Items(lRow))
                End If
            Next

            ' Only these two collections are reset here. Entry 0 of m_ColResult becomes the
            ' overall result, which is computed after the loop.
            m_AngleList.Clear()
            m_ColResult.Clear()
            m_ColResult.Add(New ColData)
            iRow = 1
            For Each lString As String In StringData
                Dim lDatas() As String = lString.Split(",")
                ' Each row must split into exactly 120 fields, and the first 80 become the new
                ' entity's EntityData. Fields are split on every comma with no quoting, so a comma
                ' inside a value changes the count.
                If lDatas.Count <> 120 Then
                    MsgBox(My.Resources.FF_ToolPath_74)
                    UIAbleSwitch(True)
                    If frmProgress.Instance.Visible = True Then
                        frmProgress.Instance.Visible = False
                    End If
                    Exit Sub
                End If

                Dim TempDatas(79) As String
                Array.Copy(lDatas, TempDatas, 80)
                Dim lEntity As devDept.Eyeshot.Entities.Entity = Nothing
                Try
                    ' The Tag column holds the shape as parts separated by underscores: the kind,
                    ' then the coordinates. The case labels include trailing spaces, so the kind
                    ' must match with that padding.
                    Dim lShapeData() As String = lDatas(enColResultColumnName.Tag).Split("_")
                    Select Case lShapeData(0)
                        Case "Line   "
                            ' A line needs the kind plus six numbers, which become the start X, Y,
                            ' Z and end X, Y, Z.
                            If lShapeData.Length <> 7 Then
                                MsgBox(My.Resources.FF_ToolPath_74)
                                UIAbleSwitch(True)
                                If frmProgress.Instance.Visible = True Then
                                    frmProgress.Instance.Visible = False
                                End If
                                Exit Sub
                            End If
                            lEntity = New devDept.Eyeshot.Entities.Line(Double.Parse(lShapeData(1)), Double.Parse(lShapeData(2)), Double.Parse(lShapeData(3)), Double.Parse(lShapeData(4)), Double.Parse(lShapeData(5)), Double.Parse(lShapeData(6)))
                        Case "Curve "
                            ' A curve needs the kind plus nine numbers, forming three points of
                            ' three coordinates each, which are passed in order to the Arc
                            ' constructor.
                            If lShapeData.Length <> 10 Then
                                MsgBox(My.Resources.FF_ToolPath_74)
                                UIAbleSwitch(True)
                                If frmProgress.Instance.Visible = True Then
                                    frmProgress.Instance.Visible = False
                                End If
                                Exit Sub
                            End If
                            Dim lPoints(2) As devDept.Geometry.Point3D
                            lPoints(0) = New devDept.Geometry.Point3D(Double.Parse(lShapeData(1)), Double.Parse(lShapeData(2)), Double.Parse(lShapeData(3)))
                            lPoints(1) = New devDept.Geometry.Point3D(Double.Parse(lShapeData(4)), Double.Parse(lShapeData(5)), Double.Parse(lShapeData(6)))
                            lPoints(2) = New devDept.Geometry.Point3D(Double.Parse(lShapeData(7)), Double.Parse(lShapeData(8)), Double.Parse(lShapeData(9)))
                            lEntity = New devDept.Eyeshot.Entities.Arc(lPoints(0), lPoints(1), lPoints(2), False)
                        Case Else
                            MsgBox(My.Resources.FF_ToolPath_74)
                            UIAbleSwitch(True)
                            If frmProgress.Instance.Visible = True Then
                                frmProgress.Instance.Visible = False
                            End If
                            Exit Sub
                    End Select
                    ' The entity carries the same 80 fields it was saved from, so the Tag field it
                    ' holds can be matched against list rows later.
                    lEntity.EntityData = String.Join(",", TempDatas)

                    Dim InData As devDept.Eyeshot.Block = Nothing
                    Dim lexists As Boolean = False
                    ' The Parent column is compared with block names, and the first match is the
                    ' block that receives the edge.
                    For Each lItem As devDept.Eyeshot.Block In frmView.Instance.Model1.Blocks
                        If lItem.Name = lDatas(enColResultColumnName.Parent) Then
                            InData = lItem
                            lexists = True
                            Exit For
                        End If
                    Next
                    If lexists = False Then

                        ' If no block matches, the search starts at block "1_0_0_0_0" and keeps
                        ' moving to the block named by the first BlockReference it contains. It
                        ' stops at a block with no BlockReference. The GoTo restarts the scan on
                        ' the new block, and Exit While ends it.
                        For Each lItem As devDept.Eyeshot.Block In frmView.Instance.Model1.Blocks
                            If lItem.Name = "1_0_0_0_0" Then
                                InData = lItem
                                While True
                                    For Each lEnt As devDept.Eyeshot.Entities.Entity In InData.Entities
                                        If TypeOf lEnt Is devDept.Eyeshot.Entities.BlockReference Then
                                            Dim lBlkRef As devDept.Eyeshot.Entities.BlockReference = CType(lEnt, devDept.Eyeshot.Entities.BlockReference)
                                            InData = frmView.Instance.Model1.Blocks(lBlkRef.BlockName)
                                            GoTo CONTINUE_STANDARD_LOOP
                                        End If
                                    Next
                                    Exit While
CONTINUE_STANDARD_LOOP:
                                End While
                                Exit For
                            End If
                        Next

                    End If

                    ' InData stays Nothing only when neither the Parent name nor "1_0_0_0_0"
                    ' exists as a block.
                    If InData Is Nothing Then
                        MsgBox(My.Resources.FF_ToolPath_74)
                        UIAbleSwitch(True)
                        If frmProgress.Instance.Visible = True Then
                            frmProgress.Instance.Visible = False
                        End If
                        Exit Sub
                    End If
                    ' m_ColResult was cut to one entry and m_AngleList was cleared above, so
                    ' indices iRow and iRow - 1 exist below only if these calls have added entries
                    ' for this edge.
                    frmView.Instance.EdgeCreate(InData.Name, lEntity, False, 0)

                    Dim lEdgeKey As String = frmView.Instance.EdgeGetKey(lEntity)
                    CopySelKeyToPrevious()
                    ClearAndAddSelKey(lEdgeKey)

                    ' Result is stored as the integer code the save handler wrote. Each value goes
                    ' into m_ColResult(iRow) and, where a matching field exists, is also copied
                    ' into m_AngleList(iRow - 1).
                    m_ColResult(iRow).interference = Convert.ToInt32(Decimal.Parse(lDatas(enColResultColumnName.Result)))
                    m_ColResult(iRow).Katamuki = Double.Parse(lDatas(enColResultColumnName._Numeric_TorchKatamuki))
                    m_AngleList(iRow - 1).TorchKatamuki = m_ColResult(iRow).Katamuki
                    m_ColResult(iRow).Zenshinkaku = Double.Parse(lDatas(enColResultColumnName._Numeric_TorchZenshinkaku))
                    m_AngleList(iRow - 1).TorchZenshinkaku = m_ColResult(iRow).Zenshinkaku
                    m_ColResult(iRow).Offset.X = Double.Parse(lDatas(enColResultColumnName.OffsetX))
                    m_ColResult(iRow).Offset.Y = Double.Parse(lDatas(enColResultColumnName.OffsetY))
                    m_ColResult(iRow).Offset.Z = Double.Parse(lDatas(enColResultColumnName.OffsetZ))
                    m_AngleList(iRow - 1).SftX = m_ColResult(iRow).Offset.X
                    m_AngleList(iRow - 1).SftY = m_ColResult(iRow).Offset.Y
                    m_AngleList(iRow - 1).SftZ = m_ColResult(iRow).Offset.Z
                    m_ColResult(iRow).extension = Double.Parse(lDatas(enColResultColumnName.extension))
                    m_AngleList(iRow - 1).WireLength = m_ColResult(iRow).extension
                    m_ColResult(iRow).weaving = Double.Parse(lDatas(enColResultColumnName.weaving))
                    m_AngleList(iRow - 1).WeaveWidth = m_ColResult(iRow).weaving
                    m_ColResult(iRow).Positioner = Integer.Parse(lDatas(enColResultColumnName.Positioner))
                    ' ResultDetails is read one character per point, and characters beyond the
                    ' size of InterferencePos are ignored. PointNum below still records the full
                    ' string length.
                    For i = 0 To lDatas(enColResultColumnName.ResultDetails).Length - 1
                        If m_ColResult(iRow).InterferencePos.Count > i Then
                            m_ColResult(iRow).InterferencePos(i) = Convert.ToInt32(Decimal.Parse(lDatas(enColResultColumnName.ResultDetails)(i)))
                        End If
                    Next
                    m_ColResult(iRow).R = Integer.Parse(lDatas(enColResultColumnName.R))
                    m_ColResult(iRow).S = Integer.Parse(lDatas(enColResultColumnName.S))
                    m_ColResult(iRow).T = Integer.Parse(lDatas(enColResultColumnName.T))
                    m_ColResult(iRow).ABC = Integer.Parse(lDatas(enColResultColumnName.ABC))
                    m_ColResult(iRow).C = Integer.Parse(lDatas(enColResultColumnName.C))
                    m_ColResult(iRow).PosiKatamuki = Double.Parse(lDatas(enColResultColumnName._Numeric_PosiKatamuki))
                    m_ColResult(iRow).leg1 = Integer.Parse(lDatas(enColResultColumnName.leg1))
                    m_ColResult(iRow).leg2 = Integer.Parse(lDatas(enColResultColumnName.leg2))
                    m_ColResult(iRow).PosiJokashin = Double.Parse(lDatas(enColResultColumnName._Numeric_PosiJokashin))
                Catch ex As System.Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException
                    MsgBox(My.Resources.FF_ToolPath_74)
                    UIAbleSwitch(True)
                    If frmProgress.Instance.Visible = True Then
                        frmProgress.Instance.Visible = False
                    End If
                    Exit Sub
                End Try
                m_ColResult(iRow).PointNum = lDatas(enColResultColumnName.ResultDetails).Length
                ' With 4 rows and Maximum 100, row 1 sets 25 and row 4 sets 100.
                frmProgress.Instance.ProgressBar1.Value = CInt(((iRow * frmProgress.Instance.ProgressBar1.Maximum)) / (StringData.Count))
                frmProgress.Instance.Refresh()
                iRow += 1
            Next
            ' Entry 0 receives the most severe result of all rows: Incomplete wins at once, then
            ' Contact, then NotReach, otherwise None. For rows [NotReach, Contact, None], the
            ' overall result becomes NotReach, then Contact, and stays Contact.
            m_ColResult(0).interference = InterfereceType.None
            For iRow = 1 To m_ColResult.Count - 1
                If m_ColResult(iRow).interference = InterfereceType.Incomplete Then
                    m_ColResult(0).interference = InterfereceType.Incomplete
                    Exit For
                ElseIf m_ColResult(0).interference = InterfereceType.Contact Then
                    'なにもしない
                ElseIf m_ColResult(iRow).interference = InterfereceType.Contact Then
                    m_ColResult(0).interference = InterfereceType.Contact
                ElseIf m_ColResult(0).interference = InterfereceType.NotReach Then
                    'なにもしない
                ElseIf m_ColResult(iRow).interference = InterfereceType.NotReach Then
                    m_ColResult(0).interference = InterfereceType.NotReach
                End If
            Next
            ' Applies the selection set during the loop, by the last ClearAndAddSelKey call, to
            ' the list box.
            ReflectSelectionOnListBox()
            UIAbleSwitch(True)
            If frmProgress.Instance.Visible = True Then
                frmProgress.Instance.Visible = False
            End If
        End If
    End Sub


End Class
