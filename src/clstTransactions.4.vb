Partial Friend NotInheritable Class clstTransactions

    ''' <summary>
    ''' Throws ApplicationException when a clause is rejected. Every caller runs this inside its
    ''' Try, so the caller's catch wraps the exception again under its own message prefix.
    ''' </summary>
    Private Shared Sub CheckOrderBy(ByVal strOrderBy As String)
        ' The ORDER BY text goes into the SQL exactly as written, so this pattern is the only
        ' check on it. It allows only a comma-separated list of column names, plain or in square
        ' brackets, optionally dotted and each optionally followed by ASC or DESC, and rejects
        ' anything else. "[TransactionDate] DESC, [ContactID]" passes, while
        ' text with a semicolon, quote, hyphen or parenthesis fails. Nothing is treated as an
        ' empty string, and an empty string passes because the pattern allows zero characters.
        If Not System.Text.RegularExpressions.Regex.IsMatch(If(strOrderBy, ""), _
                "^\s*((\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[[\w\s]+\]|\w+)(\.(\[[\w\s]+\]|\w+))*(\s+(ASC|DESC))?)*)?\s*$", _
                System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then _
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
    End Sub

#Region "Generated GetRecordLike function Implementation"
    '***
    '*** Function: GetRecordLike()
    '*** Remarks: Returns a DataSet containing one table filled with data queried from 
    '***		the table, which match the LIKE statement defined by the parameter.
    '***
    '************************************************************************************************
    ''' <summary>
    ''' Returns a DataSet containing one table filled with data queried from the table, which
    '''		match the LIKE statement(s) defined by the parameter(s).
    ''' </summary>
    ''' <returns>DataSet which contains a table (Table name: tTransactions) filled with
    '''		data which match the LIKE condition defined through the SQL parameters</returns>
    ''' <remarks>This function handles all SQL parameter values (enclosed in single quotes if
    '''		necessary) and automatically concatenates multiple SQL parameters using the AND
    '''		operator.
    ''' 
    ''' 	Usage: 
    ''' 		DataSet ds = GetRecordLike(New SqlParameter("@LastName", "Rush%"), 
    '''				New SqlParameter("@FirstName", "Neil%"))
    ''' 
    ''' 	Purpose: 	Use this function to query records from the database. 
    ''' 				The LIKE operator has to be place in the SQL parameter values (e.g. "text%").
    ''' </remarks>
    ''' <exception cref="System.ApplicationException">If the name of a SQL parameter is missing the 
    '''		leading "@" sign.</exception>
    ''' <exception cref="System.Threading.ThreadAbortException">If the application is being exited.
    ''' 		This execption shouldn't be caught and just re-thrown.</exception>
    ''' <exception cref="System.ApplicationException">If an "unknown" error occurs in the function. 
    '''		This error must be reported immediately.</exception>
    Friend Shared Function GetRecordLike( _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet

        ' Assigned only inside the Try. Every failure path throws, so the Return below is reached
        ' only after Fill has succeeded.
        Dim dsDataSet As DataSet

        Try
            Dim liConditions As New List(Of String)
            ' This list fixes which columns the result has and in what order. The table starts
            ' empty, so Fill builds its schema from this list. Callers that read columns by name
            ' or position depend on it, and the same list is repeated in every method of this
            ' class.
            Dim strSQL As String = "SELECT " & _
                    "[TransactionID], " & _
                    "[TransactionDateTime], " & _
                    "[TransactionTypeID], " & _
                    "[TransactionIsActive], " & _
                    "[TransactionDate], " & _
                    "[TransactionComment], " & _
                    "[TransactionIsImported], " & _
                    "[ContactID], " & _
                    "[AbsentTypeID], " & _
                    "[TransactionsIsSent] " & _
                    "FROM [tTransactions]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                ' This check runs inside the Try, so the caller receives this ApplicationException
                ' wrapped in the one from the general catch, with this message appended after the
                ' method prefix.
                If Not spParam.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                ' The runtime type of Value picks the operator. A String gets LIKE, so wildcards
                ' such as "%" must be in the value itself, and a string without a wildcard acts as
                ' an exact match. Any other type, and a Value of Nothing, gets "=". A DBNull value
                ' gives "= @Name", which matches no rows under SQL Server's default ANSI_NULLS
                ' setting.
                If TypeOf (spParam.Value) Is String Then
                    ' The column name is the parameter name with "@" trimmed from both ends, so
                    ' each parameter must be named after a column of tTransactions. For example,
                    ' "@ContactID" becomes "[ContactID] LIKE @ContactID" or "[ContactID] =
                    ' @ContactID".
                    liConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & _
                            "] LIKE " & spParam.ParameterName)
                Else
                    liConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & _
                            "] = " & spParam.ParameterName)
                End If
            Next

            ' With no parameters the WHERE clause is left out and every row of tTransactions is
            ' returned. Two parameters give "... WHERE [A] LIKE @A AND [B] = @B", so all
            ' conditions must hold.
            If liConditions.Count > 0 Then strSQL &= " WHERE " & _
                    Join(liConditions.ToArray, " AND ")

            ' This method opens and owns its own connection built from gConnectionString. The
            ' Using disposes it on every path, including when Fill throws.
            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' The objects whose names built the WHERE text are the ones bound here, so the
                    ' names in the SQL and in the collection always agree. A SqlParameter can
                    ' belong to only one parameter collection at a time, so callers must pass
                    ' objects not already added to another command.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dsDataSet = New DataSet
                        ' Inside the returned DataSet the filled table is named "tTransactions",
                        ' and callers look it up by that name. If no rows match, the table is
                        ' empty, not Nothing.
                        sdaAdapter.Fill(dsDataSet, "tTransactions")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex1 As Threading.ThreadAbortException
            ' Rethrown unchanged so a thread abort keeps its type instead of being wrapped by the
            ' general catch below.
            Throw
        Catch ex As Exception
            ' Every other failure, including the parameter-name check above, is wrapped here. The
            ' original exception is kept as InnerException and its message is appended after the
            ' prefix.
            Throw New ApplicationException( _
                    "clstTransactions.GetRecord: Error retrieving data from table ""tTransactions"":" & _
                     " " & ex.Message, ex)
        End Try

        Return dsDataSet
    End Function
#End Region

#Region "Generated GetDataRow function Implementation"
    '*** 
    '*** Function: GetDataRow()
    '*** Remarks:	Generates a new SqlDataAdapter from "strCONNECT" and returns a DataRow.
    '*** 
    '*********************************************************************************
    ''' <summary>
    ''' Returns a DataRow containing the row from the table with the specified primary key identifer.
    ''' </summary>
    ''' <param name="scConnection">Active SqlConnection used to get a DataRow.</param>
    ''' <returns>DataRow containing a row from the table with matching primary key value. The function
    '''		will return Nothing/null if no matching record is found.</returns>
    ''' <remarks></remarks>
    ''' <exception cref="System.Threading.ThreadAbortException">If the application is being exited.
    ''' 		This execption shouldn't be caught and just re-thrown.</exception>
    ''' <exception cref="System.ApplicationException">If database error occurs.</exception>
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlClient.SqlConnection) As DataRow

        ' Stays Nothing when the table has no rows.
        Dim drRow As DataRow = Nothing

        Try
            ' There is no WHERE clause, so this returns the first row of the whole table rather
            ' than a row picked by key.
            Dim strSQL As String = "SELECT " & _
                    "[TransactionID], " & _
                    "[TransactionDateTime], " & _
                    "[TransactionTypeID], " & _
                    "[TransactionIsActive], " & _
                    "[TransactionDate], " & _
                    "[TransactionComment], " & _
                    "[TransactionIsImported], " & _
                    "[ContactID], " & _
                    "[AbsentTypeID], " & _
                    "[TransactionsIsSent] " & _
                    "FROM [tTransactions]"

            ' The connection belongs to the caller and is not opened, closed or disposed here.
            ' SqlDataAdapter.Fill opens a closed connection and closes it again afterwards, but
            ' leaves an already open connection open.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtTable As New DataTable("tTransactions")
                        sdaAdapter.Fill(dtTable)
                        ' Without ORDER BY the server decides which row comes first. Any further
                        ' rows are discarded.
                        If dtTable.Rows.Count > 0 Then drRow = dtTable.Rows(0)
                    End Using
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            ' Rethrown unchanged so a thread abort is not wrapped by the catch below.
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                    "clstTransactions.GetDataRow: Error retrieving data from table ""tTransactions"":" & _
                     " " & ex.Message, ex)
        End Try

        Return drRow
    End Function
#End Region

#Region "Generated GetDataRowWhere functions Implementation"
    '*** 
    '*** Function: GetDataRowWhere()
    '*** Remarks:	Generates a new SqlDataAdapter from "strCONNECT" and returns a DataRow.
    '*** 
    '**********************************************************************************
    ''' <summary>
    ''' Returns a DataRow containing the first row from the table that satisfies the 
    '''		"WHERE" clause defined by the parameters passed in to the function (uses the = 
    '''		operator).
    ''' </summary>
    ''' <param name="scConnection">Active SqlConnection used to get a DataRow.</param>
    ''' <returns>DataRow containing the first row from the table which satisfies the 
    '''		"WHERE" clause defined by the parameters passed in to the function.</returns>
    ''' <remarks>This function handles all SQL parameter values (enclosed in single quotes if 
    ''' necessary) and automatically concatenates multiple SQL parameters using the AND operator.
    ''' 	Usage: GetDataRow(SqlConnection, New SqlParameter("@LastName", "Rush"), 
    '''				New SqlParameter("@FirstName", "Neil"))</remarks>
    ''' <exception cref="System.ApplicationException">If the name of a SQL parameter is missing the 
    '''		leading "@" sign.</exception>
    ''' <exception cref="System.Threading.ThreadAbortException">If the application is being exited.
    ''' 		This execption shouldn't be caught and just re-thrown.</exception>
    ''' <exception cref="System.ApplicationException">If database error occurs.</exception>
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlClient.SqlConnection, _
                    ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataRow

        Dim drRow As DataRow = Nothing

        Try
            Dim liConditions As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                    "[TransactionID], " & _
                    "[TransactionDateTime], " & _
                    "[TransactionTypeID], " & _
                    "[TransactionIsActive], " & _
                    "[TransactionDate], " & _
                    "[TransactionComment], " & _
                    "[TransactionIsImported], " & _
                    "[ContactID], " & _
                    "[AbsentTypeID], " & _
                    "[TransactionsIsSent] " & _
                    "FROM [tTransactions]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Checked inside the Try, so this message reaches the caller wrapped by the
                ' general catch below.
                If Not spParam.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                ' Every parameter gets "=", whatever its type, so a string value containing "%" is
                ' compared literally rather than as a pattern.
                liConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & _
                        "] = " & spParam.ParameterName)
            Next

            ' With no parameters there is no WHERE clause, and the result is the first row of the
            ' whole table.
            If liConditions.Count > 0 Then strSQL &= " WHERE " & _
                    Join(liConditions.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Each SqlParameter must not already belong to another command's parameter
                ' collection.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtTable As New DataTable("tTransactions")
                        sdaAdapter.Fill(dtTable)
                        ' Only the first matching row is returned. With several matches and no
                        ' ORDER BY, the server decides which one that is. Returns Nothing when
                        ' nothing matches.
                        If dtTable.Rows.Count > 0 Then drRow = dtTable.Rows(0)
                    End Using
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                    "clstTransactions.GetDataRow: Error retrieving data from table ""tTransactions"":" & _
                     " " & ex.Message, ex)
        End Try

        Return drRow
    End Function

    '*** 
    '*** Function: GetDataRowWhere() LIKE
    '*** Remarks:	Generates a new SqlDataAdapter from "strCONNECT" and returns a DataRow.
    '*** 
    '**********************************************************************************
    ''' <summary>
    ''' Returns a DataRow containing the first row from the table that satisfies the 
    '''		"WHERE" clause defined by the parameters passed in to the function (uses the LIKE 
    '''		operator).
    ''' </summary>
    ''' <param name="scConnection">Active SqlConnection used to get a DataRow.</param>
    ''' <returns>DataRow containing the first row from the table which satisfies the 
    '''		"WHERE" clause defined by the parameters passed in to the function.</returns>
    ''' <remarks>This function handles all SQL parameter values (enclosed in single quotes if 
    '''		necessary) and automatically concatenates multiple SQL parameters using the AND 
    '''		operator.
    ''' 
    ''' 	Usage: 
    ''' 		GetDataRowLike(SqlConnection, New SqlParameter("@LastName", "Rush%"), 
    '''				New SqlParameter("@FirstName", "Neil%"))
    ''' 	
    ''' 	Purpose: 	Use this function to get a DataRow filled with 
    '''					the first row which satisfies the "WHERE" clause defined by the SQL 
    '''					parameters.  
    ''' 				The LIKE operator has to be place in the SQL parameter values 
    '''					(e.g. "text%").</remarks>
    ''' <exception cref="System.ApplicationException">If the name of a SQL parameter is missing the 
    '''		leading "@" sign.</exception>
    ''' <exception cref="System.Threading.ThreadAbortException">If the application is being exited.
    ''' 		This execption shouldn't be caught and just re-thrown.</exception>
    ''' <exception cref="System.ApplicationException">If database error occurs.</exception>
    Friend Shared Function GetDataRowLike( _
            ByVal scConnection As SqlClient.SqlConnection, _
                    ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataRow

        Dim drRow As DataRow = Nothing

        Try
            Dim liConditions As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                    "[TransactionID], " & _
                    "[TransactionDateTime], " & _
                    "[TransactionTypeID], " & _
                    "[TransactionIsActive], " & _
                    "[TransactionDate], " & _
                    "[TransactionComment], " & _
                    "[TransactionIsImported], " & _
                    "[ContactID], " & _
                    "[AbsentTypeID], " & _
                    "[TransactionsIsSent] " & _
                    "FROM [tTransactions]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                ' Strings get LIKE and all other values get "=", as in GetRecordLike. A string
                ' value without a wildcard therefore behaves as an exact match.
                If TypeOf (spParam.Value) Is String Then
                    liConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & _
                            "] LIKE " & spParam.ParameterName)
                Else
                    liConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & _
                            "] = " & spParam.ParameterName)
                End If
            Next

            ' With no parameters there is no WHERE clause, and the result is the first row of the
            ' whole table.
            If liConditions.Count > 0 Then strSQL &= " WHERE " & _
                    Join(liConditions.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtTable As New DataTable("tTransactions")
                        sdaAdapter.Fill(dtTable)
                        ' Returns the first row in server order, or Nothing when no row matches.
                        If dtTable.Rows.Count > 0 Then drRow = dtTable.Rows(0)
                    End Using
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                    "clstTransactions.GetDataRow: Error retrieving data from table ""tTransactions"":" & _
                     " " & ex.Message, ex)
        End Try

        Return drRow
    End Function
#End Region

#Region "Generated GetDataRow by Primary Key function Implementation"
    '*** 
    '*** Function: GetDataRow() using Primary Key
    '*** Remarks:	Generates a new SqlDataAdapter from "strCONNECT" and returns a DataRow.
    '*** 
    '************************************************************************************************
    ''' <summary>
    ''' Returns a DataRow containing the row from the table with the specified primary key identifer.
    ''' </summary>
    ''' <param name="scConnection">Active SqlConnection used to get a DataRow</param>
    ''' <param name="guidTransactionID">Guid containing the id of the TransactionID field.</param>
    ''' <returns>DataRow containing a row from the table with matching primary key value. The function
    '''		will return Nothing/null if no matching record is found.</returns>
    ''' <remarks></remarks>
    ''' <exception cref="System.Threading.ThreadAbortException">If the application is being exited.
    ''' 		This execption shouldn't be caught and just re-thrown.</exception>
    ''' <exception cref="System.ApplicationException">If database error occurs.</exception>
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal guidTransactionID As System.Guid) As DataRow

        Dim drRow As DataRow = Nothing

        Try
            Dim strSQL As String = "SELECT " & _
                    "[TransactionID], " & _
                    "[TransactionDateTime], " & _
                    "[TransactionTypeID], " & _
                    "[TransactionIsActive], " & _
                    "[TransactionDate], " & _
                    "[TransactionComment], " & _
                    "[TransactionIsImported], " & _
                    "[ContactID], " & _
                    "[AbsentTypeID], " & _
                    "[TransactionsIsSent] " & _
                    "FROM [tTransactions] " & _
                    "WHERE [TransactionID] = @TransactionID"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' AddWithValue infers the parameter type from the Guid, so the key is sent as
                ' uniqueidentifier.
                scCommand.Parameters.AddWithValue("@TransactionID", guidTransactionID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtTable As New DataTable("tTransactions")
                        sdaAdapter.Fill(dtTable)
                        ' Returns Nothing when no row has this TransactionID. Otherwise it returns
                        ' the first row the server sends back.
                        If dtTable.Rows.Count > 0 Then drRow = dtTable.Rows(0)
                    End Using
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                    "clstTransactions.GetDataRow: Error retrieving data from table ""tTransactions"":" & _
                     " " & ex.Message, ex)
        End Try

        Return drRow
    End Function
#End Region

#Region "Generated GetDataTable function Implementation"
    '*** 
    '*** Function: GetDataTable()
    '*** Remarks:	Generates a new SqlDataAdapter from "strCONNECT" and returns a DataTable 
    '***		populated with all rows and columns in the table.
    '*** 
    '*********************************************************************************
    ''' <summary>
    ''' Returns a DataTable containing all rows and columns in the table.
    ''' </summary>
    ''' <param name="scConnection">Active SqlConnection used to get the DataTable</param>
    ''' <returns>DataTable filled with all rows and columns in the table.</returns>
    ''' <remarks></remarks>
    ''' <exception cref="System.Threading.ThreadAbortException">If the application is being exited.
    ''' 		This execption shouldn't be caught and just re-thrown.</exception>
    ''' <exception cref="System.ApplicationException">If database error occurs.</exception>
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlClient.SqlConnection) As DataTable

        Try
            Dim strSQL As String = "SELECT " & _
                    "[TransactionID], " & _
                    "[TransactionDateTime], " & _
                    "[TransactionTypeID], " & _
                    "[TransactionIsActive], " & _
                    "[TransactionDate], " & _
                    "[TransactionComment], " & _
                    "[TransactionIsImported], " & _
                    "[ContactID], " & _
                    "[AbsentTypeID], " & _
                    "[TransactionsIsSent] " & _
                    "FROM [tTransactions]"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' This table is not in a Using block, so it is returned undisposed. The
                    ' enclosing Using blocks still dispose the adapter and command when Return
                    ' leaves them.
                    Dim dtTable As New DataTable("tTransactions")
                    ' The connection is the caller's. Fill opens it only if it is closed, and then
                    ' leaves it in the state it was found.
                    sdaAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                    "clstTransactions.GetDataTable: Error retrieving data from table ""tTransactions"":" & _
                     " " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Returns the same result as GetDataTable, sorted by strOrderBy. The clause is checked by
    ''' CheckOrderBy and then inserted into the SQL text unchanged.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
                    ByVal scConnection As SqlClient.SqlConnection) As DataTable

        Try
            ' Validation comes before any SQL is built. A rejected value reaches the caller as an
            ' ApplicationException wrapped by the catch below.
            CheckOrderBy(strOrderBy)
            Dim strSQL As String = "SELECT " & _
                    "[TransactionID], " & _
                    "[TransactionDateTime], " & _
                    "[TransactionTypeID], " & _
                    "[TransactionIsActive], " & _
                    "[TransactionDate], " & _
                    "[TransactionComment], " & _
                    "[TransactionIsImported], " & _
                    "[ContactID], " & _
                    "[AbsentTypeID], " & _
                    "[TransactionsIsSent] " & _
                    "FROM [tTransactions] ORDER BY " & _
                    strOrderBy

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtTable As New DataTable("tTransactions")
                    sdaAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                    "clstTransactions.GetDataTable: Error retrieving data from table ""tTransactions"":" & _
                     " " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "Generated GetDataTableWhere functions Implementation"
    '*** 
    '*** Function: GetDataTableWhere()
    '*** Remarks:	Generates a new SqlDataAdapter from "strCONNECT" and returns a 
    '***		DataTable populated with rows which satisfy the "WHERE" clause defined 
    '***		by the parameters passed in to the function. Only the columns listed 
    '***		in the SELECT clauld be filled to the DataTable.
    '*** 
    '************************************************************************************************
    ''' <summary>
    ''' Returns a DataTable filled with rows which satisfy the "WHERE" clause defined by the parameters 
    '''		passed in to the function.
    ''' </summary>
    ''' <param name="scConnection">Active SqlConnection used to get the DataTable.</param>
    ''' <returns>DataTable filled with rows which satisfy the "WHERE" clause defined by the parameters 
    '''		passed in to the function. The DataTable will be empty if no record matches the criteria.</returns>
    ''' <remarks>This function handles all SQL parameter values (enclosed in single quotes if necessary) 
    '''		and automatically concatenates multiple SQL parameters using the AND operator.
    ''' 	Usage: GetDataTableWhere(SqlConnection, New SqlParameter("@LastName", "Rush"), 
    '''			New SqlParameter("@FirstName", "Neil"))
    '''  Purpose: Use this function to retrieve a filled DataTable.</remarks>
    ''' <exception cref="System.ApplicationException">If the name of a SQL parameter is missing the 
    '''		leading "@" sign.</exception>
    ''' <exception cref="System.Threading.ThreadAbortException">If the application is being exited.
    ''' 		This execption shouldn't be caught and just re-thrown.</exception>
    ''' <exception cref="System.ApplicationException">If database error occurs.</exception>
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlClient.SqlConnection, _
                    ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataTable

        Try
            Dim liConditions As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                    "[TransactionID], " & _
                    "[TransactionDateTime], " & _
                    "[TransactionTypeID], " & _
                    "[TransactionIsActive], " & _
                    "[TransactionDate], " & _
                    "[TransactionComment], " & _
                    "[TransactionIsImported], " & _
                    "[ContactID], " & _
                    "[AbsentTypeID], " & _
                    "[TransactionsIsSent] " & _
                    "FROM [tTransactions]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                ' Exact matches only: every parameter gets "=", including string values, so "%" in
                ' a value is not a wildcard here.
                liConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & _
                        "] = " & spParam.ParameterName)
            Next

            ' With no parameters there is no WHERE clause, and every row is returned.
            If liConditions.Count > 0 Then strSQL &= " WHERE " & _
                    Join(liConditions.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' The parameters bound here are the ones named in the conditions above. Each must
                ' not already belong to another command.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtTable As New DataTable("tTransactions")
                    sdaAdapter.Fill(dtTable)
                    ' An empty table is returned when nothing matches. The result is never
                    ' Nothing.
                    Return dtTable
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                    "clstTransactions.GetDataTable: Error retrieving data from table ""tTransactions"":" & _
                     " " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Filters with "=" as GetDataTable with parameters does, then sorts by the validated
    ''' strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
                ByVal scConnection As SqlClient.SqlConnection, _
                    ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataTable

        Try
            ' Runs before the conditions are built, so a bad clause fails before any parameter
            ' names are checked.
            CheckOrderBy(strOrderBy)
            Dim liConditions As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                    "[TransactionID], " & _
                    "[TransactionDateTime], " & _
                    "[TransactionTypeID], " & _
                    "[TransactionIsActive], " & _
                    "[TransactionDate], " & _
                    "[TransactionComment], " & _
                    "[TransactionIsImported], " & _
                    "[ContactID], " & _
                    "[AbsentTypeID], " & _
                    "[TransactionsIsSent] " & _
                    "FROM [tTransactions]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                liConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & _
                        "] = " & spParam.ParameterName)
            Next

            If liConditions.Count > 0 Then strSQL &= " WHERE " & _
                    Join(liConditions.ToArray, " AND ")
            ' In T-SQL the ORDER BY clause must follow the WHERE clause, so it is appended after
            ' the conditions. With no parameters this sorts the whole table.
            strSQL &= " ORDER BY " & strOrderBy

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtTable As New DataTable("tTransactions")
                    sdaAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                    "clstTransactions.GetDataTable: Error retrieving data from table ""tTransactions"":" & _
                     " " & ex.Message, ex)
        End Try
    End Function

    '*** 
    '*** Function: GetDataTableWhereLike()
    '*** Remarks:	Generates a new SqlDataAdapter from "strCONNECT" and returns a 
    '***			DataTable populated with rows which satisfy the "WHERE" clause 
    '***			defined by the parameters passed in to the function. Only the 
    '***			columns listed in the SELECT clauld be filled to the DataTable. 
    ''' <summary>
    ''' Returns a DataTable filled with rows which satisfy the "WHERE ... LIKE" clause defined by the 
    '''		parameters passed in to the function.
    ''' </summary>
    ''' <param name="scConnection">Active SqlConnection used to get the DataTable.</param>
    ''' <returns>DataTable filled with rows which satisfy the "WHERE ... LIKE" clause defined by the parameters 
    '''		passed in to the function. The DataTable will be empty if no record matches the criteria.</returns>
    ''' <remarks>This function handles all SQL parameter values (enclosed in single quotes if necessary) 
    '''		and automatically concatenates multiple SQL parameters using the AND operator.
    ''' 
    ''' Usage: 
    ''' 	GetDataTableLike(SqlConnection, New SqlParameter("@LastName", "Rush%"), 
    '''			New SqlParameter("@FirstName", "Neil%"))
    ''' 	
    ''' Purpose: Use this function to retrieve a filled DataTable. The LIKE operator has to be 
    '''		place in the SQL parameter values (e.g. "text%").</remarks>
    ''' <exception cref="System.ApplicationException">If the name of a SQL parameter is missing the 
    '''		leading "@" sign.</exception>
    ''' <exception cref="System.Threading.ThreadAbortException">If the application is being exited.
    ''' 		This execption shouldn't be caught and just re-thrown.</exception>
    ''' <exception cref="System.ApplicationException">If database error occurs.</exception>
    Friend Shared Function GetDataTableLike( _
            ByVal scConnection As SqlClient.SqlConnection, _
                    ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataTable

        Try
            Dim liConditions As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                    "[TransactionID], " & _
                    "[TransactionDateTime], " & _
                    "[TransactionTypeID], " & _
                    "[TransactionIsActive], " & _
                    "[TransactionDate], " & _
                    "[TransactionComment], " & _
                    "[TransactionIsImported], " & _
                    "[ContactID], " & _
                    "[AbsentTypeID], " & _
                    "[TransactionsIsSent] " & _
                    "FROM [tTransactions]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                ' Strings get LIKE and all other values get "=". Wildcards must be part of the
                ' string value, for example "abc%".
                If TypeOf (spParam.Value) Is String Then
                    ' The column is the parameter name without "@", so each name must match a
                    ' column of tTransactions.
                    liConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & _
                            "] LIKE " & spParam.ParameterName)
                Else
                    liConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & _
                            "] = " & spParam.ParameterName)
                End If
            Next

            ' With no parameters there is no WHERE clause, and every row is returned.
            If liConditions.Count > 0 Then strSQL &= " WHERE " & _
                    Join(liConditions.ToArray, " AND ")

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtTable As New DataTable("tTransactions")
                    sdaAdapter.Fill(dtTable)
                    ' An empty table is returned when nothing matches. The result is never
                    ' Nothing.
                    Return dtTable
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                    "clstTransactions.GetDataTable: Error retrieving data from table ""tTransactions"":" & _
                     " " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Same filter as GetDataTableLike, then sorted by the validated strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort( _
            ByVal strOrderBy As String, _
                ByVal scConnection As SqlClient.SqlConnection, _
                    ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataTable

        Try
            ' Runs first and inside the Try, so a rejected clause arrives wrapped by the catch
            ' below.
            CheckOrderBy(strOrderBy)
            Dim liConditions As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                    "[TransactionID], " & _
                    "[TransactionDateTime], " & _
                    "[TransactionTypeID], " & _
                    "[TransactionIsActive], " & _
                    "[TransactionDate], " & _
                    "[TransactionComment], " & _
                    "[TransactionIsImported], " & _
                    "[ContactID], " & _
                    "[AbsentTypeID], " & _
                    "[TransactionsIsSent] " & _
                    "FROM [tTransactions]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                If TypeOf (spParam.Value) Is String Then
                    liConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & _
                            "] LIKE " & spParam.ParameterName)
                Else
                    liConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & _
                            "] = " & spParam.ParameterName)
                End If
            Next

            If liConditions.Count > 0 Then strSQL &= " WHERE " & _
                    Join(liConditions.ToArray, " AND ")
            ' Appended after the WHERE clause because T-SQL requires that order.
            strSQL &= " ORDER BY " & strOrderBy

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtTable As New DataTable("tTransactions")
                    sdaAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                    "clstTransactions.GetDataTable: Error retrieving data from table ""tTransactions"":" & _
                     " " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "Generated GetDataTable by Primary Key function Implementation"
    '*** 
    '*** Function: GetDataTable() using Primary Key
    '*** Remarks:	Generates a new SqlDataAdapter from "strCONNECT" and returns a DataTable 
    '***		containing the one row from the table with the matching primary key, else an 
    '***		empty DataTable is returned.
    '*** 
    '************************************************************************************************
    ''' <summary>
    ''' Returns a DataTable containing a row from the table with the matching primary key identifier.
    ''' </summary>
    ''' <param name="scConnection">Active SqlConnection used to get the DataTable.</param>
    ''' <param name="guidTransactionID">Guid containing the id of the TransactionID field.</param>
    ''' <returns>DataTable containing a row from the table with matching primary key value. The DataTable 
    '''		will be empty if no record matches the criteria.</returns>
    ''' <remarks>This function should be used to get a DataTable filled with the row matching the primary
    '''		key passed in to the function.</remarks>
    ''' <exception cref="System.Threading.ThreadAbortException">If the application is being exited.
    ''' 		This execption shouldn't be caught and just re-thrown.</exception>
    ''' <exception cref="System.ApplicationException">If database error occurs.</exception>
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal guidTransactionID As System.Guid) As DataTable

        Try
            Dim strSQL As String = "SELECT " & _
                    "[TransactionID], " & _
                    "[TransactionDateTime], " & _
                    "[TransactionTypeID], " & _
                    "[TransactionIsActive], " & _
                    "[TransactionDate], " & _
                    "[TransactionComment], " & _
                    "[TransactionIsImported], " & _
                    "[ContactID], " & _
                    "[AbsentTypeID], " & _
                    "[TransactionsIsSent] " & _
                    "FROM [tTransactions] " & _
                    "WHERE [TransactionID] = @TransactionID"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' The key is sent as a uniqueidentifier parameter, never as part of the SQL text.
                scCommand.Parameters.AddWithValue("@TransactionID", guidTransactionID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtTable As New DataTable("tTransactions")
                    sdaAdapter.Fill(dtTable)
                    ' Returns an empty table, not Nothing, when no row has this TransactionID.
                    Return dtTable
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                    "clstTransactions.GetDataTable: Error retrieving data from table ""tTransactions"":" & _
                     " " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' The same key lookup as GetDataTable by key, with a sort applied to the matching rows.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal guidTransactionID As System.Guid) As DataTable

        Try
            ' The clause is validated before the SQL is built. It must still be a valid column
            ' list for tTransactions, or the server error is wrapped by the catch below.
            CheckOrderBy(strOrderBy)
            Dim strSQL As String = "SELECT " & _
                    "[TransactionID], " & _
                    "[TransactionDateTime], " & _
                    "[TransactionTypeID], " & _
                    "[TransactionIsActive], " & _
                    "[TransactionDate], " & _
                    "[TransactionComment], " & _
                    "[TransactionIsImported], " & _
                    "[ContactID], " & _
                    "[AbsentTypeID], " & _
                    "[TransactionsIsSent] " & _
                    "FROM [tTransactions] " & _
                    "WHERE [TransactionID] = @TransactionID " & _
                    "ORDER BY " & strOrderBy

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddWithValue("@TransactionID", guidTransactionID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtTable As New DataTable("tTransactions")
                    sdaAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch ex1 As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                    "clstTransactions.GetDataTable: Error retrieving data from table ""tTransactions"":" & _
                     " " & ex.Message, ex)
        End Try
    End Function
#End Region

End Class
