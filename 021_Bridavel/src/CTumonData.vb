' Holds one snapshot of robot-side data as a plain mutable container with no logic beyond storage
' and ASCII decoding. Scalar readings are auto-properties. Per-axis values live in private
' fixed-size arrays, and each indexed property reads or writes one element. Text fields are fixed
' byte buffers filled byte by byte through an indexed property, then turned into a string by a
' matching Get function, with a Length property giving the buffer size to loop over. No member
' depends on another, so properties can be set in any order, and every array starts zero-filled
' when the object is created.
Imports System.ComponentModel
Imports System.Convert
Imports System.Text
''' <summary>
''' ロボット側データクラス
''' </summary>
Public Class CTumonData

    ''' <summary>
    ''' 軸情報インデックスXYZ
    ''' </summary>
    Public Enum IndexXYZEnum
        ''' <summary>
        ''' X, Y and Z take 0, 1 and 2, matching the three slots of the XYZ arrays below.
        ''' </summary>
        X
        Y
        Z
        ''' <summary>
        ''' Max reuses the value of Z (2) rather than adding a new value; in VB an array declared
        ''' with bound Max gets Max + 1 elements, so it covers every axis.
        ''' </summary>
        Max = Z
    End Enum

    ''' <summary>
    ''' 軸情報インデックスABC
    ''' </summary>
    Public Enum IndexABCEnum
        A
        B
        C
        Max = C
    End Enum

    ''' <summary>
    ''' 軸情報インデックスRST
    ''' </summary>
    Public Enum IndexRSTEnum
        R
        S
        T
        Max = T
    End Enum

    ''' <summary>
    ''' 軸情報インデックスUVWJKL
    ''' </summary>
    Public Enum IndexUVWJKLEnum
        ''' <summary>
        ''' U to L take 0 to 5, matching the six slots of m_PosUVWJKL.
        ''' </summary>
        U
        V
        W
        J
        K
        L
        Max = L
    End Enum

    ''' <summary>
    ''' 軸情報インデックス1-6
    ''' </summary>
    Public Enum IndexShaftNoEnum
        ''' <summary>
        ''' NO1 to NO6 take 0 to 5, the same count as the six elements of m_Axis.
        ''' </summary>
        NO1
        NO2
        NO3
        NO4
        NO5
        NO6
        Max = NO6
    End Enum

    ''' <summary>
    ''' 軸情報、トルク
    ''' </summary>
    Public Enum IndexTorqueEnum
        ''' <summary>
        ''' Joint numbers come first at 0 to 5, then R, S and T at 6 to 8, and U to L at 9 to 14.
        ''' </summary>
        NO1
        NO2
        NO3
        NO4
        NO5
        NO6
        R
        S
        T
        U
        V
        W
        J
        K
        L
        ''' <summary>
        ''' Max equals L, which is 14, so m_Torque declared with this bound holds 15 values, one per
        ''' member.
        ''' </summary>
        Max = L
    End Enum

    ''' <summary>
    ''' 実行中ジョブNo
    ''' </summary>
    ''' <value>ジョブNoをセットする</value>
    ''' <returns>現在実行中のジョブNoを置く</returns>
    Public Property ExecuteJobNo As Short
    ''' <summary>
    ''' 実行中ステップNo
    ''' </summary>
    ''' <value>ステップNoをセットする</value>
    ''' <returns>実行中のステップNoを置く</returns>
    Public Property ExecuteStepNo As Short
    ''' <summary>
    ''' STEP処理
    ''' </summary>
    ''' <value>設定時の処理No</value>
    ''' <returns>戻り値にの処理No</returns>
    Public Property StartEnd As Byte
    ''' <summary>
    ''' 大分類
    ''' </summary>
    ''' <value>設定する大分類No</value>
    ''' <returns>戻り値に大分類No</returns>
    Public Property MainJob As Short
    ''' <summary>
    ''' 状態
    ''' </summary>
    ''' <value>設定する状態</value>
    ''' <returns>戻り値に状態</returns>
    Public Property Status As Byte
    ''' <summary>
    ''' 現在地格納
    ''' </summary>
    ''' <value>設定する現在地</value>
    ''' <returns>戻り値に現在地</returns>
    Public Property Current As Long

    ''' <summary>
    ''' Upper bound 2 gives three elements, indexes 0 to 2; any other index throws
    ''' IndexOutOfRangeException on both read and write.
    ''' </summary>
    Private m_SensX(2) As Long
    ''' <summary>
    ''' センシング情報
    ''' </summary>
    ''' <param name="index">処理No</param>
    ''' <value>設定する値</value>
    Default Public Property SensXYZ(index As Integer) As Long
        Get
            ' SensXYZ is the Default property, so data(i) on an instance reads and writes this
            ' array without naming the property.
            Return m_SensX(index)
        End Get
        Set(value As Long)
            m_SensX(index) = value
        End Set
    End Property

    ''' <summary>
    ''' Three 64-bit shift values, with the same three-slot layout and index range as m_SensX.
    ''' </summary>
    Dim m_ShiftXYZ(2) As Long
    Public Property ShiftXYZ(index As Integer) As Long
        Get
            Return m_ShiftXYZ(index)
        End Get
        Set(value As Long)
            m_ShiftXYZ(index) = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the XYZ and RST shifts, the ABC values are stored as 16-bit Short, so a wider value
    ''' outside -32768 to 32767 cannot be stored and its narrowing conversion throws
    ''' OverflowException.
    ''' </summary>
    Dim m_ShiftABC(2) As Short
    Public Property ShiftABC(index As Integer) As Short
        Get
            Return m_ShiftABC(index)
        End Get
        Set(value As Short)
            m_ShiftABC(index) = value
        End Set
    End Property

    Dim m_ShiftRST(2) As Long
    Public Property ShiftRST(index As Integer) As Long
        Get
            Return m_ShiftRST(index)
        End Get
        Set(value As Long)
            m_ShiftRST(index) = value
        End Set
    End Property
    ''' <summary>
    ''' エラーコード
    ''' </summary>
    ''' <value>設定するエラーコード</value>
    ''' <returns>戻り値にエラーコード</returns>
    Public Property ErrorNo As Short
    ''' <summary>
    ''' 運転状態
    ''' </summary>
    ''' <value>設定する運転状態</value>
    ''' <returns>戻り値に運転状態</returns>
    Public Property OperationMode As Byte
    ''' <summary>
    ''' スキャン
    ''' </summary>
    ''' <value>設定するスキャン回数</value>
    ''' <returns>戻り値にスキャン回数</returns>
    Public Property Count As Short
    ''' <summary>
    ''' ロボットベース
    ''' </summary>
    ''' <value>設定するロボットベース</value>
    ''' <returns>戻り値にロボットベース</returns>
    Public Property RobotBase As UShort
    ''' <summary>
    ''' ロボットSP
    ''' </summary>
    ''' <value>設定するロボットSP</value>
    ''' <returns>戻り値にロボットSP</returns>
    Public Property RobotSP As Byte

    ''' <summary>
    ''' Three 64-bit elements, the same count as IndexXYZEnum, indexes 0 to 2.
    ''' </summary>
    Dim m_RobotXYZ(2) As Long
    Public Property RobotXYZ(index As Integer) As Long
        Get
            Return m_RobotXYZ(index)
        End Get
        Set(value As Long)
            m_RobotXYZ(index) = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as Short like m_ShiftABC, so both ABC arrays share the same 16-bit range.
    ''' </summary>
    Dim m_EulerABC(2) As Short
    Public Property EulerABC(index As Integer) As Short
        Get
            Return m_EulerABC(index)
        End Get
        Set(value As Short)
            m_EulerABC(index) = value
        End Set
    End Property

    Dim m_SlideRST(2) As Long
    Public Property SlideRST(index As Integer) As Long
        Get
            Return m_SlideRST(index)
        End Get
        Set(value As Long)
            m_SlideRST(index) = value
        End Set
    End Property

    ''' <summary>
    ''' Upper bound 5 gives six elements, one per IndexUVWJKLEnum member.
    ''' </summary>
    Dim m_PosUVWJKL(5) As Long
    Public Property PosUVWJKL(index As Integer) As Long
        Get
            Return m_PosUVWJKL(index)
        End Get
        Set(value As Long)
            m_PosUVWJKL(index) = value
        End Set
    End Property

    Dim m_SearchShiftXYZ(2) As Long
    Public Property SearchShiftXYZ(index As Integer) As Long
        Get
            Return m_SearchShiftXYZ(index)
        End Get
        Set(value As Long)
            m_SearchShiftXYZ(index) = value
        End Set
    End Property
    ''' <summary>
    ''' サーチキャリブレーションのギャップ情報
    ''' </summary>
    ''' <value>サーチキャリブレーションのギャップ情報</value>
    ''' <returns>戻り値にサーチキャリブレーションのギャップ情報</returns>
    Public Property SearchGap As Short
    ''' <summary>
    ''' 電圧
    ''' </summary>
    ''' <value>設定する電圧</value>
    ''' <returns>戻り値に電圧</returns>
    Public Property Volt As Long
    ''' <summary>
    ''' 速度
    ''' </summary>
    ''' <value>設定する速度</value>
    ''' <returns>戻り値に速度</returns>
    Public Property Speed As Long
    ''' <summary>
    ''' 振幅
    ''' </summary>
    ''' <value>設定する振幅</value>
    Public Property WvAmp As Long
    ''' <summary>
    ''' 幅
    ''' </summary>
    ''' <value>設定する幅</value>
    ''' <returns>戻り値に幅</returns>
    Public Property WvFreq As Long
    ''' <summary>
    ''' センシングエイミング位置
    ''' </summary>
    ''' <value>設定するセンシングエイミング位置</value>
    ''' <returns>戻り値にセンシングエイミング位置</returns>
    Public Property SensAimX As Long
    ''' <summary>
    ''' センシングエイミング位置
    ''' </summary>
    ''' <value>設定するセンシングエイミング位置</value>
    ''' <returns>戻り値にセンシングエイミング位置</returns>
    Public Property SensAimZ As Long
    ''' <summary>
    ''' ログ情報
    ''' </summary>
    ''' <value>設定するログ情報</value>
    ''' <returns>戻り値にログ情報</returns>
    Public Property LogNo As UShort
    ''' <summary>
    ''' アーク失敗回数
    ''' </summary>
    ''' <value>設定するアーク失敗回数</value>
    ''' <returns>戻り値にアーク失敗回数</returns>
    Public Property ArcFailed As UShort
    ''' <summary>
    ''' アーク電流
    ''' </summary>
    ''' <value>設定するアーク電流</value>
    ''' <returns>戻り値にアーク電流</returns>
    Public Property ArcCurrent As ValueAndStdDev
    ''' <summary>
    ''' アーク電圧
    ''' </summary>
    ''' <value>設定するアーク電圧</value>
    ''' <returns>戻り値にアーク電圧</returns>
    Public Property ArcVolt As ValueAndStdDev

    ''' <summary>
    ''' CH3 and CH4 use the same ValueAndStdDev pair as arc current and voltage; the structure at
    ''' the end explains how such properties must be updated.
    ''' </summary>
    Public Property CH3 As ValueAndStdDev
    Public Property CH4 As ValueAndStdDev
    ''' <summary>
    ''' ガスcheck
    ''' </summary>
    ''' <value>設定するガスcheck情報</value>
    ''' <returns>戻り値にガスcheck情報</returns>
    Public Property GasCheck As Byte
    ''' <summary>
    ''' IM変化量
    ''' </summary>
    ''' <value>設定するIM変化量</value>
    ''' <returns>戻り値にIM変化量</returns>
    Public Property Im As Long

    ''' <summary>
    ''' Upper bound 20 makes this a 21-byte buffer, one byte longer than the 20-byte label and job
    ''' name buffers below.
    ''' </summary>
    Dim m_Code(20) As Byte

    ''' <summary>
    ''' コードインデックス
    ''' </summary>
    Public Property Code(index As Integer) As Byte
        Get
            Return m_Code(index)
        End Get
        Set
            m_Code(index) = Value
        End Set
    End Property
    ''' <summary>
    ''' エンコーディングする
    ''' </summary>
    Public Function GetCode() As String
        ' Decodes the whole buffer, not just the bytes written. Unused zero bytes come through as
        ' NUL characters at the end of the string and are not trimmed, and any byte above 127
        ' becomes '?'.
        Return Encoding.ASCII.GetString(m_Code)
    End Function
    ''' <summary>
    ''' コードサイズ
    ''' </summary>
    Public ReadOnly Property CodeLength As Integer
        Get
            ' Always 21, the buffer capacity rather than the number of bytes written; callers can
            ' use it as the loop limit when filling Code.
            Return m_Code.Length
        End Get
    End Property

    ''' <summary>
    ''' Same 21-byte capacity as m_Code, so WorkIdLength is also 21.
    ''' </summary>
    Dim m_WorkId(20) As Byte
    ''' <summary>
    ''' ワークIDインデックス
    ''' </summary>
    Public Property WorkId(index As Integer) As Byte
        Get
            Return m_WorkId(index)
        End Get
        Set
            m_WorkId(index) = Value
        End Set
    End Property
    ''' <summary>
    ''' エンコーディングする
    ''' </summary>
    Public Function GetWorkId() As String
        ' Same decoding as GetCode: all 21 bytes, trailing zeros kept as NUL characters.
        Return Encoding.ASCII.GetString(m_WorkId)
    End Function
    ''' <summary>
    ''' サイズの取得
    ''' </summary>
    Public ReadOnly Property WorkIdLength As Integer
        Get
            Return m_WorkId.Length
        End Get
    End Property

    ''' <summary>
    ''' Single-precision values, unlike the Long and Short arrays elsewhere; six elements, indexes 0
    ''' to 5.
    ''' </summary>
    Dim m_Axis(5) As Single
    Public Property Axis(index As Integer) As Single
        Get
            Return m_Axis(index)
        End Get
        Set
            m_Axis(index) = Value
        End Set
    End Property

    Dim m_WvCorrectXYZ(2) As Long
    ''' <summary>
    ''' ウィービング補正
    ''' </summary>
    Public Property WvCorrectXYZ(index As Integer) As Long
        Get
            Return m_WvCorrectXYZ(index)
        End Get
        Set(value As Long)
            m_WvCorrectXYZ(index) = value
        End Set
    End Property
    ''' <summary>
    ''' 速度変化しているのか？
    ''' </summary>
    Public Property CurrentSpeed As Long

    ''' <summary>
    ''' 波形変化  振幅
    ''' </summary>
    Public Property CurrentWvAmp As Long
    ''' <summary>
    ''' 補正率
    ''' </summary>
    Public Property CorrectionRatio As Long

    ''' <summary>
    ''' Sized from IndexTorqueEnum.Max, so adding a member after L and moving Max keeps the array in
    ''' step; callers index it with the enum cast to Integer.
    ''' </summary>
    Dim m_Torque(IndexTorqueEnum.Max) As Long
    ''' <summary>
    ''' トルク情報格納
    ''' </summary>
    Public Property Torque(index As Integer) As Long
        Get
            Return m_Torque(index)
        End Get
        Set(value As Long)
            m_Torque(index) = value
        End Set
    End Property

    ''' <summary>
    ''' Upper bound 19 gives 20 bytes, so LabelLength returns 20 and GetLabel always yields a
    ''' 20-character string.
    ''' </summary>
    Dim m_Label(19) As Byte
    Public Property Label(index As Integer) As Byte
        Get
            Return m_Label(index)
        End Get
        Set
            m_Label(index) = Value
        End Set
    End Property
    ''' <summary>
    ''' エンコーディングする
    ''' </summary>
    Public Function GetLabel() As String
        Return Encoding.ASCII.GetString(m_Label)
    End Function
    ''' <summary>
    ''' サイズの取得
    ''' </summary>
    Public ReadOnly Property LabelLength As Integer
        Get
            Return m_Label.Length
        End Get
    End Property

    ''' <summary>
    ''' Same 20-byte layout as m_Label; a shorter name leaves zero bytes that GetJobName returns as
    ''' trailing NUL characters.
    ''' </summary>
    Dim m_JobName(19) As Byte
    Public Property JobName(index As Integer) As Byte
        Get
            Return m_JobName(index)
        End Get
        Set
            m_JobName(index) = Value
        End Set
    End Property
    ''' <summary>
    ''' エンコーディングする
    ''' </summary>
    Public Function GetJobName() As String
        Return Encoding.ASCII.GetString(m_JobName)
    End Function
    ''' <summary>
    ''' サイズの取得
    ''' </summary>
    Public ReadOnly Property JobNameLength As Integer
        Get
            Return m_JobName.Length
        End Get
    End Property

    ''' <summary>
    ''' アーク時間
    ''' </summary>
    Public Property ArcTime As UInteger
    ''' <summary>
    ''' エラージョブ
    ''' </summary>
    Public Property ErrorJob As Short
    ''' <summary>
    ''' エラーステップ
    ''' </summary>
    Public Property ErroStep As Short
    ''' <summary>
    ''' シフト補正フラグ
    ''' </summary>
    Public Property ShiftFlag As Byte

    ''' <summary>
    ''' This is a value type, so reading ArcCurrent, ArcVolt, CH3 or CH4 returns a copy, and VB
    ''' rejects assigning to a field through the property. Read it into a local, change Value or
    ''' StdDev, then assign the whole structure back. A new instance starts with both fields at 0.
    ''' </summary>
    Public Structure ValueAndStdDev
        Public Value As Long
        Public StdDev As Long
    End Structure
End Class
