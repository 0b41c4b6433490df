' Reads and deletes rows of the tLoggingDebug table through ADO.NET, and each reader returns a new
' DataSet whose filled table is named tLoggingDebug. The filtered readers turn each
' caller-supplied SqlParameter into a WHERE condition on the column of the same name, join the
' conditions with AND, and bind those same parameter objects to the command so the values stay out
' of the SQL text. Every method except the one-argument Delete runs on a connection supplied by
' the caller, and on the caller's transaction where one is taken. Any failure other than a thread
' abort comes back wrapped in an ApplicationException that names the method and table, with the
' original kept as the inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Collections.Generic

Partial Friend NotInheritable Class clstLoggingDebug


    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) As DataSet

        Try

            Dim strParamList As New List(Of String)
            Dim aspCurrentParam As SqlParameter
            Dim strSQL As String

            strSQL = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated]" & _
                ", [LoggingStart], [LoggingEnd]" & _
            " FROM [tLoggingDebug]"

            For Each aspCurrentParam In aspParams
                ' The leading '@' is required because the same name serves as the SQL placeholder
                ' and, once trimmed, as the column name. This exception is thrown inside the Try,
                ' so the caller receives it wrapped by the general Catch below.
                If Not aspCurrentParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        aspCurrentParam.ParameterName)
                End If

                ' A Value of Nothing or DBNull is not a String, so it gets an equality test, and
                ' only string values can use the % and _ wildcards.
                If TypeOf aspCurrentParam.Value Is String Then
                    ' Trim strips '@' from both ends of the name, so '@LoggingDescription' yields
                    ' the column [LoggingDescription].
                    strParamList.Add("[" & aspCurrentParam.ParameterName.Trim("@"c) & "] LIKE " & _
                        aspCurrentParam.ParameterName)
                Else
                    strParamList.Add("[" & aspCurrentParam.ParameterName.Trim("@"c) & "] = " & _
                        aspCurrentParam.ParameterName)
                End If
            Next

            ' With no parameters the WHERE clause is skipped and all rows of the table are read.
            If strParamList.Count > 0 Then
                strSQL &= " WHERE " & Join(strParamList.ToArray, " AND ")
            End If

            ' The sort text is concatenated into the SQL, so it is limited to word characters,
            ' whitespace, square brackets, commas and periods. "[LoggingCreated] DESC,
            ' [LoggingStart]" passes, while Nothing or text containing ';' or '-' throws.
            If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^[\w\s\[\],\.]+$") Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            strSQL &= " ORDER BY " & strOrderBy

            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The caller's parameter objects are added as they are, so their names must match
                ' the placeholders built above.
                sqlCommand.Parameters.AddRange(aspParams)

                Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                    Dim dstDataSet As New DataSet()

                    ' Fill runs on the command's connection and transaction, and a filter that
                    ' matches nothing raises no exception; the table simply has no data rows.
                    sqlAdapter.Fill(dstDataSet, "tLoggingDebug")

                    Return dstDataSet
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged so they are not wrapped like other errors.
            Throw
        Catch ex As Exception
            ' The wrapper appends the original message to its own text and keeps the original
            ' exception as InnerException for callers that need the SqlException details.
            Throw New ApplicationException("clstLoggingDebug.GetDataSet: Error retrieving data from table " & _
                """tLoggingDebug"": " & ex.Message, ex)
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Selects the row whose LoggingDebugID equals the given Guid on the caller's connection and
    ''' transaction. An unknown ID yields no rows rather than an error.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidLoggingDebugID As Guid) As DataSet

        Dim strSQL As String
        Try

            strSQL = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated]" & _
                ", [LoggingStart], [LoggingEnd]" & _
            " FROM [tLoggingDebug] WHERE [LoggingDebugID] = @LoggingDebugID"

            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' AddWithValue infers the uniqueidentifier SQL type from the Guid argument.
                sqlCommand.Parameters.AddWithValue("@LoggingDebugID", guidLoggingDebugID)

                Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                    Dim dstDataSet As New DataSet()

                    sqlAdapter.Fill(dstDataSet, "tLoggingDebug")

                    Return dstDataSet
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetDataSet: Error retrieving data from table " & _
                """tLoggingDebug"": " & ex.Message, ex)
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Runs the same query and returns the same DataSet shape as GetDataSet for one Guid.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidLoggingDebugID As Guid) As DataSet

        Dim strSQL As String
        Try

            strSQL = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated]" & _
                ", [LoggingStart], [LoggingEnd]" & _
            " FROM [tLoggingDebug] WHERE [LoggingDebugID] = @LoggingDebugID"

            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCommand.Parameters.AddWithValue("@LoggingDebugID", guidLoggingDebugID)

                Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                    Dim dstDataSet As New DataSet()

                    sqlAdapter.Fill(dstDataSet, "tLoggingDebug")

                    Return dstDataSet
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetRecord: Error retrieving data from table " & _
                """tLoggingDebug"": " & ex.Message, ex)
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Unlike GetRecordLike, every parameter becomes an equality test regardless of its value type,
    ''' so a string such as "Start%" matches only that literal text.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataSet

        Try

            Dim strParamList As New List(Of String)
            Dim aspCurrentParam As SqlParameter
            Dim strSQL As String

            strSQL = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated]" & _
                ", [LoggingStart], [LoggingEnd]" & _
            " FROM [tLoggingDebug]"

            For Each aspCurrentParam In aspParams
                If Not aspCurrentParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        aspCurrentParam.ParameterName)
                End If

                strParamList.Add("[" & aspCurrentParam.ParameterName.Trim("@"c) & "] = " & _
                        aspCurrentParam.ParameterName)
            Next

            If strParamList.Count > 0 Then
                strSQL &= " WHERE " & Join(strParamList.ToArray, " AND ")
            End If

            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCommand.Parameters.AddRange(aspParams)

                Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                    Dim dstDataSet As New DataSet()

                    sqlAdapter.Fill(dstDataSet, "tLoggingDebug")

                    Return dstDataSet
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetRecord: Error retrieving data from table " & _
                """tLoggingDebug"": " & ex.Message, ex)
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Builds the same LIKE-or-equality filter as GetDataSetLikeSort but appends no ORDER BY, so
    ''' the row order is whatever the server returns.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataSet

        Try

            Dim strParamList As New List(Of String)
            Dim aspCurrentParam As SqlParameter
            Dim strSQL As String

            strSQL = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated]" & _
                ", [LoggingStart], [LoggingEnd]" & _
            " FROM [tLoggingDebug]"

            For Each aspCurrentParam In aspParams
                If Not aspCurrentParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        aspCurrentParam.ParameterName)
                End If

                If TypeOf aspCurrentParam.Value Is String Then
                    strParamList.Add("[" & aspCurrentParam.ParameterName.Trim("@"c) & "] LIKE " & _
                        aspCurrentParam.ParameterName)
                Else
                    strParamList.Add("[" & aspCurrentParam.ParameterName.Trim("@"c) & "] = " & _
                        aspCurrentParam.ParameterName)
                End If
            Next

            If strParamList.Count > 0 Then
                strSQL &= " WHERE " & Join(strParamList.ToArray, " AND ")
            End If

            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCommand.Parameters.AddRange(aspParams)

                Using sqlAdapter As New SqlDataAdapter(sqlCommand)
                    Dim dstDataSet As New DataSet()

                    sqlAdapter.Fill(dstDataSet, "tLoggingDebug")

                    Return dstDataSet
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetRecord: Error retrieving data from table " & _
                """tLoggingDebug"": " & ex.Message, ex)
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Deletes by ID on its own connection opened from mdlStartUp.gConnectionString, so it takes no
    ''' part in any caller's transaction. Deleting an ID that does not exist affects zero rows and
    ''' raises no error, because the row count is not checked.
    ''' </summary>
    Friend Shared Sub Delete(ByVal guidLoggingDebugID As Guid)

        Try

            Dim strSQL As String = "DELETE FROM [tLoggingDebug] WHERE [LoggingDebugID] = @LoggingDebugID"

            Using sqlConnection As New SqlConnection(mdlStartUp.gConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.Parameters.AddWithValue("@LoggingDebugID", guidLoggingDebugID)
                    sqlCommand.ExecuteNonQuery()
                End Using

                sqlConnection.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Errors, including a failed Open, come back wrapped with the method name and table.
            Throw New ApplicationException("clstLoggingDebug.Delete: Error deleting data from table " & _
                """tLoggingDebug"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the caller's connection, which must already be open, and enlists in no transaction.
    ''' SqlClient rejects a command that lacks the pending local transaction on its connection, so
    ''' the three-argument overload is the one to use in that case.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal guidLoggingDebugID As Guid)

        Try

            Dim strSQL As String = "DELETE FROM [tLoggingDebug] WHERE [LoggingDebugID] = @LoggingDebugID"

            Using sqlCommand As New SqlCommand(strSQL, scConnection)
                sqlCommand.Parameters.AddWithValue("@LoggingDebugID", guidLoggingDebugID)
                sqlCommand.ExecuteNonQuery()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.Delete: Error deleting data from table " & _
                """tLoggingDebug"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Enlists in the caller's transaction, so a rollback of that transaction restores the row. The
    ''' transaction must belong to the given connection.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidLoggingDebugID As Guid)

        Try

            Dim strSQL As String = "DELETE FROM [tLoggingDebug] WHERE [LoggingDebugID] = @LoggingDebugID"

            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCommand.Parameters.AddWithValue("@LoggingDebugID", guidLoggingDebugID)
                sqlCommand.ExecuteNonQuery()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wrapping keeps the original SqlException, such as a constraint or timeout failure,
            ' as InnerException; whether the transaction stays usable after the failure is left to
            ' the caller.
            Throw New ApplicationException("clstLoggingDebug.Delete: Error deleting data from table " & _
                """tLoggingDebug"": " & ex.Message, ex)
        End Try

    End Sub

End Class
