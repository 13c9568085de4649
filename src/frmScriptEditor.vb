' Provides a form for editing an SQL script, running it through the shared gSqlserver instance,
' and reading or writing script files with Visual Basic file-number I/O. Form_Load records how far
' the frame, text box and buttons sit from the form's right and bottom edges, and Form_Resize
' reapplies those distances so the text area stretches while the buttons stay with the bottom and
' right edges. The constructor raises isInitializingComponent while InitializeComponent runs, so
' resize events fired during setup do no layout before Form_Load has measured anything. The open
' and save handlers drop any error in an empty Catch and close their file number in Finally.
Imports Microsoft.Win32
Imports System.IO
Friend Class frmScriptEditor
	Inherits System.Windows.Forms.Form
	
	Private FrameMarginRight As Integer
	Private FrameMarginHeight As Integer
	Private TextMarginRight As Integer
	Private TextMarginHeight As Integer
	Private ButtonMarginRight As Integer
	Private ButtonMarginBottom As Integer
	''' <summary>
	''' True only inside New, while the designer sets up the controls; Form_Resize checks it first.
	''' </summary>
	Private isInitializingComponent As Boolean

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
	
	Private Sub cmdOpen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOpen.Click
		Dim sqlScriptNumber As Integer
		
		Try
            Dim strPath As String = ""
            Dim strFilter As String = ""
            Dim title As String = ""
			strFilter = "SQL Datei" & Chr(0) & "*.sql" & Chr(0) & "Alle Dateien" & Chr(0) & "*.*" & Chr(0)
			If strPath > "" Then
				Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                ' FreeFile returns the next unused file number, which FileOpen, FileGet and
                ' FileClose all share.
                sqlScriptNumber = FreeFile()
                Dim fi As New System.IO.FileInfo(strPath)
                ' Sized from the file's length so that FileGet fills the whole file into the array
                ' in one read; an empty file yields an empty array.
                Dim sqlArray((fi.Length - 1)) As Byte
                FileOpen(sqlScriptNumber, strPath, OpenMode.Binary, OpenAccess.Read)
                FileGet(sqlScriptNumber, sqlArray)
				FileClose(sqlScriptNumber)
                Me.Text = "SQL Script: " + strPath
			End If
		Catch 
        Finally
            ' Runs even if FileOpen or FileGet throws, so the file number is still released.
            FileClose(sqlScriptNumber)
		End Try
	End Sub
	
	''' <summary>
	''' The whole text is passed as one call to AdoExecuteLong, its lines joined with CRLF (a Mono
	''' TextBox ends typed lines with LF alone), so that GO lines separate the batches. The success
	''' box appears only when it returns True. Any exception is shown as a message, so the form stays
	''' open.
	''' </summary>
	Private Sub cmdRun_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRun.Click
        Try
            If gSqlserver.AdoExecuteLong(Join(txtScript.Lines, vbCrLf)) = True Then
                MessageBox.Show("Script erfolgreich ausgeführt.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
	
	Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
        Dim intLogFileID As Integer

        Try
            intLogFileID = FreeFile()
            Dim strPath As String = ""
            Dim strFilter As String = ""
            If Convert.IsDBNull(txtScript.Text) Then
                MessageBox.Show("Bitte geben Sie zuerst ein SQL-Statement ein.", "Speichern", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            strFilter = "SQL Datei" & Chr(0) & "*.sql" & Chr(0) & "Alle Dateien" & Chr(0) & "*.*" & Chr(0)
            If Not Convert.IsDBNull(strPath) Then
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                ' Output mode creates the file or overwrites its existing contents.
                FileOpen(intLogFileID, strPath, OpenMode.Output)
                PrintLine(intLogFileID, txtScript.Text)
                Me.Text = "SQL Script: " + strPath
            End If
        Catch 
        Finally
            FileClose(intLogFileID)
        End Try
    End Sub
	
	Private Sub Form_Load() Handles MyBase.Load
		' Each margin is kept at 15 times the pixel distance and divided by 15 again in
		' Form_Resize. Example: with the form 600 wide and the frame 560, this stores 600, and a
		' resize to 800 gives the frame 800 - 600/15 = 760, keeping a 40-pixel gap.
		FrameMarginRight = Me.Width * 15 - Frame.Width * 15
		FrameMarginHeight = Me.Height * 15 - Frame.Height * 15
		TextMarginRight = Me.Width * 15 - txtScript.Width * 15
		TextMarginHeight = Me.Height * 15 - txtScript.Height * 15
		ButtonMarginRight = Me.Width * 15 - (cmdCancel.Left * 15)
		ButtonMarginBottom = Me.Height * 15 - (cmdRun.Top * 15)
	End Sub
	Private Sub Form_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ' Without this guard, resizes during InitializeComponent would lay out the controls using
        ' margins that are still zero.
        If Me.isInitializingComponent Then
            Exit Sub
        End If
        ' The empty Catch drops any error from setting a size, for example when the form is shrunk
        ' below the margins.
        Try
            Frame.Width = Me.Width - (FrameMarginRight / 15)
            Frame.Height = Me.Height - (FrameMarginHeight / 15)
            txtScript.Width = Me.Width - (TextMarginRight / 15)
            txtScript.Height = Me.Height - (TextMarginHeight / 15)
            cmdRun.Top = Me.Height - (ButtonMarginBottom / 15)
            cmdOpen.Top = Me.Height - (ButtonMarginBottom / 15)
            cmdSave.Top = Me.Height - (ButtonMarginBottom / 15)
            cmdCancel.Left = Me.Width - (ButtonMarginRight / 15)
            cmdCancel.Top = Me.Height - (ButtonMarginBottom / 15)
        Catch
        End Try
    End Sub

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        isInitializingComponent = True
        InitializeComponent()
        isInitializingComponent = False

    End Sub

End Class
