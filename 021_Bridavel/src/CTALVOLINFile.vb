' Reads the "CutResult" sheet of an Excel workbook with NPOI and turns runs of rows with non-zero
' welding current into Eyeshot curves. readFile walks the rows and asks classifyStatus to label
' each row as weld start, middle, end or no weld, judged from its own current and its neighbours'
' currents. Each welding row goes through getCurrentPoint, which reads fixed columns into a
' TALVOLINTPoint, and CalcWorkFrame, which applies the inverse of the axis rotations listed in
' m_AxisList; AddPointToList then collects the point. At each weld end CreateCurve builds a curve
' tagged with m_Layer and m_Tag. m_AxisList, m_Layer, m_Tag and m_targetBlock must be set before
' readFile runs.
Imports devDept.Eyeshot.Entities
Imports Geom = devDept.Geometry

Imports NPOI
Imports NPOI.HSSF.UserModel
Imports NPOI.HSSF.Record
Imports NPOI.SS.Util
Imports NPOI.SS.UserModel
Imports System.IO

Public Class CTALVOLINFile

    ''' <summary>
    ''' Row labels returned by classifyStatus; readFile branches on them to start, extend, close or
    ''' skip the current point run.
    ''' </summary>
    Public Enum WeldStatusEnum
        WeldStart = 1
        Welding = 2
        WeldEnd = 3
        NoWeld = 4
    End Enum

    ' CTALVOLINファイル上のデータの並び(列番号)
    Private Const SHEET_NAME = "CutResult"

    ''' <summary>
    ''' Row and column indexes are zero-based, as NPOI uses them, so COL_SP = 15 addresses the
    ''' sixteenth column.
    ''' </summary>
    Private Const ROW_START = 2  ' データの開始行
    Private Const COL_JOB = 6  ' J列
    Private Const COL_LOG = 7  ' K列
    Private Const COL_STEP = 8  ' L列
    ''' <summary>
    ''' Weld current column; only whether its value is zero matters to classifyStatus.
    ''' </summary>
    Private Const COL_WELCUR = 10

    Private Const COL_SP = 15  ' P列
    Private Const COL_X = 16  ' Q列
    Private Const COL_Y = 17  ' R列
    Private Const COL_Z = 18  ' S列
    Private Const COL_A = 19  ' T列
    Private Const COL_B = 20  ' U列
    Private Const COL_C = 21  ' V列
    Private Const COL_R = 22  ' W列
    Private Const COL_S = 23  ' X列
    Private Const COL_T = 24  ' Y列
    Private Const COL_U = 25  ' Z列
    Private Const COL_V = 26  ' AA列
    Private Const COL_W = 27  ' AB列
    Private Const COL_J = 28  ' AC列
    Private Const COL_K = 29  ' AD列
    Private Const COL_L = 30  ' AE列


    ''' <summary>
    ''' Axis numbers consumed by CalcWorkFrame; only 7 to 15 have an effect, and list order is the
    ''' order in which the rotations are multiplied.
    ''' </summary>
    Public Property m_AxisList As New List(Of Integer)

    Public Property m_Layer As String

    Public Property m_Tag As String

    ''' <summary>
    ''' Block that receives every curve built by readFile; it must be non-null before readFile is
    ''' called.
    ''' </summary>
    Public Property m_targetBlock As devDept.Eyeshot.Block


    ''' <summary>
    ''' Returns True when all rows have been handled and the curves have been added, and False when
    ''' the user stops after a row error. Failures to open the file or find the sheet are thrown as
    ''' exceptions whose messages are resource keys.
    ''' </summary>
    Public Function readFile(frm As IWin32Window, filePath As String, errTitle As String) As Boolean

        Dim workbook As IWorkbook
        Try
            ' A non-OLE2 file maps to ErrSelectExcelFile, an IOException maps to ErrFileIsOpened,
            ' and anything else maps to ErrUnecpectedRead.
            workbook = WorkbookFactory.Create(filePath)
        Catch ex As NPOI.POIFS.FileSystem.NotOLE2FileException
            Throw New Exception("ErrSelectExcelFile")
        Catch ex As IOException
            Throw New Exception("ErrFileIsOpened")
        Catch ex As Exception
            Throw New Exception("ErrUnecpectedRead")
        End Try

        Dim worksheet As ISheet
        Try
            ' A missing sheet and an exception from GetSheet are handled the same way; the
            ' workbook is closed before the error is thrown.
            worksheet = workbook.GetSheet(SHEET_NAME)
        Catch ex As Exception
            worksheet = Nothing
        End Try
        If worksheet Is Nothing Then
            workbook.Close()
            Throw New Exception("ErrCutResultNotFound")
        End If

        ' errStr is used as a format string whose placeholder receives the one-based row number of
        ' a failing row.
        Dim errStr As String = My.Resources.ResourceManager.GetString("FailedAddCutResult")
        Dim errTtl As String = My.Resources.ResourceManager.GetString(errTitle)

        ' 溶接線(カーブ)の各点
        Dim pointList As List(Of Geom.Point3D) = New List(Of Geom.Point3D)

        ' prePTN keeps the LogNo read from the weld start row, and preLogNo counts weld starts;
        ' CreateCurve receives them as its log number and sequence number.
        Dim prePTN As Integer = 0
        Dim preLogNo As Integer = 0

        Dim lastRowIndex As Integer = getLastRowIndex(worksheet)

        Dim curveList As New List(Of Curve)

        ' Rows 0 and 1 are skipped. The first row's previous current and the last row's next
        ' current are forced to 0, so a weld touching either edge still gets a start and an end.
        ' Example currents 0, 150, 150, 0 give NoWeld, WeldStart, WeldEnd, NoWeld.
        For nowRowIndex As Integer = 2 To lastRowIndex

            Try
                ' 溶接の溶接電流の取り出し（立上り、立ち下がり判断用）
                Dim before As Decimal = If(nowRowIndex = 2, 0, worksheet.GetRow(nowRowIndex - 1).GetCell(COL_WELCUR).NumericCellValue)
                Dim now As Decimal = worksheet.GetRow(nowRowIndex).GetCell(COL_WELCUR).NumericCellValue
                Dim after As Decimal = If(nowRowIndex = lastRowIndex, 0, worksheet.GetRow(nowRowIndex + 1).GetCell(COL_WELCUR).NumericCellValue)

                Select Case classifyStatus(before, now, after)

                    ' Clearing here drops the points of any earlier start that never reached an
                    ' end row.
                    Case WeldStatusEnum.WeldStart
                        ' 溶接開始
                        pointList.Clear()
                        prePTN = AddPointToList(worksheet, nowRowIndex, pointList)
                        preLogNo += 1

                    Case WeldStatusEnum.Welding
                        ' 溶接中
                        AddPointToList(worksheet, nowRowIndex, pointList)

                    ' An end row with no collected points is ignored; this happens when its start
                    ' row failed and the user chose to continue.
                    Case WeldStatusEnum.WeldEnd
                        ' 溶接終了
                        If pointList.Count < 1 Then
                            ' 開始点が取り出されていない場合は、無視
                            Continue For
                        End If
                        ' The end row's point is appended before the curve is built, so each curve
                        ' spans its start row through its end row.
                        AddPointToList(worksheet, nowRowIndex, pointList)

                        ' pointListに含まれる点列からカーブ作成 ～ listにAdd(空にする)
                        curveList.Add(CreateCurve(pointList, prePTN, preLogNo))

                        pointList.Clear()

                    Case WeldStatusEnum.NoWeld
                        ' 溶接していない部分(空振りや位置決め)は、処理しない
                        Continue For

                End Select

            Catch ex As Exception
                ' On Yes only this row is skipped. On No the method returns False before reaching
                ' the loop below, so none of the curves collected so far are added to the block.
                Dim msg As String = String.Format(errStr, nowRowIndex + 1)
                Dim ans As System.Windows.Forms.DialogResult = System.Windows.Forms.MessageBox.Show(frm, msg, errTtl, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question)
                If ans = System.Windows.Forms.DialogResult.Yes Then
                    Continue For
                Else
                    workbook.Close()
                    Return False
                End If
            End Try

        Next

        ' Curves are added only after every row has been read, so the block is either left
        ' untouched or receives the whole batch.
        For Each _crv As Curve In curveList
            m_targetBlock.Entities.Add(_crv)

        Next

        workbook.Close()

        ' Regenerates the main form's model so the added entities are rebuilt for display.
        frmMake.Instance.Model1.Entities.Regen(Nothing)

        Return True

    End Function


    ''' <summary>
    ''' Curveの作成
    ''' </summary>
    ''' <param name="pointList">カーブ作成するための座標リスト</param>
    ''' <returns>作成したカーブ</returns>
    Private Function CreateCurve(pointList As List(Of Geom.Point3D), logNo As Integer, SeqNo As Integer) As Curve
        ' Degree is min(2, count − 1): a weld with only start and end rows (2 points) becomes
        ' degree 1, a straight segment; 3 or more points give degree 2.
        Dim crv As New Curve(Math.Min(2, pointList.Count - 1), pointList)
        crv.ColorMethod = colorMethodType.byLayer
        ' With the methods set to byLayer, the layer's colour and weight govern display, and these
        ' values apply only if the methods are changed.
        crv.Color = System.Drawing.Color.FromArgb(255, System.Drawing.ColorTranslator.FromHtml("#008400"))
        crv.LineWeight = 7
        crv.LineWeightMethod = colorMethodType.byLayer
        ' EntityData starts as a comma-separated template from frmPart; fields 1, 7, 19, 20 and 21
        ' are overwritten, so the template must hold at least 22 fields or the indexing throws.
        crv.EntityData = frmPart.Instance.IniEntityName(11)

        ' ユーザ設定データの書き換え
        Dim entityData() As String = crv.EntityData.ToString().Split(",")
        entityData(7) = m_Layer
        entityData(19) = m_Tag
        entityData(20) = logNo
        entityData(21) = SeqNo
        ' Display label, for example logNo 5 and SeqNo 3 give "Log5 Seq3".
        entityData(1) = "Log" + logNo.ToString() + " Seq" + SeqNo.ToString()
        crv.EntityData = String.Join(",", entityData)

        Return crv
    End Function

    ''' <summary>
    ''' Appends the row's point in local coordinates and returns that row's LogNo; only the
    ''' WeldStart branch uses the return value.
    ''' </summary>
    Private Function AddPointToList(worksheet As ISheet, rowIndex As Integer, ByRef pointList As List(Of Geom.Point3D)) As Integer
        ' 対象行から点情報の取り出し
        Dim turnPoint As TALVOLINTPoint = getCurrentPoint(worksheet, rowIndex)

        ' 線経路の計算
        turnPoint = CalcWorkFrame(turnPoint)

        ' 溶接開始点として、リストに保存
        pointList.Add(New Geom.Point3D(turnPoint.localX, turnPoint.localY, turnPoint.localZ))


        Return turnPoint.LogNo

    End Function


    ''' <summary>
    ''' 対象SHEETから対象行の点をBridavel上の点に変換する
    ''' </summary>
    ''' <param name="worksheet"></param>
    ''' <param name="rowIndex">対象行Index</param>
    ''' <returns>点</returns>
    Private Function getCurrentPoint(worksheet As ISheet, rowIndex As Integer) As TALVOLINTPoint
        ' Each cell is read through NumericCellValue, so a missing cell or a text cell throws, and
        ' readFile reports the row. Integer properties take the Double values by implicit
        ' conversion.
        Dim ret As TALVOLINTPoint = New TALVOLINTPoint

        ' ポイント情報(先頭行に情報のある場合の処理)################################

        ' SP
        ret.SP = worksheet.GetRow(rowIndex).GetCell(COL_SP).NumericCellValue
        ' Job
        ret.Job = worksheet.GetRow(rowIndex).GetCell(COL_JOB).NumericCellValue
        ' Step
        ret.sStep = worksheet.GetRow(rowIndex).GetCell(COL_STEP).NumericCellValue
        ' LogNo
        ret.LogNo = worksheet.GetRow(rowIndex).GetCell(COL_LOG).NumericCellValue
        ' 位置情報(X,Y,Z)
        ret.X = worksheet.GetRow(rowIndex).GetCell(COL_X).NumericCellValue
        ret.Y = worksheet.GetRow(rowIndex).GetCell(COL_Y).NumericCellValue
        ret.Z = worksheet.GetRow(rowIndex).GetCell(COL_Z).NumericCellValue
        ' 位置情報(A,B,C)
        ret.A = worksheet.GetRow(rowIndex).GetCell(COL_A).NumericCellValue
        ret.B = worksheet.GetRow(rowIndex).GetCell(COL_B).NumericCellValue
        ret.C = worksheet.GetRow(rowIndex).GetCell(COL_C).NumericCellValue
        ' 補正座標(R,S,T)
        ret.R = worksheet.GetRow(rowIndex).GetCell(COL_R).NumericCellValue
        ret.S = worksheet.GetRow(rowIndex).GetCell(COL_S).NumericCellValue
        ret.T = worksheet.GetRow(rowIndex).GetCell(COL_T).NumericCellValue
        ' 補正座標(U,V,W)
        ret.U = worksheet.GetRow(rowIndex).GetCell(COL_U).NumericCellValue
        ret.V = worksheet.GetRow(rowIndex).GetCell(COL_V).NumericCellValue
        ret.W = worksheet.GetRow(rowIndex).GetCell(COL_W).NumericCellValue
        ' 補正座標(J,K,L)
        ret.J = worksheet.GetRow(rowIndex).GetCell(COL_J).NumericCellValue
        ret.K = worksheet.GetRow(rowIndex).GetCell(COL_K).NumericCellValue
        ret.L = worksheet.GetRow(rowIndex).GetCell(COL_L).NumericCellValue

        ' 補正座標軸原点のX,Y,Z座標を計算する 
        ret.goseiX = ret.X + ret.R
        ret.goseiY = ret.Y + ret.S
        ret.goseiZ = ret.Z + ret.T

        Return ret
    End Function


    ''' <summary>
    ''' 溶接電流値から対象行の処理区分を判定する
    ''' </summary>
    ''' <param name="prePTN">前のデータの溶接電流</param>
    ''' <param name="current">対象データの溶接電流</param>
    ''' <param name="postPTN">次のデータの溶接電流</param>
    ''' <returns>処理区分</returns>
    Private Function classifyStatus(prePTN As Decimal, current As Decimal, postPTN As Decimal) As WeldStatusEnum
        ' 前のデータが0、対象データと次のデータが0以外
        If prePTN = 0 And current <> 0 And postPTN <> 0 Then
            ' 溶接開始
            Return WeldStatusEnum.WeldStart

            ' 前のデータ、対象データ、次のデータがすべて0以外
        ElseIf prePTN <> 0 And current <> 0 And postPTN <> 0 Then
            ' 溶接中
            Return WeldStatusEnum.Welding

            ' 前のデータと対象データが0以外、次のデータが0
        ElseIf prePTN <> 0 And current <> 0 And postPTN = 0 Then
            ' 溶接終了
            Return WeldStatusEnum.WeldEnd

        Else
            ' A zero current, or an isolated non-zero row between zeros (0, 150, 0), falls here
            ' and produces no point.
            Return WeldStatusEnum.NoWeld
        End If

    End Function


    ''' <summary>
    ''' 最終行のインデックス取得
    ''' </summary>
    ''' <param name="worksheet"></param>
    ''' <returns></returns>
    Private Function getLastRowIndex(worksheet As ISheet) As Integer
        ' LastRowNum is zero-based, so the loop in readFile includes this row; if it is below 2
        ' the loop body never runs.
        Return worksheet.LastRowNum
    End Function

    ' 2023.10 ワーク座標から変換
    Private Function CalcWorkFrame(tp As TALVOLINTPoint) As TALVOLINTPoint

        ' 回転用マトリクス  配置
        Dim tr As New Geom.Transformation(1)

        ' Rotations for the listed axes are composed in m_AxisList order (tr = tr × TrCol) and
        ' then inverted. Axes 7, 8 and 9 also mark X, Y or Z as rotated, and a rotated coordinate
        ' keeps its raw value while the others get the R/S/T offset added. Example: a list of {7,
        ' 10} uses X, Y+S and Z+T, then applies the inverse of T(7,R)×T(10,U). An empty list
        ' leaves tr as identity, so the result is just the gosei point.
        Dim TrCol As New Geom.Transformation(1)

        'フラグ初期化
        Dim XOn As Boolean = False
        Dim YOn As Boolean = False
        Dim ZOn As Boolean = False

        For Each i As Integer In m_AxisList
            Dim AxSCol As Integer  '軸番号
            Dim AxisCol As Double  '軸の値

            Select Case i
                Case 7
                    AxSCol = 7
                    AxisCol = tp.R
                    XOn = True
                Case 8
                    AxSCol = 8
                    AxisCol = tp.S
                    YOn = True
                Case 9
                    AxSCol = 9
                    AxisCol = tp.T
                    ZOn = True
                Case 10
                    AxSCol = 10
                    AxisCol = tp.U
                Case 11
                    AxSCol = 11
                    AxisCol = tp.V
                Case 12
                    AxSCol = 12
                    AxisCol = tp.W
                Case 13
                    AxSCol = 13
                    AxisCol = tp.J
                Case 14
                    AxSCol = 14
                    AxisCol = tp.K
                Case 15
                    AxSCol = 15
                    AxisCol = tp.L
                Case Else
                    Continue For
            End Select

            ' AxSCol always equals i at this point; AxisCol is the matching correction value taken
            ' from the row.
            TrCol = frmMake.Instance.GetAxisTransform(AxSCol, AxisCol)  ' 座標軸の値に合わせた回転行列を返す
            tr *= TrCol  ' 行列の合成

        Next

        ' Invert changes tr in place; the inverse maps machine coordinates back into the work
        ' frame.
        tr.Invert()  ' 機械座標からワーク座標への変換の逆行列

        '点の再生  ############

        '      0 の座標を回転するためのポイント作成
        Dim Point0 = New Geom.Point3D
        If XOn = True Then
            '回転ありのX座標の時はそのまま
            Point0.X = tp.X
        Else
            '回転なしのX座標の時は、補正座標を加算
            Point0.X = tp.goseiX
        End If

        If YOn = True Then
            '回転ありのY座標の時はそのまま
            Point0.Y = tp.Y
        Else
            '回転なしのY座標の時は、補正座標を加算
            Point0.Y = tp.goseiY
        End If

        If ZOn = True Then
            '回転ありのZ座標の時はそのまま
            Point0.Z = tp.Z
        Else
            '回転なしのZ座標の時は、補正座標を加算
            Point0.Z = tp.goseiZ
        End If

        ' TransformBy changes Point0 in place.
        Point0.TransformBy(tr)

        tp.localX = Point0.X
        tp.localY = Point0.Y
        tp.localZ = Point0.Z

        ' The same object passed in is updated and returned, and the caller reassigns it.
        Return tp

    End Function


End Class

''' <summary>
''' Holds one sheet row: raw cell values, the position plus offset in the gosei fields, and the
''' work-frame result in the local fields.
''' </summary>
Public Class TALVOLINTPoint

    Public Property Head As String           ' ヘッダ
    Public Property Job As Integer           ' ジョブ番号  
    Public Property sStep As Integer         ' ステップ番号
    Public Property LogNo As Integer         ' ログ番号
    Public Property SP As Integer            ' プロチャート番号

    Public Property X As Double              ' X位置座標
    Public Property Y As Double              ' Y位置座標
    Public Property Z As Double              ' Z位置座標
    Public Property A As Double              ' A
    Public Property B As Double              ' B
    Public Property C As Double              ' C
    Public Property R As Double              ' 補正座標軸移動量X
    Public Property S As Double              ' 補正座標軸移動量Y
    Public Property T As Double              ' 補正座標軸移動量Z
    Public Property U As Double              ' 補正座標軸外部入力指令
    Public Property V As Double              ' 補正座標軸外部入力指令
    Public Property W As Double              ' 補正座標軸外部入力指令
    Public Property J As Double              ' 補正座標軸外部入力指令
    Public Property K As Double              ' 補正座標軸外部入力指令
    Public Property L As Double              ' 補正座標軸外部入力指令

    Public Property localX As Double          ' ローカル変換X
    Public Property localY As Double          ' ローカル変換Y
    Public Property localZ As Double          ' ローカル変換Z

    Public Property goseiX As Double          ' 補正座標軸X
    Public Property goseiY As Double          ' 補正座標軸Y
    Public Property goseiZ As Double          ' 補正座標軸Z


    ''' <summary>データのコピー用メソッド</summary>
    Public Sub copyTo(ahead As TALVOLINTPoint)
        ahead.Head = Head
        ahead.Job = Job
        ahead.sStep = sStep
        ahead.LogNo = LogNo
        ahead.SP = SP
        ahead.X = X
        ahead.Y = Y
        ahead.Z = Z
        ahead.A = A
        ahead.B = B
        ahead.C = C
        ahead.R = R
        ahead.S = S
        ahead.T = T
        ahead.U = U
        ahead.V = V
        ahead.W = W
        ahead.J = J
        ahead.K = K
        ahead.L = L
        ahead.localX = localX
        ahead.localY = localY
        ahead.localZ = localZ
        ahead.goseiX = goseiX
        ahead.goseiY = goseiY
        ahead.goseiZ = goseiZ
    End Sub

End Class
