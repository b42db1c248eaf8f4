''' <summary>
''' 開先補正データ1行
''' </summary>
Public Class GrooveCorrectionData
#Region "メンバー変数"
    ''' <summary>
    ''' 開始
    ''' </summary>
    Public Start As Integer = 0

    ''' <summary>
    ''' 終了
    ''' </summary>
    Public Finish As Integer = 0

    ''' <summary>
    ''' 距離
    ''' </summary>
    Public Distance As Double? = 0.0

    ''' <summary>
    ''' 標準幅
    ''' </summary>
    Public StandardWidth As Integer? = 0

    ''' <summary>
    ''' 測定値1
    ''' </summary>
    Public MeasurementWidth1 As Integer? = 0

    ''' <summary>
    ''' 測定値2
    ''' </summary>
    Public MeasurementWidth2 As Integer? = 0

    ''' <summary>
    ''' 表示フラグ
    ''' </summary>
    Public DispFlag As Boolean = True
#End Region

#Region "コンストラクター"
    ''' <summary>
    ''' Leaves every numeric field at 0 rather than Nothing, and DispFlag at True.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The nullable arguments may be Nothing and are stored as given, so a row can hold an
    ''' empty distance or width even though the parameterless constructor starts them at 0.
    ''' DispFlag is not a parameter and stays True.
    ''' </summary>
    Public Sub New(ByVal l_Start As Integer,
                   ByVal l_Finish As Integer,
                   ByVal l_Distance As Double?,
                   ByVal l_StandardWidth As Integer?,
                   ByVal l_MeasurementWidth1 As Integer?,
                   ByVal l_MeasurementWidth2 As Integer?)
        Start = l_Start
        Finish = l_Finish
        Distance = l_Distance
        StandardWidth = l_StandardWidth
        MeasurementWidth1 = l_MeasurementWidth1
        MeasurementWidth2 = l_MeasurementWidth2
    End Sub
#End Region
End Class

''' <summary>
''' 溶接機上メイン情報等
''' </summary>
Public Class JobOutputData
#Region "メンバー変数"
    ''' <summary>
    ''' インデックス
    ''' </summary>
    Public Index As Integer

    ''' <summary>
    ''' 順序番号
    ''' </summary>
    Public Order As Order

    ''' <summary>
    ''' 種別
    ''' </summary>
    Public Type As OrderType

    ''' <summary>
    ''' 速度
    ''' </summary>
    Public Speed As String

    ''' <summary>
    ''' baseレイヤーに対するPassレイヤー位置
    ''' </summary>
    Public Path As Integer

    ''' <summary>
    ''' 断面
    ''' </summary>
    Public Section As Section

    ''' <summary>
    ''' 内容
    ''' </summary>
    Public Text As String
#End Region

#Region "コンストラクター"
    ''' <summary>
    ''' Section is optional and falls back to Section.None when the caller omits it; every other
    ''' field is taken straight from the arguments, with no checking.
    ''' </summary>
    Public Sub New(ByVal l_Index As Integer,
                   ByVal l_Order As Order,
                   ByVal l_Type As OrderType,
                   ByVal l_Speed As String,
                   ByVal l_Path As Integer,
                   ByVal l_Text As String,
                   Optional ByVal l_Section As Section = Section.None)
        Index = l_Index
        Order = l_Order
        Type = l_Type
        Speed = l_Speed
        Path = l_Path
        Section = l_Section
        Text = l_Text
    End Sub
#End Region
End Class
