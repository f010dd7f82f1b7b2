' Stand-in for classic ADO (the ADODB COM library) as the clinic program uses it over the SQLOLEDB provider:
' Connection, Recordset, Fields/Field, Command, Parameters/Parameter and the enums the code names, with ADO's
' numeric values (the code also passes plain numbers such as 2, 3). It reaches SQL Server through
' System.Data.SqlClient. A Recordset is a client-side table read in full at Open (exact RecordCount); AddNew,
' field edits and Update become parameterised INSERT/UPDATE statements on the one table the SELECT reads, an
' edited row being found by its original values. ADO's errors are thrown with ADO's descriptions.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions

Namespace ADODB

    Public Enum CursorLocationEnum
        adUseServer = 2
        adUseClient = 3
    End Enum

    Public Enum CursorTypeEnum
        adOpenUnspecified = -1
        adOpenDynamic = 2
    End Enum

    Public Enum LockTypeEnum
        adLockUnspecified = -1
        adLockReadOnly = 1
        adLockOptimistic = 3
    End Enum

    Public Enum DataTypeEnum
        adInteger = 3
        adDBDate = 133
        adDBTimeStamp = 135
        adVarWChar = 202
    End Enum

    Public Enum ParameterDirectionEnum
        adParamInput = 1
    End Enum

    Public Enum SearchDirectionEnum
        adSearchForward = 1
    End Enum

    Friend NotInheritable Class Ado
        Public Shared Function Fail(ByVal description As String) As Exception
            Return New InvalidOperationException(description)
        End Function

        Public Shared ReadOnly Property Closed As Exception
            Get
                Return Fail("Operation is not allowed when the object is closed.")
            End Get
        End Property

        ' A value converted to a column's type as ADO converts a value assigned to a Field.
        Public Shared Function ToType(ByVal v As Object, ByVal t As Type) As Object
            If TypeOf v Is Field Then v = DirectCast(v, Field).Value
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
            Select Case Type.GetTypeCode(t)
                Case TypeCode.String : Return CStr(v)
                Case TypeCode.Int32 : Return CInt(v)
                Case TypeCode.Int16 : Return CShort(v)
                Case TypeCode.Int64 : Return CLng(v)
                Case TypeCode.Byte : Return CByte(v)
                Case TypeCode.Single : Return CSng(v)
                Case TypeCode.Double : Return CDbl(v)
                Case TypeCode.Decimal : Return CDec(v)
                Case TypeCode.Boolean : Return CBool(v)
                Case TypeCode.DateTime : Return CDate(v)
                Case Else : Return v
            End Select
        End Function

        ' A SqlClient parameter typed from its .NET value; a NULL takes the type of its column.
        Public Shared Function Param(ByVal name As String, ByVal v As Object, ByVal t As Type) As SqlParameter
            Dim p As New SqlParameter(name, v)
            If TypeOf v Is DBNull Then
                Select Case Type.GetTypeCode(t)
                    Case TypeCode.Int32 : p.SqlDbType = SqlDbType.Int
                    Case TypeCode.Int16 : p.SqlDbType = SqlDbType.SmallInt
                    Case TypeCode.Int64 : p.SqlDbType = SqlDbType.BigInt
                    Case TypeCode.Byte : p.SqlDbType = SqlDbType.TinyInt
                    Case TypeCode.Single : p.SqlDbType = SqlDbType.Real
                    Case TypeCode.Double : p.SqlDbType = SqlDbType.Float
                    Case TypeCode.Decimal : p.SqlDbType = SqlDbType.Decimal
                    Case TypeCode.Boolean : p.SqlDbType = SqlDbType.Bit
                    Case TypeCode.DateTime : p.SqlDbType = SqlDbType.DateTime
                    Case Else : p.SqlDbType = SqlDbType.NVarChar
                End Select
            End If
            Return p
        End Function
    End Class

    Public Class Connection
        Private cn As SqlConnection

        ''' <summary>
        ''' Stored but never read here: every Recordset is read in full at Open whatever this is set
        ''' to, while ADO uses it to choose a server or client cursor.
        ''' </summary>
        Public Property CursorLocation As CursorLocationEnum = CursorLocationEnum.adUseServer
        Public Property CommandTimeout As Integer = 30

        Public ReadOnly Property State As Integer
            Get
                Return If(cn Is Nothing, 0, 1)
            End Get
        End Property

        ' "Provider=SQLOLEDB.1;Password=..;Persist Security Info=True;User ID=sa;Initial Catalog= X;Data Source=Y"
        Public Sub Open(ByVal ConnectionString As String)
            If cn IsNot Nothing Then Throw Ado.Fail("Operation is not allowed when the object is open.")
            Dim b As New SqlConnectionStringBuilder(), provider = ""
            For Each part In ConnectionString.Split(";"c)
                Dim i = part.IndexOf("="c)
                If i < 0 Then Continue For
                Dim value = part.Substring(i + 1).Trim()
                ' Only the provider and these four keys are read. Any other key, such as
                ' Integrated Security, is dropped, while ADO hands the whole string to the
                ' provider.
                Select Case part.Substring(0, i).Trim().ToLowerInvariant()
                    Case "provider" : provider = value
                    Case "data source" : b.DataSource = value
                    Case "initial catalog" : b.InitialCatalog = value
                    Case "user id" : b.UserID = value
                    Case "password" : b.Password = value
                End Select
            Next
            ' Any provider but SQLOLEDB fails here, while ADO opens any installed OLE DB provider.
            If Not provider.StartsWith("SQLOLEDB", StringComparison.OrdinalIgnoreCase) Then
                Throw Ado.Fail("Provider cannot be found. It may not be properly installed.")
            End If
            Dim c As New SqlConnection(b.ConnectionString)
            c.Open()
            cn = c
        End Sub

        ''' <summary>
        ''' Returns nothing here; ADO's Connection.Execute returns a Recordset.
        ''' </summary>
        Public Sub Execute(ByVal CommandText As String)
            Using c = NewCommand(CommandText)
                c.ExecuteNonQuery()
            End Using
        End Sub

        Public Sub Close()
            If cn Is Nothing Then Throw Ado.Closed
            cn.Close()
            cn = Nothing
        End Sub

        Friend Function NewCommand(ByVal text As String) As SqlCommand
            If cn Is Nothing Then Throw Ado.Closed
            Return New SqlCommand(text, cn) With {.CommandTimeout = CommandTimeout}
        End Function
    End Class

    Public Class Recordset
        Private cn As Connection
        Private opened, updatable As Boolean
        Private selectText As String
        Friend ReadOnly Names As New List(Of String), Types As New List(Of Type)
        Private ReadOnly rows As New List(Of Object())
        Private pos As Integer
        ' A pending change of the current row: a new row (adding, with the row that was current before it) or
        ' an edit (original holds the row as read); changed marks the fields assigned.
        Private adding As Boolean, posBeforeAdd As Integer
        Private original As Object()
        Private changed As Boolean()

        Public ReadOnly Property Fields As Fields

        Public Sub New()
            Fields = New Fields(Me)
        End Sub

        ' Source: a SELECT or a Command (whose connection serves when none is given). A statement that returns
        ' no rows leaves the Recordset closed, as in ADO. LockType 2 (pessimistic) and above allows updates.
        Public Sub Open(Optional ByVal Source As Object = Nothing, Optional ByVal ActiveConnection As Object = Nothing,
                        Optional ByVal CursorType As CursorTypeEnum = CursorTypeEnum.adOpenUnspecified,
                        Optional ByVal LockType As LockTypeEnum = LockTypeEnum.adLockUnspecified)
            If opened Then Throw Ado.Fail("Operation is not allowed when the object is open.")
            Dim cmd = TryCast(Source, Command)
            Dim conn = TryCast(ActiveConnection, Connection)
            If conn Is Nothing AndAlso cmd IsNot Nothing Then conn = cmd.ActiveConnection
            If conn Is Nothing Then
                Throw Ado.Fail("The connection cannot be used to perform this operation. It is either closed or invalid in this context.")
            End If
            Names.Clear() : Types.Clear() : rows.Clear()
            ' CursorType is never used and all rows are read at Open, while an ADO dynamic cursor
            ' can show rows that other users change afterwards.
            Using c = If(cmd IsNot Nothing, cmd.ToSql(conn), conn.NewCommand(CStr(Source)))
                Using r = c.ExecuteReader()
                    Do While r.FieldCount = 0
                        If Not r.NextResult() Then Return
                    Loop
                    For i = 0 To r.FieldCount - 1
                        Names.Add(r.GetName(i))
                        Types.Add(r.GetFieldType(i))
                    Next
                    While r.Read()
                        Dim v(r.FieldCount - 1) As Object
                        r.GetValues(v)
                        rows.Add(v)
                    End While
                End Using
            End Using
            cn = conn
            selectText = If(cmd IsNot Nothing, cmd.CommandText, CStr(Source))
            updatable = LockType > LockTypeEnum.adLockReadOnly
            pos = 0
            opened = True
        End Sub

        Public ReadOnly Property State As Integer
            Get
                Return If(opened, 1, 0)
            End Get
        End Property

        Public ReadOnly Property RecordCount As Integer
            Get
                CheckOpen()
                ' Always the exact count here; ADO gives -1 when it cannot tell, as with its
                ' default forward-only server cursor.
                Return rows.Count
            End Get
        End Property

        Public ReadOnly Property EOF As Boolean
            Get
                CheckOpen()
                Return rows.Count = 0 OrElse pos >= rows.Count
            End Get
        End Property

        Public ReadOnly Property BOF As Boolean
            Get
                CheckOpen()
                Return rows.Count = 0 OrElse pos < 0
            End Get
        End Property

        ' rs("x") and rs!x give the Field, or DBNull.Value when its value is NULL, so that IsDBNull(rs!x) holds;
        ' rs("x").Value then still reads DBNull (late binding finds DBNull's shared Value). rs!x = v assigns.
        Default Public Property Item(ByVal Index As Object) As Object
            Get
                Dim f = Fields(Index)
                If TypeOf f.Value Is DBNull Then Return DBNull.Value
                Return f
            End Get
            Set(ByVal value As Object)
                Fields(Index).Value = value
            End Set
        End Property

        Public Sub MoveNext()
            If EOF Then Throw NoCurrentRecord()
            SavePending()
            pos += 1
        End Sub

        ' On an empty Recordset MoveFirst and MoveLast are errors, as in ADO.
        Public Sub MoveFirst()
            If RecordCount = 0 Then Throw NoCurrentRecord()
            SavePending()
            pos = 0
        End Sub

        Public Sub MoveLast()
            If RecordCount = 0 Then Throw NoCurrentRecord()
            SavePending()
            pos = rows.Count - 1
        End Sub

        ' Past the last row gives EOF, before the first BOF; moving on from EOF (or back from BOF) is an error.
        Public Sub Move(ByVal NumRecords As Integer)
            If (NumRecords > 0 AndAlso EOF) OrElse (NumRecords < 0 AndAlso BOF) Then Throw NoCurrentRecord()
            SavePending()
            pos = Math.Min(Math.Max(pos + NumRecords, -1), rows.Count)
        End Sub

        ' Criteria "col = 5" or "col = 'text'" (text compared ignoring case), searched forward from the current
        ' row; no match leaves the Recordset at EOF.
        Public Sub Find(ByVal Criteria As String, Optional ByVal SkipRecords As Integer = 0,
                        Optional ByVal SearchDirection As SearchDirectionEnum = SearchDirectionEnum.adSearchForward)
            CheckOpen()
            ' Only one "column = value" criterion is accepted, while ADO's Find also takes <, >,
            ' <=, >=, <> and LIKE.
            Dim m = Regex.Match(Criteria, "^\s*\[?(\w+)\]?\s*=\s*(?:'((?:[^']|'')*)'|(\S+))\s*$")
            If Not m.Success Then
                Throw Ado.Fail("Arguments are of the wrong type, are out of acceptable range, or are in conflict with one another.")
            End If
            Dim col = Fields.IndexOf(m.Groups(1).Value)
            SavePending()
            Dim i = Math.Max(pos + SkipRecords, 0)
            Do While i < rows.Count
                Dim v = rows(i)(col)
                If m.Groups(2).Success Then
                    If Not TypeOf v Is DBNull AndAlso String.Equals(CStr(v), m.Groups(2).Value.Replace("''", "'"), StringComparison.OrdinalIgnoreCase) Then Exit Do
                ElseIf Not TypeOf v Is DBNull AndAlso IsNumeric(v) AndAlso CDbl(v) = Double.Parse(m.Groups(3).Value, CultureInfo.InvariantCulture) Then
                    Exit Do
                End If
                i += 1
            Loop
            pos = i
        End Sub

        Public Sub AddNew()
            CheckOpen()
            If Not updatable Then Throw NotUpdatable()
            SavePending()
            Dim r(Names.Count - 1) As Object
            For i = 0 To r.Length - 1
                r(i) = DBNull.Value
            Next
            posBeforeAdd = pos
            rows.Add(r)
            pos = rows.Count - 1
            adding = True
            changed = New Boolean(r.Length - 1) {}
        End Sub

        Public Sub Update()
            CheckOpen()
            SavePending()
        End Sub

        ' Unsaved changes are dropped.
        Public Sub Close()
            ' Pending changes are discarded here without error, while ADO raises an error when
            ' Close is called during an edit.
            CheckOpen()
            adding = False
            original = Nothing
            Names.Clear() : Types.Clear() : rows.Clear()
            cn = Nothing
            opened = False
        End Sub

        Friend Function GetValue(ByVal i As Integer) As Object
            Return CurrentRow()(i)
        End Function

        Friend Sub SetValue(ByVal i As Integer, ByVal value As Object)
            Dim r = CurrentRow()
            If Not updatable Then Throw NotUpdatable()
            If Not adding AndAlso original Is Nothing Then
                original = CType(r.Clone(), Object())
                changed = New Boolean(r.Length - 1) {}
            End If
            r(i) = Ado.ToType(value, Types(i))
            changed(i) = True
        End Sub

        ' Writes the pending new row (INSERT of the assigned fields) or edit (UPDATE of the assigned fields, the
        ' row found by all its original values). On failure the row goes back to what it was and the error is
        ' thrown on.
        Private Sub SavePending()
            If Not adding AndAlso original Is Nothing Then Return
            Dim r = rows(pos)
            Try
                Dim ps As New List(Of SqlParameter), text As String
                If adding Then
                    Dim cols As New List(Of String), vals As New List(Of String)
                    For i = 0 To r.Length - 1
                        If changed(i) Then
                            cols.Add("[" & Names(i) & "]")
                            vals.Add(AddParam(ps, r(i), Types(i)))
                        End If
                    Next
                    text = "INSERT INTO " & SourceTable() &
                        If(cols.Count = 0, " DEFAULT VALUES", " (" & String.Join(", ", cols) & ") VALUES (" & String.Join(", ", vals) & ")")
                Else
                    Dim sets As New List(Of String), wheres As New List(Of String)
                    For i = 0 To r.Length - 1
                        If changed(i) Then sets.Add("[" & Names(i) & "] = " & AddParam(ps, r(i), Types(i)))
                        wheres.Add("[" & Names(i) & "]" & If(TypeOf original(i) Is DBNull, " IS NULL", " = " & AddParam(ps, original(i), Types(i))))
                    Next
                    text = "UPDATE " & SourceTable() & " SET " & String.Join(", ", sets) & " WHERE " & String.Join(" AND ", wheres)
                End If
                Using c = cn.NewCommand(text)
                    c.Parameters.AddRange(ps.ToArray())
                    If c.ExecuteNonQuery() = 0 Then
                        Throw Ado.Fail("Row cannot be located for updating. Some values may have been changed since it was last read.")
                    End If
                End Using
            Catch
                If adding Then
                    rows.RemoveAt(pos)
                    pos = posBeforeAdd
                Else
                    rows(pos) = original
                End If
                Throw
            Finally
                adding = False
                original = Nothing
            End Try
        End Sub

        Private Shared Function AddParam(ByVal ps As List(Of SqlParameter), ByVal v As Object, ByVal t As Type) As String
            Dim name = "@p" & ps.Count
            ps.Add(Ado.Param(name, v, t))
            Return name
        End Function

        ' The one table after FROM in the SELECT; a join is not one table.
        Private Function SourceTable() As String
            Dim m = Regex.Match(selectText, "\bfrom\s+(\[[^\]]+\]|[\w.]+)", RegexOptions.IgnoreCase)
            If Not m.Success OrElse Regex.IsMatch(selectText, "\bjoin\b", RegexOptions.IgnoreCase) Then
                Throw Ado.Fail("Insufficient base table information for updating or refreshing.")
            End If
            Dim t = m.Groups(1).Value
            Return If(t.StartsWith("[") OrElse t.Contains("."), t, "[" & t & "]")
        End Function

        Private Function CurrentRow() As Object()
            If EOF OrElse BOF Then Throw NoCurrentRecord()
            Return rows(pos)
        End Function

        Private Sub CheckOpen()
            If Not opened Then Throw Ado.Closed
        End Sub

        Private Shared Function NoCurrentRecord() As Exception
            Return Ado.Fail("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.")
        End Function

        Private Shared Function NotUpdatable() As Exception
            Return Ado.Fail("Current Recordset does not support updating. This may be a limitation of the provider, or of the selected locktype.")
        End Function
    End Class

    Public Class Fields
        Private ReadOnly rs As Recordset

        Friend Sub New(ByVal owner As Recordset)
            rs = owner
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return rs.Names.Count
            End Get
        End Property

        ' By name (ignoring case) or by ordinal.
        Default Public ReadOnly Property Item(ByVal Index As Object) As Field
            Get
                Return New Field(rs, IndexOf(Index))
            End Get
        End Property

        Friend Function IndexOf(ByVal Index As Object) As Integer
            If TypeOf Index Is String Then
                Dim i = rs.Names.FindIndex(Function(n) String.Equals(n, CStr(Index), StringComparison.OrdinalIgnoreCase))
                If i >= 0 Then Return i
            ElseIf IsNumeric(Index) AndAlso CInt(Index) >= 0 AndAlso CInt(Index) < rs.Names.Count Then
                Return CInt(Index)
            End If
            Throw Ado.Fail("Item cannot be found in the collection corresponding to the requested name or ordinal.")
        End Function
    End Class

    ' A field of the current row. Through IConvertible, VB's late-bound conversions (CDate, CLng, Val, assignment to a
    ' String...) see the Field as its value, as VB6 code reading rs!x expects.
    Public Class Field
        Implements IConvertible
        Private ReadOnly rs As Recordset, index As Integer

        Friend Sub New(ByVal owner As Recordset, ByVal i As Integer)
            rs = owner
            index = i
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return rs.Names(index)
            End Get
        End Property

        Public Property Value As Object
            Get
                Return rs.GetValue(index)
            End Get
            Set(ByVal v As Object)
                rs.SetValue(index, v)
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return Convert.ToString(Value)
        End Function

        ' VB's late-bound + takes no IConvertible; shift2 adds to rs!x.
        Public Shared Operator +(ByVal a As Field, ByVal b As Object) As Object
            Return a.Value + b
        End Operator

        Private Function TypeCodeOf() As TypeCode Implements IConvertible.GetTypeCode
            Return Convert.GetTypeCode(Value)
        End Function
        Private Function AsBoolean(p As IFormatProvider) As Boolean Implements IConvertible.ToBoolean
            Return Convert.ToBoolean(Value, p)
        End Function
        Private Function AsChar(p As IFormatProvider) As Char Implements IConvertible.ToChar
            Return Convert.ToChar(Value, p)
        End Function
        Private Function AsSByte(p As IFormatProvider) As SByte Implements IConvertible.ToSByte
            Return Convert.ToSByte(Value, p)
        End Function
        Private Function AsByte(p As IFormatProvider) As Byte Implements IConvertible.ToByte
            Return Convert.ToByte(Value, p)
        End Function
        Private Function AsInt16(p As IFormatProvider) As Short Implements IConvertible.ToInt16
            Return Convert.ToInt16(Value, p)
        End Function
        Private Function AsUInt16(p As IFormatProvider) As UShort Implements IConvertible.ToUInt16
            Return Convert.ToUInt16(Value, p)
        End Function
        Private Function AsInt32(p As IFormatProvider) As Integer Implements IConvertible.ToInt32
            Return Convert.ToInt32(Value, p)
        End Function
        Private Function AsUInt32(p As IFormatProvider) As UInteger Implements IConvertible.ToUInt32
            Return Convert.ToUInt32(Value, p)
        End Function
        Private Function AsInt64(p As IFormatProvider) As Long Implements IConvertible.ToInt64
            Return Convert.ToInt64(Value, p)
        End Function
        Private Function AsUInt64(p As IFormatProvider) As ULong Implements IConvertible.ToUInt64
            Return Convert.ToUInt64(Value, p)
        End Function
        Private Function AsSingle(p As IFormatProvider) As Single Implements IConvertible.ToSingle
            Return Convert.ToSingle(Value, p)
        End Function
        Private Function AsDouble(p As IFormatProvider) As Double Implements IConvertible.ToDouble
            Return Convert.ToDouble(Value, p)
        End Function
        Private Function AsDecimal(p As IFormatProvider) As Decimal Implements IConvertible.ToDecimal
            Return Convert.ToDecimal(Value, p)
        End Function
        Private Function AsDateTime(p As IFormatProvider) As Date Implements IConvertible.ToDateTime
            Return Convert.ToDateTime(Value, p)
        End Function
        Private Function AsString(p As IFormatProvider) As String Implements IConvertible.ToString
            Return Convert.ToString(Value, p)
        End Function
        Private Function AsType(t As Type, p As IFormatProvider) As Object Implements IConvertible.ToType
            Return Convert.ChangeType(Value, t, p)
        End Function
    End Class

    Public Class Command
        Public Property ActiveConnection As Connection
        Public Property CommandText As String
        Public ReadOnly Property Parameters As New Parameters()

        Public Function CreateParameter(Optional ByVal Name As String = "", Optional ByVal Type As DataTypeEnum = 0,
                                        Optional ByVal Direction As ParameterDirectionEnum = ParameterDirectionEnum.adParamInput,
                                        Optional ByVal Size As Integer = 0, Optional ByVal Value As Object = Nothing) As Parameter
            ' Direction and Size are dropped here, while ADO keeps them on the Parameter.
            Return New Parameter With {.Name = Name, .Type = Type, .Value = Value}
        End Function

        ''' <summary>
        ''' Returns nothing here; ADO's Command.Execute returns a Recordset.
        ''' </summary>
        Public Sub Execute()
            Using c = ToSql(ActiveConnection)
                c.ExecuteNonQuery()
            End Using
        End Sub

        ' The ? marks outside quotes become @p0, @p1 ..., bound by position as ADO binds them.
        Friend Function ToSql(ByVal conn As Connection) As SqlCommand
            If conn Is Nothing Then
                Throw Ado.Fail("The connection cannot be used to perform this operation. It is either closed or invalid in this context.")
            End If
            Dim sb As New StringBuilder(), n = 0, quoted = False
            For Each ch In CommandText
                If ch = "'"c Then quoted = Not quoted
                If ch = "?"c AndAlso Not quoted Then
                    sb.Append("@p" & n)
                    n += 1
                Else
                    sb.Append(ch)
                End If
            Next
            If n > Parameters.Items.Count Then Throw Ado.Fail("No value given for one or more required parameters.")
            Dim c = conn.NewCommand(sb.ToString())
            For i = 0 To n - 1
                c.Parameters.Add(Parameters.Items(i).ToSql("@p" & i))
            Next
            Return c
        End Function
    End Class

    Public Class Parameters
        Friend ReadOnly Items As New List(Of Parameter)

        Public Sub Append(ByVal Object1 As Parameter)
            Items.Add(Object1)
        End Sub
    End Class

    Public Class Parameter
        Friend Name As String, Type As DataTypeEnum, Value As Object

        ' The value in the parameter's type; adDBDate carries the date alone, adDBTimeStamp the time too.
        Friend Function ToSql(ByVal sqlName As String) As SqlParameter
            Select Case Type
                Case DataTypeEnum.adInteger : Return Ado.Param(sqlName, Ado.ToType(Value, GetType(Integer)), GetType(Integer))
                Case DataTypeEnum.adDBDate
                    Dim v = Ado.ToType(Value, GetType(Date))
                    Return Ado.Param(sqlName, If(TypeOf v Is Date, CDate(v).Date, v), GetType(Date))
                Case DataTypeEnum.adDBTimeStamp : Return Ado.Param(sqlName, Ado.ToType(Value, GetType(Date)), GetType(Date))
                ' Any other declared type is sent here as a string, while ADO binds the type that
                ' was declared.
                Case Else : Return Ado.Param(sqlName, Ado.ToType(Value, GetType(String)), GetType(String))
            End Select
        End Function
    End Class

End Namespace
