' Recreates saved marks from a Shift_JIS text file, toggles a shortcut-list window, and works with
' cable start and end entities inside blocks whose names are underscore-separated fields.
' CanRemoveBlock reads those name fields to spot fixed blocks. For cable blocks it calls
' GetCableStartEnd to find the pair for a number. IsCableStartEnd classifies an entity by the kind
' field of its comma-separated EntityData, and the counting, removal and pairing helpers all rely
' on it. A nested row header cell paints without its focus rectangle.
Imports devDept.Eyeshot.Entities
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports Bridavel.WindowsApplication1
Imports Bridavel.GlobalClass
Imports devDept.Eyeshot.Translators
Imports System.Windows.Forms

Partial Public Class frmMake
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' NOTANY is -1, so it sits below the other states, which run from 0 to 3.
    ''' </summary>
    Public Enum TSEL As Integer
        NOTANY = -1
        ONEBLOCK = 0
        ONEENT = 1
        ROOT = 2
        MULTIBLOCK = 3
    End Enum

    ''' <summary>
    ''' Number is 0 and each later member counts up by one, so Cnt is 17, the number of members
    ''' listed before it.
    ''' </summary>
    Public Enum enmGrid As Integer
        Number = 0      'No
        DataCnt         'データ数
        Name            'ブロック名
        Kind            '種類
        Axis            '軸
        Ctrl            '制御点
        PosX            'Ｘ座標
        PosY            'Ｙ座標
        PosZ            'Ｚ座標
        VecX            'Ｘベクトル
        VecY            'Ｙベクトル
        VecZ            'Ｚベクトル
        Clsn            '干渉
        Color           '色
        Alpha           '透明度
        Layer           'レイヤー
        Tag
        Cnt
    End Enum

    Public Enum HistoryPostfixEnum
        None
        AddFile
        AddAxis
        AddTorch
        AddRobot
    End Enum
    '********************************************************************************
    Public Function MarkLoad() As Boolean
        ' Returns False only when the mark file is missing; otherwise it reads every line,
        ' rebuilds marks through MarkCreateSub and returns True.
        Dim sBlkName As String      '選択ブロック名
        Dim dPt3C As devDept.Geometry.Point3D       '作成位置
        Dim sLine As String
        Dim dR As Double
        Dim sLayer As String
        Dim bRet As Boolean         '処理結果
        If Not System.IO.File.Exists(My.Application.Info.DirectoryPath & "\TMP\model1.MARK") Then
            Return False    'ファイルが無いのでエラーリターン
        End If
        'ファイルオープン
        Using sr As New System.IO.StreamReader(My.Application.Info.DirectoryPath & "\TMP\model1.MARK", System.Text.Encoding.GetEncoding("Shift_JIS"))
            'データ読込＆生成
            Do Until sr.Peek() = -1
                ' Each line needs at least nine comma fields: index 1 is the block name, 2 to 4
                ' the position and 8 the layer.
                sLine = sr.ReadLine()
                '読み込み
                Dim sValues() As String = Split(sLine, ",")
                'sValues[0] : 個数番号
                sBlkName = sValues(1)  'sValues[1] : 選択ブロック名
                ' The coordinate strings are converted implicitly to Double when passed to
                ' Point3D.
                dPt3C = New devDept.Geometry.Point3D(sValues(2), sValues(3), sValues(4)) 'sValues[2] : 作成位置X'sValues[3] : 作成位置Y sValues[4] : 作成位置Z
                ' The radius is half the configured diameter, so a diameter of 6 gives 3; it is
                ' the same for every line.
                dR = CDbl(g_RegData.MarkDiameter) / 2#  'ツール半径
                sLayer = sValues(8)   'sValues[8] : レイヤー
                ' create entity
                If Not sBlkName = "RootBlock" Then
                    ' Lines naming RootBlock or a block that is not in the model are skipped
                    ' without error.
                    If Model1.Blocks.Contains(sBlkName) Then
                        MarkCreateSub(sBlkName, dPt3C, dR, False, sLayer)
                    End If
                End If
            Loop

        End Using
        bRet = True

        ' The mark flag is cleared once the whole file has been read.
        g_ModelPath.bMark = False
        Return bRet

    End Function

    ''' <summary>
    ''' Closes frmShortcutList when it is visible; otherwise it shows it with this form as owner.
    ''' </summary>
    Private Sub _mnSubHelp_3_Click(sender As Object, e As EventArgs) Handles _mnSubHelp_3.Click
        Dim bVisible As Boolean
        bVisible = frmShortcutList.Instance.Visible
        If bVisible Then
            frmShortcutList.Instance.Close()
        Else
            frmShortcutList.Instance.Show(Me)
        End If
    End Sub

    ''' <summary>
    ''' Counts over the block's own entity list.
    ''' </summary>
    Public Function IsContainsCableStartEnd(blk As Block) As Integer
        Return IsContainsCableStartEnd(blk.Entities)
    End Function

    ''' <summary>
    ''' Returns how many entities IsCableStartEnd accepts, or 0 for an empty list.
    ''' </summary>
    Public Function IsContainsCableStartEnd(list As EntityList) As Integer
        IsContainsCableStartEnd = 0
        For Each ent In list
            If IsCableStartEnd(ent) Then
                IsContainsCableStartEnd += 1
            End If
        Next
    End Function

    ''' <summary>
    ''' An empty result means no message applies. Otherwise it returns a message key, and fixedBlock
    ''' tells whether the block is fixed. Names with four or fewer fields return "".
    ''' </summary>
    Private Function CanRemoveBlock(blk As Block, checkCable As Boolean, ByRef fixedBlock As Boolean) As String
        CanRemoveBlock = ""
        Dim spl() As String
        fixedBlock = False
        spl = blk.Name.Split("_")
        If spl.Length <= 3 Then Return ""
        ' A third field of 0, with first fields "0_0" or "1_0", marks a fixed block; for example
        ' "0_0_0_2" gives FF_Make_250 and fixedBlock True.
        If spl(2) = 0 Then
            If spl(0) = "0" And spl(1) = "0" Then
                fixedBlock = True
                Return "FF_Make_250"
            End If

            If spl(0) = "1" And spl(1) = "0" Then
                fixedBlock = True
                Return "FF_Make_251"
            End If
        End If

        ' The cable check runs only when asked and only for names whose first field is "0".
        If Not checkCable Then Return ""
        If spl(0) <> "0" Then Return ""
        ' Converting the second field to Integer and back normalizes it, so "07" becomes "7"
        ' before it is matched against other block names.
        Dim numb As Integer = spl(1)
        Dim number As String = CStr(numb)
        Dim ChekStart As Entities.Entity = Nothing
        Dim ChekEnd As Entities.Entity = Nothing
        ' Without a cable start or end for that number, the result stays "".
        If Not GetCableStartEnd(number, ChekStart, ChekEnd) Then Return ""

        ' Only a fourth field of "4" yields FF_Make_267; any other value falls through to the ""
        ' set at the start.
        If spl(3) = "4" Then
            Return "FF_Make_267"
        End If

    End Function

    ''' <summary>
    ''' For each selected BlockReference in any block, adds the references GetChildren returns for
    ''' the block it points to.
    ''' </summary>
    Public Function GetSelBlockRefList() As List(Of BlockReference)
        GetSelBlockRefList = New List(Of BlockReference)
        For Each blk As Block In Model1.Blocks
            For Each ent As Entity In blk.Entities
                If ent.Selected Then
                    If TypeOf (ent) Is BlockReference Then
                        Dim blkTmp As BlockReference = CType(ent, BlockReference)
                        Dim blk1 As Block = Model1.Blocks(blkTmp.BlockName)
                        Dim lstTmp As List(Of BlockReference) = New List(Of BlockReference)
                        lstTmp = GetChildren(blk1, True)
                        GetSelBlockRefList.AddRange(lstTmp)
                    End If
                End If
            Next
        Next
    End Function

    ''' <summary>
    ''' Walks backwards so removing an item does not shift the indices still to be visited.
    ''' </summary>
    Private Sub RemoveCableStartEnd(targetList As EntityList)
        For i As Integer = targetList.Count - 1 To 0 Step -1
            If IsCableStartEnd(targetList(i)) Then
                targetList.Remove(targetList(i))
            End If
        Next
    End Sub

    ''' <summary>
    ''' If the list holds just one of the pair, the other is added. If it holds both or neither, or
    ''' either entity is Nothing, the list is left unchanged.
    ''' </summary>
    Private Sub AppendCableStartEnd(targetList As EntityList, cableStart As Entity, cableEnd As Entity)
        If cableStart Is Nothing Then Exit Sub
        If cableEnd Is Nothing Then Exit Sub
        If targetList.Contains(cableStart) Then
            If Not targetList.Contains(cableEnd) Then
                targetList.Add(cableEnd)
            End If
        ElseIf targetList.Contains(cableEnd) Then
            If Not targetList.Contains(cableStart) Then
                targetList.Add(cableStart)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Searches blocks whose name has at least four fields, first "0", second equal to robotNo and
    ''' fourth 3. Returns True when either entity is found, so the caller may get only one of the
    ''' pair.
    ''' </summary>
    Private Function GetCableStartEnd(robotNo As String, ByRef cableStart As Entities.Entity, ByRef cableEnd As Entities.Entity) As Boolean
        GetCableStartEnd = False
        cableStart = Nothing
        cableEnd = Nothing
        For Each blk As Block In Model1.Blocks
            Dim strings() As String = blk.Name.Split("_")
            If strings.Length <= 3 Then Continue For
            If strings(0) <> "0" Then Continue For
            If strings(1) <> robotNo Then Continue For
            If strings(3) <> 3 Then Continue For
            For Each ent As Entity In blk.Entities
                If TypeOf ent Is BlockReference Then Continue For
                Dim spl() As String
                spl = ent.EntityData.ToString.Split(",")
                If spl.Length <= 3 Then Continue For
                If spl(enEnty.kind) = enKind.CableS Then
                    cableStart = ent
                    GetCableStartEnd = True
                ElseIf spl(enEnty.kind) = enKind.CableE Then
                    cableEnd = ent
                    GetCableStartEnd = True
                End If

                ' A later match overwrites an earlier one until both ends have been found.
                If cableStart IsNot Nothing And cableEnd IsNot Nothing Then Exit For
            Next

            If cableStart IsNot Nothing And cableEnd IsNot Nothing Then Exit For
        Next

    End Function

    ''' <summary>
    ''' Block references are never cable ends. Other entities need more than three comma fields in
    ''' EntityData, and the field at enEnty.kind must equal CableS or CableE.
    ''' </summary>
    Private Function IsCableStartEnd(ent As Entities.Entity) As Boolean
        If TypeOf ent Is BlockReference Then Return False
        Dim spl() As String
        spl = ent.EntityData.ToString.Split(",")
        If spl.Length <= 3 Then Return False
        If spl(enEnty.kind) = enKind.CableS Or spl(enEnty.kind) = enKind.CableE Then
            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' A row header cell whose painting leaves out the focus rectangle.
    ''' </summary>
    Public Class myDataGridViewRowHeaderCell
        Inherits DataGridViewRowHeaderCell
        Public Sub New()
            MyBase.New()
        End Sub

        Protected Overrides Sub Paint(
         ByVal graphics As System.Drawing.Graphics,
         ByVal clipBounds As System.Drawing.Rectangle,
         ByVal cellBounds As System.Drawing.Rectangle,
         ByVal rowIndex As Integer,
         ByVal cellState As DataGridViewElementStates,
         ByVal value As Object,
         ByVal formattedValue As Object,
         ByVal errorText As String,
         ByVal cellStyle As DataGridViewCellStyle,
         ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle,
         ByVal paintParts As DataGridViewPaintParts)
            ' Masking out the Focus bit keeps every other paint part the caller asked for.
            MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, value, formattedValue, errorText,
                cellStyle, advancedBorderStyle, paintParts And Not DataGridViewPaintParts.Focus)
        End Sub

    End Class

End Class
