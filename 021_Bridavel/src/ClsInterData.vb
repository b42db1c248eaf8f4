' Decodes a table of 8-byte entries from a byte buffer and lists them as text rows in a
' DataGridView. Callers set BlkCnt (GetDefBlk offers 16), call SetBlock, and then call SetData and
' SetDataGrid in that order. No trailing check byte is read, so GetTotalSize is exactly 8*BlkCnt,
' which is 128 for 16 entries. SetDataGrid picks a formatter for each used entry from its Type
' byte. The formatters add the ProcStr text for the Proc byte and the JlcNo value.
Option Explicit On

Public Class ClsInterData
    Private Const DEF_BLKCNT As Integer = 16
    ''' <summary>
    ''' Flg, Type, Pattern and Proc take one byte each, and Param and JlcNo take two each:
    ''' 1+1+2+1+1+2 = 8.
    ''' </summary>
    Private Const BLOCK_LEN As Integer = 8
    Public Structure ST_INTERDATA
        Public Flg As Byte
        Public Type As Byte
        Public Param As Int16
        Public Pattern As Byte
        Public Proc As Byte
        Public JlcNo As Int16
    End Structure

    Private m_BlkCnt As Integer
    Private m_InterData() As ST_INTERDATA

    Public ReadOnly Property GetDefBlk() As Integer
        Get
            Return (DEF_BLKCNT)
        End Get
    End Property

    Public Property BlkCnt() As Integer
        Get
            Return m_BlkCnt
        End Get
        Set(ByVal value As Integer)
            m_BlkCnt = value
        End Set
    End Property

    Public ReadOnly Property GetTotalSize() As Integer
        Get
            Return BLOCK_LEN * m_BlkCnt
        End Get
    End Property

    Public ReadOnly Property GetBlkSize() As Integer
        Get
            Return BLOCK_LEN
        End Get
    End Property

    Public Sub SetBlock()
        ' Must run after BlkCnt is set and before SetData. Any earlier contents are thrown away.
        ReDim m_InterData(m_BlkCnt - 1)
    End Sub

    Public Sub SetData(ByVal Data() As Byte)
        Dim ndx As Integer = 0
        Dim j As Integer

        ' Fields are read in declaration order, and the Int16 values use host byte order. If Data
        ' holds fewer than 8*BlkCnt bytes, a read throws.
        For j = 0 To m_BlkCnt - 1
            m_InterData(j).Flg = Data(ndx)
            ndx += 1
            m_InterData(j).Type = Data(ndx)
            ndx += 1
            m_InterData(j).Param = BitConverter.ToInt16(Data, ndx)
            ndx += 2
            m_InterData(j).Pattern = Data(ndx)
            ndx += 1
            m_InterData(j).Proc = Data(ndx)
            ndx += 1
            m_InterData(j).JlcNo = BitConverter.ToInt16(Data, ndx)
            ndx += 2
        Next


    End Sub

    Public Sub SetDataGrid(ByRef Dgv As DataGridView)
        Dim Str As String
        Dim ndx As Integer
        Dim j As Integer

        ' The second added row holds the section title, so a blank row separates it from earlier
        ' content.
        Dgv.Rows.Add()
        Dgv.Rows.Add()
        ndx = Dgv.Rows.Count - 1

        Str = ClsResource.Instance.GetString("CJ_EnvEtcData_50")
        Dgv.Rows(ndx).Cells(0).Value = Str
        ndx += 1

        For j = 0 To m_BlkCnt - 1
            ' Entries are numbered from 1 with two digits, so index 0 shows as No 01.
            Str = " No " & (j + 1).ToString("00")
            ' Flg 0 prints a fixed text in place of the entry's fields.
            If m_InterData(j).Flg = 0 Then
                Str &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_35")
                Dgv.Rows.Add()
                Dgv.Rows(ndx).Cells(0).Value = Str
                ndx += 1
            Else
                ' Types 1 to 4 each pick one formatter. Any other Type leaves only the entry
                ' number on the row.
                If m_InterData(j).Type = 1 Then
                    Str &= " " & InStr(m_InterData(j))
                End If
                If m_InterData(j).Type = 2 Then
                    Str &= " " & ErrStr(m_InterData(j))
                End If
                If m_InterData(j).Type = 3 Then
                    Str &= " " & TimerStr(m_InterData(j))
                End If
                If m_InterData(j).Type = 4 Then
                    Str &= " " & ComStr(m_InterData(j))
                End If

                Dgv.Rows.Add()
                Dgv.Rows(ndx).Cells(0).Value = Str
                ndx += 1

            End If

        Next

    End Sub

    Private Function InStr(ByVal StData As ST_INTERDATA) As String
        Dim Str As String

        Str = ClsResource.Instance.GetString("CJ_EnvEtcData_51")
        Str &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_74")
        Str &= " " & StData.Param.ToString
        ' Pattern values 0, 1 and 2 map to texts 75, 76 and 77. Other values add nothing here.
        If StData.Pattern = 0 Then
            Str &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_75")
        ElseIf StData.Pattern = 1 Then
            Str &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_76")
        ElseIf StData.Pattern = 2 Then
            Str &= " " & ClsResource.Instance.GetString("CJ_EnvEtcData_77")
        End If
        Str &= " " & ProcStr(StData.Proc)
        Str &= " " & StData.JlcNo.ToString

        Return (Str)
    End Function

    Private Function ProcStr(ByVal Proc As Integer) As String
        ' Index 0 is left empty so that Proc values 1 to 4 index the array directly.
        Dim Str() As String = New String(4) {}
        Dim Key As String
        Dim i As Integer

        For i = 1 To 4
            ' Loads texts 78 to 81 for Proc 1 to 4. For example, i = 2 builds the key
            ' CJ_EnvEtcData_79.
            Key = "CJ_EnvEtcData_" & (77 + i).ToString("00")
            Str(i) = ClsResource.Instance.GetString(Key)
        Next

        ' Proc values outside 1 to 4 return a single space instead of causing an index error.
        If Proc < 1 Or Proc > 4 Then
            Return (" ")
        End If

        Return (Str(Proc))

    End Function

    Private Function ErrStr(ByVal StData As ST_INTERDATA) As String
        Dim Str As String

        Str = ClsResource.Instance.GetString("CJ_EnvEtcData_52")
        ' Param is shown with an E prefix, so 12 becomes E12.
        Str &= " E" & StData.Param.ToString
        Str &= " " & ProcStr(StData.Proc)
        Str &= " " & StData.JlcNo.ToString

        Return (Str)
    End Function

    Private Function TimerStr(ByVal StData As ST_INTERDATA) As String
        Dim Str As String

        Str = ClsResource.Instance.GetString("CJ_EnvEtcData_82")
        Str &= " " & ProcStr(StData.Proc)
        Str &= " " & StData.JlcNo.ToString

        Return (Str)
    End Function

    Private Function ComStr(ByVal StData As ST_INTERDATA) As String
        Dim Str As String

        Str = ClsResource.Instance.GetString("CJ_EnvEtcData_83")
        Str &= " " & ProcStr(StData.Proc)
        Str &= " " & StData.JlcNo.ToString

        Return (Str)
    End Function

End Class
