<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmLogin
#Region "Windows Form Designer generated code "
    Public WithEvents lblDataSource As System.Windows.Forms.Label
    Public WithEvents txtDataSource As System.Windows.Forms.TextBox
    Public WithEvents lblInitialCatalog As System.Windows.Forms.Label
    Public WithEvents txtInitialCatalog As System.Windows.Forms.TextBox
    Public WithEvents chkIntegratedSecurity As System.Windows.Forms.CheckBox
    Public WithEvents lblUserID As System.Windows.Forms.Label
    Public WithEvents txtUserID As System.Windows.Forms.TextBox
    Public WithEvents lblPassword As System.Windows.Forms.Label
    Public WithEvents txtPassword As System.Windows.Forms.TextBox
    Public WithEvents btnOK As System.Windows.Forms.Button
    Public WithEvents btnCancel As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblDataSource = New System.Windows.Forms.Label()
        Me.txtDataSource = New System.Windows.Forms.TextBox()
        Me.lblInitialCatalog = New System.Windows.Forms.Label()
        Me.txtInitialCatalog = New System.Windows.Forms.TextBox()
        Me.chkIntegratedSecurity = New System.Windows.Forms.CheckBox()
        Me.lblUserID = New System.Windows.Forms.Label()
        Me.txtUserID = New System.Windows.Forms.TextBox()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblDataSource
        '
        Me.lblDataSource.Location = New System.Drawing.Point(12, 15)
        Me.lblDataSource.Size = New System.Drawing.Size(100, 17)
        Me.lblDataSource.Text = "Server:"
        '
        'txtDataSource
        '
        Me.txtDataSource.Location = New System.Drawing.Point(118, 12)
        Me.txtDataSource.Name = "txtDataSource"
        Me.txtDataSource.Size = New System.Drawing.Size(220, 20)
        Me.txtDataSource.TabIndex = 0
        '
        'lblInitialCatalog
        '
        Me.lblInitialCatalog.Location = New System.Drawing.Point(12, 41)
        Me.lblInitialCatalog.Size = New System.Drawing.Size(100, 17)
        Me.lblInitialCatalog.Text = "Datenbank:"
        '
        'txtInitialCatalog
        '
        Me.txtInitialCatalog.Location = New System.Drawing.Point(118, 38)
        Me.txtInitialCatalog.Name = "txtInitialCatalog"
        Me.txtInitialCatalog.Size = New System.Drawing.Size(220, 20)
        Me.txtInitialCatalog.TabIndex = 1
        '
        'chkIntegratedSecurity
        '
        Me.chkIntegratedSecurity.Location = New System.Drawing.Point(118, 64)
        Me.chkIntegratedSecurity.Name = "chkIntegratedSecurity"
        Me.chkIntegratedSecurity.Size = New System.Drawing.Size(220, 17)
        Me.chkIntegratedSecurity.TabIndex = 2
        Me.chkIntegratedSecurity.Text = "Windows-Authentifizierung"
        '
        'lblUserID
        '
        Me.lblUserID.Location = New System.Drawing.Point(12, 93)
        Me.lblUserID.Size = New System.Drawing.Size(100, 17)
        Me.lblUserID.Text = "Benutzer:"
        '
        'txtUserID
        '
        Me.txtUserID.Location = New System.Drawing.Point(118, 90)
        Me.txtUserID.Name = "txtUserID"
        Me.txtUserID.Size = New System.Drawing.Size(220, 20)
        Me.txtUserID.TabIndex = 3
        '
        'lblPassword
        '
        Me.lblPassword.Location = New System.Drawing.Point(12, 119)
        Me.lblPassword.Size = New System.Drawing.Size(100, 17)
        Me.lblPassword.Text = "Kennwort:"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(118, 116)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = "*"c
        Me.txtPassword.Size = New System.Drawing.Size(220, 20)
        Me.txtPassword.TabIndex = 4
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(12, 152)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(97, 25)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(241, 152)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(97, 25)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Abbrechen"
        '
        'frmLogin
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(350, 189)
        Me.Controls.Add(Me.lblDataSource)
        Me.Controls.Add(Me.txtDataSource)
        Me.Controls.Add(Me.lblInitialCatalog)
        Me.Controls.Add(Me.txtInitialCatalog)
        Me.Controls.Add(Me.chkIntegratedSecurity)
        Me.Controls.Add(Me.lblUserID)
        Me.Controls.Add(Me.txtUserID)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLogin"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Anmeldung an SQL Server"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
#End Region
End Class
