''' <summary>
''' Moves or rotates the selected entities in every block of frmMake's model by amounts typed into
''' this form. The translate button adds the three offsets to each selected entity. The rotate
''' button converts the three angles from degrees to radians and chooses a pivot. The pivot is
''' either the centre of the selection's bounding box or a typed point, and each selected entity
''' then turns about the X, Y and Z axes in that order. Both handlers report any exception in a
''' message box and then regenerate and refresh frmMake. The shared Instance property hands out one
''' live form and creates a new one once it is disposed.
''' </summary>
Friend Class frmAlign
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set to True only by the _cmdMrk_0 click handler.
    ''' </summary>
    Public rot_Centerflg As Boolean = False
    ' インスタンスを格納する
    Private Shared _instance As frmAlign

    ' 外部から取得する時に利用するプロパティ
    Public Shared ReadOnly Property Instance() As frmAlign
        Get
            ' インスタンスがNullの時、または破棄されている時
            If (_instance Is Nothing OrElse _instance.IsDisposed) Then
                ' 新しくインスタンスを作る
                _instance = New frmAlign()
            End If

            ' A rebuilt instance starts with default field values and empty text boxes.
            Return _instance
        End Get
    End Property
    Public Sub New()
        InitializeComponent()

    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            For Each block As devDept.Eyeshot.Block In frmMake.Instance.Model1.Blocks
                For cnt As Integer = block.Entities.Count - 1 To 0 Step -1
                    Dim ent As devDept.Eyeshot.Entities.Entity = block.Entities.Item(cnt)
                    If ent.Selected = True Then
                        ' CDbl throws on non-numeric text, and entities already moved in this loop
                        ' keep their offset. Offsets 10, 0, 0 shift each selected entity 10 units
                        ' along X.
                        ent.Translate(CDbl(_txtTrans_0.Text), CDbl(_txtTrans_1.Text), CDbl(_txtTrans_2.Text))
                    End If
                Next
            Next

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, Me.Text, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
        ' Regen and Refresh run even after a caught exception.
        frmMake.Instance.Model1.Entities.Regen()
        frmMake.Instance.Refresh()
    End Sub

    Private Sub ModelRotatte(sender As Object, e As EventArgs) Handles Button2.Click

        Try
            ' For example, 90 becomes π/2 (about 1.5708).
            Dim deg_X As Double = devDept.Geometry.Utility.DegToRad(CDbl(_txtRot_0.Text))
            Dim deg_Y As Double = devDept.Geometry.Utility.DegToRad(CDbl(_txtRot_1.Text))
            Dim deg_Z As Double = devDept.Geometry.Utility.DegToRad(CDbl(_txtRot_2.Text))
            Dim ptCenter As devDept.Geometry.Point3D
            ptCenter = devDept.Geometry.Point3D.Origin

            If RotCenterCheck.Checked = True Then
                Dim listEnt As New List(Of devDept.Eyeshot.Entities.Entity)
                For Each block As devDept.Eyeshot.Block In frmMake.Instance.Model1.Blocks
                    For cnt As Integer = block.Entities.Count - 1 To 0 Step -1
                        Dim ent As devDept.Eyeshot.Entities.Entity = block.Entities.Item(cnt)
                        If ent.Selected = True Then
                            listEnt.Add(ent)
                        End If
                    Next
                Next


                Dim ptMin As devDept.Geometry.Point3D = devDept.Geometry.Point3D.Origin
                Dim ptMax As devDept.Geometry.Point3D = devDept.Geometry.Point3D.Origin
                ' ComputeMinMax writes the selection's extents into ptMin and ptMax. Min (0,0,0)
                ' and max (4,2,0) give a centre of (2,1,0).
                devDept.Geometry.Utility.ComputeMinMax(listEnt, ptMin, ptMax)
                ptCenter = (ptMin + ptMax) / 2

            Else
                ' This centre is read only while the check box is cleared, which is when these
                ' text boxes are enabled.
                ptCenter = New devDept.Geometry.Point3D(CDbl(_txtRot_3.Text), CDbl(_txtRot_4.Text), CDbl(_txtRot_5.Text))
            End If


            For Each block As devDept.Eyeshot.Block In frmMake.Instance.Model1.Blocks
                For cnt As Integer = block.Entities.Count - 1 To 0 Step -1
                    Dim ent As devDept.Eyeshot.Entities.Entity = block.Entities.Item(cnt)
                    If ent.Selected = True Then
                        ' The three rotations are applied one after another. Because rotations do
                        ' not commute, changing this order changes the result.
                        ent.Rotate(deg_X, New devDept.Geometry.Vector3D(1, 0, 0), ptCenter)
                        ent.Rotate(deg_Y, New devDept.Geometry.Vector3D(0, 1, 0), ptCenter)
                        ent.Rotate(deg_Z, New devDept.Geometry.Vector3D(0, 0, 1), ptCenter)

                    End If
                Next
            Next
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, Me.Text, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
        frmMake.Instance.Model1.Entities.Regen()
        frmMake.Instance.Refresh()
    End Sub

    Private Sub RotCenterCheck_CheckedChanged(sender As Object, e As EventArgs) Handles RotCenterCheck.CheckedChanged
        ' The typed centre is unused when the bounding-box centre is chosen, so its fields are
        ' disabled.
        _txtRot_3.Enabled = Not RotCenterCheck.Checked
        _txtRot_4.Enabled = Not RotCenterCheck.Checked
        _txtRot_5.Enabled = Not RotCenterCheck.Checked

    End Sub

    Private Sub _cmdMrk_0_Click(sender As Object, e As EventArgs) Handles _cmdMrk_0.Click
        rot_Centerflg = True
        ' Clearing the check box raises CheckedChanged, which re-enables the centre text boxes.
        RotCenterCheck.Checked = False

    End Sub

End Class
