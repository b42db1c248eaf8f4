Imports System.IO
Imports System.Text
Imports System.Xml.Serialization

''' <summary>
''' 溶接条件自動生成設定用ファイルのデータ
''' </summary>
Public Class WeldCondGenSettingData
#Region "コンストラクター"
    ''' <summary>
    ''' コンストラクター
    ''' </summary>
    Public Sub New()

    End Sub
#End Region

#Region "メンバー変数"
#Region "ヘッダ行"
    ''' <summary>
    ''' 設備ファイルパス
    ''' </summary>
    Public Property FacilitiesFilePath As String = ""

    ''' <summary>
    ''' 継手形状
    ''' </summary>
    Public Property JointShape As JointShape = JointShape.Fillet

    ''' <summary>
    ''' 材料板厚1
    ''' </summary>
    Public Property PlateThickness1 As String = ""

    ''' <summary>
    ''' 材料板厚2
    ''' </summary>
    Public Property PlateThickness2 As String = ""

    ''' <summary>
    ''' 脚長1
    ''' </summary>
    Public Property LegLength1 As String = ""

    ''' <summary>
    ''' 脚長2
    ''' </summary>
    Public Property LegLength2 As String = ""

    ''' <summary>
    ''' 開先角
    ''' </summary>
    Public Property GrooveAngle As String = ""

    ''' <summary>
    ''' 開先長さ
    ''' </summary>
    Public Property GrooveLength As String = ""

    ''' <summary>
    ''' ルート間隙
    ''' </summary>
    Public Property RootGap As String = ""

    ''' <summary>
    ''' ルート面
    ''' </summary>
    Public Property RootFace As String = ""

    ''' <summary>
    ''' ルート半径
    ''' </summary>
    Public Property RootRadius As String = ""

    ''' <summary>
    ''' 電源
    ''' </summary>
    Public Property PowerSupply As Integer = 0

    ''' <summary>
    ''' 指令値での電流
    ''' </summary>
    Public Property CommandCurrentValue As String = ""
#End Region

#Region "フィルタルール"
    ''' <summary>
    ''' 溶接入熱制限
    ''' </summary>
    Public Property HeatInputLimit As Integer = 2

    ''' <summary>
    ''' 脚長増し料
    ''' </summary>
    Public Property IncreaceLegLength As Integer = 1

    ''' <summary>
    ''' 溶接姿勢
    ''' </summary>
    Public Property WeldingPosition As Integer = -1
#End Region

#Region "補正プログラム"
    ''' <summary>
    ''' アークセンサXエイム
    ''' </summary>
    Public Property ArcSensorXAim As String = ""

    ''' <summary>
    ''' アークセンサX補正ゲイン
    ''' </summary>
    Public Property ArcSensorXCorrection As String = ""

    ''' <summary>
    ''' アークセンサZエイム
    ''' </summary>
    Public Property ArcSensorZAim As String = ""

    ''' <summary>
    ''' アークセンサZ補正ゲイン
    ''' </summary>
    Public Property ArcSensorZCorrection As String = ""

    ''' <summary>
    ''' クレータ時電流
    ''' </summary>
    Public Property CraterCurrent As String = ""

    ''' <summary>
    ''' クレータ時電圧
    ''' </summary>
    Public Property CraterVoltage As String = ""

    ''' <summary>
    ''' クレータ時時間
    ''' </summary>
    Public Property CraterTime As String = ""
#End Region

#Region "表示する項目"
    ''' <summary>
    ''' 積層数
    ''' </summary>
    Public Property LayerCountDisplay As Boolean = True

    ''' <summary>
    ''' パス数
    ''' </summary>
    Public Property PassCountDisplay As Boolean = True

    ''' <summary>
    ''' ツールシフトX
    ''' </summary>
    Public Property ToolShiftXDisplay As Boolean = True

    ''' <summary>
    ''' ツールシフトY
    ''' </summary>
    Public Property ToolShiftYDisplay As Boolean = True

    ''' <summary>
    ''' ツールシフトZ
    ''' </summary>
    Public Property ToolShiftZDisplay As Boolean = True

    ''' <summary>
    ''' ツールシフト角度
    ''' </summary>
    Public Property ToolShiftBDisplay As Boolean = True

    ''' <summary>
    ''' 指令値での電流
    ''' </summary>
    Public Property CommandCurrentValueDisplay As Boolean = True

    ''' <summary>
    ''' ワイヤ送給速度
    ''' </summary>
    Public Property WireFeedRateDisplay As Boolean = True

    ''' <summary>
    ''' 指令値での電圧
    ''' </summary>
    Public Property CommandVoltageValueDisplay As Boolean = True

    ''' <summary>
    ''' 溶接速度
    ''' </summary>
    Public Property WeldingSpeedDisplay As Boolean = True

    ''' <summary>
    ''' 入熱量
    ''' </summary>
    Public Property HeatIntakeDisplay As Boolean = True

    ''' <summary>
    ''' 振幅
    ''' </summary>
    Public Property WeavingAmplitudeDisplay As Boolean = True

    ''' <summary>
    ''' 振動数
    ''' </summary>
    Public Property WeavingFrequencyDisplay As Boolean = True

    ''' <summary>
    ''' Tilt角
    ''' </summary>
    Public Property WeavingTiltDisplay As Boolean = True

    ''' <summary>
    ''' 回転速度
    ''' </summary>
    Public Property WeavingRotationDisplay As Boolean = True

    ''' <summary>
    ''' アークセンサXエイム
    ''' </summary>
    Public Property ArcSensorXAimDisplay As Boolean = True

    ''' <summary>
    ''' アークセンサX補正ゲイン
    ''' </summary>
    Public Property ArcSensorXCorrectionDisplay As Boolean = True

    ''' <summary>
    ''' アークセンサZエイム
    ''' </summary>
    Public Property ArcSensorZAimDisplay As Boolean = True

    ''' <summary>
    ''' アークセンサZ補正ゲイン
    ''' </summary>
    Public Property ArcSensorZCorrectionDisplay As Boolean = True

    ''' <summary>
    ''' クレータ時電流
    ''' </summary>
    Public Property CraterCurrentDisplay As Boolean = True

    ''' <summary>
    ''' クレータ時電圧
    ''' </summary>
    Public Property CraterVoltageDisplay As Boolean = True

    ''' <summary>
    ''' クレータ時時間
    ''' </summary>
    Public Property CraterTimeDisplay As Boolean = True
#End Region

#Region "ドロップダウンリスト用"
    ''' <summary>
    ''' 継手形状一覧
    ''' </summary>
    <XmlIgnore>
    Public ReadOnly JointShapeList As New List(Of String) From {
        My.Resources.ResourceManager.GetString("SettingDataJointShapeFillet"),
        My.Resources.ResourceManager.GetString("SettingDataJointShapeL"),
        My.Resources.ResourceManager.GetString("SettingDataJointShapeJ"),
        My.Resources.ResourceManager.GetString("SettingDataJointShapeV"),
        My.Resources.ResourceManager.GetString("SettingDataJointShapeLPlusFillet"),
        My.Resources.ResourceManager.GetString("SettingDataJointShapeJPlusFillet")
    }

    ''' <summary>
    ''' 溶接姿勢一覧
    ''' </summary>
    <XmlIgnore>
    Public ReadOnly WeldingPositionList As New List(Of String) From {
        My.Resources.ResourceManager.GetString("SettingDataWeldingPositionDownward"),
        My.Resources.ResourceManager.GetString("SettingDataWeldingPositionHorizon")
    }

    ''' <summary>
    ''' 溶接入熱制限一覧
    ''' </summary>
    <XmlIgnore>
    Public ReadOnly HeatInputLimitList As New List(Of String) From {
        "10000",
        "20000",
        "30000",
        "40000",
        "50000"
    }

    ''' <summary>
    ''' 脚長増し料一覧
    ''' </summary>
    <XmlIgnore>
    Public ReadOnly IncreaceLegLengthList As New List(Of String) From {
        "0",
        "+1",
        "+2",
        "+3",
        "+4",
        "+5"
    }
#End Region

    ''' <summary>
    ''' 設定ファイル名
    ''' </summary>
    <XmlIgnore>
    Private ReadOnly SettingFileName As String = "Setting.ini"

    ''' <summary>
    ''' ヘッダ幅
    ''' </summary>
    <XmlIgnore>
    Public ReadOnly HeadWidth As Integer = 50

    ''' <summary>
    ''' ツールシフト幅
    ''' </summary>
    <XmlIgnore>
    Public ReadOnly ToolShiftWidth As Integer = 70

    ''' <summary>
    ''' 電源幅
    ''' </summary>
    <XmlIgnore>
    Public ReadOnly PowerWidth As Integer = 120

    ''' <summary>
    ''' ウィービング幅
    ''' </summary>
    <XmlIgnore>
    Public ReadOnly WeavingWidth As Integer = 120

    ''' <summary>
    ''' アークセンサ幅
    ''' </summary>
    <XmlIgnore>
    Public ReadOnly ArcSensorWidth As Integer = 120

    ''' <summary>
    ''' クレータ幅
    ''' </summary>
    <XmlIgnore>
    Public ReadOnly CraterWidth As Integer = 120

    ''' <summary>
    ''' インスタンス
    ''' </summary>
    Private Shared _Instance As WeldCondGenSettingData = New WeldCondGenSettingData()

    ''' <summary>
    ''' インスタンス
    ''' </summary>
    Public Shared ReadOnly Property Instance() As WeldCondGenSettingData
        Get
            ' _Instance is already created where it is declared, so this branch only rebuilds
            ' it with constructor defaults if it was ever set to Nothing.
            If _Instance Is Nothing Then
                _Instance = New WeldCondGenSettingData()
            End If

            ' Load swaps in a new object, so callers should read Instance each time rather
            ' than keep an earlier reference.
            Return _Instance
        End Get
    End Property
#End Region

#Region "プロパティ"
    ''' <summary>
    ''' フルパス
    ''' </summary>
    <XmlIgnore>
    Public ReadOnly Property SettingFileFullPath As String
        Get
            ' The settings file sits in the application's startup folder, so Save needs write
            ' access there. The content is XML even though the name ends in .ini.
            Return Path.Combine(Application.StartupPath, SettingFileName)
        End Get
    End Property
#End Region

#Region "関数"
    ''' <summary>
    ''' 保存
    ''' </summary>
    Public Sub Save()
        ' Any exception, such as a denied folder or a serialization error, is caught and
        ' shown, so the user knows that nothing was written.
        Try
            ' Only public read/write properties are written. The XmlIgnore lists, widths and
            ' file name are left out.
            Dim Serializer As New XmlSerializer(GetType(WeldCondGenSettingData))
            ' False overwrites the whole file rather than appending. Load decodes with the
            ' same Shift_JIS encoding, so change both together.
            Using SW As StreamWriter = New StreamWriter(SettingFileFullPath, False, Encoding.GetEncoding("shift_jis"))
                ' This writes the shared Instance, not Me, so calling Save on any other object
                ' still saves the shared settings.
                Serializer.Serialize(SW, WeldCondGenSettingData.Instance)
            End Using
        Catch ex As Exception
            MessageBox.Show(My.Resources.ResourceManager.GetString("MessageFailedSave"), My.Resources.ResourceManager.GetString("MessageError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' 読込
    ''' </summary>
    Public Sub Load()
        ' A missing file or malformed XML is swallowed here and the current Instance stays as
        ' it was, so a first start with no file keeps the declared defaults.
        Try
            ' Deserialization builds a new object through the parameterless constructor, so
            ' elements missing from the file keep their declared defaults, for example
            ' HeatInputLimit stays 2 and every display flag stays True.
            Dim Serializer As New XmlSerializer(GetType(WeldCondGenSettingData))
            Using SR As StreamReader = New StreamReader(SettingFileFullPath, Encoding.GetEncoding("shift_jis"))
                ' This replaces the shared object rather than filling Me; any reference taken from
                ' Instance before Load keeps the old values.
                _Instance = DirectCast(Serializer.Deserialize(SR), WeldCondGenSettingData)
            End Using
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' クリア
    ''' </summary>
    Public Sub Clear()
        ' Every serialized property is reset here. A newly added property must also be added
        ' to this list, or Clear will leave its old value in place.
        FacilitiesFilePath = ""
        ' Inside this class JointShape names both the property and its enum type; VB resolves
        ' JointShape.Fillet to the enum member.
        JointShape = JointShape.Fillet
        PlateThickness1 = ""
        PlateThickness2 = ""
        LegLength1 = ""
        LegLength2 = ""
        GrooveAngle = ""
        GrooveLength = ""
        RootGap = ""
        RootFace = ""
        RootRadius = ""
        PowerSupply = 0
        CommandCurrentValue = ""
        HeatInputLimit = 2
        IncreaceLegLength = 1
        WeldingPosition = -1
        ArcSensorXAim = ""
        ArcSensorXCorrection = ""
        ArcSensorZAim = ""
        ArcSensorZCorrection = ""
        CraterCurrent = ""
        CraterVoltage = ""
        CraterTime = ""
        ' All display columns are switched back on, matching their declared defaults.
        LayerCountDisplay = True
        PassCountDisplay = True
        ToolShiftXDisplay = True
        ToolShiftYDisplay = True
        ToolShiftZDisplay = True
        ToolShiftBDisplay = True
        CommandCurrentValueDisplay = True
        WireFeedRateDisplay = True
        CommandVoltageValueDisplay = True
        WeldingSpeedDisplay = True
        HeatIntakeDisplay = True
        WeavingAmplitudeDisplay = True
        WeavingFrequencyDisplay = True
        WeavingTiltDisplay = True
        WeavingRotationDisplay = True
        ArcSensorXAimDisplay = True
        ArcSensorXCorrectionDisplay = True
        ArcSensorZAimDisplay = True
        ArcSensorZCorrectionDisplay = True
        CraterCurrentDisplay = True
        CraterVoltageDisplay = True
        CraterTimeDisplay = True
    End Sub

#End Region
End Class
