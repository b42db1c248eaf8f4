''' <summary>
''' The class that data commote manupilate.
''' </summary>
Public Class ClsCopyProc
    ''' <summary>
    ''' Holds one saved step row: the command and type numbers parsed from the "CmdNo,TypeNo" text
    ''' in cell 0, and the space-separated parameter text from cell 4.
    ''' </summary>
    Public Structure CMDPARAM_INFO
        ''' <summary>
        ''' Command Number
        ''' </summary>
        Public CmdNo As Integer
        ''' <summary>
        ''' Command Type Number
        ''' </summary>
        Public TypeNo As Integer
        ''' <summary>
        ''' Command Parameter
        ''' </summary>
        Public Param As String
    End Structure

    Private Shared _instance As ClsCopyProc
    ''' <summary>
    ''' Binary semaphore that serializes SaveStep and CopyStep. GetSem waits on it and ReleaseSem
    ''' frees it, so each acquire must be matched by exactly one release.
    ''' </summary>
    Private m_Sem As Threading.Semaphore
    ''' <summary>
    ''' Receives the previous count returned by each Release call.
    ''' </summary>
    Private m_Scnt As Integer
    Private m_CJobDef As ClsJobDefine
    ''' <summary>
    ''' Scratch definition filled by GetDefineSem and shared by every helper below. FindIndex,
    ''' AxisProc and the point routines read whichever command was loaded last, so each caller loads
    ''' the definition it needs before calling them.
    ''' </summary>
    Private m_CmdInfo As ClsJobDefine.CMD_INFO
    Private m_DataInfo As List(Of ClsJobDefine.DATA_INFO)
    Private m_CDataInfo As ClsDataInfo
    Private m_CjobComm As ClsJobEditCmm
    ''' <summary>
    ''' Steps captured by the last SaveStep, in grid order. CopyStep inserts them and keeps them, so
    ''' the same selection can be pasted repeatedly.
    ''' </summary>
    Private m_StepSave As List(Of CMDPARAM_INFO)
    ''' <summary>
    ''' Axis presence flags taken from the header of the grid the steps were saved from. m_DesAxis
    ''' holds the flags for the grid being pasted into.
    ''' </summary>
    Private m_OrgAxis() As Boolean
    Private m_DesAxis() As Boolean
    ''' <summary>
    ''' Point numbers referenced by the saved steps. They come from UN_P items and from ClsRegPoint.
    ''' </summary>
    Private m_PointNo As List(Of Integer)
    ''' <summary>
    ''' Point rows from after the job end whose number appears in m_PointNo. These are carried along
    ''' with the steps.
    ''' </summary>
    Private m_PointSave As List(Of CMDPARAM_INFO)
    ''' <summary>
    ''' Point numbers that already exist in the destination grid, filled by SetUpDatePoint.
    ''' SetAddPoint skips these numbers so no point is appended twice.
    ''' </summary>
    Private m_ProcNo As List(Of Integer)
    ''' <summary>
    ''' True when the source and destination axis flags differ in any position. In that case every
    ''' pasted parameter string goes through AxisProc.
    ''' </summary>
    Private m_AxisFlg As Boolean
    ''' <summary>
    ''' Must be assigned through CornMark before SaveStep or CopyStep runs, because both call it
    ''' unconditionally.
    ''' </summary>
    Private m_Ccorn As ClsCornMark
    '
    Public ReadOnly Property GetStepCnt() As Integer
        Get
            ' Zero means nothing has been saved, and CopyStep then returns without touching the
            ' grid.
            Return m_StepSave.Count
        End Get
    End Property
    '
    Public WriteOnly Property CornMark() As ClsCornMark
        Set(value As ClsCornMark)
            m_Ccorn = value
        End Set
    End Property
    '
    Private Sub New()
        ' The semaphore starts with count 0 and maximum 1 and is released once. The first GetSem
        ' therefore passes immediately, and later calls block until ReleaseSem.
        m_Sem = New Threading.Semaphore(0, 1)
        m_Scnt = m_Sem.Release()
        m_CJobDef = ClsJobDefine.Instance
        m_CDataInfo = New ClsDataInfo
        m_CjobComm = New ClsJobEditCmm
        m_DataInfo = New List(Of ClsJobDefine.DATA_INFO)
        m_StepSave = New List(Of CMDPARAM_INFO)
        ' ReDim with upper bound 8 gives nine flags, indices 0 to 8.
        ReDim m_OrgAxis(8)
        ReDim m_DesAxis(8)
        m_PointNo = New List(Of Integer)
        m_PointSave = New List(Of CMDPARAM_INFO)
        m_ProcNo = New List(Of Integer)
        m_AxisFlg = False
    End Sub
    '
    Public Shared ReadOnly Property Instance() As ClsCopyProc
        Get
            ' Created lazily on first access; every later call returns the same object, so saved
            ' steps persist between calls.
            If _instance Is Nothing Then
                _instance = New ClsCopyProc
            End If
            Return _instance
        End Get
    End Property
    '
    Private Sub GetSem()
        m_Sem.WaitOne()
    End Sub
    '
    Public Sub ReleaseSem()
        m_Scnt = m_Sem.Release()
    End Sub
    ''' <summary>
    ''' Step contents save in save area.
    ''' </summary>
    ''' <param name="Fmain">Form object.</param>
    ''' <param name="Dgv">The DataGridView object whose step data to be replaced.</param>
    ''' <param name="CHist">Manipulation log object.</param>
    ''' <param name="CutFlg">If True, Delete step and delete the history after registering the log.</param>
    ''' <remarks></remarks>
    Public Sub SaveStep(ByVal Fmain As FrmMain, ByVal Dgv As DataGridView, CHist As ClsStepHist, ByVal CutFlg As Boolean)
        Dim w_Temp() As String
        Dim w_Param As CMDPARAM_INFO
        Dim w_JobEp As Integer
        Dim w_SelFlg() As Boolean
        Dim w_Drow As DataGridViewRow
        Dim w_JobSp As Integer

        ' Row 0 is the header. Rows 1 to w_JobEp-1 are steps, and rows after w_JobEp are point
        ' rows. w_SelFlg records which step rows were selected so the cut pass can find them again
        ' after the saving pass.
        w_JobEp = Fmain.GetJobEndPos(Dgv)
        ReDim w_SelFlg(w_JobEp)
        w_JobSp = -1

        Call GetSem()
        m_StepSave.Clear()
        m_PointSave.Clear()
        m_PointNo.Clear()
        '
        If (CutFlg = True) Then CHist.VerUpdate()
        ' Records the source axis layout, which CopyStep later compares against the destination
        ' header.
        Call SetAxisInfo(Dgv.Rows(0).Cells(1).Value.ToString(), m_OrgAxis)
        w_SelFlg(0) = False
        For w_Cnt As Integer = 1 To w_JobEp - 1
            w_SelFlg(w_Cnt) = False
            If (Dgv.Rows(w_Cnt).Selected = False) Then Continue For
            w_SelFlg(w_Cnt) = True
            ' Remembers the first selected row, where step renumbering starts after a cut.
            If (w_JobSp = -1) Then w_JobSp = w_Cnt
            w_Temp = Split(Dgv.Rows(w_Cnt).Cells(0).Value, ",")
            w_Param.CmdNo = Integer.Parse(w_Temp(0))
            w_Param.TypeNo = Integer.Parse(w_Temp(1))
            w_Param.Param = Dgv.Rows(w_Cnt).Cells(4).Value
            m_StepSave.Add(w_Param)
            ' Point-definition commands (&H7F) are not scanned for point references. Only other
            ' commands contribute point numbers.
            If (w_Param.CmdNo <> &H7FS) Then Call SetUsePoint(w_Param, m_PointNo)
        Next
        '
        For w_Cnt As Integer = w_JobEp + 1 To Dgv.Rows.Count - 1
            ' Every row after the job end is treated as a point command of type 0. SavePoint keeps
            ' only those whose number was collected above.
            w_Param.CmdNo = &H7FS
            w_Param.TypeNo = 0
            w_Param.Param = Dgv.Rows(w_Cnt).Cells(4).Value
            Call SavePoint(w_Param, m_PointNo)
        Next
        '
        If (CutFlg = True) Then
            ' Rows are removed from the bottom up, so the indices of selected rows still to be
            ' removed do not shift. The clone is filled with the row's values before removal so
            ' the history entry (kind 0) can restore it.
            For w_Cnt As Integer = w_JobEp To 1 Step -1
                If (w_SelFlg(w_Cnt) <> True) Then Continue For
                '
                w_Drow = CType(Dgv.Rows(w_Cnt).Clone, DataGridViewRow)
                For w_Val As Integer = 0 To Dgv.ColumnCount - 1
                    w_Drow.Cells(w_Val).Value = Dgv.Rows(w_Cnt).Cells(w_Val).Value
                Next
                CHist.SetHistory(w_Cnt, w_Drow, 0, Nothing)
                Dgv.Rows.RemoveAt(w_Cnt)
                m_Ccorn.Delete(w_Cnt, Dgv)
            Next
            ' Renumbers the remaining steps starting from the first removed position.
            Call Fmain.ChgStepNo(w_JobSp, Dgv)
        End If
        m_Ccorn.Visible(Dgv)
        ReleaseSem()
    End Sub
    '
    Private Sub SetAxisInfo(ByVal Header As String, ByRef Axis() As Boolean)
        Dim w_Temp() As String

        w_Temp = Split(Header, " ")
        Dim w_Val As String = ""
        ' Token 14 of the space-split header holds one character per axis after a leading
        ' character. For example, the token "x12-4" gives flags True, True, False, True for
        ' indices 0 to 3; any character other than "-" counts as present.
        For w_Cnt As Integer = 1 To w_Temp(14).Length - 1
            w_Val = w_Temp(14).Substring(w_Cnt, 1)
            If (w_Val <> "-") Then
                Axis(w_Cnt - 1) = True
            Else
                Axis(w_Cnt - 1) = False
            End If
        Next
    End Sub
    ''' <summary>
    ''' Get index and save index.
    ''' </summary>
    ''' <param name="CmdInfo">Command line information.</param>
    ''' <param name="UsePoint">Receiving coordinate number.</param>
    ''' <remarks></remarks>
    Private Sub SetUsePoint(ByVal CmdInfo As CMDPARAM_INFO, ByRef UsePoint As List(Of Integer))
        Dim w_Pos As Integer
        Dim w_TPos As Integer
        Dim w_PosNo As Integer
        Dim w_TParam() As String
        Dim w_Result As Boolean

        ' Loads the definition of this command into m_CmdInfo/m_DataInfo. The UN_P search below
        ' runs over that definition.
        w_Result = m_CJobDef.GetDefineSem(CmdInfo.CmdNo, CmdInfo.TypeNo, m_CmdInfo, m_DataInfo)
        If (w_Result = False) Then Throw New Exception("GetDefine")
        w_Pos = -1
        w_TParam = Split(CmdInfo.Param, " ")
        Do
            ' Visits every UN_P item in turn. GetItemPos maps the definition index to a token
            ' position in the parameter text, and that token is parsed as a point number. A
            ' negative position skips the item, and the loop ends when FindIndex returns -1.
            w_Pos = FindIndex("UN_P", w_Pos + 1)
            If (w_Pos >= 0) Then
                w_TPos = m_CDataInfo.GetItemPos(w_Pos, m_DataInfo)
                If (w_TPos < 0) Then Continue Do
                w_PosNo = Integer.Parse(w_TParam(w_TPos))
                UsePoint.Add(w_PosNo)
            End If
        Loop Until (w_Pos = -1)
        '
        Dim w_CRegPoint As New ClsRegPoint
        Dim w_Reg As New List(Of Integer)
        w_Result = w_CRegPoint.SetRegPoint(CmdInfo.Param, m_DataInfo)
        If (w_Result <> True) Then
            Throw New Exception("CregPoint.SetRegPoint")
        End If
        ' Adds the point numbers reported by ClsRegPoint; entries of -1 mean no point and are
        ' skipped.
        w_Reg = w_CRegPoint.RegPoint()
        For w_Cnt As Integer = 0 To w_Reg.Count - 1
            If (w_Reg(w_Cnt) = -1) Then Continue For
            UsePoint.Add(w_Reg(w_Cnt))
        Next
    End Sub
    '
    Private Sub SavePoint(ByVal CmdInfo As CMDPARAM_INFO, ByVal UsePoint As List(Of Integer))
        Dim w_Pos As Integer
        Dim w_TParam() As String
        Dim w_Result As Boolean
        Dim w_TPos As Integer

        w_Result = m_CJobDef.GetDefineSem(CmdInfo.CmdNo, CmdInfo.TypeNo, m_CmdInfo, m_DataInfo)
        If (w_Result = False) Then Throw New Exception("GetDefine")
        w_TParam = Split(CmdInfo.Param, " ")
        ' Only the first UN_P item identifies a point row. The row is kept when its number is
        ' among the referenced points and discarded otherwise.
        w_Pos = FindIndex("UN_P", 0)
        If (w_Pos >= 0) Then
            w_TPos = m_CDataInfo.GetItemPos(w_Pos, m_DataInfo)
            If (w_TPos < 0) Then Exit Sub
            w_Pos = UsePoint.IndexOf(Integer.Parse(w_TParam(w_TPos)))
            If (w_Pos < 0) Then Exit Sub
            m_PointSave.Add(CmdInfo)
        End If
    End Sub
    ''' <summary>
    ''' Step data is replaced.
    ''' </summary>
    ''' <param name="Dgv">The DataGridView object whose step data to be replaced.</param>
    ''' <param name="CHist">Manipulation log object.</param>
    ''' <remarks></remarks>
    Public Sub CopyStep(ByVal Fmain As FrmMain, ByRef Dgv As DataGridView, CHist As ClsStepHist)
        Dim w_Result As Boolean = False
        Dim w_CmdName As String = ""
        Dim w_Drow As DataGridViewRow
        Dim w_Csep() As String
        Dim w_Sidx As Integer
        Dim w_JobSp As Integer

        ' This check happens before the semaphore is taken, so an empty save area leaves the
        ' semaphore untouched.
        If (m_StepSave.Count <= 0) Then Exit Sub
        GetSem()
        m_ProcNo.Clear()
        CHist.VerUpdate()
        ' Steps are inserted at the current row. Incrementing w_Sidx after each insert keeps them
        ' in their saved order: three saved steps pasted at row 5 land at rows 5, 6 and 7.
        w_Sidx = Dgv.CurrentCell.RowIndex
        w_JobSp = w_Sidx
        Call SetAxisInfo(Dgv.Rows(0).Cells(1).Value.ToString(), m_DesAxis)
        m_AxisFlg = False
        ' m_OrgAxis comes from the last SaveStep, so source and destination can be different
        ' grids.
        For w_Cnt As Integer = 0 To m_OrgAxis.Length - 1
            If (m_OrgAxis(w_Cnt) <> m_DesAxis(w_Cnt)) Then m_AxisFlg = True
        Next
        Dim w_Txt As String = ""
        For Cnt As Integer = 0 To m_StepSave.Count - 1
            w_Result = m_CJobDef.GetDefineSem(m_StepSave(Cnt).CmdNo, m_StepSave(Cnt).TypeNo, m_CmdInfo, m_DataInfo)
            If (w_Result = False) Then Throw New Exception("GetDefine")
            If (m_AxisFlg = True) Then
                w_Csep = Split(m_StepSave(Cnt).Param, " ")
                Call AxisProc(w_Csep)
                w_CmdName = String.Join(" ", w_Csep)
            Else
                w_CmdName = m_StepSave(Cnt).Param
            End If
            '
            Dgv.Rows.Insert(w_Sidx)
            Dgv.Rows(w_Sidx).Cells(1).Style.Alignment = DataGridViewContentAlignment.MiddleRight
            w_Txt = m_StepSave(Cnt).CmdNo.ToString() & "," & m_StepSave(Cnt).TypeNo.ToString()
            Dgv.Rows(w_Sidx).Cells(0).Value = w_Txt
            Dgv.Rows(w_Sidx).Cells(2).Value = m_CmdInfo.CmdName
            Dgv.Rows(w_Sidx).Cells(3).Value = m_CmdInfo.TypeName
            Dgv.Rows(w_Sidx).Cells(4).Value = w_CmdName
            Fmain.ChgColum(m_StepSave(Cnt).CmdNo, m_StepSave(Cnt).TypeNo, Dgv)
            Call Fmain.SetParamSeq(Dgv.Rows(w_Sidx))
            ' Any existing row serves as a template for the clone. Its values are overwritten with
            ' the inserted row's values before the history entry (kind 1, with no previous row) is
            ' recorded.
            w_Drow = CType(Dgv.Rows(Cnt).Clone, DataGridViewRow)
            For w_Val As Integer = 0 To Dgv.ColumnCount - 1
                w_Drow.Cells(w_Val).Value = Dgv.Rows(w_Sidx).Cells(w_Val).Value
            Next
            CHist.SetHistory(w_Sidx, Nothing, 1, w_Drow)
            w_Sidx += 1
        Next
        '
        Call SetPointData(Fmain, Dgv, CHist)
        Call Fmain.ChgStepNo(w_JobSp, Dgv)
        m_Ccorn.Create(Dgv)
        m_Ccorn.Visible(Dgv)
        Call Fmain.SetJobTabCol(Dgv)
        '
        ReleaseSem()
    End Sub
    '
    Private Sub AxisProc(ByRef Param() As String)
        Dim w_CHd As New ClsRbtHdText
        Dim w_HdMsg As String
        Dim w_AxMsg As String
        Dim w_Pos As Integer
        Dim w_TPos As Integer
        Dim w_ItemPos As Integer
        Dim w_Val As String
        '
        w_HdMsg = w_CHd.GetAxisUm(&H3FF)
        w_Val = ""
        Dim w_TParam As String
        For w_Cnt As Integer = 0 To m_OrgAxis.Length - 1
            ' Only axes whose presence differs between source and destination are rewritten.
            If (m_OrgAxis(w_Cnt) = m_DesAxis(w_Cnt)) Then Continue For
            w_AxMsg = "N_"
            w_AxMsg += w_HdMsg.Substring(w_Cnt + 1, 1)
            w_Pos = -1
            w_TPos = -1
            Do
                w_Val = ""
                ' Each pass pairs the next UB_SP item with the next item of this axis. w_Val holds
                ' that UB_SP parameter text, or stays empty when there is none.
                w_TPos = FindIndex("UB_SP", w_TPos + 1)
                If (w_TPos >= 0) Then
                    w_ItemPos = m_CDataInfo.GetItemPos(w_TPos, m_DataInfo)
                    If (w_ItemPos >= 0) Then w_Val = Param(w_ItemPos)
                End If
                '
                w_Pos = FindIndex(w_AxMsg, w_Pos + 1)
                If (w_Pos < 0) Then Exit Do
                w_ItemPos = m_CDataInfo.GetItemPos(w_Pos, m_DataInfo)
                If (w_ItemPos < 0) Then Continue Do

                ' For an axis the destination has: "*" is written if the paired UB_SP value
                ' contains "*", otherwise a zero formatted to the item's length in parentheses.
                ' For an axis the destination lacks, the value becomes "(---)".
                If (m_DesAxis(w_Cnt) = True) Then
                    If (w_Val.IndexOf("*") >= 0) Then
                        Param(w_ItemPos) = "*"
                    Else
                        w_TParam = m_CjobComm.FormatVal(m_DataInfo(w_Pos).Len, 0.0)
                        Param(w_ItemPos) = "(" & w_TParam & ")"
                    End If

                Else
                    Param(w_ItemPos) = "(---)"
                End If
            Loop Until (w_Pos < 0)
        Next
    End Sub
    ''' <summary>
    ''' Returns the first index at or after StartIndex whose Dtype matches, or -1. A start of 0 uses
    ''' List.FindIndex, and other starts scan linearly.
    ''' </summary>
    Private Function FindIndex(Dtype As String, StartIndex As Integer) As Integer
        Dim w_Index As Integer = -1
        If (StartIndex = 0) Then
            w_Index = m_DataInfo.FindIndex(Function(n) n.Dtype = Dtype)
            Return w_Index
        End If
        For w_Cnt As Integer = StartIndex To m_DataInfo.Count - 1
            If (m_DataInfo(w_Cnt).Dtype = Dtype) Then Return w_Cnt
        Next
        Return w_Index
    End Function
    ''' <summary>
    ''' If necessary, the coordinate correction amount is added.
    ''' </summary>
    ''' <param name="Dgv">The DataGridView object whose step data to be replaced.</param>
    ''' <param name="CHist">Manipulation log object.</param>
    ''' <remarks></remarks>
    Private Sub SetPointData(ByVal Fmain As FrmMain, ByRef Dgv As DataGridView, ByVal CHist As ClsStepHist)
        If (m_PointSave.Count <= 0) Then Exit Sub
        ' Loads the point command definition (&H7F, type 0), which both helpers rely on for the
        ' UN_P position and the row names. Update runs before add so m_ProcNo is filled before
        ' SetAddPoint consults it.
        Dim w_Result As Boolean = m_CJobDef.GetDefineSem(&H7FS, 0, m_CmdInfo, m_DataInfo)
        If (w_Result = False) Then Throw New Exception("GetDefine")

        Call SetUpDatePoint(Fmain, Dgv, CHist)
        Call SetAddPoint(Fmain, Dgv, CHist)
    End Sub
    '
    Private Sub SetUpDatePoint(ByVal Fmain As FrmMain, ByRef Dgv As DataGridView, ByVal CHist As ClsStepHist)
        Dim w_Result As DialogResult = DialogResult.Ignore
        Dim w_Param As String
        Dim w_Csep() As String
        Dim w_Drow As DataGridViewRow
        Dim w_ProcNo As Integer
        Dim w_Index As Integer
        Dim w_Pos As Integer
        Dim w_JobEp As Integer

        w_JobEp = Fmain.GetJobEndPos(Dgv)
        w_Pos = FindIndex("UN_P", 0)
        If (w_Pos < 0) Then Exit Sub
        w_Index = m_CDataInfo.GetItemPos(w_Pos, m_DataInfo)
        If (w_Index < 0) Then Exit Sub
        For w_Cnt As Integer = w_JobEp + 1 To Dgv.Rows.Count - 1
            w_Csep = Split(Dgv.Rows(w_Cnt).Cells(4).Value, " ")
            w_ProcNo = Integer.Parse(w_Csep(w_Index))
            '
            w_Pos = m_PointNo.IndexOf(w_ProcNo)
            If (w_Pos < 0) Then Continue For
            If (w_Result = DialogResult.Ignore) Then
                w_Result = MessageBox.Show(ClsResource.Instance.GetString("CJ_CopyProc_01"), "Question", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If
            ' The number is recorded even when the answer is No, so SetAddPoint never appends a
            ' duplicate of an existing point.
            m_ProcNo.Add(w_ProcNo)
            If (w_Result = DialogResult.No) Then Continue For
            ' An existing point is rewritten only when the axis layouts differ. It is then
            ' replaced by the saved point's parameters after axis conversion, and otherwise the
            ' row is left as it is.
            If (m_AxisFlg = True) Then
                w_Pos = m_PointSave.FindIndex(Function(n) Integer.Parse(Split(n.Param, " ")(w_Index)) = w_ProcNo)
                If (w_Pos < 0) Then Continue For
                w_Csep = Split(m_PointSave(w_Pos).Param, " ")
                Call AxisProc(w_Csep)
                w_Param = String.Join(" ", w_Csep)
            Else
                Continue For
            End If

            w_Drow = Fmain.GetRowData(Dgv, w_Cnt)
            Dgv.Rows(w_Cnt).Cells(0).Value = POINT_CMD_TYPE
            Dgv.Rows(w_Cnt).Cells(1).Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Dgv.Rows(w_Cnt).Cells(2).Value = m_CmdInfo.CmdName
            Dgv.Rows(w_Cnt).Cells(3).Value = m_CmdInfo.TypeName
            Dgv.Rows(w_Cnt).Cells(4).Value = w_Param
            Call Fmain.SetParamSeq(Dgv.Rows(w_Cnt))
            ' Kind 2 stores both the old and the new row data for this replacement.
            CHist.SetHistory(w_Cnt, w_Drow, 2, Fmain.GetRowData(Dgv, w_Cnt))
        Next
    End Sub
    '
    Private Sub SetAddPoint(ByVal Fmain As FrmMain, ByRef Dgv As DataGridView, CHist As ClsStepHist)
        Dim w_Param As String
        Dim w_Csep() As String
        Dim w_Index As Integer
        Dim w_StepNo As Integer = 0
        Dim w_ProcNo As Integer
        Dim w_Job As Integer
        Dim w_Pos As Integer
        Dim w_Drow As DataGridViewRow

        w_Job = Fmain.GetJobEndPos(Dgv)
        ' New points continue numbering from the last row's step number. With no rows after the
        ' job end, numbering starts at 1; if the last point row shows 5, two new points get 6 and
        ' 7.
        If (w_Job < Dgv.Rows.Count - 1) Then
            w_StepNo = Integer.Parse(Dgv.Rows(Dgv.Rows.Count - 1).Cells(1).Value)
        End If
        w_Pos = FindIndex("UN_P", 0)
        If (w_Pos < 0) Then Exit Sub
        w_Index = m_CDataInfo.GetItemPos(w_Pos, m_DataInfo)
        If (w_Index < 0) Then Exit Sub
        For w_Cnt As Integer = 0 To m_PointSave.Count - 1
            w_Csep = Split(m_PointSave(w_Cnt).Param, " ")
            w_ProcNo = Integer.Parse(w_Csep(w_Index))
            w_Pos = m_ProcNo.IndexOf(w_ProcNo)
            ' Points already present in the destination were handled by SetUpDatePoint and are not
            ' appended.
            If (w_Pos >= 0) Then Continue For
            w_Pos = Dgv.Rows.Count
            Dgv.Rows.Add()
            If (m_AxisFlg = True) Then
                w_Csep = Split(m_PointSave(w_Cnt).Param, " ")
                Call AxisProc(w_Csep)
                w_Param = String.Join(" ", w_Csep)
            Else
                w_Param = m_PointSave(w_Cnt).Param
            End If
            '
            w_StepNo += 1
            Dgv.Rows(w_Pos).Cells(0).Value = POINT_CMD_TYPE
            Dgv.Rows(w_Pos).Cells(1).Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Dgv.Rows(w_Pos).Cells(1).Value = w_StepNo
            Dgv.Rows(w_Pos).Cells(2).Value = m_CmdInfo.CmdName
            Dgv.Rows(w_Pos).Cells(3).Value = m_CmdInfo.TypeName
            Dgv.Rows(w_Pos).Cells(4).Value = w_Param
            Call Fmain.ChgColum(&H7F, 0, Dgv)
            Call Fmain.SetParamSeq(Dgv.Rows(w_Pos))
            ' As in CopyStep, the cloned row is only a template. Its values are replaced by the
            ' appended row's values for the history entry.
            w_Drow = CType(Dgv.Rows(w_Cnt).Clone, DataGridViewRow)
            For w_Val As Integer = 0 To Dgv.ColumnCount - 1
                w_Drow.Cells(w_Val).Value = Dgv.Rows(w_Pos).Cells(w_Val).Value
            Next
            CHist.SetHistory(w_Pos, Nothing, 1, w_Drow)
        Next
    End Sub

End Class
