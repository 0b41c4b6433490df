Imports System.Data.SqlClient

Partial Friend NotInheritable Class clstPaymentType
#Region "tPaymentType Methods."

    ''' <summary>
    ''' Each parameter name, minus its '@', must be a tPaymentType column name. String values are
    ''' compared with LIKE and all other values with '='. With no parameters the query has no WHERE
    ''' clause, so the first row of the whole table is returned. There is no ORDER BY, so which
    ''' matching row comes first is up to the server.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As DataRow
        'EFFECTS: Runs "SELECT * FROM tPaymentType WHERE p1 LIKE @p1 AND p2 = @p2 AND ..." where p1, p2, ... are
        ' the parameter names in aspParams.  Fills tPaymentType with the result of the query and returns the
        ' first DataRow, or Nothing if the result set is empty.

        Dim drwFirst As DataRow = Nothing
        Dim astrWhere As List(Of String)
        Dim strSQL As String

        ' Any failure in this block reaches the caller as an ApplicationException whose
        ' InnerException is the original, and that includes the missing-'@' check below. Thread
        ' aborts are caught first, and the first matching Catch clause wins, so they pass through
        ' unwrapped.
        Try
            astrWhere = New List(Of String)

            ' Generate the SQL statement.
            strSQL = "SELECT [PaymentTypeID], [PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], [PaymentTypeOneHalf], [PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], [PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], [PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], [PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] FROM [tPaymentType]"

            ' Build the WHERE clause from aspParams.  Each parameter will generate an expression
            ' of the form "[p] LIKE @p" (string values) or "[p] = @p" in the WHERE clause.
            For Each spParam As SqlParameter In aspParams
                ' A parameter named "PaymentTypeID" with no '@' throws here before anything is
                ' sent to the server.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only a String value selects LIKE. Nothing, DBNull and numeric values fall
                ' through to '='. Under SQL Server's default ANSI_NULLS setting, a comparison with
                ' NULL matches no rows.
                If (TypeOf spParam.Value Is String) Then
                    ' Trim strips '@' from both ends of the name. For example,
                    ' "@PaymentTypeDescription" with value "Sat%" yields "[PaymentTypeDescription]
                    ' LIKE @PaymentTypeDescription". The value is a pattern, so '%' and '_' act as
                    ' wildcards, and a value with neither matches only that exact text.
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Append the WHERE clause.
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            ' Create the SqlCommand, add the WHERE clause parameters, and execute the SQL SELECT statement.  
            ' Fill the data table with the result set and return the DataRow from the first result if it exists.
            Using cmdCommand As New SqlCommand(strSQL, scConnection)
                ' A SqlParameter can belong to only one parameter collection at a time. Callers
                ' must therefore pass new parameter objects on every call, because AddRange throws
                ' for one that is already held by another command.
                cmdCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    Using dtbPaymentType As New DataTable("tPaymentType")
                        ' Fill opens the connection if it is closed and closes it again
                        ' afterwards. A connection that is already open is left open.
                        daDataAdapter.Fill(dtbPaymentType)
                        If (dtbPaymentType.Rows.Count > 0) Then drwFirst = dtbPaymentType.Rows(0)
                    End Using
                End Using
            End Using
        Catch tae As Threading.ThreadAbortException
            ' Re-throw thread aborts unchanged.
            Throw
        Catch ex As Exception
            ' An exception occurred while retrieving data from the table; it could not be
            ' retreived for some reason.  Rethrow the exception so the exception gets handled
            ' in a procedure higher up the stack.
            Throw New ApplicationException("clstPaymentType.GetDataRow: Error retrieving data from table ""tPaymentType"": " & ex.Message, ex)
        End Try

        ' Return the DataRow.
        Return drwFirst
    End Function  ' GetDataRowLike

    ''' <summary>
    ''' Looks up one row by PaymentTypeID and returns Nothing when no row matches.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal decPaymentTypeID As Decimal) As DataRow
        'EFFECTS: Runs "SELECT * FROM tPaymentType WHERE PaymentTypeID = @PaymentTypeID and fills tPaymentType with the result of the query.  Returns the
        ' DataRow.

        Dim drwPaymentType As DataRow = Nothing
        Dim strSQL As String

        Try
            ' Build the SQL statement.
            strSQL = "SELECT [PaymentTypeID], [PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], [PaymentTypeOneHalf], [PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], [PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], [PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], [PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] FROM [tPaymentType] WHERE [PaymentTypeID] = @PaymentTypeID"

            ' Create the SqlCommand, add the WHERE clause parameter, and execute the SQL SELECT statement.  
            ' Fill the data table with the result set and return the DataRow from the first result if it exists.
            Using cmdCommand As New SqlCommand(strSQL, scConnection)
                ' AddWithValue infers the SQL type from the Decimal argument, so the value is sent
                ' as decimal.
                cmdCommand.Parameters.AddWithValue("@PaymentTypeID", decPaymentTypeID)
                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    Using dtbPaymentType As New DataTable("tPaymentType")
                        daDataAdapter.Fill(dtbPaymentType)
                        ' If several rows share the ID, only the first one returned is kept.
                        If (dtbPaymentType.Rows.Count > 0) Then drwPaymentType = dtbPaymentType.Rows(0)
                    End Using
                End Using
            End Using
        Catch tae As Threading.ThreadAbortException
            ' Re-throw thread aborts unchanged.
            Throw
        Catch ex As Exception
            ' An exception occurred while retrieving data from the table; it could not be
            ' retreived for some reason.
            Throw New ApplicationException("clstPaymentType.GetDataRow: Error retrieving data from table ""tPaymentType"": " & ex.Message, ex)
        End Try

        ' Return the DataRow. If there were no matching rows, then return Nothing.
        Return drwPaymentType
    End Function  ' GetDataRow

    ''' <summary>
    ''' Returns every row in no guaranteed order. When the table holds no rows, the DataTable still
    ''' gets the selected columns but has zero rows.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As DataTable
        'EFFECTS: Runs "SELECT * FROM tPaymentType and returns the result set in a DataTable.

        Dim dtbPaymentType As DataTable
        Dim strSQL As String

        ' This column list must stay identical to the lists in the other methods. That way every
        ' method returns tables with the same 41 columns in the same order.
        Try
            ' Get the SQL SELECT statement.
            strSQL = "SELECT [PaymentTypeID], [PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], [PaymentTypeOneHalf], [PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], [PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], [PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], [PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] FROM [tPaymentType]"

            ' Create the SqlCommand and SqlDataAdapter, and execute the SQL SELECT statement.  Return the result set
            ' in a DataTable.
            Using cmdCommand As New SqlCommand(strSQL, scConnection)
                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    ' The new table is handed to the caller, who owns it; it is not disposed here.
                    dtbPaymentType = New DataTable("tPaymentType")
                    daDataAdapter.Fill(dtbPaymentType)
                End Using
            End Using
        Catch tae As Threading.ThreadAbortException
            ' Re-throw thread aborts unchanged.
            Throw
        Catch ex As Exception
            ' An exception occurred while retrieving data from the table; it could not be
            ' retreived for some reason.
            Throw New ApplicationException("clstPaymentType.GetDataTable: Error retrieving data from table ""tPaymentType"": " & ex.Message, ex)
        End Try

        ' Return the DataTable.
        Return dtbPaymentType
    End Function  ' GetDataTable

    ''' <summary>
    ''' strOrderBy is appended after ORDER BY exactly as given, for example
    ''' "[PaymentTypeDescription], [PaymentTypeID] DESC". An empty or invalid value makes the server
    ''' reject the statement, and that reaches the caller as an ApplicationException.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As DataTable
        'EFFECTS: Runs "SELECT * FROM tPaymentType ORDER BY p1, p2..., where p1, p2, ... are
        ' the column names in strOrderBy.  Returns the result set in a DataTable.

        Dim dtbPaymentType As DataTable
        Dim strSQL As String

        Try
            ' Build the SQL statement.
            strSQL = "SELECT [PaymentTypeID], [PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], [PaymentTypeOneHalf], [PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], [PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], [PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], [PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] FROM [tPaymentType] ORDER BY " & strOrderBy

            ' Create the SqlCommand and SqlDataAdapter, and execute the SQL SELECT statement.  Return the result set
            ' in a DataTable.
            Using cmdCommand As New SqlCommand(strSQL, scConnection)
                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    dtbPaymentType = New DataTable("tPaymentType")
                    daDataAdapter.Fill(dtbPaymentType)
                End Using
            End Using
        Catch tae As Threading.ThreadAbortException
            ' Re-throw thread aborts unchanged.
            Throw
        Catch ex As Exception
            ' An exception occurred while retrieving data from the table; it could not be
            ' retreived for some reason.
            Throw New ApplicationException("clstPaymentType.GetDataTable: Error retrieving data from table ""tPaymentType"": " & ex.Message, ex)
        End Try

        ' Return the DataTable.
        Return dtbPaymentType
    End Function  ' GetDataTableSort

    ''' <summary>
    ''' Unlike the Like variants, every parameter is compared with '=', string values included, so a
    ''' '%' in a value is matched literally.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As DataTable
        'EFFECTS: Runs "SELECT * FROM tPaymentType WHERE p1 = @p1 AND p2 = @p2 AND ...", where p1, p2, ... are
        ' the parameter names in aspParams.  Returns the result set in a DataTable.

        Dim dtbPaymentType As DataTable
        Dim astrWhere As List(Of String)
        Dim strSQL As String

        Try
            astrWhere = New List(Of String)

            ' Build the SQL statement.
            strSQL = "SELECT [PaymentTypeID], [PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], [PaymentTypeOneHalf], [PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], [PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], [PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], [PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] FROM [tPaymentType]"

            ' Build the WHERE clause from aspParams.  Each parameter will generate an expression
            ' of the form "[p] = @p" in the WHERE clause.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' For example, "@PaymentTypeRDOIsActive" gives "[PaymentTypeRDOIsActive] =
                ' @PaymentTypeRDOIsActive". Several parameters are joined with AND, so a row must
                ' satisfy all of them.
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' With no parameters the WHERE clause is left out and every row is returned.
            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            ' Create the SqlCommand and SqlDataAdapter, and execute the SQL SELECT statement.  Return the result set
            ' in a DataTable.
            Using cmdCommand As New SqlCommand(strSQL, scConnection)
                ' As in GetDataRowLike, each parameter object must be new for this call.
                cmdCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    dtbPaymentType = New DataTable("tPaymentType")
                    daDataAdapter.Fill(dtbPaymentType)
                End Using
            End Using
        Catch tae As Threading.ThreadAbortException
            ' Re-throw thread aborts unchanged.
            Throw
        Catch ex As Exception
            ' An exception occurred while retrieving data from the table; it could not be
            ' retreived for some reason.
            Throw New ApplicationException("clstPaymentType.GetDataTable: Error retrieving data from table ""tPaymentType"": " & ex.Message, ex)
        End Try

        ' Return the DataTable.
        Return dtbPaymentType
    End Function  ' GetDataTable

    ''' <summary>
    ''' Filters by equality as GetDataTable does, then sorts by strOrderBy; the filter and the sort
    ''' text go into one statement.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As DataTable
        'EFFECTS: Runs "SELECT * FROM tPaymentType WHERE p1 = @p1 AND p2 = @p2 AND ... ORDER BY strOrderBy, where p1, p2, ... are
        ' the parameter names in aspParams.  Returns the result set in a DataTable.

        Dim dtbPaymentType As DataTable
        Dim astrWhere As List(Of String)
        Dim strSQL As String

        Try
            astrWhere = New List(Of String)

            ' Build the SQL statement.
            strSQL = "SELECT [PaymentTypeID], [PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], [PaymentTypeOneHalf], [PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], [PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], [PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], [PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] FROM [tPaymentType]"

            ' Build the WHERE clause from aspParams.  Each parameter will generate an expression
            ' of the form "[p] = @p" in the WHERE clause.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            ' ORDER BY must follow WHERE in the statement, so this append has to stay after the
            ' WHERE append.
            strSQL &= " ORDER BY " & strOrderBy

            ' Create the SqlCommand and SqlDataAdapter, and execute the SQL SELECT statement.  Return the result set
            ' in a DataTable.
            Using cmdCommand As New SqlCommand(strSQL, scConnection)
                cmdCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    dtbPaymentType = New DataTable("tPaymentType")
                    daDataAdapter.Fill(dtbPaymentType)
                End Using
            End Using
        Catch tae As Threading.ThreadAbortException
            ' Re-throw thread aborts unchanged.
            Throw
        Catch ex As Exception
            ' An exception occurred while retrieving data from the table; it could not be
            ' retreived for some reason.
            Throw New ApplicationException("clstPaymentType.GetDataTable: Error retrieving data from table ""tPaymentType"": " & ex.Message, ex)
        End Try

        ' Return the DataTable.
        Return dtbPaymentType
    End Function  ' GetDataTableSort

    ''' <summary>
    ''' Uses the same filter rules as GetDataRowLike but returns all matching rows instead of only
    ''' the first.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As DataTable
        'EFFECTS: Runs "SELECT * FROM tPaymentType WHERE p1 LIKE @p1 AND p2 = @p2 AND ..." where p1, p2, ... are
        ' the parameter names in aspParams.  Returns the result set in a DataTable.

        Dim dtbPaymentType As DataTable
        Dim astrWhere As List(Of String)
        Dim strSQL As String

        Try
            astrWhere = New List(Of String)

            ' Build the SQL statement.
            strSQL = "SELECT [PaymentTypeID], [PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], [PaymentTypeOneHalf], [PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], [PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], [PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], [PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] FROM [tPaymentType]"

            ' Build the WHERE clause from aspParams.  Each parameter will generate an expression
            ' of the form "[p] LIKE @p" (string values) or "[p] = @p" in the WHERE clause.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A String value, even one without wildcards, gets LIKE, while every other value
                ' gets '='.
                If (TypeOf spParam.Value Is String) Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")

            ' Create the SqlCommand and SqlDataAdapter, and execute the SQL SELECT statement.  Return the result set
            ' in a DataTable.
            Using cmdCommand As New SqlCommand(strSQL, scConnection)
                cmdCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    dtbPaymentType = New DataTable("tPaymentType")
                    daDataAdapter.Fill(dtbPaymentType)
                End Using
            End Using
        Catch tae As Threading.ThreadAbortException
            ' Re-throw thread aborts unchanged.
            Throw
        Catch ex As Exception
            ' An exception occurred while retrieving data from the table; it could not be
            ' retreived for some reason.
            Throw New ApplicationException("clstPaymentType.GetDataTable: Error retrieving data from table ""tPaymentType"": " & ex.Message, ex)
        End Try

        ' Return the DataTable.
        Return dtbPaymentType
    End Function  ' GetDataTableLike

    ''' <summary>
    ''' Combines the pattern filter of GetDataTableLike with the sort of GetDataTableSort.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As DataTable
        'EFFECTS: Runs "SELECT * FROM tPaymentType WHERE p1 LIKE @p1 AND p2 = @p2 AND ... ORDER BY strOrderBy, where p1, p2, ... are
        ' the parameter names in aspParams.  Returns the result set in a DataTable.

        Dim dtbPaymentType As DataTable
        Dim astrWhere As List(Of String)
        Dim strSQL As String

        Try
            astrWhere = New List(Of String)

            ' Build the SQL statement.
            strSQL = "SELECT [PaymentTypeID], [PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], [PaymentTypeOneHalf], [PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], [PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], [PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], [PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] FROM [tPaymentType]"

            ' Build the WHERE clause from aspParams.  Each parameter will generate an expression
            ' of the form "[p] LIKE @p" (string values) or "[p] = @p" in the WHERE clause.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If (TypeOf spParam.Value Is String) Then
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If astrWhere.Count > 0 Then strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            ' Must stay after the WHERE append, for the same reason as in GetDataTableSort.
            strSQL &= " ORDER BY " & strOrderBy

            ' Create the SqlCommand and SqlDataAdapter, and execute the SQL SELECT statement.  Return the result set
            ' in a DataTable.
            Using cmdCommand As New SqlCommand(strSQL, scConnection)
                cmdCommand.Parameters.AddRange(aspParams)
                Using daDataAdapter As New SqlDataAdapter(cmdCommand)
                    dtbPaymentType = New DataTable("tPaymentType")
                    daDataAdapter.Fill(dtbPaymentType)
                End Using
            End Using
        Catch tae As Threading.ThreadAbortException
            ' Re-throw thread aborts unchanged.
            Throw
        Catch ex As Exception
            ' An exception occurred while retrieving data from the table; it could not be
            ' retreived for some reason.
            Throw New ApplicationException("clstPaymentType.GetDataTable: Error retrieving data from table ""tPaymentType"": " & ex.Message, ex)
        End Try

        ' Return the DataTable.
        Return dtbPaymentType
    End Function  ' GetDataTableLikeSort

#End Region

End Class
