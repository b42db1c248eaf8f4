' Runs the search-shift workflow for one robot. It turns a command's space-separated parameter
' string into direction, arrow, point and posture values, asks the shared frmView instance to
' compute a search start or run a search, moves the robot, and checks joint limits.
' SetSrchDirPosi, SetSrchParamPosi and SetSrchPosi tell callers which item holds each value for a
' TypeNo. The detect, spindle and base items from SetSrchPosi are the same items that SetSrchParam
' reads back as arrow, spindle and point values. MoveStart, MoveEnd and ChkLimit each load the
' command definition into m_DataInfo before calling SetSrchParam, which depends on it, and they
' address the robot through m_RbtNo, so SetRbtNo must be called first.
Option Explicit On

Imports devDept.Geometry

Public Class ClsSearchShift
    ''' <summary>
    ''' Robot number used by MoveStart, MoveEnd and ChkLimit; it stays 0 until SetRbtNo is called.
    ''' SrcShiftExec takes its own RbtNo argument instead.
    ''' </summary>
    Private m_RbtNo As Integer
    Private m_CJobDef As ClsJobDefine
    Private m_CmdInfo As ClsJobDefine.CMD_INFO
    ''' <summary>
    ''' Item layout of the current command, refilled by GetDefineSem in each public method that
    ''' parses a parameter string; SetSrchParam maps item indices to token positions through it.
    ''' </summary>
    Private m_DataInfo As New List(Of ClsJobDefine.DATA_INFO)
    ''' <summary>
    ''' Fifteen result bytes for ChkLimit, which writes only indices 0 to 5: 1 marks a joint angle
    ''' out of range, and 99 at index 0 marks a failed Cbtop.
    ''' </summary>
    Private m_LimitRes(14) As Byte

    WriteOnly Property SetRbtNo() As Integer
        Set(ByVal value As Integer)
            m_RbtNo = value
        End Set
    End Property


    ''' <summary>
    ''' Get Limit Result
    ''' </summary>
    ReadOnly Property GetLimitRes() As Byte()
        Get
            Return m_LimitRes
        End Get
    End Property

    ''' <summary>
    ''' Get shift direction
    ''' </summary>
    ''' <returns> True  : Successfully
    ''' False : Error occurred</returns>
    Public Function GetSrchShiftDir(ByRef Dir() As Double) As Boolean
        Dim Ret As Boolean = True
        Dim ErrMsg As String = ""
        Dim vDir As Vector3D = New devDept.Geometry.Vector3D
        ' srch_getArrow fills vDir and ErrMsg; Dir needs at least three elements and is left
        ' untouched on failure.
        Ret = frmView.Instance.srch_getArrow(vDir, ErrMsg)
        If Ret Then

            Dir(0) = vDir.X
            Dir(1) = vDir.Y
            Dir(2) = vDir.Z
        End If
        If Not Ret Then
            Call MessageBox.Show(ErrMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End If
        Return Ret
    End Function

    ''' <summary>
    ''' Searching Shift Execution
    ''' </summary>
    ''' <param name="Param">Detecting parameters</param>
    ''' <param name="Dir">Search Direction</param>
    ''' <param name="Detect">Detect point </param>
    ''' <param name="Sp">Spindle Post</param>
    ''' <param name="Base">Robot base coordinate</param>
    ''' <returns> True  : Successfully
    ''' False : Error occurred</returns>
    Public Function SrcShiftExec(ByVal RbtNo As Integer, ByVal TypeNo As Integer, ByVal Param() As Integer,
                                 ByRef Dir() As Double, ByRef Detect() As Double, ByRef Sp As Integer, ByRef [Base]() As Double) As Boolean
        Dim ErrMsg As String = ""
        Dim Ret As Boolean = True
        Dim CmdNo As Byte = 0
        Dim vDir As Vector3D = New Vector3D
        Dim vDetectPt As Vector3D = New Vector3D
        Dim pBase As Point3D = New Point3D
        Dim pSP As Point3D = New Point3D
        Dim pSHift As Point3D = New Point3D()
        Dim ScaleD As Double
        Dim ActualD As Double


        ' Dir and Detect are used as three-element arrays and Base as a six-element array, by
        ' position.
        vDir.X = Dir(0)
        vDir.Y = Dir(1)
        vDir.Z = Dir(2)

        'Spindle Post
        Call frmView.Instance.srch_getCurrentPosition(RbtNo, CmdNo, pSP, pSHift)

        Sp = CmdNo

        ' TypeNo selects the search routine and how many Param entries it uses: three for 1 to 5
        ' and 8, seven for 6 and 7, four for 9 and 11, matching the array lengths SetSrchParamPosi
        ' returns. Any other value, including 10, fails with a message.
        Select Case TypeNo
            Case 1, 2, 3, 4, 5, 8
                Ret = frmView.Instance.srch_Execute1(RbtNo, CmdNo, pSP, pSHift, TypeNo, vDir,
                                                Param(0), Param(1), Param(2), pBase, vDetectPt, ScaleD, ActualD, ErrMsg)
            Case 6, 7
                Ret = frmView.Instance.srch_Execute2(RbtNo, CmdNo, pSP, pSHift, TypeNo, vDir,
                                                Param(0), Param(1), Param(2), Param(3), Param(4), Param(5), Param(6),
                                               pBase, vDetectPt, ScaleD, ErrMsg, Nothing)
            Case 9, 11
                Ret = frmView.Instance.srch_Execute3(RbtNo, CmdNo, pSP, pSHift, TypeNo, vDir,
                                                Param(0), Param(1), Param(2), Param(3), pBase, vDetectPt, ScaleD, ErrMsg)
            Case Else
                Ret = False
                ErrMsg = "TypeNo Error"
        End Select
        ' On success Base holds the base point in 0 to 2 and the shift point in 3 to 5; on failure
        ' none of the output arrays is written.
        If Ret Then
            Detect(0) = vDetectPt.X
            Detect(1) = vDetectPt.Y
            Detect(2) = vDetectPt.Z

            [Base](0) = pBase.X
            [Base](1) = pBase.Y
            [Base](2) = pBase.Z

            [Base](3) = pSHift.X
            [Base](4) = pSHift.Y
            [Base](5) = pSHift.Z
        Else
            Call MessageBox.Show(ErrMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        Return Ret
    End Function

    ''' <summary>
    ''' Search Shift movement start
    ''' </summary>
    Public Sub MoveStart(ByVal CmdNo As Integer, ByVal TypeNo As Integer, ByVal Param As String)

        Dim ErrMsg As String
        Dim Ret As Boolean
        Dim SrchPara(11) As Double
        Dim SrchOption(2) As Integer
        Dim vDir As Vector3D
        Dim vArw As Vector3D
        Dim pCur As Point3D
        Dim pStart As Point3D
        Dim pCurSP As Point3D
        Dim Spindle As Byte


        ' GetDefineSem must run first because it refreshes m_DataInfo, which SetSrchParam needs to
        ' locate tokens. An unknown CmdNo and TypeNo pair ends the call without a message.
        m_CJobDef = ClsJobDefine.Instance

        Ret = m_CJobDef.GetDefineSem(CByte(CmdNo), CByte(TypeNo), m_CmdInfo, m_DataInfo)
        If Ret = False Then Exit Sub

        'Data In command
        Call SetSrchParam(TypeNo, Param, SrchPara, SrchOption)
        ' SrchPara layout from SetSrchParam: 0 to 2 direction, 3 to 5 arrow, 6 to 8 current point,
        ' 9 to 11 the values passed as pCurSP. Entries whose item is absent stay 0.
        vDir = New Vector3D(SrchPara(0), SrchPara(1), SrchPara(2))
        vArw = New Vector3D(SrchPara(3), SrchPara(4), SrchPara(5))
        pCur = New Point3D(SrchPara(6), SrchPara(7), SrchPara(8))
        pStart = New Point3D()
        pCurSP = New Point3D(SrchPara(9), SrchPara(10), SrchPara(11))

        ' SrchOption(0) holds the spindle bits parsed from a base-2 token; CType throws
        ' OverflowException for values above 255.
        Spindle = CType(SrchOption(0), Byte)

        ' The start point is computed from direction, arrow and current point, using SrchOption(1)
        ' and SrchOption(2), which stay 0 when the type has no such item.
        Ret = frmView.Instance.srch_getStartPosition(TypeNo, vDir, vArw, pCur, pStart,
                                                      SrchOption(1), SrchOption(2))

        If Ret = False Then
            ErrMsg = "srch_getStartPosition() Error"
            Call MessageBox.Show(ErrMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            'Move Robot
            Call frmView.Instance.srch_MoveRobot(True, 0, CByte(m_RbtNo), Spindle, pStart, pCurSP)
        End If

    End Sub

    ''' <summary>
    ''' Search Shift movement end
    ''' </summary>
    Public Sub MoveEnd(ByVal CmdNo As Integer, ByVal TypeNo As Integer, ByVal Param As String)
        Dim Ret As Boolean
        Dim SrchPara(11) As Double
        Dim SrchOption(2) As Integer
        Dim pCur As Point3D
        Dim pCurSP As Point3D
        Dim Spindle As Byte

        m_CJobDef = ClsJobDefine.Instance

        ' As in MoveStart, the definition must be loaded before the string is parsed.
        Ret = m_CJobDef.GetDefineSem(CByte(CmdNo), CByte(TypeNo), m_CmdInfo, m_DataInfo)
        If Ret = False Then Exit Sub

        'Data In command
        Call SetSrchParam(TypeNo, Param, SrchPara, SrchOption)
        pCur = New Point3D(SrchPara(6), SrchPara(7), SrchPara(8))
        pCurSP = New Point3D(SrchPara(9), SrchPara(10), SrchPara(11))


        Spindle = CType(SrchOption(0), Byte)

        'Move Robot
        Call frmView.Instance.srch_MoveRobot(True, 0, CByte(m_RbtNo), Spindle, pCur, pCurSP)
    End Sub

    ''' <summary>
    ''' Search Shift Position Setting
    ''' </summary>
    ''' <param name="DataPos">Search direction Position(X,Y,Z)</param>
    Public Sub SetSrchDirPosi(ByVal TypeNo As Integer, ByRef DataPos() As Integer)

        ' Fills DataPos(0) to (2) with the item indices of the direction vector, the same indices
        ' SetSrchParam reads. DataPos needs three elements and is left unchanged for a TypeNo not
        ' listed, such as 10.
        Select Case TypeNo
            Case 1
                DataPos(0) = 6
                DataPos(1) = 7
                DataPos(2) = 8
            Case 2, 3, 4, 5, 8
                DataPos(0) = 7
                DataPos(1) = 8
                DataPos(2) = 9
            Case 6, 7
                DataPos(0) = 12
                DataPos(1) = 13
                DataPos(2) = 14
            Case 9, 11
                DataPos(0) = 9
                DataPos(1) = 10
                DataPos(2) = 11
        End Select


    End Sub
    ''' <summary>
    ''' Search Shift Parameter Position Setting
    ''' </summary>
    Public Function SetSrchParamPosi(ByVal TypeNo As Integer) As Integer()
        Dim DataPos() As Integer = Nothing
        Dim i As Integer


        ' Returns the item indices of the search parameters, in the order SrcShiftExec passes
        ' Param to the search routine. For a TypeNo not listed, the result is Nothing.
        Select Case TypeNo
            Case 1
                ReDim DataPos(2)
                For i = 0 To 2
                    DataPos(i) = 3 + i
                    'Direction
                Next
            Case 2, 3, 4, 5
                ReDim DataPos(2)
                For i = 0 To 2
                    DataPos(i) = 4 + i
                    'Arrow vector
                Next

            Case 6, 7
                ReDim DataPos(6)
                DataPos(0) = 3  'number of searches
                DataPos(1) = 5  'spindle
                DataPos(2) = 6  'master moving distance
                DataPos(3) = 7  'slave moving distance
                DataPos(4) = 8  'master limit distance
                DataPos(5) = 10 'coordinate
                DataPos(6) = 11 'compensation inc/exc
            Case 8
                ReDim DataPos(2)
                For i = 0 To 2
                    DataPos(i) = 2 + i
                Next
            Case 9, 11
                ReDim DataPos(3)
                DataPos(0) = 3  'spindle no.
                DataPos(1) = 5  'Registration command
                DataPos(2) = 7  'tool no.
                DataPos(3) = 8  'coordinate
        End Select

        Return DataPos

    End Function

    ''' <summary>
    ''' Search Shift Position Setting
    ''' </summary>
    ''' <param name="DetectPosi">Search position Position(X,Y,Z)</param>
    ''' <param name="SpPosi">Spindle position </param>
    ''' <param name="BasePosi">Robot Position</param>
    Public Function SetSrchPosi(ByVal TypeNo As Integer, ByRef DetectPosi() As Integer,
                                ByRef SpPosi As Integer, ByRef [BasePosi]() As Integer) As Boolean
        Dim Ret As Boolean = True
        Dim i As Integer

        ' Tells callers where SrcShiftExec results belong: Detect in DetectPosi, Sp in SpPosi and
        ' the six Base values in BasePosi. For type 1 these are items 9 to 11, 13 and 14 to 19,
        ' which SetSrchParam later reads as arrow, spindle and point values. DetectPosi needs
        ' three elements and BasePosi six.
        Select Case TypeNo
            Case 1
                For i = 0 To 2
                    DetectPosi(i) = 9 + i
                Next

                SpPosi = 13
                For i = 0 To 5
                    BasePosi(i) = 14 + i
                Next
            Case 2, 3, 4, 5, 8
                For i = 0 To 2
                    DetectPosi(i) = 10 + i
                Next

                SpPosi = 14
                For i = 0 To 5
                    BasePosi(i) = 15 + i
                Next
            Case 6, 7
                For i = 0 To 2
                    DetectPosi(i) = 15 + i
                Next

                SpPosi = 19
                For i = 0 To 5
                    BasePosi(i) = 20 + i
                Next
            Case 9, 11
                For i = 0 To 2
                    DetectPosi(i) = 12 + i
                Next

                SpPosi = 16
                For i = 0 To 5
                    BasePosi(i) = 17 + i
                Next
            ' Unlisted types return False without touching the arrays.
            Case Else
                Ret = False

        End Select

        Return Ret

    End Function

    ''' <summary>
    ''' Search Shift Parameter Position Setting
    ''' </summary>
    ''' <param name="Param"> Command string</param>
    ''' <param name="Vec">Double 3x4 + 3</param>
    ''' <param name="SrchPara">Integer 3</param>
    Private Sub SetSrchParam(ByVal TypeNo As Integer, ByVal Param As String, ByRef Vec() As Double, ByRef SrchPara() As Integer)
        ' Tokens are split on single spaces, so two spaces in a row give an empty token that still
        ' counts as a position.
        Dim ParamVal As String() = Split(Param, " ")
        ' DataPos holds twelve item indices in Vec order: direction, arrow, then six point and
        ' posture values. SrchOption holds three more item indices, where -1 means the type has no
        ' such item.
        Dim DataPos(11) As Integer
        Dim SrchOption(2) As Integer
        Dim i As Integer
        Dim t As Integer
        Dim dataInfo As ClsDataInfo = New ClsDataInfo

        ' For a TypeNo not listed, both tables stay all zero, so every entry reads item 0.
        Select Case TypeNo
            Case 1
                'Direction
                For i = 0 To 2
                    DataPos(i) = 6 + i
                Next
                'Arrow vector
                For i = 0 To 2
                    DataPos(i + 3) = 9 + i
                Next
                For i = 0 To 5
                    DataPos(i + 6) = 14 + i
                Next

                'Search option(Spindle,Limit,Com)
                SrchOption(0) = 13
                SrchOption(1) = 4
                SrchOption(2) = -1

            Case 2, 3, 4, 5
                'Direction
                For i = 0 To 2
                    DataPos(i) = 7 + i
                Next
                'Arrow vector
                For i = 0 To 2
                    DataPos(i + 3) = 10 + i
                Next

                For i = 0 To 5
                    DataPos(i + 6) = 15 + i
                Next

                'Search option(Spindle,Limit,Com)
                SrchOption(0) = 14
                SrchOption(1) = 5
                SrchOption(2) = -1

            Case 6, 7
                'Direction
                For i = 0 To 2
                    DataPos(i) = 12 + i
                Next
                'Arrow vector
                For i = 0 To 2
                    DataPos(i + 3) = 15 + i
                Next

                For i = 0 To 5
                    DataPos(i + 6) = 20 + i
                Next

                'Search option(Spindle,Limit,Com)
                SrchOption(0) = 19
                SrchOption(1) = 6
                SrchOption(2) = 7
            Case 8
                'Direction(+-X Y Z)
                For i = 0 To 2
                    DataPos(i) = 7 + i
                Next
                'Arrow vector
                For i = 0 To 2
                    DataPos(i + 3) = 10 + i
                Next

                For i = 0 To 5
                    DataPos(i + 6) = 15 + i
                Next

                'Search option(Spindle,Limit,Com)
                SrchOption(0) = 14
                SrchOption(1) = 3
                SrchOption(2) = -1
            Case 9, 11
                'Direction(+-X Y Z)
                For i = 0 To 2
                    DataPos(i) = 9 + i
                Next
                'Arrow vector
                For i = 0 To 2
                    DataPos(i + 3) = 12 + i
                Next

                For i = 0 To 5
                    DataPos(i + 6) = 17 + i
                Next

                'Search option(Spindle,Limit,Com)
                SrchOption(0) = 16
                SrchOption(1) = -1
                SrchOption(2) = 8
        End Select

        ' GetItemPos turns an item index into a token position. A negative result skips the entry
        ' and leaves Vec(i) as the caller passed it, which is 0 for the fresh arrays used here.
        ' Double.Parse throws on a non-numeric token and follows the current culture.
        For i = 0 To DataPos.Length - 1
            t = dataInfo.GetItemPos(DataPos(i), m_DataInfo)
            If t < 0 Then
                Continue For
            End If

            Vec(i) = Double.Parse(ParamVal(t))
        Next

        For i = 0 To SrchOption.Length - 1
            If SrchOption(i) = -1 Then
                Continue For
            End If

            t = dataInfo.GetItemPos(SrchOption(i), m_DataInfo)
            If t < 0 Then
                Continue For
            End If

            If i = 0 Then
                ' The spindle token is a binary string, so "101" gives 5; the other options are
                ' parsed as decimal.
                SrchPara(i) = Convert.ToInt32(ParamVal(t), 2)
            Else
                SrchPara(i) = Integer.Parse(ParamVal(t))
            End If


        Next


    End Sub

    ''' <summary>
    ''' Check the Limit Vlaue
    ''' </summary>
    '''<param name="Limit">{Min, Max}{..,..,...,,,.}</param>
    Public Function ChkLimit(ByVal CmdNo As Integer, ByVal TypeNo As Integer, ByVal Param As String, ByVal Limit(,) As Double) As Integer
        Dim ErrMsg As String
        Dim Ret As Boolean
        Dim SrchPara(11) As Double
        Dim SrchOption(2) As Integer
        Dim vDir As Vector3D
        Dim vArw As Vector3D
        Dim pCur As Point3D
        Dim pStart As Point3D
        Dim pCurSP As Point3D
        Dim Spindle As Byte
        Dim editCmm As ClsJobEditCmm


        m_CJobDef = ClsJobDefine.Instance

        Ret = m_CJobDef.GetDefineSem(CByte(CmdNo), CByte(TypeNo), m_CmdInfo, m_DataInfo)
        If Ret = False Then Return -1

        'Data In command
        Call SetSrchParam(TypeNo, Param, SrchPara, SrchOption)
        ' ArrayClear is called with 0 on m_LimitRes before any check, so only flags set by this
        ' call are reported.
        editCmm = New ClsJobEditCmm
        editCmm.ArrayClear(CByte(0), m_LimitRes)
        vDir = New Vector3D(SrchPara(0), SrchPara(1), SrchPara(2))
        vArw = New Vector3D(SrchPara(3), SrchPara(4), SrchPara(5))
        pCur = New Point3D(SrchPara(6), SrchPara(7), SrchPara(8))
        pStart = New Point3D()
        pCurSP = New Point3D(SrchPara(9), SrchPara(10), SrchPara(11))

        Spindle = CType(SrchOption(0), Byte)

        Ret = frmView.Instance.srch_getStartPosition(TypeNo, vDir, vArw, pCur, pStart,
                                                      SrchOption(1), SrchOption(2))

        If Ret = False Then
            ErrMsg = "srch_getStartPosition() Error"
            Call MessageBox.Show(ErrMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        Else
            ' With no kinematic model for this robot, no angle is checked and 1 is returned with
            ' no flag set here.
            If g_RobotKinematic(m_RbtNo, 1) Is Nothing Then Return 1
            'Move Robot
            With g_RobotKinematic(m_RbtNo, 1)
                .sp = Spindle
                ' Position values are divided by 1000 for the kinematic model, so 1500 becomes
                ' 1.5, while posture values pass through unchanged.
                .X = pStart.X / 1000
                .Y = pStart.Y / 1000
                .Z = pStart.Z / 1000
                .a = pCurSP.X
                .b = pCurSP.Y
                .c = pCurSP.Z
                ' In a single-line If, both statements after Then belong to it: a failed Cbtop
                ' marks index 0 with 99 and returns before any angle is compared.
                If .Cbtop(True) = False Then m_LimitRes(0) = CType(99, Byte) : Return 1
                ' Each of the six angles is checked against Limit(i, 0) as minimum and Limit(i, 1)
                ' as maximum. With limits -90 and 90, an angle of 95 sets m_LimitRes(i) to 1,
                ' while a value exactly on a bound passes.
                For i As Integer = 0 To 5
                    Dim CurVal As Double = CType(.angle(i), Double)
                    If CurVal < Limit(i, 0) Or CurVal > Limit(i, 1) Then
                        m_LimitRes(i) = CType(1, Byte)
                    End If
                Next
            End With
        End If
        ' 1 means the check ran, and callers read GetLimitRes to see which axes failed; -1 means
        ' the definition or the start position could not be obtained.
        Return 1
    End Function

End Class
