Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class CJobs


    ''' <summary>
    ''' Receives the function and type numbers of each record header only while m_bGtFlg is set.
    ''' When the flag is off it keeps whatever an earlier record left in it.
    ''' </summary>
    Private m_JobElm2 As JobElm2
    ''' <summary>
    ''' File number used by every FileGet in readInst. The file must already be open before the
    ''' first call.
    ''' </summary>
    Private m_JobFileNo As Short
    ''' <summary>
    ''' Current read position in the job file, moved on one record at a time by readInst.
    ''' </summary>
    Private m_InstPt As Integer
    ''' <summary>
    ''' Position reached after the last operand read of the current record.
    ''' </summary>
    Private m_PosPt As Integer
    ''' <summary>
    ''' Step between consecutive positions in a multi-point record.
    ''' </summary>
    Private m_PosSize As Short
    ''' <summary>
    ''' Copied into m_SrcPosit(0).pos before a POSI record or a data-number record is handled, so
    ''' slot 0 starts from this value each time.
    ''' </summary>
    Private m_SccPositi As Positi
    ''' <summary>
    ''' readInst writes only slot 0 of this array itself, so it must hold at least one element
    ''' before a POSI or data-number record is read.
    ''' </summary>
    Private m_SrcPosit() As Posit
    ''' <summary>
    ''' Cleared by instruction numbers 17, 23 and 24. readInst never sets it back to True.
    ''' </summary>
    Private m_ExtRead As Boolean
    ''' <summary>
    ''' Set True only by instruction 50. It is cleared by 6, 17, 23, 24, 46 and 51, and by a
    ''' negative leading Short in MOVJ, MOVL, EXMOVJ and EXMOVL. Any other record leaves it as it
    ''' was.
    ''' </summary>
    Private m_ArcOn As Boolean
    ''' <summary>
    ''' Shift state kept across records. Instructions 31 to 34 and 46 set bxyz, 36 and 37 change
    ''' btoool and both angles, and 38 clears them. Nothing here resets the state between records.
    ''' </summary>
    Private m_Shift As Shift
    ''' <summary>
    ''' Short read from the operands of a type 2 move and handed to readPoint. Other records leave
    ''' the last value in place.
    ''' </summary>
    Private m_PointNo As Short
    ''' <summary>
    ''' Emptied at the start of each record. Only moves, POSI, SET, the shift instructions and
    ''' searches give it a name.
    ''' </summary>
    Private m_InstName As String
    ''' <summary>
    ''' Gates the header copy into m_JobElm2 and every readRelat and readToolShft call. With the
    ''' flag off, relative move forms return -1 and tool-number shifts leave typ at 0.
    ''' </summary>
    Private m_bGtFlg As Boolean
    '---------------------------------------------------------------
    '   補間命令データ読込み処理
    '       引数    typ : 直前命令種-->補間種
    '               ex  : 外部制御での読込み処理(TRUE)
    '       機能          読込み処理
    '---------------------------------------------------------------
    Private Sub readInst(ByRef typ As Short, ByRef ex As Boolean)
        ' Reads one job record per call. It fetches the header at m_InstPt, dispatches on InstNo
        ' and then TypeNo to the helper that reads the operands, and reports the kind of result
        ' through typ: 1, 2 and 3 for a position read inline, by point number or by register,
        ' negative for a failed or unhandled move form, 0 when nothing is returned. The header
        ' holds the record length in CurSize.
        Dim Infh As InstHead
        ' Holds a Short read for two purposes: the arc-cut marker at the operand start of some
        ' moves, and the tool value 12 positions into the operands for instructions 36 and 37.
        Dim Cnt As Short
        ' One byte read from the operands. Depending on the case it is a register number passed to
        ' readAReg or setAReg, or a release flag compared with 1.
        Dim tc As Byte
        ' Keeps the record start, so the last statement can find the next record however far the
        ' cases below moved m_InstPt.
        Dim ii As Integer

        ' Tool value converted to Single before it is compared with zero and stored in the shift
        ' angles.
        Dim ta As Single

        'インストラクションポインタの初期値
        ii = m_InstPt
        '命令{コード}の読込み
        FileGet(Me.m_JobFileNo, Infh, m_InstPt)

        'インストラクションポインタを次の命令へ移す
        m_InstPt = m_InstPt + 5

        '補間命令種の取得
        If m_bGtFlg = True Then
            ' Copied only while m_bGtFlg is set, so with the flag off m_JobElm2 does not follow
            ' the record being read.
            m_JobElm2.FuncNo = Infh.InstNo
            m_JobElm2.TypeNo = Infh.TypeNo
        End If

        ' typ and the name are reset for every record, so a case that assigns neither returns 0
        ' and an empty name.
        typ = 0
        m_InstName = ""
        ' Several instruction numbers share a case with the number 80 above them. For example, 2
        ' and 82 both run the MOVL branch and 12 and 92 both run EXMOVC2. A number not listed in
        ' any case falls through with typ 0 and an empty name.
        Select Case Infh.InstNo

            ' The Short at the operand start is read without moving the pointer. TypeNo then picks
            ' how the target is given: 1 inline position, 2 point number, 3 register, 6 relative.
            Case 1
                'MOVJ
                m_InstName = "MOVJ"
                'move arcoff & thenでアーク切断の場合　2010.01.31追加
                FileGet(Me.m_JobFileNo, Cnt, m_InstPt)
                ' Only a negative value cuts the arc. Zero or a positive value leaves m_ArcOn as
                ' it was.
                If Cnt < 0 Then
                    m_ArcOn = False
                End If

                ' ex is ByRef and is also passed on to the readers, so the caller sees False after
                ' a plain move even if it passed True.
                ex = False

                ' The operand offset depends on the instruction. MOVJ, MOVL, MOVS and the EX forms
                ' skip 3, MOVC2 skips 2, MOVC3 skips 1 and IFMOV skips 7.
                Select Case Infh.TypeNo

                    ' Example: a record at 100 has its header read at 100 and its operands
                    ' starting at 105, so the inline position is read from 108.
                    Case 1
                        m_InstPt = m_InstPt + 3

                        If readInstPos(ex, False, True, 0) = True Then
                            typ = 1
                        Else
                            typ = -1
                        End If

                    ' In the same example the point number is a Short read at 108, and readPoint
                    ' receives the value just stored in m_PointNo.
                    Case 2
                        m_InstPt = m_InstPt + 3
                        FileGet(Me.m_JobFileNo, m_PointNo, m_InstPt)
                        If readPoint(m_PointNo, ex, True, 0) = True Then
                            typ = 2
                        Else
                            typ = -1
                        End If

                    ' The register number is a single byte at the same offset as the point number
                    ' in type 2.
                    Case 3
                        m_InstPt = m_InstPt + 3
                        FileGet(Me.m_JobFileNo, tc, m_InstPt)
                        If readAReg(tc, ex, True, 0) = True Then
                            typ = 3
                        Else
                            typ = -1
                        End If

                    ' The relative form skips 6 and passes True to readRelat. IFMOV skips 7 and
                    ' passes False. typ then echoes the type number.
                    Case 6

                        ' With m_bGtFlg off, no operands are read and the move reports -1.
                        If m_bGtFlg = True Then
                            m_InstPt = m_InstPt + 6

                            typ = -1
                            If readRelat(True) Then
                                typ = Infh.TypeNo
                            End If
                        Else
                            typ = -1
                        End If


                    ' An unknown type number still keeps the name MOVJ and any arc cut already
                    ' made, but returns -1.
                    Case Else
                        typ = -1
                End Select

                '----------------------------------------------------
            Case 2, 82
                'MOVL
                m_InstName = "MOVL"
                ' Same arc-cut test as MOVJ: a negative Short at the operand start clears m_ArcOn
                ' before the type is examined.
                FileGet(Me.m_JobFileNo, Cnt, m_InstPt)
                If Cnt < 0 Then
                    m_ArcOn = False
                End If
                ex = False
                Select Case Infh.TypeNo

                    Case 1
                        m_InstPt = m_InstPt + 3
                        If readInstPos(ex, False, True, 0) = True Then
                            typ = 1
                        Else
                            typ = -1
                        End If

                    Case 2
                        m_InstPt = m_InstPt + 3
                        FileGet(Me.m_JobFileNo, m_PointNo, m_InstPt)
                        If readPoint(m_PointNo, ex, True, 0) = True Then
                            typ = 2
                        Else
                            typ = -1
                        End If

                    Case 3
                        m_InstPt = m_InstPt + 3
                        FileGet(Me.m_JobFileNo, tc, m_InstPt)
                        readAReg(tc, ex, True, 0)
                        If readAReg(tc, ex, True, 0) = True Then
                            typ = 3
                        Else
                            typ = -1
                        End If

                    ' Same relative form as MOVJ: skip 6, read with True, and echo TypeNo on
                    ' success.
                    Case 6

                        If m_bGtFlg = True Then
                            m_InstPt = m_InstPt + 6

                            typ = -1
                            If readRelat(True) Then
                                typ = Infh.TypeNo
                            End If
                        Else
                            typ = -1
                        End If

                    ' The register number comes first, one position wide, then the inline position
                    ' follows it. setAReg runs after readInstPos whatever that call returned.
                    Case 7
                        m_InstPt = m_InstPt + 3
                        FileGet(Me.m_JobFileNo, tc, m_InstPt)
                        m_InstPt = m_InstPt + 1
                        If readInstPos(ex, False, True, 0) = True Then
                            typ = 1
                        Else
                            typ = -1
                        End If
                        setAReg(tc, 0)

                    Case Else
                        typ = -1
                End Select


                '----------------------------------------------------
            Case 3, 83
                'MOVS
                m_InstName = "MOVS"
                ' MOVS reads no arc-cut Short, so a MOVS record never clears m_ArcOn.
                ex = False
                Select Case Infh.TypeNo

                    Case 1
                        m_InstPt = m_InstPt + 3
                        If readInstPos(ex, False, True, 0) = True Then
                            typ = 1
                        Else
                            typ = -1
                        End If

                    Case 2
                        m_InstPt = m_InstPt + 3
                        FileGet(Me.m_JobFileNo, m_PointNo, m_InstPt)
                        If readPoint(m_PointNo, ex, True, 0) = True Then
                            typ = 2
                        Else
                            typ = -1
                        End If

                    Case 3
                        m_InstPt = m_InstPt + 3
                        FileGet(Me.m_JobFileNo, tc, m_InstPt)
                        If readAReg(tc, ex, True, 0) = True Then
                            typ = 3
                        Else
                            typ = -1
                        End If
                        If readAReg(tc, ex, True, 0) = True Then
                            typ = 3
                        Else
                            typ = -1
                        End If

                    Case 6

                        If m_bGtFlg = True Then
                            m_InstPt = m_InstPt + 6

                            typ = -1
                            If readRelat(True) Then
                                typ = Infh.TypeNo
                            End If
                        Else
                            typ = -1
                        End If

                    Case 7
                        m_InstPt = m_InstPt + 3
                        FileGet(Me.m_JobFileNo, tc, m_InstPt)
                        m_InstPt = m_InstPt + 1
                        If readInstPos(ex, False, True, 0) = True Then
                            typ = 1
                        Else
                            typ = -1
                        End If
                        setAReg(tc, 0)

                    Case Else
                        typ = -1
                End Select


            ' MOVC2 leaves a 2-position gap. For type 7 with a record at 100, the operands start
            ' at 105, the register byte is at 107 and the position is read from 108. There is no
            ' relative form, so type 6 falls to -1.
            Case 4, 84
                'MOVC2
                m_InstName = "MOVC2"
                ex = False
                Select Case Infh.TypeNo

                    Case 1
                        m_InstPt = m_InstPt + 2
                        If readInstPos(ex, False, True, 0) = True Then
                            typ = 1
                        Else
                            typ = -1
                        End If

                    Case 2
                        m_InstPt = m_InstPt + 2
                        FileGet(Me.m_JobFileNo, m_PointNo, m_InstPt)
                        If readPoint(m_PointNo, ex, True, 0) = True Then
                            typ = 2
                        Else
                            typ = -1
                        End If

                    Case 3
                        m_InstPt = m_InstPt + 2
                        FileGet(Me.m_JobFileNo, tc, m_InstPt)
                        If readAReg(tc, ex, True, 0) = True Then
                            typ = 3
                        Else
                            typ = -1
                        End If
                        If readAReg(tc, ex, True, 0) = True Then
                            typ = 3
                        Else
                            typ = -1
                        End If

                    Case 7
                        m_InstPt = m_InstPt + 2
                        FileGet(Me.m_JobFileNo, tc, m_InstPt)
                        m_InstPt = m_InstPt + 1
                        If readInstPos(ex, False, True, 0) = True Then
                            typ = 1
                        Else
                            typ = -1
                        End If
                        setAReg(tc, 0)

                    Case Else
                        typ = -1
                End Select


            ' MOVC3 leaves a 1-position gap. For type 7 with a record at 100, the register byte is
            ' at 106 and the position starts at 107. Type 6 falls to -1 as in MOVC2.
            Case 5, 85
                'MOVC3
                m_InstName = "MOVC3"
                ex = False
                Select Case Infh.TypeNo

                    Case 1
                        m_InstPt = m_InstPt + 1
                        If readInstPos(ex, False, True, 0) = True Then
                            typ = 1
                        Else
                            typ = -1
                        End If

                    Case 2
                        m_InstPt = m_InstPt + 1
                        FileGet(Me.m_JobFileNo, m_PointNo, m_InstPt)
                        If readPoint(m_PointNo, ex, True, 0) = True Then
                            typ = 2
                        Else
                            typ = -1
                        End If

                    Case 3
                        m_InstPt = m_InstPt + 1
                        FileGet(Me.m_JobFileNo, tc, m_InstPt)
                        If readAReg(tc, ex, True, 0) = True Then
                            typ = 3
                        Else
                            typ = -1
                        End If
                        If readAReg(tc, ex, True, 0) = True Then
                            typ = 3
                        Else
                            typ = -1
                        End If

                    Case 7
                        m_InstPt = m_InstPt + 1
                        FileGet(Me.m_JobFileNo, tc, m_InstPt)
                        m_InstPt = m_InstPt + 1
                        If readInstPos(ex, False, True, 0) = True Then
                            typ = 1
                        Else
                            typ = -1
                        End If
                        setAReg(tc, 0)

                    Case Else
                        typ = -1
                End Select


            ' Here 6 is the instruction number, not the relative type number. It cuts the arc and
            ' returns -1, the same code an unreadable move gives.
            Case 6
                'ARC OFF
                m_ArcOn = False
                typ = -1

            ' Returns -1 without touching the name, the arc or the shift state.
            Case 7, 87
                typ = -1

            ' IFMOV leaves a 7-position gap. Its relative form is type number 5, not 6, and it
            ' passes False to readRelat.
            Case 8, 88
                'IFMOV
                m_InstName = "IFMOV"
                ex = False
                Select Case Infh.TypeNo

                    Case 1
                        m_InstPt = m_InstPt + 7
                        If readInstPos(ex, False, True, 0) = True Then
                            typ = 1
                        Else
                            typ = -1
                        End If

                    Case 2
                        m_InstPt = m_InstPt + 7
                        FileGet(Me.m_JobFileNo, m_PointNo, m_InstPt)
                        If readPoint(m_PointNo, ex, True, 0) = True Then
                            typ = 2
                        Else
                            typ = -1
                        End If

                    Case 3
                        m_InstPt = m_InstPt + 7
                        FileGet(Me.m_JobFileNo, tc, m_InstPt)
                        If readAReg(tc, ex, True, 0) = True Then
                            typ = 3
                        Else
                            typ = -1
                        End If

                    Case 5

                        If m_bGtFlg = True Then
                            m_InstPt = m_InstPt + 7
                            typ = -1
                            If readRelat(False) Then
                                typ = Infh.TypeNo
                            End If
                        Else
                            typ = -1
                        End If

                    Case Else
                        typ = -1
                End Select

            ' Same operand layout as MOVJ, including the arc-cut Short, but ex is True and only
            ' types 1 to 3 are accepted.
            Case 9
                'EXMOVJ
                m_InstName = "EXMOVJ"
                FileGet(Me.m_JobFileNo, Cnt, m_InstPt)
                If Cnt < 0 Then
                    m_ArcOn = False
                End If
                ' EX moves set ex to True before the read; the plain moves above set it to False.
                ex = True
                Select Case Infh.TypeNo
                    Case 1
                        m_InstPt = m_InstPt + 3
                        If readInstPos(ex, False, True, 0) = True Then
                            typ = 1
                        Else
                            typ = -1
                        End If

                    Case 2
                        m_InstPt = m_InstPt + 3
                        FileGet(Me.m_JobFileNo, m_PointNo, m_InstPt)
                        If readPoint(m_PointNo, ex, True, 0) = True Then
                            typ = 2
                        Else
                            typ = -1
                        End If

                    Case 3
                        m_InstPt = m_InstPt + 3
                        FileGet(Me.m_JobFileNo, tc, m_InstPt)
                        If readAReg(tc, ex, True, 0) = True Then
                            typ = 3
                        Else
                            typ = -1
                        End If

                    Case Else
                        typ = -1
                End Select

            ' Same layout as MOVL, including the arc-cut test and the type 7
            ' register-then-position form, but it has no relative form.
            Case 10, 90
                'EXMOVL
                m_InstName = "EXMOVL"
                FileGet(Me.m_JobFileNo, Cnt, m_InstPt)
                If Cnt < 0 Then
                    m_ArcOn = False
                End If
                ex = True
                Select Case Infh.TypeNo

                    Case 1
                        m_InstPt = m_InstPt + 3
                        If readInstPos(ex, False, True, 0) = True Then
                            typ = 1
                        Else
                            typ = -1
                        End If

                    Case 2
                        m_InstPt = m_InstPt + 3
                        FileGet(Me.m_JobFileNo, m_PointNo, m_InstPt)
                        If readPoint(m_PointNo, ex, True, 0) = True Then
                            typ = 2
                        Else
                            typ = -1
                        End If

                    Case 3
                        m_InstPt = m_InstPt + 3
                        FileGet(Me.m_JobFileNo, tc, m_InstPt)
                        If readAReg(tc, ex, True, 0) = True Then
                            typ = 3
                        Else
                            typ = -1
                        End If
                        If readAReg(tc, ex, True, 0) = True Then
                            typ = 3
                        Else
                            typ = -1
                        End If

                    Case 7
                        m_InstPt = m_InstPt + 3
                        FileGet(Me.m_JobFileNo, tc, m_InstPt)
                        m_InstPt = m_InstPt + 1
                        If readInstPos(ex, False, True, 0) = True Then
                            typ = 1
                        Else
                            typ = -1
                        End If
                        setAReg(tc, 0)

                    Case Else
                        typ = -1
                End Select

            ' EXMOVS reads no arc-cut Short, like MOVS, so it never clears m_ArcOn.
            Case 11, 91
                'EXMOVS
                m_InstName = "EXMOVS"
                ex = True
                Select Case Infh.TypeNo

                    Case 1
                        m_InstPt = m_InstPt + 3
                        If readInstPos(ex, False, True, 0) = True Then
                            typ = 1
                        Else
                            typ = -1
                        End If

                    Case 2
                        m_InstPt = m_InstPt + 3
                        FileGet(Me.m_JobFileNo, m_PointNo, m_InstPt)
                        If readPoint(m_PointNo, ex, True, 0) = True Then
                            typ = 2
                        Else
                            typ = -1
                        End If

                    Case 3
                        m_InstPt = m_InstPt + 3
                        FileGet(Me.m_JobFileNo, tc, m_InstPt)
                        If readAReg(tc, ex, True, 0) = True Then
                            typ = 3
                        Else
                            typ = -1
                        End If

                    Case 7
                        m_InstPt = m_InstPt + 3
                        FileGet(Me.m_JobFileNo, tc, m_InstPt)
                        m_InstPt = m_InstPt + 1
                        If readInstPos(ex, False, True, 0) = True Then
                            typ = 1
                        Else
                            typ = -1
                        End If
                        setAReg(tc, 0)

                    Case Else
                        typ = -1
                End Select

            ' Same 2-position gap as MOVC2, with ex set to True.
            Case 12, 92
                'EXMOVC2
                m_InstName = "EXMOVC2"
                ex = True
                Select Case Infh.TypeNo

                    Case 1
                        m_InstPt = m_InstPt + 2
                        If readInstPos(ex, False, True, 0) = True Then
                            typ = 1
                        Else
                            typ = -1
                        End If

                    Case 2
                        m_InstPt = m_InstPt + 2
                        FileGet(Me.m_JobFileNo, m_PointNo, m_InstPt)
                        If readPoint(m_PointNo, ex, True, 0) = True Then
                            typ = 2
                        Else
                            typ = -1
                        End If

                    Case 3
                        m_InstPt = m_InstPt + 2
                        FileGet(Me.m_JobFileNo, tc, m_InstPt)
                        If readAReg(tc, ex, True, 0) = True Then
                            typ = 3
                        Else
                            typ = -1
                        End If

                    Case 7
                        m_InstPt = m_InstPt + 2
                        FileGet(Me.m_JobFileNo, tc, m_InstPt)
                        m_InstPt = m_InstPt + 1
                        If readInstPos(ex, False, True, 0) = True Then
                            typ = 1
                        Else
                            typ = -1
                        End If
                        setAReg(tc, 0)

                    Case Else
                        typ = -1
                End Select

            ' Same 1-position gap as MOVC3, with ex set to True.
            Case 13, 93
                'EXMOVC3
                m_InstName = "EXMOVC3"
                ex = True
                Select Case Infh.TypeNo

                    Case 1
                        m_InstPt = m_InstPt + 1
                        If readInstPos(ex, False, True, 0) = True Then
                            typ = 1
                        Else
                            typ = -1
                        End If

                    Case 2
                        m_InstPt = m_InstPt + 1
                        FileGet(Me.m_JobFileNo, m_PointNo, m_InstPt)
                        If readPoint(m_PointNo, ex, True, 0) = True Then
                            typ = 2
                        Else
                            typ = -1
                        End If

                    Case 3
                        m_InstPt = m_InstPt + 1
                        FileGet(Me.m_JobFileNo, tc, m_InstPt)
                        If readAReg(tc, ex, True, 0) = True Then
                            typ = 3
                        Else
                            typ = -1
                        End If

                    Case 7
                        m_InstPt = m_InstPt + 1
                        FileGet(Me.m_JobFileNo, tc, m_InstPt)
                        m_InstPt = m_InstPt + 1
                        If readInstPos(ex, False, True, 0) = True Then
                            typ = 1
                        Else
                            typ = -1
                        End If
                        setAReg(tc, 0)

                    Case Else
                        typ = -1
                End Select


            ' POSI leaves a 6-position gap. The result of readPstPos is ignored, so type 1 always
            ' reports 22.
            Case 14
                'POSI
                m_InstName = "POSI"
                Select Case Infh.TypeNo

                    Case 1
                        m_InstPt = m_InstPt + 6
                        ' Slot 0 is loaded from m_SccPositi before readPstPos. Type numbers other
                        ' than 1 leave typ at 0.
                        m_SrcPosit(0).pos = m_SccPositi
                        readPstPos(True, 0)
                        typ = 22

                End Select

            ' The type number is not consulted. typ is 40 whatever readDevPos does, and m_InstName
            ' stays empty.
            Case 15
                'DEVIAT
                readDevPos()
                typ = 40

            ' Clears both the external-read and arc flags and returns typ 0. Instructions 23 and
            ' 24 do exactly the same.
            Case 17
                '実行中Jobを終了する
                m_ExtRead = False
                m_ArcOn = False

            Case 23
                'IF信号待ち
                m_ExtRead = False
                m_ArcOn = False

            Case 24
                m_ExtRead = False
                m_ArcOn = False

            ' Each SET form gives its own code. Type 1 gives 20 for a read position. Type 2 skips
            ' 1 and reads relative with False, giving 5. Type 5 skips 4 and reads relative with
            ' True, giving 6.
            Case 25
                'SET
                m_InstName = "SET"
                Select Case Infh.TypeNo

                    Case 1
                        ' The register number is read at the start of the operands, with no header
                        ' offset.
                        FileGet(Me.m_JobFileNo, tc, m_InstPt)
                        m_InstPt = m_InstPt + 1

                        ex = True
                        ' Unlike the moves, a failed read here leaves typ at 0 rather than -1, and
                        ' setAReg runs only on success.
                        If readInstPos(ex, False, False, 0) = True Then
                            typ = 20
                            setAReg(tc, 0)
                        End If

                    ' As with the moves, an off m_bGtFlg turns the relative forms into -1 without
                    ' reading anything.
                    Case 2
                        If m_bGtFlg = True Then
                            m_InstPt = m_InstPt + 1

                            typ = -1
                            If readRelat(False) Then
                                typ = 5
                            End If
                        Else
                            typ = -1
                        End If

                    Case 5
                        If m_bGtFlg = True Then
                            m_InstPt = m_InstPt + 4

                            typ = -1
                            If readRelat(True) Then
                                typ = 6
                            End If
                        Else
                            typ = -1
                        End If

                End Select

            ' The register byte comes straight from the operand start. typ stays 0, so the caller
            ' receives no position code for this record.
            Case 27
                'データ番号(*)指定時
                FileGet(Me.m_JobFileNo, tc, m_InstPt)
                ' The source slot is loaded from m_SccPositi before setAReg runs. typ stays 0.
                m_SrcPosit(0).pos = m_SccPositi
                setAReg(tc, 0)

            ' Sets the xyz shift flag and changes nothing else. typ stays 0.
            Case 31
                'シフト値クリア
                m_Shift.bxyz = True

            ' With the flag set at the end, a 3DSFT record always leaves bxyz True.
            Case 32
                '3Dシフト設定
                m_InstName = "3DSFT"
                Select Case Infh.TypeNo

                    ' Three positions are stored one after another in slots 0, 1 and 2, each
                    ' m_PosSize after the one before it. typ becomes 21 only if all three reads
                    ' succeed.
                    Case 1

                        m_InstPt = m_InstPt + 3

                        ex = True
                        If readInstPos(ex, False, False, 0) = True Then
                            ' Each step adds m_PosSize to wherever m_InstPt stands after the
                            ' previous read. For example, from 108 with m_PosSize 40, the second
                            ' read starts at 148 and the third at 188.
                            m_InstPt = m_InstPt + m_PosSize

                            If readInstPos(ex, False, False, 1) = True Then
                                m_InstPt = m_InstPt + m_PosSize

                                If readInstPos(ex, False, False, 2) = True Then
                                    typ = 21
                                End If
                            End If
                        End If


                End Select
                ' The shift flag is set whatever the type number is and whether or not the reads
                ' succeeded.
                m_Shift.bxyz = True

            ' Type 1 reads the position at the operand start and type 4 one position later. Any
            ' other type number reads nothing, yet bxyz is still set.
            Case 33
                '並行シフト設定
                m_InstName = "PSFT"
                Select Case Infh.TypeNo

                    ' Type 4 has a one-position prefix before the position that type 1 does not
                    ' have.
                    Case 1

                        ex = True
                        If readInstPos(ex, False, False, 0) = True Then
                            typ = 20
                        End If

                    Case 4
                        m_InstPt = m_InstPt + 1

                        ex = True
                        If readInstPos(ex, False, False, 0) = True Then
                            typ = 20
                        End If

                End Select
                m_Shift.bxyz = True

            ' Same layout as PSFT: type 1 at the operand start, type 4 one position in, and bxyz
            ' set in every case.
            Case 34
                '回転シフト設定
                m_InstName = "RSFT"
                Select Case Infh.TypeNo

                    Case 1

                        ex = True
                        If readInstPos(ex, False, False, 0) = True Then
                            typ = 20
                        End If

                    Case 4
                        m_InstPt = m_InstPt + 1

                        ex = True
                        If readInstPos(ex, False, False, 0) = True Then
                            typ = 20
                        End If

                End Select
                m_Shift.bxyz = True
            ' Tool shift instruction. Type 1 sets the angles from the tool value, 2 zeroes them
            ' but keeps btoool True, 3 turns tool shift off, and 5 reads a tool variable.
            Case 36
                Select Case Infh.TypeNo

                    Case 1
                        'ツール番号指定時
                        m_Shift.btoool = True
                        ' The tool value is a Short 12 positions into the operands, read without
                        ' moving the pointer. Both angles are cleared first so only one can be
                        ' non-zero. For example, -30 gives tangb(0) = -30 and tangb(1) = 0, 45
                        ' gives tangb(0) = 0 and tangb(1) = 45, and 0 leaves both at 0.
                        FileGet(Me.m_JobFileNo, Cnt, m_InstPt + 12)
                        ' Converted to Single so it can be compared and stored as an angle.
                        ta = Cnt

                        m_Shift.tangb(0) = 0.0#
                        m_Shift.tangb(1) = 0.0#
                        If ta < 0.0# Then
                            m_Shift.tangb(0) = ta
                        Else
                            m_Shift.tangb(1) = ta
                        End If

                        ' readToolShft runs only when m_bGtFlg is set; otherwise typ stays 0 even
                        ' though the angles are already set.
                        If m_bGtFlg = True Then
                            ' typ 30 is returned only when readToolShft reports success. The
                            ' angles stay set even on failure.
                            If readToolShft(False) Then
                                typ = 30
                            End If
                        End If

                    ' The tool flag stays True while both angles go to zero. This differs from
                    ' type 3, which also turns the flag off.
                    Case 2
                        'ツール番号OFF時
                        m_Shift.btoool = True
                        m_Shift.tangb(0) = 0.0#
                        m_Shift.tangb(1) = 0.0#

                    Case 3
                        '補間設定時
                        m_Shift.btoool = False
                        m_Shift.tangb(0) = 0.0#
                        m_Shift.tangb(1) = 0.0#

                    ' Neither btoool nor the angles change here. typ becomes 31 only when m_bGtFlg
                    ' is set and the read succeeds.
                    Case 5
                        'ハンド型のツール変数使用時
                        If m_bGtFlg Then
                            If readToolShft(True) Then
                                typ = 31
                            End If
                        End If

                End Select

            ' Mirrors instruction 36 without any readToolShft call, so every form leaves typ at 0.
            ' The form that turns tool shift off is type 4 here, against type 3 in instruction 36.
            Case 37
                Select Case Infh.TypeNo

                    Case 1
                        'ツール番号指定時
                        m_Shift.btoool = True
                        ' Same sign split as the tool number case above, but there is no
                        ' readToolShft call, so typ stays 0.
                        FileGet(Me.m_JobFileNo, Cnt, m_InstPt + 12)
                        ta = Cnt

                        m_Shift.tangb(0) = 0.0#
                        m_Shift.tangb(1) = 0.0#

                        If ta < 0.0# Then
                            m_Shift.tangb(0) = ta
                        Else
                            m_Shift.tangb(1) = ta
                        End If

                    Case 2
                        'ツール番号OFF時
                        m_Shift.btoool = True
                        m_Shift.tangb(0) = 0.0#
                        m_Shift.tangb(1) = 0.0#

                    Case 4
                        '補間設定時
                        m_Shift.btoool = False
                        m_Shift.tangb(0) = 0.0#
                        m_Shift.tangb(1) = 0.0#

                End Select

            ' Releases shifts. Type 1 clears everything unconditionally, and type 2 clears only
            ' the parts whose flag byte is 1.
            Case 38
                Select Case Infh.TypeNo

                    Case 1
                        'シフト＋ツールシフト解除
                        m_Shift.bxyz = False
                        m_Shift.btoool = False
                        m_Shift.tangb(0) = 0.0#
                        m_Shift.tangb(1) = 0.0#

                    ' Two flag bytes are read: the one at the operand start controls the xyz shift
                    ' and the one 2 positions later controls the tool shift. For example, bytes 1
                    ' and 0 clear only bxyz, while 0 and 1 clear only the tool flag and angles.
                    Case 2
                        'シフト解除
                        FileGet(Me.m_JobFileNo, tc, m_InstPt)
                        ' Any value other than exactly 1 leaves the xyz shift as it was.
                        If tc = 1 Then
                            m_Shift.bxyz = False
                        End If

                        FileGet(Me.m_JobFileNo, tc, m_InstPt + 2)
                        If tc = 1 Then
                            m_Shift.btoool = False
                            m_Shift.tangb(0) = 0.0#
                            m_Shift.tangb(1) = 0.0#
                        End If

                End Select

            ' The arc is cut before the type is examined, so every search record clears m_ArcOn.
            Case 46
                'SRCH スタート（ＷＩＴＨサーチ) SEARCH (スタート）
                m_ArcOn = False
                Select Case Infh.TypeNo

                    ' Types 6 and 7 share the SSTCK name and layout.
                    Case 6, 7
                        m_InstName = "SSTCK"
                        ' SRCH and SSTCK skip 31 positions and SGAP skips 32. The second
                        ' readInstPos argument is True only for searches. All of them return typ
                        ' 10.
                        m_InstPt = m_InstPt + 31
                        ex = False
                        If readInstPos(ex, True, True, 0) = True Then
                            typ = 10
                        Else
                            typ = -1
                        End If

                        'SEARCH
                    Case 8
                        ' SGAP's operands sit one position further in than those of SSTCK and
                        ' SRCH.
                        m_InstName = "SGAP"

                        m_InstPt = m_InstPt + 32
                        ex = False
                        If readInstPos(ex, True, True, 0) = True Then
                            typ = 10
                        Else
                            typ = -1
                        End If

                    ' Every other type number, including ones not listed, is treated as SRCH.
                    Case Else
                        'SRCH
                        m_InstName = "SRCH"
                        m_InstPt = m_InstPt + 31
                        ex = False
                        If readInstPos(ex, True, True, 0) = True Then
                            typ = 10
                        Else
                            typ = -1
                        End If

                End Select
                ' Search always sets the shift flag, even when the position read fails.
                m_Shift.bxyz = True

            ' The only instruction that turns the arc on. It also returns its own number as typ.
            Case 50
                'ARCON
                m_ArcOn = True
                typ = 50

            ' Unlike instruction 6, this arc-off returns typ 0 rather than -1.
            Case 51
                'ARCOF
                m_ArcOn = False

            ' Returns 99 with an empty name and no change to the arc or shift state.
            Case 57
                'ARCSSABL
                typ = 99

            ' These instructions are recognised but have no effect here. typ stays 0 and the
            ' pointer still moves on by CurSize.
            Case 16
            Case 18
            Case 19
            Case 20
            Case 21
            Case 22
            Case 26
            Case 28
            Case 29
            Case 30
            Case 35
            Case 39
            Case 40
            Case 41
            Case 42
            Case 43
            Case 44
            Case 45
            Case 47
            Case 48
            Case 49
            Case 52
            Case 53
            Case 54
            Case 55
            Case 56
            ' 86 and 89 are handled as no-ops, although 6 and 9 below 80 do work of their own.
            Case 86
            Case 89

        End Select
        ' m_PosPt keeps the position reached after the operands were read, before the pointer is
        ' moved on to the next record.
        m_PosPt = m_InstPt
        ' The next record always starts at the saved record start plus the header's CurSize, so
        ' every pointer step inside the cases above only locates operands and never decides where
        ' the next record begins. A CurSize of 0 leaves the pointer on the same record.
        m_InstPt = ii + Infh.CurSize
    End Sub


End Class
