' Checks the model's blocks before writing them to a TCH archive, then saves either interactively
' or straight to a given path. The checks run in order: block-name counts, coupler conflicts,
' cable placement and restricted parts, then Yes/No warnings about missing or duplicated
' positions. The interactive save asks about collision expansion, torch work and the file name. It
' then writes model1.eye, the collision model2.eye and the INI into TMP, zips TMP and copies the
' zip to the target. Marks are removed before model1 is serialized and reloaded afterwards,
' including on error. The function returns False on a failed check, a No answer or an exception.
Imports System.IO
Imports System.IO.Compression
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports devDept.Geometry
Imports devDept.Graphics
Imports Bridavel.WindowsApplication1
Imports VB = Microsoft.VisualBasic

Partial Public Class frmMake
    Inherits Form

#Region "TC関係"


    ''' <summary>
    ''' TC保存
    ''' </summary>

    Private Function SaveTCH(Optional filepath As String = "", Optional ColExpand As Boolean = False) As Boolean
        'カプラー使用数カウント

        Dim RobotNum As Integer

        ' VP holds the fourth underscore field of the current block's name and CP the second. Both
        ' keep their values through that block's entity loop, where they are used as array
        ' indices.
        Dim VP As Integer = 0
        Dim CP As Integer = 0
        'Coupler Used
        Dim coupula(3, 7) As Boolean
        ' coupula(slot, coupler) records which coupler index of each robot slot 0..3 has already
        ' been claimed by a tool entity.
        For Each cp_tmp In coupula
            cp_tmp = False
        Next

        '継手カウント
        Dim GoteCount(3, 6) As Integer
        Dim ShotCollPos(3) As Boolean
        ' GoteCount(slot, position) counts robot-0 blocks by slot and position 0..6.
        ' ShotCollPos(slot) records whether that slot holds a cable start or end.
        For CP = 0 To 3

            For GP As Integer = 0 To 6

                GoteCount(CP, GP) = 0

            Next
            ShotCollPos(CP) = False

        Next

        '継手カウント
        For Each Blk In Model1.Blocks

            ' Block names are read as underscore fields: field 0 is the robot number, field 1 the
            ' slot and field 3 the position. For example "0_2_x_4" gives RobotNum 0, CP 2 and VP
            ' 4, so GoteCount(2, 4) goes up by one. Only robot 0 is counted, and positions above 6
            ' are ignored.
            If Blk.Name.Contains("_") Then
                Integer.TryParse(Blk.Name.Split("_")(3), VP)
                If Integer.TryParse(Blk.Name.Split("_")(0), RobotNum) Then

                    If RobotNum = 0 Then
                        CP = Blk.Name.Split("_")(1)
                        If VP <= 6 Then
                            GoteCount(CP, VP) += 1
                        End If


                    End If

                End If
            End If

            ' Entities are walked from last to first. Each one that passes the data check below
            ' has its layer reset to Default at the end of the pass.
            For i = Blk.Entities.Count - 1 To 0 Step -1

                If Blk.Entities(i).EntityData Is Nothing Then Continue For
                Dim TmpEntdata() As String = Blk.Entities(i).EntityData.ToString.Split(",")
                ' EntityData with fewer than 30 comma-separated fields skips every later check for
                ' that entity, including the layer reset.
                If TmpEntdata.Length < 30 Then Continue For

                ' In any block not at position 6, a nested reference whose own name has position
                ' 31, 34, 35 or 36 stops the save with an error.
                If VP <> 6 Then
                    If TypeOf (Blk.Entities(i)) Is BlockReference Then
                        Dim tmpBlk As BlockReference = Blk.Entities(i)
                        If tmpBlk.BlockName.Contains("_") Then
                            Dim arra As String() = tmpBlk.BlockName.Split("_")
                            If arra(3) = 31 Or arra(3) = 34 Or arra(3) = 35 Or arra(3) = 36 Then
                                MessageBox.Show(Me, My.Resources.Resources.TC_Error_5, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return False
                            End If
                        End If
                    End If
                End If


                ' Weld torch, cut torch, grinder and laser-distance entities each claim the
                ' coupler index in field 20 for slot CP. A second tool on the same slot and
                ' coupler stops the save.
                Select Case TmpEntdata(enEnty.kind)

                    Case enKind.weldtorch, enKind.cutTorch, enKind.grinder, enKind.laserDis
                        If coupula(CP, Integer.Parse(TmpEntdata(20))) Then
                            MessageBox.Show(Me, My.Resources.Resources.TC_Error_4, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        Else
                            coupula(CP, Integer.Parse(TmpEntdata(20))) = True
                        End If

                End Select

                ' In blocks at positions 31, 34, 35 or 36, a numeric field 7 between 1 and 6 is
                ' reset to 0 and written back to the entity. Values of 0, 7 or more, and
                ' non-numeric values, are left as they are.
                Select Case VP
                    Case 31, 34, 35, 36
                        Dim IVP As Integer
                        If Integer.TryParse(TmpEntdata(7), IVP) Then
                            If IVP <> 0 Then
                                If IVP < 7 Then
                                    TmpEntdata(7) = 0
                                    Blk.Entities(i).EntityData = String.Join(",", TmpEntdata)
                                End If
                            End If
                        End If

                End Select


                ' Cable start and end entities are allowed only in position-3 blocks. They flag
                ' their slot so that the check after the loop can require a position-4 block
                ' there.
                If TmpEntdata(enEnty.kind) = enKind.CableS Or TmpEntdata(enEnty.kind) = enKind.CableE Then
                    If VP <> 3 Then
                        MessageBox.Show(Me, My.Resources.Resources.FF_Make_270, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                    ShotCollPos(CP) = True
                End If

                Blk.Entities(i).LayerName = "Default"
            Next
        Next


        For CP = 0 To 3

            ' Any slot that has a cable but no counted position-4 block stops the save.
            If ShotCollPos(CP) And GoteCount(CP, 4) = 0 Then
                MessageBox.Show(Me, My.Resources.Resources.FF_Make_269, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

        Next
        Dim InsertNoneTC As String = ""
        Dim DeleteNoneTC As String = ""
        Dim ErrorMSg As String = My.Resources.Resources.FF_Make_274
        ' Two lists are built for each slot that has at least one position-0 block. Positions 1..6
        ' counted more than once go into the insert list, and positions counted zero go into the
        ' delete list. For example, slot 1 with counts 1,2,0,1,1,1 puts position 2 under "    RB2
        ' : " in the insert list and position 3 in the delete list.
        For CP = 0 To 3

            Dim InsertComment As String = ""
            Dim DeleteComment As String = ""
            If GoteCount(CP, 0) = 0 Then
                Continue For
            End If
            For VP = 1 To 6

                If GoteCount(CP, VP) > 1 Then

                    If InsertComment = "" Then
                        InsertComment = String.Format("    RB{0} : ", CP + 1)
                    Else
                        InsertComment += ", "
                    End If
                    InsertComment += String.Format(ErrorMSg, VP)
                ElseIf GoteCount(CP, VP) = 0 Then
                    If DeleteComment = "" Then
                        DeleteComment = String.Format("    RB{0} : ", CP + 1)
                    Else
                        DeleteComment += ", "
                    End If
                    DeleteComment += String.Format(ErrorMSg, VP)
                End If

            Next
            If InsertComment <> "" Then
                InsertNoneTC += vbCrLf
                InsertNoneTC += InsertComment

            End If
            If DeleteComment <> "" Then
                DeleteNoneTC += vbCrLf
                DeleteNoneTC += DeleteComment

            End If
        Next
        Dim Tile As String = My.Resources.Resources.MsgConfirm

        ' Each non-empty list is shown in its own Yes/No warning, and answering No ends the save
        ' with False.
        If InsertNoneTC <> "" Then
            Dim CmsgA As String = My.Resources.Resources.FF_Make_271 + vbCrLf + InsertNoneTC

            Dim IMagRes As DialogResult = MessageBox.Show(Me, CmsgA, Tile,
                         MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            If IMagRes = vbNo Then
                Return False
            End If
        End If

        If DeleteNoneTC <> "" Then
            Dim CmsgA As String = My.Resources.Resources.FF_Make_272 + vbCrLf + DeleteNoneTC

            Dim IMagRes As DialogResult = MessageBox.Show(Me, CmsgA, Tile,
                         MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            If IMagRes = vbNo Then
                Return False
            End If
        End If

        ' RobotSoftlimitCheck is set only after the interactive save copies the six soft-limit
        ' flags, which tells the Catch block to restore them and re-enable the form. marksRemoved
        ' tells it whether the marks still need reloading.
        Dim RobotSoftlimitCheck As String() = Nothing
        Dim marksRemoved As Boolean = False
        Try

            ' A local copy is kept so that a No answer to the torch prompt takes effect only after
            ' the file dialog is accepted.
            Dim IsTorchWorkCheck = m_IsTorchWorkCheck
            Dim tmpFolder As String = My.Application.Info.DirectoryPath
            tmpFolder = Path.Combine(tmpFolder, "TMP")
            ' An empty path means an interactive save; with a path given, only model1.eye and
            ' the marks file are rewritten and the TMP folder is zipped again.
            If filepath = "" Then
                Dim expandSize As Double = 0
                Dim dialogRes As DialogResult = DialogResult.Cancel
                ' If the collision-expansion dialog is cancelled, nothing is saved but True is
                ' returned. The chosen size is passed to init_collision_Rapid later.
                If ColExpand Then
                    dialogRes = frmCollisionExpand.Instance.ShowDialog
                    If dialogRes = DialogResult.Cancel Then
                        Return True
                    End If
                    expandSize = Convert.ToDouble(frmCollisionExpand.Instance.numExpandSize.Value)
                End If


                ' Yes keeps torch work on and No turns it off for this save. Cancel returns True
                ' without saving.
                If IsTorchWorkCheck Then
                    Dim Tile1 As String = My.Resources.Resources.MsgConfirm
                    Dim CmsgA As String = My.Resources.Resources.TorchWorkSaveMessage

                    Dim Res As MsgBoxResult = MessageBox.Show(CmsgA, Tile1,
                         MessageBoxButtons.YesNoCancel)
                    If Res = MsgBoxResult.Cancel Then
                        Return True
                    Else
                        If Res = MsgBoxResult.No Then
                            IsTorchWorkCheck = False
                        End If
                    End If

                End If


                Dim SaveDila As New SaveFileDialog
                ' The dialog starts from the file name and folder of the path shown in
                ' frmControl's combo box. It falls back to the desktop when that path is blank or
                ' its folder does not exist.
                Dim currentPath As String = frmControl.Instance.ComboBox1.Text
                'Initialize

                If String.IsNullOrWhiteSpace(currentPath) Then

                    SaveDila.FileName = "default.TCH"
                    SaveDila.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)

                Else
                    SaveDila.FileName = Path.GetFileName(currentPath)
                    Dim directoryPath As String = Path.GetDirectoryName(currentPath)

                    If Not String.IsNullOrWhiteSpace(directoryPath) AndAlso IO.Directory.Exists(directoryPath) Then
                        SaveDila.InitialDirectory = directoryPath
                    Else
                        SaveDila.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
                    End If

                End If

                SaveDila.Filter = "BRIDAVEL (*.TCH)|*.TCH"
                SaveDila.RestoreDirectory = True
                Dim tmpCamera1 As Camera = Model1.ActiveViewport.Camera.Clone()
                If SaveDila.ShowDialog() = DialogResult.OK Then

                    ' If torch work was on and the user declined it, the robot block's kind field
                    ' is set back to rootRB. This happens only when the block's data has more than
                    ' three fields.
                    If m_IsTorchWorkCheck And
                        Not IsTorchWorkCheck Then

                        Dim RobotBlk As BlockReference = FindBlock(m_RobotBlockName, Model1)
                        If RobotBlk IsNot Nothing Then
                            Dim tmp As String() = RobotBlk.EntityData.split(",")
                            If tmp.Length > 3 Then
                                tmp(enEnty.kind) = enKind.rootRB
                                RobotBlk.EntityData = String.Join(",", tmp)

                            End If

                        End If
                    End If
                    m_IsTorchWorkCheck = IsTorchWorkCheck
                    ' The six soft-limit flags are copied first, then all set to "False" while
                    ' torch work is on. They are restored after a successful save and in the Catch
                    ' block.
                    RobotSoftlimitCheck = New String(5) {}
                    Dim i2 As Integer = 0
                    While i2 <= 5
                        RobotSoftlimitCheck(i2) = g_RegData.SoftlimitCheck(CShort(i2))
                        i2 += 1
                    End While
                    Dim i3 As Integer
                    If m_IsTorchWorkCheck Then
                        i3 = 0
                        While i3 <= 5
                            g_RegData.SoftlimitCheck(CShort(i3)) = "False"
                            i3 += 1
                        End While
                    End If
                    ' The form is disabled and the progress window shown. DoEvents lets that
                    ' window paint before the long writes start.
                    frmProgress.Instance.Show()
                    RefreshProgressBar("Saving....", 0)
                    Enabled = False
                    Application.DoEvents()
                    Model1.Entities.Regen()
                    setVersion()

                    ' Marks are stored into the blocks and removed so that they are not serialized
                    ' into model1.eye, then reloaded right after the write. marksRemoved covers
                    ' the window in between in case the write throws.
                    UserUtility.MarkSave(Model1.Blocks)
                    MarkAllRemove()
                    marksRemoved = True
                    Dim i3_1 As Integer = 0
                    ' Every viewport's camera is reset before the document is written.
                    Do While i3_1 <= Model1.Viewports.Count - 1
                        UserUtility.iniCamPosition(Model1.Viewports(i3_1))
                        i3_1 += 1

                    Loop

                    Dim Model1Trans As WriteFile = New WriteFile(New WriteFileParams(Model1.Document, devDept.Serialization.contentType.GeometryAndTessellation),
                                                                tmpFolder + "\model1.eye", Nothing)
                    Model1.DoWork(Model1Trans)
                    marksRemoved = False
                    MarkLoad()
                    RefreshProgressBar("Saving....", 10)
                    RefreshProgressBar("Saving....", 50)

                    ' dialogRes is OK only when the expansion dialog was confirmed. Every other
                    ' path builds the collision model with zero expansion.
                    If dialogRes = DialogResult.OK Then
                        init_collision_Rapid(expandSize)
                    Else
                        init_collision_Rapid(0)
                    End If

                    ' Model2 is made visible while it regenerates and is written to model2.eye,
                    ' then hidden again.
                    Model2.Visible = True
                    Model2.Entities.Regen()

                    Dim Model2Trans As WriteFile = New WriteFile(New WriteFileParams(Model2.Document, devDept.Serialization.contentType.GeometryAndTessellation),
                                                                tmpFolder + "\model2.eye", Nothing)

                    Model2.DoWork(Model2Trans)
                    Model2.Visible = False
                    RefreshProgressBar("Saving....", 80)

                    'INI
                    Dim tmpIniFile = tmpFolder + "\model1.INI"
                    ' The INI is built from defbridavel.ini only when it is missing or torch work
                    ' is on.
                    If Not IO.File.Exists(tmpIniFile) Or
                        m_IsTorchWorkCheck Then
                        ' The defaults file is loaded into g_RegData and written out as TMP's
                        ' model1.INI.
                        g_RegData.ReadAllReg(My.Application.Info.DirectoryPath + "\defbridavel.ini")
                        g_RegData.WriteRobotReg(tmpIniFile)
                    End If

                    'tmp2フォルダ使用
                    Dim saveFile As String = SaveDila.FileName


                    ' The archive is first built in TMP2 under the chosen file name, replacing any
                    ' older copy, and only then copied over the target. A failed zip therefore
                    ' leaves the existing target untouched.
                    Dim tmpFilePath = My.Application.Info.DirectoryPath + "\TMP2"

                    If Not IO.Directory.Exists(tmpFilePath) Then
                        IO.Directory.CreateDirectory(tmpFilePath)
                    End If

                    tmpFilePath = tmpFilePath + "\" + IO.Path.GetFileName(saveFile)

                    If clsCommFunc.FileExist(tmpFilePath) Then
                        IO.File.Delete(tmpFilePath)
                    End If

                    ' With includeBaseDirectory True, the TMP folder itself becomes the archive's
                    ' top-level entry. Entry names are encoded as Shift_JIS.
                    ZipFile.CreateFromDirectory(tmpFolder,
                               tmpFilePath,
                               CompressionLevel.Optimal,
                               True, System.Text.Encoding.GetEncoding("Shift_JIS"))

                    IO.File.Copy(tmpFilePath, saveFile, True)

                    Model1.Invalidate()

                    TreeViewRefresh()
                    Me.Enabled = True
                    RefreshProgressBar("Saving....", 100)
                    frmProgress.Instance.Visible = False
                    ' The window title takes the saved path, and the form is marked as no longer
                    ' being edited.
                    Instance.Text = SaveDila.FileName
                    Instance.UnderEdit = False
                    Dim ji As Integer = 0
                    Do While ji <= 5
                        g_RegData.SoftlimitCheck(CShort(ji)) = RobotSoftlimitCheck(ji)
                        ji += 1
                    Loop

                End If

            Else

                ' When a path is given, only the model1 mark-save, write and reload cycle runs.
                ' There is no dialog, soft-limit change, model2 write or INI step, and the target
                ' is deleted before TMP is zipped directly into it.
                Model1.Entities.Regen()
                UserUtility.MarkSave(Model1.Blocks)
                MarkAllRemove()
                marksRemoved = True

                Dim ModelTrans As WriteFile = New WriteFile(New WriteFileParams(Model1.Document, devDept.Serialization.contentType.GeometryAndTessellation),
                                                            tmpFolder + "\model1.eye", Nothing)
                Model1.DoWork(ModelTrans)
                marksRemoved = False
                MarkLoad()
                TreeViewRefresh()
                IO.File.Delete(filepath)
                ZipFile.CreateFromDirectory(tmpFolder,
                           filepath,
                           CompressionLevel.Optimal,
                           True, System.Text.Encoding.GetEncoding("Shift_JIS"))


            End If
        Catch ex As Exception
            ' Any exception is logged to the console without a message box. The flags, form state
            ' and marks are then restored as needed, and the function returns False.
            Console.WriteLine(ex.StackTrace)
            If RobotSoftlimitCheck IsNot Nothing Then
                Me.Enabled = True
                frmProgress.Instance.Visible = False
                Dim ji As Integer = 0
                Do While ji <= 5
                    g_RegData.SoftlimitCheck(CShort(ji)) = RobotSoftlimitCheck(ji)
                    ji += 1
                Loop
            End If
            If marksRemoved Then
                MarkLoad()
            End If
            Return False
        End Try
        Return True
    End Function


#End Region

End Class
