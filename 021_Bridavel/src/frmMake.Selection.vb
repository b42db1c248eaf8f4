' Keeps the 3D model's selection and the assembly tree's selection in step, and copies blocks and
' entities into shared clipboard lists. A middle click on the model picks the entity under the
' cursor. It then compares that entity's parent block with the parent of the tree's first selected
' item to decide whether to replace, toggle or keep the selection. Afterwards it refreshes the
' grid, the tree and any open helper forms. GetSelStatus and GetSelectNodeLevel turn the tree
' selection into codes for callers. Block names are read as underscore-separated fields, and the
' third field is compared as a numeric level.
Imports devDept
Imports devDept.Graphics
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Serialization
Imports devDept.Geometry
Imports devDept.Eyeshot.Translators
Imports System.Text.RegularExpressions
Imports devDept.Eyeshot.Control
Imports devDept.CustomControls
Imports System.Drawing.Drawing2D

Partial Public Class frmMake
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared by all instances of the form. CopyBlock fills it with cloned blocks whose names, and
    ''' the block names their references point at, get a trailing asterisk. InitialCopied empties
    ''' it.
    ''' </summary>
    Public Shared sta_BlockCopied As New List(Of devDept.Eyeshot.Block)
    ''' <summary>
    ''' Holds the EntityData of every BlockReference, in any model block, that points at the block
    ''' being copied, in model block order.
    ''' </summary>
    Public Shared sta_BlockCopiedEntityData As New List(Of String)
    ''' <summary>
    ''' CopyEntity adds the listed entity objects here as they are, without calling Clone.
    ''' </summary>
    Public Shared sta_EntityCopied As New devDept.Eyeshot.EntityList


    Private Sub ModelClick(sender As Object, e As MouseEventArgs) Handles Model1.Click
        mnLayer.DropDown.Close()
        If frmPalette.Instance.Visible Then frmPalette.Instance.Visible = False
        ' The layer menu and the palette close on any mouse button, but only a middle click goes
        ' further.
        If e.Button <> Windows.Forms.MouseButtons.Middle Then Exit Sub
        ' Entity-level filtering makes the pick return a leaf entity together with its parent
        ' chain. Every exit after this point sets the mode back to AssemblyDown.
        Model1.SelectionFilterMode = Eyeshot.selectionFilterType.Entity
        Model1.AssemblySelectionMode = Eyeshot.Control.Workspace.assemblySelectionType.Entity
        Dim selected As SelectedItem = Model1.GetItemUnderMouseCursor(e.Location, True)
        ' Clicking empty space clears both selections and expands the tree so that every block is
        ' visible.
        If selected Is Nothing Then
            Model1.Entities.ClearSelection()
            AssemblyTreeViewEx1.AssemblyTreeView.ClearTreeSelection()
            AssemblyTreeViewEx1.AssemblyTreeView.ExpandAll() '各ノードを広げて、すべての建方ブロックを表示する
            Model1.AssemblySelectionMode = Eyeshot.Control.Workspace.assemblySelectionType.AssemblyDown
            Exit Sub '何もないところをクリックしたときは何もしない
        End If
        Dim currentParents As Stack(Of BlockReference) = selected.Parents
        If currentParents Is Nothing Then
            Model1.AssemblySelectionMode = Eyeshot.Control.Workspace.assemblySelectionType.AssemblyDown
            Exit Sub
        End If

        ' The handler is detached so that the Selected changes made below do not fire
        ' Model1_SelectionChanged. Each exit before the re-attach below adds it back first.
        RemoveHandler Model1.SelectionChanged, AddressOf Model1_SelectionChanged
        '既にリストが一つ以上選択されているならば
        If AssemblyTreeViewEx1.AssemblyTreeView.SelectedItems.Count > 0 Then
            Dim treeviewParents As Stack(Of BlockReference) = AssemblyTreeViewEx1.AssemblyTreeView.SelectedItems(0).Parents
            If treeviewParents Is Nothing Then
                Model1.AssemblySelectionMode = Eyeshot.Control.Workspace.assemblySelectionType.AssemblyDown
                AddHandler Model1.SelectionChanged, AddressOf Model1_SelectionChanged
                Exit Sub
            End If
            ' The tops of the two Parents stacks are compared by BlockName. For example, if the
            ' tree selection sits under block A and the click lands under block B, a plain click
            ' replaces the selection and a Ctrl+click changes nothing.
            If treeviewParents.Count >= 1 Then '1層目以上
                Dim tvParent As BlockReference = treeviewParents.Peek
                Dim scParent As BlockReference = If(currentParents.Count > 0, currentParents.Peek, Nothing)
                If scParent Is Nothing OrElse scParent.BlockName <> tvParent.BlockName Then
                    If (Windows.Forms.Control.ModifierKeys And Keys.Control) = Keys.Control Then
                        Model1.AssemblySelectionMode = Eyeshot.Control.Workspace.assemblySelectionType.AssemblyDown
                        AddHandler Model1.SelectionChanged, AddressOf Model1_SelectionChanged
                        Exit Sub '別ブロックならCntrl+Clickの時は何もしない
                    Else
                        '別ブロックなのに選択済みであればいったん全て解除する。
                        For i As Integer = AssemblyTreeViewEx1.AssemblyTreeView.SelectedItems.Count - 1 To 0 Step -1
                            Dim trvEntity As Eyeshot.Entities.Entity = AssemblyTreeViewEx1.AssemblyTreeView.SelectedItems(i).Item
                            If trvEntity IsNot Nothing Then
                                If trvEntity.Selected = True Then
                                    trvEntity.Selected = False
                                    AssemblyTreeViewEx1.AssemblyTreeView.SelectedItems.RemoveAt(i)
                                End If
                            End If
                        Next
                        Model1.Entities.ClearSelection()
                        selected.Item.Selected = True
                    End If
                ElseIf scParent.BlockName = tvParent.BlockName Then
                    ' Inside the same parent block, Ctrl+click toggles just the clicked entity and
                    ' leaves the rest of the selection as it is.
                    If (Windows.Forms.Control.ModifierKeys And Keys.Control) = Keys.Control Then
                        If selected.Item.Selected = False Then
                            selected.Item.Selected = True
                        Else
                            selected.Item.Selected = False
                        End If
                    Else
                        '同じブロックなのに選択済みであればいったん全て解除する。
                        For i As Integer = AssemblyTreeViewEx1.AssemblyTreeView.SelectedItems.Count - 1 To 0 Step -1
                            Dim trvEntity As Eyeshot.Entities.Entity = AssemblyTreeViewEx1.AssemblyTreeView.SelectedItems(i).Item
                            If trvEntity IsNot Nothing Then
                                If trvEntity.Selected = True Then
                                    trvEntity.Selected = False
                                    AssemblyTreeViewEx1.AssemblyTreeView.SelectedItems.RemoveAt(i)
                                End If
                            End If
                        Next
                        Model1.Entities.ClearSelection()
                        selected.Item.Selected = True
                    End If
                End If
            ElseIf treeviewParents.Count = 0 Then
                'treeview上0層目
                Dim trvEntity As Eyeshot.Entities.Entity = AssemblyTreeViewEx1.AssemblyTreeView.SelectedItems(0).Item
                ' At tree level 0, the clicked item replaces the selection only when the tree item
                ' is a BlockReference whose name's third field is "0". For a name such as
                ' 1_2_0_31, sp(2) is "0". In every other case nothing changes here, but the
                ' refresh below still runs.
                If TypeOf trvEntity Is Eyeshot.Entities.BlockReference Then '親ブロックのみ単体のエンティティも取得
                    If TryCast(trvEntity, Eyeshot.Entities.BlockReference).BlockName.Contains("_") = True Then
                        Dim sp() As String = TryCast(trvEntity, Eyeshot.Entities.BlockReference).BlockName.Split("_")
                        If sp(2) = "0" Then
                            'treeview上0層目のブロック（EndBlock)
                            '別ブロックなのに選択済みであればいったん全て解除する。
                            For i As Integer = AssemblyTreeViewEx1.AssemblyTreeView.SelectedItems.Count - 1 To 0 Step -1
                                Dim treeViewEntity As Eyeshot.Entities.Entity = AssemblyTreeViewEx1.AssemblyTreeView.SelectedItems(i).Item
                                If treeViewEntity IsNot Nothing Then
                                    If treeViewEntity.Selected = True Then
                                        treeViewEntity.Selected = False
                                        AssemblyTreeViewEx1.AssemblyTreeView.SelectedItems.RemoveAt(i)
                                    End If
                                End If
                            Next
                            Model1.Entities.ClearSelection()
                            selected.Item.Selected = True
                        End If
                    End If
                End If
            End If
        Else '選択されていない時は問答無用で上書き
            ' When the tree has nothing selected, the clicked entity is selected outright.
            selected.Item.Selected = True
        End If

        AddHandler Model1.SelectionChanged, AddressOf Model1_SelectionChanged

        ' The tree's SelectedItems is made to follow the clicked item's final Selected state, so a
        ' Ctrl+click toggle-off removes it from the tree as well.
        SetEntityDataToGrid()
        If selected.Item.Selected = True Then
            AssemblyTreeViewEx1.AssemblyTreeView.SelectedItems.Add(selected)
        Else
            AssemblyTreeViewEx1.AssemblyTreeView.SelectedItems.Remove(selected)
        End If
        AssemblyTreeViewEx1.AssemblyTreeView.SynchScreenSelection(New Stack(Of BlockReference)(Model1.Parents))
        ' Helper forms that are open reload their values from the new selection.
        If frmEditBoxCyli.Instance.Visible Then frmEditBoxCyli.Instance.ReflectEntityData()
        If frmDetailAlign.Instance.Visible Then frmDetailAlign.Instance.getBoundingBoxValue()
        Model1.AssemblySelectionMode = Eyeshot.Control.Workspace.assemblySelectionType.AssemblyDown
    End Sub

    ''' <summary>
    ''' Returns -1 when no node is selected and 2 for a lone RootBlock node. It returns 0 for a lone
    ''' BlockReference and 1 for a lone plain entity or for two or more plain entities. It returns 3
    ''' when two or more nodes include a BlockReference. It stays 0 if none of these cases match.
    ''' Details go out through the ByRef arguments.
    ''' </summary>
    Public Function GetSelStatus(ByRef refRbWork As String, ByRef refAxis As String, ByRef refEntityData As String, ByRef refRbWkNo As String) As Integer
        Dim RetInt As Integer
        refRbWkNo = ""
        Dim sp As String()

        Dim intCount As Integer = AssemblyTreeViewEx1.AssemblyTreeView.SelectedNodes.Count

        If intCount = 0 Then
            RetInt = -1
        ElseIf intCount = 1 Then
            If AssemblyTreeViewEx1.AssemblyTreeView.SelectedNodes(0).Text = "RootBlock" Then
                RetInt = 2
            Else
                Dim selEntity As Entity = AssemblyTreeViewEx1.AssemblyTreeView.SelectedNodes(0).Tag.Entity
                If TypeOf selEntity Is devDept.Eyeshot.Entities.BlockReference Then
                    Dim selBref As BlockReference = selEntity
                    ' The fourth name field is compared with numbers through implicit
                    ' string-to-number conversion. Code 33 is reported as the enAxis.group name.
                    ' Codes 31 and 34 to 36 keep the raw field and also return EntityData. Any
                    ' other code leaves refEntityData unchanged.
                    Dim Axis As String = selBref.BlockName.Split("_"c)(3)
                    refAxis = Axis
                    If Axis = 33 Then
                        refAxis = enAxis.group.ToString
                        refEntityData = selBref.EntityData
                    ElseIf Axis = 31 OrElse Axis = 34 OrElse Axis = 35 OrElse Axis = 36 Then
                        refAxis = Axis
                        refEntityData = selBref.EntityData
                    End If
                    RetInt = 0
                Else
                    If TypeOf selEntity Is Entity Then
                        Dim Blk As Block = Nothing
                        ' Exit For leaves only the inner loop, so the scan goes on through later
                        ' blocks and the last block containing the entity wins.
                        For Each childBlk As Block In Model1.Blocks
                            For Each entAA As Entity In childBlk.Entities
                                If entAA.Equals(selEntity) Then
                                    Blk = childBlk
                                    refEntityData = entAA.EntityData
                                    Exit For
                                End If
                            Next
                        Next

                        ' A first field of "0" gives refRbWork "0", and anything else gives "1".
                        ' The second field becomes refRbWkNo. For example, block 0_5_2 gives "0"
                        ' and "5".
                        sp = Blk.Name.Split("_")
                        If sp(0) = "0" Then
                            refRbWork = "0"
                        Else
                            refRbWork = "1"
                        End If
                        refRbWkNo = sp(1)
                        RetInt = 1
                    End If
                End If
            End If
        ElseIf intCount >= 2 Then
            Dim i As Integer = 0
            Dim j As Integer = 0
            ' Counts BlockReference nodes in i and plain entities in j. With several plain
            ' entities, refRbWork and refRbWkNo end up describing the last one visited.
            For Each stN As TreeNode In AssemblyTreeViewEx1.AssemblyTreeView.SelectedNodes
                Dim selEntity As Entity = stN.Tag.Entity
                If TypeOf selEntity Is devDept.Eyeshot.Entities.BlockReference Then
                    i += 1
                ElseIf TypeOf selEntity Is Entity Then
                    j += 1
                    Dim Blk As Block = Nothing
                    For Each childBlk As Block In Model1.Blocks
                        For Each entAA As Entity In childBlk.Entities
                            If entAA.Equals(selEntity) Then
                                Blk = childBlk

                                Exit For
                            End If
                        Next
                    Next

                    sp = Blk.Name.Split("_")
                    If sp(0) = "0" Then
                        refRbWork = "0"
                    Else
                        refRbWork = "1"
                    End If
                    refRbWkNo = sp(1)
                End If
            Next
            ' For example, two references give 3, one reference plus one entity gives 3, and three
            ' plain entities give 1.
            If i >= 2 Then
                RetInt = 3
            ElseIf i >= 1 And j >= 1 Then
                RetInt = 3
            ElseIf j >= 2 Then
                RetInt = 1
            End If
        End If
        Return RetInt
    End Function
    ''' <summary>
    ''' Returns the tree Level of the first selected node when it is a BlockReference. For a plain
    ''' entity it returns its parent node's Level, so an entity reports the depth of its containing
    ''' block. Returns -1 when nothing is selected.
    ''' </summary>
    Public Function GetSelectNodeLevel() As Integer
        Dim intCount As Integer = AssemblyTreeViewEx1.AssemblyTreeView.SelectedNodes.Count


        If intCount = 0 Then
            Return -1
        Else
            Dim selEntity As devDept.Eyeshot.Entities.Entity = AssemblyTreeViewEx1.AssemblyTreeView.SelectedNodes(0).Tag.Entity
            If TypeOf selEntity Is devDept.Eyeshot.Entities.BlockReference Then
                Dim BlkRef As Integer = AssemblyTreeViewEx1.AssemblyTreeView.SelectedNodes(0).Level
                Return BlkRef
            ElseIf TypeOf selEntity Is devDept.Eyeshot.Entities.Entity Then
                Dim BlkRef As Integer = AssemblyTreeViewEx1.AssemblyTreeView.SelectedNodes(0).Parent.Level
                Return BlkRef
            Else
                Return 0
            End If
        End If
    End Function

#Region "Copy & Paste"
    ''' <summary>
    ''' Looks at blocks whose first two name fields match the target's and returns the largest third
    ''' field, or 0 if none match. For example, with target 1_2_1 and blocks 1_2_1, 1_2_3 and 1_4_5,
    ''' the result is 3.
    ''' </summary>
    Public Function GetEndLevel(targetBlock As Block) As Integer
        GetEndLevel = 0
        For Each childBlk As Block In Model1.Blocks
            If childBlk.Name.Contains("_") Then
                Dim DBspH() As String = childBlk.Name.Split("_")
                Dim DBspD() As String = targetBlock.Name.Split("_")
                If DBspH(0) = DBspD(0) And DBspH(1) = DBspD(1) Then
                    If DBspH(2) > GetEndLevel Then
                        GetEndLevel = DBspH(2)
                    End If
                End If
            End If
        Next

    End Function
    ''' <summary>
    ''' Every copy starts here, so a new copy discards whatever was copied before.
    ''' </summary>
    Public Sub InitialCopied()
        sta_EntityCopied.Clear()
        sta_BlockCopied.Clear()
        sta_BlockCopiedEntityData.Clear()
    End Sub
    Public Sub CopyEntity(targetEntity As devDept.Eyeshot.EntityList)
        InitialCopied()
        For Each ent As devDept.Eyeshot.Entities.Entity In targetEntity
            sta_EntityCopied.Add(ent)
        Next
    End Sub

    ''' <summary>
    ''' Collects EntityData from references to targetBlock, then clones the block and everything it
    ''' references, skipping RootBlock. Each clone is renamed with a trailing asterisk.
    ''' </summary>
    Public Sub CopyBlock(targetBlock As Block, excludeCable As Boolean)
        InitialCopied()
        For Each childBlk As Block In Model1.Blocks
            For Each ent As Entity In childBlk.Entities
                If TypeOf ent Is BlockReference Then
                    Dim insChild As BlockReference = ent
                    If insChild.BlockName = targetBlock.Name Then
                        sta_BlockCopiedEntityData.Add(ent.EntityData)
                    End If
                End If
            Next
        Next


        Dim tmpList As New List(Of Block)
        ' GetChildMain returns m_recursiveList itself, so tmpList is that shared list and not a
        ' separate one.
        tmpList = GetChildMain(targetBlock, True)

        For Each srcBlock As Block In tmpList
            If srcBlock.Name <> "RootBlock" Then
                Dim m_block As Block = srcBlock.Clone
                ' With excludeCable set, cable start and end entities are removed from the clone
                ' only, and a message appears once for each block that had them.
                If excludeCable = True Then
                    If IsContainsCableStartEnd(srcBlock) Then
                        RemoveCableStartEnd(m_block.Entities)
                        MessageBox.Show(My.Resources.FF_Make_265)
                    End If
                End If

                sta_BlockCopied.Add(m_block)
            End If
        Next

        For Each copiedBlock As Block In sta_BlockCopied
            copiedBlock.Name &= "*"
        Next

        ' References inside the clones are pointed at the asterisked names. The Contains check
        ' stops a second asterisk from being added. For example, a reference to 1_2_2 becomes
        ' 1_2_2*.
        For Each childBlk As Block In sta_BlockCopied
            For Each ent As Entity In childBlk.Entities
                If TypeOf ent Is BlockReference Then
                    Dim insChild As BlockReference = ent
                    If Not insChild.BlockName.Contains("*") Then
                        insChild.BlockName &= "*"
                    End If
                End If
            Next
        Next
        ' This clears m_recursiveList as well, because both names refer to one list.
        tmpList.Clear()
    End Sub

    ''' <summary>
    ''' Lists every block reachable through BlockReferences, depth first, in the order found. A
    ''' block referenced twice appears twice. With include set, the target is placed first. The
    ''' returned list is the shared field, so the next call clears it.
    ''' </summary>
    Public Function GetChildMain(targetBlock As Block, include As Boolean) As List(Of Block)
        m_recursiveList.Clear()
        GetChildSub(targetBlock)
        If include Then
            m_recursiveList.Insert(0, targetBlock)
        End If
        Return m_recursiveList
    End Function

    ''' <summary>
    ''' Looks each referenced name up in Model1.Blocks and recurses into that block straight after
    ''' adding it.
    ''' </summary>
    Private Sub GetChildSub(HeadBlock As Block)
        For Each entBlk As Entity In HeadBlock.Entities
            If TypeOf entBlk Is BlockReference Then
                Dim insChild As BlockReference = entBlk
                m_recursiveList.Add(Model1.Blocks(insChild.BlockName))
                GetChildSub(Model1.Blocks(insChild.BlockName))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Renumbers the third name field so that the lowest level becomes 1 and the gaps between
    ''' levels are kept. For example, levels 3, 4 and 6 become 1, 2 and 4.
    ''' </summary>
    Private Sub InitialMountIndex(Model As Eyeshot.Control.Design)
        Dim Min As Integer = Integer.MaxValue
        For Each childBlk As Block In Model.Blocks
            If childBlk.Name.Contains("_") Then
                Dim sp() As String = childBlk.Name.Split("_")
                If Min > CInt(sp(2)) Then Min = sp(2)
                ' The temporary "_*" suffix means no block takes a name that another block still
                ' holds while the second pass renames them one by one.
                childBlk.Name &= "_*"
            End If
        Next
        For Each childBlk As Block In Model.Blocks
            If childBlk.Name.Contains("_") Then
                Dim sp() As String = childBlk.Name.Split("_")
                ' The split also yields "*" as an extra last field. Joining and then removing "_*"
                ' turns 1_2_3_* into 1_2_1.
                sp(2) = (CInt(sp(2)) - Min + 1).ToString
                Dim tStr As String = String.Join("_", sp)
                childBlk.Name = tStr.Replace("_*", "")
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns False when comp2's third field is 0 or when the first two fields differ. For
    ''' example, 1_2_1 against 1_2_3 gives True, against 1_3_3 gives False, and against 1_2_0 gives
    ''' False.
    ''' </summary>
    Private Function CheckBeforeInsert(comp1 As Block, comp2 As Block) As Boolean
        If comp2.Name.Split("_")(2) = 0 Then Return False
        If comp1.Name.Split("_")(0) <> comp2.Name.Split("_")(0) Then Return False
        If comp1.Name.Split("_")(1) <> comp2.Name.Split("_")(1) Then Return False


        Return True
    End Function

#End Region

End Class
