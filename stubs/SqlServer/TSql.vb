' Stand-in for Microsoft SQL Server (SQL Server can't run here). This file reads T-SQL and turns the
' statements that the program sends into SQLite's dialect.
Imports System.Globalization
Imports System.Text.RegularExpressions

''' <summary>A token: w word (Text without its brackets), s string (Text is the value), n number, p @parameter, o operator.</summary>
Public Class Tok
    Public Kind As Char
    Public Text As String
    Public Quoted As Boolean

    Public Sub New(kind As Char, text As String, Optional quoted As Boolean = False)
        Me.Kind = kind : Me.Text = text : Me.Quoted = quoted
    End Sub

    ''' <summary>True for an unquoted word that is one of the given keywords (any case).</summary>
    Public Function [Is](ParamArray words As String()) As Boolean
        Return Kind = "w"c AndAlso Not Quoted AndAlso words.Contains(Text, StringComparer.OrdinalIgnoreCase)
    End Function

    Public Overrides Function ToString() As String
        If Kind = "s"c Then Return "'" & Text.Replace("'", "''") & "'"
        If Quoted Then Return "[" & Text & "]"
        Return Text
    End Function
End Class

''' <summary>What the translation needs to know of the database and the request.</summary>
Public Interface ISchema
    Function IsTextColumn(name As String) As Boolean
    Function IsTextParameter(name As String) As Boolean
End Interface

Public Module TSql
    Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Private ReadOnly StatementWords As String() = {"SELECT", "INSERT", "UPDATE", "DELETE", "CREATE", "ALTER", "DROP", "USE", "SET", "IF", "PRINT", "DECLARE", "EXEC", "EXECUTE", "TRUNCATE"}
    Private ReadOnly Clauses As String() = {"WHERE", "GROUP", "ORDER", "HAVING", "UNION", "EXCEPT", "INTERSECT", "LIMIT", "ON", "INNER", "LEFT", "RIGHT", "FULL", "CROSS", "JOIN", "OUTER", "SET", "WITH"}
    ''' <summary>
    ''' ISNULL, LEN, GETDATE and SCOPE_IDENTITY become SQLite functions that behave differently in
    ''' two cases. SQLite's length counts trailing spaces, which SQL Server's LEN leaves out.
    ''' last_insert_rowid gives 0 on a connection where no row has been inserted, where SQL Server's
    ''' SCOPE_IDENTITY gives NULL.
    ''' </summary>
    Private ReadOnly Functions As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
        {"ISNULL", "ifnull"}, {"LEN", "length"}, {"GETDATE", "tsql_now"}, {"SCOPE_IDENTITY", "last_insert_rowid"}}
    Public ReadOnly IsoDate As New Regex("^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d\.\d{3}$")

    Public Function Lex(sql As String) As List(Of Tok)
        Dim res As New List(Of Tok), i = 0
        While i < sql.Length
            Dim c = sql(i), nx = If(i + 1 < sql.Length, sql(i + 1), ChrW(0))
            If Char.IsWhiteSpace(c) Then
                i += 1
            ElseIf c = "-"c AndAlso nx = "-"c Then
                While i < sql.Length AndAlso sql(i) <> vbLf : i += 1 : End While
            ElseIf c = "/"c AndAlso nx = "*"c Then
                Dim e = sql.IndexOf("*/", i + 2, StringComparison.Ordinal)
                i = If(e < 0, sql.Length, e + 2)
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso nx = "'"c) Then
                i += If(c = "'"c, 1, 2)
                Dim sb As New Text.StringBuilder
                While i < sql.Length
                    If sql(i) = "'"c Then
                        If i + 1 < sql.Length AndAlso sql(i + 1) = "'"c Then sb.Append("'"c) : i += 2 : Continue While
                        i += 1 : Exit While
                    End If
                    sb.Append(sql(i)) : i += 1
                End While
                res.Add(New Tok("s"c, sb.ToString()))
            ElseIf c = "["c OrElse c = """"c Then
                Dim close = If(c = "["c, "]"c, """"c), e = sql.IndexOf(close, i + 1)
                If e < 0 Then e = sql.Length
                res.Add(New Tok("w"c, sql.Substring(i + 1, e - i - 1), True))
                i = e + 1
            Else
                Dim m = Regex.Match(sql.Substring(i, Math.Min(200, sql.Length - i)), "^(\d+(\.\d*)?([eE][-+]?\d+)?|@@?\w+|[\w#$]+|<>|!=|<=|>=|\|\||.)")
                Dim t = m.Value
                res.Add(New Tok(If(Char.IsDigit(c), "n"c, If(c = "@"c, "p"c, If(Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c, "w"c, "o"c))), t))
                i += t.Length
            End If
        End While
        Return res
    End Function

    ''' <summary>Splits a batch into statements: at semicolons and where a statement keyword starts a
    ''' new statement (T-SQL needs no semicolons). An IF takes the one statement that follows its condition.</summary>
    Public Function Split(toks As List(Of Tok)) As List(Of List(Of Tok))
        Dim res As New List(Of List(Of Tok)), cur As New List(Of Tok), depth = 0, head = "", inCond = False
        For Each t In toks
            ' GO ends a statement here, although SQL Server itself does not know GO. Only its
            ' client tools split a script into batches at GO.
            If depth = 0 AndAlso (t.Kind = "o"c AndAlso t.Text = ";" OrElse t.Is("GO")) Then
                If cur.Count > 0 Then res.Add(cur) : cur = New List(Of Tok)
                Continue For
            End If
            If depth = 0 AndAlso t.Is(StatementWords) Then
                Dim k = t.Text.ToUpperInvariant(), cut = cur.Count > 0
                If cut AndAlso inCond Then
                    cut = False : inCond = False : head = k
                ElseIf cut AndAlso k = "SELECT" Then
                    cut = Not (cur.Last.Is("UNION", "ALL", "EXCEPT", "INTERSECT", "AS") OrElse (head = "INSERT" AndAlso Not cur.Any(Function(x) x.Is("VALUES"))))
                ElseIf cut AndAlso k = "SET" Then
                    cut = Not (head = "UPDATE" AndAlso Not cur.Any(Function(x) x.Is("SET")))
                ElseIf cut AndAlso (k = "UPDATE" OrElse k = "DELETE") Then
                    cut = Not cur.Last.Is("ON", "FOR")
                End If
                If cut Then res.Add(cur) : cur = New List(Of Tok)
                If cur.Count = 0 Then head = k : inCond = k = "IF"
            End If
            If t.Text = "(" AndAlso t.Kind = "o"c Then depth += 1
            If t.Text = ")" AndAlso t.Kind = "o"c Then depth -= 1
            cur.Add(t)
        Next
        If cur.Count > 0 Then res.Add(cur)
        Return res
    End Function

    ''' <summary>Where the statement governed by an IF starts.</summary>
    Public Function BodyStart(toks As List(Of Tok)) As Integer
        Dim depth = 0
        For i = 1 To toks.Count - 1
            If toks(i).Kind = "o"c AndAlso toks(i).Text = "(" Then depth += 1
            If toks(i).Kind = "o"c AndAlso toks(i).Text = ")" Then depth -= 1
            If depth = 0 AndAlso toks(i).Is(StatementWords) Then Return i
        Next
        Throw New SqlError(156, "Incorrect syntax near the keyword 'IF'.")
    End Function

    Public Function Join(toks As IEnumerable(Of Tok)) As String
        Return String.Join(" ", toks.Select(Function(t) t.ToString()))
    End Function

    ''' <summary>T-SQL to SQLite: drops dbo., maps INFORMATION_SCHEMA to this connection's views, @@IDENTITY,
    ''' TOP n to LIMIT n, CONVERT to tsql_convert, + between strings to ||, and nested joins to bracketed ones.</summary>
    Public Function Translate(src As List(Of Tok), schema As ISchema) As String
        Dim o As New List(Of Tok), limits As New Dictionary(Of Integer, String), depth = 0, i = 0
        While i < src.Count
            Dim t = src(i), nx = If(i + 1 < src.Count, src(i + 1), New Tok("o"c, ""))
            If t.Kind = "w"c AndAlso t.Text.Equals("dbo", StringComparison.OrdinalIgnoreCase) AndAlso nx.Text = "." Then
                i += 2 : Continue While
            ElseIf t.Kind = "w"c AndAlso t.Text.Equals("INFORMATION_SCHEMA", StringComparison.OrdinalIgnoreCase) AndAlso nx.Text = "." AndAlso i + 2 < src.Count Then
                o.Add(New Tok("w"c, "temp.info_" & src(i + 2).Text.ToLowerInvariant())) : i += 3 : Continue While
            ElseIf t.Kind = "p"c Then
                o.Add(New Tok("w"c, If(t.Text.Equals("@@IDENTITY", StringComparison.OrdinalIgnoreCase), "last_insert_rowid()", t.Text.ToLowerInvariant())))
            ElseIf t.Is(Functions.Keys.ToArray()) AndAlso nx.Text = "(" Then
                o.Add(New Tok("w"c, Functions(t.Text)))
            ElseIf t.Is("TOP") AndAlso o.Count > 0 AndAlso o.Last.Is("SELECT", "DISTINCT") Then
                Dim paren = nx.Text = "("
                limits(depth) = src(i + If(paren, 2, 1)).Text
                i += If(paren, 4, 2) : Continue While
            ElseIf t.Is("CONVERT") AndAlso nx.Text = "(" Then
                Dim j = i + 2, type = "", d = 0
                While j < src.Count AndAlso (d > 0 OrElse src(j).Text <> ",")
                    If src(j).Text = "(" Then d += 1
                    If src(j).Text = ")" Then d -= 1
                    type &= src(j).Text.ToLowerInvariant() : j += 1
                End While
                o.Add(New Tok("w"c, "tsql_convert")) : o.Add(nx) : o.Add(New Tok("s"c, type)) : o.Add(New Tok("o"c, ","))
                depth += 1 : i = j + 1 : Continue While
            ElseIf t.Kind = "o"c AndAlso t.Text = "+" AndAlso o.Count > 0 AndAlso (IsText(o.Last, schema) OrElse IsText(LastPart(src, i + 1), schema)) Then
                o.Add(New Tok("o"c, "||"))
            Else
                If t.Kind = "o"c AndAlso t.Text = "(" Then depth += 1
                If t.Kind = "o"c AndAlso t.Text = ")" Then
                    If limits.ContainsKey(depth) Then o.Add(New Tok("w"c, "LIMIT " & limits(depth))) : limits.Remove(depth)
                    depth -= 1
                End If
                o.Add(t)
            End If
            i += 1
        End While
        If limits.ContainsKey(0) Then o.Add(New Tok("w"c, "LIMIT " & limits(0)))
        Dim k = 0
        While k < o.Count
            If o(k).Is("FROM") Then
                Dim j = k + 1, region = Joined(o, j)
                o = o.Take(k + 1).Concat(region).Concat(o.Skip(j)).ToList()
            End If
            k += 1
        End While
        Return Join(o)
    End Function

    Private Function LastPart(toks As List(Of Tok), i As Integer) As Tok
        If i >= toks.Count Then Return New Tok("o"c, "")
        While i + 2 < toks.Count AndAlso toks(i + 1).Text = "." AndAlso toks(i + 2).Kind = "w"c
            i += 2
        End While
        Return toks(i)
    End Function

    Private Function IsText(t As Tok, schema As ISchema) As Boolean
        If t.Kind = "s"c Then Return True
        If t.Text.StartsWith("@") Then Return schema.IsTextParameter(t.Text)
        Return t.Kind = "w"c AndAlso schema.IsTextColumn(t.Text)
    End Function

    ' FROM clauses: SQL Server reads "A JOIN B JOIN C ON x ON y" as "A JOIN (B JOIN C ON x) ON y"; SQLite
    ' needs the brackets.
    Private Function Joined(t As List(Of Tok), ByRef j As Integer) As List(Of Tok)
        Dim res = Primary(t, j)
        Do
            Dim op = JoinOp(t, j)
            If op Is Nothing Then Return res
            res.AddRange(op) : res.AddRange(RightSide(t, j))
            If j < t.Count AndAlso t(j).Is("ON") Then res.Add(t(j)) : j += 1 : res.AddRange(Condition(t, j))
        Loop
    End Function

    Private Function RightSide(t As List(Of Tok), ByRef j As Integer) As List(Of Tok)
        Dim res = Primary(t, j), nested = False
        Do
            Dim op = JoinOp(t, j)
            If op Is Nothing Then Exit Do
            res.AddRange(op) : res.AddRange(RightSide(t, j)) : nested = True
            If j < t.Count AndAlso t(j).Is("ON") Then res.Add(t(j)) : j += 1 : res.AddRange(Condition(t, j))
        Loop
        If nested Then res.Insert(0, New Tok("o"c, "(")) : res.Add(New Tok("o"c, ")"))
        Return res
    End Function

    Private Function Primary(t As List(Of Tok), ByRef j As Integer) As List(Of Tok)
        Dim res As New List(Of Tok), depth = 0
        Do While j < t.Count
            Dim x = t(j)
            If x.Text = "(" Then depth += 1
            If x.Text = ")" Then
                If depth = 0 Then Exit Do
                depth -= 1
            End If
            If depth = 0 AndAlso res.Count > 0 AndAlso (x.Is(Clauses) OrElse x.Text = "," OrElse x.Text = ";") Then Exit Do
            res.Add(x) : j += 1
        Loop
        Return res
    End Function

    Private Function JoinOp(t As List(Of Tok), ByRef j As Integer) As List(Of Tok)
        If j >= t.Count Then Return Nothing
        If t(j).Text = "," AndAlso t(j).Kind = "o"c Then j += 1 : Return New List(Of Tok) From {t(j - 1)}
        If Not t(j).Is("INNER", "LEFT", "RIGHT", "FULL", "CROSS", "JOIN") Then Return Nothing
        Dim res As New List(Of Tok)
        Do While j < t.Count
            res.Add(t(j)) : j += 1
            If res.Last.Is("JOIN") Then Exit Do
        Loop
        Return res
    End Function

    Private Function Condition(t As List(Of Tok), ByRef j As Integer) As List(Of Tok)
        Dim res As New List(Of Tok), depth = 0
        Do While j < t.Count
            Dim x = t(j)
            If x.Text = "(" Then depth += 1
            If x.Text = ")" Then
                If depth = 0 Then Exit Do
                depth -= 1
            End If
            If depth = 0 AndAlso (x.Text = ";" OrElse (x.Is(Clauses) AndAlso Not x.Is("OUTER", "SET", "WITH") AndAlso Not (x.Is("LEFT", "RIGHT") AndAlso j + 1 < t.Count AndAlso t(j + 1).Text = "("))) Then Exit Do
            res.Add(x) : j += 1
        Loop
        Return res
    End Function

    ''' <summary>The kind of result column a declared T-SQL type gives, or "" for none.</summary>
    Public Function TypeKind(decl As String) As String
        Select Case Regex.Match(If(decl, "").ToLowerInvariant(), "^\s*([a-z0-9_]*)").Groups(1).Value
            Case "" : Return ""
            Case "int", "integer", "smallint", "tinyint" : Return "int"
            Case "bigint" : Return "bigint"
            Case "bit" : Return "bit"
            Case "decimal", "numeric", "money", "smallmoney" : Return "decimal"
            Case "float", "real", "double" : Return "float"
            ' date and datetime2 declarations come back as datetime, rounded to 1/300 s. SQL
            ' Server returns them as their own types: date without a time of day, and datetime2
            ' with up to 100 ns precision.
            Case "datetime", "smalldatetime", "date", "datetime2" : Return "datetime"
            Case "uniqueidentifier" : Return "guid"
            Case "image", "varbinary", "binary", "blob", "timestamp", "rowversion" : Return "binary"
            Case Else : Return "string"
        End Select
    End Function

    ''' <summary>How dates are stored: text that sorts and compares in time order, at datetime's 1/300 s.</summary>
    Public Function DateText(d As DateTime) As String
        Dim ticks = Math.Round(d.TimeOfDay.Ticks * 300.0 / TimeSpan.TicksPerSecond)
        ' The "fff" format cuts the tick value off rather than rounding it. So 2/300 s (66667
        ' ticks) is written as .006, where SQL Server shows the same datetime value as .007.
        Return d.Date.AddTicks(CLng(ticks * TimeSpan.TicksPerSecond / 300)).ToString("yyyy-MM-dd HH:mm:ss.fff", Inv)
    End Function

    ''' <summary>A stored or written date; style 103 (and 104, 105) reads day before month.</summary>
    Public Function ParseDate(v As Object, Optional style As Integer = 0) As DateTime?
        If TypeOf v Is Long OrElse TypeOf v Is Double Then Return New DateTime(1900, 1, 1).AddDays(CDbl(v))
        Dim s = CStr(v).Trim(), d As DateTime
        If s = "" Then Return New DateTime(1900, 1, 1)
        If DateTime.TryParseExact(s, "yyyy-MM-dd HH:mm:ss.fff", Inv, DateTimeStyles.None, d) Then Return d
        Dim culture = If(style >= 103 AndAlso style <= 105, CultureInfo.GetCultureInfo("en-GB"), Inv)
        If DateTime.TryParse(s, culture, DateTimeStyles.AllowWhiteSpaces, d) Then Return d
        Return Nothing
    End Function

    ''' <summary>tsql_convert(type, value[, style]): CONVERT as SQL Server does it, for the types the program uses.</summary>
    Public Function Convert(a As Object()) As Object
        Dim type = CStr(a(0)), v = a(1), style = If(a.Length > 2 AndAlso a(2) IsNot Nothing AndAlso Not TypeOf a(2) Is DBNull, CInt(a(2)), 0)
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return Nothing
        Select Case TypeKind(type)
            Case "datetime"
                Dim d = ParseDate(v, style)
                If d Is Nothing Then Throw New SqlError(241, "Conversion failed when converting date and/or time from character string.")
                Return DateText(d.Value)
            Case "int", "bigint" : Return CLng(Math.Truncate(CDbl(v)))
            Case "decimal", "float" : Return CDbl(v)
            Case "string"
                Dim s = If(TypeOf v Is Double, CDbl(v).ToString(Inv), CStr(v))
                Dim fmt As String = Nothing
                If TypeOf v Is String AndAlso IsoDate.IsMatch(s) AndAlso
                   New Dictionary(Of Integer, String) From {{0, "MMM d yyyy h:mmtt"}, {101, "MM/dd/yyyy"}, {102, "yyyy.MM.dd"}, {103, "dd/MM/yyyy"},
                       {104, "dd.MM.yyyy"}, {105, "dd-MM-yyyy"}, {108, "HH:mm:ss"}, {112, "yyyyMMdd"}, {120, "yyyy-MM-dd HH:mm:ss"}, {121, "yyyy-MM-dd HH:mm:ss.fff"}}.TryGetValue(style, fmt) Then
                    s = ParseDate(s).Value.ToString(fmt, Inv)
                End If
                ' A char or varchar type without a length leaves the text whole here. SQL Server's
                ' CONVERT treats such a type as 30 characters long and cuts longer text off there.
                Dim len = Regex.Match(type, "\((\d+)\)")
                Return If(len.Success AndAlso s.Length > CInt(len.Groups(1).Value), s.Substring(0, CInt(len.Groups(1).Value)), s)
        End Select
        Return v
    End Function
End Module

''' <summary>An error the server reports with SQL Server's number.</summary>
Public Class SqlError
    Inherits Exception
    Public ReadOnly Number As Integer
    Public Sub New(number As Integer, message As String)
        MyBase.New(message)
        Me.Number = number
    End Sub
End Class
