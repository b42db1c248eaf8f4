''' <summary>
''' Tool choice of the model editor: the torch models that can be attached are the .TCH files of
''' the TorchLibrary folder beside the program (one per torch, named after it).
''' </summary>
Public Class frmTool
    Inherits System.Windows.Forms.Form

    Private Shared _instance As frmTool
    Friend m_ToolType As enToolKind = enToolKind.WeldTorch

    Public Shared ReadOnly Property Instance() As frmTool
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frmTool()
            End If
            Return _instance
        End Get
    End Property

    Public Shared ReadOnly Property TorchFolder As String
        Get
            Return My.Application.Info.DirectoryPath & "\TorchLibrary"
        End Get
    End Property

    ''' <summary>Names of the torch models of the given kind (weld torches only).</summary>
    Friend Function GetSelectableTorches(kind As enToolKind) As List(Of String)
        Dim names As New List(Of String)
        If kind <> enToolKind.WeldTorch OrElse Not IO.Directory.Exists(TorchFolder) Then Return names
        For Each f As String In IO.Directory.GetFiles(TorchFolder, "*.TCH")
            names.Add(IO.Path.GetFileNameWithoutExtension(f))
        Next
        names.Sort()
        Return names
    End Function
End Class
