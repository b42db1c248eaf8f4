' Converts a user-chosen weld CSV into a temporary Shift_JIS file, and provides helpers that count
' the 12-field shape blocks at the end of each row. Import turns each data row into two lines. The
' first is a 20-field record holding the weld ID, the mount string, the sphere colour and a flag.
' The second is the row itself, prefixed with 90, after ChangeCoordinates has swapped the X and Z
' values of each block's start, end and middle points. CreoLine gives the leading column positions
' and Shape gives offsets within a block.
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Text
Friend Class CCreoData

    '2024/03/04　機種が違うのかグーとパーの変換を行う

    ''' <summary>
    ''' 1行分のシェイプの項目数
    ''' </summary>
    Friend Const CREO_SHAPE_NUM = 12

    ' 本クラス内での構造定義(後半のシェイプ情報取得用)
    Friend Enum Shape
        SHAPE
        START_X
        START_Y
        START_Z
        END_X
        END_Y
        END_Z
        RADIUS
        ROTATION
        MIDDLE_X
        MIDDLE_Y
        MIDDLE_Z
    End Enum

    ' 定義に基づいた行データ取得用
    ' 前半部分のみ
    Friend Enum CreoLine
        ''' <summary>
        ''' Control is column 0 of the output layout, but the imported CSV has no such column, so
        ''' each CSV field sits one position lower; for example, WELD_ID is CSV column 0.
        ''' </summary>
        Control
        WELD_ID
        WELD_MARK
        WELD_MARK_S
        WELD_MARK_S_2
        WELD_NOTE
        STEP_WELD_L
        STEP_WELD_N
        STEP_WELD_P
        WELD_MARK_L
        WELD_SEC_AREA
        WELD_WEIGHT
        WELD_GROOVE
        WELD_MARK_R
        WELD_MARK_T
        ROOT_RADIUS
        WELD_MARK_A
        WELD_SURF_FINISH
        WELD_MARK_F
        WELD_GC
        WELD_GR
        GOUGING
        WELD_PENETRATION
        WELD_POWERFUL
        WELD_OUTWARD
        WELD_GROUP
        WELD_CONVEX
        WELD_CONCAVE
        SPOT_WELD_NUMBER
        SPOT_WELD_P
        SPOT_GRADE
        NUGGET_D
        WELD_MATERIAL
        ''' <summary>
        ''' Evaluates to 33, the output-layout column where the first shape block starts.
        ''' </summary>
        SHAPE_Start
    End Enum

    ''' <summary>
    ''' 取り込んだファイルのフルパス
    ''' </summary>
    Private creoFilePath As String

    ''' <summary>
    ''' 変換後のファイルのフルパス
    ''' </summary>
    Public ReadOnly Property FilePath As Object
        Get
            Return creoFilePath
        End Get
    End Property

    ''' <summary>
    ''' ファイルのインポート
    ''' </summary>
    ''' <returns>True; Yes, False: No</returns>
    Public Function Import(ByVal mount As String) As Boolean

        Dim readerLine As Integer = 0

        Dim dg As New OpenFileDialog()
        Dim result As Short
        Dim tmpString As String
        Dim strArray() As String

        Try
            With dg
                .CheckFileExists = True
                .CheckPathExists = True
                'はじめに表示されるフォルダを指定する
                '指定しない（空の文字列）の時は、現在のディレクトリが表示される
                .Filter = "CSV(*.csv)|*.csv"
                .InitialDirectory = g_ModelPath.defWorkPath
                'ダイアログを表示する
                result = .ShowDialog()
                ' ShowDialog returns a DialogResult whose Cancel value equals vbCancel, so
                ' dismissing the dialog returns False before anything is written.
                If result = vbCancel Then
                    Return False
                End If

                tmpString = .FileName
            End With

            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Application.DoEvents()

            '溶接球体の色を取得する
            Dim creoSphereColor = CWeldSetup.Instance.CreoSphereColor
            ' Formats the colour as eight hex digits and keeps the last six, e.g. &HFF8040 becomes
            ' 00FF8040 and then FF8040.
            Dim sRGB As String = creoSphereColor.ToString("X8").Substring(2)


            ' The path is fixed and the writer does not append, so each import replaces the
            ' previous temporary file.
            creoFilePath = g_TempFolder & "\\ClipFile.tmp"

            'テキストファイルを変換
            Using sw As StreamWriter = New StreamWriter(creoFilePath, False, System.Text.Encoding.GetEncoding("Shift_JIS"))
                Using sr As StreamReader = New StreamReader(tmpString, System.Text.Encoding.GetEncoding("Shift_JIS"))
                    While sr.Peek <> -1
                        readerLine += 1

                        tmpString = sr.ReadLine
                        strArray = Split(tmpString, ",")

                        ' The header row, found by WELD_ID in its first field, becomes a single
                        ' 90,(No comment) line.
                        If strArray(0).Replace("""", "") = "WELD_ID" Then
                            tmpString = "(No comment)"
                            sw.WriteLine("90," & tmpString)
                            Continue While
                        End If

                        '1行目のデータがない場合は、その行を無視
                        Dim result_i As Integer
                        ' An empty string never parses as an integer, so in effect this skips rows
                        ' whose first field is empty before the quotes are stripped.
                        If strArray(0).Length = 0 AndAlso Integer.TryParse(strArray(0), result_i) = False Then
                            Continue While
                        End If

                        Dim ret As Double

                        'データの先頭と最後のダブルコーテーションを消す
                        For i As Integer = 0 To strArray.Length - 1
                            strArray(i) = strArray(i).Replace("""", "")
                            ' Numeric fields are re-rendered through Double in the current
                            ' culture, so 1.50 becomes 1.5 and 007 becomes 7.
                            If Double.TryParse(strArray(i), ret) Then
                                strArray(i) = ret.ToString
                            End If
                        Next

                        ' Only elements 0 to 19 (CreoLine Control to WELD_GC) are filled and
                        ' written; every column not set below stays 0.
                        Dim line(20) As String
                        For i As Integer = 0 To 19
                            line(i) = "0"
                        Next

                        line(1) = "Weld-" & strArray(0)             'WELD_ID

                        line(2) = mount                             'WELD_MARK

                        line(5) = sRGB                              'WELD_NOTE

                        line(19) = "1"                              'WELD_GC

                        tmpString = ""
                        For i As Integer = 0 To 19
                            tmpString = tmpString & line(i)
                            If i < 19 Then
                                tmpString = tmpString & ","
                            End If
                        Next

                        '3D座標を変換する
                        sw.WriteLine(tmpString)

                        ' ChangeCoordinates swaps values in strArray itself; the joined result
                        ' follows the record, so each data row produces two output lines.
                        tmpString = ChangeCoordinates(strArray)
                        sw.WriteLine("90," & tmpString)

                        Application.DoEvents()

                    End While

                End Using
            End Using

        Catch E As Exception

            ' Any failure ends the import with False, and lines already written remain in the
            ' temporary file.
            frmMsgBox.Instance.Disp(My.Resources.str9008 & vbCrLf & "Line# " & readerLine,
                                    MsgBoxStyle.Critical, "", False)
            Err.Clear()
            Return False
        Finally
            Cursor.Current = Cursors.Default

        End Try

        Return True

    End Function

    Private Function ChangeCoordinates(ByRef lineArray() As String) As String
        Dim tmp As String
        Dim index As Integer
        ' A CSV row of 92 fields (32 weld fields plus five blocks) gives (92 - 33) / 12 = 4.92,
        ' which rounds to 5 blocks.
        Dim shapeMax As Integer = GetLineShapeMax(lineArray.Length)
        Dim line As String = ""

        Try

            For i As Integer = 0 To shapeMax - 1
                ' Subtracting 1 makes up for the missing Control column, so idx is the SHAPE field
                ' of block i: 32 for block 0 and 44 for block 1.
                Dim idx As Integer = CreoLine.SHAPE_Start + CREO_SHAPE_NUM * i - 1

                ' k = 0 swaps START_X and START_Z (idx+1 and idx+3), and k = 1 swaps END_X and
                ' END_Z (idx+4 and idx+6); Y, radius and rotation stay in place.
                For k As Integer = 0 To 1
                    index = idx + 1 + k * 3

                    tmp = lineArray(index)
                    lineArray(index) = lineArray(index + 2)
                    lineArray(index + 2) = tmp
                Next

                ' Applies the same swap to the middle point, MIDDLE_X at idx+9 with MIDDLE_Z at
                ' idx+11; in block 0 these are columns 41 and 43.
                index = idx + Shape.MIDDLE_X
                tmp = lineArray(index)
                lineArray(index) = lineArray(index + 2)
                lineArray(index + 2) = tmp

            Next

            For Each item In lineArray
                line += item & ","
            Next

        Catch ex As Exception
            Console.WriteLine(ex.Message & vbCrLf & ex.StackTrace)
        End Try

        ' Drops the comma added after the last field.
        Return line.Substring(0, line.Length - 1)

    End Function

    ''' <summary>
    ''' シェイププロパティの最大数を返す
    '''   2023/02時点　最大5
    ''' </summary>
    ''' <param name="line">CSVの1行</param>
    ''' <returns></returns>
    ''' <remarks>(データの項目数 - シェイプ以前の項目数) / CREO_SHAPE_NUM</remarks>
    Public Shared Function GetLineShapeMax(ByRef line As String) As Integer

        Dim lineArray() As String = Split(line, ",")

        '(データの項目数 - シェイプ以前の項目数) / CREO_SHAPE_NUM
        Return GetLineShapeMax(lineArray.Length)

    End Function

    ''' <summary>
    ''' シェイププロパティの最大数を返す
    '''   2023/02時点　最大5
    ''' </summary>
    ''' <param name="columnNum">CSV項目数</param>
    ''' <returns></returns>
    ''' <remarks>(columnNum - シェイプ以前の項目数) / CREO_SHAPE_NUM</remarks>
    Public Shared Function GetLineShapeMax(ByVal columnNum As Integer) As Integer

        '(データの項目数 - シェイプ以前の項目数) / CREO_SHAPE_NUM
        Return CInt((columnNum - CreoLine.SHAPE_Start) / CREO_SHAPE_NUM)

    End Function

    ''' <summary>
    ''' 行からシェイプ定義数を返す
    ''' </summary>
    ''' <param name="line"></param>
    ''' <returns></returns>
    ''' <remarks>1行の最大シェイプ定義数である5のうち、シェイプ定義がある行は5で返る</remarks>
    Public Shared Function GetShapeDefinitionNum(ByRef line As String) As Integer

        Dim shapeDefcount As Integer = 0
        ' A blank or whitespace-only line counts as having no shapes.
        If Trim(line) = "" Then Return shapeDefcount

        Dim lineArray() As String = Split(line, ",")

        Dim shapeNum As Integer = GetLineShapeMax(lineArray.Length)

        For chk As Integer = 0 To shapeNum - 1
            ' Column 12*chk + 34 is START_X of block chk when column 0 is Control; a block counts
            ' when that field is non-empty, whatever its other fields hold.
            If Not String.IsNullOrEmpty(lineArray(chk * CREO_SHAPE_NUM + CreoLine.SHAPE_Start + 1)) Then
                shapeDefcount += 1
            End If
        Next

        Return shapeDefcount

    End Function

End Class
