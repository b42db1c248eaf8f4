Imports System.IO
Imports System.Text
Imports System.Xml.Serialization

''' <summary>
''' 溶接条件生成の設定画面: 入力欄の初期値、アークセンサ・クレータの値、一覧に出す列
''' (WeldCondGenSettingData) を編集する。OK で設定ファイルに書き、読み直す。
''' </summary>
Public Class frmWeldCondGenSettings
    Inherits Form

    ''' <summary>
    ''' NoSort keeps the edited object's properties in their declared order.
    ''' </summary>
    Private ReadOnly m_Grid As New PropertyGrid With {.Dock = DockStyle.Fill, .ToolbarVisible = False, .PropertySort = PropertySort.NoSort}
    ''' <summary>
    ''' One serializer is used both to copy the settings and to write them.
    ''' </summary>
    Private ReadOnly m_Serializer As New XmlSerializer(GetType(WeldCondGenSettingData))
    ''' <summary>Edited copy, so Cancel leaves the settings as they were.</summary>
    Private m_Edit As WeldCondGenSettingData

    Public Sub New()
        Text = My.Resources.ResourceManager.GetString("StripMenuItemSettings")
        Size = New Size(420, 560)
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False
        MaximizeBox = False

        ' An XML round trip gives an independent copy of the serialized properties, so the grid
        ' edits m_Edit and the singleton stays unchanged until OK.
        Using ms As New MemoryStream()
            m_Serializer.Serialize(ms, WeldCondGenSettingData.Instance)
            ms.Position = 0
            m_Edit = DirectCast(m_Serializer.Deserialize(ms), WeldCondGenSettingData)
        End Using
        m_Grid.SelectedObject = m_Edit

        Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 36}
        Dim ok As New Button With {.Text = My.Resources.ResourceManager.GetString("ButtonOK"), .DialogResult = DialogResult.OK}
        Dim cancel As New Button With {.Text = My.Resources.ResourceManager.GetString("ButtonCancel"), .DialogResult = DialogResult.Cancel}
        Dim clear As New Button With {.Text = My.Resources.ResourceManager.GetString("ButtonReset")}
        AddHandler ok.Click, AddressOf ButtonOK_Click
        ' Reset acts on the copy only; Cancel still discards it, and Refresh shows the defaults.
        AddHandler clear.Click, Sub()
                                    ' 設備ファイルの指定は残して既定値に戻す
                                    Dim path As String = m_Edit.FacilitiesFilePath
                                    m_Edit.Clear()
                                    m_Edit.FacilitiesFilePath = path
                                    m_Grid.Refresh()
                                End Sub
        buttons.Controls.AddRange({cancel, ok, clear})
        Controls.Add(m_Grid)
        Controls.Add(buttons)
        AcceptButton = ok
        CancelButton = cancel
    End Sub

    ''' <summary>
    ''' OK's DialogResult closes the form after this handler; on a failed write or load it is set to
    ''' None so the dialog stays open. The file is overwritten in Shift_JIS and the singleton
    ''' reloaded from it.
    ''' </summary>
    Private Sub ButtonOK_Click(sender As Object, e As EventArgs)
        Try
            Using sw As New StreamWriter(WeldCondGenSettingData.Instance.SettingFileFullPath, False, Encoding.GetEncoding("shift_jis"))
                m_Serializer.Serialize(sw, m_Edit)
            End Using
            WeldCondGenSettingData.Instance.Load()
        Catch ex As Exception
            MessageBox.Show(My.Resources.ResourceManager.GetString("MessageFailedSave"), My.Resources.ResourceManager.GetString("MessageError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            DialogResult = DialogResult.None
        End Try
    End Sub

End Class
