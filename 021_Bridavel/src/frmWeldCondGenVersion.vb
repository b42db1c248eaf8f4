''' <summary>
''' 溶接条件生成のバージョン表示 (ヘルプ → バージョン)。
''' </summary>
Public Class frmWeldCondGenVersion
    Inherits Form

    Public Sub New()
        Text = My.Resources.ResourceManager.GetString("StripMenuItemVersion")
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False
        MaximizeBox = False
        ClientSize = New Size(320, 110)
        ' Two lines: the application name from resources, then the assembly version.
        Dim info As New Label With {
            .AutoSize = False, .Bounds = New Rectangle(12, 12, 296, 50),
            .Text = String.Format("{0}{1}Version {2}", My.Resources.ResourceManager.GetString("frmMain"), vbCrLf, My.Application.Info.Version)}
        Dim ok As New Button With {.Text = My.Resources.ResourceManager.GetString("ButtonOK"), .Bounds = New Rectangle(233, 72, 75, 26)}
        ' OK only closes the form; no DialogResult is set.
        AddHandler ok.Click, Sub() Close()
        Controls.AddRange({info, ok})
        AcceptButton = ok
    End Sub

End Class
