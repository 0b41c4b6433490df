' Reads and writes rows of the tLoggingDebug table through SqlClient commands built as SQL text.
' The Update methods run on a connection and transaction that the caller supplies, so their change
' commits or rolls back with the caller's other work. The read methods each open their own
' connection from mdlStartUp.gConnectionString, fill a DataTable and close that connection. The
' ParamArray overloads turn each SqlParameter name, minus its '@', into a column name, so
' parameter names must match column names; the same parameter objects are then attached to the
' command. Every method rethrows ThreadAbortException unchanged and wraps any other exception in
' an ApplicationException whose InnerException is the original.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clstLoggingDebug

#Region " Public Methods "

#Region " Update "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Update a record in the database through the tableadapter (tLoggingDebug).
    ''' </summary>
    ''' <param name="scConnection">An existing and open SqlClient.SqlConnection object.</param>
    ''' <param name="stTransaction">An existing SqlClient.SqlTransaction object.</param>
    ''' <param name="guidLoggingDebugID">Value for field LoggingDebugID (System.Guid), which cannot be NULL.</param>
    ''' <param name="strLoggingDescription">Value for field LoggingDescription (System.String), which can be NULL.</param>
    ''' <param name="dtLoggingCreated">Value for field LoggingCreated (System.DateTime), which can be NULL.</param>
    ''' <param name="dtLoggingStart">Value for field LoggingStart (System.DateTime), which can be NULL.</param>
    ''' <param name="dtLoggingEnd">Value for field LoggingEnd (System.DateTime), which can be NULL.</param>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidLoggingDebugID As System.Guid, ByVal strLoggingDescription As System.String, ByVal dtLoggingCreated As System.Nullable(Of System.DateTime), ByVal dtLoggingStart As System.Nullable(Of System.DateTime), ByVal dtLoggingEnd As System.Nullable(Of System.DateTime))

        ' Every catch below follows the same pattern. Statement text, command setup and execution
        ' all sit inside the Try, so a failure at any of these steps reaches the caller in the
        ' same wrapped form.
        Try
            ' Update (tLoggingDebug).
            Dim strSQLStatement As String = "UPDATE [tLoggingDebug] SET [LoggingDescription] = @LoggingDescription, [LoggingCreated] = @LoggingCreated, [LoggingStart] = @LoggingStart, [LoggingEnd] = @LoggingEnd WHERE [LoggingDebugID] = @LoggingDebugID"
            ' The command is enlisted in stTransaction on scConnection. SqlClient requires the
            ' command's Transaction to be the pending transaction on that connection, so the two
            ' arguments must belong together. This method neither opens nor closes the connection;
            ' the caller owns it and must have opened it.
            Using scCommand As New SqlCommand(strSQLStatement, scConnection, stTransaction)
                ' If no row has this ID, the UPDATE affects zero rows and raises no error, because
                ' the count that ExecuteNonQuery returns is discarded below.
                scCommand.Parameters.Add("@LoggingDebugID", SqlDbType.UniqueIdentifier).Value = guidLoggingDebugID
                ' Only Nothing becomes NULL. A parameter whose Value is Nothing is treated by
                ' SqlClient as not supplied and makes execution fail, so DBNull.Value is sent
                ' instead.
                If strLoggingDescription Is Nothing Then
                    scCommand.Parameters.Add("@LoggingDescription", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@LoggingDescription", SqlDbType.VarChar).Value = strLoggingDescription
                End If
                ' An empty Nullable (HasValue False) is mapped to DBNull.Value for the same
                ' reason; the other two date columns below follow the same pattern.
                If Not dtLoggingCreated.HasValue Then
                    scCommand.Parameters.Add("@LoggingCreated", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    ' The filled Nullable is boxed as a plain DateTime. Values outside the range
                    ' of SQL Server's datetime type fail on execution and surface as the wrapped
                    ' ApplicationException.
                    scCommand.Parameters.Add("@LoggingCreated", SqlDbType.DateTime).Value = dtLoggingCreated
                End If
                If Not dtLoggingStart.HasValue Then
                    scCommand.Parameters.Add("@LoggingStart", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@LoggingStart", SqlDbType.DateTime).Value = dtLoggingStart
                End If
                If Not dtLoggingEnd.HasValue Then
                    scCommand.Parameters.Add("@LoggingEnd", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@LoggingEnd", SqlDbType.DateTime).Value = dtLoggingEnd
                End If
                ' The affected-row count is not checked, so updating a missing ID completes
                ' silently.
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is passed through untouched, so an aborting thread is not
            ' reported as a data error.
            Throw
        Catch ex As System.Exception
            ' Any other failure, such as a SQL error, a closed connection or a mismatched
            ' transaction, is wrapped with the method and table name. The original exception is
            ' kept as InnerException, where callers can inspect the SqlException.
            Throw New System.ApplicationException("clstLoggingDebug.Update: Error updating record in table ""tLoggingDebug"": " & ex.Message, ex)
        Finally
        End Try

    End Sub

    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidLoggingDebugID As System.Guid, ByVal ParamArray aspParams() As SqlParameter)
        ' Holds one "[Column] = @Column" fragment for each parameter, in the order the caller
        ' passed them.
        Dim lstSetColumns As New List(Of String)
        ' The Try begins before the name check, so a missing '@' is also wrapped. The caller sees
        ' "clstLoggingDebug.Update: Error updating record in table "tLoggingDebug": Parameter name
        ' missing leading '@'...".
        Try
            For Each scParam As SqlParameter In aspParams
                ' The '@' check runs before anything touches the database, so a bad name means no
                ' statement is sent at all.
                If Not scParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
                Else
                    ' TrimStart removes only leading '@' characters, and the remainder becomes the
                    ' bracketed column name. Names are concatenated into the SQL text while values
                    ' travel as parameters, so each name must be an exact column name of
                    ' tLoggingDebug.
                    lstSetColumns.Add("[" & scParam.ParameterName.TrimStart("@"c) & "] = " & scParam.ParameterName)
                End If
            Next
            ' String.Join puts ", " between the fragments. With two parameters, @LoggingStart and
            ' @LoggingEnd, the clause becomes "SET [LoggingStart] = @LoggingStart, [LoggingEnd] =
            ' @LoggingEnd".
            Dim strSQLStatement As String = "UPDATE [tLoggingDebug] SET " & String.Join(", ", lstSetColumns.ToArray) & " WHERE [LoggingDebugID] = @LoggingDebugID"
            Using scCommand As New SqlCommand(strSQLStatement, scConnection, stTransaction)
                ' The key parameter is added here, so callers must not pass @LoggingDebugID
                ' themselves. If they did, it would appear in the SET list and twice in the
                ' command's parameter collection.
                scCommand.Parameters.Add("@LoggingDebugID", SqlDbType.UniqueIdentifier).Value = guidLoggingDebugID
                ' The caller's own SqlParameter objects are attached. SqlClient lets a parameter
                ' belong to only one SqlParameterCollection at a time, so pass fresh parameter
                ' objects to each call.
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clstLoggingDebug.Update: Error updating record in table ""tLoggingDebug"": " & ex.Message, ex)
        Finally
        End Try
    End Sub

#End Region

#Region " Get "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets the first record in the table as a DataRow (tLoggingDebug).
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataRow() As DataRow
        ' Stays Nothing when the table has no rows, so callers must test the result for Nothing
        ' before reading it.
        Dim drLoggingDebug As DataRow = Nothing
        Try
            ' There is no WHERE or ORDER BY, so the row returned is simply the first one the
            ' server sends back.
            Dim strSQLStatement As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"
            ' Each read opens its own connection from the shared connection string, so it runs
            ' outside any transaction a caller holds for Update.
            Using scConnection As New SqlConnection(mdlStartUp.gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQLStatement, scConnection)
                    Using sdpAdapter As New SqlDataAdapter(scCommand)
                        Using dtLoggingDebug As New DataTable("tLoggingDebug")
                            ' Fill loads every row of the table into memory even though only the
                            ' first row is kept.
                            sdpAdapter.Fill(dtLoggingDebug)
                            If dtLoggingDebug.Rows.Count > 0 Then
                                ' Fields are read by column name, for example row("LoggingStart").
                                ' NULL columns come back as DBNull.Value, not Nothing.
                                drLoggingDebug = dtLoggingDebug.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                ' The explicit Close is followed by the End Using disposal, which would also close
                ' the connection.
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clstLoggingDebug.GetDataRow: Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)
        Finally
        End Try

        ' The return sits after the Try, so the Nothing default reaches the caller when the table
        ' is empty. On failure, the throw leaves the method before this line.
        Return drLoggingDebug
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets the first record in the table matching the specified parameters as a DataRow (tLoggingDebug).
    ''' </summary>
    ''' <param name="aspParams">Array of SqlClient.SqlParameter objects.</param>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As DataRow
        ' As in the other GetDataRow overloads, Nothing means that no row matched.
        Dim drLoggingDebug As DataRow = Nothing

        Try
            ' Collects one "[Column] = @Column" condition for each parameter. The conditions are
            ' ANDed, so every condition must hold for a row to match.
            Dim lstWhereColumns As New List(Of String)
            Dim strSQLStatement As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"
            For Each scParam As SqlParameter In aspParams
                ' The '@' check is inside the Try, so its ApplicationException is wrapped again
                ' with the GetDataRow message prefix.
                If Not scParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
                Else
                    ' Trim removes '@' from both ends of the name, unlike the TrimStart in Update.
                    ' For "@LoggingDescription" the condition becomes "[LoggingDescription] =
                    ' @LoggingDescription".
                    lstWhereColumns.Add("[" & scParam.ParameterName.Trim("@"c) & "] = " & scParam.ParameterName)
                End If
            Next
            ' With no parameters, no WHERE is added and the query matches every row, just like the
            ' parameterless GetDataRow. A parameter whose value is DBNull.Value matches no rows,
            ' because "= NULL" is never true under SQL Server's default ANSI_NULLS setting.
            If lstWhereColumns.Count > 0 Then strSQLStatement &= " WHERE " & Join(lstWhereColumns.ToArray, " AND ")

            Using scConnection As New SqlConnection(mdlStartUp.gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQLStatement, scConnection)
                    ' Names in the text and in the collection come from the same parameter
                    ' objects, so they always agree. As in Update, each parameter object can be
                    ' attached to only one command at a time.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdpAdapter As New SqlDataAdapter(scCommand)
                        Using dtLoggingDebug As New DataTable("tLoggingDebug")
                            sdpAdapter.Fill(dtLoggingDebug)
                            ' If several rows match, only the first one returned is kept; the rest
                            ' are read and dropped.
                            If dtLoggingDebug.Rows.Count > 0 Then
                                drLoggingDebug = dtLoggingDebug.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clstLoggingDebug.GetDataRow: Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)
        Finally
        End Try

        Return drLoggingDebug
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets the first record in the table matching the specified parameters as a DataRow (tLoggingDebug).
    ''' </summary>
    ''' <param name="aspParams">Array of SqlClient.SqlParameter objects.</param>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As DataRow
        ' Nothing is returned when no row satisfies the conditions.
        Dim drLoggingDebug As DataRow = Nothing

        Try
            Dim lstWhereColumns As New List(Of String)
            Dim strSQLStatement As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"
            For Each scParam As SqlParameter In aspParams
                If Not scParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
                Else
                    ' The operator is chosen from the runtime type of each parameter's Value.
                    ' Strings use LIKE, so the caller supplies any wildcards: "%timeout%" matches
                    ' descriptions that contain "timeout". A string with no % or _ acts as an
                    ' equality test.
                    If TypeOf scParam.Value Is String Then
                        lstWhereColumns.Add("[" & scParam.ParameterName.Trim("@"c) & "] LIKE " & scParam.ParameterName)
                    Else
                        ' Non-string values, such as a Guid, a DateTime or DBNull.Value, use "=".
                        ' A Value of Nothing also lands here, because TypeOf Nothing Is String is
                        ' False.
                        lstWhereColumns.Add("[" & scParam.ParameterName.Trim("@"c) & "] = " & scParam.ParameterName)
                    End If
                End If
            Next
            ' The LIKE and "=" conditions are ANDed in the order the parameters were given; with
            ' none, the query matches every row.
            If lstWhereColumns.Count > 0 Then strSQLStatement &= " WHERE " & Join(lstWhereColumns.ToArray, " AND ")

            Using scConnection As New SqlConnection(mdlStartUp.gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQLStatement, scConnection)
                    ' Parameter values are sent as values, not as SQL text, so a LIKE pattern can
                    ' contain quotes without changing the statement.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdpAdapter As New SqlDataAdapter(scCommand)
                        Using dtLoggingDebug As New DataTable("tLoggingDebug")
                            sdpAdapter.Fill(dtLoggingDebug)
                            If dtLoggingDebug.Rows.Count > 0 Then
                                drLoggingDebug = dtLoggingDebug.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clstLoggingDebug.GetDataRow: Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)
        Finally
        End Try

        Return drLoggingDebug
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets a record in the table (tLoggingDebug) as a DataRow.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal guidLoggingDebugID As System.Guid) As DataRow
        ' Nothing is returned when the ID matches no row.
        Dim drLoggingDebug As DataRow = Nothing
        Try
            ' The key filter is part of the fixed text, so only the ID value changes between
            ' calls.
            Dim strSQLStatement As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug] WHERE [LoggingDebugID] = @LoggingDebugID"
            Using scConnection As New SqlConnection(mdlStartUp.gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQLStatement, scConnection)
                    ' AddWithValue infers UniqueIdentifier from the Guid argument, so this matches
                    ' the explicit typing used in Update.
                    scCommand.Parameters.AddWithValue("@LoggingDebugID", guidLoggingDebugID)
                    Using sdpAdapter As New SqlDataAdapter(scCommand)
                        Using dtLoggingDebug As New DataTable("tLoggingDebug")
                            sdpAdapter.Fill(dtLoggingDebug)
                            ' If more than one row had this ID, only the first one returned would
                            ' be kept.
                            If dtLoggingDebug.Rows.Count > 0 Then
                                drLoggingDebug = dtLoggingDebug.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clstLoggingDebug.GetDataRow: Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)
        Finally
        End Try

        Return drLoggingDebug
    End Function
    ''' <summary>
    ''' Returns every row of tLoggingDebug in a new DataTable named tLoggingDebug, which the caller
    ''' then owns. An empty table yields a DataTable with its columns and zero rows, not Nothing,
    ''' because Fill adds the result's columns even when no rows come back.
    ''' </summary>
    Friend Shared Function GetDataTable() As DataTable
        Dim dtLoggingDebug As DataTable
        Try
            Dim strSQLStatement As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"
            Using scConnection As New SqlConnection(mdlStartUp.gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQLStatement, scConnection)
                    Using sdpAdapter As New SqlDataAdapter(scCommand)
                        ' The DataTable is created inside the Using blocks but not in a Using of
                        ' its own, unlike the GetDataRow methods, because it is the return value
                        ' and must stay usable after the connection closes.
                        dtLoggingDebug = New DataTable("tLoggingDebug")
                        sdpAdapter.Fill(dtLoggingDebug)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clstLoggingDebug.GetDataTable: Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)
        Finally

        End Try
        ' This line is reached only after a successful Fill; any failure leaves through the throw
        ' above.
        Return dtLoggingDebug
    End Function

    ''' <summary>
    ''' Gets a DataTable of all records in the table (tLoggingDebug) and applies a sort order.
    ''' </summary>
    ''' <param name="strOrderBy"></param>
    ''' <returns></returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As DataTable
        ' Holds the filled table, which is returned to the caller.
        Dim dtLoggingDebug As DataTable
        Try
            ' strOrderBy is appended verbatim as SQL text, so it must be a valid ORDER BY list
            ' such as "[LoggingCreated] DESC". An empty string leaves a bare "ORDER BY" and makes
            ' the query fail, which surfaces as the wrapped exception.
            Dim strSQLStatement As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug]" & " ORDER BY " & strOrderBy
            Using scConnection As New SqlConnection(mdlStartUp.gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQLStatement, scConnection)
                    Using sdpAdapter As New SqlDataAdapter(scCommand)
                        dtLoggingDebug = New DataTable("tLoggingDebug")
                        ' Rows arrive in the server's sorted order, and Fill adds them to the
                        ' DataTable in that order.
                        sdpAdapter.Fill(dtLoggingDebug)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clstLoggingDebug.GetDataTable: Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)
        Finally

        End Try
        Return dtLoggingDebug
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets a DataTable of all records in the table matching the specified parameters (tLoggingDebug).
    ''' </summary>
    ''' <param name="aspParams">Array of SqlClient.SqlParameter objects.</param>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As DataTable
        ' The result is never Nothing on success; no match gives a DataTable with zero rows.
        Dim dtLoggingDebug As DataTable
        Try
            Dim lstWhereColumns As New List(Of String)
            Dim strSQLStatement As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"
            For Each scParam As SqlParameter In aspParams
                If Not scParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
                Else
                    ' Each name becomes an equality condition. Passing @LoggingDescription = "x"
                    ' and @LoggingStart = dt produces "WHERE [LoggingDescription] =
                    ' @LoggingDescription AND [LoggingStart] = @LoggingStart".
                    lstWhereColumns.Add("[" & scParam.ParameterName.Trim("@"c) & "] = " & scParam.ParameterName)
                End If
            Next
            ' With no parameters, the WHERE is omitted and the result is the same as the
            ' parameterless GetDataTable.
            If lstWhereColumns.Count > 0 Then strSQLStatement &= " WHERE " & Join(lstWhereColumns.ToArray, " AND ")

            Using scConnection As New SqlConnection(mdlStartUp.gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQLStatement, scConnection)
                    ' The caller's parameter objects supply the values for the names placed in the
                    ' text above.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdpAdapter As New SqlDataAdapter(scCommand)
                        dtLoggingDebug = New DataTable("tLoggingDebug")
                        sdpAdapter.Fill(dtLoggingDebug)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clstLoggingDebug.GetDataTable: Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)
        Finally

        End Try
        Return dtLoggingDebug
    End Function

    ''' <summary>
    ''' Gets a DataTable of all records in the table matching the where clauses and applies a sort order.
    ''' </summary>
    ''' <param name="strOrderBy"></param>
    ''' <param name="aspParams"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As DataTable
        ' Combines the equality filter of GetDataTable with the verbatim ORDER BY of
        ' GetDataTableSort.
        Dim dtLoggingDebug As DataTable
        Try
            Dim lstWhereColumns As New List(Of String)
            Dim strSQLStatement As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"
            For Each scParam As SqlParameter In aspParams
                If Not scParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
                Else
                    ' Conditions use "=" even for strings, so no wildcard matching happens here;
                    ' GetDataTableLikeSort is the LIKE form.
                    lstWhereColumns.Add("[" & scParam.ParameterName.Trim("@"c) & "] = " & scParam.ParameterName)
                End If
            Next
            ' The WHERE must be appended before the ORDER BY, because SQL requires that order of
            ' clauses.
            If lstWhereColumns.Count > 0 Then strSQLStatement &= " WHERE " & Join(lstWhereColumns.ToArray, " AND ")
            ' For example, strOrderBy "[LoggingStart] DESC" with one @LoggingEnd parameter gives
            ' "... WHERE [LoggingEnd] = @LoggingEnd ORDER BY [LoggingStart] DESC". With no
            ' parameters, only the ORDER BY is added.
            strSQLStatement &= " ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(mdlStartUp.gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQLStatement, scConnection)
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdpAdapter As New SqlDataAdapter(scCommand)
                        dtLoggingDebug = New DataTable("tLoggingDebug")
                        ' The sorted, filtered rows fill a new DataTable that the caller owns.
                        sdpAdapter.Fill(dtLoggingDebug)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clstLoggingDebug.GetDataTable: Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)
        Finally

        End Try
        Return dtLoggingDebug
    End Function
    ''' <summary>
    ''' Gets a DataTable of all records in the table (tLoggingDebug) matching the where clauses, using LIKE for string values.
    ''' </summary>
    ''' <param name="aspParams"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As DataTable
        ' Returns all matching rows, not just the first as GetDataRowLike does, with no defined
        ' order.
        Dim dtLoggingDebug As DataTable
        Try
            Dim lstWhereColumns As New List(Of String)
            Dim strSQLStatement As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"
            For Each scParam As SqlParameter In aspParams
                If Not scParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
                Else
                    ' As in GetDataRowLike, String values use LIKE and all other values use "=".
                    ' "%fail%" on @LoggingDescription returns every row whose description contains
                    ' "fail".
                    If TypeOf scParam.Value Is String Then
                        lstWhereColumns.Add("[" & scParam.ParameterName.Trim("@"c) & "] LIKE " & scParam.ParameterName)
                    Else
                        lstWhereColumns.Add("[" & scParam.ParameterName.Trim("@"c) & "] = " & scParam.ParameterName)
                    End If
                End If
            Next
            ' Conditions are ANDed, so a row must satisfy every LIKE and equality test to be
            ' included.
            If lstWhereColumns.Count > 0 Then strSQLStatement &= " WHERE " & Join(lstWhereColumns.ToArray, " AND ")

            Using scConnection As New SqlConnection(mdlStartUp.gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQLStatement, scConnection)
                    ' Values, including LIKE patterns, are passed as parameters rather than joined
                    ' into the SQL text.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdpAdapter As New SqlDataAdapter(scCommand)
                        dtLoggingDebug = New DataTable("tLoggingDebug")
                        sdpAdapter.Fill(dtLoggingDebug)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clstLoggingDebug.GetDataTable: Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)
        Finally

        End Try
        Return dtLoggingDebug
    End Function
    ''' <summary>
    ''' Gets a DataTable of all records in the table matching the where clauses and applies a sort order.
    ''' </summary>
    ''' <param name="strOrderBy"></param>
    ''' <param name="aspParams"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As DataTable
        ' Combines the LIKE-or-equals filter of GetDataTableLike with a verbatim ORDER BY.
        Dim dtLoggingDebug As DataTable
        Try
            Dim lstWhereColumns As New List(Of String)
            Dim strSQLStatement As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"
            For Each scParam As SqlParameter In aspParams
                If Not scParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
                Else
                    ' String values get LIKE and other values get "=", decided separately for each
                    ' parameter by its runtime type.
                    If TypeOf scParam.Value Is String Then
                        lstWhereColumns.Add("[" & scParam.ParameterName.Trim("@"c) & "] LIKE " & scParam.ParameterName)
                    Else
                        lstWhereColumns.Add("[" & scParam.ParameterName.Trim("@"c) & "] = " & scParam.ParameterName)
                    End If
                End If
            Next
            ' The WHERE is built first, so the ORDER BY added next follows it, as SQL requires.
            If lstWhereColumns.Count > 0 Then strSQLStatement &= " WHERE " & Join(lstWhereColumns.ToArray, " AND ")
            ' For example, "[LoggingCreated]" with @LoggingDescription = "%start%" gives "...
            ' WHERE [LoggingDescription] LIKE @LoggingDescription ORDER BY [LoggingCreated]".
            strSQLStatement &= " ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(mdlStartUp.gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQLStatement, scConnection)
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdpAdapter As New SqlDataAdapter(scCommand)
                        dtLoggingDebug = New DataTable("tLoggingDebug")
                        ' The returned table holds the matching rows in the requested order, or
                        ' zero rows if none match.
                        sdpAdapter.Fill(dtLoggingDebug)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clstLoggingDebug.GetDataTable: Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)
        Finally

        End Try
        ' As in the other table readers, this line is reached only after a successful Fill.
        Return dtLoggingDebug
    End Function

#End Region


#End Region

#Region " Private Methods "

#End Region

End Class
