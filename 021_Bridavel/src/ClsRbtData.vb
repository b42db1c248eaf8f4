''' <summary>
''' Decodes the binary header of a robot job into typed fields, and offers helpers for reading
''' values and axis bitmasks from job byte arrays. SetHeader must run first. It reads the system
''' word and axis word straight from the header and copies the 64-byte management block that starts
''' at header offset 8 into m_kannri. The getters and CreateUpDate then read those cached values.
''' ClsRbtHdBin writes the same layout, so management offset k here matches header offset k + 8
''' there. The axis helpers use a mask where 0x200 is the first axis and each lower bit is the next
''' one.
''' </summary>
Public Class ClsRbtData

    Const MGR_SIZE As Integer = 64          '管理情報サイズ

    Dim m_sysNo As Integer
    Dim m_jobNo As Integer
    Dim m_bwdJob As Integer
    Dim m_axis As Integer
    Dim m_model As Integer
    Dim m_sysType As Integer
    Dim m_robotType As Integer
    Dim m_jobName As String
    Dim m_sgyNo As Integer
    Dim m_StepCnt As Integer
    Dim m_Tool As Integer
    Dim m_kansho As Integer
    Dim m_PointAddr As Integer
    Dim m_PointCnt As Integer
    Dim m_PointSize As Integer
    ''' <summary>
    ''' Holds header bytes 8 to 71; index 62 is header byte 70, which ClsRbtHdBin.SetAxis fills with
    ''' the position-set size.
    ''' </summary>
    Dim m_kannri() As Byte = New Byte(MGR_SIZE - 1) {}      '管理情報

    Dim m_CjobComm As New ClsJobEditCmm()

    Public ReadOnly Property GetSystemNo() As Integer       'システムNo
        Get
            Return m_sysNo

        End Get
    End Property

    Public ReadOnly Property GetJobNo() As Integer          'Job No
        Get
            Return m_jobNo
        End Get
    End Property

    Public ReadOnly Property GetBwdJob() As Integer         'Bwd No
        Get
            Return m_bwdJob
        End Get
    End Property

    Public ReadOnly Property GetAxis() As Integer           '使用軸
        Get
            Return m_axis
        End Get
    End Property

    Public ReadOnly Property GetModel() As Integer          '制御軸数
        Get
            Return m_model
        End Get
    End Property

    Public ReadOnly Property GetSystemType() As Integer     'システムタイプ
        Get
            Return m_sysType
        End Get
    End Property

    Public ReadOnly Property GetRobotType() As Integer      'ロボットの形態
        Get
            Return m_robotType
        End Get
    End Property

    Public ReadOnly Property GetJobName() As String         'ジョブネーム
        Get
            Return m_jobName
        End Get
    End Property

    Public ReadOnly Property GetSagyoNo() As Integer        '作業No
        Get
            Return m_sgyNo
        End Get
    End Property

    Public ReadOnly Property GetStepCnt() As Integer        'ステップ数
        Get
            Return m_StepCnt
        End Get
    End Property

    Public ReadOnly Property GetToolNo() As Integer         'ツールNo
        Get
            Return m_Tool
        End Get
    End Property

    Public ReadOnly Property GetKansho() As Integer         '干渉No
        Get
            Return m_kansho
        End Get
    End Property

    Public ReadOnly Property GetPointAddr() As Integer      '開始ポイント位置
        Get
            Return m_PointAddr
        End Get
    End Property

    Public ReadOnly Property GetPointCnt() As Integer       'コマンドステップ数
        Get
            Return m_PointCnt
        End Get
    End Property

    Public ReadOnly Property GetPointSize() As Integer       '1補間当たりサイズ
        Get
            Return m_PointSize
        End Get
    End Property

    Public ReadOnly Property GetPosSize() As Integer         '位置データ1組のサイズ
        Get
            ' Read as an unsigned byte, so the value is 0 to 255.
            Return m_kannri(MGR_SIZE - 2)
        End Get
    End Property

    ''' <summary>
    ''' EscSpace swaps spaces in the job name for ChrW(2), so the name stays one token when
    ''' ClsRbtHdText joins the header with spaces; ClsRbtHdBin.SetJobName turns ChrW(2) back into
    ''' spaces.
    ''' </summary>
    Public Sub SetHeader(ByVal Data As Byte(), Optional ByVal EscSpace As Boolean = True)              'Bunaryのデータをセット

        m_sysNo = BitConverter.ToInt16(Data, 0)
        m_jobNo = BitConverter.ToInt16(Data, 8)
        m_bwdJob = Data(15)
        m_axis = BitConverter.ToInt16(Data, 68)
        ' The low byte of the system word is the system type and its low nibble is the model; the
        ' high byte is the robot type. For example, 0x0B01 gives sysType 1, model 1 and robotType
        ' 11.
        m_model = m_sysNo And &HF&
        m_sysType = m_sysNo And &HFF&
        m_robotType = (m_sysNo And &HFF00&) >> 8
        ' Every m_kannri offset below is the header offset minus 8; for example, the name at 16 is
        ' header bytes 24 to 43.
        m_CjobComm.ByteGet(Data, 8, MGR_SIZE, m_kannri)
        m_jobName = Byte2String(m_kannri, 16, 20)       'ジョブ名
        If EscSpace Then m_jobName = m_jobName.Replace(" ", ChrW(2))

        m_StepCnt = BitConverter.ToInt16(m_kannri, 2)   'ステップ数
        m_sgyNo = m_kannri(4)                           '作業NO
        m_Tool = m_kannri(5)                            'Tool NO
        m_kansho = m_kannri(6)                          '干渉NO

        ' A point record is the position-set size plus 2 bytes, so the divisor below is at least 2
        ' and never zero.
        m_PointSize = m_kannri(MGR_SIZE - 2) + 2

        m_PointAddr = BitConverter.ToInt32(m_kannri, 52)    '開始位置

        Dim endAddr = BitConverter.ToInt32(m_kannri, 56)    '終端位置
        ' The end address is inclusive, hence the + 1. "/" yields a Double, which CInt rounds to
        ' the nearest integer with ties to even. Example: start 100, end 299 and size 50 give 200
        ' / 50 = 4 points.
        m_PointCnt = CInt((endAddr - m_PointAddr + 1) / m_PointSize)

    End Sub


    ''' <summary>
    ''' バイナリデータを文字列に変換
    ''' </summary>
    ''' <param name="data">バイナリデータ</param>
    ''' <param name="offset">開始位置</param>
    ''' <param name="size">長さ</param>
    ''' <returns>変換した文字列</returns>
    Public Function Byte2String(ByVal data As Byte(), ByVal offset As Integer, size As Integer) As String

        Dim temp() As Byte = New Byte(size - 1) {}
        Dim Str As String = ""
        ' Decodes with code page 932 and trims the space padding that ClsRbtHdBin.SetJobName
        ' writes. Any exception from the copy or the decoding is swallowed, and the result is then
        ' an empty string.
        Try
            m_CjobComm.ByteGet(data, offset, size, temp)
            Str = System.Text.Encoding.GetEncoding(932).GetString(temp)
            Str = Str.Trim()
        Catch ex As Exception
        End Try

        Return Str
    End Function

    ''' <summary>
    ''' Rebuilds the update time from the 12 digit characters at management bytes 36 to 47 (header
    ''' 44 to 55). The format puts one space between date and time, which is why ClsRbtHdBin reads
    ''' the date back as two tokens.
    ''' </summary>
    Public Function CreateUpDate() As String

        Dim y As String = Byte2String(m_kannri, 36, 4)
        Dim mon As String = Byte2String(m_kannri, 40, 2)
        Dim d As String = Byte2String(m_kannri, 42, 2)
        Dim h As String = Byte2String(m_kannri, 44, 2)
        Dim m As String = Byte2String(m_kannri, 46, 2)

        Return String.Format("{0}-{1}-{2} {3}:{4}", y, mon, d, h, m)
    End Function

    ''' <summary>
    ''' Reads a field of 1, 2 or 4 bytes at DataInfo.Pos; any other size throws with a localized
    ''' message followed by the size.
    ''' </summary>
    Public Function GetValue(ByVal Data As Byte(), ByVal DataInfo As ClsJobDefine.DATA_INFO) As Object


        Dim Val As Object = 0
        Dim Index As Integer = 0

        Index = DataInfo.Pos
        Select Case DataInfo.Size
            Case 1
                ' For one byte, a "U" anywhere in Dtype selects unsigned. For 2 and 4 bytes the
                ' "U" must be the first character, so a type with "U" later is read as signed.
                If DataInfo.Dtype.IndexOf("U") >= 0 Then
                    Val = Data(Index)
                Else
                    Val = m_CjobComm.ByteToSigned(Data(Index))
                End If
            Case 2
                If DataInfo.Dtype.IndexOf("U") = 0 Then
                    ' The boxed type follows the choice: Byte, UInt16 or UInt32 when unsigned,
                    ' otherwise Short or Integer; the signed byte comes from ByteToSigned.
                    Val = BitConverter.ToUInt16(Data, Index)
                Else
                    Val = BitConverter.ToInt16(Data, Index)
                End If
            Case 4
                If DataInfo.Dtype.IndexOf("U") = 0 Then
                    Val = BitConverter.ToUInt32(Data, Index)
                Else
                    Val = BitConverter.ToInt32(Data, Index)
                End If
            Case Else
                Dim errStr As String = ClsResource.Instance.GetString("CJ_RbtData_01")
                errStr += vbCrLf + "(" + DataInfo.Size.ToString + ")"
                Throw New System.Exception(errStr)
        End Select

        Return Val
    End Function

    ''' <summary>
    ''' Counts set bits of AxisUm from 0x100 down to and including the bit equal to Axis, checking
    ''' at most nine bits (0x100 to 0x1). For AxisUm 0x1C0 and Axis 0x80 it checks 0x100 and 0x80
    ''' and returns 2. An Axis that is not one of those bits makes it count all nine.
    ''' </summary>
    Public Function ExtPosCnt(ByVal AxisUm As Integer, ByVal Axis As Integer) As Integer

        Dim ind As Integer = &H100
        Dim Cnt As Integer = 0

        Dim loopCnt As Integer = 0
        While (1)

            If (AxisUm And ind) <> 0 Then
                Cnt += 1
            End If

            If ind = Axis Then
                Exit While
            End If

            ind = ind >> 1
            loopCnt += 1
            If loopCnt > 8 Then
                Exit While
            End If
        End While

        Return Cnt
    End Function

    ''' <summary>
    ''' Counts how many of the bits 0x100, 0x80 and 0x40 are set, since the loop exits after its
    ''' third pass. For example, 0x3C0 returns 3 and 0x280 returns 1.
    ''' </summary>
    Public Function GetRunCnt(ByVal AxisUm As Integer) As Integer

        Dim ind As Integer = &H100
        Dim Cnt As Integer = 0

        Dim loopCnt As Integer = 0
        While (1)

            If (AxisUm And ind) <> 0 Then
                Cnt += 1
            End If
            ind = ind >> 1
            loopCnt += 1
            If loopCnt > 2 Then
                Exit While
            End If

        End While

        Return Cnt

    End Function

    ''' <summary>
    ''' The six Cartesian names share bit 0x200, and the rest take 0x100 down to 0x1 in turn. An
    ''' unknown name returns -1 and leaves AxisBit unchanged.
    ''' </summary>
    Public Function GetRbtExtIndex(ByVal Dtype As String, ByRef AxisBit As Integer) As Integer

        Dim RbtDtype As String() = {"N_X", "N_Y", "N_Z", "N_A", "N_B", "N_C", "N_R", "N_S", "N_T", "N_U", "N_V", "N_W", "N_J", "N_K", "N_L"}
        Dim Axis As Integer() = {&H200I, &H200I, &H200I, &H200I, &H200I, &H200I, &H100I, &H80I, &H40I, &H20I, &H10I, &H8I, &H4I, &H2I, &H1I}

        Dim Index As Integer = Array.IndexOf(RbtDtype, Dtype)
        If Index >= 0 Then
            AxisBit = Axis(Index)
        End If

        Return Index

    End Function

    ''' <summary>
    ''' Reads only the robot type, the high byte of the header's first word, so SetHeader is not
    ''' needed first.
    ''' </summary>
    Public Function GetMdRbtType(ByVal Data As Byte()) As Integer

        Dim sysNo As Integer = BitConverter.ToInt16(Data, 0)
        Return (sysNo And &HFF00&) >> 8
    End Function

    ''' <summary>
    ''' Uses the same format as CreateUpDate, but reads header bytes 78 to 89, the date that
    ''' ClsRbtHdBin.SetDate2 takes from the text header.
    ''' </summary>
    Public Function CrtMdDate(Data As Byte()) As String

        Dim y As String = Byte2String(Data, 78, 4)
        Dim mon As String = Byte2String(Data, 82, 2)
        Dim d As String = Byte2String(Data, 84, 2)
        Dim h As String = Byte2String(Data, 86, 2)
        Dim m As String = Byte2String(Data, 88, 2)

        Return String.Format("{0}-{1}-{2} {3}:{4}", y, mon, d, h, m)

    End Function


End Class
