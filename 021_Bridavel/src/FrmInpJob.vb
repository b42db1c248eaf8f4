' Small dialog for entering a job number from 1 to 9999. Before showing it, the caller may set
' JobNo to prefill the box and SetPosX/SetPosY to place the form. KeyPress lets through only
' digits and backspace, and Enter checks the text, stores it in JobNo and closes the dialog with
' OK.
Imports System.Windows.Forms

Public Class FrmInpJob
    ''' <summary>
    ''' Starts empty, so the box opens blank unless the caller sets JobNo.
    ''' </summary>
    Private m_JobNo As String = ""      ' JOB#
    Private m_Top As Integer            ' top
    Private m_Left As Integer           ' left

    '==========================================================================
    '   機能｜プロパティ
    '   引数｜無し：
    '　返値｜無し：
    '--------------------------------------------------------------------------
    '   機能説明｜
    '   備考　　｜
    '==========================================================================
    Public Property JobNo() As String
        Get
            Return Me.m_JobNo
        End Get
        Set(ByVal Value As String)
            Me.m_JobNo = Value
        End Set
    End Property

    '==========================================================================
    '   機能｜プロパティ
    '   引数｜無し：
    '　返値｜無し：
    '--------------------------------------------------------------------------
    '   機能説明｜
    '   備考　　｜
    '==========================================================================
    Public WriteOnly Property SetPosX() As Integer
        Set(ByVal Value As Integer)
            ' Stored in m_Top, which Load assigns to the form's Top.
            Me.m_Top = Value
        End Set
    End Property

    '==========================================================================
    '   機能｜プロパティ
    '   引数｜無し：
    '　返値｜無し：
    '--------------------------------------------------------------------------
    '   機能説明｜
    '   備考　　｜
    '==========================================================================
    Public WriteOnly Property SetPosY() As Integer
        Set(ByVal Value As Integer)
            ' Stored in m_Left, which Load assigns to the form's Left.
            Me.m_Left = Value
        End Set
    End Property

    '==========================================================================
    '   機能｜フォームロード処理
    '   引数｜無し：
    '　返値｜無し：
    '--------------------------------------------------------------------------
    '   機能説明｜
    '   備考　　｜
    '==========================================================================
    Private Sub FrmInpJob_Load(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Top = Me.m_Top
        Me.Left = Me.m_Left

        ' An empty ContextMenu replaces the text box's default right-click edit menu, so that
        ' menu's paste command is not offered.
        Me.TextBox1.ContextMenu = New ContextMenu()
        Me.TextBox1.Text = Me.m_JobNo

    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, _
                                 ByVal e As System.Windows.Forms.KeyEventArgs _
                                 ) Handles TextBox1.KeyDown
        Dim Job As Integer
        Dim Key As Keys

        Key = e.KeyCode

        If Key = Keys.Enter Then
            ' Pressing Enter on an empty box just keeps focus there and leaves the dialog open.
            If String.IsNullOrEmpty(Me.TextBox1.Text) = True Then
                Me.ActiveControl = Me.TextBox1
                Exit Sub
            Else
                ' Text that doesn't parse becomes 0 and so fails the range check below. For
                ' example, "12345" is rejected as over 9999, while "0123" parses to 123 and is
                ' accepted.
                If Integer.TryParse(Me.TextBox1.Text, Job) = False Then
                    Job = 0
                End If
                If Job < 1 Or Job > 9999 Then
                    Dim ErrMsg As String

                    ErrMsg = ClsResource.Instance.GetString("FJ_InpJob_01")

                    MessageBox.Show(ErrMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If
            ' Stores the text as typed, not the parsed number, so leading zeros such as in "0123"
            ' are kept.
            Me.m_JobNo = Me.TextBox1.Text

            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If

    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, _
                                  ByVal e As System.Windows.Forms.KeyPressEventArgs _
                                  ) Handles TextBox1.KeyPress
        Dim bRet As Boolean
        ' 入力キーﾁｪｯｸ
        bRet = Me.ChkKey(e.KeyChar)

        ' Setting Handled stops the character from being inserted into the text box.
        If Not bRet Then
            ' 無効キー入力のため削除
            e.Handled = True
        End If

    End Sub

    '==========================================================================
    '   機能｜有効キーのみ
    '   引数｜無し：
    '　返値｜無し：
    '--------------------------------------------------------------------------
    '   機能説明｜
    '   備考　　｜
    '==========================================================================
    Private Function ChkKey(ByVal Key As Char) As Boolean

        ' Only the digits 0–9 and backspace get through; every other character is rejected.
        Select Case Key
            Case "0"c To "9"c
                Return True

            Case vbBack
                ' ＢＳ
                Return True

            Case Else
                Return False

        End Select

    End Function

End Class
