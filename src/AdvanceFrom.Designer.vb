<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AdvanceFrom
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AdvanceFrom))
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.btnEmergency = New System.Windows.Forms.Button
        Me.btnCreateDbRecover = New System.Windows.Forms.Button
        Me.btnRebuildLogFile = New System.Windows.Forms.Button
        Me.btnFinalize = New System.Windows.Forms.Button
        Me.btnEnSysUpdates = New System.Windows.Forms.Button
        Me.btnDsSysUpdates = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'RichTextBox1
        '
        Me.RichTextBox1.BackColor = System.Drawing.Color.Honeydew
        Me.RichTextBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.RichTextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBox1.ForeColor = System.Drawing.Color.Maroon
        Me.RichTextBox1.Location = New System.Drawing.Point(0, 0)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(463, 310)
        Me.RichTextBox1.TabIndex = 0
        Me.RichTextBox1.Text = resources.GetString("RichTextBox1.Text")
        '
        'btnEmergency
        '
        Me.btnEmergency.Enabled = False
        Me.btnEmergency.Location = New System.Drawing.Point(1, 335)
        Me.btnEmergency.Name = "btnEmergency"
        Me.btnEmergency.Size = New System.Drawing.Size(116, 23)
        Me.btnEmergency.TabIndex = 1
        Me.btnEmergency.Text = "12. Set Emergency"
        Me.ToolTip1.SetToolTip(Me.btnEmergency, "Used Query: -" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "update sysdatabases" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "set status = 32768 where name=’your database n" & _
                "ame’")
        Me.btnEmergency.UseVisualStyleBackColor = True
        '
        'btnCreateDbRecover
        '
        Me.btnCreateDbRecover.Location = New System.Drawing.Point(116, 335)
        Me.btnCreateDbRecover.Name = "btnCreateDbRecover"
        Me.btnCreateDbRecover.Size = New System.Drawing.Size(116, 23)
        Me.btnCreateDbRecover.TabIndex = 2
        Me.btnCreateDbRecover.Text = "13. Create dbrecover"
        Me.btnCreateDbRecover.UseVisualStyleBackColor = True
        '
        'btnRebuildLogFile
        '
        Me.btnRebuildLogFile.Enabled = False
        Me.btnRebuildLogFile.Location = New System.Drawing.Point(231, 335)
        Me.btnRebuildLogFile.Name = "btnRebuildLogFile"
        Me.btnRebuildLogFile.Size = New System.Drawing.Size(116, 23)
        Me.btnRebuildLogFile.TabIndex = 3
        Me.btnRebuildLogFile.Text = "14. Rebuild LogFile"
        Me.ToolTip1.SetToolTip(Me.btnRebuildLogFile, "Used Query: -" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "DBCC rebuild_log (‘your database name’, ‘new log filename with path’)")
        Me.btnRebuildLogFile.UseVisualStyleBackColor = True
        '
        'btnFinalize
        '
        Me.btnFinalize.Location = New System.Drawing.Point(346, 335)
        Me.btnFinalize.Name = "btnFinalize"
        Me.btnFinalize.Size = New System.Drawing.Size(116, 23)
        Me.btnFinalize.TabIndex = 4
        Me.btnFinalize.Text = "15. Finalize"
        Me.ToolTip1.SetToolTip(Me.btnFinalize, "Used Query: -" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "use master" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "go" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "update sysdatabases" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "set status=0 where name=’" & _
                "your database name’" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "go")
        Me.btnFinalize.UseVisualStyleBackColor = True
        '
        'btnEnSysUpdates
        '
        Me.btnEnSysUpdates.Location = New System.Drawing.Point(1, 312)
        Me.btnEnSysUpdates.Name = "btnEnSysUpdates"
        Me.btnEnSysUpdates.Size = New System.Drawing.Size(231, 23)
        Me.btnEnSysUpdates.TabIndex = 5
        Me.btnEnSysUpdates.Text = "Enable system catalogs updates"
        Me.ToolTip1.SetToolTip(Me.btnEnSysUpdates, "Used Query: -" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "use master" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "go" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "sp_configure ‘allow updates’, 1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "go" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "recon" & _
                "figure with override" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "go")
        Me.btnEnSysUpdates.UseVisualStyleBackColor = True
        '
        'btnDsSysUpdates
        '
        Me.btnDsSysUpdates.Location = New System.Drawing.Point(231, 358)
        Me.btnDsSysUpdates.Name = "btnDsSysUpdates"
        Me.btnDsSysUpdates.Size = New System.Drawing.Size(231, 23)
        Me.btnDsSysUpdates.TabIndex = 6
        Me.btnDsSysUpdates.Text = "Disable system catalogs updates"
        Me.ToolTip1.SetToolTip(Me.btnDsSysUpdates, "Used Query: -" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "use master" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "go" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "sp_configure ‘allow updates’,0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "go" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Reconf" & _
                "igure with override" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "go")
        Me.btnDsSysUpdates.UseVisualStyleBackColor = True
        '
        'AdvanceFrom
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(463, 381)
        Me.Controls.Add(Me.btnDsSysUpdates)
        Me.Controls.Add(Me.btnEnSysUpdates)
        Me.Controls.Add(Me.btnFinalize)
        Me.Controls.Add(Me.btnRebuildLogFile)
        Me.Controls.Add(Me.btnCreateDbRecover)
        Me.Controls.Add(Me.btnEmergency)
        Me.Controls.Add(Me.RichTextBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AdvanceFrom"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Advance Database Recovery"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents btnEmergency As System.Windows.Forms.Button
    Friend WithEvents btnCreateDbRecover As System.Windows.Forms.Button
    Friend WithEvents btnRebuildLogFile As System.Windows.Forms.Button
    Friend WithEvents btnFinalize As System.Windows.Forms.Button
    Friend WithEvents btnEnSysUpdates As System.Windows.Forms.Button
    Friend WithEvents btnDsSysUpdates As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
