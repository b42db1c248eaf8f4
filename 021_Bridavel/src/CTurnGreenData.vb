' Finds work sessions in dated recorder CSV files and turns one chosen session into a clip file of
' control-coded rows. GetTurnGreenList picks files whose names carry the header and a date inside
' the requested range, then walks their rows in name order. A session opens when WorkCode turns
' non-empty or Count leaves zero, and closes when either goes back. Each session records its file
' and its first and last line numbers. Import takes one such record, rereads those lines, groups
' rows into Status segments and writes them to a temp file whose path FilePath returns. Helpers
' convert rows, track sphere positions and relabel the last row of a segment.
Imports System.IO
Imports System.DateTime

Class CTurnGreenData

    ''' <summary>
    ''' Built up in place while GetTurnGreenList scans. Since it is a Structure, each Add stores a
    ''' copy, so the resets after an Add leave stored entries untouched. Number is only ever
    ''' incremented, so it keeps counting across calls on the same instance.
    ''' </summary>
    Private turnGreenDisp As TurnGreenDispLine
    Friend Structure TurnGreenDispLine
        Public Number As Integer
        Public Count As String
        Public StartDate As String
        Public EndDate As String
        Public FilePath As String
        ''' <summary>
        ''' StartLineNo is the first row after the opening change, and EndLineNo is the last row
        ''' before the closing change. A value of -1 means not yet set, and the end-of-file check
        ''' relies on that.
        ''' </summary>
        Public StartLineNo As Integer
        Public EndLineNo As Integer

    End Structure

    ''' <summary>
    ''' Set by Import to the temp clip file it writes; it is Nothing until Import has run.
    ''' </summary>
    Private turnGreenFilePath As String

    ''' <summary>
    ''' Turn Greenファイルパス
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property FilePath
        Get
            Return turnGreenFilePath
        End Get
    End Property

    ''' <summary>
    ''' 表示用のTurnGreenリストを取得
    ''' </summary>
    ''' <param name="dir">ファイルがあるディレクトリ名</param>
    ''' <param name="headerR">ヘッダーR</param>
    ''' <param name="startDate">開始日時</param>
    ''' <param name="endDate">終了日時</param>
    ''' <returns></returns>
    Public Function GetTurnGreenList(ByVal dir As String, ByVal headerR As String,
                              ByVal startDate As String, ByVal endDate As String) As List(Of TurnGreenDispLine)

        ' Only names starting with R and ending in .csv are candidates; the header and date filter
        ' below narrows them further.
        Dim files As String() = System.IO.Directory.GetFiles(dir, "R*.csv")

        Dim listFile As New List(Of String) ' ファイル名一覧リスト
        Dim ListDir As New List(Of String)  ' フォルダ名一覧リスト
        listFile.AddRange(files)
        ' Sorting by name puts files with the same header in date order. This matters because the
        ' previous-row state carries over from one file into the next.
        listFile.Sort()

        ' 開始日および終了日の設定
        Dim sd As String = startDate.Substring(0, 10).Replace("/", "")
        ' Both bounds keep their first ten characters with the slashes removed, so text shaped
        ' yyyy/MM/dd hh:mm becomes an eight-digit yyyyMMdd key.
        Dim ed As String = endDate.Substring(0, 10).Replace("/", "")

        ' ファイル名の先頭にヘッダーRを追加
        Dim compStr As String = "R" + headerR

        'ファイル名の日付を確認
        For Each subFile As String In listFile
            Dim fname = IO.Path.GetFileName(subFile)
            ' A file qualifies when its name starts with R plus headerR and the next eight
            ' characters are a date. For example, headerR A1 matches RA1yyyyMMdd.csv, and filedate
            ' is the yyyyMMdd part. Every R*.csv name is assumed to be at least the prefix plus
            ' eight characters long.
            If fname.Substring(0, compStr.Length) = compStr Then
                Dim filedate = fname.Substring(compStr.Length, 8)
                Console.WriteLine(filedate)
                ' This is a plain string comparison, inclusive at both ends. It orders correctly
                ' because both sides are fixed-width digit strings.
                If filedate >= sd And filedate <= ed Then
                    ListDir.Add(subFile)
                End If
            End If
        Next

        ' lineCount, beforeLine, beforeStart and the field turnGreenDisp all live outside the file
        ' loop. An open session and the previous row therefore persist from one file into the
        ' next; only lineCount is reset per file.
        Dim lineCount As Integer = 0
        Dim currnetLine As String = ""
        Dim beforeLine As String = ""
        Dim turnGreeList As New List(Of TurnGreenDispLine)
        Dim lineFirst As String()
        Dim last As String()
        Dim current As String()
        Dim beforeStart As Boolean = False ' Call前のStart位置を通過済みかを表すフラグ
        Dim dt As DateTime

        For Each fname As String In ListDir

            Using tgFile As StreamReader = New StreamReader(
                fname, System.Text.Encoding.GetEncoding("Shift_JIS"))

                lineCount = 0
                While tgFile.Peek() <> -1
                    currnetLine = tgFile.ReadLine()
                    lineCount += 1
                    ' Row 1 of each file is a header; it is skipped and never becomes beforeLine.
                    If lineCount = 1 Then
                    Else
                        ' last is always this row. current is the previous row, or this row again
                        ' when there is no previous one yet, so the very first data row compares
                        ' with itself and can neither open nor close a session.
                        last = Split(currnetLine, ",")
                        current = Split(currnetLine, ",")
                        If beforeLine <> "" Then
                            current = Split(beforeLine, ",")
                        End If
                        ' Each row must reach column 67 (WorkCode). A non-empty result from
                        ' checkStart marks a start.
                        Dim result As String = checkStart(current(TurnGreenInportLine.WorkCode),
                                                          last(TurnGreenInportLine.WorkCode),
                                                          current(TurnGreenInportLine.Count),
                                                          last(TurnGreenInportLine.Count))
                        ' A session opens only when none is open, so a second start signal inside
                        ' an open session is ignored until that session closes.
                        If beforeStart = False And result <> "" Then
                            turnGreenDisp.Number += 1
                            turnGreenDisp.Count = result
                            ' TryParse only guards the format; the same text is then parsed again
                            ' to be reformatted.
                            If DateTime.TryParse(last(TurnGreenInportLine.ClockTime), dt) Then
                                turnGreenDisp.StartDate = Date.Parse(last(TurnGreenInportLine.ClockTime)).ToString("yyyy/MM/dd HH:mm")
                            Else
                                turnGreenDisp.StartDate = "0001/01/01"
                            End If
                            turnGreenDisp.FilePath = fname
                            ' StartLineNo is this row, the first one after the change; Import
                            ' skips every row before it.
                            turnGreenDisp.StartLineNo = lineCount
                            turnGreenDisp.EndLineNo = -1
                            beforeStart = True
                        ElseIf beforeStart = True AndAlso checkEnd(current(TurnGreenInportLine.WorkCode),
                                                                      last(TurnGreenInportLine.WorkCode),
                                                                      current(TurnGreenInportLine.Count),
                                                                      last(TurnGreenInportLine.Count)) = True Then
                            ' Closing takes the end time from the previous row, because this row
                            ' is already the first one past the session.
                            last = Split(beforeLine, ",")
                            If DateTime.TryParse(last(TurnGreenInportLine.ClockTime), dt) Then
                                turnGreenDisp.EndDate = Date.Parse(last(TurnGreenInportLine.ClockTime)).ToString("yyyy/MM/dd HH:mm")
                            Else
                                turnGreenDisp.EndDate = "0001/01/01"
                            End If
                            ' Import stops as soon as it reads this line number, so the EndLineNo
                            ' row itself is never converted.
                            turnGreenDisp.EndLineNo = lineCount - 1
                            beforeStart = False
                            turnGreeList.Add(turnGreenDisp)

                            ' Count is a String, so assigning 0 stores "0". Setting both
                            ' StartLineNo and EndLineNo to -1 tells the end-of-file check that
                            ' nothing is open.
                            turnGreenDisp.Count = 0
                            turnGreenDisp.StartDate = String.Empty
                            turnGreenDisp.StartLineNo = -1
                            turnGreenDisp.EndDate = String.Empty
                            turnGreenDisp.EndLineNo = -1
                        End If
                        ' beforeLine is not reset between files, so the first data row of a file
                        ' is compared with the last row of the previous file. A session still open
                        ' at the end of a file is closed there, below.
                        beforeLine = currnetLine
                    End If
                End While
            End Using

            ' ファイル内の最終行
            If turnGreenDisp.EndLineNo = -1 And turnGreenDisp.StartLineNo <> -1 Then
                ' A session still open when the file ends is closed on the last row read. Before
                ' any session, the default structure has both line numbers at 0, so the check
                ' fails; after a normal close both are -1, so it fails too.
                last = Split(beforeLine, ",")
                If DateTime.TryParse(last(TurnGreenInportLine.ClockTime), dt) Then
                    turnGreenDisp.EndDate = Date.Parse(last(TurnGreenInportLine.ClockTime)).ToString("yyyy/MM/dd HH:mm")
                Else
                    turnGreenDisp.EndDate = "0001/01/01"
                End If
                ' lineCount is the file's last line here, so EndLineNo points one line before it,
                ' while EndDate comes from that last line itself.
                turnGreenDisp.EndLineNo = lineCount - 1
                beforeStart = False
                turnGreeList.Add(turnGreenDisp)
            End If

            ' Pumping UI messages once per file keeps the form responsive and the wait cursor
            ' showing during long scans.
            Cursor.Current = Cursors.WaitCursor
            Application.DoEvents()
        Next

        Return turnGreeList

    End Function

    ''' <summary>
    ''' WorkCode is tested first: going from empty to non-empty returns the new WorkCode. Otherwise,
    ''' Count going from zero to non-zero returns the new Count. Count text is compared with 0 as a
    ''' number, not as text. An empty result means no start.
    ''' </summary>
    Private Function checkStart(ByVal preWorkCode As String, ByVal nowWorkCode As String,
                                ByVal preCount As String, ByVal nowCount As String) As String

        If preWorkCode = "" And nowWorkCode <> "" Then
            Return nowWorkCode
        ElseIf preCount = 0 And nowCount <> 0 Then
            Return nowCount
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Mirrors checkStart: WorkCode becoming empty, or Count returning to zero, ends a session. A
    ''' row where WorkCode clears while Count stays non-zero still ends it.
    ''' </summary>
    Private Function checkEnd(ByVal preWorkCode As String, ByVal nowWorkCode As String,
                                ByVal preCount As String, ByVal nowCount As String) As Boolean

        If preWorkCode <> "" And nowWorkCode = "" Then
            Return True
        ElseIf preCount <> 0 And nowCount = 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Turn Greenファイルのインポート
    ''' </summary>
    ''' <param name="turnGreenDisp"></param>
    ''' <param name="readPitch">読み込みピッチ</param>
    ''' <param name="rowNo">選択行番号</param>
    ''' <param name="partsId">パーツID</param>
    ''' <param name="mount">搭載位置</param>
    ''' <param name="recorder">レコーダ種類</param>
    Public Function Import(ByRef turnGreenDisp As TurnGreenDispLine, ByVal readPitch As Integer, ByVal rowNo As Integer,
                           ByRef partsId As String, ByVal mount As String, ByVal recorder As Boolean) As Boolean

        Dim lineCount As Integer = 0
        Dim lineData As String()
        Dim currnetLine As String
        Dim s As String()
        Dim beforeStart As Boolean = False ' Call前のStart位置を通過済みかを表すフラグ
        ' startU is true while rows carry Status 1. firstControl becomes true once the current
        ' segment has buffered its header row and its 80 row.
        Dim startU As Boolean = False
        Dim firstControl As Boolean = False
        ' Each array holds 15 values, indices 0 to 14, filled by SetPosition. beforeSpherePos
        ' moves to every row that is converted.
        Dim beforeSpherePos As Integer() = New Integer(14) {}
        Dim nowSpherePos As Integer() = New Integer(14) {}
        Dim endSpherePos As Integer() = New Integer(14) {}
        ' Numbers the segment header labels Weld-TG1, Weld-TG2 and so on within one Import.
        Dim turnGreenNo As Integer = 1
        Dim beforeRSJV As String = ""

        Dim makeDgLine As String
        Dim befWeldLineData As String = ""
        Dim removeCnt As Integer = 0
        ' Rows of the current segment are buffered so the last ones can be relabelled or dropped
        ' before writing. Index 0 is always the segment header.
        Dim weldLineList As New List(Of String)
        Try
            Cursor.Current = Cursors.WaitCursor
            ' ToString("X8") gives eight hex digits and Substring(2) drops the first two. For
            ' example, a value printing as FF336699 yields 336699.
            Dim sphereColor As String = CWeldSetup.Instance.TurnGreenSphereColor.ToString("X8").Substring(2)
            ' The clip file is overwritten on every Import, since append is False. When Import
            ' returns False, the file may hold only part of the output.
            turnGreenFilePath = g_TempFolder + "\\ClipFile.tmp"
            Using sw As StreamWriter = New StreamWriter(
                turnGreenFilePath, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
                Using tgFile As StreamReader = New StreamReader(
                    turnGreenDisp.FilePath, System.Text.Encoding.GetEncoding("Shift_JIS"))

                    ' ヘッダー行を書き込む
                    sw.WriteLine("80,(No comment)")

                    While tgFile.Peek() <> -1
                        currnetLine = tgFile.ReadLine()
                        ' Null characters are stripped before splitting, so none end up inside
                        ' field values.
                        currnetLine = currnetLine.Replace(vbNullChar, "")

                        s = Split(currnetLine, ",")
                        If lineCount = 0 Then
                            ' This is checked on the first physical line only, before lineCount
                            ' advances, so the message shows Line# 0. Sixty-eight fields is the
                            ' minimum needed to reach WorkCode at column 67.
                            If s.Length < 68 Then
                                frmMsgBox.Instance.Disp(My.Resources.Resources.str6983 +
                                            vbCrLf + "Line# " + CStr(lineCount),
                                            MsgBoxStyle.Critical, "")
                                Return False
                            End If
                        End If
                        lineCount += 1

                        ' 開始行の検索
                        If lineCount < turnGreenDisp.StartLineNo Then
                            ' Rows before StartLineNo, including the header, are read but ignored.
                            Continue While
                        End If

                        ' 終了行の検索
                        If lineCount >= turnGreenDisp.EndLineNo Then
                            ' Reaching EndLineNo ends the read. With more than two buffered rows,
                            ' the second-to-last is relabelled from 81 to 82; then the newest row
                            ' is dropped. With only the header buffered, nothing is removed. The
                            ' buffer is written after the loop.
                            If weldLineList.Count > 2 Then
                                weldLineList(weldLineList.Count - 2) =
                                   RelabelLastControl(weldLineList(weldLineList.Count - 2))
                            End If
                            If weldLineList.Count > 1 Then
                                weldLineList.RemoveAt(weldLineList.Count - 1)
                            Else
                                Console.WriteLine("データ１個")
                            End If
                            Exit While
                        End If
                        ' Column 6 is Status. A run of rows with Status 1 forms one segment, and
                        ' rows outside a run are skipped.
                        If startU = False AndAlso s(6) = "1" Then
                            startU = True
                        ElseIf startU AndAlso s(6) <> "1" Then
                            ' A row still pending in befWeldLineData was held back because its
                            ' position had not changed. It is emitted now so the segment ends on
                            ' its last recorded row.
                            If befWeldLineData <> "" Then
                                If Not ConvertAndSetData(befWeldLineData, rowNo, partsId, recorder, "81,",
                                                         weldLineList, beforeSpherePos) Then
                                    Return False
                                End If
                                ' Placeholder removed below, so the emitted row stays as the last row.
                                weldLineList.Add("")
                            End If
                            startU = False
                            firstControl = False
                            ' The second-to-last row becomes 82 and the newest row is dropped. For
                            ' example, header, 80, 81a, 81b becomes header, 80, 82a.
                            If weldLineList.Count > 2 Then
                                weldLineList(weldLineList.Count - 2) =
                                   RelabelLastControl(weldLineList(weldLineList.Count - 2))
                            End If
                            If weldLineList.Count > 1 Then
                                weldLineList.RemoveAt(weldLineList.Count - 1)
                            Else
                                Console.WriteLine("データ１個")
                            End If
                            ' Each finished segment is flushed to the file and the buffer is
                            ' cleared, so the next segment starts with a fresh header row.
                            For Each s1 As String In weldLineList
                                sw.WriteLine(s1)
                            Next
                            weldLineList.Clear()
                            Continue While
                        ElseIf startU = False Then
                            Continue While
                        End If

                        If startU = True AndAlso beforeRSJV <> s(2) Then
                            If recorder Then
                                beforeRSJV = s(2)
                            End If
                        End If
                        ' CSVの項目数を70項目にする。
                        If s.Length < 70 Then
                            ' Pads the raw line with commas up to 70 fields (TurnGreenMax); for
                            ' example, 68 fields gain two commas. s is not re-split, so it keeps
                            ' its original length.
                            For i As Integer = 1 To 70 - s.Length
                                currnetLine += ","
                            Next
                        End If
                        If firstControl = False Then
                            ' lineArray has 21 slots but only slots 0 to 19 are joined. The result
                            ' is a 20-field header: Weld-TG n in field 1, mount in field 2, the
                            ' sphere color in field 5, 2 in field 19, and 0 everywhere else.
                            Dim lineArray(20) As String
                            For i As Integer = 0 To 19
                                lineArray(i) = "0"
                            Next
                            lineArray(1) = "Weld-TG" + CStr(turnGreenNo)
                            turnGreenNo += 1
                            lineArray(2) = mount
                            lineArray(5) = sphereColor
                            lineArray(19) = "2"
                            Dim line1 As String = ""
                            For i As Integer = 0 To 19
                                line1 += lineArray(i)
                                If i < 19 Then
                                    line1 += ","
                                End If
                            Next
                            ' The header row goes in first. This first row follows as control 80,
                            ' which also seeds beforeSpherePos.
                            weldLineList.Add(line1)

                            ' 最初の制御行は80
                            If Not ConvertAndSetData(currnetLine, rowNo, partsId, recorder, "80,",
                                                    weldLineList, beforeSpherePos) Then
                                Return False
                            End If
                            firstControl = True
                        Else
                            ' The row stays pending until it is converted. Rows with an unchanged
                            ' position remain pending, and only the latest of them survives to be
                            ' emitted when the segment or the loop ends.
                            befWeldLineData = currnetLine
                            ' １行前の制御行から球の位置が変わったら新しい行を取り込む
                            SetPosition(s, nowSpherePos)
                            ' PositionCompare ignores slots 3 to 5 (the Euler angles), so rows
                            ' that change only orientation are not emitted.
                            If PositionCompare(beforeSpherePos, nowSpherePos) Then
                                Continue While
                            End If
                            If readPitch <> 0 Then
                                Dim beforeIM = beforeSpherePos(0) + beforeSpherePos(1) + beforeSpherePos(2)
                                Dim nowIM = nowSpherePos(0) + nowSpherePos(1) + nowSpherePos(2)
                            End If

                            ' Emitted as 81. ConvertAndSetData moves beforeSpherePos to this row,
                            ' so later rows compare against it.
                            If Not ConvertAndSetData(currnetLine, rowNo, partsId, recorder, "81,", weldLineList, beforeSpherePos) Then
                                Return False
                            End If
                            befWeldLineData = ""
                        End If
                    End While
                    ' 最後の制御行は82
                    If befWeldLineData <> "" Then
                        ' A row pending when the loop ends, including after the EndLineNo exit, is
                        ' appended as 82 after the already trimmed buffer.
                        If Not ConvertAndSetData(befWeldLineData, rowNo, partsId, recorder, "82,",
                                                    weldLineList, beforeSpherePos) Then
                            Return False
                        End If
                    End If
                    For Each s1 As String In weldLineList
                        sw.WriteLine(s1)
                    Next
                    weldLineList.Clear()
                End Using
            End Using

        Catch ex As Exception
            ' Any exception is reported with the current line number and turned into False.
            ' Examples are a position field that does not convert to Integer, or a row too short
            ' for an index.
            Console.WriteLine(ex.Message + vbCrLf + ex.StackTrace)
            frmMsgBox.Instance.Disp(My.Resources.Resources.str9008 +
                                    vbCrLf + "Line# " + CStr(lineCount),
                                    MsgBoxStyle.Critical, "")
            Err.Clear()
            Return False
        Finally
            ' Restores the cursor on every exit path, including the early Return False branches.
            Cursor.Current = Cursors.Default
        End Try

        Return True

    End Function

    ''' <summary>
    ''' TurnGreen DataからDG Data変換して設定
    ''' </summary>
    ''' <param name="turnGreenLineData">TurnGreen行データ</param>
    ''' <param name="rowNo">行番号</param>
    ''' <param name="partsId">パーツID</param>
    ''' <param name="recorder"></param>
    ''' <param name="controlCode">制御コード</param>
    ''' <param name="weldLineList"></param>
    ''' <param name="beforeSpherePos"></param>
    ''' <returns></returns>
    Private Function ConvertAndSetData(ByRef turnGreenLineData As String, ByVal rowNo As Integer, ByRef partsId As String, ByVal recorder As Boolean, ByRef controlCode As String, ByRef weldLineList As List(Of String), ByRef beforeSpherePos As Integer()) As Boolean

        ' Works on a copy, so the conversion can rewrite the text while positions are still read
        ' from the original row.
        Dim makeDgLineData As String = turnGreenLineData

        ' TurnGreenデータを他のデータに変換するときは以下の処理追加
        If Not ConvertTurnGreenToWorkData(makeDgLineData, rowNo, partsId, recorder) Then
            Return False
        End If

        ' Each stored row is the control code followed by the converted fields, for example 81,
        ' plus the row.
        weldLineList.Add(controlCode + makeDgLineData)

        ' JointIndexを取得して変換すれば他のデータ形式のオプションにも対応
        Dim sl As String() = Split(turnGreenLineData, ",")
        ' Updates the caller's beforeSpherePos from the unconverted row.
        SetPosition(sl, beforeSpherePos)
        ' Clears the caller's variable through ByRef, so passing befWeldLineData or currnetLine
        ' empties it.
        turnGreenLineData = ""

        Return True

    End Function

    ''' <summary>
    ''' Turns an 81 row into 82 by swapping its first three characters. Any other row, such as an 80
    ''' row or the header, is returned unchanged.
    ''' </summary>
    Private Function RelabelLastControl(ByVal line As String) As String
        If line.StartsWith("81,") Then
            Return "82," + line.Substring(3)
        End If
        Return line
    End Function

    ''' <summary>
    ''' TurnGreenレイアウトのデータを他のデータレイアウトに変換
    ''' </summary>
    ''' <param name="turnGreenLineData"></param>
    ''' <param name="makeDgRowNo"></param>
    ''' <returns></returns>
    Private Function ConvertTurnGreenToWorkData(ByRef turnGreenLineData As String, ByVal makeDgRowNo As Integer, ByRef partsId As String, ByVal recorder As Boolean) As Boolean
        ' The caller treats a False result as a failure and aborts the import. turnGreenLineData
        ' is ByRef so that a conversion can replace the row text the caller then prefixes.
        Dim makeDataResult As Boolean = False
        Dim cnvData As String = ""

        Return makeDataResult

    End Function

    ''' <summary>
    ''' 球の位置が前の行と同じであることを確認する
    ''' </summary>
    ''' <param name="befPos"></param>
    ''' <param name="nowPos"></param>
    ''' <returns></returns>
    Private Function PositionCompare(ByVal befPos As Integer(), ByVal nowPos As Integer()) As Boolean
        ' Compares all slots except 3 to 5 and returns True only when every remaining one matches.
        ' nowPos must be at least as long as befPos.
        Dim d As Integer = UBound(befPos)
        For i As Integer = 0 To d
            If i >= 3 AndAlso i <= 5 Then
                Continue For
            End If

            If befPos(i) <> nowPos(i) Then
                Return False
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' lineDataArrayの球の位置を設定
    ''' </summary>
    ''' <param name="lineDataArray"></param>
    ''' <param name="position"></param>
    Private Sub SetPosition(ByRef lineDataArray As String(), ByRef position As Integer())
        ' Copies RobotX/Y/Z (columns 30 to 32), EulerA/B/C (22 to 24), SlideR/S/T (56 to 58) and
        ' PosU to PosL (59 to 64) into slots 0 to 14. Each text field is implicitly converted to
        ' Integer, which throws on non-numeric text.
        position(0) = lineDataArray(TurnGreenInportLine.RobotX)                            ' WeldLine.RobotX
        position(1) = lineDataArray(TurnGreenInportLine.RobotY)                           ' WeldLine.RobotY
        position(2) = lineDataArray(TurnGreenInportLine.RobotZ)                           ' WeldLine.RobotZ
        position(3) = lineDataArray(TurnGreenInportLine.EulerA)                         ' WeldLine.Rot_A
        position(4) = lineDataArray(TurnGreenInportLine.EulerB)                         ' WeldLine.Rot_B
        position(5) = lineDataArray(TurnGreenInportLine.EulerC)                         ' WeldLine.Rot_C
        position(6) = lineDataArray(TurnGreenInportLine.SlideR)
        position(7) = lineDataArray(TurnGreenInportLine.SlideS)
        position(8) = lineDataArray(TurnGreenInportLine.SlideT)
        position(9) = lineDataArray(TurnGreenInportLine.PosU)
        position(10) = lineDataArray(TurnGreenInportLine.PosV)
        position(11) = lineDataArray(TurnGreenInportLine.PosW)
        position(12) = lineDataArray(TurnGreenInportLine.PosJ)
        position(13) = lineDataArray(TurnGreenInportLine.PosK)
        position(14) = lineDataArray(TurnGreenInportLine.PosL)
    End Sub

    ''' <summary>
    ''' TurnGreenフラグ
    ''' </summary>
    Friend Enum TurnGreenInportLine
        ''' <summary>
        ''' These are column indices of a recorder CSV row, counted from ClockTime = 0. Status is 6,
        ''' Count 21, RobotX 30, WorkCode 67 and Label 69. TurnGreenMax, at 70, is the field count
        ''' Import pads to.
        ''' </summary>
        ClockTime = 0       ' 時間
        TransitTime             ' 経過時間
        Job             ' ジョブの種類名
        StepNo          ' ステップ番号名
        StartEnd        ' 0      (開始と終了を表す)
        MainJob             ' 1=タスク実行中//0=変圧器制御中や計測中    　(本来のステップ種類)
        Status          ' 状態 0-3
        StartJob        ' 開始時のMainJob 0-1
        tartStep            ' 開始時のStep番号(1以上無し)2015/3/30追加
        OCurrent        ' 現在の電流
        SensX           ' センシングX軸移動量
        SensY           ' センシングY軸移動量
        SensZ           ' センシングZ軸移動量
        ShiftX          ' X軸シフト
        ShiftY          ' Y軸シフト
        ShiftZ          ' Z軸シフト
        ErrorNo         ' エラーNo   (0:エラーなし)
        Comment         ' コメント
        ErrorJob            ' エラー時のMainJob
        ErrorStep           ' エラー時のStep番号
        Mode            ' 0:Master  1:Bypass   2:NoWeight
        Count           ' 打点数
        EulerA
        EulerB
        EulerC
        SearchSftX
        SearchSftY
        SearchSftZ
        SearchGap
        RobotSP
        RobotX
        RobotY
        RobotZ
        ShiftA
        ShiftB
        ShiftC
        ShiftR          '新規 RobotIMの値
        ShiftS          '新規 アドバイスシフト値
        ShiftT          'シフト値の合計(R+Sの合計)
        LogNo

        ACurrent           '実測の電流
        Cur_StdDev         '実測の電流ばらつき
        OVolt              '	制御指令電圧
        AVolt              '	実測電圧
        Vol_StdDev         '	電圧ばらつき
        Speed              '	速度　サンプリング数
        WvAmp              '	揺動幅 サンプリング数
        WvFreq             '	揺動周波数
        SensAimX
        SensAimZ
        CH3                '		サーボ負荷率
        CH3_StdDev         '	サーボ負荷率の分散
        CH4                '	サーボ負荷率(AC)
        CH4_StdDev         '	サーボ負荷率(AC)の分散
        Arc_Failed
        GasCheck
        SlideR             'R
        SlideS             'S
        SlideT             'T
        PosU
        PosV
        PosW
        PosJ
        PosK
        PosL
        Im
        WorkID
        WorkCode
        TgSub
        Label

        TurnGreenMax
    End Enum

    ''' <summary>
    ''' TurnGreen1行データレイアウト
    ''' </summary>
    Friend Enum TurnGreenLine
        ''' <summary>
        ''' Holds the same columns shifted by four. Control and WeldX/Y/Z take 0 to 3, so ClockTime
        ''' is 4 and TurnGreenMax is 74.
        ''' </summary>
        Control = 0            ' 制御コード          - 0
        WeldX                  ' TurnGreen溶接線X座標 - 1
        WeldY                  ' TurnGreen溶接線Y座標 - 2
        WeldZ                  ' TurnGreen溶接線Z座標 - 3
        ClockTime = 4       ' 時間
        TransitTime             ' 経過時間
        Job             ' ジョブの種類名
        StepNo          ' ステップ番号名
        StartEnd        ' 0      (開始と終了を表す)
        MainJob             ' 1=タスク実行中//0=変圧器制御中や計測中    　(本来のステップ種類)
        Status          ' 状態 0-3
        StartJob        ' 開始時のMainJob 0-1
        tartStep            ' 開始時のStep番号(1以上無し)2015/3/30追加
        OCurrent        ' 現在の電流
        SensX           ' センシングX軸移動量
        SensY           ' センシングY軸移動量
        SensZ           ' センシングZ軸移動量
        ShiftX          ' X軸シフト
        ShiftY          ' Y軸シフト
        ShiftZ          ' Z軸シフト
        ErrorNo         ' エラーNo   (0:エラーなし)
        Comment         ' コメント
        ErrorJob            ' エラー時のMainJob
        ErrorStep           ' エラー時のStep番号
        Mode            ' 0:Master  1:Bypass   2:NoWeight
        Count           ' 打点数
        EulerA
        EulerB
        EulerC
        SearchSftX
        SearchSftY
        SearchSftZ
        SearchGap
        RobotSP
        RobotX
        RobotY
        RobotZ
        ShiftA
        ShiftB
        ShiftC
        ShiftR          '新規 RobotIMの値
        ShiftS          '新規 アドバイスシフト値
        ShiftT          'シフト値の合計(R+Sの合計)
        LogNo

        ACurrent           '実測の電流
        Cur_StdDev         '実測の電流ばらつき
        OVolt              '	制御指令電圧
        AVolt              '	実測電圧
        Vol_StdDev         '	電圧ばらつき
        Speed              '	速度　サンプリング数
        WvAmp              '	揺動幅 サンプリング数
        WvFreq             '	揺動周波数
        SensAimX
        SensAimZ
        CH3                '		サーボ負荷率
        CH3_StdDev         '	サーボ負荷率の分散
        CH4                '	サーボ負荷率(AC)
        CH4_StdDev         '	サーボ負荷率(AC)の分散
        Arc_Failed
        GasCheck
        SlideR             'R
        SlideS             'S
        SlideT             'T
        PosU
        PosV
        PosW
        PosJ
        PosK
        PosL
        Im
        WorkID
        WorkCode
        TgSub
        Label

        TurnGreenMax
    End Enum
End Class
