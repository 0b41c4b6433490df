''' <summary>
''' Reads and writes rows of the tEntranceLogging table, whose columns are EntranceLoggingID (a GUID
''' used as the lookup key), ContactID, EntranceLoggingDateTime and EntranceLoggingComment. The
''' routines are shared and grouped as insert, update, select and delete. Each group comes in three
''' connection flavours: one that opens and disposes its own connection from gConnectionString, one
''' that runs on a connection the caller owns, and one that also enlists the caller's transaction so
''' several calls commit or roll back together. Typed inserts and updates turn an empty Nullable or
''' a Nothing string into DBNull, while the ParamArray variants take SqlParameter objects whose
''' names, with '@' trimmed, name the columns. Updates read the row, edit it in a DataTable and
''' write it back through a SqlDataAdapter and SqlCommandBuilder, and errors inside each method are
''' rethrown as ApplicationException wrapping the original.
''' </summary>
Friend NotInheritable Class clstEntranceLogging

    ' ***********************************************************************************************
    ' * Insert Methods
    ' ***********************************************************************************************

    Friend Shared Function Insert(ByVal decContactID As Nullable(Of Decimal) _
                         , ByVal dtEntranceLoggingDateTime As Nullable(Of Date) _
                         , ByVal strEntranceLoggingComment As String _
                             ) As Guid
        ' The row's key is generated on the client with Guid.NewGuid, so the caller gets the new
        ' ID back without a second query. The statement names all four columns, so the table's
        ' physical column order does not matter. The other five Insert overloads repeat this
        ' statement and parameter setup; they differ only in where the connection, the transaction
        ' and the key come from.
        Const strSQL As String = "INSERT INTO [tEntranceLogging] ([EntranceLoggingID], [ContactID], [EntranceLoggingDateTime], [EntranceLoggingComment]) VALUES (@EntranceLoggingID, @ContactID, @EntranceLoggingDateTime, @EntranceLoggingComment)"

        ' Create a new GUID for our record
        Dim guidEntranceLoggingID As Guid = System.Guid.NewGuid

        ' The GUID is made before the Try and returned after it. Because the Catch rethrows, a
        ' GUID reaches the caller only when ExecuteNonQuery completed without an exception.
        Try
            ' This overload owns its connection. It opens a fresh one from gConnectionString for
            ' this single statement, and the Using disposes it even if the insert throws. As a
            ' result, nothing run here can take part in a caller's transaction.
            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    ' Add parameters and set values for our command 
                    scCommand.Parameters.Add("@EntranceLoggingID", SqlDbType.UniqueIdentifier).Value = guidEntranceLoggingID
                    ' An empty Nullable is sent as DBNull.Value because a parameter whose Value is
                    ' Nothing counts as not supplied, and the parameterised statement then fails.
                    ' DBNull stores SQL NULL in ContactID.
                    If Not decContactID.HasValue Then
                        scCommand.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        ' Assigning the Nullable boxes its underlying Decimal, so a ContactID of
                        ' 42 goes out as the decimal 42.
                        scCommand.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = decContactID
                    End If
                    ' The same rule applies to the timestamp: no value gives NULL. A value is sent
                    ' as SqlDbType.DateTime, whose range is narrower than .NET Date, so an
                    ' uninitialised Date falls outside it and the insert fails through the Catch
                    ' below.
                    If Not dtEntranceLoggingDateTime.HasValue Then
                        scCommand.Parameters.Add("@EntranceLoggingDateTime", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@EntranceLoggingDateTime", SqlDbType.DateTime).Value = dtEntranceLoggingDateTime
                    End If
                    ' Only Nothing becomes NULL. An empty string is a real value and is stored as
                    ' an empty string, so callers who want NULL must pass Nothing.
                    If strEntranceLoggingComment Is Nothing Then
                        scCommand.Parameters.Add("@EntranceLoggingComment", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        ' No Size is set on this VarChar parameter, so the provider sizes it from
                        ' the length of the string it is given.
                        scCommand.Parameters.Add("@EntranceLoggingComment", SqlDbType.VarChar).Value = strEntranceLoggingComment
                    End If

                    ' Execute our command
                    scCommand.ExecuteNonQuery()
                End Using
                ' This closes the connection on the success path; when an exception leaves the
                ' block, the Using's dispose closes it instead.
                scConnection.Close()
            End Using
        Catch ex As Exception
            ' Any exception inside the Try, including one from opening the connection, is rethrown
            ' as an ApplicationException. Its message starts with 'clstEntranceLogging.Insert:
            ' Error inserting record to table "tEntranceLogging": ' followed by the original
            ' message. The original exception is kept as InnerException for callers that need the
            ' provider's details.
            Throw New System.ApplicationException("clstEntranceLogging.Insert: Error inserting record to table ""tEntranceLogging"": " & ex.Message, ex)
        End Try

        ' Return our record GUID
        Return guidEntranceLoggingID
    End Function

    ''' <summary>
    ''' Inserts a row under a key the caller chose, on a private connection, and returns nothing
    ''' because the caller already holds the key. Apart from taking guidEntranceLoggingID as an
    ''' argument instead of generating it, the steps match the first overload. If the database
    ''' enforces uniqueness on EntranceLoggingID, passing a GUID already in the table fails and
    ''' arrives wrapped by the Catch below.
    ''' </summary>
    Friend Shared Sub Insert(ByVal guidEntranceLoggingID As Guid _
                             , ByVal decContactID As Nullable(Of Decimal) _
                             , ByVal dtEntranceLoggingDateTime As Nullable(Of Date) _
                             , ByVal strEntranceLoggingComment As String _
                             )
        Const strSQL As String = "INSERT INTO [tEntranceLogging] ([EntranceLoggingID], [ContactID], [EntranceLoggingDateTime], [EntranceLoggingComment]) VALUES (@EntranceLoggingID, @ContactID, @EntranceLoggingDateTime, @EntranceLoggingComment)"

        Try
            ' The connection is owned here exactly as in the generating overload: opened from
            ' gConnectionString, then closed and disposed when the block ends.
            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    ' Add parameters and set values for our command 
                    scCommand.Parameters.Add("@EntranceLoggingID", SqlDbType.UniqueIdentifier).Value = guidEntranceLoggingID
                    ' Empty Nullables and a Nothing string map to DBNull as in the generating
                    ' overload, so each of the three data columns can be written as NULL.
                    If Not decContactID.HasValue Then
                        scCommand.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = decContactID
                    End If
                    If Not dtEntranceLoggingDateTime.HasValue Then
                        scCommand.Parameters.Add("@EntranceLoggingDateTime", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@EntranceLoggingDateTime", SqlDbType.DateTime).Value = dtEntranceLoggingDateTime
                    End If
                    ' An empty string is not converted here, so it is stored as an empty string
                    ' rather than NULL.
                    If strEntranceLoggingComment Is Nothing Then
                        scCommand.Parameters.Add("@EntranceLoggingComment", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@EntranceLoggingComment", SqlDbType.VarChar).Value = strEntranceLoggingComment
                    End If

                    ' Execute our command
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As Exception
            ' Failures are wrapped under the same 'clstEntranceLogging.Insert' label that all six
            ' Insert overloads use, so the message does not reveal which overload raised it. The
            ' InnerException carries the original error.
            Throw New System.ApplicationException("clstEntranceLogging.Insert: Error inserting record to table ""tEntranceLogging"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Generates the key like the first overload but runs on the caller's connection. That
    ''' connection must already be open, because nothing here opens or closes it and ExecuteNonQuery
    ''' throws on a closed connection. If the connection has a pending local transaction, SqlClient
    ''' refuses a command that is not enlisted in it; use the overload that takes stTransaction in
    ''' that case.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection _
                         , ByVal decContactID As Nullable(Of Decimal) _
                         , ByVal dtEntranceLoggingDateTime As Nullable(Of Date) _
                         , ByVal strEntranceLoggingComment As String _
                         ) As Guid
        Const strSQL As String = "INSERT INTO [tEntranceLogging] ([EntranceLoggingID], [ContactID], [EntranceLoggingDateTime], [EntranceLoggingComment]) VALUES (@EntranceLoggingID, @ContactID, @EntranceLoggingDateTime, @EntranceLoggingComment)"

        ' Create a new GUID for our record
        Dim guidEntranceLoggingID As Guid = System.Guid.NewGuid

        ' Only the command is created and disposed inside the Try. The connection belongs to the
        ' caller and is left open afterwards for further work.
        Try
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Add parameters and set values for our command 
                scCommand.Parameters.Add("@EntranceLoggingID", SqlDbType.UniqueIdentifier).Value = guidEntranceLoggingID
                ' Null handling below is the same as in the other Insert overloads: DBNull for an
                ' empty Nullable or a Nothing string, and the plain value otherwise.
                If Not decContactID.HasValue Then
                    scCommand.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = decContactID
                End If
                If Not dtEntranceLoggingDateTime.HasValue Then
                    scCommand.Parameters.Add("@EntranceLoggingDateTime", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@EntranceLoggingDateTime", SqlDbType.DateTime).Value = dtEntranceLoggingDateTime
                End If
                If strEntranceLoggingComment Is Nothing Then
                    scCommand.Parameters.Add("@EntranceLoggingComment", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@EntranceLoggingComment", SqlDbType.VarChar).Value = strEntranceLoggingComment
                End If

                ' Execute our command
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            ' Because the exception is rethrown, the Return below is reached only after a
            ' successful ExecuteNonQuery, so a caller never receives an ID from a failed call.
            Throw New System.ApplicationException("clstEntranceLogging.Insert: Error inserting record to table ""tEntranceLogging"": " & ex.Message, ex)
        End Try

        ' Return our record GUID
        Return guidEntranceLoggingID
    End Function

    ''' <summary>
    ''' Combines the caller-supplied key of the second overload with the caller-supplied open
    ''' connection of the third, without a transaction. The connection is neither opened nor closed
    ''' here, and the caller keeps ownership of it.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection _
                         , ByVal guidEntranceLoggingID As Guid _
                         , ByVal decContactID As Nullable(Of Decimal) _
                         , ByVal dtEntranceLoggingDateTime As Nullable(Of Date) _
                         , ByVal strEntranceLoggingComment As String _
                         )
        Const strSQL As String = "INSERT INTO [tEntranceLogging] ([EntranceLoggingID], [ContactID], [EntranceLoggingDateTime], [EntranceLoggingComment]) VALUES (@EntranceLoggingID, @ContactID, @EntranceLoggingDateTime, @EntranceLoggingComment)"
        ' Everything that can fail, including ExecuteNonQuery on a closed connection or on one
        ' holding a pending transaction, sits inside this Try and is rethrown wrapped.
        Try
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Add parameters and set values for our command 
                scCommand.Parameters.Add("@EntranceLoggingID", SqlDbType.UniqueIdentifier).Value = guidEntranceLoggingID
                If Not decContactID.HasValue Then
                    scCommand.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = decContactID
                End If
                If Not dtEntranceLoggingDateTime.HasValue Then
                    scCommand.Parameters.Add("@EntranceLoggingDateTime", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@EntranceLoggingDateTime", SqlDbType.DateTime).Value = dtEntranceLoggingDateTime
                End If
                If strEntranceLoggingComment Is Nothing Then
                    scCommand.Parameters.Add("@EntranceLoggingComment", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@EntranceLoggingComment", SqlDbType.VarChar).Value = strEntranceLoggingComment
                End If

                ' Execute our command
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            ' The wrapped exception carries the same Insert label as the other overloads; the
            ' InnerException tells which database error occurred.
            Throw New System.ApplicationException("clstEntranceLogging.Insert: Error inserting record to table ""tEntranceLogging"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Generates the key and inserts inside the caller's transaction. The row becomes permanent
    ''' only when the caller commits stTransaction and disappears on rollback, even though its GUID
    ''' has already been returned. The connection must be open, and stTransaction must belong to
    ''' scConnection; SqlClient rejects a transaction that was started on another connection.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection _
                         , ByVal stTransaction As SqlClient.SqlTransaction _
                         , ByVal decContactID As Nullable(Of Decimal) _
                         , ByVal dtEntranceLoggingDateTime As Nullable(Of Date) _
                         , ByVal strEntranceLoggingComment As String _
                         ) As Guid
        Const strSQL As String = "INSERT INTO [tEntranceLogging] ([EntranceLoggingID], [ContactID], [EntranceLoggingDateTime], [EntranceLoggingComment]) VALUES (@EntranceLoggingID, @ContactID, @EntranceLoggingDateTime, @EntranceLoggingComment)"

        ' Create a new GUID for our record
        Dim guidEntranceLoggingID As Guid = System.Guid.NewGuid
        Try
            ' Passing the transaction to the SqlCommand constructor enlists the command. Without
            ' it, SqlClient would refuse to run the command on a connection that holds a pending
            ' transaction.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Add parameters and set values for our command 
                scCommand.Parameters.Add("@EntranceLoggingID", SqlDbType.UniqueIdentifier).Value = guidEntranceLoggingID
                If Not decContactID.HasValue Then
                    scCommand.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = decContactID
                End If
                If Not dtEntranceLoggingDateTime.HasValue Then
                    scCommand.Parameters.Add("@EntranceLoggingDateTime", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@EntranceLoggingDateTime", SqlDbType.DateTime).Value = dtEntranceLoggingDateTime
                End If
                If strEntranceLoggingComment Is Nothing Then
                    scCommand.Parameters.Add("@EntranceLoggingComment", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@EntranceLoggingComment", SqlDbType.VarChar).Value = strEntranceLoggingComment
                End If

                ' Execute our command
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            ' The exception is wrapped and rethrown, but the transaction is neither rolled back
            ' nor committed here. What happens to it after a failure stays the caller's decision.
            Throw New System.ApplicationException("clstEntranceLogging.Insert: Error inserting record to table ""tEntranceLogging"": " & ex.Message, ex)
        End Try

        ' Return our record GUID
        Return guidEntranceLoggingID
    End Function

    ''' <summary>
    ''' Combines the caller-chosen key of the second overload with the transaction enlistment of the
    ''' fifth, so this insert commits or rolls back together with whatever else the caller runs on
    ''' stTransaction.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection _
                         , ByVal stTransaction As SqlClient.SqlTransaction _
                         , ByVal guidEntranceLoggingID As Guid _
                         , ByVal decContactID As Nullable(Of Decimal) _
                         , ByVal dtEntranceLoggingDateTime As Nullable(Of Date) _
                         , ByVal strEntranceLoggingComment As String _
                         )
        Const strSQL As String = "INSERT INTO [tEntranceLogging] ([EntranceLoggingID], [ContactID], [EntranceLoggingDateTime], [EntranceLoggingComment]) VALUES (@EntranceLoggingID, @ContactID, @EntranceLoggingDateTime, @EntranceLoggingComment)"
        Try
            ' The connection and the transaction both belong to the caller; only the command is
            ' created and disposed here.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Add parameters and set values for our command 
                scCommand.Parameters.Add("@EntranceLoggingID", SqlDbType.UniqueIdentifier).Value = guidEntranceLoggingID
                If Not decContactID.HasValue Then
                    scCommand.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = decContactID
                End If
                If Not dtEntranceLoggingDateTime.HasValue Then
                    scCommand.Parameters.Add("@EntranceLoggingDateTime", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@EntranceLoggingDateTime", SqlDbType.DateTime).Value = dtEntranceLoggingDateTime
                End If
                If strEntranceLoggingComment Is Nothing Then
                    scCommand.Parameters.Add("@EntranceLoggingComment", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@EntranceLoggingComment", SqlDbType.VarChar).Value = strEntranceLoggingComment
                End If

                ' Execute our command
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            ' Same wrapping as the other Insert overloads. The transaction stays open and
            ' undecided for the caller to handle.
            Throw New System.ApplicationException("clstEntranceLogging.Insert: Error inserting record to table ""tEntranceLogging"": " & ex.Message, ex)
        End Try
    End Sub


    ' ***********************************************************************************************
    ' * Update Methods
    ' ***********************************************************************************************

    Friend Shared Sub Update(ByVal guidEntranceLoggingID As Guid _
                             , ByVal decContactID As Nullable(Of Decimal) _
                             , ByVal dtEntranceLoggingDateTime As Nullable(Of Date) _
                             , ByVal strEntranceLoggingComment As String _
                             )
        ' Update works by re-reading the row. This SELECT lists all four columns and filters on
        ' the key, and the command builder derives its UPDATE statement from it. The builder needs
        ' the result to carry key information, meaning a primary key or unique column; otherwise
        ' it cannot generate the UPDATE and the call fails inside the Try.
        Const strSQL As String = "SELECT [EntranceLoggingID], [ContactID], [EntranceLoggingDateTime], [EntranceLoggingComment] FROM [tEntranceLogging] WHERE [EntranceLoggingID] = @EntranceLoggingID"

        Try
            ' Opens a private connection. The adapter below runs both the SELECT and the generated
            ' UPDATE on it.
            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    ' Add parameters and set values for our command 
                    scCommand.Parameters.AddWithValue("@EntranceLoggingID", guidEntranceLoggingID)

                    ' The adapter takes scCommand as its SelectCommand. Fill runs it to load the
                    ' current row, and Update later writes the changes back through a command the
                    ' builder derives from it.
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' Constructing the builder attaches it to the adapter, and the adapter
                        ' asks it for the UPDATE command when sdaDataAdapter.Update runs. The
                        ' builder must therefore still be undisposed at that call, which is why
                        ' the Update sits inside this Using.
                        Using scbCommandBuilder As New SqlClient.SqlCommandBuilder(sdaDataAdapter)
                            ' Fill creates this table's columns from the SELECT, so the column
                            ' names assigned below are exactly the four query columns.
                            Dim dtblEntranceLogging As New DataTable("tEntranceLogging")

                            ' Retrieve the existing row to update
                            sdaDataAdapter.Fill(dtblEntranceLogging)
                            ' Zero rows means no record has this ID. The throw below is caught by
                            ' this method's own Catch and rewrapped, so the caller sees
                            ' 'clstEntranceLogging.Update: Error updating record in table
                            ' "tEntranceLogging": Record not found in table "tEntranceLogging".'
                            If dtblEntranceLogging.Rows.Count > 0 Then

                                ' Modify field values of record
                                dtblEntranceLogging.Rows(0)("EntranceLoggingID") = guidEntranceLoggingID
                                ' All three data columns are overwritten, so this overload
                                ' replaces the whole record. An empty Nullable or a Nothing string
                                ' clears the column to NULL rather than keeping the stored value;
                                ' use the ParamArray overload to change only some columns. The ID
                                ' written just above is the same GUID the row was found by, so the
                                ' key value stays the same.
                                If Not decContactID.HasValue Then
                                    dtblEntranceLogging.Rows(0)("ContactID") = DBNull.Value
                                Else
                                    dtblEntranceLogging.Rows(0)("ContactID") = decContactID
                                End If
                                ' A Date outside the SqlDbType.DateTime range is accepted by this
                                ' DataTable assignment, since the column holds any .NET Date. It
                                ' fails only when sdaDataAdapter.Update sends it to the server.
                                If Not dtEntranceLoggingDateTime.HasValue Then
                                    dtblEntranceLogging.Rows(0)("EntranceLoggingDateTime") = DBNull.Value
                                Else
                                    dtblEntranceLogging.Rows(0)("EntranceLoggingDateTime") = dtEntranceLoggingDateTime
                                End If
                                ' Nothing clears the comment to NULL; an empty string is written
                                ' as an empty string.
                                If strEntranceLoggingComment Is Nothing Then
                                    dtblEntranceLogging.Rows(0)("EntranceLoggingComment") = DBNull.Value
                                Else
                                    dtblEntranceLogging.Rows(0)("EntranceLoggingComment") = strEntranceLoggingComment
                                End If
                                ' Update record
                                sdaDataAdapter.Update(dtblEntranceLogging)
                            Else
                                Throw New System.ApplicationException("Record not found in table ""tEntranceLogging"".")
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Exception
            ' Database errors and the 'Record not found' throw above both end up here as
            ' ApplicationException. Callers can tell them apart only by message or InnerException:
            ' the not-found case has an ApplicationException inside, while a database failure has
            ' the provider's exception.
            Throw New System.ApplicationException("clstEntranceLogging.Update: Error updating record in table ""tEntranceLogging"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Update(ByVal guidEntranceLoggingID As Guid, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Const strSQL As String = "SELECT [EntranceLoggingID], [ContactID], [EntranceLoggingDateTime], [EntranceLoggingComment] FROM [tEntranceLogging] WHERE [EntranceLoggingID] = @EntranceLoggingID"

        Try
            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    ' Add parameters and set values for our command 
                    scCommand.Parameters.AddWithValue("@EntranceLoggingID", guidEntranceLoggingID)

                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Using scbCommandBuilder As New SqlClient.SqlCommandBuilder(sdaDataAdapter)
                            Dim dtblEntranceLogging As New DataTable("tEntranceLogging")

                            ' Retrieve the existing row to update
                            sdaDataAdapter.Fill(dtblEntranceLogging)
                            ' The ID filter returns the stored row or none. With none, the throw
                            ' below reports the missing record even if no parameters were passed.
                            If dtblEntranceLogging.Rows.Count > 0 Then

                                ' Modify field values of record
                                Dim sprmParam As SqlClient.SqlParameter
                                ' Each parameter's name, with leading and trailing '@' removed,
                                ' selects a DataRow column, so '@ContactID' writes ContactID. A
                                ' name that matches none of the four columns makes the indexer
                                ' throw, and that error is wrapped by the Catch. Naming the same
                                ' column twice keeps the later value. With an empty array nothing
                                ' is modified, and the adapter's Update finds no changed row to
                                ' send.
                                For Each sprmParam In aspParams
                                    ' A Value of Nothing becomes DBNull, so the column is set to
                                    ' NULL. A value that is already DBNull passes through
                                    ' unchanged.
                                    If sprmParam.Value Is Nothing Then
                                        dtblEntranceLogging.Rows(0)(sprmParam.ParameterName.Trim("@")) = DBNull.Value
                                    Else
                                        ' The value must convert to the DataColumn's .NET type;
                                        ' for example, a non-numeric string for ContactID makes
                                        ' this assignment throw before anything reaches the
                                        ' server.
                                        dtblEntranceLogging.Rows(0)(sprmParam.ParameterName.Trim("@")) = sprmParam.Value
                                    End If
                                Next

                                ' Update record
                                sdaDataAdapter.Update(dtblEntranceLogging)
                            Else
                                Throw New System.ApplicationException("Record not found in table ""tEntranceLogging"".")
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Exception
            ' Wrapped with the same Update label as the typed overloads, so messages from partial
            ' and full updates look alike.
            Throw New System.ApplicationException("clstEntranceLogging.Update: Error updating record in table ""tEntranceLogging"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Whole-record replacement, as in the first Update, but on the caller's connection. The
    ''' connection may be open or closed: Fill and the adapter's Update open a closed connection for
    ''' their own work and close it again, and they leave an open one open. If the connection has a
    ''' pending local transaction, use the overload that takes stTransaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection _
                             , ByVal guidEntranceLoggingID As Guid _
                             , ByVal decContactID As Nullable(Of Decimal) _
                             , ByVal dtEntranceLoggingDateTime As Nullable(Of Date) _
                             , ByVal strEntranceLoggingComment As String _
                             )
        Const strSQL As String = "SELECT [EntranceLoggingID], [ContactID], [EntranceLoggingDateTime], [EntranceLoggingComment] FROM [tEntranceLogging] WHERE [EntranceLoggingID] = @EntranceLoggingID"

        Try
            ' Only the command, adapter and builder are created and disposed here; the connection
            ' remains the caller's.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Add parameters and set values for our command 
                scCommand.Parameters.AddWithValue("@EntranceLoggingID", guidEntranceLoggingID)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using scbCommandBuilder As New SqlClient.SqlCommandBuilder(sdaDataAdapter)
                        Dim dtblEntranceLogging As New DataTable("tEntranceLogging")

                        ' Retrieve the existing row to update
                        sdaDataAdapter.Fill(dtblEntranceLogging)
                        ' A missing ID throws here and is rewrapped below, exactly as in the
                        ' private-connection overload.
                        If dtblEntranceLogging.Rows.Count > 0 Then

                            ' Modify field values of record
                            dtblEntranceLogging.Rows(0)("EntranceLoggingID") = guidEntranceLoggingID
                            ' As in the first Update, an empty Nullable or Nothing string clears
                            ' the column to NULL.
                            If Not decContactID.HasValue Then
                                dtblEntranceLogging.Rows(0)("ContactID") = DBNull.Value
                            Else
                                dtblEntranceLogging.Rows(0)("ContactID") = decContactID
                            End If
                            If Not dtEntranceLoggingDateTime.HasValue Then
                                dtblEntranceLogging.Rows(0)("EntranceLoggingDateTime") = DBNull.Value
                            Else
                                dtblEntranceLogging.Rows(0)("EntranceLoggingDateTime") = dtEntranceLoggingDateTime
                            End If
                            If strEntranceLoggingComment Is Nothing Then
                                dtblEntranceLogging.Rows(0)("EntranceLoggingComment") = DBNull.Value
                            Else
                                dtblEntranceLogging.Rows(0)("EntranceLoggingComment") = strEntranceLoggingComment
                            End If
                            ' Update record
                            sdaDataAdapter.Update(dtblEntranceLogging)
                        Else
                            Throw New System.ApplicationException("Record not found in table ""tEntranceLogging"".")
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ' The connection is left in the state the adapter found it; the caller still owns it
            ' after a failure.
            Throw New System.ApplicationException("clstEntranceLogging.Update: Error updating record in table ""tEntranceLogging"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Partial update on the caller's connection. The column selection and Nothing-to-DBNull rules
    ''' are those of the private-connection ParamArray overload, and the adapter opens and closes
    ''' the connection around Fill and Update if the caller left it closed.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal guidEntranceLoggingID As Guid, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Const strSQL As String = "SELECT [EntranceLoggingID], [ContactID], [EntranceLoggingDateTime], [EntranceLoggingComment] FROM [tEntranceLogging] WHERE [EntranceLoggingID] = @EntranceLoggingID"

        Try
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Add parameters and set values for our command 
                scCommand.Parameters.AddWithValue("@EntranceLoggingID", guidEntranceLoggingID)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using scbCommandBuilder As New SqlClient.SqlCommandBuilder(sdaDataAdapter)
                        Dim dtblEntranceLogging As New DataTable("tEntranceLogging")

                        ' Retrieve the existing row to update
                        sdaDataAdapter.Fill(dtblEntranceLogging)
                        If dtblEntranceLogging.Rows.Count > 0 Then

                            ' Modify field values of record
                            Dim sprmParam As SqlClient.SqlParameter
                            ' Parameter names only pick DataRow columns here and are never sent to
                            ' the server, so their SqlDbType settings play no part; what matters
                            ' is that each value converts to the column's type.
                            For Each sprmParam In aspParams
                                If sprmParam.Value Is Nothing Then
                                    dtblEntranceLogging.Rows(0)(sprmParam.ParameterName.Trim("@")) = DBNull.Value
                                Else
                                    dtblEntranceLogging.Rows(0)(sprmParam.ParameterName.Trim("@")) = sprmParam.Value
                                End If
                            Next

                            ' Update record
                            sdaDataAdapter.Update(dtblEntranceLogging)
                        Else
                            Throw New System.ApplicationException("Record not found in table ""tEntranceLogging"".")
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Throw New System.ApplicationException("clstEntranceLogging.Update: Error updating record in table ""tEntranceLogging"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Whole-record replacement inside the caller's transaction. The SELECT runs under
    ''' stTransaction, so it finds a row inserted earlier in the same uncommitted transaction.
    ''' Commit or rollback of the change is left to the caller.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection _
                             , ByVal stTransaction As SqlClient.SqlTransaction _
                             , ByVal guidEntranceLoggingID As Guid _
                             , ByVal decContactID As Nullable(Of Decimal) _
                             , ByVal dtEntranceLoggingDateTime As Nullable(Of Date) _
                             , ByVal strEntranceLoggingComment As String _
                             )
        Const strSQL As String = "SELECT [EntranceLoggingID], [ContactID], [EntranceLoggingDateTime], [EntranceLoggingComment] FROM [tEntranceLogging] WHERE [EntranceLoggingID] = @EntranceLoggingID"

        Try
            ' The transaction is given to the SELECT command, which the adapter and builder work
            ' from. The connection must already be open, since it holds the transaction.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Add parameters and set values for our command 
                scCommand.Parameters.AddWithValue("@EntranceLoggingID", guidEntranceLoggingID)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using scbCommandBuilder As New SqlClient.SqlCommandBuilder(sdaDataAdapter)
                        Dim dtblEntranceLogging As New DataTable("tEntranceLogging")

                        ' Retrieve the existing row to update
                        sdaDataAdapter.Fill(dtblEntranceLogging)
                        ' The not-found case is decided against the data visible inside
                        ' stTransaction, including the transaction's own uncommitted writes.
                        If dtblEntranceLogging.Rows.Count > 0 Then

                            ' Modify field values of record
                            dtblEntranceLogging.Rows(0)("EntranceLoggingID") = guidEntranceLoggingID
                            If Not decContactID.HasValue Then
                                dtblEntranceLogging.Rows(0)("ContactID") = DBNull.Value
                            Else
                                dtblEntranceLogging.Rows(0)("ContactID") = decContactID
                            End If
                            If Not dtEntranceLoggingDateTime.HasValue Then
                                dtblEntranceLogging.Rows(0)("EntranceLoggingDateTime") = DBNull.Value
                            Else
                                dtblEntranceLogging.Rows(0)("EntranceLoggingDateTime") = dtEntranceLoggingDateTime
                            End If
                            If strEntranceLoggingComment Is Nothing Then
                                dtblEntranceLogging.Rows(0)("EntranceLoggingComment") = DBNull.Value
                            Else
                                dtblEntranceLogging.Rows(0)("EntranceLoggingComment") = strEntranceLoggingComment
                            End If
                            ' Update record
                            sdaDataAdapter.Update(dtblEntranceLogging)
                        Else
                            Throw New System.ApplicationException("Record not found in table ""tEntranceLogging"".")
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ' The transaction is neither rolled back nor committed on failure; the caller decides
            ' what happens to it.
            Throw New System.ApplicationException("clstEntranceLogging.Update: Error updating record in table ""tEntranceLogging"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Partial update inside the caller's transaction: the column-selection rules of the other
    ''' ParamArray overloads apply, and the row is looked up as seen within stTransaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal guidEntranceLoggingID As Guid, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Const strSQL As String = "SELECT [EntranceLoggingID], [ContactID], [EntranceLoggingDateTime], [EntranceLoggingComment] FROM [tEntranceLogging] WHERE [EntranceLoggingID] = @EntranceLoggingID"

        Try
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Add parameters and set values for our command 
                scCommand.Parameters.AddWithValue("@EntranceLoggingID", guidEntranceLoggingID)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using scbCommandBuilder As New SqlClient.SqlCommandBuilder(sdaDataAdapter)
                        Dim dtblEntranceLogging As New DataTable("tEntranceLogging")

                        ' Retrieve the existing row to update
                        sdaDataAdapter.Fill(dtblEntranceLogging)
                        If dtblEntranceLogging.Rows.Count > 0 Then

                            ' Modify field values of record
                            Dim sprmParam As SqlClient.SqlParameter
                            ' An empty array changes no column, but a missing ID still throws
                            ' below.
                            For Each sprmParam In aspParams
                                If sprmParam.Value Is Nothing Then
                                    dtblEntranceLogging.Rows(0)(sprmParam.ParameterName.Trim("@")) = DBNull.Value
                                Else
                                    dtblEntranceLogging.Rows(0)(sprmParam.ParameterName.Trim("@")) = sprmParam.Value
                                End If
                            Next

                            ' Update record
                            sdaDataAdapter.Update(dtblEntranceLogging)
                        Else
                            Throw New System.ApplicationException("Record not found in table ""tEntranceLogging"".")
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Throw New System.ApplicationException("clstEntranceLogging.Update: Error updating record in table ""tEntranceLogging"": " & ex.Message, ex)
        End Try
    End Sub


    ' ***********************************************************************************************
    ' * Select Methods
    ' ***********************************************************************************************

    Friend Shared Function GetDataRow() As DataRow
        ' Stays Nothing when the table has no rows, and that Nothing is what the caller receives,
        ' so callers must test for it before reading columns.
        Dim drwTarget As DataRow = Nothing
        ' Preload our SQL Statement
        Const strSQL As String = "SELECT [EntranceLoggingID], [ContactID], [EntranceLoggingDateTime], [EntranceLoggingComment] FROM [tEntranceLogging]"

        Try
            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Using dtblEntranceLogging As New DataTable("tEntranceLogging")
                            sdaDataAdapter.Fill(dtblEntranceLogging)
                            ' With no WHERE or ORDER BY, the row returned is whichever one the
                            ' server sends first; SQL does not tie that to any particular record.
                            If dtblEntranceLogging.Rows.Count > 0 Then
                                drwTarget = dtblEntranceLogging.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Exception
            Throw New System.ApplicationException("clstEntranceLogging.GetDataRow: Error retrieving data from table ""tEntranceLogging"": " & ex.Message, ex)
        End Try
        Return drwTarget
    End Function
    ''' <summary>
    ''' Filters the table by equality on the columns the parameters name, joined with AND, and
    ''' returns the first matching row or Nothing. With no parameters it reads the whole table, like
    ''' the parameterless overload.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataRow
        Dim drwTarget As DataRow = Nothing

        Try

            ' Build the WHERE clause 
            Dim lstWhereClauses As New List(Of String)
            Dim sprmParam As SqlClient.SqlParameter
            Dim strSQL As String = "SELECT [EntranceLoggingID], [ContactID], [EntranceLoggingDateTime], [EntranceLoggingComment] FROM [tEntranceLogging]"
            For Each sprmParam In aspParams
                ' For parameters named @ContactID and @EntranceLoggingComment, this builds
                ' '[ContactID] = @ContactID' and '[EntranceLoggingComment] =
                ' @EntranceLoggingComment'. The bracketed column is the name with '@' trimmed, and
                ' the right-hand side is the name itself, used as a placeholder. A name without a
                ' leading '@' would put a bare identifier on the right instead of a placeholder.
                lstWhereClauses.Add("[" & sprmParam.ParameterName.Trim("@") & "] = " & sprmParam.ParameterName)
            Next
            If lstWhereClauses.Count > 0 Then
                ' Joining the example gives '... FROM [tEntranceLogging] WHERE [ContactID] =
                ' @ContactID AND [EntranceLoggingComment] = @EntranceLoggingComment', so a row
                ' must match every parameter. A parameter holding DBNull becomes a comparison with
                ' NULL, which under default ANSI_NULLS settings matches no row.
                strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' The caller's own parameter objects supply the placeholder values; their
                    ' names match the placeholders because both come from ParameterName.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Using dtblEntranceLogging As New DataTable("tEntranceLogging")
                            sdaDataAdapter.Fill(dtblEntranceLogging)

                            ' Only the first row is kept. When several rows match, which one comes
                            ' first is not fixed, because the statement has no ORDER BY.
                            If dtblEntranceLogging.Rows.Count > 0 Then
                                drwTarget = dtblEntranceLogging.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Exception
            Throw New System.ApplicationException("clstEntranceLogging.GetDataRow: Error retrieving data from table ""tEntranceLogging"": " & ex.Message, ex)
        End Try
        Return drwTarget
    End Function

    ''' <summary>
    ''' Returns the whole table as a DataTable named tEntranceLogging. An empty table still has the
    ''' four columns, because Fill builds them from the result schema.
    ''' </summary>
    Friend Shared Function GetDataTable() As DataTable
        ' Assigned inside the Try; since the Catch rethrows, the Return below runs only after a
        ' successful Fill.
        Dim dtblEntranceLogging As DataTable
        ' Preload our SQL Statement
        Const strSQL As String = "SELECT [EntranceLoggingID], [ContactID], [EntranceLoggingDateTime], [EntranceLoggingComment] FROM [tEntranceLogging]"

        Try
            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dtblEntranceLogging = New DataTable("tEntranceLogging")
                        sdaDataAdapter.Fill(dtblEntranceLogging)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Exception
            Throw New System.ApplicationException("clstEntranceLogging.GetDataTable: Error retrieving data from table ""tEntranceLogging"": " & ex.Message, ex)
        End Try
        Return dtblEntranceLogging
    End Function
    ''' <summary>
    ''' Uses the same WHERE building as GetDataRow with parameters, but returns every matching row
    ''' as a DataTable named tEntranceLogging. No match gives an empty table, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataTable
        Dim dtblEntranceLogging As DataTable
        ' Preload our SQL Statement
        Try

            ' Build the WHERE clause 
            Dim lstWhereClauses As New List(Of String)
            Dim sprmParam As SqlClient.SqlParameter
            Dim strSQL As String = "SELECT [EntranceLoggingID], [ContactID], [EntranceLoggingDateTime], [EntranceLoggingComment] FROM [tEntranceLogging]"
            For Each sprmParam In aspParams
                lstWhereClauses.Add("[" & sprmParam.ParameterName.Trim("@") & "] = " & sprmParam.ParameterName)
            Next
            If lstWhereClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If


            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' Retrieve our data
                        dtblEntranceLogging = New DataTable("tEntranceLogging")
                        sdaDataAdapter.Fill(dtblEntranceLogging)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Exception
            Throw New System.ApplicationException("clstEntranceLogging.GetDataTable: Error retrieving data from table ""tEntranceLogging"": " & ex.Message, ex)
        End Try
        Return dtblEntranceLogging
    End Function

    ''' <summary>
    ''' Fill on a DataSet creates a table named 'Table' rather than tEntranceLogging, so callers
    ''' read the rows through Tables(0) or Tables("Table").
    ''' </summary>
    Friend Shared Function GetDataSet() As DataSet
        ' Preload our SQL Statement
        Const strSQL As String = "SELECT [EntranceLoggingID], [ContactID], [EntranceLoggingDateTime], [EntranceLoggingComment] FROM [tEntranceLogging]"

        Try
            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim dsDataSet As New DataSet
                        sdaDataAdapter.Fill(dsDataSet)
                        ' Returning here leaves through the Using blocks, which dispose the
                        ' adapter, command and connection on the way out.
                        Return dsDataSet
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Exception
            Throw New System.ApplicationException("clstEntranceLogging.GetDataSet: Error retrieving data from table ""tEntranceLogging"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Filtered like the other ParamArray readers and returned in a new DataSet whose single table
    ''' Fill names 'Table'. No parameters means the whole table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        ' Preload our SQL Statement
        Try

            ' Build the WHERE clause 
            Dim lstWhereClauses As New List(Of String)
            Dim sprmParam As SqlClient.SqlParameter
            Dim strSQL As String = "SELECT [EntranceLoggingID], [ContactID], [EntranceLoggingDateTime], [EntranceLoggingComment] FROM [tEntranceLogging]"
            For Each sprmParam In aspParams
                lstWhereClauses.Add("[" & sprmParam.ParameterName.Trim("@") & "] = " & sprmParam.ParameterName)
            Next
            If lstWhereClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If


            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim dsDataSet As New DataSet
                        ' Retrieve our data
                        sdaDataAdapter.Fill(dsDataSet)
                        Return dsDataSet
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Exception
            Throw New System.ApplicationException("clstEntranceLogging.GetDataSet: Error retrieving data from table ""tEntranceLogging"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a DataSet whose 'Table' holds the rows whose EntranceLoggingID equals the GUID. An
    ''' unknown ID gives an empty table rather than an error, unlike Update, which throws.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal guidEntranceLoggingID As Guid) As DataSet
        ' Preload our SQL Statement
        Const strSQL As String = "SELECT [EntranceLoggingID], [ContactID], [EntranceLoggingDateTime], [EntranceLoggingComment] FROM [tEntranceLogging] WHERE [EntranceLoggingID] = @EntranceLoggingID"

        Try
            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                    ' Add parameters and set values for our command 
                    scCommand.Parameters.AddWithValue("@EntranceLoggingID", guidEntranceLoggingID)

                    ' AddWithValue above infers the parameter type from the Guid, so the key is
                    ' sent as a uniqueidentifier and compared directly with the column.
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim dsDataSet As New DataSet

                        ' Retrieve our data
                        sdaDataAdapter.Fill(dsDataSet)
                        Return dsDataSet
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Exception
            Throw New System.ApplicationException("clstEntranceLogging.GetRecord: Error retrieving data from table ""tEntranceLogging"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Same query building and result shape as GetDataSet with parameters; only the label in the
    ''' error message differs.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        ' Preload our SQL Statement
        Try

            ' Build the WHERE clause 
            Dim lstWhereClauses As New List(Of String)
            Dim sprmParam As SqlClient.SqlParameter
            Dim strSQL As String = "SELECT [EntranceLoggingID], [ContactID], [EntranceLoggingDateTime], [EntranceLoggingComment] FROM [tEntranceLogging]"
            For Each sprmParam In aspParams
                lstWhereClauses.Add("[" & sprmParam.ParameterName.Trim("@") & "] = " & sprmParam.ParameterName)
            Next
            If lstWhereClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If


            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim dsDataSet As New DataSet
                        ' Retrieve our data
                        sdaDataAdapter.Fill(dsDataSet)
                        Return dsDataSet
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Exception
            Throw New System.ApplicationException("clstEntranceLogging.GetRecord: Error retrieving data from table ""tEntranceLogging"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' First row of the whole table, read on the caller's connection. Fill opens the connection if
    ''' it is closed and closes it again afterwards, and it leaves an already open connection open.
    ''' The result is Nothing when the table is empty.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As DataRow
        Dim drwTarget As DataRow = Nothing
        ' Preload our SQL Statement
        Const strSQL As String = "SELECT [EntranceLoggingID], [ContactID], [EntranceLoggingDateTime], [EntranceLoggingComment] FROM [tEntranceLogging]"

        Try
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtblEntranceLogging As New DataTable("tEntranceLogging")
                        sdaDataAdapter.Fill(dtblEntranceLogging)
                        If dtblEntranceLogging.Rows.Count > 0 Then
                            drwTarget = dtblEntranceLogging.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Throw New System.ApplicationException("clstEntranceLogging.GetDataRow: Error retrieving data from table ""tEntranceLogging"": " & ex.Message, ex)
        End Try
        Return drwTarget
    End Function
    ''' <summary>
    ''' Filtered first-row lookup on the caller's connection; the WHERE building and the
    ''' Nothing-on-no-match rule match the private-connection overload.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataRow
        Dim drwTarget As DataRow = Nothing

        Try

            ' Build the WHERE clause 
            Dim lstWhereClauses As New List(Of String)
            Dim sprmParam As SqlClient.SqlParameter
            Dim strSQL As String = "SELECT [EntranceLoggingID], [ContactID], [EntranceLoggingDateTime], [EntranceLoggingComment] FROM [tEntranceLogging]"
            For Each sprmParam In aspParams
                lstWhereClauses.Add("[" & sprmParam.ParameterName.Trim("@") & "] = " & sprmParam.ParameterName)
            Next
            If lstWhereClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            ' Only the command and adapter are disposed here; the caller's connection keeps
            ' whatever state it had.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtblEntranceLogging As New DataTable("tEntranceLogging")
                        sdaDataAdapter.Fill(dtblEntranceLogging)

                        If dtblEntranceLogging.Rows.Count > 0 Then
                            drwTarget = dtblEntranceLogging.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Throw New System.ApplicationException("clstEntranceLogging.GetDataRow: Error retrieving data from table ""tEntranceLogging"": " & ex.Message, ex)
        End Try
        Return drwTarget
    End Function

    ''' <summary>
    ''' Whole table as a DataTable on the caller's connection. If the connection holds a pending
    ''' local transaction, the overload taking stTransaction is needed instead.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As DataTable
        ' Preload our SQL Statement
        Const strSQL As String = "SELECT [EntranceLoggingID], [ContactID], [EntranceLoggingDateTime], [EntranceLoggingComment] FROM [tEntranceLogging]"

        Try
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtblEntranceLogging As New DataTable("tEntranceLogging")
                    sdaDataAdapter.Fill(dtblEntranceLogging)
                    Return dtblEntranceLogging
                End Using
            End Using
        Catch ex As Exception
            Throw New System.ApplicationException("clstEntranceLogging.GetDataTable: Error retrieving data from table ""tEntranceLogging"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Filtered DataTable on the caller's connection; an empty parameter array returns the whole
    ''' table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataTable
        ' Preload our SQL Statement
        Try

            ' Build the WHERE clause 
            Dim lstWhereClauses As New List(Of String)
            Dim sprmParam As SqlClient.SqlParameter
            Dim strSQL As String = "SELECT [EntranceLoggingID], [ContactID], [EntranceLoggingDateTime], [EntranceLoggingComment] FROM [tEntranceLogging]"
            For Each sprmParam In aspParams
                lstWhereClauses.Add("[" & sprmParam.ParameterName.Trim("@") & "] = " & sprmParam.ParameterName)
            Next
            If lstWhereClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            ' The connection may be closed; Fill opens it for this query and closes it again.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtblEntranceLogging As New DataTable("tEntranceLogging") ' Retrieve our data
                    sdaDataAdapter.Fill(dtblEntranceLogging)
                    Return dtblEntranceLogging
                End Using
            End Using
        Catch ex As Exception
            Throw New System.ApplicationException("clstEntranceLogging.GetDataTable: Error retrieving data from table ""tEntranceLogging"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Whole table in a DataSet on the caller's connection; the single table is named 'Table'.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As DataSet
        ' Preload our SQL Statement
        Const strSQL As String = "SELECT [EntranceLoggingID], [ContactID], [EntranceLoggingDateTime], [EntranceLoggingComment] FROM [tEntranceLogging]"

        Try
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsDataSet As New DataSet
                    sdaDataAdapter.Fill(dsDataSet)
                    Return dsDataSet
                End Using
            End Using
        Catch ex As Exception
            Throw New System.ApplicationException("clstEntranceLogging.GetDataSet: Error retrieving data from table ""tEntranceLogging"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Filtered DataSet on the caller's connection, built by the same AND-joined equality clauses
    ''' as the other ParamArray readers.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        ' Preload our SQL Statement
        Try

            ' Build the WHERE clause 
            Dim lstWhereClauses As New List(Of String)
            Dim sprmParam As SqlClient.SqlParameter
            Dim strSQL As String = "SELECT [EntranceLoggingID], [ContactID], [EntranceLoggingDateTime], [EntranceLoggingComment] FROM [tEntranceLogging]"
            For Each sprmParam In aspParams
                lstWhereClauses.Add("[" & sprmParam.ParameterName.Trim("@") & "] = " & sprmParam.ParameterName)
            Next
            If lstWhereClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsDataSet As New DataSet
                    ' Retrieve our data
                    sdaDataAdapter.Fill(dsDataSet)
                    Return dsDataSet
                End Using
            End Using
        Catch ex As Exception
            Throw New System.ApplicationException("clstEntranceLogging.GetDataSet: Error retrieving data from table ""tEntranceLogging"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Key lookup on the caller's connection, returning a DataSet whose 'Table' is empty when the
    ''' ID is unknown.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection _
                                     , ByVal guidEntranceLoggingID As Guid _
                                     ) As DataSet
        ' Preload our SQL Statement
        Const strSQL As String = "SELECT [EntranceLoggingID], [ContactID], [EntranceLoggingDateTime], [EntranceLoggingComment] FROM [tEntranceLogging] WHERE [EntranceLoggingID] = @EntranceLoggingID"

        Try
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Add parameters and set values for our command 
                scCommand.Parameters.AddWithValue("@EntranceLoggingID", guidEntranceLoggingID)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsDataSet As New DataSet

                    ' Retrieve our data
                    sdaDataAdapter.Fill(dsDataSet)
                    Return dsDataSet
                End Using
            End Using
        Catch ex As Exception
            Throw New System.ApplicationException("clstEntranceLogging.GetRecord: Error retrieving data from table ""tEntranceLogging"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Identical in behaviour to GetDataSet with a connection and parameters; only the error label
    ''' differs.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        ' Preload our SQL Statement
        Try

            ' Build the WHERE clause 
            Dim lstWhereClauses As New List(Of String)
            Dim sprmParam As SqlClient.SqlParameter
            Dim strSQL As String = "SELECT [EntranceLoggingID], [ContactID], [EntranceLoggingDateTime], [EntranceLoggingComment] FROM [tEntranceLogging]"
            For Each sprmParam In aspParams
                lstWhereClauses.Add("[" & sprmParam.ParameterName.Trim("@") & "] = " & sprmParam.ParameterName)
            Next
            If lstWhereClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsDataSet As New DataSet
                    ' Retrieve our data
                    sdaDataAdapter.Fill(dsDataSet)
                    Return dsDataSet
                End Using
            End Using
        Catch ex As Exception
            Throw New System.ApplicationException("clstEntranceLogging.GetRecord: Error retrieving data from table ""tEntranceLogging"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Reads inside stTransaction, so rows the same transaction has written but not yet committed
    ''' are visible. The connection must be open because it holds the transaction, and stTransaction
    ''' must belong to scConnection.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As DataRow
        Dim drwTarget As DataRow = Nothing
        ' Preload our SQL Statement
        Const strSQL As String = "SELECT [EntranceLoggingID], [ContactID], [EntranceLoggingDateTime], [EntranceLoggingComment] FROM [tEntranceLogging]"

        Try
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtblEntranceLogging As New DataTable("tEntranceLogging")
                        sdaDataAdapter.Fill(dtblEntranceLogging)
                        If dtblEntranceLogging.Rows.Count > 0 Then
                            drwTarget = dtblEntranceLogging.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Throw New System.ApplicationException("clstEntranceLogging.GetDataRow: Error retrieving data from table ""tEntranceLogging"": " & ex.Message, ex)
        End Try
        Return drwTarget
    End Function
    ''' <summary>
    ''' Filtered first-row lookup inside the caller's transaction. It returns Nothing when no row,
    ''' committed or written earlier in this transaction, matches.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataRow
        Dim drwTarget As DataRow = Nothing

        Try

            ' Build the WHERE clause 
            Dim lstWhereClauses As New List(Of String)
            Dim sprmParam As SqlClient.SqlParameter
            Dim strSQL As String = "SELECT [EntranceLoggingID], [ContactID], [EntranceLoggingDateTime], [EntranceLoggingComment] FROM [tEntranceLogging]"
            For Each sprmParam In aspParams
                lstWhereClauses.Add("[" & sprmParam.ParameterName.Trim("@") & "] = " & sprmParam.ParameterName)
            Next
            If lstWhereClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            ' The transaction goes to the command constructor; without it, SqlClient would refuse
            ' the command on a connection with a pending transaction.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtblEntranceLogging As New DataTable("tEntranceLogging")
                        sdaDataAdapter.Fill(dtblEntranceLogging)

                        If dtblEntranceLogging.Rows.Count > 0 Then
                            drwTarget = dtblEntranceLogging.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Throw New System.ApplicationException("clstEntranceLogging.GetDataRow: Error retrieving data from table ""tEntranceLogging"": " & ex.Message, ex)
        End Try
        Return drwTarget
    End Function

    ''' <summary>
    ''' Whole table as a DataTable, read inside the caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As DataTable
        ' Preload our SQL Statement
        Const strSQL As String = "SELECT [EntranceLoggingID], [ContactID], [EntranceLoggingDateTime], [EntranceLoggingComment] FROM [tEntranceLogging]"

        Try
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtblEntranceLogging As New DataTable("tEntranceLogging")
                    sdaDataAdapter.Fill(dtblEntranceLogging)
                    Return dtblEntranceLogging
                End Using
            End Using
        Catch ex As Exception
            Throw New System.ApplicationException("clstEntranceLogging.GetDataTable: Error retrieving data from table ""tEntranceLogging"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Filtered DataTable inside the caller's transaction; an empty parameter array returns the
    ''' whole table as seen by that transaction.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataTable
        ' Preload our SQL Statement
        Try

            ' Build the WHERE clause 
            Dim lstWhereClauses As New List(Of String)
            Dim sprmParam As SqlClient.SqlParameter
            Dim strSQL As String = "SELECT [EntranceLoggingID], [ContactID], [EntranceLoggingDateTime], [EntranceLoggingComment] FROM [tEntranceLogging]"
            For Each sprmParam In aspParams
                lstWhereClauses.Add("[" & sprmParam.ParameterName.Trim("@") & "] = " & sprmParam.ParameterName)
            Next
            If lstWhereClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dtblEntranceLogging As New DataTable("tEntranceLogging") ' Retrieve our data
                    sdaDataAdapter.Fill(dtblEntranceLogging)
                    Return dtblEntranceLogging
                End Using
            End Using
        Catch ex As Exception
            Throw New System.ApplicationException("clstEntranceLogging.GetDataTable: Error retrieving data from table ""tEntranceLogging"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Whole table in a DataSet named table 'Table', read inside the caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As DataSet
        ' Preload our SQL Statement
        Const strSQL As String = "SELECT [EntranceLoggingID], [ContactID], [EntranceLoggingDateTime], [EntranceLoggingComment] FROM [tEntranceLogging]"

        Try
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsDataSet As New DataSet
                    sdaDataAdapter.Fill(dsDataSet)
                    Return dsDataSet
                End Using
            End Using
        Catch ex As Exception
            Throw New System.ApplicationException("clstEntranceLogging.GetDataSet: Error retrieving data from table ""tEntranceLogging"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Filtered DataSet inside the caller's transaction, using the same WHERE building as the other
    ''' ParamArray readers.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        ' Preload our SQL Statement
        Try

            ' Build the WHERE clause 
            Dim lstWhereClauses As New List(Of String)
            Dim sprmParam As SqlClient.SqlParameter
            Dim strSQL As String = "SELECT [EntranceLoggingID], [ContactID], [EntranceLoggingDateTime], [EntranceLoggingComment] FROM [tEntranceLogging]"
            For Each sprmParam In aspParams
                lstWhereClauses.Add("[" & sprmParam.ParameterName.Trim("@") & "] = " & sprmParam.ParameterName)
            Next
            If lstWhereClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsDataSet As New DataSet
                    ' Retrieve our data
                    sdaDataAdapter.Fill(dsDataSet)
                    Return dsDataSet
                End Using
            End Using
        Catch ex As Exception
            Throw New System.ApplicationException("clstEntranceLogging.GetDataSet: Error retrieving data from table ""tEntranceLogging"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Key lookup inside the caller's transaction, so it can find a row this transaction inserted
    ''' before commit; an unknown ID gives an empty 'Table'.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection _
                                     , ByVal stTransaction As SqlClient.SqlTransaction _
                                     , ByVal guidEntranceLoggingID As Guid _
                                     ) As DataSet
        ' Preload our SQL Statement
        Const strSQL As String = "SELECT [EntranceLoggingID], [ContactID], [EntranceLoggingDateTime], [EntranceLoggingComment] FROM [tEntranceLogging] WHERE [EntranceLoggingID] = @EntranceLoggingID"

        Try
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Add parameters and set values for our command 
                scCommand.Parameters.AddWithValue("@EntranceLoggingID", guidEntranceLoggingID)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsDataSet As New DataSet

                    ' Retrieve our data
                    sdaDataAdapter.Fill(dsDataSet)
                    Return dsDataSet
                End Using
            End Using
        Catch ex As Exception
            Throw New System.ApplicationException("clstEntranceLogging.GetRecord: Error retrieving data from table ""tEntranceLogging"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Identical in behaviour to GetDataSet with a connection, transaction and parameters; only the
    ''' error label differs.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        ' Preload our SQL Statement
        Try

            ' Build the WHERE clause 
            Dim lstWhereClauses As New List(Of String)
            Dim sprmParam As SqlClient.SqlParameter
            Dim strSQL As String = "SELECT [EntranceLoggingID], [ContactID], [EntranceLoggingDateTime], [EntranceLoggingComment] FROM [tEntranceLogging]"
            For Each sprmParam In aspParams
                lstWhereClauses.Add("[" & sprmParam.ParameterName.Trim("@") & "] = " & sprmParam.ParameterName)
            Next
            If lstWhereClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim dsDataSet As New DataSet
                    ' Retrieve our data
                    sdaDataAdapter.Fill(dsDataSet)
                    Return dsDataSet
                End Using
            End Using
        Catch ex As Exception
            Throw New System.ApplicationException("clstEntranceLogging.GetRecord: Error retrieving data from table ""tEntranceLogging"": " & ex.Message, ex)
        End Try
    End Function


    ' ***********************************************************************************************
    ' * Delete Methods
    ' ***********************************************************************************************

    Friend Shared Sub Delete(ByVal guidEntranceLoggingID As Guid)
        ' Preload our SQL Statement
        Const strSQL As String = "DELETE FROM [tEntranceLogging] WHERE [EntranceLoggingID] = @EntranceLoggingID"

        ' Deletes by key on a private connection. An ID with no row deletes nothing and raises no
        ' error, unlike Update, which throws for a missing record. The affected-row count from
        ' ExecuteNonQuery is not returned, so the caller cannot tell the two outcomes apart.
        Try
            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' AddWithValue infers uniqueidentifier from the Guid, matching the key
                    ' column's comparison.
                    scCommand.Parameters.AddWithValue("@EntranceLoggingID", guidEntranceLoggingID)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As Exception
            ' Any failure, including one from opening the connection, is wrapped with the
            ' 'clstEntranceLogging.Delete' label and the original kept as InnerException.
            Throw New System.ApplicationException("clstEntranceLogging.Delete: Error deleting data from table ""tEntranceLogging"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes by key on the caller's connection, which must already be open because
    ''' ExecuteNonQuery does not open it. A missing ID is silently ignored, as in the
    ''' private-connection overload.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal guidEntranceLoggingID As Guid)
        ' Preload our SQL Statement
        Const strSQL As String = "DELETE FROM [tEntranceLogging] WHERE [EntranceLoggingID] = @EntranceLoggingID"

        Try
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddWithValue("@EntranceLoggingID", guidEntranceLoggingID)
                ' The connection stays open and owned by the caller after the delete.
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            Throw New System.ApplicationException("clstEntranceLogging.Delete: Error deleting data from table ""tEntranceLogging"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes by key inside the caller's transaction, so the row is removed for good only when
    ''' stTransaction commits and returns on rollback.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal guidEntranceLoggingID As Guid)
        ' Preload our SQL Statement
        Const strSQL As String = "DELETE FROM [tEntranceLogging] WHERE [EntranceLoggingID] = @EntranceLoggingID"

        Try
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddWithValue("@EntranceLoggingID", guidEntranceLoggingID)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            ' Failures are wrapped and rethrown, but the transaction is left for the caller to
            ' commit or roll back.
            Throw New System.ApplicationException("clstEntranceLogging.Delete: Error deleting data from table ""tEntranceLogging"": " & ex.Message, ex)
        End Try
    End Sub

End Class
