' Writes rows of the tLeave table through SqlClient commands: one insert plus a family of updates
' that differ in who owns the connection and which columns they touch. Three full-row updates
' overwrite every non-key column, and three partial updates build their SET list from
' caller-supplied SqlParameter objects whose names double as column names. For the connection, a
' method either opens and closes its own from gConnectionString, uses an open connection the
' caller passes in, or also enlists the caller's transaction, so commit and rollback stay with the
' caller. Optional columns arrive as Nullable values or a Nothing string and are stored as SQL
' NULL through DBNull.Value. Every database failure surfaces as an ApplicationException naming the
' method, with the original exception kept as the inner exception, while ThreadAbortException
' passes through untouched.
Partial Friend NotInheritable Class clstLeave

#Region " Data Methods "

    ''' <summary>
    ''' Adds one row using the caller's connection and transaction; the connection must already be
    ''' open, and it is neither opened nor closed here. LeaveID is taken from the caller rather than
    ''' generated, so the caller decides the key and any rejection of it by the database comes back
    ''' as the wrapped ApplicationException.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
                        ByVal stTransaction As SqlClient.SqlTransaction, _
                        ByVal decLeaveID As Decimal, _
                        ByVal decAbsentTypeID As Decimal, _
                        ByVal strLeaveDescription As String, _
                        ByVal dtLeaveStartDate As DateTime, _
                        ByVal dtLeaveEndDate As DateTime, _
                        ByVal blnLeaveIsApprove As Boolean, _
                        ByVal blnLeaveIsActive As Boolean, _
                        ByVal blnLeaveIsRejected As Boolean, _
                        ByVal strLeaveResponseNote As String, _
                        ByVal decContactID As Decimal, _
                        ByVal strLeaveApproveBy As String, _
                        ByVal blnLeaveIsSentToMYOB As Nullable(Of Boolean), _
                        ByVal strLeaveTotalHours As String, _
                        ByVal dtLeaveSentToMYOBDate As Nullable(Of DateTime), _
                        ByVal blnLeaveIsSent As Nullable(Of Boolean), _
                        ByVal blnLeaveIsAllDay As Nullable(Of Boolean))

        Try
            ' Parameters are matched by name, not position, so the order of the Add calls below
            ' need not follow the column order in this text.
            Dim strSQL As String = "INSERT INTO [tLeave] ([LeaveID], [AbsentTypeID], " & _
                        "[LeaveDescription], [LeaveStartDate], [LeaveEndDate], " & _
                        "[LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], " & _
                        "[LeaveResponseNote], [ContactID], [LeaveApproveBy], " & _
                        "[LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], " & _
                        "[LeaveIsSent], [LeaveIsAllDay]) " & _
                        "VALUES (@LeaveID, @AbsentTypeID, @LeaveDescription, @LeaveStartDate, " & _
                        "@LeaveEndDate, @LeaveIsApprove, @LeaveIsActive, @LeaveIsRejected, " & _
                        "@LeaveResponseNote, @ContactID, @LeaveApproveBy, @LeaveIsSentToMYOB, " & _
                        "@LeaveTotalHours, @LeaveSentToMYOBDate, @LeaveIsSent, @LeaveIsAllDay)"

            ' Binding stTransaction makes the insert part of the caller's unit of work; if the
            ' connection has a pending transaction that is not passed here, SqlClient refuses to
            ' run the command.
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmdTemp.Parameters.Add("@LeaveID", SqlDbType.Decimal).Value = decLeaveID

                cmdTemp.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = decAbsentTypeID

                ' Only strLeaveTotalHours among the string arguments gets a Nothing-to-DBNull
                ' mapping; description, response note and approver are assigned exactly as
                ' received.
                cmdTemp.Parameters.Add("@LeaveDescription", SqlDbType.VarChar).Value = strLeaveDescription

                ' The start and end dates are plain DateTime values, so they always carry a value
                ' and are never written as NULL by this method.
                cmdTemp.Parameters.Add("@LeaveStartDate", SqlDbType.DateTime).Value = dtLeaveStartDate

                cmdTemp.Parameters.Add("@LeaveEndDate", SqlDbType.DateTime).Value = dtLeaveEndDate

                ' The three non-nullable Boolean flags are always written as 1 or 0; only the
                ' Nullable flags further down can become NULL.
                cmdTemp.Parameters.Add("@LeaveIsApprove", SqlDbType.Bit).Value = blnLeaveIsApprove

                cmdTemp.Parameters.Add("@LeaveIsActive", SqlDbType.Bit).Value = blnLeaveIsActive

                cmdTemp.Parameters.Add("@LeaveIsRejected", SqlDbType.Bit).Value = blnLeaveIsRejected

                cmdTemp.Parameters.Add("@LeaveResponseNote", SqlDbType.VarChar).Value = strLeaveResponseNote

                cmdTemp.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = decContactID

                cmdTemp.Parameters.Add("@LeaveApproveBy", SqlDbType.VarChar).Value = strLeaveApproveBy

                ' A Nullable with no value boxes to Nothing, not DBNull, so the explicit
                ' DBNull.Value branch is what makes the column receive SQL NULL.
                If Not blnLeaveIsSentToMYOB.HasValue Then
                    cmdTemp.Parameters.Add("@LeaveIsSentToMYOB", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@LeaveIsSentToMYOB", SqlDbType.Bit).Value = blnLeaveIsSentToMYOB
                End If

                ' The test is for Nothing only: an empty string "" takes the Else branch and is
                ' stored as an empty string, not as NULL.
                If strLeaveTotalHours Is Nothing Then
                    cmdTemp.Parameters.Add("@LeaveTotalHours", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@LeaveTotalHours", SqlDbType.VarChar).Value = strLeaveTotalHours
                End If

                ' With no value the sent-date column is stored as NULL; otherwise the boxed
                ' DateTime is sent as a SQL DateTime.
                If Not dtLeaveSentToMYOBDate.HasValue Then
                    cmdTemp.Parameters.Add("@LeaveSentToMYOBDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@LeaveSentToMYOBDate", SqlDbType.DateTime).Value = dtLeaveSentToMYOBDate
                End If

                ' Same mapping as above: no value gives NULL, True gives 1, False gives 0.
                If Not blnLeaveIsSent.HasValue Then
                    cmdTemp.Parameters.Add("@LeaveIsSent", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@LeaveIsSent", SqlDbType.Bit).Value = blnLeaveIsSent
                End If

                ' The all-day flag follows the same three-way mapping, so NULL, 1 and 0 are all
                ' possible in the column.
                If Not blnLeaveIsAllDay.HasValue Then
                    cmdTemp.Parameters.Add("@LeaveIsAllDay", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@LeaveIsAllDay", SqlDbType.Bit).Value = blnLeaveIsAllDay
                End If

                ' The affected-row count is discarded; the method reports failure only through
                ' exceptions.
                cmdTemp.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' Rethrown with Throw so the abort keeps its original stack; wrapping it would not
            ' stop the abort anyway, because the runtime raises it again at the end of the Catch
            ' block.
            Throw

        Catch ex As Exception

            ' Any other failure, including a closed connection or a transaction from another
            ' connection, is wrapped with the method name and the inner message; the original
            ' exception stays available as InnerException.
            Throw New ApplicationException("clstLeave.Insert: Error inserting " & _
                "record to table ""tLeave"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Full-row update that owns its connection: it opens one from gConnectionString, runs a single
    ''' statement and closes it, so it cannot take part in a caller's transaction. If no row has the
    ''' given LeaveID the statement changes nothing and no error is raised, since the affected-row
    ''' count is not checked.
    ''' </summary>
    Friend Shared Sub Update(ByVal decLeaveID As Decimal, _
                        ByVal decAbsentTypeID As Decimal, _
                        ByVal strLeaveDescription As String, _
                        ByVal dtLeaveStartDate As DateTime, _
                        ByVal dtLeaveEndDate As DateTime, _
                        ByVal blnLeaveIsApprove As Boolean, _
                        ByVal blnLeaveIsActive As Boolean, _
                        ByVal blnLeaveIsRejected As Boolean, _
                        ByVal strLeaveResponseNote As String, _
                        ByVal decContactID As Decimal, _
                        ByVal strLeaveApproveBy As String, _
                        ByVal blnLeaveIsSentToMYOB As Nullable(Of Boolean), _
                        ByVal strLeaveTotalHours As String, _
                        ByVal dtLeaveSentToMYOBDate As Nullable(Of DateTime), _
                        ByVal blnLeaveIsSent As Nullable(Of Boolean), _
                        ByVal blnLeaveIsAllDay As Nullable(Of Boolean))

        Try
            ' LeaveID appears only in the WHERE clause, so a row's key cannot be changed through
            ' this statement; every other column is overwritten, including with NULL where the
            ' optional arguments are empty.
            Dim strSQL As String = "UPDATE [tLeave] SET [AbsentTypeID] = @AbsentTypeID, " & _
                        "[LeaveDescription] = @LeaveDescription, " & _
                        "[LeaveStartDate] = @LeaveStartDate, " & _
                        "[LeaveEndDate] = @LeaveEndDate, [LeaveIsApprove] = @LeaveIsApprove, " & _
                        "[LeaveIsActive] = @LeaveIsActive, [LeaveIsRejected] = @LeaveIsRejected, " & _
                        "[LeaveResponseNote] = @LeaveResponseNote, [ContactID] = @ContactID, " & _
                        "[LeaveApproveBy] = @LeaveApproveBy, " & _
                        "[LeaveIsSentToMYOB] = @LeaveIsSentToMYOB, " & _
                        "[LeaveTotalHours] = @LeaveTotalHours, " & _
                        "[LeaveSentToMYOBDate] = @LeaveSentToMYOBDate, " & _
                        "[LeaveIsSent] = @LeaveIsSent, [LeaveIsAllDay] = @LeaveIsAllDay " & _
                        "WHERE [LeaveID] = @LeaveID"

            ' Using disposes the connection on both the success and the exception path, returning
            ' it to the pool.
            Using cnTemp As New SqlClient.SqlConnection(gConnectionString)

                ' The connection must be open before ExecuteNonQuery; this overload is the only
                ' place in the full-row group that opens one.
                cnTemp.Open()

                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnTemp)

                    cmdTemp.Parameters.Add("@LeaveID", SqlDbType.Decimal).Value = decLeaveID

                    cmdTemp.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = decAbsentTypeID

                    cmdTemp.Parameters.Add("@LeaveDescription", SqlDbType.VarChar).Value = strLeaveDescription

                    cmdTemp.Parameters.Add("@LeaveStartDate", SqlDbType.DateTime).Value = dtLeaveStartDate

                    cmdTemp.Parameters.Add("@LeaveEndDate", SqlDbType.DateTime).Value = dtLeaveEndDate

                    cmdTemp.Parameters.Add("@LeaveIsApprove", SqlDbType.Bit).Value = blnLeaveIsApprove

                    cmdTemp.Parameters.Add("@LeaveIsActive", SqlDbType.Bit).Value = blnLeaveIsActive

                    cmdTemp.Parameters.Add("@LeaveIsRejected", SqlDbType.Bit).Value = blnLeaveIsRejected

                    cmdTemp.Parameters.Add("@LeaveResponseNote", SqlDbType.VarChar).Value = strLeaveResponseNote

                    cmdTemp.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = decContactID

                    cmdTemp.Parameters.Add("@LeaveApproveBy", SqlDbType.VarChar).Value = strLeaveApproveBy

                    ' Same NULL mapping as Insert: a Nullable with no value becomes DBNull.Value,
                    ' since a boxed empty Nullable would be Nothing.
                    If Not blnLeaveIsSentToMYOB.HasValue Then
                        cmdTemp.Parameters.Add("@LeaveIsSentToMYOB", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@LeaveIsSentToMYOB", SqlDbType.Bit).Value = blnLeaveIsSentToMYOB
                    End If

                    ' Only Nothing is stored as NULL; an empty string is written as an empty
                    ' string.
                    If strLeaveTotalHours Is Nothing Then
                        cmdTemp.Parameters.Add("@LeaveTotalHours", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@LeaveTotalHours", SqlDbType.VarChar).Value = strLeaveTotalHours
                    End If

                    If Not dtLeaveSentToMYOBDate.HasValue Then
                        cmdTemp.Parameters.Add("@LeaveSentToMYOBDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@LeaveSentToMYOBDate", SqlDbType.DateTime).Value = dtLeaveSentToMYOBDate
                    End If

                    If Not blnLeaveIsSent.HasValue Then
                        cmdTemp.Parameters.Add("@LeaveIsSent", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@LeaveIsSent", SqlDbType.Bit).Value = blnLeaveIsSent
                    End If

                    If Not blnLeaveIsAllDay.HasValue Then
                        cmdTemp.Parameters.Add("@LeaveIsAllDay", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmdTemp.Parameters.Add("@LeaveIsAllDay", SqlDbType.Bit).Value = blnLeaveIsAllDay
                    End If

                    ' The command runs on its own connection with no transaction, so the change is
                    ' committed as soon as the statement completes.
                    cmdTemp.ExecuteNonQuery()

                End Using

                ' End Using would close the connection too; this call only closes it before
                ' disposal on the success path.
                cnTemp.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            ' Failures are wrapped with the method name so callers see one exception type
            ' regardless of the SqlClient error.
            Throw New ApplicationException("clstLeave.Update: Error updating " & _
                "record in table ""tLeave"": " & ex.Message, ex)

        End Try
    End Sub

    Friend Shared Sub Update(ByVal decLeaveID As Decimal, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Collects one "[Column] = @Column" fragment per parameter, in the order the caller passed
        ' them.
        Dim colFields As New List(Of String)

        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The check runs before any SQL is built; because it sits inside the Try, the
                ' thrown exception is caught below and rewrapped with the "clstLeave.Update"
                ' prefix.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException _
                        ("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' TrimStart removes every leading @, so "@LeaveIsSent" becomes "[LeaveIsSent] =
                ' @LeaveIsSent"; the name is placed in the SQL text as is, so it must be an exact
                ' column name of tLeave.
                colFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next spParam

            ' At least one parameter is required: with none, the SET list is empty, the server
            ' rejects the statement and the error arrives wrapped in an ApplicationException.
            Dim strSQL As String = "UPDATE [tLeave] SET " & String.Join(", ", colFields.ToArray) & " WHERE [LeaveID] = @LeaveID"

            Using cnTemp As New SqlClient.SqlConnection(gConnectionString)

                cnTemp.Open()

                Using cmdTemp As New SqlClient.SqlCommand(strSQL, cnTemp)

                    ' The key parameter is added by this method, so callers supply only the
                    ' columns to change, not @LeaveID.
                    cmdTemp.Parameters.Add("@LeaveID", SqlDbType.Decimal).Value = decLeaveID

                    ' The caller's parameter objects are added themselves, so their own SqlDbType,
                    ' size and Value decide what is sent; a Nothing Value is not converted to
                    ' DBNull here, unlike in the full-row overloads.
                    cmdTemp.Parameters.AddRange(aspParams)

                    cmdTemp.ExecuteNonQuery()

                End Using

                ' Closes before disposal on the success path; End Using still releases the
                ' connection if an exception occurred.
                cnTemp.Close()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception

            ' Same wrapping as the other overloads, so the error message does not show which
            ' column list failed.
            Throw New ApplicationException("clstLeave.Update: Error updating " & _
                "record in table ""tLeave"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Full-row update on a connection the caller owns and has already opened; it is neither opened
    ''' nor closed here, so the caller can run several statements on it. No transaction is attached,
    ''' so if the connection has a pending transaction, SqlClient refuses to run the command.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                        ByVal decLeaveID As Decimal, _
                        ByVal decAbsentTypeID As Decimal, _
                        ByVal strLeaveDescription As String, _
                        ByVal dtLeaveStartDate As DateTime, _
                        ByVal dtLeaveEndDate As DateTime, _
                        ByVal blnLeaveIsApprove As Boolean, _
                        ByVal blnLeaveIsActive As Boolean, _
                        ByVal blnLeaveIsRejected As Boolean, _
                        ByVal strLeaveResponseNote As String, _
                        ByVal decContactID As Decimal, _
                        ByVal strLeaveApproveBy As String, _
                     ByVal blnLeaveIsSentToMYOB As Nullable(Of Boolean), _
                        ByVal strLeaveTotalHours As String, _
                        ByVal dtLeaveSentToMYOBDate As Nullable(Of DateTime), _
                        ByVal blnLeaveIsSent As Nullable(Of Boolean),
                            ByVal blnLeaveIsAllDay As Nullable(Of Boolean))

        Try
            ' Same SET list as the other full-row updates: every column except LeaveID is
            ' overwritten by the arguments, with NULL for empty optional values.
            Dim strSQL As String = "UPDATE [tLeave] SET [AbsentTypeID] = @AbsentTypeID, " & _
                        "[LeaveDescription] = @LeaveDescription, " & _
                        "[LeaveStartDate] = @LeaveStartDate, " & _
                        "[LeaveEndDate] = @LeaveEndDate, [LeaveIsApprove] = @LeaveIsApprove, " & _
                        "[LeaveIsActive] = @LeaveIsActive, [LeaveIsRejected] = @LeaveIsRejected, " & _
                        "[LeaveResponseNote] = @LeaveResponseNote, [ContactID] = @ContactID, " & _
                        "[LeaveApproveBy] = @LeaveApproveBy, " & _
                    "[LeaveIsSentToMYOB] = @LeaveIsSentToMYOB, " & _
                        "[LeaveTotalHours] = @LeaveTotalHours, " & _
                        "[LeaveSentToMYOBDate] = @LeaveSentToMYOBDate, " & _
                        "[LeaveIsSent] = @LeaveIsSent, " & _
                                        "[LeaveIsAllDay] = @LeaveIsAllDay " & _
                        "WHERE [LeaveID] = @LeaveID"

            ' The command is built without a transaction, so the update commits on its own when it
            ' succeeds.
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)

                cmdTemp.Parameters.Add("@LeaveID", SqlDbType.Decimal).Value = decLeaveID

                cmdTemp.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = decAbsentTypeID

                cmdTemp.Parameters.Add("@LeaveDescription", SqlDbType.VarChar).Value = strLeaveDescription

                cmdTemp.Parameters.Add("@LeaveStartDate", SqlDbType.DateTime).Value = dtLeaveStartDate

                cmdTemp.Parameters.Add("@LeaveEndDate", SqlDbType.DateTime).Value = dtLeaveEndDate

                cmdTemp.Parameters.Add("@LeaveIsApprove", SqlDbType.Bit).Value = blnLeaveIsApprove

                cmdTemp.Parameters.Add("@LeaveIsActive", SqlDbType.Bit).Value = blnLeaveIsActive

                cmdTemp.Parameters.Add("@LeaveIsRejected", SqlDbType.Bit).Value = blnLeaveIsRejected

                cmdTemp.Parameters.Add("@LeaveResponseNote", SqlDbType.VarChar).Value = strLeaveResponseNote

                cmdTemp.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = decContactID

                cmdTemp.Parameters.Add("@LeaveApproveBy", SqlDbType.VarChar).Value = strLeaveApproveBy

                ' A Nullable with no value is sent as DBNull.Value so that the column becomes NULL
                ' rather than the parameter being left without a value.
                If Not blnLeaveIsSentToMYOB.HasValue Then
                    cmdTemp.Parameters.Add("@LeaveIsSentToMYOB", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@LeaveIsSentToMYOB", SqlDbType.Bit).Value = blnLeaveIsSentToMYOB
                End If

                ' Nothing becomes NULL; an empty string is written unchanged.
                If strLeaveTotalHours Is Nothing Then
                    cmdTemp.Parameters.Add("@LeaveTotalHours", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@LeaveTotalHours", SqlDbType.VarChar).Value = strLeaveTotalHours
                End If

                If Not dtLeaveSentToMYOBDate.HasValue Then
                    cmdTemp.Parameters.Add("@LeaveSentToMYOBDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@LeaveSentToMYOBDate", SqlDbType.DateTime).Value = dtLeaveSentToMYOBDate
                End If

                If Not blnLeaveIsSent.HasValue Then
                    cmdTemp.Parameters.Add("@LeaveIsSent", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@LeaveIsSent", SqlDbType.Bit).Value = blnLeaveIsSent
                End If


                If Not blnLeaveIsAllDay.HasValue Then
                    cmdTemp.Parameters.Add("@LeaveIsAllDay", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@LeaveIsAllDay", SqlDbType.Bit).Value = blnLeaveIsAllDay
                End If

                ' The affected-row count is ignored, so a LeaveID that matches no row goes
                ' unnoticed.
                cmdTemp.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' The abort propagates untouched, with its original stack.
            Throw

        Catch ex As Exception

            ' A closed or broken caller connection ends up here and is reported with the method
            ' name and the inner message.
            Throw New ApplicationException("clstLeave.Update: Error updating " & _
                "record in table ""tLeave"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Partial update on the caller's already open connection with no transaction; the SET list is
    ''' built from the parameter names exactly as in the self-connecting partial overload.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal decLeaveID As Decimal, _
                             ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Dim colFields As New List(Of String)

        Try
            ' Every parameter must be named with a leading @, or the loop stops before any SQL is
            ' sent and the error is rewrapped by the Catch below.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException _
                        ("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Strips the leading @ and brackets the rest, so each parameter name must match a
                ' tLeave column exactly.
                colFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next spParam

            ' With an empty parameter array the SET list is empty and the server rejects the
            ' statement, which reaches the caller as an ApplicationException.
            Dim strSQL As String = "UPDATE [tLeave] SET " & String.Join(", ", colFields.ToArray) & " WHERE [LeaveID] = @LeaveID"

            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)

                ' WHERE matches the key through this parameter, which the method adds itself.
                cmdTemp.Parameters.Add("@LeaveID", SqlDbType.Decimal).Value = decLeaveID

                ' The caller's own SqlParameter objects, with their types and values, go into this
                ' command as they are; a Nothing Value is not mapped to DBNull.
                cmdTemp.Parameters.AddRange(aspParams)

                ' Runs outside any transaction, so the change commits immediately on success.
                cmdTemp.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' The abort is rethrown unchanged.
            Throw

        Catch ex As Exception

            ' Validation and SQL errors are both wrapped here with the same message prefix.
            Throw New ApplicationException("clstLeave.Update: Error updating " & _
                "record in table ""tLeave"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Full-row update inside the caller's transaction on the caller's open connection. The change
    ''' becomes permanent only when the caller commits, and a rollback undoes it together with the
    ''' rest of that transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                        ByVal stTransaction As SqlClient.SqlTransaction, _
                        ByVal decLeaveID As Decimal, _
                        ByVal decAbsentTypeID As Decimal, _
                        ByVal strLeaveDescription As String, _
                        ByVal dtLeaveStartDate As DateTime, _
                        ByVal dtLeaveEndDate As DateTime, _
                        ByVal blnLeaveIsApprove As Boolean, _
                        ByVal blnLeaveIsActive As Boolean, _
                        ByVal blnLeaveIsRejected As Boolean, _
                        ByVal strLeaveResponseNote As String, _
                        ByVal decContactID As Decimal, _
                        ByVal strLeaveApproveBy As String, _
                        ByVal blnLeaveIsSentToMYOB As Nullable(Of Boolean), _
                        ByVal strLeaveTotalHours As String, _
                        ByVal dtLeaveSentToMYOBDate As Nullable(Of DateTime), _
                        ByVal blnLeaveIsSent As Nullable(Of Boolean),
                            ByVal blnLeaveIsAllDay As Nullable(Of Boolean))

        Try
            ' Same column set as the other full-row updates; LeaveID only selects the row and is
            ' never changed.
            Dim strSQL As String = "UPDATE [tLeave] SET [AbsentTypeID] = @AbsentTypeID, " & _
                        "[LeaveDescription] = @LeaveDescription, " & _
                        "[LeaveStartDate] = @LeaveStartDate, " & _
                        "[LeaveEndDate] = @LeaveEndDate, [LeaveIsApprove] = @LeaveIsApprove, " & _
                        "[LeaveIsActive] = @LeaveIsActive, [LeaveIsRejected] = @LeaveIsRejected, " & _
                        "[LeaveResponseNote] = @LeaveResponseNote, [ContactID] = @ContactID, " & _
                        "[LeaveApproveBy] = @LeaveApproveBy, " & _
                    "[LeaveIsSentToMYOB] = @LeaveIsSentToMYOB, " & _
                        "[LeaveTotalHours] = @LeaveTotalHours, " & _
                        "[LeaveSentToMYOBDate] = @LeaveSentToMYOBDate, " & _
                        "[LeaveIsSent] = @LeaveIsSent, " & _
                "[LeaveIsAllDay] = @LeaveIsAllDay " & _
                        "WHERE [LeaveID] = @LeaveID"

            ' The transaction must belong to scConnection; SqlClient rejects a command whose
            ' transaction was started on a different connection.
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmdTemp.Parameters.Add("@LeaveID", SqlDbType.Decimal).Value = decLeaveID

                cmdTemp.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = decAbsentTypeID

                cmdTemp.Parameters.Add("@LeaveDescription", SqlDbType.VarChar).Value = strLeaveDescription

                cmdTemp.Parameters.Add("@LeaveStartDate", SqlDbType.DateTime).Value = dtLeaveStartDate

                cmdTemp.Parameters.Add("@LeaveEndDate", SqlDbType.DateTime).Value = dtLeaveEndDate

                cmdTemp.Parameters.Add("@LeaveIsApprove", SqlDbType.Bit).Value = blnLeaveIsApprove

                cmdTemp.Parameters.Add("@LeaveIsActive", SqlDbType.Bit).Value = blnLeaveIsActive

                cmdTemp.Parameters.Add("@LeaveIsRejected", SqlDbType.Bit).Value = blnLeaveIsRejected

                cmdTemp.Parameters.Add("@LeaveResponseNote", SqlDbType.VarChar).Value = strLeaveResponseNote

                cmdTemp.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = decContactID

                cmdTemp.Parameters.Add("@LeaveApproveBy", SqlDbType.VarChar).Value = strLeaveApproveBy

                ' No value gives NULL, and True or False give 1 or 0, matching the mapping in
                ' Insert.
                If Not blnLeaveIsSentToMYOB.HasValue Then
                    cmdTemp.Parameters.Add("@LeaveIsSentToMYOB", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@LeaveIsSentToMYOB", SqlDbType.Bit).Value = blnLeaveIsSentToMYOB
                End If

                ' Only Nothing is written as NULL; "" stays an empty string.
                If strLeaveTotalHours Is Nothing Then
                    cmdTemp.Parameters.Add("@LeaveTotalHours", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@LeaveTotalHours", SqlDbType.VarChar).Value = strLeaveTotalHours
                End If

                If Not dtLeaveSentToMYOBDate.HasValue Then
                    cmdTemp.Parameters.Add("@LeaveSentToMYOBDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@LeaveSentToMYOBDate", SqlDbType.DateTime).Value = dtLeaveSentToMYOBDate
                End If

                If Not blnLeaveIsSent.HasValue Then
                    cmdTemp.Parameters.Add("@LeaveIsSent", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@LeaveIsSent", SqlDbType.Bit).Value = blnLeaveIsSent
                End If


                If Not blnLeaveIsAllDay.HasValue Then
                    cmdTemp.Parameters.Add("@LeaveIsAllDay", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@LeaveIsAllDay", SqlDbType.Bit).Value = blnLeaveIsAllDay
                End If

                ' Runs within stTransaction, and the returned row count is discarded.
                cmdTemp.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' The abort passes through with its original stack.
            Throw

        Catch ex As Exception

            ' Errors are wrapped, but the transaction is not rolled back here; it stays with the
            ' caller to decide.
            Throw New ApplicationException("clstLeave.Update: Error updating " & _
                "record in table ""tLeave"": " & ex.Message, ex)

        End Try

    End Sub

    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal stTransaction As SqlClient.SqlTransaction, _
                             ByVal decLeaveID As Decimal, _
                             ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Dim colFields As New List(Of String)

        Try
            ' Each name must begin with @; a failing name stops the method before the command is
            ' created.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException _
                        ("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The leading @ is trimmed and the rest is used as the column name in the SQL
                ' text.
                colFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next spParam

            ' Requires at least one parameter; an empty array produces a SET clause with nothing
            ' in it, which the server rejects.
            Dim strSQL As String = "UPDATE [tLeave] SET " & String.Join(", ", colFields.ToArray) & " WHERE [LeaveID] = @LeaveID"

            ' Enlisting stTransaction lets this partial change commit or roll back together with
            ' the caller's other statements.
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' The key parameter is supplied here, so it must not be among the caller's
                ' parameters.
                cmdTemp.Parameters.Add("@LeaveID", SqlDbType.Decimal).Value = decLeaveID

                ' The caller's parameter objects keep their own types and values; Nothing values
                ' are passed through without conversion to DBNull.
                cmdTemp.Parameters.AddRange(aspParams)

                ' Runs within the caller's transaction, and the affected-row count is ignored.
                cmdTemp.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            ' The abort is rethrown unchanged.
            Throw

        Catch ex As Exception

            ' Wraps the failure without rolling back, leaving the transaction's outcome to the
            ' caller.
            Throw New ApplicationException("clstLeave.Update: Error updating " & _
                "record in table ""tLeave"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

End Class
