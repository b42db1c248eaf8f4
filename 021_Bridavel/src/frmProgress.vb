''' <summary>
''' Hands out one shared progress form, building a new one whenever none exists or the last one was
''' disposed.
''' </summary>
Public Class frmProgress
  Private Shared _instance As frmProgress
  Public Shared ReadOnly Property Instance() As frmProgress
    Get
      If _instance Is Nothing OrElse _instance.IsDisposed Then
        _instance = New frmProgress()
      End If
      Return _instance
    End Get
  End Property

End Class
