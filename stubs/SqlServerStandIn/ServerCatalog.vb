''' <summary>
''' Part of the SQL Server stand-in (see Program.vb): its stored state and its T-SQL handling.
''' master.mdf in the data folder keeps the catalog (sysdatabases: each database with its data and
''' log file) and the logins (syslogins); every other database is one SQLite file at its data file's
''' path, with master attached so that sysdatabases can be read from any database, as on SQL Server.
''' </summary>
Friend Class ServerCatalog
    Private ReadOnly _dataFolder As String
    Private ReadOnly _masterFile As String
    Private ReadOnly _master As SqliteConnection

    Private Shared ReadOnly CreateDatabaseRx As New Regex("^\s*CREATE\s+DATABASE\s+(\[(?<name>(?:[^\]]|\]\])+)\]|(?<name>[\w@#$]+))(?<files>.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
    Private Shared ReadOnly FileNameRx As New Regex("FILENAME\s*=\s*N?'(?<file>(?:[^']|'')*)'", RegexOptions.IgnoreCase)
    Private Shared ReadOnly CreateLoginRx As New Regex("^\s*(?<ifnot>IF\s+NOT\s+EXISTS\s*\(\s*SELECT\b[^()]*\bFROM\s+sys\.server_principals\b[^()]*\)\s*)?CREATE\s+LOGIN\s+\[?(?<login>[^\]\s]+)\]?\s+WITH\s+PASSWORD\s*=\s*N?'(?<password>(?:[^']|'')*)'\s*;?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
    Private Shared ReadOnly MsVerRx As New Regex("^\s*EXEC(UTE)?\s+(master\.(dbo)?\.)?xp_msver\b\s*(N?'(?<option>[^']*)')?\s*;?\s*$", RegexOptions.IgnoreCase)

    Public Sub New(ByVal psDataFolder As String, ByVal psSaPassword As String)
        Directory.CreateDirectory(psDataFolder)
        _dataFolder = psDataFolder
        _masterFile = Path.Combine(psDataFolder, "master.mdf")
        _master = New SqliteConnection(ConnectionString(_masterFile))
        _master.Open()
        Execute(_master, "CREATE TABLE IF NOT EXISTS sysdatabases (name TEXT PRIMARY KEY COLLATE NOCASE, filename TEXT NOT NULL, logfilename TEXT); " &
                         "CREATE TABLE IF NOT EXISTS syslogins (name TEXT PRIMARY KEY COLLATE NOCASE, password TEXT NOT NULL)")
        Execute(_master, "INSERT OR REPLACE INTO sysdatabases (name, filename) VALUES ('master', @file)", "@file", _masterFile)
        Execute(_master, "INSERT OR REPLACE INTO syslogins (name, password) VALUES ('sa', @password)", "@password", psSaPassword)
    End Sub

    Public Function CheckLogin(ByVal psLogin As String, ByVal psPassword As String) As Boolean
        Return CLng(Execute(_master, "SELECT count(*) FROM syslogins WHERE name = @name AND password = @password", "@name", psLogin, "@password", psPassword)) > 0
    End Function

    ''' <summary>Opens the named database, or returns Nothing where the catalog has no such name.</summary>
    Public Function OpenDatabase(ByVal psName As String) As SqliteConnection
        Dim lsFile As Object = Execute(_master, "SELECT filename FROM sysdatabases WHERE name = @name", "@name", psName)
        If lsFile Is Nothing Then Return Nothing
        Dim loDb As New SqliteConnection(ConnectionString(CStr(lsFile)))
        loDb.Open()
        If CStr(lsFile) <> _masterFile Then Execute(loDb, "ATTACH DATABASE @file AS master", "@file", _masterFile)
        Return loDb
    End Function

    ''' <summary>
    ''' Puts one T-SQL batch on the command as SQLite SQL. CREATE DATABASE is carried out here and
    ''' leaves no SQL to run.
    ''' </summary>
    Public Sub Prepare(ByVal psSql As String, ByVal poCmd As SqliteCommand)
        Dim loMatch As Match = CreateDatabaseRx.Match(psSql)
        If loMatch.Success Then
            CreateDatabase(loMatch.Groups("name").Value.Replace("]]", "]"), FileNameRx.Matches(loMatch.Groups("files").Value))
            poCmd.CommandText = ""
            Return
        End If
        loMatch = CreateLoginRx.Match(psSql)
        If loMatch.Success Then
            ' IF NOT EXISTS leaves a login that is there as it is.
            poCmd.CommandText = If(loMatch.Groups("ifnot").Success, "INSERT OR IGNORE", "INSERT") & " INTO syslogins (name, password) VALUES (@login_name, @login_password)"
            poCmd.Parameters.AddWithValue("@login_name", loMatch.Groups("login").Value)
            poCmd.Parameters.AddWithValue("@login_password", loMatch.Groups("password").Value.Replace("''", "'"))
            Return
        End If
        loMatch = MsVerRx.Match(psSql)
        If loMatch.Success Then
            Dim loVersion As Version = GetType(ServerCatalog).Assembly.GetName().Version
            poCmd.CommandText = "SELECT 2 AS [Index], 'ProductVersion' AS Name, @internal_value AS Internal_Value, @character_value AS Character_Value " &
                                "WHERE @option = '' OR @option = 'ProductVersion' COLLATE NOCASE"
            poCmd.Parameters.AddWithValue("@internal_value", loVersion.Major * 65536 + loVersion.Minor)
            poCmd.Parameters.AddWithValue("@character_value", loVersion.ToString())
            poCmd.Parameters.AddWithValue("@option", loMatch.Groups("option").Value)
            Return
        End If
        Dim lsSql As String = StripUnicodePrefix(psSql)
        lsSql = Regex.Replace(lsSql, "\bsys\.tables\b", "(SELECT name, 'U' AS type FROM main.sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite%')", RegexOptions.IgnoreCase)
        ' An IDENTITY column becomes SQLite's INTEGER PRIMARY KEY, which numbers the rows itself.
        poCmd.CommandText = Regex.Replace(lsSql, "\b(big|small|tiny)?int\s+IDENTITY\s*(\(\s*\d+\s*,\s*\d+\s*\))?", "INTEGER", RegexOptions.IgnoreCase)
    End Sub

    ''' <summary>Creates the data and log file at their FILENAMEs, in the data folder where none is given, and the catalog entry; an empty FILENAME is refused, as on SQL Server.</summary>
    Private Sub CreateDatabase(ByVal psName As String, ByVal poFiles As MatchCollection)
        Dim laFiles(1) As String
        For i As Integer = 0 To 1
            laFiles(i) = If(i < poFiles.Count, poFiles(i).Groups("file").Value.Replace("''", "'"), Path.Combine(_dataFolder, psName & If(i = 0, ".mdf", "_log.ldf")))
            If laFiles(i) = "" Then Throw New ServerError(5105, "A file activation error occurred. The physical file name '' may be incorrect.")
        Next
        SyncLock _master
            If Execute(_master, "SELECT name FROM sysdatabases WHERE name = @name", "@name", psName) IsNot Nothing Then
                Throw New ServerError(1801, "Database '" & psName & "' already exists. Choose a different database name.")
            End If
            Using loDb As New SqliteConnection(ConnectionString(laFiles(0)))
                loDb.Open()
                Execute(loDb, "PRAGMA user_version = 1")
            End Using
            File.WriteAllBytes(laFiles(1), Array.Empty(Of Byte)())
            Execute(_master, "INSERT INTO sysdatabases (name, filename, logfilename) VALUES (@name, @file, @log)", "@name", psName, "@file", laFiles(0), "@log", laFiles(1))
        End SyncLock
    End Sub

    ''' <summary>N'..' literals become plain '..' literals; quoted text, identifiers and comments stay as they are.</summary>
    Private Shared Function StripUnicodePrefix(ByVal psSql As String) As String
        Dim loResult As New StringBuilder(psSql.Length)
        Dim i As Integer = 0
        While i < psSql.Length
            Dim lsRest As String = psSql.Substring(i, Math.Min(2, psSql.Length - i))
            Dim lsClose As String = Nothing
            Select Case True
                Case lsRest.StartsWith("'") : lsClose = "'"
                Case lsRest.StartsWith("[") : lsClose = "]"
                Case lsRest.StartsWith("""") : lsClose = """"
                Case lsRest = "--" : lsClose = vbLf
                Case lsRest = "/*" : lsClose = "*/"
                Case lsRest.Equals("N'", StringComparison.OrdinalIgnoreCase) AndAlso (i = 0 OrElse Not Regex.IsMatch(psSql(i - 1), "[\w@#$]"))
                    i += 1
                    Continue While
            End Select
            If lsClose Is Nothing Then
                loResult.Append(psSql(i))
                i += 1
            Else
                Dim lnEnd As Integer = psSql.IndexOf(lsClose, i + If(lsRest = "--" OrElse lsRest = "/*", 2, 1), StringComparison.Ordinal)
                lnEnd = If(lnEnd < 0, psSql.Length, lnEnd + lsClose.Length)
                loResult.Append(psSql, i, lnEnd - i)
                i = lnEnd
            End If
        End While
        Return loResult.ToString()
    End Function

    ''' <summary>Without pooling, so that a closed session's handle, with master attached, is not handed to the next one.</summary>
    Private Shared Function ConnectionString(ByVal psFile As String) As String
        Return New SqliteConnectionStringBuilder With {.DataSource = psFile, .Pooling = False}.ToString()
    End Function

    ''' <summary>Runs SQL with name/value pairs as parameters and returns the first value, or Nothing.</summary>
    Private Shared Function Execute(ByVal poDb As SqliteConnection, ByVal psSql As String, ByVal ParamArray paNamesValues() As Object) As Object
        SyncLock poDb
            Using loCmd As SqliteCommand = poDb.CreateCommand()
                loCmd.CommandText = psSql
                For i As Integer = 0 To paNamesValues.Length - 1 Step 2
                    loCmd.Parameters.AddWithValue(CStr(paNamesValues(i)), paNamesValues(i + 1))
                Next
                Return loCmd.ExecuteScalar()
            End Using
        End SyncLock
    End Function
End Class

''' <summary>An error with the number SQL Server gives it.</summary>
Friend Class ServerError
    Inherits Exception
    Public ReadOnly Number As Integer

    Public Sub New(ByVal pnNumber As Integer, ByVal psMessage As String)
        MyBase.New(psMessage)
        Number = pnNumber
    End Sub
End Class
