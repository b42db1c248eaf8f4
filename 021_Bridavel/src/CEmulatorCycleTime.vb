' Tracks, for one robot, how much time goes to each cycle-time status, and splits that time into
' per-job records that can be written to an Excel workbook. Each Update call classifies the
' robot's present state from the shared g_CommPosition and g_CycleTimeFactors entries for
' m_RobotIndex. It then measures the milliseconds since the last recorded sample and credits them
' to m_Summary and m_TimeLine. When a job ends, CheckChangeSheet copies those two into the history
' lists and starts fresh ones, and OutputFile later renders up to the ten newest histories. Clear
' must run before Update or OutputFile, because only Clear creates the history lists.
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.ComTypes

Public Class CEmulatorCycleTime
    ''' <summary>
    ''' Snapshot of one sample: the adjusted tick count, its classified status and whether a job was
    ''' in progress. As a structure it is copied by value, so assigning m_Current to m_Previous
    ''' freezes that sample.
    ''' </summary>
    Public Structure EmulatorTickInfo
        Public InProcess As Boolean
        Public Status As enCycleTimeStatus
        Public Ticks As UInt64

        Sub Clear()
            InProcess = False
            Status = enCycleTimeStatus.Disable
            Ticks = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Function codes are looked up after spaces are removed. They only keep a job open when the
    ''' previous sample was already in process, because they fail the job-code pattern. Several
    ''' codes share one status; for example, all three retry codes count as Retry.
    ''' </summary>
    Private ReadOnly mc_KommicsFuncCodeDict As Dictionary(Of String, enCycleTimeStatus) =
                New Dictionary(Of String, enCycleTimeStatus) From
                    {
                        {"$WireCut", enCycleTimeStatus.WireCut},
                        {"$Cleaner", enCycleTimeStatus.Cleaning},
                        {"$TipChange", enCycleTimeStatus.TipChange},
                        {"$ChipChange", enCycleTimeStatus.TipChange},
                        {"$Retry662", enCycleTimeStatus.Retry},
                        {"$Retry663", enCycleTimeStatus.Retry},
                        {"$Retry666", enCycleTimeStatus.Retry}
                        }

    ''' <summary>
    ''' Maps OperationStatus to a status for a job sample that passed all earlier checks. Zero never
    ''' reaches this lookup because it is classified as PlannedStop first, and any value outside 1
    ''' to 7 makes SetCurrentData throw.
    ''' </summary>
    Private ReadOnly mc_OperationTypeDict As Dictionary(Of Byte, enCycleTimeStatus) =
                New Dictionary(Of Byte, enCycleTimeStatus) From
                    {
                        {1, enCycleTimeStatus.Weld},
                        {2, enCycleTimeStatus.Move},
                        {3, enCycleTimeStatus.Wait},
                        {4, enCycleTimeStatus.Search},
                        {5, enCycleTimeStatus.Search},
                        {6, enCycleTimeStatus.Wait},
                        {7, enCycleTimeStatus.Move}
                        }

    ''' <summary>
    ''' Milliseconds credited since the current job started. It is reset to zero whenever an
    ''' in-process sample follows a sample that was not in process.
    ''' </summary>
    Public Property TotalTime As UInt64
    Public Property Status As enCycleTimeStatus
    Private m_RobotIndex As Integer

    ''' <summary>
    ''' m_Previous is the sample that time is measured from. It only advances once at least 1000 ms
    ''' have built up, so shorter gaps add up across calls.
    ''' </summary>
    Public m_Current As EmulatorTickInfo
    Public m_Previous As EmulatorTickInfo

    ''' <summary>
    ''' One entry per finished job, each a copy of m_Summary or m_TimeLine; these lists are created
    ''' only by Clear.
    ''' </summary>
    Private m_SummaryHistory As List(Of List(Of UInt64))
    Private m_TimeLineHistory As List(Of List(Of TimeLineItem))

    ''' <summary>
    ''' Per-status millisecond totals for the open job, indexed by the status's integer value, which
    ''' is why it is filled with 15 slots.
    ''' </summary>
    Private m_Summary As List(Of UInt64)
    Private m_TimeLine As List(Of TimeLineItem)
    Public m_StatusDefinition As Dictionary(Of enCycleTimeStatus, StatusDefinition) = New Dictionary(Of enCycleTimeStatus, StatusDefinition)()
    ''' <summary>
    ''' Set when CheckExistData pushes the unfinished job into history, so CheckTmpData knows it has
    ''' an entry to remove.
    ''' </summary>
    Private m_TmpAdd As Boolean = False

    Private Structure TimeLineItem
        Public Status As enCycleTimeStatus
        Public ms As UInt64
    End Structure

    ''' <summary>
    ''' Extra milliseconds added to every tick reading. It grows with each SetCurrentDataSearch
    ''' call, and only Clear resets it.
    ''' </summary>
    Private m_AdjustTick As Long
    ''' <summary>
    ''' Raised by SetCurrentData when an in-process job stops, and consumed by CheckChangeSheet at
    ''' the end of the same Update.
    ''' </summary>
    Private m_ChangeSheetFlag As Boolean = False
    ''' <summary>
    ''' Makes the next Update label its sample as Search, whatever SetCurrentData decided.
    ''' </summary>
    Private m_SearchPending As Boolean = False

    ''' <summary>
    ''' The summary gets 15 zero slots, one per status index used by Update and OutputFile; the
    ''' history lists are left for Clear to create.
    ''' </summary>
    Public Sub New(rbtNo As Integer)
        m_RobotIndex = rbtNo
        InitStatusDifinition()
        m_Summary = New List(Of UInt64)
        For i = 0 To 14
            m_Summary.Add(0)
        Next
        m_TimeLine = New List(Of TimeLineItem)
    End Sub

    ''' <summary>
    ''' Returns the tracker to its starting state, also dropping every archived job and the search
    ''' tick offset.
    ''' </summary>
    Public Sub Clear()
        m_Current.Clear()
        m_Previous.Clear()
        TotalTime = 0
        Status = enCycleTimeStatus.Disable
        m_Summary = New List(Of UInt64)
        For i = 0 To 14
            m_Summary.Add(0)
        Next
        m_TimeLine = New List(Of TimeLineItem)
        m_TimeLineHistory = New List(Of List(Of TimeLineItem))
        m_SummaryHistory = New List(Of List(Of UInt64))
        m_AdjustTick = 0
    End Sub


    ''' <summary>
    ''' Each status gets a colour and a resource string, which OutputFile uses for cell fill and
    ''' text. A status with no entry here makes GetText, GetColor and OutputFile throw
    ''' KeyNotFoundException.
    ''' </summary>
    Private Sub InitStatusDifinition()
        m_StatusDefinition.Clear()
        m_StatusDefinition.Add(enCycleTimeStatus.Disable, New StatusDefinition(Color.Transparent, "----------------"))
        m_StatusDefinition.Add(enCycleTimeStatus.PowerDown, New StatusDefinition(Color.FromArgb(211, 211, 211), "EmulatorPowerDown"))
        m_StatusDefinition.Add(enCycleTimeStatus.Pause, New StatusDefinition(Color.FromArgb(255, 45, 45), "EmulatorPause"))
        m_StatusDefinition.Add(enCycleTimeStatus.OtherCompany, New StatusDefinition(Color.FromArgb(95, 158, 160), "EmulatorOtherCompany"))
        m_StatusDefinition.Add(enCycleTimeStatus.Teach, New StatusDefinition(Color.FromArgb(255, 120, 0), "EmulatorTeach"))
        m_StatusDefinition.Add(enCycleTimeStatus.ErrStop, New StatusDefinition(Color.FromArgb(238, 130, 238), "EmulatorErrStop"))
        m_StatusDefinition.Add(enCycleTimeStatus.PlannedStop, New StatusDefinition(Color.FromArgb(255, 179, 179), "EmulatorPlannedStop"))
        m_StatusDefinition.Add(enCycleTimeStatus.WireCut, New StatusDefinition(Color.FromArgb(255, 255, 0), "EmulatorWireCut"))
        m_StatusDefinition.Add(enCycleTimeStatus.Cleaning, New StatusDefinition(Color.FromArgb(255, 255, 0), "EmulatorCleaning"))
        m_StatusDefinition.Add(enCycleTimeStatus.TipChange, New StatusDefinition(Color.FromArgb(255, 255, 0), "EmulatorTipChange"))
        m_StatusDefinition.Add(enCycleTimeStatus.Retry, New StatusDefinition(Color.FromArgb(128, 96, 0), "EmulatorRetry"))
        m_StatusDefinition.Add(enCycleTimeStatus.Weld, New StatusDefinition(Color.FromArgb(0, 208, 94), "EmulatorWelding"))
        m_StatusDefinition.Add(enCycleTimeStatus.Move, New StatusDefinition(Color.FromArgb(113, 255, 177), "EmulatorMoving"))
        m_StatusDefinition.Add(enCycleTimeStatus.Wait, New StatusDefinition(Color.FromArgb(191, 143, 0), "EmulatorWaiting"))
        m_StatusDefinition.Add(enCycleTimeStatus.Search, New StatusDefinition(Color.FromArgb(134, 252, 54), "EmulatorSearching"))
    End Sub

    Public Function GetText(status As enCycleTimeStatus) As String
        Return m_StatusDefinition(status).text
    End Function

    Public Function GetColor(status As enCycleTimeStatus) As Color
        Return m_StatusDefinition(status).color
    End Function

    Public Structure StatusDefinition
        Public color As Color
        Public text As String

        Sub New(_color As Color, _key As String)
            color = _color
            ' A key beginning with a dash gives empty text, so Disable shows a blank label instead
            ' of doing a resource lookup.
            text = If(_key(0) = "-", "", My.Resources.ResourceManager.GetString(_key))
        End Sub
    End Structure

    ''' <summary>
    ''' Operation modes that classify a sample as Teach.
    ''' </summary>
    Const mc_TeachingMode As Byte = 3
    Const mc_TryingMode As Byte = 5

    ''' <summary>
    ''' Classifies the present state into m_Current by testing in a fixed priority: power, empty
    ''' code, '@' code, job or function code, teach mode, error, zero operation status, function
    ''' code, then operation type. Earlier checks win, so a robot in error while in teach mode
    ''' reports Teach. A non-process result right after an in-process sample raises
    ''' m_ChangeSheetFlag to close the job. The first in-process sample after a non-process one
    ''' resets TotalTime.
    ''' </summary>
    Public Sub SetCurrentData()
        ' The search offset is added so readings stay in step after SetCurrentDataSearch.
        m_Current.Ticks = CULng(g_CycleTimeFactors(m_RobotIndex).Ticks + m_AdjustTick)
        m_Current.InProcess = False
        If (Not g_CommPosition(m_RobotIndex).bOpen) Then
            m_Current.Status = enCycleTimeStatus.PowerDown
            If m_Previous.InProcess Then
                m_ChangeSheetFlag = True
            End If
            Exit Sub
        End If
        If (String.IsNullOrEmpty(g_CycleTimeFactors(m_RobotIndex).KomMicsCode)) Then
            m_Current.Status = enCycleTimeStatus.Pause
            If m_Previous.InProcess Then
                m_ChangeSheetFlag = True
            End If
            Exit Sub
        End If
        ' The empty case already exited above, so the code has at least one character here.
        If g_CycleTimeFactors(m_RobotIndex).KomMicsCode.Substring(0, 1) = "@" Then
            m_Current.Status = enCycleTimeStatus.OtherCompany
            If m_Previous.InProcess Then
                m_ChangeSheetFlag = True
            End If
            Exit Sub
        End If
        ' Dashes and spaces are stripped before matching, so "ABCDE-12345" counts as a job code:
        ' 10 letters or digits, optionally followed by 2 more.
        If Text.RegularExpressions.Regex.IsMatch(g_CycleTimeFactors(m_RobotIndex).KomMicsCode.Replace("-", "").Replace(" ", ""), "^[A-Za-z0-9]{10}([A-Za-z0-9]{2})?$") Then
            m_Current.InProcess = True
            If Not m_Previous.InProcess Then
                TotalTime = 0
            End If
        Else
            ' A code that is not a job code only continues a job that is already running, and then
            ' only if it is a known function code. Otherwise the sample is OtherCompany, and a
            ' running job is closed.
            If m_Previous.InProcess Then
                If Not mc_KommicsFuncCodeDict.ContainsKey(g_CycleTimeFactors(m_RobotIndex).KomMicsCode.Replace(" ", "")) Then
                    m_Current.Status = enCycleTimeStatus.OtherCompany
                    If m_Previous.InProcess Then
                        m_ChangeSheetFlag = True
                    End If
                    Exit Sub
                End If
            Else
                m_Current.Status = enCycleTimeStatus.OtherCompany
                Exit Sub
            End If
        End If
        If g_CycleTimeFactors(m_RobotIndex).OperationMode = mc_TeachingMode OrElse g_CycleTimeFactors(m_RobotIndex).OperationMode = mc_TryingMode Then
            m_Current.Status = enCycleTimeStatus.Teach
            m_Current.InProcess = True
            If Not m_Previous.InProcess Then
                TotalTime = 0
            End If
            Exit Sub
        End If

        If g_CycleTimeFactors(m_RobotIndex).ErrorNo <> 0 Then
            m_Current.Status = enCycleTimeStatus.ErrStop
            m_Current.InProcess = True
            If Not m_Previous.InProcess Then
                TotalTime = 0
            End If
            Exit Sub
        End If

        ' A zero operation status is read as a planned stop before the operation type table is
        ' consulted.
        If g_CycleTimeFactors(m_RobotIndex).OperationStatus = 0 Then
            m_Current.Status = enCycleTimeStatus.PlannedStop
            m_Current.InProcess = True
            If Not m_Previous.InProcess Then
                TotalTime = 0
            End If
            Exit Sub
        End If

        ' A job code that is not also a function code falls through to the operation type, while a
        ' function code sets its own status instead.
        If Not mc_KommicsFuncCodeDict.ContainsKey(g_CycleTimeFactors(m_RobotIndex).KomMicsCode.Replace(" ", "")) Then
            If Not m_Current.InProcess Then
                m_Current.Status = enCycleTimeStatus.OtherCompany
                If m_Previous.InProcess Then
                    m_ChangeSheetFlag = True
                End If
                Exit Sub
            End If
        Else
            m_Current.InProcess = True
            If Not m_Previous.InProcess Then
                TotalTime = 0
            End If
            m_Current.Status = mc_KommicsFuncCodeDict(g_CycleTimeFactors(m_RobotIndex).KomMicsCode.Replace(" ", ""))
            Exit Sub
        End If

        ' Reaching here means a job code with a nonzero OperationStatus. An unmapped value raises
        ' an exception carrying the robot index and that value.
        If Not mc_OperationTypeDict.ContainsKey(g_CycleTimeFactors(m_RobotIndex).OperationStatus) Then
            Throw New Exception($"R{m_RobotIndex} Unexpected Error {System.Reflection.MethodBase.GetCurrentMethod().Name} L{GetLineNumber(406)} status={g_CycleTimeFactors(m_RobotIndex).OperationStatus}")
        End If
        m_Current.InProcess = True
        If Not m_Previous.InProcess Then
            TotalTime = 0
        End If
        m_Current.Status = mc_OperationTypeDict(g_CycleTimeFactors(m_RobotIndex).OperationStatus)
    End Sub


    ''' <summary>
    ''' Records a search lasting ms by pushing the tick offset forward and then sampling, so the
    ''' added time is credited as Search. Example: previous at 10000, reading 10500 and ms 800 gives
    ''' 11300, which is 1300 ms of Search.
    ''' </summary>
    Public Sub SetCurrentDataSearch(ms As UInt64)
        m_SearchPending = True
        m_AdjustTick += ms
        Call Update()
    End Sub

    ''' <summary>
    ''' Samples once: classify, measure, credit, then check for a job boundary. Gaps under 1000 ms
    ''' are not recorded yet and m_Previous stays put, so they add up. For example, 600 ms and then
    ''' 700 ms gives one 1300 ms item under the status seen at the second call.
    ''' </summary>
    Public Sub Update()
        SetCurrentData()
        If m_SearchPending Then
            m_SearchPending = False
            m_Current.Status = enCycleTimeStatus.Search
        End If
        Dim ms As UInt64 = CalcCycleTime()
        If 1000 <= ms Then
            ' The status's integer value indexes the 15-slot summary.
            m_Summary(m_Current.Status) += ms
            Dim temp As TimeLineItem
            temp.ms = ms
            temp.Status = m_Current.Status
            m_TimeLine.Add(temp)


            m_Previous = m_Current
            TotalTime += ms
        End If
        ' After a job is archived, zeroing the previous ticks makes the next CalcCycleTime take
        ' its own sample as the baseline and return 0.
        If CheckChangeSheet(ms) Then
            m_Previous.Ticks = 0
        End If
    End Sub

    ''' <summary>
    ''' Returns the milliseconds between the current and previous samples. A zero previous tick
    ''' count means there is no baseline yet, so the current sample becomes the baseline and 0 is
    ''' returned. A current count below the baseline throws.
    ''' </summary>
    Public Function CalcCycleTime() As UInt64
        If m_Previous.Ticks = 0 Then
            m_Previous.Ticks = m_Current.Ticks
            m_Previous.Status = m_Current.Status
            m_Previous.InProcess = m_Current.InProcess
            Return 0
        End If
        If m_Current.Ticks < m_Previous.Ticks Then
            Throw New Exception($"R{m_RobotIndex} Unexpected Error {System.Reflection.MethodBase.GetCurrentMethod().Name} L{GetLineNumber(488)} Current={m_Current.Ticks} Previous={m_Previous.Ticks}")
        End If
        Return m_Current.Ticks - m_Previous.Ticks
    End Function


    ''' <summary>
    ''' Writes at most the ten newest archived jobs, two sheets each: per-status totals in whole
    ''' seconds, and a timeline in 1000 ms rows. With 13 archives, index starts at 3, and jobs 4 to
    ''' 13 get sheet numbers 1 to 10.
    ''' </summary>
    Public Sub OutputFile(ByRef workbook As ClosedXML.Excel.XLWorkbook)

        Dim Length As Integer
        Dim index As Integer = 0
        If m_SummaryHistory.Count <= 10 Then
            Length = m_SummaryHistory.Count
            index = 0
        Else
            Length = 10
            index = m_SummaryHistory.Count - 10
        End If

        For iNo As Integer = 0 To Length - 1
            Dim ws1 As ClosedXML.Excel.IXLWorksheet = Nothing
            Dim ws2 As ClosedXML.Excel.IXLWorksheet = Nothing

            Dim tmpAllZeroFlag As Boolean = False
            ' A job whose items all have statuses 3 or below is skipped, and its sheet number is
            ' left unused.
            For Each item As TimeLineItem In m_TimeLineHistory(index)
                If 3 < item.Status Then
                    tmpAllZeroFlag = True
                    Exit For
                End If
            Next
            If m_TimeLineHistory(index).Count = 0 OrElse tmpAllZeroFlag = False Then
                index += 1
                Continue For
            End If
            ws1 = workbook.AddWorksheet($"Summary_R{m_RobotIndex + 1}_{iNo + 1}")
            ws2 = workbook.AddWorksheet($"Timeline_R{m_RobotIndex + 1}_{iNo + 1}")
            ws1.Column("A").Width = 23
            ws1.Column("B").Width = 13
            ws2.Column("A").Width = 23
            ws2.Column("B").Width = 13

            ws1.Cell(1, 1).Value = "Status"
            ws1.Cell(1, 2).Value = "Total Time[s]"

            With ws1.Range(1, 1, 1, 2).Style
                .Font.FontColor = ClosedXML.Excel.XLColor.FromHtml("#000000")
                .Border.OutsideBorder = ClosedXML.Excel.XLBorderStyleValues.Thin
                .Border.InsideBorder = ClosedXML.Excel.XLBorderStyleValues.Thin
                .Font.FontName = "Calibri"
                .Font.FontSize = 11
                .Font.Bold = False
                .Font.Italic = False
            End With


            ' Statuses 4 to 14 go to rows 2 to 12, one row per status, with milliseconds floored
            ' to seconds; for example, 2999 ms prints 2.
            For i As Integer = 0 To 14
                If i <= 3 Then
                    'disable, PowerDown, Pause, Othercompany
                    Continue For
                End If
                ws1.Cell(i - 2, 1).Value = m_StatusDefinition(i).text
                ws1.Cell(i - 2, 1).Style.Fill.BackgroundColor = ClosedXML.Excel.XLColor.FromColor(m_StatusDefinition(i).color)
                ws1.Cell(i - 2, 2).Value = Math.Floor(m_SummaryHistory(index)(i) / 1000).ToString
                With ws1.Range(i - 2, 1, i - 2, 2).Style
                    .Font.FontColor = ClosedXML.Excel.XLColor.FromHtml("#000000")
                    .Border.OutsideBorder = ClosedXML.Excel.XLBorderStyleValues.Thin
                    .Border.InsideBorder = ClosedXML.Excel.XLBorderStyleValues.Thin
                    .Font.FontName = "Calibri"
                    .Font.FontSize = 11
                    .Font.Bold = False
                    .Font.Italic = False
                End With

            Next

            Dim row As Integer = 1
            ws2.Cell(row, 1).Value = "status"
            ws2.Cell(row, 2).Value = "time[ms]"
            row += 1
            Dim tmp As Integer = 0
            Dim saveLastItem As New TimeLineItem
            ' Each item is cut into 1000 ms rows carrying its status, and the remainder is carried
            ' into the next item. Example: 400 ms carried plus a 2300 ms item gives 2700, so two
            ' 1000 rows under that item's status, with 700 carried on.
            For Each item As TimeLineItem In m_TimeLineHistory(index)
                If item.Status <= 3 Then
                    'disable, PowerDown, Pause, Othercompany
                    Continue For
                End If
                Dim ms As UInt64 = item.ms + tmp
                Do Until 1000 > ms
                    ws2.Cell(row, 1).Value = m_StatusDefinition(item.Status).text
                    ws2.Cell(row, 1).Style.Fill.BackgroundColor = ClosedXML.Excel.XLColor.FromColor(m_StatusDefinition(item.Status).color)
                    ws2.Cell(row, 2).Value = 1000.ToString
                    ms = ms - 1000
                    row += 1
                Loop
                ' tmp always holds a remainder below 1000. After the loop it is written as a final
                ' row under the last written item's status, and it can be 0.
                tmp = ms
                saveLastItem = item
            Next
            'last data
            ws2.Cell(row, 1).Value = m_StatusDefinition(saveLastItem.Status).text
            ws2.Cell(row, 1).Style.Fill.BackgroundColor = ClosedXML.Excel.XLColor.FromColor(m_StatusDefinition(saveLastItem.Status).color)
            ws2.Cell(row, 2).Value = tmp.ToString
            With ws2.Range(1, 1, row, 2).Style
                .Border.OutsideBorder = ClosedXML.Excel.XLBorderStyleValues.Thin
                .Border.InsideBorder = ClosedXML.Excel.XLBorderStyleValues.Thin
                .Font.FontColor = ClosedXML.Excel.XLColor.FromHtml("#000000")

                .Font.FontName = "Calibri"
                .Font.FontSize = 11
                .Font.Bold = False
                .Font.Italic = False
            End With
            index += 1
        Next
    End Sub

    ''' <summary>
    ''' Reports whether there is anything to output. A non-empty open job is appended to history as
    ''' a temporary archive so OutputFile includes it, and m_TmpAdd marks this for CheckTmpData.
    ''' </summary>
    Public Function CheckExistData() As Boolean
        If 0 < m_TimeLine.Count Then
            'm_Summary or m_TimeLine exist
            Call m_SummaryHistory.Add(New List(Of UInt64)(m_Summary))
            Call m_TimeLineHistory.Add(New List(Of TimeLineItem)(m_TimeLine))
            m_TmpAdd = True
            Return True
        Else
            If 0 < m_SummaryHistory.Count Then
                Return True
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Removes the temporary archive added by CheckExistData. The flag records only one append, so
    ''' each CheckExistData that archives the open job should be followed by one CheckTmpData before
    ''' the next call.
    ''' </summary>
    Public Sub CheckTmpData()
        If m_TmpAdd = True Then
            'remove last data
            m_SummaryHistory.RemoveAt(m_SummaryHistory.Count - 1)
            m_TimeLineHistory.RemoveAt(m_TimeLineHistory.Count - 1)
        End If
        m_TmpAdd = False
    End Sub
    ''' <summary>
    ''' check change sheet
    ''' </summary>
    Public Function CheckChangeSheet(ms As UInt64) As Boolean

        Dim ret As Boolean = False
        If m_ChangeSheetFlag Then
            Dim temp As TimeLineItem
            If 0 < m_TimeLine.Count Then
                ' A gap of 1000 ms or more was already credited by Update, so only a shorter
                ' remainder is added here.
                If ms < 1000 Then
                    m_Summary(m_Previous.Status) += ms
                    temp.ms = ms
                    temp.Status = m_Previous.Status
                    m_TimeLine.Add(temp)
                    m_Previous = m_Current
                    TotalTime += ms
                End If

                Call m_SummaryHistory.Add(New List(Of UInt64)(m_Summary))
                Call m_TimeLineHistory.Add(New List(Of TimeLineItem)(m_TimeLine))
                ret = True
            End If
            m_Summary = New List(Of UInt64)
            For i As Integer = 0 To 14
                m_Summary.Add(0)
            Next
            m_TimeLine.Clear()
            ' Rebases the previous sample so time before the boundary is not counted in the new
            ' job.
            m_Previous.Ticks = m_Current.Ticks
            m_ChangeSheetFlag = False
            Return ret
        End If
        Return ret
    End Function

End Class
