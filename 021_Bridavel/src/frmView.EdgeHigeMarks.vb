' Computes torch direction marks for a selected weld edge, converts mark positions between model
' and robot frames, loads saved marks from a file, and places evenly pitched marks between two
' existing marks. EdgeHigeAuto fixes a frame on a Line or Arc, gets a direction vc from
' EdgeHigeAutoVaSolver, writes derived angles and axes into the edge's comma-separated EntityData,
' then fills m_V1s, m_V2s and m_V3s with one vector per curve sample and adds preview lines to the
' parent block. The preview lines carry kind TempEdgeHige in field 3 and keep the edge's field 19,
' which is how EdgeIsHige finds the TempEdge they came from. The mark routines all create marks
' through MarkCreateSub with half of g_RegData.MarkDiameter and rely on m_currentMark and
' m_markList.
Imports Eyeshot_NS = devDept.Eyeshot
Imports Geometry_NS = devDept.Geometry
Imports Eyeshot_CurveEntities_NS = devDept.Eyeshot.Entities
Imports Eyeshot_SurfaceEntities_NS = devDept.Eyeshot.Entities
Imports System.IO

Partial Public Class frmView
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns without changing anything if there is no parent reference, no leaf records, or
    ''' ComputeVa fails. Otherwise it rewrites the edge's EntityData and replaces the contents of
    ''' m_V1s, m_V2s and m_V3s.
    ''' </summary>
    Private Sub EdgeHigeAuto(Ent As Eyeshot_CurveEntities_NS.Entity, parentBlock As String)
        Dim ParentRef = GetParentRefForEdgeHigeAuto(parentBlock)
        If ParentRef Is Nothing Then
            Return
        End If

        Dim i As Integer
        Dim currentTangent As New Geometry_NS.Vector3D()
        Dim SymAxis As New Geometry_NS.Vector3D()
        Dim midPoint As New Geometry_NS.Point3D()
        Dim vc As Geometry_NS.Vector3D = Nothing
        Dim sau_strVector As New Geometry_NS.Vector3D()
        Dim sau_endVector As New Geometry_NS.Vector3D()
        Dim sau_midVector As New Geometry_NS.Vector3D()
        Dim sau_AxisZ As New Geometry_NS.Vector3D()
        Dim Position As New Geometry_NS.Point3D()

        If TypeOf Ent Is Eyeshot_CurveEntities_NS.Line Then
            Dim selLine = CType(Ent, Eyeshot_CurveEntities_NS.Line)
            currentTangent = (selLine.EndPoint - selLine.StartPoint).AsVector
            currentTangent.Normalize()
            Position = selLine.StartPoint
            midPoint = selLine.MidPoint
            ' A vertical line has no horizontal part, so zeroing Z would leave a zero vector; X is
            ' used instead. Only an exact ±1 after Normalize takes this path.
            If currentTangent.X = 0 AndAlso currentTangent.Y = 0 AndAlso (currentTangent.Z = 1 Or currentTangent.Z = -1) Then
                SymAxis = New Geometry_NS.Vector3D(1, 0, 0)
            Else
                ' The tangent is projected onto XY and turned 90° about Z, giving a horizontal
                ' perpendicular. Example: tangent (0.6,0,0.8) becomes (0.6,0,0), then (0,0.6,0),
                ' then (0,1,0) after Normalize.
                SymAxis = CType(currentTangent.Clone, Geometry_NS.Vector3D)
                SymAxis.Z = 0
                Dim rot90 As New Geometry_NS.Transformation()
                rot90.Rotation(Geometry_NS.Utility.DegToRad(90), Geometry_NS.Vector3D.AxisZ, Geometry_NS.Point3D.Origin)
                SymAxis.TransformBy(rot90)
                SymAxis.Normalize()
            End If
        ElseIf TypeOf Ent Is Eyeshot_CurveEntities_NS.Arc Then
            Dim selArc = CType(Ent, Eyeshot_CurveEntities_NS.Arc)
            ' Unit radials from the centre to the start, end and middle of the arc.
            sau_strVector = (selArc.StartPoint - selArc.Center).AsVector
            sau_endVector = (selArc.EndPoint - selArc.Center).AsVector
            sau_midVector = (selArc.MidPoint - selArc.Center).AsVector
            sau_strVector.Normalize()
            sau_endVector.Normalize()
            sau_midVector.Normalize()

            ' The normal comes from start × end radials, so its sign follows the arc's direction.
            ' Axis × start radial gives the tangent at the start point.
            sau_AxisZ = Geometry_NS.Vector3D.Cross(sau_strVector, sau_endVector)
            sau_AxisZ.Normalize()
            currentTangent = Geometry_NS.Vector3D.Cross(sau_AxisZ, sau_strVector)
            currentTangent.Normalize()
            Position = selArc.StartPoint
            ' For an arc the solver is evaluated at the start point, not the middle. SymAxis is
            ' the inward radial there.
            midPoint = selArc.StartPoint

            SymAxis = (selArc.Center - selArc.StartPoint).AsVector
            SymAxis.Normalize()
        End If

        Dim VaSover As New EdgeHigeAutoVaSolver
        Dim leafRecs As New List(Of EdgeHigeAutoVaSolver.LeafRec)
        ' The Finally block makes sure the second changeLayerModel2 call runs even if collecting
        ' the leaf records throws.
        Try
            changeLayerModel2(True, False, True)
            VaSover.CollectLeafRecsPublic(ParentRef, New Geometry_NS.Transformation(1.0#), leafRecs, Model2)
        Finally
            changeLayerModel2(True, True, True)
        End Try
        If leafRecs.Count = 0 Then
            Return
        End If

        'ハイトビート
        Dim leafIdx As Integer = -1
        Dim vaScore As Double = 0.0
        ' Only vc is used after this call. On a False return EntityData stays unchanged, but the
        ' layer state has already been restored.
        If Not VaSover.ComputeVa(leafRecs, midPoint, currentTangent, SymAxis,
                                 2, 35, 35, vc, leafIdx, vaScore) Then
            Return
        End If

        Dim v1, v2, v3 As Geometry_NS.Vector3D
        v1 = New Geometry_NS.Vector3D
        v2 = New Geometry_NS.Vector3D
        v3 = New Geometry_NS.Vector3D
        Dim vY, vZBuff As Geometry_NS.Vector3D
        vY = New Geometry_NS.Vector3D()
        vZBuff = New Geometry_NS.Vector3D()
        Dim rot As New Geometry_NS.Transformation(1.0#)
        Dim RotA As Double
        Dim IsArc As Integer = 1
        If TypeOf Ent Is Eyeshot_CurveEntities_NS.Line Then

            ' v1 and v2 are vc turned +45° and −45° about the tangent.
            v1 = CType(vc.Clone, Geometry_NS.Vector3D)
            rot = New Geometry_NS.Transformation(1.0#)
            rot.Rotation(Geometry_NS.Utility.DegToRad(45D), currentTangent, midPoint)
            v1.TransformBy(rot)

            v2 = CType(vc.Clone, Geometry_NS.Vector3D)
            rot = New Geometry_NS.Transformation(1.0#)
            rot.Rotation(Geometry_NS.Utility.DegToRad(-45D), currentTangent, midPoint)
            v2.TransformBy(rot)

            ' dAng is twice the angle between vc and v2. When vc is perpendicular to the tangent,
            ' that angle is 45°, so dAng is 90.
            Dim dAng As Double = Geometry_NS.Utility.RadToDeg(Math.Abs(Geometry_NS.Vector3D.AngleBetween(vc, v2) * 2))

            ' The EntityData fields are addressed by index: X, Y and Z go to 13, 15 and 14, and
            ' the tangent goes to 16, 18 and 17. There must be at least 23 fields here; the arc
            ' branch also writes field 30.
            Dim strEdgedata() = Ent.EntityData.ToString.Split(",")
            strEdgedata(20) = enEdge.WeldLine.ToString
            strEdgedata(21) = dAng
            strEdgedata(13) = v1.X
            strEdgedata(15) = v1.Y
            strEdgedata(14) = v1.Z
            strEdgedata(16) = currentTangent.X
            strEdgedata(18) = currentTangent.Y
            strEdgedata(17) = currentTangent.Z
            strEdgedata(22) = "1"
            Ent.EntityData = String.Join(",", strEdgedata)
        ElseIf TypeOf Ent Is Eyeshot_CurveEntities_NS.Arc Then
            Dim sauArc As Eyeshot_CurveEntities_NS.Arc = Ent
            Dim vTmp As Geometry_NS.Vector3D = CType(vc.Clone, Geometry_NS.Vector3D)
            vTmp.Normalize()
            Dim selArcStartVector As Geometry_NS.Vector3D = CType(sau_strVector.Clone, Geometry_NS.Vector3D)
            selArcStartVector.Normalize()
            ' Compares vc with the outward start radial. Below 90° counts as outside; for example,
            ' vc equal to the radial gives 0° and so outside.
            Dim dAngVarcToArc As Double = Geometry_NS.Utility.RadToDeg(Geometry_NS.Vector3D.AngleBetween(vTmp, selArcStartVector))
            Dim iMode As String = ""
            If dAngVarcToArc < 90D Then
                iMode = "outside"
            ElseIf dAngVarcToArc >= 90D Then
                iMode = "inside"
            End If
            vY = selArcStartVector
            vY.Normalize()
            ' With unit vectors, radial × (vc × radial) is vc with its radial part removed. So
            ' vZBuff is vc's direction perpendicular to the radial, and it is then compared with
            ' the arc plane's normal.
            v3 = Geometry_NS.Vector3D.Cross(vTmp, vY)
            v3.Normalize()
            vZBuff = Geometry_NS.Vector3D.Cross(vY, v3)
            vZBuff.Normalize()
            Dim dAngZtovZbuff As Double = Geometry_NS.Utility.RadToDeg(Geometry_NS.Vector3D.AngleBetween(CType(sauArc, Eyeshot_SurfaceEntities_NS.PlanarEntity).Plane.AxisZ, vZBuff))

            ' Both comparisons cover both sides of 90°, so for any numeric angle iMode ends up as
            ' one of the four case labels below.
            If dAngZtovZbuff < 90D Then
                iMode = iMode & ",+Z"
            ElseIf dAngZtovZbuff >= 90D Then
                iMode = iMode & ",-Z"
            End If

            ' Inside flips the radial inward and −Z flips the plane normal. v3 is then rebuilt as
            ' vZBuff × vY, and IsArc records the normal's sign for the sweep rotation used later.
            Select Case iMode
                Case "outside,+Z"
                    vY = selArcStartVector
                    vY.Normalize()
                    vZBuff = CType(sauArc, Eyeshot_SurfaceEntities_NS.PlanarEntity).Plane.AxisZ
                    v3 = Geometry_NS.Vector3D.Cross(vZBuff, vY)
                    IsArc = 1
                Case "outside,-Z"
                    vY = selArcStartVector
                    vY.Normalize()
                    vZBuff = -1 * CType(sauArc, Eyeshot_SurfaceEntities_NS.PlanarEntity).Plane.AxisZ
                    v3 = Geometry_NS.Vector3D.Cross(vZBuff, vY)
                    IsArc = -1
                Case "inside,+Z"
                    vY = -1 * selArcStartVector
                    vY.Normalize()
                    vZBuff = CType(sauArc, Eyeshot_SurfaceEntities_NS.PlanarEntity).Plane.AxisZ
                    v3 = Geometry_NS.Vector3D.Cross(vZBuff, vY)
                    IsArc = 1
                Case "inside,-Z"
                    vY = -1 * selArcStartVector
                    vY.Normalize()
                    vZBuff = -1 * CType(sauArc, Eyeshot_SurfaceEntities_NS.PlanarEntity).Plane.AxisZ
                    v3 = Geometry_NS.Vector3D.Cross(vZBuff, vY)
                    IsArc = -1
            End Select
            ' vZBuff is now the plane normal or its negation. Example: vc 30° from it gives dAng
            ' 60.
            Dim dAng As Double = Geometry_NS.Utility.RadToDeg(Math.Abs(Geometry_NS.Vector3D.AngleBetween(vc, vZBuff) * 2))
            Dim strEdgedata() = sauArc.EntityData.ToString.Split(",")
            strEdgedata(20) = enEdge.WeldArc.ToString
            strEdgedata(21) = dAng
            strEdgedata(30) = IsArc
            strEdgedata(13) = vY.X
            strEdgedata(15) = vY.Y
            strEdgedata(14) = vY.Z
            strEdgedata(16) = v3.X
            strEdgedata(18) = v3.Y
            strEdgedata(17) = v3.Z
            strEdgedata(22) = "1"
            sauArc.EntityData = String.Join(",", strEdgedata)
        End If
        ' The lists are emptied so entry i lines up with sample i. The preview step below reads
        ' m_V1s(i) on that assumption, which needs exactly one Add per iteration.
        m_V1s.Clear()
        m_V2s.Clear()
        m_V3s.Clear()

        ' Samples the curve at a spacing of 1 unit. The loop produces vectors for every sample,
        ' and every tenth sample also gets a preview line.
        Dim ptLst() As Geometry_NS.Point3D = CType(Ent, Eyeshot_CurveEntities_NS.ICurve).GetPointsByLength(1)
        Dim lnList As List(Of Eyeshot_CurveEntities_NS.Line) = New List(Of Eyeshot_CurveEntities_NS.Line)
        For i = 0 To ptLst.Length - 1
            Dim sv1 = CType(vc.Clone, Geometry_NS.Vector3D)
            Dim ov As Geometry_NS.Vector3D = CType(vc.Clone, Geometry_NS.Vector3D)
            Dim sv2 = CType(v2.Clone, Geometry_NS.Vector3D)
            If TypeOf Ent Is Eyeshot_CurveEntities_NS.Line Then
                sv1 = CType(vc.Clone, Geometry_NS.Vector3D)
                ov = CType(vc.Clone, Geometry_NS.Vector3D)
                sv2 = CType(v2.Clone, Geometry_NS.Vector3D)

                'トーチ角度　仮想
                Dim rotTmp As New Geometry_NS.Transformation
                ' The line's frame is the same at every sample, so each sample gets the same two
                ' rotations applied to a fresh clone of vc. The second axis is taken from sv1
                ' after the first turn.
                rotTmp.Rotation(Geometry_NS.Utility.DegToRad(CDbl(frmToolPath.Instance._Numeric_TorchKatamuki.Value)), currentTangent)
                sv1.TransformBy(rotTmp)
                rotTmp.Rotation(Geometry_NS.Utility.DegToRad(CDbl(frmToolPath.Instance._Numeric_TorchZenshinkaku.Value)), Geometry_NS.Vector3D.Cross(currentTangent, sv1))
                sv1.TransformBy(rotTmp)
                m_V1s.Add(sv1)
                'トーチ角度　姿勢
                Dim rot2 As New Geometry_NS.Transformation
                ' ov and sv2 receive the same pair of rotations, so they keep their angle to each
                ' other. The second axis comes from ov after the first turn.
                rot2.Rotation(Geometry_NS.Utility.DegToRad(CDbl(frmToolPath.Instance._Numeric_PosiKatamuki.Value)), currentTangent)
                ov.TransformBy(rot2)
                sv2.TransformBy(rot2)
                rot2.Rotation(Geometry_NS.Utility.DegToRad(CDbl(frmToolPath.Instance._Numeric_PosiJokashin.Value)), Geometry_NS.Vector3D.Cross(currentTangent, ov))
                ov.TransformBy(rot2)
                sv2.TransformBy(rot2)
                m_V2s.Add(ov)
                m_V3s.Add(sv2)

            ElseIf TypeOf Ent Is Eyeshot_CurveEntities_NS.Arc Then

                sv1 = CType(vc.Clone, Geometry_NS.Vector3D)
                ov = CType(vc.Clone, Geometry_NS.Vector3D)
                sv2 = CType(vZBuff.Clone, Geometry_NS.Vector3D)

                Dim ArcIntc = CType(Ent, Eyeshot_CurveEntities_NS.Arc)
                ' v is the radial to the first sample and vCur is the radial to sample i. The
                ' angle between them measures how far along the arc the sample lies.
                Dim v As Geometry_NS.Vector3D = ptLst(0).AsVector - ArcIntc.Center.AsVector
                v.Normalize()
                Dim vCur As Geometry_NS.Vector3D

                vCur = ptLst(i).AsVector - ArcIntc.Center.AsVector
                vCur.Normalize()

                ' An exact match only happens at the first sample, which therefore gets a rotation
                ' of exactly 0.
                If vCur.Equals(v) Then
                    RotA = 0.0
                Else
                    ' Acos only gives 0 to π. A negative cross product against the plane normal
                    ' means the sample lies past the half turn. Example: a point three quarters
                    ' round gives 90°, which becomes 270°.
                    RotA = Math.Acos(v * vCur)
                    If Geometry_NS.Vector3D.Cross(v, vCur) * CType(ArcIntc, Eyeshot_SurfaceEntities_NS.PlanarEntity).Plane.AxisZ < 0 Then
                        RotA = 2 * Math.PI - RotA
                    End If
                End If

                ' RotA is the angle from the start about the arc's plane normal, 0 to 360 degrees.
                ' IsArc gives it the sweep direction about vZBuff.
                rot.Rotation(RotA * IsArc, vZBuff)
                ' Carries the start-point vectors round to the direction they should have at
                ' sample i.
                sv1.TransformBy(rot)
                ov.TransformBy(rot)
                sv2.TransformBy(rot)

                ' vT is v3 turned to sample i. It replaces the fixed tangent of the line branch as
                ' the axis for the torch angles.
                Dim vT = New Geometry_NS.Vector3D(v3.X, v3.Y, v3.Z)
                vT.TransformBy(rot)
                vT.Normalize()
                'トーチ角度　仮想
                Dim rotTmp As New Geometry_NS.Transformation
                rotTmp.Rotation(Geometry_NS.Utility.DegToRad(CDbl(frmToolPath.Instance._Numeric_TorchKatamuki.Value)), vT)
                sv1.TransformBy(rotTmp)
                rotTmp.Rotation(Geometry_NS.Utility.DegToRad(CDbl(frmToolPath.Instance._Numeric_TorchZenshinkaku.Value)), Geometry_NS.Vector3D.Cross(vT, sv1))
                sv1.TransformBy(rotTmp)
                m_V1s.Add(sv1)
                'トーチ角度　姿勢
                Dim rot2 As New Geometry_NS.Transformation
                rot2.Rotation(Geometry_NS.Utility.DegToRad(CDbl(frmToolPath.Instance._Numeric_PosiKatamuki.Value)), vT)
                ov.TransformBy(rot2)
                sv2.TransformBy(rot2)
                rot2.Rotation(Geometry_NS.Utility.DegToRad(CDbl(frmToolPath.Instance._Numeric_PosiJokashin.Value)), Geometry_NS.Vector3D.Cross(vT, ov))
                ov.TransformBy(rot2)
                sv2.TransformBy(rot2)
                m_V2s.Add(ov)
                m_V3s.Add(sv2)

            End If
            ' Every tenth sample gets a 10-unit yellow line along m_V1s(i), so with 1-unit
            ' sampling that is about one line per 10 units of curve. The line copies the edge's
            ' EntityData with field 3 set to TempEdgeHige.
            If i Mod 10 = 0 Then
                Dim st = ptLst(i)
                Dim en As Geometry_NS.Point3D = New Geometry_NS.Point3D(m_V1s(i).AsPoint.X * 10 + ptLst(i).X, m_V1s(i).AsPoint.Y * 10 + ptLst(i).Y, m_V1s(i).AsPoint.Z * 10 + ptLst(i).Z)
                Dim newLn = New Eyeshot_CurveEntities_NS.Line(st, en)
                newLn.LineWeightMethod = Eyeshot_CurveEntities_NS.colorMethodType.byLayer
                newLn.LineWeight = 5
                newLn.Color = System.Drawing.Color.Yellow
                newLn.ColorMethod = Eyeshot_CurveEntities_NS.colorMethodType.byLayer
                Dim strEntdata1() = Ent.EntityData.ToString.Split(",")
                strEntdata1(3) = CStr(enKind.TempEdgeHige)
                newLn.EntityData = String.Join(",", strEntdata1)
                newLn.Selectable = True
                lnList.Add(newLn)
            End If
        Next
        ' The preview lines go into the parent block, not into Model1.Entities, and Invalidate
        ' redraws the view.
        Model1.Blocks(parentBlock).Entities.AddRange(lnList)
        Model1.Invalidate()
    End Sub

    ''' <summary>
    ''' Returns False with a resource message if there is no mark position. It returns False
    ''' silently if the kinematic entry is missing, and True once ToolMarkCmp has filled Vec.
    ''' </summary>
    Public Function GetToolToCurrentMarkVector(RbtNo As Integer, ByRef Vec As Geometry_NS.Point3D) As Boolean
        Dim markpos As New Geometry_NS.Point3D
        If Not MarkPosiGet(markpos) Then
            Dim msg As String = My.Resources.ResourceManager.GetString("str4904")
            MessageBox.Show(msg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Dim markPtSRCSection As Geometry_NS.Point3D = New Geometry_NS.Point3D(markpos.X, markpos.Y, markpos.Z)

        Dim objOffsetMtx As Geometry_NS.Transformation = New Geometry_NS.Transformation(1.0#)
        objOffsetMtx = CType(m_rbtOffsetMatrix(RbtNo).Clone, Geometry_NS.Transformation)
        Dim rbtTBarMtx As Geometry_NS.Transformation = New Geometry_NS.Transformation(1.0#)
        rbtTBarMtx = CType(getOffsetSouchiMatrix(RbtNo, Nothing).Clone, Geometry_NS.Transformation)
        Dim objT As Geometry_NS.Transformation = New Geometry_NS.Transformation(1.0#)
        ' Inverting the product of the robot offset matrix and the getOffsetSouchiMatrix result
        ' takes the mark out of both offsets and into the robot's own frame.
        objT = rbtTBarMtx * objOffsetMtx
        objT.Invert()
        markPtSRCSection.TransformBy(objT)

        Dim retpos_mm As Double = 0.0
        Dim ikxSol_rad As Double = 0.0
        Dim ikySol_rad As Double = 0.0
        If g_RobotKinematic(RbtNo, 1) Is Nothing Then Return False

        Dim pos As Geometry_NS.Point3D = Geometry_NS.Point3D.Origin
        pos = New Geometry_NS.Point3D(g_RobotKinematic(RbtNo, 1).X, g_RobotKinematic(RbtNo, 1).Y, g_RobotKinematic(RbtNo, 1).Z)
        ' The kinematic position is scaled by 1000; for example, an X of 0.25 becomes 250 before
        ' it is passed to ToolMarkCmp.
        pos *= 1000.0
        ToolMarkCmp(markPtSRCSection, pos, Vec,
                retpos_mm, ikxSol_rad, ikySol_rad)

        Return True
    End Function

    ''' <summary>
    ''' Enables _optPos_1 and chkPos only when a current mark exists, then shows the dialog. Nothing
    ''' changes unless the dialog sets bSet.
    ''' </summary>
    Private Sub MarkVal()
        If m_currentMark Is Nothing Then
            frmMarkPos.Instance._optPos_1.Enabled = False
            frmMarkPos.Instance.chkPos.Enabled = False
        Else
            frmMarkPos.Instance._optPos_1.Enabled = True
            frmMarkPos.Instance.chkPos.Enabled = True
        End If
        frmMarkPos.Instance.ShowDialog()

        If frmMarkPos.Instance.bSet = True Then
            Dim newpos As Geometry_NS.Point3D
            newpos = frmMarkPos.Instance.pos
            If frmMarkPos.Instance.bSetAtt Then
                ' With bSetAtt the parents come from the current mark. Otherwise there is the
                ' single entry "0_0_0_0_0", so m_Parents(0) always exists below.
                m_Parents = GetParents(m_currentMark)
            Else
                m_Parents.Clear()
                m_Parents.Add("0_0_0_0_0")
            End If

            Dim Diam As Double
            ' Marks are always created with half of MarkDiameter.
            Diam = g_RegData.MarkDiameter / 2.0
            If frmMarkPos.Instance.bAbs Then
                MarkCreateSub(m_Parents(0), newpos, Diam, True, "Mark")
            Else
                Dim refTransMtx As Geometry_NS.Transformation = New Geometry_NS.Identity
                ' Multiplies in, from the left, the transformation of every BlockReference in any
                ' block whose name matches any parent. Duplicate references are each included.
                For Each strParents In m_Parents
                    For Each blk In Model1.Blocks
                        For Each blkRefEnt As Eyeshot_CurveEntities_NS.Entity In blk.Entities
                            If TypeOf blkRefEnt Is Eyeshot_CurveEntities_NS.BlockReference Then
                                Dim oBlkRef = CType(blkRefEnt, Eyeshot_CurveEntities_NS.BlockReference)
                                If oBlkRef.BlockName = strParents Then
                                    refTransMtx = oBlkRef.Transformation * refTransMtx
                                End If
                            End If
                        Next
                    Next
                Next

                Dim invTransMtx As New Geometry_NS.Transformation
                invTransMtx = CType(refTransMtx.Clone, Geometry_NS.Transformation)
                invTransMtx.Invert()
                Dim vecPoint As Geometry_NS.Point3D
                vecPoint = newpos
                ' The dialog value is used as an offset: it is mapped through the inverse
                ' transform and then added to the current mark's position, not used as a point.
                Dim retvec = vecPoint.AsVector
                retvec.TransformBy(invTransMtx)
                newpos.X = +m_currentMark.Position.X + retvec.X
                newpos.Y = +m_currentMark.Position.Y + retvec.Y
                newpos.Z = +m_currentMark.Position.Z + retvec.Z

                MarkCreateSub(m_Parents(0), newpos, Diam, True, "Mark")

            End If

            ' Recolours the marks and regenerates the entities so the new mark is drawn.
            MarkSetColor()
            Model1.Entities.Regen(Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Reads TMP\model1.MARK beside the executable as Shift_JIS and returns False if the file is
    ''' missing. It returns True and clears g_ModelPath.bMark even when no line creates a mark.
    ''' </summary>
    Public Function MarkLoad() As Boolean
        Dim strMarkFile As String = My.Application.Info.DirectoryPath & "\TMP\model1.MARK"
        If Not IO.File.Exists(strMarkFile) Then
            Return False
        End If

        Dim Diam As Double
        Using wsr As New StreamReader( _
            strMarkFile,
                      System.Text.Encoding.GetEncoding("Shift_JIS"))
            Do Until wsr.Peek = -1

                'テキスト1行読み込み（textには1行の文字列が入る）
                Dim text As String = wsr.ReadLine

                ' Each line needs at least nine fields: 1 is the block name, 2 to 4 are X, Y and
                ' Z, and 8 is the comment.
                Dim oneMark() = Split(text, ",")

                Dim strID As String = oneMark(1)
                Dim isMark As Geometry_NS.Point3D
                isMark = New Geometry_NS.Point3D(CDbl(oneMark(2)), CDbl(oneMark(3)), CDbl(oneMark(4)))

                Diam = g_RegData.MarkDiameter / 2.0

                Dim cmt As String = oneMark(8)
                ' RootBlock entries, and names not found in Model1.Blocks, are skipped.
                If Not strID = "RootBlock" Then
                    If Model1.Blocks.Contains(strID) Then
                        MarkCreateSub(strID, isMark, Diam, False, cmt)
                    End If
                End If

            Loop
        End Using

        g_ModelPath.bMark = False
        Return True
    End Function

    ''' <summary>
    ''' Only entities of kind TempEdgeHige can match. The search returns the first entity in any
    ''' block that has kind TempEdge and the same field 19, and sets outEnt only on a match.
    ''' </summary>
    Private Function EdgeIsHige(ByVal inEnt As Eyeshot_CurveEntities_NS.Entity, ByRef outEnt As Eyeshot_CurveEntities_NS.Entity) As Boolean
        Dim strEdgedata() = inEnt.EntityData.ToString.Split(",")

        If Not CDbl(strEdgedata(3)) = enKind.TempEdgeHige Then
            Return False
        End If

        For Each blk In Model1.Blocks
            For Each blkRefEnt As Eyeshot_CurveEntities_NS.Entity In blk.Entities


                Dim strEdgedataBuff() = blkRefEnt.EntityData.ToString.Split(",")
                If CDbl(strEdgedataBuff(3)) = enKind.TempEdge Then
                    If strEdgedataBuff(19) = strEdgedata(19) Then
                        outEnt = blkRefEnt
                        Return True
                    End If
                End If
            Next
        Next

        Return False
    End Function

    ''' <summary>
    ''' Needs a current mark and a Joint under the cursor that is more than 0.001 away from it.
    ''' Marks are placed between the two joints according to the frmMarkPitch dialog.
    ''' </summary>
    Private Sub MarkPitchWeld()
        If m_markList Is Nothing Then Return
        If m_currentMark Is Nothing Then Return

        Dim result As Boolean
        Dim propPoint2 As Geometry_NS.Point3D = Geometry_NS.Point3D.Origin
        Dim projVect As Geometry_NS.Vector3D = Nothing
        Dim markObject2 As New Object

        result = FindTriangleAndVertex(m_CursorPos, projVect, propPoint2, markObject2)
        If Not result Then Return

        Dim ojbMark = TryCast(markObject2, Eyeshot_CurveEntities_NS.Joint)
        If ojbMark Is Nothing Then Return

        If Geometry_NS.Point3D.AreEqual(m_currentMark.Position, propPoint2, 0.001) Then Return

        Dim ispstMark As Geometry_NS.Point3D = CType(m_currentMark.Position.Clone, Geometry_NS.Point3D)
        Dim iepMark As Geometry_NS.Point3D = CType(ojbMark.Position.Clone, Geometry_NS.Point3D)
        Dim sau As String = ""
        Dim arMark() As Geometry_NS.Point3D = Nothing
        ' When MarkParentFix returns False, its arMark points replace both ends. sau names the
        ' block that the new marks go into.
        If MarkParentFix(m_currentMark, ojbMark, arMark, sau) = False Then
            ispstMark = arMark(0)
            iepMark = arMark(1)
        End If

        Dim sauVect As Geometry_NS.Vector3D = Geometry_NS.Vector3D.Subtract(iepMark, ispstMark)
        Dim longitude As Single = CSng(sauVect.Length)
        Dim WeldLen As Single
        Dim WeldInt As Single

        ' A zero-length span skips the dialog and placement but still recolours and regenerates.
        If longitude > 0.001F Then

            sauVect.Normalize()

            With frmMarkPitch.Instance
                .ShowDialog()

                If Not .bSet Then Return

                WeldLen = .WeldLen

                Dim WeldNum As Int16
                If .bInt Then
                    WeldInt = .WeldInt
                Else
                    WeldNum = .WeldNum
                    ' With one weld its length is set just past the span, so no inner mark is
                    ' made. With several welds the gap is (L − len·n + 0.0001)/(n − 1); for
                    ' example, L=100, len=10, n=4 gives 20. A negative gap falls back to one weld
                    ' covering the span.
                    If WeldNum = 1 Then
                        WeldLen = longitude + 0.0001F
                    Else
                        WeldInt = CSng((longitude - WeldLen * WeldNum + 0.0001) / (WeldNum - 1))
                        If WeldInt < 0.0 Then WeldLen = longitude + 0.0001F
                    End If
                End If

            End With

            Dim bWeld As Boolean = True
            Dim currentLen As Single = 0.0
            ' Alternately adds a weld length and a gap, and places a mark at each boundary
            ' strictly inside the span. For 100, 10 and 20 the marks land at 10, 30, 40, 60, 70
            ' and 90, while the last gap ends just past 100, so no mark is placed there.
            Do
                If bWeld Then
                    currentLen += WeldLen
                Else
                    currentLen += WeldInt
                End If


                If currentLen < longitude Then
                    Dim scVect = sauVect * currentLen
                    scVect = Geometry_NS.Vector3D.Add(scVect.AsPoint, ispstMark)
                    Dim intMarkDia = g_RegData.MarkDiameter / 2.0
                    MarkCreateSub(sau, scVect.AsPoint, intMarkDia, False, "Mark")
                End If


                bWeld = Not bWeld
            Loop While (currentLen < longitude)

            ' The last entry of m_markList becomes the current mark.
            m_currentMark = m_markList(m_markList.Count - 1)
        End If

        MarkSetColor()
        Model1.Entities.Regen(Nothing)

    End Sub

End Class
