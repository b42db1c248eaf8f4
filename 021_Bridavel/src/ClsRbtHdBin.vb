' Turns the space-separated text header made by ClsRbtHdText.CrtRbtHeader back into the binary
' header that ClsRbtData.SetHeader decodes. CrtHeader splits the text once and passes the tokens
' through a chain of setters that write fixed offsets of the caller's buffer. SetAxis keeps the
' axis mask and position size, and SetDate keeps the creation time, for the read-only properties.
' Token positions are fixed: 1 job number, 2 bracketed name, 4 work number, 6 tool, 8 interference
' number, 10 step count, 11 and 12 date and time, 14 axis string, and 17 robot name.
Option Strict On

Imports System.Text

Public Class ClsRbtHdBin

    Dim m_AxisUm As Integer
    Dim m_PosSize As Integer
    Dim m_Date As String

    Public Sub New()

    End Sub

    Public ReadOnly Property GetPosSize() As Integer         '位置データ1組のサイズ
        Get
            Return m_PosSize
        End Get
    End Property

    Public ReadOnly Property GetAxisUm As Integer
        Get
            Return m_AxisUm
        End Get
    End Property

    Public ReadOnly Property GetDate As String
        Get
            Return m_Date
        End Get
    End Property

    ''' <summary>
    ''' Data must already reach at least byte 89. When a setter throws, such as Integer.Parse on a
    ''' non-numeric token, the error is shown in a message box and the function returns False. Sp(1)
    ''' is read before the Try, so a header with fewer than two tokens throws to the caller.
    ''' </summary>
    Public Function CrtHeader(ByVal Header As String, ByRef Data As Byte()) As Boolean

        Dim Sp As String() = Header.Split(" "c)
        Dim sysType As Integer = 1
        Dim WorkNo As Integer

        Dim Ret As Boolean = Integer.TryParse(Sp(1), WorkNo)
        If Ret Then
            ' Job numbers 8000 to 8999 give type 3 and 9000 to 9999 give type 4, otherwise 1;
            ' ClsRbtData reads byte 15 back as GetBwdJob.
            If ((WorkNo >= 8000) And (WorkNo <= 8999)) Then
                sysType = 3             '内蔵起動
             ElseIf ((WorkNo >= 9000) And (WorkNo <= 9999)) Then
                sysType = 4             '内蔵２起動
            End If
        End If
        Data(15) = CByte(sysType)

        Try
            SetJobNo(Sp, Data)                  'ジョブNo
            SetJobName(Sp, Data)                'ジョブ名
            SetSagyoNo(Sp, Data)                '作業NO
            SetToolNo(Sp, Data)                 'ToolNo
            SetKanshoNo(Sp, Data)               '干渉 No
            SetStepCnt(Sp, Data)                'ステップ数
            ' SetDate must run before SetDate2, so the text header's date overwrites bytes 78 to
            ' 89 while bytes 44 to 55 keep the current time.
            SetDate(Data)                       '現在の日時
            SetDate2(Sp, Data)                  '日時変更の場合
            SetAxis(Sp, Data)                   '使用軸構成
            SetSystem(Sp, Data)

        Catch ex As Exception
            Dim Err As String = ex.Message + vbCrLf
            Dim J As New ClsJobEditCmm()
            Err += "(" + J.GetExceptStr(ex.StackTrace) + ")"
            MessageBox.Show(Err, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            Return False
        End Try

        Return True
    End Function

    ''' <summary>ジョブ名をセット</summary>
    ''' <param name="Sp">ジョブデータ</param>
    ''' <param name="Data">Bunaryデータ(Out)</param>
    Private Sub SetJobNo(ByVal Sp As String(), ByRef Data As Byte())

        Dim temp = New Byte(3) {}
        GetByteData(Sp(1), temp)
        ' The same low two bytes go to bytes 2-3 and 8-9; ClsRbtData reads bytes 8-9 as GetJobNo.
        Data(2) = temp(0)
        Data(3) = temp(1)                   'ジョブNo
        Data(8) = temp(0)
        Data(9) = temp(1)                   '前回のJobNo
    End Sub

    ''' <summary>
    ''' Arry is replaced by the parsed Integer's four bytes in machine byte order, so the caller's
    ''' preallocated array is discarded.
    ''' </summary>
    Public Shared Sub GetByteData(ByVal Str As String, ByRef Arry As Byte())
        Dim Val As Integer

        Val = Integer.Parse(Str)            'ジョブ No
        Arry = BitConverter.GetBytes(Val)   'ジョブNo
    End Sub

    Private Sub SetJobName(ByVal Sp As String(), ByRef Data As Byte())

        ' Drops one bracket character from each end, then turns ChrW(2) back into the spaces that
        ' ClsRbtData escaped.
        Dim Val As String = Sp(2).Substring(1)
        Val = Val.Substring(0, Val.Length - 1)      '先頭"、末尾をカット
        Val = Val.Replace(ChrW(2), " ")      '半角スペースに復元
        Dim temp = Encoding.GetEncoding(932).GetBytes(Val)

        ' The name field is 20 bytes at 24 to 43; longer encoded output is cut off, and shorter
        ' output is padded with spaces.
        For i = 0 To 19
            If (i <= temp.Length - 1) Then
                Data(24 + i) = temp(i)
            Else
                Data(24 + i) = &H20         'Spaceをセット
            End If
        Next
    End Sub

    Private Sub SetSagyoNo(ByVal Sp As String(), ByRef Data As Byte())

        Dim temp = New Byte(3) {}

        GetByteData(Sp(4), temp)
        ' Only the low byte is kept, so 300 is stored as 44.
        Data(12) = temp(0)                          '作業No
    End Sub

    Private Sub SetToolNo(ByVal Sp As String(), ByRef Data As Byte())

        Dim temp = New Byte(3) {}

        GetByteData(Sp(6), temp)
        Data(13) = temp(0)                          'ToolNo
    End Sub

    Private Sub SetKanshoNo(ByVal Sp As String(), ByRef Data As Byte())

        Dim temp = New Byte(3) {}

        GetByteData(Sp(8), temp)
        Data(14) = temp(0)                          '干渉No
    End Sub

    Private Sub SetStepCnt(ByVal Sp As String(), ByRef Data As Byte())

        Dim temp = New Byte(3) {}

        GetByteData(Sp(10), temp)
        Data(10) = temp(0)                  'ステップ数
        Data(11) = temp(1)                  'ステップ数/2
    End Sub

    Private Sub SetDate(ByRef Data As Byte())

        Dim d As DateTime = DateTime.Now
        Dim s As String = d.ToString("yyyyMMddHHmm")

        Dim temp = Encoding.GetEncoding(932).GetBytes(s)
        For i = 0 To temp.Length - 1
            Data(44 + i) = temp(i)
            Data(78 + i) = temp(i)
        Next
        m_Date = d.ToString("yyyy-MM-dd HH:mm")


    End Sub

    Private Sub SetDate2(ByVal Sp As String(), ByRef Data As Byte())

        ' Removing the separators from the date and time tokens gives the same 12-digit form that
        ' SetDate writes.
        Dim s As String = Sp(11) + Sp(12)
        s = s.Replace("-", "")
        s = s.Replace(":", "")
        Dim temp = Encoding.GetEncoding(932).GetBytes(s)
        For i = 0 To temp.Length - 1
            Data(78 + i) = temp(i)
        Next

    End Sub

    ''' <summary>
    ''' Each character at position i that is not '-' sets bit 0x200 &gt;&gt; i, and each such
    ''' character after position 0 adds 4 to pos, which starts at 21. Example: "MRST------" gives
    ''' mask 0x3C0 and pos 33.
    ''' </summary>
    Private Sub SetAxis(ByVal Sp As String(), ByRef Data As Byte())

        Dim Val As Integer = &H200I
        Dim wk As String = ""
        Dim pos As Integer

        m_AxisUm = 0
        pos = 21                        'サイズエリア
        For i = 0 To Sp(14).Length - 1
            wk = Sp(14).Substring(i, 1)
            If wk <> "-" Then
                m_AxisUm = (m_AxisUm Or Val)
                If i <> 0 Then
                    pos += 4                        'AxisUmの長さを加味
                End If
            End If
            Val = Val >> 1
        Next
        Dim temp = BitConverter.GetBytes(m_AxisUm)

        Data(68) = temp(0)                     '使用軸構成a
        Data(69) = temp(1)                     '使用軸構成b

        ' Only the low byte of pos is stored; ClsRbtData adds 2 to byte 70 to get its point size.
        temp = BitConverter.GetBytes(pos)
        Data(70) = temp(0)                      '使用軸構成c

        m_PosSize = pos
    End Sub

    Private Sub SetSystem(ByVal Sp As String(), ByRef Data As Byte())

        Dim name As New ClsRbtHdText()
        Dim list As ClsRbtHdText.ST_RBTNAME() = name.RbtName
        Dim RbtType As Integer = 0      'RobotType
        ' If token 17 matches no name, RbtType stays 0. The system word gets low byte 1 and the
        ' robot type as its high byte.
        For i = 0 To list.Length - 1
            If list(i).Name = Sp(17) Then           'ロボット名称
                RbtType = list(i).No
                Exit For
            End If
        Next

        Dim Val As Integer = &H1I           '0x01:RBS

        Data(0) = CByte(Val)
        Data(1) = CByte(RbtType And &HFF&)          'ロボットタイプesis
    End Sub

End Class
