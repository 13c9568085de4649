Imports Nini.Config
Imports System.IO
''' <summary>
''' Login dialog: server, database and credentials for gSqlserver.Login. After a successful login the
''' values go to the INI file through Globals.SaveINI; the password is never stored.
''' </summary>
Friend Class frmLogin
    Inherits System.Windows.Forms.Form

    Private Sub frmLogin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not gSqlserver.IniLoaded Then
            ' The first time the values come from the Login section of the INI file, as SaveINI writes them.
            If File.Exists(gIniFile) Then
                Dim loLogin As IConfig = New IniConfigSource(gIniFile).Configs("Login")
                If loLogin IsNot Nothing Then
                    txtDataSource.Text = loLogin.Get("Datasource", "")
                    txtInitialCatalog.Text = loLogin.Get("InitialCatalog", "")
                    txtUserID.Text = loLogin.Get("UserID", "")
                    chkIntegratedSecurity.Checked = (loLogin.Get("IntegratedSecurity", "0") = "1")
                End If
            End If
            gSqlserver.IniLoaded = True
        Else
            txtDataSource.Text = gSqlserver.DataSource
            txtInitialCatalog.Text = gSqlserver.Catalog
            txtUserID.Text = gSqlserver.UserID
            chkIntegratedSecurity.Checked = gSqlserver.IntegratedSecurity
        End If
        txtPassword.Text = ""
    End Sub

    Private Sub chkIntegratedSecurity_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIntegratedSecurity.CheckedChanged
        ' User and password are not used with integrated security.
        txtUserID.Enabled = Not chkIntegratedSecurity.Checked
        txtPassword.Enabled = Not chkIntegratedSecurity.Checked
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' On failure Login has shown the error already and the dialog stays open with the fields as typed.
        Cursor.Current = Cursors.WaitCursor
        gSqlserver.Login(txtDataSource.Text, txtInitialCatalog.Text, chkIntegratedSecurity.Checked, txtUserID.Text, txtPassword.Text)
        If gSqlserver.LoggedIn Then
            Globals.SaveINI()
            Me.Close()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
