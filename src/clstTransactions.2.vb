' Data-access routines for the tTransactions table in SQL Server. Update overloads write columns
' of one row chosen by TransactionID, and the GetDataRow and GetDataTable variants read the ten
' columns, with optional equality or LIKE filters and ordering. The Update overloads run on a
' connection, and optionally a transaction, supplied by the caller. Every read opens its own
' connection from mdlStartUp.gConnectionString and closes it before returning. The ParamArray
' overloads share one convention: each SqlParameter name, without its leading '@', is used as the
' column name, so the parameters both shape the SQL text and supply its values. Failures other
' than ThreadAbortException are rethrown as an ApplicationException whose message names the class
' and the table, with the original kept as the inner exception.
Option Strict On
Option Explicit On

Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Reflection


Partial Friend NotInheritable Class clstTransactions

  ''' <summary>
  ''' Updates only the columns named by the supplied parameters, in the row whose TransactionID
  ''' matches, outside any transaction on the caller's connection. The connection must already be
  ''' open, since this method neither opens nor closes it.
  ''' </summary>
  Friend Shared Sub Update _
  ( _
    ByVal scConnection As SqlConnection, _
    ByVal guidTransactionID As Guid, _
    ByVal ParamArray aspParams() As SqlParameter _
  )
    Dim strUpdate As String
    Dim strSet As New List(Of String)
    Dim spCurrent As SqlParameter
    ' Ensure that we start each parameter name with an at symbol. Build SET clause.

    Try

      ' Each parameter name doubles as a column name, so callers must name parameters exactly
      ' after tTransactions columns. With an empty array the SET list is empty, the server rejects
      ' the statement, and the error surfaces as the wrapped ApplicationException below.
      For Each spCurrent In aspParams
        If Not spCurrent.ParameterName.StartsWith("@") Then
          ' This throw is inside the Try, so the general Catch below wraps it again. Callers see
          ' it as the inner exception of the "Error updating record" exception.
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
        End If
        ' Example: a parameter named "@TransactionComment" yields "[TransactionComment] =
        ' @TransactionComment", because only leading '@' characters are stripped for the column
        ' part.
        strSet.Add("[" & spCurrent.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
      Next

      ' Assignments are joined with ", " and the row is chosen by the @TransactionID parameter
      ' added below. For two parameters A and B the text reads "UPDATE [tTransactions] SET [A] =
      ' @A, [B] = @B WHERE [TransactionID] = @TransactionID".
      strUpdate = "UPDATE [tTransactions] SET " & _
          String.Join(", ", strSet.ToArray()) & _
          " WHERE [TransactionID] = @TransactionID"

      Using cmUpdate As New SqlCommand(strUpdate, scConnection)
        ' The key parameter is typed explicitly as UniqueIdentifier to match the key column rather
        ' than letting ADO.NET infer the type.
        cmUpdate.Parameters.Add("@TransactionID", SqlDbType.UniqueIdentifier).Value = guidTransactionID
        ' The caller's SqlParameter objects are attached directly. A SqlParameter can belong to
        ' only one parameter collection at a time, so each call needs fresh parameter objects.
        cmUpdate.Parameters.AddRange(aspParams)
        ' The affected-row count is not checked, so an unknown guidTransactionID completes with no
        ' change and no error.
        cmUpdate.ExecuteNonQuery()
      End Using

    Catch eError As System.Threading.ThreadAbortException

      ' Rethrown unchanged so that a thread abort is not reported as a data error by the general
      ' handler below.
      Throw

    Catch eError As Exception

      ' Connection, SQL and name-validation failures alike are wrapped with the table name, and
      ' the original exception is kept as InnerException.
      Throw New ApplicationException("clstTransactions.Update: Error updating record in table ""tTransactions"": " & eError.Message, eError)

    End Try

  End Sub


  ''' <summary>
  ''' Overwrites all nine non-key columns of the row identified by guidTransactionID in one
  ''' statement. The statement is enlisted in the caller's transaction so it commits or rolls back
  ''' with the caller's other work, which means stTransaction must belong to scConnection.
  ''' </summary>
  Friend Shared Sub Update _
  ( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal guidTransactionID As Guid, _
    ByVal dtTransactionDateTime As Date, _
    ByVal decTransactionTypeID As Decimal, _
    ByVal blnTransactionIsActive As Boolean, _
    ByVal dtTransactionDate As Date, _
    ByVal strTransactionComment As String, _
    ByVal blnTransactionIsImported As Boolean, _
    ByVal decContactID As Decimal, _
    ByVal decAbsentTypeID As Nullable(Of Decimal), _
    ByVal blnTransactionsIsSent As Nullable(Of Boolean) _
  )
    Dim strUpdate As String

    Try

      ' The SET list is fixed, so every column is written on each call. A caller that wants to
      ' keep a column's value must pass its current value back in.
      strUpdate = _
        "UPDATE [tTransactions] SET " & _
          "[TransactionDateTime] = @TransactionDateTime, " & _
          "[TransactionTypeID] = @TransactionTypeID, " & _
          "[TransactionIsActive] = @TransactionIsActive, " & _
          "[TransactionDate] = @TransactionDate, " & _
          "[TransactionComment] = @TransactionComment, " & _
          "[TransactionIsImported] = @TransactionIsImported, " & _
          "[ContactID] = @ContactID, " & _
          "[AbsentTypeID] = @AbsentTypeID, " & _
          "[TransactionsIsSent] = @TransactionsIsSent " & _
        "WHERE [TransactionID] = @TransactionID"

      ' Passing stTransaction is required while the connection has a pending local transaction,
      ' because SqlClient refuses to execute a command on such a connection without it.
      Using cmUpdate As New SqlCommand(strUpdate, scConnection, stTransaction)
        cmUpdate.Parameters.Add("@TransactionID", SqlDbType.UniqueIdentifier).Value = guidTransactionID
        cmUpdate.Parameters.Add("@TransactionDateTime", SqlDbType.DateTime).Value = dtTransactionDateTime
        cmUpdate.Parameters.Add("@TransactionTypeID", SqlDbType.Decimal).Value = decTransactionTypeID
        cmUpdate.Parameters.Add("@TransactionIsActive", SqlDbType.Bit).Value = blnTransactionIsActive
        cmUpdate.Parameters.Add("@TransactionDate", SqlDbType.DateTime).Value = dtTransactionDate
        cmUpdate.Parameters.Add("@TransactionComment", SqlDbType.VarChar).Value = strTransactionComment
        cmUpdate.Parameters.Add("@TransactionIsImported", SqlDbType.Bit).Value = blnTransactionIsImported
        cmUpdate.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = decContactID

        ' Nullable arguments are mapped explicitly. With no value the column is set to SQL NULL
        ' through DBNull.Value; with a value, the boxed Nullable becomes its underlying Decimal.
        If Not decAbsentTypeID.HasValue Then
          cmUpdate.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = DBNull.Value
        Else
          cmUpdate.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = decAbsentTypeID
        End If
        ' TransactionsIsSent uses the same mapping: Nothing writes NULL, while True or False
        ' writes bit 1 or 0.
        If Not blnTransactionsIsSent.HasValue Then
          cmUpdate.Parameters.Add("@TransactionsIsSent", SqlDbType.Bit).Value = DBNull.Value
        Else
          cmUpdate.Parameters.Add("@TransactionsIsSent", SqlDbType.Bit).Value = blnTransactionsIsSent
        End If

        ' As in the first overload, a zero row count passes silently, so a missing row leaves the
        ' caller's transaction otherwise unaffected.
        cmUpdate.ExecuteNonQuery()
      
      End Using

    Catch eError As System.Threading.ThreadAbortException

      Throw

    Catch eError As Exception

      Throw New ApplicationException("clstTransactions.Update: Error updating record in table ""tTransactions"": " & eError.Message, eError)

    End Try

  End Sub

  ''' <summary>
  ''' Builds the SET clause dynamically as the connection-only overload does, but enlists the
  ''' command in stTransaction so that several partial updates can share one commit.
  ''' </summary>
  Friend Shared Sub Update _
  ( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal guidTransactionID As Guid, _
    ByVal ParamArray aspParams() As SqlParameter _
  )
    Dim strUpdate As String
    Dim strSet As New List(Of String)
    Dim spCurrent As SqlParameter
    ' Ensure that we start each parameter name with an at symbol. Build SET clause.

    Try

      ' The same name-to-column rule applies: "@ContactID" updates [ContactID], and a name without
      ' '@' stops the update before any SQL is sent.
      For Each spCurrent In aspParams
        If Not spCurrent.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
        End If
        strSet.Add("[" & spCurrent.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
      Next

      strUpdate = "UPDATE [tTransactions] SET " & _
          String.Join(", ", strSet.ToArray()) & _
          " WHERE [TransactionID] = @TransactionID"

      Using cmUpdate As New SqlCommand(strUpdate, scConnection, stTransaction)
        cmUpdate.Parameters.Add("@TransactionID", SqlDbType.UniqueIdentifier).Value = guidTransactionID
        cmUpdate.Parameters.AddRange(aspParams)
        cmUpdate.ExecuteNonQuery()
      End Using

    Catch eError As System.Threading.ThreadAbortException

      Throw

    Catch eError As Exception

      Throw New ApplicationException("clstTransactions.Update: Error updating record in table ""tTransactions"": " & eError.Message, eError)

    End Try

  End Sub


#Region " Data Retrieval Routines "

  ''' <summary>
  ''' Returns the first row the server yields from the whole table, or Nothing when the table is
  ''' empty. With no ORDER BY, no particular row is guaranteed to come first.
  ''' </summary>
  Friend Shared Function GetDataRow() As DataRow

    Dim drReturn As DataRow = Nothing
    Dim strSelect As String

    Try

      strSelect = _
        "SELECT " & _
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

      ' Each read opens a short-lived connection of its own from the shared connection string, so
      ' reads never take part in a caller's SqlTransaction.
      Using scConnection As New SqlConnection(mdlStartUp.gConnectionString)
        scConnection.Open()
        Using cmSelect As New SqlCommand(strSelect, scConnection)
          Using daAdapter As New SqlDataAdapter(cmSelect)
            Using dtTable As New DataTable("tTransactions")
              ' Fill creates the columns from the result set and loads every returned row, even
              ' though only the first one is kept.
              daAdapter.Fill(dtTable)
              ' Rows(0) is the first row in the order the server returned them, and any further
              ' rows are ignored.
              If dtTable.Rows.Count > 0 Then
                drReturn = dtTable.Rows(0)
              End If
            End Using
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch eError As System.Threading.ThreadAbortException

      Throw

    Catch eError As Exception

      Throw New ApplicationException("clstTransactions.GetDataRow: Error retrieving data from table ""tTransactions"": " & eError.Message, eError)

    End Try

    Return drReturn

  End Function

  ''' <summary>
  ''' Returns the first row that matches every supplied parameter by equality, or Nothing if none
  ''' match. With no parameters it behaves like the parameterless overload.
  ''' </summary>
  Friend Shared Function GetDataRow _
  ( _
    ByVal ParamArray aspParams() As SqlParameter _
  ) As DataRow

    Dim drReturn As DataRow = Nothing
    Dim lstWhere As List(Of String)
    Dim spCurrent As SqlParameter
    Dim strSelect As String

    Try

      lstWhere = New List(Of String)

      strSelect = _
        "SELECT " & _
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

      ' Ensure that we start each parameter name with an at symbol. Build where clause.

      For Each spCurrent In aspParams
        If Not spCurrent.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
        End If
        ' Example: "@ContactID" with value 12 and "@TransactionIsActive" with True produce two
        ' conditions, joined below into "WHERE [ContactID] = @ContactID AND [TransactionIsActive]
        ' = @TransactionIsActive".
        lstWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
      Next

      ' Add where clause if we have one.

      If lstWhere.Count > 0 Then
        ' Join here is the Visual Basic Strings.Join. The conditions are combined with AND, so
        ' each added parameter narrows the result.
        strSelect &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
      End If

      Using scConnection As New SqlConnection(mdlStartUp.gConnectionString)
        scConnection.Open()
        Using cmSelect As New SqlCommand(strSelect, scConnection)
          ' The same parameter objects whose names built the WHERE clause now supply its values,
          ' so the names in the text and in the collection agree.
          cmSelect.Parameters.AddRange(aspParams)
          Using daAdapter As New SqlDataAdapter(cmSelect)
            Using dtTable As New DataTable("tTransactions")
              daAdapter.Fill(dtTable)
              If dtTable.Rows.Count > 0 Then
                drReturn = dtTable.Rows(0)
              End If
            End Using
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch eError As System.Threading.ThreadAbortException

      Throw

    Catch eError As Exception

      Throw New ApplicationException("clstTransactions.GetDataRow: Error retrieving data from table ""tTransactions"": " & eError.Message, eError)

    End Try

    Return drReturn

  End Function

  ''' <summary>
  ''' Works like the filtered GetDataRow, except that string-valued parameters match with LIKE. The
  ''' caller supplies any wildcards in the value, such as "%late%"; a string without wildcards
  ''' behaves much like a plain comparison.
  ''' </summary>
  Friend Shared Function GetDataRowLike _
  ( _
    ByVal ParamArray aspParams() As SqlParameter _
  ) As DataRow

    Dim drReturn As DataRow = Nothing
    Dim lstWhere As List(Of String)
    Dim spCurrent As SqlParameter
    Dim strSelect As String

    Try

      lstWhere = New List(Of String)

      strSelect = _
        "SELECT " & _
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

      ' Ensure that we start each parameter name with an at symbol. Build where clause.

      For Each spCurrent In aspParams
        If Not spCurrent.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
        End If

        ' The choice depends on the runtime type of Value at call time. A String selects LIKE,
        ' while numbers, dates, Guids, Booleans or DBNull.Value select "=". For instance,
        ' "@TransactionComment" set to "Sick%" gives "[TransactionComment] LIKE
        ' @TransactionComment", and "@ContactID" set to 7D gives "[ContactID] = @ContactID".
        If TypeOf spCurrent.Value Is String Then
          lstWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
        Else
          lstWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
        End If
      Next

      ' Add where clause if we have one.

      If lstWhere.Count > 0 Then
        strSelect &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
      End If

      Using scConnection As New SqlConnection(mdlStartUp.gConnectionString)
        scConnection.Open()
        Using cmSelect As New SqlCommand(strSelect, scConnection)
          cmSelect.Parameters.AddRange(aspParams)
          Using daAdapter As New SqlDataAdapter(cmSelect)
            Using dtTable As New DataTable("tTransactions")
              daAdapter.Fill(dtTable)
              If dtTable.Rows.Count > 0 Then
                drReturn = dtTable.Rows(0)
              End If
            End Using
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch eError As System.Threading.ThreadAbortException

      Throw

    Catch eError As Exception

      Throw New ApplicationException("clstTransactions.GetDataRow: Error retrieving data from table ""tTransactions"": " & eError.Message, eError)

    End Try

    Return drReturn

  End Function


  ''' <summary>
  ''' Fetches a row by its TransactionID value and returns Nothing when no transaction has that ID.
  ''' </summary>
  Friend Shared Function GetDataRow _
  ( _
    ByVal guidTransactionID As Guid _
  ) As DataRow

    Dim drReturn As DataRow = Nothing
    Dim strSelect As String

    Try

      strSelect = _
          "SELECT " & _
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

      Using scConnection As New SqlConnection(mdlStartUp.gConnectionString)
        scConnection.Open()
        Using cmSelect As New SqlCommand(strSelect, scConnection)

          ' AddWithValue infers SqlDbType.UniqueIdentifier from the Guid argument, so no explicit
          ' type is given here.
          cmSelect.Parameters.AddWithValue("@TransactionID", guidTransactionID)

          Using daAdapter As New SqlDataAdapter(cmSelect)
            Using dtTable As New DataTable("tTransactions")
              daAdapter.Fill(dtTable)
              If dtTable.Rows.Count > 0 Then
                drReturn = dtTable.Rows(0)
              End If
            End Using
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch eError As System.Threading.ThreadAbortException

      Throw

    Catch eError As Exception

      Throw New ApplicationException("clstTransactions.GetDataRow: Error retrieving data from table ""tTransactions"": " & eError.Message, eError)

    End Try

    Return drReturn

  End Function

  ''' <summary>
  ''' Returns every row of the table. An empty table yields a DataTable with the columns and zero
  ''' rows, not Nothing.
  ''' </summary>
  Friend Shared Function GetDataTable() As DataTable

    Dim dtReturn As DataTable
    Dim strSelect As String

    Try

      strSelect = _
          "SELECT " & _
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

      Using scConnection As New SqlConnection(mdlStartUp.gConnectionString)
        scConnection.Open()
        Using cmSelect As New SqlCommand(strSelect, scConnection)
          Using daAdapter As New SqlDataAdapter(cmSelect)
            ' The table is created inside the Using blocks but outlives them, because only the
            ' adapter, command and connection are disposed.
            dtReturn = New DataTable("tTransactions")
            daAdapter.Fill(dtReturn)
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch eError As System.Threading.ThreadAbortException

      Throw

    Catch eError As Exception

      Throw New ApplicationException("clstTransactions.GetDataTable: Error retrieving data from table ""tTransactions"": " & eError.Message, eError)

    End Try

    Return dtReturn

  End Function

  ''' <summary>
  ''' Returns all rows ordered by strOrderBy, which is appended verbatim after ORDER BY and so must
  ''' be valid SQL, for example "[TransactionDate] DESC, [ContactID]". An empty string leaves a bare
  ''' ORDER BY, which the server rejects.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As DataTable

    Dim dtReturn As DataTable
    Dim strSelect As String

    Try

      strSelect = _
          "SELECT " & _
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
              "ORDER BY " & strOrderBy

      Using scConnection As New SqlConnection(mdlStartUp.gConnectionString)
        scConnection.Open()
        Using cmSelect As New SqlCommand(strSelect, scConnection)
          Using daAdapter As New SqlDataAdapter(cmSelect)
            dtReturn = New DataTable("tTransactions")
            daAdapter.Fill(dtReturn)
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch eError As System.Threading.ThreadAbortException

      Throw

    Catch eError As Exception

      Throw New ApplicationException("clstTransactions.GetDataTable: Error retrieving data from table ""tTransactions"": " & eError.Message, eError)

    End Try

    Return dtReturn

  End Function

  ''' <summary>
  ''' Returns all rows that match every supplied parameter by equality, using the same
  ''' name-to-column convention as the filtered GetDataRow. With no parameters every row is
  ''' returned.
  ''' </summary>
  Friend Shared Function GetDataTable _
  ( _
    ByVal ParamArray aspParams() As SqlParameter _
  ) As DataTable

    Dim dtReturn As DataTable
    Dim lstWhere As List(Of String)
    Dim spCurrent As SqlParameter
    Dim strSelect As String

    Try

      lstWhere = New List(Of String)

      strSelect = _
          "SELECT " & _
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

      ' Ensure that we start each parameter name with an at symbol. Build where clause.

      For Each spCurrent In aspParams
        If Not spCurrent.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
        End If
        lstWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
      Next

      ' Add where clause if we have one.

      If lstWhere.Count > 0 Then
        strSelect &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
      End If

      Using scConnection As New SqlConnection(mdlStartUp.gConnectionString)
        scConnection.Open()
        Using cmSelect As New SqlCommand(strSelect, scConnection)
          cmSelect.Parameters.AddRange(aspParams)
          Using daAdapter As New SqlDataAdapter(cmSelect)
            dtReturn = New DataTable("tTransactions")
            daAdapter.Fill(dtReturn)
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch eError As System.Threading.ThreadAbortException

      Throw

    Catch eError As Exception

      Throw New ApplicationException("clstTransactions.GetDataTable: Error retrieving data from table ""tTransactions"": " & eError.Message, eError)

    End Try

    Return dtReturn

  End Function

  ''' <summary>
  ''' Combines the equality filter with caller-supplied ORDER BY text, which is appended verbatim
  ''' just as in the single-argument GetDataTableSort.
  ''' </summary>
  Friend Shared Function GetDataTableSort _
  ( _
    ByVal strOrderBy As String, _
    ByVal ParamArray aspParams() As SqlParameter _
  ) As DataTable

    Dim dtReturn As DataTable
    Dim lstWhere As List(Of String)
    Dim spCurrent As SqlParameter
    Dim strSelect As String

    Try

      lstWhere = New List(Of String)

      strSelect = _
          "SELECT " & _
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

      ' Ensure that we start each parameter name with an at symbol. Build where clause.

      For Each spCurrent In aspParams
        If Not spCurrent.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
        End If
        lstWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
      Next

      ' Add where clause if we have one.

      If lstWhere.Count > 0 Then
        ' The WHERE clause must be appended before ORDER BY because SQL requires that clause
        ' order. For example: "... WHERE [ContactID] = @ContactID ORDER BY [TransactionDate]".
        strSelect &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
      End If

      ' Add order by clause for sort.

      strSelect &= " ORDER BY " & strOrderBy

      Using scConnection As New SqlConnection(mdlStartUp.gConnectionString)
        scConnection.Open()
        Using cmSelect As New SqlCommand(strSelect, scConnection)
          cmSelect.Parameters.AddRange(aspParams)
          Using daAdapter As New SqlDataAdapter(cmSelect)
            dtReturn = New DataTable("tTransactions")
            daAdapter.Fill(dtReturn)
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch eError As System.Threading.ThreadAbortException

      Throw

    Catch eError As Exception

      Throw New ApplicationException("clstTransactions.GetDataTable: Error retrieving data from table ""tTransactions"": " & eError.Message, eError)

    End Try

    Return dtReturn

  End Function

  ''' <summary>
  ''' Returns all rows matching the filter, where string values match with LIKE and other values
  ''' with "=", as in GetDataRowLike. Zero matches give an empty table.
  ''' </summary>
  Friend Shared Function GetDataTableLike _
  ( _
    ByVal ParamArray aspParams() As SqlParameter _
  ) As DataTable

    Dim dtReturn As DataTable
    Dim lstWhere As List(Of String)
    Dim spCurrent As SqlParameter
    Dim strSelect As String

    Try

      lstWhere = New List(Of String)

      strSelect = _
          "SELECT " & _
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

      ' Ensure that we start each parameter name with an at symbol. Build where clause.

      For Each spCurrent In aspParams
        If Not spCurrent.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
        End If

        ' The same runtime-type test applies. For example, "@TransactionComment" with the value
        ' "%" matches every row whose comment is not NULL.
        If TypeOf spCurrent.Value Is String Then
          lstWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
        Else
          lstWhere.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
        End If
      Next

      ' Add where clause if we have one.

      If lstWhere.Count > 0 Then
        strSelect &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
      End If

      Using scConnection As New SqlConnection(mdlStartUp.gConnectionString)
        scConnection.Open()
        Using cmSelect As New SqlCommand(strSelect, scConnection)
          cmSelect.Parameters.AddRange(aspParams)
          Using daAdapter As New SqlDataAdapter(cmSelect)
            dtReturn = New DataTable("tTransactions")
            daAdapter.Fill(dtReturn)
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch eError As System.Threading.ThreadAbortException

      Throw

    Catch eError As Exception

      Throw New ApplicationException("clstTransactions.GetDataTable: Error retrieving data from table ""tTransactions"": " & eError.Message, eError)

    End Try

    Return dtReturn

  End Function

#End Region

End Class
