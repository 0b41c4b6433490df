' Read-only queries against the xContacts table, each returning the same twenty columns as a
' single DataRow, a DataTable or a DataSet. Every method builds its SELECT text, binds values
' through SqlParameter placeholders, and fills a new DataTable or DataSet with a SqlDataAdapter on
' the caller's connection. The filters come from three sources: a ContactID, a list of parameters
' whose names give the column names, or the same list with LIKE used for string values. The Sort
' variants check a caller-supplied ORDER BY fragment against a character whitelist before
' appending it. Every method keeps no state between calls and wraps any failure in an
' ApplicationException, except a thread abort.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsxContacts

#Region " Class Member Declarations "
#End Region
#Region " GetDataRow Overloads "

	'//------------------------------------------------------------------------
	'// Overloads of the GetDataRow() procedure.
	'//------------------------------------------------------------------------
	Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataRow

		' Returns the first row matching every supplied parameter, or Nothing when no row matches;
		' the query has no ORDER BY, so with several matches which row comes first is up to the
		' server.
		Dim drReturn As DataRow = Nothing

		Try

			Dim listWhere As New List(Of String)	'// Will hold the WHERE section of the SQL statement.

			'///////////////////////////////////////////////////////////////////////
			'// Build the SQL statement.
			Dim strSQL As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode] FROM [xContacts]"

			' Each parameter name becomes both a column name and its placeholder, so @CompanyID
			' yields "[CompanyID] = @CompanyID"; a name that is not a real column fails on the
			' server and comes back wrapped by the handler below.
			For Each objCol As SqlParameter In aspParams
				' Without the leading '@' the text after the '=' would not be a placeholder, so
				' the check runs before any SQL is built; the exception is thrown inside the Try
				' and so reaches the caller wrapped, with the method prefix added.
				If Not(objCol.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
					objCol.ParameterName)
				End If
				' Trim removes '@' from both ends of the name, so "@ContactCode" gives the
				' bracketed column name [ContactCode].
				listWhere.Add("[" & objCol.ParameterName.Trim("@"c) & "] = " & objCol.ParameterName)
			Next
			' Conditions are joined with AND, so two parameters @CompanyID and @ContactIsActive
			' give "WHERE [CompanyID] = @CompanyID AND [ContactIsActive] = @ContactIsActive"; an
			' empty parameter list adds no WHERE and the first row of the whole table is returned.
			If listWhere.Count > 0 Then strSQL = strSQL & " WHERE " & _
			String.Join(" AND ", listWhere.ToArray)

			'///////////////////////////////////////////////////////////////////////
			'// Fill a data table and create a data row.

			Using cmdSql As New SqlClient.SqlCommand(strSQL, scConnection)

				'// Add paramter(s) from the variable length parameter list.
				cmdSql.Parameters.AddRange(aspParams)

				' The adapter runs the command on the caller's connection; Fill opens a closed
				' connection and closes it again afterwards, and leaves an already open one open.
				Using dadTemp As New SqlClient.SqlDataAdapter(cmdSql)
					Using dtbTemp As New DataTable("xContacts")
						dadTemp.Fill(dtbTemp)
						' Only row 0 is kept; the table is created here and nothing else refers to
						' it, so the returned row is the only way back to its columns.
						If dtbTemp.Rows.Count > 0 Then drReturn = dtbTemp.Rows(0)
					End Using
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' Caught ahead of the general handler so a thread abort reaches the caller as itself
			' rather than wrapped in an ApplicationException.
			Throw
		Catch ex As Exception
			' Any other failure, including the validation exceptions above, is rethrown with the
			' method and table in the message and the original kept as the inner exception, so the
			' real stack trace is still reachable.
			Throw New ApplicationException("clsxContacts.GetDataRow: " & _
			"Error retrieving data from table ""xContacts"": " & _
			ex.Message, ex)
		End Try

		Return drReturn

	End Function

	''' <summary>
	''' Same as the parameter-list GetDataRow, except that string-valued parameters are matched with
	''' LIKE, so SQL Server wildcards in the value take effect.
	''' </summary>
	Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataRow

		Dim drReturn As DataRow = Nothing

		Try

			Dim listWhere As New List(Of String)	'// Will hold the WHERE section of the SQL statement.

			'///////////////////////////////////////////////////////////////////////
			'// Build the SQL statement.
			Dim strSQL As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode] FROM [xContacts]"

			For Each objCol As SqlParameter In aspParams
				If Not(objCol.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
					objCol.ParameterName)
				End If
				' The operator follows the runtime type of Value: a String value such as "Sm%" for
				' @ContactLastName gives "[ContactLastName] LIKE @ContactLastName" and matches
				' every name starting with "Sm", while a string with no wildcard behaves much like
				' equality.
				If TypeOf objCol.Value Is String Then
					listWhere.Add("[" & objCol.ParameterName.Trim("@"c) & "] LIKE " & objCol.ParameterName)
				Else
					' Numbers, booleans and DBNull are not String, so they fall to plain equality;
					' @CompanyID with value 5 gives "[CompanyID] = @CompanyID".
					listWhere.Add("[" & objCol.ParameterName.Trim("@"c) & "] = " & objCol.ParameterName)
				End If
			Next
			If listWhere.Count > 0 Then strSQL = strSQL & " WHERE " & _
			String.Join(" AND ", listWhere.ToArray)

			'///////////////////////////////////////////////////////////////////////
			'// Fill a data table and create a data row.

			Using cmdSql As New SqlClient.SqlCommand(strSQL, scConnection)

				'// Add paramter(s) from the variable length parameter list.
				cmdSql.Parameters.AddRange(aspParams)

				Using dadTemp As New SqlClient.SqlDataAdapter(cmdSql)
					Using dtbTemp As New DataTable("xContacts")
						dadTemp.Fill(dtbTemp)
						' As in GetDataRow, Nothing is returned when the filtered table is empty.
						If dtbTemp.Rows.Count > 0 Then drReturn = dtbTemp.Rows(0)
					End Using
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsxContacts.GetDataRow: " & _
			"Error retrieving data from table ""xContacts"": " & _
			ex.Message, ex)
		End Try

		Return drReturn

	End Function

	''' <summary>
	''' Fetches a single contact by its ContactID; Nothing is returned when no row has that ID.
	''' </summary>
	Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
	ByVal lngContactID As Long) As DataRow

		Dim drReturn As DataRow = Nothing

		Try

			Dim strSQL As String
			strSQL = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode] FROM [xContacts] WHERE [ContactID] = @ContactID"

			Using cmdSql As New SqlClient.SqlCommand(strSQL, scConnection)

				' AddWithValue infers the SQL type from the Long argument, so the placeholder is
				' sent as a bigint.
				cmdSql.Parameters.AddWithValue("@ContactID", lngContactID)

				Using dadTemp As New SqlClient.SqlDataAdapter(cmdSql)
					Using dtbTemp As New DataTable("xContacts")
						dadTemp.Fill(dtbTemp)
						If dtbTemp.Rows.Count > 0 Then drReturn = dtbTemp.Rows(0)
					End Using
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsxContacts.GetDataRow: " & _
			"Error retrieving data from table ""xContacts"": " & _
			ex.Message, ex)
		End Try

		Return drReturn

	End Function

#End Region
#Region " GetDataTable Overloads "

	'//------------------------------------------------------------------------
	'// Overloads of the GetDataTable() procedure.
	'//------------------------------------------------------------------------
	Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As DataTable

		' Returns every row of xContacts in the order the server produces, or an empty table with
		' the column schema when there are none.
		Dim dtbReturn As DataTable

		Try
			Dim strSQL As String
			strSQL = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode] FROM [xContacts]"

			Using cmdSql As New SqlClient.SqlCommand(strSQL, scConnection)

				Using dadTemp As New SqlClient.SqlDataAdapter(cmdSql)
					' The table is created inside the Using blocks but returned to the caller, so
					' it outlives the adapter and command that filled it.
					dtbReturn = New DataTable("xContacts")
					dadTemp.Fill(dtbReturn)
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsxContacts.GetDataTable: " & _
			"Error retrieving data from table ""xContacts"": " & _
			ex.Message, ex)
		End Try

		Return dtbReturn

	End Function

	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As DataTable

		Dim dtbReturn As DataTable

		Try
			' The whitelist admits only word characters, whitespace, commas, square brackets and
			' dots, so "ContactLastName DESC, [ContactFirstName]" passes while "LEN(ContactCode)"
			' fails on its parentheses; an empty string also passes and leaves a bare "ORDER BY"
			' that the server rejects, and Nothing makes IsMatch throw, both arriving wrapped.
			If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^[\w\s,\[\]\.]*$") Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			Dim strSQL As String
			' The fragment is concatenated into the SQL as is, since ORDER BY columns cannot be
			' passed as parameters; the whitelist check above is the only thing standing between
			' the caller's text and the statement.
			strSQL = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode] FROM [xContacts] ORDER BY " & strOrderBy

			Using cmdSql As New SqlClient.SqlCommand(strSQL, scConnection)

				Using dadTemp As New SqlClient.SqlDataAdapter(cmdSql)
					dtbReturn = New DataTable("xContacts")
					dadTemp.Fill(dtbReturn)
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsxContacts.GetDataTable: " & _
			"Error retrieving data from table ""xContacts"": " & _
			ex.Message, ex)
		End Try

		Return dtbReturn

	End Function

	''' <summary>
	''' Returns every row matching all supplied parameters by equality, built in the same way as the
	''' parameter-list GetDataRow; with no parameters it returns the whole table.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
	ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataTable

		Dim dtbReturn As DataTable

		Try


			Dim listWhere As New List(Of String)	'// Will hold the WHERE section of the SQL statement.

			'///////////////////////////////////////////////////////////////////////
			'// Build the SQL statement.
			Dim strSQL As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode] FROM [xContacts]"

			For Each objCol As SqlParameter In aspParams
				If Not(objCol.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
					objCol.ParameterName)
				End If
				' As in GetDataRow, the name without its '@' must be a real column or the server
				' rejects the statement.
				listWhere.Add("[" & objCol.ParameterName.Trim("@"c) & "] = " & objCol.ParameterName)
			Next
			If listWhere.Count > 0 Then strSQL = strSQL & " WHERE " & _
			String.Join(" AND ", listWhere.ToArray)

			'///////////////////////////////////////////////////////////////////////
			'// Fill a data table.

			Using cmdSql As New SqlClient.SqlCommand(strSQL, scConnection)

				'// Add paramter(s) from the variable length parameter list.
				cmdSql.Parameters.AddRange(aspParams)

				Using dadTemp As New SqlClient.SqlDataAdapter(cmdSql)
					dtbReturn = New DataTable("xContacts")
					dadTemp.Fill(dtbReturn)
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsxContacts.GetDataTable: " & _
			"Error retrieving data from table ""xContacts"": " & _
			ex.Message, ex)
		End Try

		Return dtbReturn

	End Function

	''' <summary>
	''' Combines the equality filter of the parameter-list GetDataTable with a validated ORDER BY,
	''' so the result is filtered first and then sorted.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
	ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataTable

		Dim dtbReturn As DataTable

		Try

			Dim listWhere As New List(Of String)	'// Will hold the WHERE section of the SQL statement.

			'///////////////////////////////////////////////////////////////////////
			'// Build the SQL statement.
			Dim strSQL As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode] FROM [xContacts]"

			For Each objCol As SqlParameter In aspParams
				If Not(objCol.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
					objCol.ParameterName)
				End If
				listWhere.Add("[" & objCol.ParameterName.Trim("@"c) & "] = " & objCol.ParameterName)
			Next
			If listWhere.Count > 0 Then strSQL = strSQL & " WHERE " & _
			String.Join(" AND ", listWhere.ToArray)
			' The ORDER BY check here runs after the WHERE text is built, so a bad parameter name
			' is reported before a bad sort fragment.
			If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^[\w\s,\[\]\.]*$") Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			' ORDER BY must follow WHERE in the statement, which is why it is appended last.
			strSQL = strSQL & " ORDER BY " & strOrderBy

			'///////////////////////////////////////////////////////////////////////
			'// Fill a data table.

			Using cmdSql As New SqlClient.SqlCommand(strSQL, scConnection)

				'// Add paramter(s) from the variable length parameter list.
				cmdSql.Parameters.AddRange(aspParams)

				Using dadTemp As New SqlClient.SqlDataAdapter(cmdSql)
					dtbReturn = New DataTable("xContacts")
					dadTemp.Fill(dtbReturn)
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsxContacts.GetDataTable: " & _
			"Error retrieving data from table ""xContacts"": " & _
			ex.Message, ex)
		End Try

		Return dtbReturn

	End Function

	''' <summary>
	''' Returns all matching rows, using LIKE for string-valued parameters and equality for the
	''' rest, exactly as GetDataRowLike chooses its operators.
	''' </summary>
	Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, _
	ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataTable

		Dim dtbReturn As DataTable

		Try

			Dim listWhere As New List(Of String)	'// Will hold the WHERE section of the SQL statement.

			'///////////////////////////////////////////////////////////////////////
			'// Build the SQL statement.
			Dim strSQL As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode] FROM [xContacts]"

			For Each objCol As SqlParameter In aspParams
				If Not(objCol.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
					objCol.ParameterName)
				End If
				' With @ContactFirstName = "J%" and @ContactIsActive = True the WHERE clause
				' becomes "[ContactFirstName] LIKE @ContactFirstName AND [ContactIsActive] =
				' @ContactIsActive".
				If TypeOf objCol.Value Is String Then
					listWhere.Add("[" & objCol.ParameterName.Trim("@"c) & "] LIKE " & objCol.ParameterName)
				Else
					listWhere.Add("[" & objCol.ParameterName.Trim("@"c) & "] = " & objCol.ParameterName)
				End If
			Next
			If listWhere.Count > 0 Then strSQL = strSQL & " WHERE " & _
			String.Join(" AND ", listWhere.ToArray)

			'///////////////////////////////////////////////////////////////////////
			'// Fill a data table.

			Using cmdSql As New SqlClient.SqlCommand(strSQL, scConnection)

				'// Add paramter(s) from the variable length parameter list.
				cmdSql.Parameters.AddRange(aspParams)

				Using dadTemp As New SqlClient.SqlDataAdapter(cmdSql)
					dtbReturn = New DataTable("xContacts")
					dadTemp.Fill(dtbReturn)
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsxContacts.GetDataTable: " & _
			"Error retrieving data from table ""xContacts"": " & _
			ex.Message, ex)
		End Try

		Return dtbReturn

	End Function

	''' <summary>
	''' The LIKE filter of GetDataTableLike followed by the whitelisted ORDER BY of the other Sort
	''' variants.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
	ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataTable

		Dim dtbReturn As DataTable

		Try

			Dim listWhere As New List(Of String)	'// Will hold the WHERE section of the SQL statement.

			'///////////////////////////////////////////////////////////////////////
			'// Build the SQL statement.
			Dim strSQL As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode] FROM [xContacts]"

			For Each objCol As SqlParameter In aspParams
				If Not(objCol.ParameterName.StartsWith("@")) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
					objCol.ParameterName)
				End If
				If TypeOf objCol.Value Is String Then
					listWhere.Add("[" & objCol.ParameterName.Trim("@"c) & "] LIKE " & objCol.ParameterName)
				Else
					listWhere.Add("[" & objCol.ParameterName.Trim("@"c) & "] = " & objCol.ParameterName)
				End If
			Next
			If listWhere.Count > 0 Then strSQL = strSQL & " WHERE " & _
			String.Join(" AND ", listWhere.ToArray)
			' The same whitelist as every other Sort method, so a fragment accepted by one of them
			' is accepted by all.
			If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^[\w\s,\[\]\.]*$") Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			strSQL = strSQL & " ORDER BY " & strOrderBy

			'///////////////////////////////////////////////////////////////////////
			'// Fill a data table.

			Using cmdSql As New SqlClient.SqlCommand(strSQL, scConnection)

				'// Add paramter(s) from the variable length parameter list.
				cmdSql.Parameters.AddRange(aspParams)

				Using dadTemp As New SqlClient.SqlDataAdapter(cmdSql)
					dtbReturn = New DataTable("xContacts")
					dadTemp.Fill(dtbReturn)
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsxContacts.GetDataTable: " & _
			"Error retrieving data from table ""xContacts"": " & _
			ex.Message, ex)
		End Try

		Return dtbReturn

	End Function

	''' <summary>
	''' Returns the rows for one ContactID as a table, which is empty rather than Nothing when the
	''' ID does not exist.
	''' </summary>
	Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal lngContactID As Long) As DataTable

		Dim dtbReturn As DataTable

		Try
			Dim strSQL As String
			strSQL = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode] FROM [xContacts] WHERE [ContactID] = @ContactID"

			Using cmdSql As New SqlClient.SqlCommand(strSQL, scConnection)

				' Bound as a bigint from the Long argument, as in the ContactID overload of
				' GetDataRow.
				cmdSql.Parameters.AddWithValue("@ContactID", lngContactID)
				
				Using dadTemp As New SqlClient.SqlDataAdapter(cmdSql)
					dtbReturn = New DataTable("xContacts")
					dadTemp.Fill(dtbReturn)
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsxContacts.GetDataTable: " & _
			"Error retrieving data from table ""xContacts"": " & _
			ex.Message, ex)
		End Try

		Return dtbReturn

	End Function

	''' <summary>
	''' Filters on one ContactID and then applies the caller's ORDER BY; the fragment is checked
	''' before the SQL is built.
	''' </summary>
	Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngContactID As Long) As DataTable

		Dim dtbReturn As DataTable

		Try
			' A rejected fragment is thrown inside the Try, so it reaches the caller wrapped with
			' the GetDataTable prefix.
			If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^[\w\s,\[\]\.]*$") Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			Dim strSQL As String
			' The ORDER BY comes after the fixed WHERE clause, so only the sort text varies
			' between calls.
			strSQL = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode] FROM [xContacts] WHERE [ContactID] = @ContactID ORDER BY " & strOrderBy

			Using cmdSql As New SqlClient.SqlCommand(strSQL, scConnection)

				cmdSql.Parameters.AddWithValue("@ContactID", lngContactID)
				
				Using dadTemp As New SqlClient.SqlDataAdapter(cmdSql)
					dtbReturn = New DataTable("xContacts")
					dadTemp.Fill(dtbReturn)
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsxContacts.GetDataTable: " & _
			"Error retrieving data from table ""xContacts"": " & _
			ex.Message, ex)
		End Try

		Return dtbReturn

	End Function
#End Region
#Region " GetDataSet Overloads "

	'//------------------------------------------------------------------------
	'// Overloads of the GetDataSet() procedure.
	'//------------------------------------------------------------------------
	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As DataSet

		' Returns the whole table inside a new DataSet, for callers that need a DataSet rather
		' than a bare DataTable.
		Dim dstReturn As DataSet

		Try
			Dim strSQL As String
			strSQL = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode] FROM [xContacts]"

			Using cmdSql As New SqlClient.SqlCommand(strSQL, scConnection)

				Using dadTemp As New SqlClient.SqlDataAdapter(cmdSql)
					dstReturn = New DataSet
					' Passing the name makes Fill create a table called xContacts inside the
					' DataSet, so callers can reach it with Tables("xContacts").
					dadTemp.Fill(dstReturn, "xContacts")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsxContacts.GetDataSet: " & _
			"Error retrieving data from table ""xContacts"": " & _
			ex.Message, ex)
		End Try

		Return dstReturn

	End Function

	''' <summary>
	''' The DataSet form of GetDataTableSort: the ORDER BY fragment is whitelisted and then appended
	''' to the unfiltered SELECT.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As DataSet

		Dim dstReturn As DataSet

		Try
			' The check comes before the SQL is built, and a failed check reaches the caller
			' wrapped with the GetDataSet prefix.
			If Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^[\w\s,\[\]\.]*$") Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			Dim strSQL As String
			strSQL = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode] FROM [xContacts] ORDER BY " & strOrderBy

			Using cmdSql As New SqlClient.SqlCommand(strSQL, scConnection)

				Using dadTemp As New SqlClient.SqlDataAdapter(cmdSql)
					dstReturn = New DataSet
					' The sorted rows land in a table named xContacts, as in GetDataSet.
					dadTemp.Fill(dstReturn, "xContacts")
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			' Wraps failures the same way as every other method here, keeping the original
			' exception as the inner exception.
			Throw New ApplicationException("clsxContacts.GetDataSet: " & _
			"Error retrieving data from table ""xContacts"": " & _
			ex.Message, ex)
		End Try

		Return dstReturn

	End Function
#End Region
End Class
