' Lets the user edit the job header held as space-separated tokens in row 0, cell 1 of the
' supplied grid, then writes it back and adjusts the command rows. On load, SetData splits the
' header into controls and records which of nine axes are in use. On confirm, CrtJobHeader
' rebuilds the header from the controls and stamps the date and time. SetAxisData then rewrites
' each command row's parameter text for every axis whose use changed, and Button1_Click copies
' those results into the grid. SetDgv must be assigned before the form loads, because loading
' reads the grid.
Option Strict On
Option Explicit On
Imports Bridavel.ClsJobDefine

Public Class FrmJobHdEdit
    Private m_CJobDef As ClsJobDefine
    Private m_CmdInfo As ClsJobDefine.CMD_INFO
    Private m_DataInfo As List(Of ClsJobDefine.DATA_INFO) = New List(Of ClsJobDefine.DATA_INFO)
    Private m_CDataInfo As ClsDataInfo
    Private m_CjobComm As ClsJobEditCmm
    Private m_FrmParent As FrmMain
    Private m_Dgv As DataGridView
    Private m_StrAxis As String
    ''' <summary>
    ''' Axis use as read from header token 14 at load; element i is axis i, matching CheckBox(i+1).
    ''' </summary>
    Private m_AxisUm(8) As Boolean
    ''' <summary>
    ''' Axis use taken from the checkboxes by CrtJobHeader; SetAxisData and AxisProc act only where
    ''' it differs from m_AxisUm.
    ''' </summary>
    Private m_NowAxisUm(8) As Boolean
    ''' <summary>
    ''' Rebuilt command texts, in grid order from row 1; it is only cleared on load and stays empty
    ''' when no axis use changed.
    ''' </summary>
    Private m_CmdPara As List(Of CMDPARAM_INFO) = New List(Of CMDPARAM_INFO)
    ''' <summary>
    ''' SetAxisData clears this before throwing on a failed definition lookup, so Button1_Click
    ''' cancels without an error box.
    ''' </summary>
    Private m_ErrDisp As Boolean
    Private m_RbtNo As Integer

    Structure CMDPARAM_INFO
        Dim CmdName As String
        Dim TypeName As String
        Dim Param As String
    End Structure

    Public WriteOnly Property SetDgv As DataGridView
        Set(value As DataGridView)
            m_Dgv = value
        End Set
    End Property

    Public WriteOnly Property SetParent As FrmMain
        Set(value As FrmMain)
            m_FrmParent = value
        End Set
    End Property

    Public WriteOnly Property RbtNo As Integer
        Set(value As Integer)
            m_RbtNo = value
        End Set
    End Property

    Private Sub FrmJobHdEdit_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' SetChar must fill ComboBox1 before SetData looks up header token 17 among its items.
        SetChar()
        SetData()

        m_CJobDef = ClsJobDefine.Instance

        m_CDataInfo = New ClsDataInfo
        m_CjobComm = New ClsJobEditCmm

        m_ErrDisp = True

        m_CmdPara.Clear()

        Dim InsMoni As ClsMoniPosMgr = ClsMoniPosMgr.Instance
        ' Window placement is keyed by the robot number set through RbtNo, and FormClosing saves
        ' it under the same key.
        InsMoni.SetMoniPos(Me, m_RbtNo, 0)

    End Sub

    Private Sub SetChar()
        Dim i As Integer

        Me.Text = ClsResource.Instance.GetString("FJ_JobHdEdit_01")

        Dim CtlArray() As Label = {Label1, Label2, Label3, Label4, Label5, Label6, Label7}
        For i = 0 To CtlArray.Length - 1
            Dim keyName As String = "FJ_NewJobFile_" & (i + 2).ToString("00")
            CtlArray(i).Text = ClsResource.Instance.GetString(keyName)
        Next

        Button1.Text = ClsResource.Instance.GetString("FJ_NewJobFile_09")
        Button2.Text = ClsResource.Instance.GetString("FJ_NewJobFile_10")

        ' Adds nine robot type texts, keys 10 to 18, which are the only values token 17 can be
        ' matched against.
        For i = 10 To 18
            Dim rbtName As String = "CJ_RbtHdText_" & i.ToString("00")
            rbtName = ClsResource.Instance.GetString(rbtName)
            ComboBox1.Items.Add(rbtName)
        Next
    End Sub

    Private Sub SetData()
        Dim HeadArray() As String
        Dim Buf As String

        Buf = m_Dgv.Rows(0).Cells(1).Value.ToString
        HeadArray = Split(Buf)
        LaJobNo.Text = HeadArray(1)
        ' Token 2 keeps its first and last characters as delimiters, so a five-character token
        ' yields its middle three; a two-character token leaves one character after the first cut
        ' and gives an empty name.
        Buf = HeadArray(2).Substring(1)
        If Buf.Length = 1 Then
            Buf = ""
        Else
            Buf = Buf.Substring(0, Buf.Length - 1)
        End If
        LaJobName.Text = Buf
        NumericUpDown2.Value = Integer.Parse(HeadArray(4))
        NumericUpDown3.Value = Integer.Parse(HeadArray(6))
        NumericUpDown4.Value = Integer.Parse(HeadArray(8))

        Dim CheckArray() As CheckBox = {CheckBox1, CheckBox2, CheckBox3, CheckBox4, CheckBox5,
                                        CheckBox6, CheckBox7, CheckBox8, CheckBox9}
        ' Header token 14 holds one character per axis from position 1; a "-" there marks that
        ' axis as unused.
        For i = 0 To m_AxisUm.Length - 1
            Buf = HeadArray(14).Substring(i + 1, 1)
            If Buf <> "-" Then
                m_AxisUm(i) = True
                CheckArray(i).Checked = True
            Else
                m_AxisUm(i) = False
                CheckArray(i).Checked = False
            End If
        Next

        ' If token 17 matches no item, nothing is selected and Button1_Click will refuse to save.
        For i = 0 To ComboBox1.Items.Count - 1
            If HeadArray(17) = ComboBox1.Items(i).ToString Then
                ComboBox1.SelectedIndex = i
            End If
        Next

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim ChangeStr As String
        If ComboBox1.SelectedIndex < 0 Then
            ChangeStr = ClsResource.Instance.GetString("FJ_NewJobFile_11")
            MessageBox.Show(ChangeStr, "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.ActiveControl = ComboBox1
            Exit Sub
        End If

        ' Original header text, restored to the grid on every path that gives up after
        ' CrtJobHeader has changed it.
        Dim Bsstr As String = m_Dgv.Rows(0).Cells(1).Value.ToString

        Dim ChkRes As Boolean
        ChkRes = CrtJobHeader()
        ' False here means nothing that is compared changed, so the grid is left as it was.
        If ChkRes = False Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Exit Sub
        End If

        ChangeStr = ClsResource.Instance.GetString("FJ_JobHdEdit_02")
        Dim ans = MessageBox.Show(ChangeStr, "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
        If ans = System.Windows.Forms.DialogResult.No Then
            m_Dgv.Rows(0).Cells(1).Value = Bsstr
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
            Exit Sub
        End If

        Try
            SetAxisData()
        Catch ex As Exception
            ' A CByte overflow in SetAxisData also lands here and is shown, since m_ErrDisp is
            ' still True then.
            If m_ErrDisp Then
                ChangeStr = ex.Message & vbCrLf
                Dim InsCmm As ClsJobEditCmm = New ClsJobEditCmm
                ChangeStr = ChangeStr & "(" & InsCmm.GetExceptStr(ex.StackTrace) & ")"
                MessageBox.Show(ChangeStr, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            m_Dgv.Rows(0).Cells(1).Value = Bsstr
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Exit Sub
        End Try

        m_Dgv.SuspendLayout()
        ' Row j + 1 pairs with m_CmdPara(j) because SetAxisData starts at grid row 1; the parent
        ' then refreshes its parameter sequence for that row.
        For j = 0 To m_CmdPara.Count - 1
            m_Dgv.Rows(j + 1).Cells(2).Value = m_CmdPara(j).CmdName
            m_Dgv.Rows(j + 1).Cells(3).Value = m_CmdPara(j).TypeName
            m_Dgv.Rows(j + 1).Cells(4).Value = m_CmdPara(j).Param
            m_FrmParent.SetParamSeq(m_Dgv.Rows(j + 1))
        Next
        m_Dgv.ResumeLayout()

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Function CrtJobHeader() As Boolean
        Dim InsText As ClsRbtHdText = New ClsRbtHdText
        ' 1023 sets every bit, so m_StrAxis carries every axis character for AxisProc to build
        ' item names from.
        m_StrAxis = InsText.GetAxisUm(1023)
        Dim BufStr As String
        BufStr = m_Dgv.Rows(0).Cells(1).Value.ToString
        Dim HeadArray() As String = Split(BufStr)

        HeadArray(4) = NumericUpDown2.Value.ToString
        HeadArray(6) = NumericUpDown3.Value.ToString
        HeadArray(8) = NumericUpDown4.Value.ToString

        Dim nowString As String
        Dim nowDay As Date = DateTime.Now
        nowString = nowDay.ToString("yyyy-MM-dd")
        HeadArray(11) = nowString
        nowString = nowDay.ToString("HH:mm")
        HeadArray(12) = nowString

        ' Bit 9 (&H200) is always set; CheckBox1 takes &H100 and each next box the bit below, so
        ' boxes 1 and 3 checked give &H200 Or &H100 Or &H40 = &H340.
        Dim AxisFlag As Integer = &H200
        Dim BitFlg As Integer = &H100
        Dim Chk As CheckBox() = {CheckBox1, CheckBox2, CheckBox3, CheckBox4, CheckBox5, CheckBox6, CheckBox7, CheckBox8, CheckBox9}
        For i = 0 To Chk.Length - 1
            If Chk(i).Checked Then
                AxisFlag = AxisFlag Or BitFlg
                m_NowAxisUm(i) = True
            Else
                m_NowAxisUm(i) = False
            End If
            BitFlg = BitFlg >> 1
        Next
        HeadArray(14) = InsText.GetAxisUm(AxisFlag)

        HeadArray(17) = ComboBox1.Text

        ' Compared before writing, while the grid still holds the old header, so a return of False
        ' writes nothing.
        Dim bret As Boolean = ChkHeader(HeadArray)
        If bret = False Then Return bret

        m_Dgv.Rows(0).Cells(1).Value = String.Join(" ", HeadArray)
        Return True
    End Function

    ''' <summary>
    ''' Returns True as soon as token 4, 6, 8, 14 or 17 differs from the grid; the date and time
    ''' tokens are not compared, so a new stamp alone counts as no change.
    ''' </summary>
    Private Function ChkHeader(ByVal Header() As String) As Boolean
        Dim BufStr As String
        BufStr = m_Dgv.Rows(0).Cells(1).Value.ToString
        Dim HeadArray() As String = Split(BufStr)

        If HeadArray(4) <> Header(4) Then Return True
        If HeadArray(6) <> Header(6) Then Return True
        If HeadArray(8) <> Header(8) Then Return True
        If HeadArray(14) <> Header(14) Then Return True
        If HeadArray(17) <> Header(17) Then Return True

        Return False
    End Function

    Private Sub SetAxisData()
        Dim UmComp As Boolean = False
        Dim FlgMapNo As Integer
        Dim CmdNo As Integer
        Dim Param() As String
        Dim Sem As Boolean


        For i = 0 To m_AxisUm.Length - 1
            If m_AxisUm(i) <> m_NowAxisUm(i) Then
                UmComp = True
            End If
        Next

        ' With no change in axis use, m_CmdPara stays empty and no command row is touched.
        If UmComp = False Then Exit Sub

        For i = 1 To m_Dgv.Rows.Count - 1
            ' The parent maps cell 0's text to the command and flag map numbers; CByte below
            ' throws if either exceeds 255.
            m_FrmParent.GetCmdType(m_Dgv.Rows(i).Cells(0).Value.ToString, CmdNo, FlgMapNo)

            ' After this call the code reads m_CmdInfo and m_DataInfo as this row's definition;
            ' FindIndex and AxisProc search m_DataInfo.
            Sem = m_CJobDef.GetDefineSem(CByte(CmdNo), CByte(FlgMapNo), m_CmdInfo, m_DataInfo)
            If Sem = False Then
                m_ErrDisp = False
                Throw New Exception("GetDefine")
            End If

            ' Cell 4's parameters split on spaces; AxisProc edits this array by position and it is
            ' joined again with single spaces.
            Param = Split(m_Dgv.Rows(i).Cells(4).Value.ToString)

            AxisProc(Param)

            Dim CmdPara As CMDPARAM_INFO
            CmdPara.CmdName = m_CmdInfo.CmdName
            CmdPara.TypeName = m_CmdInfo.TypeName
            CmdPara.Param = String.Join(" ", Param)
            m_CmdPara.Add(CmdPara)

        Next

    End Sub

    ''' <summary>
    ''' For each changed axis, the k-th "UB_SP" item is paired with the k-th axis item, and the axis
    ''' parameter becomes "*" when that paired value contains "*", a zero padded to the item's
    ''' length in parentheses when the axis is now used, or "(---)" when it is dropped.
    ''' </summary>
    Private Sub AxisProc(ByRef Param() As String)
        Dim ChkAxis As String
        Dim ChkNo As Integer
        Dim ChkNo0 As Integer
        Dim Index As Integer
        Dim nowBuf As String = ""
        Dim ChgBuf As String

        For i = 0 To m_AxisUm.Length - 1
            If m_AxisUm(i) = m_NowAxisUm(i) Then
                Continue For
            End If

            ChkAxis = "N_"
            ' Item names are "N_" plus the axis character at the same position SetData reads from
            ' token 14.
            ChkAxis = ChkAxis & m_StrAxis.Substring(i + 1, 1)

            ChkNo = -1
            ChkNo0 = -1
            Do
                nowBuf = ""
                ' Advances in step with the axis search; once "UB_SP" runs out nowBuf stays empty,
                ' so the zero value is used.
                ChkNo0 = FindIndex("UB_SP", ChkNo0 + 1)
                If ChkNo0 >= 0 Then
                    Index = m_CDataInfo.GetItemPos(ChkNo0, m_DataInfo)
                    If Index >= 0 Then
                        nowBuf = Param(Index)
                    End If
                End If

                ChkNo = FindIndex(ChkAxis, ChkNo + 1)
                If ChkNo < 0 Then
                    Exit Do
                End If
                Index = m_CDataInfo.GetItemPos(ChkNo, m_DataInfo)
                If Index < 0 Then
                    ' Items with no parameter position are skipped; ChkNo is still 0 or more here,
                    ' so the loop goes on.
                    Continue Do
                End If
                If m_NowAxisUm(i) Then
                    If nowBuf.IndexOf("*") >= 0 Then
                        Param(Index) = "*"
                    Else
                        ChgBuf = m_CjobComm.FormatVal(m_DataInfo(ChkNo).Len, 0.0)
                        Param(Index) = "(" & ChgBuf & ")"
                    End If
                Else
                    Param(Index) = "(---)"
                End If
            Loop While ChkNo >= 0
        Next
    End Sub

    ''' <summary>
    ''' Returns the first m_DataInfo index at or after StartIndex whose Dtype matches, or -1; a
    ''' StartIndex past the end also gives -1.
    ''' </summary>
    Private Function FindIndex(ByVal Dtype As String, ByVal StartIndex As Integer) As Integer
        Dim FoundIndex As Integer = -1

        If StartIndex = 0 Then
            FoundIndex = m_DataInfo.FindIndex(Function(n) n.Dtype = Dtype)
            Return FoundIndex
        End If

        For i = StartIndex To m_DataInfo.Count - 1
            If m_DataInfo(i).Dtype = Dtype Then
                Return i
            End If
        Next

        Return FoundIndex
    End Function

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Runs on every close, including the Close in Button1_Click, saving under the key used on
    ''' load.
    ''' </summary>
    Private Sub FrmJobHdEdit_FormClose(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim InsMoni As ClsMoniPosMgr = ClsMoniPosMgr.Instance
        InsMoni.SavePosition(Me, m_RbtNo, 0)
    End Sub
End Class
