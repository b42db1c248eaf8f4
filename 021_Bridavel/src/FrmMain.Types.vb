' Declares the form's nested data types: records pairing command, type, job and tab numbers, a
' step-history record, and a column enum.
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    Public Structure ADD_STEP_DATA
        Dim CmdNo As Integer
        Dim TypeNo As Integer
        Dim Param() As String
    End Structure

    ''' <summary>
    ''' With no explicit values, the members number 0 to 4 in order, so CmdType is 0 and Param is 4.
    ''' </summary>
    Public Enum COLUM_NAME
        CmdType
        StepNo
        CmdName
        TypeName
        Param
    End Enum

    Public Structure JOBNO_TAB
        Dim JobNo As Integer
        Dim TabNo As Integer
    End Structure

    Public Structure STEP_HIST
        Dim Chist As ClsStepHist
        Dim JobNo As Integer
    End Structure

End Class
