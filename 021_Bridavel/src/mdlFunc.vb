Option Strict Off
Option Explicit On

''' <summary>
''' 共通関数(待ち、行番号、文字列リソース、角度)
''' </summary>
Public Module mdlFunc

    ''' <summary>STX(テキスト中の空白の代わり)</summary>
    Public Const vbStx As Char = ChrW(2)

    ''' <summary>指定ミリ秒待つ</summary>
    Public Sub Sleep(ByVal ms As Integer)
        ' Blocks the calling thread for the full time, so a form on that thread neither repaints
        ' nor responds while it waits.
        System.Threading.Thread.Sleep(ms)
    End Sub

    ''' <summary>呼出し元の行番号(デバッグ情報が無い時は指定の行番号)</summary>
    Public Function GetLineNumber(Optional ByVal DefaultLine As Integer = 0) As Integer
        ' Frame 1 is whoever called GetLineNumber, and True asks for file information; without
        ' debug symbols the line number comes back as 0, so GetLineNumber(120) then returns 120.
        Dim Line As Integer = New StackFrame(1, True).GetFileLineNumber()
        Return If(Line > 0, Line, DefaultLine)
    End Function

    ''' <summary>番号の文字列リソース("str" &amp; 番号)</summary>
    Public Function GetStr(ByVal No As Integer) As String
        ' The key is "str" joined with the number, so No = 5 looks up "str5"; a missing key gives
        ' Nothing.
        Return My.Resources.ResourceManager.GetString("str" & No.ToString())
    End Function

    ''' <summary>VB6 互換の atan2(ラジアン)</summary>
    Public Function Atn2(ByVal y As Double, ByVal x As Double) As Double
        ' Takes y before x, as Math.Atan2 does, and returns an angle from -π to π.
        Return Math.Atan2(y, x)
    End Function

    ''' <summary>逆正弦(ラジアン)</summary>
    Public Function Arcsin(ByVal x As Double) As Double
        ' Clamping to -1..1 means a rounding excess such as 1.0000001 gives π/2 instead of NaN.
        Return Math.Asin(Math.Max(-1.0, Math.Min(1.0, x)))
    End Function

End Module

''' <summary>
''' 制御文字(Microsoft.VisualBasic.ControlChars と同じ値に STX を加えたもの)
''' </summary>
Public NotInheritable Class ControlChars
    Public Const Back As Char = ChrW(8)
    Public Const Cr As Char = ChrW(13)
    Public Const CrLf As String = vbCrLf
    Public Const FormFeed As Char = ChrW(12)
    Public Const Lf As Char = ChrW(10)
    Public Const NewLine As String = vbCrLf
    Public Const NullChar As Char = ChrW(0)
    Public Const Quote As Char = ChrW(34)
    Public Const Tab As Char = ChrW(9)
    Public Const VerticalTab As Char = ChrW(11)
    Public Const Stx As Char = ChrW(2)
End Class
