''' <summary>
''' Tests the server login and the database-version handling of the script templates.
''' RunScriptTemplates opens the template dialog, presses Run and returns the message boxes shown.
''' The update test creates an empty database, then fakes an older and a newer version by dropping
''' the view and setting dbinfo.version, checking checkVersionDB and whether a run restores the
''' view.
''' </summary>
Public Class ScriptTemplateTests
    Inherits UiTest

    Private Shared Function RunScriptTemplates() As List(Of String)
        Dim loDialog As frmRunScriptTemplate = Global.auditDB_MsSql.My.Forms.frmRunScriptTemplate
        Return Answer(Sub() loDialog.ShowDialog(), Sub(f) loDialog.cmdRun.PerformClick())
    End Function

    <Fact>
    Public Sub ServerLoginIsMadeOnceAndLogsIn()
        LoginSa()
        ' The second call also returns True, so an existing login is not reported as a failure.
        Assert.True(gSqlserver.createServerLogin())
        Assert.True(gSqlserver.createServerLogin())
        ' The script puts in the password that createServerLogin gives it.
        Assert.Empty(Answer(Sub() gSqlserver.Login(Server, "master", False, "dorvitec_audituser", "<PASSWORD>")))
        Assert.True(gSqlserver.LoggedIn)
    End Sub

    <Fact>
    Public Sub CreationScriptsOnAnEmptyDatabaseThenUpdate()
        LoginSa()
        ' createNewDB makes the new database the current catalog, which the later calls use.
        Assert.True(gSqlserver.createNewDB("dorvitecAuditDB"))
        Assert.Equal("dorvitecAuditDB", gSqlserver.Catalog)

        Assert.Equal({"Die Datenbank wurde erstellt."}, RunScriptTemplates())
        Assert.True(gSqlserver.TablesExist(gSqlserver.Catalog))
        Assert.Equal(SQLServer.checkVersionDBResult.VersionDBIsEqual, gSqlserver.checkVersionDB())

        ' An older version gets the logic again and the program's version.
        gSqlserver.AdoExecuteLong("DROP VIEW vAuditTrail" & vbCrLf & "GO" & vbCrLf & "Update dbinfo set version = 0.5")
        Assert.Equal(SQLServer.checkVersionDBResult.VersionDBIsLess, gSqlserver.checkVersionDB())
        Assert.Equal({"Die Datenbank wurde aktualisiert."}, RunScriptTemplates())
        Assert.Equal(SQLServer.checkVersionDBResult.VersionDBIsEqual, gSqlserver.checkVersionDB())
        Assert.True(gSqlserver.SqlSelectCommand("select count(*) from vAuditTrail", gSqlserver.openDatabaseConnection()).Read())

        ' A newer database is left as it is.
        gSqlserver.AdoExecuteLong("DROP VIEW vAuditTrail" & vbCrLf & "GO" & vbCrLf & "Update dbinfo set version = 99")
        Assert.Equal({"Die Datenbank ist neuer als das Programm."}, RunScriptTemplates())
        ' At version 99 the run changes nothing, so the dropped view stays missing and the select
        ' throws.
        Assert.Throws(Of SqlClient.SqlException)(Function() gSqlserver.SqlSelectCommand("select count(*) from vAuditTrail", gSqlserver.openDatabaseConnection()))
    End Sub
End Class
