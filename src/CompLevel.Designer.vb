<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CompLevel
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CompLevel))
        Me.rdo2008 = New System.Windows.Forms.RadioButton
        Me.rdo2005 = New System.Windows.Forms.RadioButton
        Me.btnUpgrade = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rdo65 = New System.Windows.Forms.RadioButton
        Me.rdo70 = New System.Windows.Forms.RadioButton
        Me.rdo100 = New System.Windows.Forms.RadioButton
        Me.rdo90 = New System.Windows.Forms.RadioButton
        Me.rdo80 = New System.Windows.Forms.RadioButton
        Me.rdo60 = New System.Windows.Forms.RadioButton
        Me.Level = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'rdo2008
        '
        Me.rdo2008.AutoSize = True
        Me.rdo2008.Location = New System.Drawing.Point(130, 12)
        Me.rdo2008.Name = "rdo2008"
        Me.rdo2008.Size = New System.Drawing.Size(110, 17)
        Me.rdo2008.TabIndex = 3
        Me.rdo2008.Text = " SQL Server 2008"
        Me.rdo2008.UseVisualStyleBackColor = True
        '
        'rdo2005
        '
        Me.rdo2005.AutoSize = True
        Me.rdo2005.Location = New System.Drawing.Point(14, 12)
        Me.rdo2005.Name = "rdo2005"
        Me.rdo2005.Size = New System.Drawing.Size(110, 17)
        Me.rdo2005.TabIndex = 2
        Me.rdo2005.TabStop = True
        Me.rdo2005.Text = " SQL Server 2005"
        Me.rdo2005.UseVisualStyleBackColor = True
        '
        'btnUpgrade
        '
        Me.btnUpgrade.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnUpgrade.Location = New System.Drawing.Point(82, 88)
        Me.btnUpgrade.Name = "btnUpgrade"
        Me.btnUpgrade.Size = New System.Drawing.Size(87, 23)
        Me.btnUpgrade.TabIndex = 7
        Me.btnUpgrade.Text = "&Upgrade"
        Me.btnUpgrade.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(172, 88)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(87, 23)
        Me.btnClose.TabIndex = 6
        Me.btnClose.Text = "C&lose"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rdo65)
        Me.GroupBox1.Controls.Add(Me.rdo70)
        Me.GroupBox1.Controls.Add(Me.rdo100)
        Me.GroupBox1.Controls.Add(Me.rdo90)
        Me.GroupBox1.Controls.Add(Me.rdo80)
        Me.GroupBox1.Controls.Add(Me.rdo60)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 35)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(253, 47)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Level"
        '
        'rdo65
        '
        Me.rdo65.AutoSize = True
        Me.rdo65.Location = New System.Drawing.Point(47, 19)
        Me.rdo65.Name = "rdo65"
        Me.rdo65.Size = New System.Drawing.Size(37, 17)
        Me.rdo65.TabIndex = 7
        Me.rdo65.TabStop = True
        Me.rdo65.Text = "65"
        Me.rdo65.UseVisualStyleBackColor = True
        '
        'rdo70
        '
        Me.rdo70.AutoSize = True
        Me.rdo70.Location = New System.Drawing.Point(86, 19)
        Me.rdo70.Name = "rdo70"
        Me.rdo70.Size = New System.Drawing.Size(37, 17)
        Me.rdo70.TabIndex = 6
        Me.rdo70.TabStop = True
        Me.rdo70.Text = "70"
        Me.rdo70.UseVisualStyleBackColor = True
        '
        'rdo100
        '
        Me.rdo100.AutoSize = True
        Me.rdo100.Location = New System.Drawing.Point(207, 19)
        Me.rdo100.Name = "rdo100"
        Me.rdo100.Size = New System.Drawing.Size(43, 17)
        Me.rdo100.TabIndex = 5
        Me.rdo100.TabStop = True
        Me.rdo100.Text = "100"
        Me.rdo100.UseVisualStyleBackColor = True
        '
        'rdo90
        '
        Me.rdo90.AutoSize = True
        Me.rdo90.Location = New System.Drawing.Point(166, 19)
        Me.rdo90.Name = "rdo90"
        Me.rdo90.Size = New System.Drawing.Size(37, 17)
        Me.rdo90.TabIndex = 4
        Me.rdo90.TabStop = True
        Me.rdo90.Text = "90"
        Me.rdo90.UseVisualStyleBackColor = True
        '
        'rdo80
        '
        Me.rdo80.AutoSize = True
        Me.rdo80.Location = New System.Drawing.Point(126, 19)
        Me.rdo80.Name = "rdo80"
        Me.rdo80.Size = New System.Drawing.Size(37, 17)
        Me.rdo80.TabIndex = 3
        Me.rdo80.TabStop = True
        Me.rdo80.Text = "80"
        Me.rdo80.UseVisualStyleBackColor = True
        '
        'rdo60
        '
        Me.rdo60.AutoSize = True
        Me.rdo60.Location = New System.Drawing.Point(6, 19)
        Me.rdo60.Name = "rdo60"
        Me.rdo60.Size = New System.Drawing.Size(37, 17)
        Me.rdo60.TabIndex = 2
        Me.rdo60.TabStop = True
        Me.rdo60.Text = "60"
        Me.rdo60.UseVisualStyleBackColor = True
        '
        'Level
        '
        Me.Level.AutoSize = True
        Me.Level.Location = New System.Drawing.Point(12, 94)
        Me.Level.Name = "Level"
        Me.Level.Size = New System.Drawing.Size(0, 13)
        Me.Level.TabIndex = 9
        '
        'CompLevel
        '
        Me.AcceptButton = Me.btnClose
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnUpgrade
        Me.ClientSize = New System.Drawing.Size(261, 116)
        Me.Controls.Add(Me.Level)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnUpgrade)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.rdo2008)
        Me.Controls.Add(Me.rdo2005)
        Me.rdo2005.Checked = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CompLevel"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Compatibilty Level"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rdo2008 As System.Windows.Forms.RadioButton
    Friend WithEvents rdo2005 As System.Windows.Forms.RadioButton
    Friend WithEvents btnUpgrade As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdo90 As System.Windows.Forms.RadioButton
    Friend WithEvents rdo80 As System.Windows.Forms.RadioButton
    Friend WithEvents rdo60 As System.Windows.Forms.RadioButton
    Friend WithEvents rdo100 As System.Windows.Forms.RadioButton
    Friend WithEvents rdo70 As System.Windows.Forms.RadioButton
    Friend WithEvents rdo65 As System.Windows.Forms.RadioButton
    Friend WithEvents Level As System.Windows.Forms.Label
End Class
