''' <summary>
''' Definition of the Ptxt command check class
''' </summary>
''' <remarks></remarks>
Public Class clsPtxtChk

    Private cCmd() As String = {"MOVJ", "MOVL", "MOVS", "MOVC2", "MOVC3", _
             "IFMOV", "EXMOVJ", "EXMOVL", "EXMOVS", "EXMOVC2", "EXMOVC3", _
             "POSI", "SSTCK", "SGAP", "SRCH"}

    Private m_cmd As String = ""

    ''' <summary>
    ''' Get the command
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property GetCmd() As String
        Get
            Return m_cmd
        End Get
    End Property

    ''' <summary>
    ''' Point information Check
    ''' </summary>
    ''' <param name="CmdName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function PtxtCmdChk(ByVal CmdName As String) As Boolean

        If CmdName.Length <= 5 Then
            Return False
        End If

        Dim cmdWords() As String

        cmdWords = Split(CmdName.Trim, " ")

        If (cmdWords.Length < 2) Then
            Return False
        End If


        Dim cmd1 As String
        Dim index1 As Integer

        cmd1 = cmdWords(1)

        index1 = Array.IndexOf(cCmd, cmd1.Trim)
        m_cmd = cmd1.Trim


        If index1 < 0 Then
            Return False
        End If

        Return True
    End Function
End Class
