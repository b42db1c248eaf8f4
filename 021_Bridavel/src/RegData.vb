' Stores and loads the application's settings through Visual Basic's GetSetting/SaveSetting store,
' under the application title and one of several section names that callers assign through the
' write-only properties. Almost every property is a thin get/set pair over one key. Many append a
' numeric index to the key name, and each returns a fixed default when the key is absent.
' ReadAllReg and WriteAllReg move the common, robot and work sections to and from a tab-separated
' text file, while the robot and work routines use key=value lines. Every call reads the section
' fields at the moment it runs, so assigning the section names first decides where all data goes.
' Text compare mode makes the string tests and Select Case matches below case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.IO.StreamReader
Imports System.Runtime.InteropServices
''' <summary>
''' An instance holds only section names, and every value lives in the shared per-user settings
''' store. Two instances given the same section names therefore read and write the same data.
''' </summary>
Friend Class RegData
    ''' <summary>
    ''' Section holding display colours, mark and cable sizes and per-axis limits. ReadAllReg and
    ''' DeleteReg wipe it, and ReadRobotReg and WriteRobotReg exchange it with a file.
    ''' </summary>
    Private m_RobotSection As String
    ''' <summary>
    ''' Section for connection, path and general options. DeleteReg wipes it, and ReadAllReg only
    ''' adds or overwrites keys in it.
    ''' </summary>
    Private m_CommonSection As String
    ''' <summary>
    ''' No property reads this section. Only the file routines and DeleteWorkReg use it, so its keys
    ''' are whatever the loaded files contained.
    ''' </summary>
    Private m_WorkSection As String
    Private m_WindowPosSection As String
    ''' <summary>
    ''' Write-only. Changing the value sends all later common-section reads and writes to the new
    ''' section, and existing values are not copied.
    ''' </summary>
    Public WriteOnly Property CommonSection() As String
        Set(ByVal Value As String)
            m_CommonSection = Value
        End Set
    End Property
    Public WriteOnly Property RobotSection() As String
        Set(ByVal Value As String)
            m_RobotSection = Value
        End Set
    End Property
    Public WriteOnly Property WorkSection() As String
        Set(ByVal Value As String)
            m_WorkSection = Value
        End Set
    End Property
    Public WriteOnly Property WindowPosSection() As String
        Set(ByVal Value As String)
            m_WindowPosSection = Value
        End Set
    End Property
    ''' <summary>
    ''' As the Default property, obj(n) resolves to ModelPath(n). Index 3 uses key ModelPath3, and
    ''' an absent key yields an empty string rather than a path.
    ''' </summary>
    Default Property ModelPath(ByVal Index As Short) As String
        Get
            ModelPath = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "ModelPath" & CStr(Index), _
                "" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "ModelPath" & CStr(Index), _
                Value _
            )
        End Set
    End Property
    ''' <summary>
    ''' Flags in this class are kept and returned as text, so the default here is the string "True".
    ''' Any Boolean parsing happens outside this property.
    ''' </summary>
    Property Perspective() As String
        Get
            Perspective = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "Perspective", _
                "True" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "Perspective", _
                Value _
            )
        End Set
    End Property
    ''' <summary>
    ''' Each index has its own key, so KeySpeed(1) and KeySpeed(2) are independent. Both fall back
    ''' to "50" until saved.
    ''' </summary>
    Property KeySpeed(ByVal Index As Short) As String
        Get
            KeySpeed = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "KeySpeed" & CStr(Index), _
                "50" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "KeySpeed" & CStr(Index), _
                Value _
            )
        End Set
    End Property
    ''' <summary>
    ''' Same scheme as KeySpeed with separate MouseSpeed keys, so keyboard and mouse speeds never
    ''' share a stored value.
    ''' </summary>
    Property MouseSpeed(ByVal Index As Short) As String
        Get
            MouseSpeed = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "MouseSpeed" & CStr(Index), _
                "50" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "MouseSpeed" & CStr(Index), _
                Value _
            )
        End Set
    End Property
    ''' <summary>
    ''' The default is the text "0". No mapping from this value to a language is done here.
    ''' </summary>
    Property Language() As String
        Get
            Language = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "Language", _
                "0" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "Language", _
                Value _
            )
        End Set
    End Property
    Property RobotConnect(ByVal Index As Short) As String
        Get
            ' The getter concatenates the Short directly while the setter uses CStr. Both give the
            ' same decimal digits, so index 2 reads and writes key RobotConnect2.
            RobotConnect = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "RobotConnect" & Index, _
                "False" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "RobotConnect" & CStr(Index), _
                Value _
            )
        End Set
    End Property
    Property KOMMICSConnect(ByVal Index As Short) As String
        Get
            ' The stored key has an underscore the property name lacks. Files written by
            ' WriteAllReg carry the key name, so renaming the key would orphan existing values.
            KOMMICSConnect = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "KOM_MICSConnect" & Index, _
                "False" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "KOM_MICSConnect" & CStr(Index), _
                Value _
            )
        End Set
    End Property
    Property RobotComPort(ByVal Index As Short) As String
        Get
            ' The port is plain text with default "COM1", and no check is made that the port
            ' exists.
            RobotComPort = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "RobotComPort" & CStr(Index), _
                "COM1" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "RobotComPort" & CStr(Index), _
                Value _
            )
        End Set
    End Property
    'add start
    Property RobotIPAddr(ByVal vIdx As Short) As String
        Get
            ' The index sits in the middle of the key, so vIdx 1 gives Robot1IPAddr. IsEmulator
            ' compares this value, so the default returned here decides emulator detection for
            ' robots with no stored address.
            Return _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "Robot" & CStr(vIdx) & "IPAddr",
                 "192.168.1.1" _
                )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "Robot" & CStr(vIdx) & "IPAddr", _
                Value _
                )
        End Set
    End Property
    Property RobotPort(ByVal vIdx As Short) As String
        Get
            ' Key pattern Robot{n}Port. The port is returned as text without a range check, so
            ' callers must convert it.
            Return _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "Robot" & CStr(vIdx) & "Port",
                 "1025" _
                )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "Robot" & CStr(vIdx) & "Port", _
                Value _
                )
        End Set
    End Property
    'add end
    Property RobotIOConnect() As String
        Get
            ' One flag for the whole controller, while the matching port list below is indexed.
            RobotIOConnect = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "RobotIOConnect", _
                "False" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "RobotIOConnect", _
                Value _
            )
        End Set
    End Property
    Property RobotIOConnectPort(ByVal Index As Short) As String
        Get
            ' The default is a single dash, not an empty string, so a stored dash cannot be told
            ' apart from a missing key.
            RobotIOConnectPort = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "RobotIOConnectPort" & Index, _
                "-" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "RobotIOConnectPort" & CStr(Index), _
                Value _
            )
        End Set
    End Property
    Property IOConnectR3_4() As String
        Get
            ' The property name and key name differ ("RobotIOConnectR3_4"). Text files refer to
            ' the key name.
            IOConnectR3_4 = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "RobotIOConnectR3_4", _
                "False" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "RobotIOConnectR3_4", _
                Value _
            )
        End Set
    End Property
    Property IOPortR3_4(ByVal Index As Short) As String
        Get
            ' Indexed companion of IOConnectR3_4, with the same dash default as
            ' RobotIOConnectPort.
            IOPortR3_4 = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "RobotIOConnectPortR3_4" & Index, _
                "-" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "RobotIOConnectPortR3_4" & CStr(Index), _
                Value _
            )
        End Set
    End Property
    Property DummySearch() As String
        Get
            ' The store is not used. Under Option Strict Off the Boolean False is converted to the
            ' string "False" on every read, and the setter discards its value.
            DummySearch = False

        End Get
        Set(ByVal Value As String)

        End Set
    End Property
    Property DummySearchDistance() As String
        Get
            ' Always returns "20". The setter body is empty, so assignments have no effect and
            ' nothing reaches the store.
            DummySearchDistance = "20"
        End Get
        Set(ByVal Value As String)

        End Set
    End Property
    Property MultiViewMode() As String
        Get
            ' The default is the text "1". The value is not checked against any list of modes.
            MultiViewMode = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "MultiViewMode", _
                "1" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "MultiViewMode", _
                Value _
            )
        End Set
    End Property
    Property JobsPath(ByVal Index As Short) As String
        Get
            ' The default is the executable's directory, evaluated on each read. Until a path is
            ' saved, it follows the application if the application is moved.
            JobsPath = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "JobsPath" & CStr(Index), _
                My.Application.Info.DirectoryPath _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "JobsPath" & CStr(Index), _
                Value _
            )
        End Set
    End Property
    Property JobPosPriority(ByVal Index As Short) As String
        Get
            ' Indexed text flag that defaults to "True", so an unset index reads as enabled.
            JobPosPriority = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "JobPosPriority" & CStr(Index), _
                "True" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "JobPosPriority" & CStr(Index), _
                Value _
            )
        End Set
    End Property
    Property JobPositionerOffset(ByVal Index As Short) As String
        Get
            ' Offset kept as text with default "0". The caller must convert it, since no numeric
            ' check happens here.
            JobPositionerOffset = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "JobPositionerOffset" & CStr(Index), _
                "0" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "JobPositionerOffset" & CStr(Index), _
                Value _
            )
        End Set
    End Property
    Property JobPosMargin() As String
        Get
            ' Single common-section flag, default "True".
            JobPosMargin = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "JobPosMargin", _
                "True" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "JobPosMargin", _
                Value _
            )
        End Set
    End Property
    Property JobFixC() As String
        Get
            ' Single common-section flag, default "False".
            JobFixC = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "JobFixC", _
                "False" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "JobFixC", _
                Value _
            )
        End Set
    End Property
    Property LegLength(ByVal Index As Short) As String
        Get
            ' Indexed value, default "1". It is stored verbatim, so units and validity are up to
            ' the caller.
            LegLength = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "LegLength" & CStr(Index), _
                "1" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "LegLength" & CStr(Index), _
                Value _
            )
        End Set
    End Property
    Property RemoteVMove() As String
        Get
            ' Default "25", kept as text.
            RemoteVMove = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "RemoteVMove", _
                "25" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "RemoteVMove", _
                Value _
            )
        End Set
    End Property
    Property HaspLicenseManager() As String
        Get
            ' The default is a fixed absolute executable path. The property neither checks that
            ' the file exists nor expands environment variables.
            HaspLicenseManager = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "HaspLicenseManager", _
                "c:\Program Files\Aladdin\HASP LM\nhsrvw32.exe" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "HaspLicenseManager", _
                Value _
            )
        End Set
    End Property
    Property BackColor() As String
        Get
            ' Colours are stored as text in VB hexadecimal-literal form ("&H..."). Nothing here
            ' validates or converts them, so a malformed saved string comes back unchanged.
            BackColor = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "BackColor", _
                "&HFF004040" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "Backcolor", _
                Value _
            )
        End Set
    End Property
    Property WireWhileSearch() As String
        Get
            ' Robot-section colour with its own hexadecimal-literal default. It is independent of
            ' WireWhileWelding and WireColor.
            WireWhileSearch = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "WireWhileSearch", _
                "&HFFFFFF00" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "WireWhileSearch", _
                Value _
            )
        End Set
    End Property
    Property WireWhileWelding() As String
        Get
            ' Separate key from WireWhileSearch, so the two wire states can be coloured
            ' independently.
            WireWhileWelding = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "WireWhileWelding", _
                "&HFFFFFFFF" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "WireWhileWelding", _
                Value _
            )
        End Set
    End Property
    Property DisplayArcLight() As String
        Get
            ' Text flag in the robot section. DeleteReg and ReadAllReg reset it to the "True"
            ' default by wiping the section.
            DisplayArcLight = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "DisplayArcLight", _
                "True" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "DisplayArcLight", _
                Value _
            )
        End Set
    End Property
    Property DisplayCable() As String
        Get
            ' Same behaviour as DisplayArcLight: wiping the robot section makes it read "True"
            ' again.
            DisplayCable = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "DisplayCable", _
                "True" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "DisplayCable", _
                Value _
            )
        End Set
    End Property
    Property GridColor() As String
        Get
            ' Grid colour text. Whether a grid is drawn per plane is kept separately in GridPlane.
            GridColor = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "GridColor", _
                "&HFF00FFFF" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "GridColor", _
                Value _
            )
        End Set
    End Property
    Property AxisColor() As String
        Get
            ' Axis colour, kept and returned as text.
            AxisColor = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "AxisColor", _
                "&HFFFFFF00" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "AxisColor", _
                Value _
            )
        End Set
    End Property
    Property WireColor() As String
        Get
            ' Wire colour text with its own default.
            WireColor = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "WireColor", _
                "&HFFA96A14" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "WireColor", _
                Value _
            )
        End Set
    End Property
    Property TorchProjectionColor() As String
        Get
            ' Companion of TorchProjLength, which holds the projection length per index.
            TorchProjectionColor = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "TorchProjectionColor", _
                "&HFF0000A0" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "TorchProjectionColor", _
                Value _
            )
        End Set
    End Property
    Property CollisionColor() As String
        Get
            ' Collision colour text in the robot section.
            CollisionColor = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "CollisionColor", _
                "&HFFFF0000" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "CollisionColor", _
                Value _
            )
        End Set
    End Property
    Property BoxCylinderColor() As String
        Get
            ' Colour text for box and cylinder shapes.
            BoxCylinderColor = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "BoxCylinderColor", _
                "&HFF808080" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "BoxCylinderColor", _
                Value _
            )
        End Set
    End Property
    Property TouchMarkColor(ByVal Index As Short) As String
        Get
            ' Per-index colour. TouchMarkColor1 and TouchMarkColor2 are separate keys with the
            ' same default.
            TouchMarkColor = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "TouchMarkColor" & CStr(Index), _
                "&HFFFFFF00" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "TouchMarkColor" & CStr(Index), _
                Value _
            )
        End Set
    End Property
    Property CableCoilColor(ByVal Index As Short) As String
        Get
            ' Per-index coil colour, paired with CableCoilAngle under the same index.
            CableCoilColor = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "CableCoilColor" & CStr(Index), _
                "&HFF008040" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "CableCoilColor" & CStr(Index), _
                Value _
            )
        End Set
    End Property
    Property Marking() As String
        Get
            ' Text flag, default "True".
            Marking = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "Marking", _
                "True" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "Marking", _
                Value _
            )
        End Set
    End Property
    Property MarkCheck() As String
        Get
            ' Text flag, default "True".
            MarkCheck = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "MarkCheck", _
                "True" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "MarkCheck", _
                Value _
            )
        End Set
    End Property
    Property markName() As String
        Get
            ' The key is "MarkName" while the property is lower-case. The store and Option Compare
            ' Text both ignore case here, so the same value is reached.
            markName = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "MarkName", _
                "False" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "MarkName", _
                Value _
            )
        End Set
    End Property
    Property MarkColor(ByVal Index As Short) As String
        Get
            ' Per-index mark colour with one shared default for every index.
            MarkColor = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "MarkColor" & CStr(Index), _
                "&HFF0080C0" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "MarkColor" & CStr(Index), _
                Value _
            )
        End Set
    End Property
    Property MarkDiameter() As String
        Get
            ' Default diameter "5", kept as text without range checks.
            MarkDiameter = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "MarkDiameter", _
                "5" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "MarkDiameter", _
                Value _
            )
        End Set
    End Property
    Property JointMarkColor(ByVal Index As Short) As String
        Get
            ' Per-index joint-mark colour.
            JointMarkColor = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "JointMarkColor" & CStr(Index), _
                "&HFF00FF00" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "JointMarkColor" & CStr(Index), _
                Value _
            )
        End Set
    End Property
    Property JointMarkDiameter() As String
        Get
            ' Default "7", matching TouchMarkDiameter's default but stored under its own key.
            JointMarkDiameter = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "JointMarkDiameter", _
                "7" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "JointMarkDiameter", _
                Value _
            )
        End Set
    End Property
    Property JointDetect() As String
        Get
            ' Text flag, default "True".
            JointDetect = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "JointDetect", _
                "True" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "JointDetect", _
                Value _
            )
        End Set
    End Property
    Property JobMarkColor() As String
        Get
            ' Single job-mark colour, with no index unlike the other mark colours.
            JobMarkColor = _
            GetSetting _
             ( _
                 My.Application.Info.Title, _
                 m_RobotSection, _
                 "JobMarkColor", _
                 "&HFF00FF00" _
             )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
             ( _
                 My.Application.Info.Title, _
                 m_RobotSection, _
                 "JobMarkColor", _
                 Value _
             )
        End Set
    End Property
    Property TouchMarkDiameter() As String
        Get
            ' Default "7", stored separately from TouchMarkDepth.
            TouchMarkDiameter = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "TouchMarkDiameter", _
                "7" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "TouchMarkDiameter", _
                Value _
            )
        End Set
    End Property
    Property TouchMarkDepth() As String
        Get
            ' Default "2".
            TouchMarkDepth = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "TouchMarkDepth", _
                "2" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "TouchMarkDepth", _
                Value _
            )
        End Set
    End Property
    Property CableCoilAngle(ByVal Index As Short) As String
        Get
            ' Per-index angle, default "0".
            CableCoilAngle = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "CableCoilAngle" & CStr(Index), _
                "0" _
            )
        End Get
        Set(ByVal Value As String)

            ' Writes the text as given, so a non-numeric angle is stored and later read back
            ' unchanged.
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "CableCoilAngle" & CStr(Index), _
                Value _
            )
        End Set
    End Property
    Property CableDiameter() As String
        Get
            ' Default "12", kept as text.
            CableDiameter = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "CableDiameter", _
                "12" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "CableDiameter", _
                Value _
            )
        End Set
    End Property
    Property GridPlane(ByVal Index As Short) As String
        Get
            ' One flag per plane index. Every index defaults to "False", so no plane is enabled
            ' until saved.
            GridPlane = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "GridPlane" & CStr(Index), _
                "False" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "GridPlane" & CStr(Index), _
                Value _
            )
        End Set
    End Property
    Property Singularity(ByVal Index As Short) As String
        Get
            ' Per-index value, default "0".
            Singularity = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "Singularity" & CStr(Index), _
                "0" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "Singularity" & CStr(Index), _
                Value _
            )
        End Set
    End Property
    Property GridInterval() As String
        Get
            ' Default spacing "500". A stored zero or negative text is not rejected here.
            GridInterval = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "GridInterval", _
                "500" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "GridInterval", _
                Value _
            )
        End Set
    End Property
    Property TorchProjLength(ByVal Index As Short) As String
        Get
            ' Per-index length, default "30".
            TorchProjLength = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "TorchProjLength" & CStr(Index), _
                "30" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "TorchProjLength" & CStr(Index), _
                Value _
            )
        End Set
    End Property
    Property RemoteExt(ByVal Index As Short) As String
        Get
            ' Per-index flag, default "True".
            RemoteExt = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "RemoteExt" & CStr(Index), _
                "True" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "RemoteExt" & CStr(Index), _
                Value _
            )
        End Set
    End Property
    Property SoftlimitCheck(ByVal Index As Short) As String
        Get
            ' Per-index enable flag, default "False", so limits are off for indices never saved.
            SoftlimitCheck = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "SoftlimitCheck" & CStr(Index), _
                "False" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "SoftlimitCheck" & CStr(Index), _
                Value _
            )
        End Set
    End Property
    Property SoftlimitMin(ByVal Index As Short) As String
        Get
            ' Paired with SoftlimitMax under the same index. Both default to "0", and nothing here
            ' enforces min not above max.
            SoftlimitMin = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "SoftlimitMin" & CStr(Index), _
                "0" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "SoftlimitMin" & CStr(Index), _
                Value _
            )
        End Set
    End Property
    Property SoftlimitMax(ByVal Index As Short) As String
        Get
            ' Upper bound text for the same index as SoftlimitMin.
            SoftlimitMax = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "SoftlimitMax" & CStr(Index), _
                "0" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "SoftlimitMax" & CStr(Index), _
                Value _
            )
        End Set
    End Property
    Property TandemAlter(ByVal Index As Short) As String
        Get
            ' Per-index flag, default "False".
            TandemAlter = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "TandemAlter" & CStr(Index), _
                "False" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "TandemAlter" & CStr(Index), _
                Value _
            )
        End Set
    End Property
    ''' <summary>
    ''' Unlike most properties this one uses an Integer index and returns a Double, so the stored
    ''' text is converted on read.
    ''' </summary>
    Property MaxSpeed(ByVal Index As Integer) As Double
        Get
            ' GetSetting returns "0" when the key is missing, so this test is false only when an
            ' empty string is stored. The value is read a second time for conversion, and CDbl
            ' throws InvalidCastException on non-numeric text.
            If GetSetting(My.Application.Info.Title, m_RobotSection, "MaxSpeed" & CStr(Index), "0") <> "" Then
                MaxSpeed = CDbl(GetSetting( _
                                  My.Application.Info.Title, _
                                  m_RobotSection, _
                                  "MaxSpeed" & CStr(Index), _
                                  "0"))
            Else
                MaxSpeed = 0
            End If
            ' For indices 1 to 15 the Select Case replaces the value just read with a fixed
            ' number, so the saved value only reaches the caller for other indices. For example,
            ' after MaxSpeed(6) = 300, MaxSpeed(6) still returns 5200, while MaxSpeed(20) returns
            ' 300.
            Select Case Index
                Case 1
                    ' Indices 1 and 2 share this hexadecimal constant, and indices 4 and 5 share
                    ' another.
                    MaxSpeed = &H4B0
                Case 2
                    MaxSpeed = &H4B0
                Case 3
                    MaxSpeed = &H578
                Case 4
                    MaxSpeed = &HD48
                Case 5
                    MaxSpeed = &HD48
                Case 6
                    MaxSpeed = 5200
                Case 7
                    ' Indices 7 through 11 all get 1000, and 12 through 15 all get 500.
                    MaxSpeed = 1000
                Case 8
                    MaxSpeed = 1000
                Case 9
                    MaxSpeed = 1000
                Case 10
                    MaxSpeed = 1000
                Case 11
                    MaxSpeed = 1000
                Case 12
                    MaxSpeed = 500
                Case 13
                    MaxSpeed = 500
                Case 14
                    MaxSpeed = 500
                Case 15
                    MaxSpeed = 500
            End Select
        End Get
        Set(ByVal Value As Double)
            ' CStr formats with the current culture. CDbl in the getter parses with the current
            ' culture too, so a value round-trips while the culture is unchanged.
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "MaxSpeed" & CStr(Index), _
                CStr(Value) _
            )
        End Set
    End Property
    Property DevicePosition(ByVal Index As Short) As String
        Get
            ' Per-index position text, default "0".
            DevicePosition = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "DevicePosition" & CStr(Index), _
                "0" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "DevicePosition" & CStr(Index), _
                Value _
            )
        End Set
    End Property
    '----------------------------------------------------------
    ' function    : ll  ‚ğƒeƒLƒXƒgƒtƒ@ƒCƒ‹‚É•Û‘¶‚·‚é
    '             :—ááo—Í‚·‚é
    '                   [COMMON]    [Section]
    '                   aaaa=1234   [Key]=[Value]
    ' date        : 2005/12/02 ˆÚAF‘Sƒ‹[ƒ`ƒ“ƒŒƒWƒXƒgƒŠ: GASE / KGASE = COMMON
    '                                                     RRBTE / KRBTE = ROBOT
    '                                                     WORK  / KWORK = WORK
    ' modification: xk‹LŒ^
    '----------------------------------------------------------
    Sub ReadAllReg(ByRef FilePath As String)
        ' Declared up front so the Finally block and the reset after it can refer to the reader.
        Dim objStreamReader As System.IO.StreamReader = Nothing
        ' Kept as Object, so indexing and UBound below are late-bound under Option Strict Off.
        ' Split actually returns a String array.
        Dim aryString As Object
        Dim Values As String

        ' DeleteSetting raises an error when the section does not exist. Writing a throwaway key
        ' first guarantees the section exists, and the following delete then removes the whole
        ' section, throwaway key included.
        Call SaveSetting(My.Application.Info.Title, m_RobotSection, "Dammy", "0")
        Call DeleteSetting(My.Application.Info.Title, m_RobotSection)

        ' The robot section has already been wiped at this point. A missing file therefore leaves
        ' it empty, while the common and work sections keep their values.
        If System.IO.File.Exists(FilePath) = False Then
            Exit Sub
        End If

        objStreamReader = New System.IO.StreamReader(FilePath)
        ' Try/Finally closes the file even when ReadLine or SaveSetting throws. The exception
        ' still propagates to the caller.
        Try
        ' Peek returns -1 only at end of stream, so every line, including blank ones, is read
        ' once.
        Do While objStreamReader.Peek <> -1
            Values = objStreamReader.ReadLine
            ' Fields are tab-separated. "ROBOT<tab>GridInterval<tab>500" splits into three
            ' elements with indices 0 to 2.
            aryString = Split(Values, vbTab, -1, CompareMethod.Text)

            ' Exactly three fields are required. A line with two fields, or with a tab inside the
            ' value (four fields), is skipped without notice.
            If UBound(aryString) = 2 Then
                ' Under Option Compare Text this match is case-insensitive, so "robot" also routes
                ' to the robot section. Any other tag is ignored.
                Select Case aryString(0)
                    Case "COMMON"
                        ' The common section was not cleared beforehand. Keys in the file
                        ' overwrite their stored values, and common keys absent from the file
                        ' remain.
                        Call SaveSetting(My.Application.Info.Title, m_CommonSection, aryString(1), aryString(2))
                    Case "ROBOT"
                        Call SaveSetting(My.Application.Info.Title, m_RobotSection, aryString(1), aryString(2))
                    Case "WORK"
                        ' Like the common section, the work section is merged into rather than
                        ' replaced. Only the robot section starts empty.
                        Call SaveSetting(My.Application.Info.Title, m_WorkSection, aryString(1), aryString(2))
                End Select
            End If

        Loop
        Finally
        objStreamReader.Close()
        End Try
        ' The reader is already closed in Finally. This only drops the reference.
        objStreamReader = Nothing
    End Sub
    '----------------------------------------------------------
    ' date        : 2005/12/02 ˆÚA
    ' modification: xk‹LŒ^
    '----------------------------------------------------------
    Sub WriteAllReg(ByRef FilePath As String)
        Dim objStreamWriter As System.IO.StreamWriter = Nothing
        Dim allSettings As Object
        Dim i As Integer

        ' Any runtime error from here on jumps to WrongFile, so an unwritable path or locked file
        ' ends the Sub without raising anything to the caller.
        On Error GoTo WrongFile

        ' StreamWriter with only a path overwrites an existing file rather than appending.
        objStreamWriter = New System.IO.StreamWriter(FilePath)

        'common
        allSettings = GetAllSettings(My.Application.Info.Title, m_CommonSection)
        ' GetAllSettings returns Nothing when the section has no values. Otherwise it returns a
        ' two-column array with the key in column 0 and the value in column 1, and LBound/UBound
        ' here give the row range.
        If IsNothing(allSettings) = False Then
            For i = LBound(allSettings) To UBound(allSettings)
                ' Each line is tag, tab, key, tab, value, which is exactly the three-field shape
                ' ReadAllReg accepts. A file written here reads back into the matching sections.
                objStreamWriter.WriteLine("COMMON" & vbTab & allSettings(i, 0) & vbTab & allSettings(i, 1))
            Next
        End If

        'robot
        allSettings = GetAllSettings(My.Application.Info.Title, m_RobotSection)
        If IsNothing(allSettings) = False Then
            For i = LBound(allSettings) To UBound(allSettings)
                ' Robot rows follow the common rows, but ReadAllReg routes by tag rather than by
                ' position, so the order is not required for reading back.
                objStreamWriter.WriteLine("ROBOT" & vbTab & allSettings(i, 0) & vbTab & allSettings(i, 1))
            Next
        End If

        'work
        allSettings = GetAllSettings(My.Application.Info.Title, m_WorkSection)
        If IsNothing(allSettings) = False Then
            For i = LBound(allSettings) To UBound(allSettings)
                ' Work rows come last, and empty sections contribute no lines.
                objStreamWriter.WriteLine("WORK" & vbTab & allSettings(i, 0) & vbTab & allSettings(i, 1))
            Next
        End If

        ' Closing flushes the buffered lines. On the normal path execution then falls through to
        ' the label.
        objStreamWriter.Close()
' Reached both after a successful close and after any error. In both cases the routine returns
' normally.
WrongFile:
        objStreamWriter = Nothing
    End Sub
    '----------------------------------------------------------
    ' function    : ƒpƒ‰ƒ[[ƒ^Ši”[ƒtƒ@ƒCƒ‹“Ç‚İ‚İ
    '           ex: HW1WELD=0 O‚Ì‚Æ‚«A
    '                1     0 @@@@ ‚Æ‹l‚ß‚é(SetItem‚¾‚Æ Option Item == ‚É‚È‚Á‚Ä‚µ‚Ü‚¤)
    ' date        : 2005/12/02 ˆÚA
    ' modification: xk‹LŒ^
    '                1) ƒtƒ@ƒCƒ‹‚Ì“Ç‚İ‚İ
    '----------------------------------------------------------
    Sub ReadRobotReg(ByRef FilePath As String)
        ' Reads the single-section key=value format produced by WriteRobotReg.
        Dim objStreamReader As System.IO.StreamReader = Nothing
        Dim aryString As Object
        Dim Values As String

        ' Unlike ReadAllReg, the robot section is not wiped first. File keys overwrite stored
        ' ones, and other robot keys survive.
        If System.IO.File.Exists(FilePath) = False Then
            Exit Sub
        End If

        objStreamReader = New System.IO.StreamReader(FilePath)
        Try
        Do While objStreamReader.Peek <> -1
            Values = objStreamReader.ReadLine
            ' "GridInterval=500" splits into two parts and is stored. A value containing "=" gives
            ' three parts, and that line is dropped along with any line lacking "=".
            aryString = Split(Values, "=", -1, CompareMethod.Text)

            If UBound(aryString) = 1 Then
                Call SaveSetting(My.Application.Info.Title, m_RobotSection, aryString(0), aryString(1))
            End If

        Loop
        Finally
        ' Closes the file even if saving a key throws. The exception itself is not caught here.
        objStreamReader.Close()
        End Try
        objStreamReader = Nothing

    End Sub
    '----------------------------------------------------------
    ' date        : 2005/12/02 ˆÚA
    ' modification: xk‹LŒ^
    '----------------------------------------------------------
    Sub WriteRobotReg(ByRef FilePath As String)
        Dim allSettings As Object
        Dim i As Integer

        ' Using disposes the writer, flushing and closing the file, even if GetAllSettings or a
        ' write throws.
        Using objStreamWriter As New System.IO.StreamWriter(FilePath)
            allSettings = GetAllSettings(My.Application.Info.Title, m_RobotSection)
            ' An empty robot section yields Nothing and produces an empty file.
            If IsNothing(allSettings) = False Then
            For i = LBound(allSettings) To UBound(allSettings)
                ' Writes key=value with no spaces, the shape ReadRobotReg splits on. Robot values
                ' containing "=" will not read back.
                objStreamWriter.WriteLine(allSettings(i, 0) & "=" & allSettings(i, 1))
            Next
            End If
        End Using
    End Sub
    '----------------------------------------------------------
    ' date        : 2005/12/02 ˆÚA
    ' modification: xk‹LŒ^
    '----------------------------------------------------------
    Sub DeleteReg()
        ' Throwaway keys are written to both sections so that neither DeleteSetting call fails on
        ' a section that does not exist yet.
        Call SaveSetting(My.Application.Info.Title, m_RobotSection, "Dammy", "0")
        Call SaveSetting(My.Application.Info.Title, m_CommonSection, "Dammy", "0")
        Call DeleteSetting(My.Application.Info.Title, m_RobotSection)
        ' Only the robot and common sections are removed. The work section is cleared separately
        ' by DeleteWorkReg.
        Call DeleteSetting(My.Application.Info.Title, m_CommonSection)
    End Sub
    '----------------------------------------------------------
    '             : 2005/12/02 ˆÚA
    '----------------------------------------------------------
    Sub ReadWorkReg(ByRef FilePath As String)
        ' Same key=value reader as ReadRobotReg, but for the work section.
        Dim objStreamReader As System.IO.StreamReader = Nothing
        Dim aryString As Object
        Dim Values As String

        ' Unlike ReadRobotReg, the work section is emptied before reading, so the file fully
        ' replaces it. The throwaway key keeps DeleteSetting from failing.
        Call SaveSetting(My.Application.Info.Title, m_WorkSection, "Dammy", "0")
        Call DeleteSetting(My.Application.Info.Title, m_WorkSection)
        ' With no file, the work section is left empty, since the delete has already run.
        If System.IO.File.Exists(FilePath) = False Then
            Exit Sub
        End If

        objStreamReader = New System.IO.StreamReader(FilePath)
        Try
        Do While objStreamReader.Peek <> -1
            Values = objStreamReader.ReadLine
            ' Split on "=". Lines with zero or more than one "=" are skipped by the check below.
            aryString = Split(Values, "=", -1, CompareMethod.Text)
            If UBound(aryString) = 1 Then
                Call SaveSetting(My.Application.Info.Title, m_WorkSection, aryString(0), aryString(1))
            End If

        Loop
        Finally
        ' Closes the reader whether or not the loop finished normally.
        objStreamReader.Close()
        End Try
        objStreamReader = Nothing

    End Sub
    '----------------------------------------------------------
    '             : 2005/12/02 ˆÚA
    '----------------------------------------------------------
    Sub DeleteWorkReg()
        ' The throwaway key is needed for the same reason as in DeleteReg: DeleteSetting needs an
        ' existing section.
        Call SaveSetting(My.Application.Info.Title, m_WorkSection, "Dammy", "0")
        Call DeleteSetting(My.Application.Info.Title, m_WorkSection)
    End Sub
    Public Property LayerIndex(ByVal Index As Short) As Boolean
        Get
            ' The text is converted to Boolean implicitly under Option Strict Off. The default "0"
            ' becomes False, and "True" or "False" written by the setter convert back, but other
            ' non-numeric text throws InvalidCastException.
            LayerIndex = GetSetting(My.Application.Info.Title, m_RobotSection, "LayerIndex" & CStr(Index), "0")
        End Get
        Set(ByVal Value As Boolean)
            ' CStr of a Boolean gives "True" or "False", which the getter's implicit conversion
            ' reads back.
            SaveSetting(My.Application.Info.Title, m_RobotSection, "LayerIndex" & CStr(Index), CStr(Value))
        End Set
    End Property
    Public Property RemoteMode() As String
        Get
            ' Common-section text flag, default "False".
            RemoteMode = GetSetting(My.Application.Info.Title, m_CommonSection, "RemoteMode", "False")
        End Get
        Set(ByVal Value As String)
            SaveSetting(My.Application.Info.Title, m_CommonSection, "RemoteMode", Value)
        End Set
    End Property
    Property DisconnectModeBackColor() As String
        Get
            ' Robot-section colour text, separate from BackColor.
            DisconnectModeBackColor = _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "DisconnectModeBackColor", _
                "&HFFFF9999" _
            )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_RobotSection, _
                "DisconnectModeBackColor", _
                Value _
            )
        End Set
    End Property
    '----------------------------------------------------------
    ' ‘Ş”ğˆÊ’uæ“¾
    '----------------------------------------------------------
    Property EvacuationAxis(ByVal Index As Short) As String
        Get
            ' The default passed is empty, so a missing key and a stored empty string both fall
            ' through to the per-index default below.
            EvacuationAxis = GetSetting(My.Application.Info.Title, m_RobotSection, "EvacuationAxis" & CStr(Index), "")
            If (EvacuationAxis = "") Then
                ' Indices 0 and 4 default to "90.00" and all others to "0.00". With nothing
                ' stored, EvacuationAxis(4) returns "90.00" and EvacuationAxis(1) returns "0.00".
                ' The default is never written back.
                If (Index = 0 OrElse Index = 4) Then
                    EvacuationAxis = "90.00"
                Else
                    EvacuationAxis = "0.00"
                End If
            End If
        End Get
        Set(ByVal Value As String)
            SaveSetting(My.Application.Info.Title, m_RobotSection, "EvacuationAxis" & CStr(Index), Value)
        End Set
    End Property
    'add start. ƒŠƒ‚ƒgAjƒtƒ@ƒCƒ‹‚ÌƒpƒX‚ğŠmÛ
    Public Property RemoteControllerPath() As String
        Get
            ' The default is a fixed absolute executable path, returned without checking that it
            ' exists.
            RemoteControllerPath = GetSetting(My.Application.Info.Title, m_CommonSection, "RemoteControllerPath", "C:\C4RemoteControler\RobotRemoteControl.exe")
        End Get
        Set(ByVal Value As String)
            SaveSetting(My.Application.Info.Title, m_CommonSection, "RemoteControllerPath", Value)
        End Set
    End Property
    'add end.
    'add start. ‹OÕƒR[ƒhƒtƒ@ƒCƒ‹‹——£î•ñ‚Ì•Û¯ææƒpƒX‚ğŠmÛ
    Public Property TrajectFileSavePath() As String
        Get
            ' An empty default lets the check below tell "not set" apart from a real path.
            Dim DefaultPath As String = ""
            Dim defaultRead As String = GetSetting(My.Application.Info.Title, m_CommonSection, "TrajectFileSavePath", DefaultPath)
            If (defaultRead = "") Then
                ' The current user's desktop folder is resolved on each read and not saved. A
                ' stored empty string also falls back to it.
                defaultRead = System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory)
            End If
            TrajectFileSavePath = defaultRead
        End Get
        Set(ByVal Value As String)
            SaveSetting(My.Application.Info.Title, m_CommonSection, "TrajectFileSavePath", Value)
        End Set
    End Property
    'add end.
    'add start. Client ConnectŠm—§ŒãH‚ÉŒ‹‰Ê‚ğó¯‚·‚é•û®A
    Public Property RobotRecvCommType(ByVal Index As Short) As RobotRecvCommTypeEnum
        Get
            ' The default is "0", so an unset index maps to the enum member with value 0.
            Dim retType As String = GetSetting(My.Application.Info.Title, m_CommonSection, "RobotRecvCommType" & CStr(Index), CStr(0))
            ' Integer.Parse throws FormatException on empty or non-numeric text and
            ' OverflowException outside the Integer range. CType does not check that the number is
            ' a defined member of the enum.
            Return CType(Integer.Parse(retType), RobotRecvCommTypeEnum)
        End Get
        Set(ByVal Value As RobotRecvCommTypeEnum)
            ' Converting the enum to Integer stores its numeric value as decimal digits, the form
            ' the getter parses.
            Dim wkInt As Integer = Value
            SaveSetting(My.Application.Info.Title, m_CommonSection, "RobotRecvCommType" & CStr(Index), CStr(wkInt))
        End Set
    End Property
    'add end.
    'add start. ƒeƒŒƒrƒ[ƒ‰ƒ“ƒŠƒ‚ƒg§‹§Œäó‚¯ƒ‚[ƒh‚ÆStartŠÄ—
    '   +‚64385”Ô‚Ì‚Ó‚è‚Ü‚í‚µ˜ÍO
    Public Property EnableCollision As String
        Get
            ' Common-section text flag, default "True".
            Return GetSetting(My.Application.Info.Title, m_CommonSection, "EnableCollision", "True")
        End Get
        Set(ByVal Value As String)
            SaveSetting(My.Application.Info.Title, m_CommonSection, "EnableCollision", Value)
        End Set
    End Property
    'add end.
    'add start. ó_”CI•ÊUDPİ’è»”ä—p
    '   +‚64385”Ô‚Ì‚Ó‚è‚Ü‚í‚µ˜ÍO
    Property UdpPort(ByVal vIdx As Short) As String
        Get
            ' Key pattern Robot{n}UdpPort, stored alongside Robot{n}IPAddr and Robot{n}Port in the
            ' common section.
            Return _
            GetSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "Robot" & CStr(vIdx) & "UdpPort",
                "65020" _
                )
        End Get
        Set(ByVal Value As String)
            SaveSetting _
            ( _
                My.Application.Info.Title, _
                m_CommonSection, _
                "Robot" & CStr(vIdx) & "UdpPort", _
                Value _
                )
        End Set
    End Property
    'add end.
    '
    'add start. tool auto change
    Public Property ToolAutoChange As String
        Get
            ' Common-section text flag, default "True".
            ToolAutoChange = GetSetting(My.Application.Info.Title, m_CommonSection, "ToolAutoChange", "True")
        End Get
        Set(ByVal Value As String)
            SaveSetting(My.Application.Info.Title, m_CommonSection, "ToolAutoChange", Value)
        End Set
    End Property
    Property SelectedTool(ByVal RbtNo As Short) As Integer
        Get
            ' CInt on the stored text: "3" gives 3 and "2.5" rounds to even, giving 2. Non-numeric
            ' text throws InvalidCastException.
            SelectedTool = CInt(GetSetting(My.Application.Info.Title, m_RobotSection, "SelectedTool" & CStr(RbtNo), "0"))
        End Get
        Set(ByVal Value As Integer)
            SaveSetting(My.Application.Info.Title, m_RobotSection, "SelectedTool" & CStr(RbtNo), CStr(Value))
        End Set
    End Property
    'add end.
    Property EmulatorSkipOrder(ByVal name As String) As Boolean
        Get
            ' The key is "EmulatorSkip" followed by the caller's text, so name "Weld" uses key
            ' EmulatorSkipWeld. An empty name uses just "EmulatorSkip".
            Dim allSettings As String = GetSetting(My.Application.Info.Title, m_CommonSection, "EmulatorSkip" & name, "False")
            ' Boolean.Parse accepts "True" or "False" in any case, but "1", "0" or empty text
            ' throws FormatException. The setter's CStr output always parses.
            Return [Boolean].Parse(allSettings)
        End Get
        Set(ByVal Value As Boolean)
            SaveSetting(My.Application.Info.Title, m_CommonSection, "EmulatorSkip" & name, CStr(Value))
        End Set
    End Property
    Property EmulatorJobNo(ByVal rbtIndex As Integer) As UInt16
        Get
            Dim allSettings As String = GetSetting(My.Application.Info.Title, m_CommonSection, "EmulatorJobNo" & CStr(rbtIndex), "1")
            ' UInt16.Parse accepts 0 to 65535. "-1" or "70000" throws OverflowException, and
            ' non-numeric text throws FormatException. The default "1" parses.
            Return UInt16.Parse(allSettings)
        End Get
        Set(ByVal Value As UInt16)
            SaveSetting(My.Application.Info.Title, m_CommonSection, "EmulatorJobNo" & CStr(rbtIndex), CStr(Value))
        End Set
    End Property
    Property EmulatorStepNo(ByVal rbtIndex As Integer) As UInt16
        Get
            Dim allSettings As String = GetSetting(My.Application.Info.Title, m_CommonSection, "EmulatorStepNo" & CStr(rbtIndex), "1")
            ' Same parsing rules and default as EmulatorJobNo, under its own per-robot key.
            Return UInt16.Parse(allSettings)
        End Get
        Set(ByVal Value As UInt16)
            SaveSetting(My.Application.Info.Title, m_CommonSection, "EmulatorStepNo" & CStr(rbtIndex), CStr(Value))
        End Set
    End Property
    ''' <summary>
    ''' Treats a robot as emulated purely from its stored address, with no connection attempt.
    ''' </summary>
    Public Function IsEmulator(ByVal rbtIndex As Integer) As Boolean
        ' The Integer index is narrowed to Short implicitly, so values outside the Short range
        ' throw OverflowException. With no stored address, RobotIPAddr returns its default, which
        ' is not the loopback literal compared here, so the result is False.
        Return RobotIPAddr(rbtIndex) = "127.0.0.1"
    End Function
End Class
