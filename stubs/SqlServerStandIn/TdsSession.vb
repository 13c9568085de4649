Imports System.Net.Sockets

''' <summary>
''' Part of the SQL Server stand-in (see Program.vb). One client connection: reads TDS messages
''' (pre-login, LOGIN7, SQL batch, RPC, attention) and answers each with a token stream in packets
''' of PacketSize bytes.
''' </summary>
Friend Class TdsSession
    Private Const PacketSize As Integer = 4096
    Private Const ServerName As String = "SQL Server stand-in"
    ' Latin1_General_CI_AS: LCID 0x0409 with case, accent, kana and width flags, sort id 0.
    Private Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H0}

    Private Enum ColumnKind
        Int
        BigInt
        Float
        [Decimal]
        Text
    End Enum

    Private ReadOnly _client As TcpClient
    Private ReadOnly _stream As NetworkStream
    Private ReadOnly _catalog As ServerCatalog
    Private ReadOnly _out As New MemoryStream()
    Private ReadOnly _w As BinaryWriter
    Private _db As SqliteConnection

    Public Sub New(ByVal poClient As TcpClient, ByVal poCatalog As ServerCatalog)
        _client = poClient
        _stream = poClient.GetStream()
        _catalog = poCatalog
        _w = New BinaryWriter(_out, Encoding.Unicode)
    End Sub

    Public Sub Run()
        Try
            Do
                Dim lnType As Byte
                Dim laData As Byte() = ReadMessage(lnType)
                If laData Is Nothing Then Exit Do
                _out.SetLength(0)
                Dim lbKeepOpen As Boolean = True
                Select Case lnType
                    Case &H12 : PreLogin()
                    Case &H10 : lbKeepOpen = Login(laData)
                    Case &H1 : Batch(laData)
                    Case &H3 : Rpc(laData)
                    Case &H6 : Done(&HFD, &H20, 0, 0)
                    Case Else
                        ErrorDone(50000, 16, "The stand-in does not take TDS messages of type " & lnType & ".", &HFD)
                End Select
                SendReply()
                If Not lbKeepOpen Then Exit Do
            Loop
        Catch ex As IOException
            ' The client went away.
        Finally
            _db?.Dispose()
            _client.Close()
        End Try
    End Sub

    ''' <summary>Reads packets up to the one marked end of message; Nothing when the client has closed.</summary>
    Private Function ReadMessage(ByRef pnType As Byte) As Byte()
        Dim loMessage As New MemoryStream()
        Dim laHeader(7) As Byte
        Do
            If Not ReadExactly(laHeader) Then Return Nothing
            pnType = laHeader(0)
            Dim laBody((laHeader(2) * 256 + laHeader(3)) - 9) As Byte
            If Not ReadExactly(laBody) Then Return Nothing
            loMessage.Write(laBody, 0, laBody.Length)
        Loop Until (laHeader(1) And 1) = 1
        Return loMessage.ToArray()
    End Function

    Private Function ReadExactly(ByVal paBuffer As Byte()) As Boolean
        Dim lnRead As Integer = 0
        While lnRead < paBuffer.Length
            Dim n As Integer = _stream.Read(paBuffer, lnRead, paBuffer.Length - lnRead)
            If n = 0 Then Return False
            lnRead += n
        End While
        Return True
    End Function

    Private Sub SendReply()
        Dim laData As Byte() = _out.ToArray()
        Dim lnOffset As Integer = 0
        Dim lnPacket As Byte = 1
        Do
            Dim lnLength As Integer = Math.Min(PacketSize - 8, laData.Length - lnOffset)
            Dim lbLast As Boolean = lnOffset + lnLength = laData.Length
            ' Every packet gives SPID 51, as does the THREADID of the pre-login reply, so all
            ' connections share one session id, where SQL Server gives each session its own.
            Dim laHeader As Byte() = {&H4, CByte(If(lbLast, 1, 0)), CByte((lnLength + 8) >> 8), CByte((lnLength + 8) And &HFF), 0, 51, lnPacket, 0}
            _stream.Write(laHeader, 0, 8)
            _stream.Write(laData, lnOffset, lnLength)
            lnOffset += lnLength
            lnPacket = CByte((lnPacket + 1) And &HFF)
        Loop Until lnOffset >= laData.Length
    End Sub

    Private Sub PreLogin()
        ' Options VERSION, ENCRYPTION (not supported), INSTOPT, THREADID, MARS; then the terminator.
        Dim laOptions()() As Byte = {New Byte() {1, 0, 0, 0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {0, 0, 0, 51}, New Byte() {0}}
        Dim lnOffset As Integer = laOptions.Length * 5 + 1
        For i As Integer = 0 To laOptions.Length - 1
            _w.Write({CByte(i), CByte(lnOffset >> 8), CByte(lnOffset And &HFF), CByte(0), CByte(laOptions(i).Length)})
            lnOffset += laOptions(i).Length
        Next
        _w.Write(CByte(&HFF))
        For Each laOption As Byte() In laOptions
            _w.Write(laOption)
        Next
    End Sub

    ''' <summary>LOGIN7: checks name and password and opens the database; False closes the connection.</summary>
    Private Function Login(ByVal paData As Byte()) As Boolean
        Dim lsUser As String = LoginField(paData, 40)
        Dim laPassword As Byte() = LoginBytes(paData, 44)
        ' The client obfuscates each password byte: nibbles swapped, then XOR 0xA5.
        For i As Integer = 0 To laPassword.Length - 1
            Dim b As Integer = laPassword(i) Xor &HA5
            laPassword(i) = CByte(((b << 4) Or (b >> 4)) And &HFF)
        Next
        Dim lsDatabase As String = LoginField(paData, 68)
        ' A login without a database opens master, where SQL Server would open the login's default
        ' database.
        If lsDatabase = "" Then lsDatabase = "master"
        If Not _catalog.CheckLogin(lsUser, Encoding.Unicode.GetString(laPassword)) Then
            ErrorDone(18456, 14, "Login failed for user '" & lsUser & "'.", &HFD)
            Return False
        End If
        _db = _catalog.OpenDatabase(lsDatabase)
        If _db Is Nothing Then
            ErrorDone(4060, 11, "Cannot open database """ & lsDatabase & """ requested by the login. The login failed.", &HFD)
            Return False
        End If
        Token(&HE3, Sub(w)
                        w.Write(CByte(1))
                        BVarChar(w, lsDatabase)
                        BVarChar(w, "master")
                    End Sub)
        Token(&HE3, Sub(w)
                        w.Write(CByte(7))
                        w.Write(CByte(Collation.Length))
                        w.Write(Collation)
                        w.Write(CByte(0))
                    End Sub)
        ' The packet size is always 4096, whatever LOGIN7 asks for, where SQL Server uses the size
        ' the client requests.
        Token(&HE3, Sub(w)
                        w.Write(CByte(4))
                        BVarChar(w, CStr(PacketSize))
                        BVarChar(w, CStr(PacketSize))
                    End Sub)
        ' LOGINACK echoes the client's TDS version, which LOGIN7 holds little-endian at offset 4.
        Dim loVersion As Version = GetType(TdsSession).Assembly.GetName().Version
        Token(&HAD, Sub(w)
                        w.Write(CByte(1))
                        w.Write({paData(7), paData(6), paData(5), paData(4)})
                        BVarChar(w, ServerName)
                        ' The version given is this assembly's, not a SQL Server product version.
                        w.Write({CByte(loVersion.Major), CByte(loVersion.Minor), CByte(loVersion.Build >> 8), CByte(loVersion.Build And &HFF)})
                    End Sub)
        Done(&HFD, 0, 0, 0)
        Return True
    End Function

    Private Shared Function LoginBytes(ByVal paData As Byte(), ByVal pnAt As Integer) As Byte()
        Dim lnOffset As Integer = BitConverter.ToUInt16(paData, pnAt)
        Return paData.Skip(lnOffset).Take(BitConverter.ToUInt16(paData, pnAt + 2) * 2).ToArray()
    End Function

    Private Shared Function LoginField(ByVal paData As Byte(), ByVal pnAt As Integer) As String
        Return Encoding.Unicode.GetString(LoginBytes(paData, pnAt))
    End Function

    Private Sub Batch(ByVal paData As Byte())
        ' The text follows the ALL_HEADERS block, whose first DWORD is its own length.
        Dim lnHeaders As Integer = BitConverter.ToInt32(paData, 0)
        Execute(Encoding.Unicode.GetString(paData, lnHeaders, paData.Length - lnHeaders), New List(Of SqliteParameter), False)
    End Sub

    ''' <summary>RPC: sp_executesql only, as SqlClient sends a text command with parameters.</summary>
    Private Sub Rpc(ByVal paData As Byte())
        Dim r As New BinaryReader(New MemoryStream(paData), Encoding.Unicode)
        r.BaseStream.Position = r.ReadInt32()
        Dim lnNameLength As Integer = r.ReadUInt16()
        ' A procedure sent by id counts only as id 10; every other id or name is refused with
        ' 2812, where SQL Server also runs its other system and stored procedures.
        Dim lsProc As String = If(lnNameLength = &HFFFF, If(r.ReadUInt16() = 10, "sp_executesql", "?"), New String(r.ReadChars(lnNameLength)))
        r.ReadUInt16()
        Dim laValues As New List(Of SqliteParameter)
        Try
            While r.BaseStream.Position < r.BaseStream.Length
                Dim lsName As String = New String(r.ReadChars(r.ReadByte()))
                ' The status flags are skipped, so output parameters get no RETURNVALUE token
                ' back, unlike SQL Server.
                r.ReadByte()
                laValues.Add(New SqliteParameter(lsName, If(ReadValue(r), DBNull.Value)))
            End While
        Catch ex As NotSupportedException
            ErrorDone(50000, 16, ex.Message, &HFE)
            Return
        End Try
        If Not lsProc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) OrElse laValues.Count = 0 Then
            ErrorDone(2812, 16, "Could not find stored procedure '" & lsProc & "'.", &HFE)
            Return
        End If
        ' The first two parameters are the statement and the declaration of the others.
        Dim lbOk As Boolean = Execute(CStr(laValues(0).Value), laValues.Skip(2).ToList(), True)
        ' RETURNSTATUS 0.
        _w.Write(CByte(&H79))
        _w.Write(0)
        Done(&HFE, If(lbOk, 0, &H2), 0, 0)
    End Sub

    ''' <summary>Reads one TYPE_INFO and its value, for the types SqlClient gives strings and numbers.</summary>
    Private Shared Function ReadValue(ByVal r As BinaryReader) As Object
        Dim lnType As Byte = r.ReadByte()
        Select Case lnType
            Case &HE7, &HEF, &HA7, &HAF ' NVARCHAR, NCHAR, VARCHAR, CHAR
                Dim lnMax As Integer = r.ReadUInt16()
                r.ReadBytes(5)
                Dim laBytes As Byte()
                If lnMax = &HFFFF Then
                    If r.ReadUInt64() = ULong.MaxValue Then Return Nothing
                    Dim loChunks As New MemoryStream()
                    Dim lnChunk As Integer = r.ReadInt32()
                    While lnChunk > 0
                        loChunks.Write(r.ReadBytes(lnChunk), 0, lnChunk)
                        lnChunk = r.ReadInt32()
                    End While
                    laBytes = loChunks.ToArray()
                Else
                    Dim lnLength As Integer = r.ReadUInt16()
                    If lnLength = &HFFFF Then Return Nothing
                    laBytes = r.ReadBytes(lnLength)
                End If
                ' VARCHAR and CHAR are always read as Latin-1, ignoring the collation skipped
                ' above, where SQL Server decodes them by the collation's code page.
                Return If(lnType = &HE7 OrElse lnType = &HEF, Encoding.Unicode.GetString(laBytes), Encoding.Latin1.GetString(laBytes))
            Case &H26, &H68, &H6D ' INTN, BITN, FLTN
                r.ReadByte()
                Select Case r.ReadByte()
                    Case 0 : Return Nothing
                    Case 1 : Return CLng(r.ReadByte())
                    Case 2 : Return CLng(r.ReadInt16())
                    Case 4 : Return If(lnType = &H6D, CDbl(r.ReadSingle()), CLng(r.ReadInt32()))
                    Case Else : Return If(lnType = &H6D, r.ReadDouble(), r.ReadInt64())
                End Select
        End Select
        ' Date, decimal, binary and other parameter types are refused here, though SQL Server
        ' takes them.
        Throw New NotSupportedException("The stand-in does not take parameters of TDS type " & lnType & ".")
    End Function

    ''' <summary>Runs a batch: result sets and a row count, or an ERROR token. False on error.</summary>
    Private Function Execute(ByVal psSql As String, ByVal paParameters As List(Of SqliteParameter), ByVal pbInProc As Boolean) As Boolean
        Dim lnDone As Byte = CByte(If(pbInProc, &HFF, &HFD))
        Try
            Using loCmd As SqliteCommand = _db.CreateCommand()
                loCmd.Parameters.AddRange(paParameters)
                _catalog.Prepare(psSql, loCmd)
                If loCmd.CommandText <> "" Then
                    Dim lnAffected As Integer
                    Using loReader As SqliteDataReader = loCmd.ExecuteReader()
                        Do
                            If loReader.FieldCount > 0 Then ResultSet(loReader, lnDone)
                        Loop While loReader.NextResult()
                        lnAffected = loReader.RecordsAffected
                    End Using
                    If lnAffected >= 0 Then
                        ' A single DONE carries RecordsAffected for the whole batch, where SQL
                        ' Server sends a count after each statement.
                        Done(lnDone, &H10, 0, lnAffected)
                        Return True
                    End If
                End If
            End Using
            Done(lnDone, 0, 0, 0)
            Return True
        Catch ex As Exception When TypeOf ex Is SqliteException OrElse TypeOf ex Is ServerError OrElse TypeOf ex Is IOException
            ' Errors from SQLite all come back as number 50000, class 16, not as the number SQL
            ' Server would give.
            ErrorDone(If(TypeOf ex Is ServerError, CType(ex, ServerError).Number, 50000), 16, ex.Message, lnDone)
            Return False
        End Try
    End Function

    ''' <summary>COLMETADATA, one ROW a row and DONE; each column's type comes from its declared type and its values.</summary>
    Private Sub ResultSet(ByVal poReader As SqliteDataReader, ByVal pnDone As Byte)
        Dim lnColumns As Integer = poReader.FieldCount
        Dim laDeclared(lnColumns - 1) As String
        For i As Integer = 0 To lnColumns - 1
            Try
                laDeclared(i) = poReader.GetDataTypeName(i).ToUpperInvariant()
            Catch ex As InvalidOperationException
                laDeclared(i) = ""
            End Try
        Next
        Dim laRows As New List(Of Object())
        While poReader.Read()
            Dim laRow(lnColumns - 1) As Object
            poReader.GetValues(laRow)
            laRows.Add(laRow)
        End While
        Dim laKinds(lnColumns - 1) As ColumnKind
        Dim laScales(lnColumns - 1) As Integer
        _w.Write(CByte(&H81))
        _w.Write(CUShort(lnColumns))
        For i As Integer = 0 To lnColumns - 1
            Dim lnColumn As Integer = i
            laKinds(i) = KindOf(laDeclared(i), laRows.Select(Function(row) row(lnColumn)), laScales(i))
            _w.Write(0UI)
            _w.Write(CUShort(1))
            ' Column types are guessed from the declared type and the values; text always goes out
            ' as nvarchar(max) with Latin1_General_CI_AS and decimals with precision 38, where SQL
            ' Server reports each column's own type, length and collation.
            Select Case laKinds(i)
                Case ColumnKind.Int, ColumnKind.BigInt : _w.Write({CByte(&H26), CByte(If(laKinds(i) = ColumnKind.Int, 4, 8))})
                Case ColumnKind.Float : _w.Write({CByte(&H6D), CByte(8)})
                Case ColumnKind.Decimal : _w.Write({CByte(&H6A), CByte(17), CByte(38), CByte(laScales(i))})
                Case ColumnKind.Text
                    _w.Write({CByte(&HE7), CByte(&HFF), CByte(&HFF)})
                    _w.Write(Collation)
            End Select
            BVarChar(_w, poReader.GetName(i))
        Next
        For Each laRow As Object() In laRows
            _w.Write(CByte(&HD1))
            For i As Integer = 0 To lnColumns - 1
                WriteValue(laKinds(i), laScales(i), laRow(i))
            Next
        Next
        Done(pnDone, &H11, &HC1, laRows.Count)
    End Sub

    Private Shared Function KindOf(ByVal psDeclared As String, ByVal paValues As IEnumerable(Of Object), ByRef pnScale As Integer) As ColumnKind
        If paValues.Any(Function(v) TypeOf v Is String OrElse TypeOf v Is Byte()) Then Return ColumnKind.Text
        If psDeclared.StartsWith("DECIMAL") OrElse psDeclared.StartsWith("NUMERIC") Then
            ' SQLite keeps no scale (GetDataTypeName leaves it out), so it is the most decimals of the values.
            pnScale = paValues.Where(Function(v) v IsNot DBNull.Value).Select(Function(v) (CDec(v).ToString(Globalization.CultureInfo.InvariantCulture) & ".").Split("."c)(1).Length).DefaultIfEmpty(0).Max()
            Return ColumnKind.Decimal
        End If
        If paValues.Any(Function(v) TypeOf v Is Double) OrElse Regex.IsMatch(psDeclared, "REAL|FLOA|DOUB") Then Return ColumnKind.Float
        If Regex.IsMatch(psDeclared, "CHAR|TEXT|CLOB|DATE|TIME") Then Return ColumnKind.Text
        If psDeclared.Contains("BIGINT") OrElse paValues.Any(Function(v) TypeOf v Is Long AndAlso (CLng(v) > Integer.MaxValue OrElse CLng(v) < Integer.MinValue)) Then Return ColumnKind.BigInt
        Return ColumnKind.Int
    End Function

    Private Sub WriteValue(ByVal pnKind As ColumnKind, ByVal pnScale As Integer, ByVal poValue As Object)
        If pnKind = ColumnKind.Text Then
            ' nvarchar(max) as PLP: total length, one chunk, terminator; all ones is NULL.
            If poValue Is DBNull.Value Then
                _w.Write(ULong.MaxValue)
                Return
            End If
            ' Binary values go out as Base64 text, where SQL Server sends varbinary.
            Dim laBytes As Byte() = Encoding.Unicode.GetBytes(If(TypeOf poValue Is Byte(), Convert.ToBase64String(CType(poValue, Byte())), CStr(poValue)))
            _w.Write(CULng(laBytes.Length))
            If laBytes.Length > 0 Then
                _w.Write(laBytes.Length)
                _w.Write(laBytes)
            End If
            _w.Write(0)
        ElseIf poValue Is DBNull.Value Then
            _w.Write(CByte(0))
        ElseIf pnKind = ColumnKind.Int Then
            _w.Write(CByte(4))
            _w.Write(CInt(poValue))
        ElseIf pnKind = ColumnKind.BigInt Then
            _w.Write(CByte(8))
            _w.Write(CLng(poValue))
        ElseIf pnKind = ColumnKind.Float Then
            _w.Write(CByte(8))
            _w.Write(CDbl(poValue))
        Else
            ' DECIMALN: sign byte, then the value times 10^scale as a 16-byte little-endian integer.
            Dim lnValue As Decimal = Decimal.Round(CDec(poValue) * CDec(Math.Pow(10, pnScale)))
            Dim laBits As Integer() = Decimal.GetBits(lnValue)
            _w.Write(CByte(17))
            _w.Write(CByte(If(lnValue < 0, 0, 1)))
            _w.Write({laBits(0), laBits(1), laBits(2), 0}.SelectMany(Function(n) BitConverter.GetBytes(n)).ToArray())
        End If
    End Sub

    Private Sub Done(ByVal pnToken As Byte, ByVal pnStatus As Integer, ByVal pnCommand As Integer, ByVal pnRows As Long)
        _w.Write(pnToken)
        _w.Write(CUShort(pnStatus))
        _w.Write(CUShort(pnCommand))
        _w.Write(pnRows)
    End Sub

    ''' <summary>An ERROR token, then the DONE token pnDone with the error bit.</summary>
    Private Sub ErrorDone(ByVal pnNumber As Integer, ByVal pnClass As Byte, ByVal psMessage As String, ByVal pnDone As Byte)
        Token(&HAA, Sub(w)
                        w.Write(pnNumber)
                        w.Write({CByte(1), pnClass})
                        w.Write(CUShort(psMessage.Length))
                        w.Write(Encoding.Unicode.GetBytes(psMessage))
                        BVarChar(w, ServerName)
                        BVarChar(w, "")
                        w.Write(1)
                    End Sub)
        Done(pnDone, &H2, 0, 0)
    End Sub

    ''' <summary>Writes a token with a USHORT length and the body that poBody writes.</summary>
    Private Sub Token(ByVal pnToken As Byte, ByVal poBody As Action(Of BinaryWriter))
        _w.Write(pnToken)
        Dim loBody As New MemoryStream()
        poBody(New BinaryWriter(loBody, Encoding.Unicode))
        _w.Write(CUShort(loBody.Length))
        _w.Write(loBody.ToArray())
    End Sub

    Private Shared Sub BVarChar(ByVal w As BinaryWriter, ByVal psText As String)
        w.Write(CByte(psText.Length))
        w.Write(Encoding.Unicode.GetBytes(psText))
    End Sub
End Class
