<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmRunScriptTemplate
#Region "Windows Form Designer generated code "
    Public WithEvents lblProgram As System.Windows.Forms.Label
    Public WithEvents txtProgramVersion As System.Windows.Forms.TextBox
    Public WithEvents lblDatabase As System.Windows.Forms.Label
    Public WithEvents txtDatabaseState As System.Windows.Forms.TextBox
    Public WithEvents cmdRun As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblProgram = New System.Windows.Forms.Label()
        Me.txtProgramVersion = New System.Windows.Forms.TextBox()
        Me.lblDatabase = New System.Windows.Forms.Label()
        Me.txtDatabaseState = New System.Windows.Forms.TextBox()
        Me.cmdRun = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblProgram
        '
        Me.lblProgram.Location = New System.Drawing.Point(12, 15)
        Me.lblProgram.Size = New System.Drawing.Size(110, 17)
        Me.lblProgram.Text = "Programmversion:"
        '
        'txtProgramVersion
        '
        Me.txtProgramVersion.Location = New System.Drawing.Point(128, 12)
        Me.txtProgramVersion.Name = "txtProgramVersion"
        Me.txtProgramVersion.ReadOnly = True
        Me.txtProgramVersion.Size = New System.Drawing.Size(260, 20)
        Me.txtProgramVersion.TabStop = False
        '
        'lblDatabase
        '
        Me.lblDatabase.Location = New System.Drawing.Point(12, 41)
        Me.lblDatabase.Size = New System.Drawing.Size(110, 17)
        Me.lblDatabase.Text = "Datenbank:"
        '
        'txtDatabaseState
        '
        Me.txtDatabaseState.Location = New System.Drawing.Point(128, 38)
        Me.txtDatabaseState.Name = "txtDatabaseState"
        Me.txtDatabaseState.ReadOnly = True
        Me.txtDatabaseState.Size = New System.Drawing.Size(260, 20)
        Me.txtDatabaseState.TabStop = False
        '
        'cmdRun
        '
        Me.cmdRun.Location = New System.Drawing.Point(12, 74)
        Me.cmdRun.Name = "cmdRun"
        Me.cmdRun.Size = New System.Drawing.Size(97, 25)
        Me.cmdRun.TabIndex = 0
        Me.cmdRun.Text = "Ausführen"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(291, 74)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(97, 25)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "Abbrechen"
        '
        'frmRunScriptTemplate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(400, 111)
        Me.Controls.Add(Me.lblProgram)
        Me.Controls.Add(Me.txtProgramVersion)
        Me.Controls.Add(Me.lblDatabase)
        Me.Controls.Add(Me.txtDatabaseState)
        Me.Controls.Add(Me.cmdRun)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRunScriptTemplate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Erstellungsskripte ausführen"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
#End Region
End Class
