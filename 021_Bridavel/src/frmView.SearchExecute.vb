' Runs touch-sensing searches for one robot. Each srch_Execute method builds a search frame from a
' direction with srch_GetSearchMatrix, moves the robot to a start pose, probes with srch_OneDir
' and retreats by a back-off distance after each contact. It returns the final position, the
' summed path length and a shift vector expressed in the search frame. srch_getStartPosition runs
' that shift calculation backwards, turning a stored shift vector and a reference position into a
' start position. During a search the first matching wire entity of the robot's model block is
' painted yellow through srch_WireColorChange, and every return from an Execute method paints it
' brown again; srch_getCurrentPosition and srch_getArrow supply inputs from the robot's current
' kinematic state and from a joint mark direction.
Imports ClosedXML.Excel
Imports System.Security.Permissions
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot.Translators
Imports Bridavel.WindowsApplication1
Imports System.Runtime.InteropServices

Partial Public Class frmView
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Scans the model's blocks for one whose underscore-separated name has RNo as its second field
    ''' and a wire kind as its fourth. In it, the first entity whose comma-separated EntityData has
    ''' WireIn as its fourth field turns yellow when enable is True and brown otherwise. Only that
    ''' one entity changes; the model is regenerated and redrawn and True is returned right away, or
    ''' False when nothing matches.
    ''' </summary>
    Private Function srch_WireColorChange(RNo As Integer, enable As Boolean) As Boolean
        For Each blk As devDept.Eyeshot.Block In Model1.Blocks
            ' Any block name containing an underscore must split into at least four fields, and
            ' each entity of a matching block needs EntityData with at least four comma-separated
            ' fields, or the indexing below throws.
            If blk.Name.Contains("_") Then
                Dim blkStr() As String = blk.Name.Split("_")
                ' A String field compared with the Integer RNo is converted to a number first, so
                ' a field of "03" also matches robot 3, and a non-numeric field throws.
                If blkStr(1) = RNo Then
                    If blkStr(3) = enSrchWire.Yobi1 OrElse blkStr(3) = enSrchWire.Yobi2 OrElse blkStr(3) = enSrchWire.Yobi3 OrElse blkStr(3) = enSrchWire.Wire Then 'B:Tool_ToolDatasubwire3
                        For Each e As devDept.Eyeshot.Entities.Entity In blk.Entities
                            Dim fSTmp() As String = e.EntityData.ToString.Split(",")
                            If fSTmp(3) = enSrchWire.WireIn Then
                                If enable Then
                                    e.Color = System.Drawing.Color.Yellow
                                    ' Regen rebuilds the display data so that the new color
                                    ' actually shows after Refresh.
                                    Model1.Entities.Regen()
                                    Model1.Refresh()
                                    Return True
                                Else
                                    e.Color = System.Drawing.Color.Brown
                                    Model1.Entities.Regen()
                                    Model1.Refresh()
                                    Return True
                                End If

                            End If
                        Next
                    End If
                End If
            End If
        Next
        ' Callers in this file ignore this result, so a missing wire entity only means no color
        ' change.
        Return False
    End Function
   
    ''' <summary>
    ''' Computes where a search must start so that it ends at rPos_RF with shift vector shVec_SF. It
    ''' undoes the per-type back and detect adjustments the Execute methods add, maps the result
    ''' from the search frame to the robot frame with the inverse of RF2SF, and subtracts it from
    ''' rPos_RF. Returns False, leaving startPos_RF unchanged, when the frame cannot be built or
    ''' type is not listed.
    ''' </summary>
    Public Function srch_getStartPosition(type As Integer, vec_RF As devDept.Geometry.Vector3D, shVec_SF As devDept.Geometry.Vector3D, rPos_RF As devDept.Geometry.Point3D, ByRef startPos_RF As devDept.Geometry.Point3D, Optional back As Integer = 0, Optional detect As Integer = 0) As Boolean
        Dim U_RF_VEC3 As New devDept.Geometry.Vector3D
        Dim V_RF_VEC3 As New devDept.Geometry.Vector3D
        Dim W_RF_VEC3 As New devDept.Geometry.Vector3D
        Dim RF2SF As New devDept.Geometry.Transformation(1.0)
        If srch_GetSearchMatrix(vec_RF, U_RF_VEC3, V_RF_VEC3, W_RF_VEC3, RF2SF) = True Then
            Dim targetVec As New devDept.Geometry.Vector3D
            Select Case type
                Case enSerachType.VerDown
                    ' Example: shVec_SF = (12, 3, 0) with back = 2 gives targetVec = (10, 3, 0),
                    ' reversing srch_Execute1, which adds back to X for VerDown.
                    targetVec.X = shVec_SF.X - back
                    targetVec.Y = shVec_SF.Y
                    targetVec.Z = shVec_SF.Z
                Case enSerachType.VerUp, enSerachType.Line2UP
                    targetVec.X = shVec_SF.X
                    targetVec.Y = 0
                    targetVec.Z = 0
                ' srch_Execute1 adds back to both X and Z for these three types, so both are
                ' removed here.
                Case enSerachType.VerCorner, enSerachType.EulDiagonal, enSerachType.EulCorner
                    targetVec.X = shVec_SF.X - back
                    targetVec.Y = shVec_SF.Y
                    targetVec.Z = shVec_SF.Z - back
                ' srch_Execute2 and srch_Execute3 subtract detect from Z for these types, so it is
                ' added back; vYobiUp gets no adjustment there or here.
                Case enSerachType.Line3s, enSerachType.Vhole, enSerachType.vYobi
                    targetVec.X = shVec_SF.X
                    targetVec.Y = shVec_SF.Y
                    targetVec.Z = shVec_SF.Z + detect
                Case enSerachType.vYobiUp
                    targetVec.X = shVec_SF.X
                    targetVec.Y = shVec_SF.Y
                    targetVec.Z = shVec_SF.Z
            End Select
            ' The second list matches the first, so an unlisted type, which left targetVec at
            ' zero, falls through to return False instead of producing a start position.
            Select Case type
                Case enSerachType.VerDown, enSerachType.VerUp, enSerachType.VerCorner, enSerachType.EulDiagonal, enSerachType.EulCorner, enSerachType.Line3s, enSerachType.vYobi, enSerachType.Line2UP, enSerachType.Vhole, enSerachType.vYobiUp
                    Dim Temp As devDept.Geometry.Vector3D = targetVec.Clone
                    ' Inverting turns the transform the Execute methods apply to robot-frame
                    ' vectors into one that takes search-frame vectors back to the robot frame.
                    RF2SF.Invert()
                    Temp.TransformBy(RF2SF)
                    ' Subtraction matches the Execute methods, which all compute the offset as end
                    ' point minus start point before adjusting it.
                    startPos_RF = rPos_RF - Temp.AsPoint
                    Return True
            End Select
        End If
        Return False
    End Function
    ''' <summary>
    ''' Copies robot RNo's current kinematic state into the outputs: sp into SP, the position
    ''' multiplied by 1000 into startPos_RF, and a, b and c unchanged into startEul_RF. Returns
    ''' False without touching any output when no current state exists.
    ''' </summary>
    Public Function srch_getCurrentPosition(RNo As Integer, ByRef SP As Byte, ByRef startPos_RF As devDept.Geometry.Point3D, ByRef startEul_RF As devDept.Geometry.Point3D) As Boolean
        If g_RobotKinematic(RNo, enKinematic.Current) Is Nothing Then
            Return False
        End If
        SP = g_RobotKinematic(RNo, enKinematic.Current).sp
        ' Example: a stored X of 0.25 becomes 250; the angles below are not scaled.
        startPos_RF.X = g_RobotKinematic(RNo, enKinematic.Current).X * 1000
        startPos_RF.Y = g_RobotKinematic(RNo, enKinematic.Current).Y * 1000
        startPos_RF.Z = g_RobotKinematic(RNo, enKinematic.Current).Z * 1000
        startEul_RF.X = g_RobotKinematic(RNo, enKinematic.Current).a
        startEul_RF.Y = g_RobotKinematic(RNo, enKinematic.Current).b
        startEul_RF.Z = g_RobotKinematic(RNo, enKinematic.Current).c
        Return True
    End Function
    ''' <summary>
    ''' Performs the single- and two-contact searches VerDown, VerUp, Line2UP, VerCorner,
    ''' EulDiagonal and EulCorner. After reaching the start pose at vspd (200) it fails if contact
    ''' already exists, then probes and retreats as the type requires. On success rPos_RF is the
    ''' final retreated or centred point, dist sums every leg from the start, width is the gap
    ''' between the two contacts for VerUp and Line2UP, and shVec_SF is rPos_RF minus startPos_RF in
    ''' the search frame with per-type back corrections.
    ''' </summary>
    Public Function srch_Execute1(RNo As Integer, SP As Byte, startPos_RF As devDept.Geometry.Point3D, startEul_RF As devDept.Geometry.Point3D _
                                  , type As Integer, vec_RF As devDept.Geometry.Vector3D, speed As Integer, back As Integer, range As Integer _
                                  , ByRef rPos_RF As devDept.Geometry.Point3D, ByRef shVec_SF As devDept.Geometry.Vector3D, ByRef dist As Double _
                                  , ByRef width As Double, ByRef message As String) As Boolean
        ' Reset first so that a failed search does not hand back values the caller passed in.
        dist = 0
        width = 0
        Dim spd As Integer
        Dim vspd As Integer = 200
        Dim rate As Double = 1.0
        Dim U_RF_VEC3 As New devDept.Geometry.Vector3D
        Dim V_RF_VEC3 As New devDept.Geometry.Vector3D
        Dim W_RF_VEC3 As New devDept.Geometry.Vector3D
        Dim RF2SF As New devDept.Geometry.Transformation(1.0)
        ' U, V and W are filled from vec_RF and serve as probe directions, and RF2SF is applied
        ' below to robot-frame displacements to express them in the search frame.
        If srch_GetSearchMatrix(vec_RF, U_RF_VEC3, V_RF_VEC3, W_RF_VEC3, RF2SF) = True Then
            If srch_MoveRobot(True, vspd, RNo, SP, startPos_RF, startEul_RF) = False Then
                srch_WireColorChange(RNo, False)
                Return False
            End If
            ' The wire is painted only once the start pose is reached; each later return paints it
            ' brown again.
            srch_WireColorChange(RNo, True)
            ' True here means contact already exists along U before any probe, so the search is
            ' abandoned rather than measured from a contact already made.
            If srch_CheckTouch(RNo, U_RF_VEC3, message) = True Then
                srch_WireColorChange(RNo, False)
                Return False
            End If
            Select Case type
                ' Example: start (0, 0, 0), U = (0, 0, -1), contact at (0, 0, -30) and back = 2
                ' give rPos_RF = (0, 0, -28) and dist = 30 + 2 = 32.
                Case enSerachType.VerDown
                    Dim touchPos As New devDept.Geometry.Point3D
                    If srch_OneDir(RNo, U_RF_VEC3, range, rate, touchPos, message) = False Then
                        srch_WireColorChange(RNo, False)
                        Return False
                    End If
                    spd = vspd
                    srch_MoveRobot(True, spd, RNo, SP, touchPos, startEul_RF)
                    dist = devDept.Geometry.Point3D.Distance(startPos_RF, touchPos)
                    rPos_RF = touchPos - U_RF_VEC3 * back
                    spd = vspd
                    If srch_MoveRobot(True, spd, RNo, SP, rPos_RF, startEul_RF) = False Then
                        srch_WireColorChange(RNo, False)
                        Return False
                    End If
                    dist = dist + devDept.Geometry.Point3D.Distance(touchPos, rPos_RF)
                    Dim targetVec As devDept.Geometry.Vector3D = (rPos_RF - startPos_RF).AsVector
                    Dim backVec As devDept.Geometry.Vector3D = targetVec.Clone
                    backVec.TransformBy(RF2SF)
                    ' srch_getStartPosition subtracts this back from X again, so the two must
                    ' change together.
                    shVec_SF.X = backVec.X + back
                    shVec_SF.Y = backVec.Y
                    shVec_SF.Z = backVec.Z
                    srch_WireColorChange(RNo, False)
                    Return True
                ' Probes along U and retreats, then probes along minus U to the opposite contact
                ' and ends at the midpoint of the two. Example: contacts 40 along U and 10 against
                ' U from the start give width 50 and an end 15 along U.
                Case enSerachType.VerUp, enSerachType.Line2UP
                    Dim touchPos1 As New devDept.Geometry.Point3D
                    Dim touchPos2 As New devDept.Geometry.Point3D
                    If srch_OneDir(RNo, U_RF_VEC3, range, rate, touchPos1, message) = False Then
                        srch_WireColorChange(RNo, False)
                        Return False
                    End If
                    spd = vspd
                    srch_MoveRobot(True, spd, RNo, SP, touchPos1, startEul_RF)
                    '１点目の計算
                    dist = devDept.Geometry.Point3D.Distance(startPos_RF, touchPos1)
                    rPos_RF = touchPos1 - U_RF_VEC3 * back
                    spd = vspd
                    If srch_MoveRobot(True, spd, RNo, SP, rPos_RF, startEul_RF) = False Then
                        srch_WireColorChange(RNo, False)
                        Return False
                    End If
                    dist = dist + devDept.Geometry.Point3D.Distance(touchPos1, rPos_RF)
                    '２点目の計算
                    If srch_OneDir(RNo, -1.0 * U_RF_VEC3, range, rate, touchPos2, message) = False Then
                        srch_WireColorChange(RNo, False)
                        Return False
                    End If
                    ' The leg to the second contact runs at twice vspd, that is 400.
                    spd = vspd * 2
                    srch_MoveRobot(True, spd, RNo, SP, touchPos2, startEul_RF)
                    dist = dist + devDept.Geometry.Point3D.Distance(rPos_RF, touchPos2)
                    rPos_RF = (touchPos1 + touchPos2) / 2.0
                    spd = vspd
                    If srch_MoveRobot(True, spd, RNo, SP, rPos_RF, startEul_RF) = False Then
                        srch_WireColorChange(RNo, False)
                        Return False
                    End If
                    dist = dist + devDept.Geometry.Point3D.Distance(touchPos2, rPos_RF)
                    width = devDept.Geometry.Point3D.Distance(touchPos1, touchPos2)
                    Dim targetVec As devDept.Geometry.Vector3D = (rPos_RF - startPos_RF).AsVector
                    Dim backVec As devDept.Geometry.Vector3D = targetVec.Clone
                    backVec.TransformBy(RF2SF)
                    ' Y and Z are dropped, and srch_getStartPosition assumes zero for them.
                    shVec_SF.X = backVec.X
                    shVec_SF.Y = 0
                    shVec_SF.Z = 0
                    srch_WireColorChange(RNo, False)
                    Return True
                ' Checks the direction, then probes along W and retreats along W, then probes
                ' along U from there and retreats along U, so the end lies back from both
                ' contacts.
                Case enSerachType.VerCorner
                    If srch_CheckDirection(U_RF_VEC3, message) = False Then
                        srch_WireColorChange(RNo, False)
                        Return False
                    End If
                    Dim touchPos As New devDept.Geometry.Point3D
                    If srch_OneDir(RNo, W_RF_VEC3, range, rate, touchPos, message) = False Then
                        srch_WireColorChange(RNo, False)
                        Return False
                    End If
                    spd = vspd
                    srch_MoveRobot(True, spd, RNo, SP, touchPos, startEul_RF)
                    dist = devDept.Geometry.Point3D.Distance(startPos_RF, touchPos)

                    rPos_RF = touchPos - W_RF_VEC3 * back

                    spd = vspd
                    If srch_MoveRobot(True, spd, RNo, SP, rPos_RF, startEul_RF) = False Then
                        srch_WireColorChange(RNo, False)
                        Return False
                    End If

                    dist = dist + devDept.Geometry.Point3D.Distance(touchPos, rPos_RF)
                    ' touchPos is reused for the second contact; the first is no longer needed
                    ' once rPos_RF has been derived from it.
                    If srch_OneDir(RNo, U_RF_VEC3, range, rate, touchPos, message) = False Then
                        srch_WireColorChange(RNo, False)
                        Return False
                    End If
                    spd = vspd
                    srch_MoveRobot(True, spd, RNo, SP, touchPos, startEul_RF)

                    dist = dist + devDept.Geometry.Point3D.Distance(rPos_RF, touchPos)
                    rPos_RF = touchPos - U_RF_VEC3 * back
                    spd = vspd
                    If srch_MoveRobot(True, spd, RNo, SP, rPos_RF, startEul_RF) = False Then
                        srch_WireColorChange(RNo, False)
                        Return False
                    End If

                    dist = dist + devDept.Geometry.Point3D.Distance(touchPos, rPos_RF)

                    Dim targetVec As devDept.Geometry.Vector3D = (rPos_RF - startPos_RF).AsVector 'relative to Station
                    Dim backVec As devDept.Geometry.Vector3D = targetVec.Clone
                    backVec.TransformBy(RF2SF)
                    ' Both corrections are removed again by srch_getStartPosition for this type.
                    shVec_SF.X = backVec.X + back
                    shVec_SF.Y = backVec.Y
                    shVec_SF.Z = backVec.Z + back
                    srch_WireColorChange(RNo, False)
                    Return True
                ' Probes horizontally with u2 first, then straight down with v2, each followed by
                ' a retreat of back.
                Case enSerachType.EulDiagonal '19_09
                    If srch_CheckDirection(U_RF_VEC3, message) = False Then
                        srch_WireColorChange(RNo, False)
                        Return False
                    End If
                    ' u2 is U with its Z cleared and then normalized, and v2 points straight down
                    ' in the robot frame, so these probes ignore the tilt of U. Example: U = (0.6,
                    ' 0, -0.8) gives u2 = (1, 0, 0).
                    Dim u2_RF_VEC4 As devDept.Geometry.Vector3D = U_RF_VEC3.Clone
                    Dim v2_RF_VEC4 As devDept.Geometry.Vector3D = New devDept.Geometry.Vector3D With {.X = 0, .Y = 0, .Z = -1}
                    u2_RF_VEC4.Z = 0
                    u2_RF_VEC4.Normalize()
                    Dim touchPos As New devDept.Geometry.Point3D
                    If srch_OneDir(RNo, u2_RF_VEC4, range, rate, touchPos, message) = False Then
                        srch_WireColorChange(RNo, False)
                        Return False
                    End If
                    spd = vspd
                    srch_MoveRobot(True, spd, RNo, SP, touchPos, startEul_RF)
                    dist = devDept.Geometry.Point3D.Distance(startPos_RF, touchPos)

                    rPos_RF = touchPos - u2_RF_VEC4 * back
                    spd = vspd
                    If srch_MoveRobot(True, spd, RNo, SP, rPos_RF, startEul_RF) = False Then
                        srch_WireColorChange(RNo, False)
                        Return False
                    End If
                    dist = dist + devDept.Geometry.Point3D.Distance(touchPos, rPos_RF)
                    If srch_OneDir(RNo, v2_RF_VEC4, range, rate, touchPos, message) = False Then
                        srch_WireColorChange(RNo, False)
                        Return False
                    End If
                    spd = vspd
                    srch_MoveRobot(True, spd, RNo, SP, touchPos, startEul_RF)
                    dist = dist + devDept.Geometry.Point3D.Distance(rPos_RF, touchPos)
                    rPos_RF = touchPos - v2_RF_VEC4 * back '上端にタッチ止まりになるように補正
                    spd = vspd
                    If srch_MoveRobot(True, spd, RNo, SP, rPos_RF, startEul_RF) = False Then
                        srch_WireColorChange(RNo, False)
                        Return False
                    End If
                    dist = dist + devDept.Geometry.Point3D.Distance(touchPos, rPos_RF)
                    Dim targetVec As devDept.Geometry.Vector3D = (rPos_RF - startPos_RF).AsVector 'relative to Station
                    Dim backVec As devDept.Geometry.Vector3D = targetVec.Clone
                    backVec.TransformBy(RF2SF)
                    shVec_SF.X = backVec.X + back
                    shVec_SF.Y = backVec.Y
                    shVec_SF.Z = backVec.Z + back
                    srch_WireColorChange(RNo, False)
                    Return True
                ' Uses the same two vectors as EulDiagonal in the opposite order: down first, then
                ' horizontal.
                Case enSerachType.EulCorner
                    If srch_CheckDirection(U_RF_VEC3, message) = False Then
                        srch_WireColorChange(RNo, False)
                        Return False
                    End If
                    Dim u2_RF_VEC4 As devDept.Geometry.Vector3D = U_RF_VEC3.Clone
                    Dim v2_RF_VEC4 As devDept.Geometry.Vector3D = New devDept.Geometry.Vector3D With {.X = 0, .Y = 0, .Z = -1}
                    u2_RF_VEC4.Z = 0
                    u2_RF_VEC4.Normalize()
                    Dim touchPos As New devDept.Geometry.Point3D
                    If srch_OneDir(RNo, v2_RF_VEC4, range, rate, touchPos, message) = False Then
                        srch_WireColorChange(RNo, False)
                        Return False
                    End If
                    spd = vspd
                    srch_MoveRobot(True, spd, RNo, SP, touchPos, startEul_RF)
                    dist = devDept.Geometry.Point3D.Distance(startPos_RF, touchPos)

                    rPos_RF = touchPos - v2_RF_VEC4 * back
                    spd = vspd
                    If srch_MoveRobot(True, spd, RNo, SP, rPos_RF, startEul_RF) = False Then
                        srch_WireColorChange(RNo, False)
                        Return False
                    End If
                    dist = dist + devDept.Geometry.Point3D.Distance(touchPos, rPos_RF)
                    If srch_OneDir(RNo, u2_RF_VEC4, range, rate, touchPos, message) = False Then
                        srch_WireColorChange(RNo, False)
                        Return False
                    End If
                    spd = vspd
                    srch_MoveRobot(True, spd, RNo, SP, touchPos, startEul_RF)
                    dist = dist + devDept.Geometry.Point3D.Distance(rPos_RF, touchPos)
                    rPos_RF = touchPos - u2_RF_VEC4 * back '上端にタッチ止まりになるように補正
                    spd = vspd
                    If srch_MoveRobot(True, spd, RNo, SP, rPos_RF, startEul_RF) = False Then
                        srch_WireColorChange(RNo, False)
                        Return False
                    End If
                    dist = dist + devDept.Geometry.Point3D.Distance(touchPos, rPos_RF)
                    Dim targetVec As devDept.Geometry.Vector3D = (rPos_RF - startPos_RF).AsVector
                    Dim backVec As devDept.Geometry.Vector3D = targetVec.Clone
                    backVec.TransformBy(RF2SF)
                    shVec_SF.X = backVec.X + back
                    shVec_SF.Y = backVec.Y
                    shVec_SF.Z = backVec.Z + back
                    srch_WireColorChange(RNo, False)
                    Return True
            End Select
        End If
        ' Reached when the search frame cannot be built or type matches none of the cases above.
        srch_WireColorChange(RNo, False)
        Return False
    End Function
    ''' <summary>
    ''' Performs the edge-following searches Line3s and vYobi. A probe along W up to maxDown and a
    ''' retreat are followed by repeated diagonal forward-and-down steps until a probe no longer
    ''' touches; then one more full step is moved. touchCount is incremented per contact but never
    ''' reset here, so it adds to the caller's value, and maxFeed caps the summed forward feed.
    ''' </summary>
    Public Function srch_Execute2(RNo As Integer, SP As Byte, startPos_RF As devDept.Geometry.Point3D, startEul_RF As devDept.Geometry.Point3D _
                                  , type As Integer, vec_RF As devDept.Geometry.Vector3D, speed As Integer, maxDown As Integer, back As Integer _
                                  , detect As Integer, feed As Integer, maxFeed As Integer, check As Integer _
                                  , ByRef rPos_RF As devDept.Geometry.Point3D, ByRef shVec_SF As devDept.Geometry.Vector3D, ByRef dist As Double _
                                  , ByRef message As String, ByRef touchCount As Integer) As Boolean
        dist = 0
        Dim spd As Integer
        Dim vspd As Integer = 0
        Dim rate As Double = 1.0
        Dim U_RF_VEC3 As New devDept.Geometry.Vector3D
        Dim V_RF_VEC3 As New devDept.Geometry.Vector3D
        Dim W_RF_VEC3 As New devDept.Geometry.Vector3D
        Dim RF2SF As New devDept.Geometry.Transformation(1.0)
        If srch_GetSearchMatrix(vec_RF, U_RF_VEC3, V_RF_VEC3, W_RF_VEC3, RF2SF) = True Then
            If srch_MoveRobot(True, vspd, RNo, SP, startPos_RF, startEul_RF) = False Then
                srch_WireColorChange(RNo, False)
                Return False
            End If
            srch_WireColorChange(RNo, True)
            If srch_CheckTouch(RNo, U_RF_VEC3, message) = True Then
                srch_WireColorChange(RNo, False)
                Return False
            End If
            Select Case type
                Case enSerachType.Line3s, enSerachType.vYobi
                    Dim touchPos As New devDept.Geometry.Point3D
                    ' The downward probe is limited by maxDown, not by the step length used later.
                    If srch_OneDir(RNo, W_RF_VEC3, maxDown, rate, touchPos, message) = False Then
                        srch_WireColorChange(RNo, False)
                        Return False
                    End If
                    spd = vspd
                    srch_MoveRobot(True, spd, RNo, SP, touchPos, startEul_RF)
                    dist = devDept.Geometry.Point3D.Distance(startPos_RF, touchPos)
                    rPos_RF = touchPos - W_RF_VEC3 * back
                    spd = vspd
                    If srch_MoveRobot(True, spd, RNo, SP, rPos_RF, startEul_RF) = False Then
                        srch_WireColorChange(RNo, False)
                        Return False
                    End If
                    dist = dist + devDept.Geometry.Point3D.Distance(touchPos, rPos_RF)
                    ' Each step goes feed along U and back + detect along W. Example with unit
                    ' perpendicular U and W: feed = 3, back = 2 and detect = 2 give a step of
                    ' length 5, which becomes the probe limit chkLen after chkVec is normalized.
                    Dim chkVec As devDept.Geometry.Vector3D = U_RF_VEC3 * feed + W_RF_VEC3 * (back + detect)
                    Dim chkLen As Double = chkVec.Length
                    chkVec.Normalize()
                    Dim feedSum As Double = 0
                    ' The loop ends at the first probe along chkVec that returns False; that exit
                    ' is the normal way out, not an error.
                    While srch_OneDir(RNo, chkVec, chkLen, rate, touchPos, message) = True
                        touchCount = touchCount + 1
                        spd = vspd
                        srch_MoveRobot(True, spd, RNo, SP, touchPos, startEul_RF)
                        dist = dist + devDept.Geometry.Point3D.Distance(rPos_RF, touchPos)
                        ' Example: feed = 3 and maxFeed = 10 fail on the fourth contact, when
                        ' feedSum reaches 12, with the FF_View_29 message.
                        feedSum = feedSum + feed
                        If feedSum >= maxFeed Then
                            srch_WireColorChange(RNo, False)
                            message = My.Resources.ResourceManager.GetString("FF_View_29")
                            Return False
                        End If
                        ' The retreat is along W only, so each new step starts from back above the
                        ' latest contact along that axis.
                        rPos_RF = touchPos - W_RF_VEC3 * back '上端にタッチ止まりになるように補正
                        spd = vspd
                        If srch_MoveRobot(True, spd, RNo, SP, rPos_RF, startEul_RF) = False Then
                            srch_WireColorChange(RNo, False)
                            Return False
                        End If
                        dist = dist + devDept.Geometry.Point3D.Distance(touchPos, rPos_RF)
                        srch_WireColorChange(RNo, True)
                    End While
                    If type = enSerachType.Line3s Then
                        Dim BeforeMove As devDept.Geometry.Point3D = rPos_RF.Clone
                        ' Moves one full step from the last retreated point, the same step the
                        ' final probe took without making contact.
                        rPos_RF = BeforeMove + chkLen * chkVec
                        spd = vspd
                        If srch_MoveRobot(True, spd, RNo, SP, rPos_RF, startEul_RF) = False Then
                            srch_WireColorChange(RNo, False)
                            Return False
                        End If
                        dist = dist + devDept.Geometry.Point3D.Distance(BeforeMove, rPos_RF)
                        Dim targetVec As devDept.Geometry.Vector3D = (rPos_RF - startPos_RF).AsVector 'relative to Station
                        Dim backVec As devDept.Geometry.Vector3D = targetVec.Clone
                        backVec.TransformBy(RF2SF)
                        shVec_SF.X = backVec.X
                        shVec_SF.Y = backVec.Y
                        ' srch_getStartPosition adds this detect back for these types.
                        shVec_SF.Z = backVec.Z - detect
                        srch_WireColorChange(RNo, False)
                        Return True
                    ElseIf type = enSerachType.vYobi Then
                        Dim BeforeMove As devDept.Geometry.Point3D = rPos_RF.Clone
                        rPos_RF = BeforeMove + chkLen * chkVec
                        spd = vspd
                        If srch_MoveRobot(True, spd, RNo, SP, rPos_RF, startEul_RF) = False Then
                            srch_WireColorChange(RNo, False)
                            Return False
                        End If
                        dist = dist + devDept.Geometry.Point3D.Distance(BeforeMove, rPos_RF)
                        ' This last probe goes along minus U up to maxFeed; if it finds no
                        ' contact, control falls through to the failure return below.
                        If srch_OneDir(RNo, -1.0 * U_RF_VEC3, maxFeed, rate, touchPos, message) = True Then
                            If srch_MoveRobot(True, spd, RNo, SP, touchPos, startEul_RF) = False Then
                                srch_WireColorChange(RNo, False)
                                Return False
                            End If
                            dist = dist + devDept.Geometry.Point3D.Distance(rPos_RF, touchPos)
                            ' Unlike the other cases, the end point is the contact itself, with no
                            ' retreat.
                            rPos_RF = touchPos.Clone
                            Dim targetVec As devDept.Geometry.Vector3D = (rPos_RF - startPos_RF).AsVector 'relative to Station
                            Dim backVec As devDept.Geometry.Vector3D = targetVec.Clone
                            backVec.TransformBy(RF2SF)
                            shVec_SF.X = backVec.X
                            shVec_SF.Y = backVec.Y
                            shVec_SF.Z = backVec.Z - detect
                            srch_WireColorChange(RNo, False)
                            Return True
                        End If
                    End If
            End Select
        End If
        ' Reached on a frame failure, an unhandled type, or a vYobi search whose last probe found
        ' no contact.
        srch_WireColorChange(RNo, False)
        Return False
    End Function

    ''' <summary>
    ''' Performs the hole-edge searches Vhole and vYobiUp. A probe along W up to maxDown is followed
    ''' by small steps forward along U that dip slightly along W, sized from speed, until a probe no
    ''' longer touches. maxFeed caps the summed step length and ends the search with the FF_View_29
    ''' message. The final move depends on both detect and speed.
    ''' </summary>
    Public Function srch_Execute3(RNo As Integer, SP As Byte, startPos_RF As devDept.Geometry.Point3D, startEul_RF As devDept.Geometry.Point3D _
                                  , type As Integer, vec_RF As devDept.Geometry.Vector3D, speed As Integer _
                                  , maxDown As Integer, maxFeed As Integer, detect As Integer _
                                  , ByRef rPos_RF As devDept.Geometry.Point3D, ByRef shVec_SF As devDept.Geometry.Vector3D _
                                  , ByRef dist As Double, ByRef message As String) As Boolean
        dist = 0
        Dim vspd As Integer = 0
        Dim rate As Double = 1.0
        ' This slower probe rate applies only inside the stepping loop; the first downward probe
        ' uses rate.
        Dim detectRate As Double = 0.1 '0.2は微妙ダメ
        Dim U_RF_VEC3 As New devDept.Geometry.Vector3D
        Dim V_RF_VEC3 As New devDept.Geometry.Vector3D
        Dim W_RF_VEC3 As New devDept.Geometry.Vector3D
        Dim RF2SF As New devDept.Geometry.Transformation(1.0)
        If srch_GetSearchMatrix(vec_RF, U_RF_VEC3, V_RF_VEC3, W_RF_VEC3, RF2SF) = True Then
            If srch_MoveRobot(True, vspd, RNo, SP, startPos_RF, startEul_RF) = False Then
                srch_WireColorChange(RNo, False)
                Return False
            End If
            srch_WireColorChange(RNo, True)
            If srch_CheckTouch(RNo, U_RF_VEC3, message) = True Then
                srch_WireColorChange(RNo, False)
                Return False
            End If
            Select Case type
                Case enSerachType.Vhole, enSerachType.vYobiUp
                    Dim touchPos As New devDept.Geometry.Point3D
                    If srch_OneDir(RNo, W_RF_VEC3, maxDown, rate, touchPos, message) = False Then
                        srch_WireColorChange(RNo, False)
                        Return False
                    End If
                    Dim spd2 As Integer = vspd
                    srch_MoveRobot(True, spd2, RNo, SP, touchPos, startEul_RF)
                    dist = devDept.Geometry.Point3D.Distance(startPos_RF, touchPos)

                    Dim retrytime As Double = 0.01 '0.05だと黄色ピンに吸い込まれる
                    Dim movingtime As Double = 0.002
                    Dim senter_movingRate As Double = 10.0

                    ' Example: speed = 100 gives searchDistance = 100 * 0.002 * 10 = 2, and
                    ' circle_movingDistance = 0.01 * 10 = 0.1.
                    Dim searchDistance As Double = speed * movingtime * senter_movingRate
                    Dim circle_movingDistance As Double = retrytime * senter_movingRate

                    ' U1 goes forward and 0.1 along W, U2 forward and 0.1 against W; with unit
                    ' perpendicular U and W and speed = 100 both are about 2.0025 long.
                    Dim U1_RF_VEC3 As devDept.Geometry.Vector3D = U_RF_VEC3 * searchDistance + W_RF_VEC3 * circle_movingDistance
                    Dim U2_RF_VEC3 As devDept.Geometry.Vector3D = U_RF_VEC3 * searchDistance - W_RF_VEC3 * circle_movingDistance
                    Dim U1_RF_DB As Double = U1_RF_VEC3.Length
                    Dim U2_RF_DB As Double = U2_RF_VEC3.Length


                    ' The lengths are taken before normalizing so that each move can rebuild a
                    ' full step as unit vector times length.
                    U1_RF_VEC3.Normalize() : U2_RF_VEC3.Normalize()

                    ' The loop starts one U2 step from the first contact: forward and slightly
                    ' against W.
                    rPos_RF = touchPos + U2_RF_VEC3 * U2_RF_DB
                    spd2 = vspd
                    If srch_MoveRobot(True, spd2, RNo, SP, rPos_RF, startEul_RF) = False Then
                        srch_WireColorChange(RNo, False)
                        Return False
                    End If
                    dist = dist + devDept.Geometry.Point3D.Distance(touchPos, rPos_RF)

                    Dim check As Double = 0
                    Dim touchCount As Integer = 0
                    ' Each probe may travel one U1 step plus detect; the first probe without
                    ' contact ends the loop normally.
                    While srch_OneDir(RNo, U1_RF_VEC3, U1_RF_DB + detect, detectRate, touchPos, message) = True
                        ' Example: with a step of 2.0025 and maxFeed = 10, the fifth contact
                        ' fails, when check reaches about 10.01.
                        check = check + U1_RF_DB
                        If check >= maxFeed Then
                            srch_WireColorChange(RNo, False)
                            message = My.Resources.ResourceManager.GetString("FF_View_29")
                            Return False
                        End If
                        touchCount = touchCount + 1
                        Dim moveflg As Boolean = False
                        ' The first argument of srch_MoveRobot is True only on every tenth contact
                        ' (10, 20, ...) and False otherwise; every other move in this file passes
                        ' True.
                        If touchCount Mod 10 = 0 Then moveflg = True
                        rPos_RF = touchPos + U2_RF_VEC3 * U2_RF_DB

                        If srch_MoveRobot(moveflg, spd2, RNo, SP, rPos_RF, startEul_RF) = False Then
                            srch_WireColorChange(RNo, False)
                            Return False
                        End If
                        dist = dist + devDept.Geometry.Point3D.Distance(touchPos, rPos_RF) 'maybe doesn't matter
                        srch_WireColorChange(RNo, True)
                    End While

                    If type = enSerachType.Vhole Then

                        ' Scales detect by the ratio of step length to the 0.1 dip; with speed =
                        ' 100 that ratio is about 20.03, so detect = 1 adds about 20 to the final
                        ' move on top of one full step.
                        Dim demipoint_movingRate As Double = U1_RF_DB / circle_movingDistance
                        Dim BeforeMove As devDept.Geometry.Point3D = rPos_RF.Clone

                        rPos_RF = BeforeMove + U1_RF_VEC3 * U1_RF_DB + U1_RF_VEC3 * detect * demipoint_movingRate

                        If srch_MoveRobot(True, spd2, RNo, SP, rPos_RF, startEul_RF) = False Then
                            srch_WireColorChange(RNo, False)
                            Return False
                        End If
                        dist = dist + devDept.Geometry.Point3D.Distance(BeforeMove, rPos_RF)

                        Dim targetVec As devDept.Geometry.Vector3D = (rPos_RF - startPos_RF).AsVector 'relative to Station
                        Dim backVec As devDept.Geometry.Vector3D = targetVec.Clone
                        backVec.TransformBy(RF2SF)
                        shVec_SF.X = backVec.X
                        shVec_SF.Y = backVec.Y
                        shVec_SF.Z = backVec.Z - detect
                        srch_WireColorChange(RNo, False)
                        Return True
                    ElseIf type = enSerachType.vYobiUp Then
                        Dim BeforeMove As devDept.Geometry.Point3D = rPos_RF.Clone

                        '＋なのかー
                        rPos_RF = BeforeMove + U1_RF_DB * U1_RF_VEC3

                        If srch_MoveRobot(True, spd2, RNo, SP, rPos_RF, startEul_RF) = False Then
                            srch_WireColorChange(RNo, False)
                            Return False
                        End If
                        dist = dist + devDept.Geometry.Point3D.Distance(BeforeMove, rPos_RF)

                        Dim targetVec As devDept.Geometry.Vector3D = (rPos_RF - startPos_RF).AsVector 'relative to Station
                        Dim backVec As devDept.Geometry.Vector3D = targetVec.Clone
                        backVec.TransformBy(RF2SF)
                        shVec_SF.X = backVec.X
                        shVec_SF.Y = backVec.Y
                        shVec_SF.Z = backVec.Z
                        srch_WireColorChange(RNo, False)
                        Return True
                    End If
            End Select
        End If
        ' Reached when the frame cannot be built or type is neither Vhole nor vYobiUp.
        srch_WireColorChange(RNo, False)
        Return False
    End Function
    ''' <summary>
    ''' Reads a direction from joint mark 2 through Instance.JointMarkPosiGet and maps it through
    ''' the inverse of robot g_CommRobot's combined offset transform; the position it also returns
    ''' is discarded. On failure rtnVec is not transformed and message receives the FF_View_32 text.
    ''' </summary>
    Public Function srch_getArrow(ByRef rtnVec As devDept.Geometry.Vector3D, ByRef message As String) As Boolean
        Dim touchPos_RB As New devDept.Geometry.Point3D
        If Instance.JointMarkPosiGet(2, touchPos_RB, rtnVec) Then
            Dim back2Before As New devDept.Geometry.Transformation(1.0)
            back2Before = m_rbtOffsetMatrix(g_CommRobot).Clone
            Dim before2Station As New devDept.Geometry.Transformation(1.0)
            before2Station = getOffsetSouchiMatrix(g_CommRobot, Nothing).Clone
            Dim back2Station As New devDept.Geometry.Transformation(1.0)
            ' The product applies m_rbtOffsetMatrix first and the getOffsetSouchiMatrix result
            ' second.
            back2Station = before2Station * back2Before
            ' After inversion the vector passes back through both offsets in reverse order, the
            ' getOffsetSouchiMatrix one first.
            back2Station.Invert()
            rtnVec.TransformBy(back2Station)
            Return True
        Else
            message = My.Resources.ResourceManager.GetString("FF_View_32")
            Return False
        End If
    End Function
End Class
