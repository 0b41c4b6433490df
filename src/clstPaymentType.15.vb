' Reads rows of the tPaymentType table into disconnected DataTables through shared query methods
' that differ only in how the statement is filtered and sorted. Each method builds one SELECT over
' the same column list, runs it on the caller's connection and optional transaction with a
' SqlDataAdapter, and returns the filled table named "tPaymentType". Filters come either from a
' PaymentTypeID value or from SqlParameter objects whose names double as column names. Sort text
' passes through CheckOrderByClause before it is appended. Any failure other than a thread abort
' reaches the caller as an ApplicationException wrapping the original error.
Partial Friend NotInheritable Class clstPaymentType

#Region " GetDataTable "

    ''' <summary>
    ''' Returns every row of tPaymentType with no filter or sort, so row order is whatever the
    ''' server yields. A call with only a connection and a transaction picks this overload over the
    ''' ParamArray one, and both return the same rows. If the connection has a pending local
    ''' transaction, stTransaction must be that transaction or the command fails when it runs.
    ''' </summary>
    Friend Shared Function _
    GetDataTable( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction) _
        As DataTable

        ' Everything in the Try, including building the statement, falls under the catches below,
        ' so callers see either ApplicationException or the thread abort itself.
        Try
            ' Const works here because the text has no runtime parts. The same column list is
            ' repeated in every method of this class, so adding or renaming a column means editing
            ' each copy in the same order.
            Const strSQL As String = _
                "SELECT " & _
                "[PaymentTypeID], " & _
                "[PaymentTypeDescription], " & _
                "[PaymentTypeMYOBPayroll], " & _
                "[PaymentTypeOthers], " & _
                "[PaymentTypeNormalHours], " & _
                "[PaymentTypeOneHalf], " & _
                "[PaymentTypeTwo], " & _
                "[PaymentTypeTwoHalf], " & _
                "[PaymentTypeSatNormal], " & _
                "[PaymentTypeSatOneHalf], " & _
                "[PaymentTypeSatTwo], " & _
                "[PaymentTypeSatTwoHalf], " & _
                "[PaymentTypeSunNormal], " & _
                "[PaymentTypeSunOneHalf], " & _
                "[PaymentTypeSunTwo], " & _
                "[PaymentTypeSunTwoHalf], " & _
                "[PaymentTypePubNormal], " & _
                "[PaymentTypePubOneHalf], " & _
                "[PaymentTypePubTwo], " & _
                "[PaymentTypePubTwoHalf], " & _
                "[PaymentTypeFriNormal], " & _
                "[PaymentTypeFriOneHalf], " & _
                "[PaymentTypeFriTwo], " & _
                "[PaymentTypeFriTwoHalf], " & _
                "[PaymentTypeDefaultBreak], " & _
                "[PaymentTypeBreakApply], " & _
                "[PaymentTypeIsCompulsory], " & _
                "[PaymentTypeSatDefaultBreak], " & _
                "[PaymentTypeSatBreakApply], " & _
                "[PaymentTypeSatIsCompulsory], " & _
                "[PaymentTypeSunDefaultBreak], " & _
                "[PaymentTypeSunBreakApply], " & _
                "[PaymentTypeSunIsCompulsory], " & _
                "[PaymentTypePubDefaultBreak], " & _
                "[PaymentTypePubBreakApply], " & _
                "[PaymentTypePubIsCompulsory], " & _
                "[PaymentTypeFriDefaultBreak], " & _
                "[PaymentTypeFriBreakApply], " & _
                "[PaymentTypeFriIsCompulsory], " & _
                "[PaymentTypeRDOIsActive], " & _
                "[PaymentTypeSatExceptionIsActive] " & _
                "FROM [tPaymentType]"

            ' The command is bound to the caller's connection and transaction. The method never
            ' commits or rolls back, and the connection's lifetime stays with the caller.
            Using cmSELECT As New SqlClient.SqlCommand( _
             strSQL, scConnection, stTransaction)

                ' The adapter is given only a select command and is used here purely for reading.
                Using daPaymentType As New SqlClient.SqlDataAdapter( _
                cmSELECT)
                    ' The table is named after its source, so a caller that adds it to a DataSet
                    ' can refer to it as tPaymentType.
                    Dim dtPaymentType As New DataTable("tPaymentType")

                    ' Fill opens the connection if it is closed and closes it again afterwards,
                    ' but leaves an already open connection open. When no row matches, the table
                    ' still gets its columns and simply has zero rows.
                    daPaymentType.Fill(dtPaymentType)

                    ' Returning inside both Using blocks disposes the adapter and the command
                    ' first. The DataTable is disconnected from them, so the caller can still use
                    ' it.
                    Return dtPaymentType

                End Using ' daPaymentType

            End Using ' cmSELECT

        Catch ex As System.Threading.ThreadAbortException

            ' A thread abort is rethrown as itself rather than wrapped, so code higher up still
            ' sees it as an abort.
            Throw

        Catch ex As Exception

            ' Any other error, whether from the server, the connection or building the statement,
            ' is wrapped with the table name and the inner message, and the original exception
            ' stays available as InnerException.
            Throw New ApplicationException("clstPaymentType.GetDataTable: Error retrieving data from table ""tPaymentType"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns all rows sorted by strOrderBy, which is placed after ORDER BY. The call to
    ''' CheckOrderByClause sits inside the Try, so a clause it rejects reaches the caller as the
    ''' same ApplicationException as a database failure. For example, strOrderBy
    ''' "[PaymentTypeDescription] DESC" gives a statement ending in FROM [tPaymentType] ORDER BY
    ''' [PaymentTypeDescription] DESC.
    ''' </summary>
    Friend Shared Function _
    GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction) _
        As DataTable

        Try
            ' This is Dim rather than Const because the text ends with the checked order clause,
            ' which is only known at run time.
            Dim strSQL As String = _
                "SELECT " & _
                "[PaymentTypeID], " & _
                "[PaymentTypeDescription], " & _
                "[PaymentTypeMYOBPayroll], " & _
                "[PaymentTypeOthers], " & _
                "[PaymentTypeNormalHours], " & _
                "[PaymentTypeOneHalf], " & _
                "[PaymentTypeTwo], " & _
                "[PaymentTypeTwoHalf], " & _
                "[PaymentTypeSatNormal], " & _
                "[PaymentTypeSatOneHalf], " & _
                "[PaymentTypeSatTwo], " & _
                "[PaymentTypeSatTwoHalf], " & _
                "[PaymentTypeSunNormal], " & _
                "[PaymentTypeSunOneHalf], " & _
                "[PaymentTypeSunTwo], " & _
                "[PaymentTypeSunTwoHalf], " & _
                "[PaymentTypePubNormal], " & _
                "[PaymentTypePubOneHalf], " & _
                "[PaymentTypePubTwo], " & _
                "[PaymentTypePubTwoHalf], " & _
                "[PaymentTypeFriNormal], " & _
                "[PaymentTypeFriOneHalf], " & _
                "[PaymentTypeFriTwo], " & _
                "[PaymentTypeFriTwoHalf], " & _
                "[PaymentTypeDefaultBreak], " & _
                "[PaymentTypeBreakApply], " & _
                "[PaymentTypeIsCompulsory], " & _
                "[PaymentTypeSatDefaultBreak], " & _
                "[PaymentTypeSatBreakApply], " & _
                "[PaymentTypeSatIsCompulsory], " & _
                "[PaymentTypeSunDefaultBreak], " & _
                "[PaymentTypeSunBreakApply], " & _
                "[PaymentTypeSunIsCompulsory], " & _
                "[PaymentTypePubDefaultBreak], " & _
                "[PaymentTypePubBreakApply], " & _
                "[PaymentTypePubIsCompulsory], " & _
                "[PaymentTypeFriDefaultBreak], " & _
                "[PaymentTypeFriBreakApply], " & _
                "[PaymentTypeFriIsCompulsory], " & _
                "[PaymentTypeRDOIsActive], " & _
                "[PaymentTypeSatExceptionIsActive] " & _
                "FROM [tPaymentType] " & _
                "ORDER BY " & _
                CheckOrderByClause(strOrderBy)

            Using cmSELECT As New SqlClient.SqlCommand( _
             strSQL, scConnection, stTransaction)

                Using daPaymentType As New SqlClient.SqlDataAdapter( _
                cmSELECT)
                    Dim dtPaymentType As New DataTable("tPaymentType")

                    daPaymentType.Fill(dtPaymentType)

                    Return dtPaymentType

                End Using ' daPaymentType

            End Using ' cmSELECT

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clstPaymentType.GetDataTable: Error retrieving data from table ""tPaymentType"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns rows where each given parameter's column equals its value, with all conditions
    ''' joined by AND. Each parameter name without its leading @ is used as the column name, so a
    ''' name must match a column of tPaymentType or the server rejects the statement. With no
    ''' parameters the statement has no WHERE and returns all rows. A Decimal argument binds to the
    ''' PaymentTypeID overload instead, so this one is reached with SqlParameter arguments.
    ''' </summary>
    Friend Shared Function _
    GetDataTable( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
        As DataTable

        Try
            ' Holds one condition text per parameter, in the order the parameters were given; they
            ' are joined with AND later.
            Dim astrWheres As New List(Of String)

            Dim strSQL As String = _
                "SELECT " & _
                "[PaymentTypeID], " & _
                "[PaymentTypeDescription], " & _
                "[PaymentTypeMYOBPayroll], " & _
                "[PaymentTypeOthers], " & _
                "[PaymentTypeNormalHours], " & _
                "[PaymentTypeOneHalf], " & _
                "[PaymentTypeTwo], " & _
                "[PaymentTypeTwoHalf], " & _
                "[PaymentTypeSatNormal], " & _
                "[PaymentTypeSatOneHalf], " & _
                "[PaymentTypeSatTwo], " & _
                "[PaymentTypeSatTwoHalf], " & _
                "[PaymentTypeSunNormal], " & _
                "[PaymentTypeSunOneHalf], " & _
                "[PaymentTypeSunTwo], " & _
                "[PaymentTypeSunTwoHalf], " & _
                "[PaymentTypePubNormal], " & _
                "[PaymentTypePubOneHalf], " & _
                "[PaymentTypePubTwo], " & _
                "[PaymentTypePubTwoHalf], " & _
                "[PaymentTypeFriNormal], " & _
                "[PaymentTypeFriOneHalf], " & _
                "[PaymentTypeFriTwo], " & _
                "[PaymentTypeFriTwoHalf], " & _
                "[PaymentTypeDefaultBreak], " & _
                "[PaymentTypeBreakApply], " & _
                "[PaymentTypeIsCompulsory], " & _
                "[PaymentTypeSatDefaultBreak], " & _
                "[PaymentTypeSatBreakApply], " & _
                "[PaymentTypeSatIsCompulsory], " & _
                "[PaymentTypeSunDefaultBreak], " & _
                "[PaymentTypeSunBreakApply], " & _
                "[PaymentTypeSunIsCompulsory], " & _
                "[PaymentTypePubDefaultBreak], " & _
                "[PaymentTypePubBreakApply], " & _
                "[PaymentTypePubIsCompulsory], " & _
                "[PaymentTypeFriDefaultBreak], " & _
                "[PaymentTypeFriBreakApply], " & _
                "[PaymentTypeFriIsCompulsory], " & _
                "[PaymentTypeRDOIsActive], " & _
                "[PaymentTypeSatExceptionIsActive] " & _
                "FROM [tPaymentType]"


            ' Parameters are checked and turned into conditions one at a time, so the first one
            ' without a leading @ stops the method before any query runs.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The name serves both as the placeholder and, without its @, as the column name,
                ' so the leading @ is needed for the two to line up.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException _
                     ("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' A parameter named "@PaymentTypeOthers" adds "[PaymentTypeOthers] =
                ' @PaymentTypeOthers". Trim removes @ from both ends of the name, not only the
                ' front. A DBNull value still produces "=", which matches no row under the default
                ' null comparison.
                astrWheres.Add( _
                 "[" & _
                 spParam.ParameterName.Trim("@"c) & _
                 "] = " & _
                 spParam.ParameterName)
            Next ' spParam

            ' Without this check an empty list would leave a bare WHERE and break the statement.
            ' Two parameters @A and @B give "WHERE [A] = @A AND [B] = @B".
            If astrWheres.Count > 0 Then
                strSQL += " WHERE " & Join(astrWheres.ToArray, " AND ")
            End If

            Using cmSELECT As New SqlClient.SqlCommand( _
             strSQL, scConnection, stTransaction)

                ' These are the same parameter objects whose names built the conditions, so each
                ' placeholder in the text has a matching value.
                cmSELECT.Parameters.AddRange(aspParams)

                Using daPaymentType As New SqlClient.SqlDataAdapter( _
                cmSELECT)
                    Dim dtPaymentType As New DataTable("tPaymentType")

                    daPaymentType.Fill(dtPaymentType)

                    Return dtPaymentType

                End Using ' daPaymentType

            End Using ' cmSELECT

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clstPaymentType.GetDataTable: Error retrieving data from table ""tPaymentType"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Filters the same way as the ParamArray GetDataTable, then adds the checked order clause.
    ''' strOrderBy comes first because a ParamArray must be the last parameter in Visual Basic.
    ''' </summary>
    Friend Shared Function _
    GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
        As DataTable

        Try
            Dim astrWheres As New List(Of String)

            Dim strSQL As String = _
               "SELECT " & _
                "[PaymentTypeID], " & _
                "[PaymentTypeDescription], " & _
                "[PaymentTypeMYOBPayroll], " & _
                "[PaymentTypeOthers], " & _
                "[PaymentTypeNormalHours], " & _
                "[PaymentTypeOneHalf], " & _
                "[PaymentTypeTwo], " & _
                "[PaymentTypeTwoHalf], " & _
                "[PaymentTypeSatNormal], " & _
                "[PaymentTypeSatOneHalf], " & _
                "[PaymentTypeSatTwo], " & _
                "[PaymentTypeSatTwoHalf], " & _
                "[PaymentTypeSunNormal], " & _
                "[PaymentTypeSunOneHalf], " & _
                "[PaymentTypeSunTwo], " & _
                "[PaymentTypeSunTwoHalf], " & _
                "[PaymentTypePubNormal], " & _
                "[PaymentTypePubOneHalf], " & _
                "[PaymentTypePubTwo], " & _
                "[PaymentTypePubTwoHalf], " & _
                "[PaymentTypeFriNormal], " & _
                "[PaymentTypeFriOneHalf], " & _
                "[PaymentTypeFriTwo], " & _
                "[PaymentTypeFriTwoHalf], " & _
                "[PaymentTypeDefaultBreak], " & _
                "[PaymentTypeBreakApply], " & _
                "[PaymentTypeIsCompulsory], " & _
                "[PaymentTypeSatDefaultBreak], " & _
                "[PaymentTypeSatBreakApply], " & _
                "[PaymentTypeSatIsCompulsory], " & _
                "[PaymentTypeSunDefaultBreak], " & _
                "[PaymentTypeSunBreakApply], " & _
                "[PaymentTypeSunIsCompulsory], " & _
                "[PaymentTypePubDefaultBreak], " & _
                "[PaymentTypePubBreakApply], " & _
                "[PaymentTypePubIsCompulsory], " & _
                "[PaymentTypeFriDefaultBreak], " & _
                "[PaymentTypeFriBreakApply], " & _
                "[PaymentTypeFriIsCompulsory], " & _
                "[PaymentTypeRDOIsActive], " & _
                "[PaymentTypeSatExceptionIsActive] " & _
                "FROM [tPaymentType]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException _
                     ("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                astrWheres.Add( _
                 "[" & _
                 spParam.ParameterName.Trim("@"c) & _
                 "] = " & _
                 spParam.ParameterName)
            Next ' spParam

            If astrWheres.Count > 0 Then
                strSQL += " WHERE " & Join(astrWheres.ToArray, " AND ")
            End If

            ' This is appended last so it always follows any WHERE, as SQL requires. With no
            ' parameters the statement goes straight from FROM to ORDER BY.
            strSQL += " ORDER BY " & CheckOrderByClause(strOrderBy)

            Using cmSELECT As New SqlClient.SqlCommand( _
             strSQL, scConnection, stTransaction)

                cmSELECT.Parameters.AddRange(aspParams)

                Using daPaymentType As New SqlClient.SqlDataAdapter( _
                cmSELECT)
                    Dim dtPaymentType As New DataTable("tPaymentType")

                    daPaymentType.Fill(dtPaymentType)

                    Return dtPaymentType

                End Using ' daPaymentType

            End Using ' cmSELECT

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clstPaymentType.GetDataTable: Error retrieving data from table ""tPaymentType"": " & ex.Message, ex)

        End Try

    End Function

    Friend Shared Function _
    GetDataTableLike( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
        As DataTable

        Try
            Dim astrWheres As New List(Of String)

            Dim strSQL As String = _
                "SELECT " & _
                "[PaymentTypeID], " & _
                "[PaymentTypeDescription], " & _
                "[PaymentTypeMYOBPayroll], " & _
                "[PaymentTypeOthers], " & _
                "[PaymentTypeNormalHours], " & _
                "[PaymentTypeOneHalf], " & _
                "[PaymentTypeTwo], " & _
                "[PaymentTypeTwoHalf], " & _
                "[PaymentTypeSatNormal], " & _
                "[PaymentTypeSatOneHalf], " & _
                "[PaymentTypeSatTwo], " & _
                "[PaymentTypeSatTwoHalf], " & _
                "[PaymentTypeSunNormal], " & _
                "[PaymentTypeSunOneHalf], " & _
                "[PaymentTypeSunTwo], " & _
                "[PaymentTypeSunTwoHalf], " & _
                "[PaymentTypePubNormal], " & _
                "[PaymentTypePubOneHalf], " & _
                "[PaymentTypePubTwo], " & _
                "[PaymentTypePubTwoHalf], " & _
                "[PaymentTypeFriNormal], " & _
                "[PaymentTypeFriOneHalf], " & _
                "[PaymentTypeFriTwo], " & _
                "[PaymentTypeFriTwoHalf], " & _
                "[PaymentTypeDefaultBreak], " & _
                "[PaymentTypeBreakApply], " & _
                "[PaymentTypeIsCompulsory], " & _
                "[PaymentTypeSatDefaultBreak], " & _
                "[PaymentTypeSatBreakApply], " & _
                "[PaymentTypeSatIsCompulsory], " & _
                "[PaymentTypeSunDefaultBreak], " & _
                "[PaymentTypeSunBreakApply], " & _
                "[PaymentTypeSunIsCompulsory], " & _
                "[PaymentTypePubDefaultBreak], " & _
                "[PaymentTypePubBreakApply], " & _
                "[PaymentTypePubIsCompulsory], " & _
                "[PaymentTypeFriDefaultBreak], " & _
                "[PaymentTypeFriBreakApply], " & _
                "[PaymentTypeFriIsCompulsory], " & _
                "[PaymentTypeRDOIsActive], " & _
                "[PaymentTypeSatExceptionIsActive] " & _
                "FROM [tPaymentType]"

            ' This is the same @ check as in the equality overloads; the first bad name stops the
            ' method before any query runs.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException _
                     ("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The choice depends on the runtime type of Value, not on the parameter's
                ' SqlDbType. A string held in an Object therefore gets LIKE, and a DBNull value
                ' falls to the equality branch.
                If TypeOf spParam.Value Is String Then

                    astrWheres.Add( _
                     "[" & _
                     spParam.ParameterName.Trim("@"c) & _
                     "] LIKE " & _
                     spParam.ParameterName)

                Else

                    ' Non-string values keep an exact comparison, so numeric and flag columns can
                    ' be mixed with text patterns in one call.
                    astrWheres.Add( _
                     "[" & _
                     spParam.ParameterName.Trim("@"c) & _
                     "] = " & _
                     spParam.ParameterName)

                End If

            Next ' spParam

            ' All conditions are joined with AND, so a row must satisfy every pattern and every
            ' exact value together.
            If astrWheres.Count > 0 Then
                strSQL += " WHERE " & Join(astrWheres.ToArray, " AND ")
            End If

            Using cmSELECT As New SqlClient.SqlCommand( _
             strSQL, scConnection, stTransaction)

                cmSELECT.Parameters.AddRange(aspParams)

                Using daPaymentType As New SqlClient.SqlDataAdapter( _
                cmSELECT)
                    Dim dtPaymentType As New DataTable("tPaymentType")

                    daPaymentType.Fill(dtPaymentType)

                    Return dtPaymentType

                End Using ' daPaymentType

            End Using ' cmSELECT

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clstPaymentType.GetDataTable: Error retrieving data from table ""tPaymentType"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Combines the LIKE filtering of GetDataTableLike with the checked sort of GetDataTableSort.
    ''' strOrderBy comes first because the ParamArray has to be last.
    ''' </summary>
    Friend Shared Function _
    GetDataTableLikeSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
        As DataTable

        Try
            Dim astrWheres As New List(Of String)

            Dim strSQL As String = _
                "SELECT " & _
                "[PaymentTypeID], " & _
                "[PaymentTypeDescription], " & _
                "[PaymentTypeMYOBPayroll], " & _
                "[PaymentTypeOthers], " & _
                "[PaymentTypeNormalHours], " & _
                "[PaymentTypeOneHalf], " & _
                "[PaymentTypeTwo], " & _
                "[PaymentTypeTwoHalf], " & _
                "[PaymentTypeSatNormal], " & _
                "[PaymentTypeSatOneHalf], " & _
                "[PaymentTypeSatTwo], " & _
                "[PaymentTypeSatTwoHalf], " & _
                "[PaymentTypeSunNormal], " & _
                "[PaymentTypeSunOneHalf], " & _
                "[PaymentTypeSunTwo], " & _
                "[PaymentTypeSunTwoHalf], " & _
                "[PaymentTypePubNormal], " & _
                "[PaymentTypePubOneHalf], " & _
                "[PaymentTypePubTwo], " & _
                "[PaymentTypePubTwoHalf], " & _
                "[PaymentTypeFriNormal], " & _
                "[PaymentTypeFriOneHalf], " & _
                "[PaymentTypeFriTwo], " & _
                "[PaymentTypeFriTwoHalf], " & _
                "[PaymentTypeDefaultBreak], " & _
                "[PaymentTypeBreakApply], " & _
                "[PaymentTypeIsCompulsory], " & _
                "[PaymentTypeSatDefaultBreak], " & _
                "[PaymentTypeSatBreakApply], " & _
                "[PaymentTypeSatIsCompulsory], " & _
                "[PaymentTypeSunDefaultBreak], " & _
                "[PaymentTypeSunBreakApply], " & _
                "[PaymentTypeSunIsCompulsory], " & _
                "[PaymentTypePubDefaultBreak], " & _
                "[PaymentTypePubBreakApply], " & _
                "[PaymentTypePubIsCompulsory], " & _
                "[PaymentTypeFriDefaultBreak], " & _
                "[PaymentTypeFriBreakApply], " & _
                "[PaymentTypeFriIsCompulsory], " & _
                "[PaymentTypeRDOIsActive], " & _
                "[PaymentTypeSatExceptionIsActive] " & _
                "FROM [tPaymentType]"

            ' Conditions are built as in GetDataTableLike: String values use LIKE, and everything
            ' else uses =.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException _
                     ("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then

                    astrWheres.Add( _
                     "[" & _
                     spParam.ParameterName.Trim("@"c) & _
                     "] LIKE " & _
                     spParam.ParameterName)

                Else

                    astrWheres.Add( _
                     "[" & _
                     spParam.ParameterName.Trim("@"c) & _
                     "] = " & _
                     spParam.ParameterName)

                End If

            Next ' spParam

            If astrWheres.Count > 0 Then
                strSQL += " WHERE " & Join(astrWheres.ToArray, " AND ")
            End If

            ' This goes after the WHERE so the order applies to the filtered rows. If CheckOrderBy
            ' throws, no command is created, and the error comes back wrapped by the catch below.
            strSQL += " ORDER BY " & CheckOrderByClause(strOrderBy)

            Using cmSELECT As New SqlClient.SqlCommand( _
             strSQL, scConnection, stTransaction)

                cmSELECT.Parameters.AddRange(aspParams)

                Using daPaymentType As New SqlClient.SqlDataAdapter( _
                cmSELECT)
                    Dim dtPaymentType As New DataTable("tPaymentType")

                    daPaymentType.Fill(dtPaymentType)

                    Return dtPaymentType

                End Using ' daPaymentType

            End Using ' cmSELECT

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clstPaymentType.GetDataTable: Error retrieving data from table ""tPaymentType"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region " PrimaryKey "

    ''' <summary>
    ''' Looks up rows by PaymentTypeID through a fixed parameter, so unlike the ParamArray overloads
    ''' no name check is needed. The result has zero rows when no row has that ID, and one row for
    ''' each row that has it.
    ''' </summary>
    Friend Shared Function _
    GetDataTable( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal decPaymentTypeID As Decimal) _
        As DataTable

        Try
            ' The only variable part is the @PaymentTypeID placeholder, so the text can stay a
            ' constant.
            Const strSQL As String = _
                "SELECT " & _
                "[PaymentTypeID], " & _
                "[PaymentTypeDescription], " & _
                "[PaymentTypeMYOBPayroll], " & _
                "[PaymentTypeOthers], " & _
                "[PaymentTypeNormalHours], " & _
                "[PaymentTypeOneHalf], " & _
                "[PaymentTypeTwo], " & _
                "[PaymentTypeTwoHalf], " & _
                "[PaymentTypeSatNormal], " & _
                "[PaymentTypeSatOneHalf], " & _
                "[PaymentTypeSatTwo], " & _
                "[PaymentTypeSatTwoHalf], " & _
                "[PaymentTypeSunNormal], " & _
                "[PaymentTypeSunOneHalf], " & _
                "[PaymentTypeSunTwo], " & _
                "[PaymentTypeSunTwoHalf], " & _
                "[PaymentTypePubNormal], " & _
                "[PaymentTypePubOneHalf], " & _
                "[PaymentTypePubTwo], " & _
                "[PaymentTypePubTwoHalf], " & _
                "[PaymentTypeFriNormal], " & _
                "[PaymentTypeFriOneHalf], " & _
                "[PaymentTypeFriTwo], " & _
                "[PaymentTypeFriTwoHalf], " & _
                "[PaymentTypeDefaultBreak], " & _
                "[PaymentTypeBreakApply], " & _
                "[PaymentTypeIsCompulsory], " & _
                "[PaymentTypeSatDefaultBreak], " & _
                "[PaymentTypeSatBreakApply], " & _
                "[PaymentTypeSatIsCompulsory], " & _
                "[PaymentTypeSunDefaultBreak], " & _
                "[PaymentTypeSunBreakApply], " & _
                "[PaymentTypeSunIsCompulsory], " & _
                "[PaymentTypePubDefaultBreak], " & _
                "[PaymentTypePubBreakApply], " & _
                "[PaymentTypePubIsCompulsory], " & _
                "[PaymentTypeFriDefaultBreak], " & _
                "[PaymentTypeFriBreakApply], " & _
                "[PaymentTypeFriIsCompulsory], " & _
                "[PaymentTypeRDOIsActive], " & _
                "[PaymentTypeSatExceptionIsActive] " & _
                "FROM [tPaymentType] " & _
                "WHERE [PaymentTypeID] = @PaymentTypeID"

            Using cmSELECT As New SqlClient.SqlCommand( _
             strSQL, scConnection, stTransaction)

                ' AddWithValue takes the SQL type from the Decimal argument, so the ID travels as
                ' a decimal parameter rather than being written into the statement text.
                cmSELECT.Parameters.AddWithValue("@PaymentTypeID", decPaymentTypeID)

                Using daPaymentType As New SqlClient.SqlDataAdapter( _
                 cmSELECT)
                    Dim dtPaymentType As New DataTable("tPaymentType")

                    daPaymentType.Fill(dtPaymentType)

                    Return dtPaymentType

                End Using ' daPaymentType

            End Using ' cmSELECT

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clstPaymentType.GetDataTable: Error retrieving data from table ""tPaymentType"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Performs the key lookup and places the checked order clause after the WHERE. A Decimal as
    ''' the last argument selects this overload, while SqlParameter arguments select the ParamArray
    ''' GetDataTableSort.
    ''' </summary>
    Friend Shared Function _
    GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal decPaymentTypeID As Decimal) _
        As DataTable

        Try
            ' The WHERE must come before the ORDER BY, so the checked clause is concatenated at
            ' the very end of the text.
            Dim strSQL As String = _
               "SELECT " & _
                "[PaymentTypeID], " & _
                "[PaymentTypeDescription], " & _
                "[PaymentTypeMYOBPayroll], " & _
                "[PaymentTypeOthers], " & _
                "[PaymentTypeNormalHours], " & _
                "[PaymentTypeOneHalf], " & _
                "[PaymentTypeTwo], " & _
                "[PaymentTypeTwoHalf], " & _
                "[PaymentTypeSatNormal], " & _
                "[PaymentTypeSatOneHalf], " & _
                "[PaymentTypeSatTwo], " & _
                "[PaymentTypeSatTwoHalf], " & _
                "[PaymentTypeSunNormal], " & _
                "[PaymentTypeSunOneHalf], " & _
                "[PaymentTypeSunTwo], " & _
                "[PaymentTypeSunTwoHalf], " & _
                "[PaymentTypePubNormal], " & _
                "[PaymentTypePubOneHalf], " & _
                "[PaymentTypePubTwo], " & _
                "[PaymentTypePubTwoHalf], " & _
                "[PaymentTypeFriNormal], " & _
                "[PaymentTypeFriOneHalf], " & _
                "[PaymentTypeFriTwo], " & _
                "[PaymentTypeFriTwoHalf], " & _
                "[PaymentTypeDefaultBreak], " & _
                "[PaymentTypeBreakApply], " & _
                "[PaymentTypeIsCompulsory], " & _
                "[PaymentTypeSatDefaultBreak], " & _
                "[PaymentTypeSatBreakApply], " & _
                "[PaymentTypeSatIsCompulsory], " & _
                "[PaymentTypeSunDefaultBreak], " & _
                "[PaymentTypeSunBreakApply], " & _
                "[PaymentTypeSunIsCompulsory], " & _
                "[PaymentTypePubDefaultBreak], " & _
                "[PaymentTypePubBreakApply], " & _
                "[PaymentTypePubIsCompulsory], " & _
                "[PaymentTypeFriDefaultBreak], " & _
                "[PaymentTypeFriBreakApply], " & _
                "[PaymentTypeFriIsCompulsory], " & _
                "[PaymentTypeRDOIsActive], " & _
                "[PaymentTypeSatExceptionIsActive] " & _
                "FROM [tPaymentType] " & _
                "WHERE [PaymentTypeID] = @PaymentTypeID " & _
                "ORDER BY " & _
                CheckOrderByClause(strOrderBy)

            Using cmSELECT As New SqlClient.SqlCommand( _
             strSQL, scConnection, stTransaction)

                ' This name must match the placeholder in the statement text exactly, including
                ' the @.
                cmSELECT.Parameters.AddWithValue("@PaymentTypeID", decPaymentTypeID)

                Using daPaymentType As New SqlClient.SqlDataAdapter( _
                 cmSELECT)
                    Dim dtPaymentType As New DataTable("tPaymentType")

                    daPaymentType.Fill(dtPaymentType)

                    Return dtPaymentType

                End Using ' daPaymentType

            End Using ' cmSELECT

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clstPaymentType.GetDataTable: Error retrieving data from table ""tPaymentType"": " & ex.Message, ex)

        End Try

    End Function

#End Region

    ' Allows only column names, brackets, commas, dots, spaces and sort keywords.
    Private Shared Function CheckOrderByClause(ByVal strOrderBy As String) As String
        ' Nothing is returned unchanged without any check.
        If strOrderBy Is Nothing Then Return strOrderBy

        ' CheckOrderBy takes only column names with ASC or DESC, so a quote, semicolon, hyphen,
        ' parenthesis or a further word throws before it reaches the statement.
        CheckOrderBy(strOrderBy)

        ' Any value CheckOrderBy returns is ignored, so the text appended after ORDER BY is
        ' exactly what the caller passed.
        Return strOrderBy
    End Function

End Class
