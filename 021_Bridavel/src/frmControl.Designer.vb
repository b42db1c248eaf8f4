<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmControl
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.GroupBoxModel = New System.Windows.Forms.GroupBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.btnModelFile = New System.Windows.Forms.Button()
        Me.btnView = New System.Windows.Forms.Button()
        Me.btnMake = New System.Windows.Forms.Button()
        Me.btnRbtWork = New System.Windows.Forms.Button()
        Me.GroupBoxJob = New System.Windows.Forms.GroupBox()
        Me.chkJob1 = New System.Windows.Forms.CheckBox()
        Me.txtJob1 = New System.Windows.Forms.TextBox()
        Me.btnJobFolder1 = New System.Windows.Forms.Button()
        Me.btnJobEdit1 = New System.Windows.Forms.Button()
        Me.chkJob2 = New System.Windows.Forms.CheckBox()
        Me.txtJob2 = New System.Windows.Forms.TextBox()
        Me.btnJobFolder2 = New System.Windows.Forms.Button()
        Me.btnJobEdit2 = New System.Windows.Forms.Button()
        Me.chkJob3 = New System.Windows.Forms.CheckBox()
        Me.txtJob3 = New System.Windows.Forms.TextBox()
        Me.btnJobFolder3 = New System.Windows.Forms.Button()
        Me.btnJobEdit3 = New System.Windows.Forms.Button()
        Me.chkJob4 = New System.Windows.Forms.CheckBox()
        Me.txtJob4 = New System.Windows.Forms.TextBox()
        Me.btnJobFolder4 = New System.Windows.Forms.Button()
        Me.btnJobEdit4 = New System.Windows.Forms.Button()
        Me.btnC5Bin = New System.Windows.Forms.Button()
        Me.btnCmdSrv = New System.Windows.Forms.Button()
        Me.btnBackup = New System.Windows.Forms.Button()
        Me.btnFeature = New System.Windows.Forms.Button()
        Me.GroupBoxModel.SuspendLayout()
        Me.GroupBoxJob.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxModel
        '
        Me.GroupBoxModel.Controls.Add(Me.ComboBox1)
        Me.GroupBoxModel.Controls.Add(Me.btnModelFile)
        Me.GroupBoxModel.Controls.Add(Me.btnView)
        Me.GroupBoxModel.Controls.Add(Me.btnMake)
        Me.GroupBoxModel.Controls.Add(Me.btnRbtWork)
        '
        'GroupBoxModel
        '
        Me.GroupBoxModel.Location = New System.Drawing.Point(12, 12)
        Me.GroupBoxModel.Name = "GroupBoxModel"
        Me.GroupBoxModel.Size = New System.Drawing.Size(560, 96)
        Me.GroupBoxModel.TabIndex = 0
        Me.GroupBoxModel.Text = "Cell model (.TCH)"
        Me.GroupBoxModel.TabStop = False
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(12, 24)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(496, 21)
        Me.ComboBox1.TabIndex = 0
        '
        'btnModelFile
        '
        Me.btnModelFile.Location = New System.Drawing.Point(514, 23)
        Me.btnModelFile.Name = "btnModelFile"
        Me.btnModelFile.Size = New System.Drawing.Size(34, 23)
        Me.btnModelFile.TabIndex = 1
        Me.btnModelFile.Text = "..."
        Me.btnModelFile.UseVisualStyleBackColor = True
        '
        'btnView
        '
        Me.btnView.Location = New System.Drawing.Point(12, 56)
        Me.btnView.Name = "btnView"
        Me.btnView.Size = New System.Drawing.Size(150, 28)
        Me.btnView.TabIndex = 2
        Me.btnView.Text = "3D View"
        Me.btnView.UseVisualStyleBackColor = True
        '
        'btnMake
        '
        Me.btnMake.Location = New System.Drawing.Point(172, 56)
        Me.btnMake.Name = "btnMake"
        Me.btnMake.Size = New System.Drawing.Size(150, 28)
        Me.btnMake.TabIndex = 3
        Me.btnMake.Text = "Model Editor"
        Me.btnMake.UseVisualStyleBackColor = True
        '
        'btnRbtWork
        '
        Me.btnRbtWork.Location = New System.Drawing.Point(332, 56)
        Me.btnRbtWork.Name = "btnRbtWork"
        Me.btnRbtWork.Size = New System.Drawing.Size(216, 28)
        Me.btnRbtWork.TabIndex = 4
        Me.btnRbtWork.Text = "Robot/Work Files..."
        Me.btnRbtWork.UseVisualStyleBackColor = True
        '
        'GroupBoxJob
        '
        Me.GroupBoxJob.Controls.Add(Me.chkJob1)
        Me.GroupBoxJob.Controls.Add(Me.txtJob1)
        Me.GroupBoxJob.Controls.Add(Me.btnJobFolder1)
        Me.GroupBoxJob.Controls.Add(Me.btnJobEdit1)
        Me.GroupBoxJob.Controls.Add(Me.chkJob2)
        Me.GroupBoxJob.Controls.Add(Me.txtJob2)
        Me.GroupBoxJob.Controls.Add(Me.btnJobFolder2)
        Me.GroupBoxJob.Controls.Add(Me.btnJobEdit2)
        Me.GroupBoxJob.Controls.Add(Me.chkJob3)
        Me.GroupBoxJob.Controls.Add(Me.txtJob3)
        Me.GroupBoxJob.Controls.Add(Me.btnJobFolder3)
        Me.GroupBoxJob.Controls.Add(Me.btnJobEdit3)
        Me.GroupBoxJob.Controls.Add(Me.chkJob4)
        Me.GroupBoxJob.Controls.Add(Me.txtJob4)
        Me.GroupBoxJob.Controls.Add(Me.btnJobFolder4)
        Me.GroupBoxJob.Controls.Add(Me.btnJobEdit4)
        '
        'GroupBoxJob
        '
        Me.GroupBoxJob.Location = New System.Drawing.Point(12, 116)
        Me.GroupBoxJob.Name = "GroupBoxJob"
        Me.GroupBoxJob.Size = New System.Drawing.Size(560, 150)
        Me.GroupBoxJob.TabIndex = 1
        Me.GroupBoxJob.Text = "Job folders"
        Me.GroupBoxJob.TabStop = False
        '
        'chkJob1
        '
        Me.chkJob1.Location = New System.Drawing.Point(12, 24)
        Me.chkJob1.Name = "chkJob1"
        Me.chkJob1.Size = New System.Drawing.Size(50, 20)
        Me.chkJob1.TabIndex = 0
        Me.chkJob1.Text = "R1"
        Me.chkJob1.UseVisualStyleBackColor = True
        '
        'txtJob1
        '
        Me.txtJob1.Location = New System.Drawing.Point(66, 24)
        Me.txtJob1.Name = "txtJob1"
        Me.txtJob1.Size = New System.Drawing.Size(330, 20)
        Me.txtJob1.TabIndex = 1
        '
        'btnJobFolder1
        '
        Me.btnJobFolder1.Location = New System.Drawing.Point(402, 22)
        Me.btnJobFolder1.Name = "btnJobFolder1"
        Me.btnJobFolder1.Size = New System.Drawing.Size(34, 23)
        Me.btnJobFolder1.TabIndex = 2
        Me.btnJobFolder1.Text = "..."
        Me.btnJobFolder1.UseVisualStyleBackColor = True
        '
        'btnJobEdit1
        '
        Me.btnJobEdit1.Location = New System.Drawing.Point(442, 22)
        Me.btnJobEdit1.Name = "btnJobEdit1"
        Me.btnJobEdit1.Size = New System.Drawing.Size(106, 23)
        Me.btnJobEdit1.TabIndex = 3
        Me.btnJobEdit1.Text = "Job Editor"
        Me.btnJobEdit1.UseVisualStyleBackColor = True
        '
        'chkJob2
        '
        Me.chkJob2.Location = New System.Drawing.Point(12, 54)
        Me.chkJob2.Name = "chkJob2"
        Me.chkJob2.Size = New System.Drawing.Size(50, 20)
        Me.chkJob2.TabIndex = 4
        Me.chkJob2.Text = "R2"
        Me.chkJob2.UseVisualStyleBackColor = True
        '
        'txtJob2
        '
        Me.txtJob2.Location = New System.Drawing.Point(66, 54)
        Me.txtJob2.Name = "txtJob2"
        Me.txtJob2.Size = New System.Drawing.Size(330, 20)
        Me.txtJob2.TabIndex = 5
        '
        'btnJobFolder2
        '
        Me.btnJobFolder2.Location = New System.Drawing.Point(402, 52)
        Me.btnJobFolder2.Name = "btnJobFolder2"
        Me.btnJobFolder2.Size = New System.Drawing.Size(34, 23)
        Me.btnJobFolder2.TabIndex = 6
        Me.btnJobFolder2.Text = "..."
        Me.btnJobFolder2.UseVisualStyleBackColor = True
        '
        'btnJobEdit2
        '
        Me.btnJobEdit2.Location = New System.Drawing.Point(442, 52)
        Me.btnJobEdit2.Name = "btnJobEdit2"
        Me.btnJobEdit2.Size = New System.Drawing.Size(106, 23)
        Me.btnJobEdit2.TabIndex = 7
        Me.btnJobEdit2.Text = "Job Editor"
        Me.btnJobEdit2.UseVisualStyleBackColor = True
        '
        'chkJob3
        '
        Me.chkJob3.Location = New System.Drawing.Point(12, 84)
        Me.chkJob3.Name = "chkJob3"
        Me.chkJob3.Size = New System.Drawing.Size(50, 20)
        Me.chkJob3.TabIndex = 8
        Me.chkJob3.Text = "R3"
        Me.chkJob3.UseVisualStyleBackColor = True
        '
        'txtJob3
        '
        Me.txtJob3.Location = New System.Drawing.Point(66, 84)
        Me.txtJob3.Name = "txtJob3"
        Me.txtJob3.Size = New System.Drawing.Size(330, 20)
        Me.txtJob3.TabIndex = 9
        '
        'btnJobFolder3
        '
        Me.btnJobFolder3.Location = New System.Drawing.Point(402, 82)
        Me.btnJobFolder3.Name = "btnJobFolder3"
        Me.btnJobFolder3.Size = New System.Drawing.Size(34, 23)
        Me.btnJobFolder3.TabIndex = 10
        Me.btnJobFolder3.Text = "..."
        Me.btnJobFolder3.UseVisualStyleBackColor = True
        '
        'btnJobEdit3
        '
        Me.btnJobEdit3.Location = New System.Drawing.Point(442, 82)
        Me.btnJobEdit3.Name = "btnJobEdit3"
        Me.btnJobEdit3.Size = New System.Drawing.Size(106, 23)
        Me.btnJobEdit3.TabIndex = 11
        Me.btnJobEdit3.Text = "Job Editor"
        Me.btnJobEdit3.UseVisualStyleBackColor = True
        '
        'chkJob4
        '
        Me.chkJob4.Location = New System.Drawing.Point(12, 114)
        Me.chkJob4.Name = "chkJob4"
        Me.chkJob4.Size = New System.Drawing.Size(50, 20)
        Me.chkJob4.TabIndex = 12
        Me.chkJob4.Text = "R4"
        Me.chkJob4.UseVisualStyleBackColor = True
        '
        'txtJob4
        '
        Me.txtJob4.Location = New System.Drawing.Point(66, 114)
        Me.txtJob4.Name = "txtJob4"
        Me.txtJob4.Size = New System.Drawing.Size(330, 20)
        Me.txtJob4.TabIndex = 13
        '
        'btnJobFolder4
        '
        Me.btnJobFolder4.Location = New System.Drawing.Point(402, 112)
        Me.btnJobFolder4.Name = "btnJobFolder4"
        Me.btnJobFolder4.Size = New System.Drawing.Size(34, 23)
        Me.btnJobFolder4.TabIndex = 14
        Me.btnJobFolder4.Text = "..."
        Me.btnJobFolder4.UseVisualStyleBackColor = True
        '
        'btnJobEdit4
        '
        Me.btnJobEdit4.Location = New System.Drawing.Point(442, 112)
        Me.btnJobEdit4.Name = "btnJobEdit4"
        Me.btnJobEdit4.Size = New System.Drawing.Size(106, 23)
        Me.btnJobEdit4.TabIndex = 15
        Me.btnJobEdit4.Text = "Job Editor"
        Me.btnJobEdit4.UseVisualStyleBackColor = True
        '
        'btnC5Bin
        '
        Me.btnC5Bin.Location = New System.Drawing.Point(12, 276)
        Me.btnC5Bin.Name = "btnC5Bin"
        Me.btnC5Bin.Size = New System.Drawing.Size(200, 28)
        Me.btnC5Bin.TabIndex = 2
        Me.btnC5Bin.Text = "C5BIN Converter..."
        Me.btnC5Bin.UseVisualStyleBackColor = True
        '
        'btnCmdSrv
        '
        Me.btnCmdSrv.Location = New System.Drawing.Point(222, 276)
        Me.btnCmdSrv.Name = "btnCmdSrv"
        Me.btnCmdSrv.Size = New System.Drawing.Size(200, 28)
        Me.btnCmdSrv.TabIndex = 3
        Me.btnCmdSrv.Text = "Command Server..."
        Me.btnCmdSrv.UseVisualStyleBackColor = True
        '
        'btnBackup
        '
        Me.btnBackup.Location = New System.Drawing.Point(12, 310)
        Me.btnBackup.Name = "btnBackup"
        Me.btnBackup.Size = New System.Drawing.Size(200, 28)
        Me.btnBackup.TabIndex = 4
        Me.btnBackup.Text = "Job Backups..."
        Me.btnBackup.UseVisualStyleBackColor = True
        '
        'btnFeature
        '
        Me.btnFeature.Location = New System.Drawing.Point(222, 310)
        Me.btnFeature.Name = "btnFeature"
        Me.btnFeature.Size = New System.Drawing.Size(200, 28)
        Me.btnFeature.TabIndex = 5
        Me.btnFeature.Text = "Feature Settings..."
        Me.btnFeature.UseVisualStyleBackColor = True
        '
        'frmControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 350)
        Me.Controls.Add(Me.btnFeature)
        Me.Controls.Add(Me.btnBackup)
        Me.Controls.Add(Me.btnCmdSrv)
        Me.Controls.Add(Me.btnC5Bin)
        Me.Controls.Add(Me.GroupBoxJob)
        Me.Controls.Add(Me.GroupBoxModel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmControl"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Bridavel"
        Me.GroupBoxModel.ResumeLayout(False)
        Me.GroupBoxJob.ResumeLayout(False)
        Me.GroupBoxJob.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBoxModel As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents btnModelFile As System.Windows.Forms.Button
    Friend WithEvents btnView As System.Windows.Forms.Button
    Friend WithEvents btnMake As System.Windows.Forms.Button
    Friend WithEvents btnRbtWork As System.Windows.Forms.Button
    Friend WithEvents GroupBoxJob As System.Windows.Forms.GroupBox
    Friend WithEvents chkJob1 As System.Windows.Forms.CheckBox
    Friend WithEvents txtJob1 As System.Windows.Forms.TextBox
    Friend WithEvents btnJobFolder1 As System.Windows.Forms.Button
    Friend WithEvents btnJobEdit1 As System.Windows.Forms.Button
    Friend WithEvents chkJob2 As System.Windows.Forms.CheckBox
    Friend WithEvents txtJob2 As System.Windows.Forms.TextBox
    Friend WithEvents btnJobFolder2 As System.Windows.Forms.Button
    Friend WithEvents btnJobEdit2 As System.Windows.Forms.Button
    Friend WithEvents chkJob3 As System.Windows.Forms.CheckBox
    Friend WithEvents txtJob3 As System.Windows.Forms.TextBox
    Friend WithEvents btnJobFolder3 As System.Windows.Forms.Button
    Friend WithEvents btnJobEdit3 As System.Windows.Forms.Button
    Friend WithEvents chkJob4 As System.Windows.Forms.CheckBox
    Friend WithEvents txtJob4 As System.Windows.Forms.TextBox
    Friend WithEvents btnJobFolder4 As System.Windows.Forms.Button
    Friend WithEvents btnJobEdit4 As System.Windows.Forms.Button
    Friend WithEvents btnC5Bin As System.Windows.Forms.Button
    Friend WithEvents btnCmdSrv As System.Windows.Forms.Button
    Friend WithEvents btnBackup As System.Windows.Forms.Button
    Friend WithEvents btnFeature As System.Windows.Forms.Button
End Class
