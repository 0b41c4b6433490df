' Reads rows of the tPaymentType table into ADO.NET objects, always selecting the same fixed
' column list. Each function builds one SELECT text and may extend it with a WHERE clause built
' from the names of the SqlParameter objects passed in, or with an ORDER BY taken from a caller
' string, then runs it through a SqlDataAdapter. The DataSet-returning functions open and dispose
' their own connection from gConnectionString and fill a table named tPaymentType. The GetDataRow
' overloads instead use a connection the caller owns and hand back only the first row, or Nothing.
' Every failure except a thread abort is rethrown as an ApplicationException that keeps the
' original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clstPaymentType

#Region "Methods"

    ' *******************************************************************
    '  Function Name:  GetDataSetLikeSort
    '
    '  Description:
    '		This method returns a DataSet containing the record specified by the parameters.
    '		It contains a LIKE operator.
    '
    '  Arguments:
    '       strOrderBy--database column to sort by
    '       aspParams--list of params
    '
    '  Returns: DataSet
    '
    '  Modification Log:
    '		Date        Reason
    '       4/22/2008   Add GetDataSetLikeSort method
    ' *******************************************************************
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As DataSet

        Try
            ' Collects one condition per parameter, and these are joined with AND further down. An
            ' empty parameter array therefore leaves the query unfiltered and returns every row of
            ' the table.
            Dim alstWhere As New List(Of String)

            Dim strSQL As String = _
               "SELECT [PaymentTypeID], [PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], [PaymentTypeOneHalf], [PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], [PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], [PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], [PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] FROM [tPaymentType]"

            For Each xParam As SqlParameter In aspParams
                ' The column name is taken from the parameter name, so the '@' prefix is needed
                ' both to form a SQL placeholder and to be stripped back to the column. A name
                ' such as 'PaymentTypeID' is rejected here before any connection is opened.
                If Not xParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & xParam.ParameterName)

                ' String values are compared with LIKE, so wildcards inside the value take effect:
                ' a value of 'Sat%' on @PaymentTypeDescription matches every description starting
                ' with 'Sat'. Any other type, including Nothing or DBNull, falls to the equality
                ' branch.
                If TypeOf xParam.Value Is String Then
                    ' Trim removes '@' from both ends of the name, so '@PaymentTypeDescription'
                    ' yields '[PaymentTypeDescription] LIKE @PaymentTypeDescription'. The value
                    ' stays in the parameter and never enters the SQL text.
                    alstWhere.Add("[" & xParam.ParameterName.Trim("@"c) & "] LIKE " & xParam.ParameterName)
                Else
                    alstWhere.Add("[" & xParam.ParameterName.Trim("@"c) & "] = " & xParam.ParameterName)
                End If
            Next

            ' Add the WHERE.
            If alstWhere.Count > 0 Then
                ' Joining with ' AND ' means every condition must hold. For example,
                ' @PaymentTypeDescription = 'Sat%' plus @PaymentTypeRDOIsActive = True gives
                ' 'WHERE [PaymentTypeDescription] LIKE @PaymentTypeDescription AND
                ' [PaymentTypeRDOIsActive] = @PaymentTypeRDOIsActive'.
                strSQL &= " WHERE " & Join(alstWhere.ToArray, " AND ")
            End If

            ' Add the ORDER BY.
            If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^[\w\[\]\s,\.]+$") Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            ' The pattern checked above admits only word characters, square brackets, whitespace,
            ' commas and dots. 'PaymentTypeDescription DESC, [PaymentTypeID]' passes, while text
            ' with parentheses, quotes or semicolons throws. An empty string also fails, because
            ' the pattern needs at least one character. ORDER BY is appended after the WHERE so
            ' the clauses stay in valid SQL order.
            strSQL &= " ORDER BY " & strOrderBy

            ' The connection lives only for this call, so nothing stays open once the DataSet is
            ' returned. If Fill throws, the Using blocks still release the command, adapter and
            ' connection.
            Using scConnection As New SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' The same parameter objects whose names built the WHERE text are attached
                    ' here, so every placeholder has a matching value. A SqlParameter can sit in
                    ' only one SqlParameterCollection, so callers must supply fresh instances for
                    ' each call.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' The result is built in the function's own return variable. Fill names
                        ' its table tPaymentType, so callers can read it by that name.
                        GetDataSetLikeSort = New DataSet()
                        sdaAdapter.Fill(GetDataSetLikeSort, "tPaymentType")
                    End Using
                End Using
                ' Closes before the Using ends. On an exception, disposal alone closes the
                ' connection.
                scConnection.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            ' A thread abort passes through as is instead of being wrapped by the handler below.
            Throw
        Catch exp As Exception
            ' Any other failure, including the parameter-name and ORDER BY checks above, surfaces
            ' as an ApplicationException. Its message appends the original message, and
            ' InnerException keeps the original error with its stack.
            Throw New ApplicationException("clstPaymentType.GetDataSet: Error retrieving data from table ""tPaymentType"": " & exp.Message, exp)
        End Try

    End Function

    ' *******************************************************************
    '  Function Name:  GetDataSet
    '
    '  Description:
    '		This method returns a DataSet containing the record specified by the parameters.
    '
    '  Arguments:
    '       decPaymentTypeID--payment type ID
    '
    '  Returns: DataSet
    '
    '  Modification Log:
    '		Date        Reason
    '       10/31/2007  Created
    ' *******************************************************************
    Friend Shared Function GetDataSet(ByVal decPaymentTypeID As Decimal) As DataSet

        Try
            ' Filters on PaymentTypeID through a single typed parameter. An ID with no match gives
            ' a DataSet with no rows, not Nothing.
            Dim strSQL As String = _
               "SELECT [PaymentTypeID], [PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], [PaymentTypeOneHalf], [PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], [PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], [PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], [PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] FROM [tPaymentType] WHERE [PaymentTypeID] = @PaymentTypeID"

            Using scConnection As New SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' AddWithValue infers a decimal SQL type from the Decimal argument, so the ID
                    ' is compared as a number rather than as text.
                    scCommand.Parameters.AddWithValue("@PaymentTypeID", decPaymentTypeID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSet = New DataSet()
                        ' The column set and table name are the same as those of
                        ' GetRecord(Decimal), so callers can read either result the same way.
                        sdaAdapter.Fill(GetDataSet, "tPaymentType")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clstPaymentType.GetDataSet: Error retrieving data from table ""tPaymentType"": " & exp.Message, exp)
        End Try

    End Function

    ' *******************************************************************
    '  Function Name:  GetDataSetSort
    '
    '  Description:
    '		This method returns a DataSet containing the record specified by the parameters.
    '
    '  Arguments:
    '       strOrderBy--database column to sort by
    '       decPaymentTypeID--payment type ID
    '
    '  Returns: DataSet
    '
    '  Modification Log:
    '		Date        Reason
    '       5/8/2008    Add in GetDataSetSort method
    ' *******************************************************************
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal decPaymentTypeID As Decimal) As DataSet

        Try
            ' Uses the same ORDER BY character rule as GetDataSetLikeSort, and the check runs
            ' before the SQL text is built or a connection is opened.
            If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^[\w\[\]\s,\.]+$") Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            ' The sort text is appended after the WHERE. Because only one ID is matched, the order
            ' affects results only when several rows share that PaymentTypeID.
            Dim strSQL As String = _
               "SELECT [PaymentTypeID], [PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], [PaymentTypeOneHalf], [PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], [PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], [PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], [PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] FROM [tPaymentType] WHERE [PaymentTypeID] = @PaymentTypeID ORDER BY " & strOrderBy

            Using scConnection As New SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' The ID is the only bound parameter; the ORDER BY text is part of the SQL
                    ' string itself.
                    scCommand.Parameters.AddWithValue("@PaymentTypeID", decPaymentTypeID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetDataSetSort = New DataSet()
                        sdaAdapter.Fill(GetDataSetSort, "tPaymentType")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' Failures, including a rejected ORDER BY string, are wrapped in the same way as in
            ' the other functions, with the original kept as the inner exception.
            Throw New ApplicationException("clstPaymentType.GetDataSet: Error retrieving data from table ""tPaymentType"": " & exp.Message, exp)
        End Try

    End Function

    ' *******************************************************************
    '  Function Name:  GetRecord
    '
    '  Description:
    '		This method returns a DataSet containing the record specified by the parameters.
    '
    '  Arguments:
    '       decPaymentTypeID--payment type ID
    '
    '  Returns: DataSet
    '
    '  Modification Log:
    '		Date        Reason
    '       10/31/2007  Created
    ' *******************************************************************
    Friend Shared Function GetRecord(ByVal decPaymentTypeID As Decimal) As DataSet

        Try
            ' Runs the same single-ID query as GetDataSet(Decimal). A missing ID yields an empty
            ' result rather than an exception.
            Dim strSQL As String = _
               "SELECT [PaymentTypeID], [PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], [PaymentTypeOneHalf], [PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], [PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], [PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], [PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] FROM [tPaymentType] WHERE [PaymentTypeID] = @PaymentTypeID"

            Using scConnection As New SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' The parameter name here must match the @PaymentTypeID placeholder in the
                    ' text above, or the query fails when it executes.
                    scCommand.Parameters.AddWithValue("@PaymentTypeID", decPaymentTypeID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetRecord = New DataSet()
                        sdaAdapter.Fill(GetRecord, "tPaymentType")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' The message names GetRecord, which lets a caller's log tell which lookup failed.
            Throw New ApplicationException("clstPaymentType.GetRecord: Error retrieving data from table ""tPaymentType"": " & exp.Message, exp)
        End Try

    End Function

    ' *******************************************************************
    '  Function Name:  GetRecord
    '
    '  Description:
    '		This method returns a DataSet containing the record specified by the parameters.
    '
    '  Arguments:
    '       aspParams--list of params
    '
    '  Returns: DataSet
    '
    '  Modification Log:
    '		Date        Reason
    '       10/31/2007  Created
    ' *******************************************************************
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As DataSet

        Try
            ' Unlike GetRecordLike, every parameter becomes an equality test whatever its value
            ' type, so a string containing '%' is matched literally.
            Dim alstWhere As New List(Of String)

            Dim strSQL As String = _
               "SELECT [PaymentTypeID], [PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], [PaymentTypeOneHalf], [PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], [PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], [PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], [PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] FROM [tPaymentType]"

            For Each xParam As SqlParameter In aspParams
                ' Same naming rule as the other parameter-driven functions: the name without '@'
                ' must be a column of tPaymentType, or the server rejects the query.
                If Not xParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & xParam.ParameterName)

                ' For @PaymentTypeRDOIsActive with value True, this adds '[PaymentTypeRDOIsActive]
                ' = @PaymentTypeRDOIsActive'.
                alstWhere.Add("[" & xParam.ParameterName.Trim("@"c) & "] = " & xParam.ParameterName)
            Next

            ' Without parameters no WHERE is added, so the whole table comes back.
            If alstWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alstWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' Attaches the caller's parameter objects themselves, so each one must not
                    ' already belong to another command.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetRecord = New DataSet()
                        ' Callers read the rows from the table named tPaymentType, as with the
                        ' other DataSet functions.
                        sdaAdapter.Fill(GetRecord, "tPaymentType")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clstPaymentType.GetRecord: Error retrieving data from table ""tPaymentType"": " & exp.Message, exp)
        End Try

    End Function

    ' *******************************************************************
    '  Function Name:  GetRecordLike
    '
    '  Description:
    '		This method returns a DataSet containing the record specified by the parameters.
    '       String parameters are matched with LIKE.
    '
    '  Arguments:
    '       aspParams--list of params
    '
    '  Returns: DataSet
    '
    '  Modification Log:
    '		Date        Reason
    '       4/22/2008   Created
    ' *******************************************************************
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As DataSet

        Try
            ' Holds the per-parameter conditions, which are joined with AND. No parameters means
            ' no filter.
            Dim alstWhere As New List(Of String)

            Dim strSQL As String = _
               "SELECT [PaymentTypeID], [PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], [PaymentTypeOneHalf], [PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], [PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], [PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], [PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] FROM [tPaymentType]"

            For Each xParam As SqlParameter In aspParams
                If Not xParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & xParam.ParameterName)

                ' Same split as GetDataSetLikeSort: strings use LIKE and everything else uses '='.
                ' There is no ORDER BY, so row order is whatever the server returns.
                If TypeOf xParam.Value Is String Then
                    ' A string value without wildcards, such as 'Overtime', behaves like an exact
                    ' match under LIKE.
                    alstWhere.Add("[" & xParam.ParameterName.Trim("@"c) & "] LIKE " & xParam.ParameterName)
                Else
                    alstWhere.Add("[" & xParam.ParameterName.Trim("@"c) & "] = " & xParam.ParameterName)
                End If
            Next

            If alstWhere.Count > 0 Then
                ' Conditions are combined so that all must hold; mixing LIKE and '=' in one query
                ' is allowed.
                strSQL &= " WHERE " & Join(alstWhere.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' The parameters are bound after the text is complete, matching each '@' name
                    ' used in the WHERE.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetRecordLike = New DataSet()
                        sdaAdapter.Fill(GetRecordLike, "tPaymentType")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' Uses the same wrapping as the other functions, with the original error kept as the
            ' inner exception.
            Throw New ApplicationException("clstPaymentType.GetRecord: Error retrieving data from table ""tPaymentType"": " & exp.Message, exp)
        End Try

    End Function

    ' *******************************************************************
    '  Function Name:  GetDataRow
    '
    '  Description:
    '		This method returns a DataRow containing the first record of the table.
    '
    '  Arguments:
    '       scConnection--connection
    '
    '  Returns: DataRow
    '
    '  Modification Log:
    '		Date        Reason
    '       10/31/2007  Created
    ' *******************************************************************
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As DataRow

        ' Starts as Nothing so that an empty table returns Nothing instead of a row.
        GetDataRow = Nothing

        Try
            ' There is no WHERE and no ORDER BY, so the first record is whichever row the server
            ' returns first. Callers should not rely on which row that is.
            Dim strSQL As String = _
               "SELECT [PaymentTypeID], [PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], [PaymentTypeOneHalf], [PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], [PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], [PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], [PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] FROM [tPaymentType]"

            ' The connection belongs to the caller and is neither created nor disposed here. Fill
            ' opens it if it is closed and closes it again afterwards, but leaves an already open
            ' connection open.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New DataTable("tPaymentType")
                        ' Every row of the table is read, even though only the first is returned.
                        sdaAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            ' Only row 0 is handed back; any further rows are discarded with the
                            ' local table.
                            GetDataRow = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' Failures are wrapped with this function's name, and the caller's connection is left
            ' for the caller to handle.
            Throw New ApplicationException("clstPaymentType.GetDataRow: Error retrieving data from table ""tPaymentType"": " & exp.Message, exp)
        End Try

    End Function

    ' *******************************************************************
    '  Function Name: GetDataRow
    '
    '  Description:   Retrieves a single record by passing in a connection object rather than
    '                 using a connection from the connection pool.
    '
    '  Parameters:    scConnection - SQL connection
    '                 aspParams - list of SQL parameters
    '
    '  Returns:       DataRow
    '
    '  Modification Log:
    '       Date        Reason
    '       10/31/2007  Created
    ' *******************************************************************
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As DataRow

        ' Starts as Nothing so that a filter matching no rows returns Nothing.
        GetDataRow = Nothing

        Try
            ' Collects equality conditions only; there is no LIKE branch in this overload.
            Dim alstWhere As New List(Of String)

            Dim strSQL As String = _
               "SELECT [PaymentTypeID], [PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], [PaymentTypeOneHalf], [PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], [PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], [PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], [PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] FROM [tPaymentType]"

            For Each xParam As SqlParameter In aspParams
                ' Enforces the rule that the name without '@' is the column name. A name that
                ' breaks the rule throws before the command is created.
                If Not xParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & xParam.ParameterName)

                ' Each parameter becomes '[Column] = @Column', so a string value is compared
                ' exactly.
                alstWhere.Add("[" & xParam.ParameterName.Trim("@"c) & "] = " & xParam.ParameterName)
            Next

            If alstWhere.Count > 0 Then
                ' With no parameters the query covers the whole table, and the result is the same
                ' as from the single-argument overload.
                strSQL &= " WHERE " & Join(alstWhere.ToArray, " AND ")
            End If

            ' Runs on the caller's connection, so a connection already open stays open after this
            ' call.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' The parameters join this command's collection, so they cannot be reused on
                ' another command at the same time.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New DataTable("tPaymentType")
                        ' All matching rows are loaded, even though only the first is used.
                        sdaAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            ' When several rows match, the returned one depends on server order,
                            ' since no ORDER BY is applied.
                            GetDataRow = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' The original exception is kept as the inner exception, and the message names
            ' GetDataRow.
            Throw New ApplicationException("clstPaymentType.GetDataRow: Error retrieving data from table ""tPaymentType"": " & exp.Message, exp)
        End Try

    End Function
#End Region

End Class
