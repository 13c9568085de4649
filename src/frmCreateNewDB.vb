' A dialog collects a catalog name, data and log folders, and size and growth amounts, then passes
' them to gSqlserver.createNewDB. The OK button has two Click handlers. btnOK_Click validates the
' input and calls createNewDB. btnOK_Closes then sets DialogResult, which starts the close. They
' share the flag mbCancelClose: FormClosing cancels one close while the flag is set and clears it,
' so bad input or a failed create leaves the dialog open.
Option Strict Off
Option Explicit On
Friend Class frmCreateNewDB
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set by btnOK_Click to stop the next close; FormClosing resets it, so it blocks exactly one
    ''' close attempt.
    ''' </summary>
    Dim mbCancelClose As Boolean = False

	Private Sub cmCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmCancel.Click
		Me.Close()
	End Sub

	Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
		Dim sData, sLog As String

        Dim szDatafileSize As String
        Dim szDatafileGrowth As String
        Dim szLogfileSize As String
        Dim szLogfileGrowth As String

        sData = ""
        sLog = ""
        ' btnOK_Closes, run after this handler, sets DialogResult OK, so the form closes then
        ' unless mbCancelClose is set. Every early exit must set it.
        If Not IsNumeric(txtDatafileSize.Text) Then
            Me.mbCancelClose = True
            Exit Sub
        End If
        If Not IsNumeric(txtDatafileGrowth.Text) Then
            Me.mbCancelClose = True
            Exit Sub
        End If
        If Not IsNumeric(txtLogfileSize.Text) Then
            Me.mbCancelClose = True
            Exit Sub
        End If
        If Not IsNumeric(txtLogfileGrowth.Text) Then
            Me.mbCancelClose = True
            Exit Sub
        End If

        ' Number and unit are joined without a space: with 100 typed and MB shown in the combo,
        ' the value becomes "100MB".
        szDatafileSize = txtDatafileSize.Text & cmbData_SIZE.Text
        szDatafileGrowth = txtDatafileGrowth.Text & cmbData_FILEGROWTH.Text
        szLogfileSize = txtLogfileSize.Text & cmbLOG_SIZE.Text
        szLogfileGrowth = txtLogfileGrowth.Text & cmbLOG_FILEGROWTH.Text

        ' The placeholder "(Standard)" is not a path, so an empty string goes to createNewDB
        ' instead of that text.
        If txtDataFolder.Text = "(Standard)" Then
            sData = ""
        Else : sData = txtDataFolder.Text
        End If
        If txtLogFolder.Text = "(Standard)" Then
            sLog = ""
        Else : sLog = txtLogFolder.Text
        End If

        If gSqlserver.createNewDB(txtCatalogname.Text, _
                                  sData, _
                                  szDatafileSize, _
                                  szDatafileGrowth, _
                                  sLog, _
                                  szLogfileSize, _
                                  szLogfileGrowth, True) Then
            ' On success the flag stays false, so neither this Close nor the DialogResult set
            ' afterwards is cancelled.
            MessageBox.Show("Datenbank '" & txtCatalogname.Text & "' wurde erfolgreich erstellt.", frmMain.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        Else
            ' A failed create keeps the dialog and all entered values, so the user can change them
            ' and press OK again.
            Me.mbCancelClose = True
        End If
	End Sub

    ''' <summary>
    ''' Declared after btnOK_Click, so it runs after it. OK sets DialogResult only here: Mono raises
    ''' FormClosing as soon as DialogResult is set, which must come after mbCancelClose is decided.
    ''' </summary>
    Private Sub btnOK_Closes(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnSelectDatafileFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectDatafileFolder.Click

        Dim folderDlg As Windows.Forms.FolderBrowserDialog = New Windows.Forms.FolderBrowserDialog

        With folderDlg
            ' The file name in the description only labels the dialog; the chosen folder is the
            ' only value kept.
            .Description = "Ordner für die Datendatei '" & txtCatalogname.Text & "_Data.mdf'"
            .RootFolder = Environment.SpecialFolder.MyComputer
            .SelectedPath = txtDataFolder.Text
            ' Cancelling the browser leaves the text box unchanged, including a "(Standard)"
            ' placeholder.
            If (.ShowDialog = Windows.Forms.DialogResult.OK) Then
                txtDataFolder.Text = folderDlg.SelectedPath
            End If

        End With
    End Sub


    Private Sub btnSelectLogfileFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectLogfileFolder.Click

        Dim folderDlg As Windows.Forms.FolderBrowserDialog = New Windows.Forms.FolderBrowserDialog

        With folderDlg
            ' Mirrors the data-folder picker, but for the log file.
            .Description = "Ordner für die Logdatei '" & txtCatalogname.Text & "_Log.ldf'"
            .RootFolder = Environment.SpecialFolder.MyComputer
            .SelectedPath = txtLogFolder.Text
            If (.ShowDialog = Windows.Forms.DialogResult.OK) Then
                txtLogFolder.Text = folderDlg.SelectedPath
            End If

        End With
    End Sub

    Private Sub frmCreateNewDB_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The flag is cleared before cancelling, so a later attempt, such as Cancel after a failed
        ' create, closes normally.
        If Me.mbCancelClose Then
            Me.mbCancelClose = False
            e.Cancel = True
        End If

    End Sub

    Private Sub frmCreateNewDB_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.cmbData_SIZE.SelectedIndex = 1
        Me.cmbData_FILEGROWTH.SelectedIndex = 2
        Me.cmbLOG_SIZE.SelectedIndex = 1
        Me.cmbLOG_FILEGROWTH.SelectedIndex = 0
        ' Both folders start at gSqlserver's data folder for "master"; each picker then changes
        ' its own folder independently.
        txtDataFolder.Text = gSqlserver.DataFolder("master")
        txtLogFolder.Text = txtDataFolder.Text
    End Sub

    Private Sub txtCatalogname_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCatalogname.TextChanged
        ' Enables OK whenever the name holds non-whitespace text and disables it otherwise.
        btnOK.Enabled = Not String.IsNullOrWhiteSpace(txtCatalogname.Text)
    End Sub
End Class
