' Stand-in for Microsoft SQL Server: a small TDS server on 127.0.0.1 that System.Data.SqlClient (Mono) connects
' to unchanged. It answers prelogin (no encryption), login7, SQL batches, RPC sp_executesql and attention, and
' hands each statement to PostgreSQL through Npgsql, rewriting only the T-SQL the clinic program sends that
' PostgreSQL lacks (tsql.sql holds the functions and the operator that do the rest). Settings: sqlserver.ini.
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Numerics
Imports System.Text
Imports System.Threading
Imports Npgsql
Imports NpgsqlTypes

Module Program
    Public Settings As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    Sub Main(args As String())
        Dim ini = If(args.Length > 0, args(0), "sqlserver.ini")
        For Each line In File.ReadAllLines(ini)
            Dim i = line.IndexOf("="c)
            If i > 0 AndAlso Not line.StartsWith(";") Then Settings(line.Substring(0, i).Trim()) = line.Substring(i + 1).Trim()
        Next
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(Settings("port")))
        listener.Start()
        Console.WriteLine("listening on 127.0.0.1:" & Settings("port"))
        Dim spid = 50
        Do
            Dim client = listener.AcceptTcpClient()
            spid += 1
            Dim s As New Session(client, spid)
            Dim t As New Thread(AddressOf s.Run) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub
End Module

Class Session
    ReadOnly client As TcpClient, net As NetworkStream, spid As Integer
    Dim pg As NpgsqlConnection, pgConnString As String
    Dim packetSize As Integer = 4096
    ReadOnly out As New MemoryStream()          ' the tokens of the response being built
    Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}   ' Latin1_General, case-insensitive
    Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

    Sub New(c As TcpClient, id As Integer)
        client = c : net = c.GetStream() : spid = id
    End Sub

    Sub Run()
        Try
            Do
                Dim type As Integer
                Dim m = ReadMessage(type)
                If m Is Nothing Then Exit Do
                Select Case type
                    Case &H12 : Prelogin()
                    Case &H10 : If Not Login(m) Then Exit Do
                    Case 1 : Execute(Encoding.Unicode.GetString(m, BitConverter.ToInt32(m, 0), m.Length - BitConverter.ToInt32(m, 0)), Nothing)
                    Case 3 : Rpc(m)
                    Case 6 : Done(&H20, 0, 0) : Flush()   ' attention: the request before it has been answered, so the ack is left
                    Case Else : ErrorToken(50000, "request type " & type & " is not supported") : Done(2, 0, 0) : Flush()
                End Select
            Loop
        Catch ex As IOException
        Catch ex As Exception
            Console.WriteLine("session " & spid & ": " & ex.ToString())
        Finally
            If pg IsNot Nothing Then pg.Dispose()
            client.Close()
        End Try
    End Sub

    ' One request: its packets' payloads up to the one marked end-of-message; Nothing when the client has gone.
    Function ReadMessage(ByRef type As Integer) As Byte()
        Dim all As New MemoryStream(), h(7) As Byte
        Do
            Dim got = 0
            Do While got < 8
                Dim n = net.Read(h, got, 8 - got)
                If n = 0 Then Return Nothing
                got += n
            Loop
            type = h(0)
            Dim body((h(2) * 256 + h(3)) - 9) As Byte
            net.ReadExactly(body, 0, body.Length)
            all.Write(body, 0, body.Length)
        Loop Until (h(1) And 1) = 1
        Return all.ToArray()
    End Function

    ' Sends the tokens built so far in packets of the negotiated size.
    Sub Flush()
        Dim data = out.ToArray(), pos = 0, id = 1
        out.SetLength(0)
        Do
            Dim n = Math.Min(packetSize - 8, data.Length - pos)
            Dim last = pos + n >= data.Length
            Dim p(n + 7) As Byte
            p(0) = 4 : p(1) = If(last, 1, 0) : p(2) = (n + 8) >> 8 : p(3) = (n + 8) And 255
            p(4) = spid >> 8 : p(5) = spid And 255 : p(6) = id And 255
            Array.Copy(data, pos, p, 8, n)
            net.Write(p, 0, p.Length)
            pos += n : id += 1
            If last Then Exit Do
        Loop
    End Sub

    Sub W8(v As Integer)
        out.WriteByte(CByte(v And 255))
    End Sub
    Sub W16(v As Integer)
        WB(BitConverter.GetBytes(CUShort(v And &HFFFF)))
    End Sub
    Sub W32(v As Long)
        WB(BitConverter.GetBytes(CUInt(v And &HFFFFFFFFL)))
    End Sub
    Sub W64(v As Long)
        WB(BitConverter.GetBytes(v))
    End Sub
    Sub WB(b As Byte())
        out.Write(b, 0, b.Length)
    End Sub
    Sub BVarChar(s As String)
        W8(s.Length) : WB(Encoding.Unicode.GetBytes(s))
    End Sub

    Sub Done(status As Integer, curCmd As Integer, count As Long)
        W8(&HFD) : W16(status) : W16(curCmd) : W64(count)
    End Sub

    ''' <summary>
    ''' Every error goes out with severity 16 and state 1, and the callers pass only 50000 or 4060
    ''' as its number, so the client never sees the number SQL Server would report for the same
    ''' fault.
    ''' </summary>
    Sub ErrorToken(number As Integer, msg As String)
        If msg.Length > 4000 Then msg = msg.Substring(0, 4000)
        Const server = "sqlserver-stand-in"
        W8(&HAA) : W16(4 + 1 + 1 + 2 + msg.Length * 2 + 1 + server.Length * 2 + 1 + 4)
        W32(number) : W8(1) : W8(16)
        W16(msg.Length) : WB(Encoding.Unicode.GetBytes(msg))
        BVarChar(server) : BVarChar("") : W32(1)
    End Sub

    Sub EnvChange(type As Integer, newValue As String, oldValue As String)
        W8(&HE3) : W16(1 + 1 + newValue.Length * 2 + 1 + oldValue.Length * 2) : W8(type)
        BVarChar(newValue) : BVarChar(oldValue)
    End Sub

    ' Prelogin answer: version 11.0, encryption not supported, no instance, no MARS.
    Sub Prelogin()
        Dim opts = {(0, New Byte() {11, 0, 0, 0, 0, 0}), (1, New Byte() {2}), (2, New Byte() {0}), (3, New Byte() {0, 0, 0, 0}), (4, New Byte() {0})}
        Dim offset = opts.Length * 5 + 1
        For Each o In opts
            W8(o.Item1) : W8(offset >> 8) : W8(offset And 255) : W8(0) : W8(o.Item2.Length)
            offset += o.Item2.Length
        Next
        W8(&HFF)
        For Each o In opts : WB(o.Item2) : Next
        Flush()
    End Sub

    ' Login7: any login; its database (Initial Catalog) names the PostgreSQL database.
    Function Login(m As Byte()) As Boolean
        Dim size = BitConverter.ToInt32(m, 8)
        If size >= 512 AndAlso size <= 32767 Then packetSize = size
        Dim db = Encoding.Unicode.GetString(m, BitConverter.ToUInt16(m, 68), BitConverter.ToUInt16(m, 70) * 2).ToLowerInvariant()
        ' An empty Initial Catalog opens drcenter here, where SQL Server would use the login's
        ' default database.
        If db = "" Then db = "drcenter"
        pgConnString = New NpgsqlConnectionStringBuilder With {.Host = Settings("pghost"), .Port = CInt(Settings("pgport")),
            .Username = Settings("pguser"), .Password = Settings("pgpassword"), .Database = db, .Pooling = False}.ConnectionString
        Try
            OpenPg()
        Catch ex As Exception
            ErrorToken(4060, "Cannot open database """ & db & """ requested by the login. " & ex.Message)
            Done(2, 0, 0) : Flush()
            Return False
        End Try
        EnvChange(1, db, "master")
        W8(&HE3) : W16(1 + 1 + 5 + 1) : W8(7) : W8(5) : WB(Collation) : W8(0)
        EnvChange(4, packetSize.ToString(), "4096")
        Const prog = "SqlServer stand-in"
        W8(&HAD) : W16(1 + 4 + 1 + prog.Length * 2 + 4) : W8(1) : WB({&H74, 0, 0, 4}) : BVarChar(prog) : WB({11, 0, 0, 0})
        Done(0, 0, 0) : Flush()
        Return True
    End Function

    Sub OpenPg()
        If pg IsNot Nothing Then pg.Dispose()
        pg = New NpgsqlConnection(pgConnString)
        pg.Open()
        Using c As New NpgsqlCommand("SET DateStyle = 'ISO, MDY'", pg) : c.ExecuteNonQuery() : End Using
    End Sub

    ' RPC: sp_executesql (procedure id 10) with the statement, the declarations and the parameter values.
    Sub Rpc(m As Byte())
        Dim p = BitConverter.ToInt32(m, 0)
        Dim nameLen = BitConverter.ToUInt16(m, p), proc As String
        If nameLen = &HFFFF Then
            proc = If(BitConverter.ToUInt16(m, p + 2) = 10, "sp_executesql", "procedure id " & BitConverter.ToUInt16(m, p + 2))
            p += 4
        Else
            proc = Encoding.Unicode.GetString(m, p + 2, nameLen * 2) : p += 2 + nameLen * 2
        End If
        p += 2
        Dim values As New List(Of Object), names As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Try
            Do While p < m.Length AndAlso m(p) <> &H80 AndAlso m(p) <> &HFF
                Dim name = Encoding.Unicode.GetString(m, p + 1, m(p) * 2)
                p += 1 + m(p) * 2 + 1
                Dim v = ReadParam(m, p)
                values.Add(v)
                If values.Count > 2 Then names(name) = v
            Loop
            ' A call to any other procedure ends in an error here, where SQL Server would run the
            ' named procedure.
            If Not proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) OrElse values.Count = 0 Then Throw New Exception("only sp_executesql is served, not " & proc)
        Catch ex As Exception
            ErrorToken(50000, ex.Message) : Done(2, 0, 0) : Flush()
            Return
        End Try
        Execute(CStr(values(0)), names)
    End Sub

    ' A parameter's TYPE_INFO and value, as the text PostgreSQL reads for it (an unknown-typed literal); Nothing is NULL.
    Function ReadParam(m As Byte(), ByRef p As Integer) As String
        Dim t = m(p) : p += 1
        Select Case t
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24     ' intN, bitN, floatN, moneyN, datetimeN, guid
                p += 1
                Dim n = m(p) : p += 1
                If n = 0 Then Return Nothing
                Dim s = p
                p += n
                Select Case t
                    Case &H26 : Return If(n = 1, m(s).ToString(), If(n = 2, BitConverter.ToInt16(m, s).ToString(), If(n = 4, BitConverter.ToInt32(m, s).ToString(), BitConverter.ToInt64(m, s).ToString())))
                    Case &H68 : Return If(m(s) <> 0, "1", "0")
                    Case &H6D : Return If(n = 4, BitConverter.ToSingle(m, s).ToString("R", Inv), BitConverter.ToDouble(m, s).ToString("R", Inv))
                    Case &H6E : Return (If(n = 4, BitConverter.ToInt32(m, s), (CLng(BitConverter.ToInt32(m, s)) << 32) Or BitConverter.ToUInt32(m, s + 4)) / 10000D).ToString(Inv)
                    Case &H6F
                        Dim d = If(n = 4, New DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(m, s)).AddMinutes(BitConverter.ToUInt16(m, s + 2)),
                                   New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(m, s)).AddTicks(CLng(BitConverter.ToUInt32(m, s + 4)) * 100000 \ 3))
                        Return d.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv)
                    Case Else : Return New Guid(m.Skip(s).Take(16).ToArray()).ToString()
                End Select
            Case &H6A, &H6C                             ' decimal, numeric
                Dim scale = m(p + 2) : p += 3
                Dim n = m(p) : p += 1
                If n = 0 Then Return Nothing
                Dim v = New BigInteger(m.Skip(p + 1).Take(n - 1).Append(CByte(0)).ToArray())
                Dim digits = v.ToString().PadLeft(scale + 1, "0"c)
                p += n
                Return If(m(p - n) = 0, "-", "") & If(scale = 0, digits, digits.Insert(digits.Length - scale, "."))
            Case &H28, &H29, &H2A                       ' date, time, datetime2
                Dim scale = If(t = &H28, 0, m(p)) : If t <> &H28 Then p += 1
                Dim n = m(p) : p += 1
                If n = 0 Then Return Nothing
                Dim tn = If(t = &H28, 0, n - If(t = &H2A, 3, 0))
                Dim time As Long = 0, days As Integer = 0
                For i = tn - 1 To 0 Step -1 : time = time * 256 + m(p + i) : Next
                For i = 2 To 0 Step -1 : If t <> &H29 Then days = days * 256 + m(p + tn + i)
                Next
                p += n
                Dim ticks = time * CLng(10 ^ (7 - scale))
                If t = &H29 Then Return New TimeSpan(ticks).ToString("c", Inv)
                Return New DateTime(1, 1, 1).AddDays(days).AddTicks(ticks).ToString("yyyy-MM-dd HH:mm:ss.fffffff", Inv)
            Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD     ' nvarchar, nchar, varchar, char, varbinary, binary
                Dim max = BitConverter.ToUInt16(m, p) : p += 2
                If t <> &HA5 AndAlso t <> &HAD Then p += 5
                Dim b As Byte()
                If max = &HFFFF Then                    ' (max): chunks up to a zero-length one
                    If BitConverter.ToUInt64(m, p) = ULong.MaxValue Then p += 8 : Return Nothing
                    p += 8
                    Dim ms As New MemoryStream()
                    Do
                        Dim n = BitConverter.ToInt32(m, p) : p += 4
                        If n = 0 Then Exit Do
                        ms.Write(m, p, n) : p += n
                    Loop
                    b = ms.ToArray()
                Else
                    Dim n = BitConverter.ToUInt16(m, p) : p += 2
                    If n = &HFFFF Then Return Nothing
                    b = m.Skip(p).Take(n).ToArray() : p += n
                End If
                If t = &HA5 OrElse t = &HAD Then Return "\x" & Convert.ToHexString(b)
                Return If(t = &HE7 OrElse t = &HEF, Encoding.Unicode.GetString(b), Encoding.Latin1.GetString(b))
            Case &H63, &H23                             ' ntext, text
                p += 4 + 5
                Dim n = BitConverter.ToInt32(m, p) : p += 4
                If n = -1 Then Return Nothing
                p += n
                Return If(t = &H63, Encoding.Unicode.GetString(m, p - n, n), Encoding.Latin1.GetString(m, p - n, n))
        End Select
        ' A parameter of any other type, such as datetimeoffset or xml, fails the whole call,
        ' though SQL Server accepts such parameters.
        Throw New Exception("parameter type 0x" & t.ToString("X2") & " is not served")
    End Function

    ' Runs a batch statement by statement: a result set or a row count for each, a PostgreSQL error as an ERROR token.
    Sub Execute(sql As String, prms As Dictionary(Of String, Object))
        Dim mark = 0L                                   ' where the statement being run began its tokens
        Try
            If pg.State <> Data.ConnectionState.Open Then OpenPg()
            For Each st In TSql.Rewrite(sql, prms)
                mark = out.Length
                Using cmd As New NpgsqlCommand(st.Text, pg)
                    For Each v In st.Values
                        cmd.Parameters.Add(New NpgsqlParameter With {.NpgsqlDbType = NpgsqlDbType.Unknown, .Value = If(v, DBNull.Value)})
                    Next
                    Using r = cmd.ExecuteReader()
                        If r.FieldCount = 0 Then
                            r.Close()
                            If r.RecordsAffected >= 0 Then Done(&H11, &HC3, r.RecordsAffected) Else Done(1, 0, 0)
                            Continue For
                        End If
                        Dim rows As New List(Of Object())
                        Do While r.Read()
                            Dim row(r.FieldCount - 1) As Object
                            r.GetValues(row)
                            rows.Add(row)
                        Loop
                        WriteResult(r, rows)
                        Done(&H11, &HC1, rows.Count)
                    End Using
                End Using
            Next
            Done(0, 0, 0)
        Catch ex As Exception
            out.SetLength(mark)
            ErrorToken(50000, If(TypeOf ex Is PostgresException, CType(ex, PostgresException).MessageText, ex.Message))
            Done(2, 0, 0)
        End Try
        Flush()
    End Sub

    ' COLMETADATA and ROW tokens: int, smallint, bigint, real, float, numeric, nvarchar, datetime, bit.
    Sub WriteResult(r As NpgsqlDataReader, rows As List(Of Object()))
        Dim n = r.FieldCount, kind(n - 1) As String, scale(n - 1) As Integer, wide(n - 1) As Boolean
        W8(&H81) : W16(n)
        For i = 0 To n - 1
            Dim ft = r.GetFieldType(i)
            ' Any PostgreSQL type outside this list, such as uuid or bytea, is sent as nvarchar
            ' text, and a PostgreSQL date goes out as datetime at midnight, where SQL Server would
            ' send each column in its own type.
            kind(i) = If(ft Is GetType(Integer), "i4", If(ft Is GetType(Short), "i2", If(ft Is GetType(Long), "i8", If(ft Is GetType(Single), "f4",
                      If(ft Is GetType(Double), "f8", If(ft Is GetType(Decimal), "dec", If(ft Is GetType(DateTime) OrElse ft Is GetType(DateOnly), "dt", If(ft Is GetType(Boolean), "bit", "str"))))))))
            For Each row In rows
                If TypeOf row(i) Is Decimal Then scale(i) = Math.Max(scale(i), CDec(row(i)).Scale)
                If kind(i) = "str" AndAlso row(i) IsNot DBNull.Value AndAlso ToText(row(i)).Length > 4000 Then wide(i) = True
            Next
            W32(0) : W16(1)
            Select Case kind(i)
                Case "i4" : W8(&H26) : W8(4)
                Case "i2" : W8(&H26) : W8(2)
                Case "i8" : W8(&H26) : W8(8)
                Case "f4" : W8(&H6D) : W8(4)
                Case "f8" : W8(&H6D) : W8(8)
                ' Each decimal column is declared with precision 38 and the largest scale found
                ' among its rows, not with the precision and scale of its definition as SQL Server
                ' reports them.
                Case "dec" : W8(&H6C) : W8(17) : W8(38) : W8(scale(i))
                Case "dt" : W8(&H6F) : W8(8)
                Case "bit" : W8(&H68) : W8(1)
                Case Else : W8(&HE7) : W16(If(wide(i), &HFFFF, 8000)) : WB(Collation)
            End Select
            Dim name = r.GetName(i)
            BVarChar(If(name = "?column?", "", If(name.Length > 128, name.Substring(0, 128), name)))
        Next
        For Each row In rows
            W8(&HD1)
            For i = 0 To n - 1
                Dim v = row(i)
                If v Is DBNull.Value Then
                    If kind(i) <> "str" Then W8(0) Else If wide(i) Then W64(-1) Else W16(&HFFFF)
                    Continue For
                End If
                Select Case kind(i)
                    Case "i4" : W8(4) : WB(BitConverter.GetBytes(CInt(v)))
                    Case "i2" : W8(2) : WB(BitConverter.GetBytes(CShort(v)))
                    Case "i8" : W8(8) : WB(BitConverter.GetBytes(CLng(v)))
                    Case "f4" : W8(4) : WB(BitConverter.GetBytes(CSng(v)))
                    Case "f8" : W8(8) : WB(BitConverter.GetBytes(CDbl(v)))
                    Case "bit" : W8(1) : W8(If(CBool(v), 1, 0))
                    Case "dec"
                        Dim d = CDec(v), bits = Decimal.GetBits(d)
                        Dim mag = (New BigInteger(bits(2) And &HFFFFFFFFL) << 64) + (New BigInteger(bits(1) And &HFFFFFFFFL) << 32) + (bits(0) And &HFFFFFFFFL)
                        mag *= BigInteger.Pow(10, scale(i) - d.Scale)
                        Dim b(15) As Byte, mb = mag.ToByteArray()
                        Array.Copy(mb, b, Math.Min(16, mb.Length))
                        W8(17) : W8(If(d < 0, 0, 1)) : WB(b)
                    Case "dt"
                        Dim d = If(TypeOf v Is DateOnly, CType(v, DateOnly).ToDateTime(TimeOnly.MinValue), CDate(v))
                        If d.Kind = DateTimeKind.Utc Then d = d.ToLocalTime()
                        Dim days = (d.Date - New DateTime(1900, 1, 1)).Days
                        Dim t300 = CLng(Math.Round(d.TimeOfDay.Ticks * 3 / 100000.0))
                        If t300 >= 300L * 86400 Then days += 1 : t300 = 0
                        W8(8) : W32(days) : W32(t300)
                    Case Else
                        Dim b = Encoding.Unicode.GetBytes(ToText(v))
                        If wide(i) Then
                            W64(b.Length)
                            If b.Length > 0 Then W32(b.Length) : WB(b)
                            W32(0)
                        Else
                            W16(b.Length) : WB(b)
                        End If
                End Select
            Next
        Next
    End Sub

    ''' <summary>
    ''' A byte array goes out as hexadecimal text in an nvarchar column, where SQL Server would send
    ''' binary data.
    ''' </summary>
    Shared Function ToText(v As Object) As String
        If TypeOf v Is Byte() Then Return Convert.ToHexString(CType(v, Byte()))
        Return Convert.ToString(v, Inv)
    End Function
End Class

' The T-SQL rewriting: [names] and "names" lower-cased and quoted, dbo. dropped, N'..' to '..', like to ilike,
' @names to $n, convert(...) to cast/to_char, select top n to limit n, SET option ON/OFF skipped, a time alone
' compared with a value ('00:00:00', VB's text of an empty Date) on day 0 (1900-01-01); ; splits statements.
Module TSql
    Structure Statement
        Public Text As String, Values As List(Of Object)
    End Structure

    Function Rewrite(sql As String, prms As Dictionary(Of String, Object)) As List(Of Statement)
        Dim result As New List(Of Statement), toks As New List(Of String), i = 0
        Do
            If i >= sql.Length OrElse sql(i) = ";"c Then
                Dim st = Finish(toks, prms)
                If st.Text IsNot Nothing Then result.Add(st)
                toks = New List(Of String)
                If i >= sql.Length Then Exit Do
                i += 1 : Continue Do
            End If
            Dim c = sql(i), j = i + 1
            If Char.IsWhiteSpace(c) Then
                Do While j < sql.Length AndAlso Char.IsWhiteSpace(sql(j)) : j += 1 : Loop
                If toks.Count > 0 AndAlso toks(toks.Count - 1) <> " " Then toks.Add(" ")
            ElseIf c = "-"c AndAlso j < sql.Length AndAlso sql(j) = "-"c Then
                Do While j < sql.Length AndAlso sql(j) <> vbLf : j += 1 : Loop
            ElseIf c = "/"c AndAlso j < sql.Length AndAlso sql(j) = "*"c Then
                j = sql.IndexOf("*/", j + 1) : j = If(j < 0, sql.Length, j + 2)
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso j < sql.Length AndAlso sql(j) = "'"c) Then
                Dim start = If(c = "'"c, i, j)
                j = start + 1
                Do While j < sql.Length
                    If sql(j) = "'"c Then
                        If j + 1 < sql.Length AndAlso sql(j + 1) = "'"c Then j += 1 Else Exit Do
                    End If
                    j += 1
                Loop
                j = Math.Min(j + 1, sql.Length)
                toks.Add(sql.Substring(start, j - start))
            ElseIf c = "["c OrElse c = """"c Then
                j = sql.IndexOf(If(c = "["c, "]"c, """"c), j) : If j < 0 Then j = sql.Length
                toks.Add("""" & sql.Substring(i + 1, j - i - 1).ToLowerInvariant().Replace("""", """""") & """")
                j = Math.Min(j + 1, sql.Length)
            ElseIf Char.IsLetterOrDigit(c) OrElse c = "_"c OrElse c = "@"c OrElse c = "#"c Then
                Do While j < sql.Length AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c OrElse sql(j) = "@"c OrElse sql(j) = "#"c OrElse sql(j) = "$"c) : j += 1 : Loop
                toks.Add(sql.Substring(i, j - i))
            Else
                toks.Add(c.ToString())
            End If
            i = j
        Loop
        Return result
    End Function

    ' One statement's tokens to PostgreSQL text and its parameter values; Text is Nothing for nothing to run.
    Function Finish(toks As List(Of String), prms As Dictionary(Of String, Object)) As Statement
        Dim st As New Statement With {.Values = New List(Of Object)}
        Dim used As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        For k = toks.Count - 1 To 0 Step -1
            Dim t = toks(k), low = t.ToLowerInvariant()
            If (low = "dbo" OrElse low = """dbo""") AndAlso k + 1 < toks.Count AndAlso toks(k + 1) = "." Then
                toks.RemoveRange(k, 2)
            ElseIf low = "like" Then
                toks(k) = "ilike"
            ElseIf low = "convert" Then
                ConvertCall(toks, k)
            ElseIf System.Text.RegularExpressions.Regex.IsMatch(t, "^'\d{1,2}:\d\d:\d\d'$") AndAlso k > 1 AndAlso "=<>".Contains(toks(If(toks(k - 1) = " ", k - 2, k - 1))) Then
                toks(k) = "'1900-01-01 " & t.Substring(1)      ' compared with a date, a time alone is that time on day 0
            End If
        Next
        Dim sig = toks.Where(Function(t) t <> " ").Select(Function(t) t.ToLowerInvariant()).ToList()
        If sig.Count = 0 Then Return st
        ' A SET option with ON or OFF is dropped without running and yields no DONE token, so it
        ' has no effect, unlike on SQL Server.
        If sig.Count = 3 AndAlso sig(0) = "set" AndAlso (sig(2) = "on" OrElse sig(2) = "off") Then Return st
        Dim limit = ""
        If sig(0) = "select" Then
            Dim k = toks.FindIndex(Function(t) t.Equals("top", StringComparison.OrdinalIgnoreCase))
            Dim n = If(k >= 0, toks.FindIndex(k + 1, Function(t) t <> " "), -1)
            ' TOP followed by anything but a plain number, such as (5), a variable or a PERCENT
            ' clause, is left in place for PostgreSQL to reject, though SQL Server accepts these
            ' forms.
            If n > 0 AndAlso (sig(1) = "top" OrElse (sig(1) = "distinct" AndAlso sig(2) = "top")) AndAlso IsNumeric(toks(n)) Then
                limit = " limit " & toks(n)
                toks.RemoveRange(k, n - k + 1)
            End If
        End If
        For k = 0 To toks.Count - 1
            If prms IsNot Nothing AndAlso toks(k).StartsWith("@") AndAlso prms.ContainsKey(toks(k)) Then
                If Not used.ContainsKey(toks(k)) Then st.Values.Add(prms(toks(k))) : used(toks(k)) = st.Values.Count
                toks(k) = "$" & used(toks(k))
            End If
        Next
        st.Text = String.Concat(toks) & limit
        Return st
    End Function

    ' convert(type, x[, style]) at toks(k): style 111 gives yyyy/mm/dd, 8 or 108 hh:mi:ss, else a cast.
    Sub ConvertCall(toks As List(Of String), k As Integer)
        Dim o = k + 1
        If o < toks.Count AndAlso toks(o) = " " Then o += 1
        If o >= toks.Count OrElse toks(o) <> "(" Then Return
        Dim args As New List(Of String), cur As New StringBuilder(), depth = 0, e = o
        Do While e < toks.Count
            Dim t = toks(e)
            If t = "(" Then depth += 1
            If t = ")" Then depth -= 1
            If depth = 0 Then Exit Do
            If t = "," AndAlso depth = 1 Then
                args.Add(cur.ToString()) : cur.Clear()
            ElseIf e > o Then
                cur.Append(t)
            End If
            e += 1
        Loop
        args.Add(cur.ToString())
        If args.Count < 2 OrElse e >= toks.Count Then Return
        Dim typ = args(0).Trim().ToLowerInvariant().Replace("nvarchar", "varchar").Replace("datetime", "timestamp")
        Dim style = If(args.Count > 2, args(2).Trim(), "")
        Dim rep = "cast(" & args(1) & " as " & typ & ")"
        If typ.Contains("char") AndAlso style = "111" Then rep = "to_char(" & args(1) & ", 'YYYY/MM/DD')"
        If typ.Contains("char") AndAlso (style = "8" OrElse style = "108") Then rep = "to_char(" & args(1) & ", 'HH24:MI:SS')"
        toks.RemoveRange(k, e - k + 1)
        toks.Insert(k, rep)
    End Sub
End Module
