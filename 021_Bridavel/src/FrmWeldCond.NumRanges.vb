Partial Public Class FrmWeldCond

    ''' <summary>
    ''' Command and type of each stage (1 to 4), as ClsWeldCond matches them.
    ''' </summary>
    Private ReadOnly m_StageCmd(,) As Byte = {{WELD_CMD, &H1}, {WELD_CMD, &H2}, {WELD_CMD, &H2}, {WELD_END, &H0}}

    '-----------------------------------------------------------------------------------------------
    'NumUpDnコントロール最大・最小値設定
    '   各種別の項目(チェックボックスの名称)をコマンド定義から探し、データ範囲(max,min)と
    '   小数桁数を m_StMaxMin に置く。定義に無い項目はコントロールの値のまま。
    '-----------------------------------------------------------------------------------------------
    Private Sub SetMaxMin()
        ' There are four stages of five rows each. Their controls are named with one-based
        ' numbers: NumUpDn{stage}_{row} and CheckBox{stage}_{row}.
        For st As Integer = 0 To 3
            ' When no definition is found for a stage, that stage keeps the ranges of its
            ' controls. When one is found, m_DataInfo is searched below for its data items.
            Dim found As Boolean = m_JobDefine.GetDefineSem(m_StageCmd(st, 0), m_StageCmd(st, 1), m_CmdInfo, m_DataInfo, False)
            For row As Integer = 0 To 4
                Dim num As NumericUpDown = FindCntl("NumUpDn" & (st + 1).ToString & "_" & (row + 1).ToString)
                Dim chk As CheckBox = FindCntl("CheckBox" & (st + 1).ToString & "_" & (row + 1).ToString)
                ' A row without a NumericUpDown is skipped, and its m_StMaxMin entry is left
                ' unchanged.
                If num Is Nothing Then Continue For
                With m_StMaxMin(st, row)
                    ' The control's own range, step and decimal places are taken first, so items
                    ' that the definition does not list keep them.
                    .Max = num.Maximum
                    .Min = num.Minimum
                    .Inc = num.Increment
                    .Dec = num.DecimalPlaces
                    If found AndAlso chk IsNot Nothing Then
                        Dim name As String = chk.Text
                        ' A data item is matched when its Name equals the checkbox caption
                        ' exactly.
                        Dim idx As Integer = m_DataInfo.FindIndex(Function(n) n.Name = name)
                        If idx >= 0 AndAlso Not String.IsNullOrEmpty(m_DataInfo(idx).Limit) Then
                            ' Limit is "max,min" (a ":" list of sets takes its first set).
                            Dim lmt() As String = Split(Split(m_DataInfo(idx).Limit, ":")(0), ",")
                            .Max = Double.Parse(lmt(0))
                            .Min = Double.Parse(lmt(1))
                            ' Len gives the number of decimal places. "5.1" gives Dec 1 and Inc
                            ' 0.1; "3" has no dot, so Dec is 0 and Inc is 1.
                            Dim dot() As String = Split(m_DataInfo(idx).Len, ".")
                            .Dec = If(dot.Length = 2, Integer.Parse(dot(1)), 0)
                            .Inc = Math.Pow(10, -.Dec)
                        End If
                    End If
                End With
            Next
        Next
        ' The collected ranges are applied to the controls right away, in the mode that is
        ' currently selected.
        SetNumCntl()
    End Sub

    '-----------------------------------------------------------------------------------------------
    'NumUpDnコントロールの範囲セット
    '   「絶対」はデータ範囲そのもの、「相対」は加算量として ±(max-min)。
    '-----------------------------------------------------------------------------------------------
    Private Sub SetNumCntl()
        ' When RadioBut2_2 is checked the values are relative, meaning amounts added to the stored
        ' values.
        Dim relative As Boolean = RadioBut2_2.Checked
        For st As Integer = 0 To 3
            For row As Integer = 0 To 4
                Dim num As NumericUpDown = FindCntl("NumUpDn" & (st + 1).ToString & "_" & (row + 1).ToString)
                If num Is Nothing Then Continue For
                With m_StMaxMin(st, row)
                    ' For example, Max 500 and Min 30 give a width of 470. Relative mode then
                    ' allows -470 to 470, so any shift within the data range can be entered.
                    Dim width As Decimal = CDec(.Max - .Min)
                    ' Decimal places and step are set before the bounds, so the bounds are shown
                    ' with the new precision.
                    num.DecimalPlaces = .Dec
                    num.Increment = CDec(.Inc)
                    num.Minimum = If(relative, -width, CDec(.Min))
                    num.Maximum = If(relative, width, CDec(.Max))
                End With
            Next
        Next
    End Sub

    Private Function FindCntl(ByVal name As String) As Control
        ' The search also looks inside nested containers, and the first control found is returned.
        ' When nothing is found the result is Nothing.
        Dim found() As Control = Me.Controls.Find(name, True)
        Return If(found.Length > 0, found(0), Nothing)
    End Function

End Class
