Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clstTransactions

#Region "Public Shared Functions"

#Region "GetDataSet"

  ''' <summary>
  ''' Returns every row of tTransactions in a table named "tTransactions". The column list is
  ''' repeated word for word in every query in this class, so a column change must be made in each
  ''' one.
  ''' </summary>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As DataSet
    Dim dsData As DataSet
    Dim strSQL As String
    Dim scCommand As SqlCommand
    Dim sdaDataAdapter As SqlDataAdapter

    Try
      strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive]," & _
               " [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID]," & _
               " [AbsentTypeID], [TransactionsIsSent]" & _
               " FROM [tTransactions]"
      scCommand = New SqlCommand(strSQL, scConnection)
      Try
        sdaDataAdapter = New SqlDataAdapter(scCommand)
        Try
          dsData = New DataSet
          ' Fill opens scConnection if it is closed and closes it again afterwards. A connection
          ' that was already open is left open for the caller.
          sdaDataAdapter.Fill(dsData, "tTransactions")
        Finally
          If (Not (sdaDataAdapter Is Nothing)) Then
            DirectCast(sdaDataAdapter, IDisposable).Dispose()
          End If
        End Try
      Finally
        If (Not (scCommand Is Nothing)) Then
          DirectCast(scCommand, IDisposable).Dispose()
        End If
      End Try
    Catch excError As System.Threading.ThreadAbortException
      ' Thread aborts are rethrown as they are, so the abort is not wrapped in the
      ' ApplicationException below.
      Throw
    Catch excError As Exception
      ' Every other failure, SQL errors included, leaves the method as an ApplicationException
      ' whose InnerException holds the original error.
      Throw New ApplicationException("clstTransactions.GetDataSet: Error retrieving data from table ""tTransactions"": " & _
                                     excError.Message, excError)
    End Try
    Return dsData
  End Function

  ''' <summary>
  ''' This is the same query as GetDataSet with strOrderBy appended after ORDER BY exactly as
  ''' given. It must be valid T-SQL over the selected columns, e.g. "[TransactionDateTime] DESC".
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As DataSet
    Dim dsData As DataSet
    Dim strSQL As String
    Dim scCommand As SqlCommand
    Dim sdaDataAdapter As SqlDataAdapter

    Try
      If (strOrderBy IsNot Nothing) AndAlso Regex.IsMatch(strOrderBy, "[;']|--|/\*") Then
        ' This ArgumentException is raised inside the Try, so callers receive it wrapped in an
        ' ApplicationException rather than as an ArgumentException.
        Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
      End If
      strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive]," & _
               " [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID]," & _
               " [AbsentTypeID], [TransactionsIsSent]" & _
               " FROM [tTransactions]" & _
               " ORDER BY " & strOrderBy
      scCommand = New SqlCommand(strSQL, scConnection)
      Try
        sdaDataAdapter = New SqlDataAdapter(scCommand)
        Try
          dsData = New DataSet
          sdaDataAdapter.Fill(dsData, "tTransactions")
        Finally
          If (Not (sdaDataAdapter Is Nothing)) Then
            DirectCast(sdaDataAdapter, IDisposable).Dispose()
          End If
        End Try
      Finally
        If (Not (scCommand Is Nothing)) Then
          DirectCast(scCommand, IDisposable).Dispose()
        End If
      End Try
    Catch excError As System.Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clstTransactions.GetDataSet: Error retrieving data from table ""tTransactions"": " & _
                                     excError.Message, excError)
    End Try
    Return dsData
  End Function

  ''' <summary>
  '''   Retrieves a DataSet object containing the recordset retrieved from the database
  '''   matching the criteria specified by the parameters.
  ''' </summary>
  ''' <param name="scConnection">SqlConnection object specifying the connection to the database.</param>
  ''' <param name="aspParams">SqlParameter array containing the parameters to be evaluated when retrieving the recordset.</param>
  ''' <returns>DataSet containing the recordset retrieved from the database.</returns>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As DataSet
    Dim dsData As DataSet
    Dim arlParams As List(Of String)
    Dim spParam As SqlParameter
    Dim strSQL As String
    Dim scCommand As SqlCommand
    Dim sdaDataAdapter As SqlDataAdapter

    Try
      ' Each parameter becomes one equality test on the column of the same name, and all the
      ' tests are joined with AND.
      arlParams = New List(Of String)
      strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive]," & _
               " [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID]," & _
               " [AbsentTypeID], [TransactionsIsSent]" & _
               " FROM [tTransactions]"
      For Each spParam In aspParams
        ' The name without its "@" is also used as the column name. A parameter must therefore
        ' be named after a column of tTransactions.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Example: a parameter named "@ContactID" yields "[ContactID] = @ContactID". Trim strips
        ' "@" from both ends of the name.
        arlParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next ' spParam
      ' With no parameters, no WHERE clause is added and every row is returned.
      If (arlParams.Count > 0) Then
        strSQL &= " WHERE " & Join(arlParams.ToArray, " AND ")
      End If
      scCommand = New SqlCommand(strSQL, scConnection)
      Try
        ' The caller's own SqlParameter objects are attached here. The names written into the
        ' SQL text above therefore match the names sent to the server.
        scCommand.Parameters.AddRange(aspParams)

        sdaDataAdapter = New SqlDataAdapter(scCommand)
        Try
          dsData = New DataSet
          sdaDataAdapter.Fill(dsData, "tTransactions")
        Finally
          If (Not (sdaDataAdapter Is Nothing)) Then
            DirectCast(sdaDataAdapter, IDisposable).Dispose()
          End If
        End Try
      Finally
        If (Not (scCommand Is Nothing)) Then
          DirectCast(scCommand, IDisposable).Dispose()
        End If
      End Try
    Catch excError As System.Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clstTransactions.GetDataSet: Error retrieving data from table ""tTransactions"": " & _
                                     excError.Message, excError)
    End Try
    Return dsData
  End Function

  ''' <summary>
  '''   Retrieves a DataSet object containing the recordset retrieved from the database
  '''   matching the criteria specified by the parameters.
  ''' </summary>
  ''' <param name="strOrderBy">Specifies the order in which the records are to be sorted.</param>
  ''' <param name="scConnection">SqlConnection object specifying the connection to the database.</param>
  ''' <param name="aspParams">SqlParameter array containing the parameters to be evaluated when retrieving the recordset.</param>
  ''' <returns>DataSet containing the recordset retrieved from the database.</returns>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As DataSet
    ' Combines the equality filter of GetDataSet(scConnection, aspParams) with the sort text of
    ' GetDataSetSort.
    Dim dsData As DataSet
    Dim arlParams As List(Of String)
    Dim spParam As SqlParameter
    Dim strSQL As String
    Dim scCommand As SqlCommand
    Dim sdaDataAdapter As SqlDataAdapter

    Try
      ' The sort text is checked before the query is built. A rejected expression ends the call
      ' before any command is created.
      If (strOrderBy IsNot Nothing) AndAlso Regex.IsMatch(strOrderBy, "[;']|--|/\*") Then
        Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
      End If
      arlParams = New List(Of String)
      strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive]," & _
               " [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID]," & _
               " [AbsentTypeID], [TransactionsIsSent]" & _
               " FROM [tTransactions]"
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        arlParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next ' spParam
      If (arlParams.Count > 0) Then
        strSQL &= " WHERE " & Join(arlParams.ToArray, " AND ")
      End If
      ' ORDER BY must come after the WHERE clause for the statement to be valid, so it is
      ' appended only once the filter is complete.
      strSQL &= " ORDER BY " & strOrderBy
      scCommand = New SqlCommand(strSQL, scConnection)
      Try
        scCommand.Parameters.AddRange(aspParams)

        sdaDataAdapter = New SqlDataAdapter(scCommand)
        Try
          dsData = New DataSet
          sdaDataAdapter.Fill(dsData, "tTransactions")
        Finally
          If (Not (sdaDataAdapter Is Nothing)) Then
            DirectCast(sdaDataAdapter, IDisposable).Dispose()
          End If
        End Try
      Finally
        If (Not (scCommand Is Nothing)) Then
          DirectCast(scCommand, IDisposable).Dispose()
        End If
      End Try
    Catch excError As System.Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clstTransactions.GetDataSet: Error retrieving data from table ""tTransactions"": " & _
                                     excError.Message, excError)
    End Try
    Return dsData
  End Function

  ''' <summary>
  '''   Retrieves a DataSet object containing the recordset retrieved from the database
  '''   matching the criteria specified by the parameters.
  '''   Parameters containing string values are evaluated using the SQL Server "LIKE" operator
  '''   so be careful to processes the parameters containing string values to conform to 
  '''   SQL Sever "LIKE" criteria: *=any string of zero or more characters (%); ?=any single character (_);
  '''   [] = any single character in the range ([a-f]) or the set ([abcdef]); [^] = any single 
  '''   character not in the range ([^ a-f]) or not in the set ([^abcdef])
  ''' </summary>
  ''' <param name="scConnection">SqlConnection object specifying the connection to the database.</param>
  ''' <param name="aspParams">SqlParameter array containing the parameters to be evaluated when retrieving the recordset.</param>
  ''' <returns>DataSet containing the recordset retrieved from the database.</returns>
  Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As DataSet
    ' Like GetDataSet(scConnection, aspParams), except that string-valued parameters are matched
    ' with LIKE.
    Dim dsData As DataSet
    Dim arlParams As List(Of String)
    Dim spParam As SqlParameter
    Dim strSQL As String
    Dim scCommand As SqlCommand
    Dim sdaDataAdapter As SqlDataAdapter

    Try
      arlParams = New List(Of String)
      strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive]," & _
               " [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID]," & _
               " [AbsentTypeID], [TransactionsIsSent]" & _
               " FROM [tTransactions]"
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Only String values switch to LIKE. Nothing, DBNull and non-string values such as a
        ' Guid or an Integer are compared with "=".
        If TypeOf spParam.Value Is String Then
          ' Example: "@TransactionComment" with the value "late%" yields "[TransactionComment]
          ' LIKE @TransactionComment". Only the operator depends on the value, and the value
          ' itself is sent as the parameter without change.
          arlParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          arlParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next ' spParam
      If (arlParams.Count > 0) Then
        strSQL &= " WHERE " & Join(arlParams.ToArray, " AND ")
      End If
      scCommand = New SqlCommand(strSQL, scConnection)
      Try
        scCommand.Parameters.AddRange(aspParams)

        sdaDataAdapter = New SqlDataAdapter(scCommand)
        Try
          dsData = New DataSet
          sdaDataAdapter.Fill(dsData, "tTransactions")
        Finally
          If (Not (sdaDataAdapter Is Nothing)) Then
            DirectCast(sdaDataAdapter, IDisposable).Dispose()
          End If
        End Try
      Finally
        If (Not (scCommand Is Nothing)) Then
          DirectCast(scCommand, IDisposable).Dispose()
        End If
      End Try
    Catch excError As System.Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clstTransactions.GetDataSet: Error retrieving data from table ""tTransactions"": " & _
                                     excError.Message, excError)
    End Try
    Return dsData
  End Function

  ''' <summary>
  '''   Retrieves a DataSet object containing the recordset retrieved from the database
  '''   matching the criteria specified by the parameters.
  '''   Parameters containing string values are evaluated using the SQL Server "LIKE" operator
  '''   so be careful to processes the parameters containing string values to conform to 
  '''   SQL Sever "LIKE" criteria: *=any string of zero or more characters (%); ?=any single character (_);
  '''   [] = any single character in the range ([a-f]) or the set ([abcdef]); [^] = any single 
  '''   character not in the range ([^ a-f]) or not in the set ([^abcdef])
  ''' </summary>
  ''' <param name="strOrderBy">Specifies the order in which the records are to be sorted.</param>
  ''' <param name="scConnection">SqlConnection object specifying the connection to the database.</param>
  ''' <param name="aspParams">SqlParameter array containing the parameters to be evaluated when retrieving the recordset.</param>
  ''' <returns>DataSet containing the recordset retrieved from the database.</returns>
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As DataSet
    ' Combines the LIKE filtering of GetDataSetLike with the sort text of GetDataSetSort. The
    ' sort check runs first and the ORDER BY is appended last.
    Dim dsData As DataSet
    Dim arlParams As List(Of String)
    Dim spParam As SqlParameter
    Dim strSQL As String
    Dim scCommand As SqlCommand
    Dim sdaDataAdapter As SqlDataAdapter

    Try
      If (strOrderBy IsNot Nothing) AndAlso Regex.IsMatch(strOrderBy, "[;']|--|/\*") Then
        Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
      End If
      arlParams = New List(Of String)
      strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive]," & _
               " [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID]," & _
               " [AbsentTypeID], [TransactionsIsSent]" & _
               " FROM [tTransactions]"
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          arlParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          arlParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next ' spParam
      If (arlParams.Count > 0) Then
        strSQL &= " WHERE " & Join(arlParams.ToArray, " AND ")
      End If
      strSQL &= " ORDER BY " & strOrderBy
      scCommand = New SqlCommand(strSQL, scConnection)
      Try
        scCommand.Parameters.AddRange(aspParams)

        sdaDataAdapter = New SqlDataAdapter(scCommand)
        Try
          dsData = New DataSet
          sdaDataAdapter.Fill(dsData, "tTransactions")
        Finally
          If (Not (sdaDataAdapter Is Nothing)) Then
            DirectCast(sdaDataAdapter, IDisposable).Dispose()
          End If
        End Try
      Finally
        If (Not (scCommand Is Nothing)) Then
          DirectCast(scCommand, IDisposable).Dispose()
        End If
      End Try
    Catch excError As System.Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clstTransactions.GetDataSet: Error retrieving data from table ""tTransactions"": " & _
                                     excError.Message, excError)
    End Try
    Return dsData
  End Function

  ''' <summary>
  ''' Selects the rows whose TransactionID equals guidTransactionID. When nothing matches, the
  ''' "tTransactions" table comes back with no rows.
  ''' </summary>
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal guidTransactionID As Guid) As DataSet
    Dim dsData As DataSet
    Dim strSQL As String
    Dim scCommand As SqlCommand
    Dim sdaDataAdapter As SqlDataAdapter

    Try
      strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive]," & _
               " [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID]," & _
               " [AbsentTypeID], [TransactionsIsSent]" & _
               " FROM [tTransactions]" & _
               " WHERE [TransactionID] = @TransactionID"
      scCommand = New SqlCommand(strSQL, scConnection)
      Try
        ' AddWithValue infers the parameter type from the Guid, so the value is sent as a
        ' uniqueidentifier.
        scCommand.Parameters.AddWithValue("@TransactionID", guidTransactionID)

        sdaDataAdapter = New SqlDataAdapter(scCommand)
        Try
          dsData = New DataSet
          sdaDataAdapter.Fill(dsData, "tTransactions")
        Finally
          If (Not (sdaDataAdapter Is Nothing)) Then
            DirectCast(sdaDataAdapter, IDisposable).Dispose()
          End If
        End Try
      Finally
        If (Not (scCommand Is Nothing)) Then
          DirectCast(scCommand, IDisposable).Dispose()
        End If
      End Try
    Catch excError As System.Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clstTransactions.GetDataSet: Error retrieving data from table ""tTransactions"": " & _
                                     excError.Message, excError)
    End Try
    Return dsData
  End Function

  ''' <summary>
  ''' Filters on one TransactionID and then applies strOrderBy. The sort text passes the same
  ''' check as in the other sort methods.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal guidTransactionID As Guid) As DataSet
    Dim dsData As DataSet
    Dim strSQL As String
    Dim scCommand As SqlCommand
    Dim sdaDataAdapter As SqlDataAdapter

    Try
      If (strOrderBy IsNot Nothing) AndAlso Regex.IsMatch(strOrderBy, "[;']|--|/\*") Then
        Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
      End If
      ' The WHERE clause sits before ORDER BY in the text. Only the sort expression comes from
      ' the caller, and the ID goes in as a parameter.
      strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive]," & _
               " [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID]," & _
               " [AbsentTypeID], [TransactionsIsSent]" & _
               " FROM [tTransactions]" & _
               " WHERE [TransactionID] = @TransactionID" & _
               " ORDER BY " & strOrderBy
      scCommand = New SqlCommand(strSQL, scConnection)
      Try
        scCommand.Parameters.AddWithValue("@TransactionID", guidTransactionID)

        sdaDataAdapter = New SqlDataAdapter(scCommand)
        Try
          dsData = New DataSet
          sdaDataAdapter.Fill(dsData, "tTransactions")
        Finally
          If (Not (sdaDataAdapter Is Nothing)) Then
            DirectCast(sdaDataAdapter, IDisposable).Dispose()
          End If
        End Try
      Finally
        If (Not (scCommand Is Nothing)) Then
          DirectCast(scCommand, IDisposable).Dispose()
        End If
      End Try
    Catch excError As System.Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clstTransactions.GetDataSet: Error retrieving data from table ""tTransactions"": " & _
                                     excError.Message, excError)
    End Try
    Return dsData
  End Function

  ''' <summary>
  ''' Runs the same query as GetDataSet(scConnection, guidTransactionID). Only the method name in
  ''' the error message differs.
  ''' </summary>
  Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal guidTransactionID As Guid) As DataSet
    Dim dsData As DataSet
    Dim strSQL As String
    Dim scCommand As SqlCommand
    Dim sdaDataAdapter As SqlDataAdapter

    Try
      strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive]," & _
               " [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID]," & _
               " [AbsentTypeID], [TransactionsIsSent]" & _
               " FROM [tTransactions]" & _
               " WHERE [TransactionID] = @TransactionID"
      scCommand = New SqlCommand(strSQL, scConnection)
      Try
        scCommand.Parameters.AddWithValue("@TransactionID", guidTransactionID)

        sdaDataAdapter = New SqlDataAdapter(scCommand)
        Try
          dsData = New DataSet
          sdaDataAdapter.Fill(dsData, "tTransactions")
        Finally
          If (Not (sdaDataAdapter Is Nothing)) Then
            DirectCast(sdaDataAdapter, IDisposable).Dispose()
          End If
        End Try
      Finally
        If (Not (scCommand Is Nothing)) Then
          DirectCast(scCommand, IDisposable).Dispose()
        End If
      End Try
    Catch excError As System.Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clstTransactions.GetRecord: Error retrieving data from table ""tTransactions"": " & _
                                     excError.Message, excError)
    End Try
    Return dsData
  End Function

  ''' <summary>
  '''   Retrieves a DataSet object containing the recordset retrieved from the database
  '''   matching the criteria specified by the parameters.
  ''' </summary>
  ''' <param name="scConnection">SqlConnection object specifying the connection to the database.</param>
  ''' <param name="aspParams">SqlParameter array containing the parameters to be evaluated when retrieving the recordset.</param>
  ''' <returns>DataSet containing the recordset retrieved from the database.</returns>
  Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As DataSet
    ' Builds the same AND-joined equality filter as GetDataSet(scConnection, aspParams).
    ' Parameter names must still start with "@" and match a column.
    Dim dsData As DataSet
    Dim arlParams As List(Of String)
    Dim spParam As SqlParameter
    Dim strSQL As String
    Dim scCommand As SqlCommand
    Dim sdaDataAdapter As SqlDataAdapter

    Try
      arlParams = New List(Of String)
      strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive]," & _
               " [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID]," & _
               " [AbsentTypeID], [TransactionsIsSent]" & _
               " FROM [tTransactions]"
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        arlParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next ' spParam
      If (arlParams.Count > 0) Then
        strSQL &= " WHERE " & Join(arlParams.ToArray, " AND ")
      End If
      scCommand = New SqlCommand(strSQL, scConnection)
      Try
        scCommand.Parameters.AddRange(aspParams)

        sdaDataAdapter = New SqlDataAdapter(scCommand)
        Try
          dsData = New DataSet
          sdaDataAdapter.Fill(dsData, "tTransactions")
        Finally
          If (Not (sdaDataAdapter Is Nothing)) Then
            DirectCast(sdaDataAdapter, IDisposable).Dispose()
          End If
        End Try
      Finally
        If (Not (scCommand Is Nothing)) Then
          DirectCast(scCommand, IDisposable).Dispose()
        End If
      End Try
    Catch excError As System.Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clstTransactions.GetRecord: Error retrieving data from table ""tTransactions"": " & _
                                     excError.Message, excError)
    End Try
    Return dsData
  End Function

  ''' <summary>
  '''   Retrieves a DataSet object containing the recordset retrieved from the database
  '''   matching the criteria specified by the parameters.
  '''   Parameters containing string values are evaluated using the SQL Server "LIKE" operator
  '''   so be careful to processes the parameters containing string values to conform to 
  '''   SQL Sever "LIKE" criteria: *=any string of zero or more characters (%); ?=any single character (_);
  '''   [] = any single character in the range ([a-f]) or the set ([abcdef]); [^] = any single 
  '''   character not in the range ([^ a-f]) or not in the set ([^abcdef])
  ''' </summary>
  ''' <param name="scConnection">SqlConnection object specifying the connection to the database.</param>
  ''' <param name="aspParams">SqlParameter array containing the parameters to be evaluated when retrieving the recordset.</param>
  ''' <returns>DataSet containing the recordset retrieved from the database.</returns>
  Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As DataSet
    ' Builds the same filter as GetDataSetLike, so String values are matched with LIKE and all
    ' other values with "=".
    Dim dsData As DataSet
    Dim arlParams As List(Of String)
    Dim spParam As SqlParameter
    Dim strSQL As String
    Dim scCommand As SqlCommand
    Dim sdaDataAdapter As SqlDataAdapter

    Try
      arlParams = New List(Of String)
      strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive]," & _
               " [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID]," & _
               " [AbsentTypeID], [TransactionsIsSent]" & _
               " FROM [tTransactions]"
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          arlParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          arlParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next ' spParam
      If (arlParams.Count > 0) Then
        strSQL &= " WHERE " & Join(arlParams.ToArray, " AND ")
      End If
      scCommand = New SqlCommand(strSQL, scConnection)
      Try
        scCommand.Parameters.AddRange(aspParams)

        sdaDataAdapter = New SqlDataAdapter(scCommand)
        Try
          dsData = New DataSet
          sdaDataAdapter.Fill(dsData, "tTransactions")
        Finally
          If (Not (sdaDataAdapter Is Nothing)) Then
            DirectCast(sdaDataAdapter, IDisposable).Dispose()
          End If
        End Try
      Finally
        If (Not (scCommand Is Nothing)) Then
          DirectCast(scCommand, IDisposable).Dispose()
        End If
      End Try
    Catch excError As System.Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clstTransactions.GetRecord: Error retrieving data from table ""tTransactions"": " & _
                                     excError.Message, excError)
    End Try
    Return dsData
  End Function

#End Region ' "GetDataSet"

#Region "GetDataRow"

  ''' <summary>
  ''' Returns the first row of the unfiltered table, or Nothing when the table is empty. The query
  ''' has no ORDER BY, so which row comes first is left to the server.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As DataRow
    Dim drRow As DataRow = Nothing
    Dim strSQL As String
    Dim scCommand As SqlCommand
    Dim sdaDataAdapter As SqlDataAdapter
    Dim tblData As DataTable

    Try
      strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive]," & _
               " [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID]," & _
               " [AbsentTypeID], [TransactionsIsSent]" & _
               " FROM [tTransactions]"
      ' The command must be given stTransaction whenever a transaction is pending on
      ' scConnection, because SqlCommand refuses to run without it in that case. Nothing may be
      ' passed when no transaction is open.
      scCommand = New SqlCommand(strSQL, scConnection, stTransaction)
      Try
        sdaDataAdapter = New SqlDataAdapter(scCommand)
        Try
          ' A bare DataTable is filled instead of a DataSet, because only one row is handed
          ' back.
          tblData = New DataTable("tTransactions")
          Try
            sdaDataAdapter.Fill(tblData)
            ' Nothing is returned when no row matches, so callers must check before reading
            ' columns.
            If (tblData.Rows.Count > 0) Then
              ' Only the first row is kept and any further rows are dropped. The returned row
              ' still belongs to tblData.
              drRow = tblData.Rows(0)
            End If
          Finally
            If (Not (tblData Is Nothing)) Then
              DirectCast(tblData, IDisposable).Dispose()
            End If
          End Try
        Finally
          If (Not (sdaDataAdapter Is Nothing)) Then
            DirectCast(sdaDataAdapter, IDisposable).Dispose()
          End If
        End Try
      Finally
        If (Not (scCommand Is Nothing)) Then
          DirectCast(scCommand, IDisposable).Dispose()
        End If
      End Try
    Catch excError As System.Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clstTransactions.GetDataRow: Error retrieving data from table ""tTransactions"": " & _
                                     excError.Message, excError)
    End Try
    Return drRow
  End Function

  ''' <summary>
  '''   Retrieves a DataRow object containing the record retrieved from the database
  '''   matching the criteria specified by the "aspParams" parameters.
  ''' </summary>
  ''' <param name="scConnection">SqlConnection object specifying the connection to the database.</param>
  ''' <param name="stTransaction">SqlTransaction object representing the transaction.</param>
  ''' <param name="aspParams">SqlParameter array containing the parameters to be evaluated when retrieving the recordset.</param>
  ''' <returns>DataRow containing the record retrieved from the database.</returns>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As DataRow
    ' The filter is built exactly as in GetDataSet(scConnection, aspParams), and the command is
    ' bound to stTransaction as in the overload above.
    Dim drRow As DataRow = Nothing
    Dim arlParams As List(Of String)
    Dim spParam As SqlParameter
    Dim strSQL As String
    Dim scCommand As SqlCommand
    Dim sdaDataAdapter As SqlDataAdapter
    Dim tblData As DataTable

    Try
      arlParams = New List(Of String)
      strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive]," & _
               " [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID]," & _
               " [AbsentTypeID], [TransactionsIsSent]" & _
               " FROM [tTransactions]"
      ' Every name needs a leading "@". The rest of the name must be a column of tTransactions,
      ' because it becomes the bracketed column in the WHERE clause.
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        arlParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next ' spParam
      ' With no parameters this behaves like GetDataRow(scConnection, stTransaction) and returns
      ' the first row of the whole table.
      If (arlParams.Count > 0) Then
        strSQL &= " WHERE " & Join(arlParams.ToArray, " AND ")
      End If
      ' The transaction is set when the command is created, so the filtered query runs inside
      ' the caller's pending transaction.
      scCommand = New SqlCommand(strSQL, scConnection, stTransaction)
      Try
        scCommand.Parameters.AddRange(aspParams)

        sdaDataAdapter = New SqlDataAdapter(scCommand)
        Try
          tblData = New DataTable("tTransactions")
          Try
            sdaDataAdapter.Fill(tblData)
            If (tblData.Rows.Count > 0) Then
              ' When several rows match, only the first is returned. The filter is not required
              ' to identify a single record.
              drRow = tblData.Rows(0)
            End If
          Finally
            If (Not (tblData Is Nothing)) Then
              DirectCast(tblData, IDisposable).Dispose()
            End If
          End Try
        Finally
          If (Not (sdaDataAdapter Is Nothing)) Then
            DirectCast(sdaDataAdapter, IDisposable).Dispose()
          End If
        End Try
      Finally
        If (Not (scCommand Is Nothing)) Then
          DirectCast(scCommand, IDisposable).Dispose()
        End If
      End Try
    Catch excError As System.Threading.ThreadAbortException
      Throw
    Catch excError As Exception
      Throw New ApplicationException("clstTransactions.GetDataRow: Error retrieving data from table ""tTransactions"": " & _
                                     excError.Message, excError)
    End Try
    Return drRow
  End Function

#End Region

#End Region

End Class
