<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtDBName = New System.Windows.Forms.TextBox
        Me.btnCompLevel = New System.Windows.Forms.Button
        Me.btnAdvance = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Database Name"
        '
        'txtDBName
        '
        Me.txtDBName.Location = New System.Drawing.Point(100, 12)
        Me.txtDBName.Name = "txtDBName"
        Me.txtDBName.Size = New System.Drawing.Size(180, 20)
        Me.txtDBName.TabIndex = 1
        '
        'btnCompLevel
        '
        Me.btnCompLevel.Location = New System.Drawing.Point(12, 45)
        Me.btnCompLevel.Name = "btnCompLevel"
        Me.btnCompLevel.Size = New System.Drawing.Size(130, 23)
        Me.btnCompLevel.TabIndex = 2
        Me.btnCompLevel.Text = "Compatibility Level"
        Me.btnCompLevel.UseVisualStyleBackColor = True
        '
        'btnAdvance
        '
        Me.btnAdvance.Location = New System.Drawing.Point(150, 45)
        Me.btnAdvance.Name = "btnAdvance"
        Me.btnAdvance.Size = New System.Drawing.Size(130, 23)
        Me.btnAdvance.TabIndex = 3
        Me.btnAdvance.Text = "Advance Recovery"
        Me.btnAdvance.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 80)
        Me.Controls.Add(Me.btnAdvance)
        Me.Controls.Add(Me.btnCompLevel)
        Me.Controls.Add(Me.txtDBName)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "Database Recovery"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDBName As System.Windows.Forms.TextBox
    Friend WithEvents btnCompLevel As System.Windows.Forms.Button
    Friend WithEvents btnAdvance As System.Windows.Forms.Button
End Class
