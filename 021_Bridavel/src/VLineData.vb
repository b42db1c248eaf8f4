''' <summary>
''' Vライン生成用情報
''' </summary>
Public Class VLineData
#Region "メンバー変数"
    ''' <summary>
    ''' The empty constructor leaves these defaults in place, so callers must assign each value
    ''' after creating the object.
    ''' </summary>
    Public Speed As Integer = 1

    Public Pass As Integer = 2

    Public X As Double = 0.0

    Public Y As Double = 0.0

    Public Z As Double = 0.0
#End Region

#Region "コンストラクター"
    ''' <summary>
    ''' コンストラクター
    ''' </summary>
    Public Sub New()

    End Sub
#End Region
End Class
