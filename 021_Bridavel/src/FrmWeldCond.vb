''' <summary>
''' Dialog that collects one weld-condition change: whether it applies to the whole current range or
''' to a lower–upper current range, absolute or relative entry, and which of four condition types to
''' edit, with up to five checked parameters and their values. Load applies resource captions,
''' restores the window position for the robot set through RbtNo, loads the limit table m_StMaxMin
''' and selects default radios, whose CheckedChanged handlers enable the matching controls. The OK
''' handler checks the input and copies it into the m_ fields. The caller then reads those fields
''' with GetInfo, and closing saves the window position under the same robot number.
''' </summary>
Public Class FrmWeldCond
    Private m_JobDefine As ClsJobDefine
    ''' <summary>
    ''' Range mode: 1 means the whole current range, 2 means only the range in m_Range.
    ''' Button1_Click sets it from RadioBut1_1/RadioBut1_2.
    ''' </summary>
    Private m_CmdInfo As ClsJobDefine.CMD_INFO
    Private m_DataInfo As New List(Of ClsJobDefine.DATA_INFO)
    Private m_Cond As Integer
    ''' <summary>
    ''' Two elements, lower then upper current, read from NumUpDn1 and NumUpDn2. They are only
    ''' overwritten in range mode, so in whole-range mode they keep whatever was stored before.
    ''' </summary>
    Private m_Range(1) As Double
    ''' <summary>
    ''' 1 = absolute, 2 = relative, taken from RadioBut2_1/RadioBut2_2.
    ''' </summary>
    Private m_AbsType As Integer
    ''' <summary>
    ''' Condition type 1 to 4 (weld condition, slope first half, slope second half, weld end), that
    ''' is, the 1-based index of the checked type radio button.
    ''' </summary>
    Private m_SelType As Integer
    ''' <summary>
    ''' Five per-parameter slots filled for the selected type. Index i-1 corresponds to controls
    ''' named CheckBox&lt;type&gt;_i and NumUpDn&lt;type&gt;_i.
    ''' </summary>
    Private m_SetFlg(4) As Boolean
    Private m_Val(4) As Double
    Private m_Name(4) As String
    ''' <summary>
    ''' Limit table with one row per condition type (0..3) and one column per parameter (0..4).
    ''' SetRangeNum and GetInfo index it with SelType-1.
    ''' </summary>
    Private m_StMaxMin(3, 4) As MaxMin
    Private m_RbtNo As Integer
    '***********************************************************
    'Name		:SetRbtNo			                        
    'Description	:ロボットＮｏ設定				
    'return	    :                          
    '***********************************************************
    Public WriteOnly Property RbtNo As Integer
        Set(value As Integer)
            ' Must be set before the form loads, because Load and FormClosing use it as the key
            ' for restoring and saving the window position.
            m_RbtNo = value
        End Set
    End Property
    '-----------------------------------------------------------------------------------------------
    'フォームロード
    '-----------------------------------------------------------------------------------------------
    Private Sub FrnWeldCond_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        m_JobDefine = ClsJobDefine.Instance

        Try
            'テキストセット
            SetChar()

            ' フォーム位置復元
            Dim moniMgr As ClsMoniPosMgr = ClsMoniPosMgr.Instance
            ' SetMaxMin runs before the radio defaults below, because checking RadioBut1 raises
            ' TypeRadio_Changed, which calls SetRangeNum, and that reads m_StMaxMin. Checked
            ' raises CheckedChanged only when the value actually changes.
            moniMgr.SetMoniPos(Me, m_RbtNo, 0)

            'NumUpDnコントロール最大・最小値設定
            SetMaxMin()

            '初期設定
            RadioBut1_1.Checked = True
            RadioBut1.Checked = True

        Catch ex As Exception
            ' Any failure during setup is reported together with a stack-derived string from
            ' ClsJobEditCmm, and the dialog then closes with Cancel so the caller does not read
            ' partial data.
            Dim str As String = ex.Message & vbCrLf
            Dim cmm As New ClsJobEditCmm
            str = str & "(" & cmm.GetExceptStr(ex.StackTrace) & ")"
            Call MessageBox.Show(str, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End Try
    End Sub

    '-----------------------------------------------------------------------------------------------
    'キャプションセット
    '-----------------------------------------------------------------------------------------------
    Private Sub SetChar()
        Me.Text = ClsResource.Instance.GetString("FJ_WeldCond_01")
        Me.GroupBox1.Text = ClsResource.Instance.GetString("FJ_WeldCond_02")
        Me.RadioBut1_1.Text = ClsResource.Instance.GetString("FJ_WeldCond_03")
        Me.RadioBut1_2.Text = ClsResource.Instance.GetString("FJ_WeldCond_04")
        Me.GroupBox2.Text = ClsResource.Instance.GetString("FJ_WeldCond_05")
        Me.RadioBut2_1.Text = ClsResource.Instance.GetString("FJ_WeldCond_06")
        Me.RadioBut2_2.Text = ClsResource.Instance.GetString("FJ_WeldCond_07")

        '種別ラジオボタン
        Dim Radio() As RadioButton = {RadioBut1, RadioBut2, RadioBut3, RadioBut4} 'ラジオボタン
        Dim i As Integer
        Dim str As String
        For i = 0 To Radio.Length - 1
            ' Resource keys are numbered from 08, so radio index 0 gets "FJ_WeldCond_08" and index
            ' 3 gets "FJ_WeldCond_11".
            str = ClsResource.Instance.GetString("FJ_WeldCond_" & (i + 8).ToString("00"))
            Radio(i).Text = str
        Next

        'チェックボックス
        Dim Check() As CheckBox = {CheckBox1_1, CheckBox1_2, CheckBox1_3, CheckBox1_4, CheckBox1_5,
        CheckBox2_1, CheckBox2_2, CheckBox2_3, CheckBox2_4, CheckBox2_5, _
        CheckBox4_1, CheckBox4_2, CheckBox4_3, CheckBox4_4, CheckBox4_5}
        ' The fifteen check boxes take keys 12 to 26 in array order. For example, index 10
        ' (CheckBox4_1) reads "FJ_WeldCond_22".
        For i = 0 To Check.Length - 1
            str = ClsResource.Instance.GetString("FJ_WeldCond_" & (i + 12).ToString("00"))
            Check(i).Text = str
        Next
        ' The type-3 check boxes have no keys of their own and copy the type-2 captions, so both
        ' slope halves show the same parameter labels.
        CheckBox3_1.Text = CheckBox2_1.Text
        CheckBox3_2.Text = CheckBox2_2.Text
        CheckBox3_3.Text = CheckBox2_3.Text
        CheckBox3_4.Text = CheckBox2_4.Text
        CheckBox3_5.Text = CheckBox2_5.Text

        Button1.Text = ClsResource.Instance.GetString("FJ_WeldCond_27")
        Button2.Text = ClsResource.Instance.GetString("FJ_WeldCond_28")
    End Sub

    '-----------------------------------------------------------------------------------------------
    'NumUpDnコントロールの属性セット
    '
    '   <引数>　SelType　種別ラジオボタン　1:溶接条件、2:スロープ(前半)、3:スロープ(後半)、4:溶接終了
    '
    '-----------------------------------------------------------------------------------------------
    Private Sub SetRangeNum(ByVal SelType As Integer)

        '電流範囲NumUpDnコントロールの属性セット

        Dim CntlName As String
        Dim CntrlBox() As Control
        Dim NumUpDn As NumericUpDown
        Dim i As Integer
        Dim j As Integer
        ' Both range boxes, NumUpDn1 and NumUpDn2, receive the limits of column 0 of the selected
        ' type's row. A control that cannot be found is skipped without error.
        For i = 1 To 2
            CntlName = "NumUpDn" & i.ToString
            CntrlBox = Me.Controls.Find(CntlName, True)
            If CntrlBox.Length < 1 Then
                Continue For
            End If
            NumUpDn = CntrlBox(0)

            j = 0
            ' SelType must be 1 to 4. For example, SelType 3 reads row 2 of m_StMaxMin.
            NumUpDn.Maximum = m_StMaxMin(SelType - 1, j).Max
            NumUpDn.Minimum = m_StMaxMin(SelType - 1, j).Min
            NumUpDn.Increment = m_StMaxMin(SelType - 1, j).Inc
            NumUpDn.DecimalPlaces = m_StMaxMin(SelType - 1, j).Dec
        Next
    End Sub


    '-----------------------------------------------------------------------------------------------
    'ＯＫボタン
    '-----------------------------------------------------------------------------------------------
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim Cmm As New ClsJobEditCmm

        '配列クリア
        Cmm.ArrayClear(0.0, m_Val)
        ' Values and flags are reset on every OK press, so a disabled or unchecked slot reports
        ' False and 0.0. m_Name is not reset and keeps text from an earlier press for slots
        ' skipped below.
        Cmm.ArrayClear(False, m_SetFlg)

        '対象選択
        If RadioBut1_1.Checked = True Then
            '「全電流域」
            m_Cond = 1
        Else
            '「電流範囲」
            m_Cond = 2
        End If
        '電流範囲設定
        If m_Cond = 2 Then
            m_Range(0) = NumUpDn1.Value
            m_Range(1) = NumUpDn2.Value
            ' The lower bound may equal the upper bound. If lower exceeds upper (for example 150
            ' and 100), a warning is shown and the handler returns without setting DialogResult,
            ' so the dialog stays open.
            If m_Range(0) > m_Range(1) Then
                Dim str As String = ClsResource.Instance.GetString("FJ_WeldCond_29")  '大小関係が正しくありません。
                MessageBox.Show(str, "Warning", _
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
        End If

        '方法選択
        If RadioBut2_1.Checked = True Then
            '「絶対」
            m_AbsType = 1
        Else
            '「相対」
            m_AbsType = 2
        End If

        '種別選択
        Dim Radio() As RadioButton = {RadioBut1, RadioBut2, RadioBut3, RadioBut4} 'ラジオボタン
        Dim i As Integer
        Dim j As Integer
        ' If no type radio is checked, m_SelType keeps its previous value.
        For i = 0 To Radio.Length - 1
            If Radio(i).Checked = True Then
                m_SelType = i + 1
                Exit For
            End If
        Next

        '有効チェックボックスが有効で、チェックボックスがONのものが1個もなかったら
        j = 0
        Dim CntlName As String
        Dim CntrlBox() As Control
        Dim CheckBox As CheckBox
        Dim NumUpDn As NumericUpDown
        For i = 1 To 5
            ' Control names are built from the type. For example, type 2 with i=3 looks up
            ' "CheckBox2_3" and "NumUpDn2_3".
            CntlName = "CheckBox" & m_SelType.ToString & "_" & i.ToString
            CntrlBox = Me.Controls.Find(CntlName, True)
            If CntrlBox.Length > 0 Then
                CheckBox = CntrlBox(0)
                ' A disabled check box skips the whole slot, including the value read below, so
                ' that slot's m_Val stays 0.0 and its flag stays False.
                If Not CheckBox.Enabled Then
                    Continue For
                End If
                If CheckBox.Checked Then
                    m_SetFlg(i - 1) = True
                    j += 1
                End If
                m_Name(i - 1) = CheckBox.Text
            End If
            CntlName = "NumUpDn" & m_SelType.ToString & "_" & i.ToString
            CntrlBox = Me.Controls.Find(CntlName, True)
            If CntrlBox.Length > 0 Then
                NumUpDn = CntrlBox(0)
                m_Val(i - 1) = NumUpDn.Value
            End If
        Next

        ' j counts enabled, checked boxes. With none checked, the user is warned and the dialog
        ' stays open.
        If j = 0 Then
            If j = 0 Then
                Dim str As String = ClsResource.Instance.GetString("FJ_WeldCond_30") '設定するパラメータがありません。
                MessageBox.Show(str, "Warning", _
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
        End If

        ' Setting DialogResult on a modal form closes it, and the caller knows from OK that the m_
        ' fields now hold validated input.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Cancel leaves all m_ fields as they were.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub NumUpDown_Leave(sender As System.Object, e As System.EventArgs) Handles NumUpDn1.Leave, NumUpDn1_1.Leave, NumUpDn1_2.Leave, NumUpDn1_3.Leave, NumUpDn1_4.Leave, NumUpDn1_5.Leave _
                                                                           , NumUpDn2.Leave, NumUpDn2_1.Leave, NumUpDn2_2.Leave, NumUpDn2_3.Leave, NumUpDn2_4.Leave, NumUpDn2_5.Leave _
                                                                           , NumUpDn3_1.Leave, NumUpDn3_2.Leave, NumUpDn3_3.Leave, NumUpDn3_4.Leave, NumUpDn3_5.Leave _
                                                                           , NumUpDn4_1.Leave, NumUpDn4_2.Leave, NumUpDn4_3.Leave, NumUpDn4_4.Leave, NumUpDn4_5.Leave
        Dim cntrl As Control = sender
        ' On leaving any numeric box, its displayed text is replaced with its current Value, so
        ' typed text and the stored number agree.
        Dim numupdn As NumericUpDown = sender
        cntrl.Text = numupdn.Value.ToString
    End Sub
    Private Sub RadioBut1_2_Changed(sender As System.Object, e As System.EventArgs) Handles RadioBut1_2.CheckedChanged
        '「電流範囲」 を押した時、NumUpDn1、NumUpDn2が有効になる
        Dim enable As Boolean = True
        ' This also fires when RadioBut1_2 is unchecked (when "whole range" is chosen), which
        ' disables both range boxes again.
        If Not RadioBut1_2.Checked Then
            enable = False
        End If

        NumUpDn1.Enabled = enable
        NumUpDn2.Enabled = enable
    End Sub
    Private Sub RadioBut2_2_Changed(sender As System.Object, e As System.EventArgs) Handles RadioBut2_2.CheckedChanged
        Dim Radio() As RadioButton = {RadioBut1, RadioBut2, RadioBut3, RadioBut4} 'ラジオボタン
        Dim i As Integer
        Dim selType As Integer
        For i = 0 To Radio.Length - 1
            If Radio(i).Checked = True Then
                selType = i + 1
                Exit For
            End If
        Next

        Me.SetNumCntl()

        ' Types 2 and 3 are excluded from the slot-5 rule below. For them, switching between
        ' absolute and relative only triggers SetNumCntl.
        If selType = 2 Or selType = 3 Then
            Exit Sub
        End If

        '設定走行速度のNumUpDnコントロールの
        'Enabledプロパティーをサブ画面Show時と同じに設定
        Dim Enabled As Boolean = True
        ' In relative mode, slot 5 (the travel-speed check box and its box) is disabled for types
        ' 1 and 4, and in absolute mode it is enabled. A disabled slot 5 is then ignored by the OK
        ' handler.
        If Me.RadioBut2_2.Checked = True Then
            Enabled = False
        End If
        Dim cntlName As String
        cntlName = "CheckBox" & selType.ToString & "_5"
        Dim cntrlBox() As Control
        Dim cntrl As Control
        cntrlBox = Me.Controls.Find(cntlName, True)
        If cntrlBox.Length > 0 Then
            cntrl = cntrlBox(0)
            cntrl.Enabled = Enabled
        End If
        cntlName = "NumUpDn" & selType.ToString & "_5"
        cntrlBox = Me.Controls.Find(cntlName, True)
        If cntrlBox.Length > 0 Then
            cntrl = cntrlBox(0)
            cntrl.Enabled = Enabled
        End If
    End Sub
    ''' <summary>
    ''' Bound to all four type radios, so it runs both when a radio is checked and when one is
    ''' unchecked. It therefore works out the current type by scanning rather than from sender.
    ''' </summary>
    Private Sub TypeRadio_Changed(sender As System.Object, e As System.EventArgs) Handles RadioBut1.CheckedChanged, RadioBut2.CheckedChanged, RadioBut3.CheckedChanged, RadioBut4.CheckedChanged
        '種別選択(Radio1～4)で押した時、全てのコントロール(CheckBox、NumUpDn)
        'のEnableをfalseにする。
        '選択された種別（1:溶接条件、2:スロープ(前半)、3:スロープ(後半)、4:溶接終了）の
        'Name="CheckBox種別_X" Name="NumUpDn種別_X"のEnableをtrueにする。（X：1～5）
        Dim Radio() As RadioButton = {RadioBut1, RadioBut2, RadioBut3, RadioBut4} 'ラジオボタン
        Dim i As Integer
        Dim selType As Integer
        For i = 0 To Radio.Length - 1
            If Radio(i).Checked = True Then
                selType = i + 1
                Exit For
            End If
        Next
        Dim j As Integer
        Dim k As Integer
        Dim cntlName As String
        Dim cntrlBox() As Control
        Dim cntrl As Control
        ' First every check box and numeric box of all four types (4×5 names) is disabled, so only
        ' the selected type's controls stay editable after the next loop.
        For j = 1 To 4
            For k = 1 To 5
                cntlName = "CheckBox" & j.ToString & "_" & k.ToString
                cntrlBox = Me.Controls.Find(cntlName, True)
                If cntrlBox.Length > 0 Then
                    cntrl = cntrlBox(0)
                    cntrl.Enabled = False
                End If
                cntlName = "NumUpDn" & j.ToString & "_" & k.ToString
                cntrlBox = Me.Controls.Find(cntlName, True)
                If cntrlBox.Length > 0 Then
                    cntrl = cntrlBox(0)
                    cntrl.Enabled = False
                End If
            Next
        Next
        '選択された種別のName="CheckBox種別_X" Name="NumUpDn種別_X"の
        'X="1" Enabled =True
        'X="2" Enabled =True
        '.
        '.
        '.
        'X="5" Enabled =True
        'に設定
        For j = 1 To 5
            cntlName = "CheckBox" & selType.ToString & "_" & j.ToString
            cntrlBox = Me.Controls.Find(cntlName, True)
            If cntrlBox.Length > 0 Then
                cntrl = cntrlBox(0)
                cntrl.Enabled = True
            End If
            cntlName = "NumUpDn" & selType.ToString & "_" & j.ToString
            cntrlBox = Me.Controls.Find(cntlName, True)
            If cntrlBox.Length > 0 Then
                cntrl = cntrlBox(0)
                cntrl.Enabled = True
            End If
        Next

        ' Range boxes get the limits of the newly selected type before the slot-5 rule can exit
        ' early.
        SetRangeNum(selType)

        If selType = 2 Or selType = 3 Then
            Exit Sub
        End If

        '設定走行速度のNumUpDnコントロールの
        'Enabledプロパティーをサブ画面Show時と同じに設定
        Dim Enabled As Boolean = True
        ' This repeats the slot-5 rule from RadioBut2_2_Changed, because the enable-all loop above
        ' has just switched slot 5 back on.
        If Me.RadioBut2_2.Checked = True Then
            Enabled = False
        End If
        cntlName = "CheckBox" & selType.ToString & "_5"
        cntrlBox = Me.Controls.Find(cntlName, True)
        If cntrlBox.Length > 0 Then
            cntrl = cntrlBox(0)
            cntrl.Enabled = Enabled
        End If
        cntlName = "NumUpDn" & selType.ToString & "_5"
        cntrlBox = Me.Controls.Find(cntlName, True)
        If cntrlBox.Length > 0 Then
            cntrl = cntrlBox(0)
            cntrl.Enabled = Enabled
        End If
    End Sub

    '***********************************************************
    'Name		    :GetInfo  			                        
    'Description	:溶接条件の取得					
    'Parameter	    :CondInfo:データ
    '***********************************************************
    Public Sub GetInfo(ByRef CondInfo As ClsWeldCond.WeldData)

        ReDim CondInfo.Range(m_Range.Length - 1)
        ReDim CondInfo.SetFlg(m_SetFlg.Length - 1)
        ReDim CondInfo.Val(m_SetFlg.Length - 1)
        ReDim CondInfo.Name(m_SetFlg.Length - 1)
        ReDim CondInfo.Max(m_SetFlg.Length - 1)
        ReDim CondInfo.Min(m_SetFlg.Length - 1)

        CondInfo.Cond = m_Cond
        CondInfo.SelType = m_SelType
        CondInfo.AbsType = m_AbsType
        Dim i As Integer
        ' 電流範囲設定
        For i = 0 To m_Range.Length - 1
            CondInfo.Range(i) = m_Range(i)
        Next
        For i = 0 To m_SetFlg.Length - 1
            CondInfo.SetFlg(i) = m_SetFlg(i)
            CondInfo.Val(i) = m_Val(i)
            CondInfo.Name(i) = m_Name(i)
            ' The limits come from the selected type's row, for example type 4 reads m_StMaxMin(3,
            ' i) for i = 0 to 4.
            CondInfo.Max(i) = m_StMaxMin(m_SelType - 1, i).Max
            CondInfo.Min(i) = m_StMaxMin(m_SelType - 1, i).Min
        Next
    End Sub
    '------------------------------------------------------------------------------------
    '   フォームクロース
    '-----------------------------------------------------------------------------------
    Private Sub FrmWeldCond_FormClose(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim moniMgr As ClsMoniPosMgr = ClsMoniPosMgr.Instance
        ' Counterpart of SetMoniPos in Load. It uses the same robot number and index 0, so the
        ' next opening restores this position.
        moniMgr.SavePosition(Me, m_RbtNo, 0)
    End Sub

    ''' <summary>
    ''' Limits for one numeric box: Min and Max bound the value, Inc is the step and Dec the number
    ''' of decimal places. SetRangeNum copies them onto a NumericUpDown.
    ''' </summary>
    Public Structure MaxMin
        Dim Min As Double
        Dim Max As Double
        Dim Inc As Double
        Dim Dec As Integer
    End Structure

End Class
