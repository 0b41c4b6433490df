Option Strict On
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clstTransactions

#Region "  Data access methods - Select  "

    '''<summary>
    ''' This method uses an SqlDataAdapter to populate a DataRow based on the
    ''' parameters passed in.
    '''</summary>
    ''' <param name="scConnection">an open and valid SqlConnection object</param>
    ''' <param name="stTransaction">
    ''' an SqlTransaction object.
    ''' Pass in Nothing if not using an explicit transaction.
    ''' </param>
    ''' <param name="aspParams">
    ''' variable length SqlParameter array containing the search condition
    ''' </param>
    ''' <returns>A populated DataRow value</returns>
    ''' <remarks>
    ''' Name of Table used in this function is tTransactions.
    ''' Since this method always returns a single record,
    ''' but uses an SqlDataAdapter which works with tables,
    ''' we create a temporary table whose name is the same as the table
    ''' it represents. This makes it easier to keep track of what we are
    ''' getting our data from.
    ''' 
    ''' WARNING: If a database table name is the same as an SQL reserved word then
    '''          you will need to enclose the table name in brackets [] in the
    '''          strSQL statements. This identifies the table name to the
    '''          compiler and is especially important when building
    '''          UPDATE and DELETE statements.
    ''' </remarks>
    Friend Shared Function GetDataRowLike( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As DataRow

        ' Returns Nothing when no row matches. When several rows match, or no parameters are
        ' passed, only the first row the server sends is kept, and with no ORDER BY which row that
        ' is is not defined.
        Dim drRow As DataRow = Nothing

        Try

            Dim strParamSets As New Generic.List(Of String)
            Dim strSQL As String = "SELECT [TransactionID], [TransactionDateTime], " & _
                "[TransactionTypeID], [TransactionIsActive], [TransactionDate], " & _
                "[TransactionComment], [TransactionIsImported], [ContactID], " & _
                "[AbsentTypeID], [TransactionsIsSent] " & _
                "FROM [tTransactions]"
            Dim spParam As SqlParameter

            ' The text after the '@' is used as the column name, so each parameter must be named
            ' exactly after a column of tTransactions, e.g. "@ContactID", or "@TransactionsIsSent"
            ' as it is spelled in the SELECT list. Trim removes every leading and trailing '@', so
            ' "@@ContactID" still filters [ContactID] while the SQL refers to "@@ContactID". A
            ' null element or a null ParameterName fails here with a NullReferenceException. The
            ' ApplicationException for a missing '@' is raised inside the Try, so both reach the
            ' caller wrapped by the Catch below.
            For Each spParam In aspParams

                ' If a ParameterName is not supplied or invalid then an error
                ' will be thrown and that is the way it should be since we
                ' need to be very strict about our parameters.
                If Not spParam.ParameterName.StartsWith("@") _
                    Then Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                If TypeOf (spParam.Value) Is String Then
                    ' A String value is compared with LIKE, so the caller supplies any wildcards.
                    ' "%late%" matches every value containing "late", while a value with no % or _
                    ' matches only the whole text. The characters %, _ and [ inside the value act
                    ' as patterns, not as literal characters.
                    strParamSets.Add("[" & spParam.ParameterName.Trim( _
                        New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Every non-String value, including DBNull.Value, becomes an equality test. An
                    ' "=" against NULL matches no row under SQL Server's default NULL handling, so
                    ' this filter cannot select rows where a column is NULL.
                    strParamSets.Add("[" & spParam.ParameterName.Trim( _
                        New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            ' With no parameters the query has no WHERE clause and reads the whole table.
            ' Conditions are joined with AND only. For example, "@TransactionComment" = "%late%"
            ' and "@ContactID" = 5 give " WHERE [TransactionComment] LIKE @TransactionComment AND
            ' [ContactID] = @ContactID".
            If strParamSets.Count > 0 Then strSQL &= " WHERE " & _
                Join(strParamSets.ToArray, " AND ")

            ' dimension and instantiate an SqlCommand
            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)

                ' These are the caller's own SqlParameter objects. An SqlParameter can belong to
                ' only one parameter collection, so each call needs fresh instances rather than
                ' ones already added to another command.
                cmdData.Parameters.AddRange(aspParams)

                ' dimension and instantiate an SqlDataAdapter
                Using daData As New SqlDataAdapter(cmdData)

                    ' dimension a temporary DataTable that has the same name as
                    '   the database table this function has been named for
                    Using dtTable As New DataTable("tTransactions")

                        ' place data in the temporary DataTable
                        daData.Fill(dtTable)

                        ' remove the hard work from the DataTable and put it into the
                        '   DataRow that will be returned to the calling code
                        If dtTable.Rows.Count > 0 Then drRow = dtTable.Rows(0)

                    End Using

                End Using

            End Using

        Catch exp As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as it is, so an aborted thread is not reported as a
            ' data error by the next Catch. Every other failure, including the parameter-name
            ' check above, reaches the caller as an ApplicationException with the original kept as
            ' InnerException.
            Throw
        Catch exp As Exception
            ' an error occurred trying to fill the DataTable for that which
            ' called this function therefore we throw an ApplicationException
            ' which will be caught in the form
            Throw New ApplicationException( _
                "clstTransactions.GetDataRow: Error retrieving data from table " & _
                """tTransactions"": " & exp.Message, exp)
        End Try

        ' if code reaches this point then all is well so return the DataRow
        Return drRow

    End Function

    '''<summary>
    ''' This method uses a query and an SqlDataAdapter to 
    ''' populate a DataRow.
    '''</summary>
    ''' <param name="scConnection">an open and valid SqlConnection object</param>
    ''' <param name="stTransaction">
    ''' Optional SQLTransaction object or Null if called outside a transaction
    ''' </param>
    ''' <param name="guidTransactionID">Value for [TransactionID] in WHERE clause</param>
    ''' <returns>A populated DataRow value</returns>
    ''' <remarks>
    ''' Name of Table used in this function is tTransactions.
    ''' Since this method always returns a single record,
    ''' but uses an SqlDataAdapter which works with tables,
    ''' we create a temporary table whose name is the same as the table
    ''' it represents. This makes it easier to keep track of what we are
    ''' getting our data from.
    ''' 
    ''' WARNING: If a database table name is the same as an SQL reserved word then
    '''          you will need to enclose the table name in brackets [] in the
    '''          strSQL statements. This identifies the table name to the
    '''          compiler and is especially important when building
    '''          UPDATE and DELETE statements.
    ''' </remarks>
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal guidTransactionID As Guid _
    ) As DataRow

        ' TransactionID is matched by equality. The first matching row is returned, or Nothing
        ' when the ID is not in the table.
        Dim drRow As DataRow = Nothing

        Try

            Dim strSQL As String = "SELECT [TransactionID], [TransactionDateTime], " & _
                "[TransactionTypeID], [TransactionIsActive], [TransactionDate], " & _
                "[TransactionComment], [TransactionIsImported], [ContactID], " & _
                "[AbsentTypeID], [TransactionsIsSent] " & _
                "FROM [tTransactions] " & _
                "WHERE [TransactionID] = @TransactionID"

            ' dimension and instantiate an SqlCommand
            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)

                ' AddWithValue infers the parameter type from the Guid, which gives a
                ' uniqueidentifier parameter.
                cmdData.Parameters.AddWithValue("@TransactionID", guidTransactionID)

                ' dimension and instantiate an SqlDataAdapter
                Using daData As New SqlDataAdapter(cmdData)

                    ' dimension a temporary DataTable that has the same name as
                    '   the database table this function has been named for
                    Using dtTable As New DataTable("tTransactions")

                        ' place data in the temporary DataTable
                        daData.Fill(dtTable)

                        ' remove the hard work from the DataTable and put it into the
                        '   DataRow that will be returned to the calling code
                        If dtTable.Rows.Count > 0 Then drRow = dtTable.Rows(0)

                    End Using

                End Using

            End Using

        Catch exp As System.Threading.ThreadAbortException
            ' Rethrown unchanged for the same reason as in the other methods; anything else is
            ' wrapped below.
            Throw
        Catch exp As Exception
            ' an error occurred trying to fill the DataTable for that which
            ' called this function therefore we throw an ApplicationException
            ' which will be caught in the form
            Throw New ApplicationException( _
                "clstTransactions.GetDataRow: Error retrieving data from table " & _
                """tTransactions"": " & exp.Message, exp)
        End Try

        ' if code reaches this point then all is well so return the DataRow
        Return drRow

    End Function

    '''<summary>
    ''' This method uses a query and an SqlDataAdapter to 
    ''' populate a DataTable. The resulting DataTable, which represents
    ''' a table in a Database is the return value of the method
    ''' and contains all records from the specified table in the database.
    ''' </summary>
    ''' <param name="scConnection">
    ''' an open and valid SqlConnection object
    ''' </param>
    ''' <param name="stTransaction">
    ''' LocalTransaction object
    ''' </param>
    ''' <returns>
    ''' A populated DataTable value representing the contents of a table in a database
    ''' </returns>
    ''' <remarks>
    ''' Name of Database Table used in this function is tTransactions.
    ''' This function is best used in conjunction with a a client side DataView
    ''' </remarks>
    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
    ) As DataTable

        ' Assigned only inside the Using blocks. Return is reached only after Fill has succeeded,
        ' because every failure leaves through a Throw.
        Dim dtTable As DataTable

        ' If stTransaction is Nothing while the connection has an active transaction, SqlCommand
        ' will not execute, and the resulting InvalidOperationException comes back wrapped. Fill
        ' opens a closed connection itself and closes it again afterwards, but leaves an already
        ' open connection open.
        Try

            ' The same ten columns are listed in every method of this class. A column change has
            ' to be repeated in each one so that every returned row, table and data set keeps one
            ' shape.
            Dim strSQL As String = "SELECT [TransactionID], [TransactionDateTime], " & _
                "[TransactionTypeID], [TransactionIsActive], [TransactionDate], " & _
                "[TransactionComment], [TransactionIsImported], [ContactID], " & _
                "[AbsentTypeID], [TransactionsIsSent] " & _
                "FROM [tTransactions]"

            ' dimension and instantiate an SqlCommand
            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)

                ' dimension and instantiate an SqlDataAdapter
                Using daData As New SqlDataAdapter(cmdData)

                    ' dimension and instantiate a DataTable using the same name
                    ' as the database table this function was named after
                    dtTable = New DataTable("tTransactions")

                    ' place data in the temporary DataTable
                    daData.Fill(dtTable)

                End Using

            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' an error occurred trying to fill the DataTable for that which
            ' called this function therefore we throw an ApplicationException
            ' which will be caught in the form
            Throw New ApplicationException( _
                "clstTransactions.GetDataTable: Error retrieving data from table " & _
                """tTransactions"": " & exp.Message, exp)
        End Try

        ' if code reaches this point then all is well so return the DataTable
        Return dtTable

    End Function

    '''<summary>
    ''' This method uses a query and an SqlDataAdapter to 
    ''' populate a DataTable. The resulting DataTable, which represents
    ''' a table in a Database is the return value of the method
    ''' and contains all records from the specified table in the database.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' String used as the ORDER BY in the SELECT query
    ''' </param>
    ''' <param name="scConnection">
    ''' an open and valid SqlConnection object
    ''' </param>
    ''' <param name="stTransaction">
    ''' LocalTransaction object
    ''' </param>
    ''' <returns>
    ''' A populated DataTable value representing the contents of a table in a database
    ''' </returns>
    ''' <remarks>
    ''' Name of Database Table used in this function is tTransactions.
    ''' This function is best used in conjunction with a a client side DataView
    ''' </remarks>
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
    ) As DataTable

        ' Same all-rows query as GetDataTable, but the server orders the rows instead of returning
        ' them in an unspecified order.
        Dim dtTable As DataTable

        Try

            ' strOrderBy goes into the SQL text unchanged, because ORDER BY column names cannot be
            ' passed as parameters. It must be a valid list such as "[TransactionDateTime] DESC,
            ' [ContactID]". An empty string or Nothing leaves "ORDER BY " with nothing after it,
            ' which fails as a syntax error and comes back as an ApplicationException.
            Dim strSQL As String = "SELECT [TransactionID], [TransactionDateTime], " & _
                "[TransactionTypeID], [TransactionIsActive], [TransactionDate], " & _
                "[TransactionComment], [TransactionIsImported], [ContactID], " & _
                "[AbsentTypeID], [TransactionsIsSent] " & _
                "FROM [tTransactions] " & _
                "ORDER BY " & strOrderBy

            ' dimension and instantiate an SqlCommand
            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)

                ' dimension and instantiate an SqlDataAdapter
                Using daData As New SqlDataAdapter(cmdData)

                    ' dimension and instantiate a DataTable using the same name
                    ' as the database table this function was named after
                    dtTable = New DataTable("tTransactions")

                    ' place data in the temporary DataTable
                    daData.Fill(dtTable)

                End Using

            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' an error occurred trying to fill the DataTable for that which
            ' called this function therefore we throw an ApplicationException
            ' which will be caught in the form
            Throw New ApplicationException( _
                "clstTransactions.GetDataTable: Error retrieving data from table " & _
                """tTransactions"": " & exp.Message, exp)
        End Try

        ' if code reaches this point then all is well so return the DataTable
        Return dtTable

    End Function

    '''<summary>
    ''' This method uses a parameterized query and an SqlDataAdapter to 
    ''' populate a DataTable. The resulting DataTable, which represents
    ''' a table in a Database is the return value of the method
    ''' and contains all records from the specified table in the database.
    ''' </summary>
    ''' <param name="scConnection">an open and valid SqlConnection object</param>
    ''' <param name="stTransaction">LocalTransaction object</param>
    ''' <param name="aspParams">
    ''' variable length SqlParameter array containing the search condition
    ''' </param>
    ''' <returns>
    ''' A populated DataTable value representing the contents of a table in a database
    ''' </returns>
    ''' <remarks>
    ''' Name of table used in this function is tTransactions.
    ''' This function is best used in conjunction with a a client side DataView
    ''' </remarks>
    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams As SqlParameter() _
    ) As DataTable

        ' Every parameter here becomes an equality test, even when its value is a String. A value
        ' such as "%late%" is matched literally, not as a pattern. A call with no parameters
        ' resolves to the two-argument overload, because Visual Basic prefers a candidate that
        ' needs no ParamArray expansion.
        Dim dtTable As DataTable

        Try

            Dim strParamSets As New Generic.List(Of String)
            Dim strSQL As String = "SELECT [TransactionID], [TransactionDateTime], " & _
                "[TransactionTypeID], [TransactionIsActive], [TransactionDate], " & _
                "[TransactionComment], [TransactionIsImported], [ContactID], " & _
                "[AbsentTypeID], [TransactionsIsSent] " & _
                "FROM [tTransactions]"
            Dim spParam As SqlParameter

            ' After the '@' is trimmed, each parameter name doubles as a column name, so
            ' "@TransactionIsActive" filters [TransactionIsActive]. A name that is not a column
            ' fails when the query runs and is reported through the Catch below.
            For Each spParam In aspParams

                ' If a ParameterName is not supplied or invalid then an error
                ' will be thrown and that is the way it should be since we
                ' need to be very strict about our parameters.
                If Not spParam.ParameterName.StartsWith("@") _
                    Then Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                strParamSets.Add("[" & spParam.ParameterName.Trim( _
                    New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            ' For example, "@ContactID" = 5 and "@TransactionIsActive" = True give " WHERE
            ' [ContactID] = @ContactID AND [TransactionIsActive] = @TransactionIsActive". An empty
            ' array adds no WHERE clause and returns all rows.
            If strParamSets.Count > 0 Then strSQL &= " WHERE " & _
                Join(strParamSets.ToArray, " AND ")

            ' dimension and instantiate an SqlCommand
            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)

                ' The caller's SqlParameter objects join this command's collection, so the same
                ' instances cannot be passed to a later call.
                cmdData.Parameters.AddRange(aspParams)

                ' dimension and instantiate an SqlDataAdapter
                Using daData As New SqlDataAdapter(cmdData)

                    ' dimension and instantiate a DataTable using the same name
                    ' as the database table this function was named after
                    dtTable = New DataTable("tTransactions")

                    ' place data in the temporary DataTable
                    daData.Fill(dtTable)

                End Using

            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' an error occurred trying to fill the DataTable for that which
            ' called this function therefore we throw an ApplicationException
            ' which will be caught in the form
            Throw New ApplicationException( _
                "clstTransactions.GetDataTable: Error retrieving data from table " & _
                """tTransactions"": " & exp.Message, exp)
        End Try

        ' if code reaches this point then all is well so return the DataTable
        Return dtTable

    End Function

    '''<summary>
    ''' This method uses a parameterized query and an SqlDataAdapter to 
    ''' populate a DataTable. The resulting DataTable, which represents
    ''' a table in a Database is the return value of the method
    ''' and contains all records from the specified table in the database.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' String used as the ORDER BY in the SELECT query
    ''' </param>
    ''' <param name="scConnection">an open and valid SqlConnection object</param>
    ''' <param name="stTransaction">LocalTransaction object</param>
    ''' <param name="aspParams">
    ''' variable length SqlParameter array containing the search condition
    ''' </param>
    ''' <returns>
    ''' A populated DataTable value representing the contents of a table in a database
    ''' </returns>
    ''' <remarks>
    ''' Name of table used in this function is tTransactions.
    ''' This function is best used in conjunction with a a client side DataView
    ''' </remarks>
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams As SqlParameter() _
    ) As DataTable

        ' Equality-only filtering as in GetDataTable, followed by a server-side sort.
        Dim dtTable As DataTable

        Try

            Dim strParamSets As New Generic.List(Of String)
            Dim strSQL As String = "SELECT [TransactionID], [TransactionDateTime], " & _
                "[TransactionTypeID], [TransactionIsActive], [TransactionDate], " & _
                "[TransactionComment], [TransactionIsImported], [ContactID], " & _
                "[AbsentTypeID], [TransactionsIsSent] " & _
                "FROM [tTransactions]"
            Dim spParam As SqlParameter

            For Each spParam In aspParams

                ' If a ParameterName is not supplied or invalid then an error
                ' will be thrown and that is the way it should be since we
                ' need to be very strict about our parameters.
                If Not spParam.ParameterName.StartsWith("@") _
                    Then Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                strParamSets.Add("[" & spParam.ParameterName.Trim( _
                    New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            If strParamSets.Count > 0 Then strSQL &= " WHERE " & _
                Join(strParamSets.ToArray, " AND ")
            ' ORDER BY must follow the WHERE clause, so it is appended only after the conditions
            ' are in place. strOrderBy is inserted as text and has to name real columns. An empty
            ' value leaves a dangling "ORDER BY " and the call fails.
            strSQL &= " ORDER BY " & strOrderBy

            ' dimension and instantiate an SqlCommand
            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)

                cmdData.Parameters.AddRange(aspParams)

                ' dimension and instantiate an SqlDataAdapter
                Using daData As New SqlDataAdapter(cmdData)

                    ' dimension and instantiate a DataTable using the same name
                    ' as the database table this function was named after
                    dtTable = New DataTable("tTransactions")

                    ' place data in the temporary DataTable
                    daData.Fill(dtTable)

                End Using

            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' an error occurred trying to fill the DataTable for that which
            ' called this function therefore we throw an ApplicationException
            ' which will be caught in the form
            Throw New ApplicationException( _
                "clstTransactions.GetDataTable: Error retrieving data from table " & _
                """tTransactions"": " & exp.Message, exp)
        End Try

        ' if code reaches this point then all is well so return the DataTable
        Return dtTable

    End Function

    '''<summary>
    ''' This method uses a parameterized query and an SqlDataAdapter to 
    ''' populate a DataTable. The resulting DataTable, which represents
    ''' a table in a Database is the return value of the method
    ''' and contains all records from the specified table in the database.
    ''' </summary>
    ''' <param name="scConnection">an open and valid SqlConnection object</param>
    ''' <param name="stTransaction">LocalTransaction object</param>
    ''' <param name="aspParams">
    ''' variable length SqlParameter array containing the search condition
    ''' with LIKE string comparison support
    ''' </param>
    ''' <returns>
    ''' A populated DataTable value representing the contents of a table in a database
    ''' </returns>
    ''' <remarks>
    ''' Name of table used in this function is tTransactions.
    ''' This function is best used in conjunction with a a client side DataView
    ''' </remarks>
    Friend Shared Function GetDataTableLike( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams As SqlParameter() _
    ) As DataTable

        ' Same filter rules as GetDataRowLike, but all matching rows are returned. An empty array
        ' returns the whole table.
        Dim dtTable As DataTable

        Try

            Dim strParamSets As New Generic.List(Of String)
            Dim strSQL As String = "SELECT [TransactionID], [TransactionDateTime], " & _
                "[TransactionTypeID], [TransactionIsActive], [TransactionDate], " & _
                "[TransactionComment], [TransactionIsImported], [ContactID], " & _
                "[AbsentTypeID], [TransactionsIsSent] " & _
                "FROM [tTransactions]"
            Dim spParam As SqlParameter

            For Each spParam In aspParams

                ' If a ParameterName is not supplied or invalid then an error
                ' will be thrown and that is the way it should be since we
                ' need to be very strict about our parameters.
                If Not spParam.ParameterName.StartsWith("@") _
                    Then Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                ' The choice between LIKE and "=" follows the runtime type of Value, not
                ' SqlDbType. A number passed as the text "5" is therefore compared with LIKE.
                If TypeOf (spParam.Value) Is String Then
                    strParamSets.Add("[" & spParam.ParameterName.Trim( _
                        New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strParamSets.Add("[" & spParam.ParameterName.Trim( _
                        New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            ' For example, "@TransactionComment" = "sick%" and "@AbsentTypeID" = 3 give " WHERE
            ' [TransactionComment] LIKE @TransactionComment AND [AbsentTypeID] = @AbsentTypeID".
            If strParamSets.Count > 0 Then strSQL &= " WHERE " & _
                Join(strParamSets.ToArray, " AND ")

            ' dimension and instantiate an SqlCommand
            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Parameters are matched by name, so the order in which they were added does not
                ' have to follow the order of the conditions.
                cmdData.Parameters.AddRange(aspParams)

                ' dimension and instantiate an SqlDataAdapter
                Using daData As New SqlDataAdapter(cmdData)

                    ' dimension and instantiate a DataTable using the same name
                    ' as the database table this function was named after
                    dtTable = New DataTable("tTransactions")

                    ' place data in the temporary DataTable
                    daData.Fill(dtTable)

                End Using

            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' an error occurred trying to fill the DataTable for that which
            ' called this function therefore we throw an ApplicationException
            ' which will be caught in the form
            Throw New ApplicationException( _
                "clstTransactions.GetDataTable: Error retrieving data from table " & _
                """tTransactions"": " & exp.Message, exp)
        End Try

        ' if code reaches this point then all is well so return the DataTable
        Return dtTable

    End Function

    '''<summary>
    ''' This method uses a parameterized query and an SqlDataAdapter to 
    ''' populate a DataTable. The resulting DataTable, which represents
    ''' a table in a Database is the return value of the method
    ''' and contains all records from the specified table in the database.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' String used as the ORDER BY in the SELECT query
    ''' </param>
    ''' <param name="scConnection">an open and valid SqlConnection object</param>
    ''' <param name="stTransaction">LocalTransaction object</param>
    ''' <param name="aspParams">
    ''' variable length SqlParameter array containing the search condition
    ''' with LIKE string comparison support
    ''' </param>
    ''' <returns>
    ''' A populated DataTable value representing the contents of a table in a database
    ''' </returns>
    ''' <remarks>
    ''' Name of table used in this function is tTransactions.
    ''' This function is best used in conjunction with a a client side DataView
    ''' </remarks>
    Friend Shared Function GetDataTableLikeSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams As SqlParameter() _
    ) As DataTable

        ' Combines the LIKE and "=" filter of GetDataTableLike with a sort supplied by the caller.
        Dim dtTable As DataTable

        Try

            Dim strParamSets As New Generic.List(Of String)
            Dim strSQL As String = "SELECT [TransactionID], [TransactionDateTime], " & _
                "[TransactionTypeID], [TransactionIsActive], [TransactionDate], " & _
                "[TransactionComment], [TransactionIsImported], [ContactID], " & _
                "[AbsentTypeID], [TransactionsIsSent] " & _
                "FROM [tTransactions]"
            Dim spParam As SqlParameter

            For Each spParam In aspParams

                ' If a ParameterName is not supplied or invalid then an error
                ' will be thrown and that is the way it should be since we
                ' need to be very strict about our parameters.
                If Not spParam.ParameterName.StartsWith("@") _
                    Then Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                If TypeOf (spParam.Value) Is String Then
                    strParamSets.Add("[" & spParam.ParameterName.Trim( _
                        New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strParamSets.Add("[" & spParam.ParameterName.Trim( _
                        New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            If strParamSets.Count > 0 Then strSQL &= " WHERE " & _
                Join(strParamSets.ToArray, " AND ")
            ' Appended after the WHERE clause, or straight after FROM when no parameters were
            ' passed, in which case the result is the whole table, sorted.
            strSQL &= " ORDER BY " & strOrderBy

            ' dimension and instantiate an SqlCommand
            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)

                cmdData.Parameters.AddRange(aspParams)

                ' dimension and instantiate an SqlDataAdapter
                Using daData As New SqlDataAdapter(cmdData)

                    ' dimension and instantiate a DataTable using the same name
                    ' as the database table this function was named after
                    dtTable = New DataTable("tTransactions")

                    ' place data in the temporary DataTable
                    daData.Fill(dtTable)

                End Using

            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' an error occurred trying to fill the DataTable for that which
            ' called this function therefore we throw an ApplicationException
            ' which will be caught in the form
            Throw New ApplicationException( _
                "clstTransactions.GetDataTable: Error retrieving data from table " & _
                """tTransactions"": " & exp.Message, exp)
        End Try

        ' if code reaches this point then all is well so return the DataTable
        Return dtTable

    End Function

    '''<summary>
    ''' This method uses a parameterized query and an SqlDataAdapter to 
    ''' populate a DataTable. The resulting DataTable, which represents
    ''' a table in a Database is the return value of the method
    ''' and contains all records from the specified table in the database.
    ''' </summary>
    ''' <param name="scConnection">an open and valid SqlConnection object</param>
    ''' <param name="stTransaction">LocalTransaction object</param>
    ''' <param name="guidTransactionID">Value for [TransactionID] in WHERE clause</param>
    ''' <returns>
    ''' A populated DataTable value representing the contents of a table in a database
    ''' </returns>
    ''' <remarks>
    ''' Name of table used in this function is tTransactions.
    ''' This function is best used in conjunction with a a client side DataView
    ''' </remarks>
    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal guidTransactionID As Guid _
    ) As DataTable

        ' Returns a table rather than a row, so a missing ID gives an empty table instead of
        ' Nothing.
        Dim dtTable As DataTable

        Try

            Dim strSQL As String = "SELECT [TransactionID], [TransactionDateTime], " & _
                "[TransactionTypeID], [TransactionIsActive], [TransactionDate], " & _
                "[TransactionComment], [TransactionIsImported], [ContactID], " & _
                "[AbsentTypeID], [TransactionsIsSent] " & _
                "FROM [tTransactions] " & _
                "WHERE [TransactionID] = @TransactionID"

            ' dimension and instantiate an SqlCommand
            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)

                cmdData.Parameters.AddWithValue("@TransactionID", guidTransactionID)

                ' dimension and instantiate an SqlDataAdapter
                Using daData As New SqlDataAdapter(cmdData)

                    ' dimension and instantiate a DataTable using the same name
                    ' as the database table this function was named after
                    dtTable = New DataTable("tTransactions")

                    ' place data in the temporary DataTable
                    daData.Fill(dtTable)

                End Using

            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' an error occurred trying to fill the DataTable for that which
            ' called this function therefore we throw an ApplicationException
            ' which will be caught in the form
            Throw New ApplicationException( _
                "clstTransactions.GetDataTable: Error retrieving data from table " & _
                """tTransactions"": " & exp.Message, exp)
        End Try

        ' if code reaches this point then all is well so return the DataTable
        Return dtTable

    End Function

    '''<summary>
    ''' This method uses a parameterized query and an SqlDataAdapter to 
    ''' populate a DataTable. The resulting DataTable, which represents
    ''' a table in a Database is the return value of the method
    ''' and contains all records from the specified table in the database.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' String used as the ORDER BY in the SELECT query
    ''' </param>
    ''' <param name="scConnection">an open and valid SqlConnection object</param>
    ''' <param name="stTransaction">LocalTransaction object</param>
    ''' <param name="guidTransactionID">Value for [TransactionID] in WHERE clause</param>
    ''' <returns>
    ''' A populated DataTable value representing the contents of a table in a database
    ''' </returns>
    ''' <remarks>
    ''' Name of table used in this function is tTransactions.
    ''' This function is best used in conjunction with a a client side DataView
    ''' </remarks>
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal guidTransactionID As Guid _
    ) As DataTable

        ' A single TransactionID is selected, so the sort changes the result only if more than one
        ' row shares that ID.
        Dim dtTable As DataTable

        Try

            ' strOrderBy follows the WHERE clause as plain text, under the same rules as in the
            ' other Sort methods.
            Dim strSQL As String = "SELECT [TransactionID], [TransactionDateTime], " & _
                "[TransactionTypeID], [TransactionIsActive], [TransactionDate], " & _
                "[TransactionComment], [TransactionIsImported], [ContactID], " & _
                "[AbsentTypeID], [TransactionsIsSent] " & _
                "FROM [tTransactions] " & _
                "WHERE [TransactionID] = @TransactionID " & _
                "ORDER BY " & strOrderBy

            ' dimension and instantiate an SqlCommand
            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)

                cmdData.Parameters.AddWithValue("@TransactionID", guidTransactionID)

                ' dimension and instantiate an SqlDataAdapter
                Using daData As New SqlDataAdapter(cmdData)

                    ' dimension and instantiate a DataTable using the same name
                    ' as the database table this function was named after
                    dtTable = New DataTable("tTransactions")

                    ' place data in the temporary DataTable
                    daData.Fill(dtTable)

                End Using

            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' an error occurred trying to fill the DataTable for that which
            ' called this function therefore we throw an ApplicationException
            ' which will be caught in the form
            Throw New ApplicationException( _
                "clstTransactions.GetDataTable: Error retrieving data from table " & _
                """tTransactions"": " & exp.Message, exp)
        End Try

        ' if code reaches this point then all is well so return the DataTable
        Return dtTable

    End Function

    '''<summary>
    ''' This method uses a query and an SqlDataAdapter to 
    ''' populate a DataSet. The resulting DataSet, which contains a DataTable
    ''' representing data from the specified table in a Database, is the return 
    ''' value of the method
    ''' </summary>
    ''' <param name="scConnection">an open and valid SqlConnection object</param>
    ''' <param name="stTransaction">LocalTransaction object</param>
    ''' <returns>
    ''' A populated DataSet value with a DataTable representing the 
    ''' contents of a table in a database.
    ''' </returns>
    ''' <remarks>
    ''' Name of Database Table used in this function is tTransactions.
    ''' This function is best used in conjunction with a a client side DataView
    ''' </remarks>
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
    ) As DataSet

        ' The rows are placed in a table named "tTransactions" inside a new DataSet, so callers
        ' find it by that name, e.g. Tables("tTransactions").
        Dim dsData As DataSet

        Try

            Dim strSQL As String = "SELECT [TransactionID], [TransactionDateTime], " & _
                "[TransactionTypeID], [TransactionIsActive], [TransactionDate], " & _
                "[TransactionComment], [TransactionIsImported], [ContactID], " & _
                "[AbsentTypeID], [TransactionsIsSent] " & _
                "FROM [tTransactions]"

            ' dimension and instantiate an SqlCommand
            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)

                ' dimension and instantiate an SqlDataAdapter
                Using daData As New SqlDataAdapter(cmdData)

                    ' dimension a temporary DataSet that has the same name as
                    '   the database table this function has been named for
                    dsData = New DataSet

                    ' place data in the temporary DataSet
                    daData.Fill(dsData, "tTransactions")

                End Using

            End Using

        Catch exp As System.Threading.ThreadAbortException
            ' An aborted thread is passed on unchanged rather than wrapped as a data error.
            Throw
        Catch exp As Exception
            ' an error occurred trying to fill the DataSet for that which
            ' called this function therefore we throw an ApplicationException
            ' which will be caught in the form
            Throw New ApplicationException( _
                "clstTransactions.GetDataSet: Error retrieving data from table " & _
                """tTransactions"": " & exp.Message, exp)
        End Try

        ' if code reaches this point then all is well so return the DataSet
        Return dsData

    End Function

    '''<summary>
    ''' This method uses a query and an SqlDataAdapter to 
    ''' populate a DataSet. The resulting DataSet, which contains a DataTable
    ''' representing data from the specified table in a Database, is the return 
    ''' value of the method
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' String used as the ORDER BY in the SELECT query
    ''' </param>
    ''' <param name="scConnection">an open and valid SqlConnection object</param>
    ''' <param name="stTransaction">LocalTransaction object</param>
    ''' <returns>
    ''' A populated DataSet value with a DataTable representing the 
    ''' contents of a table in a database.
    ''' </returns>
    ''' <remarks>
    ''' Name of Database Table used in this function is tTransactions.
    ''' This function is best used in conjunction with a a client side DataView
    ''' </remarks>
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
    ) As DataSet

        ' Same as GetDataSet, with a server-side ORDER BY taken as text from strOrderBy.
        Dim dsData As DataSet

        Try

            Dim strSQL As String = "SELECT [TransactionID], [TransactionDateTime], " & _
                "[TransactionTypeID], [TransactionIsActive], [TransactionDate], " & _
                "[TransactionComment], [TransactionIsImported], [ContactID], " & _
                "[AbsentTypeID], [TransactionsIsSent] " & _
                "FROM [tTransactions] " & _
                "ORDER BY " & strOrderBy

            ' dimension and instantiate an SqlCommand
            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)

                ' dimension and instantiate an SqlDataAdapter
                Using daData As New SqlDataAdapter(cmdData)

                    ' dimension a temporary DataSet that has the same name as
                    '   the database table this function has been named for
                    dsData = New DataSet

                    ' place data in the temporary DataSet
                    daData.Fill(dsData, "tTransactions")

                End Using

            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' an error occurred trying to fill the DataSet for that which
            ' called this function therefore we throw an ApplicationException
            ' which will be caught in the form
            Throw New ApplicationException( _
                "clstTransactions.GetDataSet: Error retrieving data from table " & _
                """tTransactions"": " & exp.Message, exp)
        End Try

        ' if code reaches this point then all is well so return the DataSet
        Return dsData

    End Function

    '''<summary>
    ''' This method uses a parameterized query and an SqlDataAdapter to 
    ''' populate a DataSet. The resulting DataSet, which contains a DataTable
    ''' representing data from the specified table in a Database, is the return 
    ''' value of the method
    ''' </summary>
    ''' <param name="scConnection">an open and valid SqlConnection object</param>
    ''' <param name="stTransaction">LocalTransaction object</param>
    ''' <param name="aspParams">
    ''' variable length SqlParameter array containing the search condition
    ''' </param>
    ''' <returns>
    ''' A populated DataSet value with a DataTable representing the 
    ''' contents of a table in a database.
    ''' </returns>
    ''' <remarks>
    ''' Name of Database Table used in this function is tTransactions.
    ''' This function is best used in conjunction with a a client side DataView
    ''' </remarks>
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams As SqlParameter() _
    ) As DataSet

        ' Filters with "=" only and returns the matching rows in a table named "tTransactions"
        ' inside a new DataSet.
        Dim dsData As DataSet

        Try

            Dim strParamSets As New Generic.List(Of String)
            Dim strSQL As String = "SELECT [TransactionID], [TransactionDateTime], " & _
                "[TransactionTypeID], [TransactionIsActive], [TransactionDate], " & _
                "[TransactionComment], [TransactionIsImported], [ContactID], " & _
                "[AbsentTypeID], [TransactionsIsSent] " & _
                "FROM [tTransactions]"
            Dim spParam As SqlParameter

            For Each spParam In aspParams

                ' If a ParameterName is not supplied or invalid then an error
                ' will be thrown and that is the way it should be since we
                ' need to be very strict about our parameters.
                If Not spParam.ParameterName.StartsWith("@") _
                    Then Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                ' String values are compared with "=" here as well, so wildcards in a value are
                ' not expanded.
                strParamSets.Add("[" & spParam.ParameterName.Trim( _
                    New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            ' An empty array adds no WHERE clause, so the DataSet then holds the whole table.
            If strParamSets.Count > 0 Then strSQL &= " WHERE " & _
                Join(strParamSets.ToArray, " AND ")

            ' dimension and instantiate an SqlCommand
            Using cmdData As New SqlCommand(strSQL, scConnection, stTransaction)

                ' These parameters become attached to this command, so callers must build a new
                ' set for each call.
                cmdData.Parameters.AddRange(aspParams)

                ' dimension and instantiate an SqlDataAdapter
                Using daData As New SqlDataAdapter(cmdData)

                    ' dimension a temporary DataSet that has the same name as
                    '   the database table this function has been named for
                    dsData = New DataSet

                    ' place data in the temporary DataSet
                    daData.Fill(dsData, "tTransactions")

                End Using

            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' an error occurred trying to fill the DataSet for that which
            ' called this function therefore we throw an ApplicationException
            ' which will be caught in the form
            Throw New ApplicationException( _
                "clstTransactions.GetDataSet: Error retrieving data from table " & _
                """tTransactions"": " & exp.Message, exp)
        End Try

        ' if code reaches this point then all is well so return the DataSet
        Return dsData

    End Function

#End Region

End Class
