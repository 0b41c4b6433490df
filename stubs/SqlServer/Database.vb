' Stand-in for Microsoft SQL Server (SQL Server can't run here). This file runs one connection's
' requests: each database is a SQLite file in the data folder; declared T-SQL column types are kept
' (SQLite's declared type, or __coltypes for identity columns) and give the result columns their types.
Imports System.Data
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions
Imports Microsoft.Data.Sqlite

Public Class Engine
    Implements ISchema, IDisposable

    Public Shared DataDir As String, Verbose As Boolean
    Public DbName As String
    Private db As SqliteConnection, loginDb As String, tran As SqliteTransaction, tranId As Long
    Private fmtOnly, browse As Boolean
    Private params As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
    Private schemaVersion As Long = -1
    Private ReadOnly columns As New Dictionary(Of String, (Decl As String, Key As Boolean))(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly textColumns As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    ' How often each database was dropped: a connection still on a dropped file opens the database anew.
    Private Shared ReadOnly Drops As New Concurrent.ConcurrentDictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
    Private dropsSeen As Integer

    Private Shared Function PathOf(name As String) As String
        Return Path.Combine(DataDir, name.ToLowerInvariant() & ".db")
    End Function

    Private Shared Function Q(name As String) As String
        Return """" & name.Replace("""", """""") & """"
    End Function

    ''' <summary>Makes an empty database file (master at start, and CREATE DATABASE).</summary>
    Public Shared Sub Create(name As String)
        Using c As New SqliteConnection("Data Source=" & PathOf(name) & ";Pooling=False")
            c.Open()
            Using cmd = c.CreateCommand()
                cmd.CommandText = "PRAGMA journal_mode=WAL; CREATE TABLE IF NOT EXISTS __coltypes (tbl TEXT COLLATE NOCASE, col TEXT COLLATE NOCASE, typ TEXT)"
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Public Sub Use(name As String)
        If Not File.Exists(PathOf(name)) Then Throw New SqlError(911, "Database '" & name & "' does not exist. Make sure that the name is entered correctly.")
        db?.Dispose()
        tran = Nothing
        db = New SqliteConnection("Data Source=" & PathOf(name) & ";Pooling=False;Default Timeout=30")
        db.Open()
        db.CreateFunction("tsql_convert", New Func(Of Object(), Object)(AddressOf TSql.Convert), True)
        db.CreateFunction("tsql_now", Function() TSql.DateText(DateTime.Now))
        DbName = name : schemaVersion = -1 : dropsSeen = Drops.GetOrAdd(name, 0)
        Exec("CREATE TEMP VIEW info_tables AS SELECT '" & name & "' AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, name COLLATE NOCASE AS TABLE_NAME, 'BASE TABLE' AS TABLE_TYPE " &
             "FROM main.sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite%' AND name <> '__coltypes'")
        Exec("CREATE TEMP VIEW info_columns AS SELECT '" & name & "' AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, m.name COLLATE NOCASE AS TABLE_NAME, " &
             "p.name COLLATE NOCASE AS COLUMN_NAME, p.cid + 1 AS ORDINAL_POSITION, CASE WHEN p.""notnull"" THEN 'NO' ELSE 'YES' END AS IS_NULLABLE, " &
             "lower(rtrim(substr(coalesce(c.typ, p.type), 1, instr(coalesce(c.typ, p.type) || '(', '(') - 1))) AS DATA_TYPE " &
             "FROM main.sqlite_master m JOIN pragma_table_info(m.name) p LEFT JOIN main.__coltypes c ON c.tbl = m.name AND c.col = p.name " &
             "WHERE m.type = 'table' AND m.name NOT LIKE 'sqlite%' AND m.name <> '__coltypes'")
    End Sub

    ''' <summary>Nothing when the login's database opens, else the message for the client.</summary>
    Public Function Login(database As String) As String
        Try
            Use(If(String.IsNullOrEmpty(database), "master", database))
            loginDb = DbName
            Return Nothing
        Catch ex As SqlError
            Return "Cannot open database """ & database & """ requested by the login. The login failed."
        End Try
    End Function

    ''' <summary>A pooled connection taken again: back to the login's state.</summary>
    Public Sub Reset()
        tran?.Rollback() : tran = Nothing
        fmtOnly = False : browse = False
        If DbName <> loginDb OrElse Drops.GetOrAdd(DbName, 0) <> dropsSeen Then Use(loginDb)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        db?.Dispose()
    End Sub

    Private Function Exec(sql As String, ParamArray args As Object()) As Object
        Using cmd As New SqliteCommand(sql, db, tran)
            For k = 0 To args.Length - 1
                cmd.Parameters.AddWithValue("@p" & k, args(k))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>TransMgrReq: 5 begin, 7 commit, 8 rollback.</summary>
    Public Sub Transaction(request As Integer, w As TdsWriter)
        If Drops.GetOrAdd(DbName, 0) <> dropsSeen Then Use(DbName)
        Select Case request
            Case 5
                If tran IsNot Nothing Then Throw New SqlError(8509, "A transaction is already open on this connection.")
                tran = db.BeginTransaction(deferred:=True) : tranId += 1
                w.EnvChange(8, BitConverter.GetBytes(tranId), {})
            Case 7, 8
                If tran IsNot Nothing Then
                    If request = 7 Then tran.Commit() Else tran.Rollback()
                    tran.Dispose() : tran = Nothing
                End If
                w.EnvChange(CByte(If(request = 7, 9, 10)), {}, BitConverter.GetBytes(tranId))
        End Select
        w.Done(&HFD, 0, 0, 0)
    End Sub

    ''' <summary>Runs a batch (or sp_executesql's statement when inProc); False when it stopped on an error.</summary>
    Public Function Batch(sql As String, p As Dictionary(Of String, Object), w As TdsWriter, inProc As Boolean) As Boolean
        params = p
        If Verbose Then Console.WriteLine("[" & DbName & "] " & sql & If(p.Count > 0, "  -- " & String.Join(", ", p.Select(Function(kv) kv.Key & "=" & System.Convert.ToString(kv.Value, CultureInfo.InvariantCulture))), ""))
        Dim done As Byte = If(inProc, &HFF, &HFD), outer = (fmtOnly, browse)
        Try
            If Drops.GetOrAdd(DbName, 0) <> dropsSeen Then Use(DbName)
            Dim stmts = TSql.Split(TSql.Lex(sql))
            For i = 0 To stmts.Count - 1
                Statement(stmts(i), w, done, If(inProc OrElse i < stmts.Count - 1, 1, 0))
            Next
            If stmts.Count = 0 AndAlso Not inProc Then w.Done(&HFD, 0, 0, 0)
            Return True
        Catch ex As Exception
            ' Errors that are not mapped below keep SQLite's text and the number 50000. SQL Server
            ' gives each error its own number.
            Dim msg = ex.Message, num = If(TypeOf ex Is SqlError, CType(ex, SqlError).Number, 50000)
            msg = Regex.Replace(msg, "^SQLite Error \d+: '(.*)'\.$", "$1")
            Dim m = Regex.Match(msg, "(no such column|no such table|UNIQUE constraint failed): ([\w.]+)")
            If m.Success Then
                Dim name = m.Groups(2).Value.Split("."c)
                Select Case m.Groups(1).Value
                    Case "no such column" : num = 207 : msg = "Invalid column name '" & name.Last() & "'."
                    Case "no such table" : num = 208 : msg = "Invalid object name '" & name.Last() & "'."
                    ' Any UNIQUE failure gets number 2627 and a PRIMARY KEY message here, whether
                    ' it comes from a primary key or not. SQL Server names the constraint and
                    ' reports a unique constraint or unique index as such.
                    Case Else : num = 2627 : msg = "Violation of PRIMARY KEY constraint. Cannot insert duplicate key in object 'dbo." & name(0) & "'."
                End Select
            End If
            Console.Error.WriteLine("SQL error " & num & ": " & msg & vbLf & "  in: " & sql)
            w.Error(num, msg)
            If Not inProc Then w.Done(&HFD, 2, 0, 0)
            Return False
        Finally
            ' SET inside sp_executesql lasts until the call ends, as in SQL Server.
            If inProc Then fmtOnly = outer.fmtOnly : browse = outer.browse
        End Try
    End Function

    Private Sub Statement(toks As List(Of Tok), w As TdsWriter, done As Byte, more As Integer)
        Dim arg = If(toks.Count > 1, toks(1), New Tok("o"c, ""))
        If toks(0).Is("USE") Then
            Dim old = DbName
            Use(arg.Text)
            w.EnvChange(1, DbName, old)
        ElseIf toks(0).Is("SET") Then
            ' Only FMTONLY and NO_BROWSETABLE take effect. Any other SET, such as NOCOUNT or
            ' XACT_ABORT, is accepted and ignored. SQL Server applies it; NOCOUNT ON, for
            ' instance, leaves the row counts out of its DONE tokens.
            If arg.Is("FMTONLY") Then fmtOnly = toks.Last.Is("ON")
            If arg.Is("NO_BROWSETABLE") Then browse = toks.Last.Is("ON")
        ElseIf toks(0).Is("PRINT") Then
        ElseIf toks(0).Is("IF") Then
            Dim b = TSql.BodyStart(toks)
            Refresh()
            Using cmd As New SqliteCommand("SELECT CASE WHEN " & TSql.Translate(toks.GetRange(1, b - 1), Me) & " THEN 1 ELSE 0 END", db, tran)
                AddParameters(cmd)
                If CLng(cmd.ExecuteScalar()) = 1 Then Statement(toks.GetRange(b, toks.Count - b), w, done, more) : Return
            End Using
        ElseIf toks(0).Is("CREATE", "DROP", "ALTER") AndAlso arg.Is("DATABASE") Then
            Dim name = toks(2).Text
            If toks(0).Is("CREATE") Then
                If File.Exists(PathOf(name)) Then Throw New SqlError(1801, "Database '" & name & "' already exists. Choose a different database name.")
                Create(name)
            ElseIf toks(0).Is("DROP") Then
                If Not File.Exists(PathOf(name)) Then Throw New SqlError(3701, "Cannot drop the database '" & name & "', because it does not exist or you do not have permission.")
                ' Only this connection's current database is checked. The file is deleted even
                ' while other connections use it, and their next request fails, or opens the new
                ' file if the database was created again. SQL Server refuses with 3702 while any
                ' connection uses the database.
                If name.Equals(DbName, StringComparison.OrdinalIgnoreCase) Then Throw New SqlError(3702, "Cannot drop database """ & name & """ because it is currently in use.")
                Drops.AddOrUpdate(name, 1, Function(k, n) n + 1)
                For Each f In {"", "-wal", "-shm"}
                    File.Delete(PathOf(name) & f)
                Next
            End If
        ElseIf toks(0).Is("CREATE", "ALTER") AndAlso arg.Is("TABLE") Then
            Table(toks)
        ElseIf toks(0).Is("CREATE", "ALTER", "DROP") Then
            Exec(TSql.Translate(toks.Where(Function(t) Not t.Is("CLUSTERED", "NONCLUSTERED")).ToList(), Me))
            If arg.Is("TABLE") Then Exec("DELETE FROM __coltypes WHERE tbl = @p0", toks.Last.Text)
        Else
            Query(toks, w, done, more) : Return
        End If
        ' PRINT ends with only this DONE token here, while SQL Server also sends its text as an
        ' informational message.
        w.Done(done, more, 0, 0)
    End Sub

    ' CREATE TABLE / ALTER TABLE t ADD: T-SQL types are kept as declared; IDENTITY becomes SQLite's
    ' INTEGER PRIMARY KEY AUTOINCREMENT (its T-SQL type goes to __coltypes); text and uniqueidentifier
    ' compare without case, as SQL Server's default collation does.
    Private Sub Table(toks As List(Of Tok))
        Dim i = 2
        If toks(i).Text.Equals("dbo", StringComparison.OrdinalIgnoreCase) Then i += 2
        Dim name = toks(i).Text, defs As New List(Of List(Of Tok)), depth = 0
        Dim create = toks(0).Is("CREATE"), start = i + 2
        If Not create AndAlso Not toks(i + 1).Is("ADD") Then Exec(TSql.Translate(toks, Me)) : Return
        defs.Add(New List(Of Tok))
        For k = start To toks.Count - 1
            Dim t = toks(k)
            If t.Kind = "o"c AndAlso t.Text = "(" Then depth += 1
            If t.Kind = "o"c AndAlso t.Text = ")" Then depth -= 1
            If create AndAlso depth < 0 Then Exit For
            If depth = 0 AndAlso t.Text = "," AndAlso t.Kind = "o"c Then defs.Add(New List(Of Tok)) : Continue For
            defs.Last.Add(t)
        Next
        Dim sqlDefs As New List(Of String), idents As New List(Of (String, String))
        For Each d In defs
            If d(0).Is("CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK") Then
                If idents.Count = 0 OrElse Not d.Any(Function(t) t.Is("PRIMARY")) Then sqlDefs.Add(TSql.Join(d.Where(Function(t) Not t.Is("CLUSTERED", "NONCLUSTERED"))))
                Continue For
            End If
            Dim k = 2, type = d(1).Text.ToLowerInvariant()
            If d.Count > 2 AndAlso d(2).Text = "(" Then
                While d(k).Text <> ")" : type &= d(k).Text.ToLowerInvariant() : k += 1 : End While
                type &= ")" : k += 1
            End If
            type = type.Replace("(max)", "")
            Dim rest = d.Skip(k).Where(Function(t) Not t.Is("CLUSTERED", "NONCLUSTERED", "ROWGUIDCOL")).ToList()
            Dim ident = rest.FindIndex(Function(t) t.Is("IDENTITY"))
            If ident >= 0 Then
                idents.Add((d(0).Text, type))
                ' An IDENTITY column becomes SQLite's rowid primary key. Its seed, increment and
                ' the rest of its definition are dropped, and PRIMARY KEY table constraints are
                ' left out above. In SQL Server, IDENTITY(seed, increment) is honoured and does
                ' not by itself make the column a key.
                sqlDefs.Add(Q(d(0).Text) & " INTEGER PRIMARY KEY AUTOINCREMENT")
            Else
                Dim kind = TSql.TypeKind(type)
                ' SQLite's NOCASE folds only ASCII letters, so accented and other non-ASCII text
                ' still compares with case here. SQL Server's default collation ignores case for
                ' those letters too.
                sqlDefs.Add(Q(d(0).Text) & " " & type & If(kind = "string" OrElse kind = "guid", " COLLATE NOCASE ", " ") & TSql.Translate(rest, Me))
            End If
        Next
        If create Then
            Exec("CREATE TABLE " & Q(name) & " (" & String.Join(", ", sqlDefs) & ")")
            Exec("DELETE FROM __coltypes WHERE tbl = @p0", name)
        Else
            For Each d In sqlDefs
                Exec("ALTER TABLE " & Q(name) & " ADD COLUMN " & d)
            Next
        End If
        For Each id In idents
            Exec("INSERT INTO __coltypes VALUES (@p0, @p1, @p2)", name, id.Item1, id.Item2)
        Next
        ' SQL Server stores any non-zero bit as 1 and any written date as a date: the triggers do the same here.
        Dim sets As New List(Of String), conds As New List(Of String)
        Using cmd As New SqliteCommand("SELECT name, type FROM pragma_table_info(@p0)", db, tran)
            cmd.Parameters.AddWithValue("@p0", name)
            Using r = cmd.ExecuteReader()
                While r.Read()
                    Dim c = Q(r.GetString(0)), kind = TSql.TypeKind(r.GetString(1))
                    If kind = "bit" Then sets.Add(c & " = (" & c & " <> 0)") : conds.Add("NEW." & c & " NOT IN (0, 1)")
                    If kind = "datetime" Then sets.Add(c & " = tsql_convert('datetime', " & c & ")") : conds.Add("NEW." & c & " IS NOT tsql_convert('datetime', NEW." & c & ")")
                End While
            End Using
        End Using
        For Each ev In {"INSERT", "UPDATE"}
            Exec("DROP TRIGGER IF EXISTS " & Q(name & "__" & ev))
            If sets.Count > 0 Then Exec("CREATE TRIGGER " & Q(name & "__" & ev) & " AFTER " & ev & " ON " & Q(name) & " WHEN " & String.Join(" OR ", conds) &
                                        " BEGIN UPDATE " & Q(name) & " SET " & String.Join(", ", sets) & " WHERE rowid = NEW.rowid; END")
        Next
    End Sub

    ''' <summary>Reloads the column types when any connection changed the schema.</summary>
    Private Sub Refresh()
        Dim v = CLng(Exec("PRAGMA schema_version"))
        If v = schemaVersion Then Return
        columns.Clear() : textColumns.Clear()
        Using cmd As New SqliteCommand("SELECT m.name, p.name, coalesce(c.typ, p.type), p.pk FROM sqlite_master m JOIN pragma_table_info(m.name) p " &
                                       "LEFT JOIN __coltypes c ON c.tbl = m.name AND c.col = p.name WHERE m.type = 'table'", db, tran)
            Using r = cmd.ExecuteReader()
                While r.Read()
                    columns(r.GetString(0) & "." & r.GetString(1)) = (r.GetString(2), r.GetInt64(3) > 0)
                    If TSql.TypeKind(r.GetString(2)) = "string" Then textColumns.Add(r.GetString(1))
                End While
            End Using
        End Using
        schemaVersion = v
    End Sub

    Public Function IsTextColumn(name As String) As Boolean Implements ISchema.IsTextColumn
        Return textColumns.Contains(name)
    End Function

    Public Function IsTextParameter(name As String) As Boolean Implements ISchema.IsTextParameter
        Dim v As Object = Nothing
        Return params.TryGetValue(name, v) AndAlso TypeOf v Is String
    End Function

    ''' <summary>A parameter's value as SQLite keeps it.</summary>
    Private Shared Function Store(v As Object) As Object
        If TypeOf v Is Boolean Then Return If(CBool(v), 1L, 0L)
        If TypeOf v Is DateTime Then Return TSql.DateText(CDate(v))
        If TypeOf v Is Guid Then Return v.ToString()
        If TypeOf v Is Decimal Then
            Dim d = CDec(v)
            ' A decimal parameter with a fraction is stored as a Double, so digits beyond what a
            ' Double holds are lost. SQL Server keeps decimal values exact.
            Return If(d = Math.Truncate(d) AndAlso Math.Abs(d) < Long.MaxValue, CObj(CLng(d)), CDbl(d))
        End If
        Return v
    End Function

    Private Sub AddParameters(cmd As SqliteCommand)
        For Each kv In params
            cmd.Parameters.AddWithValue(kv.Key.ToLowerInvariant(), Store(kv.Value))
        Next
    End Sub

    Private Sub Query(toks As List(Of Tok), w As TdsWriter, done As Byte, more As Integer)
        Dim isSelect = toks(0).Is("SELECT")
        If fmtOnly AndAlso Not isSelect Then w.Done(done, more, 0, 0) : Return
        Refresh()
        Using cmd As New SqliteCommand(TSql.Translate(toks, Me), db, tran)
            AddParameters(cmd)
            Using r = cmd.ExecuteReader()
                If r.FieldCount = 0 Then w.Done(done, more Or &H10, &HC3, r.RecordsAffected) : Return
                Dim schema = r.GetSchemaTable(), rows As New List(Of Object()), cols As New List(Of TdsColumn), tables As New List(Of String)
                While r.Read()
                    Dim v(r.FieldCount - 1) As Object
                    r.GetValues(v) : rows.Add(v)
                End While
                ' SQLite names a column that a bracketed join holds twice "Name:1"; SQL Server keeps "Name".
                For n = 0 To r.FieldCount - 1
                    Dim i = n, c As New TdsColumn With {.Name = Regex.Replace(r.GetName(i), ":\d+$", "")}, table = TryCast(schema.Rows(i)("BaseTableName"), String), decl As String = Nothing
                    Dim info As (Decl As String, Key As Boolean) = Nothing
                    If Not String.IsNullOrEmpty(table) AndAlso columns.TryGetValue(table & "." & CStr(schema.Rows(i)("BaseColumnName")), info) Then
                        decl = info.Decl : c.IsKey = info.Key : c.BaseName = CStr(schema.Rows(i)("BaseColumnName"))
                        c.IsIdentity = TypeOf schema.Rows(i)("IsAutoIncrement") Is Boolean AndAlso CBool(schema.Rows(i)("IsAutoIncrement"))
                        If Not tables.Contains(table, StringComparer.OrdinalIgnoreCase) Then tables.Add(table)
                        c.TableNum = tables.FindIndex(Function(x) x.Equals(table, StringComparison.OrdinalIgnoreCase)) + 1
                    ElseIf c.Name.Replace(" ", "") = "last_insert_rowid()" Then
                        decl = "numeric(38,0)" : c.Name = ""
                    End If
                    SetType(c, decl, rows.Select(Function(x) x(i)).Where(Function(x) Not TypeOf x Is DBNull).ToList())
                    cols.Add(c)
                Next
                w.Columns(cols, browse, tables)
                If fmtOnly Then rows.Clear()
                For Each row In rows
                    w.Row(cols, row.Select(Function(x, k) Value(x, cols(k))).ToArray())
                Next
                w.Done(done, more Or &H10, &HC1, rows.Count)
            End Using
        End Using
    End Sub

    ''' <summary>A column's type from its declaration, or for an expression from the values it holds.</summary>
    Private Shared Sub SetType(c As TdsColumn, decl As String, values As List(Of Object))
        c.Kind = TSql.TypeKind(decl)
        If c.Kind = "decimal" Then
            Dim m = Regex.Match(decl, "\((\d+)\s*(?:,\s*(\d+))?")
            c.Precision = CByte(If(m.Success, m.Groups(1).Value, If(decl.Contains("money"), "19", "18")))
            c.Scale = CByte(If(m.Groups(2).Success, m.Groups(2).Value, If(decl.Contains("money"), "4", "0")))
        ElseIf c.Kind = "" Then
            c.Kind = "string"
            ' An expression's type here comes from the values it returned. With no rows or only
            ' nulls it is a string, and text that matches an ISO date becomes datetime. SQL Server
            ' types an expression from the expression itself, whatever the rows hold.
            If values.Count = 0 Then Return
            If values.All(Function(v) TypeOf v Is Long) Then c.Kind = If(values.All(Function(v) CLng(v) = CInt(Math.Max(Math.Min(CLng(v), Integer.MaxValue), Integer.MinValue))), "int", "bigint")
            If values.All(Function(v) TypeOf v Is Long OrElse TypeOf v Is Double) AndAlso values.Any(Function(v) TypeOf v Is Double) Then c.Kind = "float"
            If values.All(Function(v) TypeOf v Is Byte()) Then c.Kind = "binary"
            If values.All(Function(v) TypeOf v Is String AndAlso TSql.IsoDate.IsMatch(CStr(v))) Then c.Kind = "datetime"
        End If
    End Sub

    ''' <summary>A stored value as the .NET value of its column's type.</summary>
    Private Shared Function Value(v As Object, c As TdsColumn) As Object
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
        Dim inv = CultureInfo.InvariantCulture
        Select Case c.Kind
            Case "int" : Return CInt(System.Convert.ToDouble(v, inv))
            Case "bigint" : Return CLng(System.Convert.ToDouble(v, inv))
            Case "bit" : Return System.Convert.ToDouble(v, inv) <> 0
            Case "float" : Return System.Convert.ToDouble(v, inv)
            Case "decimal" : Return System.Convert.ToDecimal(v, inv)
            Case "datetime"
                Dim d = TSql.ParseDate(v)
                Return If(d.HasValue, CObj(d.Value), DBNull.Value)
            Case "guid"
                Dim g As Guid
                If TypeOf v Is Byte() AndAlso CType(v, Byte()).Length = 16 Then Return New Guid(CType(v, Byte()))
                Return If(Guid.TryParse(System.Convert.ToString(v, inv), g), CObj(g), DBNull.Value)
            Case "binary" : Return If(TypeOf v Is Byte(), v, Text.Encoding.UTF8.GetBytes(System.Convert.ToString(v, inv)))
            Case Else : Return If(TypeOf v Is Byte(), BitConverter.ToString(CType(v, Byte())), System.Convert.ToString(v, inv))
        End Select
    End Function
End Class
