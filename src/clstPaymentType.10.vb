' Reads rows of the tPaymentType table from SQL Server into DataTables or DataSets, through shared
' methods that differ only in how they filter and sort. Each method builds a SELECT over the same
' column list and may add a WHERE clause built from caller-supplied SqlParameters: equality tests,
' or LIKE for string values in the Like variants. It may also add an ORDER BY text, which
' CheckOrderBy must accept first. It then opens a fresh connection from gConnectionString, fills
' the result and returns it. No state is kept between calls, and any failure other than a thread
' abort reaches the caller as an ApplicationException that wraps the original.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Threading

Partial Friend NotInheritable Class clstPaymentType

#Region " CheckOrderBy "

    ''' <summary>
    ''' Accepts only a list of column names, each optionally followed by ASC or DESC.
    ''' </summary>
    Private Shared Sub CheckOrderBy(ByVal strOrderBy As String)
        ' The pattern accepts one or more comma-separated items, each a run of letters, digits,
        ' underscores, dots or square brackets, optionally followed by whitespace and ASC or DESC
        ' in any letter case, with spaces allowed around commas and at either end. For example
        ' "PaymentTypeDescription DESC, [PaymentTypeID]" passes, while an empty or all-space
        ' string, a semicolon, a quote, a parenthesis, a space inside brackets or a trailing comma
        ' fails. Names are not checked against real columns, so an unknown name only fails later,
        ' when SQL Server runs the query.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, _
         "^\s*[\w\.\[\]]+(\s+(ASC|DESC))?(\s*,\s*[\w\.\[\]]+(\s+(ASC|DESC))?)*\s*$", _
         RegexOptions.IgnoreCase) Then
            ' Nothing is tested first so that IsMatch is never handed a null string. Every caller
            ' runs this check inside its own Try block, so the ArgumentException reaches the
            ' caller wrapped in that method's ApplicationException.
            Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
        End If
    End Sub

#End Region

#Region " GetDataTableLikeSort "

    ''' <summary>
    ''' Retrieves data from the table "tPaymentType with a "LIKE" criteria.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
     ByVal ParamArray aspParams() As SqlParameter) As DataTable

        ' Filters by the given parameters, using LIKE for string values and equality for the rest,
        ' and sorts by strOrderBy. Each parameter name, minus its '@', must be a column name,
        ' because the same text becomes both the bracketed column and the placeholder. With no
        ' parameters, every row is returned.
        Try

            ' Build the WHERE clause.
            Dim aWhereClauses As New List(Of String)
            Dim strWhere As String

            ' Build the base SQL string.
            Dim strSQL As String = "SELECT [PaymentTypeID], [PaymentTypeDescription], " & _
             "[PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], " & _
             "[PaymentTypeOneHalf], [PaymentTypeTwo], " & _
             "[PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], " & _
             "[PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], " & _
             "[PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], " & _
             "[PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], " & _
             "[PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], " & _
             "[PaymentTypeDefaultBreak], [PaymentTypeBreakApply], " & _
             "[PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], " & _
             "[PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], " & _
             "[PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], " & _
             "[PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], " & _
             "[PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] " & _
             "FROM [tPaymentType]"

            ' Iterate through the SqlParamters collection and build the WHERE clause.
            ' This simply checks if the value is a string.  If so, then the WHERE clause
            ' will use "LIKE".  If not, then the WHERE clause is just an equality test.
            ' To build more complex WHERE clauses, add to the SqlParameter collection
            ' an additional field useExact as boolean, then use this in the following 
            ' For Each, rather than just checking the parameter value is a string.
            For Each sp As SqlParameter In aspParams
                ' A name without '@' is refused because the same text is written into the SQL as
                ' the placeholder, where a bare name would be read as a column instead. The
                ' exception is raised inside the Try, so the caller sees it wrapped in an
                ' ApplicationException.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " & _
                     sp.ParameterName)
                Else
                    ' The test looks at the runtime type of Value, not at DbType or SqlDbType, so
                    ' a parameter typed as NVarChar but holding DBNull or a number gets '=', while
                    ' any String value gets LIKE. LIKE only widens the match through wildcards the
                    ' caller puts in the value: "Sick%" matches descriptions starting with Sick,
                    ' while "Sick" matches only that text, though '_' and '[' inside a value still
                    ' act as pattern characters.
                    If TypeOf sp.Value Is String Then
                        ' Trim strips '@' from both ends, so "@PaymentTypeDescription" yields
                        ' "[PaymentTypeDescription] LIKE @PaymentTypeDescription".
                        aWhereClauses.Add("[" & sp.ParameterName.Trim("@"c) & _
                         "] LIKE " & sp.ParameterName)
                    Else
                        ' For example, "@PaymentTypeRDOIsActive" holding True yields
                        ' "[PaymentTypeRDOIsActive] = @PaymentTypeRDOIsActive".
                        aWhereClauses.Add("[" & sp.ParameterName.Trim("@"c) & _
                         "] = " & sp.ParameterName)
                    End If
                End If
            Next sp

            ' Append the parameters to the SQL string, if any
            If aWhereClauses.Count > 0 Then
                ' Clauses are joined with AND, so a row must satisfy every parameter: two
                ' parameters give " WHERE [X] LIKE @X AND [Y] = @Y". When aspParams is empty the
                ' list stays empty and no WHERE is added.
                strWhere = " WHERE " & _
                 Join(aWhereClauses.ToArray, " AND ")
                strSQL &= strWhere
            End If

            ' Append the ORDER BY clause.
            CheckOrderBy(strOrderBy)
            ' The sort text is checked only after the WHERE clause is built, so a bad parameter
            ' name is reported before a bad sort. The check must stay ahead of this concatenation,
            ' because strOrderBy is spliced into the SQL as text rather than passed as a
            ' parameter.
            strSQL &= " ORDER BY " & strOrderBy

            ' A new connection is opened for each call. Returning from inside the nested Using
            ' blocks disposes the adapter, command and connection in turn, so the connection is
            ' released on both the success path and the exception path.
            Using cn As New SqlConnection(gConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    ' The caller's own SqlParameter objects are added to this command, and ADO.NET
                    ' refuses a parameter already held by another command's collection. New
                    ' instances are therefore needed for each call rather than reusing the same
                    ' ones.
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cmd)
                        ' The table is given the name tPaymentType for callers that look it up by
                        ' name. When nothing matches, Fill leaves it with its columns and zero
                        ' rows rather than returning Nothing.
                        Dim dt As New DataTable("tPaymentType")
                        da.Fill(dt)
                        Return dt
                    End Using ' da
                End Using ' cmd
                cn.Close()
            End Using ' cn

        Catch ex1 As ThreadAbortException
            ' A ThreadAbortException is rethrown as it is, so an aborted thread is not disguised
            ' as a data error.
            Throw
        Catch ex As Exception
            ' All other failures become one ApplicationException whose message carries the
            ' original text and whose InnerException keeps the original exception for callers that
            ' need its type. These include connection errors, SQL errors from a bad column name,
            ' the missing-'@' error and the ArgumentException from CheckOrderBy.
            Throw New ApplicationException( _
             "clstPaymentType.GetDataTable: " & _
             "Error retrieving data from table ""tPaymentType"": " & _
             ex.Message, ex)
        End Try
    End Function

#End Region

#Region " GetDataTable "

    ''' <summary>
    ''' Retrieves data from the table "tPaymentType for a specified [PaymentTypeID].
    ''' </summary>
    Friend Shared Function GetDataTable( _
     ByVal decPaymentTypeID As Decimal) As DataTable

        ' Returns the rows whose PaymentTypeID equals decPaymentTypeID, in no set order. An ID
        ' with no row gives an empty table.
        Try

            ' The same column list is repeated in every method, so adding or renaming a column
            ' means changing each SELECT alike, or the tables returned by different methods will
            ' differ in shape.
            Dim strSQL As String = "SELECT " & _
             "[PaymentTypeID], [PaymentTypeDescription], " & _
             "[PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], " & _
             "[PaymentTypeOneHalf], [PaymentTypeTwo], " & _
             "[PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], " & _
             "[PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], " & _
             "[PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], " & _
             "[PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], " & _
             "[PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], " & _
             "[PaymentTypeDefaultBreak], [PaymentTypeBreakApply], " & _
             "[PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], " & _
             "[PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], " & _
             "[PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], " & _
             "[PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], " & _
             "[PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] " & _
             "FROM [tPaymentType] " & _
             "WHERE [PaymentTypeID] = @PaymentTypeID"

            Using cn As New SqlConnection(gConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    ' AddWithValue infers the parameter type from the Decimal argument, so the ID
                    ' is sent as a decimal value and compared by the server instead of being
                    ' written into the SQL text.
                    cmd.Parameters.AddWithValue("@PaymentTypeID", decPaymentTypeID)
                    Using da As New SqlDataAdapter(cmd)
                        Dim dt As New DataTable("tPaymentType")
                        da.Fill(dt)
                        Return dt
                    End Using ' da
                End Using ' cmd
                cn.Close()
            End Using ' cn

        Catch ex1 As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clstPaymentType.GetDataTable: " & _
             "Error retrieving data from table ""tPaymentType"": " & _
             ex.Message, ex)
        End Try
    End Function

#End Region


#Region " GetDataTableSort "

    ''' <summary>
    ''' Retrieves data from the table "tPaymentType for a specified [PaymentTypeID].
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
     ByVal decPaymentTypeID As Decimal) As DataTable

        ' Applies the same single-ID filter as GetDataTable, then appends strOrderBy. The order
        ' only matters when more than one row carries that ID.
        Try
            ' Validation runs before the SQL is built and before any connection is opened, so a
            ' rejected sort costs no trip to the database.
            CheckOrderBy(strOrderBy)
            ' The sort follows the WHERE, giving for example "... WHERE [PaymentTypeID] =
            ' @PaymentTypeID ORDER BY PaymentTypeDescription DESC".
            Dim strSQL As String = "SELECT " & _
             "[PaymentTypeID], [PaymentTypeDescription], " & _
             "[PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], " & _
             "[PaymentTypeOneHalf], [PaymentTypeTwo], " & _
             "[PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], " & _
             "[PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], " & _
             "[PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], " & _
             "[PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], " & _
             "[PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], " & _
             "[PaymentTypeDefaultBreak], [PaymentTypeBreakApply], " & _
             "[PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], " & _
             "[PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], " & _
             "[PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], " & _
             "[PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], " & _
             "[PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] " & _
             "FROM [tPaymentType] " & _
             "WHERE [PaymentTypeID] = @PaymentTypeID" & _
             " ORDER BY " & strOrderBy

            Using cn As New SqlConnection(gConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.Parameters.AddWithValue("@PaymentTypeID", decPaymentTypeID)
                    Using da As New SqlDataAdapter(cmd)
                        Dim dt As New DataTable("tPaymentType")
                        da.Fill(dt)
                        Return dt
                    End Using ' da
                End Using ' cmd
                cn.Close()
            End Using ' cn

        Catch ex1 As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clstPaymentType.GetDataTable: " & _
             "Error retrieving data from table ""tPaymentType"": " & _
             ex.Message, ex)
        End Try
    End Function


#End Region

#Region " GetDataSet (all records) "

    ''' <summary>
    ''' Retrieves all records from table "tPaymentType" as a DataSet.
    ''' </summary>
    Friend Shared Function GetDataSet() As DataSet
        ' Returns every row. With no ORDER BY, SQL Server guarantees no particular row order.
        Try
            Dim strSQL As String = "SELECT " & _
             "[PaymentTypeID], [PaymentTypeDescription], " & _
             "[PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], " & _
             "[PaymentTypeOneHalf], [PaymentTypeTwo], " & _
             "[PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], " & _
             "[PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], " & _
             "[PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], " & _
             "[PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], " & _
             "[PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], " & _
             "[PaymentTypeDefaultBreak], [PaymentTypeBreakApply], " & _
             "[PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], " & _
             "[PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], " & _
             "[PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], " & _
             "[PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], " & _
             "[PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] " & _
             "FROM [tPaymentType]"

            Using cn As New SqlConnection(gConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    Using da As New SqlDataAdapter(cmd)
                        Dim ds As New DataSet
                        ' Fill creates a table named tPaymentType inside the new DataSet, so
                        ' callers can reach it as ds.Tables("tPaymentType") or as the first table
                        ' by index.
                        da.Fill(ds, "tPaymentType")
                        Return ds
                    End Using ' da
                End Using ' cmd
                cn.Close()
            End Using ' cn

        Catch ex1 As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clstPaymentType.GetDataSet: " & _
             "Error retrieving data from table ""tPaymentType"": " & _
             ex.Message, ex)
        End Try
    End Function

#End Region

#Region " GetDataSetSort "

    ''' <summary>
    ''' Retrieves sorted records from table "tPaymentType" as a DataSet.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As DataSet
        ' Works like the parameterless GetDataSet but sorted by strOrderBy, which CheckOrderBy
        ' must accept first. For example, "PaymentTypeDescription" returns rows in ascending
        ' description order.
        Try
            CheckOrderBy(strOrderBy)
            Dim strSQL As String = "SELECT " & _
             "[PaymentTypeID], [PaymentTypeDescription], " & _
             "[PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], " & _
             "[PaymentTypeOneHalf], [PaymentTypeTwo], " & _
             "[PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], " & _
             "[PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], " & _
             "[PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], " & _
             "[PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], " & _
             "[PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], " & _
             "[PaymentTypeDefaultBreak], [PaymentTypeBreakApply], " & _
             "[PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], " & _
             "[PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], " & _
             "[PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], " & _
             "[PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], " & _
             "[PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] " & _
             "FROM [tPaymentType]" & _
             " ORDER BY " & strOrderBy

            Using cn As New SqlConnection(gConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    Using da As New SqlDataAdapter(cmd)
                        Dim ds As New DataSet
                        da.Fill(ds, "tPaymentType")
                        Return ds
                    End Using ' da
                End Using ' cmd
                cn.Close()
            End Using ' cn

        Catch ex1 As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clstPaymentType.GetDataSet: " & _
             "Error retrieving data from table ""tPaymentType"": " & _
             ex.Message, ex)
        End Try
    End Function

#End Region


#Region " GetDataSet (by arbitrary parameters) "

    ''' <summary>
    ''' Retrieves DataSet based on arbitrary SqlParameters.
    ''' </summary>
    Friend Shared Function GetDataSet( _
     ByVal ParamArray aspParams() As SqlParameter) As DataSet

        ' Unlike the Like variants, every parameter here becomes an equality test whatever its
        ' value type, so a string value containing '%' is matched literally rather than as a
        ' pattern. With an empty array the query has no WHERE and returns the same rows as the
        ' parameterless overload.
        Try

            ' Build the WHERE clause.
            Dim aWhereClauses As New List(Of String)
            Dim strWhere As String

            ' Build the base SQL string.
            Dim strSQL As String = "SELECT " & _
             "[PaymentTypeID], [PaymentTypeDescription], " & _
             "[PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], " & _
             "[PaymentTypeOneHalf], [PaymentTypeTwo], " & _
             "[PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], " & _
             "[PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], " & _
             "[PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], " & _
             "[PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], " & _
             "[PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], " & _
             "[PaymentTypeDefaultBreak], [PaymentTypeBreakApply], " & _
             "[PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], " & _
             "[PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], " & _
             "[PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], " & _
             "[PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], " & _
             "[PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] " & _
             "FROM [tPaymentType]"

            ' Iterate through the SqlParamters collection and build the WHERE clause.
            For Each sp As SqlParameter In aspParams
                ' The same '@' rule as in GetDataTableLikeSort applies, because the name doubles
                ' as the placeholder in the SQL.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " & _
                     sp.ParameterName)
                Else
                    ' For "@PaymentTypeID" holding 5, this adds "[PaymentTypeID] =
                    ' @PaymentTypeID", and the 5 itself travels only in the parameter.
                    aWhereClauses.Add("[" & sp.ParameterName.Trim("@"c) & _
                     "] = " & sp.ParameterName)
                End If
            Next sp

            ' Append the parameters to the SQL string, if any
            If aWhereClauses.Count > 0 Then
                ' Each extra parameter adds another AND condition, so the result can only shrink
                ' as parameters are added.
                strWhere = " WHERE " & _
                 Join(aWhereClauses.ToArray, " AND ")
                strSQL &= strWhere
            End If

            Using cn As New SqlConnection(gConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    ' Every placeholder in the WHERE has a matching parameter here, because both
                    ' come from the same array. Removing or filtering entries on one side only
                    ' would leave the SQL referring to an undeclared parameter.
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cmd)
                        Dim ds As New DataSet
                        da.Fill(ds, "tPaymentType")
                        Return ds
                    End Using ' da
                End Using ' cmd
                cn.Close()
            End Using ' cn

        Catch ex1 As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clstPaymentType.GetDataSet: " & _
             "Error retrieving data from table ""tPaymentType"": " & _
             ex.Message, ex)
        End Try
    End Function

#End Region


#Region " GetDataSetSort "

    ''' <summary>
    ''' Retrieves sorted DataSet based on arbitrary SqlParameters.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
       ByVal ParamArray aspParams() As SqlParameter) As DataSet

        ' Combines the equality filter of GetDataSet with the checked ORDER BY. Called with only a
        ' sort string, it returns the same rows as the single-argument GetDataSetSort.
        Try

            ' Build the WHERE clause.
            Dim aWhereClauses As New List(Of String)
            Dim strWhere As String

            ' Build the base SQL string.
            Dim strSQL As String = "SELECT " & _
             "[PaymentTypeID], [PaymentTypeDescription], " & _
             "[PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], " & _
             "[PaymentTypeOneHalf], [PaymentTypeTwo], " & _
             "[PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], " & _
             "[PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], " & _
             "[PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], " & _
             "[PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], " & _
             "[PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], " & _
             "[PaymentTypeDefaultBreak], [PaymentTypeBreakApply], " & _
             "[PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], " & _
             "[PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], " & _
             "[PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], " & _
             "[PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], " & _
             "[PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] " & _
             "FROM [tPaymentType]"

            ' Iterate through the SqlParamters collection and build the WHERE clause.
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " & _
                     sp.ParameterName)
                Else
                    ' As in GetDataSet, this is always an equality test, so string values are
                    ' compared exactly and are not treated as LIKE patterns.
                    aWhereClauses.Add("[" & sp.ParameterName.Trim("@"c) & _
                     "] = " & sp.ParameterName)
                End If
            Next sp

            ' Append the parameters to the SQL string, if any
            If aWhereClauses.Count > 0 Then
                strWhere = " WHERE " & _
                 Join(aWhereClauses.ToArray, " AND ")
                strSQL &= strWhere
            End If

            ' Append the ORDER BY clause.
            CheckOrderBy(strOrderBy)
            ' As in GetDataTableLikeSort, the sort text is checked after the filter is built and
            ' before it is concatenated, since it enters the SQL as raw text.
            strSQL &= " ORDER BY " & strOrderBy

            Using cn As New SqlConnection(gConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cmd)
                        Dim ds As New DataSet
                        da.Fill(ds, "tPaymentType")
                        Return ds
                    End Using ' da
                End Using ' cmd
                cn.Close()
            End Using ' cn

        Catch ex1 As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clstPaymentType.GetDataSet: " & _
             "Error retrieving data from table ""tPaymentType"": " & _
             ex.Message, ex)
        End Try

    End Function

#End Region


#Region " GetDataSetLike "

    ''' <summary>
    ''' Retrieves DataSet based on arbitrary SqlParameters.
    ''' </summary>
    Friend Shared Function GetDataSetLike( _
     ByVal ParamArray aspParams() As SqlParameter) As DataSet

        ' Filters a DataSet the same way GetDataTableLikeSort filters a DataTable, but without
        ' sorting: string values are compared with LIKE and all others with '=', all joined by
        ' AND.
        Try

            ' Build the WHERE clause.
            Dim aWhereClauses As New List(Of String)
            Dim strWhere As String

            ' Build the base SQL string.
            Dim strSQL As String = "SELECT " & _
             "[PaymentTypeID], [PaymentTypeDescription], " & _
             "[PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], " & _
             "[PaymentTypeOneHalf], [PaymentTypeTwo], " & _
             "[PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], " & _
             "[PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], " & _
             "[PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], " & _
             "[PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], " & _
             "[PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], " & _
             "[PaymentTypeDefaultBreak], [PaymentTypeBreakApply], " & _
             "[PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], " & _
             "[PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], " & _
             "[PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], " & _
             "[PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], " & _
             "[PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] " & _
             "FROM [tPaymentType]"

            ' Iterate through the SqlParamters collection and build the WHERE clause.
            ' This simply checks if the value is a string.  If so, then the WHERE clause
            ' will use "LIKE".  If not, then the WHERE clause is just an equality test.
            ' To build more complex WHERE clauses, add to the SqlParameter collection
            ' an additional field useExact as boolean, then use this in the following 
            ' For Each, rather than just checking the parameter value is a string.
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " & _
                     sp.ParameterName)
                Else
                    ' The choice is made per parameter, so one call can mix patterns and exact
                    ' values, for example "@PaymentTypeDescription" holding "%Leave%" together
                    ' with "@PaymentTypeIsCompulsory" holding True.
                    If TypeOf sp.Value Is String Then
                        aWhereClauses.Add("[" & sp.ParameterName.Trim("@"c) & _
                         "] LIKE " & sp.ParameterName)
                    Else
                        aWhereClauses.Add("[" & sp.ParameterName.Trim("@"c) & _
                         "] = " & sp.ParameterName)
                    End If
                End If
            Next sp

            ' Append the parameters to the SQL string, if any
            If aWhereClauses.Count > 0 Then
                strWhere = " WHERE " & _
                 Join(aWhereClauses.ToArray, " AND ")
                strSQL &= strWhere
            End If

            Using cn As New SqlConnection(gConnectionString)
                cn.Open()
                Using cmd As New SqlCommand(strSQL, cn)
                    ' As in the other methods, the caller's SqlParameter objects become owned by
                    ' this command's collection, so a further call needs new instances.
                    cmd.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cmd)
                        Dim ds As New DataSet
                        da.Fill(ds, "tPaymentType")
                        Return ds
                    End Using ' da
                End Using ' cmd
                cn.Close()
            End Using ' cn

        Catch ex1 As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clstPaymentType.GetDataSet: " & _
             "Error retrieving data from table ""tPaymentType"": " & _
             ex.Message, ex)
        End Try
    End Function

#End Region


End Class
