' Reads rows from the xContacts table into ADO.NET objects through a set of shared query methods
' that all select the same twenty columns. Each method builds its SQL text, opens a new connection
' from gConnectionString, fills a DataSet table named "xContacts" and disposes the connection,
' command and adapter before returning; GetDataRow instead runs on a connection the caller
' supplies. The ParamArray overloads turn each SqlParameter name into an equality or LIKE test on
' the column of the same name, joined with AND. The Sort overloads append a caller-supplied ORDER
' BY after a character check. Every failure except a thread abort is rethrown as an
' ApplicationException that carries the original as its inner exception.
Partial Friend NotInheritable Class clsxContacts

#Region " Class Methods "

	''' <summary>
	''' Returns every row of xContacts, unfiltered and in whatever order the server produces. The
	''' result is a DataSet holding one table named "xContacts", so callers must read it by that
	''' name or by index 0.
	''' </summary>
	Friend Shared Function GetDataSet() As DataSet

		Dim dstDataSet As DataSet
		Try
			' The column list is repeated in every method of this class. A column added or renamed
			' here must be changed in each copy, or the methods will return DataTables of
			' different shapes.
			Dim strSQL As String = "SELECT " & _
								"[ContactID]" & _
								", [ContactCode]" & _
								", [ContactPosition]" & _
								", [ContactFirstName]" & _
								", [ContactLastName]" & _
								", [ContactInitials]" & _
								", [ContactPhone1]" & _
								", [ContactPhone2]" & _
								", [ContactMobile]" & _
								", [ContactFax]" & _
								", [ContactEmail]" & _
								", [ContactNote]" & _
								", [ContactIsActive]" & _
								", [SalutationID]" & _
								", [CompanyID]" & _
								", [DepartmentID]" & _
								", [ContactPicture]" & _
								", [PaymentTypeID]" & _
								", [ContactEmployeeNumber]" & _
								", [ContactEmployeeCode]" & _
							" FROM [xContacts]"

			' The connection is opened explicitly before Fill. The adapter therefore leaves it
			' open, and the Using block closes and releases it even when Fill throws.
			Using scConnection As New SqlClient.SqlConnection(gConnectionString)
				'get a configured DbCommand object
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

					'create the DataAdapter & DataSet
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						dstDataSet = New DataSet
						' Fill creates the "xContacts" table in the new DataSet, builds its
						' columns from the result schema and adds one DataRow per returned row. An
						' empty table yields a DataSet whose table has the columns but no rows.
						sdaAdapter.Fill(dstDataSet, "xContacts")
					End Using
				End Using

				'close the connection
				scConnection.Close()
			End Using

		Catch ThreadEx As System.Threading.ThreadAbortException
			' A ThreadAbortException is rethrown unchanged so it is not wrapped by the general
			' handler below.
			Throw
		Catch ex As Exception
			' Any other failure, such as a bad connection string, a missing column or a timeout,
			' becomes an ApplicationException. The server's message is appended to the text and
			' the original exception is kept as InnerException.
			Throw New ApplicationException("clsxContacts.GetDataSet: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
		End Try
		Return dstDataSet

	End Function

	''' <summary>
	''' Same query as the parameterless GetDataSet, sorted by strOrderBy. The sort text is pasted
	''' into the SQL as written, so it may name several columns with ASC or DESC, for example
	''' "[ContactLastName] DESC, [ContactFirstName]".
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As DataSet

		Dim dstDataSet As DataSet
		Try
			' The pattern matches any character that is not a word character, whitespace, a square
			' bracket, a period or a comma. One such character rejects the whole expression:
			' "ContactLastName DESC" passes, while text containing a semicolon, quote, dash or
			' parenthesis throws before any connection is made. Appending "" turns Nothing into an
			' empty string so IsMatch does not fail on a null input. An empty expression passes
			' the check, leaving ORDER BY with nothing after it, which the server then refuses.
			If Text.RegularExpressions.Regex.IsMatch(strOrderBy & "", "[^\w\s\[\].,]") Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			Dim strSQL As String = "SELECT " & _
								"[ContactID]" & _
								", [ContactCode]" & _
								", [ContactPosition]" & _
								", [ContactFirstName]" & _
								", [ContactLastName]" & _
								", [ContactInitials]" & _
								", [ContactPhone1]" & _
								", [ContactPhone2]" & _
								", [ContactMobile]" & _
								", [ContactFax]" & _
								", [ContactEmail]" & _
								", [ContactNote]" & _
								", [ContactIsActive]" & _
								", [SalutationID]" & _
								", [CompanyID]" & _
								", [DepartmentID]" & _
								", [ContactPicture]" & _
								", [PaymentTypeID]" & _
								", [ContactEmployeeNumber]" & _
								", [ContactEmployeeCode]" & _
							" FROM [xContacts] ORDER BY " & strOrderBy

			Using scConnection As New SqlClient.SqlConnection(gConnectionString)
				'get a configured DbCommand object
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

					'create the DataAdapter & DataSet
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						dstDataSet = New DataSet
						sdaAdapter.Fill(dstDataSet, "xContacts")
					End Using
				End Using

				'close the connection
				scConnection.Close()
			End Using

		Catch ThreadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsxContacts.GetDataSet: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
		End Try
		Return dstDataSet

	End Function

	Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet

		Dim dstDataSet As DataSet
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT " & _
								"[ContactID]" & _
								", [ContactCode]" & _
								", [ContactPosition]" & _
								", [ContactFirstName]" & _
								", [ContactLastName]" & _
								", [ContactInitials]" & _
								", [ContactPhone1]" & _
								", [ContactPhone2]" & _
								", [ContactMobile]" & _
								", [ContactFax]" & _
								", [ContactEmail]" & _
								", [ContactNote]" & _
								", [ContactIsActive]" & _
								", [SalutationID]" & _
								", [CompanyID]" & _
								", [DepartmentID]" & _
								", [ContactPicture]" & _
								", [PaymentTypeID]" & _
								", [ContactEmployeeNumber]" & _
								", [ContactEmployeeCode]" & _
							" FROM [xContacts]"

			' The loop only builds the condition text. The parameter values reach the server
			' through the command's parameter collection further down, never through the SQL
			' string.
			For Each scParam As SqlClient.SqlParameter In aspParams
				' A name without the leading '@' would produce a condition that refers to a plain
				' identifier rather than a parameter, so it is refused here.
				If (scParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
				' Trim removes '@' from both ends of the name, and the result is wrapped in
				' brackets as a column name. A parameter whose value is DBNull.Value produces "=
				' NULL", which matches no rows under standard SQL comparison rules.
				strWhere.Add("[" & scParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & scParam.ParameterName)
			Next
			' Conditions are joined with AND, so every parameter must match. For example,
			' @CompanyID and @DepartmentID give " WHERE [CompanyID] = @CompanyID AND
			' [DepartmentID] = @DepartmentID".
			If (strWhere.Count > 0) Then strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")

			Using scConnection As New SqlClient.SqlConnection(gConnectionString)
				'get a configured DbCommand object
				scConnection.Open()
				' AddRange attaches the caller's own SqlParameter objects to this command. A
				' SqlParameter may belong to only one SqlParameterCollection at a time, so an
				' object that is still held by another command's collection is refused with an
				' ArgumentException.
				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					'add the parameters (if any)
					scCommand.Parameters.AddRange(aspParams)

					'create the DataAdapter & DataSet
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						dstDataSet = New DataSet
						sdaAdapter.Fill(dstDataSet, "xContacts")
					End Using

				End Using

				'close the connection
				scConnection.Close()
			End Using

		Catch ThreadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsxContacts.GetDataSet: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
		End Try
		Return dstDataSet

	End Function

	''' <summary>
	''' Combines the exact-match filter of the ParamArray GetDataSet with the ORDER BY of
	''' GetDataSetSort. The sort text is the first argument, because a ParamArray must come last in
	''' the parameter list.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet

		Dim dstDataSet As DataSet
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT " & _
								"[ContactID]" & _
								", [ContactCode]" & _
								", [ContactPosition]" & _
								", [ContactFirstName]" & _
								", [ContactLastName]" & _
								", [ContactInitials]" & _
								", [ContactPhone1]" & _
								", [ContactPhone2]" & _
								", [ContactMobile]" & _
								", [ContactFax]" & _
								", [ContactEmail]" & _
								", [ContactNote]" & _
								", [ContactIsActive]" & _
								", [SalutationID]" & _
								", [CompanyID]" & _
								", [DepartmentID]" & _
								", [ContactPicture]" & _
								", [PaymentTypeID]" & _
								", [ContactEmployeeNumber]" & _
								", [ContactEmployeeCode]" & _
							" FROM [xContacts]"

			For Each scParam As SqlClient.SqlParameter In aspParams
				If (scParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
				strWhere.Add("[" & scParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & scParam.ParameterName)
			Next
			If (strWhere.Count > 0) Then strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")

			' The check runs after the WHERE text is built, but still before anything is sent to
			' the server, so a rejected sort never opens a connection.
			If Text.RegularExpressions.Regex.IsMatch(strOrderBy & "", "[^\w\s\[\].,]") Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			' ORDER BY always follows the optional WHERE clause, which keeps the SQL valid whether
			' or not parameters were given.
			strSQL &= " ORDER BY " & strOrderBy

			Using scConnection As New SqlClient.SqlConnection(gConnectionString)
				'get a configured DbCommand object
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					'add the parameters (if any)
					scCommand.Parameters.AddRange(aspParams)

					'create the DataAdapter & DataSet
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						dstDataSet = New DataSet
						sdaAdapter.Fill(dstDataSet, "xContacts")
					End Using

				End Using

				'close the connection
				scConnection.Close()
			End Using

		Catch ThreadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsxContacts.GetDataSet: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
		End Try
		Return dstDataSet

	End Function

	Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet

		Dim dstDataSet As DataSet
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT " & _
								"[ContactID]" & _
								", [ContactCode]" & _
								", [ContactPosition]" & _
								", [ContactFirstName]" & _
								", [ContactLastName]" & _
								", [ContactInitials]" & _
								", [ContactPhone1]" & _
								", [ContactPhone2]" & _
								", [ContactMobile]" & _
								", [ContactFax]" & _
								", [ContactEmail]" & _
								", [ContactNote]" & _
								", [ContactIsActive]" & _
								", [SalutationID]" & _
								", [CompanyID]" & _
								", [DepartmentID]" & _
								", [ContactPicture]" & _
								", [PaymentTypeID]" & _
								", [ContactEmployeeNumber]" & _
								", [ContactEmployeeCode]" & _
							" FROM [xContacts]"

			For Each scParam As SqlClient.SqlParameter In aspParams
				If (scParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
				' The test uses the parameter's Value at run time, not its SqlDbType. A parameter
				' typed as a string column but given a non-String value, such as DBNull.Value,
				' therefore gets "=" rather than LIKE.
				If (TypeOf (scParam.Value) Is String) Then
					' Mixed parameters are allowed, for example @CompanyID = 5 and @ContactEmail =
					' "%@%". These give "[CompanyID] = @CompanyID AND [ContactEmail] LIKE
					' @ContactEmail".
					strWhere.Add("[" & scParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & scParam.ParameterName)
				Else
					strWhere.Add("[" & scParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & scParam.ParameterName)
				End If
			Next
			If (strWhere.Count > 0) Then strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")

			Using scConnection As New SqlClient.SqlConnection(gConnectionString)
				'get a configured DbCommand object
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					'add the parameters (if any)
					scCommand.Parameters.AddRange(aspParams)

					'create the DataAdapter & DataSet
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						dstDataSet = New DataSet
						sdaAdapter.Fill(dstDataSet, "xContacts")
					End Using

				End Using

				'close the connection
				scConnection.Close()
			End Using

		Catch ThreadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsxContacts.GetDataSet: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
		End Try
		Return dstDataSet

	End Function

	''' <summary>
	''' The LIKE filter of GetDataSetLike followed by a checked ORDER BY, with the same argument
	''' order as the other Sort overload that takes parameters.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet

		Dim dstDataSet As DataSet
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT " & _
								"[ContactID]" & _
								", [ContactCode]" & _
								", [ContactPosition]" & _
								", [ContactFirstName]" & _
								", [ContactLastName]" & _
								", [ContactInitials]" & _
								", [ContactPhone1]" & _
								", [ContactPhone2]" & _
								", [ContactMobile]" & _
								", [ContactFax]" & _
								", [ContactEmail]" & _
								", [ContactNote]" & _
								", [ContactIsActive]" & _
								", [SalutationID]" & _
								", [CompanyID]" & _
								", [DepartmentID]" & _
								", [ContactPicture]" & _
								", [PaymentTypeID]" & _
								", [ContactEmployeeNumber]" & _
								", [ContactEmployeeCode]" & _
							" FROM [xContacts]"

			For Each scParam As SqlClient.SqlParameter In aspParams
				If (scParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
				' Same choice as in GetDataSetLike: String values get LIKE, and every other value
				' type, numbers, dates and booleans included, gets "=".
				If (TypeOf (scParam.Value) Is String) Then
					strWhere.Add("[" & scParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & scParam.ParameterName)
				Else
					strWhere.Add("[" & scParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & scParam.ParameterName)
				End If
			Next
			If (strWhere.Count > 0) Then strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")

			' Same character whitelist as the other Sort overloads, applied after the WHERE text
			' and before the connection is opened.
			If Text.RegularExpressions.Regex.IsMatch(strOrderBy & "", "[^\w\s\[\].,]") Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			strSQL &= " ORDER BY " & strOrderBy

			Using scConnection As New SqlClient.SqlConnection(gConnectionString)
				'get a configured DbCommand object
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					'add the parameters (if any)
					scCommand.Parameters.AddRange(aspParams)

					'create the DataAdapter & DataSet
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						dstDataSet = New DataSet
						sdaAdapter.Fill(dstDataSet, "xContacts")
					End Using

				End Using

				'close the connection
				scConnection.Close()
			End Using

		Catch ThreadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsxContacts.GetDataSet: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
		End Try
		Return dstDataSet

	End Function

	''' <summary>
	''' Fetches by the ContactID key, but still returns a whole DataSet rather than a single row.
	''' The table holds one row when the ID exists and none when it does not, and callers must check
	''' Rows.Count.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal lngContactID As Long) As DataSet

		Dim dstDataSet As DataSet
		Try
			Dim strSQL As String = "SELECT " & _
								"[ContactID]" & _
								", [ContactCode]" & _
								", [ContactPosition]" & _
								", [ContactFirstName]" & _
								", [ContactLastName]" & _
								", [ContactInitials]" & _
								", [ContactPhone1]" & _
								", [ContactPhone2]" & _
								", [ContactMobile]" & _
								", [ContactFax]" & _
								", [ContactEmail]" & _
								", [ContactNote]" & _
								", [ContactIsActive]" & _
								", [SalutationID]" & _
								", [CompanyID]" & _
								", [DepartmentID]" & _
								", [ContactPicture]" & _
								", [PaymentTypeID]" & _
								", [ContactEmployeeNumber]" & _
								", [ContactEmployeeCode]" & _
							" FROM [xContacts] WHERE [ContactID] = @ContactID"

			Using scConnection As New SqlClient.SqlConnection(gConnectionString)
				'get a configured DbCommand object
				scConnection.Open()
				' AddWithValue infers the SQL type from the Long argument (bigint), and the value
				' travels as a parameter rather than as SQL text.
				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					'set the parameters
					scCommand.Parameters.AddWithValue("@ContactID", lngContactID)

					'create the DataAdapter & DataSet
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						dstDataSet = New DataSet
						sdaAdapter.Fill(dstDataSet, "xContacts")
					End Using

				End Using

				'close the connection
				scConnection.Close()
			End Using

		Catch ThreadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsxContacts.GetDataSet: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
		End Try
		Return dstDataSet

	End Function

	''' <summary>
	''' Sorting a query that filters on a single ContactID changes the order only if more than one
	''' row shares that ID. The sort text goes through the same character check before the SQL is
	''' built.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngContactID As Long) As DataSet

		Dim dstDataSet As DataSet
		Try
			If Text.RegularExpressions.Regex.IsMatch(strOrderBy & "", "[^\w\s\[\].,]") Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
			Dim strSQL As String = "SELECT " & _
								"[ContactID]" & _
								", [ContactCode]" & _
								", [ContactPosition]" & _
								", [ContactFirstName]" & _
								", [ContactLastName]" & _
								", [ContactInitials]" & _
								", [ContactPhone1]" & _
								", [ContactPhone2]" & _
								", [ContactMobile]" & _
								", [ContactFax]" & _
								", [ContactEmail]" & _
								", [ContactNote]" & _
								", [ContactIsActive]" & _
								", [SalutationID]" & _
								", [CompanyID]" & _
								", [DepartmentID]" & _
								", [ContactPicture]" & _
								", [PaymentTypeID]" & _
								", [ContactEmployeeNumber]" & _
								", [ContactEmployeeCode]" & _
							" FROM [xContacts] WHERE [ContactID] = @ContactID ORDER BY " & strOrderBy

			Using scConnection As New SqlClient.SqlConnection(gConnectionString)
				'get a configured DbCommand object
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					'set the parameters
					scCommand.Parameters.AddWithValue("@ContactID", lngContactID)

					'create the DataAdapter & DataSet
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						dstDataSet = New DataSet
						sdaAdapter.Fill(dstDataSet, "xContacts")
					End Using

				End Using

				'close the connection
				scConnection.Close()
			End Using

		Catch ThreadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsxContacts.GetDataSet: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
		End Try
		Return dstDataSet

	End Function

	''' <summary>
	''' Runs the same ContactID query as GetDataSet(Long). Its errors carry the GetRecord prefix,
	''' which helps tell the two call paths apart in logs.
	''' </summary>
	Friend Shared Function GetRecord(ByVal lngContactID As Long) As DataSet

		Dim dstDataSet As DataSet
		Try
			Dim strSQL As String = "SELECT " & _
								"[ContactID]" & _
								", [ContactCode]" & _
								", [ContactPosition]" & _
								", [ContactFirstName]" & _
								", [ContactLastName]" & _
								", [ContactInitials]" & _
								", [ContactPhone1]" & _
								", [ContactPhone2]" & _
								", [ContactMobile]" & _
								", [ContactFax]" & _
								", [ContactEmail]" & _
								", [ContactNote]" & _
								", [ContactIsActive]" & _
								", [SalutationID]" & _
								", [CompanyID]" & _
								", [DepartmentID]" & _
								", [ContactPicture]" & _
								", [PaymentTypeID]" & _
								", [ContactEmployeeNumber]" & _
								", [ContactEmployeeCode]" & _
							" FROM [xContacts] WHERE [ContactID] = @ContactID"

			Using scConnection As New SqlClient.SqlConnection(gConnectionString)
				'get a configured DbCommand object
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					'set the parameter value
					scCommand.Parameters.AddWithValue("@ContactID", lngContactID)

					'create the DataAdapter & DataSet
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						dstDataSet = New DataSet
						sdaAdapter.Fill(dstDataSet, "xContacts")
					End Using

				End Using

				'close the connection
				scConnection.Close()
			End Using

		Catch ThreadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsxContacts.GetRecord: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
		End Try
		Return dstDataSet

	End Function

	''' <summary>
	''' Same query building as the ParamArray GetDataSet, including "=" for every parameter and no
	''' WHERE clause when no parameters are passed. The result can therefore hold any number of
	''' rows, not just one record.
	''' </summary>
	Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet

		Dim dstDataSet As DataSet
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT " & _
								"[ContactID]" & _
								", [ContactCode]" & _
								", [ContactPosition]" & _
								", [ContactFirstName]" & _
								", [ContactLastName]" & _
								", [ContactInitials]" & _
								", [ContactPhone1]" & _
								", [ContactPhone2]" & _
								", [ContactMobile]" & _
								", [ContactFax]" & _
								", [ContactEmail]" & _
								", [ContactNote]" & _
								", [ContactIsActive]" & _
								", [SalutationID]" & _
								", [CompanyID]" & _
								", [DepartmentID]" & _
								", [ContactPicture]" & _
								", [PaymentTypeID]" & _
								", [ContactEmployeeNumber]" & _
								", [ContactEmployeeCode]" & _
							" FROM [xContacts]"

			For Each scParam As SqlClient.SqlParameter In aspParams
				If (scParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
				strWhere.Add("[" & scParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & scParam.ParameterName)
			Next
			If (strWhere.Count > 0) Then strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")

			Using scConnection As New SqlClient.SqlConnection(gConnectionString)
				'get a configured DbCommand object
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					'add the parameters (if any)
					scCommand.Parameters.AddRange(aspParams)

					'create the DataAdapter & DataSet
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						dstDataSet = New DataSet
						sdaAdapter.Fill(dstDataSet, "xContacts")
					End Using

				End Using

				'close the connection
				scConnection.Close()
			End Using

		Catch ThreadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsxContacts.GetRecord: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
		End Try
		Return dstDataSet

	End Function

	''' <summary>
	''' Same query building as GetDataSetLike, with LIKE for String values, wrapped under the
	''' GetRecord error prefix. It may likewise return several rows or none.
	''' </summary>
	Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet

		Dim dstDataSet As DataSet
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT " & _
								"[ContactID]" & _
								", [ContactCode]" & _
								", [ContactPosition]" & _
								", [ContactFirstName]" & _
								", [ContactLastName]" & _
								", [ContactInitials]" & _
								", [ContactPhone1]" & _
								", [ContactPhone2]" & _
								", [ContactMobile]" & _
								", [ContactFax]" & _
								", [ContactEmail]" & _
								", [ContactNote]" & _
								", [ContactIsActive]" & _
								", [SalutationID]" & _
								", [CompanyID]" & _
								", [DepartmentID]" & _
								", [ContactPicture]" & _
								", [PaymentTypeID]" & _
								", [ContactEmployeeNumber]" & _
								", [ContactEmployeeCode]" & _
							" FROM [xContacts]"

			For Each scParam As SqlClient.SqlParameter In aspParams
				If (scParam.ParameterName.StartsWith("@") = False) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParam.ParameterName)
				' The choice between LIKE and "=" depends only on whether Value is a String at the
				' moment the SQL text is built.
				If (TypeOf (scParam.Value) Is String) Then
					strWhere.Add("[" & scParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & scParam.ParameterName)
				Else
					strWhere.Add("[" & scParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & scParam.ParameterName)
				End If
			Next
			If (strWhere.Count > 0) Then strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")

			Using scConnection As New SqlClient.SqlConnection(gConnectionString)
				'get a configured DbCommand object
				scConnection.Open()
				Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
					'add the parameters (if any)
					scCommand.Parameters.AddRange(aspParams)

					'create the DataAdapter & DataSet
					Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
						dstDataSet = New DataSet
						sdaAdapter.Fill(dstDataSet, "xContacts")
					End Using

				End Using

				'close the connection
				scConnection.Close()
			End Using

		Catch ThreadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsxContacts.GetRecord: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
		End Try
		Return dstDataSet

	End Function

	''' <summary>
	''' Returns only the first row of an unfiltered, unordered select, or Nothing when the table is
	''' empty. The connection belongs to the caller and is not disposed here. If it is closed, Fill
	''' opens it and closes it again afterwards, and if it is already open it stays open.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As DataRow

		Dim drData As DataRow = Nothing
		Try
			Dim strSQL As String = "SELECT " & _
								"[ContactID]" & _
								", [ContactCode]" & _
								", [ContactPosition]" & _
								", [ContactFirstName]" & _
								", [ContactLastName]" & _
								", [ContactInitials]" & _
								", [ContactPhone1]" & _
								", [ContactPhone2]" & _
								", [ContactMobile]" & _
								", [ContactFax]" & _
								", [ContactEmail]" & _
								", [ContactNote]" & _
								", [ContactIsActive]" & _
								", [SalutationID]" & _
								", [CompanyID]" & _
								", [DepartmentID]" & _
								", [ContactPicture]" & _
								", [PaymentTypeID]" & _
								", [ContactEmployeeNumber]" & _
								", [ContactEmployeeCode]" & _
							" FROM [xContacts]"

			' The command is bound to the caller's connection without a transaction. A connection
			' with a pending transaction would therefore need that transaction set on the command
			' before this runs.
			Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
				'get the data
				Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
					Using dtTable As New DataTable("xContacts")
						' Fill loads every row of the table even though only the first is kept, so
						' the cost grows with the size of xContacts.
						sdaAdapter.Fill(dtTable)
						' Which row counts as first is undefined without an ORDER BY, so repeated
						' calls may return different contacts.
						If (dtTable.Rows.Count > 0) Then drData = dtTable.Rows(0)
					End Using
				End Using
			End Using

		Catch ThreadEx As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsxContacts.GetDataRow: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
		End Try
		' drData stays Nothing when the table had no rows, so callers must test for Nothing before
		' reading fields.
		Return drData

	End Function

#End Region

End Class
