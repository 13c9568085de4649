''' <summary>
''' Drives the new-database dialog and the script editor through UiTest.Answer, which shows a form
''' modally while posting each scripted action to the dialog on top and collecting the texts of the
''' message boxes it closes. OkThenCancel covers the common pattern: press OK, then press Abbrechen
''' only if the dialog is still waiting. Each test logs in as sa first, so databases and tables are
''' created on that server. A test reuses one form instance and shows it again for each step.
''' </summary>
Public Class DatabaseTests
    Inherits UiTest

    ''' <summary>Enters the name and what poEdit changes, presses OK, then Abbrechen; pbStillOpen tells whether OK left the dialog open.</summary>
    Private Shared Function OkThenCancel(ByVal psName As String, ByVal poEdit As Action(Of frmCreateNewDB), ByRef pbStillOpen As Boolean) As List(Of String)
        Dim loDialog As frmCreateNewDB = Global.auditDB_MsSql.My.Forms.frmCreateNewDB
        Dim lbStillOpen As Boolean
        ' The second answer runs only if a modal form is still waiting after OK; when OK closes
        ' the dialog, ShowDialog returns, the timer is disposed and lbStillOpen stays False.
        Dim laShown = Answer(Sub() loDialog.ShowDialog(),
                             Sub(f)
                                 loDialog.txtCatalogname.Text = psName
                                 poEdit(loDialog)
                                 loDialog.btnOK.PerformClick()
                             End Sub,
                             Sub(f)
                                 ' A message box raised by OK is closed by Answer before this
                                 ' runs, so the form here is whatever modal window is left on top;
                                 ' comparing it with loDialog confirms it is the dialog.
                                 lbStillOpen = f Is loDialog
                                 loDialog.cmCancel.PerformClick()
                             End Sub)
        ' VB lambdas cannot use a ByRef parameter, so the flag is carried through a local.
        pbStillOpen = lbStillOpen
        Return laShown
    End Function

    <Fact>
    Public Sub CreateDatabaseInChosenFoldersThenTheSameNameFails()
        LoginSa()
        Dim lsDataFolder As String = NewFolder()
        Dim lsLogFolder As String = NewFolder()
        Dim loDialog As frmCreateNewDB = Global.auditDB_MsSql.My.Forms.frmCreateNewDB
        Dim laShown = Answer(Sub() loDialog.ShowDialog(),
                             Sub(f)
                                 ' Before any edit, the log folder box holds the folder the server
                                 ' reports for master's data file.
                                 Assert.Equal(gSqlserver.DataFolder("master"), loDialog.txtLogFolder.Text)
                                 loDialog.txtCatalogname.Text = "Kasse"
                                 loDialog.txtDataFolder.Text = lsDataFolder
                                 loDialog.txtLogFolder.Text = lsLogFolder
                                 loDialog.btnOK.PerformClick()
                             End Sub)
        ' A successful OK shows exactly one message box, and the absence of an unanswered entry
        ' means OK closed the dialog.
        Assert.Equal({"Datenbank 'Kasse' wurde erfolgreich erstellt."}, laShown)
        Assert.True(File.Exists(Path.Combine(lsDataFolder, "Kasse_Data.mdf")))
        Assert.True(File.Exists(Path.Combine(lsLogFolder, "Kasse_Log.ldf")))
        ' DataFolder follows the data file, so for Kasse it is the chosen data folder, not the log
        ' folder.
        Assert.Equal(lsDataFolder, gSqlserver.DataFolder("Kasse"))
        Assert.True(gSqlserver.LoggedIn)
        Assert.Equal("Kasse", gSqlserver.Catalog)
        ' The new database becomes the current catalog and is written to the INI file.
        Assert.Contains("InitialCatalog = Kasse", File.ReadAllText(gIniFile))

        ' The same name again: the error is shown and the dialog stays open for a correction.
        Dim lbStillOpen As Boolean
        ' Sub(d) Return edits nothing, so only the name of the database just made is entered.
        laShown = OkThenCancel("Kasse", Sub(d) Return, lbStillOpen)
        ' The server's own message is shown, so only its start is checked.
        Assert.StartsWith("Database 'Kasse' already exists.", Assert.Single(laShown))
        Assert.True(lbStillOpen)

        ' "(Standard)" puts both files in the folder of master.
        laShown = Answer(Sub() loDialog.ShowDialog(),
                         Sub(f)
                             loDialog.txtCatalogname.Text = "Standard"
                             loDialog.txtDataFolder.Text = "(Standard)"
                             loDialog.txtLogFolder.Text = "(Standard)"
                             loDialog.btnOK.PerformClick()
                         End Sub)
        Assert.Equal({"Datenbank 'Standard' wurde erfolgreich erstellt."}, laShown)
        Assert.Equal(gSqlserver.DataFolder("master"), gSqlserver.DataFolder("Standard"))
    End Sub

    <Fact>
    Public Sub NonNumericSizeKeepsTheDialogOpenAndCreatesNothing()
        LoginSa()
        Dim lbStillOpen As Boolean
        ' A size that is not a number shows no message box, so the list stays empty and the second
        ' answer still finds the dialog.
        Dim laShown = OkThenCancel("Ohne", Sub(d) d.txtDatafileSize.Text = "viel", lbStillOpen)
        Assert.Empty(laShown)
        Assert.True(lbStillOpen)
        ' Queried on master, because a database that failed to be created cannot be opened.
        Dim loReader = gSqlserver.SqlSelectCommand("select count(*) from sysdatabases where name = 'Ohne'", gSqlserver.openDatabaseConnection("master"))
        Assert.True(loReader.Read())
        Assert.Equal(0, CInt(loReader(0)))
    End Sub

    <Fact>
    Public Sub ScriptWindowKeepsItsButtonsOnTheFormWhenResized()
        Dim loEditor As frmScriptEditor = Global.auditDB_MsSql.My.Forms.frmScriptEditor
        Dim laBefore As Integer() = Nothing
        Answer(Sub() loEditor.ShowDialog(),
               Sub(f)
                   ' These are the right margin of Abbrechen and the bottom margin of Run in the
                   ' client area, measured before the window grows by 120 by 80 pixels.
                   laBefore = {loEditor.ClientSize.Width - loEditor.cmdCancel.Right, loEditor.ClientSize.Height - loEditor.cmdRun.Bottom}
                   loEditor.Size = New Drawing.Size(loEditor.Width + 120, loEditor.Height + 80)
                   Assert.Equal(laBefore, {loEditor.ClientSize.Width - loEditor.cmdCancel.Right, loEditor.ClientSize.Height - loEditor.cmdRun.Bottom})
                   Assert.Equal(loEditor.cmdRun.Top, loEditor.cmdCancel.Top)
                   loEditor.cmdCancel.PerformClick()
               End Sub)
        ' laBefore stays Nothing if the answer never ran, so this shows that the asserts inside it
        ' were reached.
        Assert.NotNull(laBefore)
    End Sub

    <Fact>
    Public Sub ScriptWindowRunsTypedBatchesInTurn()
        LoginSa()
        Dim loEditor As frmScriptEditor = Global.auditDB_MsSql.My.Forms.frmScriptEditor
        ' Typed lines end in LF alone, as in a Mono TextBox.
        Dim laShown = Answer(Sub() loEditor.ShowDialog(),
                             Sub(f)
                                 ' There are two batches split by GO lines, the last one
                                 ' lowercase, and the second batch holds two statements joined by
                                 ' a semicolon.
                                 loEditor.txtScript.Text = "create table Obst (Name nvarchar(20), Menge int)" & vbLf & "GO" & vbLf &
                                     "insert into Obst values (N'Äpfel', 3); insert into Obst values (N'Birnen', 4)" & vbLf & "go"
                                 loEditor.cmdRun.PerformClick()
                                 loEditor.cmdCancel.PerformClick()
                             End Sub)
        Assert.Equal({"Script erfolgreich ausgeführt."}, laShown)
        Dim loReader = gSqlserver.SqlSelectCommand("select Name, Menge from Obst order by Menge", gSqlserver.openDatabaseConnection())
        Assert.True(loReader.Read())
        ' Ordering by Menge makes the first row the one with 3, and the N'' literal must keep its
        ' umlaut.
        Assert.Equal({"Äpfel", "3"}, {loReader(0), CStr(loReader(1))})

        ' A batch with an error shows its message; the batches after it don't run.
        laShown = Answer(Sub() loEditor.ShowDialog(),
                         Sub(f)
                             ' The first batch names a table that does not exist, and the batch
                             ' after it would create Spaeter.
                             loEditor.txtScript.Text = "select * from Gemuese" & vbLf & "GO" & vbLf & "create table Spaeter (x int)"
                             loEditor.cmdRun.PerformClick()
                             loEditor.cmdCancel.PerformClick()
                         End Sub)
        Assert.Contains("no such table: Gemuese", Assert.Single(laShown))
        ' Because of AndAlso, the query runs only when master has tables, and in either case
        ' Spaeter must not be found.
        Assert.False(gSqlserver.TablesExist("master") AndAlso gSqlserver.SqlSelectCommand("select name from sys.tables where name = 'Spaeter'", gSqlserver.openDatabaseConnection()).Read())
    End Sub
End Class
