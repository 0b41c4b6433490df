' Writes rows to the tLoggingDebug table through parameterized INSERT and UPDATE statements on
' System.Data.SqlClient. The Insert overloads come in pairs for three connection modes: a new
' connection from gConnectionString, a caller-supplied open connection, or that connection plus a
' caller-supplied transaction. In each pair one version generates and returns the row ID and the
' other takes it from the caller. Updates either overwrite all four data columns or set only
' columns named by caller-built SqlParameter objects. Nothing or an empty Date? becomes DBNull,
' and failures other than ThreadAbortException are rewrapped as ApplicationException keeping the
' original as InnerException.
Partial Friend NotInheritable Class clstLoggingDebug

    ''' <summary>
    ''' Opens its own connection and inserts one row with a new random Guid as LoggingDebugID. It
    ''' returns that Guid so the caller can address the row later through an Update overload.
    ''' </summary>
    Friend Shared Function Insert(ByVal strLoggingDescription As String, ByVal dtLoggingCreated As Date?, ByVal dtLoggingStart As Date?, ByVal dtLoggingEnd As Date?) As Guid

        Const strQuery As String = "INSERT INTO [tLoggingDebug] ([LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd]) VALUES (@LoggingDebugID, @LoggingDescription, @LoggingCreated, @LoggingStart, @LoggingEnd)"

        ' The ID is created before the insert rather than read back from the database, so its
        ' value is known even though the statement returns no rows.
        Dim guidLoggingDebugID As Guid = Guid.NewGuid

        Try

            ' The connection lives only for this call. End Using disposes it, which also closes it
            ' when an exception leaves the block, so the explicit Close below matters only on the
            ' success path.
            Using cn As New SqlClient.SqlConnection(gConnectionString)
                cn.Open()

                Using cmd As New SqlClient.SqlCommand(strQuery, cn)
                    cmd.Parameters.Add("@LoggingDebugID", SqlDbType.UniqueIdentifier).Value = guidLoggingDebugID

                    ' A Nothing description is sent as DBNull, so the column gets SQL NULL. Add
                    ' with SqlDbType.VarChar and no size lets the provider infer the size from the
                    ' value. Because VarChar is non-Unicode, characters are converted to the code
                    ' page of the column's collation.
                    If strLoggingDescription Is Nothing Then
                        cmd.Parameters.Add("@LoggingDescription", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@LoggingDescription", SqlDbType.VarChar).Value = strLoggingDescription
                    End If

                    ' Each nullable date without a value becomes SQL NULL. A present value is sent
                    ' as SQL datetime, whose range starts in the year 1753, so an earlier Date
                    ' such as Date.MinValue makes execution fail and arrives as the wrapped
                    ' ApplicationException below.
                    If dtLoggingCreated.HasValue = False Then
                        cmd.Parameters.Add("@LoggingCreated", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@LoggingCreated", SqlDbType.DateTime).Value = dtLoggingCreated
                    End If

                    If dtLoggingStart.HasValue = False Then
                        cmd.Parameters.Add("@LoggingStart", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@LoggingStart", SqlDbType.DateTime).Value = dtLoggingStart
                    End If

                    If dtLoggingEnd.HasValue = False Then
                        cmd.Parameters.Add("@LoggingEnd", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@LoggingEnd", SqlDbType.DateTime).Value = dtLoggingEnd
                    End If

                    cmd.ExecuteNonQuery()
                End Using

                cn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged, so a thread abort is not turned into a
            ' data error by the wrapper in the next Catch.
            Throw
        Catch ex As Exception
            ' All other failures, such as connection, constraint or conversion errors, are
            ' rethrown as ApplicationException. Its message names the method and table, and its
            ' InnerException keeps the original exception with its stack trace.
            Throw New ApplicationException("clstLoggingDebug.Insert: Error inserting record to table ""tLoggingDebug"": " & ex.Message, ex)
        End Try

        ' Reached only when the insert succeeded. On any exception the generated ID is lost with
        ' the failed call.
        Return guidLoggingDebugID
    End Function

    ''' <summary>
    ''' Same insert as the function above on its own connection, but the caller supplies
    ''' LoggingDebugID, so the ID can be known before the row exists. No check for an existing row
    ''' is made here; whether a repeated ID is rejected depends on the table's own constraints.
    ''' </summary>
    Friend Shared Sub Insert(ByVal guidLoggingDebugID As Guid, ByVal strLoggingDescription As String, ByVal dtLoggingCreated As Date?, ByVal dtLoggingStart As Date?, ByVal dtLoggingEnd As Date?)

        Const strQuery As String = "INSERT INTO [tLoggingDebug] ([LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd]) VALUES (@LoggingDebugID, @LoggingDescription, @LoggingCreated, @LoggingStart, @LoggingEnd)"

        Try

            Using cn As New SqlClient.SqlConnection(gConnectionString)
                cn.Open()

                Using cmd As New SqlClient.SqlCommand(strQuery, cn)
                    cmd.Parameters.Add("@LoggingDebugID", SqlDbType.UniqueIdentifier).Value = guidLoggingDebugID

                    If strLoggingDescription Is Nothing Then
                        cmd.Parameters.Add("@LoggingDescription", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@LoggingDescription", SqlDbType.VarChar).Value = strLoggingDescription
                    End If

                    If dtLoggingCreated.HasValue = False Then
                        cmd.Parameters.Add("@LoggingCreated", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@LoggingCreated", SqlDbType.DateTime).Value = dtLoggingCreated
                    End If

                    If dtLoggingStart.HasValue = False Then
                        cmd.Parameters.Add("@LoggingStart", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@LoggingStart", SqlDbType.DateTime).Value = dtLoggingStart
                    End If

                    If dtLoggingEnd.HasValue = False Then
                        cmd.Parameters.Add("@LoggingEnd", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@LoggingEnd", SqlDbType.DateTime).Value = dtLoggingEnd
                    End If

                    cmd.ExecuteNonQuery()
                End Using

                cn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.Insert: Error inserting record to table ""tLoggingDebug"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs on a connection the caller owns, which must already be open and is neither opened nor
    ''' closed here, so several calls can share it. If that connection has a pending local
    ''' transaction, SqlCommand refuses to execute without the transaction set, and the transaction
    ''' overloads apply instead.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal strLoggingDescription As String, ByVal dtLoggingCreated As Date?, ByVal dtLoggingStart As Date?, ByVal dtLoggingEnd As Date?) As Guid

        Const strQuery As String = "INSERT INTO [tLoggingDebug] ([LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd]) VALUES (@LoggingDebugID, @LoggingDescription, @LoggingCreated, @LoggingStart, @LoggingEnd)"

        Dim guidLoggingDebugID As Guid = Guid.NewGuid

        Try

            ' Only the command is disposed; the caller's connection stays open after return.
            Using cmd As New SqlClient.SqlCommand(strQuery, scConnection)
                cmd.Parameters.Add("@LoggingDebugID", SqlDbType.UniqueIdentifier).Value = guidLoggingDebugID

                If strLoggingDescription Is Nothing Then
                    cmd.Parameters.Add("@LoggingDescription", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@LoggingDescription", SqlDbType.VarChar).Value = strLoggingDescription
                End If

                If dtLoggingCreated.HasValue = False Then
                    cmd.Parameters.Add("@LoggingCreated", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@LoggingCreated", SqlDbType.DateTime).Value = dtLoggingCreated
                End If

                If dtLoggingStart.HasValue = False Then
                    cmd.Parameters.Add("@LoggingStart", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@LoggingStart", SqlDbType.DateTime).Value = dtLoggingStart
                End If

                If dtLoggingEnd.HasValue = False Then
                    cmd.Parameters.Add("@LoggingEnd", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@LoggingEnd", SqlDbType.DateTime).Value = dtLoggingEnd
                End If

                cmd.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.Insert: Error inserting record to table ""tLoggingDebug"": " & ex.Message, ex)
        End Try

        Return guidLoggingDebugID
    End Function

    ''' <summary>
    ''' Caller-connection variant that also takes the ID from the caller. The connection rules of
    ''' the overload above apply, and no duplicate-ID check is made here.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal guidLoggingDebugID As Guid, ByVal strLoggingDescription As String, ByVal dtLoggingCreated As Date?, ByVal dtLoggingStart As Date?, ByVal dtLoggingEnd As Date?)

        Const strQuery As String = "INSERT INTO [tLoggingDebug] ([LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd]) VALUES (@LoggingDebugID, @LoggingDescription, @LoggingCreated, @LoggingStart, @LoggingEnd)"

        Try

            Using cmd As New SqlClient.SqlCommand(strQuery, scConnection)
                cmd.Parameters.Add("@LoggingDebugID", SqlDbType.UniqueIdentifier).Value = guidLoggingDebugID

                If strLoggingDescription Is Nothing Then
                    cmd.Parameters.Add("@LoggingDescription", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@LoggingDescription", SqlDbType.VarChar).Value = strLoggingDescription
                End If

                If dtLoggingCreated.HasValue = False Then
                    cmd.Parameters.Add("@LoggingCreated", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@LoggingCreated", SqlDbType.DateTime).Value = dtLoggingCreated
                End If

                If dtLoggingStart.HasValue = False Then
                    cmd.Parameters.Add("@LoggingStart", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@LoggingStart", SqlDbType.DateTime).Value = dtLoggingStart
                End If

                If dtLoggingEnd.HasValue = False Then
                    cmd.Parameters.Add("@LoggingEnd", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@LoggingEnd", SqlDbType.DateTime).Value = dtLoggingEnd
                End If

                cmd.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.Insert: Error inserting record to table ""tLoggingDebug"": " & ex.Message, ex)
        End Try


    End Sub

    ''' <summary>
    ''' Runs the insert inside the caller's transaction. The row becomes permanent only if the
    ''' caller commits and disappears on rollback, even though the generated ID has already been
    ''' returned. stTransaction must belong to scConnection, or the command fails.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal strLoggingDescription As String, ByVal dtLoggingCreated As Date?, ByVal dtLoggingStart As Date?, ByVal dtLoggingEnd As Date?) As Guid

        Const strQuery As String = "INSERT INTO [tLoggingDebug] ([LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd]) VALUES (@LoggingDebugID, @LoggingDescription, @LoggingCreated, @LoggingStart, @LoggingEnd)"

        Dim guidLoggingDebugID As Guid = Guid.NewGuid

        Try

            ' Passing the transaction to the SqlCommand constructor enlists the command. Nothing
            ' here commits or rolls back, so that remains the caller's job after this returns or
            ' throws.
            Using cmd As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)
                cmd.Parameters.Add("@LoggingDebugID", SqlDbType.UniqueIdentifier).Value = guidLoggingDebugID

                If strLoggingDescription Is Nothing Then
                    cmd.Parameters.Add("@LoggingDescription", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@LoggingDescription", SqlDbType.VarChar).Value = strLoggingDescription
                End If

                If dtLoggingCreated.HasValue = False Then
                    cmd.Parameters.Add("@LoggingCreated", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@LoggingCreated", SqlDbType.DateTime).Value = dtLoggingCreated
                End If

                If dtLoggingStart.HasValue = False Then
                    cmd.Parameters.Add("@LoggingStart", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@LoggingStart", SqlDbType.DateTime).Value = dtLoggingStart
                End If

                If dtLoggingEnd.HasValue = False Then
                    cmd.Parameters.Add("@LoggingEnd", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@LoggingEnd", SqlDbType.DateTime).Value = dtLoggingEnd
                End If

                cmd.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.Insert: Error inserting record to table ""tLoggingDebug"": " & ex.Message, ex)
        End Try

        Return guidLoggingDebugID
    End Function

    ''' <summary>
    ''' Transactional insert with a caller-supplied ID, combining the ID rules of the second
    ''' overload with the transaction rules of the one above.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal guidLoggingDebugID As Guid, ByVal strLoggingDescription As String, ByVal dtLoggingCreated As Date?, ByVal dtLoggingStart As Date?, ByVal dtLoggingEnd As Date?)

        Const strQuery As String = "INSERT INTO [tLoggingDebug] ([LoggingDebugID], [LoggingDescription], [LoggingCreated], [LoggingStart], [LoggingEnd]) VALUES (@LoggingDebugID, @LoggingDescription, @LoggingCreated, @LoggingStart, @LoggingEnd)"

        Try

            Using cmd As New SqlClient.SqlCommand(strQuery, scConnection, stTransaction)
                cmd.Parameters.Add("@LoggingDebugID", SqlDbType.UniqueIdentifier).Value = guidLoggingDebugID

                If strLoggingDescription Is Nothing Then
                    cmd.Parameters.Add("@LoggingDescription", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@LoggingDescription", SqlDbType.VarChar).Value = strLoggingDescription
                End If

                If dtLoggingCreated.HasValue = False Then
                    cmd.Parameters.Add("@LoggingCreated", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@LoggingCreated", SqlDbType.DateTime).Value = dtLoggingCreated
                End If

                If dtLoggingStart.HasValue = False Then
                    cmd.Parameters.Add("@LoggingStart", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@LoggingStart", SqlDbType.DateTime).Value = dtLoggingStart
                End If

                If dtLoggingEnd.HasValue = False Then
                    cmd.Parameters.Add("@LoggingEnd", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@LoggingEnd", SqlDbType.DateTime).Value = dtLoggingEnd
                End If

                cmd.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.Insert: Error inserting record to table ""tLoggingDebug"": " & ex.Message, ex)
        End Try


    End Sub

    ''' <summary>
    ''' Overwrites all four data columns of the row whose LoggingDebugID matches, using its own
    ''' connection. Every argument is written, so Nothing or an empty Date? sets that column to NULL
    ''' rather than leaving it unchanged; the ParamArray overload touches only selected columns.
    ''' </summary>
    Friend Shared Sub Update(ByVal guidLoggingDebugID As Guid, ByVal strLoggingDescription As String, ByVal dtLoggingCreated As Date?, ByVal dtLoggingStart As Date?, ByVal dtLoggingEnd As Date?)

        ' The WHERE clause selects rows by ID. When no row has the ID, the statement affects
        ' nothing, and because the row count from ExecuteNonQuery is not checked, no error is
        ' raised.
        Const strQuery As String = "UPDATE [tLoggingDebug] SET [LoggingDescription] = @LoggingDescription, [LoggingCreated] = @LoggingCreated, [LoggingStart] = @LoggingStart, [LoggingEnd] = @LoggingEnd WHERE [LoggingDebugID] = @LoggingDebugID"

        Try

            Using cn As New SqlClient.SqlConnection(gConnectionString)
                cn.Open()

                Using cmd As New SqlClient.SqlCommand(strQuery, cn)
                    cmd.Parameters.Add("@LoggingDebugID", SqlDbType.UniqueIdentifier).Value = guidLoggingDebugID

                    If strLoggingDescription Is Nothing Then
                        cmd.Parameters.Add("@LoggingDescription", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@LoggingDescription", SqlDbType.VarChar).Value = strLoggingDescription
                    End If

                    If dtLoggingCreated.HasValue = False Then
                        cmd.Parameters.Add("@LoggingCreated", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@LoggingCreated", SqlDbType.DateTime).Value = dtLoggingCreated
                    End If

                    If dtLoggingStart.HasValue = False Then
                        cmd.Parameters.Add("@LoggingStart", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@LoggingStart", SqlDbType.DateTime).Value = dtLoggingStart
                    End If

                    If dtLoggingEnd.HasValue = False Then
                        cmd.Parameters.Add("@LoggingEnd", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@LoggingEnd", SqlDbType.DateTime).Value = dtLoggingEnd
                    End If

                    cmd.ExecuteNonQuery()
                End Using

                cn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.Update: Error updating record in table ""tLoggingDebug"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Partial update on its own connection. Each SqlParameter names both a column and its value,
    ''' and only those columns are set. The caller sets the type and value of each parameter,
    ''' including DBNull.Value for NULL, since the objects are added to the command as given.
    ''' </summary>
    Friend Shared Sub Update(ByVal guidLoggingDebugID As Guid, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter())

        Dim strColumns As New Collections.Generic.List(Of String)
        Dim strQuery As String
        Dim spParam As SqlClient.SqlParameter

        Try

            ' Each parameter name must be a column name with a leading '@'. The rest of the name
            ' goes verbatim into the SQL text, so it has to match a column of tLoggingDebug.
            For Each spParam In aspParams
                ' This check throws inside the Try, so the caller receives it wrapped a second
                ' time by the Catch below, with this message inside the outer one. A Nothing
                ' element in aspParams fails here with a NullReferenceException that is wrapped
                ' the same way.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' TrimStart removes every leading '@'. For example, "@LoggingEnd" becomes
                ' "[LoggingEnd] = @LoggingEnd", with the original name kept as the value
                ' placeholder.
                strColumns.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' For example, parameters @LoggingStart and @LoggingEnd give "UPDATE [tLoggingDebug]
            ' SET [LoggingStart] = @LoggingStart, [LoggingEnd] = @LoggingEnd WHERE
            ' [LoggingDebugID] = @LoggingDebugID". With no parameters the SET list is empty, the
            ' server rejects the statement, and the SqlException surfaces wrapped in
            ' ApplicationException.
            strQuery = "UPDATE [tLoggingDebug] SET " & String.Join(", ", strColumns.ToArray) & " WHERE [LoggingDebugID] = @LoggingDebugID"

            Using cn As New SqlClient.SqlConnection(gConnectionString)
                cn.Open()

                Using cmd As New SqlClient.SqlCommand(strQuery, cn)
                    ' The key parameter is always added here, separately from the caller's list,
                    ' which supplies only the SET columns.
                    cmd.Parameters.Add("@LoggingDebugID", SqlDbType.UniqueIdentifier).Value = guidLoggingDebugID

                    ' AddRange puts the caller's own SqlParameter objects into this command's
                    ' collection. A SqlParameter can belong to only one collection at a time, so
                    ' the same objects cannot be reused in another command afterward.
                    cmd.Parameters.AddRange(aspParams)

                    cmd.ExecuteNonQuery()
                End Using

                cn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.Update: Error updating record in table ""tLoggingDebug"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Full overwrite on the caller's open connection. As with the other caller-connection
    ''' overloads, the connection is left open, and a pending transaction on it makes execution fail
    ''' because none is passed.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal guidLoggingDebugID As Guid, ByVal strLoggingDescription As String, ByVal dtLoggingCreated As Date?, ByVal dtLoggingStart As Date?, ByVal dtLoggingEnd As Date?)

        Const strQuery As String = "UPDATE [tLoggingDebug] SET [LoggingDescription] = @LoggingDescription, [LoggingCreated] = @LoggingCreated, [LoggingStart] = @LoggingStart, [LoggingEnd] = @LoggingEnd WHERE [LoggingDebugID] = @LoggingDebugID"

        Try

            Using cmd As New SqlClient.SqlCommand(strQuery, scConnection)
                cmd.Parameters.Add("@LoggingDebugID", SqlDbType.UniqueIdentifier).Value = guidLoggingDebugID

                If strLoggingDescription Is Nothing Then
                    cmd.Parameters.Add("@LoggingDescription", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@LoggingDescription", SqlDbType.VarChar).Value = strLoggingDescription
                End If

                If dtLoggingCreated.HasValue = False Then
                    cmd.Parameters.Add("@LoggingCreated", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@LoggingCreated", SqlDbType.DateTime).Value = dtLoggingCreated
                End If

                If dtLoggingStart.HasValue = False Then
                    cmd.Parameters.Add("@LoggingStart", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@LoggingStart", SqlDbType.DateTime).Value = dtLoggingStart
                End If

                If dtLoggingEnd.HasValue = False Then
                    cmd.Parameters.Add("@LoggingEnd", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@LoggingEnd", SqlDbType.DateTime).Value = dtLoggingEnd
                End If

                cmd.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.Update: Error updating record in table ""tLoggingDebug"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Partial update on the caller's open connection. The SET list is built from the parameter
    ''' names exactly as in the overload above, with the same naming rule, the same double wrapping
    ''' of a bad name and the same effect on the parameter objects.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal guidLoggingDebugID As Guid, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter())

        Dim strColumns As New Collections.Generic.List(Of String)
        Dim strQuery As String
        Dim spParam As SqlClient.SqlParameter

        Try

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                strColumns.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            strQuery = "UPDATE [tLoggingDebug] SET " & String.Join(", ", strColumns.ToArray) & " WHERE [LoggingDebugID] = @LoggingDebugID"


            Using cmd As New SqlClient.SqlCommand(strQuery, scConnection)
                cmd.Parameters.Add("@LoggingDebugID", SqlDbType.UniqueIdentifier).Value = guidLoggingDebugID

                cmd.Parameters.AddRange(aspParams)

                ' As in every Update, the affected-row count is ignored, so an ID that matches no
                ' row passes without error.
                cmd.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.Update: Error updating record in table ""tLoggingDebug"": " & ex.Message, ex)
        End Try

    End Sub

End Class
