''' <summary>
''' Masks a parent form's client area with a form at 10% opacity and keeps it aligned. The parent's
''' Move and Resize events, hooked through the WithEvents field, and the overlay's own Load all call
''' SyncParent, and disposing the overlay releases the parent.
''' </summary>
Public Class FrmTransparent

  ' 透明Formでマスク
  Dim WithEvents frmParent As Form = Nothing

  ' ************************************************************************************
  '   機能      : Formコンストラクタ
  ' ************************************************************************************
  Public Sub New(parent As Form)
    ' Assigned before InitializeComponent so the Move and Resize handlers are hooked at once;
    ' parent must not be Nothing, since SyncParent reads it at Load.
    frmParent = parent
    InitializeComponent()
  End Sub

  ' ************************************************************************************
  '   機能      : Formロード処理時
  ' ************************************************************************************
  Private Sub FrmTransparent_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Opacity = 0.1 ' 10%
    '親Formの位置大きさに合わせる
    SyncParent()
  End Sub

  ' ************************************************************************************
  '   機能      : Formの移動後
  '   機能説明  : Formを移動後に発生
  ' ************************************************************************************
  Private Sub frmParent_Move(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles frmParent.Move
    '親Formの位置大きさに合わせる
    SyncParent()
  End Sub

  ' ************************************************************************************
  '   機能      : Formの大きさが変わった時
  '   機能説明  : FormのClientRectangleの大きさが変わった時に発生
  ' ************************************************************************************
  Private Sub frmParent_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles frmParent.Resize
    '親Formの位置大きさに合わせる
    SyncParent()
  End Sub

  Private Sub FrmTransparent_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
    ' Clearing the WithEvents field unhooks the parent's Move and Resize.
    frmParent = Nothing
  End Sub

  ' ************************************************************************************
  '   機能      : 親Formの位置大きさに合わせる
  ' ************************************************************************************
  Private Sub SyncParent()
    ' ClientSize leaves out the parent's title bar and borders, and the client origin is converted
    ' to screen coordinates. So a parent whose client area starts at screen point (100, 130) puts
    ' the overlay exactly there.
    Me.Size = frmParent.ClientSize
    Me.Location = frmParent.PointToScreen(New Point(0, 0))
  End Sub
End Class
