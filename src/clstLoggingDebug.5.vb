' Reads rows of the tLoggingDebug table through ADO.NET. Results come back either as a DataSet or
' as only the first matching DataRow. Most methods build their WHERE clause from the caller's
' SqlParameter objects: each column name comes from trimming '@' off the parameter name, and the
' conditions are joined with AND. The Like variants compare string values with LIKE instead of
' '=', and the Sort variants append the caller's ORDER BY text. The DataSet methods run on the
' bare connection, while the DataRow methods also take a transaction. Every method rethrows
' ThreadAbortException unchanged and wraps any other failure in an ApplicationException whose
' message carries a method label and the table name.
Partial Friend NotInheritable Class clstLoggingDebug

#Region "Get Data"

    ''' <summary>
    ''' Returns a DataSet containing records from the tLoggingDebug table.
    ''' </summary>
    ''' <param name="scConnection">Existing SqlConnection</param>
    ''' <param name="aspParams">0 or more WHERE clause parameters.  
    ''' Example: New SqlParameter("@ID", 12345).</param>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        ' Everything, including the '@' check below, runs inside this Try. A badly named parameter
        ' therefore reaches the caller as an ApplicationException that wraps the validation
        ' exception, not as the validation exception itself.
        Try
            ' Holds one condition per parameter. It stays empty when the caller passes no
            ' parameters, which leaves the query unfiltered and returns every row of the table.
            Dim astrWhere As New List(Of String)

            Dim strSQL As String = _
                "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"

            ' Each parameter name doubles as the column name, so "@LoggingDescription" becomes
            ' "[LoggingDescription] = @LoggingDescription". A name that matches no column passes
            ' this loop and only fails on the server, where the error is wrapped below.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The leading '@' is required because the same name is used both as the SQL
                ' placeholder and as the source of the column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name, so "@LoggingEnd" yields the
                ' bracketed column [LoggingEnd].
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With two parameters, such as @LoggingDebugID and @LoggingStart, this appends "WHERE
            ' [LoggingDebugID] = @LoggingDebugID AND [LoggingStart] = @LoggingStart". Conditions
            ' are always ANDed, never ORed.
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' No transaction is attached to this command. Reads that must take part in a caller's
            ' open transaction go through the GetDataRow overloads, which accept one.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' The caller's own parameter objects are attached here. ADO.NET allows a
                ' SqlParameter to sit in only one parameter collection at a time, so callers
                ' should pass fresh parameter instances on each call.
                scCommand.Parameters.AddRange(aspParams)
                ' Fill opens the connection if it is closed and closes it again when done; a
                ' connection the caller already opened is left open.
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSet = New DataSet
                    ' The filled table is named tLoggingDebug inside the DataSet, so callers look
                    ' it up by that name.
                    sdaAdapter.Fill(GetDataSet, "tLoggingDebug")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unchanged so they are not reported as data errors.
            Throw
        Catch ex As Exception
            ' Any other failure, whether a SQL error or the '@' check, is wrapped with the
            ' original kept as InnerException, so the underlying message and stack trace stay
            ' available.
            Throw New ApplicationException("clstLoggingDebug.GetDataSet: " & _
                "Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a DataSet containing records from the tLoggingDebug table.
    ''' </summary>
    ''' <param name="scConnection">Existing SqlConnection</param>
    ''' <param name="aspParams">0 or more WHERE clause parameters.  
    ''' Example: New SqlParameter("@ID", 12345).</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        Try
            Dim astrWhere As New List(Of String)

            Dim strSQL As String = _
                "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"

            ' Builds exactly the same equality conditions as the unsorted GetDataSet; only the
            ' ORDER BY suffix differs.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
            ' strOrderBy is appended as raw SQL text after any WHERE clause, so it must be a valid
            ' ORDER BY list such as "[LoggingCreated] DESC". An empty string leaves a bare ORDER
            ' BY, which the server rejects; that error is wrapped like any other.
            strSQL &= " ORDER BY " & strOrderBy

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetSort = New DataSet
                    sdaAdapter.Fill(GetDataSetSort, "tLoggingDebug")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetDataSet: " & _
                "Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a DataSet containing records from the tLoggingDebug table.
    ''' </summary>
    ''' <param name="scConnection">Existing SqlConnection</param>
    ''' <param name="aspParams">0 or more WHERE clause parameters.  
    ''' Example: New SqlParameter("@ID", 12345).  Use T-SQL LIKE syntax.</param>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        Try
            Dim astrWhere As New List(Of String)

            Dim strSQL As String = _
                "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The test looks at the .NET type of the value, not at the column's SQL type. A
                ' string such as "%timeout%" on @LoggingDescription matches any description
                ' containing timeout. A Guid, a date or DBNull.Value keeps an exact '='
                ' comparison.
                If TypeOf (spParam.Value) Is String Then
                    ' Because strings use LIKE, characters such as '%' and '_' in the value act as
                    ' wildcards even when the caller wanted a literal match.
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Mixed conditions are ANDed together, for example "[LoggingDescription] LIKE
            ' @LoggingDescription AND [LoggingDebugID] = @LoggingDebugID".
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetLike = New DataSet
                    sdaAdapter.Fill(GetDataSetLike, "tLoggingDebug")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetDataSet: " & _
                "Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a DataSet containing records from the tLoggingDebug table.
    ''' </summary>
    ''' <param name="scConnection">Existing SqlConnection</param>
    ''' <param name="aspParams">0 or more WHERE clause parameters.  
    ''' Example: New SqlParameter("@ID", 12345).  Use T-SQL LIKE syntax.</param>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        Try
            Dim astrWhere As New List(Of String)

            Dim strSQL As String = _
                "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Uses the same rule as GetDataSetLike: string values become LIKE patterns and
                ' other values are matched with '='.
                If TypeOf (spParam.Value) Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If
            ' The sort text follows the combined filter, giving for example "... WHERE
            ' [LoggingDescription] LIKE @LoggingDescription ORDER BY [LoggingStart]".
            strSQL &= " ORDER BY " & strOrderBy

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetLikeSort = New DataSet
                    sdaAdapter.Fill(GetDataSetLikeSort, "tLoggingDebug")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetDataSet: " & _
                "Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a DataSet containing records from the tLoggingDebug table.
    ''' </summary>
    ''' <param name="scConnection">Existing SqlConnection</param>
    ''' <param name="guidLoggingDebugID">Value that must exist in LoggingDebugID field.</param>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal guidLoggingDebugID As System.Guid) As DataSet
        Try
            ' Filters on a single fixed key, so there is no name check and no dynamic WHERE
            ' building as in the ParamArray overload.
            Dim strSQL As String = _
                "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug] WHERE [LoggingDebugID] = @LoggingDebugID"
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' AddWithValue infers the SQL parameter type from the Guid value. A key with no
                ' matching row produces an empty table, not an error.
                scCommand.Parameters.AddWithValue("@LoggingDebugID", guidLoggingDebugID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSet = New DataSet
                    sdaAdapter.Fill(GetDataSet, "tLoggingDebug")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetDataSet: " & _
                "Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a DataSet containing records from the tLoggingDebug table.
    ''' </summary>
    ''' <param name="scConnection">Existing SqlConnection</param>
    ''' <param name="guidLoggingDebugID">Value that must exist in LoggingDebugID field.</param>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal guidLoggingDebugID As System.Guid) As DataSet
        Try
            ' The key filter and the caller's order text share one string, so strOrderBy must
            ' follow the same format as in the ParamArray Sort overload.
            Dim strSQL As String = _
                "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug] WHERE [LoggingDebugID] = @LoggingDebugID ORDER BY " & strOrderBy
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddWithValue("@LoggingDebugID", guidLoggingDebugID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetSort = New DataSet
                    sdaAdapter.Fill(GetDataSetSort, "tLoggingDebug")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetDataSet: " & _
                "Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a DataSet containing a single record from the tLoggingDebug table.
    ''' </summary>
    ''' <param name="scConnection">Existing SqlConnection</param>
    ''' <param name="guidLoggingDebugID">Value that must exist in LoggingDebugID field.</param>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal guidLoggingDebugID As System.Guid) As DataSet
        Try
            ' Runs the same query as GetDataSet with a Guid. The result is a DataSet whose
            ' tLoggingDebug table holds whatever rows match the key, not a single DataRow.
            Dim strSQL As String = _
                "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug] WHERE [LoggingDebugID] = @LoggingDebugID"
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddWithValue("@LoggingDebugID", guidLoggingDebugID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetRecord = New DataSet
                    sdaAdapter.Fill(GetRecord, "tLoggingDebug")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetRecord: " & _
                "Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a DataSet containing records from the tLoggingDebug table.
    ''' </summary>
    ''' <param name="scConnection">Existing SqlConnection</param>
    ''' <param name="aspParams">0 or more WHERE clause parameters.  
    ''' Example: New SqlParameter("@ID", 12345).</param>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        Try
            Dim astrWhere As New List(Of String)

            Dim strSQL As String = _
                "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"

            ' Builds equality-only conditions as GetDataSet does. With no parameters, every row of
            ' the table is returned.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetRecord = New DataSet
                    sdaAdapter.Fill(GetRecord, "tLoggingDebug")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetRecord: " & _
                "Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a DataSet containing records from the tLoggingDebug table.
    ''' </summary>
    ''' <param name="scConnection">Existing SqlConnection</param>
    ''' <param name="aspParams">0 or more WHERE clause parameters.  
    ''' Example: New SqlParameter("@ID", 12345).  Use T-SQL LIKE syntax.</param>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        Try
            Dim astrWhere As New List(Of String)

            Dim strSQL As String = _
                "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values use LIKE and all other values use '=', as in GetDataSetLike.
                If TypeOf (spParam.Value) Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetRecordLike = New DataSet
                    sdaAdapter.Fill(GetRecordLike, "tLoggingDebug")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetRecord: " & _
                "Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "Get DataRow"

    ''' <summary>
    ''' Returns a single DataRow from the tLoggingDebug table.  Returns Nothing if not found.
    ''' </summary>
    ''' <param name="scConnection">Existing SqlConnection.</param>
    ''' <param name="stTransaction">Existing SqlTransaction or Nothing if no active Transaction.</param>
    ''' <param name="guidLoggingDebugID">Value that must exist in LoggingDebugID field.</param>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal guidLoggingDebugID As System.Guid) As DataRow
        ' Stays Nothing unless the query returns at least one row; this is how "not found" is
        ' reported instead of throwing.
        Dim drReturn As DataRow = Nothing

        Try
            Dim strSQL As String = _
                "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug] WHERE [LoggingDebugID] = @LoggingDebugID"

            ' The transaction, which may be Nothing, is handed to the command. The read can then
            ' run on a connection that has a pending transaction and see that transaction's own
            ' uncommitted changes.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddWithValue("@LoggingDebugID", guidLoggingDebugID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' A standalone DataTable is filled instead of a DataSet because the caller
                    ' wants only one row.
                    Using dtLoggingDebug As New DataTable("tLoggingDebug")
                        sdaAdapter.Fill(dtLoggingDebug)
                        ' Only the first row is kept; any further rows that match are dropped
                        ' without error.
                        If dtLoggingDebug.Rows.Count > 0 Then
                            drReturn = dtLoggingDebug.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetDataRow: " & _
                "Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)
        End Try

        Return drReturn

    End Function

    ''' <summary>
    ''' Returns the first DataRow from the tLoggingDebug table.  Returns Nothing if the table is empty.
    ''' </summary>
    ''' <param name="scConnection">Existing SqlConnection.</param>
    ''' <param name="stTransaction">Existing SqlTransaction or Nothing if no active Transaction.</param>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction) As DataRow
        Dim drReturn As DataRow = Nothing

        Try
            ' There is no WHERE and no ORDER BY, so the whole table is read and the first row the
            ' server happens to return is kept. SQL does not promise which row that is.
            Dim strSQL As String = _
                "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtLoggingDebug As New DataTable("tLoggingDebug")
                        ' Every row is loaded into memory to take the first one, so the cost of
                        ' this call grows with the size of the table.
                        sdaAdapter.Fill(dtLoggingDebug)
                        If dtLoggingDebug.Rows.Count > 0 Then
                            drReturn = dtLoggingDebug.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetDataRow: " & _
                "Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)
        End Try

        Return drReturn

    End Function

    ''' <summary>
    ''' Returns a single DataRow from the tLoggingDebug table.  Returns Nothing if not found.
    ''' </summary>
    ''' <param name="scConnection">Existing SqlConnection.</param>
    ''' <param name="stTransaction">Existing SqlTransaction or Nothing if no active Transaction.</param>
    ''' <param name="aspParams">0 or more WHERE clause parameters.  
    ''' Example: New SqlParameter("@ID", 12345).</param>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataRow
        ' Returned as Nothing when no row satisfies the combined conditions.
        Dim drReturn As DataRow = Nothing

        Try
            Dim astrWhere As New List(Of String)

            Dim strSQL As String = _
                "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"

            ' Conditions are built the same way as in GetDataSet. An explicitly empty parameter
            ' array leaves the query unfiltered, so the first row of the whole table comes back.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' The same transaction rule applies as in the Guid overload: the caller's transaction,
            ' or Nothing, is attached before the caller's parameters are added.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtLoggingDebug As New DataTable("tLoggingDebug")
                        sdaAdapter.Fill(dtLoggingDebug)
                        ' When several rows match, the row returned depends on server order
                        ' because no ORDER BY is applied.
                        If dtLoggingDebug.Rows.Count > 0 Then
                            drReturn = dtLoggingDebug.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetDataRow: " & _
                "Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)
        End Try

        Return drReturn

    End Function

    ''' <summary>
    ''' Returns a single DataRow from the tLoggingDebug table.  Returns Nothing if not found.
    ''' </summary>
    ''' <param name="scConnection">Existing SqlConnection.</param>
    ''' <param name="stTransaction">Existing SqlTransaction or Nothing if no active Transaction.</param>
    ''' <param name="aspParams">0 or more WHERE clause parameters.  
    ''' Example: New SqlParameter("@ID", 12345).  Use T-SQL LIKE syntax.</param>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataRow
        Dim drReturn As DataRow = Nothing

        Try
            Dim astrWhere As New List(Of String)

            Dim strSQL As String = _
                "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values become LIKE patterns, so "%fail%" on @LoggingDescription returns
                ' the first row whose description contains fail. Which of several such rows comes
                ' first is not fixed.
                If TypeOf (spParam.Value) Is String Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtLoggingDebug As New DataTable("tLoggingDebug")
                        sdaAdapter.Fill(dtLoggingDebug)
                        ' Only the first matching row is returned; Nothing signals that no row fit
                        ' the patterns.
                        If dtLoggingDebug.Rows.Count > 0 Then
                            drReturn = dtLoggingDebug.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Failures are wrapped in the same way as the other DataRow overloads, keeping the
            ' original exception as InnerException.
            Throw New ApplicationException("clstLoggingDebug.GetDataRow: " & _
                "Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)
        End Try

        Return drReturn

    End Function

#End Region

End Class
