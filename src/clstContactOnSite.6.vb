' Reads and deletes rows of the tContactOnSite table through ADO.NET, and looks up the latest
' on-site row for a contact. The retrieval methods run a fixed six-column SELECT on the caller's
' open connection and optional transaction, and fill a DataSet table named "tContactOnSite". The
' filtered variants build their WHERE clause from the names of the SqlParameters passed in. The
' Delete overloads either open their own connection from gConnectionString or use the caller's
' connection, with or without a transaction. All methods except GetID wrap failures in
' ApplicationException, keeping the inner exception, and let ThreadAbortException pass through
' unchanged.
Partial Friend NotInheritable Class clstContactOnSite

#Region "Retrieve Methods"

	''' <summary>
	''' Returns DataSet
	''' </summary>
	''' <param name="scConnection">An open SqlConnection</param>
	''' <param name="stTransaction">Transaction or Nothing</param>
	''' <param name="decContactOnSiteID">specifies the ContactOnSiteID</param>
	Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal decContactOnSiteID As Decimal) As DataSet

		' The ID is sent as a parameter rather than joined into the SQL text, so the query shape
		' never changes with the value.
		Try

			Dim strSQLString As String = "SELECT " _
			 & "[ContactOnSiteID], " _
			 & "[ContactOnSiteDate], " _
			 & "[ContactID], " _
			 & "[ContactOnSiteIsOnSite], " _
			 & "[ContactOnSiteIsActive], " _
			 & "[ContactOnSiteLeftSiteDate] " _
			 & "FROM [tContactOnSite] " _
			 & "WHERE [ContactOnSiteID] = @ContactOnSiteID"

			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLString, scConnection, stTransaction)
				' AddWithValue infers the parameter type from the Decimal argument.
				cmdToExecute.Parameters.AddWithValue("@ContactOnSiteID", decContactOnSiteID)

				Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
					Dim dstData As New DataSet
					' An ID with no matching row still returns a DataSet holding an empty
					' "tContactOnSite" table, not Nothing.
					daToFill.Fill(dstData, "tContactOnSite")
					Return dstData
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			' Rethrown as is so the catch below cannot turn a thread abort into an
			' ApplicationException.
			Throw
		Catch ex As Exception
			' The original exception is kept as InnerException, and its message is appended for
			' callers that only log Message.
			Throw New ApplicationException("clstContactOnSite.GetDataSet: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Returns DataSet
	''' </summary>
	''' <param name="scConnection">An open SqlConnection</param>
	''' <param name="stTransaction">Transaction or Nothing</param>
	''' <param name="decContactOnSiteID">specifies the ContactOnSiteID</param>
	Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal decContactOnSiteID As Decimal) As DataSet

		Try
			' Same query and result shape as GetDataSet, so either method gives identical data for
			' the same ID.
			Dim strSQLString As String = "SELECT " _
			 & "[ContactOnSiteID], " _
			 & "[ContactOnSiteDate], " _
			 & "[ContactID], " _
			 & "[ContactOnSiteIsOnSite], " _
			 & "[ContactOnSiteIsActive], " _
			 & "[ContactOnSiteLeftSiteDate] " _
			 & "FROM [tContactOnSite] " _
			 & "WHERE [ContactOnSiteID] = @ContactOnSiteID"

			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLString, scConnection, stTransaction)
				cmdToExecute.Parameters.AddWithValue("@ContactOnSiteID", decContactOnSiteID)

				Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
					Dim dstData As New DataSet
					daToFill.Fill(dstData, "tContactOnSite")
					Return dstData
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clstContactOnSite.GetRecord: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Returns DataSet
	''' </summary>
	''' <param name="scConnection">An open SqlConnection</param>
	''' <param name="stTransaction">Transaction or Nothing</param>
	''' <param name="aspParams">array of SqlClient.SqlParameter to use as a filter</param>
	''' <remarks>
	''' This is a specialised select function that generates alternative SQL and adds the WHERE clause dynamically.
	''' </remarks>
	Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet

		Try
			Dim arlFields As New List(Of String)
			Dim strSQLString As String = "SELECT " _
			 & "[ContactOnSiteID], " _
			 & "[ContactOnSiteDate], " _
			 & "[ContactID], " _
			 & "[ContactOnSiteIsOnSite], " _
			 & "[ContactOnSiteIsActive], " _
			 & "[ContactOnSiteLeftSiteDate] " _
			 & "FROM [tContactOnSite]"

			' Each parameter name doubles as the column name, so a parameter must be named after a
			' column of tContactOnSite.
			For Each pParam As SqlClient.SqlParameter In aspParams
				' Names without a leading "@" are rejected before any SQL is built or sent.
				If pParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				End If
				' Trim strips "@" from both ends of the name, so "@ContactID" yields "[ContactID]
				' = @ContactID".
				arlFields.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
			Next pParam

			' With no parameters the WHERE clause is omitted and every row of the table is
			' returned.
			If arlFields.Count > 0 Then
				' Two parameters, for example, give " WHERE [ContactID] = @ContactID AND
				' [ContactOnSiteIsActive] = @ContactOnSiteIsActive"; all conditions must hold.
				strSQLString &= " WHERE " & Join(arlFields.ToArray, " AND ")
			End If

			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLString, scConnection, stTransaction)

				' The caller's SqlParameter objects are attached directly, so they must not
				' already belong to another command's parameter collection.
				cmdToExecute.Parameters.AddRange(aspParams)

				Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
					Dim dstData As New DataSet
					daToFill.Fill(dstData, "tContactOnSite")
					Return dstData
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clstContactOnSite.GetRecord: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
		End Try

	End Function

	''' <summary>
	''' Returns DataSet
	''' </summary>
	''' <param name="scConnection">An open SqlConnection</param>
	''' <param name="stTransaction">Transaction or Nothing</param>
	''' <param name="aspParams">array of SqlClient.SqlParameter to use as a filter</param>
	''' <remarks>
	''' This is a specialised select function that generates alternative SQL and adds the WHERE clause dynamically.
	''' The LIKE operator is used on all string parameters.
	''' </remarks>
	Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet

		Try
			Dim arlFields As New List(Of String)
			Dim strSQLString As String = "SELECT " _
			 & "[ContactOnSiteID], " _
			 & "[ContactOnSiteDate], " _
			 & "[ContactID], " _
			 & "[ContactOnSiteIsOnSite], " _
			 & "[ContactOnSiteIsActive], " _
			 & "[ContactOnSiteLeftSiteDate] " _
			 & "FROM [tContactOnSite]"

			For Each pParam As SqlClient.SqlParameter In aspParams
				If pParam.ParameterName.StartsWith("@") = False Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pParam.ParameterName)
				End If
				' Only parameters whose Value is a String use LIKE, and any wildcards come from
				' the caller's value. For example, "A%" matches values starting with A. Other
				' types, including DBNull, fall back to equality.
				If TypeOf pParam.Value Is String Then
					arlFields.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & pParam.ParameterName)
				Else
					arlFields.Add("[" & pParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & pParam.ParameterName)
				End If
			Next pParam

			If arlFields.Count > 0 Then
				strSQLString &= " WHERE " & Join(arlFields.ToArray, " AND ")
			End If

			Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLString, scConnection, stTransaction)

				cmdToExecute.Parameters.AddRange(aspParams)

				Using daToFill As New SqlClient.SqlDataAdapter(cmdToExecute)
					Dim dstData As New DataSet
					daToFill.Fill(dstData, "tContactOnSite")
					Return dstData
				End Using
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clstContactOnSite.GetRecord: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
		End Try

	End Function

#End Region

#Region "Delete method"

	''' <summary>
	''' Deletes a record from the database by a unique key
	''' </summary>
	''' <param name="decContactOnSiteID">specifies the ContactOnSiteID</param>
	Friend Shared Sub Delete(ByVal decContactOnSiteID As Decimal)

		Try
			Dim strSQLString As String = "DELETE FROM [tContactOnSite] " _
			 & "WHERE [ContactOnSiteID] = @ContactOnSiteID"

			' This overload owns its connection, opening and disposing it within the call, so the
			' delete cannot join a caller's transaction.
			Using scConnection As New SqlClient.SqlConnection(gConnectionString)
				scConnection.Open()

				Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLString, scConnection)
					cmdToExecute.Parameters.AddWithValue("@ContactOnSiteID", decContactOnSiteID)
					' The affected-row count is ignored, so deleting an ID that does not exist
					' completes without error.
					cmdToExecute.ExecuteNonQuery()
				End Using

				scConnection.Close()
			End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clstContactOnSite.Delete: Error deleting data from table ""tContactOnSite"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Deletes a record from the database by a unique key
	''' </summary>
	''' <param name="scConnection">An open SqlConnection</param>
	''' <param name="decContactOnSiteID">specifies the ContactOnSiteID</param>
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal decContactOnSiteID As Decimal)

		Try
			Dim strSQLString As String = "DELETE FROM [tContactOnSite] " _
			 & "WHERE [ContactOnSiteID] = @ContactOnSiteID"

      ' Runs without a transaction on the caller's connection, which must already be open; ADO.NET
      ' rejects the command if that connection has a pending transaction.
      Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLString, scConnection)
        cmdToExecute.Parameters.AddWithValue("@ContactOnSiteID", decContactOnSiteID)
        cmdToExecute.ExecuteNonQuery()
      End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clstContactOnSite.Delete: Error deleting data from table ""tContactOnSite"": " & ex.Message, ex)

		End Try

	End Sub

	''' <summary>
	''' Deletes a record from the database by a unique key
	''' </summary>
	''' <param name="scConnection">An open SqlConnection</param>
	''' <param name="stTransaction">Transaction or Nothing</param>
	''' <param name="decContactOnSiteID">specifies the ContactOnSiteID</param>
  Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal decContactOnSiteID As Decimal)

		Try
			Dim strSQLString As String = "DELETE FROM [tContactOnSite] " _
			 & "WHERE [ContactOnSiteID] = @ContactOnSiteID"

      ' The transaction, when given, must belong to scConnection; it is committed or rolled back
      ' by the caller, not here.
      Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQLString, scConnection, stTransaction)
        cmdToExecute.Parameters.AddWithValue("@ContactOnSiteID", decContactOnSiteID)
        cmdToExecute.ExecuteNonQuery()
      End Using

		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clstContactOnSite.Delete: Error deleting data from table ""tContactOnSite"": " & ex.Message, ex)

		End Try

	End Sub

#End Region

  ''' <summary>
  ''' Returns the ContactOnSiteID of the newest row for the contact where both the on-site and
  ''' active flags are true, or 0 when no such row exists.
  ''' </summary>
  Friend Shared Function GetID(ByVal lngContactID As Long) As Long

    Dim lngContactOnSiteID As Long = 0
    ' Sorting by ContactOnSiteDate descending puts the latest matching row first, which is the
    ' only row read below.
    Dim strSQL As String = "SELECT ContactOnSiteID FROM tContactOnSite WHERE (ContactID = @ContactID) AND (ContactOnSiteIsOnSite = @ContactOnSiteIsOnSite) AND (ContactOnSiteIsActive = @ContactOnSiteIsActive) ORDER BY ContactOnSiteDate DESC"
    ' Opens its own connection from gConnectionString rather than taking one from the caller, so
    ' it runs outside any caller transaction.
    Dim sc As New SqlClient.SqlConnection(gConnectionString)

    Using sc

      Dim cm As New SqlClient.SqlCommand(strSQL, sc)
      sc.Open()
      With cm
        ' AddWithValue already stores the value; the trailing .Value assignment sets the same
        ' value again and changes nothing.
        .Parameters.AddWithValue("@ContactID", lngContactID).Value = lngContactID
        .Parameters.AddWithValue("@ContactOnSiteIsOnSite", True).Value = True
        .Parameters.AddWithValue("@ContactOnSiteIsActive", True).Value = True
      End With

      Dim dr As SqlClient.SqlDataReader

      dr = cm.ExecuteReader

      ' Only the first row is read. When no row matches, Read returns False and lngContactOnSiteID
      ' keeps its initial 0.
      If dr.Read Then
        lngContactOnSiteID = CLng(dr.Item(0))
      End If

      ' The reader is closed before the connection, releasing the connection for the Close and the
      ' disposal by Using.
      dr.Close()
      sc.Close()

    End Using
    Return lngContactOnSiteID

  End Function

End Class
