' Offers a modal choice from a list. The caller sets the caption, title and items, may preselect
' an entry, shows the form and reads SelectedText after OK. On load it measures each item in a
' helper label to size the combo box to the widest entry. It then widens the form and moves the
' button panel to the right edge. Items must be added before loading, or sizing ignores them.
Imports System.Windows.Forms

Public Class frmComboBoxDialog
    Public WriteOnly Property Caption() As String
        Set(ByVal value As String)
            Me.Text = value
        End Set
    End Property

    Public WriteOnly Property Title() As String
        Set(ByVal value As String)
            lblTitle.Text = value
        End Set
    End Property

    Public WriteOnly Property Selection() As String()
        Set(ByVal value As String())
            cmbSelect.Items.AddRange(value)
        End Set
    End Property

    Public Property SelectedText() As String
        Get
            ' Returns Nothing when no item is selected.
            Return cmbSelect.SelectedItem
        End Get
        Set(ByVal value As String)
            ' An empty value leaves the current selection unchanged.
            If value = "" Then Return
            cmbSelect.SelectedItem = value
        End Set
    End Property

    ''' <summary>コントロールのロード完了直前の処理</summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        'コントロール位置調整
        Dim margin As Decimal = lblTitle.Left

        cmbSelect.Left = lblTitle.Left + lblTitle.Width + margin

        'コンボボックスの幅調整
        lblWidth.Font = cmbSelect.Font
        Dim maxCmbWidth As Decimal = pnlButton.Width + margin

        For Each str As String In cmbSelect.Items
            lblWidth.Text = str

            ' The width starts at the button panel width plus the margin, which acts as a floor.
            ' With margin 10 and panel 150, items measuring 120 give a combo box width of 160 + 20
            ' = 180.
            maxCmbWidth = Math.Max(lblWidth.PreferredSize.Width, maxCmbWidth)
        Next

        cmbSelect.Width = maxCmbWidth + margin * 2

        'フォーム幅調整＆ボタン位置調整
        Me.Width = cmbSelect.Left + cmbSelect.Width + margin * 2
        pnlButton.Left = Me.Width - pnlButton.Width - margin * 2

        ' The base call comes after layout, so Load handlers see the final sizes.
        MyBase.OnLoad(e)
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        DialogResult = System.Windows.Forms.DialogResult.OK
        SelectedText = cmbSelect.SelectedItem

        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
