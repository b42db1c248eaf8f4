' Lazily created single instance wrapping a ResourceManager for the JobEditResource resources in
' this assembly's namespace. GetString returns "" for a null or empty key and otherwise the
' manager's lookup for the current UI culture.
Imports System.Reflection
Imports System.Resources

Public Class ClsResource
    Private Shared _instance As ClsResource
    Private m_RsMgr As ResourceManager

    Private Sub New()
        Dim callingAssembly As Assembly = Assembly.GetExecutingAssembly
        m_RsMgr = New ResourceManager(Me.GetType().Namespace & ".JobEditResource", callingAssembly)
    End Sub

    Public Shared ReadOnly Property Instance As ClsResource
        Get
            If _instance Is Nothing Then
                _instance = New ClsResource
            End If
            Return _instance
        End Get
    End Property

    Public Function GetString(Str As String) As String
        If String.IsNullOrEmpty(Str) Then Return ""
        Return m_RsMgr.GetString(Str)
    End Function

End Class
