' Stand-in for SQL Server: one client connection. PRELOGIN, LOGIN7, SQL batches, RPC
' sp_executesql and transaction manager requests (savepoints too) are answered with PostgreSQL's
' results.
Imports System.IO
Imports System.Net.Sockets
Imports System.Numerics
Imports System.Text
Imports Npgsql
Imports NpgsqlTypes

Public Class Session
    Private Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Private ReadOnly Client As TcpClient
    Private ReadOnly Packets As TdsPackets
    Private Db As NpgsqlConnection
    Private Tx As NpgsqlTransaction
    Private ReadOnly Output As New MemoryStream
    Private ReadOnly W As New BinaryWriter(Output, Encoding.Unicode)

    Public Sub New(client As TcpClient)
        Me.Client = client
        Packets = New TdsPackets(client.GetStream())
    End Sub

    Public Sub Run()
        Try
            Do
                Dim type As Byte, reset As Boolean
                Dim msg = Packets.Read(type, reset)
                If msg Is Nothing Then Exit Do
                ' On a reset request only the open transaction is rolled back; SQL Server's reset
                ' also clears temporary tables, SET options and other session state, which this
                ' stub keeps.
                If reset AndAlso Tx IsNot Nothing Then
                    Tx.Rollback()
                    Tx = Nothing
                End If
                Output.SetLength(0)
                Select Case type
                    Case &H12 : PreLogin()
                    Case &H10 : If Not Login(msg) Then Send() : Exit Do
                    Case &H1 : Execute(Encoding.Unicode.GetString(msg, AllHeaders(msg), msg.Length - AllHeaders(msg)), Nothing, False)
                    Case &H3 : Rpc(msg)
                    Case &HE : TransactionRequest(msg)
                    Case &H6 : Done(&HFD, &H20, 0, 0)
                End Select
                Send()
            Loop
        Catch ex As Exception
            Console.Error.WriteLine("session ended: " & ex.Message)
        Finally
            Db?.Dispose()
            Client.Dispose()
        End Try
    End Sub

    Private Sub Send()
        Packets.Write(&H4, Output.ToArray())
        Output.SetLength(0)
    End Sub

    Private Shared Function AllHeaders(msg As Byte()) As Integer
        Return BitConverter.ToInt32(msg, 0)
    End Function

    Private Sub PreLogin()
        ' VERSION, ENCRYPTION (not supported), INSTOPT, MARS; then their data.
        W.Write(New Byte() {0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, &HFF, 15, 0, 7, &HD0, 0, 0, 2, 0, 0})
    End Sub

    Private Function Login(msg As Byte()) As Boolean
        Dim field = Function(pos As Integer) Encoding.Unicode.GetString(msg, BitConverter.ToUInt16(msg, pos), BitConverter.ToUInt16(msg, pos + 2) * 2)
        Packets.PacketSize = Math.Max(512, Math.Min(32767, BitConverter.ToInt32(msg, 8)))
        Dim user = field(40)
        Dim secret = msg.Skip(BitConverter.ToUInt16(msg, 44)).Take(BitConverter.ToUInt16(msg, 46) * 2).
            Select(Function(b) CByte((((b Xor &HA5) << 4) And &HF0) Or ((b Xor &HA5) >> 4))).ToArray()
        Dim database = field(68)
        ' An empty database name always gives master here, whereas SQL Server opens the login's
        ' default database.
        If database = "" Then database = "master"
        Dim csb As New NpgsqlConnectionStringBuilder With {.Host = "127.0.0.1", .Port = PgPort, .Username = user,
            .Password = Encoding.Unicode.GetString(secret), .Database = database.ToLowerInvariant(), .Pooling = False}
        Try
            Db = New NpgsqlConnection(csb.ConnectionString)
            Db.Open()
        Catch ex As PostgresException When ex.SqlState = "3D000"
            Fail(4060, 11, "Cannot open database """ & database & """ requested by the login. The login failed.")
            Return False
        Catch ex As Exception
            Fail(18456, 14, "Login failed for user '" & user & "'.")
            Return False
        End Try
        Dim ack As New MemoryStream
        Using a As New BinaryWriter(ack, Encoding.Unicode, True)
            a.Write(CByte(1))
            a.Write(New Byte() {&H74, 0, 0, 4})
            BVarChar(a, "SQL Server stand-in")
            a.Write(New Byte() {15, 0, 7, &HD0})
        End Using
        W.Write(CByte(&HAD))
        W.Write(CUShort(ack.Length))
        W.Write(ack.ToArray())
        EnvChange(1, Encoding.Unicode.GetBytes(database), 1)
        ' The same fixed collation is announced for every database, whereas SQL Server reports the
        ' collation of the database opened.
        EnvChange(7, Collation, 0)
        EnvChange(4, Encoding.Unicode.GetBytes(Packets.PacketSize.ToString()), 1)
        Done(&HFD, 0, 0, 0)
        Return True
    End Function

    Private Sub Fail(number As Integer, severity As Byte, message As String)
        ErrorToken(number, severity, message)
        Done(&HFD, 2, 0, 0)
    End Sub

    Private Sub ErrorToken(number As Integer, severity As Byte, message As String)
        Dim e As New MemoryStream
        Using b As New BinaryWriter(e, Encoding.Unicode, True)
            b.Write(number)
            b.Write(CByte(1))
            b.Write(severity)
            b.Write(CUShort(message.Length))
            b.Write(Encoding.Unicode.GetBytes(message))
            BVarChar(b, "localhost")
            BVarChar(b, "")
            ' The line number is always 1, whereas SQL Server reports the line of the batch where
            ' the error arose.
            b.Write(1)
        End Using
        W.Write(CByte(&HAA))
        W.Write(CUShort(e.Length))
        W.Write(e.ToArray())
    End Sub

    ''' <summary>ENVCHANGE; lengths are counted in characters for text values (unit 1 = UTF-16
    ''' text), in bytes otherwise (unit 0).</summary>
    Private Sub EnvChange(type As Byte, newValue As Byte(), textUnit As Integer, Optional oldValue As Byte() = Nothing)
        oldValue = If(oldValue, New Byte() {})
        W.Write(CByte(&HE3))
        W.Write(CUShort(3 + newValue.Length + oldValue.Length))
        W.Write(type)
        W.Write(CByte(If(textUnit = 1, newValue.Length \ 2, newValue.Length)))
        W.Write(newValue)
        W.Write(CByte(If(textUnit = 1, oldValue.Length \ 2, oldValue.Length)))
        W.Write(oldValue)
    End Sub

    Private Sub Done(token As Byte, status As Integer, command As Integer, rows As Long)
        W.Write(token)
        W.Write(CUShort(status))
        W.Write(CUShort(command))
        W.Write(rows)
    End Sub

    Private Shared Sub BVarChar(b As BinaryWriter, s As String)
        b.Write(CByte(s.Length))
        b.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    Private Sub TransactionRequest(msg As Byte())
        Dim p = AllHeaders(msg)
        Dim request = BitConverter.ToUInt16(msg, p)
        ' Every transaction gets the same descriptor, 1, whereas SQL Server hands out a distinct
        ' descriptor for each one.
        Dim descriptor = BitConverter.GetBytes(1L)
        ' Save (9) and rollback (8) carry a name, its length counted in bytes; a named rollback
        ' goes back to that savepoint and the transaction stays open.
        Dim name = If(request = 5, "", Encoding.Unicode.GetString(msg, p + 3, msg(p + 2)))
        If request = 9 OrElse (request = 8 AndAlso name <> "") Then
            Command(If(request = 9, "SAVEPOINT ", "ROLLBACK TO SAVEPOINT ") & """" & name.Replace("""", """""") & """", New List(Of Object)).ExecuteNonQuery()
        Else
            Select Case request
                Case 5
                    Tx = Db.BeginTransaction()
                    EnvChange(8, descriptor, 0)
                Case 7, 8
                    If request = 7 Then Tx?.Commit() Else Tx?.Rollback()
                    Tx = Nothing
                    EnvChange(CByte(If(request = 7, 9, 10)), New Byte() {}, 0, descriptor)
            End Select
        End If
        Done(&HFD, 0, 0, 0)
    End Sub

    ''' <summary>RPC: sp_executesql (procedure 10) with its statement and named parameters.</summary>
    Private Sub Rpc(msg As Byte())
        Dim r As New BinaryReader(New MemoryStream(msg), Encoding.Unicode)
        r.BaseStream.Position = AllHeaders(msg)
        Dim nameLength = r.ReadUInt16()
        ' The procedure's name or number is read past and never checked, so every RPC request runs
        ' as sp_executesql, whereas SQL Server would run the procedure named.
        If nameLength <> &HFFFF Then r.ReadBytes(nameLength * 2) Else r.ReadUInt16()
        r.ReadUInt16()
        Dim values As New List(Of Object)
        Dim names As New List(Of String)
        While r.BaseStream.Position < msg.Length
            names.Add(Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2)))
            r.ReadByte()
            values.Add(ReadValue(r))
        End While
        Dim parameters As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        ' The first two values are the statement and its parameter declarations; the declared
        ' types are ignored and each value keeps the type it was sent with, unlike SQL Server.
        For i = 2 To names.Count - 1
            parameters(names(i)) = values(i)
        Next
        Execute(CStr(values(0)), parameters, True)
    End Sub

    ''' <summary>Reads one typed parameter value as SqlClient sends it; NULL gives DBNull.</summary>
    Private Shared Function ReadValue(r As BinaryReader) As Object
        Dim type = r.ReadByte()
        Select Case type
            Case &HE7
                Dim max = r.ReadUInt16()
                r.ReadBytes(5)
                Dim bytes As Byte()
                If max = &HFFFF Then
                    Dim total = r.ReadUInt64()
                    If total = UInt64.MaxValue Then Return DBNull.Value
                    Dim all As New MemoryStream
                    Do
                        Dim chunk = r.ReadUInt32()
                        If chunk = 0 Then Exit Do
                        all.Write(r.ReadBytes(CInt(chunk)))
                    Loop
                    bytes = all.ToArray()
                Else
                    Dim length = r.ReadUInt16()
                    If length = &HFFFF Then Return DBNull.Value
                    bytes = r.ReadBytes(length)
                End If
                Return Encoding.Unicode.GetString(bytes)
            Case &H26, &H6F
                r.ReadByte()
                Dim length = r.ReadByte()
                If length = 0 Then Return DBNull.Value
                Dim b = r.ReadBytes(length)
                If type = &H6F Then Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(b, 0)).AddMilliseconds(BitConverter.ToUInt32(b, 4) / 0.3)
                Return If(length = 1, CInt(b(0)), If(length = 2, CInt(BitConverter.ToInt16(b, 0)), If(length = 4, BitConverter.ToInt32(b, 0), CObj(BitConverter.ToInt64(b, 0)))))
            Case &H6A, &H6C
                r.ReadBytes(2)
                Dim scale = r.ReadByte()
                Dim length = r.ReadByte()
                If length = 0 Then Return DBNull.Value
                Dim positive = r.ReadByte() = 1
                Dim magnitude As New BigInteger(r.ReadBytes(length - 1).Concat({CByte(0)}).ToArray())
                Dim value = CDec(magnitude) / CDec(BigInteger.Pow(10, scale))
                Return If(positive, value, -value)
        End Select
        ' Any other parameter type, such as bit or float, raises this error, which Rpc does not
        ' catch, so the connection is closed; SQL Server accepts them.
        Throw New TSqlException(8016, "Parameter type 0x" & type.ToString("X2") & " is not supported by the stand-in.")
    End Function

    ''' <summary>Runs a batch statement by statement. DECLARE and SET @v = ... keep variables here;
    ''' every other statement goes to PostgreSQL, inside a savepoint while a transaction is open, so
    ''' that a failing statement leaves the transaction usable.</summary>
    Private Sub Execute(sql As String, parameters As Dictionary(Of String, Object), rpc As Boolean)
        Dim variables As New Dictionary(Of String, Object)(If(parameters, New Dictionary(Of String, Object)), StringComparer.OrdinalIgnoreCase)
        Dim types As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim doneToken As Byte = If(rpc, &HFF, &HFD)
        Dim failed = False
        Dim statements = TSql.SplitStatements(sql)
        For s = 0 To statements.Count - 1
            Dim more = If(rpc OrElse s < statements.Count - 1, 1, 0)
            Dim tokens = statements(s)
            Dim first = tokens(TSql.NextSolid(tokens, 0))
            Dim second = TSql.NextSolid(tokens, TSql.NextSolid(tokens, 0) + 1)
            Dim mark = Output.Length
            Try
                If first.Is_("DECLARE") Then
                    For Each part In TSql.SplitAt(tokens.Skip(second), ",")
                        Dim name = part(TSql.NextSolid(part, 0))
                        types(name.Text) = String.Concat(part.Skip(TSql.NextSolid(part, 0) + 1).Select(Function(t) t.Text))
                        variables(name.Text) = DBNull.Value
                    Next
                ElseIf first.Is_("SET") AndAlso second >= 0 AndAlso tokens(second).Kind = TokenKind.Variable Then
                    Dim eq = TSql.NextSolid(tokens, second + 1)
                    Dim expression = tokens.Skip(eq + 1).ToList()
                    Dim values As New List(Of Object)
                    Dim text = "SELECT CAST((" & TSql.Rewrite(expression, variables, values) & ") AS " & types(tokens(second).Text) & ")"
                    Using cmd = Command(text, values)
                        variables(tokens(second).Text) = cmd.ExecuteScalar()
                    End Using
                ElseIf first.Is_("SET") Then
                    ' Session options (SET NOCOUNT and the like) have no PostgreSQL counterpart here.
                Else
                    Dim values As New List(Of Object)
                    RunStatement(TSql.Rewrite(tokens, variables, values), values, doneToken, more)
                End If
            Catch ex As Exception
                Output.SetLength(mark)
                Dim pg = TryCast(ex, PostgresException)
                Dim number = If(TypeOf ex Is TSqlException, DirectCast(ex, TSqlException).Number,
                    If(pg Is Nothing, 50000, If(pg.SqlState = "23505", 2627, If(pg.SqlState = "42P01", 208, If(pg.SqlState = "42703", 207, 50000)))))
                ErrorToken(number, 16, If(pg Is Nothing, ex.Message, pg.MessageText))
                Done(doneToken, 2 Or If(rpc, 1, 0), 0, 0)
                failed = True
                ' The batch stops at the first failing statement, whereas SQL Server goes on with
                ' the next statement after most statement-level errors such as a duplicate key.
                Exit For
            End Try
        Next
        If rpc Then
            W.Write(CByte(&H79))
            W.Write(0)
            Done(&HFE, If(failed, 2, 0), &HE0, 0)
        ElseIf Output.Length = 0 Then
            Done(&HFD, 0, 0, 0)
        End If
    End Sub

    Private Function Command(text As String, values As List(Of Object)) As NpgsqlCommand
        Dim cmd As New NpgsqlCommand(text, Db, Tx)
        For Each v In values
            ' Text goes untyped, so PostgreSQL converts it to the column's type as SQL Server would.
            If TypeOf v Is String OrElse v Is Nothing OrElse IsDBNull(v) Then
                cmd.Parameters.Add(New NpgsqlParameter With {.Value = If(v, DBNull.Value), .NpgsqlDbType = NpgsqlDbType.Unknown})
            Else
                cmd.Parameters.Add(New NpgsqlParameter With {.Value = v})
            End If
        Next
        Return cmd
    End Function

    Private Sub RunStatement(text As String, values As List(Of Object), doneToken As Byte, more As Integer)
        If Tx IsNot Nothing Then Command("SAVEPOINT tds_statement", New List(Of Object)).ExecuteNonQuery()
        Try
            Using cmd = Command(text, values), reader = cmd.ExecuteReader()
                If reader.FieldCount > 0 Then
                    Dim rows = WriteResult(reader)
                    ' DONE_COUNT (0x10) is always set, even after SET NOCOUNT ON, which in SQL
                    ' Server leaves row counts out.
                    Done(doneToken, more Or &H10, &HC1, rows)
                Else
                    Done(doneToken, more Or &H10, 0, Math.Max(0, reader.RecordsAffected))
                End If
            End Using
            If Tx IsNot Nothing Then Command("RELEASE SAVEPOINT tds_statement", New List(Of Object)).ExecuteNonQuery()
        Catch When Tx IsNot Nothing
            Command("ROLLBACK TO SAVEPOINT tds_statement", New List(Of Object)).ExecuteNonQuery()
            Throw
        End Try
    End Sub

    ''' <summary>COLMETADATA and ROW tokens: integers, decimals (scale of the widest value), dates,
    ''' date-times; everything else as UTF-16 text.</summary>
    Private Function WriteResult(reader As NpgsqlDataReader) As Long
        Dim count = reader.FieldCount
        Dim kinds(count - 1) As String
        For i = 0 To count - 1
            Dim t = reader.GetDataTypeName(i)
            kinds(i) = If(t = "integer" OrElse t = "smallint" OrElse t = "bigint", t, If(t.StartsWith("numeric"), "numeric",
                If(t = "date", t, If(t.StartsWith("timestamp"), "timestamp", "text"))))
        Next
        Dim rows As New List(Of Object())
        While reader.Read()
            Dim row(count - 1) As Object
            reader.GetValues(row)
            rows.Add(row)
        End While
        Dim scales(count - 1) As Integer
        For i = 0 To count - 1
            Dim column = i
            If kinds(i) = "numeric" Then scales(i) = rows.Select(Function(x) If(IsDBNull(x(column)), 0, (Decimal.GetBits(CDec(x(column)))(3) >> 16) And &HFF)).DefaultIfEmpty(0).Max()
        Next
        W.Write(CByte(&H81))
        W.Write(CUShort(count))
        For i = 0 To count - 1
            ' Every column is flagged nullable with user type 0, whereas SQL Server reports each
            ' column's real nullability.
            W.Write(0)
            W.Write(CUShort(1))
            Select Case kinds(i)
                Case "smallint" : W.Write(New Byte() {&H26, 2})
                Case "integer" : W.Write(New Byte() {&H26, 4})
                Case "bigint" : W.Write(New Byte() {&H26, 8})
                ' Decimals are always declared with precision 38, not the column's declared
                ' precision as SQL Server reports it.
                Case "numeric" : W.Write(New Byte() {&H6A, 17, 38, CByte(scales(i))})
                Case "date" : W.Write(CByte(&H28))
                Case "timestamp" : W.Write(New Byte() {&H6F, 8})
                Case Else
                    W.Write(CByte(&HE7))
                    ' Every other column, including boolean, floating-point and binary ones, is
                    ' declared as nvarchar of 8000 bytes, whereas SQL Server reports each column's
                    ' own type and length.
                    W.Write(CUShort(8000))
                    W.Write(Collation)
            End Select
            BVarChar(W, reader.GetName(i))
        Next
        For Each row In rows
            W.Write(CByte(&HD1))
            For i = 0 To count - 1
                WriteValue(kinds(i), scales(i), row(i))
            Next
        Next
        Return rows.Count
    End Function

    Private Sub WriteValue(kind As String, scale As Integer, value As Object)
        Dim isNull = value Is Nothing OrElse IsDBNull(value)
        If isNull Then
            If kind = "text" Then W.Write(UShort.MaxValue) Else W.Write(CByte(0))
            Return
        End If
        Select Case kind
            Case "smallint" : W.Write(CByte(2)) : W.Write(CShort(value))
            Case "integer" : W.Write(CByte(4)) : W.Write(CInt(value))
            Case "bigint" : W.Write(CByte(8)) : W.Write(CLng(value))
            Case "numeric"
                Dim d = CDec(value)
                Dim bits = Decimal.GetBits(d)
                Dim magnitude = (New BigInteger(CLng(bits(2)) And &HFFFFFFFFL) << 64) + (New BigInteger(CLng(bits(1)) And &HFFFFFFFFL) << 32) + New BigInteger(CLng(bits(0)) And &HFFFFFFFFL)
                magnitude *= BigInteger.Pow(10, scale - ((bits(3) >> 16) And &HFF))
                Dim bytes(15) As Byte
                Dim raw = magnitude.ToByteArray()
                Array.Copy(raw, bytes, Math.Min(16, raw.Length))
                W.Write(CByte(17))
                W.Write(CByte(If(d < 0, 0, 1)))
                W.Write(bytes)
            Case "date"
                Dim days = (If(TypeOf value Is DateOnly, CType(value, DateOnly).ToDateTime(TimeOnly.MinValue), CDate(value)) - DateTime.MinValue).Days
                W.Write(New Byte() {3, CByte(days And 255), CByte((days >> 8) And 255), CByte((days >> 16) And 255)})
            Case "timestamp"
                Dim t = CDate(value)
                W.Write(CByte(8))
                W.Write((t.Date - New DateTime(1900, 1, 1)).Days)
                W.Write(CUInt(Math.Round(t.TimeOfDay.TotalMilliseconds * 0.3)))
            Case Else
                Dim text = If(TypeOf value Is String, CStr(value), Convert.ToString(value, Globalization.CultureInfo.InvariantCulture))
                W.Write(CUShort(text.Length * 2))
                W.Write(Encoding.Unicode.GetBytes(text))
        End Select
    End Sub
End Class
