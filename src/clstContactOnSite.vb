' Reads and updates rows of the tContactOnSite table through ADO.NET. Update runs on a connection
' and optional transaction that the caller supplies. The read methods each open their own
' connection from gConnectionString, fill a DataTable with the same six columns and either return
' the whole table or its first row. The filtered overloads build their WHERE clause from the names
' of the SqlParameter objects passed in. Each parameter name, without its '@', must match a column
' name. Errors other than ThreadAbortException come back as ApplicationException, with the method
' name in the message and the original exception as the inner exception.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clstContactOnSite

	''' <summary>
	'''	Update an existing record in tContactOnSite
	''' </summary>
	''' <param name="scConnection">Connection to SQL Server</param>
	''' <param name="stTransaction">Transaction [use Nothing for manual control]</param>
	''' <param name="decContactOnSiteID">Unique ID: Primary Key</param>
	''' <param name="aspParams">Parameter Array of updatable fields</param>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
			ByVal decContactOnSiteID As Decimal, _
			ByVal ParamArray aspParams As SqlParameter())
		'Build column / parameter pairs for SQL UPDATE command
		'e.g. "Column1 = @Param1, Column2 = @Param2,Column3 = @Param3"
		Dim lstPairs As New System.Collections.Generic.List(Of String)
		Dim spParam As SqlParameter
		Try
			For Each spParam In aspParams
				' Every parameter name must start with '@'. The SQL text uses the name as written
				' and derives the column name from it, so a bare name could not produce both.
				If (Not spParam.ParameterName.StartsWith("@")) Then
					Throw New System.ApplicationException( _
					"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The column is the parameter name with its leading '@' removed, so callers choose
				' which columns to set by how they name the parameters. For example, @ContactID
				' and @ContactOnSiteIsActive give "[ContactID] = @ContactID,
				' [ContactOnSiteIsActive] = @ContactOnSiteIsActive".
				lstPairs.Add("[" & spParam.ParameterName.TrimStart(CChar("@")) & "] = " & spParam.ParameterName)
			Next spParam

			' With the two parameters above, the final text is "UPDATE [tContactOnSite] SET
			' [ContactID] = @ContactID, [ContactOnSiteIsActive] = @ContactOnSiteIsActive WHERE
			' [ContactOnSiteID] = @ContactOnSiteID".
			Dim strSqlSet As String = String.Join(", ", lstPairs.ToArray)
			Dim strSQL As String = "UPDATE [tContactOnSite] SET " _
					 & strSqlSet _
					 & " WHERE [ContactOnSiteID] = @ContactOnSiteID"
			' The command uses the caller's connection and does not open or close it, so
			' scConnection must already be open. When stTransaction is not Nothing, the update
			' commits or rolls back with the rest of that transaction.
			Using cmdUpdate As New SqlCommand(strSQL, scConnection, stTransaction)
				'Add parameters
				cmdUpdate.Parameters.Add("@ContactOnSiteID", SqlDbType.Decimal).Value = decContactOnSiteID
				' The key parameter is typed explicitly as Decimal. The caller's parameters are
				' then attached unchanged, so their types and values are whatever the caller set
				' on them.
				cmdUpdate.Parameters.AddRange(aspParams)

				'Run the query
				cmdUpdate.ExecuteNonQuery()
			End Using

		Catch ex As ThreadAbortException
			' A thread abort is rethrown as it is rather than wrapped, so callers still see a
			' ThreadAbortException.
			Throw
		Catch ex As Exception
			' Any other failure, including the missing-'@' check above, becomes an
			' ApplicationException. The original exception is kept as the inner exception for
			' diagnosis.
			Throw New System.ApplicationException( _
			   "clstContactOnSite.Update: Error updating record in table ""tContactOnSite"": " & ex.Message, ex)
		End Try
	End Sub

#Region "GetDataRow / GetDataTable"

	''' <summary>
	''' Populate a DataRow from tContactOnSite
	''' </summary>
	''' <returns>DataRow</returns>
	Friend Shared Function GetDataRow() As DataRow
		Dim drReturn As DataRow = Nothing
		Try
			' There is no WHERE or ORDER BY, so the row returned below is simply the first one the
			' server sends back.
			Dim strSQL As String = "SELECT" & _
					" [ContactOnSiteID]" & _
					", [ContactOnSiteDate]" & _
					", [ContactID]" & _
					", [ContactOnSiteIsOnSite]" & _
					", [ContactOnSiteIsActive]" & _
					", [ContactOnSiteLeftSiteDate]" & _
					" FROM [tContactOnSite]"
			' Each read method opens and disposes its own connection, so none of them takes part
			' in a caller's transaction.
			Using cnSQL As New SqlConnection(gConnectionString)
				'Try to open the database and read in the data
				cnSQL.Open()
				Using cmdSQL As New SqlCommand(strSQL, cnSQL)
					Using daData As New SqlDataAdapter(cmdSQL)
						Using dt As New DataTable("tContactOnSite")
							daData.Fill(dt)
							' An empty table leaves drReturn as Nothing, so callers must check for
							' Nothing before reading columns.
							If (dt.Rows.Count > 0) Then
								drReturn = dt.Rows(0)
							End If
						End Using
					End Using
				End Using
				cnSQL.Close()
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException( _
				"clstContactOnSite.GetDataRow: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
		End Try
		' On success this returns either the first row or Nothing. On failure the Catch blocks
		' throw, so the method never returns a partial result.
		Return drReturn
	End Function

	''' <summary>
	''' Populate a DataRow from tContactOnSite with a WHERE clause
	''' </summary>
	''' <param name="aspParams">Parameter Array for a WHERE clause based on the parameters passed</param>
	''' <returns>DataRow</returns>
	Friend Shared Function GetDataRow(ByVal ParamArray aspParams As SqlParameter()) As DataRow
		Dim drReturn As DataRow = Nothing
		Try
			Dim lstPairs As New System.Collections.Generic.List(Of String)
			Dim strSQL As String = "SELECT" & _
					" [ContactOnSiteID]" & _
					", [ContactOnSiteDate]" & _
					", [ContactID]" & _
					", [ContactOnSiteIsOnSite]" & _
					", [ContactOnSiteIsActive]" & _
					", [ContactOnSiteLeftSiteDate]" & _
					" FROM [tContactOnSite]"
			Dim spParam As SqlParameter
			For Each spParam In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then
					Throw New System.ApplicationException( _
					"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Trim strips '@' from both ends of the name, so "@ContactID" maps to the column
				' [ContactID].
				lstPairs.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
			Next spParam
			' With no parameters, no WHERE clause is added. The query then reads the whole table
			' and returns its first row, the same as the parameterless overload.
			If (lstPairs.Count > 0) Then
				' The conditions are joined with AND, so a row must match every parameter. For
				' example, @ContactID and @ContactOnSiteIsActive give "WHERE [ContactID] =
				' @ContactID AND [ContactOnSiteIsActive] = @ContactOnSiteIsActive".
				strSQL &= " WHERE " & Join(lstPairs.ToArray, " AND ")
			End If
			Using cnSQL As New SqlConnection(gConnectionString)
				cnSQL.Open()
				Using cmdSQL As New SqlCommand(strSQL, cnSQL)
					' The same parameter objects that named the columns now supply the values, so
					' each name in the text has a matching value.
					cmdSQL.Parameters.AddRange(aspParams)
					Using daData As New SqlDataAdapter(cmdSQL)
						Using dt As New DataTable("tContactOnSite")
							daData.Fill(dt)
							If (dt.Rows.Count > 0) Then
								drReturn = dt.Rows(0)
							End If
						End Using
					End Using
				End Using
				cnSQL.Close()
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException( _
				"clstContactOnSite.GetDataRow: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
		End Try
		Return drReturn
	End Function

	''' <summary>
	''' Populate a DataRow from tContactOnSite with a WHERE LIKE clause
	''' </summary>
	''' <param name="aspParams">Parameter Array for a WHERE LIKE clause based on the parameters passed</param>
	''' <returns>DataRow</returns>
	Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams As SqlParameter()) As DataRow
		Dim drReturn As DataRow = Nothing
		Try
			Dim lstPairs As New System.Collections.Generic.List(Of String)
			Dim strSQL As String = "SELECT" & _
					" [ContactOnSiteID]" & _
					", [ContactOnSiteDate]" & _
					", [ContactID]" & _
					", [ContactOnSiteIsOnSite]" & _
					", [ContactOnSiteIsActive]" & _
					", [ContactOnSiteLeftSiteDate]" & _
					" FROM [tContactOnSite]"
			Dim spParam As SqlParameter
			For Each spParam In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then
					Throw New System.ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				ElseIf (TypeOf spParam.Value Is String) Then
					lstPairs.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
				Else
					' Values that are not strings, including numbers, dates, booleans and DBNull,
					' are compared with "=".
					lstPairs.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
				End If
			Next spParam
			If (lstPairs.Count > 0) Then
				strSQL &= " WHERE " & Join(lstPairs.ToArray, " AND ")
			End If
			Using cnSQL As New SqlConnection(gConnectionString)
				cnSQL.Open()
				Using cmdSQL As New SqlCommand(strSQL, cnSQL)
					cmdSQL.Parameters.AddRange(aspParams)
					Using daData As New SqlDataAdapter(cmdSQL)
						Using dt As New DataTable("tContactOnSite")
							daData.Fill(dt)
							If (dt.Rows.Count > 0) Then
								drReturn = dt.Rows(0)
							End If
						End Using
					End Using
				End Using
				cnSQL.Close()
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			' This message names GetDataRow, so a failure here reads the same as one from the
			' GetDataRow overloads.
			Throw New System.ApplicationException( _
				"clstContactOnSite.GetDataRow: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
		End Try
		Return drReturn
	End Function

	''' <summary>
	''' Populate a DataRow from tContactOnSite with a WHERE to get a specific record
	''' </summary>
	''' <param name="decContactOnSiteID">Unique ID: Primary Key</param>
	''' <returns>DataRow</returns> 
	Friend Shared Function GetDataRow(ByVal decContactOnSiteID As Decimal) As DataRow
		Dim drReturn As DataRow = Nothing
		Try
			Dim strSQL As String = "SELECT" & _
					" [ContactOnSiteID]" & _
					", [ContactOnSiteDate]" & _
					", [ContactID]" & _
					", [ContactOnSiteIsOnSite]" & _
					", [ContactOnSiteIsActive]" & _
					", [ContactOnSiteLeftSiteDate]" & _
					" FROM [tContactOnSite]" & _
						   " WHERE [ContactOnSiteID] = @ContactOnSiteID"
			Using cnSQL As New SqlConnection(gConnectionString)
				'Try to open the database and read in the data
				cnSQL.Open()
				Using cmdSQL As New SqlCommand(strSQL, cnSQL)
					' AddWithValue infers the SQL type from the .NET Decimal value, which matches
					' the explicit Decimal typing of the key in Update.
					cmdSQL.Parameters.AddWithValue("@ContactOnSiteID", decContactOnSiteID)
					Using daData As New SqlDataAdapter(cmdSQL)
						Using dt As New DataTable("tContactOnSite")
							daData.Fill(dt)
							If (dt.Rows.Count > 0) Then
								' ContactOnSiteID is the key, so at most one row is expected. If
								' no row has that ID, the method returns Nothing.
								drReturn = dt.Rows(0)
							End If
						End Using
					End Using
				End Using
				cnSQL.Close()
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException( _
				"clstContactOnSite.GetDataRow: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
		End Try
		Return drReturn
	End Function

	''' <summary>
	''' Populate a DataTable from tContactOnSite
	''' </summary>
	''' <returns>DataTable</returns>
	Friend Shared Function GetDataTable() As DataTable
		Try
			Dim strSQL As String = "SELECT" & _
					" [ContactOnSiteID]" & _
					", [ContactOnSiteDate]" & _
					", [ContactID]" & _
					", [ContactOnSiteIsOnSite]" & _
					", [ContactOnSiteIsActive]" & _
					", [ContactOnSiteLeftSiteDate]" & _
					" FROM [tContactOnSite]"
			Using cnSQL As New SqlConnection(gConnectionString)
				'Try to open the database and read in the data
				cnSQL.Open()
				Using cmdSQL As New SqlCommand(strSQL, cnSQL)
					Using daData As New SqlDataAdapter(cmdSQL)
						' Assigning to the function name sets the return value. The filled table,
						' empty if no rows exist, is returned when the method ends without an
						' exception.
						GetDataTable = New DataTable("tContactOnSite")
						daData.Fill(GetDataTable)
					End Using
				End Using
				cnSQL.Close()
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException( _
				"clstContactOnSite.GetDataTable: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Populate a DataTable, sorted as specified, from tContactOnSite
	''' </summary>
	''' <param name="strOrderBy">ORDER BY clause; separate multiple comma-delimited clauses as necessary</param>
	''' <returns>DataTable</returns>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As DataTable
		Try
			Dim strSQL As String = "SELECT" & _
					" [ContactOnSiteID]" & _
					", [ContactOnSiteDate]" & _
					", [ContactID]" & _
					", [ContactOnSiteIsOnSite]" & _
					", [ContactOnSiteIsActive]" & _
					", [ContactOnSiteLeftSiteDate]" & _
					" FROM [tContactOnSite] ORDER BY " & strOrderBy
			Using cnSQL As New SqlConnection(gConnectionString)
				'Try to open the database and read in the data
				cnSQL.Open()
				Using cmdSQL As New SqlCommand(strSQL, cnSQL)
					Using daData As New SqlDataAdapter(cmdSQL)
						' Rows arrive in the order given by strOrderBy, and Fill appends them in
						' that order.
						GetDataTableSort = New DataTable("tContactOnSite")
						daData.Fill(GetDataTableSort)
					End Using
				End Using
				cnSQL.Close()
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException( _
				"clstContactOnSite.GetDataTable: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Populate a DataTable from tContactOnSite with a WHERE clause
	''' </summary>
	''' <param name="aspParams">Parameter Array for a WHERE clause based on the parameters passed</param>
	''' <returns>DataTable</returns>
	Friend Shared Function GetDataTable(ByVal ParamArray aspParams As SqlParameter()) As DataTable
		Try
			Dim lstPairs As New System.Collections.Generic.List(Of String)
			Dim strSQL As String = "SELECT" & _
					" [ContactOnSiteID]" & _
					", [ContactOnSiteDate]" & _
					", [ContactID]" & _
					", [ContactOnSiteIsOnSite]" & _
					", [ContactOnSiteIsActive]" & _
					", [ContactOnSiteLeftSiteDate]" & _
					" FROM [tContactOnSite]"
			Dim spParam As SqlParameter
			For Each spParam In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then
					Throw New System.ApplicationException( _
					"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstPairs.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
			Next spParam
			If (lstPairs.Count > 0) Then
				' If no parameters are passed, every row in the table is returned.
				strSQL &= " WHERE " & Join(lstPairs.ToArray, " AND ")
			End If
			Using cnSQL As New SqlConnection(gConnectionString)
				cnSQL.Open()
				Using cmdSQL As New SqlCommand(strSQL, cnSQL)
					' Values reach the server as parameters, never as text in the SQL. Only the
					' column names come from the parameter names.
					cmdSQL.Parameters.AddRange(aspParams)
					Using daData As New SqlDataAdapter(cmdSQL)
						GetDataTable = New DataTable("tContactOnSite")
						daData.Fill(GetDataTable)
					End Using
				End Using
				cnSQL.Close()
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException( _
				"clstContactOnSite.GetDataTable: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Populate a DataTable, sorted as specified, from tContactOnSite with a WHERE clause
	''' </summary>
	''' <param name="strOrderBy">ORDER BY clause; separate multiple comma-delimited clauses as necessary</param>
	''' <param name="aspParams">Parameter Array for a WHERE clause based on the parameters passed</param>
	''' <returns>DataTable</returns>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
	   ByVal ParamArray aspParams As SqlParameter()) As DataTable
		Try
			Dim lstPairs As New System.Collections.Generic.List(Of String)
			Dim strSQL As String = "SELECT" & _
					" [ContactOnSiteID]" & _
					", [ContactOnSiteDate]" & _
					", [ContactID]" & _
					", [ContactOnSiteIsOnSite]" & _
					", [ContactOnSiteIsActive]" & _
					", [ContactOnSiteLeftSiteDate]" & _
					" FROM [tContactOnSite]"
			Dim spParam As SqlParameter
			For Each spParam In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then
					Throw New System.ApplicationException( _
				"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				lstPairs.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
			Next spParam
			If (lstPairs.Count > 0) Then
				' WHERE must come before ORDER BY, so the filter is added first and the sort
				' clause follows.
				strSQL &= " WHERE " & Join(lstPairs.ToArray, " AND ")
			End If
			' An example with @ContactID and "[ContactOnSiteDate] DESC" gives "... FROM
			' [tContactOnSite] WHERE [ContactID] = @ContactID ORDER BY [ContactOnSiteDate] DESC".
			strSQL &= " ORDER BY " & strOrderBy
			Using cnSQL As New SqlConnection(gConnectionString)
				cnSQL.Open()
				Using cmdSQL As New SqlCommand(strSQL, cnSQL)
					cmdSQL.Parameters.AddRange(aspParams)
					Using daData As New SqlDataAdapter(cmdSQL)
						GetDataTableSort = New DataTable("tContactOnSite")
						daData.Fill(GetDataTableSort)
					End Using
				End Using
				cnSQL.Close()
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException( _
			"clstContactOnSite.GetDataTable: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Populate a DataTable from tContactOnSite with a WHERE LIKE clause
	''' </summary>
	''' <param name="aspParams">Parameter Array for a WHERE LIKE clause based on the parameters passed</param>
	''' <returns>DataTable</returns>
	Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams As SqlParameter()) As DataTable
		Try
			Dim lstPairs As New System.Collections.Generic.List(Of String)
			Dim strSQL As String = "SELECT" & _
					" [ContactOnSiteID]" & _
					", [ContactOnSiteDate]" & _
					", [ContactID]" & _
					", [ContactOnSiteIsOnSite]" & _
					", [ContactOnSiteIsActive]" & _
					", [ContactOnSiteLeftSiteDate]" & _
					" FROM [tContactOnSite]"
			Dim spParam As SqlParameter
			For Each spParam In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then
					Throw New System.ApplicationException( _
					"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				ElseIf (TypeOf spParam.Value Is String) Then
					lstPairs.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
				Else
					lstPairs.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
				End If
			Next spParam
			If (lstPairs.Count > 0) Then
				' An example: @ContactID = 7 and @ContactOnSiteIsActive = True give "WHERE
				' [ContactID] = @ContactID AND [ContactOnSiteIsActive] = @ContactOnSiteIsActive".
				' A string value would produce LIKE for its column instead.
				strSQL &= " WHERE " & Join(lstPairs.ToArray, " AND ")
			End If
			Using cnSQL As New SqlConnection(gConnectionString)
				cnSQL.Open()
				Using cmdSQL As New SqlCommand(strSQL, cnSQL)
					cmdSQL.Parameters.AddRange(aspParams)
					Using daData As New SqlDataAdapter(cmdSQL)
						GetDataTableLike = New DataTable("tContactOnSite")
						' Unlike GetDataRowLike, which returns only the first row, this returns
						' every matching row.
						daData.Fill(GetDataTableLike)
					End Using
				End Using
				cnSQL.Close()
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException( _
			  "clstContactOnSite.GetDataTable: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Populate a DataTable, sorted as specified, from tContactOnSite with a WHERE LIKE clause
	''' </summary>
	''' <param name="strOrderBy">ORDER BY clause; separate multiple comma-delimited clauses as necessary</param>
	''' <param name="aspParams">Parameter Array for a WHERE LIKE clause based on the parameters passed</param>
	''' <returns>DataTable</returns>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
		 ByVal ParamArray aspParams As SqlParameter()) As DataTable
		Try
			Dim lstPairs As New System.Collections.Generic.List(Of String)
			Dim strSQL As String = "SELECT" & _
					" [ContactOnSiteID]" & _
					", [ContactOnSiteDate]" & _
					", [ContactID]" & _
					", [ContactOnSiteIsOnSite]" & _
					", [ContactOnSiteIsActive]" & _
					", [ContactOnSiteLeftSiteDate]" & _
					" FROM [tContactOnSite]"
			Dim spParam As SqlParameter
			For Each spParam In aspParams
				If (Not spParam.ParameterName.StartsWith("@")) Then
					Throw New System.ApplicationException( _
						"Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				ElseIf (TypeOf spParam.Value Is String) Then
					' String-valued parameters filter with LIKE here as well, before the sort
					' clause is added.
					lstPairs.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] LIKE " & spParam.ParameterName)
				Else
					lstPairs.Add("[" & spParam.ParameterName.Trim(CChar("@")) & "] = " & spParam.ParameterName)
				End If
			Next spParam
			If (lstPairs.Count > 0) Then
				strSQL &= " WHERE " & Join(lstPairs.ToArray, " AND ")
			End If
			' The sort clause is added after any WHERE clause, so the filter and the ordering both
			' apply.
			strSQL &= " ORDER BY " & strOrderBy
			Using cnSQL As New SqlConnection(gConnectionString)
				cnSQL.Open()
				Using cmdSQL As New SqlCommand(strSQL, cnSQL)
					cmdSQL.Parameters.AddRange(aspParams)
					Using daData As New SqlDataAdapter(cmdSQL)
						GetDataTableLikeSort = New DataTable("tContactOnSite")
						' The filled table holds every row that matches, in the order given by
						' strOrderBy.
						daData.Fill(GetDataTableLikeSort)
					End Using
				End Using
				cnSQL.Close()
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New System.ApplicationException( _
			  "clstContactOnSite.GetDataTable: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Populate a DataTable from tContactOnSite with a WHERE to get a specific record
	''' </summary>
	''' <param name="decContactOnSiteID">Unique ID: Primary Key</param>
	''' <returns>DataTable</returns>
	Friend Shared Function GetDataTable(ByVal decContactOnSiteID As Decimal) As DataTable
		Try
			Dim strSQL As String = "SELECT" & _
					" [ContactOnSiteID]" & _
					", [ContactOnSiteDate]" & _
					", [ContactID]" & _
					", [ContactOnSiteIsOnSite]" & _
					", [ContactOnSiteIsActive]" & _
					", [ContactOnSiteLeftSiteDate]" & _
					" FROM [tContactOnSite]" & _
						   " WHERE [ContactOnSiteID] = @ContactOnSiteID"
			Using cnSQL As New SqlConnection(gConnectionString)
				'Try to open the database and read in the data
				cnSQL.Open()
				Using cmdSQL As New SqlCommand(strSQL, cnSQL)
					' The key is sent as a parameter. The result is a table with zero or one row,
					' which lets callers bind it without checking for Nothing.
					cmdSQL.Parameters.AddWithValue("@ContactOnSiteID", decContactOnSiteID)
					Using daData As New SqlDataAdapter(cmdSQL)
						GetDataTable = New DataTable("tContactOnSite")
						daData.Fill(GetDataTable)
					End Using
				End Using
				cnSQL.Close()
			End Using
		Catch ex As ThreadAbortException
			Throw
		Catch ex As Exception
			' Any failure here, including a connection that cannot be opened, is reported with
			' this method's name and keeps the original exception as the inner exception.
			Throw New System.ApplicationException( _
				"clstContactOnSite.GetDataTable: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
		End Try
	End Function

#End Region

End Class
