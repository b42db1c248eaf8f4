''' <summary>
''' Builds the one-line text header for a job from a decoded ClsRbtData, and holds the robot type
''' name table used both ways. CrtRbtHeader joins twelve header tokens and five machine tokens with
''' spaces. ClsRbtHdBin.CrtHeader relies on that order when it parses the text back, and the date
''' token holds a space, so it fills two positions. The constructor replaces the placeholder names
''' with localized resource strings and keeps the type numbers; GetPageName returns the title saved
''' by the last CrtRbtHeader call.
''' </summary>
Public Class ClsRbtHdText

    Structure ST_RBTNAME
        Public No As Integer
        Public Name As String
    End Structure

    ''' <summary>
    ''' The numbers are the robot types found in the high byte of the system word.
    ''' </summary>
    Dim m_RbtName As ST_RBTNAME() = New ST_RBTNAME() {New ST_RBTNAME With {.No = 11, .Name = "地上"}, New ST_RBTNAME With {.No = 12, .Name = "天吊"}, New ST_RBTNAME With {.No = 13, .Name = "壁掛"},
                                 New ST_RBTNAME With {.No = 21, .Name = "地上内蔵"}, New ST_RBTNAME With {.No = 22, .Name = "天吊内蔵"}, New ST_RBTNAME With {.No = 23, .Name = "壁掛内臓"},
                                 New ST_RBTNAME With {.No = 31, .Name = "地上内蔵2"}, New ST_RBTNAME With {.No = 32, .Name = "天吊内蔵2"}, New ST_RBTNAME With {.No = 33, .Name = "壁掛内臓2"}}
    Dim m_PageName As String

    Public ReadOnly Property GetPageName() As String        'ページ名称
        Get
            Return m_PageName
        End Get
    End Property

    ''' <summary>
    ''' Returns the array itself, so ClsRbtHdBin.SetSystem sees the localized names.
    ''' </summary>
    Public ReadOnly Property RbtName() As ST_RBTNAME()
        Get
            Return m_RbtName
        End Get
    End Property

    Public Sub New()

        m_RbtName(0).Name = ClsResource.Instance.GetString("CJ_RbtHdText_10")
        m_RbtName(1).Name = ClsResource.Instance.GetString("CJ_RbtHdText_11")
        m_RbtName(2).Name = ClsResource.Instance.GetString("CJ_RbtHdText_12")
        m_RbtName(3).Name = ClsResource.Instance.GetString("CJ_RbtHdText_13")
        m_RbtName(4).Name = ClsResource.Instance.GetString("CJ_RbtHdText_14")
        m_RbtName(5).Name = ClsResource.Instance.GetString("CJ_RbtHdText_15")
        m_RbtName(6).Name = ClsResource.Instance.GetString("CJ_RbtHdText_16")
        m_RbtName(7).Name = ClsResource.Instance.GetString("CJ_RbtHdText_17")
        m_RbtName(8).Name = ClsResource.Instance.GetString("CJ_RbtHdText_18")
    End Sub

    Public Function CrtRbtHeader(ByVal RobotData As ClsRbtData) As String
        Dim Head As String() = New String(11) {}
        Dim RbtMcn As String() = New String(4) {}
        Dim bwd As Integer

        bwd = RobotData.GetBwdJob
        Head(0) = ClsResource.Instance.GetString("CJ_RbtHdText_01")             'Job
        ' Byte 15 values 3 and 4, which ClsRbtHdBin sets for job numbers in the 8000s and 9000s,
        ' switch the leading label.
        If bwd = 3 Then
            Head(0) = ClsResource.Instance.GetString("CJ_RbtHdText_19")         '内臓起動
        End If
        If bwd = 4 Then
            Head(0) = ClsResource.Instance.GetString("CJ_RbtHdText_20")         '内臓起動2
        End If
        Head(1) = RobotData.GetJobNo.ToString
        ' The brackets let ClsRbtHdBin recover the name by dropping the first and last characters.
        Head(2) = "[" + RobotData.GetJobName + "]"
        Head(3) = ClsResource.Instance.GetString("CJ_RbtHdText_02")             '作業No
        Head(4) = RobotData.GetSagyoNo().ToString
        Head(5) = ClsResource.Instance.GetString("CJ_RbtHdText_03")             'Tool
        Head(6) = RobotData.GetToolNo.ToString()
        Head(7) = ClsResource.Instance.GetString("CJ_RbtHdText_04")             '干渉
        Head(8) = RobotData.GetKansho.ToString()
        Head(9) = ClsResource.Instance.GetString("CJ_RbtHdText_05")             'ｽﾃｯﾌﾟ
        Head(10) = RobotData.GetStepCnt.ToString
        Head(11) = RobotData.CreateUpDate()                                         '更新日時

        ' Each label must stay one word, because a space inside a resource string would shift the
        ' token positions that ClsRbtHdBin reads. The control-axis label has no value after it.
        RbtMcn(0) = ClsResource.Instance.GetString("CJ_RbtHdText_06")               '使用軸
        RbtMcn(1) = GetAxisUm(RobotData.GetAxis)
        RbtMcn(2) = ClsResource.Instance.GetString("CJ_RbtHdText_07")               '制御軸
        RbtMcn(3) = ClsResource.Instance.GetString("CJ_RbtHdText_08")               'ｼｽﾃﾑ
        RbtMcn(4) = GetRbtName(RobotData.GetRobotType)

        Dim Str As String = String.Join(" ", Head)
        Str = Str + " "
        Str = Str + String.Join(" ", RbtMcn)

        m_PageName = Head(0) + " " + Head(1) + " " + Head(2)
        Return Str
    End Function

    ''' <summary>
    ''' Writes ten characters, one per bit from 0x200 down to 0x1: the letter when the bit is set
    ''' and '-' otherwise. For example, 0x3C0 gives "MRST------", which ClsRbtHdBin.SetAxis parses
    ''' back.
    ''' </summary>
    Public Function GetAxisUm(ByVal Axis As Integer) As String
        Dim RbtDtype As String() = {"M", "R", "S", "T", "U", "V", "W", "J", "K", "L"}
        Dim AxisBit As Integer = &H200I
        Dim AxsUm As String = ""

        For i = 0 To RbtDtype.Length - 1
            If (AxisBit And Axis) <> 0 Then
                AxsUm += RbtDtype(i)
            Else
                AxsUm += "-"
            End If
            AxisBit = AxisBit >> 1
        Next

        Return AxsUm
    End Function


    Public Function GetRbtName(ByVal RbtType As Integer) As String

        For index = 0 To m_RbtName.Length - 1
            If m_RbtName(index).No = RbtType Then
                Return m_RbtName(index).Name
            End If
        Next
        ' An unknown type leaves the last header token empty.
        Return ""       'エラー
    End Function


    Public Function GetSysName() As String     'システム

        Return ClsResource.Instance.GetString("CJ_RbtHdText_08")     'システム
    End Function


End Class
