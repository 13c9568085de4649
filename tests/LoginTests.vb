''' <summary>
''' Tests the login dialog opened from the main window. A good sa login updates the status texts and
''' writes the INI without the password. A wrong password keeps the dialog open. The dialog's fields
''' come from the current login, or from the INI once IniLoaded is reset.
''' </summary>
Public Class LoginTests
    Inherits UiTest

    ''' <summary>
    ''' Fills the form for sa on master and presses OK; Answer passes the form in as a plain Form.
    ''' </summary>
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
        ' With no INI file and IniLoaded reset, the dialog starts as on a first run.
        File.Delete(gIniFile)
        gSqlserver.IniLoaded = False
        Dim loMain As frmMain = Global.auditDB_MsSql.My.Forms.frmMain
        loMain.Show()
        ' An empty result means no message box appeared and no dialog was left unanswered.
        Assert.Empty(Answer(Sub() loMain.btnLogin.PerformClick(), Sub(f) Fill(f, SaPassword)))

        Assert.True(gSqlserver.LoggedIn)
        Assert.True(loMain.cmdCreateNewDatabase.Enabled)
        ' Statustext is the server, a bar and a three-part version, while VersionSqlServer holds
        ' the user and the catalog.
        Assert.Matches("^" & Text.RegularExpressions.Regex.Escape(Server) & " \| Version: \d+\.\d+\.\d+", gSqlserver.Statustext)
        Assert.Equal("sa | Datenbank: master", gSqlserver.VersionSqlServer)
        ' The main window's status lines follow as soon as the dialog has closed.
        Assert.Equal(gSqlserver.Statustext, loMain.txtInfo.Text)
        Assert.Equal(gSqlserver.VersionSqlServer, loMain.txtSQLServerVersion.Text)
        Dim lsIni As String = File.ReadAllText(gIniFile)
        Assert.Contains("Datasource = " & Server, lsIni)
        Assert.Contains("IntegratedSecurity = 0", lsIni)
        Assert.DoesNotContain(SaPassword, lsIni)

        ' A failed login changes the current user but not the INI: the dialog shows the current
        ' values, and as on a new start (IniLoaded False) those of the INI; Abbrechen changes nothing.
        Answer(Sub() gSqlserver.Login(Server, "master", False, "jemand", "x"))
        Assert.Equal({Server, "master", "jemand", "False", ""}, DialogFields(loMain))
        gSqlserver.IniLoaded = False
        Assert.Equal({Server, "master", "sa", "False", ""}, DialogFields(loMain))
        ' Opening the dialog read the INI again and set IniLoaded.
        Assert.True(gSqlserver.IniLoaded)
        ' Cancelling keeps the failed user as the current user, because the INI values only filled
        ' the dialog.
        Assert.Equal("jemand", gSqlserver.UserID)
    End Sub

    ''' <summary>
    ''' Opens the login dialog, reads its five fields with the check box as "True" or "False", and
    ''' cancels.
    ''' </summary>
    Private Shared Function DialogFields(ByVal poMain As frmMain) As String()
        Dim laFields As String() = Nothing
        Answer(Sub() poMain.btnLogin.PerformClick(),
               Sub(f)
                   With CType(f, frmLogin)
                       laFields = { .txtDataSource.Text, .txtInitialCatalog.Text, .txtUserID.Text, CStr(.chkIntegratedSecurity.Checked), .txtPassword.Text}
                       .btnCancel.PerformClick()
                   End With
               End Sub)
        Return laFields
    End Function

    <Fact>
    Public Sub WrongPasswordShowsTheErrorAndKeepsTheDialogOpen()
        Dim loMain As frmMain = Global.auditDB_MsSql.My.Forms.frmMain
        loMain.Show()
        Dim lsStillOpen As String = Nothing
        Dim laShown = Answer(Sub() loMain.btnLogin.PerformClick(),
                             Sub(f) Fill(f, "wrong"),
                             Sub(f)
                                 ' This runs only while the dialog is still on top after the
                                 ' failed OK; otherwise lsStillOpen stays Nothing.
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
