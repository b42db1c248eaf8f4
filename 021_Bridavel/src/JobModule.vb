' Holds the shared constants a robot job editor works with: definition workbook and INI paths,
' instruction codes and subtypes, register number bases for two controller kinds, data-type tags
' and work file names. Many command values repeat the instruction codes in mdlOrderNumber under
' other names, so a change to one should be matched in the other. The module's one function makes
' a name usable as a file name. The enums and structures after the module describe joint shapes,
' move orders, operation modes, receive channels, positions, vectors and cycle-time states.
Option Strict Off
Option Explicit On
Module JobModule
	Public Const ROBOT_MAX As Integer = 4
	Public Const JOB_DEFINE_JP As String = ".\JobDefine_JP.xlsx"
	Public Const JOB_DEFINE_US As String = ".\JobDefine_US.xlsx"
	Public Const JOB_DEFINE_CN As String = ".\JobDefine_CN.xlsx"
	''' <summary>
	''' Same value as EndJob in mdlOrderNumber.
	''' </summary>
	Public Const JOB_END As Integer = 57
	''' <summary>
	''' Same value as Point in mdlOrderNumber and the first field of POINT_CMD_TYPE.
	''' </summary>
	Public Const POINT_NO As Integer = 127
	Public Const READ_LENG As Integer = 256
	Public Const DATA_LENG As Integer = 256
	Public Const J_OFFSET As Integer = 8
	Public Const JOBNAME_LEN As Integer = 20
	Public Const STERIC_SHIFT As Integer = 32
	Public Const STERIC_SHIFT_TYPE As Integer = 1
	''' <summary>
	''' These values match ExSMove, ExMove, CMove2, CMove3, CMove2Sp, CMove3Sp, ExCMove2, ExCMove3,
	''' ExCMove2Sp and ExCMove3Sp in mdlOrderNumber.
	''' </summary>
	Public Const CMD_EX_SMOVE As Integer = 10
	Public Const CMD_EX_MOVE As Integer = 9
	Public Const CMD_ARC2_1 As Integer = 4
	Public Const CMD_ARC3_1 As Integer = 5
	Public Const CMD_ARC2_2 As Integer = 84
	Public Const CMD_ARC3_2 As Integer = 85
	Public Const CMD_EX_ARC2_1 As Integer = 12
	Public Const CMD_EX_ARC3_1 As Integer = 13
	Public Const CMD_EX_ARC2_2 As Integer = 92
	Public Const CMD_EX_ARC3_2 As Integer = 93
	''' <summary>
	''' Match SrchSft and Search in mdlOrderNumber.
	''' </summary>
	Public Const SEARCH_SHIFT As Integer = 46
	Public Const SEARCH_CMD As Integer = 47
	''' <summary>
	''' Same numbers as the _AReg and _PosGet subtypes of the move instructions, and as
	''' TYPE_MOVE_AREG and TYPE_MOVE_POSGET below.
	''' </summary>
	Public Const TYPE_AREG As Integer = 3
	Public Const TYPE_POSGET As Integer = 7
	''' <summary>
	''' Job numbers from 1 to 9999, both ends included.
	''' </summary>
	Public Const JOBNO_MIN As Integer = 1
	Public Const JOBNO_MAX As Integer = 9999
	''' <summary>
	''' 33791 is &amp;H83FF, so it carries the &amp;H8000 bit that makes up all of KYOUJI_CNTL, plus
	''' the low bits &amp;H3FF.
	''' </summary>
	Public Const INIT_CNTL As Integer = 33791
	Public Const KYOUJI_CNTL As Integer = 32768
	''' <summary>
	''' Match Weld, WeldEnd and Macro in mdlOrderNumber.
	''' </summary>
	Public Const WELD_CMD As Integer = 50
	Public Const WELD_END As Integer = 51
	Public Const MACRO_CMD As Integer = 54
    Public Const USER_MAX As Integer = 15                       'AUX Max
	Public Const JOB_NAME_BYTE As Integer = 20
	Public Const STEPNO_MAX As Integer = 9999
	Public Const DT_UN As String = "UN"
	Public Const DT_N As String = "N"
	Public Const DT_CN As String = "UN_CN"
	Public Const DT_UB As String = "UB"
	Public Const DT_B As String = "B"
	Public Const DT_SP As String = "UB_SP"
	Public Const DT_UH As String = "UH"
	Public Const DT_H As String = "H"
	Public Const DT_UC As String = "UC"
	Public Const DT_C As String = "C"
	Public Const DT_PM As String = "U_PM"
	Public Const DT_REG As String = "UB_REG"
	Public Const DT_P As String = "UN_P"
	Public Const DT_AX As String = "UN_AX"
	Public Const DT_SPD As String = "N_SPD"
    Public Const DT_RP As String = "UN_RP"
    Public Const DT_NX As String = "N_X"
    Public Const DT_NY As String = "N_Y"
    Public Const DT_NZ As String = "N_Z"
    Public Const DT_NA As String = "N_A"
    Public Const DT_NB As String = "N_B"
    Public Const DT_NC As String = "N_C"
    Public Const DT_NR As String = "N_R"
    Public Const DT_NS As String = "N_S"
    Public Const DT_NT As String = "N_T"
    Public Const DT_NU As String = "N_U"
    Public Const DT_NV As String = "N_V"
    Public Const DT_NW As String = "N_W"
    Public Const DT_NJ As String = "N_J"
    Public Const DT_NK As String = "N_K"
    Public Const DT_NL As String = "N_L"

    Public Const EDITOR_INI As String = ".\JobEditor.ini"
    ''' <summary>テキストジョブ(CSV)の拡張子</summary>
    Public Const CSV_JOBFILE_EXTENSION As String = ".csv"
	Public Const SEC_NAME As String = "COMM_"
	Public Const K_IP As String = "IP"
	Public Const K_PORT As String = "Port"
	Public Const K_INTERVAL As String = "Interval"
	Public Const DEF_JOBSEND_INTERVAL As Integer = 0
	Public Const EDIT_MARK As String = "* "
	Public Const NO_AXIS As String = "---"
	''' <summary>
	''' Instruction code 127 and subtype 0 joined by a comma.
	''' </summary>
	Public Const POINT_CMD_TYPE As String = "127,0"
    Public Const MAX_JOBFILE_CNT As Integer = 500

    Public Const RC_BASE As String = ".\rc_id"

    Public Const RC_FILE As String = "rc.id"
    Public Const IDX_FILE As String = "rc30.idx"
    Public Const SRT_FILE As String = "rc30.srt"

    Public Const TEMP_JOB_FILE As String = "WorkJob"

    Public Const MOVE_RBT As Integer = 1
    Public Const MOVE_RBT2 As Integer = 2
    Public Const MOVE_RBTEXT As Integer = 3
    Public Const MOVE_POSI As Integer = 4
    Public Const MOVE_POSI2 As Integer = 5


	Public Const SPEED_F4 As String = "F4"

	'Register Number
	Public Const MAC_DATA As Integer = 50000
	Public Const ENV_DATA As Integer = 51000
	Public Const NAME_DATA As Integer = 52000
	Public Const CNT_DATA As Integer = 53000
	Public Const REG_DATA As Integer = 54000
	'control 5
	Public Const SYS_DATA_C5 As Integer = 50100
	Public Const MAC_DATA_C5 As Integer = 50200
	Public Const ENV_DATA_C5 As Integer = 50300
	Public Const CNT_DATA_C5 As Integer = 50400
	Public Const REG_DATA_C5 As Integer = 50500

	''' <summary>
	''' Set-up counts: C and R hold 255 entries here against 2048 for the second controller kind.
	''' </summary>
	Public Const M_DATA_CNT As Integer = 2000
	Public Const C_DATA_CNT As Integer = 255
	Public Const C_DATA_CNT_C5 As Integer = 2048
	Public Const R_DATA_CNT As Integer = 255
	Public Const R_DATA_CNT_C5 As Integer = 2048

	Public Const R_DATA_SIZE As Integer = 57


	''' <summary>
	''' Two distinct values pick between the first and second sets of register bases and counts.
	''' </summary>
	Public Const DEF_C4 As Integer = 0
    Public Const DEF_C5 As Integer = 1

#Region "CMD Number"
    ''' <summary>
    ''' Equal to SrchSft_HorizonRB and SrchSft_HorizonBR.
    ''' </summary>
    Public Const SrchSft_Horiz1 = 4
    Public Const SrchSft_Horiz2 = 5
#Region "Move Type"
    ''' <summary>
    ''' Straight-line move codes: SMove, ExSMove and their speed variants SMoveSp and ExSMoveSp;
    ''' subtype 9 is the ARegXYZ form.
    ''' </summary>
    Public Const CMD_SMOVE = 2
    Public Const CMD_EXSMOVE = 10
    Public Const CMD_SPSMOVE = 82
    Public Const CMD_SPEXSMOVE = 90
    Public Const TYPE_AREGXYZ = 9
#End Region

#Region "ToolShift Type"
    ''' <summary>
    ''' Same code as CMD_TOOL_SFT; subtypes 1 and 5 match ToolSft_Offset and ToolSft_Offset2.
    ''' </summary>
    Public Const CMD_TOOLSHIFT = 36
    Public Const TYPE_TOOLSHIFT_OFFSET As Integer = 1
    Public Const TYPE_TOOLSHIFT_OFFSET2 As Integer = 5
#End Region

#Region "Coordinate"
    Public Const TDPTN_AREGXYZ_COORDINATE_PROJ As Integer = 1
    Public Const TDPTN_AREGXYZ_COORDINATE_TOOL As Integer = 3
    Public Const TDPTN_TOOLSHIFT_OFFSET_COORDINATE_TOOL As Integer = 2
#End Region

#Region "Reg Calc"
    ''' <summary>
    ''' Same as Reg, the register arithmetic instruction.
    ''' </summary>
    Public Const CMD_REGCALC = 28

#End Region

#End Region

#Region "AReg"
    Public Const TYPE_MOVE_AREG = 3
    Public Const TYPE_MOVE_POSGET = 7

#End Region

#Region "Label"
    Public Const CMD_LABEL = 15
#End Region

#Region "Arc Sens Time"
    Public Const CMD_VMOVE = 7
    Public Const TYPE_VMOVE_OFFSET = 1

    Public Const CMD_WAITTIME = 20
#End Region

#Region "Shift"
    ''' <summary>
    ''' Values repeat ToolSft, LineSft and SftCancel with their Offset, Skip and All subtypes.
    ''' </summary>
    Public Const CMD_TOOL_SFT = 36
    Public Const TYPE_SFT_OFFSET = 1

    Public Const CMD_LINE_SFT = 37
    Public Const TYPE_LINE_SFT_SKIP = 3

    Public Const CMD_SHT_CANCEL = 38
    Public Const TYPE_SHT_CANCEL_ALL = 1
#End Region

#Region "Weave"
    ''' <summary>
    ''' Weave, Weld and ArcSens codes with subtypes, repeating mdlOrderNumber.
    ''' </summary>
    Public Const CMD_WEAVE = 48
    Public Const TYPE_WEAVE_SIN = 1
    Public Const TYPE_WEAVE_FILLGAP = 4
#End Region

#Region "Weld"
    Public Const CMD_WELD = 50
    Public Const TYPE_WELD_COND = 1
    Public Const CMD_WELD_END = 51
#End Region

#Region "ArcSens"
    Public Const CMD_ARC_SENS = 69
    Public Const TYPE_ARC_SENS_TRACK = 1
#End Region

    ''' <summary>
    ''' ファイル名に使えない半角文字(\ / : * ? " < > |)を全角文字にする
    ''' </summary>
    Public Function ToFullWidthForFileName(ByVal Name As String) As String
        ' Half and Full must stay the same length with matching positions, since the index found
        ' in Half picks the replacement in Full; both hold nine characters.
        Const Half As String = "\/:*?""<>|"
        ' The full-width quotation mark is written as a character code; the half-width one in Half
        ' is doubled to escape it.
        Const Full As String = "＼／：＊？" & ChrW(&HFF02) & "＜＞｜"
        ' A null Name gives an empty builder, so the function then returns an empty string.
        Dim sb As New System.Text.StringBuilder(Name)
        For i As Integer = 0 To sb.Length - 1
            ' IndexOf gives -1 for characters not in the list, which are left as they are, e.g.
            ' "A:B?" becomes "A：B？".
            Dim k As Integer = Half.IndexOf(sb(i))
            If k >= 0 Then sb(i) = Full(k)
        Next
        Return sb.ToString()
    End Function

End Module

    ''' <summary>
    ''' Explicit numbers fix each shape to a stored integer from 0 to 6.
    ''' </summary>
    Public Enum JointShape
        Fillet = 0
        L = 1
        J = 2
        V = 3
        LPlusFillet = 4
        JPlusFillet = 5
        Lap = 6
    End Enum
    Public Enum Order
        Axis
        Straight
        Round2
        Round3
    End Enum

    Public Enum WeldingPosition
        DownWard
        Horizon
    End Enum

    Public Enum Section
        None
        Start
        Finish
    End Enum

    Public Enum OrderType
        PositionGet  'Axis
        Register     'Laser 
    End Enum

#Region "State"
    'RdWr State
    Friend Enum OperationModeEnum
        ''' <summary>
        ''' Explicit hex values do not follow declaration order; Home is 2 though listed last.
        ''' </summary>
        Teach = &H3
        Welding = &H4
        Trying = &H5
        Home = &H2
    End Enum

    Public Enum RobotRecvCommTypeEnum
        ''' <summary>
        ''' UDP takes the next value, 1.
        ''' </summary>
        RS232C = 0
        UDP
    End Enum
#End Region
    ''' <summary>
    ''' Axis is Nothing in a new structure and must be sized with ReDim before any element is set.
    ''' </summary>
    Public Structure ST_POSITION
        Dim Cntl As Short
        Dim Sp As Byte
        Dim Axis() As Double
    End Structure

    Public Structure ST_MATRIX
        Dim Mx As ST_VECTOR
        Dim My As ST_VECTOR
        Dim Mz As ST_VECTOR
    End Structure
    Public Structure ST_VECTOR
        Dim x As Double
        Dim y As Double
        Dim z As Double
    End Structure

#Region "In XML Wait Time"
    ''' <summary>
    ''' Values run from Disable = 0 to Search = 14 in declaration order, so inserting a member
    ''' shifts every later value, e.g. Weld = 11.
    ''' </summary>
    Public Enum enCycleTimeStatus
        Disable
        PowerDown
        Pause
        OtherCompany
        Teach
        ErrStop
        PlannedStop
        WireCut
        Cleaning
        TipChange
        Retry
        Weld
        Move
        Wait
        Search
    End Enum
#End Region
