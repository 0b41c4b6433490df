' Reads rows of the tPaymentType table into new DataSets. Each call fills one table named
' "tPaymentType" with the same fixed 41-column select. Every method runs on the caller's
' connection and transaction, so a read can sit inside work the caller already has open; none of
' them opens, commits or holds on to either. The variants add an equality filter built from named
' SqlParameters, a LIKE filter for string values, a checked ORDER BY text, or a lookup by a single
' Decimal key. Each follows the same path: build the SQL text, bind parameters, fill through a
' SqlDataAdapter, pass thread aborts through unchanged, and wrap any other failure in an
' ApplicationException that keeps the original as its inner exception.
Partial Friend NotInheritable Class clstPaymentType

#Region " GetDataSet() methods "

	''' <summary>
	''' Returns every row of the table, unfiltered and unsorted, so row order is whatever the server
	''' yields.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
	ByVal stTransaction As SqlClient.SqlTransaction) As DataSet
		Try
			' The column list is copied verbatim into each method of this class. Adding or
			' renaming a column means editing each copy, or DataSets from different methods will
			' differ in shape.
			Dim strSQL As String = "SELECT [PaymentTypeID], [PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], [PaymentTypeOneHalf], [PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], [PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], [PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], [PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] FROM [tPaymentType]"

			' The command is tied to the caller's connection and transaction. When that connection
			' has a transaction open, SqlClient requires the command to carry it, and the
			' transaction must belong to the same connection.
			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				' End Using disposes the adapter and the command but not the returned DataSet,
				' which stays with the caller.
				Using daToExecute As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)

					Dim dsReturn As DataSet = New DataSet
					' Fill opens the connection if it is closed and closes it again afterwards,
					' and leaves an already open connection open. The name given here is the key
					' under which the rows appear in the DataSet's Tables collection.
					daToExecute.Fill(dsReturn, "tPaymentType")
					Return dsReturn

				End Using

			End Using

		Catch Exp As System.Threading.ThreadAbortException
			' This handler sits before the general one because VB takes the first Catch that
			' matches. It keeps a thread abort from being wrapped, and the runtime re-raises that
			' exception at the end of the block anyway.
			Throw

		Catch Exp As Exception
			' Every other failure is wrapped with the method and table name and keeps the original
			' as InnerException, so callers always receive an ApplicationException whatever the
			' driver threw.
			Throw New ApplicationException("clstPaymentType.GetDataSet: Error retrieving data from table ""tPaymentType"": " & Exp.Message, Exp)

		End Try

	End Function 'GetDataSet()

	''' <summary>
	''' Same as the unfiltered read, but with an ORDER BY clause taken from strOrderBy, which is
	''' pasted into the SQL text rather than bound as a parameter.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
	ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As DataSet
		Try
			' The pattern allows only letters, digits, underscores, square brackets, whitespace,
			' commas and dots. For example "[PaymentTypeDescription] DESC, PaymentTypeID" passes,
			' while text holding a semicolon, quote, dash or parenthesis is refused before it
			' reaches the SQL. The check is skipped when strOrderBy is Nothing. The exception
			' thrown here is inside the Try, so the general handler below wraps it again.
			If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^[\w\[\]\s,\.]*$") Then
				Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			End If
			Dim strSQL As String = "SELECT [PaymentTypeID], [PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], [PaymentTypeOneHalf], [PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], [PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], [PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], [PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] FROM [tPaymentType] ORDER BY " & strOrderBy

			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				Using daToExecute As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)

					Dim dsReturn As DataSet = New DataSet
					daToExecute.Fill(dsReturn, "tPaymentType")
					Return dsReturn

				End Using

			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw

		Catch Exp As Exception
			Throw New ApplicationException("clstPaymentType.GetDataSet: Error retrieving data from table ""tPaymentType"": " & Exp.Message, Exp)

		End Try

	End Function 'GetDataSetSort()

' ----------------------------------------------------------

	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
	ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
		' Filtered read: each SqlParameter's name, minus its @, is taken as a column name, and all
		' the conditions are joined with AND. The parameter names therefore decide which columns
		' are compared.
		Try
			Dim alstWhereClause As New Generic.List(Of String)
			Dim strSQL As String = "SELECT [PaymentTypeID], [PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], [PaymentTypeOneHalf], [PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], [PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], [PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], [PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] FROM [tPaymentType]"

			For Each spParam As SqlClient.SqlParameter In aspParams
				' A name must start with @ because the same string serves as the placeholder in
				' the SQL and, once trimmed, as the column name. A name such as "PaymentTypeID"
				' without the @ is refused rather than producing "[PaymentTypeID] =
				' PaymentTypeID".
				If (Not (spParam.ParameterName.StartsWith("@"))) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' Trim removes @ from both ends, so "@PaymentTypeID" gives "[PaymentTypeID] =
				' @PaymentTypeID". The value stays in the parameter and never enters the SQL text.
				alstWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			' With no parameters the list stays empty and the WHERE is left off, so the call
			' returns the whole table. Two parameters such as @PaymentTypeRDOIsActive and
			' @PaymentTypeOthers give "WHERE [PaymentTypeRDOIsActive] = @PaymentTypeRDOIsActive
			' AND [PaymentTypeOthers] = @PaymentTypeOthers".
			If (alstWhereClause.Count > 0) Then
				strSQL &= " WHERE " & Join(alstWhereClause.ToArray, " AND ")
			End If

			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				' The caller's own parameter objects are attached to this command. A SqlParameter
				' can belong to only one parameter collection, so objects already held by another
				' command make AddRange throw, and that error surfaces wrapped by the handler
				' below.
				cmdToExecute.Parameters.AddRange(aspParams)

				Using daToExecute As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)

					Dim dsReturn As DataSet = New DataSet
					daToExecute.Fill(dsReturn, "tPaymentType")
					Return dsReturn

				End Using

			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw

		Catch Exp As Exception
			Throw New ApplicationException("clstPaymentType.GetDataSet: Error retrieving data from table ""tPaymentType"": " & Exp.Message, Exp)

		End Try

	End Function 'GetDataSet()

	''' <summary>
	''' Combines the equality filter with the checked ORDER BY. The WHERE is built first because
	''' ORDER BY has to follow it in the SQL text.
	''' </summary>
	Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
	ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
	ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
		Try
			Dim alstWhereClause As New Generic.List(Of String)
			Dim strSQL As String = "SELECT [PaymentTypeID], [PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], [PaymentTypeOneHalf], [PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], [PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], [PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], [PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] FROM [tPaymentType]"

			For Each spParam As SqlClient.SqlParameter In aspParams
				If (Not (spParam.ParameterName.StartsWith("@"))) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				alstWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
			Next
			If (alstWhereClause.Count > 0) Then
				strSQL &= " WHERE " & Join(alstWhereClause.ToArray, " AND ")
			End If
			' This is the same character check as in the sort-only overload. It runs after the
			' loop, so a parameter name missing its @ is reported before a bad sort text.
			If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^[\w\[\]\s,\.]*$") Then
				Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			End If
			strSQL &= " ORDER BY " & strOrderBy

			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				cmdToExecute.Parameters.AddRange(aspParams)

				Using daToExecute As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)

					Dim dsReturn As DataSet = New DataSet
					daToExecute.Fill(dsReturn, "tPaymentType")
					Return dsReturn

				End Using

			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw

		Catch Exp As Exception
			Throw New ApplicationException("clstPaymentType.GetDataSet: Error retrieving data from table ""tPaymentType"": " & Exp.Message, Exp)

		End Try

	End Function 'GetDataSetSort()

	''' <summary>
	''' Like the equality filter, except that string values are compared with LIKE, so the caller
	''' puts any wildcards into the value itself.
	''' </summary>
	Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, _
	ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
		Try
			Dim alstWhereClause As New Generic.List(Of String)
			Dim strSQL As String = "SELECT [PaymentTypeID], [PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], [PaymentTypeOneHalf], [PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], [PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], [PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], [PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] FROM [tPaymentType]"

			For Each spParam As SqlClient.SqlParameter In aspParams
				If (Not (spParam.ParameterName.StartsWith("@"))) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				' The branch is chosen by the value's runtime type. @PaymentTypeDescription set to
				' "Sat%" gives "[PaymentTypeDescription] LIKE @PaymentTypeDescription" and matches
				' descriptions that begin with Sat. A string without % or _ matches only that
				' exact text. A Decimal, a Boolean or DBNull is not a String and takes the =
				' branch.
				If (TypeOf (spParam.Value) Is String) Then 'Assume LIKE is wanted with this string
					alstWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					alstWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If (alstWhereClause.Count > 0) Then
				strSQL &= " WHERE " & Join(alstWhereClause.ToArray, " AND ")
			End If

			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				cmdToExecute.Parameters.AddRange(aspParams)

				Using daToExecute As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)

					Dim dsReturn As DataSet = New DataSet
					daToExecute.Fill(dsReturn, "tPaymentType")
					Return dsReturn

				End Using

			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw

		Catch Exp As Exception
			Throw New ApplicationException("clstPaymentType.GetDataSet: Error retrieving data from table ""tPaymentType"": " & Exp.Message, Exp)

		End Try

	End Function 'GetDataSetLike()

	''' <summary>
	''' LIKE filter plus the checked ORDER BY, with the same order of steps as the equality version:
	''' filter first, sort text last.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
	ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
	ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
		Try
			Dim alstWhereClause As New Generic.List(Of String)
			Dim strSQL As String = "SELECT [PaymentTypeID], [PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], [PaymentTypeOneHalf], [PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], [PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], [PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], [PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] FROM [tPaymentType]"

			For Each spParam As SqlClient.SqlParameter In aspParams
				If (Not (spParam.ParameterName.StartsWith("@"))) Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				End If
				If (TypeOf (spParam.Value) Is String) Then 'Assume LIKE is wanted with this string
					alstWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
				Else
					alstWhereClause.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
				End If
			Next
			If (alstWhereClause.Count > 0) Then
				strSQL &= " WHERE " & Join(alstWhereClause.ToArray, " AND ")
			End If
			If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^[\w\[\]\s,\.]*$") Then
				Throw New ApplicationException("Invalid sort order: " & strOrderBy)
			End If
			strSQL &= " ORDER BY " & strOrderBy

			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				cmdToExecute.Parameters.AddRange(aspParams)

				Using daToExecute As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)

					Dim dsReturn As DataSet = New DataSet
					daToExecute.Fill(dsReturn, "tPaymentType")
					Return dsReturn

				End Using

			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw

		Catch Exp As Exception
			Throw New ApplicationException("clstPaymentType.GetDataSet: Error retrieving data from table ""tPaymentType"": " & Exp.Message, Exp)

		End Try

	End Function 'GetDataSetLikeSort()

#End Region

#Region " GetRecord() method "

	''' <summary>
	''' This overload is picked when a single Decimal is passed instead of SqlParameter objects. It
	''' filters on PaymentTypeID alone, so the table holds no rows when no row has that ID.
	''' </summary>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
	ByVal stTransaction As SqlClient.SqlTransaction, ByVal decPaymentTypeID As Decimal) As DataSet
		Try
			Dim strSQL As String = "SELECT [PaymentTypeID], [PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], [PaymentTypeOneHalf], [PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], [PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], [PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], [PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] FROM [tPaymentType] WHERE [PaymentTypeID] = @PaymentTypeID"

			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				' AddWithValue infers the SQL type from the Decimal argument, so the ID is sent as
				' a typed parameter and never goes through the SQL text.
				cmdToExecute.Parameters.AddWithValue("@PaymentTypeID", decPaymentTypeID)

				Using daToExecute As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)

					Dim dsReturn As DataSet = New DataSet
					daToExecute.Fill(dsReturn, "tPaymentType")
					Return dsReturn

				End Using

			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw

		Catch Exp As Exception
			Throw New ApplicationException("clstPaymentType.GetDataSet: Error retrieving data from table ""tPaymentType"": " & Exp.Message, Exp)

		End Try

	End Function 'GetDataSet()

	''' <summary>
	''' Runs the same query and binding as the Decimal overload of GetDataSet. A missing ID gives an
	''' empty table rather than an error, so callers need to check the row count before reading the
	''' first row.
	''' </summary>
	Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
	ByVal stTransaction As SqlClient.SqlTransaction, ByVal decPaymentTypeID As Decimal) As DataSet
		Try
			Dim strSQL As String = "SELECT [PaymentTypeID], [PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], [PaymentTypeOneHalf], [PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], [PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], [PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], [PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive] FROM [tPaymentType] WHERE [PaymentTypeID] = @PaymentTypeID"

			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

				cmdToExecute.Parameters.AddWithValue("@PaymentTypeID", decPaymentTypeID)

				Using daToExecute As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)

					Dim dsReturn As DataSet = New DataSet
					daToExecute.Fill(dsReturn, "tPaymentType")
					Return dsReturn

				End Using

			End Using

		Catch Exp As System.Threading.ThreadAbortException
			Throw

		Catch Exp As Exception
			' The message names GetRecord, so a failure on this path can be told apart from one in
			' the GetDataSet overload.
			Throw New ApplicationException("clstPaymentType.GetRecord: Error retrieving data from table ""tPaymentType"": " & Exp.Message, Exp)

		End Try

	End Function 'GetRecord()

#End Region

End Class 'clstPaymentType
