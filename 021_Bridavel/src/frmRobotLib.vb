''' <summary>
''' A form that lists the .TCH archives in the RobotLibrary folder beside the executable and inserts
''' the chosen one into the block currently selected in frmMake. On OK, AddRobotLibrary extracts the
''' archive and reads its model1.eye into m_rf. It then pastes the plain entities of block 0_0_0_0_0
''' into the parent block and uses CopyBlock to fill frmMake's shared copied-block lists, renamed
''' for the parent's number. GetChildMain and GetChildSub collect a block's descendants from m_rf
''' into the shared m_recursiveList, so a file must be read before they run. The form is reached
''' through Instance, which creates a new form whenever the previous one was disposed.
''' </summary>
Friend Class frmRobotLib
    Private Shared _instance As frmRobotLib
    Public Shared ReadOnly Property Instance As frmRobotLib
        Get
            ' Checking IsDisposed as well as Nothing means a disposed form is replaced by a new
            ' one instead of being returned.
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmRobotLib
            End If
            Return _instance
        End Get
    End Property

    ''' <summary>
    ''' Set by AddRobotLibrary; GetEntities, GetBlockName, CopyBlock and GetChildSub all read its
    ''' Blocks, so they only work after a library file has been read.
    ''' </summary>
    Private m_rf As devDept.Eyeshot.Translators.ReadFile
    '再帰用
    Public m_recursiveList As New List(Of devDept.Eyeshot.Block)

    Private Sub frmRobotLib_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim text As String

        text = My.Resources.ResourceManager.GetString("FF_Robotlib_01")
        _lbl_Robot.Text = text

        text = My.Resources.ResourceManager.GetString("FF_Robotlib_02")
        _btn_OK.Text = text

        text = My.Resources.ResourceManager.GetString("FF_Robotlib_03")
        _btn_Cancel.Text = text

        ' With no .TCH file the form tells the user and closes itself during Load, so SetDropDown
        ' never runs on an empty list.
        If CheckExist() = True Then
            Dim names As List(Of String)
            names = GetRobotLibrary()
            SetDropDown(names)
        Else
            text = My.Resources.ResourceManager.GetString("FF_Robotlib_04")
            MessageBox.Show(text)
            Me.Close()
        End If

    End Sub
    'ライブラリの存在チェック
    '返り値：False(一件もなかった)　True(存在)
    Private Function CheckExist() As Boolean

        ' Returns False both when the folder is missing and when it holds no .TCH file; subfolders
        ' such as TMP are not searched, because GetFiles is called without a search option.
        If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\RobotLibrary") = True Then
            Dim files() As String
            files = System.IO.Directory.GetFiles(My.Application.Info.DirectoryPath & "\RobotLibrary")
            ' Every file returned is checked, and the ".TCH" match ignores case.
            For Each f As String In files
                If String.Equals(System.IO.Path.GetExtension(f), ".TCH", StringComparison.OrdinalIgnoreCase) Then
                    Return True
                End If
            Next
        End If
        Return False

    End Function
    'ライブラリを取得し、ファイル名stringのリスト型で返す。
    Private Function GetRobotLibrary() As List(Of String)

        Dim getfiles() As String
        Dim FileNames As List(Of String)
        FileNames = New List(Of String)

        ' Only files with the ".TCH" extension, in any case, are listed.
        getfiles = System.IO.Directory.GetFiles(My.Application.Info.DirectoryPath & "\RobotLibrary")
        For Each I As String In getfiles
            If String.Equals(System.IO.Path.GetExtension(I), ".TCH", StringComparison.OrdinalIgnoreCase) Then
                ' Only the bare name is kept; AddRobotLibrary rebuilds the path by adding the
                ' folder and the .TCH extension back.
                FileNames.Add(System.IO.Path.GetFileNameWithoutExtension(I))
            End If
        Next
        Return FileNames

    End Function
    Private Sub SetDropDown(ByVal names As List(Of String))
        For Each I As String In names
            ' A name that is already in the list is skipped, so duplicates never appear.
            If _cbo_robot.Items.Contains(I) = False Then
                _cbo_robot.Items.Add(I)
            End If
        Next
        ' Selecting index 0 needs at least one item, which CheckExist guaranteed before Load
        ' called this.
        _cbo_robot.SelectedIndex = 0
    End Sub
    Private Sub _btn_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _btn_OK.Click

        ' The tree refresh, history backup, grid display and zoom happen only after a successful
        ' insert; on failure the form stays open.
        If OpenPasteTCH() = True Then
            frmMake.Instance.TreeViewRefresh()
            frmMake.Instance.UnderEdit = True
            frmMake.Instance.BackUpModel(frmMake.HistoryPostfixEnum.AddRobot)
            frmMake.Instance.DisplayXYZGrids()
            frmMake.Instance.Model1.ZoomFit()
            Me.Close()
        End If

    End Sub
    Public Function OpenPasteTCH() As Boolean

        ' When AddRobotLibrary returns False the function ends without a Return, which in VB
        ' yields the Boolean default False.
        If AddRobotLibrary(_cbo_robot.Text, frmMake.Instance.GetSelectBlock) = True Then
            Return True
        End If

    End Function
    ''' <summary>
    ''' ライブラリよりTCHを開き、コピーエンティティをペーストする。
    ''' </summary>
    ''' <param name="name">コピー元:ロボットライブラリ内のTCH名を入力。拡張子不要。</param>
    ''' <param name="parent">プレースス先：親ブロックの選択。</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AddRobotLibrary(ByVal name As String, ByVal parent As devDept.Eyeshot.Block) As Boolean

        Dim FilePath As String
        FilePath = My.Application.Info.DirectoryPath & "\RobotLibrary\" & name & ".TCH"

        'TCHからentity情報を取得。
        If System.IO.File.Exists(FilePath) = True Then

            'tmpの削除
            If System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\RobotLibrary\TMP") = True Then
                ' ExtractToDirectory throws when a file it would write already exists, so a TMP
                ' folder left from an earlier run is removed first.
                System.IO.Directory.Delete(My.Application.Info.DirectoryPath & "\RobotLibrary\TMP", True)
            End If
            'tchの解凍
            System.IO.Compression.ZipFile.ExtractToDirectory(FilePath, My.Application.Info.DirectoryPath & "\RobotLibrary")

            ' The archive is expected to unpack into a TMP subfolder holding model1.eye, and
            ' FilePath now points at that model.
            FilePath = My.Application.Info.DirectoryPath & "\RobotLibrary\TMP\model1.eye"
            m_rf = New devDept.Eyeshot.Translators.ReadFile(FilePath, False, devDept.Serialization.contentType.GeometryAndTessellation)
            m_rf.DoWork()

            Dim entities As devDept.Eyeshot.EntityList
            entities = GetEntities()
            '親ブロックが削除されてもいいように一時退避として、コピー用Blockに追加。
            frmMake.Instance.CopyEntity(entities)
            '選択されたParentブロックにentityを追加。
            PasteEntity(parent, entities)

            Dim PasteNo As Integer
            Dim blockName As String
            ' The parent's number is the second underscore-separated field of its name, e.g. a
            ' parent named 0_2_0_0_0 gives PasteNo 2, so the name needs at least two fields.
            PasteNo = CInt(parent.Name.ToString.Split("_"c)(1))
            blockName = GetBlockName()
            ' CopyBlock fills frmMake.sta_BlockCopied and sta_BlockCopiedEntityData, which
            ' PasteBlock_Insertly reads on the next line, so this order must be kept.
            CopyBlock(m_rf.Blocks(blockName), PasteNo)
            '追加のされたentityのブロック情報のBlockデータを復元
            frmMake.Instance.PasteBlock_Insertly(parent, frmMake.sta_BlockCopied, frmMake.sta_BlockCopiedEntityData)

            'TMPフォルダの削除
            System.IO.Directory.Delete(My.Application.Info.DirectoryPath & "\RobotLibrary\TMP", True)
            Return True
        Else
            Return False
        End If


    End Function
    Private Function GetEntities() As devDept.Eyeshot.EntityList

        Dim List As New devDept.Eyeshot.EntityList
        ' Only the entities of block 0_0_0_0_0 in the read file are taken, and block references
        ' are left out; the blocks they point to go through CopyBlock. Cloning leaves the read
        ' file's entities untouched.
        For Each I As devDept.Eyeshot.Entities.Entity In m_rf.Blocks("0_0_0_0_0").Entities
            If TypeOf I Is devDept.Eyeshot.Entities.BlockReference = False Then
                List.Add(I.Clone)
            End If

        Next
        Return List

    End Function
    Private Function GetBlockName() As String

        ' Returns the first block reference in 0_0_0_0_0 whose fourth underscore-separated field
        ' equals 1, e.g. X_0_0_1_0, or Nothing when none matches. A name with an underscore but
        ' fewer than four fields makes Split(...)(3) throw.
        For Each I As devDept.Eyeshot.Entities.Entity In m_rf.Blocks("0_0_0_0_0").Entities
            If TypeOf I Is devDept.Eyeshot.Entities.BlockReference Then
                'パーツ
                Dim _blockRefPart As devDept.Eyeshot.Entities.BlockReference = I
                If _blockRefPart.BlockName.Contains("_") Then
                    If _blockRefPart.BlockName.Split("_"c)(3) = 1 Then
                        Return _blockRefPart.BlockName
                    End If
                End If
            End If
        Next
        Return Nothing

    End Function
    'entityをブロックにペースト
    Public Sub PasteEntity(ByVal targetBlock As devDept.Eyeshot.Block, ByVal srcEntity As devDept.Eyeshot.EntityList)

        Try
            For i = 0 To srcEntity.Count - 1
                ' Each entity is cloned again, so the caller's list can be reused. An exception
                ' stops the loop with the earlier entities already added and is only written to
                ' the console.
                targetBlock.Entities.Add(srcEntity(i).Clone)
            Next
        Catch ex As Exception
            Console.WriteLine(ex.StackTrace)
        End Try

    End Sub

    Public Sub CopyBlock(ByVal targetBlock As devDept.Eyeshot.Block, ByVal RNo As Integer)

        ' InitialCopied on frmMake is called before anything is added to its shared copied lists.
        frmMake.Instance.InitialCopied()
        'パーツブロックの情報
        For Each I As devDept.Eyeshot.Block In m_rf.Blocks
            'ロボットrootブロック内のパーツブロックをチェック
            For Each j As devDept.Eyeshot.Entities.Entity In I.Entities
                If TypeOf j Is devDept.Eyeshot.Entities.BlockReference Then
                    'パーツ
                    Dim _blockRefPart As devDept.Eyeshot.Entities.BlockReference = j
                    ' Every reference to targetBlock, in any block of the read file, adds its
                    ' EntityData as a string, so there is one entry per reference.
                    If _blockRefPart.BlockName = targetBlock.Name Then
                        frmMake.sta_BlockCopiedEntityData.Add(CStr(_blockRefPart.EntityData))
                    End If
                End If
            Next
        Next
        '申請ブロックの配下ブロックも取得
        Dim blockList As List(Of devDept.Eyeshot.Block)
        blockList = New List(Of devDept.Eyeshot.Block)
        ' GetChildMain returns m_recursiveList itself, with targetBlock first and its descendants
        ' after it in depth-first order; a block referenced more than once appears more than once.
        blockList = GetChildMain(targetBlock, True)
        For Each J In blockList
            If J.Name <> "RootBlock" Then
                frmMake.sta_BlockCopied.Add(J.Clone)
            End If
        Next
        '名称変更
        For Each J In frmMake.sta_BlockCopied
            Dim splits() As String
            splits = J.Name.Split("_"c)
            ' Each copied name needs at least five underscore-separated fields. The second field
            ' is replaced by RNo and a trailing * is added, e.g. A_3_5_1_0 with RNo 7 becomes
            ' A_7_5_1_0*.
            J.Name = splits(0) & "_" & RNo.ToString & "_" & splits(2) & "_" & splits(3) & "_" & splits(4) & "*"
        Next
        For Each J In frmMake.sta_BlockCopied
            For Each K As devDept.Eyeshot.Entities.Entity In J.Entities
                If TypeOf K Is devDept.Eyeshot.Entities.BlockReference Then
                    'パーツ
                    Dim _blockRefPart As devDept.Eyeshot.Entities.BlockReference = K
                    ' References whose name already carries * are left unchanged; the others get
                    ' the same renaming as the blocks, so reference names keep matching the
                    ' renamed block names.
                    If _blockRefPart.BlockName.Contains("*") = False Then
                        Dim splits() As String = _blockRefPart.BlockName.Split("_"c)
                        _blockRefPart.BlockName = splits(0) & "_" & RNo.ToString & "_" & splits(2) & "_" & splits(3) & "_" & splits(4) & "*"
                    End If
                End If
            Next
        Next
        ' Because blockList is m_recursiveList, this empties the form's shared list, while the
        ' clones already added to sta_BlockCopied stay.
        blockList.Clear()
    End Sub
    ''' <summary>
    ''' ブロック内から配下のブロックを再帰で取得
    ''' </summary>
    ''' <param name="targetBlock"></param>
    ''' <param name="include"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetChildMain(ByVal targetBlock As devDept.Eyeshot.Block, ByVal include As Boolean) As List(Of devDept.Eyeshot.Block)

        m_recursiveList.Clear()
        GetChildSub(targetBlock)
        If include = True Then
            ' With include set, targetBlock is put at the front, ahead of the descendants that
            ' GetChildSub appended.
            m_recursiveList.Insert(0, targetBlock)
        End If

        Return m_recursiveList

    End Function
    Private Sub GetChildSub(ByVal HeadBlock As devDept.Eyeshot.Block)

        'ロボットrootブロック内のパーツブロックをチェック
        For Each I As devDept.Eyeshot.Entities.Entity In HeadBlock.Entities
            If TypeOf I Is devDept.Eyeshot.Entities.BlockReference Then
                'パーツ
                Dim _blockRefPart As devDept.Eyeshot.Entities.BlockReference = I
                ' Each reference adds its block and then recurses into it before moving to the
                ' next entity, which gives depth-first order; recursion stops only at blocks that
                ' contain no block references.
                m_recursiveList.Add(m_rf.Blocks(_blockRefPart.BlockName))
                GetChildSub(m_rf.Blocks(_blockRefPart.BlockName))
            End If
        Next

    End Sub

    Private Sub _btn_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _btn_Cancel.Click

        ' Closes the form without touching the model.
        Me.Close()

    End Sub
End Class
