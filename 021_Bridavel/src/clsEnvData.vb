' Reads an environment data file: a 256-byte header, then one section per m_Class entry, read back
' to back in table order. The header's two size fields are checked against sizes computed from
' block-count tables for "C4" and "C3" supplied by ClsJobDefine. A successful check leaves each
' section's BlkCnt set, which fixes how many bytes ReadFile then reads for that section. Sections
' are held as Object and called late-bound under Option Strict Off, so each one must expose the
' members called here.
Option Strict Off
Option Explicit On
Imports Bridavel.mdlFunc

Public Class ClsEnvData
    Public Structure ENV_OBJ
        Public ClsObj As Object
        Public BlkFfg As Boolean
        Public IwType As Integer
        Public UseArray As Boolean
    End Structure

    ''' <summary>
    ''' Length of a block-count table; it equals the 13 m_Class entries whose BlkFfg is True.
    ''' </summary>
    Private Const ENV_EXT_SIZE As Integer = 13
    ''' <summary>
    ''' Order is the file's section order. BlkFfg marks sections whose block count comes from the
    ''' table, IwType 1 or 2 is passed to the two ClsIwAreaData objects, and UseArray decides
    ''' whether CrtArea calls SetBlock.
    ''' </summary>
    Private m_Class() As ENV_OBJ = New ENV_OBJ() {New ENV_OBJ() With {.ClsObj = New ClsGplIoData, .BlkFfg = True, .IwType = 0, .UseArray = True}, _
                                                  New ENV_OBJ() With {.ClsObj = New ClsGplIoData, .BlkFfg = True, .IwType = 0, .UseArray = True}, _
                                                  New ENV_OBJ() With {.ClsObj = New ClsFuncData, .BlkFfg = True, .IwType = 0, .UseArray = True}, _
                                                  New ENV_OBJ() With {.ClsObj = New ClsWkPosiData, .BlkFfg = True, .IwType = 0, .UseArray = True}, _
                                                  New ENV_OBJ() With {.ClsObj = New ClsIwAreaData, .BlkFfg = True, .IwType = 1, .UseArray = True}, _
                                                  New ENV_OBJ() With {.ClsObj = New ClsIwAreaData, .BlkFfg = True, .IwType = 2, .UseArray = True}, _
                                                  New ENV_OBJ() With {.ClsObj = New ClsToolInter, .BlkFfg = True, .IwType = 0, .UseArray = True}, _
                                                  New ENV_OBJ() With {.ClsObj = New ClsPosiSysData, .BlkFfg = True, .IwType = 0, .UseArray = True}, _
                                                  New ENV_OBJ() With {.ClsObj = New ClsPosiCenter, .BlkFfg = False, .IwType = 0, .UseArray = True}, _
                                                  New ENV_OBJ() With {.ClsObj = New ClsPosiRadius, .BlkFfg = True, .IwType = 0, .UseArray = True}, _
                                                  New ENV_OBJ() With {.ClsObj = New ClsSpeedRate, .BlkFfg = False, .IwType = 0, .UseArray = False}, _
                                                  New ENV_OBJ() With {.ClsObj = New ClsReservJob, .BlkFfg = True, .IwType = 0, .UseArray = True}, _
                                                  New ENV_OBJ() With {.ClsObj = New ClsInterData, .BlkFfg = True, .IwType = 0, .UseArray = True}, _
                                                  New ENV_OBJ() With {.ClsObj = New ClsTeachCom, .BlkFfg = False, .IwType = 0, .UseArray = False}, _
                                                  New ENV_OBJ() With {.ClsObj = New ClsUnused, .BlkFfg = False, .IwType = 0, .UseArray = False}, _
                                                  New ENV_OBJ() With {.ClsObj = New ClsEtherData, .BlkFfg = True, .IwType = 0, .UseArray = True}, _
                                                  New ENV_OBJ() With {.ClsObj = New ClsAxisData, .BlkFfg = True, .IwType = 0, .UseArray = True} _
                                                 }

    Private m_Header As String

    ReadOnly Property GetClass() As ENV_OBJ()
        Get
            Return m_Class
        End Get
    End Property

    ''' <summary> ヘッダー参照 </summary>
    ReadOnly Property GetHeader() As String
        Get
            Return m_Header
        End Get
    End Property

    ''' <summary>
    ''' 環境データ ファイルのチェック
    ''' </summary>
    Public Function ReadFile(ByVal File As String) As Boolean
        Dim Data() As Byte
        Dim ReadSize As Integer
        Dim Result As Boolean
        ReDim Data(255)
        Try
            Using fsread As New System.IO.FileStream(File, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                fsread.Read(Data, 0, 256)
                CrtHeader(Data)

                ' ConfirmExt must run before CrtArea and the section reads, because it sets the
                ' BlkCnt that GetToTalSize turns into ReadSize.
                Result = ConfirmExt(Data, True)
                If Result Then
                    CrtArea()
                    For i As Integer = 0 To m_Class.Length - 1
                        ' Sections are read consecutively from the stream, so a wrong size in one
                        ' section shifts every later section.
                        ReadSize = m_Class(i).ClsObj.GetToTalSize
                        ReDim Data(ReadSize - 1)
                        fsread.Read(Data, 0, ReadSize)

                        ' Index 14 (ClsUnused) is still read so that later sections stay aligned,
                        ' but its bytes are not stored.
                        If i = 14 Then Continue For
                        m_Class(i).ClsObj.SetData(Data)

                    Next
                End If
            End Using

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message & vbCrLf & File, "Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Result = False
        End Try

        Return Result

    End Function

    ''' <summary>
    ''' Runs the same header and size check as ReadFile but shows no message box. Exceptions go to
    ''' the console and give False, and no section data is read, although the check still sets
    ''' BlkCnt on each section.
    ''' </summary>
    Public Function CheckFile(ByVal [File] As String) As Boolean

        Dim data() As Byte
        Dim result As Boolean = False

        ReDim data(255)

        Try

            Using fs As New System.IO.FileStream([File], IO.FileMode.Open, IO.FileAccess.Read)

                fs.Read(data, 0, 256)

                CrtHeader(data)

                ' 拡張子チェック 
                result = ConfirmExt(data, False)

            End Using

        Catch ex As Exception
            Console.WriteLine("{0} L{1} {2}", Reflection.MethodBase.GetCurrentMethod.Name, GetLineNumber(182), ex.Message)			' 出力メッセージ
        End Try

        Return result

    End Function

    ''' <summary>
    ''' ヘッダー文字作成
    ''' </summary>
    ''' <param name="Data"></param>
    Private Sub CrtHeader(ByVal Data() As Byte)

        Dim RbtData As New ClsRbtData
        Dim HdText As New ClsRbtHdText

        Dim RbtType As Integer = RbtData.GetMdRbtType(Data)
        Dim MdDate As String = RbtData.CrtMdDate(Data)

        Dim Sname As String = HdText.GetSysName
        Dim Rname As String = HdText.GetRbtName(RbtType)

        m_Header = MdDate & " " & Sname & " " & Rname

    End Sub

    ''' <summary>
    ''' 拡張子の確認
    ''' </summary>
    ''' <param name="showErr">True:表示する False:表示しない</param>
    Private Function ConfirmExt(ByVal Data() As Byte, ByVal showErr As Boolean) As Boolean

        Dim Dt As ClsJobDefine
        ' Bytes 4-5 and 6-7 of the header hold the expected block count and remainder as signed
        ' 16-bit values.
        Dim TopBst As Integer = System.BitConverter.ToInt16(Data, 4)
        Dim FtrBst As Integer = System.BitConverter.ToInt16(Data, 6)
        Dim TotalSize, TopPrBst, FtrPrBst As Integer
        Dim SepBlock(ENV_EXT_SIZE - 1) As Integer
        Dim FileV() As Integer = {0}

        TotalSize = 0
        TopPrBst = 0
        FtrPrBst = 0

        Dt = ClsJobDefine.Instance

        Dim CrvsList() As String = New String() {"C4", "C3"}

        For h As Integer = 0 To 1
            ' Clears all 13 entries so that pass i = 0 sizes every section with its default block
            ' count.
            For index As Integer = 0 To 12
                SepBlock(index) = 0
            Next

            ' FileV is refilled for each list name, and an empty result skips that list.
            Dt.GetEnvVerSem(CrvsList(h), FileV)

            If FileV.Length < 1 Then Continue For

            Dim maxCnt As Integer = 0

            ' i runs one past the last FileV index: pass 0 tries the defaults and the later passes
            ' try the tables. maxCnt advances only when a table comes back with 13 values.
            For i As Integer = 0 To FileV.Length
                If i > 0 Then
                    Dt.GetEnvExtSem(CrvsList(h), FileV(maxCnt), SepBlock)

                    If SepBlock.Length <> ENV_EXT_SIZE Then Continue For

                    maxCnt += 1
                End If

                TotalSize = GetTotalSize(SepBlock)

                ' The header must hold the number of whole 256-byte blocks, including the header,
                ' plus the leftover bytes. Example: TotalSize 1000 gives (1000 + 256) \ 256 = 4
                ' and 1000 Mod 256 = 232.
                TopPrBst = (TotalSize + 256) \ 256
                FtrPrBst = TotalSize Mod 256

                ' The first match returns at once, so the BlkCnt values set by that GetTotalSize
                ' call are the ones used for reading.
                If TopBst = TopPrBst And FtrBst = FtrPrBst Then Return True

            Next

        Next

        ' Every candidate failed, and the BlkCnt values left in place are from the last size
        ' computed.
        If showErr Then
            Dim msg As String = ClsResource.Instance.GetString("CJ_EnvData_01")
            System.Windows.Forms.MessageBox.Show(msg, "Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End If
        Return False

    End Function

    ''' <summary>
    ''' 環境データ領域計算
    ''' </summary>
    Private Function GetTotalSize(ByVal Blk() As Integer) As Integer
        Dim Cnt As Integer
        Dim TotalSize As Integer
        Dim ClassSize As Integer
        Dim DefBlk As Integer

        Cnt = 0
        TotalSize = 0
        ClassSize = 0

        ' Sets BlkCnt on each flagged section to its GetDefBlk default (with IwType for the area
        ' sections) and sums GetToTalSize over all sections. Cnt advances only on flagged
        ' sections, so Blk(k) belongs to the k-th flagged entry. BlkCnt stays set after return,
        ' which ReadFile relies on.
        For i As Integer = 0 To m_Class.Length - 1

            If m_Class(i).BlkFfg = True Then
                If m_Class(i).IwType = 0 Then
                    DefBlk = m_Class(i).ClsObj.GetDefBlk
                Else
                    DefBlk = m_Class(i).ClsObj.GetDefBlk(m_Class(i).IwType)
                End If

                m_Class(i).ClsObj.BlkCnt = DefBlk

                ' Under Option Strict Off a non-zero Integer counts as True, so a zero table entry
                ' keeps the default.
                If Blk(Cnt) Then
                    ' The first two sections take their table value through BlkCaluc instead of
                    ' directly.
                    If i < 2 Then
                        m_Class(i).ClsObj.BlkCnt = m_Class(i).ClsObj.BlkCaluc(Blk(Cnt))
                    Else
                        m_Class(i).ClsObj.BlkCnt = Blk(Cnt)
                    End If
                End If
                Cnt += 1
            End If
            ClassSize = m_Class(i).ClsObj.GetToTalSize
            TotalSize += ClassSize
        Next

        Return TotalSize

    End Function

    ''' <summary>
    ''' Runs after ConfirmExt has fixed BlkCnt, and skips entries whose UseArray is False.
    ''' </summary>
    Private Sub CrtArea()

        For i As Integer = 0 To m_Class.Length - 1
            If m_Class(i).UseArray = True Then
                m_Class(i).ClsObj.SetBlock()
            End If
        Next

    End Sub

    ''' <summary>
    ''' 環境情報をデータグリッドに表示する
    ''' </summary>
    ''' <param name="Dgv">データグリッド</param>
    Public Sub SetDataGrid(ByRef Dgv As System.Windows.Forms.DataGridView)

        ' The two ClsGplIoData sections use InFormGrid and OutFormGrid respectively; the others
        ' use SetDataGrid, with IwType when it is non-zero.
        For i As Integer = 0 To m_Class.Length - 1
            If i = 0 Then
                m_Class(i).ClsObj.InFormGrid(Dgv)
            ElseIf i = 1 Then
                m_Class(i).ClsObj.OutFormGrid(Dgv)
            Else
                If m_Class(i).IwType = 0 Then
                    m_Class(i).ClsObj.SetDataGrid(Dgv)
                Else
                    m_Class(i).ClsObj.SetDataGrid(Dgv, m_Class(i).IwType)
                End If
            End If
        Next

    End Sub

End Class
