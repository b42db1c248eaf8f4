''' <summary>
''' ねじ込みユーティリティ用ジョブコピーバッファ管理クラス
''' </summary>
''' <remarks>
''' シングルトンパターンで実装し、画面間でジョブセットを共有する
''' </remarks>
Public Class ClsJobCopyBuffer
    ''' <summary>
    ''' Single shared instance. It is created on the first read of Instance and kept for the life of
    ''' the process, so every screen that uses Instance sees the same buffered job set.
    ''' </summary>
    Private Shared _instance As ClsJobCopyBuffer
    ''' <summary>
    ''' The buffered jobs. The constructor sets this list and SetItems replaces it with a fresh
    ''' copy, so it is never Nothing.
    ''' </summary>
    Private m_Items As List(Of JOB_COPY_DATA)

    Public Shared ReadOnly Property Instance As ClsJobCopyBuffer
        Get
            If _instance Is Nothing Then
                _instance = New ClsJobCopyBuffer()
            End If
            Return _instance
        End Get
    End Property

    Public ReadOnly Property Count As Integer
        Get
            Return m_Items.Count
        End Get
    End Property

    Public ReadOnly Property SourceRbtNo As Integer
        Get
            ' An empty buffer reports -1. Otherwise only the first item's source robot is
            ' returned, and the other items are not compared with it.
            If m_Items.Count = 0 Then
                Return -1
            End If
            Return m_Items(0).SourceRbtNo
        End Get
    End Property

    Public ReadOnly Property Items As List(Of JOB_COPY_DATA)
        Get
            ' Returns a new list each time, so callers who add or remove entries do not change the
            ' buffer. The JOB_COPY_DATA objects themselves are shared, not copied.
            Return New List(Of JOB_COPY_DATA)(m_Items)
        End Get
    End Property

    Private Sub New()
        m_Items = New List(Of JOB_COPY_DATA)
    End Sub

    ''' <summary>既存アイテムを差し替える</summary>
    Public Sub SetItems(items As List(Of JOB_COPY_DATA))
        ' Copies the caller's list, so later changes to that list do not reach the buffer. A
        ' Nothing argument makes the List constructor throw.
        m_Items = New List(Of JOB_COPY_DATA)(items)
    End Sub

    ''' <summary>ジョブファイルを読み込んで JOB_COPY_DATA を生成する</summary>
    Public Function CreateItem(sourceRbtNo As Integer, sourceKind As Integer, fileName As String, jobName As String, sagyoNo As String, stepCnt As String, updateDate As String) As JOB_COPY_DATA
        ' The whole file is read. Only the first 256 bytes are parsed as the header, but FileData
        ' keeps all bytes, header included.
        Dim buf = System.IO.File.ReadAllBytes(fileName)
        ' Files shorter than the header are rejected with the file name as the exception message.
        If buf.Length < 256 Then Throw New System.IO.InvalidDataException(fileName)
        Dim hBuf = New Byte(255) {}
        Array.Copy(buf, hBuf, 256)

        Dim rbtData = New ClsRbtData()
        ' JobNo, ToolNo, RobotType and Axis come from this parsed header. The other fields are
        ' copied from the arguments as given.
        rbtData.SetHeader(hBuf, True)

        ' The new item is only returned. Callers must pass it to SetItems to place it in the
        ' buffer.
        Return New JOB_COPY_DATA() With {
            .SourceRbtNo = sourceRbtNo,
            .SourceKind = sourceKind,
            .JobNo = rbtData.GetJobNo,
            .JobName = jobName,
            .SagyoNo = sagyoNo,
            .ToolNo = rbtData.GetToolNo,
            .StepCnt = stepCnt,
            .UpdateDate = updateDate,
            .RobotType = rbtData.GetRobotType,
            .Axis = rbtData.GetAxis,
            .FileData = buf
        }
    End Function

    Public Class JOB_COPY_DATA
        Public Property SourceRbtNo As Integer
        Public Property SourceKind As Integer
        Public Property JobNo As Integer
        Public Property JobName As String
        Public Property SagyoNo As String
        Public Property ToolNo As Integer
        Public Property StepCnt As String
        Public Property UpdateDate As String
        Public Property RobotType As Integer
        Public Property Axis As Integer
        Public Property FileData As Byte()
    End Class
End Class
