''' <summary>
''' Runs the creation scripts on the logged-in database, or updates its logic to the program's version.
''' </summary>
Friend Class frmRunScriptTemplate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the program's major.minor version and the state of the logged-in catalog, then on Run
    ''' either builds an empty database with every script or compares versions through
    ''' checkVersionDB and reruns only the logic for an older one. Run asks TablesExist again, so it
    ''' acts on what the database holds at the click, not at load. An exception keeps the dialog
    ''' open after its message; a run without one shows its result and closes.
    ''' </summary>
    Private Sub frmRunScriptTemplate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtProgramVersion.Text = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor
        Try
            If gSqlserver.TablesExist(gSqlserver.Catalog) Then
                txtDatabaseState.Text = gSqlserver.Catalog & ": Version " & gSqlserver.VersionDB(gSqlserver.Catalog)
            Else
                txtDatabaseState.Text = gSqlserver.Catalog & ": leer"
            End If
        Catch ex As Exception
            ' Any failure while reading the state, from TablesExist or VersionDB, becomes the
            ' state text; the form still opens.
            txtDatabaseState.Text = ex.Message
        End Try
    End Sub

    Private Sub cmdRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRun.Click
        Dim lsResult As String
        Try
            Cursor.Current = Cursors.WaitCursor
            If Not gSqlserver.TablesExist(gSqlserver.Catalog) Then
                ' An empty database gets all scripts.
                gSqlserver.doOverhead()
                gSqlserver.createSchema()
                gSqlserver.createLogic()
                ' setVersion comes after all scripts, so a script that throws leaves the stored
                ' version unchanged and the dialog open.
                gSqlserver.setVersion()
                lsResult = "Die Datenbank wurde erstellt."
            Else
                Select Case gSqlserver.checkVersionDB
                    Case SQLServer.checkVersionDBResult.VersionDBIsLess
                        ' The update runs the logic again; the tables stay as they are.
                        gSqlserver.createLogic()
                        gSqlserver.setVersion()
                        lsResult = "Die Datenbank wurde aktualisiert."
                    Case SQLServer.checkVersionDBResult.VersionDBIsEqual
                        lsResult = "Die Datenbank ist aktuell."
                    ' A newer database, and one without a version, are left untouched; only the
                    ' message tells them apart.
                    Case SQLServer.checkVersionDBResult.VersionDBIsGreater
                        lsResult = "Die Datenbank ist neuer als das Programm."
                    Case Else
                        lsResult = "Keine Datenbankversion gefunden."
                End Select
            End If
        Catch ex As Exception
            ' The dialog stays open after an error.
            MessageBox.Show(ex.Message, frmMain.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        MessageBox.Show(lsResult, frmMain.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
End Class
