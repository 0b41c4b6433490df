' Writes one row into the xContacts table through five Insert overloads that differ in who owns
' the connection, whether a transaction is used, and whether the caller supplies ContactID.
' Overloads without a connection argument open and close their own from gConnectionString, while
' the others run on the caller's open connection and leave it open. The Function overloads let the
' server assign ContactID and read it back with SELECT @@Identity on the same connection right
' after the insert; the Sub overloads write the given ContactID. Nothing for picture, payment
' type, employee number or employee code becomes SQL NULL, and errors other than thread aborts are
' rethrown as ApplicationException.
Partial Friend NotInheritable Class clsxContacts
#Region "Methods"

	''' <summary>
	''' Insert a new record in table "xContacts"
	''' </summary>
	''' <returns>Primary key value of the record inserted</returns>
	''' <remarks></remarks>
	Friend Shared Function Insert( _
			ByVal strContactCode As String, _
			ByVal strContactPosition As String, _
			ByVal strContactFirstName As String, _
			ByVal strContactLastName As String, _
			ByVal strContactInitials As String, _
			ByVal strContactPhone1 As String, _
			ByVal strContactPhone2 As String, _
			ByVal strContactMobile As String, _
			ByVal strContactFax As String, _
			ByVal strContactEmail As String, _
			ByVal strContactNote As String, _
			ByVal blnContactIsActive As Boolean, _
			ByVal lngSalutationID As Long, _
			ByVal lngCompanyID As Long, _
			ByVal lngDepartmentID As Long, _
			ByVal abytContactPicture() As Byte, _
			ByVal decPaymentTypeID As Nullable(Of Decimal), _
			ByVal strContactEmployeeNumber As String, _
			ByVal strContactEmployeeCode As String) As Long

		Dim strSQLCommand As String

		Try
			' ContactID is left out of the column list so the server supplies it; the nineteen
			' placeholders in VALUES must stay in the same positions as the nineteen columns, and
			' each needs a matching entry in Parameters below.
			strSQLCommand = "INSERT INTO [xContacts] " & _
					"([ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode]) " & _
				"VALUES " & _
					"(@ContactCode, @ContactPosition, @ContactFirstName, @ContactLastName, @ContactInitials, @ContactPhone1, @ContactPhone2, @ContactMobile, @ContactFax, @ContactEmail, @ContactNote, @ContactIsActive, @SalutationID, @CompanyID, @DepartmentID, @ContactPicture, @PaymentTypeID, @ContactEmployeeNumber, @ContactEmployeeCode)"

			' The connection is created and disposed inside this call, so this overload cannot
			' join a caller's transaction, and the Using block releases it even when an exception
			' leaves early.
			Using sqlConnection As New SqlClient.SqlConnection(gConnectionString)
				' Open must succeed before either command runs; a bad connection string or an
				' unreachable server fails here and is wrapped like any other error.
				sqlConnection.Open()
				Using sqlCommand As New SqlClient.SqlCommand(strSQLCommand, sqlConnection)
					With sqlCommand
						' SqlClient binds parameters by name, so the order of these Add calls does
						' not matter; NVarChar without a size lets SqlClient size each parameter
						' from its value.
						.Parameters.Add("@ContactCode", SqlDbType.NVarChar).Value = strContactCode
						.Parameters.Add("@ContactPosition", SqlDbType.NVarChar).Value = strContactPosition
						.Parameters.Add("@ContactFirstName", SqlDbType.NVarChar).Value = strContactFirstName
						.Parameters.Add("@ContactLastName", SqlDbType.NVarChar).Value = strContactLastName
						.Parameters.Add("@ContactInitials", SqlDbType.NVarChar).Value = strContactInitials
						.Parameters.Add("@ContactPhone1", SqlDbType.NVarChar).Value = strContactPhone1
						.Parameters.Add("@ContactPhone2", SqlDbType.NVarChar).Value = strContactPhone2
						.Parameters.Add("@ContactMobile", SqlDbType.NVarChar).Value = strContactMobile
						.Parameters.Add("@ContactFax", SqlDbType.NVarChar).Value = strContactFax
						.Parameters.Add("@ContactEmail", SqlDbType.NVarChar).Value = strContactEmail
						.Parameters.Add("@ContactNote", SqlDbType.NVarChar).Value = strContactNote
						' The Boolean goes out as a bit, so True is stored as 1 and False as 0.
						.Parameters.Add("@ContactIsActive", SqlDbType.Bit).Value = blnContactIsActive
						' The three ID arguments are plain Long values and are always sent as
						' numbers; there is no path here that stores NULL for them, so a 0 is
						' stored as 0.
						.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = lngSalutationID
						.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
						.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = lngDepartmentID
						' SqlClient sends NULL only for DBNull.Value, so a Nothing array is mapped
						' to it; an empty but non-Nothing array takes the Else branch and is sent
						' as is, not as NULL.
						If abytContactPicture Is Nothing Then
							.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = DBNull.Value
						Else
							.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = abytContactPicture
						End If
						' Is Nothing on a Nullable(Of Decimal) is True when it has no value;
						' otherwise the Else branch boxes the underlying Decimal, so for example
						' 3D is stored as 3.
						If decPaymentTypeID Is Nothing Then
							.Parameters.Add("@PaymentTypeID", SqlDbType.Decimal).Value = DBNull.Value
						Else
							.Parameters.Add("@PaymentTypeID", SqlDbType.Decimal).Value = decPaymentTypeID
						End If
						' Only Nothing is turned into NULL here; an empty string is a real value,
						' takes the Else branch and is stored as an empty string.
						If strContactEmployeeNumber Is Nothing Then
							.Parameters.Add("@ContactEmployeeNumber", SqlDbType.NVarChar).Value = DBNull.Value
						Else
							.Parameters.Add("@ContactEmployeeNumber", SqlDbType.NVarChar).Value = strContactEmployeeNumber
						End If
						If strContactEmployeeCode Is Nothing Then
							.Parameters.Add("@ContactEmployeeCode", SqlDbType.NVarChar).Value = DBNull.Value
						Else
							.Parameters.Add("@ContactEmployeeCode", SqlDbType.NVarChar).Value = strContactEmployeeCode
						End If
						' Any server-side rejection, such as a constraint violation, raises a
						' SqlException here, so the identity read below is never reached for a
						' failed insert.
						.ExecuteNonQuery()
					End With
				End Using

				' @@Identity is scoped to the session, so it is read with a second command on the
				' still-open connection, directly after the insert and before any other statement
				' that could produce an identity value.
				Using sqlCommand As New SqlClient.SqlCommand("SELECT @@Identity", sqlConnection)
					' @@Identity comes back as a numeric value that CLng narrows to Long; if the
					' new row was given 42, the function returns 42. If the session produced no
					' identity, the scalar is DBNull, CLng throws, and the caller gets an
					' ApplicationException.
					Insert = CLng(sqlCommand.ExecuteScalar)
				End Using
				' Dispose at End Using also closes the connection, so it is released even when an
				' exception skips this line.
				sqlConnection.Close()
			End Using
		Catch exThreadAbort As Threading.ThreadAbortException
			' A thread abort is rethrown unchanged rather than wrapped; this Catch must stay above
			' the general one, because the first matching Catch wins.
			Throw

		Catch ex As Exception
			' The original exception is kept as InnerException, so its type, for example
			' SqlException, and its stack trace remain available to the caller.
			Throw New ApplicationException("clsxContacts.Insert: Error inserting record to table ""xContacts"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Insert a new record in table "xContacts"
	''' </summary>
	''' <remarks></remarks>
	Friend Shared Sub Insert( _
			ByVal lngContactID As Long, _
			ByVal strContactCode As String, _
			ByVal strContactPosition As String, _
			ByVal strContactFirstName As String, _
			ByVal strContactLastName As String, _
			ByVal strContactInitials As String, _
			ByVal strContactPhone1 As String, _
			ByVal strContactPhone2 As String, _
			ByVal strContactMobile As String, _
			ByVal strContactFax As String, _
			ByVal strContactEmail As String, _
			ByVal strContactNote As String, _
			ByVal blnContactIsActive As Boolean, _
			ByVal lngSalutationID As Long, _
			ByVal lngCompanyID As Long, _
			ByVal lngDepartmentID As Long, _
			ByVal abytContactPicture() As Byte, _
			ByVal decPaymentTypeID As Nullable(Of Decimal), _
			ByVal strContactEmployeeNumber As String, _
			ByVal strContactEmployeeCode As String)

		Dim strSQLCommand As String

		Try
			' ContactID is in this column list, so the caller's value is written instead of a
			' generated one; the twenty placeholders must stay aligned with the twenty columns.
			strSQLCommand = "INSERT INTO [xContacts] " & _
					"([ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode]) " & _
				"VALUES " & _
					"(@ContactID, @ContactCode, @ContactPosition, @ContactFirstName, @ContactLastName, @ContactInitials, @ContactPhone1, @ContactPhone2, @ContactMobile, @ContactFax, @ContactEmail, @ContactNote, @ContactIsActive, @SalutationID, @CompanyID, @DepartmentID, @ContactPicture, @PaymentTypeID, @ContactEmployeeNumber, @ContactEmployeeCode)"

			' A fresh connection is opened for each call, so the identity setting switched on
			' below applies only to this call's session.
			Using sqlConnection As New SqlClient.SqlConnection(gConnectionString)
				sqlConnection.Open()
				' SET IDENTITY_INSERT is a session setting, so the ON and OFF statements bracket
				' the insert in one batch on the same connection; SQL Server allows it to be on
				' for only one table per session at a time.
				Using sqlCommand As New SqlClient.SqlCommand("SET IDENTITY_INSERT [xContacts] ON; " & strSQLCommand & "; SET IDENTITY_INSERT [xContacts] OFF", sqlConnection)
					With sqlCommand
						' The caller chooses the key; a ContactID the server rejects, for example
						' a duplicate, fails the batch at ExecuteNonQuery and comes back wrapped
						' in ApplicationException.
						.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = lngContactID
						.Parameters.Add("@ContactCode", SqlDbType.NVarChar).Value = strContactCode
						.Parameters.Add("@ContactPosition", SqlDbType.NVarChar).Value = strContactPosition
						.Parameters.Add("@ContactFirstName", SqlDbType.NVarChar).Value = strContactFirstName
						.Parameters.Add("@ContactLastName", SqlDbType.NVarChar).Value = strContactLastName
						.Parameters.Add("@ContactInitials", SqlDbType.NVarChar).Value = strContactInitials
						.Parameters.Add("@ContactPhone1", SqlDbType.NVarChar).Value = strContactPhone1
						.Parameters.Add("@ContactPhone2", SqlDbType.NVarChar).Value = strContactPhone2
						.Parameters.Add("@ContactMobile", SqlDbType.NVarChar).Value = strContactMobile
						.Parameters.Add("@ContactFax", SqlDbType.NVarChar).Value = strContactFax
						.Parameters.Add("@ContactEmail", SqlDbType.NVarChar).Value = strContactEmail
						.Parameters.Add("@ContactNote", SqlDbType.NVarChar).Value = strContactNote
						.Parameters.Add("@ContactIsActive", SqlDbType.Bit).Value = blnContactIsActive
						.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = lngSalutationID
						.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
						.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = lngDepartmentID
						If abytContactPicture Is Nothing Then
							.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = DBNull.Value
						Else
							.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = abytContactPicture
						End If
						' A Nullable with no value counts as Nothing, so a missing payment type is
						' stored as NULL, not as 0.
						If decPaymentTypeID Is Nothing Then
							.Parameters.Add("@PaymentTypeID", SqlDbType.Decimal).Value = DBNull.Value
						Else
							.Parameters.Add("@PaymentTypeID", SqlDbType.Decimal).Value = decPaymentTypeID
						End If
						If strContactEmployeeNumber Is Nothing Then
							.Parameters.Add("@ContactEmployeeNumber", SqlDbType.NVarChar).Value = DBNull.Value
						Else
							.Parameters.Add("@ContactEmployeeNumber", SqlDbType.NVarChar).Value = strContactEmployeeNumber
						End If
						If strContactEmployeeCode Is Nothing Then
							.Parameters.Add("@ContactEmployeeCode", SqlDbType.NVarChar).Value = DBNull.Value
						Else
							.Parameters.Add("@ContactEmployeeCode", SqlDbType.NVarChar).Value = strContactEmployeeCode
						End If
						' No identity is read back after this insert, because the caller already
						' knows the key it passed in, which is why this overload is a Sub.
						.ExecuteNonQuery()
					End With
				End Using
				sqlConnection.Close()
			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' The message text is the same in every overload, so the inner exception's stack trace
			' is what shows which overload failed.
			Throw New ApplicationException("clsxContacts.Insert: Error inserting record to table ""xContacts"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Insert a new record in table "xContacts"
	''' </summary>
	''' <returns>Primary key value of the record inserted</returns>
	''' <remarks></remarks>
	Friend Shared Function Insert( _
			ByVal scConnection As SqlClient.SqlConnection, _
			ByVal strContactCode As String, _
			ByVal strContactPosition As String, _
			ByVal strContactFirstName As String, _
			ByVal strContactLastName As String, _
			ByVal strContactInitials As String, _
			ByVal strContactPhone1 As String, _
			ByVal strContactPhone2 As String, _
			ByVal strContactMobile As String, _
			ByVal strContactFax As String, _
			ByVal strContactEmail As String, _
			ByVal strContactNote As String, _
			ByVal blnContactIsActive As Boolean, _
			ByVal lngSalutationID As Long, _
			ByVal lngCompanyID As Long, _
			ByVal lngDepartmentID As Long, _
			ByVal abytContactPicture() As Byte, _
			ByVal decPaymentTypeID As Nullable(Of Decimal), _
			ByVal strContactEmployeeNumber As String, _
			ByVal strContactEmployeeCode As String) As Long

		Dim strSQLCommand As String

		Try
			strSQLCommand = "INSERT INTO [xContacts] " & _
					"([ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode]) " & _
				"VALUES " & _
					"(@ContactCode, @ContactPosition, @ContactFirstName, @ContactLastName, @ContactInitials, @ContactPhone1, @ContactPhone2, @ContactMobile, @ContactFax, @ContactEmail, @ContactNote, @ContactIsActive, @SalutationID, @CompanyID, @DepartmentID, @ContactPicture, @PaymentTypeID, @ContactEmployeeNumber, @ContactEmployeeCode)"

			' The caller's connection must already be open, since executing on a closed connection
			' throws; it is neither opened nor closed here. If it has a pending local
			' SqlTransaction, SqlClient rejects this command, so the transaction overload is
			' needed then.
			Using sqlCommand As New SqlClient.SqlCommand(strSQLCommand, scConnection)
				With sqlCommand
					.Parameters.Add("@ContactCode", SqlDbType.NVarChar).Value = strContactCode
					.Parameters.Add("@ContactPosition", SqlDbType.NVarChar).Value = strContactPosition
					.Parameters.Add("@ContactFirstName", SqlDbType.NVarChar).Value = strContactFirstName
					.Parameters.Add("@ContactLastName", SqlDbType.NVarChar).Value = strContactLastName
					.Parameters.Add("@ContactInitials", SqlDbType.NVarChar).Value = strContactInitials
					.Parameters.Add("@ContactPhone1", SqlDbType.NVarChar).Value = strContactPhone1
					.Parameters.Add("@ContactPhone2", SqlDbType.NVarChar).Value = strContactPhone2
					.Parameters.Add("@ContactMobile", SqlDbType.NVarChar).Value = strContactMobile
					.Parameters.Add("@ContactFax", SqlDbType.NVarChar).Value = strContactFax
					.Parameters.Add("@ContactEmail", SqlDbType.NVarChar).Value = strContactEmail
					.Parameters.Add("@ContactNote", SqlDbType.NVarChar).Value = strContactNote
					.Parameters.Add("@ContactIsActive", SqlDbType.Bit).Value = blnContactIsActive
					.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = lngSalutationID
					.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
					.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = lngDepartmentID
					' The Nothing-to-DBNull mapping is written out separately in each of the five
					' overloads, so a change to one column's NULL handling has to be repeated in
					' all of them.
					If abytContactPicture Is Nothing Then
						.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = DBNull.Value
					Else
						.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = abytContactPicture
					End If
					If decPaymentTypeID Is Nothing Then
						.Parameters.Add("@PaymentTypeID", SqlDbType.Decimal).Value = DBNull.Value
					Else
						.Parameters.Add("@PaymentTypeID", SqlDbType.Decimal).Value = decPaymentTypeID
					End If
					If strContactEmployeeNumber Is Nothing Then
						.Parameters.Add("@ContactEmployeeNumber", SqlDbType.NVarChar).Value = DBNull.Value
					Else
						.Parameters.Add("@ContactEmployeeNumber", SqlDbType.NVarChar).Value = strContactEmployeeNumber
					End If
					If strContactEmployeeCode Is Nothing Then
						.Parameters.Add("@ContactEmployeeCode", SqlDbType.NVarChar).Value = DBNull.Value
					Else
						.Parameters.Add("@ContactEmployeeCode", SqlDbType.NVarChar).Value = strContactEmployeeCode
					End If
					' The insert runs with the caller's session state, so any SET options the
					' caller applied to this connection also affect it.
					.ExecuteNonQuery()
				End With
			End Using

			' Because the connection is shared, nothing else may insert on it between the two
			' commands; here they follow each other directly, so @@Identity reports this row's
			' key.
			Using sqlCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
				' The numeric result is narrowed with CLng as in the self-connecting overload, and
				' the connection is left open for the caller afterwards.
				Insert = CLng(sqlCommand.ExecuteScalar)
			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' On failure the caller's connection is left as it was, still open, and closing or
			' reusing it stays the caller's job.
			Throw New ApplicationException("clsxContacts.Insert: Error inserting record to table ""xContacts"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Insert a new record in table "xContacts"
	''' </summary>
	''' <remarks></remarks>
	Friend Shared Sub Insert( _
			ByVal scConnection As SqlClient.SqlConnection, _
			ByVal lngContactID As Long, _
			ByVal strContactCode As String, _
			ByVal strContactPosition As String, _
			ByVal strContactFirstName As String, _
			ByVal strContactLastName As String, _
			ByVal strContactInitials As String, _
			ByVal strContactPhone1 As String, _
			ByVal strContactPhone2 As String, _
			ByVal strContactMobile As String, _
			ByVal strContactFax As String, _
			ByVal strContactEmail As String, _
			ByVal strContactNote As String, _
			ByVal blnContactIsActive As Boolean, _
			ByVal lngSalutationID As Long, _
			ByVal lngCompanyID As Long, _
			ByVal lngDepartmentID As Long, _
			ByVal abytContactPicture() As Byte, _
			ByVal decPaymentTypeID As Nullable(Of Decimal), _
			ByVal strContactEmployeeNumber As String, _
			ByVal strContactEmployeeCode As String)

		Dim strSQLCommand As String

		Try
			' ContactID is included in the column list, so the caller's key is written as given.
			strSQLCommand = "INSERT INTO [xContacts] " & _
					"([ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode]) " & _
				"VALUES " & _
					"(@ContactID, @ContactCode, @ContactPosition, @ContactFirstName, @ContactLastName, @ContactInitials, @ContactPhone1, @ContactPhone2, @ContactMobile, @ContactFax, @ContactEmail, @ContactNote, @ContactIsActive, @SalutationID, @CompanyID, @DepartmentID, @ContactPicture, @PaymentTypeID, @ContactEmployeeNumber, @ContactEmployeeCode)"

			' Unlike the self-connecting Sub, this statement is not wrapped in SET
			' IDENTITY_INSERT, so whether an explicit ContactID is accepted depends on the
			' identity setting already applied to the caller's connection.
			Using sqlCommand As New SqlClient.SqlCommand(strSQLCommand, scConnection)
				With sqlCommand
					' BigInt matches the Long argument, so any Long value can be passed without
					' conversion.
					.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = lngContactID
					.Parameters.Add("@ContactCode", SqlDbType.NVarChar).Value = strContactCode
					.Parameters.Add("@ContactPosition", SqlDbType.NVarChar).Value = strContactPosition
					.Parameters.Add("@ContactFirstName", SqlDbType.NVarChar).Value = strContactFirstName
					.Parameters.Add("@ContactLastName", SqlDbType.NVarChar).Value = strContactLastName
					.Parameters.Add("@ContactInitials", SqlDbType.NVarChar).Value = strContactInitials
					.Parameters.Add("@ContactPhone1", SqlDbType.NVarChar).Value = strContactPhone1
					.Parameters.Add("@ContactPhone2", SqlDbType.NVarChar).Value = strContactPhone2
					.Parameters.Add("@ContactMobile", SqlDbType.NVarChar).Value = strContactMobile
					.Parameters.Add("@ContactFax", SqlDbType.NVarChar).Value = strContactFax
					.Parameters.Add("@ContactEmail", SqlDbType.NVarChar).Value = strContactEmail
					.Parameters.Add("@ContactNote", SqlDbType.NVarChar).Value = strContactNote
					.Parameters.Add("@ContactIsActive", SqlDbType.Bit).Value = blnContactIsActive
					.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = lngSalutationID
					.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
					.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = lngDepartmentID
					If abytContactPicture Is Nothing Then
						.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = DBNull.Value
					Else
						.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = abytContactPicture
					End If
					' No precision or scale is set on this Decimal parameter, so SqlClient infers
					' them from the value supplied.
					If decPaymentTypeID Is Nothing Then
						.Parameters.Add("@PaymentTypeID", SqlDbType.Decimal).Value = DBNull.Value
					Else
						.Parameters.Add("@PaymentTypeID", SqlDbType.Decimal).Value = decPaymentTypeID
					End If
					If strContactEmployeeNumber Is Nothing Then
						.Parameters.Add("@ContactEmployeeNumber", SqlDbType.NVarChar).Value = DBNull.Value
					Else
						.Parameters.Add("@ContactEmployeeNumber", SqlDbType.NVarChar).Value = strContactEmployeeNumber
					End If
					If strContactEmployeeCode Is Nothing Then
						.Parameters.Add("@ContactEmployeeCode", SqlDbType.NVarChar).Value = DBNull.Value
					Else
						.Parameters.Add("@ContactEmployeeCode", SqlDbType.NVarChar).Value = strContactEmployeeCode
					End If
					' Nothing is returned because the caller supplied the key, and a rejected
					' ContactID surfaces from this call as an ApplicationException.
					.ExecuteNonQuery()
				End With
			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' The wrapped exception carries the server's error as InnerException, which is where a
			' rejected explicit key can be seen.
			Throw New ApplicationException("clsxContacts.Insert: Error inserting record to table ""xContacts"": " & ex.Message, ex)
		End Try

	End Sub

	''' <summary>
	''' Insert a new record in table "xContacts"
	''' </summary>
	''' <returns>Primary key value of the record inserted</returns>
	''' <remarks></remarks>
	Friend Shared Function Insert( _
			ByVal scConnection As SqlClient.SqlConnection, _
			ByVal stTransaction As SqlClient.SqlTransaction, _
			ByVal strContactCode As String, _
			ByVal strContactPosition As String, _
			ByVal strContactFirstName As String, _
			ByVal strContactLastName As String, _
			ByVal strContactInitials As String, _
			ByVal strContactPhone1 As String, _
			ByVal strContactPhone2 As String, _
			ByVal strContactMobile As String, _
			ByVal strContactFax As String, _
			ByVal strContactEmail As String, _
			ByVal strContactNote As String, _
			ByVal blnContactIsActive As Boolean, _
			ByVal lngSalutationID As Long, _
			ByVal lngCompanyID As Long, _
			ByVal lngDepartmentID As Long, _
			ByVal abytContactPicture() As Byte, _
			ByVal decPaymentTypeID As Nullable(Of Decimal), _
			ByVal strContactEmployeeNumber As String, _
			ByVal strContactEmployeeCode As String) As Long

		Dim strSQLCommand As String

		Try
			strSQLCommand = "INSERT INTO [xContacts] " & _
					"([ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode]) " & _
				"VALUES " & _
					"(@ContactCode, @ContactPosition, @ContactFirstName, @ContactLastName, @ContactInitials, @ContactPhone1, @ContactPhone2, @ContactMobile, @ContactFax, @ContactEmail, @ContactNote, @ContactIsActive, @SalutationID, @CompanyID, @DepartmentID, @ContactPicture, @PaymentTypeID, @ContactEmployeeNumber, @ContactEmployeeCode)"

			' Passing the transaction enlists the insert in the caller's transaction; SqlClient
			' requires every command on a connection with a pending local transaction to carry it,
			' and the transaction must belong to scConnection. The row stays uncommitted until the
			' caller commits, and a rollback removes it.
			Using sqlCommand As New SqlClient.SqlCommand(strSQLCommand, scConnection, stTransaction)
				With sqlCommand
					.Parameters.Add("@ContactCode", SqlDbType.NVarChar).Value = strContactCode
					.Parameters.Add("@ContactPosition", SqlDbType.NVarChar).Value = strContactPosition
					.Parameters.Add("@ContactFirstName", SqlDbType.NVarChar).Value = strContactFirstName
					.Parameters.Add("@ContactLastName", SqlDbType.NVarChar).Value = strContactLastName
					.Parameters.Add("@ContactInitials", SqlDbType.NVarChar).Value = strContactInitials
					.Parameters.Add("@ContactPhone1", SqlDbType.NVarChar).Value = strContactPhone1
					.Parameters.Add("@ContactPhone2", SqlDbType.NVarChar).Value = strContactPhone2
					.Parameters.Add("@ContactMobile", SqlDbType.NVarChar).Value = strContactMobile
					.Parameters.Add("@ContactFax", SqlDbType.NVarChar).Value = strContactFax
					.Parameters.Add("@ContactEmail", SqlDbType.NVarChar).Value = strContactEmail
					.Parameters.Add("@ContactNote", SqlDbType.NVarChar).Value = strContactNote
					.Parameters.Add("@ContactIsActive", SqlDbType.Bit).Value = blnContactIsActive
					.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = lngSalutationID
					.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
					.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = lngDepartmentID
					' A Nothing picture is stored as NULL inside the transaction, the same as in
					' the other overloads.
					If abytContactPicture Is Nothing Then
						.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = DBNull.Value
					Else
						.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = abytContactPicture
					End If
					If decPaymentTypeID Is Nothing Then
						.Parameters.Add("@PaymentTypeID", SqlDbType.Decimal).Value = DBNull.Value
					Else
						.Parameters.Add("@PaymentTypeID", SqlDbType.Decimal).Value = decPaymentTypeID
					End If
					If strContactEmployeeNumber Is Nothing Then
						.Parameters.Add("@ContactEmployeeNumber", SqlDbType.NVarChar).Value = DBNull.Value
					Else
						.Parameters.Add("@ContactEmployeeNumber", SqlDbType.NVarChar).Value = strContactEmployeeNumber
					End If
					If strContactEmployeeCode Is Nothing Then
						.Parameters.Add("@ContactEmployeeCode", SqlDbType.NVarChar).Value = DBNull.Value
					Else
						.Parameters.Add("@ContactEmployeeCode", SqlDbType.NVarChar).Value = strContactEmployeeCode
					End If
					' If this fails, the SqlException is wrapped below, but the transaction is
					' neither committed nor rolled back here.
					.ExecuteNonQuery()
				End With
			End Using

			' The identity read is enlisted in the same transaction as well; without it SqlClient
			' would refuse to run the command on this connection.
			Using sqlCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
				' The returned key can be used by later commands in the same transaction before
				' commit; after a rollback, the row it names no longer exists.
				Insert = CLng(sqlCommand.ExecuteScalar)
			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' After catching this, the caller still has to end the transaction by committing or
			' rolling it back, since it is left open here.
			Throw New ApplicationException("clsxContacts.Insert: Error inserting record to table ""xContacts"": " & ex.Message, ex)
		End Try

	End Function

#End Region

End Class
