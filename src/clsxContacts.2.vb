' Reads and writes rows of the xContacts table through ADO.NET SqlClient, binding every value as a
' named parameter rather than building values into the SQL text. Insert and the full-row Update
' overloads bind one parameter per column, while the ParamArray Update overloads build a SET list
' from the SqlParameter objects the caller passes. Update comes in three connection modes: opening
' its own connection from gConnectionString, running on a caller's already open connection, or
' running on a caller's connection inside a caller's transaction. GetDataRow loads the table and
' hands back its first row. Every method passes ThreadAbortException through unchanged and
' rethrows any other failure as an ApplicationException that names the procedure and keeps the
' original as InnerException.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsxContacts

	'================================================================================
	' Methods
	'================================================================================

	Friend Shared Sub Insert( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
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
	 ByVal decPaymentTypeID As Decimal?, _
	 ByVal strContactEmployeeNumber As String, _
	 ByVal strContactEmployeeCode As String _
	)

		' THIS_PROC prefixes the message of every wrapped exception. All five Update overloads
		' share the text "clsxContacts.Update", so the message alone does not say which overload
		' failed.
		Const THIS_PROC As String = "clsxContacts.Insert"

		' The column list and the VALUES list are matched by position, so a new column needs its
		' placeholder at the same position and a matching Parameters.Add below. ContactID comes
		' from the caller; the statement does not let the database generate it.
		Const SQL_INSERT As String =
		 "INSERT INTO [xContacts] ([ContactID], [ContactCode], [ContactPosition], [ContactFirstName], " &
		 "[ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], " &
		 "[ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], " &
		 "[SalutationID], [CompanyID], [DepartmentID], [ContactPicture], " &
		 "[PaymentTypeID], " &
		 "[ContactEmployeeNumber], " &
		 "[ContactEmployeeCode]) " &
		 "VALUES (@ContactID, @ContactCode, @ContactPosition, @ContactFirstName, " &
		 "@ContactLastName, @ContactInitials, @ContactPhone1, @ContactPhone2, @ContactMobile, " &
		 "@ContactFax, @ContactEmail, @ContactNote, @ContactIsActive, " &
		 "@SalutationID, @CompanyID, @DepartmentID, @ContactPicture, " &
		 "@PaymentTypeID, " &
		 "@ContactEmployeeNumber, " &
		 "@ContactEmployeeCode)"

		Try

			' The command runs on the caller's connection and inside the caller's transaction. The
			' connection must already be open, and this method never commits, rolls back or closes
			' anything, so the new row stays pending until the caller commits.
			Using scCommand As New SqlCommand(SQL_INSERT, scConnection, stTransaction)
				scCommand.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = lngContactID
				' Strings bound without a size let SqlClient take the length from the value. These
				' text arguments are assigned as they are, so unlike the employee number and code
				' further down, Nothing is not converted to DBNull here.
				scCommand.Parameters.Add("@ContactCode", SqlDbType.NVarChar).Value = strContactCode
				scCommand.Parameters.Add("@ContactPosition", SqlDbType.NVarChar).Value = strContactPosition
				scCommand.Parameters.Add("@ContactFirstName", SqlDbType.NVarChar).Value = strContactFirstName
				scCommand.Parameters.Add("@ContactLastName", SqlDbType.NVarChar).Value = strContactLastName
				scCommand.Parameters.Add("@ContactInitials", SqlDbType.NVarChar).Value = strContactInitials
				scCommand.Parameters.Add("@ContactPhone1", SqlDbType.NVarChar).Value = strContactPhone1
				scCommand.Parameters.Add("@ContactPhone2", SqlDbType.NVarChar).Value = strContactPhone2
				scCommand.Parameters.Add("@ContactMobile", SqlDbType.NVarChar).Value = strContactMobile
				scCommand.Parameters.Add("@ContactFax", SqlDbType.NVarChar).Value = strContactFax
				scCommand.Parameters.Add("@ContactEmail", SqlDbType.NVarChar).Value = strContactEmail
				scCommand.Parameters.Add("@ContactNote", SqlDbType.NVarChar).Value = strContactNote
				' The Boolean goes to a Bit column: True is stored as 1 and False as 0.
				scCommand.Parameters.Add("@ContactIsActive", SqlDbType.Bit).Value = blnContactIsActive
				scCommand.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = lngSalutationID
				scCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
				scCommand.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = lngDepartmentID
				' Only a Nothing picture is stored as NULL. An empty byte array is not Nothing, so
				' it is stored as a zero-length value.
				If abytContactPicture Is Nothing Then
					scCommand.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = abytContactPicture
				End If
				' A Decimal? without a value is stored as NULL. Otherwise the boxed Decimal is
				' sent; for example, 3D arrives as 3.
				If Not decPaymentTypeID.HasValue Then
					scCommand.Parameters.Add("@PaymentTypeID", SqlDbType.Decimal).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@PaymentTypeID", SqlDbType.Decimal).Value = decPaymentTypeID
				End If
				' The employee number and code are the optional text columns: Nothing becomes
				' NULL, while an empty string is stored as an empty string.
				If strContactEmployeeNumber Is Nothing Then
					scCommand.Parameters.Add("@ContactEmployeeNumber", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@ContactEmployeeNumber", SqlDbType.NVarChar).Value = strContactEmployeeNumber
				End If
				If strContactEmployeeCode Is Nothing Then
					scCommand.Parameters.Add("@ContactEmployeeCode", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@ContactEmployeeCode", SqlDbType.NVarChar).Value = strContactEmployeeCode
				End If

				' The affected-row count is not checked. A constraint failure, such as a ContactID
				' that already exists, comes back as a SqlException and is wrapped below.
				scCommand.ExecuteNonQuery()
			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			' Rethrowing keeps a thread abort from being reported as an ordinary data error. Every
			' other exception is turned into an ApplicationException by the next Catch.
			Throw

		Catch ex As Exception
			' The original exception becomes InnerException and its message is repeated after the
			' prefix, giving text such as: clsxContacts.Insert: Error inserting record to table
			' "xContacts": followed by the inner message.
			Throw New ApplicationException(THIS_PROC & ": Error inserting record to table ""xContacts"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' This full-row update opens its own connection. Every column except ContactID is overwritten,
	''' so callers must pass the current values of fields they do not intend to change; a Nothing
	''' picture, for example, clears the stored picture to NULL.
	''' </summary>
	Friend Shared Sub Update( _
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
	 ByVal decPaymentTypeID As Decimal?, _
	 ByVal strContactEmployeeNumber As String, _
	 ByVal strContactEmployeeCode As String _
	)

		Const THIS_PROC As String = "clsxContacts.Update"

		' ContactID appears only in the WHERE clause, so the key itself is never changed. Because
		' the row count from ExecuteNonQuery is ignored, an ID that matches no row updates nothing
		' and raises no error.
		Const SQL_UPDATE As String =
		 "UPDATE [xContacts] " &
		 "SET [ContactCode] = @ContactCode, " &
		 "[ContactPosition] = @ContactPosition, " &
		 "[ContactFirstName] = @ContactFirstName, " &
		 "[ContactLastName] = @ContactLastName, " &
		 "[ContactInitials] = @ContactInitials, " &
		 "[ContactPhone1] = @ContactPhone1, " &
		 "[ContactPhone2] = @ContactPhone2, " &
		 "[ContactMobile] = @ContactMobile, " &
		 "[ContactFax] = @ContactFax, " &
		 "[ContactEmail] = @ContactEmail, " &
		 "[ContactNote] = @ContactNote, " &
		 "[ContactIsActive] = @ContactIsActive, " &
		 "[SalutationID] = @SalutationID, " &
		 "[CompanyID] = @CompanyID, " &
		 "[DepartmentID] = @DepartmentID, " &
		 "[ContactPicture] = @ContactPicture, " &
		 "[PaymentTypeID] = @PaymentTypeID, " &
		 "[ContactEmployeeNumber] = @ContactEmployeeNumber, " &
		 "[ContactEmployeeCode] = @ContactEmployeeCode " &
		 "WHERE [ContactID] = @ContactID"

		Try

			' Opening the connection inside the Try means a connection failure is wrapped like any
			' other error. The Using block disposes the connection even when the command throws.
			Using scConnection As New SqlConnection(gConnectionString)
				scConnection.Open()

				Using scCommand As New SqlCommand(SQL_UPDATE, scConnection)
					' SqlClient binds parameters by name, so their order in the collection does
					' not have to follow their order in the SQL text.
					scCommand.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = lngContactID
					scCommand.Parameters.Add("@ContactCode", SqlDbType.NVarChar).Value = strContactCode
					scCommand.Parameters.Add("@ContactPosition", SqlDbType.NVarChar).Value = strContactPosition
					scCommand.Parameters.Add("@ContactFirstName", SqlDbType.NVarChar).Value = strContactFirstName
					scCommand.Parameters.Add("@ContactLastName", SqlDbType.NVarChar).Value = strContactLastName
					scCommand.Parameters.Add("@ContactInitials", SqlDbType.NVarChar).Value = strContactInitials
					scCommand.Parameters.Add("@ContactPhone1", SqlDbType.NVarChar).Value = strContactPhone1
					scCommand.Parameters.Add("@ContactPhone2", SqlDbType.NVarChar).Value = strContactPhone2
					scCommand.Parameters.Add("@ContactMobile", SqlDbType.NVarChar).Value = strContactMobile
					scCommand.Parameters.Add("@ContactFax", SqlDbType.NVarChar).Value = strContactFax
					scCommand.Parameters.Add("@ContactEmail", SqlDbType.NVarChar).Value = strContactEmail
					scCommand.Parameters.Add("@ContactNote", SqlDbType.NVarChar).Value = strContactNote
					scCommand.Parameters.Add("@ContactIsActive", SqlDbType.Bit).Value = blnContactIsActive
					scCommand.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = lngSalutationID
					scCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
					scCommand.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = lngDepartmentID
					If abytContactPicture Is Nothing Then
						scCommand.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = abytContactPicture
					End If
					If Not decPaymentTypeID.HasValue Then
						scCommand.Parameters.Add("@PaymentTypeID", SqlDbType.Decimal).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@PaymentTypeID", SqlDbType.Decimal).Value = decPaymentTypeID
					End If
					If strContactEmployeeNumber Is Nothing Then
						scCommand.Parameters.Add("@ContactEmployeeNumber", SqlDbType.NVarChar).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@ContactEmployeeNumber", SqlDbType.NVarChar).Value = strContactEmployeeNumber
					End If
					If strContactEmployeeCode Is Nothing Then
						scCommand.Parameters.Add("@ContactEmployeeCode", SqlDbType.NVarChar).Value = DBNull.Value
					Else
						scCommand.Parameters.Add("@ContactEmployeeCode", SqlDbType.NVarChar).Value = strContactEmployeeCode
					End If

					scCommand.ExecuteNonQuery()
				End Using

				' This explicit Close runs only on success. When something throws, disposal at End
				' Using closes the connection instead.
				scConnection.Close()
			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException(THIS_PROC & ": Error updating record in table ""xContacts"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' This partial update sets only the columns named by aspParams, on a connection it opens
	''' itself. Each parameter name without its '@' is used directly as the column name, so the
	''' names must match xContacts columns exactly.
	''' </summary>
	Friend Shared Sub Update(ByVal lngContactID As Long, ByVal ParamArray aspParams() As SqlParameter)

		Const THIS_PROC As String = "clsxContacts.Update"

		' lstParamList holds one "[Column] = @Column" fragment for each parameter, kept in the
		' order the caller passed them.
		Dim lstParamList As New List(Of String)
		Dim strSQLUpdate As String

		Try

			' Check parameter names:
			For Each spParam As SqlParameter In aspParams
				' This exception is thrown inside the Try, so the general Catch wraps it again.
				' The caller sees the THIS_PROC prefix in front of the "missing leading '@'" text.
				If Not spParam.ParameterName.StartsWith("@") Then Throw _
				 New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' For example, "@ContactEmail" yields "[ContactEmail] = @ContactEmail". TrimStart
				' strips every leading '@' from the column part but leaves the parameter reference
				' untouched.
				lstParamList.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
			Next

			' For example, @ContactEmail and @ContactIsActive give: UPDATE [xContacts] SET
			' [ContactEmail] = @ContactEmail, [ContactIsActive] = @ContactIsActive WHERE
			' [ContactID] = @ContactID. With no parameters the SET list is empty, the server
			' rejects the statement, and the error surfaces wrapped.
			strSQLUpdate =
			 "UPDATE [xContacts] SET " & String.Join(", ", lstParamList.ToArray) & " WHERE [ContactID] = @ContactID"

			Using scConnection As New SqlConnection(gConnectionString)
				scConnection.Open()

				Using scCommand As New SqlCommand(strSQLUpdate, scConnection)
					' The key is always bound here from lngContactID, separately from the caller's
					' parameters. That is why the WHERE clause can use @ContactID without the
					' caller supplying it.
					scCommand.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = lngContactID
					' AddRange attaches the caller's own SqlParameter objects, with whatever type,
					' size and Value they carry. Nothing is converted here, so NULL must be given
					' as DBNull.Value; a Value of Nothing counts as a parameter that was not
					' supplied.
					scCommand.Parameters.AddRange(aspParams)

					scCommand.ExecuteNonQuery()
				End Using

				' As in the other self-connecting overload, the explicit Close runs only on
				' success, and disposal covers the failure path.
				scConnection.Close()
			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException(THIS_PROC & ": Error updating record in table ""xContacts"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' This full-row update uses a connection the caller owns, with no transaction. The connection
	''' must already be open and is left open for reuse. If a transaction is pending on that
	''' connection, SqlClient refuses a command that is not enlisted in it, so the overload taking
	''' stTransaction has to be used instead.
	''' </summary>
	Friend Shared Sub Update( _
	 ByVal scConnection As SqlConnection, _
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
	 ByVal decPaymentTypeID As Decimal?, _
	 ByVal strContactEmployeeNumber As String, _
	 ByVal strContactEmployeeCode As String _
	)

		Const THIS_PROC As String = "clsxContacts.Update"

		Const SQL_UPDATE As String =
		 "UPDATE [xContacts] " &
		 "SET [ContactCode] = @ContactCode, " &
		 "[ContactPosition] = @ContactPosition, " &
		 "[ContactFirstName] = @ContactFirstName, " &
		 "[ContactLastName] = @ContactLastName, " &
		 "[ContactInitials] = @ContactInitials, " &
		 "[ContactPhone1] = @ContactPhone1, " &
		 "[ContactPhone2] = @ContactPhone2, " &
		 "[ContactMobile] = @ContactMobile, " &
		 "[ContactFax] = @ContactFax, " &
		 "[ContactEmail] = @ContactEmail, " &
		 "[ContactNote] = @ContactNote, " &
		 "[ContactIsActive] = @ContactIsActive, " &
		 "[SalutationID] = @SalutationID, " &
		 "[CompanyID] = @CompanyID, " &
		 "[DepartmentID] = @DepartmentID, " &
		 "[ContactPicture] = @ContactPicture, " &
		 "[PaymentTypeID] = @PaymentTypeID, " &
		 "[ContactEmployeeNumber] = @ContactEmployeeNumber, " &
		 "[ContactEmployeeCode] = @ContactEmployeeCode " &
		 "WHERE [ContactID] = @ContactID"

		Try

			' Only the command is created and disposed here; opening and closing the connection
			' remain the caller's job.
			Using scCommand As New SqlCommand(SQL_UPDATE, scConnection)
				scCommand.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = lngContactID
				scCommand.Parameters.Add("@ContactCode", SqlDbType.NVarChar).Value = strContactCode
				scCommand.Parameters.Add("@ContactPosition", SqlDbType.NVarChar).Value = strContactPosition
				scCommand.Parameters.Add("@ContactFirstName", SqlDbType.NVarChar).Value = strContactFirstName
				scCommand.Parameters.Add("@ContactLastName", SqlDbType.NVarChar).Value = strContactLastName
				scCommand.Parameters.Add("@ContactInitials", SqlDbType.NVarChar).Value = strContactInitials
				scCommand.Parameters.Add("@ContactPhone1", SqlDbType.NVarChar).Value = strContactPhone1
				scCommand.Parameters.Add("@ContactPhone2", SqlDbType.NVarChar).Value = strContactPhone2
				scCommand.Parameters.Add("@ContactMobile", SqlDbType.NVarChar).Value = strContactMobile
				scCommand.Parameters.Add("@ContactFax", SqlDbType.NVarChar).Value = strContactFax
				scCommand.Parameters.Add("@ContactEmail", SqlDbType.NVarChar).Value = strContactEmail
				scCommand.Parameters.Add("@ContactNote", SqlDbType.NVarChar).Value = strContactNote
				scCommand.Parameters.Add("@ContactIsActive", SqlDbType.Bit).Value = blnContactIsActive
				scCommand.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = lngSalutationID
				scCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
				scCommand.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = lngDepartmentID
				' The NULL rules match Insert: a Nothing picture, a Decimal? without a value, and
				' a Nothing employee number or code become DBNull, while the earlier text fields
				' are sent as they are.
				If abytContactPicture Is Nothing Then
					scCommand.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = abytContactPicture
				End If
				If Not decPaymentTypeID.HasValue Then
					scCommand.Parameters.Add("@PaymentTypeID", SqlDbType.Decimal).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@PaymentTypeID", SqlDbType.Decimal).Value = decPaymentTypeID
				End If
				If strContactEmployeeNumber Is Nothing Then
					scCommand.Parameters.Add("@ContactEmployeeNumber", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@ContactEmployeeNumber", SqlDbType.NVarChar).Value = strContactEmployeeNumber
				End If
				If strContactEmployeeCode Is Nothing Then
					scCommand.Parameters.Add("@ContactEmployeeCode", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@ContactEmployeeCode", SqlDbType.NVarChar).Value = strContactEmployeeCode
				End If

				' A ContactID that matches no row again leaves the table unchanged without any
				' error.
				scCommand.ExecuteNonQuery()
			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException(THIS_PROC & ": Error updating record in table ""xContacts"": " & ex.Message, ex)

		End Try

	End Sub

	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngContactID As Long, ByVal ParamArray aspParams() As SqlParameter)

		Const THIS_PROC As String = "clsxContacts.Update"

		Dim lstParamList As New List(Of String)
		Dim strSQLUpdate As String

		Try

			' Check parameter names:
			For Each spParam As SqlParameter In aspParams
				' A name without a leading '@' stops the method before any SQL is sent, and the
				' error is wrapped by the Catch below.
				If Not spParam.ParameterName.StartsWith("@") Then Throw _
				 New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				lstParamList.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
			Next

			' The statement text changes with each set of parameter names, so it is assembled at
			' run time. Only names are spliced into it; all values still travel as parameters.
			strSQLUpdate =
			 "UPDATE [xContacts] SET " & String.Join(", ", lstParamList.ToArray) & " WHERE [ContactID] = @ContactID"

			Using scCommand As New SqlCommand(strSQLUpdate, scConnection)
				scCommand.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = lngContactID
				' The caller's parameter objects join this command's collection as they are, so
				' their Values must already be set, with DBNull.Value standing for NULL.
				scCommand.Parameters.AddRange(aspParams)

				scCommand.ExecuteNonQuery()
			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException(THIS_PROC & ": Error updating record in table ""xContacts"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' This full-row update is enlisted in stTransaction, which must belong to scConnection. Its
	''' changes become permanent only when the caller commits and are undone if the caller rolls
	''' back.
	''' </summary>
	Friend Shared Sub Update( _
	 ByVal scConnection As SqlConnection, _
	 ByVal stTransaction As SqlTransaction, _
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
	 ByVal decPaymentTypeID As Decimal?, _
	 ByVal strContactEmployeeNumber As String, _
	 ByVal strContactEmployeeCode As String _
	)

		Const THIS_PROC As String = "clsxContacts.Update"

		Const SQL_UPDATE As String =
		 "UPDATE [xContacts] " &
		 "SET [ContactCode] = @ContactCode, " &
		 "[ContactPosition] = @ContactPosition, " &
		 "[ContactFirstName] = @ContactFirstName, " &
		 "[ContactLastName] = @ContactLastName, " &
		 "[ContactInitials] = @ContactInitials, " &
		 "[ContactPhone1] = @ContactPhone1, " &
		 "[ContactPhone2] = @ContactPhone2, " &
		 "[ContactMobile] = @ContactMobile, " &
		 "[ContactFax] = @ContactFax, " &
		 "[ContactEmail] = @ContactEmail, " &
		 "[ContactNote] = @ContactNote, " &
		 "[ContactIsActive] = @ContactIsActive, " &
		 "[SalutationID] = @SalutationID, " &
		 "[CompanyID] = @CompanyID, " &
		 "[DepartmentID] = @DepartmentID, " &
		 "[ContactPicture] = @ContactPicture, " &
		 "[PaymentTypeID] = @PaymentTypeID, " &
		 "[ContactEmployeeNumber] = @ContactEmployeeNumber, " &
		 "[ContactEmployeeCode] = @ContactEmployeeCode " &
		 "WHERE [ContactID] = @ContactID"

		Try

			' Passing the transaction to the SqlCommand constructor enlists the command. Without
			' it, SqlClient would reject the command while a transaction is pending on the
			' connection.
			Using scCommand As New SqlCommand(SQL_UPDATE, scConnection, stTransaction)
				scCommand.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = lngContactID
				scCommand.Parameters.Add("@ContactCode", SqlDbType.NVarChar).Value = strContactCode
				scCommand.Parameters.Add("@ContactPosition", SqlDbType.NVarChar).Value = strContactPosition
				scCommand.Parameters.Add("@ContactFirstName", SqlDbType.NVarChar).Value = strContactFirstName
				scCommand.Parameters.Add("@ContactLastName", SqlDbType.NVarChar).Value = strContactLastName
				scCommand.Parameters.Add("@ContactInitials", SqlDbType.NVarChar).Value = strContactInitials
				scCommand.Parameters.Add("@ContactPhone1", SqlDbType.NVarChar).Value = strContactPhone1
				scCommand.Parameters.Add("@ContactPhone2", SqlDbType.NVarChar).Value = strContactPhone2
				scCommand.Parameters.Add("@ContactMobile", SqlDbType.NVarChar).Value = strContactMobile
				scCommand.Parameters.Add("@ContactFax", SqlDbType.NVarChar).Value = strContactFax
				scCommand.Parameters.Add("@ContactEmail", SqlDbType.NVarChar).Value = strContactEmail
				scCommand.Parameters.Add("@ContactNote", SqlDbType.NVarChar).Value = strContactNote
				scCommand.Parameters.Add("@ContactIsActive", SqlDbType.Bit).Value = blnContactIsActive
				scCommand.Parameters.Add("@SalutationID", SqlDbType.BigInt).Value = lngSalutationID
				scCommand.Parameters.Add("@CompanyID", SqlDbType.BigInt).Value = lngCompanyID
				scCommand.Parameters.Add("@DepartmentID", SqlDbType.BigInt).Value = lngDepartmentID
				If abytContactPicture Is Nothing Then
					scCommand.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@ContactPicture", SqlDbType.Image).Value = abytContactPicture
				End If
				If Not decPaymentTypeID.HasValue Then
					scCommand.Parameters.Add("@PaymentTypeID", SqlDbType.Decimal).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@PaymentTypeID", SqlDbType.Decimal).Value = decPaymentTypeID
				End If
				If strContactEmployeeNumber Is Nothing Then
					scCommand.Parameters.Add("@ContactEmployeeNumber", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@ContactEmployeeNumber", SqlDbType.NVarChar).Value = strContactEmployeeNumber
				End If
				If strContactEmployeeCode Is Nothing Then
					scCommand.Parameters.Add("@ContactEmployeeCode", SqlDbType.NVarChar).Value = DBNull.Value
				Else
					scCommand.Parameters.Add("@ContactEmployeeCode", SqlDbType.NVarChar).Value = strContactEmployeeCode
				End If

				' Failing here does not roll anything back by itself. The wrapped exception
				' reaches the caller, which decides whether to roll back the whole transaction.
				scCommand.ExecuteNonQuery()
			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException(THIS_PROC & ": Error updating record in table ""xContacts"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' This partial update is enlisted in the caller's transaction. A caller can open a connection,
	''' begin a transaction, mix Insert and Update calls on it, then commit once.
	''' </summary>
	Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngContactID As Long, ByVal ParamArray aspParams() As SqlParameter)

		Const THIS_PROC As String = "clsxContacts.Update"

		Dim lstParamList As New List(Of String)
		Dim strSQLUpdate As String

		Try

			' Check parameter names:
			For Each spParam As SqlParameter In aspParams
				' The name check runs before the command is created, so a bad name sends nothing
				' to the server and leaves the transaction untouched by this call.
				If Not spParam.ParameterName.StartsWith("@") Then Throw _
				 New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				lstParamList.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
			Next

			strSQLUpdate =
			 "UPDATE [xContacts] SET " & String.Join(", ", lstParamList.ToArray) & " WHERE [ContactID] = @ContactID"

			' The command needs both the connection and the transaction, for the same reason as in
			' the full-row transactional overload.
			Using scCommand As New SqlCommand(strSQLUpdate, scConnection, stTransaction)
				scCommand.Parameters.Add("@ContactID", SqlDbType.BigInt).Value = lngContactID
				' @ContactID is already in the collection when the caller's parameters are
				' appended, and it is the only parameter the caller does not supply.
				scCommand.Parameters.AddRange(aspParams)

				scCommand.ExecuteNonQuery()
			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			Throw New ApplicationException(THIS_PROC & ": Error updating record in table ""xContacts"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' The query has no WHERE or ORDER BY, so it reads the whole table and returns whichever row
	''' the server sends first. An empty table returns Nothing.
	''' </summary>
	Friend Shared Function GetDataRow() As DataRow

		Const THIS_PROC As String = "clsxContacts.GetDataRow"

		Dim drReturn As DataRow = Nothing

		Const SQL_SELECT As String =
		 "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], " &
		 "[ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], " &
		 "[ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], " &
		 "[SalutationID], [CompanyID], [DepartmentID], [ContactPicture], " &
		 "[PaymentTypeID], " &
		 "[ContactEmployeeNumber], " &
		 "[ContactEmployeeCode] " &
		 "FROM [xContacts]"

		Try

			' This method opens its own connection from gConnectionString and does not take part
			' in any caller's connection or transaction.
			Using scConnection As New SqlConnection(gConnectionString)
				scConnection.Open()

				Using scCommand As New SqlCommand(SQL_SELECT, scConnection)
					' SqlDataAdapter.Fill opens a closed connection itself and closes it again
					' afterwards. Here the connection is already open, so Fill leaves it open for
					' the explicit Close below.
					Using daAdapter As New SqlDataAdapter(scCommand)
						Using dtTable As New DataTable("xContacts")
							' The DataTable is named "xContacts", and its columns take the names
							' and order of the SELECT list, so callers can read fields such as
							' "ContactEmail" by name from the returned row.
							daAdapter.Fill(dtTable)
							' Only Rows(0) is kept, and only when Fill produced at least one row;
							' otherwise drReturn stays Nothing.
							If dtTable.Rows.Count > 0 Then drReturn = dtTable.Rows(0)

						End Using
					End Using
				End Using

				scConnection.Close()
			End Using

		Catch exThreadAbort As Threading.ThreadAbortException
			Throw

		Catch ex As Exception
			' Failures while loading the table are wrapped with the GetDataRow prefix, in the same
			' way as the write methods.
			Throw New ApplicationException(THIS_PROC & ": Error retrieving data from table ""xContacts"": " & ex.Message, ex)

		End Try

		' The Return comes after the Try, so Nothing reaches the caller only when the table is
		' empty. A failure always throws rather than returning Nothing.
		Return drReturn

	End Function

End Class
