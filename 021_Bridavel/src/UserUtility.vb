' Measures and decodes Japanese text, walks an Eyeshot block hierarchy, and tidies files and
' folders. GetParent returns the names of the blocks that contain an entity, outermost first.
' GetMatrixFromAxis and GetMatrixFromName multiply the Transformation of each reference so named.
' The pos and eul converters then apply that product, inverted for the world-to-local direction,
' either to a point or to the three vectors that cetov builds and cvtoe turns back into angles.
' Block names are read as underscore-separated fields and EntityData as comma-separated fields.
' Beyond its arguments the class reads g_DevicePosition and writes a MARK file.
Option Compare Text
Option Explicit On
Imports System
Imports System.IO
Imports System.Text

Imports Eyeshot = devDept.Eyeshot
Imports Geometry = devDept.Geometry
Imports System.Collections.Generic
Imports System.Reflection
Imports System.ComponentModel

''' <summary>
''' Holds only Shared members and no fields. Under Option Compare Text the = and &lt;&gt; tests
''' between strings below, and Select Case on strings, ignore letter case, so a block name such as
''' RootBlock matches in any case. String.Contains and List.Contains calls are not affected by that
''' option and stay case-sensitive.
''' </summary>
Friend Class UserUtility
#Region "文字列関連"
    ''' <summary>
    ''' バイト数を求める
    ''' </summary>
    ''' <param name="str">バイトを求める文字列</param>
    ''' <returns>Integer</returns>
    Public Shared Function LenA(ByVal str As String) As Integer

        ' Counts bytes in Shift-JIS whatever the string holds. For example, one full-width kana
        ' followed by one ASCII letter gives 2 + 1 = 3.
        Return System.Text.Encoding.GetEncoding("Shift-JIS").GetBytes(str).Length

    End Function

    ''' <summary>
    ''' バイト数を求める
    ''' </summary>
    ''' <param name="str">バイトを求める文字列</param>
    ''' <returns>Integer</returns>
    Public Shared Function LenB(ByVal str As String) As Integer
        '文字コードを判定してバイト数を求める
        Return If(GetCode(UnicodeStringToBytes(str)), Encoding.Default).GetByteCount(str)

    End Function

    ''' <summary>
    ''' Encodes with Encoding.Default. LenB passes these bytes to GetCode, then counts the string
    ''' with the encoding found, using Encoding.Default when GetCode returns Nothing because of
    ''' control bytes.
    ''' </summary>
    Public Shared Function UnicodeStringToBytes(ByVal str As String) As Byte()
        Dim sjisEnc As Encoding = Encoding.Default

        Return sjisEnc.GetBytes(str)
    End Function

    ''' <summary>
    ''' iStart is 1-based, and both arguments count Shift_JIS bytes, not characters. For three
    ''' full-width kana (6 bytes), MidB(s, 3, 2) takes the bytes at indexes 2 and 3 and returns the
    ''' second kana. A range running past the encoded length makes GetString throw.
    ''' </summary>
    Public Shared Function MidB(ByVal stTarget As String, _
ByVal iStart As Integer, _
ByVal iByteSize As Integer) _
As String

        'Shift_JIS エンコーディングにする
        Dim sjEnc As System.Text.Encoding = _
            System.Text.Encoding.GetEncoding("Shift_JIS")
        'バイト配列に変換する
        Dim bytes As Byte() = sjEnc.GetBytes(stTarget)
        'iStart番目からiByteSize分切り出す
        Return sjEnc.GetString(bytes, iStart - 1, iByteSize)
    End Function

    ''' <summary>
    ''' Guesses the encoding of raw bytes in stages, any of which can return early: control bytes
    ''' (Unicode or Nothing), pure ASCII, JIS escape sequences, then a scoring pass over Shift-JIS,
    ''' EUC-JP and UTF-8 byte patterns. An empty array skips every loop except the ASCII test and
    ''' returns Encoding.ASCII.
    ''' </summary>
    Public Shared Function GetCode(ByVal bytes As Byte()) As System.Text.Encoding

        'バイト配列のサイズ
        Dim dataSize As Integer = bytes.Length
        '制御文字が見つかったか
        Dim isOutCodeFound As Boolean = False

        '制御文字を検査する
        Dim pointer As Integer
        ' Any byte in 0x00–0x06, or equal to 0x7F or 0xFF, marks the data as not plain text. ESC
        ' (0x1B) lies outside this set, so JIS-encoded data moves on to the later stages.
        For pointer = 0 To dataSize - 1
            Dim c1 As Byte = bytes(pointer)
            If c1 <= &H6 OrElse c1 = &H7F OrElse c1 = &HFF Then
                '制御文字が見つかった
                isOutCodeFound = True
                ' A zero byte followed by a byte of 0x7F or less is read as UTF-16 little-endian
                ' text. For example, "AB" encodes as 41 00 42 00, and the 00 at index 1 is
                ' followed by 0x42, so Unicode is returned. "A" alone (41 00) ends with the zero
                ' and returns Nothing instead.
                If c1 = 0 Then
                    If pointer < dataSize - 1 AndAlso Not bytes(pointer + 1) > &H7F Then
                        '0x00の直後が0x7F以下の場合は
                        'Unicodeと考えられる。
                        Return System.Text.Encoding.Unicode
                    End If
                End If
            End If
        Next

        ' Control bytes without the Unicode pattern, such as any 0xFF, end detection with Nothing;
        ' LenB then falls back to Encoding.Default.
        If isOutCodeFound Then
            '制御文字が見つかった場合は判定しない
            Return Nothing
        End If
        '日本語(EUC, JIS, Shift_JIS)のコードらしいものを検査する

        'asciiコード範囲内かチェックする
        Dim isAscii As Boolean = True
        ' Data counts as ASCII only when no byte is 0x80 or higher and no ESC occurs, since ESC
        ' introduces the JIS sequences checked next.
        For pointer = 0 To dataSize - 1
            Dim c As Byte = bytes(pointer)
            If c = &H1B OrElse &H80 <= c Then
                isAscii = False
                Exit For
            End If
        Next pointer
        If isAscii Then
            Return System.Text.Encoding.ASCII
        End If

        ' Stops at dataSize - 3 so that pointer + 2 is always readable. Every escape sequence
        ' recognised returns code page 50220 (ISO-2022-JP).
        For pointer = 0 To dataSize - 3
            Dim c1 As Byte = bytes(pointer)
            Dim c2 As Byte = bytes(pointer + 1)
            Dim c3 As Byte

            If c1 = &H1B Then
                '「ESC $ @」？
                c3 = bytes(pointer + 2)
                If c2 = &H24 AndAlso c3 = &H40 Then
                    Return System.Text.Encoding.GetEncoding(50220)
                End If
                '「ESC $ B」？
                If c2 = &H24 AndAlso c3 = &H42 Then
                    Return System.Text.Encoding.GetEncoding(50220)
                End If
                '「ESC ( B」または「ESC ( J」？
                If c2 = &H28 AndAlso (c3 = &H42 OrElse c3 = &H4A) Then
                    Return System.Text.Encoding.GetEncoding(50220)
                End If
                '「ESC ( I」？
                If c2 = &H28 AndAlso c3 = &H49 Then
                    Return System.Text.Encoding.GetEncoding(50220)
                End If
                'ESC $ ( D
                If pointer < dataSize - 3 Then
                    ' This byte is read only when pointer < dataSize - 3, so pointer + 3 exists.
                    ' The six-byte ESC & @ ESC $ B test additionally requires pointer < dataSize -
                    ' 5 before reading pointer + 4 and pointer + 5.
                    Dim c4 As Byte = bytes(pointer + 3)
                    If c2 = &H24 AndAlso c3 = &H28 AndAlso c4 = &H44 Then
                        Return System.Text.Encoding.GetEncoding(50220)
                    End If
                    '「ESC & @ ESC $ B」？
                    If pointer < dataSize - 5 AndAlso c2 = &H26 AndAlso c3 = &H40 AndAlso c4 = &H1B AndAlso bytes(pointer + 4) = &H24 AndAlso bytes(pointer + 5) = &H42 Then
                        Return System.Text.Encoding.GetEncoding(50220)
                    End If
                End If
            End If
        Next pointer

        ' Each scoring pass walks the whole array on its own, adding the length of each byte pair
        ' or triple that fits that encoding's ranges. The decision below favours EUC-JP only when
        ' it strictly beats both others, and Shift-JIS whenever it ties or beats both. So all-zero
        ' scores (a lone 0x80, say) give code page 932. Encoding.Default comes back only when the
        ' UTF-8 and EUC-JP scores tie above the Shift-JIS score.
        Dim sjisCount As Integer = 0
        Dim eucCount As Integer = 0
        Dim utf8Count As Integer = 0

        'バイトデータが日本語の文字列かどうか、文字コード範囲から判断する。
        For pointer = 0 To dataSize - 2
            Dim c1 As Byte = bytes(pointer)
            Dim c2 As Byte = bytes(pointer + 1)

            ' Worked example: bytes 0x82 0xA0 score 2 here. 0x82 lies outside the EUC-JP lead
            ' range 0xA1–0xFE and the UTF-8 lead ranges, so those scores stay 0 and Shift-JIS
            ' wins.
            If (&H81 <= c1 AndAlso c1 <= &H9F) OrElse (&HE0 <= c1 AndAlso c1 <= &HFC) Then
                '２バイト系漢字コード』（SHIFT-JISとよく似た体系～）
                If (&H40 <= c2 AndAlso c2 <= &H7E) OrElse (&H80 <= c2 AndAlso c2 <= &HFC) Then
                    '２バイト系漢字コード』（SHIFT-JISとよく似た体系～）
                    sjisCount += 2
                    ' Advancing pointer inside the For, on top of the loop's own step, skips the
                    ' trail byte so it cannot start another pair.
                    pointer += 1
                End If
            End If
        Next pointer

        'EUC-JP のコード範囲を検査する
        For pointer = 0 To dataSize - 2
            Dim c1 As Byte = bytes(pointer)
            Dim c2 As Byte = bytes(pointer + 1)
            ' Two-byte EUC-JP is either two bytes in 0xA1–0xFE, or 0x8E followed by 0xA1–0xDF. For
            ' example, 0xA4 0xA2 scores 2 here but 0 in the Shift-JIS and UTF-8 passes, so EUC-JP
            ' is chosen.
            If (&HA1 <= c1 AndAlso c1 <= &HFE AndAlso &HA1 <= c2) AndAlso c2 <= &HFE OrElse (c1 = &H8E AndAlso (&HA1 <= c2 AndAlso c2 <= &HDF)) Then
                eucCount += 2
                pointer += 1
            ElseIf pointer < dataSize - 2 Then
                Dim c3 As Byte = bytes(pointer + 2)
                ' A 0x8F lead starts a three-byte EUC-JP sequence whose next two bytes lie in
                ' 0xA1–0xFE; this is tested only when a third byte exists.
                If c1 = &H8F AndAlso &HA1 <= c2 AndAlso c2 <= &HFE AndAlso (&HA1 <= c3 AndAlso c3 <= &HFE) Then
                    eucCount += 3
                    pointer += 2
                End If
            End If
        Next pointer

        For pointer = 0 To dataSize - 2
            Dim c1 As Byte = bytes(pointer)
            Dim c2 As Byte = bytes(pointer + 1)

            ' Scores two-byte (lead 0xC0–0xDF) and three-byte (lead 0xE0–0xEF) UTF-8 sequences
            ' with continuation bytes 0x80–0xBF; four-byte sequences add nothing.
            If &HC0 <= c1 AndAlso c1 <= &HDF AndAlso &H80 <= c2 AndAlso c2 <= &HBF Then
                'UTF-8 : 2 bytes
                utf8Count += 2
                pointer += 1
            ElseIf pointer < dataSize - 2 Then
                Dim c3 As Byte = bytes(pointer + 2)
                If &HE0 <= c1 AndAlso c1 <= &HEF AndAlso &H80 <= c2 AndAlso c2 <= &HBF AndAlso &H80 <= c3 AndAlso c3 <= &HBF Then
                    'UTF-8 : 3 bytes
                    utf8Count += 3
                    pointer += 2
                End If
            End If
        Next pointer

        'sjisがeuc-jpよりも優位であることを示すため、>=ではなく>とする。
        If eucCount > sjisCount AndAlso eucCount > utf8Count Then
            '日本語EUC-JP
            Return System.Text.Encoding.GetEncoding(51932)
        ElseIf sjisCount >= eucCount AndAlso sjisCount >= utf8Count Then
            'SHIFT - JIS
            Return System.Text.Encoding.GetEncoding(932)
        ElseIf utf8Count > eucCount AndAlso utf8Count > sjisCount Then
            'UTF-8
            Return System.Text.Encoding.UTF8

        End If

        'どれにも属さないものは既定のエンコーディングを返す
        Return Encoding.Default

    End Function

    ''' <summary>
    ''' Looks up StrName in the project resources for My.Application.Culture. A missing key yields a
    ''' placeholder text naming the key instead of Nothing, so callers can show the result directly.
    ''' </summary>
    Public Shared Function GetResStr(ByVal StrName As String) As String
        Dim str As String = My.Resources.Resources.ResourceManager.GetString(StrName, My.Application.Culture)
        If str Is Nothing Then
            str = "Not define Resource [" & StrName & "]"
        End If
        Return str
    End Function
    ''' <summary>
    ''' Returns True when IsDate accepts the text as it stands or with a 2000/ year prefix. That way
    ''' a month/day text such as 12/31 also counts as a date.
    ''' </summary>
    Public Shared Function isDateTime(ByVal txt As String) As Boolean

        'DateTime型に変換できる文字列か

        '「2000/」をつけてDateTime型に変換できるか

        If IsDate(txt) Then Return True
        If IsDate("2000/" & txt) Then Return True

        Return False
    End Function

    ''' <summary>
    ''' Finds every block whose Entities hold selEnt (by Equals), then for each one follows upward
    ''' through the blocks holding a BlockReference to it. Names are collected innermost first and
    ''' reversed at the end. So a joint in block R1, which RootBlock references, yields {RootBlock,
    ''' R1}. An entity held by several blocks gives their chains in one list; an entity held nowhere
    ''' gives an empty list.
    ''' </summary>
    Public Shared Function GetParent(ByVal Blocks As Eyeshot.BlockKeyedCollection, ByVal selEnt As Eyeshot.Entities.Entity) As List(Of String)
        Dim names As New List(Of String)
        For Each oBlock As Eyeshot.Block In Blocks
            '直系の親を捜す
            For Each e As Eyeshot.Entities.Entity In oBlock.Entities
                If e.Equals(selEnt) Then
                    names.Add(oBlock.Name)
                    GetParentSub(Blocks, oBlock.Name, names)
                End If
            Next
        Next
        names.Reverse()
        Return names
    End Function
    ''' <summary>
    ''' Depth-first: each block that references ParentName is appended, and its own referencing
    ''' blocks are appended right after it. With one reference per level, the list therefore grows
    ''' from child toward root.
    ''' </summary>
    Private Shared Sub GetParentSub(ByVal Blocks As Eyeshot.BlockKeyedCollection, ByVal ParentName As String, ByRef ParentList As List(Of String))
        For Each oBlock As Eyeshot.Block In Blocks
            For Each e As Eyeshot.Entities.Entity In oBlock.Entities
                If TypeOf e Is Eyeshot.Entities.BlockReference Then
                    Dim BlockRef As Eyeshot.Entities.BlockReference = e
                    If BlockRef.BlockName = ParentName Then
                        ParentList.Add(oBlock.Name)
                        GetParentSub(Blocks, oBlock.Name, ParentList)
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Builds a motion transform from current axis values. Every BlockReference named in ParentList
    ''' contributes one rotation or translation, multiplied on the right of the running product in
    ''' collection order. A name containing _ must have at least four underscore-separated fields,
    ''' because field 3 selects the axis value; names without _ add nothing. The references' own
    ''' Transformation is not used here.
    ''' </summary>
    Public Shared Function GetMatrix(ByVal Blocks As Eyeshot.BlockKeyedCollection, ByVal RobotPosition() As Single, ByVal PositionerPosition() As Single, ByVal ParentList As List(Of String)) As Geometry.Transformation
        Dim mat As New Geometry.Transformation(1)
        For Each oBlock As Eyeshot.Block In Blocks
            For Each e As Eyeshot.Entities.Entity In oBlock.Entities
                If TypeOf e Is Eyeshot.Entities.BlockReference Then
                    Dim BlockRef As Eyeshot.Entities.BlockReference = e
                    If ParentList.Contains(BlockRef.BlockName) Then

                        Dim MvVal As Double = 0
                        If BlockRef.BlockName.Contains("_") Then
                            Dim parts As String() = BlockRef.BlockName.Split("_")
                            ' Field 3 is compared numerically with the case values: 7–9 read
                            ' RobotPosition(6..8), 10–15 read PositionerPosition(0..5), and 16–30
                            ' read g_DevicePosition(0..14). For example, a reference named
                            ' 1_0_10_7 takes RobotPosition(6); any other field value leaves MvVal
                            ' at 0.
                            Select Case parts(3)
                                Case 7
                                    MvVal = RobotPosition(6)
                                Case 8
                                    MvVal = RobotPosition(7)
                                Case 9
                                    MvVal = RobotPosition(8)
                                Case 10
                                    MvVal = PositionerPosition(0)
                                Case 11
                                    MvVal = PositionerPosition(1)
                                Case 12
                                    MvVal = PositionerPosition(2)
                                Case 13
                                    MvVal = PositionerPosition(3)
                                Case 14
                                    MvVal = PositionerPosition(4)
                                Case 15
                                    MvVal = PositionerPosition(5)
                                Case 16
                                    MvVal = g_DevicePosition(0)
                                Case 17
                                    MvVal = g_DevicePosition(1)
                                Case 18
                                    MvVal = g_DevicePosition(2)
                                Case 19
                                    MvVal = g_DevicePosition(3)
                                Case 20
                                    MvVal = g_DevicePosition(4)
                                Case 21
                                    MvVal = g_DevicePosition(5)
                                Case 22
                                    MvVal = g_DevicePosition(6)
                                Case 23
                                    MvVal = g_DevicePosition(7)
                                Case 24
                                    MvVal = g_DevicePosition(8)
                                Case 25
                                    MvVal = g_DevicePosition(9)
                                Case 26
                                    MvVal = g_DevicePosition(10)
                                Case 27
                                    MvVal = g_DevicePosition(11)
                                Case 28
                                    MvVal = g_DevicePosition(12)
                                Case 29
                                    MvVal = g_DevicePosition(13)
                                Case 30
                                    MvVal = g_DevicePosition(14)
                            End Select

                            ' A zero value adds nothing. Field 3 of the comma-separated EntityData
                            ' picks the motion type. Value 1 rotates MvVal degrees about an axis
                            ' through an origin. Value 2 moves along the axis by MvVal times its
                            ' length. Other values add nothing.
                            If MvVal <> 0 Then
                                ' EntityData must be present and, for types 1 and 2, hold at least
                                ' 19 comma-separated fields, since indexes up to 18 are read.
                                Dim blkData() As String = CType(BlockRef, Eyeshot.Entities.Entity).EntityData.ToString.Split(",")
                                If blkData(3) = 1 Then
                                    Dim Org As New Geometry.Point3D
                                    ' Origin and axis come from EntityData fields 13–18, with the
                                    ' second and third swapped on reading: X from 13 and 16, Y
                                    ' from 15 and 18, Z from 14 and 17.
                                    Org.X = blkData(13)
                                    Org.Y = blkData(15)
                                    Org.Z = blkData(14)
                                    Dim Axis As New Geometry.Vector3D
                                    Axis.X = blkData(16)
                                    Axis.Y = blkData(18)
                                    Axis.Z = blkData(17)
                                    Dim mat2 As New Geometry.Transformation(1)
                                    mat2.Rotation(Geometry.Utility.DegToRad(MvVal), Axis, Org)
                                    mat *= mat2
                                ElseIf blkData(3) = 2 Then
                                    Dim Axis As New Geometry.Vector3D
                                    Axis.X = blkData(16)
                                    Axis.Y = blkData(18)
                                    Axis.Z = blkData(17)
                                    ' The axis is not normalised, so the distance moved is MvVal
                                    ' times the stored vector's length. For example, axis (0,0,1)
                                    ' with MvVal 50 moves 50 along Z.
                                    Axis *= MvVal
                                    Dim mat2 As New Geometry.Transformation(1)
                                    mat2.Translation(Axis)
                                    mat *= mat2
                                End If
                            End If
                        End If
                    End If
                End If
            Next
        Next
        Return mat
    End Function

    ''' <summary>
    ''' Turns Euler angles in degrees (X heading, Y pitch, Z roll) into three direction vectors n, o
    ''' and a, written into the ByRef arguments. For (0,0,0) the result is n = (0,0,-1), o =
    ''' (0,1,0), a = (1,0,0). cvtoe reverses this, and the eul converters below rely on the two
    ''' using matching formulas.
    ''' </summary>
    Public Shared Sub cetov(ByVal eul As Geometry.Point3D, ByRef nVec As Geometry.Vector3D, ByRef oVec As Geometry.Vector3D, ByRef aVec As Geometry.Vector3D)

        'オイラー角 から ベクトル

        Dim cosH, sinH, cosP, sinP, cosR, sinR As Single
        ' The work is done in Single, so components carry about seven significant digits even
        ' though Point3D and Vector3D hold Double.
        Dim rh, rp, rr As Single

        rh = eul.X * 3.1415926535897 / 180
        rp = eul.Y * 3.1415926535897 / 180
        rr = eul.Z * 3.1415926535897 / 180

        cosH = Math.Cos(rh)
        ' Each sine and cosine within 0.0000873 of zero is forced to exactly 0, so angles such as
        ' 90 or 180 degrees give exact zero components instead of tiny residues.
        If Math.Abs(cosH) <= 0.0000873 Then cosH = 0
        sinH = Math.Sin(rh)
        If Math.Abs(sinH) <= 0.0000873 Then sinH = 0

        cosP = Math.Cos(rp)
        If Math.Abs(cosP) <= 0.0000873 Then cosP = 0
        sinP = Math.Sin(rp)
        If Math.Abs(sinP) <= 0.0000873 Then sinP = 0

        cosR = Math.Cos(rr)
        If Math.Abs(cosR) <= 0.0000873 Then cosR = 0
        sinR = Math.Sin(rr)
        If Math.Abs(sinR) <= 0.0000873 Then sinR = 0

        ' n and o depend on all three angles, while a depends only on heading and pitch, so
        ' changing roll turns n and o about a.
        nVec.X = cosH * sinP * cosR + sinH * sinR
        nVec.Y = sinH * sinP * cosR - cosH * sinR
        nVec.Z = -cosP * cosR

        oVec.X = cosH * sinP * sinR - sinH * cosR
        oVec.Y = sinH * sinP * sinR + cosH * cosR
        oVec.Z = -cosP * sinR

        aVec.X = cosH * cosP
        aVec.Y = sinH * cosP
        aVec.Z = sinP

    End Sub

    ''' <summary>
    ''' Inverse of cetov: takes heading from a, roll from the components of o and n, and pitch from
    ''' a.Z, then writes degrees into eul.X, Y and Z. The vectors are expected to be unit length, as
    ''' cetov produces them.
    ''' </summary>
    Public Shared Sub cvtoe(ByVal nVec As Geometry.Vector3D, ByVal oVec As Geometry.Vector3D, ByVal aVec As Geometry.Vector3D, ByRef eul As Geometry.Point3D)

        'ベクトル から オイラー角

        Dim r, p, h As Single
        Dim sinP As Single

        ' When a is almost parallel to Z, heading and roll cannot be told apart. Heading is then
        ' fixed at 0, and the whole turn is taken as roll from n.Y and o.Y.
        If Math.Abs(aVec.X) <= 0.0000873 And Math.Abs(aVec.Y) <= 0.0000873 Then
            h = 0
            r = Atn2(-nVec.Y, oVec.Y)
        Else
            h = Atn2(aVec.Y, aVec.X)
            r = Atn2(-oVec.Z, -nVec.Z)
        End If

        ' An a.Z overshooting ±1 by less than 0.0000873 is clamped to exactly ±1, so rounding
        ' cannot push the Arcsin argument past ±1. Larger overshoots pass through unchanged.
        If 1 < aVec.Z And aVec.Z < 1.0000873 Then
            sinP = 1
        ElseIf -1 > aVec.Z And aVec.Z > -1.0000873 Then
            sinP = -1
        Else
            sinP = aVec.Z
        End If

        p = Arcsin(sinP)

        ' The results of Atn2 and Arcsin are converted to degrees with the same π value that cetov
        ' uses to convert to radians.
        p = p * 180 / 3.1415926535897
        r = r * 180 / 3.1415926535897
        h = h * 180 / 3.1415926535897

        eul.X = h
        eul.Y = p
        eul.Z = r

    End Sub
    ''' <summary>
    ''' Multiplies the Transformation of every BlockReference whose name appears in ParentList. It
    ''' walks the list in order and places each new factor on the left, so for {A, B} the result is
    ''' T(B) × T(A). GetMatrixFromAxis and GetMatrixFromName append on the right instead. A name
    ''' referenced twice contributes twice; names not found contribute nothing.
    ''' </summary>
    Public Shared Function GetParentsMatrix(ByVal Blocks As Eyeshot.BlockKeyedCollection, ByVal ParentList As List(Of String)) As Geometry.Transformation
        Dim mat As New Geometry.Transformation(1)
        For Each stParent As String In ParentList
            'Robot name or Positioner name
            'Robot       -->1_0_10_7_0_8_9
            'Positioner  -->2_1_0_10_3
            For Each oBlock As Eyeshot.Block In Blocks
                For Each e As Eyeshot.Entities.Entity In oBlock.Entities
                    If TypeOf e Is Eyeshot.Entities.BlockReference Then
                        Dim BlockRef As Eyeshot.Entities.BlockReference = e
                        If BlockRef.BlockName = stParent Then
                            '##### Exist the parent parameter -----------------------------------
                            mat = BlockRef.Transformation * mat
                        End If
                    End If
                Next
            Next
        Next

        Return mat.Clone

    End Function
#End Region
    ''' <summary>
    ''' Writes one comma-separated line per Joint found in any block, in Shift_JIS, to
    ''' TMP\model1.MARK under the application folder, replacing any earlier file. Returns True once
    ''' the file is closed. Returns False on any exception, in which case the lines already written
    ''' remain.
    ''' </summary>
    Public Shared Function MarkSave(ByVal Blocks As Eyeshot.BlockKeyedCollection) As Boolean
        Try
            Using writer As New StreamWriter(My.Application.Info.DirectoryPath + "\TMP\model1.MARK", False, System.Text.Encoding.GetEncoding("Shift_JIS"))
                For Each oBlock As Eyeshot.Block In Blocks
                    For Each e As Eyeshot.Entities.Entity In oBlock.Entities
                        If TypeOf e Is Eyeshot.Entities.Joint Then
                            Dim joint As Eyeshot.Entities.Joint = e
                            Dim txtParent As String = ""
                            Dim listParent As New List(Of String)
                            listParent = GetParent(Blocks, joint)
                            If listParent Is Nothing Then
                                Continue For
                            End If
                            If listParent.Count = 0 Then
                                Continue For
                            End If
                            ' GetParent gives the chain outermost first, so reversing puts the
                            ' block that directly holds the joint at index 0. A joint held
                            ' directly by RootBlock gets the parent text 0_0_0_0_0; any other
                            ' joint gets its holding block's name.
                            listParent.Reverse()
                            If listParent(0) = "RootBlock" Then
                                txtParent = "0_0_0_0_0"
                            Else
                                'Robot
                                txtParent = listParent(0)
                            End If
                            ' The array is sized to the number of enMark members, so enMark needs
                            ' at least eleven members for indexes 0–10. Field 0 is V followed by
                            ' the major, minor and revision numbers of the application version,
                            ' e.g. V1.2.5; the build number is left out.
                            Dim data(System.Enum.GetValues(GetType(enMark)).Length - 1) As String
                            data(0) = "V" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision
                            data(1) = txtParent
                            ' Coordinates become text by implicit conversion, which follows the
                            ' current culture's number format. Field 8 is field 1 of the joint's
                            ' comma-separated EntityData; the other fields are written as 0.
                            data(2) = joint.Position.X
                            data(3) = joint.Position.Y
                            data(4) = joint.Position.Z
                            data(5) = "0"
                            data(6) = "0"
                            data(7) = "0"
                            data(8) = CType(joint, Eyeshot.Entities.Entity).EntityData.ToString.Split(",")(1)
                            data(9) = "0"
                            data(10) = "0"
                            Dim str As String = String.Join(",", data)
                            writer.WriteLine(str)
                        End If
                    Next
                Next
            End Using
            Return True

        Catch e As Exception
            Console.WriteLine(e.Message)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Copies a folder tree recursively, reporting through the return variable, which stays False
    ''' until the very end. A missing destination is created and given the source folder's
    ''' attributes; an existing one keeps its own. Same-named files are overwritten. Any exception
    ''' yields False, and copying stops at the first failing subfolder, leaving what was already
    ''' copied in place.
    ''' </summary>
    Public Shared Function CopyFolder(ByVal astrSrcFolderName As String, ByVal astrDesFolderName As String) As Boolean
        CopyFolder = False
        Try
            'コピー先のフォルダをチェックする
            If System.IO.Directory.Exists(astrDesFolderName) = False Then
                'なければ作成する
                System.IO.Directory.CreateDirectory(astrDesFolderName)
                System.IO.File.SetAttributes(astrDesFolderName, _
                                             System.IO.File.GetAttributes(astrSrcFolderName))
            End If

            'コピー先のフォルダ名の末尾が\でない場合、付加する
            If astrDesFolderName(astrDesFolderName.Length - 1) <> System.IO.Path.DirectorySeparatorChar Then
                ' The trailing separator lets file and subfolder names be joined by plain
                ' concatenation: dst becomes dst\ and a.txt lands at dst\a.txt.
                astrDesFolderName += System.IO.Path.DirectorySeparatorChar
            End If

            '☆ フォルダ内のすべてのファイルをコピーする
            Dim astrFileArray() As String
            'コピー元のフォルダ内のファイル名を取得する
            astrFileArray = System.IO.Directory.GetFiles(astrSrcFolderName)
            Dim strFile As String
            For Each strFile In astrFileArray
                'コピー先に同名ファイルが存在する場合、警告が発生するので、上書きコピーとする
                System.IO.File.Copy(strFile, _
                                    astrDesFolderName & System.IO.Path.GetFileName(strFile), True)
            Next

            Dim astrDirArray() As String
            'コピー元のフォルダ内のサブフォルダ名を取得する
            astrDirArray = System.IO.Directory.GetDirectories(astrSrcFolderName)

            Dim strDir As String
            For Each strDir In astrDirArray
                'コピーする
                If CopyFolder(strDir, astrDesFolderName & System.IO.Path.GetFileName(strDir)) = False Then
                    CopyFolder = False
                    Exit Function
                End If
            Next

            CopyFolder = True
        Catch ex As System.Exception

        End Try
    End Function
    ''' <summary>
    ''' Finds references whose underscore-separated name has field 0 = RbWk and field 3 = Axis, plus
    ''' field 1 = RbWkNo when RbWk is 0. It takes the parent chain of the last such match,
    ''' optionally with the match itself appended. Every BlockReference scanned needs at least four
    ''' name fields, since field 3 is read for each one.
    ''' </summary>
    Private Shared Function GetMatrixFromAxis(ByVal Blocks As Eyeshot.BlockKeyedCollection, ByVal Axis As Integer, ByVal RbWk As Integer, ByVal RbWkNo As Integer, ByVal includeMe As Boolean) As Geometry.Transformation
        Dim listParent As New List(Of String)
        For Each oBlock As Eyeshot.Block In Blocks
            For Each e As Eyeshot.Entities.Entity In oBlock.Entities
                If TypeOf e Is Eyeshot.Entities.BlockReference Then
                    Dim BlockRef As Eyeshot.Entities.BlockReference = e
                    Dim parts As String() = BlockRef.BlockName.Split("_")
                    ' Strings are compared with integers, so the fields are converted to numbers.
                    ' Each match replaces listParent. With includeMe, the name is appended even
                    ' when RbWk is neither 0 nor 1.
                    If parts(0) = RbWk And parts(3) = Axis Then
                        If RbWk = 0 Then
                            If parts(1) = RbWkNo Then
                                listParent = GetParent(Blocks, BlockRef)
                            End If
                        ElseIf RbWk = 1 Then
                            'positioner
                            listParent = GetParent(Blocks, BlockRef)
                        End If

                        If includeMe = True Then
                            listParent.Add(BlockRef.BlockName)
                        End If
                    End If
                End If
            Next
        Next
        ' Factors are appended on the right in list order, so a chain {A, B} gives T(A) × T(B),
        ' the reverse of GetParentsMatrix's order. An empty list leaves the identity.
        Dim mat As New Geometry.Transformation(1)
        For Each stParent As String In listParent
            'Robot name or Positioner name
            'Robot       -->1_0_10_7_0_8_9
            'Positioner  -->2_1_0_10_3
            For Each oBlock As Eyeshot.Block In Blocks
                For Each e As Eyeshot.Entities.Entity In oBlock.Entities
                    If TypeOf e Is Eyeshot.Entities.BlockReference Then
                        Dim BlockRef As Eyeshot.Entities.BlockReference = e
                        If BlockRef.BlockName = stParent Then
                            '##### Exist the parent parameter -----------------------------------
                            mat *= BlockRef.Transformation
                        End If
                    End If
                Next
            Next
        Next

        Return mat.Clone

    End Function
    ''' <summary>
    ''' Same as GetMatrixFromAxis, but matches a reference by its exact name (case-insensitive under
    ''' Option Compare Text). With includeMe, that reference's own Transformation is multiplied in
    ''' last, which is the product posPFtoWF and eulPFtoWF apply.
    ''' </summary>
    Private Shared Function GetMatrixFromName(ByVal Blocks As Eyeshot.BlockKeyedCollection, ByVal BlockReferenceName As String, ByVal includeMe As Boolean) As Geometry.Transformation
        Dim listParent As New List(Of String)
        For Each oBlock As Eyeshot.Block In Blocks
            For Each e As Eyeshot.Entities.Entity In oBlock.Entities
                If TypeOf e Is Eyeshot.Entities.BlockReference Then
                    Dim BlockRef As Eyeshot.Entities.BlockReference = e
                    If BlockRef.BlockName = BlockReferenceName Then
                        listParent = GetParent(Blocks, BlockRef)

                        If includeMe = True Then
                            listParent.Add(BlockRef.BlockName)
                        End If
                    End If
                End If
            Next
        Next
        Dim mat As New Geometry.Transformation(1)
        'Robot name or Positioner name
        'Robot       -->1_0_10_7_0_8_9
        'Positioner  -->2_1_0_10_3
        For Each stParent As String In listParent
            For Each oBlock As Eyeshot.Block In Blocks
                For Each e As Eyeshot.Entities.Entity In oBlock.Entities
                    If TypeOf e Is Eyeshot.Entities.BlockReference Then
                        Dim BlockRef As Eyeshot.Entities.BlockReference = e
                        If BlockRef.BlockName = stParent Then
                            '##### Exist the parent parameter -----------------------------------
                            mat *= BlockRef.Transformation
                        End If
                    End If
                Next
            Next
        Next
        Return mat.Clone
    End Function
    ''' <summary>
    ''' Returns the name of the first reference, in collection order, that passes the same field
    ''' tests as GetMatrixFromAxis. Returns Nothing when none does, or when RbWk is neither 0 nor 1.
    ''' </summary>
    Public Shared Function GetNameFromAxis(ByVal Blocks As Eyeshot.BlockKeyedCollection, ByVal Axis As Integer, ByVal RbWk As Integer, ByVal RbWkNo As Integer) As String
        'Axis表記のBlockReference.nameを文字列で返す　例．　1_0_11_7
        For Each oBlock As Eyeshot.Block In Blocks
            For Each e As Eyeshot.Entities.Entity In oBlock.Entities
                If TypeOf e Is Eyeshot.Entities.BlockReference Then
                    Dim BlockRef As Eyeshot.Entities.BlockReference = e
                    Dim parts As String() = BlockRef.BlockName.Split("_")
                    If parts(0) = RbWk And parts(3) = Axis Then
                        If RbWk = 0 Then
                            'robot
                            If parts(1) = RbWkNo Then
                                Return BlockRef.BlockName
                            End If
                        ElseIf RbWk = 1 Then
                            'positioner
                            Return BlockRef.BlockName
                        End If

                    End If
                End If
            Next
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the name of the first BlockReference whose EntityData field 3 equals 10, or Nothing.
    ''' Each reference checked before the match must carry EntityData with at least four
    ''' comma-separated fields.
    ''' </summary>
    Public Shared Function searchLinkKotei(ByVal Blocks As Eyeshot.BlockKeyedCollection) As String
        For Each oBlock As Eyeshot.Block In Blocks
            For Each e As Eyeshot.Entities.Entity In oBlock.Entities
                If TypeOf e Is Eyeshot.Entities.BlockReference Then
                    Dim BlockRef As Eyeshot.Entities.BlockReference = e
                    Dim blkData() As String = CType(BlockRef, Eyeshot.Entities.Entity).EntityData.ToString.Split(",")
                    If blkData(3) = 10 Then
                        Return BlockRef.BlockName
                    End If
                End If
            Next
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Maps a point given relative to robot RNo into the world frame. The parent chain of that
    ''' robot's axis-1 reference (RbWk 0, the reference itself excluded) is combined as offsetMatrix
    ''' × chain and applied to a clone of p_RF.
    ''' </summary>
    Public Shared Function posRFtoWF(ByVal Blocks As devDept.Eyeshot.BlockKeyedCollection, ByVal RNo As Integer, ByVal p_RF As devDept.Geometry.Point3D, ByVal offsetMatrix As devDept.Geometry.Transformation) As devDept.Geometry.Point3D
        Dim Matrix As New Geometry.Transformation(1)
        Matrix = GetMatrixFromAxis(Blocks, 1, 0, RNo, False)
        Matrix = offsetMatrix * Matrix
        Dim p_WF As New Geometry.Point3D
        p_WF = p_RF.Clone
        p_WF.TransformBy(Matrix)
        Return p_WF
    End Function
    ''' <summary>
    ''' Inverts exactly the product posRFtoWF applies, so a point sent through one and then the
    ''' other returns to its start, up to rounding.
    ''' </summary>
    Public Shared Function posWFtoRF(ByVal Blocks As devDept.Eyeshot.BlockKeyedCollection, ByVal RNo As Integer, ByVal p_WF As devDept.Geometry.Point3D, ByVal offsetMatrix As devDept.Geometry.Transformation) As devDept.Geometry.Point3D
        Dim Matrix As New Geometry.Transformation(1)
        Matrix = GetMatrixFromAxis(Blocks, 1, 0, RNo, False)
        Matrix = offsetMatrix * Matrix
        Matrix.Invert()
        Dim p_RF As New Geometry.Point3D
        p_RF = p_WF.Clone
        p_RF.TransformBy(Matrix)
        Return p_RF
    End Function
    ''' <summary>
    ''' Unlike the robot converters, the reference named AxisName contributes its own Transformation
    ''' (includeMe True), and no offset matrix is applied.
    ''' </summary>
    Public Shared Function posPFtoWF(ByVal Blocks As devDept.Eyeshot.BlockKeyedCollection, ByVal AxisName As String, ByVal p_PF As devDept.Geometry.Point3D) As devDept.Geometry.Point3D
        Dim Matrix As New Geometry.Transformation(1)
        Matrix = GetMatrixFromName(Blocks, AxisName, True)
        Dim p_WF As New Geometry.Point3D
        p_WF = p_PF.Clone
        p_WF.TransformBy(Matrix)
        Return p_WF
    End Function
    ''' <summary>
    ''' Inverts the same product posPFtoWF applies, taking a world point back into the frame of
    ''' AxisName.
    ''' </summary>
    Public Shared Function posWFtoPF(ByVal Blocks As devDept.Eyeshot.BlockKeyedCollection, ByVal AxisName As String, ByVal p_WF As devDept.Geometry.Point3D) As devDept.Geometry.Point3D
        Dim Matrix As New Geometry.Transformation(1)
        Matrix = GetMatrixFromName(Blocks, AxisName, True)
        Matrix.Invert()
        Dim p_PF As New Geometry.Point3D
        p_PF = p_WF.Clone
        p_PF.TransformBy(Matrix)
        Return p_PF
    End Function
    ''' <summary>
    ''' Orientation counterpart of posRFtoWF: cetov turns the angles into three vectors, each vector
    ''' is transformed by offsetMatrix × chain, and cvtoe reads world angles back. The clone only
    ''' supplies an object for cvtoe to fill. Because cetov and cvtoe work in Single, a round trip
    ''' through eulWFtoRF agrees only to about seven digits.
    ''' </summary>
    Public Shared Function eulRFtoWF(ByVal Blocks As Eyeshot.BlockKeyedCollection, ByVal RNo As Integer, ByVal eul_RF As Geometry.Point3D, ByVal offsetMatrix As devDept.Geometry.Transformation) As Geometry.Point3D
        Dim Matrix As New Geometry.Transformation(1)
        Matrix = GetMatrixFromAxis(Blocks, 1, 0, RNo, False)
        Matrix = offsetMatrix * Matrix
        Dim eul_WF As New Geometry.Point3D
        eul_WF = eul_RF.Clone

        Dim Z0 As New Geometry.Vector3D
        Dim Z1 As New Geometry.Vector3D
        Dim Z2 As New Geometry.Vector3D

        Call UserUtility.cetov(eul_RF, Z0, Z1, Z2)
        Z0.TransformBy(Matrix)
        Z1.TransformBy(Matrix)
        Z2.TransformBy(Matrix)
        Call UserUtility.cvtoe(Z0, Z1, Z2, eul_WF)
        Return eul_WF
    End Function
    ''' <summary>
    ''' Applies the inverted product to the same three vectors, so it reverses eulRFtoWF.
    ''' </summary>
    Public Shared Function eulWFtoRF(ByVal Blocks As Eyeshot.BlockKeyedCollection, ByVal RNo As Integer, ByVal eul_WF As Geometry.Point3D, ByVal offsetMatrix As devDept.Geometry.Transformation) As Geometry.Point3D
        Dim Matrix As New Geometry.Transformation(1)
        Matrix = GetMatrixFromAxis(Blocks, 1, 0, RNo, False)
        Matrix = offsetMatrix * Matrix
        Matrix.Invert()
        Dim eul_RF As New Geometry.Point3D
        eul_RF = eul_WF.Clone

        Dim Z0 As New Geometry.Vector3D
        Dim Z1 As New Geometry.Vector3D
        Dim Z2 As New Geometry.Vector3D

        Call UserUtility.cetov(eul_WF, Z0, Z1, Z2)
        Z0.TransformBy(Matrix)
        Z1.TransformBy(Matrix)
        Z2.TransformBy(Matrix)
        Call UserUtility.cvtoe(Z0, Z1, Z2, eul_RF)
        Return eul_RF
    End Function
    ''' <summary>
    ''' Same steps, using the AxisName chain with the named reference included. cetov reads the
    ''' clone, which still holds the input angles at that point.
    ''' </summary>
    Public Shared Function eulPFtoWF(ByVal Blocks As Eyeshot.BlockKeyedCollection, ByVal AxisName As String, ByVal eul_PF As Geometry.Point3D) As Geometry.Point3D
        Dim Matrix As New Geometry.Transformation(1)
        Matrix = GetMatrixFromName(Blocks, AxisName, True)
        Dim eul_WF As New Geometry.Point3D
        eul_WF = eul_PF.Clone

        Dim Z0 As New Geometry.Vector3D
        Dim Z1 As New Geometry.Vector3D
        Dim Z2 As New Geometry.Vector3D

        Call UserUtility.cetov(eul_WF, Z0, Z1, Z2)
        Z0.TransformBy(Matrix)
        Z1.TransformBy(Matrix)
        Z2.TransformBy(Matrix)
        Call UserUtility.cvtoe(Z0, Z1, Z2, eul_WF)
        Return eul_WF
    End Function
    ''' <summary>
    ''' Reverses eulPFtoWF by transforming the three vectors with the inverted AxisName product.
    ''' </summary>
    Public Shared Function eulWFtoPF(ByVal Blocks As Eyeshot.BlockKeyedCollection, ByVal AxisName As String, ByVal eul_WF As Geometry.Point3D) As Geometry.Point3D
        Dim Matrix As New Geometry.Transformation(1)
        Matrix = GetMatrixFromName(Blocks, AxisName, True)
        Matrix.Invert()
        Dim eul_PF As New Geometry.Point3D
        eul_PF = eul_WF.Clone

        Dim Z0 As New Geometry.Vector3D
        Dim Z1 As New Geometry.Vector3D
        Dim Z2 As New Geometry.Vector3D

        Call UserUtility.cetov(eul_PF, Z0, Z1, Z2)
        Z0.TransformBy(Matrix)
        Z1.TransformBy(Matrix)
        Z2.TransformBy(Matrix)
        Call UserUtility.cvtoe(Z0, Z1, Z2, eul_PF)
        Return eul_PF
    End Function

    ''' <summary>
    ''' Sets the camera to a fixed oblique view, using a quaternion built from -55, 30 and -35
    ''' degrees, then zooms so the whole model fits. A Nothing viewport is ignored.
    ''' </summary>
    Public Shared Sub iniCamPosition(ByVal v As Eyeshot.IViewport)
        If v Is Nothing Then Exit Sub
        Dim q1 As New Geometry.Quaternion(Geometry.Utility.DegToRad(-55), Geometry.Utility.DegToRad(30), Geometry.Utility.DegToRad(-35))
        v.Camera.Rotation = q1
        v.ZoomFit()
    End Sub

    ''' <summary>
    ''' ディレクトリ内のすべてのファイルとフォルダの属性を「標準」に設定する
    ''' </summary>
    ''' <param name="folderPath">属性を変更するディレクトリのパス</param>
    ''' <param name="includeSubItems">サブディレクトリ内のアイテムも含めるかどうか</param>
    Public Shared Sub SetDirectoryAttributesNormal(folderPath As String, includeSubItems As Boolean)
        ' Blank or missing paths return without error.
        If String.IsNullOrWhiteSpace(folderPath) Then
            Return
        End If

        If Not Directory.Exists(folderPath) Then
            Return
        End If

        ' Resets every nested file first, then every nested directory, to Normal one at a time. A
        ' failure on one item is swallowed and the rest continue. Without includeSubItems only the
        ' folder itself is changed.
        If includeSubItems Then
            For Each filePath As String In Directory.EnumerateFiles(folderPath, "*", SearchOption.AllDirectories)
                Try
                    File.SetAttributes(filePath, FileAttributes.Normal)
                Catch
                End Try
            Next
            For Each dirPath As String In Directory.EnumerateDirectories(folderPath, "*", SearchOption.AllDirectories)
                Try
                    File.SetAttributes(dirPath, FileAttributes.Normal)
                Catch
                End Try
            Next
        End If
        Try
            ' The root folder is reset last, in both modes.
            File.SetAttributes(folderPath, FileAttributes.Normal)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' 環境確認をする関数（Win10のビルド番号20H2以降は同時に複数プロセスでtimeBeginPeriodは使わない方のプログラムの為）
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function CanTimeBeginPeriodEachProcess() As Boolean
        ' Reads the Version text of the Win32_OperatingSystem WMI object; for example, 10.0.19045
        ' gives major 10 and build 19045, so True. Both branches return True, so the result is
        ' True exactly when major is 10 and build is at least 19041. Any other major gives False.
        ' The first result with three or more version parts decides, and a query or parse failure
        ' gives False.
        Try
            Using searcher As New System.Management.ManagementObjectSearcher("SELECT * FROM Win32_OperatingSystem")
            Using results As System.Management.ManagementObjectCollection = searcher.[Get]()
            For Each os As System.Management.ManagementObject In results
                Dim osVersion As String = os("Version").ToString()
                Dim versionParts As String() = osVersion.Split("."c)
                If versionParts.Length >= 3 Then
                    Dim majorVersion As Integer = Integer.Parse(versionParts(0))
                    Dim buildNumber As Integer = Integer.Parse(versionParts(2))
                    If majorVersion = 10 AndAlso buildNumber >= 22000 Then
                        ' Win11
                        Return True
                    ElseIf majorVersion = 10 AndAlso buildNumber >= 19041 Then
                        ' Win10 ビルド19041 以降なら True を返す
                        Return True
                    Else
                        Return False
                    End If
                End If
            Next
            End Using
            End Using
        Catch ex As Exception
            Return False
        End Try
        Return False
    End Function

    ''' <summary>
    ''' フォルダをクリーンアップする
    ''' </summary>
    Public Shared Sub CleanupFolder(folder As String, create As Boolean)
        ' Removes the folder tree if present, logging rather than rethrowing a failed delete.
        ' Creation runs outside the Try, so with create True a failure to create propagates to the
        ' caller. An absent folder is simply created.
        Try
            ' Delete folder
            If IO.Directory.Exists(folder) Then
                IO.Directory.Delete(folder, True)
            End If
        Catch e As Exception
            Console.WriteLine("{0} L{1} {2} {3}", MethodBase.GetCurrentMethod().Name, GetLineNumber(1190), folder, e.Message)
        End Try

        If create Then
            ' Create folder
            IO.Directory.CreateDirectory(folder)
        End If
    End Sub

    ''' <summary>
    ''' フォルダが空の場合に削除する
    ''' </summary>
    ''' <param name="func">呼び出し元メソッド名</param>
    ''' <returns>True=処理完了,False=削除失敗</returns>
    Public Shared Function RemoveFolderIfEmpty(folder As String, func As String) As Boolean
        ' Returns True both when it deletes the folder and when there is nothing to do: empty
        ' path, no folder, or any file anywhere below. False means an exception, logged together
        ' with the caller name func.
        Try
            If String.IsNullOrEmpty(folder) Then Return True
            If Not IO.Directory.Exists(folder) Then Return True

            Dim files As String() = IO.Directory.GetFiles(folder, "*", SearchOption.AllDirectories)
            If files.Length > 0 Then Return True   ' ファイルが残っていれば削除しない

            ' フォルダが空の場合: サブフォルダの読み取り専用属性を解除してから削除
            Dim subDirs As String() = IO.Directory.GetDirectories(folder, "*", SearchOption.AllDirectories)
            ' Sorting and then reversing puts each subfolder before its parent: of ...\a and
            ' ...\a\b, ...\a\b is visited first.
            Array.Sort(subDirs)
            Array.Reverse(subDirs)  ' 深い階層から順に処理
            For Each subDir As String In subDirs
                ClearReadOnlyAttribute(subDir)
            Next
            ClearReadOnlyAttribute(folder)

            ' Read-only flags are cleared beforehand so the recursive delete does not fail on
            ' them; by now the tree holds folders only.
            IO.Directory.Delete(folder, True)
            Return True
        Catch ex As Exception
            Console.WriteLine("{0}({1}) L{2} {3}", MethodBase.GetCurrentMethod().Name, func, GetLineNumber(1258), ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' ファイルまたはフォルダの読み取り専用属性を解除する
    ''' </summary>
    ''' <param name="path">対象のファイルまたはフォルダのパス</param>
    Public Shared Sub ClearReadOnlyAttribute(path As String)
        ' A path that exists as neither file nor folder is ignored. Only the ReadOnly bit is
        ' removed and other attributes are kept: ReadOnly | Hidden becomes Hidden.
        If IO.File.Exists(path) OrElse IO.Directory.Exists(path) Then
            Dim attr As IO.FileAttributes = IO.File.GetAttributes(path)
            If (attr And IO.FileAttributes.ReadOnly) = IO.FileAttributes.ReadOnly Then 'もし読み取り専用属性が有効な場合
                IO.File.SetAttributes(path, attr And (Not IO.FileAttributes.ReadOnly)) '読み取り専用属性をはずす
            End If
        End If
    End Sub

    ''' <summary>
    ''' ファイルのコピー
    ''' </summary>
    Public Shared Function CopyFile(srcFile As String, dstFile As String) As Boolean
        ' Creates the destination folder when needed and overwrites an existing dstFile. Any error
        ' is logged and reported as False.
        Try
            Dim folder As String = IO.Path.GetDirectoryName(dstFile)
            If Not IO.Directory.Exists(folder) Then
                IO.Directory.CreateDirectory(folder)
            End If
            IO.File.Copy(srcFile, dstFile, True)
        Catch e As Exception
            Console.WriteLine("{0} L{1} {2}", MethodBase.GetCurrentMethod().Name, GetLineNumber(1306), e.Message)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' ファイルの削除
    ''' </summary>
    Public Shared Function RemoveFile(file As String) As Boolean
        Try
            ' After the delete, the file's own folder is removed when nothing remains in it, and
            ' that result is returned. Parent folders are not checked.
            IO.File.Delete(file)
            Dim folder As String = IO.Path.GetDirectoryName(file)
            Return RemoveFolderIfEmpty(folder, MethodBase.GetCurrentMethod().Name)
        Catch e As Exception
            Console.WriteLine("{0} L{1} {2}", MethodBase.GetCurrentMethod().Name, GetLineNumber(1331), e.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' サブフォルダの削除（フォルダ自体は残す）
    ''' </summary>
    Public Shared Function RemoveSubFolders(folder As String) As Boolean
        Try
            ' Lists only direct subfolders and deletes each with its contents; files directly
            ' inside folder stay. The first failure stops the loop and returns False, leaving
            ' earlier deletions done.
            Dim ary As String() = IO.Directory.GetDirectories(folder, "*", SearchOption.TopDirectoryOnly)
            For Each subFolder As String In ary
                IO.Directory.Delete(subFolder, True)
            Next
        Catch e As Exception
            Console.WriteLine("{0} L{1} {2}", MethodBase.GetCurrentMethod().Name, GetLineNumber(1353), e.Message)
            Return False
        End Try
        Return True
    End Function

End Class
