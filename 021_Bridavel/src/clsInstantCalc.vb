''' <summary>
''' Holds a named set of time groups, each storing Weld, Move, Wait, Search and Sum as Long values.
''' Both constructors build exactly four empty groups, and Clone makes a deep copy.
''' </summary>
Public Class clsInstantCalc
    Public Name As String
    Public List As List(Of clsInstantCalcGroup)
    Public Sub New(text As String)
        Name = text
        List = New List(Of clsInstantCalcGroup) From {
            New clsInstantCalcGroup(),
            New clsInstantCalcGroup(),
            New clsInstantCalcGroup(),
            New clsInstantCalcGroup()
            }
    End Sub
    Public Sub New()
        Name = ""
        List = New List(Of clsInstantCalcGroup) From {
            New clsInstantCalcGroup(),
            New clsInstantCalcGroup(),
            New clsInstantCalcGroup(),
            New clsInstantCalcGroup()
            }
    End Sub
    ''' <summary>
    ''' Builds a fresh list and clones each group, so changing the copy's values leaves the original
    ''' untouched; it copies however many groups the list holds.
    ''' </summary>
    Public Function Clone() As clsInstantCalc
        Dim ret As New clsInstantCalc()
        ret.Name = Name
        ret.List = New List(Of clsInstantCalcGroup)
        For Each x In List
            ret.List.Add(x.Clone)
        Next
        Return ret
    End Function

End Class

Public Class clsInstantCalcGroup
    Public Weld As Long
    Public Move As Long
    Public Wait As Long
    Public Search As Long
    ''' <summary>
    ''' Stored as given; nothing here derives it from the other four values.
    ''' </summary>
    Public Sum As Long

    Public Sub New()
    End Sub

    Public Function Clone() As clsInstantCalcGroup
        Return New clsInstantCalcGroup() With {
            .Weld = Weld,
            .Move = Move,
            .Wait = Wait,
            .Search = Search,
            .Sum = Sum
            }
    End Function
End Class
