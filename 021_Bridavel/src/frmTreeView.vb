' Lists the robot and work meshes of frmView's model in Tree1, and links that tree to the model's
' selection and to welding. make_nodes adds one node per block under Robot or Work and one leaf
' per mesh, ending each leaf with ":mesh\" and a running mesh number. Selecting, checking and
' welding find a mesh again by recounting meshes in the same block order. That number stays valid
' only until the blocks change and make_nodes is run again.
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry

Public Class frmTreeView

    Private Shared _instance As frmTreeView

    Public Shared ReadOnly Property Instance() As frmTreeView
        Get
            ' A closed form is disposed, so a new one is created instead of returning the dead
            ' one.
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmTreeView()
            End If
            Return _instance
        End Get
    End Property

    ''' <summary>
    ''' Clearing first leaves exactly the selected node's meshes and every checked leaf's mesh
    ''' highlighted after each change.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Tree1.AfterCheck, Tree1.AfterSelect
        frmView.Instance.Model1.Entities.ClearSelection()
        select_mesh()
        select_checked_mesh()
    End Sub
    Private Sub select_mesh()
        Dim flg As String = ""
        If Tree1.SelectedNode Is Nothing Then
            Return         '選択されていない場合抜け出す
        End If
        Dim select_mesh_num As Integer
        ' The space test must stay last: mesh leaves and the Robot and Work nodes also contain
        ' spaces. Only block nodes reach it, and "None" matches nothing.
        If Tree1.SelectedNode.Text.IndexOf(":mesh\") <> -1 Then
            ' Leaf text such as "#3: Link: 240   :mesh\ 5" yields " 5" after the backslash, which
            ' Int turns into 5.
            select_mesh_num = Int(Tree1.SelectedNode.Text.Split("\"c)(1))
            flg = "Mesh"
        ElseIf Tree1.SelectedNode.Text.IndexOf("Robot:") <> -1 Then
            flg = "R"
        ElseIf Tree1.SelectedNode.Text.IndexOf("Work:") <> -1 Then
            flg = "W"
        ElseIf Tree1.SelectedNode.Text.IndexOf(" ") <> -1 Then
            flg = "Block"
        End If
        Dim cnt As Integer
        ' cnt is never reset per block, so it numbers meshes across all robot and work blocks in
        ' Blocks order, as make_nodes does.
        For Each ablock In frmView.Instance.Model1.Blocks
            If ablock.Name.IndexOf("_") = -1 Then
                Continue For
            End If
            Dim name_spl() As String = ablock.Name.Split("_"c) '片軸の名前にする

            Dim joint As String
            If name_spl(0) = "0" Then
                joint = "R"
            ElseIf name_spl(0) = "1" Then
                joint = "W"
            Else
                Continue For
            End If

            ' Prefix 0 or 1 block names need at least four "_" parts; "0_a_2_3" gives the label
            ' "R#2:3軸:".
            Dim ms_first As String = joint & "#" & name_spl(2) & ":" & name_spl(3) & "軸:"


            'エンティティデータ
            For Each entity As Entity In ablock.Entities
                If (TypeOf entity Is Mesh) Then
                    cnt += 1
                    ' A Robot or Work node selects all meshes of its kind, and a block node
                    ' selects the meshes of blocks whose label its text contains.
                    If flg = "Mesh" And cnt = select_mesh_num Then
                        entity.Selected = True
                    ElseIf flg = joint Then
                        entity.Selected = True
                    ElseIf flg = "Block" And Tree1.SelectedNode.Text.IndexOf(ms_first) <> -1 Then   '軸のブロックを選択
                        entity.Selected = True
                    End If

                End If
            Next
        Next


    End Sub






    ''' <summary>
    ''' Only third-level mesh leaves are read; a checked parent counts only through the children
    ''' check_child checks with it. Each checked leaf rescans the blocks from zero.
    ''' </summary>
    Private Sub select_checked_mesh()
        For i As Integer = 0 To Tree1.Nodes.Count - 1
            For j As Integer = 0 To Tree1.Nodes(i).Nodes.Count - 1
                For k As Integer = 0 To Tree1.Nodes(i).Nodes(j).Nodes.Count - 1
                    If Tree1.Nodes(i).Nodes(j).Nodes(k).Checked Then
                        Dim select_mesh_num As Integer = Int(Tree1.Nodes(i).Nodes(j).Nodes(k).Text.Split("\"c)(1))

                        Dim cnt As Integer = 0
                        For Each ablock In frmView.Instance.Model1.Blocks
                            ' Skipping blocks outside the robot and work prefixes keeps cnt on
                            ' make_nodes' numbering.
                            If ablock.Name Is frmView.Instance.Model1.Blocks.RootBlockName = True OrElse ablock.Name.IndexOf("_") = -1 OrElse (ablock.Name.Split("_"c)(0) <> "0" AndAlso ablock.Name.Split("_"c)(0) <> "1") Then
                                Continue For
                            End If
                            'エンティティデータ
                            For Each entity As Entity In ablock.Entities
                                If (TypeOf entity Is Mesh) Then
                                    cnt += 1
                                    If cnt = select_mesh_num Then
                                        entity.Selected = True
                                    End If
                                End If
                            Next
                        Next
                    End If
                Next
            Next
        Next

    End Sub

    ''' <summary>
    ''' Setting a child's Checked raises AfterCheck for that child too, so the change cascades to
    ''' every descendant.
    ''' </summary>
    Private Sub check_child(sender As Object, e As TreeViewEventArgs) Handles Tree1.AfterCheck

        For i As Integer = 0 To e.Node.Nodes.Count - 1
            e.Node.Nodes(i).Checked = e.Node.Checked
        Next
    End Sub

    ''' <summary>
    ''' TextBox1 and TextBox2 are converted implicitly to numbers for Weld and RegenAllCurved, so
    ''' non-numeric text throws.
    ''' </summary>
    Private Sub WeldButton_Click(sender As Object, e As EventArgs) Handles WeldButton.Click

        For i As Integer = 0 To Tree1.Nodes.Count - 1
            For j As Integer = 0 To Tree1.Nodes(i).Nodes.Count - 1
                For k As Integer = 0 To Tree1.Nodes(i).Nodes(j).Nodes.Count - 1
                    If Tree1.Nodes(i).Nodes(j).Nodes(k).Checked Then
                        Dim select_mesh_num As Integer = Int(Tree1.Nodes(i).Nodes(j).Nodes(k).Text.Split("\"c)(1))

                        Dim cnt As Integer = 0
                        For Each ablock In frmView.Instance.Model1.Blocks
                            If ablock.Name Is frmView.Instance.Model1.Blocks.RootBlockName = True OrElse ablock.Name.IndexOf("_") = -1 OrElse (ablock.Name.Split("_"c)(0) <> "0" AndAlso ablock.Name.Split("_"c)(0) <> "1") Then
                                Continue For
                            End If
                            'エンティティデータ
                            For Each entity As Entity In ablock.Entities
                                If (TypeOf entity Is Mesh) Then
                                    cnt += 1
                                    If cnt = select_mesh_num Then
                                        Dim my_mesh As devDept.Eyeshot.Entities.Mesh = CType(entity, devDept.Eyeshot.Entities.Mesh)
                                        my_mesh.Weld(TextBox1.Text, False)
                                    End If
                                End If
                            Next
                        Next
                    End If
                Next
            Next
        Next
        Dim regenOpts As RegenOptions = Nothing
        frmView.Instance.Model1.Entities.RegenAllCurved(TextBox2.Text, 0.0, regenOpts)
        ' Rebuilt so vertex counts and totals reflect the welded meshes.
        make_nodes()
    End Sub
    Public Sub make_nodes()
        Tree1.Nodes.Clear()
        Tree1.Nodes.Add("None")
        Tree1.Nodes.Add("Robot")
        Tree1.Nodes.Add("Work")

        Dim cnt As Integer = 0
        Dim R_total As Integer = 0
        Dim W_total As Integer = 0
        For Each ablock In frmView.Instance.Model1.Blocks
            If ablock.Name.IndexOf("_") = -1 Then
                Continue For
            End If
            Dim name_spl() As String = ablock.Name.Split("_"c) '片軸の名前にする
            Dim joint As String
            If name_spl(0) = "0" Then
                joint = "R"
            ElseIf name_spl(0) = "1" Then
                joint = "W"
            Else
                Continue For
            End If
            Dim ms_first As String = joint & "#" & name_spl(2) & ":" & name_spl(3) & "軸:"

            'RかWの軸の追加
            If joint = "R" Then
                ' The new block node is the last child; the mesh loop and relabel below address it
                ' by Count - 1.
                Tree1.Nodes(1).Nodes.Add(ms_first)
            Else
                Tree1.Nodes(2).Nodes.Add(ms_first)
            End If


            Dim Vertices_total As Integer = 0

            'エンティティデータ
            For Each entity As Entity In ablock.Entities
                If (TypeOf entity Is Mesh) Then
                    cnt += 1
                    ' EntityData needs at least one comma: the text before the first "#" is the
                    ' id, and the second comma field is the name. "3#x,Link" with 240 vertices and
                    ' cnt 5 gives "#3: Link: 240   :mesh\ 5".
                    Dim data_spl1() As String = entity.EntityData.split(",")
                    Dim data_spl2() As String = entity.EntityData.split("#")

                    'メッシュ第一行
                    Dim mesh_num As String = "#" & data_spl2(0)
                    Dim mesh_first As String = mesh_num & ": " & data_spl1(1) & ":" & Str(entity.Vertices.Length).PadRight(7, " "c) & ":mesh\" & Str(cnt)

                    If joint = "R" Then
                        Tree1.Nodes(1).Nodes(Tree1.Nodes(1).Nodes.Count - 1).Nodes.Add(mesh_first)
                        Vertices_total += entity.Vertices.Length
                        R_total += entity.Vertices.Length
                    Else
                        Tree1.Nodes(2).Nodes(Tree1.Nodes(2).Nodes.Count - 1).Nodes.Add(mesh_first)
                        Vertices_total += entity.Vertices.Length
                        W_total += entity.Vertices.Length
                    End If
                End If
            Next

            If joint = "R" Then
                ' Str puts a space before the sum, which select_mesh's space test relies on.
                Tree1.Nodes(1).Nodes(Tree1.Nodes(1).Nodes.Count - 1).Text = ms_first & Str(Vertices_total) & "    "
            Else
                Tree1.Nodes(2).Nodes(Tree1.Nodes(2).Nodes.Count - 1).Text = ms_first & Str(Vertices_total) & "    "
            End If
        Next

        ' select_mesh recognises these root nodes by the "Robot:" and "Work:" prefixes.
        Tree1.Nodes(1).Text = "Robot:" & Str(R_total)
        Tree1.Nodes(2).Text = "Work:" & Str(W_total)
        Tree1.Nodes(1).Expand()
        Tree1.Nodes(2).Expand()
    End Sub

End Class
