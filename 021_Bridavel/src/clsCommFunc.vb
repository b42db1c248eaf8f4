''' <summary>
''' Definition of common function
''' </summary>
''' <remarks></remarks>
Public Class clsCommFunc
    ''' <summary>
    ''' Get Label str [abc]
    ''' </summary>
    ''' <param name="label"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetLabelStr(ByVal label As String) As String

        Dim retstr As String = ""
        Dim inlenst As Integer

        ' Takes the text between the first "[" and the next "]" after it: "temp[abc]x" gives
        ' inlenst 4, inlengd 8, len 3 and "abc"; "[]" gives an empty string.
        inlenst = label.IndexOf("[")
        If inlenst < 0 Then
            ' When a bracket is missing the result is the string "False", because converting the
            ' Boolean False to String gives that text.
            Return CType(False, String)
        End If

        Dim inlengd As Integer

        inlengd = label.IndexOf("]", inlenst + 1)
        If inlengd < 0 Then
            Return CType(False, String)
        End If

        If inlengd <= inlenst Then
            Return retstr
        End If

        Dim len As Integer

        len = inlengd - inlenst - 1

        retstr = label.Substring(inlenst + 1, len)

        Return retstr


    End Function

    ''' <summary>
    ''' Get Label Data str
    ''' </summary>
    ''' <param name="label"></param>
    ''' <param name="no"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function GetLabelData(ByVal label As String, ByVal key As String, ByRef no As Integer, ByRef info As String) As Boolean
        Dim indexst As Integer
        Dim indexgd As Integer

        ' The number sits between the first two occurrences of key and everything after the second
        ' goes to info: with key "#", "#12#Pump" gives indexst 0, indexgd 3, no 12 and info
        ' "Pump".
        indexst = label.IndexOf(key)
        If indexst < 0 Then
            Return False
        End If

        indexgd = label.IndexOf(key, indexst + 1)
        If indexgd < 0 Then
            Return False
        End If

        ' Keys fewer than two positions apart, as in "##", leave no room for a number.
        If indexgd - indexst < 2 Then
            Return False
        End If

        Dim nostr As String

        nostr = label.Substring(indexst + 1, indexgd - indexst - 1)

        If String.IsNullOrEmpty(nostr) Then
            Return False
        End If

        ' TryParse sets no to 0 when it fails; info is written only on the paths that return True.
        If Int32.TryParse(nostr, no) = False Then
            Return False
        End If


        If indexgd = label.Length - 1 Then
            info = ""
        Else
            info = label.Substring(indexgd + 1)
        End If

        Return True


    End Function

    ''' <summary>
    ''' Get str
    ''' </summary>
    ''' <param name="str">対象値</param>
    ''' <param name="size">ケタ数</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SetStrDig(ByVal str As String, ByVal size As Integer) As String
        ' Fits str to exactly size characters: longer text is cut, shorter text is padded on the
        ' right with spaces, e.g. "ab" with size 5 gives "ab   ".
        If str.Length > size Then
            Return str.Substring(0, size)
        End If
        Dim sb As New System.Text.StringBuilder(str)
        Dim tsize As Integer
        tsize = size - str.Length
        sb.Insert(str.Length, " ", tsize)
        Return sb.ToString

    End Function
    ''' <summary>
    ''' 対象の文字列をDouble型に変換し、指定されたケタに変換する
    ''' </summary>
    ''' <param name="str">対象の文字列</param>
    ''' <param name="size">全体のケタ数、但し、小数は"."を含める</param>
    ''' <param name="decp">小数の部分のケタ数</param>
    ''' <returns>変換された文字列値</returns>
    ''' <remarks></remarks>
    Public Shared Function SetDecDig(ByVal str As String, ByVal size As Integer, ByVal decp As Integer) As String
        Dim digform As String = ""
        Dim dtmp As Double

        ' With size 10 and decp 3 this builds "{0 , 10:F3} ", which right-aligns the value in 10
        ' characters with 3 decimals and adds a trailing space.
        digform = String.Format("{0}0 , {1}:F{2}{3} ", "{", size, decp, "}")
        '"{0,10:F3}"

        If str.IndexOf("(") >= 0 Then
            str = str.Replace("(", "")
            str = str.Replace(")", "")
            digform = String.Format("({0}0 , {1}:F{2}{3})", "{", size - 1, decp, "}")
        End If

        ' Empty input, including "()" after the brackets are stripped, formats as zero.
        If String.IsNullOrEmpty(str) Then
            str = "0"
        End If

        ' CDbl follows the current culture's number format and throws on text it cannot convert.
        dtmp = CDbl(str)

        Return String.Format(digform, dtmp)
    End Function

    ''' <summary>
    ''' 対象の文字列をDouble型に変換し、指定されたケタに変換する
    ''' </summary>
    ''' <param name="str">対象の文字列</param>
    ''' <param name="size">全体のケタ数、但し、小数は"."を含める</param>
    ''' <param name="decp">小数の部分のケタ数</param>
    ''' <returns>変換された文字列値</returns>
    ''' <remarks></remarks>
    Public Shared Function SetDecDig2(ByVal str As String, ByVal size As Integer, ByVal decp As Integer) As String
        Dim digform As String = ""
        Dim dtmp As Double

        ' Same layout as SetDecDig but with no trailing space and no bracket handling, so the
        ' result is size characters wide when the value fits.
        digform = String.Format("{0}0 , {1}:F{2}{3}", "{", size, decp, "}")
        '"{0,10:F3}"


        If String.IsNullOrEmpty(str) Then
            str = "0"
        End If

        dtmp = CDbl(str)

        Return String.Format(digform, dtmp)
    End Function

    ''' <summary>
    ''' 英数字チェック
    ''' </summary>
    ''' <param name="value">チェック対象値</param>
    ''' <returns>true:可 / false:不可</returns>
    ''' <remarks></remarks>
    Public Shared Function ChkAlphaNum(ByVal value As String) As Boolean

        ' Accepts only ASCII letters and digits and needs at least one character, so an empty
        ' string fails.
        If System.Text.RegularExpressions.Regex.IsMatch(value, "^[a-zA-Z0-9]+$") = False Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' 文字長チェック
    ''' </summary>
    ''' <param name="value">チェック対象値</param>
    ''' <param name="Length">チェック長さ</param>
    ''' <returns>true:可 / false:不可</returns>
    ''' <remarks></remarks>
    Public Shared Function ChkTextLength(ByVal value As String, ByVal Length As Integer) As Boolean


        ' Outside a ja-JP culture, any string whose Shift_JIS byte count differs from its
        ' character count, such as one holding a two-byte character, is rejected.
        If My.Application.Culture.Name <> "ja-JP" Then
            Dim sjisEnc As System.Text.Encoding =
                    System.Text.Encoding.GetEncoding("Shift_JIS")

            If sjisEnc.GetByteCount(value) <> value.Length Then
                Return False
            End If
        End If
        ' The final limit compares UserUtility.LenB of the value with Length.
        If UserUtility.LenB(value) > Length Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' "(",")"を削除する
    ''' </summary>
    ''' <param name="value">対象数字 </param>
    ''' <returns>Single型数字値</returns>
    ''' <remarks></remarks>
    Public Shared Function ChgBraketed(ByVal value As String) As Single
        Dim valueSingle As Single

        ' Plain numbers parse directly; otherwise the brackets are stripped, so "(3.5)" yields
        ' 3.5, not -3.5, and text that still fails to convert yields 0.
        If Single.TryParse(value, valueSingle) Then
            Return valueSingle
        End If

        Dim tmpPoint As String
        tmpPoint = value.Replace("(", "")
        tmpPoint = tmpPoint.Replace(")", "")

        Try
            valueSingle = CType(tmpPoint, Single)
        Catch ex As Exception
            valueSingle = 0
        End Try

        Return valueSingle
    End Function

    ''' <summary>
    ''' 指定された文字列に一致するディレクトリパスを作成する
    ''' </summary>
    ''' <param name="strDir">フォルダパス</param>
    ''' <returns>true:作成成功 / false:作成失敗</returns>
    ''' <remarks></remarks>
    Public Shared Function CreatDir(ByVal strDir As String) As Boolean


        Dim ret As Boolean = True

        ' Null or empty paths give False; an existing directory gives True; otherwise
        ' CreateDirectory also makes missing parent folders, and any exception it throws gives
        ' False.
        If String.IsNullOrEmpty(strDir) Then
            Return False
        End If
        If IO.Directory.Exists(strDir) Then
            Return ret
        End If

        Try
            IO.Directory.CreateDirectory(strDir)
        Catch ex As Exception
            ret = False
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' ディレクトリの存在チェック
    ''' </summary>
    ''' <param name="strDir">フォルダパス</param>
    ''' <returns>true:存在 / false:無し</returns>
    ''' <remarks></remarks>
    Public Shared Function DirExist(ByVal strDir As String) As Boolean
        Dim ret As Boolean = True

        ' Directory.Exists returns False rather than throwing for null, empty or inaccessible
        ' paths.
        If IO.Directory.Exists(strDir) Then
            Return True
        End If

        Return False
    End Function
    ''' <summary>
    ''' ファイルの存在チェック
    ''' </summary>
    ''' <param name="strFile">ファイルパス</param>
    ''' <returns>true:存在 / false:無し</returns>
    ''' <remarks></remarks>
    Public Shared Function FileExist(ByVal strFile As String) As Boolean
        Dim ret As Boolean = True

        If IO.File.Exists(strFile) Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Setting format numChar
    ''' </summary>
    ''' <param name="form"> "0.00"</param>
    ''' <param name="txt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function TextForm(form As String, txt As String) As String
        Dim dvalue As Double = 0

        ' Text that is not numeric formats as 0: form "0.00" turns "abc" into "0.00" and "3.14159"
        ' into "3.14".
        If IsNumeric(txt) Then
            dvalue = Double.Parse(txt)
        End If

        Return dvalue.ToString(form)

    End Function

    Public Shared Function Str2double(strData As String) As Double

        Dim value As Double

        Try
            ' Any conversion failure yields 0 instead of an exception.
            value = CDbl(strData)
        Catch ex As Exception
            value = 0
        End Try

        Return value

    End Function

    Public Shared Function Str2Int(strData As String) As Integer

        Dim value As Integer

        Try
            ' CInt rounds halves to the even integer, so "2.5" gives 2 and "3.5" gives 4; failures
            ' give 0.
            value = CInt(strData)
        Catch ex As Exception
            value = 0
        End Try

        Return value
    End Function

    ''' <summary>
    ''' Set Color from Argb
    ''' </summary>
    ''' <param name="strCol"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function StrColor(ByVal strCol As String) As Drawing.Color
        Dim tmstr As String

        ' After "&H" is removed the hex digits are read in pairs as alpha, red, green, blue:
        ' "&HFF102030" gives 255, 16, 32, 48. Missing pairs stay 0, so "&HFF10" is alpha 255, red
        ' 16, green and blue 0.
        tmstr = strCol.Replace("&H", "")

        Dim len As Integer
        len = CInt(tmstr.Length / 2)
        Dim coldtl(3) As Integer
        Dim tmcol As String
        Dim i As Integer
        For i = 0 To coldtl.Length - 1
            coldtl(i) = 0
        Next i

        For i = 0 To len - 1
            tmcol = "&H" & tmstr.Substring(i * 2, 2)
            coldtl(i) = CInt(tmcol)
        Next i

        Return Drawing.Color.FromArgb(coldtl(0), coldtl(1), coldtl(2), coldtl(3))

    End Function

    ''' <summary>
    ''' Japanese full-width character determination
    ''' </summary>
    ''' <param name="value">文字列</param>
    ''' <returns>true:全角文字 / false:半角文字</returns>
    ''' <remarks></remarks>
    Public Shared Function IsZenkaku(value As String) As Boolean
        ' Compares the count of text elements with the Shift_JIS byte count: "abc" gives 3 and 3,
        ' so False; "aあ" gives 2 and 3, so True. Null or empty input returns False.
        If String.IsNullOrEmpty(value) Then
            Return False
        End If

        'Get Shift_JIS encoding
        Dim unicode As System.Text.Encoding =
            System.Text.Encoding.GetEncoding("shift_jis")
        '１文字'であるなら、半角は１バイト、全角は2バイトである
        If (New System.Globalization.StringInfo(value).LengthInTextElements _
            = unicode.GetByteCount(value)) Then
            'バイト数と文字列の長さが同じならば半角
            Return False
        Else
            'バイト数と文字列の長さが異なっていれば全角だと判断する
            '全角を含む文字列と判断
            Return True
        End If

    End Function

End Class
