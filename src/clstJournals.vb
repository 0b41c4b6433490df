Option Strict On
Option Explicit On

Imports System.Data.SqlClient

''' <summary>
''' All members are Shared and the class holds no state, so calls do not depend on one another. Each
''' operation comes in up to three forms: one that opens its own connection from gConnectionString,
''' one that runs on the caller's SqlConnection, and one that also runs under the caller's
''' SqlTransaction. Every form rethrows failures as an ApplicationException whose message starts
''' with the method name and whose InnerException holds the caught error, such as a SqlException
''' with its error number.
''' </summary>
Friend NotInheritable Class clstJournals

    #Region "Public Function Insert Method"

    ''' <summary>
    ''' Inserts a record into the "tJournals" table.
    ''' </summary>
    ''' <param name="strJournalDescription">A String value for the "JournalDescription" column.</param>
    ''' <param name="dtJournalDateTime">A Date value for the "JournalDateTime" column.</param>
    ''' <param name="strJournalCode">A String value for the "JournalCode" column.</param>
    ''' <param name="blnJournalIsImported">A Boolean value for the "JournalIsImported" column.</param>
    ''' <param name="decTransactionTypeID">A Decimal value for the "TransactionTypeID" column.</param>
    ''' <param name="guidTransactionID">A GUID value for the "TransactionID" column.</param>
    ''' <returns>A GUID value.</returns>
    Friend Shared Function Insert(ByVal strJournalDescription As String, ByVal dtJournalDateTime As Date, ByVal strJournalCode As String, ByVal blnJournalIsImported As Boolean, ByVal decTransactionTypeID As Decimal, ByVal guidTransactionID As Guid) As Guid

        ' gConnectionString must hold a usable connection string before this overload is called.
        ' The new JournalID is returned only after ExecuteNonQuery succeeds, so a caller never
        ' receives an ID for a row that was not written; a failed Open or insert ends in the Catch
        ' below instead.
        Try
            ' Return value.
            Dim guidJournalID As Guid

            ' Create static Insert SQL statement.
            Dim strSQL As String
            ' The column list and the VALUES list pair up by position: seven columns, seven
            ' placeholders. Columns of tJournals not named here take the table's own defaults.
            strSQL = "INSERT INTO [tJournals] " & _
              "([JournalID], [JournalDescription], [JournalDateTime], " & _
              "[JournalCode], [JournalIsImported], [TransactionTypeID], " & _
              "[TransactionID]) " & _
              "VALUES (@JournalID, @JournalDescription, @JournalDateTime, " & _
              "@JournalCode, @JournalIsImported, @TransactionTypeID, " & _
              "@TransactionID)"

            ' Initialize return value.
            guidJournalID = Guid.NewGuid()

            ' Create instance of Connection object.
            Using myConnection As New SqlConnection(gConnectionString)
                ' Open connection.
                myConnection.Open()

                ' Create instance of Command object.
                Using myCommand As New SqlCommand(strSQL, myConnection)
                    ' SqlClient binds parameters by name, so the order of these Add calls need not
                    ' follow the placeholders, but each name must match one exactly.
                    With myCommand.Parameters
                        ' Add Parameters to SQLCommand.
                        .Add("@JournalID", SqlDbType.UniqueIdentifier).Value = guidJournalID
                        ' No Size is given, so it follows the string's length. If
                        ' strJournalDescription is Nothing, the parameter has no value, SQL Server
                        ' reports it as not supplied, and the insert fails.
                        .Add("@JournalDescription", SqlDbType.VarChar).Value = strJournalDescription
                        ' SqlDbType.DateTime keeps time to one three-hundredth of a second, so the
                        ' value is rounded: 0.001 seconds is stored as 0.000, and 0.999 seconds
                        ' rolls over to the next whole second. A Date below the range of the SQL
                        ' datetime type, such as an unset Date, makes the call fail.
                        .Add("@JournalDateTime", SqlDbType.DateTime).Value = dtJournalDateTime
                        ' A Nothing code likewise leaves the parameter without a value, and the
                        ' statement is rejected.
                        .Add("@JournalCode", SqlDbType.VarChar).Value = strJournalCode
                        ' True is sent as 1 and False as 0.
                        .Add("@JournalIsImported", SqlDbType.Bit).Value = blnJournalIsImported
                        ' Precision and Scale are left unset, so they are taken from the decimal
                        ' value itself.
                        .Add("@TransactionTypeID", SqlDbType.Decimal).Value = decTransactionTypeID
                        ' The TransactionID is written as given; nothing here checks that a
                        ' matching transaction exists.
                        .Add("@TransactionID", SqlDbType.UniqueIdentifier).Value = guidTransactionID
                    End With

                    ' Execute the SQL statement.
                    myCommand.ExecuteNonQuery()
                End Using

                ' Close connection.
                myConnection.Close()
            End Using

            ' Return value.
            Return guidJournalID
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.Insert: Error inserting record to table ""tJournals"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Inserts a record into the "tJournals" table.
    ''' </summary>
    ''' <param name="guidJournalID">A GUID value for the "JournalID" column.</param>
    ''' <param name="strJournalDescription">A String value for the "JournalDescription" column.</param>
    ''' <param name="dtJournalDateTime">A Date value for the "JournalDateTime" column.</param>
    ''' <param name="strJournalCode">A String value for the "JournalCode" column.</param>
    ''' <param name="blnJournalIsImported">A Boolean value for the "JournalIsImported" column.</param>
    ''' <param name="decTransactionTypeID">A Decimal value for the "TransactionTypeID" column.</param>
    ''' <param name="guidTransactionID">A GUID value for the "TransactionID" column.</param>
    Friend Shared Sub Insert(ByVal guidJournalID As Guid, ByVal strJournalDescription As String, ByVal dtJournalDateTime As Date, ByVal strJournalCode As String, ByVal blnJournalIsImported As Boolean, ByVal decTransactionTypeID As Decimal, ByVal guidTransactionID As Guid)

        ' This overload takes the JournalID from the caller instead of creating one, so the key is
        ' known before the row is written. Nothing here checks whether the ID is already in use.
        Try
            ' Create static Insert SQL statement.
            Dim strSQL As String
            ' This is the same statement as the generating overload; only the source of @JournalID
            ' differs.
            strSQL = "INSERT INTO [tJournals] " & _
              "([JournalID], [JournalDescription], [JournalDateTime], " & _
              "[JournalCode], [JournalIsImported], [TransactionTypeID], " & _
              "[TransactionID]) " & _
              "VALUES (@JournalID, @JournalDescription, @JournalDateTime, " & _
              "@JournalCode, @JournalIsImported, @TransactionTypeID, " & _
              "@TransactionID)"

            ' Create instance of Connection object.
            Using myConnection As New SqlConnection(gConnectionString)
                ' Open connection.
                myConnection.Open()

                ' Create instance of Command object.
                Using myCommand As New SqlCommand(strSQL, myConnection)
                    ' Names must match the placeholders, and their order is free.
                    With myCommand.Parameters
                        ' Add Parameters to SQLCommand.
                        .Add("@JournalID", SqlDbType.UniqueIdentifier).Value = guidJournalID
                        ' A Nothing description leaves the parameter unsupplied, and the insert
                        ' fails.
                        .Add("@JournalDescription", SqlDbType.VarChar).Value = strJournalDescription
                        ' The value is rounded to datetime steps of one three-hundredth of a
                        ' second; 0.999 seconds becomes the next second.
                        .Add("@JournalDateTime", SqlDbType.DateTime).Value = dtJournalDateTime
                        ' A Nothing code leaves the parameter unsupplied, and the insert fails.
                        .Add("@JournalCode", SqlDbType.VarChar).Value = strJournalCode
                        .Add("@JournalIsImported", SqlDbType.Bit).Value = blnJournalIsImported
                        .Add("@TransactionTypeID", SqlDbType.Decimal).Value = decTransactionTypeID
                        .Add("@TransactionID", SqlDbType.UniqueIdentifier).Value = guidTransactionID
                    End With

                    ' Execute the SQL statement.
                    myCommand.ExecuteNonQuery()
                End Using

                ' Close connection.
                myConnection.Close()
            End Using
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.Insert: Error inserting record to table ""tJournals"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a record into the "tJournals" table.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="strJournalDescription">A String value for the "JournalDescription" column.</param>
    ''' <param name="dtJournalDateTime">A Date value for the "JournalDateTime" column.</param>
    ''' <param name="strJournalCode">A String value for the "JournalCode" column.</param>
    ''' <param name="blnJournalIsImported">A Boolean value for the "JournalIsImported" column.</param>
    ''' <param name="decTransactionTypeID">A Decimal value for the "TransactionTypeID" column.</param>
    ''' <param name="guidTransactionID">A GUID value for the "TransactionID" column.</param>
    ''' <returns>A GUID value.</returns>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal strJournalDescription As String, ByVal dtJournalDateTime As Date, ByVal strJournalCode As String, ByVal blnJournalIsImported As Boolean, ByVal decTransactionTypeID As Decimal, ByVal guidTransactionID As Guid) As Guid

        ' scConnection must already be Open, since ExecuteNonQuery does not open it and throws on
        ' a closed connection. This method neither opens nor closes it, so the caller owns its
        ' lifetime. If the connection has a pending local transaction, this overload fails,
        ' because every command on such a connection must carry that transaction; the
        ' stTransaction overload covers that case.
        Try
            ' Return value.
            Dim guidJournalID As Guid

            ' Create static Insert SQL statement.
            Dim strSQL As String = "INSERT INTO [tJournals] " & _
              "([JournalID], [JournalDescription], [JournalDateTime], " & _
              "[JournalCode], [JournalIsImported], [TransactionTypeID], " & _
              "[TransactionID]) " & _
              "VALUES (@JournalID, @JournalDescription, @JournalDateTime, " & _
              "@JournalCode, @JournalIsImported, @TransactionTypeID, " & _
              "@TransactionID)"

            ' Initialize return value.
            guidJournalID = Guid.NewGuid()

            ' Instantiate Command object.
            Using myCommand As New SqlCommand(strSQL, scConnection)
                ' Parameters bind by name, so the Add order need not follow the VALUES list.
                With myCommand.Parameters
                    ' Add Parameters to SQLCommand.
                    .Add("@JournalID", SqlDbType.UniqueIdentifier).Value = guidJournalID
                    ' A Nothing description or code leaves a parameter without a value, and SQL
                    ' Server rejects the statement.
                    .Add("@JournalDescription", SqlDbType.VarChar).Value = strJournalDescription
                    ' Fractions of a second are rounded to steps of about 3.33 milliseconds.
                    .Add("@JournalDateTime", SqlDbType.DateTime).Value = dtJournalDateTime
                    .Add("@JournalCode", SqlDbType.VarChar).Value = strJournalCode
                    .Add("@JournalIsImported", SqlDbType.Bit).Value = blnJournalIsImported
                    .Add("@TransactionTypeID", SqlDbType.Decimal).Value = decTransactionTypeID
                    .Add("@TransactionID", SqlDbType.UniqueIdentifier).Value = guidTransactionID
                End With

                ' Execute the SQL statement.
                myCommand.ExecuteNonQuery()
            End Using

            ' Return value.
            Return guidJournalID
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.Insert: Error inserting record to table ""tJournals"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Inserts a record into the "tJournals" table.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="guidJournalID">A GUID value for the "JournalID" column.</param>
    ''' <param name="strJournalDescription">A String value for the "JournalDescription" column.</param>
    ''' <param name="dtJournalDateTime">A Date value for the "JournalDateTime" column.</param>
    ''' <param name="strJournalCode">A String value for the "JournalCode" column.</param>
    ''' <param name="blnJournalIsImported">A Boolean value for the "JournalIsImported" column.</param>
    ''' <param name="decTransactionTypeID">A Decimal value for the "TransactionTypeID" column.</param>
    ''' <param name="guidTransactionID">A GUID value for the "TransactionID" column.</param>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal guidJournalID As Guid, ByVal strJournalDescription As String, ByVal dtJournalDateTime As Date, ByVal strJournalCode As String, ByVal blnJournalIsImported As Boolean, ByVal decTransactionTypeID As Decimal, ByVal guidTransactionID As Guid)

        ' The caller supplies the ID and the connection. The connection must be Open and must not
        ' have a pending local transaction, and closing it is left to the caller.
        Try
            ' Create static Insert SQL statement.
            Dim strSQL As String = "INSERT INTO [tJournals] " & _
              "([JournalID], [JournalDescription], [JournalDateTime], " & _
              "[JournalCode], [JournalIsImported], [TransactionTypeID], " & _
              "[TransactionID]) " & _
              "VALUES (@JournalID, @JournalDescription, @JournalDateTime, " & _
              "@JournalCode, @JournalIsImported, @TransactionTypeID, " & _
              "@TransactionID)"

            ' Instantiate Command object.
            Using myCommand As New SqlCommand(strSQL, scConnection)
                ' Names here must match the placeholders in strSQL.
                With myCommand.Parameters
                    ' Add Parameters to SQLCommand.
                    .Add("@JournalID", SqlDbType.UniqueIdentifier).Value = guidJournalID
                    ' A Nothing string here makes the insert fail as a missing parameter.
                    .Add("@JournalDescription", SqlDbType.VarChar).Value = strJournalDescription
                    .Add("@JournalDateTime", SqlDbType.DateTime).Value = dtJournalDateTime
                    .Add("@JournalCode", SqlDbType.VarChar).Value = strJournalCode
                    .Add("@JournalIsImported", SqlDbType.Bit).Value = blnJournalIsImported
                    .Add("@TransactionTypeID", SqlDbType.Decimal).Value = decTransactionTypeID
                    .Add("@TransactionID", SqlDbType.UniqueIdentifier).Value = guidTransactionID
                End With

                ' Execute the SQL statement.
                myCommand.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.Insert: Error inserting record to table ""tJournals"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a record into the "tJournals" table.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="stTransaction">A SqlTransaction object.</param>
    ''' <param name="strJournalDescription">A String value for the "JournalDescription" column.</param>
    ''' <param name="dtJournalDateTime">A Date value for the "JournalDateTime" column.</param>
    ''' <param name="strJournalCode">A String value for the "JournalCode" column.</param>
    ''' <param name="blnJournalIsImported">A Boolean value for the "JournalIsImported" column.</param>
    ''' <param name="decTransactionTypeID">A Decimal value for the "TransactionTypeID" column.</param>
    ''' <param name="guidTransactionID">A GUID value for the "TransactionID" column.</param>
    ''' <returns>A GUID value.</returns>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strJournalDescription As String, ByVal dtJournalDateTime As Date, ByVal strJournalCode As String, ByVal blnJournalIsImported As Boolean, ByVal decTransactionTypeID As Decimal, ByVal guidTransactionID As Guid) As Guid

        ' stTransaction must be a pending transaction started on scConnection. A transaction from
        ' another connection, or one already committed or rolled back, makes the command throw.
        ' This method never commits or rolls back, so the returned ID refers to a row that exists
        ' only if the caller later commits.
        Try
            ' Return value.
            Dim guidJournalID As Guid

            ' Create static Insert SQL statement.
            Dim strSQL As String = "INSERT INTO [tJournals] " & _
              "([JournalID], [JournalDescription], [JournalDateTime], " & _
              "[JournalCode], [JournalIsImported], [TransactionTypeID], " & _
              "[TransactionID]) " & _
              "VALUES (@JournalID, @JournalDescription, @JournalDateTime, " & _
              "@JournalCode, @JournalIsImported, @TransactionTypeID, " & _
              "@TransactionID)"

            ' Initialize return value.
            guidJournalID = Guid.NewGuid()

            ' Instantiate Command object with connection and transaction.
            Using myCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Parameters are bound by name, so the order of Add calls is free.
                With myCommand.Parameters
                    ' Add Parameters to SQLCommand.
                    .Add("@JournalID", SqlDbType.UniqueIdentifier).Value = guidJournalID
                    ' A Nothing string here makes the insert fail, and the caller's transaction
                    ' stays open for it to roll back.
                    .Add("@JournalDescription", SqlDbType.VarChar).Value = strJournalDescription
                    .Add("@JournalDateTime", SqlDbType.DateTime).Value = dtJournalDateTime
                    .Add("@JournalCode", SqlDbType.VarChar).Value = strJournalCode
                    .Add("@JournalIsImported", SqlDbType.Bit).Value = blnJournalIsImported
                    .Add("@TransactionTypeID", SqlDbType.Decimal).Value = decTransactionTypeID
                    .Add("@TransactionID", SqlDbType.UniqueIdentifier).Value = guidTransactionID
                End With

                ' Execute the SQL statement.
                myCommand.ExecuteNonQuery()
            End Using

            ' Return value.
            Return guidJournalID
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.Insert: Error inserting record to table ""tJournals"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Inserts a record into the "tJournals" table.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="stTransaction">A SqlTransaction object.</param>
    ''' <param name="guidJournalID">A GUID value for the "JournalID" column.</param>
    ''' <param name="strJournalDescription">A String value for the "JournalDescription" column.</param>
    ''' <param name="dtJournalDateTime">A Date value for the "JournalDateTime" column.</param>
    ''' <param name="strJournalCode">A String value for the "JournalCode" column.</param>
    ''' <param name="blnJournalIsImported">A Boolean value for the "JournalIsImported" column.</param>
    ''' <param name="decTransactionTypeID">A Decimal value for the "TransactionTypeID" column.</param>
    ''' <param name="guidTransactionID">A GUID value for the "TransactionID" column.</param>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidJournalID As Guid, ByVal strJournalDescription As String, ByVal dtJournalDateTime As Date, ByVal strJournalCode As String, ByVal blnJournalIsImported As Boolean, ByVal decTransactionTypeID As Decimal, ByVal guidTransactionID As Guid)

        ' The caller supplies the ID inside its own transaction, so the journal row and other rows
        ' that use that ID can be committed or rolled back together. stTransaction must belong to
        ' scConnection and still be pending.
        Try
            ' Create static Insert SQL statement.
            Dim strSQL As String = "INSERT INTO [tJournals] " & _
              "([JournalID], [JournalDescription], [JournalDateTime], " & _
              "[JournalCode], [JournalIsImported], [TransactionTypeID], " & _
              "[TransactionID]) " & _
              "VALUES (@JournalID, @JournalDescription, @JournalDateTime, " & _
              "@JournalCode, @JournalIsImported, @TransactionTypeID, " & _
              "@TransactionID)"

            ' Instantiate Command object with connection and transaction.
            Using myCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Names must match the placeholders.
                With myCommand.Parameters
                    ' Add Parameters to SQLCommand.
                    .Add("@JournalID", SqlDbType.UniqueIdentifier).Value = guidJournalID
                    .Add("@JournalDescription", SqlDbType.VarChar).Value = strJournalDescription
                    .Add("@JournalDateTime", SqlDbType.DateTime).Value = dtJournalDateTime
                    .Add("@JournalCode", SqlDbType.VarChar).Value = strJournalCode
                    .Add("@JournalIsImported", SqlDbType.Bit).Value = blnJournalIsImported
                    .Add("@TransactionTypeID", SqlDbType.Decimal).Value = decTransactionTypeID
                    .Add("@TransactionID", SqlDbType.UniqueIdentifier).Value = guidTransactionID
                End With

                ' Execute the SQL statement.
                myCommand.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.Insert: Error inserting record to table ""tJournals"": " & ex.Message, ex)
        End Try
    End Sub

    #End Region

    #Region "Public Function Update Method"

    ''' <summary>
    ''' Updates a record in the "tJournals" table.
    ''' </summary>
    ''' <param name="guidJournalID">A GUID value for the "JournalID" column.</param>
    ''' <param name="strJournalDescription">A String value for the "JournalDescription" column.</param>
    ''' <param name="dtJournalDateTime">A Date value for the "JournalDateTime" column.</param>
    ''' <param name="strJournalCode">A String value for the "JournalCode" column.</param>
    ''' <param name="blnJournalIsImported">A Boolean value for the "JournalIsImported" column.</param>
    ''' <param name="decTransactionTypeID">A Decimal value for the "TransactionTypeID" column.</param>
    ''' <param name="guidTransactionID">A GUID value for the "TransactionID" column.</param>
    Friend Shared Sub Update(ByVal guidJournalID As Guid, ByVal strJournalDescription As String, ByVal dtJournalDateTime As Date, ByVal strJournalCode As String, ByVal blnJournalIsImported As Boolean, ByVal decTransactionTypeID As Decimal, ByVal guidTransactionID As Guid)

        ' The row is read first and then written back through the adapter, so all seven columns
        ' are overwritten with the arguments, including JournalID with its own value. The
        ' connection is opened here, so the update takes effect on its own as soon as it succeeds
        ' and cannot join other writes.
        Try
            ' Declare DataTable.
            Dim dtbTable As DataTable

            ' Create static Select SQL statement.
            Dim strSQL As String
            ' SqlCommandBuilder derives the UPDATE from this SELECT, so it must keep returning a
            ' key column of tJournals; without one, the builder cannot generate the statement and
            ' the update throws. Only columns in this list can be changed. The generated UPDATE
            ' matches on the values read by Fill. If another session changes the row between Fill
            ' and Update, no row matches, and a DBConcurrencyException is raised.
            strSQL = "SELECT [JournalID], [JournalDescription], " & _
              "[JournalDateTime], [JournalCode], [JournalIsImported], " & _
              "[TransactionTypeID], [TransactionID] FROM [tJournals] " & _
              "WHERE [JournalID] = @JournalID"

            ' Create instance of Connection object.
            Using myConnection As New SqlConnection(gConnectionString)
                ' Open connection.
                myConnection.Open()

                ' Create instance of Command object.
                Using myCommand As New SqlCommand(strSQL, myConnection)
                    ' AddWithValue infers UniqueIdentifier from the Guid.
                    myCommand.Parameters.AddWithValue("@JournalID", guidJournalID)

                    ' Instantiate DataAdapter.
                    Using myDataAdapter As New SqlDataAdapter(myCommand)
                        ' Create instance of CommandBuilder object.
                        Using myCommandBuilder As New SqlCommandBuilder(myDataAdapter)
                            ' Initialize DataTable.
                            dtbTable = New DataTable("tJournals")

                            ' Fill DataTable.
                            myDataAdapter.Fill(dtbTable)

                            ' Only row 0 is written. On zero rows, the exception thrown below is
                            ' caught by this method's own Catch and wrapped again. The caller then
                            ' sees "clstJournals.Update: Error updating record in table
                            ' "tJournals": Record not found in table "tJournals"." with the first
                            ' exception as InnerException.
                            If dtbTable.Rows.Count > 0 Then
                                ' Populate record.
                                dtbTable.Rows(0)("JournalID") = guidJournalID
                                ' The names used with Rows(0) must match the column names returned
                                ' by the SELECT; a name that is not there throws
                                ' ArgumentException.
                                dtbTable.Rows(0)("JournalDescription") = strJournalDescription
                                dtbTable.Rows(0)("JournalDateTime") = dtJournalDateTime
                                dtbTable.Rows(0)("JournalCode") = strJournalCode
                                dtbTable.Rows(0)("JournalIsImported") = blnJournalIsImported
                                dtbTable.Rows(0)("TransactionTypeID") = decTransactionTypeID
                                ' The adapter's Update must run while the builder is still alive.
                                ' The builder supplies the UPDATE command only while it is
                                ' attached to the adapter, so disposing it first would leave the
                                ' adapter without an UpdateCommand.
                                dtbTable.Rows(0)("TransactionID") = guidTransactionID

                                ' Update record to datastore.
                                myDataAdapter.Update(dtbTable)
                            Else
                                ' No record found. Throw an exception.
                                Throw New ApplicationException("Record not found in table ""tJournals"".")
                            End If
                        End Using
                    End Using
                End Using

                ' Close connection.
                myConnection.Close()
            End Using
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.Update: Error updating record in table ""tJournals"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates a record in the "tJournals" table.
    ''' </summary>
    ''' <param name="guidJournalID">A GUID value for the "JournalID" column.</param>
    ''' <param name="aspParams">An array of SqlParameter objects.</param>
    Friend Shared Sub Update(ByVal guidJournalID As Guid, ByVal ParamArray aspParams() As SqlParameter)

        ' Only the columns named by aspParams change; the others keep their stored values. With an
        ' empty aspParams the row stays unchanged and the adapter sends no UPDATE, but a JournalID
        ' that is not found still raises "Record not found".
        Try
            ' Declare DataTable.
            Dim dtbTable As DataTable

            ' Declare a SqlParameter variable.
            Dim sqlParam As SqlParameter

            ' Create static Select SQL statement.
            Dim strSQL As String
            ' The builder needs a key column in this result, and only these seven columns can be
            ' set through aspParams.
            strSQL = "SELECT [JournalID], [JournalDescription], " & _
              "[JournalDateTime], [JournalCode], [JournalIsImported], " & _
              "[TransactionTypeID], [TransactionID] " & _
              "FROM [tJournals] WHERE [JournalID] = @JournalID"

            ' Create instance of Connection object.
            Using myConnection As New SqlConnection(gConnectionString)
                ' Open connection.
                myConnection.Open()

                ' Create instance of Command object.
                Using myCommand As New SqlCommand(strSQL, myConnection)
                    ' Only @JournalID is bound to the command; aspParams are read for their names
                    ' and values and are never added to it.
                    myCommand.Parameters.AddWithValue("@JournalID", guidJournalID)

                    ' Instantiate DataAdapter.
                    Using myDataAdapter As New SqlDataAdapter(myCommand)
                        ' Create instance of CommandBuilder object.
                        Using myCommandBuilder As New SqlCommandBuilder(myDataAdapter)
                            ' Initialize DataTable.
                            dtbTable = New DataTable("tJournals")

                            ' Fill DataTable.
                            myDataAdapter.Fill(dtbTable)

                            ' The adapter's Update below must stay inside the builder's Using
                            ' block, which supplies its UPDATE command. When no row matches, the
                            ' "Record not found" exception is wrapped by this method's Catch like
                            ' any other failure.
                            If dtbTable.Rows.Count > 0 Then
                                ' Each parameter's name, with '@' trimmed from both ends, names
                                ' the column to set, and its Value becomes the new value.
                                ' SqlDbType, Size and Direction are ignored. For example, New
                                ' SqlParameter("@JournalCode", "A1") sets JournalCode to "A1". A
                                ' name that is not one of the selected columns throws
                                ' ArgumentException, and nothing is written. Naming "@JournalID"
                                ' changes the key of the row itself.
                                For Each sqlParam In aspParams
                                    ' Set column value; Nothing is stored as DBNull.
                                    If sqlParam.Value Is Nothing Then
                                        ' Nothing becomes DBNull.Value, the DataRow form of SQL
                                        ' NULL, so a parameter without a value clears the column.
                                        ' The table must accept NULL in that column, or the update
                                        ' fails.
                                        dtbTable.Rows(0)(sqlParam.ParameterName.Trim("@"c)) = DBNull.Value
                                    Else
                                        ' The DataRow converts the value to the column's type on
                                        ' assignment. A value that cannot be converted throws
                                        ' here, before anything is sent.
                                        dtbTable.Rows(0)(sqlParam.ParameterName.Trim("@"c)) = sqlParam.Value
                                    End If
                                Next sqlParam

                                ' Update record to datastore.
                                myDataAdapter.Update(dtbTable)
                            Else
                                ' No record found. Throw an exception.
                                Throw New ApplicationException("Record not found in table ""tJournals"".")
                            End If
                        End Using
                    End Using
                End Using

                ' Close connection.
                myConnection.Close()
            End Using
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.Update: Error updating record in table ""tJournals"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates a record in the "tJournals" table.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="guidJournalID">A GUID value for the "JournalID" column.</param>
    ''' <param name="strJournalDescription">A String value for the "JournalDescription" column.</param>
    ''' <param name="dtJournalDateTime">A Date value for the "JournalDateTime" column.</param>
    ''' <param name="strJournalCode">A String value for the "JournalCode" column.</param>
    ''' <param name="blnJournalIsImported">A Boolean value for the "JournalIsImported" column.</param>
    ''' <param name="decTransactionTypeID">A Decimal value for the "TransactionTypeID" column.</param>
    ''' <param name="guidTransactionID">A GUID value for the "TransactionID" column.</param>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal guidJournalID As Guid, ByVal strJournalDescription As String, ByVal dtJournalDateTime As Date, ByVal strJournalCode As String, ByVal blnJournalIsImported As Boolean, ByVal decTransactionTypeID As Decimal, ByVal guidTransactionID As Guid)

        ' This is the same full-row overwrite, run on the caller's connection. The adapter opens a
        ' closed connection for Fill and for Update and closes it again after each, and it leaves
        ' an open connection open. A connection with a pending local transaction needs the
        ' stTransaction overload instead.
        Try
            ' Declare DataTable.
            Dim dtbTable As DataTable

            ' Create static Select SQL statement.
            Dim strSQL As String
            ' The builder derives the UPDATE from this SELECT. It must return a key column, and a
            ' row changed by another session between Fill and Update ends in
            ' DBConcurrencyException.
            strSQL = "SELECT [JournalID], [JournalDescription], " & _
              "[JournalDateTime], [JournalCode], [JournalIsImported], " & _
              "[TransactionTypeID], [TransactionID] FROM [tJournals] " & _
              "WHERE [JournalID] = @JournalID"

            ' Create instance of Command object with connection.
            Using myCommand As New SqlCommand(strSQL, scConnection)
                ' The Guid maps to UniqueIdentifier by inference.
                myCommand.Parameters.AddWithValue("@JournalID", guidJournalID)

                ' Instantiate DataAdapter.
                Using myDataAdapter As New SqlDataAdapter(myCommand)
                    ' Create instance of CommandBuilder object.
                    Using myCommandBuilder As New SqlCommandBuilder(myDataAdapter)
                        ' Initialize DataTable.
                        dtbTable = New DataTable("tJournals")

                        ' Fill DataTable.
                        myDataAdapter.Fill(dtbTable)

                        ' The adapter's Update must stay inside the builder's Using block. Only
                        ' row 0 is written, and no match throws "Record not found", which is
                        ' wrapped by the Catch below.
                        If dtbTable.Rows.Count > 0 Then
                            ' Populate record.
                            dtbTable.Rows(0)("JournalID") = guidJournalID
                            ' Column names here must match the SELECT, or ArgumentException is
                            ' thrown.
                            dtbTable.Rows(0)("JournalDescription") = strJournalDescription
                            dtbTable.Rows(0)("JournalDateTime") = dtJournalDateTime
                            dtbTable.Rows(0)("JournalCode") = strJournalCode
                            dtbTable.Rows(0)("JournalIsImported") = blnJournalIsImported
                            dtbTable.Rows(0)("TransactionTypeID") = decTransactionTypeID
                            dtbTable.Rows(0)("TransactionID") = guidTransactionID

                            ' Update record to datastore.
                            myDataAdapter.Update(dtbTable)
                        Else
                            ' No record found. Throw an exception.
                            Throw New ApplicationException("Record not found in table ""tJournals"".")
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.Update: Error updating record in table ""tJournals"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates a record in the "tJournals" table.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="guidJournalID">A GUID value for the "JournalID" column.</param>
    ''' <param name="aspParams">An array of SqlParameter objects.</param>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal guidJournalID As Guid, ByVal ParamArray aspParams() As SqlParameter)

        ' This is a partial update on the caller's connection, so only the columns named by
        ' aspParams change. A closed connection is opened and closed again by the adapter, and a
        ' pending local transaction on it requires the stTransaction overload.
        Try
            ' Declare DataTable.
            Dim dtbTable As DataTable

            ' Declare a SqlParameter variable.
            Dim sqlParam As SqlParameter

            ' Create static Select SQL statement.
            Dim strSQL As String
            ' This must return a key column for the builder, and only these columns can be set.
            strSQL = "SELECT [JournalID], [JournalDescription], " & _
              "[JournalDateTime], [JournalCode], [JournalIsImported], " & _
              "[TransactionTypeID], [TransactionID] " & _
              "FROM [tJournals] WHERE [JournalID] = @JournalID"

            ' Create instance of Command object with connection.
            Using myCommand As New SqlCommand(strSQL, scConnection)
                ' aspParams supply column names and values only; they are not bound to this
                ' command.
                myCommand.Parameters.AddWithValue("@JournalID", guidJournalID)

                ' Instantiate DataAdapter.
                Using myDataAdapter As New SqlDataAdapter(myCommand)
                    ' Create instance of CommandBuilder object.
                    Using myCommandBuilder As New SqlCommandBuilder(myDataAdapter)
                        ' Initialize DataTable.
                        dtbTable = New DataTable("tJournals")

                        ' Fill DataTable.
                        myDataAdapter.Fill(dtbTable)

                        ' The adapter's Update must stay inside the builder's Using block. When
                        ' nothing matches, the "Record not found" exception is wrapped by the
                        ' Catch below.
                        If dtbTable.Rows.Count > 0 Then
                            ' Parameters later in the list overwrite earlier ones that name the
                            ' same column, because each is assigned to the row in turn.
                            For Each sqlParam In aspParams
                                ' Set column value; Nothing is stored as DBNull.
                                If sqlParam.Value Is Nothing Then
                                    ' A Nothing value is written as NULL in the table.
                                    dtbTable.Rows(0)(sqlParam.ParameterName.Trim("@"c)) = DBNull.Value
                                Else
                                    ' Conversion to the column's type happens here; a value that
                                    ' does not convert throws, and the row is not sent.
                                    dtbTable.Rows(0)(sqlParam.ParameterName.Trim("@"c)) = sqlParam.Value
                                End If
                            Next sqlParam

                            ' Update record to datastore.
                            myDataAdapter.Update(dtbTable)
                        Else
                            ' No record found. Throw an exception.
                            Throw New ApplicationException("Record not found in table ""tJournals"".")
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.Update: Error updating record in table ""tJournals"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates a record in the "tJournals" table.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="stTransaction">A SqlTransaction object.</param>
    ''' <param name="guidJournalID">A GUID value for the "JournalID" column.</param>
    ''' <param name="strJournalDescription">A String value for the "JournalDescription" column.</param>
    ''' <param name="dtJournalDateTime">A Date value for the "JournalDateTime" column.</param>
    ''' <param name="strJournalCode">A String value for the "JournalCode" column.</param>
    ''' <param name="blnJournalIsImported">A Boolean value for the "JournalIsImported" column.</param>
    ''' <param name="decTransactionTypeID">A Decimal value for the "TransactionTypeID" column.</param>
    ''' <param name="guidTransactionID">A GUID value for the "TransactionID" column.</param>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidJournalID As Guid, ByVal strJournalDescription As String, ByVal dtJournalDateTime As Date, ByVal strJournalCode As String, ByVal blnJournalIsImported As Boolean, ByVal decTransactionTypeID As Decimal, ByVal guidTransactionID As Guid)

        ' This is a full-row overwrite with the read done under stTransaction. stTransaction must
        ' have been started on scConnection and still be pending. Nothing is committed or rolled
        ' back here; the change becomes permanent only when the caller commits.
        Try
            ' Declare DataTable.
            Dim dtbTable As DataTable

            ' Create static Select SQL statement.
            Dim strSQL As String
            ' The builder needs a key column in this result, and a row changed elsewhere between
            ' Fill and Update raises DBConcurrencyException.
            strSQL = "SELECT [JournalID], [JournalDescription], " & _
              "[JournalDateTime], [JournalCode], [JournalIsImported], " & _
              "[TransactionTypeID], [TransactionID] FROM [tJournals] " & _
              "WHERE [JournalID] = @JournalID"

            ' Create instance of Command object with connection and transaction.
            Using myCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The SELECT runs under stTransaction; the Guid is sent as UniqueIdentifier.
                myCommand.Parameters.AddWithValue("@JournalID", guidJournalID)

                ' Instantiate DataAdapter.
                Using myDataAdapter As New SqlDataAdapter(myCommand)
                    ' Create instance of CommandBuilder object.
                    Using myCommandBuilder As New SqlCommandBuilder(myDataAdapter)
                        ' Initialize DataTable.
                        dtbTable = New DataTable("tJournals")

                        ' Fill DataTable.
                        myDataAdapter.Fill(dtbTable)

                        ' The adapter's Update must stay inside the builder's Using block. When no
                        ' row matches, the wrapped "Record not found" reaches the caller, who
                        ' decides whether to roll back.
                        If dtbTable.Rows.Count > 0 Then
                            ' Populate record.
                            dtbTable.Rows(0)("JournalID") = guidJournalID
                            ' These names must match the SELECT's columns.
                            dtbTable.Rows(0)("JournalDescription") = strJournalDescription
                            dtbTable.Rows(0)("JournalDateTime") = dtJournalDateTime
                            dtbTable.Rows(0)("JournalCode") = strJournalCode
                            dtbTable.Rows(0)("JournalIsImported") = blnJournalIsImported
                            dtbTable.Rows(0)("TransactionTypeID") = decTransactionTypeID
                            dtbTable.Rows(0)("TransactionID") = guidTransactionID

                            ' Update record to datastore.
                            myDataAdapter.Update(dtbTable)
                        Else
                            ' No record found. Throw an exception.
                            Throw New ApplicationException("Record not found in table ""tJournals"".")
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.Update: Error updating record in table ""tJournals"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates a record in the "tJournals" table.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="stTransaction">A SqlTransaction object.</param>
    ''' <param name="guidJournalID">A GUID value for the "JournalID" column.</param>
    ''' <param name="aspParams">An array of SqlParameter objects.</param>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidJournalID As Guid, ByVal ParamArray aspParams() As SqlParameter)

        ' This is a partial update inside the caller's transaction. stTransaction must belong to
        ' scConnection and still be pending, and commit or rollback is left to the caller.
        Try
            ' Declare DataTable.
            Dim dtbTable As DataTable

            ' Declare a SqlParameter variable.
            Dim sqlParam As SqlParameter

            ' Create static Select SQL statement.
            Dim strSQL As String
            ' The builder needs a key column here, and only these columns can be set through
            ' aspParams.
            strSQL = "SELECT [JournalID], [JournalDescription], " & _
              "[JournalDateTime], [JournalCode], [JournalIsImported], " & _
              "[TransactionTypeID], [TransactionID] " & _
              "FROM [tJournals] WHERE [JournalID] = @JournalID"

            ' Create instance of Command object with connection and transaction.
            Using myCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Only @JournalID is bound; aspParams give names and values.
                myCommand.Parameters.AddWithValue("@JournalID", guidJournalID)

                ' Instantiate DataAdapter.
                Using myDataAdapter As New SqlDataAdapter(myCommand)
                    ' Create instance of CommandBuilder object.
                    Using myCommandBuilder As New SqlCommandBuilder(myDataAdapter)
                        ' Initialize DataTable.
                        dtbTable = New DataTable("tJournals")

                        ' Fill DataTable.
                        myDataAdapter.Fill(dtbTable)

                        ' The adapter's Update must stay inside the builder's Using block. When no
                        ' row matches, the exception is wrapped, and the transaction is left for
                        ' the caller to end.
                        If dtbTable.Rows.Count > 0 Then
                            ' Column names come from the parameter names with '@' trimmed, e.g.
                            ' "@JournalIsImported" sets JournalIsImported. Unknown names throw
                            ' ArgumentException, and duplicate names let the last one win.
                            For Each sqlParam In aspParams
                                ' Set column value; Nothing is stored as DBNull.
                                If sqlParam.Value Is Nothing Then
                                    ' A Nothing value is stored as NULL.
                                    dtbTable.Rows(0)(sqlParam.ParameterName.Trim("@"c)) = DBNull.Value
                                Else
                                    ' The value is converted to the column's type here, and an
                                    ' unconvertible value throws before the update.
                                    dtbTable.Rows(0)(sqlParam.ParameterName.Trim("@"c)) = sqlParam.Value
                                End If
                            Next sqlParam

                            ' Update record to datastore.
                            myDataAdapter.Update(dtbTable)
                        Else
                            ' No record found. Throw an exception.
                            Throw New ApplicationException("Record not found in table ""tJournals"".")
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.Update: Error updating record in table ""tJournals"": " & ex.Message, ex)
        End Try
    End Sub

    #End Region

    #Region "Public Function GetDataRow Method"

    ''' <summary>
    ''' Retrieves a DataRow object from the database.
    ''' </summary>
    ''' <returns>A DataRow object.</returns>
    Friend Shared Function GetDataRow() As DataRow

        ' Return value.
        GetDataRow = Nothing

        ' This opens its own connection. It returns Nothing when the table is empty, and otherwise
        ' the first row returned. With no ORDER BY, which row comes first is not defined.
        Try
            ' Create static SQL statement.
            Dim strSQL As String
            ' All rows of tJournals are loaded, and only the first is handed back.
            strSQL = "SELECT [JournalID], [JournalDescription], " & _
              "[JournalDateTime], [JournalCode], [JournalIsImported], " & _
              "[TransactionTypeID], [TransactionID] FROM [tJournals]"

            ' Create instance of Connection object.
            Using myConnection As New SqlConnection(gConnectionString)
                ' Open connection.
                myConnection.Open()

                ' Instantiate Command object.
                Using myCommand As New SqlCommand(strSQL, myConnection)
                    ' Create instance of DataAdapter and DataTable objects.
                    Using myDataAdapter As New SqlDataAdapter(myCommand)
                        Using dtbTable As New DataTable("tJournals")
                            ' Execute Command.
                            myDataAdapter.Fill(dtbTable)

                            ' Has a record been found?
                            If dtbTable.Rows.Count > 0 Then
                                ' Found record. Return only the First row.
                                GetDataRow = dtbTable.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                ' Close connection.
                myConnection.Close()
            End Using
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.GetDataRow: Error retrieving data from " & _
              "table ""tJournals"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves a DataRow object from the database.
    ''' </summary>
    ''' <param name="aspParams">An array of SqlParameter objects.</param>
    ''' <returns>A DataRow object.</returns>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As DataRow

        ' Return value.
        GetDataRow = Nothing

        ' This returns Nothing when no row matches. When several match, the first one returned by
        ' the server is given, and no ORDER BY decides which.
        Try
            ' Create instance of collection and Parameter object.
            Dim listFilter As New List(Of String)
            ' Each parameter becomes one equality test on the column named by its ParameterName
            ' with '@' trimmed from both ends, and the tests are joined with AND. For example,
            ' "@JournalCode" and "@JournalIsImported" give WHERE [JournalCode] = @JournalCode AND
            ' [JournalIsImported] = @JournalIsImported. Each ParameterName must start with '@',
            ' because the same text serves as the placeholder in the SQL. With no parameters there
            ' is no WHERE clause, and every row of tJournals is read.
            Dim sqlParam As SqlParameter

            ' Create SQL statement.
            Dim strSQL As String = _
              "SELECT [JournalID], [JournalDescription], " & _
              "[JournalDateTime], [JournalCode], [JournalIsImported], " & _
              "[TransactionTypeID], [TransactionID] FROM [tJournals]"

            ' Iterate through the supplied parameters.
            For Each sqlParam In aspParams
                ' Add criteria in filter list.
                listFilter.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next

            ' Any criteria?
            If listFilter.Count > 0 Then
                ' Build criteria.
                strSQL &= " WHERE " & Join(listFilter.ToArray, " AND ")
            End If

            ' Create instance of Connection and Command object.
            Using myConnection As New SqlConnection(gConnectionString)
                ' Open connection.
                myConnection.Open()

                ' Instantiate Command object.
                Using myCommand As New SqlCommand(strSQL, myConnection)
                    ' Add parameters.
                    myCommand.Parameters.AddRange(aspParams)

                    ' Create instance of DataAdapter and DataTable objects.
                    Using myDataAdapter As New SqlDataAdapter(myCommand)
                        Using dtbTable As New DataTable("tJournals")
                            ' Execute Command.
                            myDataAdapter.Fill(dtbTable)

                            ' Has a record been found?
                            If dtbTable.Rows.Count > 0 Then
                                ' Found record. Return only the First row.
                                GetDataRow = dtbTable.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                ' Close connection.
                myConnection.Close()
            End Using
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.GetDataRow: Error retrieving data from " & _
              "table ""tJournals"": " & ex.Message, ex)
        End Try
    End Function

    #End Region

    #Region "Public Function GetDataTable Method"

    ''' <summary>
    ''' Retrieves a DataTable object from the database.
    ''' </summary>
    ''' <returns>A DataTable object.</returns>
    Friend Shared Function GetDataTable() As DataTable

        ' This opens its own connection and returns all rows. The result is an empty DataTable,
        ' never Nothing, when the table has no rows.
        Try
            ' Dim return value.
            Dim dtbTable As DataTable

            ' Create static SQL statement.
            Dim strSQL As String
            ' Row order is whatever the server returns.
            strSQL = "SELECT [JournalID], [JournalDescription], " & _
              "[JournalDateTime], [JournalCode], [JournalIsImported], " & _
              "[TransactionTypeID], [TransactionID] FROM [tJournals]"

            ' Create instance of Connection object.
            Using myConnection As New SqlConnection(gConnectionString)
                ' Open connection.
                myConnection.Open()

                ' Instantiate Command object.
                Using myCommand As New SqlCommand(strSQL, myConnection)
                    ' Create instance of DataAdapter and DataTable objects.
                    Using myDataAdapter As New SqlDataAdapter(myCommand)
                        ' Initialize DataTable.
                        dtbTable = New DataTable("tJournals")

                        ' Execute Command.
                        myDataAdapter.Fill(dtbTable)
                    End Using
                End Using

                ' Close connection.
                myConnection.Close()
            End Using

            ' Return value.
            Return dtbTable
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.GetDataTable: Error retrieving data from " & _
              "table ""tJournals"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves a DataTable object from the database.
    ''' </summary>
    ''' <param name="aspParams">An array of SqlParameter objects.</param>
    ''' <returns>A DataTable object.</returns>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As DataTable

        ' The result is an empty DataTable, never Nothing, when no row matches the filter.
        Try
            ' Dim return value.
            Dim dtbTable As DataTable

            ' Create instance of collection and Parameter object.
            Dim listFilter As New List(Of String)
            ' A parameter whose Value is Nothing counts as not supplied, and SQL Server rejects
            ' the query. A DBNull value matches no row under the default ANSI_NULLS setting,
            ' because "= NULL" is never true. Only equality tests can be built this way.
            Dim sqlParam As SqlParameter

            ' Create SQL statement.
            Dim strSQL As String = _
              "SELECT [JournalID], [JournalDescription], " & _
              "[JournalDateTime], [JournalCode], [JournalIsImported], " & _
              "[TransactionTypeID], [TransactionID] FROM [tJournals]"

            ' Iterate through the supplied parameters.
            For Each sqlParam In aspParams
                ' Add criteria in filter list.
                listFilter.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next

            ' Any criteria?
            If listFilter.Count > 0 Then
                ' Build criteria.
                strSQL &= " WHERE " & Join(listFilter.ToArray, " AND ")
            End If

            ' Create instance of Connection and Command object.
            Using myConnection As New SqlConnection(gConnectionString)
                ' Open connection.
                myConnection.Open()

                ' Instantiate Command object.
                Using myCommand As New SqlCommand(strSQL, myConnection)
                    ' Add parameters.
                    myCommand.Parameters.AddRange(aspParams)

                    ' Create instance of DataAdapter and DataTable objects.
                    Using myDataAdapter As New SqlDataAdapter(myCommand)
                        ' Initialize DataTable.
                        dtbTable = New DataTable("tJournals")

                        ' Execute Command.
                        myDataAdapter.Fill(dtbTable)
                    End Using
                End Using

                ' Close connection.
                myConnection.Close()
            End Using

            ' Return value.
            Return dtbTable
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.GetDataTable: Error retrieving data from " & _
              "table ""tJournals"": " & ex.Message, ex)
        End Try
    End Function

    #End Region

    #Region "Public Function GetDataSet Method"

    ''' <summary>
    ''' Retrieves a DataSet object from the database.
    ''' </summary>
    ''' <returns>A DataSet object.</returns>
    Friend Shared Function GetDataSet() As DataSet

        ' Fill into a DataSet creates one table named "Table", the adapter's default, not
        ' "tJournals", so read it as Tables(0). The connection is opened here and closed at the
        ' end.
        Try
            ' Dim return value.
            Dim dtsDataSet As DataSet

            ' Create instance of Connection and Command object.
            Using myConnection As New SqlConnection(gConnectionString)
                ' Create instance of Command object.
                Dim myCommand As SqlCommand

                ' Create static SQL statement.
                Dim strSQL As String
                ' There is no ORDER BY, so the row order is not defined.
                strSQL = "SELECT [JournalID], [JournalDescription], " & _
                  "[JournalDateTime], [JournalCode], [JournalIsImported], " & _
                  "[TransactionTypeID], [TransactionID] FROM [tJournals]"

                ' Open connection.
                myConnection.Open()

                ' Instantiate Command object.
                myCommand = New SqlCommand(strSQL, myConnection)

                ' Create instance of DataAdapter.
                Using myDataAdapter As New SqlDataAdapter(myCommand)
                    ' Instantiate DataSet.
                    dtsDataSet = New DataSet

                    ' Execute Command.
                    myDataAdapter.Fill(dtsDataSet)
                End Using

                ' Close connection.
                myConnection.Close()
            End Using

            ' Return value.
            Return dtsDataSet
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.GetDataSet: Error retrieving data from " & _
              "table ""tJournals"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves a DataSet object from the database.
    ''' </summary>
    ''' <param name="aspParams">An array of SqlParameter objects.</param>
    ''' <returns>A DataSet object.</returns>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As DataSet

        ' The result is a DataSet with one table named "Table". It has zero rows when nothing
        ' matches and holds the whole table when aspParams is empty.
        Try
            ' Dim return value.
            Dim dtsDataSet As DataSet

            ' Create instance of collection and Parameter object.
            Dim listFilter As New List(Of String)
            ' The SqlParameter objects themselves are added to this command. ADO.NET allows a
            ' parameter in only one collection at a time, so each call needs parameter objects
            ' that have not already been added to another command.
            Dim sqlParam As SqlParameter

            ' Create SQL statement.
            Dim strSQL As String = _
              "SELECT [JournalID], [JournalDescription], " & _
              "[JournalDateTime], [JournalCode], [JournalIsImported], " & _
              "[TransactionTypeID], [TransactionID] FROM [tJournals]"

            ' Iterate through the supplied parameters.
            For Each sqlParam In aspParams
                ' Add criteria in filter list.
                listFilter.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next

            ' Any criteria?
            If listFilter.Count > 0 Then
                ' Build criteria.
                strSQL &= " WHERE " & Join(listFilter.ToArray, " AND ")
            End If

            ' Create instance of Connection and Command object.
            Using myConnection As New SqlConnection(gConnectionString)
                ' Open connection.
                myConnection.Open()

                ' Instantiate Command object.
                Using myCommand As New SqlCommand(strSQL, myConnection)
                    ' Add parameters.
                    myCommand.Parameters.AddRange(aspParams)

                    ' Create instance of DataAdapter.
                    Using myDataAdapter As New SqlDataAdapter(myCommand)
                        ' Instantiate DataSet.
                        dtsDataSet = New DataSet

                        ' Execute Command.
                        myDataAdapter.Fill(dtsDataSet)
                    End Using
                End Using

                ' Close connection.
                myConnection.Close()
            End Using

            ' Return value.
            Return dtsDataSet
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.GetDataSet: Error retrieving data from " & _
              "table ""tJournals"": " & ex.Message, ex)
        End Try
    End Function

    #End Region

    #Region "Public Function GetRecord Method"

    ''' <summary>
    ''' Retrieves a DataSet object from the database.
    ''' </summary>
    ''' <param name="guidJournalID">A GUID value for the "JournalID" column.</param>
    ''' <returns>A DataSet object.</returns>
    Friend Shared Function GetRecord(ByVal guidJournalID As Guid) As DataSet

        ' The result is a DataSet whose single table "Table" holds the rows with this JournalID.
        ' An ID that is not found gives zero rows and no exception, unlike Update.
        Try
            ' Dim return value.
            Dim dtsDataSet As DataSet

            ' Create instance of Connection and Command object.
            Using myConnection As New SqlConnection(gConnectionString)
                ' Create instance of Command object.
                Dim myCommand As SqlCommand

                ' Create static SQL statement.
                Dim strSQL As String
                strSQL = "SELECT [JournalID], [JournalDescription], " & _
                  "[JournalDateTime], [JournalCode], [JournalIsImported], " & _
                  "[TransactionTypeID], [TransactionID] FROM [tJournals] " & _
                  "WHERE [JournalID] = @JournalID"

                ' Open connection.
                myConnection.Open()

                ' Instantiate Command object.
                myCommand = New SqlCommand(strSQL, myConnection)
                ' AddWithValue infers UniqueIdentifier from the Guid.
                myCommand.Parameters.AddWithValue("@JournalID", guidJournalID)

                ' Create instance of DataAdapter.
                Using myDataAdapter As New SqlDataAdapter(myCommand)
                    ' Instantiate DataSet.
                    dtsDataSet = New DataSet

                    ' Execute Command.
                    myDataAdapter.Fill(dtsDataSet)
                End Using

                ' Close connection.
                myConnection.Close()
            End Using

            ' Return value.
            Return dtsDataSet
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.GetRecord: Error retrieving data from " & _
              "table ""tJournals"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves a DataSet object from the database.
    ''' </summary>
    ''' <param name="aspParams">An array of SqlParameter objects.</param>
    ''' <returns>A DataSet object.</returns>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As DataSet

        ' This returns every row matching all parameters in a table named "Table". The parameters
        ' must not already belong to another command.
        Try
            ' Dim return value.
            Dim dtsDataSet As DataSet

            ' Create instance of collection and Parameter object.
            Dim listFilter As New List(Of String)
            ' Despite the method's name, this returns every matching row, and the whole table when
            ' aspParams is empty. Column names come from the parameter names, e.g.
            ' "@TransactionID" filters on [TransactionID].
            Dim sqlParam As SqlParameter

            ' Create SQL statement.
            Dim strSQL As String = _
              "SELECT [JournalID], [JournalDescription], " & _
              "[JournalDateTime], [JournalCode], [JournalIsImported], " & _
              "[TransactionTypeID], [TransactionID] FROM [tJournals]"

            ' Iterate through the supplied parameters.
            For Each sqlParam In aspParams
                ' Add criteria in filter list.
                listFilter.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next

            ' Any criteria?
            If listFilter.Count > 0 Then
                ' Build criteria.
                strSQL &= " WHERE " & Join(listFilter.ToArray, " AND ")
            End If

            ' Create instance of Connection and Command object.
            Using myConnection As New SqlConnection(gConnectionString)
                ' Open connection.
                myConnection.Open()

                ' Instantiate Command object.
                Using myCommand As New SqlCommand(strSQL, myConnection)
                    ' Add parameters.
                    myCommand.Parameters.AddRange(aspParams)

                    ' Create instance of DataAdapter.
                    Using myDataAdapter As New SqlDataAdapter(myCommand)
                        ' Instantiate DataSet.
                        dtsDataSet = New DataSet

                        ' Execute Command.
                        myDataAdapter.Fill(dtsDataSet)
                    End Using
                End Using

                ' Close connection.
                myConnection.Close()
            End Using

            ' Return value.
            Return dtsDataSet
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.GetRecord: Error retrieving data from " & _
              "table ""tJournals"": " & ex.Message, ex)
        End Try
    End Function

    #End Region

    #Region "Public Function GetDataRow Method"

    ''' <summary>
    ''' Retrieves a DataRow object from the database.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <returns>A DataRow object.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As DataRow

        ' Return value.
        GetDataRow = Nothing

        ' Fill opens a closed scConnection and closes it again, and it leaves an open one open. A
        ' pending local transaction on it requires the stTransaction overload. The method returns
        ' Nothing when the table is empty, and otherwise the first row returned.
        Try
            ' Create static SQL statement.
            Dim strSQL As String
            ' There is no ORDER BY, so which row comes first is up to the server.
            strSQL = "SELECT [JournalID], [JournalDescription], " & _
              "[JournalDateTime], [JournalCode], [JournalIsImported], " & _
              "[TransactionTypeID], [TransactionID] FROM [tJournals]"

            ' Instantiate Command object.
            Using myCommand As New SqlCommand(strSQL, scConnection)
                ' Create instance of DataAdapter and DataTable objects.
                Using myDataAdapter As New SqlDataAdapter(myCommand)
                    Using dtbTable As New DataTable("tJournals")
                        ' Execute Command.
                        myDataAdapter.Fill(dtbTable)

                        ' Has a record been found?
                        If dtbTable.Rows.Count > 0 Then
                            ' Found record. Return only the First row.
                            GetDataRow = dtbTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.GetDataRow: Error retrieving data from " & _
              "table ""tJournals"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves a DataRow object from the database.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="aspParams">An array of SqlParameter objects.</param>
    ''' <returns>A DataRow object.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As DataRow

        ' Return value.
        GetDataRow = Nothing

        ' This is a filtered read on the caller's connection, returning Nothing when no row
        ' matches. The connection may be closed, since Fill opens and closes it.
        Try
            ' Create instance of collection and Parameter object.
            Dim listFilter As New List(Of String)
            ' Each parameter name, which must start with '@', becomes [name] = @name, joined with
            ' AND. With no parameters there is no WHERE clause.
            Dim sqlParam As SqlParameter

            ' Create SQL statement.
            Dim strSQL As String = _
              "SELECT [JournalID], [JournalDescription], " & _
              "[JournalDateTime], [JournalCode], [JournalIsImported], " & _
              "[TransactionTypeID], [TransactionID] FROM [tJournals]"

            ' Iterate through the supplied parameters.
            For Each sqlParam In aspParams
                ' Add criteria in filter list.
                listFilter.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next

            ' Any criteria?
            If listFilter.Count > 0 Then
                ' Build criteria.
                strSQL &= " WHERE " & Join(listFilter.ToArray, " AND ")
            End If

            ' Instantiate Command object.
            Using myCommand As New SqlCommand(strSQL, scConnection)
                ' Add parameters.
                myCommand.Parameters.AddRange(aspParams)

                ' Create instance of DataAdapter and DataTable objects.
                Using myDataAdapter As New SqlDataAdapter(myCommand)
                    Using dtbTable As New DataTable("tJournals")
                        ' Execute Command.
                        myDataAdapter.Fill(dtbTable)

                        ' Has a record been found?
                        If dtbTable.Rows.Count > 0 Then
                            ' Found record. Return only the First row.
                            GetDataRow = dtbTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.GetDataRow: Error retrieving data from " & _
              "table ""tJournals"": " & ex.Message, ex)
        End Try
    End Function

    #End Region

    #Region "Public Function GetDataTable Method"

    ''' <summary>
    ''' Retrieves a DataTable object from the database.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <returns>A DataTable object.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As DataTable

        ' All rows are read on the caller's connection, which Fill opens if it is closed. The
        ' result is an empty DataTable, not Nothing, when there are no rows.
        Try
            ' Dim return value.
            Dim dtbTable As DataTable

            ' Create static SQL statement.
            Dim strSQL As String
            ' Row order is whatever the server returns.
            strSQL = "SELECT [JournalID], [JournalDescription], " & _
              "[JournalDateTime], [JournalCode], [JournalIsImported], " & _
              "[TransactionTypeID], [TransactionID] FROM [tJournals]"

            ' Instantiate Command object.
            Using myCommand As New SqlCommand(strSQL, scConnection)
                ' Create instance of DataAdapter and DataTable objects.
                Using myDataAdapter As New SqlDataAdapter(myCommand)
                    ' Initialize DataTable.
                    dtbTable = New DataTable("tJournals")

                    ' Execute Command.
                    myDataAdapter.Fill(dtbTable)
                End Using
            End Using

            ' Return value.
            Return dtbTable
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.GetDataTable: Error retrieving data from " & _
              "table ""tJournals"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves a DataTable object from the database.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="aspParams">An array of SqlParameter objects.</param>
    ''' <returns>A DataTable object.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As DataTable

        ' This is a filtered read on the caller's connection, and the result is an empty table
        ' when nothing matches.
        Try
            ' Dim return value.
            Dim dtbTable As DataTable

            ' Create instance of collection and Parameter object.
            Dim listFilter As New List(Of String)
            ' The parameter names must match selected columns with '@' added. A Nothing value
            ' makes the query fail as not supplied, and DBNull matches no row.
            Dim sqlParam As SqlParameter

            ' Create SQL statement.
            Dim strSQL As String = _
              "SELECT [JournalID], [JournalDescription], " & _
              "[JournalDateTime], [JournalCode], [JournalIsImported], " & _
              "[TransactionTypeID], [TransactionID] FROM [tJournals]"

            ' Iterate through the supplied parameters.
            For Each sqlParam In aspParams
                ' Add criteria in filter list.
                listFilter.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next

            ' Any criteria?
            If listFilter.Count > 0 Then
                ' Build criteria.
                strSQL &= " WHERE " & Join(listFilter.ToArray, " AND ")
            End If

            ' Instantiate Command object.
            Using myCommand As New SqlCommand(strSQL, scConnection)
                ' Add parameters.
                myCommand.Parameters.AddRange(aspParams)

                ' Create instance of DataAdapter and DataTable objects.
                Using myDataAdapter As New SqlDataAdapter(myCommand)
                    ' Initialize DataTable.
                    dtbTable = New DataTable("tJournals")

                    ' Execute Command.
                    myDataAdapter.Fill(dtbTable)
                End Using
            End Using

            ' Return value.
            Return dtbTable
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.GetDataTable: Error retrieving data from " & _
              "table ""tJournals"": " & ex.Message, ex)
        End Try
    End Function

    #End Region

    #Region "Public Function GetDataSet Method"

    ''' <summary>
    ''' Retrieves a DataSet object from the database.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <returns>A DataSet object.</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As DataSet

        ' The rows land in a table named "Table", the adapter's default. Fill opens and closes a
        ' closed scConnection.
        Try
            ' Dim return value.
            Dim dtsDataSet As DataSet

            ' Create instance of Command object.
            Dim myCommand As SqlCommand

            ' Create static SQL statement.
            Dim strSQL As String
            strSQL = "SELECT [JournalID], [JournalDescription], " & _
              "[JournalDateTime], [JournalCode], [JournalIsImported], " & _
              "[TransactionTypeID], [TransactionID] FROM [tJournals]"

            ' Instantiate Command object.
            myCommand = New SqlCommand(strSQL, scConnection)

            ' Create instance of DataAdapter.
            Using myDataAdapter As New SqlDataAdapter(myCommand)
                ' Instantiate DataSet.
                dtsDataSet = New DataSet

                ' Execute Command.
                myDataAdapter.Fill(dtsDataSet)
            End Using

            ' Return value.
            Return dtsDataSet
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.GetDataSet: Error retrieving data from " & _
              "table ""tJournals"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves a DataSet object from the database.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="aspParams">An array of SqlParameter objects.</param>
    ''' <returns>A DataSet object.</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As DataSet

        ' The result is a DataSet with one table named "Table", holding the rows that match every
        ' parameter.
        Try
            ' Dim return value.
            Dim dtsDataSet As DataSet

            ' Create instance of collection and Parameter object.
            Dim listFilter As New List(Of String)
            ' The parameters are added to this command, so they cannot be in another command's
            ' collection at the same time.
            Dim sqlParam As SqlParameter

            ' Create SQL statement.
            Dim strSQL As String = _
              "SELECT [JournalID], [JournalDescription], " & _
              "[JournalDateTime], [JournalCode], [JournalIsImported], " & _
              "[TransactionTypeID], [TransactionID] FROM [tJournals]"

            ' Iterate through the supplied parameters.
            For Each sqlParam In aspParams
                ' Add criteria in filter list.
                listFilter.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next

            ' Any criteria?
            If listFilter.Count > 0 Then
                ' Build criteria.
                strSQL &= " WHERE " & Join(listFilter.ToArray, " AND ")
            End If

            ' Instantiate Command object.
            Using myCommand As New SqlCommand(strSQL, scConnection)
                ' Add parameters.
                myCommand.Parameters.AddRange(aspParams)

                ' Create instance of DataAdapter.
                Using myDataAdapter As New SqlDataAdapter(myCommand)
                    ' Instantiate DataSet.
                    dtsDataSet = New DataSet

                    ' Execute Command.
                    myDataAdapter.Fill(dtsDataSet)
                End Using
            End Using

            ' Return value.
            Return dtsDataSet
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.GetDataSet: Error retrieving data from " & _
              "table ""tJournals"": " & ex.Message, ex)
        End Try
    End Function

    #End Region

    #Region "Public Function GetRecord Method"

    ''' <summary>
    ''' Retrieves a DataSet object from the database.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="guidJournalID">A GUID value for the "JournalID" column.</param>
    ''' <returns>A DataSet object.</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal guidJournalID As Guid) As DataSet

        ' The rows with this JournalID are read on the caller's connection into a table named
        ' "Table". An unknown ID gives zero rows and no exception.
        Try
            ' Dim return value.
            Dim dtsDataSet As DataSet

            ' Create instance of Command object.
            Dim myCommand As SqlCommand

            ' Create static SQL statement.
            Dim strSQL As String
            ' JournalID is the only filter.
            strSQL = "SELECT [JournalID], [JournalDescription], " & _
              "[JournalDateTime], [JournalCode], [JournalIsImported], " & _
              "[TransactionTypeID], [TransactionID] FROM [tJournals] " & _
              "WHERE [JournalID] = @JournalID"

            ' Instantiate Command object.
            myCommand = New SqlCommand(strSQL, scConnection)
            ' The Guid is sent as UniqueIdentifier.
            myCommand.Parameters.AddWithValue("@JournalID", guidJournalID)

            ' Create instance of DataAdapter.
            Using myDataAdapter As New SqlDataAdapter(myCommand)
                ' Instantiate DataSet.
                dtsDataSet = New DataSet

                ' Execute Command.
                myDataAdapter.Fill(dtsDataSet)
            End Using

            ' Return value.
            Return dtsDataSet
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.GetRecord: Error retrieving data from " & _
              "table ""tJournals"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves a DataSet object from the database.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="aspParams">An array of SqlParameter objects.</param>
    ''' <returns>A DataSet object.</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As DataSet

        ' The filter is built from aspParams on the caller's connection, and an empty list reads
        ' the whole table.
        Try
            ' Dim return value.
            Dim dtsDataSet As DataSet

            ' Create instance of collection and Parameter object.
            Dim listFilter As New List(Of String)
            ' Names must be '@' plus a selected column name, and the tests are joined with AND.
            Dim sqlParam As SqlParameter

            ' Create SQL statement.
            Dim strSQL As String = _
              "SELECT [JournalID], [JournalDescription], " & _
              "[JournalDateTime], [JournalCode], [JournalIsImported], " & _
              "[TransactionTypeID], [TransactionID] FROM [tJournals]"

            ' Iterate through the supplied parameters.
            For Each sqlParam In aspParams
                ' Add criteria in filter list.
                listFilter.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next

            ' Any criteria?
            If listFilter.Count > 0 Then
                ' Build criteria.
                strSQL &= " WHERE " & Join(listFilter.ToArray, " AND ")
            End If

            ' Instantiate Command object.
            Using myCommand As New SqlCommand(strSQL, scConnection)
                ' Add parameters.
                myCommand.Parameters.AddRange(aspParams)

                ' Create instance of DataAdapter.
                Using myDataAdapter As New SqlDataAdapter(myCommand)
                    ' Instantiate DataSet.
                    dtsDataSet = New DataSet

                    ' Execute Command.
                    myDataAdapter.Fill(dtsDataSet)
                End Using
            End Using

            ' Return value.
            Return dtsDataSet
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.GetRecord: Error retrieving data from " & _
              "table ""tJournals"": " & ex.Message, ex)
        End Try
    End Function

    #End Region

    #Region "Public Function GetDataRow Method"

    ''' <summary>
    ''' Retrieves a DataRow object from the database.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="stTransaction">A SqlTransaction object.</param>
    ''' <returns>A DataRow object.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As DataRow

        ' Return value.
        GetDataRow = Nothing

        ' The read runs under stTransaction, so it sees rows this transaction has written but not
        ' yet committed. stTransaction must belong to scConnection. The method returns Nothing
        ' when the table is empty, and otherwise the first row returned.
        Try
            ' Create static SQL statement.
            Dim strSQL As String
            strSQL = "SELECT [JournalID], [JournalDescription], " & _
              "[JournalDateTime], [JournalCode], [JournalIsImported], " & _
              "[TransactionTypeID], [TransactionID] FROM [tJournals]"

            ' Instantiate Command object.
            Using myCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Create instance of DataAdapter and DataTable objects.
                Using myDataAdapter As New SqlDataAdapter(myCommand)
                    Using dtbTable As New DataTable("tJournals")
                        ' Execute Command.
                        myDataAdapter.Fill(dtbTable)

                        ' Has a record been found?
                        If dtbTable.Rows.Count > 0 Then
                            ' Found record. Return only the First row.
                            GetDataRow = dtbTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.GetDataRow: Error retrieving data from " & _
              "table ""tJournals"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves a DataRow object from the database.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="stTransaction">A SqlTransaction object.</param>
    ''' <param name="aspParams">An array of SqlParameter objects.</param>
    ''' <returns>A DataRow object.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataRow

        ' Return value.
        GetDataRow = Nothing

        ' This is a filtered read inside the caller's transaction, and it returns Nothing when no
        ' row matches. When several rows match, there is no ORDER BY to decide which comes first.
        Try
            ' Create instance of collection and Parameter object.
            Dim listFilter As New List(Of String)
            ' Each '@'-prefixed parameter name becomes [name] = @name, joined with AND. The
            ' parameters must not already belong to another command, and an empty list reads all
            ' rows.
            Dim sqlParam As SqlParameter

            ' Create SQL statement.
            Dim strSQL As String = _
              "SELECT [JournalID], [JournalDescription], " & _
              "[JournalDateTime], [JournalCode], [JournalIsImported], " & _
              "[TransactionTypeID], [TransactionID] FROM [tJournals]"

            ' Iterate through the supplied parameters.
            For Each sqlParam In aspParams
                ' Add criteria in filter list.
                listFilter.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next

            ' Any criteria?
            If listFilter.Count > 0 Then
                ' Build criteria.
                strSQL &= " WHERE " & Join(listFilter.ToArray, " AND ")
            End If

            ' Instantiate Command object.
            Using myCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Add parameters.
                myCommand.Parameters.AddRange(aspParams)

                ' Create instance of DataAdapter and DataTable objects.
                Using myDataAdapter As New SqlDataAdapter(myCommand)
                    Using dtbTable As New DataTable("tJournals")
                        ' Execute Command.
                        myDataAdapter.Fill(dtbTable)

                        ' Has a record been found?
                        If dtbTable.Rows.Count > 0 Then
                            ' Found record. Return only the First row.
                            GetDataRow = dtbTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.GetDataRow: Error retrieving data from " & _
              "table ""tJournals"": " & ex.Message, ex)
        End Try
    End Function

    #End Region

    #Region "Public Function GetDataTable Method"

    ''' <summary>
    ''' Retrieves a DataTable object from the database.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="stTransaction">A SqlTransaction object.</param>
    ''' <returns>A DataTable object.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As DataTable

        ' The whole table is read inside the caller's transaction, including its own uncommitted
        ' writes. The result is an empty DataTable, never Nothing, when there are no rows.
        Try
            ' Dim return value.
            Dim dtbTable As DataTable

            ' Create static SQL statement.
            Dim strSQL As String
            strSQL = "SELECT [JournalID], [JournalDescription], " & _
              "[JournalDateTime], [JournalCode], [JournalIsImported], " & _
              "[TransactionTypeID], [TransactionID] FROM [tJournals]"

            ' Instantiate Command object.
            Using myCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Create instance of DataAdapter and DataTable objects.
                Using myDataAdapter As New SqlDataAdapter(myCommand)
                    ' Initialize DataTable.
                    dtbTable = New DataTable("tJournals")

                    ' Execute Command.
                    myDataAdapter.Fill(dtbTable)
                End Using
            End Using

            ' Return value.
            Return dtbTable
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.GetDataTable: Error retrieving data from " & _
              "table ""tJournals"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves a DataTable object from the database.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="stTransaction">A SqlTransaction object.</param>
    ''' <param name="aspParams">An array of SqlParameter objects.</param>
    ''' <returns>A DataTable object.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataTable

        ' Filtered rows are read under stTransaction, and the result is an empty DataTable when
        ' nothing matches.
        Try
            ' Dim return value.
            Dim dtbTable As DataTable

            ' Create instance of collection and Parameter object.
            Dim listFilter As New List(Of String)
            ' A parameter whose Value is Nothing counts as not supplied, and the query fails.
            ' DBNull matches no row under the default ANSI_NULLS setting.
            Dim sqlParam As SqlParameter

            ' Create SQL statement.
            Dim strSQL As String = _
              "SELECT [JournalID], [JournalDescription], " & _
              "[JournalDateTime], [JournalCode], [JournalIsImported], " & _
              "[TransactionTypeID], [TransactionID] FROM [tJournals]"

            ' Iterate through the supplied parameters.
            For Each sqlParam In aspParams
                ' Add criteria in filter list.
                listFilter.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next

            ' Any criteria?
            If listFilter.Count > 0 Then
                ' Build criteria.
                strSQL &= " WHERE " & Join(listFilter.ToArray, " AND ")
            End If

            ' Instantiate Command object.
            Using myCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Add parameters.
                myCommand.Parameters.AddRange(aspParams)

                ' Create instance of DataAdapter and DataTable objects.
                Using myDataAdapter As New SqlDataAdapter(myCommand)
                    ' Initialize DataTable.
                    dtbTable = New DataTable("tJournals")

                    ' Execute Command.
                    myDataAdapter.Fill(dtbTable)
                End Using
            End Using

            ' Return value.
            Return dtbTable
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.GetDataTable: Error retrieving data from " & _
              "table ""tJournals"": " & ex.Message, ex)
        End Try
    End Function

    #End Region

    #Region "Public Function GetDataSet Method"

    ''' <summary>
    ''' Retrieves a DataSet object from the database.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="stTransaction">A SqlTransaction object.</param>
    ''' <returns>A DataSet object.</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As DataSet

        ' The adapter puts the rows in a table named "Table", its default name, so read it as
        ' Tables(0). The read runs under stTransaction.
        Try
            ' Dim return value.
            Dim dtsDataSet As DataSet

            ' Create instance of Command object.
            Dim myCommand As SqlCommand

            ' Create static SQL statement.
            Dim strSQL As String
            strSQL = "SELECT [JournalID], [JournalDescription], " & _
              "[JournalDateTime], [JournalCode], [JournalIsImported], " & _
              "[TransactionTypeID], [TransactionID] FROM [tJournals]"

            ' Instantiate Command object.
            myCommand = New SqlCommand(strSQL, scConnection, stTransaction)

            ' Create instance of DataAdapter.
            Using myDataAdapter As New SqlDataAdapter(myCommand)
                ' Instantiate DataSet.
                dtsDataSet = New DataSet

                ' Execute Command.
                myDataAdapter.Fill(dtsDataSet)
            End Using

            ' Return value.
            Return dtsDataSet
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.GetDataSet: Error retrieving data from " & _
              "table ""tJournals"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves a DataSet object from the database.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="stTransaction">A SqlTransaction object.</param>
    ''' <param name="aspParams">An array of SqlParameter objects.</param>
    ''' <returns>A DataSet object.</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataSet

        ' The result is a DataSet with a single table named "Table", which has zero rows when
        ' nothing matches. The filter is built from the parameter names with '@' trimmed.
        Try
            ' Dim return value.
            Dim dtsDataSet As DataSet

            ' Create instance of collection and Parameter object.
            Dim listFilter As New List(Of String)
            ' The parameter names must be '@' followed by a selected column name, e.g.
            ' "@JournalCode".
            Dim sqlParam As SqlParameter

            ' Create SQL statement.
            Dim strSQL As String = _
              "SELECT [JournalID], [JournalDescription], " & _
              "[JournalDateTime], [JournalCode], [JournalIsImported], " & _
              "[TransactionTypeID], [TransactionID] FROM [tJournals]"

            ' Iterate through the supplied parameters.
            For Each sqlParam In aspParams
                ' Add criteria in filter list.
                listFilter.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next

            ' Any criteria?
            If listFilter.Count > 0 Then
                ' Build criteria.
                strSQL &= " WHERE " & Join(listFilter.ToArray, " AND ")
            End If

            ' Instantiate Command object.
            Using myCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Add parameters.
                myCommand.Parameters.AddRange(aspParams)

                ' Create instance of DataAdapter.
                Using myDataAdapter As New SqlDataAdapter(myCommand)
                    ' Instantiate DataSet.
                    dtsDataSet = New DataSet

                    ' Execute Command.
                    myDataAdapter.Fill(dtsDataSet)
                End Using
            End Using

            ' Return value.
            Return dtsDataSet
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.GetDataSet: Error retrieving data from " & _
              "table ""tJournals"": " & ex.Message, ex)
        End Try
    End Function

    #End Region

    #Region "Public Function GetRecord Method"

    ''' <summary>
    ''' Retrieves a DataSet object from the database.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="stTransaction">A SqlTransaction object.</param>
    ''' <param name="guidJournalID">A GUID value for the "JournalID" column.</param>
    ''' <returns>A DataSet object.</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidJournalID As Guid) As DataSet

        ' The rows with this JournalID are read under stTransaction into a table named "Table". An
        ' unknown ID gives zero rows and no exception, unlike Update.
        Try
            ' Dim return value.
            Dim dtsDataSet As DataSet

            ' Create instance of Command object.
            Dim myCommand As SqlCommand

            ' Create static SQL statement.
            Dim strSQL As String
            ' JournalID is the only filter.
            strSQL = "SELECT [JournalID], [JournalDescription], " & _
              "[JournalDateTime], [JournalCode], [JournalIsImported], " & _
              "[TransactionTypeID], [TransactionID] FROM [tJournals] " & _
              "WHERE [JournalID] = @JournalID"

            ' Instantiate Command object.
            myCommand = New SqlCommand(strSQL, scConnection, stTransaction)
            ' The Guid is sent as UniqueIdentifier.
            myCommand.Parameters.AddWithValue("@JournalID", guidJournalID)

            ' Create instance of DataAdapter.
            Using myDataAdapter As New SqlDataAdapter(myCommand)
                ' Instantiate DataSet.
                dtsDataSet = New DataSet

                ' Execute Command.
                myDataAdapter.Fill(dtsDataSet)
            End Using

            ' Return value.
            Return dtsDataSet
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.GetRecord: Error retrieving data from " & _
              "table ""tJournals"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves a DataSet object from the database.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="stTransaction">A SqlTransaction object.</param>
    ''' <param name="aspParams">An array of SqlParameter objects.</param>
    ''' <returns>A DataSet object.</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataSet

        ' The filter is built from aspParams and read inside the transaction. An empty list gives
        ' the whole table.
        Try
            ' Dim return value.
            Dim dtsDataSet As DataSet

            ' Create instance of collection and Parameter object.
            Dim listFilter As New List(Of String)
            ' Each name becomes one AND-joined equality test on the column of the same name.
            Dim sqlParam As SqlParameter

            ' Create SQL statement.
            Dim strSQL As String = _
              "SELECT [JournalID], [JournalDescription], " & _
              "[JournalDateTime], [JournalCode], [JournalIsImported], " & _
              "[TransactionTypeID], [TransactionID] FROM [tJournals]"

            ' Iterate through the supplied parameters.
            For Each sqlParam In aspParams
                ' Add criteria in filter list.
                listFilter.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next

            ' Any criteria?
            If listFilter.Count > 0 Then
                ' Build criteria.
                strSQL &= " WHERE " & Join(listFilter.ToArray, " AND ")
            End If

            ' Instantiate Command object.
            Using myCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Add parameters.
                myCommand.Parameters.AddRange(aspParams)

                ' Create instance of DataAdapter.
                Using myDataAdapter As New SqlDataAdapter(myCommand)
                    ' Instantiate DataSet.
                    dtsDataSet = New DataSet

                    ' Execute Command.
                    myDataAdapter.Fill(dtsDataSet)
                End Using
            End Using

            ' Return value.
            Return dtsDataSet
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.GetRecord: Error retrieving data from " & _
              "table ""tJournals"": " & ex.Message, ex)
        End Try
    End Function

    #End Region

    #Region "Public Function Delete Method"

    ''' <summary>
    ''' Deletes a record from the "tJournals" table.
    ''' </summary>
    ''' <param name="guidJournalID">A GUID value for the "JournalID" column.</param>
    Friend Shared Sub Delete(ByVal guidJournalID As Guid)

        ' This opens its own connection, so the delete takes effect as soon as it succeeds. An ID
        ' that matches no row is not an error, since the count from ExecuteNonQuery is not
        ' checked.
        Try
            ' Create static SQL statement.
            Dim strSQL As String
            ' Every row with this JournalID is removed.
            strSQL = "DELETE FROM [tJournals] WHERE [JournalID] = @JournalID"

            ' Create instance of Connection object.
            Using myConnection As New SqlConnection(gConnectionString)
                ' Open connection.
                myConnection.Open()

                ' Instantiate Command object.
                Using myCommand As New SqlCommand(strSQL, myConnection)
                    ' The Guid is sent as UniqueIdentifier.
                    myCommand.Parameters.AddWithValue("@JournalID", guidJournalID)

                    ' Execute Command.
                    myCommand.ExecuteNonQuery()
                End Using

                ' Close connection.
                myConnection.Close()
            End Using
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.Delete: Error deleting data from " & _
              "table ""tJournals"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes a record from the "tJournals" table.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="guidJournalID">A GUID value for the "JournalID" column.</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal guidJournalID As Guid)

        ' scConnection must already be Open and must not have a pending local transaction. A
        ' missing ID is not an error.
        Try
            ' Create static SQL statement.
            Dim strSQL As String = "DELETE FROM [tJournals] WHERE [JournalID] = @JournalID"

            ' Instantiate Command object with connection.
            Using myCommand As New SqlCommand(strSQL, scConnection)
                ' The Guid is sent as UniqueIdentifier.
                myCommand.Parameters.AddWithValue("@JournalID", guidJournalID)

                ' Execute Command.
                myCommand.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.Delete: Error deleting data from " & _
              "table ""tJournals"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes a record from the "tJournals" table.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection object.</param>
    ''' <param name="stTransaction">A SqlTransaction object.</param>
    ''' <param name="guidJournalID">A GUID value for the "JournalID" column.</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidJournalID As Guid)

        ' The delete runs under stTransaction, so it is undone if the caller rolls back.
        ' stTransaction must belong to scConnection and still be pending.
        Try
            ' Create static SQL statement.
            Dim strSQL As String = "DELETE FROM [tJournals] WHERE [JournalID] = @JournalID"

            ' Instantiate Command object with connection and transaction.
            Using myCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The Guid is sent as UniqueIdentifier.
                myCommand.Parameters.AddWithValue("@JournalID", guidJournalID)

                ' Execute Command.
                myCommand.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            ' Some error occured. Throw a new exception.
            Throw New ApplicationException( _
              "clstJournals.Delete: Error deleting data from " & _
              "table ""tJournals"": " & ex.Message, ex)
        End Try
    End Sub

    #End Region

End Class
