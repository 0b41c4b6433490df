Imports System.Data.SqlClient
Imports System.Data.SqlTypes

Partial Friend NotInheritable Class clstLoggingDebug

#Region " SELECT "

#Region " GetDataTable "

#Region " Overload 1 "

  ''' <summary>
  ''' Retrieves data from a stored row in the table <c>tLoggingDebug</c>.
  ''' </summary>
  ''' <param name="scConnection">An open <c>SqlConnection</c> object to be used.</param>
  ''' <param name="stTransaction">A <c>SqlTransaction</c> object, or <c>Nothing</c>.</param>
  ''' <returns>A <c>DataTable</c> containing the data retrieved.</returns>
  Friend Shared Function GetDataTable( _
   ByVal scConnection As SqlConnection, _
   ByVal stTransaction As SqlTransaction) _
   As DataTable

    ' The column order here sets the column order of the returned table.
    Const cstrSQL As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"

    Try

      Using scCommand As New SqlCommand(cstrSQL, scConnection, stTransaction)

        Using sdaAdapter As New SqlDataAdapter(scCommand)

          Dim dtTable As New DataTable("tLoggingDebug")

          ' When scConnection has a pending transaction, stTransaction must be that transaction,
          ' or the command is rejected and the error is wrapped below.
          sdaAdapter.Fill(dtTable)

          ' Returning inside the Using blocks still disposes the command and adapter; the filled
          ' table is disconnected from them and stays usable.
          Return dtTable

        End Using

      End Using

    Catch oExcept As Threading.ThreadAbortException

      ' ThreadAbortException is caught first and rethrown as is, so the general handler below
      ' never wraps it.
      Throw

    Catch oExcept As Exception

      ' Every other failure, SQL errors included, reaches the caller as an ApplicationException
      ' whose InnerException holds the original exception.
      Throw New ApplicationException( _
       "clstLoggingDebug.GetDataTable: " & _
       "Error retrieving data from table ""tLoggingDebug"": " & _
       oExcept.Message, oExcept)

    End Try

  End Function

#End Region ' Overload 1

#Region " Overload 2 "

  ''' <summary>
  ''' Retrieves data from a stored row in the table <c>tLoggingDebug</c>.
  ''' </summary>
  ''' <param name="strOrderBy">An Sql <b><c>ORDER BY</c></b> clause.</param>
  ''' <param name="scConnection">An open <c>SqlConnection</c> object to be used.</param>
  ''' <param name="stTransaction">A <c>SqlTransaction</c> object, or <c>Nothing</c>.</param>
  ''' <returns>A <c>DataTable</c> containing the data retrieved.</returns>
  ''' <remarks>
  ''' <note type="caution">
  '''   No checking is done here for proper usage of <c>ORDER BY</c>.
  ''' </note>
  ''' </remarks>
  Friend Shared Function GetDataTableSort( _
   ByVal strOrderBy As String, _
   ByVal scConnection As SqlConnection, _
   ByVal stTransaction As SqlTransaction) _
   As DataTable

    Const cstrSQL As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug] ORDER BY "

    Try

      ' strOrderBy is appended as raw text after the keyword: pass only the sort list, e.g.
      ' "[LoggingStart] DESC"; Nothing or "" leaves a bare ORDER BY that the server rejects.
      Using scCommand As New SqlCommand(cstrSQL & strOrderBy, scConnection, stTransaction)

        Using sdaAdapter As New SqlDataAdapter(scCommand)

          Dim dtTable As New DataTable("tLoggingDebug")

          sdaAdapter.Fill(dtTable)

          Return dtTable

        End Using

      End Using

    Catch oExcept As Threading.ThreadAbortException

      Throw

    Catch oExcept As Exception

      Throw New ApplicationException( _
       "clstLoggingDebug.GetDataTable: " & _
       "Error retrieving data from table ""tLoggingDebug"": " & _
       oExcept.Message, oExcept)

    End Try

  End Function

#End Region ' Overload 2

#Region " Overload 3 "

  ''' <summary>
  ''' Retrieves data from a stored row in the table <c>tLoggingDebug</c>.
  ''' </summary>
  ''' <param name="scConnection">An open <c>SqlConnection</c> object to be used.</param>
  ''' <param name="stTransaction">A <c>SqlTransaction</c> object, or <c>Nothing</c>.</param>
  ''' <param name="aspParams">An array of
  ''' <c>SqlParameter</c>(s) used to <b>SELECT</b> 
  ''' data from the <c>tLoggingDebug</c> table.</param>
  ''' <returns>
  ''' A <c>DataTable</c> containing the data retrieved.
  ''' </returns>
  ''' <remarks>
  ''' <para>
  ''' <paramref name="aspParams" /> contains the set of <c>SqlParameter</c>(s)
  ''' to be used for selecting data from the <c>tLoggingDebug</c> table. It is
  ''' populated when the routine is called, and contains parameter values to 
  ''' use in the query.
  ''' </para>
  ''' <note type="caution">
  ''' You must supply the <c>ParameterName</c> and <c>Value</c> for each <c>SqlParameter</c> in the array.
  ''' </note>
  ''' </remarks>
  ''' <example>
  ''' <code>
  ''' ' *** Define this SqlParameter array in the calling code.
  ''' Dim aspSelectParameters( 0 ) As SqlParameter
  ''' 
  ''' aspSelectParameters( 0 ) = New SqlParameter( "@MyKey", CInt( intKeyValue ) )
  ''' </code>
  ''' </example>
  Friend Shared Function GetDataTable( _
   ByVal scConnection As SqlConnection, _
   ByVal stTransaction As SqlTransaction, _
   ByVal ParamArray aspParams As SqlParameter()) _
   As DataTable

    Try

      ' A call with no filter arguments binds to the first overload; this one sees an empty array
      ' only when one is passed, and Nothing passed explicitly makes the loop below throw.
      Dim aList As New List(Of String)
      Dim strSQL As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"

      ' *** Add each parameter to the ARRAY to process.
      For Each spParam As SqlParameter In aspParams
        ' This exception is raised inside the Try, so callers receive it wrapped in the
        ' ApplicationException below with the method prefix added to its message. A Nothing
        ' element in the array fails here with a NullReferenceException, wrapped the same way.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' The column name is the parameter name with '@' trimmed from both ends, so every
        ' parameter must be named after a real column; "@LoggingStart" becomes "[LoggingStart] =
        ' @LoggingStart".
        aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      ' With no parameters there is no WHERE clause and every row comes back. Each parameter adds
      ' one condition joined with AND, so a row must meet all of them.
      If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray, " AND ")

      ' AddRange attaches the caller's own SqlParameter objects; one already held by another
      ' command's collection makes it throw, which also ends up wrapped below.
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        ' *** Add the parameters to the collection.
        scCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlDataAdapter(scCommand)

          Dim dtTable As New DataTable("tLoggingDebug")

          sdaAdapter.Fill(dtTable)

          Return dtTable

        End Using

      End Using

    Catch oExcept As Threading.ThreadAbortException

      Throw

    Catch oExcept As Exception

      Throw New ApplicationException( _
       "clstLoggingDebug.GetDataTable: " & _
       "Error retrieving data from table ""tLoggingDebug"": " & _
       oExcept.Message, oExcept)

    End Try

  End Function

#End Region ' Overload 3

#Region " Overload 4 "

  ''' <summary>
  ''' Retrieves data from a stored row in the table <c>tLoggingDebug</c>.
  ''' </summary>
  ''' <param name="strOrderBy">An Sql <b><c>ORDER BY</c></b> clause.</param>
  ''' <param name="scConnection">An open <c>SqlConnection</c> object to be used.</param>
  ''' <param name="stTransaction">A <c>SqlTransaction</c> object, or <c>Nothing</c>.</param>
  ''' <param name="aspParams">An array of
  ''' <c>SqlParameter</c>(s) used to <b>SELECT</b> 
  ''' data from the <c>tLoggingDebug</c> table.</param>
  ''' <returns>
  ''' A <c>DataTable</c> containing the data retrieved.
  ''' </returns>
  ''' <remarks>
  ''' <para>
  ''' <paramref name="aspParams" /> contains the set of <c>SqlParameter</c>(s)
  ''' to be used for selecting data from the <c>tLoggingDebug</c> table. It is
  ''' populated when the routine is called, and contains parameter values to 
  ''' use in the query.
  ''' </para>
  ''' <note type="caution">
  ''' You must supply the <c>ParameterName</c> and <c>Value</c> for each <c>SqlParameter</c> in the array.
  ''' </note>
  ''' </remarks>
  ''' <example>
  ''' <code>
  ''' ' *** Define this SqlParameter array in the calling code.
  ''' Dim aspSelectParameters( 0 ) As SqlParameter
  ''' 
  ''' aspSelectParameters( 0 ) = New SqlParameter( "@MyKey", CInt( intKeyValue ) )
  ''' </code>
  ''' </example>
  Friend Shared Function GetDataTableSort( _
   ByVal strOrderBy As String, _
   ByVal scConnection As SqlConnection, _
   ByVal stTransaction As SqlTransaction, _
   ByVal ParamArray aspParams As SqlParameter()) _
   As DataTable

    Try

      Dim aList As New List(Of String)
      Dim strSQL As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"

      ' *** Add each parameter to the ARRAY to process.
      For Each spParam As SqlParameter In aspParams
        ' Same rule as the unsorted version: the name must start with '@', and the exception is
        ' wrapped by the handler below.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' The column name is the parameter name with '@' trimmed, so "@LoggingEnd" becomes
        ' "[LoggingEnd] = @LoggingEnd".
        aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      ' No parameters means no WHERE clause, and the whole table is returned in the given order.
      If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray, " AND ")

      ' ORDER BY must follow the WHERE clause, so it is appended only after the filter is
      ' complete. strOrderBy goes in as raw text after the keyword: pass only the sort list, e.g.
      ' "[LoggingStart] DESC"; Nothing or "" leaves a bare ORDER BY that the server rejects.
      strSQL &= " ORDER BY " & strOrderBy

      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        ' *** Add the parameters to the collection.
        scCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlDataAdapter(scCommand)

          Dim dtTable As New DataTable("tLoggingDebug")

          sdaAdapter.Fill(dtTable)

          Return dtTable

        End Using

      End Using

    Catch oExcept As Threading.ThreadAbortException

      Throw

    Catch oExcept As Exception

      Throw New ApplicationException( _
       "clstLoggingDebug.GetDataTable: " & _
       "Error retrieving data from table ""tLoggingDebug"": " & _
       oExcept.Message, oExcept)

    End Try

  End Function

#End Region ' Overload 4

#Region " Overload 5 "

  ''' <summary>
  ''' Retrieves data from a stored row in the table <c>tLoggingDebug</c>.
  ''' </summary>
  ''' <param name="scConnection">An open <c>SqlConnection</c> object to be used.</param>
  ''' <param name="stTransaction">A <c>SqlTransaction</c> object, or <c>Nothing</c>.</param>
  ''' <param name="aspParams">An array of
  ''' <c>SqlParameter</c>(s) used to <b>SELECT</b> 
  ''' data from the <c>tLoggingDebug</c> table.</param>
  ''' <returns>
  ''' A <c>DataTable</c> containing the data retrieved.
  ''' </returns>
  ''' <remarks>
  ''' <para>
  ''' <paramref name="aspParams" /> contains the set of <c>SqlParameter</c>(s)
  ''' to be used for selecting data from the <c>tLoggingDebug</c> table. It is
  ''' populated when the routine is called, and contains parameter values to 
  ''' use in the query.
  ''' </para><para>
  ''' If the <c>SqlParameter</c>.<c>Value</c> is a <c>String</c>, then the <c>LIKE</c> operator
  ''' is used in the <b>WHERE</b> clause. For any other data type, the equality operator (<c>  =  </c>)
  ''' is used.
  ''' </para>
  ''' <note type="caution">
  ''' You must supply the <c>ParameterName</c> and <c>Value</c> for each <c>SqlParameter</c> in the array.
  ''' </note>
  ''' </remarks>
  ''' <example>
  ''' <code>
  ''' ' *** Define this SqlParameter array in the calling code.
  ''' Dim aspSelectParameters( 0 ) As SqlParameter
  ''' 
  ''' aspSelectParameters( 0 ) = New SqlParameter( "@MyKey", CInt( intKeyValue ) )
  ''' </code>
  ''' </example>
  Friend Shared Function GetDataTableLike( _
   ByVal scConnection As SqlConnection, _
   ByVal stTransaction As SqlTransaction, _
   ByVal ParamArray aspParams As SqlParameter()) _
   As DataTable

    Try

      Dim alstWhere As New List(Of String)
      Dim strSQL As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"

      ' *** Add each parameter to the ARRAY to process.
      For Each spParam As SqlParameter In aspParams
        ' The name must start with '@'; this exception is wrapped by the handler below like any
        ' other failure.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        If TypeOf spParam.Value Is String Then
          ' A String value is compared with LIKE, so '%' and '_' in it act as wildcards; a value
          ' of "Load%" for "@LoggingDescription" keeps every description starting with "Load", and
          ' a value without wildcards must match the whole text.
          alstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          ' Any other value, DBNull.Value included, is compared with the equality operator.
          alstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      If alstWhere.Count > 0 Then strSQL &= " WHERE " & Join(alstWhere.ToArray, " AND ")

      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        ' *** Add the parameters to the collection.
        scCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlDataAdapter(scCommand)

          Dim dtTable As New DataTable("tLoggingDebug")

          sdaAdapter.Fill(dtTable)

          Return dtTable

        End Using

      End Using

    Catch oExcept As Threading.ThreadAbortException

      Throw

    Catch oExcept As Exception

      Throw New ApplicationException( _
       "clstLoggingDebug.GetDataTable: " & _
       "Error retrieving data from table ""tLoggingDebug"": " & _
       oExcept.Message, oExcept)

    End Try

  End Function

#End Region ' Overload 5

#Region " Overload 6 "

  ''' <summary>
  ''' Retrieves data from a stored row in the table <c>tLoggingDebug</c>.
  ''' </summary>
  ''' <param name="strOrderBy">An Sql <b><c>ORDER BY</c></b> clause.</param>
  ''' <param name="scConnection">An open <c>SqlConnection</c> object to be used.</param>
  ''' <param name="stTransaction">A <c>SqlTransaction</c> object, or <c>Nothing</c>.</param>
  ''' <param name="aspParams">An array of
  ''' <c>SqlParameter</c>(s) used to <b>SELECT</b> 
  ''' data from the <c>tLoggingDebug</c> table.</param>
  ''' <returns>
  ''' A <c>DataTable</c> containing the data retrieved.
  ''' </returns>
  ''' <remarks>
  ''' <para>
  ''' <paramref name="aspParams" /> contains the set of <c>SqlParameter</c>(s)
  ''' to be used for selecting data from the <c>tLoggingDebug</c> table. It is
  ''' populated when the routine is called, and contains parameter values to 
  ''' use in the query.
  ''' </para><para>
  ''' If the <c>SqlParameter</c>.<c>Value</c> is a <c>String</c>, then the <c>LIKE</c> operator
  ''' is used in the <b>WHERE</b> clause. For any other data type, the equality operator (<c>  =  </c>)
  ''' is used.
  ''' </para>
  ''' <note type="caution">
  ''' You must supply the <c>ParameterName</c> and <c>Value</c> for each <c>SqlParameter</c> in the array.
  ''' </note>
  ''' </remarks>
  ''' <example>
  ''' <code>
  ''' ' *** Define this SqlParameter array in the calling code.
  ''' Dim aspSelectParameters( 0 ) As SqlParameter
  ''' 
  ''' aspSelectParameters( 0 ) = New SqlParameter( "@MyKey", CInt( intKeyValue ) )
  ''' </code>
  ''' </example>
  Friend Shared Function GetDataTableLikeSort( _
   ByVal strOrderBy As String, _
   ByVal scConnection As SqlConnection, _
   ByVal stTransaction As SqlTransaction, _
   ByVal ParamArray aspParams As SqlParameter()) _
   As DataTable

    Try

      Dim alstWhere As New List(Of String)
      Dim strSQL As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"

      ' *** Add each parameter to the ARRAY to process.
      For Each spParam As SqlParameter In aspParams
        ' The name must start with '@'; this exception is wrapped by the handler below like any
        ' other failure.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' String values use LIKE, so '%' and '_' act as wildcards; every other value, DBNull.Value
        ' included, uses the equality operator.
        If TypeOf spParam.Value Is String Then
          alstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          alstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      ' No parameters means no WHERE clause, and the whole table is returned in the given order.
      If alstWhere.Count > 0 Then strSQL &= " WHERE " & Join(alstWhere.ToArray, " AND ")

      ' ORDER BY must follow the WHERE clause; strOrderBy is raw text and must hold only the sort
      ' list, not the keyword.
      strSQL &= " ORDER BY " & strOrderBy

      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        ' *** Add the parameters to the collection.
        scCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlDataAdapter(scCommand)

          Dim dtTable As New DataTable("tLoggingDebug")

          sdaAdapter.Fill(dtTable)

          Return dtTable

        End Using

      End Using

    Catch oExcept As Threading.ThreadAbortException

      Throw

    Catch oExcept As Exception

      Throw New ApplicationException( _
       "clstLoggingDebug.GetDataTable: " & _
       "Error retrieving data from table ""tLoggingDebug"": " & _
       oExcept.Message, oExcept)

    End Try

  End Function

#End Region ' Overload 6

#Region " Overload 7 "

  ''' <summary>
  ''' Retrieves data from a stored row in the table <c>tLoggingDebug</c>.
  ''' </summary>
  ''' <param name="scConnection">An open <c>SqlConnection</c> object to be used.</param>
  ''' <param name="stTransaction">A <c>SqlTransaction</c> object, or <c>Nothing</c>.</param>
  ''' <param name="guidLoggingDebugID">Specifies the value of <b><c>LoggingDebugID</c></b> for which to retrieve data.</param>
  ''' <returns>A <c>DataTable</c> containing the data retrieved.</returns>
  Friend Shared Function GetDataTable( _
   ByVal scConnection As SqlConnection, _
   ByVal stTransaction As SqlTransaction, _
   ByVal guidLoggingDebugID As Guid) _
   As DataTable

    Const cstrSQL As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug] WHERE [LoggingDebugID] = @LoggingDebugID"

    Try

      Using scCommand As New SqlCommand(cstrSQL, scConnection, stTransaction)
        ' AddWithValue infers the type from the Guid, so the value is sent as uniqueidentifier. An
        ' ID that matches no row gives an empty table, not an error.
        scCommand.Parameters.AddWithValue("@LoggingDebugID", guidLoggingDebugID)

        Using sdaAdapter As New SqlDataAdapter(scCommand)

          Dim dtTable As New DataTable("tLoggingDebug")

          sdaAdapter.Fill(dtTable)

          Return dtTable

        End Using

      End Using

    Catch oExcept As Threading.ThreadAbortException

      Throw

    Catch oExcept As Exception

      Throw New ApplicationException( _
       "clstLoggingDebug.GetDataTable: " & _
       "Error retrieving data from table ""tLoggingDebug"": " & _
       oExcept.Message, oExcept)

    End Try

  End Function

#End Region ' Overload 7

#Region " Overload 8 "

  ''' <summary>
  ''' Retrieves data from a stored row in the table <c>tLoggingDebug</c>.
  ''' </summary>
  ''' <param name="strOrderBy">An Sql <b><c>ORDER BY</c></b> clause.</param>
  ''' <param name="scConnection">An open <c>SqlConnection</c> object to be used.</param>
  ''' <param name="stTransaction">A <c>SqlTransaction</c> object, or <c>Nothing</c>.</param>
  ''' <param name="guidLoggingDebugID">Specifies the value of <b><c>LoggingDebugID</c></b> for which to retrieve data.</param>
  ''' <returns>A <c>DataTable</c> containing the data retrieved.</returns>
  Friend Shared Function GetDataTableSort( _
   ByVal strOrderBy As String, _
   ByVal scConnection As SqlConnection, _
   ByVal stTransaction As SqlTransaction, _
   ByVal guidLoggingDebugID As Guid) _
   As DataTable

    ' strOrderBy is appended after this text, so it must hold only the sort list; Nothing or ""
    ' leaves a bare ORDER BY that the server rejects.
    Const cstrSQL As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug] WHERE [LoggingDebugID] = @LoggingDebugID ORDER BY "

    Try

      Using scCommand As New SqlCommand(cstrSQL & strOrderBy, scConnection, stTransaction)
        ' AddWithValue infers the type from the Guid, so the value is sent as uniqueidentifier. An
        ' ID that matches no row gives an empty table.
        scCommand.Parameters.AddWithValue("@LoggingDebugID", guidLoggingDebugID)

        Using sdaAdapter As New SqlDataAdapter(scCommand)

          Dim dtTable As New DataTable("tLoggingDebug")

          sdaAdapter.Fill(dtTable)

          Return dtTable

        End Using

      End Using

    Catch oExcept As Threading.ThreadAbortException

      Throw

    Catch oExcept As Exception

      Throw New ApplicationException( _
       "clstLoggingDebug.GetDataTable: " & _
       "Error retrieving data from table ""tLoggingDebug"": " & _
       oExcept.Message, oExcept)

    End Try

  End Function

#End Region ' Overload 8

#End Region ' GetDataTable

#Region " GetDataSet "

#Region " Overload 1 "

  ''' <summary>
  ''' Retrieves data from a stored row in the table <c>tLoggingDebug</c>.
  ''' </summary>
  ''' <param name="scConnection">An open <c>SqlConnection</c> object to be used.</param>
  ''' <param name="stTransaction">A <c>SqlTransaction</c> object, or <c>Nothing</c>.</param>
  ''' <returns>A <c>DataSet</c> containing one <c>DataTable</c> named as the source table in the <c>DataBase</c>.</returns>
  ''' <remarks>
  ''' This method is provided if other tables will later be related to <c>tLoggingDebug</c> as
  ''' master-detail and DataSet functionality is desired.
  ''' </remarks>
  Friend Shared Function GetDataSet( _
   ByVal scConnection As SqlConnection, _
   ByVal stTransaction As SqlTransaction) _
   As DataSet

    Const cstrSQL As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"

    Try

      Using scCommand As New SqlCommand(cstrSQL, scConnection, stTransaction)

        Using sdaAdapter As New SqlDataAdapter(scCommand)

          Dim dsDataSet As New DataSet
          ' Naming the table here lets callers reach it as Tables("tLoggingDebug") rather than
          ' under the adapter's default name.
          sdaAdapter.Fill(dsDataSet, "tLoggingDebug")

          Return dsDataSet

        End Using

      End Using

    Catch oExcept As Threading.ThreadAbortException

      Throw

    Catch oExcept As Exception

      Throw New ApplicationException( _
       "clstLoggingDebug.GetDataSet: " & _
       "Error retrieving data from table ""tLoggingDebug"": " & _
       oExcept.Message, oExcept)

    End Try

  End Function

#End Region ' Overload 1

#Region " Overload 2 "

  ''' <summary>
  ''' Retrieves data from a stored row in the table <c>tLoggingDebug</c>.
  ''' </summary>
  ''' <param name="strOrderBy">An Sql <b><c>ORDER BY</c></b> clause.</param>
  ''' <param name="scConnection">An open <c>SqlConnection</c> object to be used.</param>
  ''' <param name="stTransaction">A <c>SqlTransaction</c> object, or <c>Nothing</c>.</param>
  ''' <returns>A <c>DataSet</c> containing one <c>DataTable</c> named as the source table in the <c>DataBase</c>.</returns>
  ''' <remarks>
  ''' This method is provided if other tables will later be related to <c>tLoggingDebug</c> as
  ''' master-detail and DataSet functionality is desired.
  ''' </remarks>
  Friend Shared Function GetDataSetSort( _
   ByVal strOrderBy As String, _
   ByVal scConnection As SqlConnection, _
   ByVal stTransaction As SqlTransaction) _
   As DataSet

    ' strOrderBy is appended after this text, so it must hold only the sort list; Nothing or ""
    ' leaves a bare ORDER BY that the server rejects.
    Const cstrSQL As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug] ORDER BY "

    Try

      Using scCommand As New SqlCommand(cstrSQL & strOrderBy, scConnection, stTransaction)

        Using sdaAdapter As New SqlDataAdapter(scCommand)

          Dim dsDataSet As New DataSet
          ' The table inside the DataSet is named "tLoggingDebug", matching the unsorted version.
          sdaAdapter.Fill(dsDataSet, "tLoggingDebug")

          Return dsDataSet

        End Using

      End Using

    Catch oExcept As Threading.ThreadAbortException

      Throw

    Catch oExcept As Exception

      Throw New ApplicationException( _
       "clstLoggingDebug.GetDataSet: " & _
       "Error retrieving data from table ""tLoggingDebug"": " & _
       oExcept.Message, oExcept)

    End Try

  End Function

#End Region ' Overload 2

#Region " Overload 3 "

  ''' <summary>
  ''' Retrieves data from a stored row in the table <c>tLoggingDebug</c>.
  ''' </summary>
  ''' <param name="scConnection">An open <c>SqlConnection</c> object to be used.</param>
  ''' <param name="stTransaction">A <c>SqlTransaction</c> object, or <c>Nothing</c>.</param>
  ''' <param name="aspParams">An array of
  ''' <c>SqlParameter</c>(s) used to <b>SELECT</b> 
  ''' data from the <c>tLoggingDebug</c> table.</param>
  ''' <returns>
  ''' A <c>DataSet</c> containing one <c>DataTable</c> named as the source table in the <c>DataBase</c>.
  ''' </returns>
  ''' <remarks>
  ''' <para>
  ''' This method is provided if other tables will later be related to <c>tLoggingDebug</c> as
  ''' master-detail and DataSet functionality is desired.
  ''' </para><para>
  ''' <paramref name="aspParams" /> contains the set of <c>SqlParameter</c>(s)
  ''' to be used for selecting data from the <c>tLoggingDebug</c> table. It is
  ''' populated when the routine is called, and contains parameter values to 
  ''' use in the query.
  ''' </para>
  ''' <note type="caution">
  ''' You must supply the <c>ParameterName</c> and <c>Value</c> for each <c>SqlParameter</c> in the array.
  ''' </note>
  ''' </remarks>
  ''' <example>
  ''' <code>
  ''' ' *** Define this SqlParameter array in the calling code.
  ''' Dim aspSelectParameters( 0 ) As SqlParameter
  ''' 
  ''' aspSelectParameters( 0 ) = New SqlParameter( "@MyKey", CInt( intKeyValue ) )
  ''' </code>
  ''' </example>
  Friend Shared Function GetDataSet( _
   ByVal scConnection As SqlConnection, _
   ByVal stTransaction As SqlTransaction, _
   ByVal ParamArray aspParams As SqlParameter()) _
   As DataSet

    Try

      Dim aList As New List(Of String)
      Dim strSQL As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"

      ' *** Add each parameter to the ARRAY to process.
      For Each spParam As SqlParameter In aspParams
        ' The name must start with '@'; this exception is wrapped by the handler below like any
        ' other failure.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' The column name is the parameter name with '@' trimmed, so each parameter must be named
        ' after a real column.
        aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      ' No parameters means no WHERE clause, and every row comes back.
      If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray, " AND ")

      ' AddRange attaches the caller's own SqlParameter objects; one already held by another
      ' command's collection makes it throw.
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        ' *** Add the parameters to the collection.
        scCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlDataAdapter(scCommand)

          Dim dsDataSet As New DataSet
          sdaAdapter.Fill(dsDataSet, "tLoggingDebug")

          Return dsDataSet

        End Using

      End Using

    Catch oExcept As Threading.ThreadAbortException

      Throw

    Catch oExcept As Exception

      Throw New ApplicationException( _
       "clstLoggingDebug.GetDataSet: " & _
       "Error retrieving data from table ""tLoggingDebug"": " & _
       oExcept.Message, oExcept)

    End Try

  End Function

#End Region ' Overload 3

#Region " Overload 4 "

  ''' <summary>
  ''' Retrieves data from a stored row in the table <c>tLoggingDebug</c>.
  ''' </summary>
  ''' <param name="strOrderBy">An Sql <b><c>ORDER BY</c></b> clause.</param>
  ''' <param name="scConnection">An open <c>SqlConnection</c> object to be used.</param>
  ''' <param name="stTransaction">A <c>SqlTransaction</c> object, or <c>Nothing</c>.</param>
  ''' <param name="aspParams">An array of
  ''' <c>SqlParameter</c>(s) used to <b>SELECT</b> 
  ''' data from the <c>tLoggingDebug</c> table.</param>
  ''' <returns>
  ''' A <c>DataSet</c> containing one <c>DataTable</c> named as the source table in the <c>DataBase</c>.
  ''' </returns>
  ''' <remarks>
  ''' <para>
  ''' This method is provided if other tables will later be related to <c>tLoggingDebug</c> as
  ''' master-detail and DataSet functionality is desired.
  ''' </para><para>
  ''' <paramref name="aspParams" /> contains the set of <c>SqlParameter</c>(s)
  ''' to be used for selecting data from the <c>tLoggingDebug</c> table. It is
  ''' populated when the routine is called, and contains parameter values to 
  ''' use in the query.
  ''' </para>
  ''' <note type="caution">
  ''' You must supply the <c>ParameterName</c> and <c>Value</c> for each <c>SqlParameter</c> in the array.
  ''' </note>
  ''' </remarks>
  ''' <example>
  ''' <code>
  ''' ' *** Define this SqlParameter array in the calling code.
  ''' Dim aspSelectParameters( 0 ) As SqlParameter
  ''' 
  ''' aspSelectParameters( 0 ) = New SqlParameter( "@MyKey", CInt( intKeyValue ) )
  ''' </code>
  ''' </example>
  Friend Shared Function GetDataSetSort( _
   ByVal strOrderBy As String, _
   ByVal scConnection As SqlConnection, _
   ByVal stTransaction As SqlTransaction, _
   ByVal ParamArray aspParams As SqlParameter()) _
   As DataSet

    Try

      Dim aList As New List(Of String)
      Dim strSQL As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"

      ' *** Add each parameter to the ARRAY to process.
      For Each spParam As SqlParameter In aspParams
        ' The name must start with '@'; this exception is wrapped by the handler below like any
        ' other failure.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If aList.Count > 0 Then strSQL &= " WHERE " & Join(aList.ToArray, " AND ")

      ' ORDER BY must follow the WHERE clause; strOrderBy is raw text and must hold only the sort
      ' list, not the keyword.
      strSQL &= " ORDER BY " & strOrderBy

      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        ' *** Add the parameters to the collection.
        scCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlDataAdapter(scCommand)

          Dim dsDataSet As New DataSet
          sdaAdapter.Fill(dsDataSet, "tLoggingDebug")

          Return dsDataSet

        End Using

      End Using

    Catch oExcept As Threading.ThreadAbortException

      Throw

    Catch oExcept As Exception

      Throw New ApplicationException( _
       "clstLoggingDebug.GetDataSet: " & _
       "Error retrieving data from table ""tLoggingDebug"": " & _
       oExcept.Message, oExcept)

    End Try

  End Function

#End Region ' Overload 4

#Region " Overload 5 "

  ''' <summary>
  ''' Retrieves data from a stored row in the table <c>tLoggingDebug</c>.
  ''' </summary>
  ''' <param name="scConnection">An open <c>SqlConnection</c> object to be used.</param>
  ''' <param name="stTransaction">A <c>SqlTransaction</c> object, or <c>Nothing</c>.</param>
  ''' <param name="aspParams">An array of
  ''' <c>SqlParameter</c>(s) used to <b>SELECT</b> 
  ''' data from the <c>tLoggingDebug</c> table.</param>
  ''' <returns>
  ''' A <c>DataSet</c> containing one <c>DataTable</c> named as the source table in the <c>DataBase</c>.
  ''' </returns>
  ''' <remarks>
  ''' <para>
  ''' This method is provided if other tables will later be related to <c>tLoggingDebug</c> as
  ''' master-detail and DataSet functionality is desired.
  ''' </para><para>
  ''' <paramref name="aspParams" /> contains the set of <c>SqlParameter</c>(s)
  ''' to be used for selecting data from the <c>tLoggingDebug</c> table. It is
  ''' populated when the routine is called, and contains parameter values to 
  ''' use in the query.
  ''' </para><para>
  ''' If the <c>SqlParameter</c>.<c>Value</c> is a <c>String</c>, then the <c>LIKE</c> operator
  ''' is used in the <b>WHERE</b> clause. For any other data type, the equality operator (<c>  =  </c>)
  ''' is used.
  ''' </para>
  ''' <note type="caution">
  ''' You must supply the <c>ParameterName</c> and <c>Value</c> for each <c>SqlParameter</c> in the array.
  ''' </note>
  ''' </remarks>
  ''' <example>
  ''' <code>
  ''' ' *** Define this SqlParameter array in the calling code.
  ''' Dim aspSelectParameters( 0 ) As SqlParameter
  ''' 
  ''' aspSelectParameters( 0 ) = New SqlParameter( "@MyKey", CInt( intKeyValue ) )
  ''' </code>
  ''' </example>
  Friend Shared Function GetDataSetLike( _
   ByVal scConnection As SqlConnection, _
   ByVal stTransaction As SqlTransaction, _
   ByVal ParamArray aspParams As SqlParameter()) _
   As DataSet

    Try

      Dim alstWhere As New List(Of String)
      Dim strSQL As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"

      ' *** Add each parameter to the ARRAY to process.
      For Each spParam As SqlParameter In aspParams
        ' The name must start with '@'; this exception is wrapped by the handler below like any
        ' other failure.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' String values use LIKE, so '%' and '_' act as wildcards; every other value, DBNull.Value
        ' included, uses the equality operator.
        If TypeOf spParam.Value Is String Then
          alstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          alstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      ' No parameters means no WHERE clause, and every row comes back.
      If alstWhere.Count > 0 Then strSQL &= " WHERE " & Join(alstWhere.ToArray, " AND ")

      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
        ' *** Add the parameters to the collection.
        scCommand.Parameters.AddRange(aspParams)

        Using sdaAdapter As New SqlDataAdapter(scCommand)

          Dim dsDataSet As New DataSet
          ' The table inside the DataSet is named "tLoggingDebug", so callers find it under the
          ' same name in every DataSet overload.
          sdaAdapter.Fill(dsDataSet, "tLoggingDebug")

          Return dsDataSet

        End Using

      End Using

    Catch oExcept As Threading.ThreadAbortException

      Throw

    Catch oExcept As Exception

      Throw New ApplicationException( _
       "clstLoggingDebug.GetDataSet: " & _
       "Error retrieving data from table ""tLoggingDebug"": " & _
       oExcept.Message, oExcept)

    End Try

  End Function

#End Region ' Overload 5

#End Region ' GetDataSet

#End Region ' SELECT

End Class
