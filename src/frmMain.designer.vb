<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmMain
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        Try
            If Disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(Disposing)
        End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTipMain As System.Windows.Forms.ToolTip
	Public WithEvents cmdBackup As System.Windows.Forms.Button
    Public WithEvents btnLogin As System.Windows.Forms.Button
    Public WithEvents cmdServerLogin As System.Windows.Forms.Button
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents cmdCreateSpAuditTrail As System.Windows.Forms.Button
    Public WithEvents cmdOpenScriptEditor As System.Windows.Forms.Button
	Public WithEvents cmdRunScriptTemplates As System.Windows.Forms.Button
    Public WithEvents cmdCreateNewDatabase As System.Windows.Forms.Button
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents txtInfo As System.Windows.Forms.TextBox
    Public WithEvents txtSQLServerVersion As System.Windows.Forms.TextBox
    Public WithEvents btnCancel As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.ToolTipMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdBackup = New System.Windows.Forms.Button()
        Me.btnLogin = New System.Windows.Forms.Button()
        Me.cmdCreateSpAuditTrail = New System.Windows.Forms.Button()
        Me.cmdOpenScriptEditor = New System.Windows.Forms.Button()
        Me.cmdRunScriptTemplates = New System.Windows.Forms.Button()
        Me.cmdCreateNewDatabase = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.cmdServerLogin = New System.Windows.Forms.Button()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.txtInfo = New System.Windows.Forms.TextBox()
        Me.txtSQLServerVersion = New System.Windows.Forms.TextBox()
        Me.lblAnmeldung = New System.Windows.Forms.Label()
        Me.lblSqlServer = New System.Windows.Forms.Label()
        Me.Frame5.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdBackup
        '
        Me.cmdBackup.AllowDrop = True
        Me.cmdBackup.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBackup.Enabled = False
        Me.cmdBackup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBackup.Location = New System.Drawing.Point(16, 88)
        Me.cmdBackup.Name = "cmdBackup"
        Me.cmdBackup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBackup.Size = New System.Drawing.Size(329, 25)
        Me.cmdBackup.TabIndex = 2
        Me.cmdBackup.TabStop = False
        Me.cmdBackup.Text = "Backup einrichten - todo"
        Me.cmdBackup.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTipMain.SetToolTip(Me.cmdBackup, "Richtet Aufträge für Datensicherungen ein")
        Me.cmdBackup.UseVisualStyleBackColor = False
        Me.cmdBackup.Visible = False
        '
        'btnLogin
        '
        Me.btnLogin.AllowDrop = True
        Me.btnLogin.BackColor = System.Drawing.SystemColors.Control
        Me.btnLogin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnLogin.Location = New System.Drawing.Point(16, 24)
        Me.btnLogin.Name = "btnLogin"
        Me.btnLogin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnLogin.Size = New System.Drawing.Size(329, 25)
        Me.btnLogin.TabIndex = 0
        Me.btnLogin.Text = "Login..."
        Me.btnLogin.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTipMain.SetToolTip(Me.btnLogin, "Anmelden an SQL Server und Datenbank")
        Me.btnLogin.UseVisualStyleBackColor = False
        '
        'cmdCreateSpAuditTrail
        '
        Me.cmdCreateSpAuditTrail.AllowDrop = True
        Me.cmdCreateSpAuditTrail.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCreateSpAuditTrail.Enabled = False
        Me.cmdCreateSpAuditTrail.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCreateSpAuditTrail.Location = New System.Drawing.Point(16, 120)
        Me.cmdCreateSpAuditTrail.Name = "cmdCreateSpAuditTrail"
        Me.cmdCreateSpAuditTrail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCreateSpAuditTrail.Size = New System.Drawing.Size(329, 33)
        Me.cmdCreateSpAuditTrail.TabIndex = 1
        Me.cmdCreateSpAuditTrail.TabStop = False
        Me.cmdCreateSpAuditTrail.Text = "SP zur Aktivierung der Änderungsverfolgung anlegen"
        Me.cmdCreateSpAuditTrail.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTipMain.SetToolTip(Me.cmdCreateSpAuditTrail, "durch den parametrisierten Aufruf dieser SP kann für gewünschte Tabellen die Ände" &
                "rungsverfolung aktiviert werden.")
        Me.cmdCreateSpAuditTrail.UseVisualStyleBackColor = False
        Me.cmdCreateSpAuditTrail.Visible = False
        '
        'cmdOpenScriptEditor
        '
        Me.cmdOpenScriptEditor.AllowDrop = True
        Me.cmdOpenScriptEditor.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOpenScriptEditor.Enabled = False
        Me.cmdOpenScriptEditor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOpenScriptEditor.Location = New System.Drawing.Point(16, 88)
        Me.cmdOpenScriptEditor.Name = "cmdOpenScriptEditor"
        Me.cmdOpenScriptEditor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOpenScriptEditor.Size = New System.Drawing.Size(329, 25)
        Me.cmdOpenScriptEditor.TabIndex = 2
        Me.cmdOpenScriptEditor.Text = "Script-Fenster öffnen..."
        Me.cmdOpenScriptEditor.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTipMain.SetToolTip(Me.cmdOpenScriptEditor, "Öffnet (mehrfach) ein Fenster für SQL Statements")
        Me.cmdOpenScriptEditor.UseVisualStyleBackColor = False
        '
        'cmdRunScriptTemplates
        '
        Me.cmdRunScriptTemplates.AllowDrop = True
        Me.cmdRunScriptTemplates.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRunScriptTemplates.Enabled = False
        Me.cmdRunScriptTemplates.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRunScriptTemplates.Location = New System.Drawing.Point(16, 57)
        Me.cmdRunScriptTemplates.Name = "cmdRunScriptTemplates"
        Me.cmdRunScriptTemplates.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRunScriptTemplates.Size = New System.Drawing.Size(329, 25)
        Me.cmdRunScriptTemplates.TabIndex = 1
        Me.cmdRunScriptTemplates.Text = "Erstellungsskripte ausführen, bzw. die DB aktualisieren"
        Me.cmdRunScriptTemplates.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTipMain.SetToolTip(Me.cmdRunScriptTemplates, "Führt die Scripte für eine dorvitec Prüfungsmanager Datenbank aus, bzw. aktulisiert di" &
                "ese")
        Me.cmdRunScriptTemplates.UseVisualStyleBackColor = False
        '
        'cmdCreateNewDatabase
        '
        Me.cmdCreateNewDatabase.AllowDrop = True
        Me.cmdCreateNewDatabase.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCreateNewDatabase.Enabled = False
        Me.cmdCreateNewDatabase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCreateNewDatabase.Location = New System.Drawing.Point(16, 24)
        Me.cmdCreateNewDatabase.Name = "cmdCreateNewDatabase"
        Me.cmdCreateNewDatabase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCreateNewDatabase.Size = New System.Drawing.Size(329, 25)
        Me.cmdCreateNewDatabase.TabIndex = 0
        Me.cmdCreateNewDatabase.Text = "Datenbank erstellen [dorvitecAuditDB]"
        Me.cmdCreateNewDatabase.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTipMain.SetToolTip(Me.cmdCreateNewDatabase, "Erstellt eine SQL Server Datenbank")
        Me.cmdCreateNewDatabase.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.AllowDrop = True
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.Location = New System.Drawing.Point(232, 309)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCancel.Size = New System.Drawing.Size(137, 25)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "&Beenden"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTipMain.SetToolTip(Me.btnCancel, "Programm verlassen")
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'Frame5
        '
        Me.Frame5.AllowDrop = True
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me.cmdBackup)
        Me.Frame5.Controls.Add(Me.btnLogin)
        Me.Frame5.Controls.Add(Me.cmdServerLogin)
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(8, 8)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(361, 100)
        Me.Frame5.TabIndex = 0
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "SqlServer"
        '
        'cmdServerLogin
        '
        Me.cmdServerLogin.AllowDrop = True
        Me.cmdServerLogin.BackColor = System.Drawing.SystemColors.Control
        Me.cmdServerLogin.Enabled = False
        Me.cmdServerLogin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdServerLogin.Location = New System.Drawing.Point(16, 56)
        Me.cmdServerLogin.Name = "cmdServerLogin"
        Me.cmdServerLogin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdServerLogin.Size = New System.Drawing.Size(329, 25)
        Me.cmdServerLogin.TabIndex = 1
        Me.cmdServerLogin.Text = "Server Login erstellen [dorvitec_audituser]"
        Me.cmdServerLogin.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdServerLogin.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.AllowDrop = True
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.cmdCreateSpAuditTrail)
        Me.Frame2.Controls.Add(Me.cmdOpenScriptEditor)
        Me.Frame2.Controls.Add(Me.cmdRunScriptTemplates)
        Me.Frame2.Controls.Add(Me.cmdCreateNewDatabase)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(8, 122)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(361, 129)
        Me.Frame2.TabIndex = 1
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Datenbank"
        '
        'txtInfo
        '
        Me.txtInfo.AcceptsReturn = True
        Me.txtInfo.AllowDrop = True
        Me.txtInfo.BackColor = System.Drawing.SystemColors.Control
        Me.txtInfo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtInfo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtInfo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtInfo.Location = New System.Drawing.Point(90, 286)
        Me.txtInfo.MaxLength = 0
        Me.txtInfo.Name = "txtInfo"
        Me.txtInfo.ReadOnly = True
        Me.txtInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtInfo.Size = New System.Drawing.Size(279, 13)
        Me.txtInfo.TabIndex = 3
        Me.txtInfo.TabStop = False
        Me.txtInfo.Text = "-"
        '
        'txtSQLServerVersion
        '
        Me.txtSQLServerVersion.AcceptsReturn = True
        Me.txtSQLServerVersion.AllowDrop = True
        Me.txtSQLServerVersion.BackColor = System.Drawing.SystemColors.Control
        Me.txtSQLServerVersion.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtSQLServerVersion.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSQLServerVersion.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSQLServerVersion.Location = New System.Drawing.Point(90, 264)
        Me.txtSQLServerVersion.MaxLength = 0
        Me.txtSQLServerVersion.Name = "txtSQLServerVersion"
        Me.txtSQLServerVersion.ReadOnly = True
        Me.txtSQLServerVersion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSQLServerVersion.Size = New System.Drawing.Size(279, 13)
        Me.txtSQLServerVersion.TabIndex = 6
        Me.txtSQLServerVersion.TabStop = False
        '
        'lblAnmeldung
        '
        Me.lblAnmeldung.AutoSize = True
        Me.lblAnmeldung.Location = New System.Drawing.Point(21, 264)
        Me.lblAnmeldung.Name = "lblAnmeldung"
        Me.lblAnmeldung.Size = New System.Drawing.Size(63, 13)
        Me.lblAnmeldung.TabIndex = 7
        Me.lblAnmeldung.Text = "Anmeldung:"
        '
        'lblSqlServer
        '
        Me.lblSqlServer.AutoSize = True
        Me.lblSqlServer.Location = New System.Drawing.Point(21, 286)
        Me.lblSqlServer.Name = "lblSqlServer"
        Me.lblSqlServer.Size = New System.Drawing.Size(56, 13)
        Me.lblSqlServer.TabIndex = 8
        Me.lblSqlServer.Text = "SqlServer:"
        '
        'frmMain
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(375, 340)
        Me.Controls.Add(Me.lblSqlServer)
        Me.Controls.Add(Me.lblAnmeldung)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.txtInfo)
        Me.Controls.Add(Me.txtSQLServerVersion)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "dorvitec auditDB-MsSql"
        Me.Frame5.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblAnmeldung As System.Windows.Forms.Label
    Friend WithEvents lblSqlServer As System.Windows.Forms.Label
#End Region
End Class
