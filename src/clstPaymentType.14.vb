' Reads rows of the tPaymentType table through ADO.NET and returns them either as a DataSet
' holding a table named tPaymentType or as a single DataRow. Every method selects the same fixed
' column list; they differ only in how the WHERE and ORDER BY text is formed: a fixed
' @PaymentTypeID filter, a pattern-checked sort list, or one equality or LIKE test per
' caller-supplied SqlParameter joined with AND. The DataRow methods run inside the caller's
' SqlTransaction and keep only the first row read, or return Nothing when none match. All methods
' work on the connection the caller passes in, let ThreadAbortException through unchanged, and
' wrap every other failure in an ApplicationException that names the procedure and table.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Partial Friend NotInheritable Class clstPaymentType

#Region "Data Access Methods"

    ''' <summary>
    ''' Returns the tPaymentType rows whose PaymentTypeID equals decPaymentTypeID, sorted by the
    ''' caller's ORDER BY list, in a DataSet table named tPaymentType. strOrderBy is pasted into the
    ''' SQL text rather than sent as a parameter, so it is first checked against a pattern. The
    ''' pattern accepts only a comma-separated list of names made of letters, digits, underscores,
    ''' brackets and dots, each optionally followed by ASC or DESC.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal decPaymentTypeID As Decimal) As DataSet

        ' Used only as the prefix of the wrapped error message, so every failure from this method
        ' reports this name.
        Const strPROCEDURE As String = "clstPaymentType.GetDataSet"
        ' Names the DataTable that Fill creates inside the DataSet, so callers read it as
        ' ds.Tables("tPaymentType"), and is quoted in error messages. The SQL text names the table
        ' separately, so changing this constant does not change the query.
        Const strTABLE As String = "tPaymentType"

        ' The sort check sits inside the Try, so its exception is wrapped by the general Catch
        ' like any database error. Worked examples: "PaymentTypeDescription DESC, [PaymentTypeID]"
        ' matches; "PaymentTypeID; x" fails because a semicolon is not allowed; "PaymentTypeID
        ' DOWN" fails because only ASC or DESC, in any letter case, may follow a name.
        Try

            ' Only column names with an optional sort direction may be used for sorting.
            If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*[\w\[\]\.]+(\s+(ASC|DESC))?(\s*,\s*[\w\[\]\.]+(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
                ' OrElse keeps Regex.IsMatch from ever receiving Nothing. A Nothing or an empty
                ' sort list both end here, because the pattern needs at least one name character;
                ' Nothing concatenates as an empty string in the message.
                Throw New System.ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' Dynamically build the SQL statement.
            Dim strSQL As String = _
                 "SELECT " _
                & "[PaymentTypeID], " _
                & "[PaymentTypeDescription], " _
                & "[PaymentTypeMYOBPayroll], " _
                & "[PaymentTypeOthers], " _
                & "[PaymentTypeNormalHours], " _
                & "[PaymentTypeOneHalf], " _
                & "[PaymentTypeTwo], " _
                & "[PaymentTypeTwoHalf], " _
                & "[PaymentTypeSatNormal], " _
                & "[PaymentTypeSatOneHalf], " _
                & "[PaymentTypeSatTwo], " _
                & "[PaymentTypeSatTwoHalf], " _
                & "[PaymentTypeSunNormal], " _
                & "[PaymentTypeSunOneHalf], " _
                & "[PaymentTypeSunTwo], " _
                & "[PaymentTypeSunTwoHalf], " _
                & "[PaymentTypePubNormal], " _
                & "[PaymentTypePubOneHalf], " _
                & "[PaymentTypePubTwo], " _
                & "[PaymentTypePubTwoHalf], " _
                & "[PaymentTypeFriNormal], " _
                & "[PaymentTypeFriOneHalf], " _
                & "[PaymentTypeFriTwo], " _
                & "[PaymentTypeFriTwoHalf], " _
                & "[PaymentTypeDefaultBreak], " _
                & "[PaymentTypeBreakApply], " _
                & "[PaymentTypeIsCompulsory], " _
                & "[PaymentTypeSatDefaultBreak], " _
                & "[PaymentTypeSatBreakApply], " _
                & "[PaymentTypeSatIsCompulsory], " _
                & "[PaymentTypeSunDefaultBreak], " _
                & "[PaymentTypeSunBreakApply], " _
                & "[PaymentTypeSunIsCompulsory], " _
                & "[PaymentTypePubDefaultBreak], " _
                & "[PaymentTypePubBreakApply], " _
                & "[PaymentTypePubIsCompulsory], " _
                & "[PaymentTypeFriDefaultBreak], " _
                & "[PaymentTypeFriBreakApply], " _
                & "[PaymentTypeFriIsCompulsory], " _
                & "[PaymentTypeRDOIsActive], " _
                & "[PaymentTypeSatExceptionIsActive] " _
                & "FROM [tPaymentType] " _
                & "WHERE [PaymentTypeID] = @PaymentTypeID " _
                & "ORDER BY " & strOrderBy

            ' Create the command object.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                ' Add parameters.
                cmdToExecute.Parameters.AddWithValue("@PaymentTypeID", decPaymentTypeID)

                ' Build the DataSet.
                Using adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim ds As DataSet = New DataSet()
                    ' Fill opens the connection itself when it is closed and closes it again
                    ' afterwards, but leaves an already open connection open. Callers may
                    ' therefore pass either.
                    adapter.Fill(ds, strTABLE)
                    ' Returning inside the Using blocks still disposes the command and adapter on
                    ' the way out. The DataSet is not disposed and stays usable by the caller.
                    Return ds
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' The thread-abort exception is rethrown as it is, so the next Catch does not wrap it
            ' in an ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure becomes an ApplicationException whose message starts with the
            ' procedure name and table. This includes the invalid-sort exception raised above and
            ' any SQL Server error. InnerException keeps the original error for callers that need
            ' its detail.
            Throw New System.ApplicationException(strPROCEDURE & ": Error retrieving data from table """ & strTABLE & """: " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns the tPaymentType rows with the given PaymentTypeID in a DataSet table named
    ''' tPaymentType, in whatever order the server sends them. A missing ID is not an error: Fill
    ''' simply adds no rows.
    ''' </summary>
    Friend Shared Function GetRecord( _
        ByVal scConnection As SqlConnection, _
        ByVal decPaymentTypeID As Decimal) As DataSet

        Const strPROCEDURE As String = "clstPaymentType.GetRecord"
        Const strTABLE As String = "tPaymentType"

        Try

            ' Create the SQL statement.
            Dim strSQL As String = _
                 "SELECT " _
                & "[PaymentTypeID], " _
                & "[PaymentTypeDescription], " _
                & "[PaymentTypeMYOBPayroll], " _
                & "[PaymentTypeOthers], " _
                & "[PaymentTypeNormalHours], " _
                & "[PaymentTypeOneHalf], " _
                & "[PaymentTypeTwo], " _
                & "[PaymentTypeTwoHalf], " _
                & "[PaymentTypeSatNormal], " _
                & "[PaymentTypeSatOneHalf], " _
                & "[PaymentTypeSatTwo], " _
                & "[PaymentTypeSatTwoHalf], " _
                & "[PaymentTypeSunNormal], " _
                & "[PaymentTypeSunOneHalf], " _
                & "[PaymentTypeSunTwo], " _
                & "[PaymentTypeSunTwoHalf], " _
                & "[PaymentTypePubNormal], " _
                & "[PaymentTypePubOneHalf], " _
                & "[PaymentTypePubTwo], " _
                & "[PaymentTypePubTwoHalf], " _
                & "[PaymentTypeFriNormal], " _
                & "[PaymentTypeFriOneHalf], " _
                & "[PaymentTypeFriTwo], " _
                & "[PaymentTypeFriTwoHalf], " _
                & "[PaymentTypeDefaultBreak], " _
                & "[PaymentTypeBreakApply], " _
                & "[PaymentTypeIsCompulsory], " _
                & "[PaymentTypeSatDefaultBreak], " _
                & "[PaymentTypeSatBreakApply], " _
                & "[PaymentTypeSatIsCompulsory], " _
                & "[PaymentTypeSunDefaultBreak], " _
                & "[PaymentTypeSunBreakApply], " _
                & "[PaymentTypeSunIsCompulsory], " _
                & "[PaymentTypePubDefaultBreak], " _
                & "[PaymentTypePubBreakApply], " _
                & "[PaymentTypePubIsCompulsory], " _
                & "[PaymentTypeFriDefaultBreak], " _
                & "[PaymentTypeFriBreakApply], " _
                & "[PaymentTypeFriIsCompulsory], " _
                & "[PaymentTypeRDOIsActive], " _
                & "[PaymentTypeSatExceptionIsActive] " _
                & "FROM [tPaymentType] " _
                & "WHERE [PaymentTypeID] = @PaymentTypeID"

            ' Create the command object.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                ' Add parameters.
                cmdToExecute.Parameters.AddWithValue("@PaymentTypeID", decPaymentTypeID)

                ' Build the DataSet.
                Using adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    ' The @PaymentTypeID parameter was added with AddWithValue, so its SQL type is
                    ' inferred from the Decimal argument rather than stated explicitly.
                    Dim ds As DataSet = New DataSet()
                    ' As in GetDataSetSort, Fill opens and closes a closed connection itself and
                    ' leaves an open one open.
                    adapter.Fill(ds, strTABLE)
                    Return ds
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Passed on unchanged so it is not turned into an ApplicationException.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException; its message is also copied into
            ' the new message after the procedure and table names.
            Throw New System.ApplicationException(strPROCEDURE & ": Error retrieving data from table """ & strTABLE & """: " & ex.Message, ex)
        End Try

    End Function

    Friend Shared Function GetRecord( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As DataSet

        Const strPROCEDURE As String = "clstPaymentType.GetRecord"
        Const strTABLE As String = "tPaymentType"

        Try

            ' Declare variables.
            Dim lsWhere As New List(Of String)

            ' Create the SQL statement.
            Dim strSQL As String = _
                 "SELECT " _
                & "[PaymentTypeID], " _
                & "[PaymentTypeDescription], " _
                & "[PaymentTypeMYOBPayroll], " _
                & "[PaymentTypeOthers], " _
                & "[PaymentTypeNormalHours], " _
                & "[PaymentTypeOneHalf], " _
                & "[PaymentTypeTwo], " _
                & "[PaymentTypeTwoHalf], " _
                & "[PaymentTypeSatNormal], " _
                & "[PaymentTypeSatOneHalf], " _
                & "[PaymentTypeSatTwo], " _
                & "[PaymentTypeSatTwoHalf], " _
                & "[PaymentTypeSunNormal], " _
                & "[PaymentTypeSunOneHalf], " _
                & "[PaymentTypeSunTwo], " _
                & "[PaymentTypeSunTwoHalf], " _
                & "[PaymentTypePubNormal], " _
                & "[PaymentTypePubOneHalf], " _
                & "[PaymentTypePubTwo], " _
                & "[PaymentTypePubTwoHalf], " _
                & "[PaymentTypeFriNormal], " _
                & "[PaymentTypeFriOneHalf], " _
                & "[PaymentTypeFriTwo], " _
                & "[PaymentTypeFriTwoHalf], " _
                & "[PaymentTypeDefaultBreak], " _
                & "[PaymentTypeBreakApply], " _
                & "[PaymentTypeIsCompulsory], " _
                & "[PaymentTypeSatDefaultBreak], " _
                & "[PaymentTypeSatBreakApply], " _
                & "[PaymentTypeSatIsCompulsory], " _
                & "[PaymentTypeSunDefaultBreak], " _
                & "[PaymentTypeSunBreakApply], " _
                & "[PaymentTypeSunIsCompulsory], " _
                & "[PaymentTypePubDefaultBreak], " _
                & "[PaymentTypePubBreakApply], " _
                & "[PaymentTypePubIsCompulsory], " _
                & "[PaymentTypeFriDefaultBreak], " _
                & "[PaymentTypeFriBreakApply], " _
                & "[PaymentTypeFriIsCompulsory], " _
                & "[PaymentTypeRDOIsActive], " _
                & "[PaymentTypeSatExceptionIsActive] " _
                & "FROM [tPaymentType]"

            ' Add the WHERE clause and append parameters.
            Dim oParam As SqlParameter
            ' Every parameter is checked before the command is built. One badly named parameter
            ' therefore stops the whole call before anything is sent to the server, and the outer
            ' Catch wraps that exception.
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name to form the bracketed column, so the
                ' parameter name must match a column name exactly. Example: @PaymentTypeID = 3 and
                ' @PaymentTypeOthers = 1 give "[PaymentTypeID] = @PaymentTypeID" and
                ' "[PaymentTypeOthers] = @PaymentTypeOthers".
                lsWhere.Add("[" & oParam.ParameterName.Trim("@"c) & "] = " & oParam.ParameterName)
            Next
            ' Join is the Visual Basic string join. With the two conditions above, the statement
            ' ends in " WHERE [PaymentTypeID] = @PaymentTypeID AND [PaymentTypeOthers] =
            ' @PaymentTypeOthers"; an empty list leaves it unfiltered.
            If lsWhere.Count > 0 Then strSQL &= " WHERE " & Join(lsWhere.ToArray, " AND ")

            ' Create the command object and parameters.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                ' The same SqlParameter objects are attached, so their names match the
                ' placeholders just written into the WHERE text. A SqlParameter can sit in only
                ' one command's parameter collection, so each call needs parameter objects not
                ' already added to another command.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Build the DataSet.
                Using adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim ds As DataSet = New DataSet()
                    ' The DataTable is named tPaymentType inside the returned DataSet, the same as
                    ' in the other DataSet methods.
                    adapter.Fill(ds, strTABLE)
                    Return ds
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Passed on unchanged so it is not wrapped by the next Catch.
            Throw
        Catch ex As Exception
            ' This also catches the missing-'@' exception thrown in the loop, so callers see it
            ' with the procedure and table prefix.
            Throw New System.ApplicationException(strPROCEDURE & ": Error retrieving data from table """ & strTABLE & """: " & ex.Message, ex)
        End Try

    End Function

    Friend Shared Function GetRecordLike( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) As DataSet

        ' Errors from this method carry the GetRecord name in their message, so the message alone
        ' does not tell the two apart.
        Const strPROCEDURE As String = "clstPaymentType.GetRecord"
        Const strTABLE As String = "tPaymentType"

        Try

            ' Declare variables.
            Dim lsWhere As New List(Of String)

            ' Create the SQL statement.
            Dim strSQL As String = _
                 "SELECT " _
                & "[PaymentTypeID], " _
                & "[PaymentTypeDescription], " _
                & "[PaymentTypeMYOBPayroll], " _
                & "[PaymentTypeOthers], " _
                & "[PaymentTypeNormalHours], " _
                & "[PaymentTypeOneHalf], " _
                & "[PaymentTypeTwo], " _
                & "[PaymentTypeTwoHalf], " _
                & "[PaymentTypeSatNormal], " _
                & "[PaymentTypeSatOneHalf], " _
                & "[PaymentTypeSatTwo], " _
                & "[PaymentTypeSatTwoHalf], " _
                & "[PaymentTypeSunNormal], " _
                & "[PaymentTypeSunOneHalf], " _
                & "[PaymentTypeSunTwo], " _
                & "[PaymentTypeSunTwoHalf], " _
                & "[PaymentTypePubNormal], " _
                & "[PaymentTypePubOneHalf], " _
                & "[PaymentTypePubTwo], " _
                & "[PaymentTypePubTwoHalf], " _
                & "[PaymentTypeFriNormal], " _
                & "[PaymentTypeFriOneHalf], " _
                & "[PaymentTypeFriTwo], " _
                & "[PaymentTypeFriTwoHalf], " _
                & "[PaymentTypeDefaultBreak], " _
                & "[PaymentTypeBreakApply], " _
                & "[PaymentTypeIsCompulsory], " _
                & "[PaymentTypeSatDefaultBreak], " _
                & "[PaymentTypeSatBreakApply], " _
                & "[PaymentTypeSatIsCompulsory], " _
                & "[PaymentTypeSunDefaultBreak], " _
                & "[PaymentTypeSunBreakApply], " _
                & "[PaymentTypeSunIsCompulsory], " _
                & "[PaymentTypePubDefaultBreak], " _
                & "[PaymentTypePubBreakApply], " _
                & "[PaymentTypePubIsCompulsory], " _
                & "[PaymentTypeFriDefaultBreak], " _
                & "[PaymentTypeFriBreakApply], " _
                & "[PaymentTypeFriIsCompulsory], " _
                & "[PaymentTypeRDOIsActive], " _
                & "[PaymentTypeSatExceptionIsActive] " _
                & "FROM [tPaymentType]"

            ' Add the WHERE clause and append parameters.
            Dim oParam As SqlParameter
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                End If
                ' The test is chosen from the runtime type of Value, not from the parameter's
                ' SqlDbType. A String with no wildcard characters still goes through LIKE, and a
                ' Nothing or DBNull value falls to the equality branch.
                If TypeOf (oParam.Value) Is String Then
                    lsWhere.Add("[" & oParam.ParameterName.Trim("@"c) & "] LIKE " & oParam.ParameterName)
                Else
                    lsWhere.Add("[" & oParam.ParameterName.Trim("@"c) & "] = " & oParam.ParameterName)
                End If
            Next
            ' Every condition is combined with AND, so a row must satisfy all the LIKE and
            ' equality tests to be returned.
            If lsWhere.Count > 0 Then strSQL &= " WHERE " & Join(lsWhere.ToArray, " AND ")

            ' Create the command object and parameters.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                ' The parameters must not already belong to another command's collection, as in
                ' GetRecord.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Build the DataSet.
                Using adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    Dim ds As DataSet = New DataSet()
                    ' Fill opens and closes a closed connection itself, as in the other DataSet
                    ' methods.
                    adapter.Fill(ds, strTABLE)
                    Return ds
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wraps every failure except a thread abort, keeping the original as InnerException.
            Throw New System.ApplicationException(strPROCEDURE & ": Error retrieving data from table """ & strTABLE & """: " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns the first row of the whole tPaymentType table, or Nothing when the table is empty.
    ''' There is no WHERE and no ORDER BY, so the first row is whatever the server sends first. All
    ''' rows are read and all but that one are dropped.
    ''' </summary>
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction) As DataRow

        Const strPROCEDURE As String = "clstPaymentType.GetDataRow"
        Const strTABLE As String = "tPaymentType"

        ' Declared outside the Try so it can be returned after the Using blocks close. It stays
        ' Nothing when no row is read.
        Dim drReturn As DataRow = Nothing

        Try

            ' Create the SQL statement.
            Dim strSQL As String = _
                 "SELECT " _
                & "[PaymentTypeID], " _
                & "[PaymentTypeDescription], " _
                & "[PaymentTypeMYOBPayroll], " _
                & "[PaymentTypeOthers], " _
                & "[PaymentTypeNormalHours], " _
                & "[PaymentTypeOneHalf], " _
                & "[PaymentTypeTwo], " _
                & "[PaymentTypeTwoHalf], " _
                & "[PaymentTypeSatNormal], " _
                & "[PaymentTypeSatOneHalf], " _
                & "[PaymentTypeSatTwo], " _
                & "[PaymentTypeSatTwoHalf], " _
                & "[PaymentTypeSunNormal], " _
                & "[PaymentTypeSunOneHalf], " _
                & "[PaymentTypeSunTwo], " _
                & "[PaymentTypeSunTwoHalf], " _
                & "[PaymentTypePubNormal], " _
                & "[PaymentTypePubOneHalf], " _
                & "[PaymentTypePubTwo], " _
                & "[PaymentTypePubTwoHalf], " _
                & "[PaymentTypeFriNormal], " _
                & "[PaymentTypeFriOneHalf], " _
                & "[PaymentTypeFriTwo], " _
                & "[PaymentTypeFriTwoHalf], " _
                & "[PaymentTypeDefaultBreak], " _
                & "[PaymentTypeBreakApply], " _
                & "[PaymentTypeIsCompulsory], " _
                & "[PaymentTypeSatDefaultBreak], " _
                & "[PaymentTypeSatBreakApply], " _
                & "[PaymentTypeSatIsCompulsory], " _
                & "[PaymentTypeSunDefaultBreak], " _
                & "[PaymentTypeSunBreakApply], " _
                & "[PaymentTypeSunIsCompulsory], " _
                & "[PaymentTypePubDefaultBreak], " _
                & "[PaymentTypePubBreakApply], " _
                & "[PaymentTypePubIsCompulsory], " _
                & "[PaymentTypeFriDefaultBreak], " _
                & "[PaymentTypeFriBreakApply], " _
                & "[PaymentTypeFriIsCompulsory], " _
                & "[PaymentTypeRDOIsActive], " _
                & "[PaymentTypeSatExceptionIsActive] " _
                & "FROM [tPaymentType]"

            ' Create the command object.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                ' The command was built with stTransaction, so the read runs inside the caller's
                ' transaction and sees its uncommitted changes. Nothing is accepted when the
                ' connection has no pending transaction, but SqlCommand refuses to run without the
                ' transaction when one is pending.
                Using adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    ' Filling a DataTable directly skips building a DataSet when only one row is
                    ' wanted. The row handed back still refers to this table, which End Using
                    ' disposes.
                    Using dt As DataTable = New DataTable(strTABLE)

                        ' Build the DataTable.
                        adapter.Fill(dt)

                        ' Only row 0 is kept. With several rows the rest are discarded, and with
                        ' none drReturn keeps its Nothing.
                        If dt.Rows.Count > 0 Then drReturn = dt.Rows(0)

                    End Using
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Passed on unchanged so it is not wrapped by the next Catch.
            Throw
        Catch ex As Exception
            ' Wrapped with the procedure and table names; drReturn is never returned on this path.
            Throw New System.ApplicationException(strPROCEDURE & ": Error retrieving data from table """ & strTABLE & """: " & ex.Message, ex)
        End Try

        ' Return the data row.
        Return drReturn

    End Function

    ''' <summary>
    ''' Returns the first tPaymentType row matching every parameter by equality, read within the
    ''' caller's transaction, or Nothing when none match. The WHERE clause is built from the
    ''' parameter names exactly as in the parameter form of GetRecord. With no parameters, the first
    ''' row of the whole table in server order is returned.
    ''' </summary>
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) As DataRow

        Const strPROCEDURE As String = "clstPaymentType.GetDataRow"
        Const strTABLE As String = "tPaymentType"

        Dim drReturn As DataRow = Nothing

        Try

            ' Declare variables.
            Dim lsWhere As New List(Of String)

            ' Create the SQL statement.
            Dim strSQL As String = _
                             "SELECT " _
            & "[PaymentTypeID], " _
            & "[PaymentTypeDescription], " _
            & "[PaymentTypeMYOBPayroll], " _
            & "[PaymentTypeOthers], " _
            & "[PaymentTypeNormalHours], " _
            & "[PaymentTypeOneHalf], " _
            & "[PaymentTypeTwo], " _
            & "[PaymentTypeTwoHalf], " _
            & "[PaymentTypeSatNormal], " _
            & "[PaymentTypeSatOneHalf], " _
            & "[PaymentTypeSatTwo], " _
            & "[PaymentTypeSatTwoHalf], " _
            & "[PaymentTypeSunNormal], " _
            & "[PaymentTypeSunOneHalf], " _
            & "[PaymentTypeSunTwo], " _
            & "[PaymentTypeSunTwoHalf], " _
            & "[PaymentTypePubNormal], " _
            & "[PaymentTypePubOneHalf], " _
            & "[PaymentTypePubTwo], " _
            & "[PaymentTypePubTwoHalf], " _
            & "[PaymentTypeFriNormal], " _
            & "[PaymentTypeFriOneHalf], " _
            & "[PaymentTypeFriTwo], " _
            & "[PaymentTypeFriTwoHalf], " _
            & "[PaymentTypeDefaultBreak], " _
            & "[PaymentTypeBreakApply], " _
            & "[PaymentTypeIsCompulsory], " _
            & "[PaymentTypeSatDefaultBreak], " _
            & "[PaymentTypeSatBreakApply], " _
            & "[PaymentTypeSatIsCompulsory], " _
            & "[PaymentTypeSunDefaultBreak], " _
            & "[PaymentTypeSunBreakApply], " _
            & "[PaymentTypeSunIsCompulsory], " _
            & "[PaymentTypePubDefaultBreak], " _
            & "[PaymentTypePubBreakApply], " _
            & "[PaymentTypePubIsCompulsory], " _
            & "[PaymentTypeFriDefaultBreak], " _
            & "[PaymentTypeFriBreakApply], " _
            & "[PaymentTypeFriIsCompulsory], " _
            & "[PaymentTypeRDOIsActive], " _
            & "[PaymentTypeSatExceptionIsActive] " _
            & "FROM [tPaymentType]"

            ' Add the WHERE clause and append parameters.
            Dim oParam As SqlParameter
            ' Names are checked before the command exists, so a name without '@' fails before the
            ' transaction is touched.
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                End If
                ' Example: @PaymentTypeRDOIsActive = True becomes "[PaymentTypeRDOIsActive] =
                ' @PaymentTypeRDOIsActive".
                lsWhere.Add("[" & oParam.ParameterName.Trim("@"c) & "] = " & oParam.ParameterName)
            Next
            ' Several conditions are joined with AND; with none, the statement reads the whole
            ' table.
            If lsWhere.Count > 0 Then strSQL &= " WHERE " & Join(lsWhere.ToArray, " AND ")

            ' Create the command object and parameters.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                ' These parameter objects become owned by this command's collection, so they must
                ' not already belong to another command.
                cmdToExecute.Parameters.AddRange(aspParams)

                Using adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    ' The result goes into a standalone DataTable named tPaymentType, as in the
                    ' unfiltered GetDataRow.
                    Using dt As DataTable = New DataTable(strTABLE)

                        ' Build the DataTable.
                        adapter.Fill(dt)

                        ' With several matching rows, only the first in server order is returned,
                        ' since the query has no ORDER BY.
                        If dt.Rows.Count > 0 Then drReturn = dt.Rows(0)

                    End Using
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Passed on unchanged so it is not wrapped by the next Catch.
            Throw
        Catch ex As Exception
            ' This also wraps the missing-'@' exception thrown in the loop above.
            Throw New System.ApplicationException(strPROCEDURE & ": Error retrieving data from table """ & strTABLE & """: " & ex.Message, ex)
        End Try

        ' Return the data row.
        Return drReturn

    End Function

    ''' <summary>
    ''' The transactional, single-row counterpart of GetRecordLike. String values are matched with
    ''' LIKE and all others with =, and all tests must hold. Only the first matching row in server
    ''' order is returned, or Nothing when none match.
    ''' </summary>
    Friend Shared Function GetDataRowLike( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) As DataRow

        ' Errors from this method carry the GetDataRow name in their message.
        Const strPROCEDURE As String = "clstPaymentType.GetDataRow"
        Const strTABLE As String = "tPaymentType"

        ' Stays Nothing unless Fill reads at least one row.
        Dim drReturn As DataRow = Nothing

        Try

            ' Declare variables.
            Dim lsWhere As New List(Of String)

            ' Create the SQL statement.
            Dim strSQL As String = _
                             "SELECT " _
            & "[PaymentTypeID], " _
            & "[PaymentTypeDescription], " _
            & "[PaymentTypeMYOBPayroll], " _
            & "[PaymentTypeOthers], " _
            & "[PaymentTypeNormalHours], " _
            & "[PaymentTypeOneHalf], " _
            & "[PaymentTypeTwo], " _
            & "[PaymentTypeTwoHalf], " _
            & "[PaymentTypeSatNormal], " _
            & "[PaymentTypeSatOneHalf], " _
            & "[PaymentTypeSatTwo], " _
            & "[PaymentTypeSatTwoHalf], " _
            & "[PaymentTypeSunNormal], " _
            & "[PaymentTypeSunOneHalf], " _
            & "[PaymentTypeSunTwo], " _
            & "[PaymentTypeSunTwoHalf], " _
            & "[PaymentTypePubNormal], " _
            & "[PaymentTypePubOneHalf], " _
            & "[PaymentTypePubTwo], " _
            & "[PaymentTypePubTwoHalf], " _
            & "[PaymentTypeFriNormal], " _
            & "[PaymentTypeFriOneHalf], " _
            & "[PaymentTypeFriTwo], " _
            & "[PaymentTypeFriTwoHalf], " _
            & "[PaymentTypeDefaultBreak], " _
            & "[PaymentTypeBreakApply], " _
            & "[PaymentTypeIsCompulsory], " _
            & "[PaymentTypeSatDefaultBreak], " _
            & "[PaymentTypeSatBreakApply], " _
            & "[PaymentTypeSatIsCompulsory], " _
            & "[PaymentTypeSunDefaultBreak], " _
            & "[PaymentTypeSunBreakApply], " _
            & "[PaymentTypeSunIsCompulsory], " _
            & "[PaymentTypePubDefaultBreak], " _
            & "[PaymentTypePubBreakApply], " _
            & "[PaymentTypePubIsCompulsory], " _
            & "[PaymentTypeFriDefaultBreak], " _
            & "[PaymentTypeFriBreakApply], " _
            & "[PaymentTypeFriIsCompulsory], " _
            & "[PaymentTypeRDOIsActive], " _
            & "[PaymentTypeSatExceptionIsActive] " _
            & "FROM [tPaymentType]"

            ' Add the WHERE clause and append parameters.
            Dim oParam As SqlParameter
            For Each oParam In aspParams
                If Not oParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                End If
                ' As in GetRecordLike, the test is chosen from the value's runtime type. For
                ' example, @PaymentTypeDescription = "%Leave" matches descriptions ending in
                ' Leave, while an Integer or Boolean value is compared with =.
                If TypeOf (oParam.Value) Is String Then
                    lsWhere.Add("[" & oParam.ParameterName.Trim("@"c) & "] LIKE " & oParam.ParameterName)
                Else
                    lsWhere.Add("[" & oParam.ParameterName.Trim("@"c) & "] = " & oParam.ParameterName)
                End If
            Next
            ' All conditions are joined with AND, mixing LIKE and equality tests in one WHERE
            ' clause.
            If lsWhere.Count > 0 Then strSQL &= " WHERE " & Join(lsWhere.ToArray, " AND ")

            ' Create the command object and parameters.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                ' The parameters are added after the text is built, so their names match the
                ' placeholders written into the WHERE clause.
                cmdToExecute.Parameters.AddRange(aspParams)

                Using adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    ' The DataTable is filled within the caller's transaction, because the command
                    ' was constructed with stTransaction.
                    Using dt As DataTable = New DataTable(strTABLE)

                        ' Build the DataTable.
                        adapter.Fill(dt)

                        ' Only the first matching row is kept; the rest are discarded with the
                        ' table.
                        If dt.Rows.Count > 0 Then drReturn = dt.Rows(0)

                    End Using
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Passed on unchanged so it is not wrapped by the next Catch.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException for callers that need the SQL
            ' Server detail.
            Throw New System.ApplicationException(strPROCEDURE & ": Error retrieving data from table """ & strTABLE & """: " & ex.Message, ex)
        End Try

        ' Return the data row.
        Return drReturn

    End Function

    ''' <summary>
    ''' Returns the row whose PaymentTypeID equals decPaymentTypeID, read inside the caller's
    ''' transaction, or Nothing when no row has that ID. If several rows share the ID, only the
    ''' first one read is kept.
    ''' </summary>
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal decPaymentTypeID As Decimal) As DataRow

        Const strPROCEDURE As String = "clstPaymentType.GetDataRow"
        Const strTABLE As String = "tPaymentType"

        Dim drReturn As DataRow = Nothing

        Try

            ' Create the SQL statement.
            Dim strSQL As String = _
                 "SELECT " _
                & "[PaymentTypeID], " _
                & "[PaymentTypeDescription], " _
                & "[PaymentTypeMYOBPayroll], " _
                & "[PaymentTypeOthers], " _
                & "[PaymentTypeNormalHours], " _
                & "[PaymentTypeOneHalf], " _
                & "[PaymentTypeTwo], " _
                & "[PaymentTypeTwoHalf], " _
                & "[PaymentTypeSatNormal], " _
                & "[PaymentTypeSatOneHalf], " _
                & "[PaymentTypeSatTwo], " _
                & "[PaymentTypeSatTwoHalf], " _
                & "[PaymentTypeSunNormal], " _
                & "[PaymentTypeSunOneHalf], " _
                & "[PaymentTypeSunTwo], " _
                & "[PaymentTypeSunTwoHalf], " _
                & "[PaymentTypePubNormal], " _
                & "[PaymentTypePubOneHalf], " _
                & "[PaymentTypePubTwo], " _
                & "[PaymentTypePubTwoHalf], " _
                & "[PaymentTypeFriNormal], " _
                & "[PaymentTypeFriOneHalf], " _
                & "[PaymentTypeFriTwo], " _
                & "[PaymentTypeFriTwoHalf], " _
                & "[PaymentTypeDefaultBreak], " _
                & "[PaymentTypeBreakApply], " _
                & "[PaymentTypeIsCompulsory], " _
                & "[PaymentTypeSatDefaultBreak], " _
                & "[PaymentTypeSatBreakApply], " _
                & "[PaymentTypeSatIsCompulsory], " _
                & "[PaymentTypeSunDefaultBreak], " _
                & "[PaymentTypeSunBreakApply], " _
                & "[PaymentTypeSunIsCompulsory], " _
                & "[PaymentTypePubDefaultBreak], " _
                & "[PaymentTypePubBreakApply], " _
                & "[PaymentTypePubIsCompulsory], " _
                & "[PaymentTypeFriDefaultBreak], " _
                & "[PaymentTypeFriBreakApply], " _
                & "[PaymentTypeFriIsCompulsory], " _
                & "[PaymentTypeRDOIsActive], " _
                & "[PaymentTypeSatExceptionIsActive] " _
                & "FROM [tPaymentType] " _
                & "WHERE [PaymentTypeID] = @PaymentTypeID"

            ' Create the command object and parameters.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                ' Add parameters.
                cmdToExecute.Parameters.AddWithValue("@PaymentTypeID", decPaymentTypeID)

                ' The @PaymentTypeID value was added with AddWithValue, so its SQL type is
                ' inferred from the Decimal argument.
                Using adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    ' A standalone DataTable named tPaymentType receives the result, so the
                    ' returned row's Table carries that name.
                    Using dt As DataTable = New DataTable(strTABLE)

                        ' Build the DataTable.
                        adapter.Fill(dt)

                        ' A missing ID leaves drReturn as Nothing, so callers must test for
                        ' Nothing before reading columns.
                        If dt.Rows.Count > 0 Then drReturn = dt.Rows(0)

                    End Using
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Passed on unchanged so it is not wrapped by the next Catch.
            Throw
        Catch ex As Exception
            ' Any database or transaction error is wrapped with the procedure and table names, and
            ' the original is kept as InnerException.
            Throw New System.ApplicationException(strPROCEDURE & ": Error retrieving data from table """ & strTABLE & """: " & ex.Message, ex)
        End Try

        ' Return the data row.
        Return drReturn

    End Function

#End Region

End Class
