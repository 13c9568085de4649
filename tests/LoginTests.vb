Public Class LoginTests
    Inherits UiTest

    Private Shared Sub Fill(ByVal poForm As Form, ByVal psPassword As String)
        With CType(poForm, frmLogin)
            .txtDataSource.Text = Server
            .txtInitialCatalog.Text = "master"
            .txtUserID.Text = "sa"
            .txtPassword.Text = psPassword
            .btnOK.PerformClick()
        End With
    End Sub

    <Fact>
    Public Sub LoginDialogLogsInSavesTheIniAndReadsItOnTheNextStart()
        File.Delete(gIniFile)
        gSqlserver.IniLoaded = False
        Dim loMain As frmMain = Global.auditDB_MsSql.My.Forms.frmMain
        loMain.Show()
        Assert.Empty(Answer(Sub() loMain.btnLogin.PerformClick(), Sub(f) Fill(f, SaPassword)))

        Assert.True(gSqlserver.LoggedIn)
        Assert.True(loMain.cmdCreateNewDatabase.Enabled)
        Assert.Matches("^" & Text.RegularExpressions.Regex.Escape(Server) & " \| Version: \d+\.\d+\.\d+", gSqlserver.Statustext)
        Assert.Equal("sa | Datenbank: master", gSqlserver.VersionSqlServer)
        Dim lsIni As String = File.ReadAllText(gIniFile)
        Assert.Contains("Datasource = " & Server, lsIni)
        Assert.Contains("IntegratedSecurity = 0", lsIni)
        Assert.DoesNotContain(SaPassword, lsIni)

        ' As on a new start: the dialog shows the saved values, and Abbrechen changes nothing.
        gSqlserver.IniLoaded = False
        Global.auditDB_MsSql.My.Forms.frmLogin = Nothing
        Dim laFields As String() = Nothing
        Answer(Sub() loMain.btnLogin.PerformClick(),
               Sub(f)
                   With CType(f, frmLogin)
                       laFields = { .txtDataSource.Text, .txtInitialCatalog.Text, .txtUserID.Text, CStr(.chkIntegratedSecurity.Checked)}
                       .btnCancel.PerformClick()
                   End With
               End Sub)
        Assert.Equal({Server, "master", "sa", "False"}, laFields)
        Assert.True(gSqlserver.IniLoaded)
    End Sub

    <Fact>
    Public Sub WrongPasswordShowsTheErrorAndKeepsTheDialogOpen()
        Dim loMain As frmMain = Global.auditDB_MsSql.My.Forms.frmMain
        loMain.Show()
        Dim lsStillOpen As String = Nothing
        Dim laShown = Answer(Sub() loMain.btnLogin.PerformClick(),
                             Sub(f) Fill(f, "wrong"),
                             Sub(f)
                                 lsStillOpen = CType(f, frmLogin).txtDataSource.Text
                                 CType(f, frmLogin).btnCancel.PerformClick()
                             End Sub)
        Assert.StartsWith("Login failed for user 'sa'.", Assert.Single(laShown))
        Assert.Equal(Server, lsStillOpen)
        Assert.False(gSqlserver.LoggedIn)
        Assert.False(loMain.cmdCreateNewDatabase.Enabled)
        Assert.Equal("-", gSqlserver.Statustext)
    End Sub
End Class
