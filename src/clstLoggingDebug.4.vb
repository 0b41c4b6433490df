' Reads rows from the table tLoggingDebug over a connection the caller supplies, and returns them
' as a single DataRow, a DataTable or a DataSet. Every query selects the same five columns. The
' overloads differ in how they filter: no filter, the LoggingDebugID Guid, an equality test per
' SqlParameter, or LIKE for string-valued parameters. The Sort variants add an ORDER BY clause
' from BuildLoggingDebugOrderBy, which accepts only the five known columns and ASC or DESC. Any
' failure other than ThreadAbortException is rethrown as an ApplicationException that names the
' method and keeps the original exception as InnerException.
Partial Friend NotInheritable Class clstLoggingDebug

    ''' <summary>
    ''' Turns a caller's sort text into a checked ORDER BY list. The text is split on commas into
    ''' terms, and each term into a column and an optional direction. The column is matched without
    ''' regard to case against a fixed list, and the output uses the list's own spelling. For
    ''' example, "loggingstart desc, [LoggingDebugID]" becomes "[LoggingStart] DESC,
    ''' [LoggingDebugID] ASC". An empty string, or a trailing comma, leaves an empty term and
    ''' throws. A Nothing argument fails on Split.
    ''' </summary>
    Private Shared Function BuildLoggingDebugOrderBy(ByVal strOrderBy As String) As String

        ' These are the only columns that can be sorted on. They mirror the SELECT list used
        ' throughout this class, so a column added to the SELECT must also be added here before it
        ' can be sorted on.
        Dim astrColumns() As String = {"LoggingDebugID", "LoggingDescription", "LoggingCreated", "LoggingStart", "LoggingEnd"}
        Dim aTerms As New List(Of String)

        For Each strTerm As String In strOrderBy.Split(","c)
            ' The term is split on any run of spaces, tabs, CR or LF, with empty entries dropped.
            ' So "  LoggingEnd   DESC " yields exactly two parts, and a blank term yields zero.
            Dim astrParts() As String = strTerm.Trim.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' Zero parts (blank term) or three or more (for example "LoggingEnd DESC x") are
            ' rejected here, before any column lookup.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)

            Dim strColumn As String = astrParts(0)
            ' Brackets are removed only when both are present and enclose at least one character.
            ' "[]" and an unbalanced "[LoggingEnd" keep their brackets and then fail the lookup
            ' below.
            If strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") AndAlso strColumn.Length > 2 Then strColumn = strColumn.Substring(1, strColumn.Length - 2)
            ' Array.Find returns the list's own entry, not the caller's text. Only names from the
            ' fixed list are ever placed into the SQL.
            Dim strMatch As String = Array.Find(astrColumns, Function(s) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
            ' The error reports the token as typed, brackets included, so the caller can find it
            ' in their input.
            If strMatch Is Nothing Then Throw New ApplicationException("Invalid sort column: " & astrParts(0))

            ' A term without a direction sorts ascending.
            Dim strDirection As String = "ASC"
            If astrParts.Length = 2 Then
                If String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = "DESC"
                ElseIf Not String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) Then
                    Throw New ApplicationException("Invalid sort direction: " & astrParts(1))
                End If
            End If

            ' The matched name is bracketed again, so every emitted term has the form "[Column]
            ' ASC" or "[Column] DESC".
            aTerms.Add("[" & strMatch & "] " & strDirection)
        Next

        ' Terms keep the caller's order, which sets the sort priority: the first term is the
        ' primary key of the sort.
        Return Join(aTerms.ToArray, ", ")

    End Function

    '====================================================================================================
    '= Data retrieval functions
    '====================================================================================================

#Region " Function GetDataRow() "

    ''' <summary>
    ''' Runs the unfiltered SELECT and returns the first row filled, or Nothing when the table is
    ''' empty. With no ORDER BY, the database decides which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As DataRow

        Dim drData As DataRow = Nothing

        Try
            Dim strSelectSQL As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"

            Using sqlcSelect As New SqlClient.SqlCommand(strSelectSQL, scConnection)
                Using sqldaTable As New SqlClient.SqlDataAdapter(sqlcSelect)
                    Using dtData As New DataTable("tLoggingDebug")
                        sqldaTable.Fill(dtData)
                        ' Only the first row is kept; any further rows returned are ignored.
                        If dtData.Rows.Count > 0 Then drData = dtData.Rows(0)
                    End Using
                End Using
            End Using
        Catch threadEx As Threading.ThreadAbortException
            ' Lets a thread abort pass through unchanged, so it is not wrapped like other errors
            ' by the general handler below.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, so callers can still inspect the
            ' SQL error number and detail.
            Throw New ApplicationException("clstLoggingDebug.GetDataRow: Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)
        End Try

        Return drData

    End Function

    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataRow

        Dim drData As DataRow = Nothing

        Try
            Dim aList As New List(Of String)
            Dim strSelectSQL As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"

            For Each sqlParam As SqlClient.SqlParameter In aspParams
                ' Every name must start with '@', because the same name is used both as the SQL
                ' placeholder and, with '@' removed, as the column name.
                If sqlParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                ' Trim("@"c) removes '@' from both ends of the name. The rest is used as the
                ' column name exactly as given.
                aList.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next
            If aList.Count > 0 Then
                strSelectSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using sqlcSelect As New SqlClient.SqlCommand(strSelectSQL, scConnection)
                ' The parameters are attached only after the text is built, so each placeholder in
                ' the WHERE clause has a matching parameter of the same name.
                sqlcSelect.Parameters.AddRange(aspParams)
                Using sqldaTable As New SqlClient.SqlDataAdapter(sqlcSelect)
                    Using dtData As New DataTable("tLoggingDebug")
                        sqldaTable.Fill(dtData)
                        If dtData.Rows.Count > 0 Then drData = dtData.Rows(0)
                    End Using
                End Using
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetDataRow: Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)
        End Try

        Return drData

    End Function

    ''' <summary>
    ''' Same as the parameter overload, except that a parameter whose Value is a String is compared
    ''' with LIKE. The caller supplies any wildcards in the value: a Value of "Start%" matches
    ''' descriptions beginning with "Start". Values of other types, such as Guid, DateTime or
    ''' DBNull, use "=". Returns the first matching row, or Nothing.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataRow

        Dim drData As DataRow = Nothing

        Try
            Dim aList As New List(Of String)
            Dim strSelectSQL As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"

            For Each sqlParam As SqlClient.SqlParameter In aspParams
                If sqlParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                ' The choice depends on the runtime type of Value, not on the parameter's
                ' SqlDbType. A string value typed as a Guid parameter still takes the LIKE branch.
                If TypeOf (sqlParam.Value) Is String Then
                    aList.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
                Else
                    aList.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                End If
            Next
            If aList.Count > 0 Then
                strSelectSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using sqlcSelect As New SqlClient.SqlCommand(strSelectSQL, scConnection)
                sqlcSelect.Parameters.AddRange(aspParams)
                Using sqldaTable As New SqlClient.SqlDataAdapter(sqlcSelect)
                    Using dtData As New DataTable("tLoggingDebug")
                        sqldaTable.Fill(dtData)
                        If dtData.Rows.Count > 0 Then drData = dtData.Rows(0)
                    End Using
                End Using
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetDataRow: Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)
        End Try

        Return drData

    End Function

    ''' <summary>
    ''' Looks up rows by LoggingDebugID. Returns the first row returned, or Nothing when no row has
    ''' that Guid.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal guidLoggingDebugID As Guid) As DataRow

        Dim drData As DataRow = Nothing

        Try
            Dim strSelectSQL As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug] WHERE [LoggingDebugID] = @LoggingDebugID"

            Using sqlcSelect As New SqlClient.SqlCommand(strSelectSQL, scConnection)
                ' AddWithValue infers the SQL type from the Guid argument, so the parameter is
                ' sent as a uniqueidentifier.
                sqlcSelect.Parameters.AddWithValue("@LoggingDebugID", guidLoggingDebugID)
                Using sqldaTable As New SqlClient.SqlDataAdapter(sqlcSelect)
                    Using dtData As New DataTable("tLoggingDebug")
                        sqldaTable.Fill(dtData)
                        If dtData.Rows.Count > 0 Then drData = dtData.Rows(0)
                    End Using
                End Using
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetDataRow: Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)
        End Try

        Return drData

    End Function

#End Region

#Region " Sub GetDataTable() "

    ''' <summary>
    ''' Returns every row of the table in a new DataTable named tLoggingDebug. When the table has no
    ''' rows, the result is an empty DataTable, not Nothing. The returned table is not disposed here
    ''' and belongs to the caller.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As DataTable

        Dim dtData As DataTable

        Try
            Dim strSelectSQL As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"

            Using sqlcSelect As New SqlClient.SqlCommand(strSelectSQL, scConnection)
                Using sqldaTable As New SqlClient.SqlDataAdapter(sqlcSelect)
                    dtData = New DataTable("tLoggingDebug")
                    sqldaTable.Fill(dtData)
                End Using
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetDataTable: Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)
        End Try

        Return dtData

    End Function

    ''' <summary>
    ''' Like the unfiltered GetDataTable, but ordered. The sort text goes first in the argument
    ''' list. An invalid sort text throws inside the Try, so the caller receives an
    ''' ApplicationException whose InnerException carries the validation message.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As DataTable

        Dim dtData As DataTable

        Try
            ' The ORDER BY list is checked and built before any command exists, so a bad sort text
            ' never reaches the database.
            Dim strSelectSQL As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug] ORDER BY " & BuildLoggingDebugOrderBy(strOrderBy)

            Using sqlcSelect As New SqlClient.SqlCommand(strSelectSQL, scConnection)
                Using sqldaTable As New SqlClient.SqlDataAdapter(sqlcSelect)
                    dtData = New DataTable("tLoggingDebug")
                    sqldaTable.Fill(dtData)
                End Using
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetDataTable: Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)
        End Try

        Return dtData

    End Function

    ''' <summary>
    ''' Returns all rows matching every parameter by equality, as a DataTable, using the same
    ''' name-to-column rule as the parameter overload of GetDataRow. An empty parameter list returns
    ''' the whole table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataTable

        Dim dtData As DataTable

        Try
            Dim aList As New List(Of String)
            Dim strSelectSQL As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"

            For Each sqlParam As SqlClient.SqlParameter In aspParams
                If sqlParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                aList.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next
            If aList.Count > 0 Then
                strSelectSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using sqlcSelect As New SqlClient.SqlCommand(strSelectSQL, scConnection)
                sqlcSelect.Parameters.AddRange(aspParams)
                Using sqldaTable As New SqlClient.SqlDataAdapter(sqlcSelect)
                    dtData = New DataTable("tLoggingDebug")
                    sqldaTable.Fill(dtData)
                End Using
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetDataTable: Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)
        End Try

        Return dtData

    End Function

    ''' <summary>
    ''' Combines the equality filter with a checked ORDER BY. Filtering and sorting work as in the
    ''' GetDataTable parameter overload and GetDataTableSort.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataTable

        Dim dtData As DataTable

        Try
            Dim aList As New List(Of String)
            Dim strSelectSQL As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"

            For Each sqlParam As SqlClient.SqlParameter In aspParams
                If sqlParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                aList.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next
            If aList.Count > 0 Then
                strSelectSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If
            ' ORDER BY is appended only after the optional WHERE clause, because SQL requires that
            ' order.
            strSelectSQL &= " ORDER BY " & BuildLoggingDebugOrderBy(strOrderBy)

            Using sqlcSelect As New SqlClient.SqlCommand(strSelectSQL, scConnection)
                sqlcSelect.Parameters.AddRange(aspParams)
                Using sqldaTable As New SqlClient.SqlDataAdapter(sqlcSelect)
                    dtData = New DataTable("tLoggingDebug")
                    sqldaTable.Fill(dtData)
                End Using
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetDataTable: Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)
        End Try

        Return dtData

    End Function

    ''' <summary>
    ''' Returns all rows matching every parameter, as a DataTable. String-valued parameters are
    ''' compared with LIKE and all others with "=", as in GetDataRowLike.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataTable

        Dim dtData As DataTable

        Try
            Dim aList As New List(Of String)
            Dim strSelectSQL As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"

            For Each sqlParam As SqlClient.SqlParameter In aspParams
                If sqlParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                If TypeOf (sqlParam.Value) Is String Then
                    aList.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
                Else
                    aList.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                End If
            Next
            If aList.Count > 0 Then
                strSelectSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using sqlcSelect As New SqlClient.SqlCommand(strSelectSQL, scConnection)
                sqlcSelect.Parameters.AddRange(aspParams)
                Using sqldaTable As New SqlClient.SqlDataAdapter(sqlcSelect)
                    dtData = New DataTable("tLoggingDebug")
                    sqldaTable.Fill(dtData)
                End Using
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetDataTable: Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)
        End Try

        Return dtData

    End Function

    ''' <summary>
    ''' The LIKE-or-equality filter of GetDataTableLike, followed by a checked ORDER BY. The sort
    ''' text goes first in the argument list, and the parameters last because they form a
    ''' ParamArray.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataTable

        Dim dtData As DataTable

        Try
            Dim aList As New List(Of String)
            Dim strSelectSQL As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"

            For Each sqlParam As SqlClient.SqlParameter In aspParams
                If sqlParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                If TypeOf (sqlParam.Value) Is String Then
                    aList.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
                Else
                    aList.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                End If
            Next
            If aList.Count > 0 Then
                strSelectSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If
            ' The sort clause goes after WHERE. An invalid sort text throws before the command is
            ' created.
            strSelectSQL &= " ORDER BY " & BuildLoggingDebugOrderBy(strOrderBy)

            Using sqlcSelect As New SqlClient.SqlCommand(strSelectSQL, scConnection)
                sqlcSelect.Parameters.AddRange(aspParams)
                Using sqldaTable As New SqlClient.SqlDataAdapter(sqlcSelect)
                    dtData = New DataTable("tLoggingDebug")
                    sqldaTable.Fill(dtData)
                End Using
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetDataTable: Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)
        End Try

        Return dtData

    End Function

    ''' <summary>
    ''' Returns the rows whose LoggingDebugID equals the given Guid, as a DataTable. Unlike the
    ''' GetDataRow overload with the same filter, no match gives an empty table rather than Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal guidLoggingDebugID As Guid) As DataTable

        Dim dtData As DataTable

        Try
            Dim strSelectSQL As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug] WHERE [LoggingDebugID] = @LoggingDebugID"

            Using sqlcSelect As New SqlClient.SqlCommand(strSelectSQL, scConnection)
                sqlcSelect.Parameters.AddWithValue("@LoggingDebugID", guidLoggingDebugID)
                Using sqldaTable As New SqlClient.SqlDataAdapter(sqlcSelect)
                    dtData = New DataTable("tLoggingDebug")
                    sqldaTable.Fill(dtData)
                End Using
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetDataTable: Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)
        End Try

        Return dtData

    End Function

    ''' <summary>
    ''' The Guid filter with a checked ORDER BY. Both use the same command text: the WHERE clause is
    ''' fixed and the sort is appended to it.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal guidLoggingDebugID As Guid) As DataTable

        Dim dtData As DataTable

        Try
            Dim strSelectSQL As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug] WHERE [LoggingDebugID] = @LoggingDebugID ORDER BY " & BuildLoggingDebugOrderBy(strOrderBy)

            Using sqlcSelect As New SqlClient.SqlCommand(strSelectSQL, scConnection)
                sqlcSelect.Parameters.AddWithValue("@LoggingDebugID", guidLoggingDebugID)
                Using sqldaTable As New SqlClient.SqlDataAdapter(sqlcSelect)
                    dtData = New DataTable("tLoggingDebug")
                    sqldaTable.Fill(dtData)
                End Using
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetDataTable: Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)
        End Try

        Return dtData

    End Function

#End Region

#Region " Sub GetDataSet() "

    ''' <summary>
    ''' Returns the whole table inside a new DataSet. The rows sit in a DataTable named
    ''' tLoggingDebug, which callers read through Tables("tLoggingDebug").
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As DataSet

        Dim dsData As DataSet

        Try
            Dim strSelectSQL As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"

            Using sqlcSelect As New SqlClient.SqlCommand(strSelectSQL, scConnection)
                Using sqldaTable As New SqlClient.SqlDataAdapter(sqlcSelect)
                    dsData = New DataSet
                    ' Fill creates the DataTable with the given name inside the DataSet. Passing
                    ' that name is what makes the table name predictable for callers.
                    sqldaTable.Fill(dsData, "tLoggingDebug")
                End Using
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetDataSet: Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)
        End Try

        Return dsData

    End Function

    ''' <summary>
    ''' Like GetDataSet, but the rows are ordered by the checked ORDER BY built from the caller's
    ''' sort text. A bad sort text is reported as an ApplicationException wrapping the validation
    ''' error.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As DataSet

        Dim dsData As DataSet

        Try
            Dim strSelectSQL As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug] ORDER BY " & BuildLoggingDebugOrderBy(strOrderBy)

            Using sqlcSelect As New SqlClient.SqlCommand(strSelectSQL, scConnection)
                Using sqldaTable As New SqlClient.SqlDataAdapter(sqlcSelect)
                    dsData = New DataSet
                    ' The DataSet is created inside the Try, so it is returned only when Fill
                    ' succeeds. On any failure the method throws instead of returning a partly
                    ' filled set.
                    sqldaTable.Fill(dsData, "tLoggingDebug")
                End Using
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetDataSet: Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)
        End Try

        Return dsData

    End Function

#End Region

End Class
