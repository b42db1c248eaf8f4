Option Strict Off
Option Explicit On

''' <summary>
''' 溶接線取込みの表示設定(取込んだ溶接点の球体の色、ARGB)。値はレジストリ(共通セクション)に置く。
''' </summary>
Public Class CWeldSetup

    ''' <summary>
    ''' Registry section, under the application title, that both sphere colours share. Values go
    ''' through the VB GetSetting/SaveSetting store.
    ''' </summary>
    Private Const SECTION As String = "WeldSetup"
    Private Shared _instance As CWeldSetup

    Public Shared ReadOnly Property Instance As CWeldSetup
        Get
            ' Created on first use. It holds no values itself, because each property reads or
            ' writes the registry on every get and set.
            If _instance Is Nothing Then _instance = New CWeldSetup()
            Return _instance
        End Get
    End Property

    ''' <summary>Creo CSV 取込みの溶接球体の色</summary>
    Public Property CreoSphereColor As Integer
        Get
            ' With no stored key, the default is Lime's ARGB as a decimal string, and CInt turns
            ' it back into the Integer. Opaque colours have alpha 255, so the stored number is
            ' negative.
            Return CInt(GetSetting(My.Application.Info.Title, SECTION, "CreoSphereColor", Color.Lime.ToArgb().ToString()))
        End Get
        Set(value As Integer)
            SaveSetting(My.Application.Info.Title, SECTION, "CreoSphereColor", value.ToString())
        End Set
    End Property

    ''' <summary>TurnGreen 取込みの溶接球体の色</summary>
    Public Property TurnGreenSphereColor As Integer
        Get
            ' Same scheme as CreoSphereColor, with Yellow as the default.
            Return CInt(GetSetting(My.Application.Info.Title, SECTION, "TurnGreenSphereColor", Color.Yellow.ToArgb().ToString()))
        End Get
        Set(value As Integer)
            SaveSetting(My.Application.Info.Title, SECTION, "TurnGreenSphereColor", value.ToString())
        End Set
    End Property

End Class
