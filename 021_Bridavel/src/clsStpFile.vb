' Finds a STEP file named after a part in the same folder as a given file, and loads model files
' through Eyeshot reader classes chosen by extension. ChkStpFile stores the found path for
' GetStpFile. ReadStp calls the chosen reader's DoWork directly and returns the reader.
Imports System.IO
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Translators

Public Class clsStpFile
    Private m_StpFile As String

    Public Sub New()
    End Sub

    ReadOnly Property GetStpFile As String
        Get
            Return m_StpFile
        End Get
    End Property


    Public Function ChkStpFile(file As String, partsName As String) As Boolean
        Dim folderName As String = Path.GetDirectoryName(file)
        Dim fileName As String = partsName
        fileName &= ".stp"
        ' For the file "C:\data\list.csv" and the part "P1", the path is "C:\data\P1.stp". When
        ' that file is absent, the stored path becomes empty.
        m_StpFile = Path.Combine(folderName, fileName)

        Dim bRslt As Boolean = IO.File.Exists(m_StpFile)
        If bRslt = False Then
            m_StpFile = ""
        End If
        Return bRslt
    End Function

    Public Function ReadStp(file As String)
        Dim reader As ReadFileAsync
        reader = getReader(file)
        reader.DoWork()
        Return reader
    End Function

    Private Function getReader(fileName As String) As ReadFileAsync

        ' The extension match ignores case and the leading dot. "3ds" and unlisted extensions give
        ' Nothing.
        Select Case IO.Path.GetExtension(fileName).TrimStart("."c).ToLower()

            Case "asc"
                Return New ReadASC(fileName)
            Case "stl"
                Return New ReadSTL(fileName)
            Case "obj"
                Return New ReadOBJ(fileName)
            Case "las"
                Return New ReadLAS(fileName)
            Case "3ds"
                Exit Select
            Case "igs", "iges"
                Return New ReadIGES(fileName, False)
            Case "stp", "step"
                Return New ReadSTEP(fileName)
            Case "ifc", "ifczip"
                Return New ReadIFC(fileName, 0.0)
        End Select
        Return Nothing
    End Function

End Class
