''' <summary>
''' Builds WinForms edit controls (labels, text boxes, numeric up-downs and combo boxes) for entries
''' of a DATA_INFO list. Each control is placed from comma-separated "x,y" and "width,height"
''' strings in its entry and shifted right by PosOffset. The list must be assigned through
''' SetDataInfo, and InitMaxMin must size the per-entry limit arrays, before SetMaxMinValue fills
''' those arrays and CrtNumeric reads them. A Limit string may hold several colon-separated
''' "max,min" ranges. The last range carries one extra trailing field: the index of another entry
''' whose current value chooses which range applies. Control names join a prefix, kind, entry index
''' and sequence with underscores, and GetNameToPos and GetNameToSeq parse them back.
''' </summary>
Public Class ClsEditParts
    ''' <summary>
    ''' Vertical shift added to the Top of text boxes, numeric controls and combo boxes, but not
    ''' labels.
    ''' </summary>
    Private ReadOnly H_OFFSET As Integer = 5
    ''' <summary>
    ''' Fixed height for every text box; the height in the entry's size string is ignored for text
    ''' boxes.
    ''' </summary>
    Private ReadOnly H_TEXT As Integer = 20
    Private m_CJobDef As ClsJobDefine
    ''' <summary>
    ''' Indexed by entry position; every Index or DataIndex argument in this class is an index into
    ''' this list.
    ''' </summary>
    Private m_DataInfo As List(Of ClsJobDefine.DATA_INFO) = New List(Of ClsJobDefine.DATA_INFO)()

    ''' <summary>
    ''' Set to True at the index of an entry whose value selects another entry's range, not at the
    ''' index of the limited entry.
    ''' </summary>
    Private m_MuMaxMin() As Boolean
    Private m_Max() As Double
    Private m_Min() As Double

    ''' <summary>
    ''' Horizontal shift added to the Left of every control created here.
    ''' </summary>
    Private m_OffSet As Integer


    Public WriteOnly Property SetDataInfo() As List(Of ClsJobDefine.DATA_INFO)
        Set(value As List(Of ClsJobDefine.DATA_INFO))
            m_DataInfo = value
        End Set
    End Property

    Default Public ReadOnly Property GetMultiMaxMin(Index As Integer) As Boolean
        Get
            Return m_MuMaxMin(Index)
        End Get
    End Property

    Public ReadOnly Property GetMaxValue(Index As Integer) As Double
        Get
            Return m_Max(Index)
        End Get
    End Property

    Public ReadOnly Property GetMinValue(Index As Integer) As Double
        Get
            Return m_Min(Index)
        End Get
    End Property

    Public Property PosOffset As Integer
        Get
            Return m_OffSet
        End Get
        Set
            m_OffSet = Value
        End Set
    End Property
    Public Sub New()
        ' マスタデータ保存
        m_CJobDef = ClsJobDefine.Instance
    End Sub

    ''' <summary>
    ''' Sizes all three arrays to DataInfoCnt and clears them, so any entry without limits keeps max
    ''' and min at zero.
    ''' </summary>
    Public Sub InitMaxMin(DataInfoCnt As Integer)
        ReDim m_MuMaxMin(DataInfoCnt - 1)
        ReDim m_Max(DataInfoCnt - 1)
        ReDim m_Min(DataInfoCnt - 1)

        With New ClsJobEditCmm
            .ArrayClear(False, m_MuMaxMin)
            .ArrayClear(0.0, m_Max)
            .ArrayClear(0.0, m_Min)
        End With
    End Sub

    ''' <summary>
    ''' Example: Limit "10,0:20,5:30,10,3" gives three ranges chosen by entry 3. If Cmd at entry 3's
    ''' item position holds "2", the second range "20,5" is used. A Limit with no colon is applied
    ''' directly.
    ''' </summary>
    Public Sub SetMaxMinValue(Cmd() As String, DataIndex As Integer)
        Dim Str() As String
        Dim Lmt() As String
        Dim Pos As Integer
        Dim Base As Integer
        Dim Wrk As String = ""
        Str = Strings.Split(m_DataInfo(DataIndex).Limit, ":")
        If Str.Length = 1 Then
            SetMaxMin(Str(0), DataIndex)
        Else
            ' The last field of the last range is the selector index, so SetMaxMin on that range
            ' reads only its first two fields.
            Lmt = Strings.Split(Str(Str.Length - 1), ",")
            Pos = Integer.Parse(Lmt(Lmt.Length - 1))
            m_MuMaxMin(Pos) = True
            With New ClsDataInfo
                Base = .GetItemPos(Pos, m_DataInfo)
            End With
            ' When the selector has no item position, the limits stay as InitMaxMin or an earlier
            ' call left them.
            If Base < 0 Then Exit Sub
            ' Conbo Kind Chcek
            If String.IsNullOrEmpty(m_DataInfo(Pos).PullDown) Then
                Wrk = Cmd(Base)
            Else
                Wrk = PullDownValue(Cmd(Base), m_DataInfo(Pos).PullDown)
            End If
            ' Only the integer part counts, e.g. "2.0" picks range 2. A value below 1 or above the
            ' range count falls back to the first range.
            Lmt = Strings.Split(Wrk, ".")
            Pos = Integer.Parse(Lmt(0))
            If Pos > Str.Length OrElse Pos < 1 Then
                Pos = 1
            End If
            SetMaxMin(Str(Pos - 1), DataIndex)
        End If

    End Sub

    ''' <summary>
    ''' Expects "max,min"; an empty string leaves both limits unchanged.
    ''' </summary>
    Private Sub SetMaxMin(Str As String, Index As Integer)
        Dim Buf() As String
        If String.IsNullOrEmpty(Str) Then Exit Sub
        Buf = Strings.Split(Str, ",")
        m_Max(Index) = Double.Parse(Buf(0))
        m_Min(Index) = Double.Parse(Buf(1))
    End Sub

    ''' <summary>
    ''' Row 0 of the pull-down table holds display texts and row 1 holds the matching values. The
    ''' last match wins, and "0" is returned when nothing matches.
    ''' </summary>
    Private Function PullDownValue(Val As String, Pule As String) As Integer
        Dim Buf(,) As String = Nothing
        Dim Rtn As String = "0"
        m_CJobDef.GetPullDownSem(Pule, Buf)
        Dim Max As Integer = Buf.GetLength(1)
        For i = 0 To Max - 1
            If Buf(0, i) = Val Then
                Rtn = Buf(1, i)
            End If
        Next i
        Return Integer.Parse(Rtn)
    End Function

    ''' <summary>
    ''' Returns the column of the last display text equal to Val, or -1 when none matches.
    ''' </summary>
    Private Function PullDownIndex(Val As String, Pule As String) As Integer
        Dim Buf(,) As String = Nothing
        Dim Rtn As Integer = -1
        Dim Str As String = Val
        m_CJobDef.GetPullDownSem(Pule, Buf)
        Dim Max As Integer = Buf.GetLength(1)
        For i = 0 To Max - 1
            If Buf(0, i) = Val Then
                Rtn = i
            End If
        Next i
        Return Rtn
    End Function
    ''' <summary>
    ''' maxminの設定ポジからDataInfo内のポジ取得
    ''' </summary>
    Public Function GetMaxMinPos(JugePos As Integer) As Integer()
        ' Starts as {-1}; the first match overwrites element 0, so a result of {-1} means no entry
        ' is driven by JugePos.
        Dim Rtn() As Integer = {-1}
        Dim Cnt As Integer = 0
        Dim Str() As String
        Dim Lmt() As String
        Dim Pos As Integer = 0

        For i = 0 To m_DataInfo.Count - 1
            Str = Strings.Split(m_DataInfo(i).Limit, ":")
            ' Entries with a single range have no selector and are skipped.
            If Str.Length = 1 Then
                Continue For
            Else
                Lmt = Strings.Split(Str(Str.Length - 1), ",")
                Pos = Integer.Parse(Lmt(Lmt.Length - 1))
                If JugePos = Pos Then
                    ReDim Preserve Rtn(Cnt)
                    Rtn(Cnt) = i
                    Cnt = Cnt + 1
                End If
            End If
        Next i
        Return Rtn
    End Function

    ''' <summary>
    ''' index取得
    ''' </summary>
    Function GetNameToPos(CntlName As String) As Integer
        ' Example: "Tb_D_12_3" yields 12. Fewer than three parts or a non-numeric third part
        ' yields -1.
        Dim Rtn As Integer = -1
        Dim Wrk() As String = Strings.Split(CntlName, "_")
        If Wrk.Length < 3 Then
            Return Rtn
        Else
            If Integer.TryParse(Wrk(2), Rtn) = False Then
                Return -1

            End If
            Return Rtn
        End If
    End Function

    ''' <summary>
    ''' Same parsing as GetNameToPos but on the fourth part, so "Tb_D_12_3" yields 3.
    ''' </summary>
    Function GetNameToSeq(CntlName As String) As Integer
        Dim Rtn As Integer = -1
        Dim Wrk() As String = Strings.Split(CntlName, "_")
        If Wrk.Length < 4 Then
            Return Rtn
        Else
            If Integer.TryParse(Wrk(3), Rtn) = False Then
                Return -1

            End If
            Return Rtn
        End If
    End Function

    ''' <summary>
    ''' Labels use the entry's name geometry (DisName and RecName) and show its Name. Line adds a
    ''' single border.
    ''' </summary>
    Public Function CrtLabel(Index As Integer, Seq As Integer, Optional Line As Boolean = False) As Label
        Dim PosStr() As String
        PosStr = Strings.Split(m_DataInfo(Index).DisName, ",")
        Dim SizeStr() As String
        SizeStr = Strings.Split(m_DataInfo(Index).RecName, ",")
        Dim Name As String = "Lb_T_" & Index.ToString
        Name = Name & "_" & Seq.ToString
        Dim rtn As Label = New Label With {
            .Name = Name,
            .AutoSize = False,
            .Left = Integer.Parse(PosStr(0)),
            .Top = Integer.Parse(PosStr(1)),
            .Width = Integer.Parse(SizeStr(0)),
            .Height = Integer.Parse(SizeStr(1)),
            .TextAlign = ContentAlignment.MiddleCenter,
            .Text = m_DataInfo(Index).Name
        }
        rtn.Left += m_OffSet
        If Line = True Then rtn.BorderStyle = BorderStyle.FixedSingle ' 2020.04.13

        Return rtn
    End Function

    ''' <summary>
    ''' Type "D" uses the data geometry, while any other type uses the name geometry. Type "T" makes
    ''' the box read-only and skips the length limit.
    ''' </summary>
    Public Function CrtTextBox(Index As Integer, Seq As Integer, Type As String, Value As String) As TextBox
        Dim PosStr() As String
        Dim SizeStr() As String
        If Type = "D" Then
            PosStr = Strings.Split(m_DataInfo(Index).DisData, ",")
            SizeStr = Strings.Split(m_DataInfo(Index).RecData, ",")
        Else
            PosStr = Strings.Split(m_DataInfo(Index).DisName, ",")
            SizeStr = Strings.Split(m_DataInfo(Index).RecName, ",")
        End If
        Dim Name As String = "Tb_" & Type
        Name = Name & "_" & Index.ToString
        Name = Name & "_" & Seq.ToString

        Dim rtn As TextBox = New TextBox With {
            .Name = Name,
            .ContextMenu = New ContextMenu,
            .AutoSize = False,
            .Left = Integer.Parse(PosStr(0)) + m_OffSet,
            .Top = Integer.Parse(PosStr(1)) + H_OFFSET,
            .Width = Integer.Parse(SizeStr(0)),
            .Height = H_TEXT,
            .Font = New Font("MS Gothic", 9, FontStyle.Regular),
            .TextAlign = HorizontalAlignment.Left,
            .Text = Value
        }
        If Type = "T" Then
            rtn.ReadOnly = True
            Return rtn
        Else
            Dim Len As Integer = 0
            ' An empty Len or a Len of 0 leaves MaxLength at the TextBox default.
            If Not String.IsNullOrEmpty(m_DataInfo(Index).Len) Then
                Len = Integer.Parse(m_DataInfo(Index).Len)
            End If
            If Len <> 0 Then
                rtn.MaxLength = Len
            End If
            Return rtn
        End If
    End Function

    Public Function CrtNumeric(Index As Integer, Seq As Integer, Value As String, Inc As Double) As NumericUpDown
        Dim PosStr() As String
        Dim SizeStr() As String
        Dim DataLen As String
        Dim DotLen As String()
        PosStr = Strings.Split(m_DataInfo(Index).DisData, ",")
        SizeStr = Strings.Split(m_DataInfo(Index).RecData, ",")
        DataLen = m_DataInfo(Index).Len
        ' Decimal places come from the part of Len after the dot, e.g. "5.2" gives 2. A Len
        ' without a dot gives 0.
        DotLen = Strings.Split(DataLen, ".")
        If DotLen.Length = 2 Then
            DataLen = DotLen(1)
        Else
            DataLen = "0"
        End If
        Dim Name As String = "Nu_D_" & Index.ToString
        Name = Name & "_" & Seq.ToString
        ' Parentheses are stripped so a value such as "(1.5)" is shown as 1.5.
        Dim Buf As String = Value.Replace("(", "") ' 2017/02/24
        Buf = Buf.Replace(")", "")
        Return New NumericUpDown With {
            .Name = Name,
            .AutoSize = False,
            .Left = Integer.Parse(PosStr(0)) + m_OffSet,
            .Top = Integer.Parse(PosStr(1)) + H_OFFSET,
            .Width = Integer.Parse(SizeStr(0)),
            .Height = Integer.Parse(SizeStr(1)),
            .Increment = CDec(Inc), ' Ver1.0.0.2
            .Maximum = CDec(m_Max(Index)),
            .Minimum = CDec(m_Min(Index)),
            .DecimalPlaces = Integer.Parse(DataLen),
            .TextAlign = HorizontalAlignment.Right,
            .Text = Buf
        }
    End Function

    Public Function CrtPullDown(Index As Integer, Seq As Integer, Value As String) As ComboBox
        Dim PosStr() As String = Strings.Split(m_DataInfo(Index).DisData, ",")
        Dim SizeStr() As String = Strings.Split(m_DataInfo(Index).RecData, ",")
        Dim Pule(,) As String = Nothing
        m_CJobDef.GetPullDownSem(m_DataInfo(Index).PullDown, Pule)
        ' An optional third comma-separated field of PullDown controls editing: 0 makes the list
        ' selection-only, and anything else or no third field keeps it editable.
        Dim Setin() As String = Split(m_DataInfo(Index).PullDown, ",")
        Dim Edit As Integer = 1
        If Setin.Length = 3 Then
            Edit = Integer.Parse(Setin(2))
        End If
        Dim Name As String = "Pm_D_" & Index.ToString
        Name = Name & "_" & Seq.ToString
        Dim rtn As ComboBox = New ComboBox With {
            .Name = Name,
            .ContextMenu = New ContextMenu,
            .ImeMode = ImeMode.Disable,
            .AutoSize = False,
            .Left = Integer.Parse(PosStr(0)) + m_OffSet,
            .Top = Integer.Parse(PosStr(1)) + H_OFFSET,
            .Width = Integer.Parse(SizeStr(0)),
            .Height = Integer.Parse(SizeStr(1)),
            .DropDownStyle = ComboBoxStyle.DropDown
        }
        If Edit = 0 Then
            rtn.DropDownStyle = ComboBoxStyle.DropDownList
        End If
        For i = 0 To Pule.GetLength(1) - 1
            rtn.Items.Add(Pule(0, i))
        Next i
        ' A value not found among the display texts gives index -1, and the raw value is then
        ' placed in the text instead.
        rtn.SelectedIndex = PullDownIndex(Value, m_DataInfo(Index).PullDown)
        If rtn.SelectedIndex < 0 Then
            rtn.Text = Value
        End If
        Return rtn
    End Function

End Class
