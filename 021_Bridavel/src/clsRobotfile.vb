' Loads a comma-separated robot list into two lists, one of names and one of integer types,
' through one shared instance. RobotFile must run first. GetRbtCnt, the indexer and GetRbtType
' then read the lists it filled, and each new load replaces the previous contents.
Imports System.IO

Public Class clsRobotfile
    'ロボットからデータ抽出　クラス

    Private Shared _instance As clsRobotfile
    Public Shared ReadOnly Property Instance() As clsRobotfile
        Get
            If _instance Is Nothing Then
                _instance = New clsRobotfile
            End If
            Return _instance
        End Get
    End Property

    ''' <summary>
    ''' m_Name and m_Rbt stay index-aligned: entry i of each comes from the same line of the file.
    ''' </summary>
    Private m_Name As List(Of String) = New List(Of String)
    Private m_Rbt As List(Of Integer) = New List(Of Integer)

    ReadOnly Property GetRbtCnt As Integer
        Get
            Return m_Name.Count
        End Get
    End Property

    Default ReadOnly Property GetRbtName(index As Integer) As String
        Get
            Return m_Name.Item(index)
        End Get
    End Property

    Public Function RobotFile(file As String) As Boolean
        Dim lst As List(Of String) = New List(Of String)
        m_Name.Clear()
        m_Rbt.Clear()
        lst.Clear()

        Dim fStrm As StreamReader = Nothing
        Try
            fStrm = New StreamReader(file)
        Catch ex As Exception
            Return False
        End Try

        Dim Flg As Boolean = True
        Try
            ' The first line is read and discarded, so it acts as a header.
            Dim buffer As String = fStrm.ReadLine()
            While fStrm.Peek() >= 0
                buffer = fStrm.ReadLine()
                ' バッファを分割
                Dim strData As String() = Split(buffer, ",")
                ' Lines with fewer than two comma fields, such as blank lines, are skipped.
                If (strData.Length < 2) Then
                    Continue While
                End If
                Dim strName As String = strData(0).ToUpper
                ' Duplicates are matched on trimmed, uppercased names. After "Arm1,3", the line "
                ' ARM1,5" stops the load and returns False, and the entries read before it are
                ' kept.
                If lst.Count > 0 Then
                    Dim iCnt As Integer = lst.IndexOf(strName.Trim)
                    If iCnt >= 0 Then
                        Flg = False
                        Exit While
                    End If
                End If

                Dim iTyp As Integer
                ' A type that is not an integer, such as "A", is stored as 0.
                If Integer.TryParse(strData(1), iTyp) = False Then
                    iTyp = 0
                End If
                m_Name.Add(strData(0).Trim)
                m_Rbt.Add(iTyp)
                lst.Add(strName.Trim)
            End While
        Catch ex As Exception
            Flg = False
        Finally
            fStrm.Close()
        End Try
        Return Flg
    End Function

    Public Function GetRbtType(name As String) As Integer
        ' The lookup is case-sensitive against trimmed names, and an unknown name gives -1.
        Dim idx As Integer = m_Name.IndexOf(name)
        If idx < 0 Then
            Return -1
        End If
        idx = m_Rbt.Item(idx)
        Return idx
    End Function

End Class
