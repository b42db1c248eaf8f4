''' <summary>
''' Shows one weld line's attributes in a form and publishes them through g_WeldLineInfo. A caller
''' sets EntityStr to a comma-separated record and then calls reflectWeldInfo, which skips the
''' leading standard fields, formats a few numeric fields and fills two text boxes line by line with
''' values and their labels. Instance hands out one shared form and creates a new one when none
''' exists or the previous one was disposed; closing the form clears g_WeldLineInfo.
''' </summary>
Public Class frmWeldLine
    Shared _instance As frmWeldLine
    Public Shared ReadOnly Property Instance() As frmWeldLine    'フォームクラスのインスタンスを取得する
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then    '2023.06.15
                _instance = New frmWeldLine()
            End If
            Return _instance
        End Get
    End Property

    Public Sub New()
        ' この呼び出しはデザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
    End Sub

    ''' <summary>
    ''' Comma-separated record that must be set before reflectWeldInfo is called.
    ''' </summary>
    Public Property EntityStr() As String

    Private Sub frmWeldLine_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    '溶接線データを読み込みし「WeldLineInfo」 に格納する
    Public Sub reflectWeldInfo()

        ' The first COUNT fields, one per enEnty member, are skipped and the 32 weld fields follow
        ' them, so the record needs at least COUNT + 32 fields or the indexing below throws.
        Dim weldInfo() As String = Split(EntityStr, ",")
        Dim COUNT As Integer = [Enum].GetValues(GetType(enEnty)).Length '標準変数分をカウント
        Dim INFOARRY() As String = {"溶接番号", "溶接記号", "脚長1", "脚長2", "溶接注記", "断続溶接長さ", "断続溶接個数", "断続溶接ピッチ", _
                                   "溶接線長", "溶接断面積", "溶接重量", "開先深さ", "ルート間隔", "ルート厚さ", "ルート半径", "開先角度", "表面形状記号", _
                                   "仕上方法記号", "GC", "GR", "GOUGING", "溶け込み深さ", "品質等級強度", "品質等級外観", "WELD_GROUP", _
                                   "凸厚さ", "凹厚さ", "スポット個数", "スポットピッチ", "スポット等級", "ナゲット径", "ろう付材質"}
        Dim ARY(31) As String
        Dim Num As Double

        ARY(0) = weldInfo(COUNT + 0) ' 溶接番号         ※数値はEntyBinより 
        ARY(1) = weldInfo(COUNT + 1) ' 溶接記号
        ARY(2) = weldInfo(COUNT + 2) ' 脚長1
        ARY(3) = weldInfo(COUNT + 3) ' 脚長2
        ' Leg lengths that parse as numbers become whole numbers through CInt, which rounds halves
        ' to even (6.5 → "6", 7.5 → "8"); text that does not parse is kept as it is.
        If Double.TryParse(ARY(2), Num) Then             ' 2022.05.19
            ARY(2) = CInt(Num).ToString("D")
        End If
        If Double.TryParse(ARY(3), Num) Then             ' 2022.05.19
            ARY(3) = CInt(Num).ToString("D")
        End If
        ARY(4) = weldInfo(COUNT + 4) ' 溶接注記
        ARY(5) = weldInfo(COUNT + 5) ' 断続溶接長さ
        ARY(6) = weldInfo(COUNT + 6) ' 断続溶接個数
        ARY(7) = weldInfo(COUNT + 7) ' 断続溶接ピッチ
        ARY(8) = weldInfo(COUNT + 8) ' 溶接線長
        ' The line length keeps two decimals and the area and weight keep four, e.g. "12.3" →
        ' "12.30".
        If Double.TryParse(ARY(8), Num) Then             ' 2022.05.19
            ARY(8) = Num.ToString("0.00")
        End If
        ARY(9) = weldInfo(COUNT + 9) ' 溶接断面積
        If Double.TryParse(ARY(9), Num) Then             ' 2022.05.19
            ARY(9) = Num.ToString("0.0000")
        End If
        ARY(10) = weldInfo(COUNT + 10) ' 溶接重量
        If Double.TryParse(ARY(10), Num) Then           ' 2022.05.19
            ARY(10) = Num.ToString("0.0000")
        End If
        ARY(11) = weldInfo(COUNT + 11) ' 開先深さ
        ARY(12) = weldInfo(COUNT + 12) ' ルート間隔
        ARY(13) = weldInfo(COUNT + 13) ' ルート厚さ
        ARY(14) = weldInfo(COUNT + 14) ' ルート半径
        ARY(15) = weldInfo(COUNT + 15) ' 開先角度
        ARY(16) = weldInfo(COUNT + 16) ' 表面形状記号
        ARY(17) = weldInfo(COUNT + 17) ' 仕上方法記号
        ARY(18) = weldInfo(COUNT + 18) ' GC
        ARY(19) = weldInfo(COUNT + 19) ' GR
        ARY(20) = weldInfo(COUNT + 20) ' GOUGING
        ARY(21) = weldInfo(COUNT + 21) ' 溶け込み深さ
        ARY(22) = weldInfo(COUNT + 22) ' 品質等級強度
        ARY(23) = weldInfo(COUNT + 23) ' 品質等級外観
        ARY(24) = weldInfo(COUNT + 24) ' WELD_GROUP
        ARY(25) = weldInfo(COUNT + 25) ' 凸厚さ
        ARY(26) = weldInfo(COUNT + 26) ' 凹厚さ
        ARY(27) = weldInfo(COUNT + 27) ' スポット個数
        ARY(28) = weldInfo(COUNT + 28) ' スポットピッチ
        ARY(29) = weldInfo(COUNT + 29) ' スポット等級
        ARY(30) = weldInfo(COUNT + 30) ' ナゲット径
        ARY(31) = weldInfo(COUNT + 31) ' ろう付材質

        TextBox1.Text = "" : TextBox2.Text = ""

        ' Only fields 0–27 are displayed; empty ones are left out of both boxes, so each value
        ' stays on the same line as its label.
        For i = 0 To 27
            If ARY(i) <> "" Then
                TextBox1.Text += (ARY(i) + vbCrLf)
                TextBox2.Text += (INFOARRY(i) + vbCrLf)
            End If
        Next

        ' All 32 fields are kept, including the four that are not displayed.
        g_WeldLineInfo = ARY

    End Sub

    '溶接線データを削除
    Private Sub frmWeldLine_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        g_WeldLineInfo = Nothing

    End Sub

End Class
