' Main window of a Windows Forms tool for administering a SQL Server. It starts the application,
' opens the dialogs for login, new databases, backups, script editing, script templates and the
' server login, and shows the state held in the shared gSqlserver object. After the login and
' new-database dialogs it calls frmMain_Activated directly to refresh the status and version
' fields. After login it also enables buttons according to gSqlserver.LoggedIn. On load it
' registers an assembly resolver, appends version and release date to the caption, and closes
' itself if an earlier process with the same name is running.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Reflection

Friend Class frmMain
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Keeps the assembly name up to its first underscore, e.g. "Tool_Admin" gives "Tool"; this
    ''' title is used for the message boxes of this form.
    ''' </summary>
    Public Shared MsgBoxTitle As String = Strings.Left(System.Reflection.Assembly.GetExecutingAssembly().GetName().Name, InStr(System.Reflection.Assembly.GetExecutingAssembly().GetName().Name, "_") - 1)

    <STAThread>
    Public Shared Sub Main()
        ' Runs the VB default instance, so any reference to frmMain elsewhere reaches this same
        ' window.
        Application.Run(frmMain)
    End Sub
    Private Sub cmdBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBackup.Click
        ' Backup einrichten:
        frmCreateBackup.Show()
    End Sub
    Private Sub cmdCreateNewDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCreateNewDatabase.Click
        ' Eine neue SqlServer DB anlegen
        frmCreateNewDB.ShowDialog()
        ' The new database may change what gSqlserver reports, so the status and version fields
        ' are refreshed here.
        frmMain_Activated(Me, EventArgs.Empty)
    End Sub

    Private Sub cmdCreateSpAuditTrail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCreateSpAuditTrail.Click
        Try
            Dim msSql As String = ""

        Catch ex As Exception
        End Try
    End Sub
    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    Private Sub btnLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogin.Click
        ' Die Anmeldung und Anmeldedaten werden in frmLogin  bearbeitet
        ' nun aktivieren wir die Buttons für weitere Arbeiten
        ' nur wenn ein Server gelogged wurde
        frmLogin.ShowDialog()
        frmMain_Activated(Me, EventArgs.Empty)
        ' Only buttons placed directly on the form or directly inside a GroupBox are toggled;
        ' buttons nested deeper or in other containers keep their state.
        For Each ctl As Control In Me.Controls
            If TypeOf ctl Is Button Then
                ctl.Enabled = gSqlserver.LoggedIn
            ElseIf TypeOf ctl Is GroupBox Then
                For Each ctlSub As Control In ctl.Controls
                    If TypeOf ctlSub Is Button Then
                        ctlSub.Enabled = gSqlserver.LoggedIn
                    End If
                Next
            End If

        Next
        ' The loop disables these two when no login succeeded, so they are switched back on to let
        ' the user retry or quit.
        btnLogin.Enabled = True
        btnCancel.Enabled = True

    End Sub
    Private Sub cmdOpenScriptEditor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOpenScriptEditor.Click
        frmScriptEditor.ShowDialog()
    End Sub
    Private Sub cmdRunScriptTemplates_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRunScriptTemplates.Click
        frmRunScriptTemplate.ShowDialog()
    End Sub

    Private Sub cmdServerLogin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdServerLogin.Click
        ' für den Betrieb notwendiges MsSql-Server Login anlegen
        Dim msgTxt As String
        msgTxt = "Möchten Sie das notwendige MsSql-Server Login nun erstellen?" & Environment.NewLine & "Vorhandene Logins werden nicht verändert."
        ' Nothing is created unless the user answers Yes; if createServerLogin returns False no
        ' message appears, and an exception is shown as its message text.
        If MessageBox.Show(msgTxt, "MsSql-Server Login", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Try
                If gSqlserver.createServerLogin Then
                    MessageBox.Show("MsSql-Server Login erfolgreich erstellt!", MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Runs each time the form regains focus. Under Mono, closing a modal dialog does not activate
    ''' the owner again, so btnLogin_Click and cmdCreateNewDatabase_Click call it after their dialogs.
    ''' </summary>
    Private Sub frmMain_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        txtInfo.Text = gSqlserver.Statustext
        Try
            ' An empty version string is taken to mean no server connection; an exception while
            ' reading it is treated the same way.
            If gSqlserver.VersionSqlServer = "" Then
                txtSQLServerVersion.Text = "nicht angemeldet"
            Else
                txtSQLServerVersion.Text = gSqlserver.VersionSqlServer
            End If
        Catch ex As Exception
            txtSQLServerVersion.Text = "nicht angemeldet"
        End Try
    End Sub
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Registered first in Load so that assembly lookups that fail later in the run are passed
        ' to LoadDLLFromStream.
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf LoadDLLFromStream

        Me.Text = Me.Text & System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString.Substring(0, InStrRev(System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString, ".") - 1) & " vom " & My.Resources.ReleaseDate

        'sicherstellen, daß jedes Programm nur einmal gestartet werden kann!
        Dim Processen() As Process
        Processen = Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)
        ' The process list includes this process. This window closes when another process with
        ' the same name started before it.
        If Processen.Length > 1 And Array.Exists(Processen, Function(p) p.StartTime < Process.GetCurrentProcess.StartTime) Then
            MessageBox.Show("Das Programm darf nur einmal gestartet werden.", MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' Closing the main form from Load ends Application.Run and thus the whole program.
            Me.Close()
        End If
    End Sub

    Private Sub frmMain_EnabledChanged(sender As Object, e As EventArgs) Handles MyBase.EnabledChanged

    End Sub
End Class
