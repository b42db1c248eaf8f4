Imports System.Collections.Generic

''' <summary>
''' 電源データ群
''' </summary>
Public Class PowerSupply
    ''' <summary>
    ''' 电流
    ''' </summary>
    Public Current As New List(Of String)(New String(6) {})

    ''' <summary>
    ''' 电压
    ''' </summary>
    Public Output As New List(Of String)(New String(6) {})

    ''' <summary>
    ''' 送丝量
    ''' </summary>
    Public Feed As New List(Of String)(New String(6) {})
End Class
