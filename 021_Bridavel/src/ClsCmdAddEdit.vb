''' <summary>
''' Turns typed arguments into a parameter string array for one command and type number, then
''' inserts it as a step through the FrmMain instance passed to the constructor. Most functions
''' first ask the ClsJobDefine singleton for the command's data definitions and return False if it
''' has none. They then place definition names and formatted values in fixed slots. The Boolean
''' returned is the one from AddStep or AddSteps, and HistoryUpDate and StepNo go straight through
''' to the form, so placement and history are handled there. The circular-move functions add two
''' linked steps in one AddSteps call.
''' </summary>
Public Class ClsCmdAddEdit
    ''' <summary>
    ''' Form that receives every step built here; it is set once in the constructor and used by each
    ''' Add function.
    ''' </summary>
    Private m_JobEditForm As FrmMain

    Public Sub New(ByVal JobEditForm As FrmMain)
        m_JobEditForm = JobEditForm
    End Sub

    ''' <summary>
    ''' Builds a 10-slot offset move in which each even slot holds a definition name and the next
    ''' odd slot its value. The offsets get two decimals, so OffsetX 1.5 becomes "1.50". Definitions
    ''' 0 to 4 must exist.
    ''' </summary>
    Public Function AddVSMoveOffsetCmd(ByVal Speed As Integer, _
                                           ByVal Pass As Integer, _
                                           ByVal OffsetX As Decimal, _
                                           ByVal OffsetY As Decimal, _
                                           ByVal OffsetZ As Decimal, _
                                           ByVal HistoryUpDate As Boolean, _
                                           Optional ByVal StepNo As Integer = 0) As Boolean

        Dim Ret As Boolean = False
        Dim NewParam(10 - 1) As String
        Dim m_CJobDef As ClsJobDefine = ClsJobDefine.Instance
        Dim m_CmdInfo As New ClsJobDefine.CMD_INFO
        Dim m_DataInfo As New List(Of ClsJobDefine.DATA_INFO)

        ' GetDefineSem fills m_CmdInfo and m_DataInfo for this command and type pair; on False
        ' nothing is added and the form is left untouched.
        Ret = m_CJobDef.GetDefineSem(VMove, VMove_Offset, m_CmdInfo, m_DataInfo)
        If Ret = False Then Return Ret

        NewParam(0) = m_DataInfo(0).Name
        NewParam(1) = Speed
        NewParam(2) = m_DataInfo(1).Name
        NewParam(3) = Pass.ToString
        NewParam(4) = m_DataInfo(2).Name
        NewParam(5) = OffsetX.ToString("0.00")
        NewParam(6) = m_DataInfo(3).Name
        NewParam(7) = OffsetY.ToString("0.00")
        NewParam(8) = m_DataInfo(4).Name
        NewParam(9) = OffsetZ.ToString("0.00")

        Ret = m_JobEditForm.AddStep(VMove, VMove_Offset, NewParam, HistoryUpDate, StepNo)

        Return Ret
    End Function


    ''' <summary>
    ''' Register-based move where slot 0 is the register number itself, so definition 0's name is
    ''' not written. Definitions 1 and 2 supply the names placed before Speed and Pass, and Speed is
    ''' stored as the text given.
    ''' </summary>
    Public Function AddEXMoveARegCmd(ByVal RegNo As Integer, ByVal Speed As String, ByVal Pass As Integer, ByVal HistoryUpDate As Boolean, Optional ByVal StepNo As Integer = 0) As Boolean

        Dim Ret As Boolean = False
        Dim NewParam(5 - 1) As String
        Dim m_CJobDef As ClsJobDefine = ClsJobDefine.Instance
        Dim m_CmdInfo As New ClsJobDefine.CMD_INFO
        Dim m_DataInfo As New List(Of ClsJobDefine.DATA_INFO)

        Ret = m_CJobDef.GetDefineSem(ExMove, ExMove_AReg, m_CmdInfo, m_DataInfo)
        If Ret = False Then Return Ret

        NewParam(0) = RegNo.ToString
        NewParam(1) = m_DataInfo(1).Name
        NewParam(2) = Speed
        NewParam(3) = m_DataInfo(2).Name
        NewParam(4) = Pass.ToString
       
        Ret = m_JobEditForm.AddStep(ExMove, ExMove_AReg, NewParam, HistoryUpDate, StepNo)

        Return Ret
    End Function

    ''' <summary>
    ''' Same five-slot layout as AddEXMoveARegCmd, under the ExSMove command number.
    ''' </summary>
    Public Function AddEXSMoveARegCmd(ByVal RegNo As Integer, ByVal Speed As String, ByVal Pass As Integer, ByVal HistoryUpDate As Boolean, Optional ByVal StepNo As Integer = 0) As Boolean

        Dim Ret As Boolean = False
        Dim NewParam(5 - 1) As String
        Dim m_CJobDef As ClsJobDefine = ClsJobDefine.Instance
        Dim m_CmdInfo As New ClsJobDefine.CMD_INFO
        Dim m_DataInfo As New List(Of ClsJobDefine.DATA_INFO)

        Ret = m_CJobDef.GetDefineSem(ExSMove, ExSMove_AReg, m_CmdInfo, m_DataInfo)
        If Ret = False Then Return Ret

        NewParam(0) = RegNo.ToString
        NewParam(1) = m_DataInfo(1).Name
        NewParam(2) = Speed
        NewParam(3) = m_DataInfo(2).Name
        NewParam(4) = Pass.ToString

        Ret = m_JobEditForm.AddStep(ExSMove, ExSMove_AReg, NewParam, HistoryUpDate, StepNo)

        Return Ret

    End Function


    ''' <summary>
    ''' Pos is a space-separated position of 32 or 34 values; any other count returns False before
    ''' anything is added.
    ''' </summary>
    Public Function AddEXSMovePosGetCmd(ByVal RegNo As Integer, ByVal Speed As String, ByVal Pass As Integer, ByVal Pos As String, ByVal HistoryUpDate As Boolean, Optional ByVal StepNo As Integer = 0) As Boolean

        Dim Ret As Boolean = False
        Dim NewParam(39 - 1) As String
        Dim m_CJobDef As ClsJobDefine = ClsJobDefine.Instance
        Dim m_CmdInfo As New ClsJobDefine.CMD_INFO
        Dim m_DataInfo As New List(Of ClsJobDefine.DATA_INFO)
        Ret = m_CJobDef.GetDefineSem(ExSMove, ExSMove_PosGet, m_CmdInfo, m_DataInfo)
        If Ret = False Then Return Ret

        ' Split on " " yields one element per space, so doubled spaces produce empty tokens that
        ' count toward the length check below.
        Dim PosVal As String() = Split(Pos, " ")

        If (PosVal.Length <> 32) AndAlso _
           (PosVal.Length <> 34) Then Return False


        NewParam(0) = RegNo.ToString
        NewParam(1) = m_DataInfo(1).Name
        NewParam(2) = Speed
        NewParam(3) = m_DataInfo(2).Name
        NewParam(4) = Pass.ToString
        ' The array has 39 slots, which is 5 + 34. A 34-value position starts at slot 5, while a
        ' 32-value one starts at slot 7 after two blank slots. Either way the position ends at
        ' slot 38, so its later values keep the same indices.
        Dim StartPos As Integer = 5
        If PosVal.Length = 32 Then
            StartPos = 7
            NewParam(5) = ""
            NewParam(6) = ""
        End If
        For LoopCnt As Integer = 0 To PosVal.Length - 1
            NewParam(StartPos + LoopCnt) = PosVal(LoopCnt)
        Next

        Ret = m_JobEditForm.AddStep(ExSMove, ExSMove_PosGet, NewParam, HistoryUpDate, StepNo)

        Return Ret

    End Function

    ''' <summary>
    ''' Adds a circular move as two consecutive steps, ExCMove2 then ExCMove3, with Speed on the
    ''' first and Pass on the second. Both definitions are fetched before anything is built, so if
    ''' either is missing, neither step is added.
    ''' </summary>
    Public Function AddEXCMoveARegCmd(ByVal CMove2RegNo As Integer, ByVal CMove3RegNo As Integer, ByVal Speed As String, ByVal Pass As Integer, ByVal HistoryUpDate As Boolean, Optional ByVal StepNo As Integer = 0) As Boolean

        Dim Ret As Boolean = False
        Dim NewParam1(3 - 1) As String
        Dim NewParam2(3 - 1) As String
        Dim m_CJobDef As ClsJobDefine = ClsJobDefine.Instance
        Dim m_CmdInfo1 As New ClsJobDefine.CMD_INFO
        Dim m_CmdInfo2 As New ClsJobDefine.CMD_INFO
        Dim m_DataInfo1 As New List(Of ClsJobDefine.DATA_INFO)
        Dim m_DataInfo2 As New List(Of ClsJobDefine.DATA_INFO)
        Dim AddStepData(2 - 1) As FrmMain.ADD_STEP_DATA

        Ret = m_CJobDef.GetDefineSem(ExCMove2, ExCMove2_AReg, m_CmdInfo1, m_DataInfo1)
        If Ret = False Then Return Ret

        Ret = m_CJobDef.GetDefineSem(ExCMove3, ExCMove3_AReg, m_CmdInfo2, m_DataInfo2)
        If Ret = False Then Return Ret

        NewParam1(0) = CMove2RegNo.ToString
        NewParam1(1) = m_DataInfo1(1).Name
        NewParam1(2) = Speed

        AddStepData(0).CmdNo = ExCMove2
        AddStepData(0).TypeNo = ExCMove2_AReg
        AddStepData(0).Param = NewParam1

        NewParam2(0) = CMove3RegNo.ToString
        NewParam2(1) = m_DataInfo2(1).Name
        NewParam2(2) = Pass

        AddStepData(1).CmdNo = ExCMove3
        AddStepData(1).TypeNo = ExCMove3_AReg
        AddStepData(1).Param = NewParam2

        ' Both entries go to AddSteps together, so they are inserted at StepNo as one batch rather
        ' than through two separate AddStep calls.
        Ret = m_JobEditForm.AddSteps(AddStepData, HistoryUpDate, StepNo)

        Return Ret

    End Function

    ''' <summary>
    ''' Two-step circular move whose positions arrive as text, each with 32 or 34 space-separated
    ''' values; if either count is wrong, False is returned and no step is added.
    ''' </summary>
    Public Function AddEXCMovePosGetCmd(ByVal CMove2RegNo As Integer, ByVal CMove3RegNo As Integer, ByVal Speed As String, ByVal Pass As Integer, ByVal CMove2Pos As String, ByVal CMove3Pos As String, ByVal HistoryUpDate As Boolean, Optional ByVal StepNo As Integer = 0) As Boolean

        Dim Ret As Boolean = False
        Dim NewParam1(37 - 1) As String
        Dim NewParam2(37 - 1) As String
        Dim m_CJobDef As ClsJobDefine = ClsJobDefine.Instance
        Dim m_CmdInfo1 As New ClsJobDefine.CMD_INFO
        Dim m_CmdInfo2 As New ClsJobDefine.CMD_INFO
        Dim m_DataInfo1 As New List(Of ClsJobDefine.DATA_INFO)
        Dim m_DataInfo2 As New List(Of ClsJobDefine.DATA_INFO)
        Dim AddStepData(2 - 1) As FrmMain.ADD_STEP_DATA
        Dim LoopCnt As Integer


        Ret = m_CJobDef.GetDefineSem(ExCMove2, ExCMove2_PosGet, m_CmdInfo1, m_DataInfo1)
        If Ret = False Then Return Ret

        Ret = m_CJobDef.GetDefineSem(ExCMove3, ExCMove3_PosGet, m_CmdInfo2, m_DataInfo2)
        If Ret = False Then Return Ret

        Dim PosVal1 As String() = Split(CMove2Pos, " ")
        Dim PosVal2 As String() = Split(CMove3Pos, " ")

        If (PosVal1.Length <> 32 AndAlso PosVal1.Length <> 34) OrElse (PosVal2.Length <> 32 AndAlso PosVal2.Length <> 34) Then Return False

        NewParam1(0) = CMove2RegNo.ToString
        NewParam1(1) = m_DataInfo1(1).Name
        NewParam1(2) = Speed
        ' There are 37 slots, which is 3 + 34. A 32-value position is shifted to start at slot 5
        ' behind two blanks, so it fills slots 5 to 36, the same last slot as a 34-value position
        ' starting at 3.
        Dim StartPos As Integer = 3
        If PosVal1.Length = 32 Then
            StartPos = 5
            NewParam1(3) = ""
            NewParam1(4) = ""
        End If

        For LoopCnt = 0 To PosVal1.Length - 1
            NewParam1(StartPos + LoopCnt) = PosVal1(LoopCnt)
        Next

        AddStepData(0).CmdNo = ExCMove2
        AddStepData(0).TypeNo = ExCMove2_PosGet
        AddStepData(0).Param = NewParam1

        NewParam2(0) = CMove3RegNo.ToString
        NewParam2(1) = m_DataInfo2(1).Name
        NewParam2(2) = Pass.ToString
        ' StartPos is reset here because it may still hold 5 from the first position.
        StartPos = 3
        If PosVal2.Length = 32 Then
            StartPos = 5
            NewParam2(3) = ""
            NewParam2(4) = ""
        End If

        For LoopCnt = 0 To PosVal2.Length - 1
            NewParam2(StartPos + LoopCnt) = PosVal2(LoopCnt)
        Next

        AddStepData(1).CmdNo = ExCMove3
        AddStepData(1).TypeNo = ExCMove3_PosGet
        AddStepData(1).Param = NewParam2

        Ret = m_JobEditForm.AddSteps(AddStepData, HistoryUpDate, StepNo)

        If Ret = False Then Return False

        Return Ret

    End Function

    ''' <summary>
    ''' Label step with no definition lookup, using type number 0 and four slots: the number, "[",
    ''' the text and "]".
    ''' </summary>
    Public Function AddLabelCmd(ByVal LabelNo As Integer, ByVal LabelText As String, ByVal HistoryUpDate As Boolean, Optional ByVal StepNo As Integer = 0) As Boolean

        Dim NewParam(4 - 1) As String

        NewParam(0) = LabelNo.ToString
        NewParam(1) = "["
        NewParam(2) = LabelText
        ' replace space to smb
        NewParam(2) = NewParam(2).Replace(" ", vbStx)
        NewParam(3) = "]"

        Return m_JobEditForm.AddStep(Label, 0, NewParam, HistoryUpDate, StepNo)

    End Function

    ''' <summary>
    ''' Writes the value before the name from definition 1, unlike the name-first pairs elsewhere.
    ''' WaitTime gets one decimal, so 2 becomes "2.0".
    ''' </summary>
    Public Function AddWaitTimeCmd(ByVal WaitTime As Decimal, ByVal HistoryUpDate As Boolean, _
                                   Optional ByVal StepNo As Integer = 0) As Boolean

        Dim Ret As Boolean = False
        Dim NewParam(2 - 1) As String
        Dim m_CJobDef As ClsJobDefine = ClsJobDefine.Instance
        Dim m_CmdInfo As New ClsJobDefine.CMD_INFO
        Dim m_DataInfo As New List(Of ClsJobDefine.DATA_INFO)

        ' The command number is qualified with mdlOrderNumber because the bare name WaitTime here
        ' refers to the Decimal parameter.
        Ret = m_CJobDef.GetDefineSem(mdlOrderNumber.WaitTime, 0, m_CmdInfo, m_DataInfo)
        If Ret = False Then Return Ret

        NewParam(0) = WaitTime.ToString("0.0")
        NewParam(1) = m_DataInfo(1).Name

        Ret = m_JobEditForm.AddStep(mdlOrderNumber.WaitTime, 0, NewParam, HistoryUpDate, StepNo)

        Return Ret

    End Function

    ''' <summary>
    ''' Tool shift offset in which Coordinate is a numeric code that is translated into its
    ''' pull-down item text before it is stored.
    ''' </summary>
    Public Function AddToolSftOffsetCmd(ByVal Coordinate As Integer, ByVal OffsetX As Decimal, ByVal OffsetY As Decimal, ByVal OffsetZ As Decimal, _
                                        ByVal OffsetB As Decimal, ByVal HistoryUpDate As Boolean, _
                                        Optional ByVal StepNo As Integer = 0) As Boolean

        Dim Ret As Boolean = False
        Dim NewParam(9 - 1) As String
        Dim m_CJobDef As ClsJobDefine = ClsJobDefine.Instance
        Dim m_CmdInfo As New ClsJobDefine.CMD_INFO
        Dim m_DataInfo As New List(Of ClsJobDefine.DATA_INFO)
        Dim StrArray As String(,) = Nothing
        Dim StrCoordinate As String = ""
        Ret = m_CJobDef.GetDefineSem(ToolSft, ToolSft_Offset, m_CmdInfo, m_DataInfo)
        If Ret = False Then Return Ret

        'Coordinateに対応するI/NOを求める
        m_CJobDef.GetPullDownSem(m_DataInfo(0).PullDown, StrArray)
        ' StrArray has two rows: row 1 holds the values compared with Coordinate's text, and row 0
        ' holds the text that is stored. Length / 2 is therefore the item count, so with 3 items
        ' the loop runs 0 to 2. If nothing matches, StrCoordinate stays empty and the function
        ' returns False.
        For LoopCnt As Integer = 0 To StrArray.Length / 2 - 1
            If StrArray(1, LoopCnt) = Coordinate.ToString Then
                StrCoordinate = StrArray(0, LoopCnt)
                Exit For
            End If
        Next
        If String.IsNullOrEmpty(StrCoordinate) = True Then
            Return False
        End If

        ' Slot 0 holds the pull-down text, followed by name/value pairs for X, Y, Z and B, each
        ' with two decimals.
        NewParam(0) = StrCoordinate
        NewParam(1) = m_DataInfo(1).Name
        NewParam(2) = OffsetX.ToString("0.00")
        NewParam(3) = m_DataInfo(2).Name
        NewParam(4) = OffsetY.ToString("0.00")
        NewParam(5) = m_DataInfo(3).Name
        NewParam(6) = OffsetZ.ToString("0.00")
        NewParam(7) = m_DataInfo(4).Name
        NewParam(8) = OffsetB.ToString("0.00")

        Ret = m_JobEditForm.AddStep(ToolSft, ToolSft_Offset, NewParam, HistoryUpDate, StepNo)

        Return Ret
    End Function


    ''' <summary>
    ''' Two slots: the definition name, then ShiftY with two decimals, so -3 becomes "-3.00".
    ''' </summary>
    Public Function AddLineSftSkipCmd(ByVal ShiftY As Decimal, ByVal HistoryUpDate As Boolean, _
                                      Optional ByVal StepNo As Integer = 0) As Boolean

        Dim Ret As Boolean = False
        Dim NewParam(2 - 1) As String
        Dim m_CJobDef As ClsJobDefine = ClsJobDefine.Instance
        Dim m_CmdInfo As New ClsJobDefine.CMD_INFO
        Dim m_DataInfo As New List(Of ClsJobDefine.DATA_INFO)

        Ret = m_CJobDef.GetDefineSem(LineSft, LineSft_Skip, m_CmdInfo, m_DataInfo)
        If Ret = False Then Return Ret

        NewParam(0) = m_DataInfo(0).Name
        NewParam(1) = ShiftY.ToString("0.00")

        Ret = m_JobEditForm.AddStep(LineSft, LineSft_Skip, NewParam, HistoryUpDate, StepNo)

        Return Ret

    End Function


    ''' <summary>
    ''' Holds a single empty parameter and skips the definition lookup, so nothing can fail before
    ''' AddStep.
    ''' </summary>
    Public Function AddShtCancelCmd(ByVal HistoryUpDate As Boolean, _
                                   Optional ByVal StepNo As Integer = 0) As Boolean

        Dim NewParam(1 - 1) As String

        NewParam(0) = ""

        Return m_JobEditForm.AddStep(SftCancel, SftCancel_All, NewParam, HistoryUpDate, StepNo)

    End Function


    ''' <summary>
    ''' Sine weave that maps Dir through definition 2's pull-down, as AddToolSftOffsetCmd does for
    ''' Coordinate. Values get one decimal except urto, which gets two. Slots 4, 8 and 11 are left
    ''' empty instead of holding a name or value.
    ''' </summary>
    Public Function AddWeaveSinCmd(ByVal Inc As Decimal, ByVal Rot As Decimal, ByVal Dir As Integer, _
                                   ByVal Amp As Decimal, ByVal Freq As Decimal, ByVal urto As Decimal, _
                                ByVal HistoryUpDate As Boolean, Optional ByVal StepNo As Integer = 0) As Boolean

        Dim Ret As Boolean = False
        Dim NewParam(14 - 1) As String
        Dim m_CJobDef As ClsJobDefine = ClsJobDefine.Instance
        Dim m_CmdInfo As New ClsJobDefine.CMD_INFO
        Dim m_DataInfo As New List(Of ClsJobDefine.DATA_INFO)
        Dim StrArray As String(,) = Nothing
        Dim StrDir As String = ""

        Ret = m_CJobDef.GetDefineSem(Weave, Weave_Sin, m_CmdInfo, m_DataInfo)
        If Ret = False Then Return Ret

        'Dir(1(時計回り),-1(反時計回り))に対応するI/NOを求める
        m_CJobDef.GetPullDownSem(m_DataInfo(2).PullDown, StrArray)
        ' Same two-row lookup as for the tool shift; for example, Dir -1 matches the item whose
        ' row 1 reads "-1", and an unmatched Dir returns False.
        For LoopCnt As Integer = 0 To StrArray.Length / 2 - 1
            If StrArray(1, LoopCnt) = Dir.ToString Then
                StrDir = StrArray(0, LoopCnt)
                Exit For
            End If
        Next

        If String.IsNullOrEmpty(StrDir) = True Then
            Return False
        End If

        NewParam(0) = m_DataInfo(0).Name
        NewParam(1) = Inc.ToString("0.0")
        NewParam(2) = m_DataInfo(1).Name
        NewParam(3) = Rot.ToString("0.0")
        NewParam(4) = ""
        NewParam(5) = StrDir
        NewParam(6) = m_DataInfo(3).Name
        NewParam(7) = Amp.ToString("0.0")
        NewParam(8) = ""
        NewParam(9) = Freq.ToString("0.0")
        NewParam(10) = m_DataInfo(5).Name
        NewParam(11) = ""
        NewParam(12) = m_DataInfo(6).Name
        NewParam(13) = urto.ToString("0.00")
        Ret = m_JobEditForm.AddStep(Weave, Weave_Sin, NewParam, HistoryUpDate, StepNo)

        Return Ret

    End Function
    ''' <summary>
    ''' Fill-gap weave with four name/value pairs: Length with two decimals and the three gaps as
    ''' plain integers.
    ''' </summary>
    Public Function AddWeaveFillGapCmd(ByVal Length As Decimal, ByVal BaseGap As Integer, ByVal Gap1 As Integer, _
                                       ByVal Gap2 As Integer, ByVal HistoryUpDate As Boolean, _
                                       Optional ByVal StepNo As Integer = 0) As Boolean

        Dim Ret As Boolean = False
        Dim NewParam(8 - 1) As String
        Dim m_CJobDef As ClsJobDefine = ClsJobDefine.Instance
        Dim m_CmdInfo As New ClsJobDefine.CMD_INFO
        Dim m_DataInfo As New List(Of ClsJobDefine.DATA_INFO)

        Ret = m_CJobDef.GetDefineSem(Weave, Weave_FillGap, m_CmdInfo, m_DataInfo)
        If Ret = False Then Return Ret

        NewParam(0) = m_DataInfo(0).Name
        NewParam(1) = Length.ToString("0.00")
        NewParam(2) = m_DataInfo(1).Name
        NewParam(3) = BaseGap.ToString
        NewParam(4) = m_DataInfo(2).Name
        NewParam(5) = Gap1.ToString
        NewParam(6) = m_DataInfo(3).Name
        NewParam(7) = Gap2.ToString

        Ret = m_JobEditForm.AddStep(Weave, Weave_FillGap, NewParam, HistoryUpDate, StepNo)

        Return Ret

    End Function


    ''' <summary>
    ''' Weld setting with 15 fixed slots. Current and Speed are rounded to whole numbers (150.6
    ''' gives "151"), Volt and Time get one decimal, and the power supply number goes last. Slots 2,
    ''' 3, 6, 9 and 12 are empty, and some values follow another slot rather than a name, so
    ''' positions must match the Weld_Set definition.
    ''' </summary>
    Public Function AddWeldCmd(ByVal Current As Decimal, ByVal Volt As Decimal, ByVal Speed As Decimal, ByVal Time As Decimal, ByVal PowSupNo As Integer, ByVal HistoryUpDate As Boolean, Optional ByVal StepNo As Integer = 0) As Boolean

        Dim Ret As Boolean = False
        Dim NewParam(15 - 1) As String
        Dim m_CJobDef As ClsJobDefine = ClsJobDefine.Instance
        Dim m_CmdInfo As New ClsJobDefine.CMD_INFO
        Dim m_DataInfo As New List(Of ClsJobDefine.DATA_INFO)

        Ret = m_CJobDef.GetDefineSem(Weld, Weld_Set, m_CmdInfo, m_DataInfo)
        If Ret = False Then Return Ret

        NewParam(0) = Current.ToString("0")
        NewParam(1) = m_DataInfo(1).Name
        NewParam(2) = ""
        NewParam(3) = ""
        NewParam(4) = Volt.ToString("0.0")
        NewParam(5) = m_DataInfo(3).Name
        NewParam(6) = ""
        NewParam(7) = m_DataInfo(4).Name
        NewParam(8) = Speed.ToString("0")
        NewParam(9) = ""
        NewParam(10) = Time.ToString("0.0")
        NewParam(11) = m_DataInfo(6).Name
        NewParam(12) = ""
        NewParam(13) = m_DataInfo(7).Name
        NewParam(14) = PowSupNo.ToString

        Ret = m_JobEditForm.AddStep(Weld, Weld_Set, NewParam, HistoryUpDate, StepNo)

        Return Ret

    End Function

    ''' <summary>
    ''' WeldEnd uses type 0 and the same 15-slot width as AddWeldCmd but has no speed. CorrectClear
    ''' goes in slot 12 and the power supply number in slot 14, with names from definitions 1, 3, 5,
    ''' 6 and 7.
    ''' </summary>
    Public Function AddWeldEndCmd(ByVal Current As Decimal, ByVal Volt As Decimal, ByVal Time As Decimal, ByVal CorrectClear As Integer, ByVal PowSupNo As Integer, ByVal HistoryUpDate As Boolean, Optional ByVal StepNo As Integer = 0) As Boolean

        Dim Ret As Boolean = False
        Dim NewParam(15 - 1) As String
        Dim m_CJobDef As ClsJobDefine = ClsJobDefine.Instance
        Dim m_CmdInfo As New ClsJobDefine.CMD_INFO
        Dim m_DataInfo As New List(Of ClsJobDefine.DATA_INFO)

        Ret = m_CJobDef.GetDefineSem(WeldEnd, 0, m_CmdInfo, m_DataInfo)
        If Ret = False Then Return Ret

        NewParam(0) = Current.ToString("0")
        NewParam(1) = m_DataInfo(1).Name
        NewParam(2) = ""
        NewParam(3) = ""
        NewParam(4) = Volt.ToString("0.0")
        NewParam(5) = m_DataInfo(3).Name
        NewParam(6) = ""
        NewParam(7) = ""
        NewParam(8) = Time.ToString("0.0")
        NewParam(9) = m_DataInfo(5).Name
        NewParam(10) = ""
        NewParam(11) = m_DataInfo(6).Name
        NewParam(12) = CorrectClear.ToString
        NewParam(13) = m_DataInfo(7).Name
        NewParam(14) = PowSupNo.ToString

        Ret = m_JobEditForm.AddStep(WeldEnd, 0, NewParam, HistoryUpDate, StepNo)

        Return Ret

    End Function

    ''' <summary>
    ''' Arc sensing track with four name/value pairs; all values are integers written without a
    ''' number format.
    ''' </summary>
    Public Function AddArcSensCmd(ByVal XAim As Integer, ByVal XCorrect As Integer, ByVal ZAim As Integer, _
                                       ByVal ZCorrect As Integer, ByVal HistoryUpDate As Boolean, _
                                       Optional ByVal StepNo As Integer = 0) As Boolean

        Dim Ret As Boolean = False
        Dim NewParam(8 - 1) As String
        Dim m_CJobDef As ClsJobDefine = ClsJobDefine.Instance
        Dim m_CmdInfo As New ClsJobDefine.CMD_INFO
        Dim m_DataInfo As New List(Of ClsJobDefine.DATA_INFO)

        Ret = m_CJobDef.GetDefineSem(ArcSens, ArcSens_Track, m_CmdInfo, m_DataInfo)
        If Ret = False Then Return Ret

        NewParam(0) = m_DataInfo(0).Name
        NewParam(1) = XAim.ToString
        NewParam(2) = m_DataInfo(1).Name
        NewParam(3) = XCorrect.ToString
        NewParam(4) = m_DataInfo(2).Name
        NewParam(5) = ZAim.ToString
        NewParam(6) = m_DataInfo(3).Name
        NewParam(7) = ZCorrect.ToString
    
        Ret = m_JobEditForm.AddStep(ArcSens, ArcSens_Track, NewParam, HistoryUpDate, StepNo)

        Return Ret

    End Function
End Class
