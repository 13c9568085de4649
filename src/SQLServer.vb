' Wraps one SQL Server login and runs the program's database setup through it. Login stores
' server, catalog and credentials in fields and test-opens a connection; every later connection is
' built from those same fields by ConnectionString, so Login or createNewDB must come first.
' Queries take three routes: readers from SqlSelectCommand that the caller must close, DataSets
' from executeSqlCommand, and multi-batch scripts from AdoExecuteLong, split at GO lines.
' createNewDB creates a database through master, switches the catalog to it and logs in again. The
' setup methods then run resource scripts in that catalog, and checkVersionDB compares the version
' in dbinfo with the program's own.
Option Strict Off
Imports System.IO
Imports System.Globalization
Imports System.Data.SqlClient

Public Class SQLServer
    ''' <summary>
    ''' Together with the catalog, credential and security fields below, this is the only input
    ''' ConnectionString reads; Login and createNewDB are the only writers shown.
    ''' </summary>
    Private _msDataSource As String = ""

    Private _msCatalog As String = ""
    Private msPublication As String = ""

    Private _msUserID As String = ""
    Private _msPassword As String = ""
    Private _mbIntegratedSecurity As Boolean = False
    Private msServiceUsername As String = ""
    Private msServicePassword As String = ""
    ''' <summary>
    ''' False until a test connection opens in Login; Statustext and VersionSqlServer branch on it.
    ''' </summary>
    Private _mbLogInOK As Boolean = False
    Private _mbIniLoaded As Boolean = False

    Private Const CRYPTPWD As String = "3glH3<qP3d>i3<qd3hyg3f_=3OHH3D{i3Cl>4""!{W3N:03E!C3`pW3@Ay"


#Region "Constructur"
#End Region
    ''' <summary>
    ''' The fields are overwritten before the test connection, so a failed login still leaves the
    ''' new values in place, with LoggedIn False.
    ''' </summary>
    Public Sub Login(ByVal psDataSource As String, ByVal psInitialCatalog As String, ByVal pbIntegratedSecurity As Boolean,
                     Optional ByVal psUserID As String = "", Optional ByVal psPassword As String = "")

        Dim loTemp As SqlConnection = Nothing

        Try
            _mbLogInOK = False
            _msDataSource = psDataSource
            _msCatalog = psInitialCatalog
            _mbIntegratedSecurity = pbIntegratedSecurity
            _msUserID = psUserID
            _msPassword = psPassword

            ' The connection only proves the settings work; it is closed in Finally and never
            ' kept.
            loTemp = New SqlConnection With {.ConnectionString = ConnectionString}
            loTemp.Open()
            _mbLogInOK = True
        Catch ex As Exception
            ' A failure is shown to the user, not thrown, so callers must check LoggedIn
            ' afterwards.
            MsgBox(ex.Message, MsgBoxStyle.Critical, Nothing)
        Finally
            loTemp.Close()
        End Try
    End Sub

#Region "Eigenschaften"

    Public ReadOnly Property LoggedIn() As Boolean
        Get
            Return _mbLogInOK
        End Get
    End Property

    Public Property IniLoaded() As Boolean
        Get
            Return _mbIniLoaded
        End Get
        Set(ByVal value As Boolean)
            _mbIniLoaded = value
        End Set
    End Property

    ''' <summary>
    ''' A blank or whitespace psInitialCatalog falls back to the stored Catalog, so
    ''' openDatabaseConnection("") targets the logged-in database and
    ''' openDatabaseConnection("master") targets master.
    ''' </summary>
    Private ReadOnly Property ConnectionString(Optional ByVal psInitialCatalog As String = "") As String
        Get
            Dim loSqlDsnConnectionStr As New SqlConnectionStringBuilder
            With loSqlDsnConnectionStr
                .DataSource = _msDataSource
                If String.IsNullOrWhiteSpace(psInitialCatalog) Then
                    .InitialCatalog = Catalog
                Else
                    .InitialCatalog = psInitialCatalog
                End If
                'usercredentials are not allowed if integratedsecurity is specified
                If _mbIntegratedSecurity Then
                    .IntegratedSecurity = True
                Else
                    .UserID = _msUserID
                    .Password = _msPassword
                End If
            End With
            Return loSqlDsnConnectionStr.ConnectionString
        End Get
    End Property

    Public ReadOnly Property DataSource() As String
        Get
            Return _msDataSource
        End Get
    End Property

    Public ReadOnly Property UserID() As String
        Get
            Return _msUserID
        End Get
    End Property

    Public ReadOnly Property Catalog() As String
        Get
            Return _msCatalog
        End Get
    End Property

    Public ReadOnly Property Password() As String
        Get
            Return _msPassword
        End Get
    End Property
    ''' <summary>
    ''' The query goes through executeSqlCommand with no catalog, so it runs in master, not the
    ''' logged-in database.
    ''' </summary>
    Public ReadOnly Property Statustext As String
        Get
            If LoggedIn Then
                ' xp_msver returns one row per property; column index 3 holds the character value
                ' of ProductVersion. A failed query shows its error in place of the version.
                Try
                    Return DataSource & " | Version: " & executeSqlCommand(New SqlCommand("EXEC xp_msver 'ProductVersion'")).Tables(0).Rows(0)(3).ToString
                Catch ex As Exception
                    Return DataSource & " | " & ex.Message
                End Try
            Else
                Return "-"
            End If

        End Get
    End Property

    Public ReadOnly Property IntegratedSecurity As Boolean
        Get
            Return _mbIntegratedSecurity
        End Get
    End Property

    ''' <summary>
    ''' Despite its name, this reports who is logged in and to which catalog. With integrated
    ''' security the name is the Windows user running the process, because no SQL user is stored.
    ''' </summary>
    Public ReadOnly Property VersionSqlServer As String
        Get
            Try
                Dim lsLogin As String = ""
                If _mbIntegratedSecurity Then
                    lsLogin = Environment.UserName
                Else
                    lsLogin = UserID
                End If
                If LoggedIn Then
                    Return lsLogin & " | Datenbank: " & Catalog
                Else
                    Return "nicht angemeldet"
                End If
            Catch
            End Try
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' With Option Strict Off, the value read is converted to this String property, and the
    ''' fallback 0 becomes "0"; checkVersionDB turns that back into Decimal 0 and reports
    ''' VersionDBNotFound.
    ''' </summary>
    Public ReadOnly Property VersionDB(Optional ByVal psCatalogname As String = "dorvitecAuditDB") As String
        Get
            ' Only the first row of dbinfo is read; the reader and its connection are closed on return.
            Using loSqlConn As SqlConnection = openDatabaseConnection(psCatalogname), lrResult As SqlDataReader = SqlSelectCommand("select version from dbinfo", loSqlConn)
                While lrResult.Read()
                    Return lrResult.Item(0)
                End While
            End Using
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Returns the folder of the named database's primary file; if no row matches, the result is ""
    ''' and Path.Combine in createNewDB then yields a bare file name.
    ''' </summary>
    Public ReadOnly Property DataFolder(Optional ByVal psCatalogname As String = "master") As String
        Get
            Using loSqlConn As SqlConnection = openDatabaseConnection(psCatalogname)
                Dim loSqlCmd As New SqlCommand("select filename from sysdatabases where name = @name", loSqlConn)
                ' A parameter keeps the catalog name out of the SQL text; Nothing is sent as "".
                loSqlCmd.Parameters.AddWithValue("@name", If(psCatalogname, ""))
                Using loDataReader As SqlDataReader = loSqlCmd.ExecuteReader()
                    While loDataReader.Read()
                        Return Path.GetDirectoryName(loDataReader.Item(0))
                    End While
                End Using
            End Using
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' The caller owns both the reader and the connection and must dispose them, as the Using
    ''' blocks in VersionDB and TablesExist do.
    ''' </summary>
    Public Function SqlSelectCommand(ByVal psSqlstring As String, ByVal poSQLConnection As SqlConnection) As SqlDataReader
        Dim loSQLCommand As New SqlCommand(psSqlstring, poSQLConnection)
        Return loSQLCommand.ExecuteReader()
    End Function

    ''' <summary>
    ''' Returns True whenever no exception occurs, even if the later login fails; that failure is
    ''' only reported by message box. Sizes and growth are passed to CreateDatabaseSql as raw SQL
    ''' text, such as "3MB" or "10%".
    ''' </summary>
    Public Function createNewDB(ByVal psCatalogname As String, Optional ByVal psDatafileFolder As String = "", Optional ByVal psDatafileSize As String = "3MB", Optional ByVal psDatafileGrowth As String = "1MB",
                           Optional ByVal psLogfileFolder As String = "", Optional ByVal psLogfileSize As String = "1MB", Optional ByVal psLogfileGrowth As String = "10%", Optional ByVal pbDoLogin As Boolean = True) As Boolean

        Dim lbResult As Boolean = False
        Try
            ' A blank folder stands for the server's default, the folder of master.
            Dim lsDatafileName As String = Path.Combine(If(String.IsNullOrWhiteSpace(psDatafileFolder), DataFolder(), psDatafileFolder), psCatalogname & "_Data.mdf")
            Dim lsLogfileName As String = Path.Combine(If(String.IsNullOrWhiteSpace(psLogfileFolder), DataFolder(), psLogfileFolder), psCatalogname & "_Log.ldf")

            ' The wait cursor is not reset here; it stays until something else changes
            ' Cursor.Current.
            Cursor.Current = Cursors.WaitCursor
            Using loSQLServerConnection As SqlConnection = openDatabaseConnection("master")
                If loSQLServerConnection IsNot Nothing Then
                    With New SqlCommand
                        .Connection = loSQLServerConnection
                        .CommandText = CreateDatabaseSql(psCatalogname, lsDatafileName, psDatafileSize, psDatafileGrowth, lsLogfileName, psLogfileSize, psLogfileGrowth)
                        .CommandType = CommandType.Text
                        .ExecuteNonQuery()
                    End With
                End If
            End Using
            If pbDoLogin Then
                ' The catalog must change before Login, because Login rebuilds every field from
                ' the values passed to it and this is how the new database becomes the target.
                _msCatalog = psCatalogname
                Login(DataSource, Catalog, IntegratedSecurity, UserID, Password)
                If LoggedIn Then
                    ' Settings are saved only after the login to the new database succeeds.
                    Globals.SaveINI()
                Else
                    MessageBox.Show("Anmeldung an Datenbank '" & Catalog & "' fehlgeschlagen.", frmMain.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
            lbResult = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, frmMain.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return lbResult
    End Function

    ''' <summary>
    ''' Builds one CREATE DATABASE statement. Example: name x]y gives identifier [x]]y], and O'Neil
    ''' gives logical file name 'O''Neil_Data'. File paths have quotes doubled too, but sizes and
    ''' growth go in unquoted, so they must be valid T-SQL size values.
    ''' </summary>
    Private Function CreateDatabaseSql(ByVal psCatalogname As String, Optional ByVal psDatafileName As String = "", Optional ByVal psDatafileSize As String = "3MB", Optional ByVal psDatafileGrowth As String = "1MB",
                               Optional ByVal psLogfileName As String = "", Optional ByVal psLogfileSize As String = "1MB", Optional ByVal psLogfileGrowth As String = "10%") As String
        Dim lsCatalogIdentifier As String = "[" & Replace(psCatalogname, "]", "]]") & "]"
        Dim lsCatalogLiteral As String = Replace(psCatalogname, "'", "''")
        Dim lsResult As String = "CREATE DATABASE  " & lsCatalogIdentifier & " ON ("
        lsResult &= " NAME = '" & lsCatalogLiteral & "_Data',"
        lsResult &= " FILENAME = '" & Replace(psDatafileName, "'", "''") & "',"
        lsResult &= " SIZE = " & psDatafileSize & " ,"
        lsResult &= " FILEGROWTH = " & psDatafileGrowth & " )"
        lsResult &= " LOG ON ("
        lsResult &= " NAME = '" & lsCatalogLiteral & "_Log',"
        lsResult &= " FILENAME = '" & Replace(psLogfileName, "'", "''") & "',"
        lsResult &= " SIZE = " & psLogfileSize & " ,"
        lsResult &= " FILEGROWTH = " & psLogfileGrowth & " )"
        ' The database collation is fixed here and does not depend on the server's default.
        lsResult &= " COLLATE Latin1_General_CI_AS"
        Return lsResult
    End Function

    ''' <summary>
    ''' Open errors are swallowed, so the returned connection may be closed; callers that need it
    ''' must check State, because a closed connection makes a later ExecuteReader or ExecuteNonQuery
    ''' throw.
    ''' </summary>
    Public Function openDatabaseConnection(Optional ByVal psInitialCatalog As String = "") As SqlConnection
        Dim loSQLServerConnection As New SqlConnection With {.ConnectionString = ConnectionString(psInitialCatalog)}
        With loSQLServerConnection
            Try
                .Open()
            Catch ex As Exception
            End Try
            Return loSQLServerConnection
        End With
    End Function

    ''' <summary>
    ''' The command's Connection is replaced with a new one to psCatalog, or to master when
    ''' psCatalog is blank.
    ''' </summary>
    Private Function executeSqlCommand(ByRef poSqlCmd As SqlCommand, Optional ByVal psCatalog As String = "") As DataSet
        Dim loDataSet As New DataSet
        If String.IsNullOrWhiteSpace(psCatalog) Then psCatalog = "master"
        poSqlCmd.Connection = openDatabaseConnection(psCatalog)
        ' A space marks free SQL text. "EXEC xp_msver 'ProductVersion'" runs as Text, while a bare
        ' name such as "sp_who" runs as a stored procedure.
        If poSqlCmd.CommandText.Contains(" ") Then
            poSqlCmd.CommandType = CommandType.Text
        Else
            poSqlCmd.CommandType = CommandType.StoredProcedure
        End If
        Dim loSQLDataAdapter As New SqlDataAdapter(poSqlCmd)
        ' Allows up to 300 seconds before the query times out.
        loSQLDataAdapter.SelectCommand.CommandTimeout = 300
        ' An error goes to the caller; the connection is closed either way.
        Try
            loSQLDataAdapter.Fill(loDataSet)
        Finally
            poSqlCmd.Connection.Close()
        End Try

        Return loDataSet
    End Function

    Public Function doOverhead() As Boolean
        Dim lsSQL As String = My.Resources.ResourceManager.GetString("Overhead")
        Return AdoExecuteLong(lsSQL)
    End Function

    Public Function createSchema() As Boolean
        Dim lsSQL As String = My.Resources.ResourceManager.GetString("CreateSchema")
        ' Every {Password} token, matched case-insensitively, is replaced before the script runs;
        ' the same substitution happens in createServerLogin.
        lsSQL = Replace(lsSQL, "{Password}", "<PASSWORD>", 1, -1, CompareMethod.Text)
        Return AdoExecuteLong(lsSQL)
    End Function

    Public Function createLogic() As Boolean
        Dim lsSQL As String = My.Resources.ResourceManager.GetString("Logik")
        Return AdoExecuteLong(lsSQL)
    End Function

    Public Enum SQLNetwork
        Network_Standard = 0
        Network_TCPIP = 1
        Network_NamedPipes = 2
    End Enum

    Public Enum SQLProvider
        Provider_SQLServer = 1
        Provider_SQLNativeClient = 2
    End Enum

    ''' <summary>
    ''' Values are 0, 1, 2 and 4. VersionDBNotFound is also returned when dbinfo holds 0 or a
    ''' negative version.
    ''' </summary>
    Public Enum checkVersionDBResult
        VersionDBIsEqual = 0
        VersionDBIsGreater = 1
        VersionDBIsLess = 2
        VersionDBNotFound = 4
    End Enum

    ''' <summary>
    ''' The program's version as dbinfo holds it: the minor version counts in hundredths, so 2.9 is
    ''' 2.09 and comes before 2.10.
    ''' </summary>
    Private ReadOnly Property VersionProgram As Decimal
        Get
            ' Example: version 2.9 gives 2 + 9/100 = 2.09 and version 2.10 gives 2.10, so the
            ' Decimal comparison in checkVersionDB orders them correctly.
            Return My.Application.Info.Version.Major + My.Application.Info.Version.Minor / 100D
        End Get
    End Property

    Public Function checkVersionDB() As checkVersionDBResult
        Dim lnVersionDB As Decimal = VersionDB
        Dim lnVersionProgram As Decimal = VersionProgram
        ' A missing row gives 0 from VersionDB, so anything not above zero counts as not found.
        If lnVersionDB > 0 Then
            If lnVersionDB = lnVersionProgram Then
                Return checkVersionDBResult.VersionDBIsEqual
            ElseIf lnVersionDB > lnVersionProgram Then
                Return checkVersionDBResult.VersionDBIsGreater
            ElseIf lnVersionDB < lnVersionProgram Then
                Return checkVersionDBResult.VersionDBIsLess
            End If
        End If
        Return checkVersionDBResult.VersionDBNotFound
    End Function

    Public ReadOnly Property TablesExist(Optional ByVal psCatalogname As String = "dorvitecAuditDB") As Boolean
        Get
            ' Counts user tables only; the reader and its connection are closed on return.
            Using loSqlConn As SqlConnection = openDatabaseConnection(psCatalogname), lrResult As SqlDataReader = SqlSelectCommand("select count(*) from sys.tables where Type = N'U'", loSqlConn)
                While lrResult.Read()
                    ' The cell comes back as Object; Option Strict Off allows the late-bound
                    ' comparison with 0.
                    Return lrResult.Item(0) > 0
                End While
            End Using
            Return False
        End Get
    End Property

    Public Function setVersion() As Boolean
        ' Invariant culture keeps the decimal point a dot, as T-SQL expects. Example: 2.09 gives
        ' "Update dbinfo set version = 2.09", then GO. Splitting in AdoExecuteLong leaves that
        ' statement plus an empty part, which is skipped.
        Dim lsSQL As String = "Update dbinfo set version = " & VersionProgram.ToString(CultureInfo.InvariantCulture) & vbNewLine & "GO" & vbNewLine
        Return AdoExecuteLong(lsSQL)
    End Function

    Public Function createServerLogin() As Boolean
        Dim lsSQL As String = My.Resources.ResourceManager.GetString("CreateServerLogin")
        lsSQL = Replace(lsSQL, "{Password}", "<PASSWORD>", 1, -1, CompareMethod.Text)
        Return AdoExecuteLong(lsSQL)
    End Function
#End Region


    ''' <summary>
    ''' Example: "A" &amp; vbCrLf &amp; "GO" &amp; vbCrLf &amp; "B" splits into "A" and "B" runs. A
    ''' GO not followed by CRLF does not split, and its text goes to the server.
    ''' </summary>
    Public Function AdoExecuteLong(ByVal psSQL As String) As Boolean
        Dim llResult As Boolean = False


        ' The connection uses the current Catalog. The result is True for any non-blank script; an
        ' error in a batch throws to the caller, later batches do not run, and the connection is closed.
        If Not String.IsNullOrWhiteSpace(psSQL) Then
            Dim loSqlConnection As SqlConnection = openDatabaseConnection()
            If loSqlConnection IsNot Nothing Then

                Dim loSQLCommand As New SqlCommand With {
                    .Connection = loSqlConnection
                }


                Try
                    With loSQLCommand
                        ' Appending a CRLF lets a final GO with no line break after it still act
                        ' as a separator.
                        Dim lsSqlString As String = psSQL & vbCrLf
                        Cursor.Current = Cursors.WaitCursor
                        Dim laParts = Split(lsSqlString, "GO" & vbCrLf, -1, CompareMethod.Text)
                        For Each lsPart In laParts
                            ' Parts that hold only line breaks, such as the one after a trailing
                            ' GO, are skipped, so no empty command is sent.
                            If Not String.IsNullOrWhiteSpace(Replace(lsPart, vbCrLf, "")) Then
                                Debug.Print(lsPart)
                                .CommandText = lsPart
                                ' Outside Debug.Print, which a Release build leaves out with its argument.
                                Dim lnRecords As Integer = .ExecuteNonQuery()
                                Debug.Print(lnRecords & " records affected.")
                            End If
                        Next
                    End With
                Finally
                    ' The connection is closed only if Open succeeded in openDatabaseConnection.
                    If loSqlConnection.State = ConnectionState.Open Then loSqlConnection.Close()
                End Try
            End If
            ' Set once the script has been submitted, whether or not any part ran, because
            ' openDatabaseConnection never returns Nothing.
            llResult = True
        End If

        Return llResult
    End Function

End Class
