' Holds the program-wide constants, shared state and record layouts for robots, positioners,
' torches, search requests and model files, all as module-level members that any code can read or
' change. Most per-robot arrays use an upper bound of "4 - 1", which gives four slots indexed 0 to
' 3. Several structures carry Clear or Initialize methods that reset their fields in place.
' ClearRegRouteSearchData resets the three route-search records for one robot slot together.
' CaptureInfo.Initialize must run before its arrays are used.
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports System.IO

Module mdlGlobal

    ''' <summary>
    ''' The tool count here agrees with the second dimension of g_ToolExist and g_WireDiameter and
    ''' the third dimension of g_WireExt, which each hold 8 entries. Changing it alone does not
    ''' resize those arrays.
    ''' </summary>
    Public Const gc_ToolNoMax As Integer = 8		 'Ver.1.0.0.3 ﾂｰﾙ番号最大値
    ' fix restriction
    Public Const gc_DXunit As Short = 1000
    ''' <summary>
    ''' Like most path constants below, this starts with a backslash so that it joins by plain
    ''' concatenation onto a folder path that has no trailing separator. Passing it as the second
    ''' argument to Path.Combine would instead return it alone, because it counts as rooted.
    ''' </summary>
    Public Const gc_DefRobotIniFile As String = "\defbridavel.ini"

    ''' <summary>
    ''' The help paths have no leading backslash, so they stay relative, unlike the folder-joined
    ''' constants around them.
    ''' </summary>
    Public Const gc_HelpFileJpn As String = "help\bridavel.chm"
    Public Const gc_HelpFileEng As String = "help\BridavelEng.chm"	'Ver.1.0.0.4
    Public Const gc_HelpFileChi As String = "help\BridavelChi.chm"	'Ver.2.0.0.6
    ' file extension
    Public Const gc_FileExtRobot As String = "ROBO"
    ''' <summary>
    ''' The extensions are stored without a dot. gc_NewRobot, gc_NewWork and the file constants
    ''' below spell out the same extensions as literals, so editing an extension here does not
    ''' change them.
    ''' </summary>
    Public Const gc_FileExtWork As String = "WORK"
    Public Const gc_FileExtSetting As String = "INI"
    Public Const gc_FileExtWorkDef As String = "WINI"
    Public Const gc_FileExtAlign As String = "ALGN"
    Public Const gc_FileExtShft As String = "SHFT"
    Public Const gc_FileExtPosi As String = "POSI"
    Public Const gc_FileExtPosRec As String = "PREC"
    Public Const gc_FileExtPosTxt As String = "PTXT"
    Public Const gc_FileExtMark As String = "MARK"
    Public Const gc_NewRobot As String = "NewRobot.ROBO"
    Public Const gc_NewWork As String = "NewWork.WORK"
    Public Const gc_RobotFile As String = "\Robot.ROBO"
    Public Const gc_WorkFile As String = "\Work.WORK"
    Public Const gc_TempFile As String = "\NewFile.tmp"
    Public Const gc_EditMark As String = "\NewFile.MARK"
    Public Const gc_ClipFile As String = "\ClipFile.tmp"
    Public Const gc_UndoDelFile As String = "\UndoDelFile.tmp"
    Public Const gc_ColLogFile As String = "\collog.csv"
    Public Const gc_PosTxt As String = "\Position.PTXT"
    Public Const gc_RobotConfig As String = "\master+robot.csv"
    Public Const gc_TorchConfig As String = "\torch.csv"
    Public Const gc_TorchLibrary As String = "\TorchLibrary"
    Public Const gc_RobotLibrary As String = "\RobotLibrary"

    ' AutoProgramming folders
    Public Const gc_ApFolder As String = "\AutoProg"
    ''' <summary>
    ''' Each subfolder repeats the literal "\AutoProg" and does not build on gc_ApFolder, so
    ''' renaming gc_ApFolder alone leaves these pointing at the old folder.
    ''' </summary>
    Public Const gc_ApTemplateFolder As String = "\AutoProg\Template"
    Public Const gc_ApUndoFolder As String = "\AutoProg\Delete"
    Public Const gc_ApCopyFolder As String = "\AutoProg\Copy"
    Public Const gc_ApMacroFolder As String = "\AutoProg\Macro"

    ' Common Const
    Public Const gc_NoVal As String = "-"
    Public Const gc_Nothing As String = ""
    Public Const gc_Trans As String = "*"
    Public Const gc_Group As String = "+"
    Public Const gc_SelListKind As Short = 1350
    Public Const gc_SelRobotGroup As Short = 1400
    Public Const gc_SelListAxis As Short = 1430
    Public Const gc_SelListNone As Short = 1365
    Public Const gc_SelListCls As Short = 1366
    Public Const gc_SelListFace As Short = 1370
    Public Const gc_SelListShade As Short = 1480
    Public Const gc_NoSelAlpha As Short = 83

    ''' <summary>
    ''' These markers are compared and written as exact text. The surrounding ### characters are
    ''' part of each value, so any edit changes the strings the code matches.
    ''' </summary>
    Public Const gc_RobotInfoHead As String = "###RobotInfo###"
    Public Const gc_LSensInfoHead As String = "###LSensInfo###"
    Public Const gc_TorchInfoHead As String = "###TorchInfo###"
    Public Const gc_ShapeInfoHead As String = "###ShapeInfo###"
    ' Parts
    Public Const gc_PartsHead As String = "###PartsHead###"

    Public Const gc_ModelNameRobot As String = "ROBOT"
    Public Const gc_ModelNameWork As String = "WORK"

    Public Const gc_InitJobNo As Short = 9999

    Public Const gc_G_ROBOT As Integer = 11
    Public Const gc_W_ROBOT As Integer = 13
    ' eye model
    Public Const TMP_FOLDER As String = "TMP"
    Public Const ZIP_EXT As String = "TCH"
    Public Const EYE_FILE1 As String = "model1.eye"
    Public Const EYE_FILE2 As String = "model2.eye"
    Public Const TCHLIST_FILE As String = "tchlist.txt"
    ''' <summary>
    ''' The constant is built at compile time from TMP_FOLDER, so it evaluates to "TMP_Bac" and
    ''' follows any rename of TMP_FOLDER.
    ''' </summary>
    Public Const TMP_BACK As String = TMP_FOLDER & "_Bac"
    Public Const JOINT_HIRA As String = "hiraita"
    Public Const JOINT_TATE As String = "tateita"

    Public Const ERRORLOG_FOLDER As String = "Error_Log"
    Public Const ERRORLOG_FILE As String = "Error_Log.txt"

    ' Target Model File
    Public Const gc_MarkFile As String = "model1.MARK"
    Public Const gc_IniFile As String = "model1.INI"
    Public Const TMP_FOLDER2 As String = "TMP2"

    Public Const mc_MDataFile As String = "\bdc30\j-50.rbt" 'Ver1.0.0.5'Ver1.0.0.30

    Public g_RegData As RegData
    Public g_TempFolder As String

    '-------------------------------------------------------------------------------
    ' Define Field
    '-------------------------------------------------------------------------------
    Public Structure DisplayControl
        Public m_AutoInputStep As Boolean
        Public m_AutoJobAlign As Boolean
        Public m_AutoJobList As Boolean
        Public m_AutoJobWindow As Boolean
        Public m_AutoWeldData As Boolean
        Public m_AutoDataBase As Boolean
        Public m_TeachAlign As Boolean
        Public m_Control As Boolean
        Public m_Make As Boolean
        Public m_Info As Boolean
        Public m_ColList As Boolean
        Public m_Setting As Boolean
        Public m_Simplify As Boolean
        Public m_Status As Boolean
        Public m_Pannel As Boolean
        Public m_Capture As Boolean
        Public m_Fitting As Boolean
        Public m_SearchCorrect As Boolean
        Public m_MujinPos As Boolean
        Public m_RecorderEdit As Boolean
        Public m_Traject_M2 As Boolean
        ''' <summary>
        ''' Sets every flag back to False. A new DisplayControl already starts with all fields
        ''' False, so this only matters when the shared g_DispCtrl is reused after flags were set.
        ''' </summary>
        Public Sub Initialize()
            m_AutoInputStep = False
            m_AutoJobAlign = False
            m_AutoJobList = False
            m_AutoJobWindow = False
            m_AutoWeldData = False
            m_AutoDataBase = False
            m_TeachAlign = False
            m_Control = False
            m_Make = False
            m_Info = False
            m_ColList = False
            m_Setting = False
            m_Simplify = False
            m_Status = False
            m_Pannel = False
            m_Capture = False
            m_Fitting = False
            m_SearchCorrect = False
            m_MujinPos = False
            m_RecorderEdit = False
            m_Traject_M2 = False
        End Sub
    End Structure

    ''' <summary>
    ''' DisplayControl is a value type, so g_DispCtrl.Initialize() resets this shared field
    ''' directly. Calling Initialize on a local copy would leave the global flags unchanged.
    ''' </summary>
    Public g_DispCtrl As DisplayControl

    Public Structure RegRouteSearchParameter
        Public sFlg As enSearchSequence            ' Seach request flag
        Public TypeNo As Short                      ' Route Search Type No
        Public sVecX As Integer                      ' Sensor Vector X(-9999?~9999)
        Public sVecY As Integer                      ' Sensor Vector Y(-9999?~9999)
        Public sVecZ As Integer                      ' Sensor Vector Z(-9999?~9999)
        Public sSpeed As Integer                     ' Sensor Speed(1?~8000)
        Public sBack As Integer                      ' Sensor Back(0?~9999)
        Public sRange As Integer                     ' Sensor Range(0?999)
        Public sMaxDown As Integer                   ' Sensor MaxDown(1?~2 48)
        Public sDetect As Integer                    ' Sensor Detect(0?1)
        Public sFeed As Integer                      ' Sensor Feed(0?9999)
        Public sMaxFeed As Integer                   ' Sensor MaxFeed(0?999)
        Public sCheck As Integer                     ' Sensor Check(0?99)
        Public MD910 As Integer
        ''' <summary>
        ''' Returns the record to its default state: sFlg becomes None and every number becomes 0.
        ''' Zero lies below the stated minimum of 1 for sSpeed and sMaxDown, so a cleared record
        ''' does not hold a usable parameter set.
        ''' </summary>
        Public Sub Clear()
            sFlg = enSearchSequence.None
            TypeNo = 0
            sVecX = 0
            sVecY = 0
            sVecZ = 0
            sSpeed = 0
            sBack = 0
            sRange = 0
            sMaxDown = 0
            sDetect = 0
            sFeed = 0
            sMaxFeed = 0
            sCheck = 0
            MD910 = 0
        End Sub
    End Structure

    Public Structure RegRouteSearchResult
        Public sFlg As enSearchSequence            ' Seach result flag
        Public sRefPosX As Integer                   ' Sensor RefPosX(-99999?~99999)
        Public sRefPosY As Integer                   ' Sensor RefPosY(-99999?~99999)
        Public sRefPosZ As Integer                   ' Sensor RefPosZ(-99999?~99999)
        Public sWidth As Integer                     ' Sensor Width(0?~999)
        Public sErr As Short                        ' Sensor Error
        ''' <summary>
        ''' Resets the result to None with zero coordinates, zero width and zero error, which
        ''' matches a record that has never been filled.
        ''' </summary>
        Public Sub Clear()
            sFlg = enSearchSequence.None
            sRefPosX = 0
            sRefPosY = 0
            sRefPosZ = 0
            sWidth = 0
            sErr = 0
        End Sub
    End Structure

    Public Structure RegRouteSearchJobStep
        Public JobNo As Short    'passive
        Public StepNo As Short   'passive
        Public Sub Clear()
            JobNo = 0
            StepNo = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Class references in these arrays start as Nothing for all four slots until something assigns
    ''' an instance.
    ''' </summary>
    Public g_CommRemote(4 - 1) As CCommRemote
    Public g_CommPosition(4 - 1) As CCommPosition
    Public g_CommStop As Boolean
    Public g_KOMMICSPosition As CKOMMICSPosition             ' KOMMICS Position
    Public g_KOMMICSflg As Boolean
    Public g_KOMMICSreset As Boolean
    Public g_ControllerNo As Short
    Public g_RobotGroup As Short
    Public g_StatGroup As Short
    Public g_CommRobot As Short
    ''' <summary>
    ''' Holds 4 rows of 15 bytes, one row per robot slot.
    ''' </summary>
    Public g_BitData(4 - 1, 15 - 1) As Byte

    Public do_send_axis As Boolean = False
    ''' <summary>
    ''' These declarations give upper bounds directly rather than the "n - 1" style, so (2, 2) gives
    ''' a 3 by 3 array and (5) gives six entries.
    ''' </summary>
    Public g_CommRobotGroupEnable(2, 2) As Boolean
    Public g_CommStatGroupEnable(2, 5) As Boolean
    Public g_DispRobotGroupEnable(2) As Boolean
    Public g_DispStatGroupEnable(5) As Boolean
    Public g_bTandemvalid As Boolean
    Public g_Torch2valid As Boolean
    Public moved_flg As Boolean
    Public g_Collision As Boolean
    Public g_OperateMode As Short

    Public g_Search(4 - 1, 2 - 1) As SearchInfo
    Public g_TorchNo(4 - 1) As Short

    Public g_DispRobotEnable(4 - 1) As Byte

    ''' <summary>
    ''' The second dimension lines up with the position arrays: 9 robot axes like g_RobotPosition, 6
    ''' positioner axes like g_PositionerPosition, and 15 devices like g_DevicePosition. Resizing
    ''' one side without the other breaks indexing by the same axis number.
    ''' </summary>
    Public g_RobotAttribute(4 - 1, (9) - 1) As RobotAttribute
    Public g_BaseAttribute(3 - 1, (6) - 1) As RobotAttribute
    Public g_PositionerAttribute(4 - 1, (6) - 1) As RobotAttribute
    Public g_StatAttribute(6 - 1, (6) - 1) As RobotAttribute
    Public g_DeviceAttribute((15) - 1) As RobotAttribute

    ''' <summary>
    ''' Three dimensions of 4 by 2 by 2 TorchInfo values. Because TorchInfo is a structure, every
    ''' slot exists with default fields from the start.
    ''' </summary>
    Public g_TorchInfo(4 - 1, (2) - 1, (2) - 1) As TorchInfo
    Public g_ReceiveTorchInfo As TorchInfo
    Public g_bTandem(4 - 1) As Boolean
    Public g_LaserSensorInfo(4 - 1) As TorchInfo
    Public g_MoniToolPara(4 - 1) As TorchInfo
    ''' <summary>
    ''' Declared As Object, so member calls on these entries are late-bound and only checked at run
    ''' time.
    ''' </summary>
    Public g_RobotKinematic(4 - 1, (2) - 1) As Object
    Public g_CaptureInfo As CaptureInfo
    ''' <summary>
    ''' The current, received and "_2" position arrays share the same 4 by 9 and 4 by 6 shapes, so
    ''' values can be copied element for element between them.
    ''' </summary>
    Public g_RobotPosition(4 - 1, 9 - 1) As Single
    Public g_PositionerPosition(4 - 1, 6 - 1) As Single
    Public g_PositionerPosition_vec(4 - 1, 6 - 1) As Vector3D
    Public g_PositionerPosition_center(4 - 1, 6 - 1) As Point3D

    Public g_ReceiveRobotPosition(4 - 1, 9 - 1) As Single
    Public g_ReceivePositionerPosition(4 - 1, 6 - 1) As Single
    Public g_CheckCollision As Boolean

    Public g_RobotPosition_2(4 - 1, 9 - 1) As Single
    Public g_PositionerPosition_2(4 - 1, 6 - 1) As Single
    Public g_DevicePosition_2((15) - 1) As Single
    Public g_DevicePosition((15) - 1) As Single

    Public g_RobotMove(4 - 1) As Boolean
    Public g_ArcOn(4 - 1) As Boolean
    Public g_SearchOn(4 - 1) As Boolean
    Public g_Singular(4 - 1) As Boolean

    Public g_JobNo(4 - 1) As Short
    Public g_JobName(4 - 1) As String
    Public g_StepNo(4 - 1) As Short
    Public g_WireExt(4 - 1, 2 - 1, 8 - 1, 2 - 1) As Double
    Public g_WireDiameter(4 - 1, 8 - 1) As Double

    ' tool information
    Public g_bCheckTool(4 - 1) As Boolean
    Public g_ToolExist(4 - 1, 8 - 1) As Boolean
    Public g_ToolNo(4 - 1) As Integer                           'Ver.1.0.0.3
    ''' <summary>
    ''' The tool type starts as weldtorch. The wire-extension and diameter constants that follow are
    ''' separate default values and are not tied to this setting.
    ''' </summary>
    Public g_CurrentToolType As enKind = enKind.weldtorch
    Public Const gc_DefaultWireDiameter As Double = 1.4
    Public Const gc_DefaultCutTorchDiameter As Double = 4.0
    Public Const gc_GrinderWireExt As Double = 0.1
    Public g_AdministratorMode As Boolean = False

    ''' <summary>
    ''' Evaluated once when the module's fields are initialized. DirectoryPath has no trailing
    ''' separator, which is why the folder name starts with a backslash.
    ''' </summary>
    Public g_PhotoPath As String = My.Application.Info.DirectoryPath & "\Photos"

    Public JOBWORK_RBT_ROOT As String = My.Application.Info.DirectoryPath & "\TMP3"
    ''' <summary>
    ''' Contains a {0} placeholder for String.Format. For example, String.Format(JOBWORK_RBT_FOLDER,
    ''' 2) gives the TMP3 path ending in "\R2". It is a field rather than a Const because it depends
    ''' on the run-time directory.
    ''' </summary>
    Public JOBWORK_RBT_FOLDER As String = My.Application.Info.DirectoryPath & "\TMP3\R{0}"

    ''' <summary>
    ''' The default value, ActualMachine, is member 0 of the enum below.
    ''' </summary>
    Public g_RemoteSubMode As enRemoteSubMode = enRemoteSubMode.ActualMachine

    Public Enum enRemoteSubMode As Integer
        ActualMachine = 0
        NoCommunicate
    End Enum

    'Ver.1.0.1.6
    Public g_TumonData(4 - 1) As CTumonData
    Public g_Hasp As CHaspLDK

    '----------Expandlayer log function
    Public g_ExpLog As clsExpLog

    Public Structure CaptureInfo
        Public disp As Boolean
        ''' <summary>
        ''' CInt(enKind.weldtorch) is 4, so the attribute describes an upper bound of 3, which is
        ''' four entries. The attribute only affects VB file I/O and does not allocate anything, so
        ''' these arrays are Nothing until Initialize runs. Inserting an enKind member before
        ''' weldtorch changes this size.
        ''' </summary>
        <VBFixedArray(CInt(enKind.weldtorch) - 1)> Public arcon() As Boolean
        <VBFixedArray(CInt(enKind.weldtorch) - 1)> Public searchon() As Boolean
        Public cld As Boolean
        <VBFixedArray(CInt(enKind.weldtorch) - 1)> Public sngl() As Boolean

        ''' <summary>
        ''' ReDim creates new four-element arrays of False each time it runs, discarding earlier
        ''' contents. It must be called on the stored CaptureInfo value itself, not on a copy.
        ''' </summary>
        Public Sub Initialize()
            ReDim arcon(CInt(enKind.weldtorch) - 1)
            ReDim searchon(CInt(enKind.weldtorch) - 1)
            ReDim sngl(CInt(enKind.weldtorch) - 1)
        End Sub
    End Structure

    Public Structure ModelPath
        Public defRobotPath As String     ' default template model file name for robot
        Public defWorkPath As String      ' default template model file name for work
        Public edtType As Short          ' editor model type
        Public edtPath As String          ' editor model file name
        Public dispRobot As Boolean       ' robot model display flag
        Public dispWork As Boolean        ' work model display flag
        Public dispRobotPath As String    ' robot model file name
        Public dispWorkPath As String     ' work model file name
        Public ZipPath As String
        Public EyeModel2 As String
        Public bEdit As Boolean
        Public bMark As Boolean
    End Structure

    Public Structure PartsInfo
        Public pframeNo As Integer
        Public objname As String
        Public kbn As Short
        Public ID As String
        Public jobID As String
        Public parts As Integer
        Public ctrlgrp As Short
        Public axis As Integer
        Public mount As Short
        Public atr As Short
        Public trch As Short
        Public now_Renamed As Single
        Public clsn As Boolean
        Public color As Long
        Public alpha As Single
        Public face As Short
        Public shade As Short
        Public smplfy As Single
    End Structure

    ''' <summary>
    ''' This dynamic array has no size and is Nothing until ReDim gives it one.
    ''' </summary>
    Public g_PartsInfo() As PartsInfo

    Public Structure RobotAttribute
        Public existAxis As Boolean     ' Exist or Non Exist
        Public existAxisDisp As Boolean
        Public slide As Boolean         ' slide or rotate
        ''' <summary>
        ''' The sliding direction, read together with the slide flag above.
        ''' </summary>
        Public vec As Vector3D          ' Sliding Vector
        Public limitCheck As Boolean
        ''' <summary>
        ''' prate scales position values, while min and max bound them when limitCheck is set on
        ''' this record.
        ''' </summary>
        Public prate As Single          ' Position Rate
        Public min As Single            ' Minimum position
        Public max As Single            ' Maximum position
        Public m_RobotType As Integer
    End Structure

    Public Structure SearchInfo
        Public isx As Integer
        Public isy As Integer
        Public isz As Integer
    End Structure

    Public Structure TorchInfo
        Public attach As Boolean        ' Atach or Detach
        Public toolx As Single          ' Offset X axis
        Public tooly As Single          ' Offset Y axis
        Public toolz As Single          ' Offset Z axis
        Public toola As Single          ' Rotate Angle X axis
        Public toolb As Single          ' Rotate Angle Y axis
        Public toolc As Single          ' Rotate Angle Z axis
        Public extWire As Single        ' Wire extension
        Public robotName As String
    End Structure

    Public g_ModelPath As ModelPath

    Public Const g_pi As Double = 3.1415926535897

    ' editor model type
    Public g_ModelType As enKind = enKind.rootRB

    ''' <summary>
    ''' Members count up from kotei = 0, so each value depends on its place in the list: weldtorch
    ''' is 4, Group is 26, rootRB is 28 and cutTorch is 41. Inserting or reordering a member shifts
    ''' every later number, including the CaptureInfo array size and any stored numeric kind.
    ''' </summary>
    Public Enum enKind As Integer
        kotei = 0
        kaiten
        slide
        touch
        weldtorch
        cable
        toolsentan
        endless
        laser
        tokushuslide
        linkkotei
        linkslide
        nashi
        torchParts
        wireExt
        weldLine
        TempEdge
        ruler
        EditBox
        EditCyli
        sphmark
        Hiraita
        Tateita
        Arrow
        EditCAD
        TempEdgeHige
        Group
        cutResult
        rootRB
        rootWORK
        ArrowX
        ArrowY
        ArrowZ
        ConeMark
        jobimp
        Editjob
        ArcSphere
        PreCollCheck
        weldBead
        cutTorch
        grinder
        laserDis
        Setsu
        Oshiyu
        WeldingPath
        CableS
        CableE
    End Enum

    ' search sequence
    '     None      : No search
    '     Request   : Search request
    '     Execute   : Search executing
    '     Succeed   : Search completion(success)
    '     Failed    : Search completion(failue)
    Public Enum enSearchSequence
        ''' <summary>
        ''' Complete and Abort below are aliases that share the numeric values of Succeed (3) and
        ''' Failed (4), so comparing against either name gives the same result. Calling ToString on
        ''' such a value may return either name.
        ''' </summary>
        [None] = 0
        Request
        Execute
        Succeed
        Failed
        ' names the touch search reports its end with
        Complete = Succeed
        Abort = Failed
    End Enum

    Public Enum enAxis As Integer
        ''' <summary>
        ''' Unlike the other enums here, this one starts at 1: axis1 to axis6 are 1 to 6, R to L are
        ''' 7 to 15, soch1 to soch15 are 16 to 30, and weldTorch to laserDis are 31 to 36. Using a
        ''' value directly as an index into a zero-based array is one slot off.
        ''' </summary>
        axis1 = 1
        axis2
        axis3
        axis4
        axis5
        axis6
        R
        S
        T
        U
        V
        W
        J
        K
        L
        soch1
        soch2
        soch3
        soch4
        soch5
        soch6
        soch7
        soch8
        soch9
        soch10
        soch11
        soch12
        soch13
        soch14
        soch15
        weldTorch
        ruler
        group
        cutTorch
        grinder
        laserDis
    End Enum

    ''' <summary>
    ''' Both lists start with four entries, four False flags and four empty paths, so indexes 0 to 3
    ''' are valid before anything is added.
    ''' </summary>
    Public g_JobCheckBoxList As List(Of Boolean) = New List(Of Boolean)(New Boolean((4) - 1) {})
    Public g_JobPathList As List(Of String) = New List(Of String)(New String() {"", "", "", ""})
    ''' <summary>
    ''' Stays Nothing until assigned, so code that reads it has to allow for that.
    ''' </summary>
    Public g_WeldLineInfo As String() = Nothing

    ' mark file header
    Public Enum enMark As Integer

        ' Version
        Version = 0

        ' Parent
        Parent

        ' position
        posX
        ''' <summary>
        ''' In this header the coordinates run X, Y, Z (posX is 2 and vecX is 5), and name is 8.
        ''' </summary>
        posY
        posZ

        ' vector
        vecX
        vecY
        vecZ

        ' name
        name

        ' don't care data
        yobi2
        yobi3
    End Enum

    ' mark file header
    Public Enum enEnty As Integer

        ''' <summary>
        ''' head is 0 and the values count up from there, giving ctrlgrp 12, robotype 22, tx 23 and
        ''' mat55 31.
        ''' </summary>
        head = 0
        ' ctrl line
        name
        mount
        kind
        axis

        color
        alpha
        layer
        clsn
        shade
        smplfy

        div

        ctrlgrp

        ''' <summary>
        ''' Here Z comes before Y, so posX, posZ and posY are 13, 14 and 15, and vecX, vecZ and vecY
        ''' are 16, 17 and 18. enPf uses X, Y, Z order at the same indexes, so the two enums are not
        ''' interchangeable for these columns.
        ''' </summary>
        posX
        posZ
        posY

        vecX
        vecZ
        vecY

        Tag
        Jiyu1
        Jiyu2

        robotype

        ' torch
        tx
        ty
        tz
        ta
        tb
        tc
        ext
        Jiyu3

        '  mat
        mat55

        ''' <summary>
        ''' The matrix cells use zero-based names and run from m00 at 32 to m33 at 47 in row-major
        ''' order.
        ''' </summary>
        m00
        m01
        m02
        m03
        m10
        m11
        m12
        m13
        m20
        m21
        m22
        m23
        m30
        m31
        m32
        m33

    End Enum

    Public Enum enLanguage As Integer
        Japanese = 0
        English
    End Enum

    ' data dumput file block
    Public Enum enBlck As Integer
        ''' <summary>
        ''' Block numbers count from 0 in the order listed.
        ''' </summary>
        RbWk = 0
        RbWkNo
        Mount
        Axis
        Dupli
    End Enum

    Public Enum enToolKind As Integer
        ''' <summary>
        ''' This tool numbering starts with WeldTorch = 0, while enKind.weldtorch is 4 and
        ''' enAxis.weldTorch is 31. Moving between these enums needs an explicit mapping, not a
        ''' cast.
        ''' </summary>
        WeldTorch = 0
        CutTorch
        Grinder     'Ver1.0.0.18
        LaserDis
    End Enum

    Public Enum enEdge As Integer
        ''' <summary>
        ''' None is 0, so a default-initialized value reads as no edge.
        ''' </summary>
        None = 0
        WeldLine
        WeldArc
        CutLine
        CutArc1
        CutArc2
    End Enum

    Public Enum enVf As Integer
        ctrl = 0
        vec
    End Enum

    Public Enum enJb As Integer
        ''' <summary>
        ''' Shares ctrl = 0 with enVf, enPf, enCf, enIf and enMf, so field 0 is the control field in
        ''' each of these layouts.
        ''' </summary>
        ctrl = 0
        arc
        att
        stppnt
        vec
    End Enum

    Public Enum enPf As Integer
        ctrl = 0
        ID
        mount
        kind
        axis

        ''' <summary>
        ''' Indexes 5 to 12 follow enEnty's order, except that index 7 is face here where enEnty has
        ''' layer.
        ''' </summary>
        color
        alpha
        face
        clsn
        shade
        smplfy

        div

        ctrlgrp

        posX
        posY
        posZ

        vecX
        vecY
        vecZ

        ''' <summary>
        ''' isWeld is 19, and count is 20, equal to the number of members before it.
        ''' </summary>
        isWeld
        count
    End Enum

    Public Enum enCf As Integer
        ctrl = 0
        solid
        ''' <summary>
        ''' The four color fields occupy indexes 2 to 5, between solid (1) and shade (6).
        ''' </summary>
        color0
        color1
        color2
        color3
        shade
    End Enum

    Public Enum enIf As Integer
        ctrl = 0
        idx
    End Enum

    Public Enum enMf As Integer
        ctrl = 0

        ''' <summary>
        ''' The matrix cells use one-based names, running from m11 at 1 to m44 at 16 row by row.
        ''' This is unlike the zero-based m00 to m33 names in enEnty.
        ''' </summary>
        m11
        m12
        m13
        m14
        m21
        m22
        m23
        m24
        m31
        m32
        m33
        m34
        m41
        m42
        m43
        m44
    End Enum

    ' csv file header
    ' robot info
    Public Enum enRoboCsv As Integer
        ''' <summary>
        ''' Column indexes for the robot CSV, from Name at 0 to flange at 5.
        ''' </summary>
        Name = 0
        type
        mountX
        mountY
        mountZ
        flange
    End Enum

    '  torch info
    Public Enum enTorchCsv As Integer
        ''' <summary>
        ''' Name, type and Ext take columns 0 to 2, the six tool offset and angle values take 3 to
        ''' 8, and Tag is 9.
        ''' </summary>
        Name = 0
        type
        Ext

        Tx
        Ty
        Tz
        Ta
        Tb
        Tc

        Tag
    End Enum

    '  weld info
    Public Enum enWeldCsv As Integer
        ''' <summary>
        ''' Columns are numbered from WELD_ID = 0 in the order listed, so WELD_GROUP is 24.
        ''' </summary>
        WELD_ID = 0
        WELD_MARK
        WELD_MARK_S
        WELD_MARK_S_2
        WELD_NOTE
        STEP_WELD_L
        STEP_WELD_N
        STEP_WELD_P
        WELD_MARK_L
        WELD_SEC_AREA
        WELD_WEIGHT
        WELD_GROOVE
        WELD_MARK_R
        WELD_MARK_T
        ROOT_RADIUS
        WELD_MARK_A
        WELD_SURF_FINISH
        WELD_MARK_F
        WELD_GC
        WELD_GR
        GOUGING
        WELD_PENETRATION
        WELD_POWERFUL
        WELD_OUTWARD
        WELD_GROUP

        ''' <summary>
        ''' These continue the sequence, so WELD_CONVEX is 25 and WELD_CONCAVE is 26.
        ''' </summary>
        WELD_CONVEX
        WELD_CONCAVE

        ' visualTouch
        SPOT_WELD_NUMBER
        ''' <summary>
        ''' The spot-weld columns follow SPOT_WELD_NUMBER (27), running through WELD_MATERIAL at 31.
        ''' </summary>
        SPOT_WELD_P
        SPOT_GRADE
        NUGGET_D
        WELD_MATERIAL
    End Enum

    Public g_EmulatorHiSpeedEnable As Boolean
    Public g_SkipJobMustSaveMessage As Boolean
    Public g_EmulatorJobWorking(4 - 1) As Boolean
    ''' <summary>
    ''' High speed starts switched on, while g_EmulatorHiSpeedEnable above starts as False.
    ''' </summary>
    Public g_EmulatorHiSpeed As Boolean = True

    Public g_EmulatorRAMout(4 - 1) As EmulatorRAMOut

    Public g_CycleTimeInstantCalcFlagSend(4 - 1) As Byte
    Public g_CycleTimeInstantCalcFlagReceive(4 - 1) As Byte
    ''' <summary>
    ''' The instance is created when the module's shared fields are initialized, so it exists before
    ''' any code here reads it.
    ''' </summary>
    Public g_CycleTimeInstantCalcData As clsInstantCalc = New clsInstantCalc("")
    Public g_CycleTimeInstantCalcOperateMode(4 - 1) As Byte

    Public g_ShowEmulatorPendant(4 - 1) As Byte

    Public g_CycleTimeFactors(4 - 1) As CycleTimeFactors

    ''' <summary>
    ''' Inside a Structure, fields declared with Dim are Public, so these are as accessible as the
    ''' Public fields in the other structures.
    ''' </summary>
    Public Structure CycleTimeFactors '20081028
        Dim Ticks As ULong
        Dim OperationMode As Byte
        Dim OperationStatus As Byte
        Dim KomMicsCode As String
        Dim ErrorNo As UShort
    End Structure

    ''' <summary>
    ''' rbt must be 0 to 3, or the array access throws IndexOutOfRangeException. Each Clear acts on
    ''' the array element itself, because array elements of structure type are variables, so all
    ''' three stored records for that robot are reset.
    ''' </summary>
    Public Sub ClearRegRouteSearchData(ByVal rbt As Integer)
        g_RegRouteSearchParameter(rbt).Clear()
        g_RegRouteSearchResult(rbt).Clear()
        g_RegRouteSearchJobStep(rbt).Clear()
    End Sub

    ''' <summary>
    ''' The three arrays are indexed by the same robot slot, which is the index
    ''' ClearRegRouteSearchData takes. They are declared after that Sub, and module member order
    ''' does not affect this.
    ''' </summary>
    Public g_RegRouteSearchParameter(4 - 1) As RegRouteSearchParameter
    Public g_RegRouteSearchResult(4 - 1) As RegRouteSearchResult
    Public g_RegRouteSearchJobStep(4 - 1) As RegRouteSearchJobStep
    ''' <summary>
    ''' Values are implicit: None is 0, Execute is 1 and Complete is 2.
    ''' </summary>
    Public Enum EmulatorRAMOutResponse
        None = 0
        Execute ' = 1
        Complete ' = 2
    End Enum
    ''' <summary>
    ''' Values are implicit, from None at 0 to Complete at 3.
    ''' </summary>
    Public Enum EmulatorRAMOutStatus
        None = 0
        Start ' = 1
        Waiting ' = 2
        Complete ' = 3
    End Enum
    Public Structure EmulatorRAMOut
        Dim response As EmulatorRAMOutResponse
        Dim status As EmulatorRAMOutStatus
        ''' <summary>
        ''' Sets both fields back to None, which is their value when the structure is first created.
        ''' </summary>
        Public Sub Clear()
            response = EmulatorRAMOutResponse.None
            status = EmulatorRAMOutStatus.None
        End Sub
    End Structure

End Module
