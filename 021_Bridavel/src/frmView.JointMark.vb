' Places, locates and removes 3D marks on the assembly shown in Model1, and maps keyboard
' shortcuts to view, robot and mark commands. JointMarkCreate builds a cylinder or arrow at a
' picked surface point, converts it into the local frame of the innermost block reference under
' the cursor, adds it to that block and records it in m_JointMark(type). JointMarkPosiGet later
' maps the stored local point and vector back to world coordinates from the model's current block
' references. MarkDelete removes Joint entities and keeps m_markList and m_currentMark in step,
' setting g_ModelPath.bMark whenever it removes one. Model1_KeyDown dispatches keys, with
' Backspace routed to MarkDelete.
Option Explicit On

Imports System.Text
Imports pGeom = devDept.Geometry
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Graphics
Imports System.Drawing.Imaging

Partial Public Class frmView
    Inherits System.Windows.Forms.Form

    'ここからマーク------------------------------------------

    Private Function JointMarkCreate(type As Integer, dp As Point, hosenVec As Vector3D, nearPoint As Point3D, Optional onRobot As Boolean = False) As Boolean

        Dim GROUND_CON_R As Double = 1.5 '基点円柱
        '干渉用矢印パラメータ
        Dim hosen1_Length As Double = 20
        Dim hosen2_R As Double = 3.0
        Dim hosen2_Takasa As Double = 6.0
        Dim hosen_Axis As Integer = 25
        Dim hosenStyle As Mesh.natureType = Mesh.natureType.NormalSmooth

        ' Mesh.CreateArrow takes shaft radius, shaft length, head radius, head length and slice
        ' count, so this arrow is 20 + 6 = 26 units long. It is built on every call, but only
        ' types 2 to 5 use it; byEntity colouring lets the per-type colours set below show.
        Dim arrowMark As Mesh = Mesh.CreateArrow(GROUND_CON_R, hosen1_Length, hosen2_R, hosen2_Takasa, hosen_Axis, hosenStyle)
        arrowMark.ColorMethod = colorMethodType.byEntity

        'メニュー選択が消えるので項目を探す
        Dim itemUnderMouse As SelectedItem 'GetItemUnderMouseCursor要素

        Dim hosenTrans As Transformation
        Dim ParentsTrans As Transformation
        Dim hosenEntity As Entities.Entity
        Dim GuideData() As String
        Dim hosenParents As Stack(Of BlockReference)
        Dim ParentsbBlockRef As BlockReference

        ' Set to 1 for the picks below, whose results are read through itemUnderMouse.Parents. It
        ' is set back to 0 before the final returns, but the early arrow-toggle return leaves it
        ' at 1.
        Model1.AssemblySelectionMode = 1

        'すでにある場合削除
        If m_JointMark(type).Exist Then
            ' One mark per type is kept, so an existing one is deleted before a new one is placed.
            ' Type 2 differs: clicking an entity whose data marks it as an arrow calls
            ' ToggleArrowMark and returns instead of re-placing, and clicking any other entity
            ' deletes the old arrow. When nothing is under the cursor, the old arrow is not
            ' deleted here.
            Select Case type
                Case 0, 1, 3, 4, 5
                    JointMarkDelete(type)

                Case 2
                    ' 干渉チェックが必要　同じもの以外は削除
                    itemUnderMouse = Model1.GetItemUnderMouseCursor(dp) '要素
                    If itemUnderMouse IsNot Nothing Then
                        hosenEntity = TryCast(itemUnderMouse.Item, Entities.Entity) 'Entity存在チェック
                        If hosenEntity IsNot Nothing Then
                            ' EntityData is read as comma-separated text, and field 3 is compared
                            ' numerically with enKind.Arrow. This is the same layout that the
                            ' placement below writes from iniEntitydata.
                            GuideData = hosenEntity.EntityData.ToString().Split(",") 'entityData
                            If CDbl(GuideData(3)) = enKind.Arrow Then
                                ToggleArrowMark()
                                Return True ' 返り値として真を返す
                            Else
                                '通常マークの場合指定されたitemUnderMouseを削除する
                                JointMarkDelete(type)
                            End If
                        End If
                    End If
            End Select
        End If

        ' With onRobot, the mark is handed to ArrowMarkOnRobot in mode 0 and no entity is built
        ' here. This path then falls through to the final Return False.
        If onRobot Then
            m_JointMark(type).OnRobot = True
            m_ArrowMode = 0 'Fixed
            ArrowMarkOnRobot(m_ArrowMode)
        Else
            itemUnderMouse = Model1.GetItemUnderMouseCursor(dp) '要素
            If itemUnderMouse IsNot Nothing Then
                ' A pick with no parent chain ends in False, because the mark must be added to the
                ' Blocks entry of the top parent block reference.
                If itemUnderMouse.Parents.Count <> 0 Then
                    hosenEntity = Nothing
                    ' p is a separate point that is moved into block-local coordinates below.
                    ' nearPoint stays in world coordinates for building the entity.
                    Dim p As New Point3D(nearPoint.X, nearPoint.Y, nearPoint.Z)
                    Select Case type
                        Case 0, 1
                            Dim r As Double
                            Dim d As Double
                            ' Types 0 and 1 build a cylinder of height 1 whose radius is half the
                            ' configured JointMarkDiameter, but at least 1. For example, "8" gives
                            ' radius 4, and "1.5" gives 0.75, which is raised to 1. Unparsable
                            ' text resets the selection mode and returns False.
                            If Double.TryParse(g_RegData.JointMarkDiameter, r) = False Then
                                Model1.AssemblySelectionMode = 0
                                Return False
                            End If
                            d = r / 2
                            If d < 1 Then
                                d = 1
                            End If
                            Dim hosenbrep = Brep.CreateCylinder(d, 1.0, 0)
                            hosenbrep.Color = clsCommFunc.StrColor(g_RegData.JointMarkColor(type))
                            hosenbrep.ColorMethod = colorMethodType.byEntity
                            ' The rotations turn the cylinder's axis from Z onto hosenVec. Tilting
                            ' about Y by minus the vector's elevation and then by 90° lays the
                            ' axis in the XZ plane at that elevation, and turning about Z by the
                            ' vector's angle in XY sets its heading. Only then is it moved to the
                            ' picked point.
                            hosenbrep.Rotate(-hosenVec.AngleFromXY, Vector3D.AxisY) 'y軸に傾ける
                            hosenbrep.Rotate(Utility.DegToRad(90.0), Vector3D.AxisY) 'y軸回転を矢印と整合(y軸)
                            hosenbrep.Rotate(hosenVec.AngleInXY, Vector3D.AxisZ) 'z軸回転(ｙ軸)
                            hosenbrep.Translate(nearPoint.X, nearPoint.Y, nearPoint.Z)
                            hosenEntity = hosenbrep.Clone
                        Case 2
                            ' The shift by the arrow's full length implies it lies along +X from
                            ' the origin. The 180° turn and the 26-unit shift therefore put its
                            ' tip at the origin, pointing toward −X. Rotating +X onto hosenVec
                            ' then leaves the tail along hosenVec and the tip at the picked point.
                            arrowMark.Color = Color.Yellow
                            arrowMark.Rotate(Utility.DegToRad(180), New Vector3D(0, 0, 1), New Point3D(0, 0, 0))
                            arrowMark.Translate(hosen1_Length + hosen2_Takasa, 0, 0)
                            Dim rot As New Transformation(1.0)
                            rot.Rotation(New Vector3D(1, 0, 0), hosenVec, New Point3D(0, 0, 0))
                            arrowMark.TransformBy(rot)
                            arrowMark.Translate(nearPoint.X, nearPoint.Y, nearPoint.Z)
                            hosenEntity = arrowMark.Clone
                        Case 3
                            ' Types 3 to 5 are red, green and blue arrows along X, along Y (X
                            ' turned 90° about Z) and along Z (X turned −90° about Y). They stay
                            ' at the origin here and are moved to the local point later without
                            ' the inverse block rotation, so they line up with the block's local
                            ' axes.
                            arrowMark.Color = Color.Red
                            arrowMark.Rotate(Utility.DegToRad(0.0), New Vector3D(0, 0, 1), New Point3D(0, 0, 0))
                            hosenEntity = arrowMark.Clone
                        Case 4
                            arrowMark.Color = Color.Green
                            arrowMark.Rotate(Utility.DegToRad(90.0), New Vector3D(0, 0, 1), New Point3D(0, 0, 0))
                            hosenEntity = arrowMark.Clone
                        Case 5
                            arrowMark.Color = Color.Blue
                            arrowMark.Rotate(Utility.DegToRad(-90.0), New Vector3D(0, 1, 0), New Point3D(0, 0, 0))
                            hosenEntity = arrowMark.Clone
                    End Select

                    GuideData = Nothing
                    ' Each type's EntityData comes from the matching iniEntitydata entry.
                    ' Splitting and re-joining on commas gives back the same text, so the field
                    ' layout read during the type 2 check is kept.
                    Select Case type
                        Case 0
                            GuideData = iniEntitydata(enKind.Hiraita).ToString().Split(",")
                            hosenEntity.EntityData = String.Join(",", GuideData)
                        Case 1
                            GuideData = iniEntitydata(enKind.Tateita).ToString().Split(",")
                            hosenEntity.EntityData = String.Join(",", GuideData)
                        Case 2
                            GuideData = iniEntitydata(enKind.Arrow).ToString().Split(",")
                            hosenEntity.EntityData = String.Join(",", GuideData)
                        Case 3
                            GuideData = iniEntitydata(enKind.ArrowX).ToString().Split(",")
                            hosenEntity.EntityData = String.Join(",", GuideData)
                        Case 4
                            GuideData = iniEntitydata(enKind.ArrowY).ToString().Split(",")
                            hosenEntity.EntityData = String.Join(",", GuideData)
                        Case 5
                            GuideData = iniEntitydata(enKind.ArrowZ).ToString().Split(",")
                            hosenEntity.EntityData = String.Join(",", GuideData)
                    End Select

                    ' Parents enumerates from the top of the stack, the same element Peek returns
                    ' below. Each BlockReference transformation is multiplied on the left, so
                    ' references A (top) then B give B·A, which maps the top block's local
                    ' coordinates to world coordinates.
                    hosenParents = itemUnderMouse.Parents
                    hosenTrans = New Identity()
                    For Each hosenPrt As Entities.Entity In itemUnderMouse.Parents
                        If TypeOf hosenPrt Is BlockReference Then
                            Dim prtBlockRef As BlockReference = DirectCast(hosenPrt, BlockReference)
                            ParentsTrans = prtBlockRef.Transformation * hosenTrans
                            hosenTrans = ParentsTrans
                        End If
                    Next
                    ' The inverse takes world coordinates into the top block's local frame, where
                    ' the new entity is stored. Types 0 to 2 move the point, the entity and the
                    ' vector into that frame.
                    Dim invtrans As Transformation = hosenTrans.Clone
                    invtrans.Invert()
                    Select Case type
                        Case 0, 1
                            p.TransformBy(invtrans)
                            hosenEntity.TransformBy(invtrans)
                            hosenVec.TransformBy(invtrans)
                        Case 2
                            p.TransformBy(invtrans)
                            hosenEntity.TransformBy(invtrans)
                            hosenVec.TransformBy(invtrans)
                            ' The stored type 2 vector is negated, so it points from tail to tip,
                            ' opposite to the hosenVec passed in.
                            hosenVec.Negate()
                        Case 3, 4, 5
                            p.TransformBy(invtrans)
                            ' p.AsVector is the local point, so this moves the origin-built axis
                            ' arrow onto the mark position.
                            hosenEntity.Translate(p.AsVector) '原点に持ってくる
                            hosenVec.TransformBy(invtrans)
                    End Select

                    ' fullTrans keeps the local-to-world transform from the moment of placement.
                    ' posi and vec are local, and JointMarkPosiGet recomputes the transform from
                    ' the model rather than using this one.
                    m_JointMark(type).fullTrans = hosenTrans

                    m_JointMark(type).Entity = hosenEntity
                    m_JointMark(type).posi = p
                    m_JointMark(type).vec = hosenVec.Clone
                    m_JointMark(type).Exist = True
                    m_JointMark(type).OnRobot = False
                    ' The entity is added to the definition of the top parent block, so references
                    ' to that block draw it and it moves with their transformation.
                    ParentsbBlockRef = hosenParents.Peek
                    Model1.Blocks.Item(ParentsbBlockRef.BlockName).Entities.Add(hosenEntity)
                    Model1.AssemblySelectionMode = 0
                    Return True
                End If
            End If
        End If

        Model1.AssemblySelectionMode = 0
        Return False

    End Function

    ''' <summary>
    ''' Returns False and leaves rtnPosi and rtnVec untouched when no mark of this type exists.
    ''' Otherwise both must already be objects, because only their components are written.
    ''' </summary>
    Public Function JointMarkPosiGet(type As Integer, ByRef rtnPosi As Point3D, ByRef rtnVec As Vector3D) As Boolean

        If m_JointMark(type).Exist Then
            ' GetParents yields block names. For each name, every BlockReference with that
            ' BlockName in any block's entities is left-multiplied into trans, so the first name's
            ' reference acts on the point first. Because current transformations are read, the
            ' result follows later changes to those references.
            m_Parents = GetParents(m_JointMark(type).Entity)
            Dim trans As New Transformation(1.0)
            For Each prt As String In m_Parents
                For Each bl As Block In Model1.Blocks
                    For Each ent As Entities.Entity In bl.Entities
                        If TypeOf ent Is BlockReference Then
                            Dim blkref As BlockReference = DirectCast(ent, BlockReference)
                            If blkref.BlockName = prt Then
                                trans = blkref.Transformation * trans
                            End If

                        End If
                    Next
                Next
            Next
            ' The point is multiplied as a homogeneous column with w = 1 so the translation
            ' applies. For example, local (10, 0, 0) under a pure shift of (0, 0, 500) comes back
            ' as (10, 0, 500).
            Dim basePosi(3) As Double
            basePosi(0) = m_JointMark(type).posi.X
            basePosi(1) = m_JointMark(type).posi.Y
            basePosi(2) = m_JointMark(type).posi.Z
            basePosi(3) = 1   '点の位置ベクトル

            Dim RtnbasePosi() As Double
            RtnbasePosi = Matrix.Multiply4x(trans.Matrix, basePosi)
            rtnPosi.X = RtnbasePosi(0)
            rtnPosi.Y = RtnbasePosi(1)
            rtnPosi.Z = RtnbasePosi(2)

            ' The vector is copied component by component, then transformed by the same matrix as
            ' the point.
            rtnVec.X = m_JointMark(type).vec.X
            rtnVec.Y = m_JointMark(type).vec.Y
            rtnVec.Z = m_JointMark(type).vec.Z

            rtnVec.TransformBy(trans)

            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Mode 0 deletes the Joint under the mouse, mode 1 every Joint at m_currentMark's position,
    ''' mode 2 the newest mark in m_markList, and mode 99 all Joints in blocks. Any other mode only
    ''' regenerates and refreshes. The sub does nothing unless the Marking setting is the text
    ''' "True".
    ''' </summary>
    Private Sub MarkDelete(mode As Integer)

        If g_RegData.Marking <> "True" Then Exit Sub

        Dim mp As System.Drawing.Point
        Dim itemUnderMouse As SelectedItem
        Dim guideEntity As Entities.Entity
        Dim blEntity As Block
        Dim parentData As Stack(Of BlockReference)
        Dim justparent As BlockReference

        Select Case mode
            Case 0 ' マウスポインタ位置のマーク
                Model1.AssemblySelectionMode = 1
                Model1.SelectionFilterMode = selectionFilterType.Entity

                ' MousePosition is in screen coordinates, so it is converted to Model1 client
                ' coordinates before picking.
                mp = Model1.PointToClient(MousePosition)
                itemUnderMouse = Model1.GetItemUnderMouseCursor(mp)
                blEntity = Nothing

                If itemUnderMouse IsNot Nothing Then
                    parentData = itemUnderMouse.Parents
                    ' The block to edit is found by matching the top parent's BlockName with
                    ' Block.Name. Without a match, blEntity stays Nothing and the entity is
                    ' removed from Model1.Entities instead.
                    If parentData IsNot Nothing And parentData.Count <> 0 Then
                        justparent = parentData.Peek
                        For Each bl As Block In Model1.Blocks
                            If bl.Name = justparent.BlockName Then
                                blEntity = bl
                                Exit For
                            End If
                        Next

                    End If
                End If

                If itemUnderMouse IsNot Nothing Then
                    guideEntity = itemUnderMouse.Item
                    ' m_currentMark is cleared whenever it is the picked entity, even when that
                    ' entity is not a Joint and stays in place.
                    If guideEntity.Equals(m_currentMark) Then
                        m_currentMark = Nothing
                    End If

                    If blEntity IsNot Nothing Then
                        ' Only Joint entities are deleted. Each removal also drops the entity from
                        ' m_markList and sets g_ModelPath.bMark.
                        If TypeOf guideEntity Is Joint Then
                            blEntity.Entities.Remove(guideEntity)
                            m_markList.Remove(guideEntity)
                            g_ModelPath.bMark = True
                        End If
                    Else

                        If TypeOf guideEntity Is Joint Then
                            Model1.Entities.Remove(guideEntity)
                            m_markList.Remove(guideEntity)
                            g_ModelPath.bMark = True
                        End If

                    End If
                End If

            Case 1 ' m_currentMark位置のマークを消す
                ' X, Y and Z must match exactly, and every Joint in any block at those coordinates
                ' is removed. Matches are collected first and removed afterwards, because removing
                ' inside the For Each would alter the collection being enumerated.
                If m_currentMark IsNot Nothing Then
                    Dim blList As New List(Of Block)
                    Dim joList As New List(Of Entities.Entity)
                    For Each bl As Block In Model1.Blocks
                        For Each jo As Entities.Entity In bl.Entities
                            If TypeOf jo Is Joint Then
                                If m_currentMark.Position.X = DirectCast(jo, Joint).Position.X And m_currentMark.Position.Y = DirectCast(jo, Joint).Position.Y And m_currentMark.Position.Z = DirectCast(jo, Joint).Position.Z Then
                                    blList.Add(bl)
                                    joList.Add(jo)
                                End If
                            End If
                        Next
                    Next
                    For dl As Integer = 0 To joList.Count - 1
                        blList(dl).Entities.Remove(joList(dl))
                        m_markList.Remove(joList(dl))
                        g_ModelPath.bMark = True
                    Next
                    m_currentMark = Nothing
                End If

            Case 2 ' 直前のマーク削除
                If m_currentMark IsNot Nothing Then
                    ' When the current mark is also the newest entry of m_markList, mode 1 does
                    ' the removal and the redraw, and this call ends at once.
                    If m_currentMark.Equals(m_markList.Item(m_markList.Count - 1)) Then
                        MarkDelete(1)
                        Exit Sub
                    End If
                End If

                If m_markList IsNot Nothing Then
                    If m_markList.Count <> 0 Then
                        ' Blocks and entities are scanned from the end. Exit Select leaves both
                        ' loops at the first Joint equal to the newest m_markList entry, so only
                        ' that one is removed.
                        For bl As Integer = Model1.Blocks.Count - 1 To 0 Step -1
                            For en As Integer = Model1.Blocks(bl).Entities.Count - 1 To 0 Step -1
                                If TypeOf Model1.Blocks(bl).Entities(en) Is Joint Then
                                    If Model1.Blocks(bl).Entities(en).Equals(m_markList.Item(m_markList.Count - 1)) Then
                                        Model1.Blocks(bl).Entities.Remove(m_markList.Item(m_markList.Count - 1))
                                        m_markList.Remove(m_markList.Item(m_markList.Count - 1))
                                        g_ModelPath.bMark = True
                                        Exit Select
                                    End If
                                End If
                            Next
                        Next
                    End If
                End If


            Case 99 'すべて削除
                ' Descending indices let RemoveAt delete in place without skipping the entity that
                ' moves into a freed slot.
                For bl As Integer = Model1.Blocks.Count - 1 To 0 Step -1
                    For en As Integer = Model1.Blocks(bl).Entities.Count - 1 To 0 Step -1
                        If TypeOf Model1.Blocks(bl).Entities(en) Is Joint Then
                            Model1.Blocks(bl).Entities.RemoveAt(en)
                        End If
                    Next
                Next
                m_currentMark = Nothing
                m_markList.Clear()
                g_ModelPath.bMark = True

        End Select

        ' The selection-mode reset, Regen and Refresh run for every mode that reaches here, so
        ' removals show at once.
        Model1.AssemblySelectionMode = 0
        Model1.Entities.Regen()
        Model1.Refresh()

    End Sub


    ''' <summary>
    ''' Keys are tested one after another in a single pass. A modifier held with E, W, F4, F7, F8 or
    ''' F9 exits the whole handler. Backspace uses Control to choose between deleting all marks and
    ''' deleting the newest, and the remaining keys ignore modifiers.
    ''' </summary>
    Private Sub Model1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Model1.KeyDown

        Dim Result As Integer

        ' E and W only set flags that other code reads, and only when RemoteMode is the text
        ' "False".
        If g_RegData.RemoteMode = "False" Then
            If e.KeyCode = Keys.E Then
                If e.Alt Or e.Control Or e.Shift Then Exit Sub
                m_bEdge = True
            End If
            If e.KeyCode = Keys.W Then
                If e.Alt Or e.Control Or e.Shift Then Exit Sub
                m_bArrowXYZ = True

            End If
        End If

        If e.KeyCode = Keys.F4 Then
            If e.Alt Or e.Control Or e.Shift Then Exit Sub
            If m_Comm Then
                StartStopComm(False)
            Else
                StartStopComm(True)
            End If
        End If

        If e.KeyCode = Keys.F7 Then
            If e.Alt Or e.Control Or e.Shift Then Exit Sub
            ' While the settings form is open, the toggle goes through that form. Otherwise the
            ' Perspective setting is flipped as text and applied to this view and to frmMake.
            If frmSetting.Instance.Visible Then
                frmSetting.Instance.TogglePerspective()
            Else
                If g_RegData.Perspective = "True" Then
                    g_RegData.Perspective = "False"
                Else
                    g_RegData.Perspective = "True"
                End If
                SetPerspective()
                frmMake.Instance.SetPerspective()
            End If
        End If

        If e.KeyCode = Keys.F8 Then
            If e.Alt Or e.Control Or e.Shift Then Exit Sub
            SetDispType()
        End If

        If e.KeyCode = Keys.F9 Then
            If e.Alt Or e.Control Or e.Shift Then Exit Sub
            ' SetModelAlpha gets the flag's value before it is inverted, so successive presses
            ' alternate the argument.
            SetModelAlpha(m_keyF9)
            m_keyF9 = Not m_keyF9

        End If

        If e.KeyCode = Keys.F11 Then
        End If

        If e.KeyCode = Keys.F12 Then

            Dim headAngle As Double 'x
            Dim pitchAngle As Double 'y
            Dim rollAngle As Double 'z
            Dim upZeroVector As New Vector3D(0, 0, 0) '栞

            Dim rtnQtn As Quaternion

            ' ToEulerAngles fills roll, pitch and heading in that argument order. The Quaternion
            ' below is rebuilt with the same order, so each snapped angle returns to its own slot.
            Model1.ActiveViewport.Camera.Rotation.ToEulerAngles(rollAngle, pitchAngle, headAngle)

            ' (2π)/(2·2) is π/2, so each angle becomes Truncate(a/(π/2) ± 1)·π/2, moving it away
            ' from zero to a multiple of 90°. For example, 0.3 rad gives Truncate(1.19) = 1, i.e.
            ' π/2; −0.3 gives −π/2; and 1.7 gives Truncate(2.08) = 2, i.e. π. Exactly 0 takes the
            ' Else branch and becomes −π/2.
            If headAngle > 0 Then
                headAngle = Math.Truncate((headAngle + (2 * Math.PI) / (2 * 2)) / (2 * Math.PI / (2 * 2))) * Math.PI / 2
            Else
                headAngle = Math.Truncate((headAngle - (2 * Math.PI) / (2 * 2)) / (2 * Math.PI / (2 * 2))) * Math.PI / 2
            End If

            If pitchAngle > 0 Then
                pitchAngle = Math.Truncate((pitchAngle + (2 * Math.PI) / (2 * 2)) / (2 * Math.PI / (2 * 2))) * Math.PI / 2
            Else
                pitchAngle = Math.Truncate((pitchAngle - (2 * Math.PI) / (2 * 2)) / (2 * Math.PI / (2 * 2))) * Math.PI / 2
            End If

            If rollAngle > 0 Then
                rollAngle = Math.Truncate((rollAngle + (2 * Math.PI) / (2 * 2)) / (2 * Math.PI / (2 * 2))) * Math.PI / 2
            Else
                rollAngle = Math.Truncate((rollAngle - (2 * Math.PI) / (2 * 2)) / (2 * Math.PI / (2 * 2))) * Math.PI / 2
            End If

            rtnQtn = New Quaternion(rollAngle, pitchAngle, headAngle)
            Model1.ActiveViewport.Camera.Rotation = rtnQtn

        End If

        ' These keys work locally, or in remote mode only while g_RemoteSubMode is NoCommunicate.
        If g_RegData.RemoteMode = "False" OrElse ((g_RegData.RemoteMode = "True") AndAlso g_RemoteSubMode = enRemoteSubMode.NoCommunicate) Then
            Dim ax As Integer

            If e.KeyCode = Keys.X Then
                ObjectManipulatorFlg.Checked = Not ObjectManipulatorFlg.Checked
                Createwire(g_CommRobot) ' 2017/11/09
            End If

            If e.KeyCode = Keys.R Then
                If ObjectManipulatorFlg.Checked = False Then
                    ObjectManipulatorFlg.Checked = True
                End If
                ' R turns the manipulator on if needed, then steps m_OMPMode from 0 up to 5. From
                ' 5 it wraps to 0 and turns the manipulator off. A value outside 0 to 5 is left
                ' unchanged.
                Select Case m_OMPMode
                    Case 0
                        m_OMPMode += 1
                    Case 1
                        m_OMPMode += 1
                    Case 2
                        m_OMPMode += 1
                    Case 3
                        m_OMPMode += 1
                    Case 4
                        m_OMPMode += 1
                    Case 5
                        m_OMPMode = 0
                        ObjectManipulatorFlg.Checked = False
                End Select
                Createwire(g_CommRobot) ' 2017/11/09
            End If

            If e.KeyCode = Keys.Home Then '原点復帰 
                ax = 0
                ' Plain Home also zeroes axes 6 to 8 of the four robot rows, axes 0 to 5 of the
                ' four positioner rows and all 15 device axes. Ctrl+Home only restores the basic
                ' posture. In both cases the scene is animated, the axes are sent through frmInfo
                ' and the view is zoomed to fit.
                If Not e.Control Then
                    robotBasicPosture() 'fullrobot.basicAxisPosition 0度から始まっていない場合があるための対応
                    Dim k As Integer = 0
                    For k = 0 To 3
                        For ax = 6 To 8
                            g_RobotPosition(k, ax) = 0 '0分岐
                        Next
                        For ax = 0 To 5
                            g_PositionerPosition(k, ax) = 0
                        Next
                    Next
                    For ax = 0 To 14
                        g_DevicePosition(ax) = 0
                    Next
                Else
                    robotBasicPosture()
                End If
                animationExe(True, True, False)
                frmInfo.Instance.sendAxis()

                Model1.ZoomFit()

            End If

        End If

        If e.KeyCode = Keys.Insert Then
            wirefocus.Checked = Not wirefocus.Checked
        End If

        If e.KeyCode = Keys.Back Then
            If e.Control Then
                ' Ctrl+Backspace asks for confirmation before removing every mark. Plain Backspace
                ' removes the newest mark and then runs MarkSetColor, which the delete-all path
                ' does not call.
                Result = MsgBox(My.Resources.ResourceManager.GetString("str8800"), vbYesNo + vbQuestion, "") '全てのマークを削除しますか？
                If Result = vbYes Then
                    MarkDelete(99)
                End If
            Else
                'BACKSPACE 直前のマークのみ削除
                MarkDelete(2)
                MarkSetColor()
            End If
        End If

        If e.KeyCode = Keys.V Then
            m_Vertexflg = True
        End If

        If e.KeyCode = Keys.OemMinus Or e.KeyCode = Keys.Subtract Then
            Dim nearPlanes As Double
            ' Each minus press lowers the near-plane distance factor by 0.01, with a floor of
            ' 0.001. For example, 0.015 becomes 0.005, while 0.005 would give −0.005 and is set to
            ' 0.001. ZoomCamera(0) follows the change, and Label1 shows the new value.
            nearPlanes = Model1.ActiveViewport.Camera.NearPlaneDistanceFactor - 0.01

            If nearPlanes <= 0.001 Then
                Model1.ActiveViewport.Camera.NearPlaneDistanceFactor = 0.001
            Else
                Model1.ActiveViewport.Camera.NearPlaneDistanceFactor = nearPlanes
            End If
            Model1.ActiveViewport.ZoomCamera(0)
            Label1.Visible = True
            Label1.Text = Model1.ActiveViewport.Camera.NearPlaneDistanceFactor

        End If

        If e.KeyCode = Keys.Oemplus Or e.KeyCode = Keys.Add Then
            ' Plus raises the factor by 0.01 with no upper limit, and also writes the new value to
            ' the console.
            Model1.ActiveViewport.Camera.NearPlaneDistanceFactor += 0.01

            Model1.ActiveViewport.ZoomCamera(0)
            Label1.Visible = True
            Label1.Text = Model1.ActiveViewport.Camera.NearPlaneDistanceFactor
            Console.WriteLine(Model1.ActiveViewport.Camera.NearPlaneDistanceFactor)

        End If

    End Sub

End Class
