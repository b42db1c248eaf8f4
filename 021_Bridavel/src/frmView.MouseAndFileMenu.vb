''' <summary>
''' Mouse handling of the view's model and the File menu.
''' </summary>
Partial Public Class frmView
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The pop-up of a right click opens once the double-click time has passed without a second right
    ''' click, so that the second click of a right double-click reaches the view (mark delete).
    ''' </summary>
    Private WithEvents m_PopupTimer As New System.Windows.Forms.Timer With {.Interval = SystemInformation.DoubleClickTime}
    Private m_PopupPos As Point
    Private m_bPopupSecond As Boolean

    Private Sub Model1_MouseDownView(sender As Object, e As MouseEventArgs) Handles Model1.MouseDown
        If e.Button = MouseButtons.Right Then
            m_bPopupSecond = m_PopupTimer.Enabled
            m_PopupTimer.Stop()
        End If
        MouseDownPosi = e.Location
        m_MouseDownbtn = e.Button
        m_CursorPos = e.Location
        If e.Button = MouseButtons.Left Then
            If w_on Then w_drag = True
            If h_on Then h_drag = True
            ToolBarClick()
        End If
    End Sub

    Private Sub Model1_MouseMoveView(sender As Object, e As MouseEventArgs) Handles Model1.MouseMove
        m_CursorPos = e.Location
        Model1_MouseMove(e)
    End Sub

    ''' <summary>
    ''' Ends a splitter drag; a right click that did not move the view opens the pop-up menu at
    ''' the cursor (its moves and marks act on that point), unless it is the second click of a
    ''' double-click.
    ''' </summary>
    Private Sub Model1_MouseUpView(sender As Object, e As MouseEventArgs) Handles Model1.MouseUp
        m_MouseDownbtn = MouseButtons.None
        If w_drag OrElse h_drag Then
            w_drag = False
            h_drag = False
            Resize_viewport()
            Return
        End If
        L_MouseUP()
        If e.Button = MouseButtons.Right AndAlso Not m_bPopupSecond AndAlso Math.Abs(e.X - MouseDownPosi.X) + Math.Abs(e.Y - MouseDownPosi.Y) < 4 Then
            m_PopupPos = e.Location
            m_PopupTimer.Start()
        End If
    End Sub

    Private Sub m_PopupTimer_Tick(sender As Object, e As EventArgs) Handles m_PopupTimer.Tick
        m_PopupTimer.Stop()
        m_CursorPos = m_PopupPos
        _PopupMenu.Show(Model1, m_PopupPos)
    End Sub

    ''' <summary>File, save marks: writes TMP\model1.MARK and the package.</summary>
    Private Sub _mnSubFile_0_Click(sender As Object, e As EventArgs) Handles _mnSubFile_0.Click
        UserUtility.MarkSave(Model1.Blocks)
        g_ModelPath.bMark = False
        If frmRbtWorkCnv.Instance.ReZipCreate("") Then g_ModelPath.bEdit = False
    End Sub

    Private Sub _mnSubFile_5_Click(sender As Object, e As EventArgs) Handles _mnSubFile_5.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Tools > Emulator: closes the emulator window when it is open, otherwise opens it when a
    ''' displayed robot has its jobs checked in the launcher and the emulator can start (the same
    ''' checks as the job-mode switch).
    ''' </summary>
    Private Sub ToolStripMenuItem_EmulatorExe_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_EmulatorExe.Click
        If frmEmulator.Instance.Visible Then
            frmEmulator.Instance.Close()
            Return
        End If
        Dim errMsg As String
        If IsEmulatorMenuEnable() Then
            errMsg = frmEmulator.Instance.CanOpenEmulatorWindow()
        Else
            errMsg = My.Resources.ResourceManager.GetString("FF_View_44")
        End If
        If Not String.IsNullOrEmpty(errMsg) Then
            frmMsgBox.Instance.Disp(errMsg, MsgBoxStyle.Exclamation, "", False)
            Return
        End If
        frmEmulator.Instance.Show()
        UpdateJobModeSwitch()
    End Sub

End Class
