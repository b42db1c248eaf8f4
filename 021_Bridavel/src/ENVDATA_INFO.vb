Option Strict On
''' <summary>
''' 環境データ情報
''' </summary>
''' <remarks></remarks>
Public Structure ENVDATA_INFO

    ''' <summary>
    ''' サイズ
    ''' </summary>
    ''' <remarks></remarks>
    Public Size As Integer
    ''' <summary>
    ''' 型
    ''' </summary>
    ''' <remarks></remarks>
    Public Dtype As String
End Structure
