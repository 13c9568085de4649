<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateNewDB
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        Try
            If Disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(Disposing)
        End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTipMain As System.Windows.Forms.ToolTip
    Public WithEvents cmCancel As System.Windows.Forms.Button
    Public WithEvents btnOK As System.Windows.Forms.Button
    Public WithEvents txtLogfileSize As System.Windows.Forms.TextBox
    Public WithEvents cmbLOG_SIZE As System.Windows.Forms.ComboBox
    Public WithEvents txtLogfileGrowth As System.Windows.Forms.TextBox
    Public WithEvents cmbLOG_FILEGROWTH As System.Windows.Forms.ComboBox
    Public WithEvents txtLogFolder As System.Windows.Forms.TextBox
    Public WithEvents btnSelectLogfileFolder As System.Windows.Forms.Button
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents cmbData_FILEGROWTH As System.Windows.Forms.ComboBox
    Public WithEvents txtDatafileGrowth As System.Windows.Forms.TextBox
    Public WithEvents cmbData_SIZE As System.Windows.Forms.ComboBox
    Public WithEvents txtDatafileSize As System.Windows.Forms.TextBox
    Public WithEvents txtDataFolder As System.Windows.Forms.TextBox
    Public WithEvents btnSelectDatafileFolder As System.Windows.Forms.Button
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents chkLogin As System.Windows.Forms.CheckBox
    Public WithEvents txtCatalogname As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCreateNewDB))
        Me.ToolTipMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnSelectLogfileFolder = New System.Windows.Forms.Button
        Me.btnSelectDatafileFolder = New System.Windows.Forms.Button
        Me.cmCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.txtLogfileSize = New System.Windows.Forms.TextBox
        Me.cmbLOG_SIZE = New System.Windows.Forms.ComboBox
        Me.txtLogfileGrowth = New System.Windows.Forms.TextBox
        Me.cmbLOG_FILEGROWTH = New System.Windows.Forms.ComboBox
        Me.txtLogFolder = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.cmbData_FILEGROWTH = New System.Windows.Forms.ComboBox
        Me.txtDatafileGrowth = New System.Windows.Forms.TextBox
        Me.cmbData_SIZE = New System.Windows.Forms.ComboBox
        Me.txtDatafileSize = New System.Windows.Forms.TextBox
        Me.txtDataFolder = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.chkLogin = New System.Windows.Forms.CheckBox
        Me.txtCatalogname = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog
        Me.Frame1.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSelectLogfileFolder
        '
        Me.btnSelectLogfileFolder.AllowDrop = True
        Me.btnSelectLogfileFolder.BackColor = System.Drawing.SystemColors.Control
        Me.btnSelectLogfileFolder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSelectLogfileFolder.Image = My.Resources.Resources.folder_open
        Me.btnSelectLogfileFolder.Location = New System.Drawing.Point(407, 19)
        Me.btnSelectLogfileFolder.Name = "btnSelectLogfileFolder"
        Me.btnSelectLogfileFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSelectLogfileFolder.Size = New System.Drawing.Size(25, 25)
        Me.btnSelectLogfileFolder.TabIndex = 8
        Me.btnSelectLogfileFolder.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTipMain.SetToolTip(Me.btnSelectLogfileFolder, "Ordner auswählen")
        Me.btnSelectLogfileFolder.UseVisualStyleBackColor = False
        '
        'btnSelectDatafileFolder
        '
        Me.btnSelectDatafileFolder.AllowDrop = True
        Me.btnSelectDatafileFolder.BackColor = System.Drawing.SystemColors.Control
        Me.btnSelectDatafileFolder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSelectDatafileFolder.Image = My.Resources.Resources.folder_open
        Me.btnSelectDatafileFolder.Location = New System.Drawing.Point(407, 19)
        Me.btnSelectDatafileFolder.Name = "btnSelectDatafileFolder"
        Me.btnSelectDatafileFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSelectDatafileFolder.Size = New System.Drawing.Size(25, 25)
        Me.btnSelectDatafileFolder.TabIndex = 2
        Me.btnSelectDatafileFolder.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolTipMain.SetToolTip(Me.btnSelectDatafileFolder, "Ordner auswählen")
        Me.btnSelectDatafileFolder.UseVisualStyleBackColor = False
        '
        'cmCancel
        '
        Me.cmCancel.AllowDrop = True
        Me.cmCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmCancel.Location = New System.Drawing.Point(405, 384)
        Me.cmCancel.Name = "cmCancel"
        Me.cmCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmCancel.Size = New System.Drawing.Size(97, 25)
        Me.cmCancel.TabIndex = 15
        Me.cmCancel.Text = "Abbrechen"
        Me.cmCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.AllowDrop = True
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Location = New System.Drawing.Point(16, 384)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnOK.Size = New System.Drawing.Size(97, 25)
        Me.btnOK.TabIndex = 14
        Me.btnOK.Text = "OK"
        Me.btnOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.AllowDrop = True
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.Frame3)
        Me.Frame1.Controls.Add(Me.Frame2)
        Me.Frame1.Controls.Add(Me.chkLogin)
        Me.Frame1.Controls.Add(Me.txtCatalogname)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(16, 11)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(486, 361)
        Me.Frame1.TabIndex = 16
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Eigenschaften"
        '
        'Frame3
        '
        Me.Frame3.AllowDrop = True
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.txtLogfileSize)
        Me.Frame3.Controls.Add(Me.cmbLOG_SIZE)
        Me.Frame3.Controls.Add(Me.txtLogfileGrowth)
        Me.Frame3.Controls.Add(Me.cmbLOG_FILEGROWTH)
        Me.Frame3.Controls.Add(Me.txtLogFolder)
        Me.Frame3.Controls.Add(Me.btnSelectLogfileFolder)
        Me.Frame3.Controls.Add(Me.Label7)
        Me.Frame3.Controls.Add(Me.Label6)
        Me.Frame3.Controls.Add(Me.Label3)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(16, 200)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(454, 118)
        Me.Frame3.TabIndex = 22
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Log-Datei"
        '
        'txtLogfileSize
        '
        Me.txtLogfileSize.AcceptsReturn = True
        Me.txtLogfileSize.AllowDrop = True
        Me.txtLogfileSize.BackColor = System.Drawing.SystemColors.Window
        Me.txtLogfileSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLogfileSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLogfileSize.Location = New System.Drawing.Point(127, 54)
        Me.txtLogfileSize.MaxLength = 0
        Me.txtLogfileSize.Name = "txtLogfileSize"
        Me.txtLogfileSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLogfileSize.Size = New System.Drawing.Size(49, 20)
        Me.txtLogfileSize.TabIndex = 9
        Me.txtLogfileSize.Text = "1"
        '
        'cmbLOG_SIZE
        '
        Me.cmbLOG_SIZE.AllowDrop = True
        Me.cmbLOG_SIZE.BackColor = System.Drawing.SystemColors.Window
        Me.cmbLOG_SIZE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLOG_SIZE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbLOG_SIZE.Items.AddRange(New Object() {"KB", "MB", "GB", "TB"})
        Me.cmbLOG_SIZE.Location = New System.Drawing.Point(183, 54)
        Me.cmbLOG_SIZE.Name = "cmbLOG_SIZE"
        Me.cmbLOG_SIZE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbLOG_SIZE.Size = New System.Drawing.Size(49, 21)
        Me.cmbLOG_SIZE.TabIndex = 10
        '
        'txtLogfileGrowth
        '
        Me.txtLogfileGrowth.AcceptsReturn = True
        Me.txtLogfileGrowth.AllowDrop = True
        Me.txtLogfileGrowth.BackColor = System.Drawing.SystemColors.Window
        Me.txtLogfileGrowth.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLogfileGrowth.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLogfileGrowth.Location = New System.Drawing.Point(127, 86)
        Me.txtLogfileGrowth.MaxLength = 0
        Me.txtLogfileGrowth.Name = "txtLogfileGrowth"
        Me.txtLogfileGrowth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLogfileGrowth.Size = New System.Drawing.Size(49, 20)
        Me.txtLogfileGrowth.TabIndex = 11
        Me.txtLogfileGrowth.Text = "10"
        '
        'cmbLOG_FILEGROWTH
        '
        Me.cmbLOG_FILEGROWTH.AllowDrop = True
        Me.cmbLOG_FILEGROWTH.BackColor = System.Drawing.SystemColors.Window
        Me.cmbLOG_FILEGROWTH.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLOG_FILEGROWTH.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbLOG_FILEGROWTH.Items.AddRange(New Object() {"%", "KB", "MB", "GB", "TB"})
        Me.cmbLOG_FILEGROWTH.Location = New System.Drawing.Point(183, 86)
        Me.cmbLOG_FILEGROWTH.Name = "cmbLOG_FILEGROWTH"
        Me.cmbLOG_FILEGROWTH.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbLOG_FILEGROWTH.Size = New System.Drawing.Size(49, 21)
        Me.cmbLOG_FILEGROWTH.TabIndex = 12
        '
        'txtLogFolder
        '
        Me.txtLogFolder.AcceptsReturn = True
        Me.txtLogFolder.AllowDrop = True
        Me.txtLogFolder.BackColor = System.Drawing.SystemColors.Window
        Me.txtLogFolder.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLogFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLogFolder.Location = New System.Drawing.Point(127, 22)
        Me.txtLogFolder.MaxLength = 0
        Me.txtLogFolder.Name = "txtLogFolder"
        Me.txtLogFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLogFolder.Size = New System.Drawing.Size(273, 20)
        Me.txtLogFolder.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.AllowDrop = True
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(8, 57)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(113, 17)
        Me.Label7.TabIndex = 25
        Me.Label7.Text = "Anfangs-Dateigröße:"
        '
        'Label6
        '
        Me.Label6.AllowDrop = True
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(8, 89)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(97, 17)
        Me.Label6.TabIndex = 24
        Me.Label6.Text = "Vergrößerung:"
        '
        'Label3
        '
        Me.Label3.AllowDrop = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(8, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(113, 17)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "Ordner für das Log:"
        '
        'Frame2
        '
        Me.Frame2.AllowDrop = True
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.cmbData_FILEGROWTH)
        Me.Frame2.Controls.Add(Me.txtDatafileGrowth)
        Me.Frame2.Controls.Add(Me.cmbData_SIZE)
        Me.Frame2.Controls.Add(Me.txtDatafileSize)
        Me.Frame2.Controls.Add(Me.txtDataFolder)
        Me.Frame2.Controls.Add(Me.btnSelectDatafileFolder)
        Me.Frame2.Controls.Add(Me.Label5)
        Me.Frame2.Controls.Add(Me.Label4)
        Me.Frame2.Controls.Add(Me.Label2)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(16, 72)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(454, 121)
        Me.Frame2.TabIndex = 18
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Daten-Datei"
        '
        'cmbData_FILEGROWTH
        '
        Me.cmbData_FILEGROWTH.AllowDrop = True
        Me.cmbData_FILEGROWTH.BackColor = System.Drawing.SystemColors.Window
        Me.cmbData_FILEGROWTH.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbData_FILEGROWTH.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbData_FILEGROWTH.Items.AddRange(New Object() {"%", "KB", "MB", "GB", "TB"})
        Me.cmbData_FILEGROWTH.Location = New System.Drawing.Point(183, 88)
        Me.cmbData_FILEGROWTH.Name = "cmbData_FILEGROWTH"
        Me.cmbData_FILEGROWTH.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbData_FILEGROWTH.Size = New System.Drawing.Size(49, 21)
        Me.cmbData_FILEGROWTH.TabIndex = 6
        '
        'txtDatafileGrowth
        '
        Me.txtDatafileGrowth.AcceptsReturn = True
        Me.txtDatafileGrowth.AllowDrop = True
        Me.txtDatafileGrowth.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatafileGrowth.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatafileGrowth.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatafileGrowth.Location = New System.Drawing.Point(127, 88)
        Me.txtDatafileGrowth.MaxLength = 0
        Me.txtDatafileGrowth.Name = "txtDatafileGrowth"
        Me.txtDatafileGrowth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatafileGrowth.Size = New System.Drawing.Size(49, 20)
        Me.txtDatafileGrowth.TabIndex = 5
        Me.txtDatafileGrowth.Text = "1"
        '
        'cmbData_SIZE
        '
        Me.cmbData_SIZE.AllowDrop = True
        Me.cmbData_SIZE.BackColor = System.Drawing.SystemColors.Window
        Me.cmbData_SIZE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbData_SIZE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbData_SIZE.Items.AddRange(New Object() {"KB", "MB", "GB", "TB"})
        Me.cmbData_SIZE.Location = New System.Drawing.Point(183, 56)
        Me.cmbData_SIZE.Name = "cmbData_SIZE"
        Me.cmbData_SIZE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbData_SIZE.Size = New System.Drawing.Size(49, 21)
        Me.cmbData_SIZE.TabIndex = 4
        '
        'txtDatafileSize
        '
        Me.txtDatafileSize.AcceptsReturn = True
        Me.txtDatafileSize.AllowDrop = True
        Me.txtDatafileSize.BackColor = System.Drawing.SystemColors.Window
        Me.txtDatafileSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDatafileSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDatafileSize.Location = New System.Drawing.Point(127, 56)
        Me.txtDatafileSize.MaxLength = 0
        Me.txtDatafileSize.Name = "txtDatafileSize"
        Me.txtDatafileSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDatafileSize.Size = New System.Drawing.Size(49, 20)
        Me.txtDatafileSize.TabIndex = 3
        Me.txtDatafileSize.Text = "5"
        '
        'txtDataFolder
        '
        Me.txtDataFolder.AcceptsReturn = True
        Me.txtDataFolder.AllowDrop = True
        Me.txtDataFolder.BackColor = System.Drawing.SystemColors.Window
        Me.txtDataFolder.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDataFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDataFolder.Location = New System.Drawing.Point(127, 24)
        Me.txtDataFolder.MaxLength = 0
        Me.txtDataFolder.Name = "txtDataFolder"
        Me.txtDataFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDataFolder.Size = New System.Drawing.Size(273, 20)
        Me.txtDataFolder.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AllowDrop = True
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(8, 91)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(97, 17)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Vergrößerung:"
        '
        'Label4
        '
        Me.Label4.AllowDrop = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(8, 59)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(113, 17)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "Anfangs-Dateigröße:"
        '
        'Label2
        '
        Me.Label2.AllowDrop = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(113, 17)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "Ordner für Daten:"
        '
        'chkLogin
        '
        Me.chkLogin.AllowDrop = True
        Me.chkLogin.BackColor = System.Drawing.SystemColors.Control
        Me.chkLogin.Checked = True
        Me.chkLogin.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLogin.Enabled = False
        Me.chkLogin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLogin.Location = New System.Drawing.Point(16, 331)
        Me.chkLogin.Name = "chkLogin"
        Me.chkLogin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkLogin.Size = New System.Drawing.Size(297, 17)
        Me.chkLogin.TabIndex = 13
        Me.chkLogin.Text = "An der neuen Datenbank anmelden."
        Me.chkLogin.UseVisualStyleBackColor = False
        '
        'txtCatalogname
        '
        Me.txtCatalogname.AcceptsReturn = True
        Me.txtCatalogname.AllowDrop = True
        Me.txtCatalogname.BackColor = System.Drawing.SystemColors.Window
        Me.txtCatalogname.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCatalogname.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCatalogname.Location = New System.Drawing.Point(143, 29)
        Me.txtCatalogname.MaxLength = 0
        Me.txtCatalogname.Name = "txtCatalogname"
        Me.txtCatalogname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCatalogname.Size = New System.Drawing.Size(273, 20)
        Me.txtCatalogname.TabIndex = 0
        Me.txtCatalogname.Text = "dorvitecAuditDB"
        '
        'Label1
        '
        Me.Label1.AllowDrop = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(24, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(113, 20)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Datenbankname:"
        '
        'frmCreateNewDB
        '
        Me.AcceptButton = Me.btnOK
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.cmCancel
        Me.ClientSize = New System.Drawing.Size(516, 420)
        Me.Controls.Add(Me.cmCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Frame1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 29)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCreateNewDB"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Neue Datenbank erstellen"
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
#End Region 
End Class
