' A replacement for MsgBox that runs on one shared form. Disp decodes a MsgBoxStyle into an icon,
' a button set and a topmost flag, then lays out the controls through SetPosition. It shows the
' form modally and returns whichever result m_PushBtn holds when the dialog ends. The button
' handlers record their result and close the form; FormClosing supplies a default when no button
' was pressed and copies the checkbox into SkipChecked. Paint moves focus to the default button
' once per showing, guarded by m_bShow, which Disp resets.
Imports System.Drawing
Imports System.Windows.Forms

Public Class frmMsgBox

    Private Structure RECT
        Dim Left As Integer
        Dim Top As Integer
        Dim Right As Integer
        Dim Bottom As Integer
    End Structure

    ''' <summary>
    ''' False until the first Paint of the current showing, so the default button gets focus only
    ''' once per Disp call.
    ''' </summary>
    Dim m_bShow As Boolean

    ''' <summary>
    ''' A value of 0 means no button has been pressed yet; FormClosing relies on this to pick a
    ''' default result.
    ''' </summary>
    Dim m_PushBtn As MsgBoxResult
    Private m_nIcon As Integer
    ''' <summary>
    ''' Holds an enumBtn value: single bits decide button visibility, while whole-value comparisons
    ''' decide layout, focus and the default result.
    ''' </summary>
    Private m_nBtn As Integer
    Private m_nWindow As Integer

    ''' <summary>
    ''' Each button is one bit and each set is their OR, e.g. YesNoCancel &amp;HE = Cancel 2 + Yes 4
    ''' + No 8, so ANDing with a single bit tells whether that button is present.
    ''' </summary>
    Private Enum enumBtn
        None = &H0
        OK = &H1
        Cancel = &H2
        Yes = &H4
        No = &H8

        OKOnly = &H1
        OKCancel = &H3
        YesNo = &HC
        YesNoCancel = &HE
    End Enum

    Private Enum enumIcon
        None = &H0
        Critical = &H1
        Exclamation = &H2
        Information = &H4
        Question = &H8
    End Enum

    Private Enum enumWindow
        None = &H0
        Foreground = &H1
    End Enum

    Shared _instance As frmMsgBox = Nothing

    ' このクラスのインスタンスを返す
    Public Shared ReadOnly Property Instance As frmMsgBox
        Get
            ' インスタンスが生成されていない、または破棄されている場合は
            ' インスタンスシングルトンを生成
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                ' A form shown with ShowDialog is hidden rather than disposed on Close, so the
                ' same instance is normally reused across calls.
                _instance = New frmMsgBox
            End If
            Return _instance
        End Get
    End Property


    ''' <summary>
    ''' Only written when the checkbox was visible, so otherwise it keeps the value from an earlier
    ''' showing of the reused instance.
    ''' </summary>
    Public Property SkipChecked As Boolean = False


    Public Function Disp(Prompt As String, Optional ByVal Buttons As MsgBoxStyle = MsgBoxStyle.OkOnly, Optional ByVal Title As String = "", Optional ShowSkip As Boolean = False) As MsgBoxResult
        m_bShow = False

        'Set button captions
        BtnOK.Text = My.Resources.str3050
        BtnCancel.Text = My.Resources.str3051
        BtnYes.Text = My.Resources.str3052 + "(&Y)"
        BtnNo.Text = My.Resources.str3053 + "(&N)"

        'Initialize
        m_PushBtn = 0

        'Set title
        If Title = "" Then
            Me.Text = My.Application.Info.Title
        Else
            Me.Text = Title
        End If

        'Set prompt
        Me.lblMsg.Text = Prompt

        'Set icon
        m_nIcon = enumIcon.None
        ' Exclamation (48) is the OR of Critical (16) and Question (32), so it must be tested
        ' first; otherwise a 48 would match Critical.
        If (Buttons And MsgBoxStyle.Exclamation) = MsgBoxStyle.Exclamation Then
            m_nIcon = enumIcon.Exclamation
            Me.ListView.Items(0).ImageIndex = 1
        ElseIf (Buttons And MsgBoxStyle.Critical) = MsgBoxStyle.Critical Then
            m_nIcon = enumIcon.Critical
            Me.ListView.Items(0).ImageIndex = 0
        ElseIf (Buttons And MsgBoxStyle.Question) = MsgBoxStyle.Question Then
            m_nIcon = enumIcon.Question
            Me.ListView.Items(0).ImageIndex = 2
        ElseIf (Buttons And MsgBoxStyle.Information) = MsgBoxStyle.Information Then
            m_nIcon = enumIcon.Information
            Me.ListView.Items(0).ImageIndex = 3
        End If

        'Set button(s)
        m_nBtn = enumBtn.OK
        ' YesNoCancel (3) contains OkCancel's bit (1), so it is tested before OkCancel; styles
        ' that match no branch keep the single OK button.
        If (Buttons And MsgBoxStyle.YesNoCancel) = MsgBoxStyle.YesNoCancel Then
            m_nBtn = enumBtn.YesNoCancel
        ElseIf (Buttons And MsgBoxStyle.OkCancel) = MsgBoxStyle.OkCancel Then
            m_nBtn = enumBtn.OKCancel
        ElseIf (Buttons And MsgBoxStyle.YesNo) = MsgBoxStyle.YesNo Then
            m_nBtn = enumBtn.YesNo
        End If
        ' The nonzero result of the AND converts to True, making a button visible only when its
        ' bit is set.
        Me.BtnOK.Visible = m_nBtn And enumBtn.OK
        Me.BtnCancel.Visible = m_nBtn And enumBtn.Cancel
        Me.BtnYes.Visible = m_nBtn And enumBtn.Yes
        Me.BtnNo.Visible = m_nBtn And enumBtn.No

        'Set window property
        m_nWindow = enumWindow.None
        If (Buttons And MsgBoxStyle.MsgBoxSetForeground) = MsgBoxStyle.MsgBoxSetForeground Then
            ' The Load handler reads this to make the form topmost.
            m_nWindow = enumWindow.Foreground
        End If

        If ShowSkip Then
            chkSkip.Text = My.Resources.ResourceManager.GetString("str3054")
        End If
        chkSkip.Visible = ShowSkip

        'Set position
        SetPosition(ShowSkip)

        ' Show Me
        Me.ShowDialog()

        'Set the result
        Disp = m_PushBtn
    End Function

    ''' <summary>
    ''' Places the label, checkbox and buttons, then sizes the form to fit and centres it on the
    ''' primary screen.
    ''' </summary>
    Private Sub SetPosition(ShowSkip As Boolean)
        Dim Po As Point
        'Define the position of prompt 
        If m_nIcon = enumIcon.None Then
            Me.ListView.Visible = False
            Po = New Point(15, 10)
        Else
            Me.ListView.Visible = True
            Po = New Point(65, 21)
        End If
        Me.lblMsg.Location = Po
        'Define the basic position
        Dim nHeight As Integer
        nHeight = Me.lblMsg.Height
        Dim ny As Integer
        ' Moves the label so its vertical middle sits at y 27, clamped to 15. Example: height 20
        ' gives ny 31 and Po.Y 17; height 60 gives -3, which is raised to 15.
        ny = Po.Y + nHeight / 2
        If m_nIcon <> enumIcon.None Then
            Po.Y = Po.Y - (ny - 27)
            If Po.Y < 15 Then
                Po.Y = 15
            End If
            Me.lblMsg.Location = Po
        End If
        Dim Pb As Point

        ' The button row starts below a one-line label and moves down by any extra height; e.g.
        ' with an icon and a 40-pixel label, Pb.Y = 55 + 14 = 69.
        If m_nIcon = enumIcon.None Then
            Pb.Y = 37
            If nHeight >= 12 Then
                Pb.Y = Pb.Y + (nHeight - 12)
            End If
        Else
            Pb.Y = 55
            If nHeight >= 26 Then
                Pb.Y = Pb.Y + (nHeight - 26)
            End If
        End If

        If ShowSkip Then
            chkSkip.Top = Pb.Y
            chkSkip.Left = Me.lblMsg.Location.X
            ' The checkbox takes the row where the buttons would have gone, and the buttons move
            ' down by its height plus 10.
            Pb.Y += chkSkip.Height + 10
        End If

        Me.BtnOK.Location = Pb
        Me.BtnCancel.Location = Pb
        Me.BtnYes.Location = Pb
        Me.BtnNo.Location = Pb

        'Set the size of screen 
        Dim x As Integer, y As Integer
        ' Width is the label's right edge plus 15, but at least 297 for three buttons, 206 for two
        ' and 178 for one, so the buttons fit.
        x = Po.X + Me.lblMsg.Size.Width + 15
        If x < 178 Then
            x = 178
        End If
        y = Pb.Y + Me.BtnOK.Height + 10
        If m_nBtn = enumBtn.YesNoCancel Then
            If x < 297 Then
                x = 297
            End If
        ElseIf m_nBtn = enumBtn.OKCancel Then
            If x < 206 Then
                x = 206
            End If
        ElseIf m_nBtn = enumBtn.YesNo Then
            If x < 206 Then
                x = 206
            End If
        ElseIf m_nBtn = enumBtn.OK Then
            If x < 178 Then
                x = 178
            End If
        End If
        x = x - 10
        Me.ClientSize = New System.Drawing.Size(x, y)

        'Set the position of buttons
        Dim xc As Integer
        ' The offsets assume 85-pixel buttons with 6-pixel gaps. Example: Width 300 gives xc 146,
        ' No at 104 (103.5 rounded to even), Yes at 13 and Cancel at 195.
        xc = Me.Width / 2 - 4
        If m_nBtn = enumBtn.YesNoCancel Then
            Pb.X = xc - 42.5
            Me.BtnNo.Location = Pb
            Pb.X = Me.BtnNo.Location.X - 6 - 85
            Me.BtnYes.Location = Pb
            Pb.X = Me.BtnNo.Location.X + 6 + 85
            Me.BtnCancel.Location = Pb
        ElseIf m_nBtn = enumBtn.OKCancel Then
            Pb.X = xc - 3 - 85
            Me.BtnOK.Location = Pb
            Pb.X = xc + 3
            Me.BtnCancel.Location = Pb
        ElseIf m_nBtn = enumBtn.YesNo Then
            Pb.X = xc - 3 - 85
            Me.BtnYes.Location = Pb
            Pb.X = xc + 3
            Me.BtnNo.Location = Pb
        ElseIf m_nBtn = enumBtn.OK Then
            Pb.X = xc - 42.5
            Me.BtnOK.Location = Pb
        End If
        'Set the position of the screen of this project
        Dim m_RCS As Rectangle
        m_RCS = Screen.PrimaryScreen.Bounds
        Dim Pt As Point
        Pt = Me.Location
        ' Centres on the primary screen's bounds, not on the calling window.
        Pt.X = m_RCS.Width / 2 - Me.Width / 2
        Pt.Y = m_RCS.Height / 2 - Me.Height / 2
        Me.Location = Pt
    End Sub

    Private Sub frmMsgBox_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        If (m_nWindow And enumWindow.Foreground) <> 0 Then
            Me.TopMost = True
        End If

    End Sub

    Private Sub frmMsgBox_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closing through the title bar or Alt+F4 leaves m_PushBtn at 0, so the result becomes
        ' Cancel when Cancel exists, No for YesNo, and Ok for OK only.
        If m_PushBtn = 0 Then
            'Hook the close button of this form
            If m_nBtn = enumBtn.YesNoCancel Then
                m_PushBtn = MsgBoxResult.Cancel
            ElseIf m_nBtn = enumBtn.OKCancel Then
                m_PushBtn = MsgBoxResult.Cancel
            ElseIf m_nBtn = enumBtn.YesNo Then
                m_PushBtn = MsgBoxResult.No
            ElseIf m_nBtn = enumBtn.OK Then
                m_PushBtn = MsgBoxResult.Ok
            End If
        End If
        m_bShow = False
        If chkSkip.Visible Then
            SkipChecked = If(chkSkip.CheckState = CheckState.Checked, True, False)
        End If
    End Sub

    Private Sub BtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOK.Click
        m_PushBtn = MsgBoxResult.Ok
        Me.Close()
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        m_PushBtn = MsgBoxResult.Cancel
        Me.Close()
    End Sub

    Private Sub BtnYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnYes.Click
        m_PushBtn = MsgBoxResult.Yes
        Me.Close()
    End Sub

    Private Sub BtnNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNo.Click
        m_PushBtn = MsgBoxResult.No
        Me.Close()
    End Sub


    Private Sub frmMsgBox_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Focus can only move once the form is shown, so the default button is chosen here on the
        ' first paint.
        If Not m_bShow Then
            m_bShow = True
            '-- set focus
            If m_nBtn = enumBtn.YesNoCancel Then
                Me.BtnYes.Focus()
            ElseIf m_nBtn = enumBtn.OKCancel Then
                Me.BtnOK.Focus()
            ElseIf m_nBtn = enumBtn.YesNo Then
                Me.BtnYes.Focus()
            ElseIf m_nBtn = enumBtn.OK Then
                Me.BtnOK.Focus()
            End If
        End If
    End Sub

    Private Sub frmMsgBox_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        'Cancel the topmost of window
        Me.TopMost = False
    End Sub


End Class
