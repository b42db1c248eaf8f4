' Keeps an ordered list of stored poses for one unit number (RNo), each drawn as a cone marker in
' an Eyeshot workspace block, with optional lines joining the visible markers in list order. Add,
' Insert and SetData fill a Pos from a 15-by-2 array, EntityCreate turns it into a ConicalBar, and
' AddToView places it in the block that m_Frame selects. m_PosList, m_MarkList and m_ItemVisible
' are parallel lists that every mutating method keeps aligned by index. ApplyVisibility recomputes
' each marker's visibility from the global and per-item flags and rebuilds the lines from scratch.
' In the C_OF frame, markers are placed in the parent block of frmView.Instance.m_JointMark(3) and
' moved by the inverse of the joint transform that GetMatrix builds.
Imports System.Drawing
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports System.Math
Imports System.Collections.Generic

Public Class CCone
    ''' <summary>
    ''' C_ALPHA80 is the alpha given to unselected markers; C_ALPHA255 is the channel maximum that
    ''' MakeLightColor blends toward.
    ''' </summary>
    Private Const C_ALPHA80 As Integer = 80
    Private Const C_ALPHA255 As Integer = 255
    ''' <summary>
    ''' Tolerance below which cvtoe treats the approach vector's X and Y as zero; cetov uses the
    ''' same value as a literal to snap small sines and cosines to zero.
    ''' </summary>
    Private Const ConstEpsilonAlmostZero As Single = 0.0000873F
    ''' <summary>
    ''' C_RF and C_OF are the two values m_Frame can take; C_RF (0) also serves as the slot index
    ''' into the two-element *_RF arrays in GetMatrix.
    ''' </summary>
    Public Const C_RF As Integer = 0
    Public Const C_OF As Integer = 1
    ''' <summary>
    ''' Changing this directly or through FrameNo does not move existing markers; ChangeFrame
    ''' rebuilds them in the new frame.
    ''' </summary>
    Public m_Frame As Integer
    Private m_LineVisible As Boolean
    ''' <summary>
    ''' One stored point. Each *_RF array has two slots, filled from columns 0 and 1 of the caller's
    ''' array, but only slot 0 is read when drawing. In this class the *_OF fields are written only
    ''' by CopyTo.
    ''' </summary>
    Public Class Pos
        Public commandNo As Integer
        Public typeNo As Integer
        Public isSelect As Boolean
        Public isPosition As Boolean
        Public pointNo As Integer
        Public X_RF(1) As Double
        Public Y_RF(1) As Double
        Public Z_RF(1) As Double
        Public A_RF(1) As Double
        Public B_RF(1) As Double
        Public C_RF(1) As Double
        Public R_RF(1) As Double
        Public S_RF(1) As Double
        Public T_RF(1) As Double
        Public U_RF(1) As Double
        Public V_RF(1) As Double
        Public W_RF(1) As Double
        Public J_RF(1) As Double
        Public K_RF(1) As Double
        Public L_RF(1) As Double
        Public X_OF As Double
        Public Y_OF As Double
        Public Z_OF As Double
        Public A_OF As Double
        Public B_OF As Double
        Public C_OF As Double
        Public stepNo As Integer

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Copies array elements one by one, so the target keeps its own arrays and does not share
        ''' them with the source.
        ''' </summary>
        Public Sub CopyTo(target As Pos)
            target.commandNo = Me.commandNo
            target.typeNo = Me.typeNo
            target.isSelect = Me.isSelect
            target.isPosition = Me.isPosition
            target.pointNo = Me.pointNo

            Dim i As Integer
            For i = 0 To 1
                target.X_RF(i) = Me.X_RF(i)
                target.Y_RF(i) = Me.Y_RF(i)
                target.Z_RF(i) = Me.Z_RF(i)
                target.A_RF(i) = Me.A_RF(i)
                target.B_RF(i) = Me.B_RF(i)
                target.C_RF(i) = Me.C_RF(i)
                target.R_RF(i) = Me.R_RF(i)
                target.S_RF(i) = Me.S_RF(i)
                target.T_RF(i) = Me.T_RF(i)
                target.U_RF(i) = Me.U_RF(i)
                target.V_RF(i) = Me.V_RF(i)
                target.W_RF(i) = Me.W_RF(i)
                target.J_RF(i) = Me.J_RF(i)
                target.K_RF(i) = Me.K_RF(i)
                target.L_RF(i) = Me.L_RF(i)
            Next i

            target.X_OF = Me.X_OF
            target.Y_OF = Me.Y_OF
            target.Z_OF = Me.Z_OF
            target.A_OF = Me.A_OF
            target.B_OF = Me.B_OF
            target.C_OF = Me.C_OF
            target.stepNo = Me.stepNo
        End Sub
    End Class

    Private m_RNo As Integer
    Private m_color As Color
    Private m_colorNormal As Color
    ''' <summary>
    ''' Holds one entry per m_PosList entry at the same index; an entry is Nothing when its pose has
    ''' isPosition False, because EntityCreate returns Nothing for it.
    ''' </summary>
    Private m_MarkList As New List(Of ConicalBar)
    Private m_PosList As New List(Of Pos)
    ''' <summary>
    ''' The lines currently added to the view, kept so RemoveLine can take them out again before a
    ''' rebuild.
    ''' </summary>
    Private m_LineList As New EntityList
    Private m_rbtBlockName As String
    ''' <summary>
    ''' The block that C_OF markers were last added to; removal methods also check this block,
    ''' because a marker may sit in either block.
    ''' </summary>
    Private m_ParentName As String
    Private m_GlobalVisible As Boolean = True
    ''' <summary>
    ''' Per-index visibility requested by callers; ApplyVisibility combines it with m_GlobalVisible.
    ''' </summary>
    Private m_ItemVisible As New List(Of Boolean)
    ''' <summary>
    ''' RNo values 0 to 3 choose the marker color, and any other value leaves m_color at its
    ''' default. The unselected color is that color blended halfway to white at alpha 80, so Yellow
    ''' (255,255,0) becomes (255,255,128).
    ''' </summary>
    Public Sub New(RNo As Integer)
        m_RNo = RNo
        Select Case RNo
            Case 0
                m_color = Color.Yellow
            Case 1
                m_color = Color.Blue
            Case 2
                m_color = Color.Green
            Case 3
                m_color = Color.Purple
        End Select

        m_colorNormal = MakeLightColor(m_color, 0.5)
        m_colorNormal = Color.FromArgb(C_ALPHA80, m_colorNormal)

        m_Frame = C_RF
        ' For RNo 2 this is "0_2_0_0_0". C_RF markers and lines go into this block, so it must
        ' already exist in Workspace.Blocks.
        m_rbtBlockName = "0_" & m_RNo.ToString & "_0_0_0"
        m_LineVisible = True
    End Sub

    Public Property RNo As Integer
        Get
            Return m_RNo
        End Get
        Set(value As Integer)
            ' Renames the base block only; existing markers stay in the old block and colors are
            ' not recomputed.
            m_RNo = value
            m_rbtBlockName = "0_" & m_RNo.ToString & "_0_0_0"
        End Set
    End Property
    Public Property FrameNo As Integer
        Get
            Return m_Frame
        End Get
        Set(value As Integer)
            m_Frame = value
        End Set
    End Property
    Public Property LineVisible As Boolean
        Get
            Return m_LineVisible
        End Get
        Set(value As Boolean)
            m_LineVisible = value
            ApplyVisibility()
        End Set
    End Property
    Public Property GlobalVisible As Boolean
        Get
            Return m_GlobalVisible
        End Get
        Set(value As Boolean)
            m_GlobalVisible = value
            ApplyVisibility()
        End Set
    End Property

    Public Property CNColor As Color
        Get
            Return m_color
        End Get
        Set(value As Color)
            m_color = value
        End Set
    End Property

    ''' <summary>
    ''' Overwrites the pose at index, which must already exist in m_PosList and m_MarkList. Rows 0
    ''' to 14 of Pos map to X,Y,Z,A,B,C,R,S,T,U,V,W,J,K,L, and columns 0 and 1 map to the two slots.
    ''' A stepNo of 0 keeps the stored step.
    ''' </summary>
    Public Sub SetData(index As Integer, commandNo As Integer, typeNo As Integer, Optional ByRef Pos(,) As Double = Nothing, Optional pointNo As Integer = 0, Optional stepNo As Integer = 0)
        m_PosList.Item(index).commandNo = commandNo
        m_PosList.Item(index).typeNo = typeNo
        m_PosList.Item(index).pointNo = pointNo
        If Not Equals(stepNo, 0) Then m_PosList.Item(index).stepNo = stepNo
        ' With no array passed, the entry becomes a placeholder with zeroed coordinates and gets
        ' no marker.
        If Equals(Pos, Nothing) Then
            m_PosList.Item(index).isPosition = False
            For i = 0 To 1
                m_PosList.Item(index).X_RF(i) = 0
                m_PosList.Item(index).Y_RF(i) = 0
                m_PosList.Item(index).Z_RF(i) = 0
                m_PosList.Item(index).A_RF(i) = 0
                m_PosList.Item(index).B_RF(i) = 0
                m_PosList.Item(index).C_RF(i) = 0
                m_PosList.Item(index).R_RF(i) = 0
                m_PosList.Item(index).S_RF(i) = 0
                m_PosList.Item(index).T_RF(i) = 0
                m_PosList.Item(index).U_RF(i) = 0
                m_PosList.Item(index).V_RF(i) = 0
                m_PosList.Item(index).W_RF(i) = 0
                m_PosList.Item(index).J_RF(i) = 0
                m_PosList.Item(index).K_RF(i) = 0
                m_PosList.Item(index).L_RF(i) = 0
            Next i
        Else
            m_PosList.Item(index).isPosition = True
            For i = 0 To 1
                m_PosList.Item(index).X_RF(i) = Pos(0, i)
                m_PosList.Item(index).Y_RF(i) = Pos(1, i)
                m_PosList.Item(index).Z_RF(i) = Pos(2, i)
                m_PosList.Item(index).A_RF(i) = Pos(3, i)
                m_PosList.Item(index).B_RF(i) = Pos(4, i)
                m_PosList.Item(index).C_RF(i) = Pos(5, i)
                m_PosList.Item(index).R_RF(i) = Pos(6, i)
                m_PosList.Item(index).S_RF(i) = Pos(7, i)
                m_PosList.Item(index).T_RF(i) = Pos(8, i)
                m_PosList.Item(index).U_RF(i) = Pos(9, i)
                m_PosList.Item(index).V_RF(i) = Pos(10, i)
                m_PosList.Item(index).W_RF(i) = Pos(11, i)
                m_PosList.Item(index).J_RF(i) = Pos(12, i)
                m_PosList.Item(index).K_RF(i) = Pos(13, i)
                m_PosList.Item(index).L_RF(i) = Pos(14, i)
            Next i
        End If

        ' The old marker is removed and the new one inserted at the same index, which keeps
        ' m_MarkList aligned with m_PosList.
        RemoveFromView(m_MarkList(index))
        m_MarkList.RemoveAt(index)
        Dim cone As ConicalBar = EntityCreate(m_PosList.Item(index), index)
        m_MarkList.Insert(index, cone)
        AddToView(cone)

        ' Copies the same coordinates into every positioned entry sharing this nonzero pointNo,
        ' including this one again.
        If Not Equals(pointNo, 0) Then
            reflectDuplicatePoint(pointNo, Pos)
        End If
    End Sub

    Public Sub Regen()
        CType(frmView.Instance.Model1, Global.devDept.Eyeshot.Control.Workspace).Entities.Regen(Nothing)
    End Sub

    ''' <summary>
    ''' Removes markers and lines from the view as well as clearing the lists, so no orphaned
    ''' entities remain in the blocks.
    ''' </summary>
    Public Sub Clear()
        m_PosList.Clear()
        RemoveFromViewMulti(m_MarkList)
        m_MarkList.Clear()
        m_ItemVisible.Clear()
        RemoveLine()
    End Sub

    ''' <summary>
    ''' Appends a pose. m_MarkList.Count is the index the new marker will occupy. Unlike Insert and
    ''' SetData, Add does not copy coordinates to entries with the same pointNo and does not call
    ''' ApplyVisibility, so the lines are not rebuilt.
    ''' </summary>
    Public Sub Add(commandNo As Integer, typeNo As Integer, Optional ByRef Pos(,) As Double = Nothing, Optional pointNo As Integer = 0, Optional stepNo As Integer = 0)
        Dim pos1 As New Pos
        pos1.commandNo = commandNo
        pos1.typeNo = typeNo
        pos1.pointNo = pointNo
        pos1.stepNo = stepNo
        If Equals(Pos, Nothing) Then
            pos1.isPosition = False
            For i = 0 To 1
                pos1.X_RF(i) = 0
                pos1.Y_RF(i) = 0
                pos1.Z_RF(i) = 0
                pos1.A_RF(i) = 0
                pos1.B_RF(i) = 0
                pos1.C_RF(i) = 0
                pos1.R_RF(i) = 0
                pos1.S_RF(i) = 0
                pos1.T_RF(i) = 0
                pos1.U_RF(i) = 0
                pos1.V_RF(i) = 0
                pos1.W_RF(i) = 0
                pos1.J_RF(i) = 0
                pos1.K_RF(i) = 0
                pos1.L_RF(i) = 0
            Next i
        Else
            pos1.isPosition = True
            For i = 0 To 1
                pos1.X_RF(i) = Pos(0, i)
                pos1.Y_RF(i) = Pos(1, i)
                pos1.Z_RF(i) = Pos(2, i)
                pos1.A_RF(i) = Pos(3, i)
                pos1.B_RF(i) = Pos(4, i)
                pos1.C_RF(i) = Pos(5, i)
                pos1.R_RF(i) = Pos(6, i)
                pos1.S_RF(i) = Pos(7, i)
                pos1.T_RF(i) = Pos(8, i)
                pos1.U_RF(i) = Pos(9, i)
                pos1.V_RF(i) = Pos(10, i)
                pos1.W_RF(i) = Pos(11, i)
                pos1.J_RF(i) = Pos(12, i)
                pos1.K_RF(i) = Pos(13, i)
                pos1.L_RF(i) = Pos(14, i)
            Next i
        End If

        m_PosList.Add(pos1)
        Dim cone As ConicalBar = EntityCreate(pos1, m_MarkList.Count)
        m_MarkList.Add(cone)
        m_ItemVisible.Add(True)
        AddToView(cone)
    End Sub

    ''' <summary>
    ''' A negative index is ignored. An index above Count makes m_PosList.Insert throw before any
    ''' list changes, so the lists stay aligned.
    ''' </summary>
    Public Sub Insert(index As Integer, commandNo As Integer, typeNo As Integer, Optional ByRef Pos(,) As Double = Nothing, Optional pointNo As Integer = 0, Optional stepNo As Integer = 0)
        If index < 0 Then Return
        Dim pos1 As New Pos
        pos1.commandNo = commandNo
        pos1.typeNo = typeNo
        pos1.pointNo = pointNo
        pos1.stepNo = stepNo
        If Equals(Pos, Nothing) Then
            pos1.isPosition = False
            For i = 0 To 1
                pos1.X_RF(i) = 0
                pos1.Y_RF(i) = 0
                pos1.Z_RF(i) = 0
                pos1.A_RF(i) = 0
                pos1.B_RF(i) = 0
                pos1.C_RF(i) = 0
                pos1.R_RF(i) = 0
                pos1.S_RF(i) = 0
                pos1.T_RF(i) = 0
                pos1.U_RF(i) = 0
                pos1.V_RF(i) = 0
                pos1.W_RF(i) = 0
                pos1.J_RF(i) = 0
                pos1.K_RF(i) = 0
                pos1.L_RF(i) = 0
            Next i
        Else
            pos1.isPosition = True
            For i = 0 To 1
                pos1.X_RF(i) = Pos(0, i)
                pos1.Y_RF(i) = Pos(1, i)
                pos1.Z_RF(i) = Pos(2, i)
                pos1.A_RF(i) = Pos(3, i)
                pos1.B_RF(i) = Pos(4, i)
                pos1.C_RF(i) = Pos(5, i)
                pos1.R_RF(i) = Pos(6, i)
                pos1.S_RF(i) = Pos(7, i)
                pos1.T_RF(i) = Pos(8, i)
                pos1.U_RF(i) = Pos(9, i)
                pos1.V_RF(i) = Pos(10, i)
                pos1.W_RF(i) = Pos(11, i)
                pos1.J_RF(i) = Pos(12, i)
                pos1.K_RF(i) = Pos(13, i)
                pos1.L_RF(i) = Pos(14, i)
            Next i
        End If

        m_PosList.Insert(index, pos1)
        Dim cone As ConicalBar = EntityCreate(pos1, index)
        m_MarkList.Insert(index, cone)
        m_ItemVisible.Insert(index, True)
        AddToView(cone)

        If pointNo <> 0 Then
            reflectDuplicatePoint(pointNo, Pos)
        End If
    End Sub

    ''' <summary>
    ''' An out-of-range index throws at m_PosList.RemoveAt. ApplyVisibility then rebuilds the lines
    ''' so the removed point drops out of the path.
    ''' </summary>
    Public Sub RemoveAt(index As Integer)
        m_PosList.RemoveAt(index)
        RemoveFromView(m_MarkList(index))
        m_MarkList.RemoveAt(index)
        If index >= 0 AndAlso index < m_ItemVisible.Count Then m_ItemVisible.RemoveAt(index)
        ApplyVisibility()
    End Sub

    ''' <summary>
    ''' Resets every entry to unselected with the light color, then gives the listed indices the
    ''' full m_color. Out-of-range indices are skipped, and passing Nothing only clears the
    ''' selection. Placeholders get the flag but have no marker to color.
    ''' </summary>
    Public Sub Selects(indices() As Integer)
        If m_PosList Is Nothing Then Return
        If m_MarkList Is Nothing Then Return

        Dim n As Integer = Math.Min(m_PosList.Count, m_MarkList.Count)
        For i As Integer = 0 To n - 1
            m_PosList(i).isSelect = False
            If m_MarkList(i) IsNot Nothing Then
                m_MarkList(i).Color = m_colorNormal
            End If
        Next

        If indices Is Nothing Then Return

        For i As Integer = 0 To indices.Length - 1
            Dim idx As Integer = indices(i)
            If idx < 0 OrElse idx >= n Then Continue For

            m_PosList(idx).isSelect = True
            If m_MarkList(idx) IsNot Nothing Then
                m_MarkList(idx).Color = m_color
            End If
        Next
    End Sub

    ''' <summary>
    ''' The old markers and lines are removed while m_ParentName still names the old parent block;
    ''' only after that is the parent re-resolved and every marker recreated in the new frame.
    ''' </summary>
    Public Sub ChangeFrame(frameName As Integer)
        RemoveFromViewMulti(m_MarkList)
        m_MarkList.Clear()
        RemoveLine()
        m_Frame = frameName
        m_ParentName = getParentName(frmView.Instance.m_JointMark(3).Entity)

        Dim i As Integer
        For i = 0 To m_PosList.Count - 1
            Dim cone As ConicalBar = EntityCreate(m_PosList.Item(i), i)
            m_MarkList.Add(cone)
            AddToView(cone)
        Next i
        ApplyVisibility()
    End Sub

    ''' <summary>
    ''' Removes from both the base block and the parent block, because the block a marker went into
    ''' depends on the frame active when it was added.
    ''' </summary>
    Private Sub RemoveFromView(ByRef targetEnt As ConicalBar)
        If targetEnt Is Nothing Then Return

        CType(frmView.Instance.Model1, Global.devDept.Eyeshot.Control.Workspace).Blocks(m_rbtBlockName).Entities.Remove(targetEnt)
        If m_ParentName IsNot Nothing Then
            CType(frmView.Instance.Model1, Global.devDept.Eyeshot.Control.Workspace).Blocks(m_ParentName).Entities.Remove(targetEnt)
        End If
    End Sub

    Private Sub RemoveFromViewMulti(ByRef targetEnts As List(Of ConicalBar))
        If targetEnts Is Nothing Then Return

        CType(frmView.Instance.Model1, Global.devDept.Eyeshot.Control.Workspace).Blocks(m_rbtBlockName).Entities.Remove(targetEnts)
        If m_ParentName IsNot Nothing Then
            CType(frmView.Instance.Model1, Global.devDept.Eyeshot.Control.Workspace).Blocks(m_ParentName).Entities.Remove(targetEnts)
        End If
    End Sub

    ''' <summary>
    ''' Builds a cone whose tip is at the pose's X,Y,Z and whose base lies 25 units back along the
    ''' approach vector that cetov derives from A,B,C. Both the position and the vector are mapped
    ''' through the product of the two offset matrices for this RNo. With A=B=C=0 the approach
    ''' vector is (1,0,0), so under identity matrices the cone runs from (X,Y,Z) to (X-25,Y,Z). Tip
    ''' radius is 0.01, base radius 10, with 50 sides.
    ''' </summary>
    Private Function EntityCreate(p As Pos, index As Integer) As ConicalBar
        If Not p.isPosition Then Return Nothing

        Dim point1 As New Point3D()
        point1 = New Point3D(p.A_RF(0), p.B_RF(0), p.C_RF(0))
        Dim Nvec As New Vector3D
        Dim Ovec As New Vector3D
        Dim Avec As New Vector3D
        cetov(point1, Nvec, Ovec, Avec)

        Dim point2 As New Point3D
        point2.X = p.X_RF(0)
        point2.Y = p.Y_RF(0)
        point2.Z = p.Z_RF(0)

        Dim m_OffsetToolMatrix As New Transformation(1)

        m_OffsetToolMatrix = CType(frmView.Instance.m_rbtOffsetMatrix(m_RNo).Clone, Transformation)
        Dim m_OffsetSouchiToolMatrix As New Transformation(1)
        m_OffsetSouchiToolMatrix = CType(frmView.Instance.getOffsetSouchiMatrix(m_RNo, p).Clone, Transformation)

        Dim m_SouchiMatrix As New Transformation(1)
        m_SouchiMatrix = m_OffsetSouchiToolMatrix * m_OffsetToolMatrix
        point2.TransformBy(m_SouchiMatrix)
        Avec.TransformBy(m_SouchiMatrix)

        Dim point3 As Point3D = point2
        Dim point4 As Point3D = point3 - (Avec * 25).AsPoint
        Dim bottomRadius As Double = 0.01
        Dim topRadius As Double = 10
        Dim sides As Integer = 50
        Dim cone As New ConicalBar(point3, point4, bottomRadius, topRadius, sides)

        cone.ColorMethod = colorMethodType.byEntity

        ' The template at iniEntitydata(33) must have at least 21 comma-separated fields. Field 12
        ' receives the 1-based RNo (RNo 0 gives "1"), and field 20 receives the step number.
        Dim s() As String = frmView.Instance.iniEntitydata(33).ToString.Split(",")
        s(12) = (m_RNo + 1).ToString
        s(20) = p.stepNo.ToString
        cone.EntityData = String.Join(",", s)
        cone.Color = m_colorNormal

        ' C_RF leaves the cone in base coordinates. C_OF applies the inverse of the joint
        ' transform along the parent chain of m_JointMark(3). When that entity is Nothing, the
        ' cone is left unmoved, and AddToView also skips it.
        Select Case m_Frame
            Case C_RF
            Case C_OF
                If frmView.Instance.m_JointMark(3).Entity IsNot Nothing Then
                    Dim blockList As New List(Of String)()
                    blockList = UserUtility.GetParent(CType(frmView.Instance.Model1, Global.devDept.Eyeshot.Control.Workspace).Blocks, frmView.Instance.m_JointMark(3).Entity)

                    Dim m_vf3 As New Transformation(1)
                    m_vf3 = GetMatrix(p, blockList)
                    Dim m_inverseVF3 As New Transformation(1)
                    m_inverseVF3 = CType(m_vf3.Clone, Transformation)
                    m_inverseVF3.Invert()
                    cone.TransformBy(m_inverseVF3)
                End If
        End Select

        Return cone
    End Function

    ''' <summary>
    ''' In C_OF the parent block is re-resolved on every add, and m_ParentName is updated as a side
    ''' effect that later removals rely on. Frame values other than C_RF and C_OF add nothing.
    ''' </summary>
    Private Sub AddToView(ByRef sourceEnt As ConicalBar)
        If sourceEnt Is Nothing Then Return

        Select Case m_Frame
            Case C_RF
                CType(frmView.Instance.Model1, Global.devDept.Eyeshot.Control.Workspace).Blocks(m_rbtBlockName).Entities.Add(sourceEnt)
            Case C_OF
                If frmView.Instance.m_JointMark(3).Entity IsNot Nothing Then
                    m_ParentName = getParentName(frmView.Instance.m_JointMark(3).Entity)
                    CType(frmView.Instance.Model1, Global.devDept.Eyeshot.Control.Workspace).Blocks(m_ParentName).Entities.Add(sourceEnt)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Walks every BlockReference in every block whose name is in ParentList and contains "_". The
    ''' fourth underscore field selects the axis value: 7 to 15 read R_RF through L_RF slot 0, and
    ''' 16 to 30 read g_DevicePosition(field-16). For example, "9" reads T_RF(0) and "18" reads
    ''' g_DevicePosition(2). A zero value contributes nothing. Matching names need a numeric fourth
    ''' field, or CDbl throws.
    ''' </summary>
    Private Function GetMatrix(p As Pos, ParentList As List(Of String)) As Transformation
        Dim retmatrix As New Transformation(1)
        Dim vV As New Double
        ' Offset subtracted from the name field so that 16 maps to g_DevicePosition(0).
        Dim cnt As Integer = 16

        For Each block1 In CType(frmView.Instance.Model1, Global.devDept.Eyeshot.Control.Workspace).Blocks
            For Each ent As Entities.Entity In block1.Entities
                If TypeOf ent Is Entities.BlockReference Then
                    Dim block As Entities.BlockReference = ent
                    If ParentList.Contains(block.BlockName) Then
                        If block.BlockName.Contains("_") Then
                            Dim s As String() = block.BlockName.Split("_")
                            vV = 0.0
                            '7:R_RF 8:S_RF 9:T_RF 10:U_RF 11:V_RF 12:W_RF 13:J_RF 14:K_RF 15:L_RF
                            If CDbl(s(3)) = 7 Then
                                vV = p.R_RF(C_RF)
                            ElseIf CDbl(s(3)) = 8 Then
                                vV = p.S_RF(C_RF)
                            ElseIf CDbl(s(3)) = 9 Then
                                vV = p.T_RF(C_RF)
                            ElseIf CDbl(s(3)) = 10 Then
                                vV = p.U_RF(C_RF)
                            ElseIf CDbl(s(3)) = 11 Then
                                vV = p.V_RF(C_RF)
                            ElseIf CDbl(s(3)) = 12 Then
                                vV = p.W_RF(C_RF)
                            ElseIf CDbl(s(3)) = 13 Then
                                vV = p.J_RF(C_RF)
                            ElseIf CDbl(s(3)) = 14 Then
                                vV = p.K_RF(C_RF)
                            ElseIf CDbl(s(3)) = 15 Then
                                vV = p.L_RF(C_RF)
                            ElseIf (CDbl(s(3)) >= 16 And CDbl(s(3)) <= 30) Then
                                vV = mdlGlobal.g_DevicePosition(CInt(CDbl(s(3)) - cnt))
                            End If

                            ' EntityData field 3 picks the joint kind: 1 rotates by vV degrees
                            ' about an axis through a point, 2 translates along the axis scaled by
                            ' vV, and any other value is ignored. Each result is multiplied onto
                            ' retmatrix in enumeration order.
                            If vV <> 0.0 Then
                                Dim s2 As String() = block.EntityData.ToString.Split(",")
                                If CDbl(s2(3)) = 1 Then
                                    Dim point1 As New Point3D
                                    ' Point and axis are read from fields 13,15,14 and 16,18,17,
                                    ' so the Y value comes from the later field in each group.
                                    point1.X = CDbl(s2(13))
                                    point1.Y = CDbl(s2(15))
                                    point1.Z = CDbl(s2(14))

                                    Dim vec1 As New Vector3D
                                    vec1.X = CDbl(s2(16))
                                    vec1.Y = CDbl(s2(18))
                                    vec1.Z = CDbl(s2(17))

                                    Dim m_vf As New Transformation(1)
                                    m_vf.Rotation(Utility.DegToRad(vV), vec1, point1)
                                    retmatrix *= m_vf
                                ElseIf CDbl(s2(3)) = 2 Then
                                    Dim vec1 As New Vector3D
                                    vec1.X = CDbl(s2(16))
                                    vec1.Y = CDbl(s2(18))
                                    vec1.Z = CDbl(s2(17))
                                    vec1 *= vV

                                    Dim m_vfp As New Transformation(1)
                                    m_vfp.Translation(vec1)
                                    retmatrix *= m_vfp
                                End If
                            End If
                        End If
                    End If
                End If
            Next
        Next

        Return retmatrix
    End Function

    ''' <summary>
    ''' Converts A,B,C degrees to radians, snaps any sine or cosine with magnitude at most 0.0000873
    ''' to exactly zero, and builds the n, o and a columns of the rotation. EntityCreate uses only
    ''' aVec. All math here is in Single precision.
    ''' </summary>
    Private Sub cetov(eul As Point3D, ByRef nVec As Vector3D, ByRef oVec As Vector3D, ByRef aVec As Vector3D)
        Dim ca, sa, cb, sb, cc, sc As Single
        Dim Alpha, Beta, Gamma As Single

        Alpha = eul.X * 3.1415926535897 / 180
        Beta = eul.Y * 3.1415926535897 / 180
        Gamma = eul.Z * 3.1415926535897 / 180

        ca = Cos(Alpha)
        If Abs(ca) <= 0.0000873 Then ca = 0
        sa = Sin(Alpha)
        If Abs(sa) <= 0.0000873 Then sa = 0
        cb = Cos(Beta)
        If Abs(cb) <= 0.0000873 Then cb = 0
        sb = Sin(Beta)
        If Abs(sb) <= 0.0000873 Then sb = 0
        cc = Cos(Gamma)
        If Abs(cc) <= 0.0000873 Then cc = 0
        sc = Sin(Gamma)
        If Abs(sc) <= 0.0000873 Then sc = 0

        nVec.X = ca * sb * cc + sa * sc
        nVec.Y = sa * sb * cc - ca * sc
        nVec.Z = -cb * cc

        oVec.X = ca * sb * sc - sa * cc
        oVec.Y = sa * sb * sc + ca * cc
        oVec.Z = -cb * sc

        aVec.X = ca * cb
        aVec.Y = sa * cb
        aVec.Z = sb
    End Sub

    ''' <summary>
    ''' Recovers A,B,C degrees from the n, o and a vectors. Alpha comes from a.Y and a.X, Gamma from
    ''' -o.Z and -n.Z, and Beta from a.Z through Arcsin.
    ''' </summary>
    Private Sub cvtoe(nVec As Vector3D, oVec As Vector3D, aVec As Vector3D, ByRef eul As Point3D)
        Dim sg, cg, sa, ca, sb, cb As Single

        ' When a.X and a.Y are both within the tolerance of zero, Alpha is taken from -n.Y and
        ' o.Y, and Gamma is computed from a zero first argument and that Alpha.
        If (Abs(aVec.X) <= ConstEpsilonAlmostZero) And (Abs(aVec.Y) <= ConstEpsilonAlmostZero) Then
            sg = 0
            cg = -nVec.Y
            cg = Atn2(cg, oVec.Y)
            sb = Atn2(sg, cg)
        Else
            sg = aVec.Y
            cg = aVec.X
            cg = Atn2(sg, cg)
            sg = -oVec.Z
            cb = -nVec.Z
            sb = Atn2(sg, cb)
        End If

        ' An a.Z that overshoots ±1 by less than 0.0000873 is clamped to exactly ±1 before Arcsin.
        If (1.0 < aVec.Z) And (aVec.Z < 1.0000873) Then
            sa = 1
        ElseIf (-1.0 > aVec.Z) And (aVec.Z > -1.0000873) Then
            sa = -1
        Else
            sa = aVec.Z
        End If
        ca = Arcsin(sa)

        Dim Beta = ca * 180 / Pi
        Dim Gamma = sb * 180 / Pi
        Dim Alpha = cg * 180 / Pi

        eul.X = Alpha
        eul.Y = Beta
        eul.Z = Gamma
    End Sub

    ''' <summary>
    ''' Each marker is shown only if GlobalVisible is on and its m_ItemVisible flag is set; a
    ''' missing flag counts as hidden. Lines are always removed, and recreated only when at least
    ''' two markers are visible. For example, with three markers and the middle one hidden, a single
    ''' line joins the third and the first.
    ''' </summary>
    Private Sub ApplyVisibility()
        Dim i As Integer
        Dim visibleCount As Integer = 0
        For i = 0 To m_MarkList.Count - 1
            If m_MarkList(i) IsNot Nothing Then
                Dim isVisible As Boolean = False
                If i < m_ItemVisible.Count Then
                    isVisible = m_ItemVisible(i)
                End If

                m_MarkList(i).Visible = If(Not m_GlobalVisible, False, isVisible)
                If m_MarkList(i).Visible Then
                    visibleCount += 1
                End If
            End If
        Next

        RemoveLine()
        If m_GlobalVisible AndAlso m_LineVisible AndAlso visibleCount >= 2 Then
            CreateLine()
        End If
    End Sub

    ''' <summary>
    ''' Only positioned entries change, and out-of-range indices are ignored, so a placeholder can
    ''' never be marked visible.
    ''' </summary>
    Public Sub Visible(indices() As Integer, b As Boolean)
        If m_PosList Is Nothing Then Return
        If indices Is Nothing Then Return

        Dim i As Integer
        For i = 0 To indices.Length - 1
            Dim idx As Integer = indices(i)
            If idx >= 0 AndAlso idx < m_PosList.Count AndAlso idx < m_ItemVisible.Count Then
                If m_PosList.Item(idx).isPosition Then m_ItemVisible.Item(idx) = b
            End If
        Next i
        ApplyVisibility()
    End Sub

    ''' <summary>
    ''' Matching indices are collected first and updated afterwards. A pointNo of 0 never matches,
    ''' and placeholders are skipped even if they share the pointNo.
    ''' </summary>
    Private Sub reflectDuplicatePoint(pointNo As Integer, ByRef Pos(,) As Double)
        Dim poslist As New List(Of Integer)
        For i = 0 To m_PosList.Count - 1
            If m_PosList.Item(i).isPosition Then
                If Not Equals(m_PosList.Item(i).pointNo, 0) Then
                    If Equals(m_PosList.Item(i).pointNo, pointNo) Then
                        poslist.Add(i)
                    End If
                End If
            End If
        Next i

        For Each index In poslist
            reflectDuplicatePointSub(index, Pos)
        Next
    End Sub

    ''' <summary>
    ''' Replaces coordinates and the marker as SetData does, but leaves commandNo, typeNo, pointNo
    ''' and stepNo untouched. It calls ApplyVisibility each time, so the lines are rebuilt once per
    ''' matching entry.
    ''' </summary>
    Private Sub reflectDuplicatePointSub(index As Integer, ByRef Pos(,) As Double)
        If Equals(Pos, Nothing) Then
            m_PosList.Item(index).isPosition = False
            For i = 0 To 1
                m_PosList.Item(index).X_RF(i) = 0
                m_PosList.Item(index).Y_RF(i) = 0
                m_PosList.Item(index).Z_RF(i) = 0
                m_PosList.Item(index).A_RF(i) = 0
                m_PosList.Item(index).B_RF(i) = 0
                m_PosList.Item(index).C_RF(i) = 0
                m_PosList.Item(index).R_RF(i) = 0
                m_PosList.Item(index).S_RF(i) = 0
                m_PosList.Item(index).T_RF(i) = 0
                m_PosList.Item(index).U_RF(i) = 0
                m_PosList.Item(index).V_RF(i) = 0
                m_PosList.Item(index).W_RF(i) = 0
                m_PosList.Item(index).J_RF(i) = 0
                m_PosList.Item(index).K_RF(i) = 0
                m_PosList.Item(index).L_RF(i) = 0
            Next i
        Else
            m_PosList.Item(index).isPosition = True
            For i = 0 To 1
                m_PosList.Item(index).X_RF(i) = Pos(0, i)
                m_PosList.Item(index).Y_RF(i) = Pos(1, i)
                m_PosList.Item(index).Z_RF(i) = Pos(2, i)
                m_PosList.Item(index).A_RF(i) = Pos(3, i)
                m_PosList.Item(index).B_RF(i) = Pos(4, i)
                m_PosList.Item(index).C_RF(i) = Pos(5, i)
                m_PosList.Item(index).R_RF(i) = Pos(6, i)
                m_PosList.Item(index).S_RF(i) = Pos(7, i)
                m_PosList.Item(index).T_RF(i) = Pos(8, i)
                m_PosList.Item(index).U_RF(i) = Pos(9, i)
                m_PosList.Item(index).V_RF(i) = Pos(10, i)
                m_PosList.Item(index).W_RF(i) = Pos(11, i)
                m_PosList.Item(index).J_RF(i) = Pos(12, i)
                m_PosList.Item(index).K_RF(i) = Pos(13, i)
                m_PosList.Item(index).L_RF(i) = Pos(14, i)
            Next i
        End If
        RemoveFromView(m_MarkList(index))
        m_MarkList.RemoveAt(index)
        Dim cone As ConicalBar = EntityCreate(m_PosList.Item(index), index)
        m_MarkList.Insert(index, cone)
        AddToView(cone)
        ApplyVisibility()
    End Sub

    ''' <summary>
    ''' Joins each visible marker to the previous visible one by their StartPoint, which is the cone
    ''' tip, in list order. Placeholders and hidden markers are skipped without breaking the chain.
    ''' Because C_OF cones are already transformed, the lines follow the transformed tips.
    ''' </summary>
    Private Sub CreateLine()
        Dim oldcone As ConicalBar = Nothing
        For Each cone As ConicalBar In m_MarkList
            If cone IsNot Nothing Then
                If cone.Visible Then
                    If oldcone IsNot Nothing Then
                        Dim Line1 As New Entities.Line(CType(cone, Bar).StartPoint, CType(oldcone, Bar).StartPoint)
                        Dim s() As String = frmView.Instance.iniEntitydata(0).ToString.Split(",")
                        Line1.EntityData = String.Join(",", s)
                        Line1.ColorMethod = colorMethodType.byEntity
                        Line1.Color = m_color
                        Line1.Selectable = False
                        Line1.LineWeight = 5.0
                        m_LineList.Add(Line1)
                    End If
                    oldcone = CType(cone.Clone, ConicalBar)
                End If
            End If
        Next

        ' In C_OF, the lines are added only when a parent block has already been resolved;
        ' otherwise they stay in m_LineList without being shown.
        Select Case m_Frame
            Case C_RF
                CType(frmView.Instance.Model1, Global.devDept.Eyeshot.Control.Workspace).Blocks(m_rbtBlockName).Entities.AddRange(m_LineList)
            Case C_OF
                If m_ParentName IsNot Nothing Then
                    CType(frmView.Instance.Model1, Global.devDept.Eyeshot.Control.Workspace).Blocks(m_ParentName).Entities.AddRange(m_LineList)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Removes the lines from both possible blocks, then empties the list so the next CreateLine
    ''' starts fresh.
    ''' </summary>
    Private Sub RemoveLine()
        If m_LineList Is Nothing Then Return
        If m_LineList.Count = 0 Then Return

        CType(frmView.Instance.Model1, Global.devDept.Eyeshot.Control.Workspace).Blocks(m_rbtBlockName).Entities.Remove(m_LineList)
        If m_ParentName IsNot Nothing Then
            CType(frmView.Instance.Model1, Global.devDept.Eyeshot.Control.Workspace).Blocks(m_ParentName).Entities.Remove(m_LineList)
        End If
        m_LineList.Clear()
    End Sub

    ''' <summary>
    ''' Reverses the list from UserUtility.GetParent and uses its first element, mapping "RootBlock"
    ''' to the base block name. A Nothing entity or an empty result keeps the current m_ParentName.
    ''' </summary>
    Private Function getParentName(Ent As Entities.Entity) As String
        If Ent Is Nothing Then Return m_ParentName
        Dim blockList As New List(Of String)
        blockList = UserUtility.GetParent(CType(frmView.Instance.Model1, Global.devDept.Eyeshot.Control.Workspace).Blocks, Ent)
        If blockList Is Nothing Then Return m_ParentName
        If blockList.Count = 0 Then Return m_ParentName
        blockList.Reverse()
        If blockList(0) = "RootBlock" Then Return m_rbtBlockName
        Return blockList(0)
    End Function

    ''' <summary>
    ''' Counts marker slots, including Nothing placeholders, so it matches the number of stored
    ''' poses.
    ''' </summary>
    Public Function Count() As Integer
        Return m_MarkList.Count
    End Function

    ''' <summary>
    ''' Moves each channel toward 255 by rate, with rate clamped to 0..1, and keeps the base alpha.
    ''' At rate 0.5 a channel of 0 becomes 128, because CInt rounds 127.5 to the even neighbor.
    ''' </summary>
    Private Function MakeLightColor(ByVal baseColor As System.Drawing.Color, ByVal rate As Double) As System.Drawing.Color
        If rate < 0 Then rate = 0
        If rate > 1 Then rate = 1
        Dim Red As Integer = CInt(baseColor.R + (C_ALPHA255 - baseColor.R) * rate)
        Dim Green As Integer = CInt(baseColor.G + (C_ALPHA255 - baseColor.G) * rate)
        Dim Blue As Integer = CInt(baseColor.B + (C_ALPHA255 - baseColor.B) * rate)
        Return Color.FromArgb(baseColor.A, Red, Green, Blue)
    End Function

    ''' <summary>
    ''' Placeholders and flags beyond m_PosList are forced hidden whatever the argument.
    ''' </summary>
    Public Sub SetAllVisible(visible As Boolean)
        Dim i As Integer
        For i = 0 To m_ItemVisible.Count - 1
            If i < m_PosList.Count AndAlso m_PosList(i).isPosition Then
                m_ItemVisible(i) = visible
            Else
                m_ItemVisible(i) = False
            End If
        Next i
        ApplyVisibility()
    End Sub

    Public Sub ShowAll()
        SetAllVisible(True)
    End Sub

    Public Sub HideAll()
        SetAllVisible(False)
    End Sub

    ''' <summary>
    ''' Hides everything, then shows only listed indices that have a position; passing Nothing
    ''' leaves everything hidden.
    ''' </summary>
    Public Sub SetVisibleOnly(indices() As Integer)
        Dim i As Integer
        For i = 0 To m_ItemVisible.Count - 1
            m_ItemVisible(i) = False
        Next i

        If indices IsNot Nothing Then
            For i = 0 To indices.Length - 1
                Dim idx As Integer = indices(i)
                If idx >= 0 AndAlso idx < m_ItemVisible.Count Then
                    If idx < m_PosList.Count AndAlso m_PosList(idx).isPosition Then
                        m_ItemVisible(idx) = True
                    End If
                End If
            Next i
        End If

        ApplyVisibility()
    End Sub

End Class
