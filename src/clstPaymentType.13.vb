Option Strict On
Option Explicit On

Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' Handles data access for the "dbo.tPaymentType" table in the database.
''' </summary>
Partial Friend NotInheritable Class clstPaymentType

    ''' <summary>
    ''' Get a populated data table of records.
    ''' </summary>
    ''' <value>A <see cref="DataTable"/> filled with data.</value>
    ''' <returns>tPaymentType data table.</returns>
    ''' <remarks><para>This method is marked as Friend (internal) for restricted external access.</para></remarks>
    Friend Shared Function GetDataTable(scConnection As SqlConnection, decPaymentTypeID As Decimal) As DataTable
        ' Returns the rows whose [PaymentTypeID] equals decPaymentTypeID, as a DataTable named
        ' "tPaymentType". AddWithValue types the parameter from the Decimal argument.
        Try
            'Build the select command.
            Dim strSQLSelect As String = "SELECT [PaymentTypeID], [PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], [PaymentTypeOneHalf], [PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], [PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], [PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], [PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] FROM [tPaymentType] WHERE [PaymentTypeID] = @PaymentTypeID"

            'Create a command object.
            Using scmSelect As New SqlCommand(strSQLSelect, scConnection)

                'Add the parameter values
                scmSelect.Parameters.AddWithValue("@PaymentTypeID", decPaymentTypeID)

                'Create the data adapter.
                Using sdaAdapter As New SqlDataAdapter(scmSelect)
                    'Create and fill the data table.
                    Dim dtbData As New DataTable("tPaymentType")
                    ' Fill opens scConnection if it is closed and closes it again afterwards; an
                    ' open connection is left open. A key with no match gives an empty table that
                    ' still has all the selected columns.
                    sdaAdapter.Fill(dtbData)

                    'Return the populated data table.
                    Return dtbData

                End Using

            End Using

        Catch thrEx As Threading.ThreadAbortException
            ' This Catch rethrows before the general handler so that a thread abort is not turned
            ' into an ApplicationException. It must stay first because Catch blocks are tested in
            ' order.
            Throw

        Catch excError As Exception
            'Add inner exception.
            Const strMessage As String = "clstPaymentType.GetDataTable: Error retrieving data from table ""tPaymentType"""
            ' Every other failure reaches the caller as an ApplicationException with the original
            ' as InnerException. This includes the argument checks raised inside the Try. Callers
            ' therefore cannot catch a SqlException directly.
            Throw New ApplicationException(strMessage & ": " & excError.Message, excError)

        End Try

    End Function


    ''' <summary>
    ''' Get a populated data table of records (ORDER BY clause).
    ''' </summary>
    ''' <value>A <see cref="DataTable"/> filled with data.</value>
    ''' <returns>tPaymentType data table.</returns>
    ''' <remarks><para>This method is marked as Friend (internal) for restricted external access.</para></remarks>
    Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlConnection, decPaymentTypeID As Decimal) As DataTable
        ' Same key lookup as GetDataTable, plus a caller-chosen sort. strOrderBy must name at
        ' least one column from the select list.
        Try
            'Build the select command.
            Dim strSQLSelect As String = "SELECT [PaymentTypeID], [PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], [PaymentTypeOneHalf], [PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], [PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], [PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], [PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] FROM [tPaymentType] WHERE [PaymentTypeID] = @PaymentTypeID"
            ' BuildOrderBy throws on an unknown column, a bad direction or an empty strOrderBy.
            ' The error is raised inside the Try, so the caller receives it wrapped in an
            ' ApplicationException.
            strSQLSelect &= " ORDER BY " & BuildOrderBy(strOrderBy, strSQLSelect)

            'Create a command object.
            Using scmSelect As New SqlCommand(strSQLSelect, scConnection)

                'Add the parameter values
                scmSelect.Parameters.AddWithValue("@PaymentTypeID", decPaymentTypeID)

                'Create the data adapter.
                Using sdaAdapter As New SqlDataAdapter(scmSelect)
                    'Create and fill the data table.
                    Dim dtbData As New DataTable("tPaymentType")
                    sdaAdapter.Fill(dtbData)

                    'Return the populated data table.
                    Return dtbData

                End Using

            End Using

        Catch thrEx As Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            'Add inner exception.
            Const strMessage As String = "clstPaymentType.GetDataTable: Error retrieving data from table ""tPaymentType"""
            Throw New ApplicationException(strMessage & ": " & excError.Message, excError)

        End Try

    End Function


    ''' <summary>
    ''' Get a populated data set of records.
    ''' </summary>
    ''' <value>A <see cref="DataSet"/> filled with data.</value>
    ''' <returns>"tPaymentType" data set.</returns>
    ''' <remarks><para>This method is marked as Friend (internal) for restricted external access.</para></remarks>
    Friend Shared Function GetDataSet(scConnection As SqlConnection) As DataSet
        ' Returns every row, in no guaranteed order, in a DataSet.
        Try
            'Build the select command.
            Dim strSQLSelect As String = "SELECT [PaymentTypeID], [PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], [PaymentTypeOneHalf], [PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], [PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], [PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], [PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] FROM [tPaymentType]"

            'Create a command object.
            Using scmSelect As New SqlCommand(strSQLSelect, scConnection)

                'Create the data adapter.
                Using sdaAdapter As New SqlDataAdapter(scmSelect)
                    'Create and fill the data set.
                    Dim dtsData As New DataSet
                    ' Callers look the table up under the name given to Fill. Without that name
                    ' the adapter would call the table "Table".
                    sdaAdapter.Fill(dtsData, "tPaymentType")

                    'Return the populated data set.
                    Return dtsData

                End Using

            End Using

        Catch thrEx As Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            'Add inner exception.
            Const strMessage As String = "clstPaymentType.GetDataSet: Error retrieving data from table ""tPaymentType"""
            Throw New ApplicationException(strMessage & ": " & excError.Message, excError)

        End Try

    End Function


    ''' <summary>
    ''' Get a populated data set of records (ORDER BY clause).
    ''' </summary>
    ''' <value>A <see cref="DataSet"/> filled with data.</value>
    ''' <returns>"tPaymentType" data set.</returns>
    ''' <remarks><para>This method is marked as Friend (internal) for restricted external access.</para></remarks>
    Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlConnection) As DataSet
        ' Returns every row, sorted by strOrderBy. An empty or invalid strOrderBy throws before
        ' the query runs.
        Try
            'Build the select command.
            Dim strSQLSelect As String = "SELECT [PaymentTypeID], [PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], [PaymentTypeOneHalf], [PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], [PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], [PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], [PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] FROM [tPaymentType]"
            strSQLSelect &= " ORDER BY " & BuildOrderBy(strOrderBy, strSQLSelect)

            'Create a command object.
            Using scmSelect As New SqlCommand(strSQLSelect, scConnection)

                'Create the data adapter.
                Using sdaAdapter As New SqlDataAdapter(scmSelect)
                    'Create and fill the data set.
                    Dim dtsData As New DataSet
                    sdaAdapter.Fill(dtsData, "tPaymentType")

                    'Return the populated data set.
                    Return dtsData

                End Using

            End Using

        Catch thrEx As Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            'Add inner exception.
            Const strMessage As String = "clstPaymentType.GetDataSet: Error retrieving data from table ""tPaymentType"""
            Throw New ApplicationException(strMessage & ": " & excError.Message, excError)

        End Try

    End Function


    ''' <summary>
    ''' Get a populated data set of records matching the values provided by aspParams.
    ''' </summary>
    ''' <param name="scConnection">A secured existing <see cref="SqlConnection"/></param>
    ''' <param name="aspParams">Parameters for this sql query.</param>
    ''' <value>A <see cref="DataSet"/> filled with data.</value>
    ''' <returns>Matching rows from table as data set.</returns>
    ''' <remarks><para>This method is marked as Friend (internal) for restricted external access.</para></remarks>
    Friend Shared Function GetDataSet(scConnection As SqlConnection,
      ParamArray aspParams() As SqlParameter) As DataSet
        ' Returns the rows that match every supplied parameter by equality.
        Try
            'Extract parameter names.
            Dim lstParams As New List(Of String)

            'Build the select command.
            Dim strSQLSelect As String = "SELECT [PaymentTypeID], [PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], [PaymentTypeOneHalf], [PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], [PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], [PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], [PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] FROM [tPaymentType]"

            ' Each parameter adds one equality test, and all tests are joined with AND. With no
            ' parameters there is no WHERE clause and every row is returned. The same SqlParameter
            ' objects are added to the command below, and a SqlParameter can belong to only one
            ' parameter collection at a time.
            For Each paramCurrent As SqlParameter In aspParams
                ' This check runs before any SQL is built. The exception thrown here is caught by
                ' the general handler below and reaches the caller wrapped in a second
                ' ApplicationException.
                If Not paramCurrent.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramCurrent.ParameterName)
                ' The column filtered is the parameter name without its "@", so each parameter
                ' must be named after a column. For example, "@PaymentTypeDescription" filters
                ' [PaymentTypeDescription]. Trim removes every leading and trailing "@".
                lstParams.Add("[" & paramCurrent.ParameterName.Trim("@"c) & "] = " & paramCurrent.ParameterName)
            Next

            'Only add a WHERE clause if needed.
            If lstParams.Count > 0 Then strSQLSelect &= " WHERE " & Join(lstParams.ToArray, " AND ")

            'Create a command object.
            Using scmSelect As New SqlCommand(strSQLSelect, scConnection)
                'Add the parameter values.
                scmSelect.Parameters.AddRange(aspParams)

                'Create the data adapter.
                Using sdaAdapter As New SqlDataAdapter(scmSelect)
                    'Create and fill the data table.
                    Dim dtsData As New DataSet
                    sdaAdapter.Fill(dtsData, "tPaymentType")

                    'Return the populated data table.
                    Return dtsData

                End Using

            End Using

        Catch thrEx As Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            'Add inner exception.
            Const strMessage As String = "clstPaymentType.GetDataSet: Error retrieving data from table ""tPaymentType"""
            Throw New ApplicationException(strMessage & ": " & excError.Message, excError)

        End Try

    End Function


    ''' <summary>
    '''  Get a populated data set of records matching the values provided by aspParams.
    ''' </summary>
    ''' <param name="scConnection">A secured existing <see cref="SqlConnection"/></param>
    ''' <param name="aspParams">Parameters for this sql query.</param>
    ''' <value>A <see cref="DataSet"/> filled with data.</value>
    ''' <returns>Matching rows from table "tPaymentType" as data set.</returns>
    ''' <remarks><para>This method is marked as Friend (internal) for restricted external access.</para></remarks>
    Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlConnection,
      ParamArray aspParams() As SqlParameter) As DataSet
        ' Returns the rows that match every supplied parameter by equality, sorted by strOrderBy.
        Try
            'Extract parameter names.
            Dim lstParams As New List(Of String)

            'Build the select command.
            Dim strSQLSelect As String = "SELECT [PaymentTypeID], [PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], [PaymentTypeOneHalf], [PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], [PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], [PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], [PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] FROM [tPaymentType]"

            For Each paramCurrent As SqlParameter In aspParams
                If Not paramCurrent.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramCurrent.ParameterName)
                lstParams.Add("[" & paramCurrent.ParameterName.Trim("@"c) & "] = " & paramCurrent.ParameterName)
            Next

            'Only add a WHERE clause if needed.
            If lstParams.Count > 0 Then strSQLSelect &= " WHERE " & Join(lstParams.ToArray, " AND ")
            ' ORDER BY has to follow the WHERE clause, so this line must stay after it.
            ' BuildOrderBy reads only the text before FROM, so the WHERE text does not change
            ' which columns are accepted.
            strSQLSelect &= " ORDER BY " & BuildOrderBy(strOrderBy, strSQLSelect)

            'Create a command object.
            Using scmSelect As New SqlCommand(strSQLSelect, scConnection)
                'Add the parameter values.
                scmSelect.Parameters.AddRange(aspParams)

                'Create the data adapter.
                Using sdaAdapter As New SqlDataAdapter(scmSelect)
                    'Create and fill the data set.
                    Dim dtsData As New DataSet
                    sdaAdapter.Fill(dtsData, "tPaymentType")

                    'Return the populated data table.
                    Return dtsData

                End Using

            End Using

        Catch thrEx As Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            'Add inner exception.
            Const strMessage As String = "clstPaymentType.GetDataSet: Error retrieving data from table ""tPaymentType"""
            Throw New ApplicationException(strMessage & ": " & excError.Message, excError)

        End Try

    End Function


    ''' <summary>
    ''' Get a populated data set of records matching the values provided by aspParams. Values are treated as constraints in SQL LIKE statements.
    ''' </summary>
    ''' <param name="scConnection">A secured existing <see cref="SqlConnection"/></param>
    ''' <param name="aspParams">Parameters for this sql query.</param>
    ''' <value>A <see cref="DataSet"/> filled with data.</value>
    ''' <returns>Matching rows from table as data set.</returns>
    ''' <remarks><para>This method is marked as Friend (internal) for restricted external access.</para></remarks>
    Friend Shared Function GetDataSetLike(scConnection As SqlConnection,
      ParamArray aspParams() As SqlParameter) As DataSet
        ' Returns the rows that match every supplied parameter, using LIKE for string values and
        ' equality for all others.
        Try
            'Extract parameter names.
            Dim lstParams As New List(Of String)

            'Build the select command.
            Dim strSQLSelect As String = "SELECT [PaymentTypeID], [PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], [PaymentTypeOneHalf], [PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], [PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], [PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], [PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] FROM [tPaymentType]"

            ' Each parameter adds one test, and all tests are joined with AND. With no parameters
            ' there is no WHERE clause and every row is returned.
            For Each paramCurrent As SqlParameter In aspParams
                If Not paramCurrent.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramCurrent.ParameterName)
                ' Only a String value gets LIKE, so wildcard characters in the value take effect.
                ' For example, @PaymentTypeDescription set to "Sat%" gives
                ' "[PaymentTypeDescription] LIKE @PaymentTypeDescription".
                If TypeOf paramCurrent.Value Is String Then
                    lstParams.Add("[" & paramCurrent.ParameterName.Trim("@"c) & "] LIKE " & paramCurrent.ParameterName)
                Else
                    ' Numbers, booleans and every other non-string value keep an equality test, so
                    ' LIKE is never applied to them.
                    lstParams.Add("[" & paramCurrent.ParameterName.Trim("@"c) & "] = " & paramCurrent.ParameterName)
                End If
            Next

            'Only add a WHERE clause if needed.
            If lstParams.Count > 0 Then strSQLSelect &= " WHERE " & Join(lstParams.ToArray, " AND ")

            'Create a command object.
            Using scmSelect As New SqlCommand(strSQLSelect, scConnection)
                'Add the parameter values.
                scmSelect.Parameters.AddRange(aspParams)

                'Create the data adapter.
                Using sdaAdapter As New SqlDataAdapter(scmSelect)
                    'Create and fill the data table.
                    Dim dtsData As New DataSet
                    sdaAdapter.Fill(dtsData, "tPaymentType")

                    'Return the populated data table.
                    Return dtsData

                End Using

            End Using

        Catch thrEx As Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            'Add inner exception.
            Const strMessage As String = "clstPaymentType.GetDataSet: Error retrieving data from table ""tPaymentType"""
            Throw New ApplicationException(strMessage & ": " & excError.Message, excError)

        End Try

    End Function


    ''' <summary>
    ''' Get a populated data set of records matching the values provided by aspParams. Values are treated as constraints in SQL LIKE statements.
    ''' </summary>
    ''' <param name="scConnection">A secured existing <see cref="SqlConnection"/></param>
    ''' <param name="aspParams">Parameters for this sql query.</param>
    ''' <value>A <see cref="DataSet"/> filled with data.</value>
    ''' <returns>Matching rows from table as data set.</returns>
    ''' <remarks><para>This method is marked as Friend (internal) for restricted external access.</para></remarks>
    Friend Shared Function GetDataSetLikeSort(strOrderBy As String, scConnection As SqlConnection,
      ParamArray aspParams() As SqlParameter) As DataSet
        ' Returns the rows that match every supplied parameter as in GetDataSetLike, sorted by
        ' strOrderBy.
        Try
            'Extract parameter names.
            Dim lstParams As New List(Of String)

            'Build the select command.
            Dim strSQLSelect As String = "SELECT [PaymentTypeID], [PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], [PaymentTypeOneHalf], [PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], [PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], [PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], [PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] FROM [tPaymentType]"

            ' Each parameter adds one test, and all tests are joined with AND. The ORDER BY is
            ' still required even when no parameters are given.
            For Each paramCurrent As SqlParameter In aspParams
                If Not paramCurrent.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramCurrent.ParameterName)
                If TypeOf paramCurrent.Value Is String Then
                    lstParams.Add("[" & paramCurrent.ParameterName.Trim("@"c) & "] LIKE " & paramCurrent.ParameterName)
                Else
                    lstParams.Add("[" & paramCurrent.ParameterName.Trim("@"c) & "] = " & paramCurrent.ParameterName)
                End If
            Next

            'Only add a WHERE clause if needed.
            If lstParams.Count > 0 Then strSQLSelect &= " WHERE " & Join(lstParams.ToArray, " AND ")
            strSQLSelect &= " ORDER BY " & BuildOrderBy(strOrderBy, strSQLSelect)

            'Create a command object.
            Using scmSelect As New SqlCommand(strSQLSelect, scConnection)
                'Add the parameter values.
                scmSelect.Parameters.AddRange(aspParams)

                'Create the data adapter.
                Using sdaAdapter As New SqlDataAdapter(scmSelect)
                    'Create and fill the data table.
                    Dim dtsData As New DataSet
                    sdaAdapter.Fill(dtsData, "tPaymentType")

                    'Return the populated data table.
                    Return dtsData

                End Using

            End Using

        Catch thrEx As Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            'Add inner exception.
            Const strMessage As String = "clstPaymentType.GetDataSet: Error retrieving data from table ""tPaymentType"""
            Throw New ApplicationException(strMessage & ": " & excError.Message, excError)

        End Try

    End Function


    ''' <summary>
    ''' Get a populated data set class.
    ''' </summary>
    ''' <value>A <see cref="DataSet"/> filled with data.</value>
    ''' <returns>tPaymentType data set.</returns>
    ''' <remarks><para>This method is marked as Friend (internal) for restricted external access.</para></remarks>
    Friend Shared Function GetDataSet(scConnection As SqlConnection, decPaymentTypeID As Decimal) As DataSet
        ' Same key lookup as GetDataTable, but the table is placed in a DataSet under the name
        ' "tPaymentType".
        Try
            'Build the select command.
            Dim strSQLSelect As String = "SELECT [PaymentTypeID], [PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], [PaymentTypeOneHalf], [PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], [PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], [PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], [PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] FROM [tPaymentType] WHERE [PaymentTypeID] = @PaymentTypeID"

            'Create a command object.
            Using scmSelect As New SqlCommand(strSQLSelect, scConnection)

                'Add the parameter values.
                scmSelect.Parameters.AddWithValue("@PaymentTypeID", decPaymentTypeID)

                'Create the data adapter.
                Using sdaAdapter As New SqlDataAdapter(scmSelect)
                    'Create and fill the data set.
                    Dim dtsData As New DataSet
                    sdaAdapter.Fill(dtsData, "tPaymentType")

                    'Return the populated data set.
                    Return dtsData

                End Using

            End Using

        Catch thrEx As Threading.ThreadAbortException
            Throw

        Catch excError As Exception
            'Add inner exception.
            Const strMessage As String = "clstPaymentType.GetDataSet: Error retrieving data from table ""tPaymentType"""
            Throw New ApplicationException(strMessage & ": " & excError.Message, excError)

        End Try

    End Function


    ''' <summary>
    ''' Rebuild an ORDER BY list from columns of the select list, each with an optional ASC or DESC.
    ''' </summary>
    Private Shared Function BuildOrderBy(strOrderBy As String, strSQLSelect As String) As String
        ' Only the text before the first " FROM " is searched for columns. A WHERE clause the
        ' caller has already appended therefore cannot supply a valid column. A column is sortable
        ' only if it appears in the calling method's own select list. Every caller's text contains
        ' " FROM ". Without it, IndexOf returns -1 and Substring throws.
        Dim strColumns As String = strSQLSelect.Substring(0, strSQLSelect.IndexOf(" FROM ", StringComparison.OrdinalIgnoreCase))
        Dim lstTerms As New List(Of String)

        ' A null strOrderBy is treated as empty. An empty or blank value leaves an empty term that
        ' fails the check below, and so does a trailing comma as in "PaymentTypeID,". Every sort
        ' method therefore needs at least one column.
        For Each strTerm As String In If(strOrderBy, String.Empty).Split(","c)
            ' Any run of spaces, tabs or line breaks separates the name from the direction.
            ' "PaymentTypeID   DESC" is accepted, while "PaymentTypeID DESC NULLS" has three parts
            ' and is rejected.
            Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            If astrParts.Length = 0 OrElse astrParts.Length > 2 Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

            Dim strName As String = astrParts(0)
            ' The length test stops "[]" from being cut down to an empty name. It is left as is
            ' and rejected by the bracket check below.
            If strName.Length > 2 AndAlso strName.StartsWith("[") AndAlso strName.EndsWith("]") Then strName = strName.Substring(1, strName.Length - 2)
            ' Searching for the bracketed name means only whole column names match. "PaymentType"
            ' fails because "[PaymentType]" is not in the list. "paymenttypeid" passes because the
            ' match ignores case. A name that still holds a bracket after stripping, such as
            ' "[a]b]", is rejected.
            If strName.IndexOfAny("[]".ToCharArray) >= 0 OrElse strColumns.IndexOf("[" & strName & "]", StringComparison.OrdinalIgnoreCase) < 0 Then Throw New ApplicationException("Invalid ORDER BY column: " & astrParts(0))

            Dim strDirection As String = String.Empty
            If astrParts.Length = 2 Then
                If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    ' ASC or DESC in any case is kept and written back in upper case. A term with
                    ' no direction gets none, so SQL Server sorts it ascending.
                    strDirection = " " & astrParts(1).ToUpperInvariant()
                Else
                    Throw New ApplicationException("Invalid ORDER BY direction: " & astrParts(1))
                End If
            End If

            ' The term is rebuilt from the checked pieces. Nothing from strOrderBy reaches the SQL
            ' text except a listed column name and ASC or DESC.
            lstTerms.Add("[" & strName & "]" & strDirection)
        Next

        ' For example "PaymentTypeDescription desc, [PaymentTypeID]" becomes
        ' "[PaymentTypeDescription] DESC, [PaymentTypeID]".
        Return Join(lstTerms.ToArray, ", ")
    End Function

End Class
