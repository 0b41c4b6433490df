''' <summary>
''' Reads and writes rows of the tTransactions table through shared methods that keep no state of
''' their own beyond the global connection string gConnectionString. Each operation comes in up to
''' three forms. One opens and closes its own connection, one runs on a connection the caller owns,
''' and one also enlists in the caller's SqlTransaction so that several writes commit or roll back
''' together. Inserts send a parameterized INSERT, updates load the row into a DataTable and let a
''' SqlCommandBuilder write the changes back, and the selects turn the names of caller-supplied
''' parameters into an AND-joined WHERE clause. Three lookup functions at the end chain two queries
''' to find a related transaction for the same contact near a given time. Every method catches any
''' exception and rethrows it as an ApplicationException that names the method and keeps the
''' original as InnerException.
''' </summary>
Friend NotInheritable Class clsDbtTransactions

#Region " Insert "

#Region " Insert - No connection or transaction supplied "
    ''' <summary>
    ''' Opens its own connection, so without a surrounding transaction the row is committed as soon
    ''' as ExecuteNonQuery returns. The new key is made here and returned only when the insert
    ''' succeeded, because any failure leaves through the Catch as an exception rather than as a
    ''' value.
    ''' </summary>
    Friend Shared Function Insert( _
     ByVal dtTransactionDateTime As Date, _
     ByVal decTransactionTypeID As Decimal, _
     ByVal blnTransactionIsActive As Boolean, _
     ByVal dtTransactionDate As Date, _
     ByVal strTransactionComment As String, _
     ByVal blnTransactionIsImported As Boolean, _
     ByVal decContactID As Decimal, _
     ByVal decAbsentTypeID As Nullable(Of Decimal) _
    ) As Guid

        Dim strSQL As String
        Dim guidTransactionID As Guid

        Try
            ' SqlClient binds parameters by name, so the order of the Parameters.Add calls below
            ' does not matter, but each @name placeholder here needs exactly one parameter with
            ' the same name. Adding a column means changing the column list, the VALUES list and
            ' the parameters together.
            strSQL = "INSERT INTO [tTransactions] " & _
             "([TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], " & _
             "[TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID]) " & _
             "VALUES (@TransactionID, @TransactionDateTime, @TransactionTypeID, @TransactionIsActive, " & _
             "@TransactionDate, @TransactionComment, @TransactionIsImported, @ContactID, @AbsentTypeID)"

            ' The key is made on the client with Guid.NewGuid before any database work, so the
            ' caller learns it without reading the row back. If the insert throws, this Guid is
            ' simply discarded.
            guidTransactionID = Guid.NewGuid

            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.Add("@TransactionID", SqlDbType.UniqueIdentifier).Value = guidTransactionID
                    ' SqlDbType.DateTime only holds dates from 1753-01-01 on, so an unset Date
                    ' (0001-01-01) fails with an overflow error that reaches the caller wrapped in
                    ' ApplicationException. The type also rounds times to steps of about 3 ms; for
                    ' example, 10:00:00.001 is stored as 10:00:00.000.
                    scCommand.Parameters.Add("@TransactionDateTime", SqlDbType.DateTime).Value = dtTransactionDateTime
                    scCommand.Parameters.Add("@TransactionTypeID", SqlDbType.Decimal).Value = decTransactionTypeID
                    scCommand.Parameters.Add("@TransactionIsActive", SqlDbType.Bit).Value = blnTransactionIsActive
                    scCommand.Parameters.Add("@TransactionDate", SqlDbType.DateTime).Value = dtTransactionDate
                    ' The string is assigned directly, so a Nothing comment leaves the parameter
                    ' without a value and SQL Server rejects the statement as missing a parameter.
                    ' Callers therefore pass a string, not Nothing.
                    scCommand.Parameters.Add("@TransactionComment", SqlDbType.VarChar).Value = strTransactionComment
                    scCommand.Parameters.Add("@TransactionIsImported", SqlDbType.Bit).Value = blnTransactionIsImported
                    scCommand.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = decContactID

                    ' Nothing cannot be sent as NULL, so the empty case is turned into
                    ' DBNull.Value explicitly. Nothing stores NULL in AbsentTypeID, while a value
                    ' such as 3D is boxed and stored as 3.
                    If Not decAbsentTypeID.HasValue Then
                        scCommand.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = decAbsentTypeID
                    End If

                    ' A constraint violation raises SqlException here, which the Catch below
                    ' converts. No row count is checked, so a normal return only means the
                    ' statement ran without error.
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch err As Exception
            ' Callers see only ApplicationException from this class. The text is prefixed with the
            ' method name, and the original exception, including any SqlException number, stays
            ' reachable through InnerException.
            Throw New ApplicationException( _
             "clsDbtTransactions.Insert: Error inserting record to table ""tTransactions"": " & _
             err.Message, err)
        End Try

        Return guidTransactionID

    End Function
    'sub to insert data into database - takes transactionID as a parameter
    Friend Shared Sub Insert( _
     ByVal guidTransactionID As Guid, _
     ByVal dtTransactionDateTime As Date, _
     ByVal decTransactionTypeID As Decimal, _
     ByVal blnTransactionIsActive As Boolean, _
     ByVal dtTransactionDate As Date, _
     ByVal strTransactionComment As String, _
     ByVal blnTransactionIsImported As Boolean, _
     ByVal decContactID As Decimal, _
     ByVal decAbsentTypeID As Nullable(Of Decimal) _
    )

        ' Same insert as the function before it, except that the caller supplies TransactionID and
        ' nothing is returned. The Guid is sent exactly as passed, and nothing here checks for
        ' Guid.Empty or for a row that already has it.
        Dim strSQL As String

        Try
            strSQL = "INSERT INTO [tTransactions] " & _
             "([TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], " & _
             "[TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], " & _
             "[AbsentTypeID]) " & _
             "VALUES (@TransactionID, @TransactionDateTime, @TransactionTypeID, @TransactionIsActive, " & _
             "@TransactionDate, @TransactionComment, @TransactionIsImported, @ContactID, @AbsentTypeID)"

            ' A new SqlConnection is made for each call, and End Using disposes it even when
            ' ExecuteNonQuery throws, so a failed insert does not leave the connection open.
            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.Add("@TransactionID", SqlDbType.UniqueIdentifier).Value = guidTransactionID
                    scCommand.Parameters.Add("@TransactionDateTime", SqlDbType.DateTime).Value = dtTransactionDateTime
                    scCommand.Parameters.Add("@TransactionTypeID", SqlDbType.Decimal).Value = decTransactionTypeID
                    scCommand.Parameters.Add("@TransactionIsActive", SqlDbType.Bit).Value = blnTransactionIsActive
                    scCommand.Parameters.Add("@TransactionDate", SqlDbType.DateTime).Value = dtTransactionDate
                    scCommand.Parameters.Add("@TransactionComment", SqlDbType.VarChar).Value = strTransactionComment
                    scCommand.Parameters.Add("@TransactionIsImported", SqlDbType.Bit).Value = blnTransactionIsImported
                    scCommand.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = decContactID

                    If Not decAbsentTypeID.HasValue Then
                        scCommand.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = decAbsentTypeID
                    End If

                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.Insert: Error inserting record to table ""tTransactions"": " & _
             err.Message, err)
        End Try

    End Sub
#End Region

#Region " Insert - With connection, no transaction "
    ''' <summary>
    ''' Runs on the caller's connection, which must already be open: ExecuteNonQuery does not open
    ''' it and throws InvalidOperationException on a closed connection. The connection is neither
    ''' closed nor disposed here. If a local transaction is pending on this connection, SqlClient
    ''' refuses a command that has no Transaction set, so use the overload that takes stTransaction
    ''' instead.
    ''' </summary>
    Friend Shared Function Insert( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal dtTransactionDateTime As Date, _
     ByVal decTransactionTypeID As Decimal, _
     ByVal blnTransactionIsActive As Boolean, _
     ByVal dtTransactionDate As Date, _
     ByVal strTransactionComment As String, _
     ByVal blnTransactionIsImported As Boolean, _
     ByVal decContactID As Decimal, _
     ByVal decAbsentTypeID As Nullable(Of Decimal) _
    ) As Guid

        Dim strSQL As String
        Dim guidTransactionID As Guid

        Try
            strSQL = "INSERT INTO [tTransactions] " & _
             "([TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], " & _
             "[TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID]) " & _
             "VALUES (@TransactionID, @TransactionDateTime, @TransactionTypeID, @TransactionIsActive, " & _
             "@TransactionDate, @TransactionComment, @TransactionIsImported, @ContactID, @AbsentTypeID)"

            guidTransactionID = Guid.NewGuid

            ' Only the command is disposed at End Using; the connection stays open for the
            ' caller's next call.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.Add("@TransactionID", SqlDbType.UniqueIdentifier).Value = guidTransactionID
                scCommand.Parameters.Add("@TransactionDateTime", SqlDbType.DateTime).Value = dtTransactionDateTime
                scCommand.Parameters.Add("@TransactionTypeID", SqlDbType.Decimal).Value = decTransactionTypeID
                scCommand.Parameters.Add("@TransactionIsActive", SqlDbType.Bit).Value = blnTransactionIsActive
                scCommand.Parameters.Add("@TransactionDate", SqlDbType.DateTime).Value = dtTransactionDate
                scCommand.Parameters.Add("@TransactionComment", SqlDbType.VarChar).Value = strTransactionComment
                scCommand.Parameters.Add("@TransactionIsImported", SqlDbType.Bit).Value = blnTransactionIsImported
                scCommand.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = decContactID

                If Not decAbsentTypeID.HasValue Then
                    scCommand.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = decAbsentTypeID
                End If

                scCommand.ExecuteNonQuery()
            End Using

        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.Insert: Error inserting record to table ""tTransactions"": " & _
             err.Message, err)
        End Try

        Return guidTransactionID

    End Function
    'sub to insert data into database - takes transactionID, and a connection as parameters
    Friend Shared Sub Insert( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal guidTransactionID As Guid, _
     ByVal dtTransactionDateTime As Date, _
     ByVal decTransactionTypeID As Decimal, _
     ByVal blnTransactionIsActive As Boolean, _
     ByVal dtTransactionDate As Date, _
     ByVal strTransactionComment As String, _
     ByVal blnTransactionIsImported As Boolean, _
     ByVal decContactID As Decimal, _
     ByVal decAbsentTypeID As Nullable(Of Decimal) _
    )

        ' Caller-keyed form of the connection overload. It has the same open-connection
        ' requirement and the same refusal when a transaction is pending, and it takes
        ' TransactionID from guidTransactionID instead of generating one.
        Dim strSQL As String

        Try
            strSQL = "INSERT INTO [tTransactions] " & _
             "([TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], " & _
             "[TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], " & _
             "[AbsentTypeID]) " & _
             "VALUES (@TransactionID, @TransactionDateTime, @TransactionTypeID, @TransactionIsActive, " & _
             "@TransactionDate, @TransactionComment, @TransactionIsImported, @ContactID, @AbsentTypeID)"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.Add("@TransactionID", SqlDbType.UniqueIdentifier).Value = guidTransactionID
                scCommand.Parameters.Add("@TransactionDateTime", SqlDbType.DateTime).Value = dtTransactionDateTime
                scCommand.Parameters.Add("@TransactionTypeID", SqlDbType.Decimal).Value = decTransactionTypeID
                scCommand.Parameters.Add("@TransactionIsActive", SqlDbType.Bit).Value = blnTransactionIsActive
                scCommand.Parameters.Add("@TransactionDate", SqlDbType.DateTime).Value = dtTransactionDate
                scCommand.Parameters.Add("@TransactionComment", SqlDbType.VarChar).Value = strTransactionComment
                scCommand.Parameters.Add("@TransactionIsImported", SqlDbType.Bit).Value = blnTransactionIsImported
                scCommand.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = decContactID

                If Not decAbsentTypeID.HasValue Then
                    scCommand.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = decAbsentTypeID
                End If

                scCommand.ExecuteNonQuery()
            End Using

        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.Insert: Error inserting record to table ""tTransactions"": " & _
             err.Message, err)
        End Try

    End Sub
#End Region

#Region " Insert - With connection and transaction "
    ''' <summary>
    ''' Enlists in the caller's transaction, so other READ COMMITTED readers cannot see the row
    ''' until Commit, and Rollback removes it. The Guid is returned before that outcome is known, so
    ''' a caller that rolls back must also discard the Guid it got here. stTransaction must belong
    ''' to scConnection; otherwise SqlClient throws InvalidOperationException when the command runs.
    ''' </summary>
    Friend Shared Function Insert( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal dtTransactionDateTime As Date, _
     ByVal decTransactionTypeID As Decimal, _
     ByVal blnTransactionIsActive As Boolean, _
     ByVal dtTransactionDate As Date, _
     ByVal strTransactionComment As String, _
     ByVal blnTransactionIsImported As Boolean, _
     ByVal decContactID As Decimal, _
     ByVal decAbsentTypeID As Nullable(Of Decimal) _
    ) As Guid

        Dim strSQL As String
        Dim guidTransactionID As Guid

        Try
            strSQL = "INSERT INTO [tTransactions] " & _
             "([TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], " & _
             "[TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID]) " & _
             "VALUES (@TransactionID, @TransactionDateTime, @TransactionTypeID, @TransactionIsActive, " & _
             "@TransactionDate, @TransactionComment, @TransactionIsImported, @ContactID, @AbsentTypeID)"

            guidTransactionID = Guid.NewGuid

            ' The three-argument constructor sets both Connection and Transaction on the command.
            ' Without the transaction, SqlClient would reject the command while the transaction is
            ' pending on this connection.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.Add("@TransactionID", SqlDbType.UniqueIdentifier).Value = guidTransactionID
                scCommand.Parameters.Add("@TransactionDateTime", SqlDbType.DateTime).Value = dtTransactionDateTime
                scCommand.Parameters.Add("@TransactionTypeID", SqlDbType.Decimal).Value = decTransactionTypeID
                scCommand.Parameters.Add("@TransactionIsActive", SqlDbType.Bit).Value = blnTransactionIsActive
                scCommand.Parameters.Add("@TransactionDate", SqlDbType.DateTime).Value = dtTransactionDate
                scCommand.Parameters.Add("@TransactionComment", SqlDbType.VarChar).Value = strTransactionComment
                scCommand.Parameters.Add("@TransactionIsImported", SqlDbType.Bit).Value = blnTransactionIsImported
                scCommand.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = decContactID

                If Not decAbsentTypeID.HasValue Then
                    scCommand.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = decAbsentTypeID
                End If

                scCommand.ExecuteNonQuery()

            End Using

        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.Insert: Error inserting record to table ""tTransactions"": " & _
             err.Message, err)
        End Try

        Return guidTransactionID

    End Function
    'sub to insert data into database - takes transactionID, connection and transaction as parameters
    Friend Shared Sub Insert( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal guidTransactionID As Guid, _
     ByVal dtTransactionDateTime As Date, _
     ByVal decTransactionTypeID As Decimal, _
     ByVal blnTransactionIsActive As Boolean, _
     ByVal dtTransactionDate As Date, _
     ByVal strTransactionComment As String, _
     ByVal blnTransactionIsImported As Boolean, _
     ByVal decContactID As Decimal, _
     ByVal decAbsentTypeID As Nullable(Of Decimal) _
    )

        ' Caller-keyed form of the transactional insert. The row written with guidTransactionID
        ' becomes permanent only once the caller commits stTransaction.
        Dim strSQL As String

        Try
            strSQL = "INSERT INTO [tTransactions] " & _
             "([TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], " & _
             "[TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID]) " & _
             "VALUES (@TransactionID, @TransactionDateTime, @TransactionTypeID, @TransactionIsActive, " & _
             "@TransactionDate, @TransactionComment, @TransactionIsImported, @ContactID, @AbsentTypeID)"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.Add("@TransactionID", SqlDbType.UniqueIdentifier).Value = guidTransactionID
                scCommand.Parameters.Add("@TransactionDateTime", SqlDbType.DateTime).Value = dtTransactionDateTime
                scCommand.Parameters.Add("@TransactionTypeID", SqlDbType.Decimal).Value = decTransactionTypeID
                scCommand.Parameters.Add("@TransactionIsActive", SqlDbType.Bit).Value = blnTransactionIsActive
                scCommand.Parameters.Add("@TransactionDate", SqlDbType.DateTime).Value = dtTransactionDate
                scCommand.Parameters.Add("@TransactionComment", SqlDbType.VarChar).Value = strTransactionComment
                scCommand.Parameters.Add("@TransactionIsImported", SqlDbType.Bit).Value = blnTransactionIsImported
                scCommand.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = decContactID

                If Not decAbsentTypeID.HasValue Then
                    scCommand.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = decAbsentTypeID
                End If

                scCommand.ExecuteNonQuery()

            End Using

        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.Insert: Error inserting record to table ""tTransactions"": " & _
             err.Message, err)
        End Try

    End Sub
#End Region

#End Region

#Region " Update "

#Region " Update - No connection or transaction supplied "
    ''' <summary>
    ''' Rewrites all eight data columns of the row whose TransactionID equals guidTransactionID.
    ''' Instead of an UPDATE statement it loads the row with a SELECT, sets the values in a
    ''' DataTable and lets SqlCommandBuilder produce the UPDATE, so every column is overwritten even
    ''' when only one changed. A missing row raises ApplicationException rather than being ignored.
    ''' </summary>
    Friend Shared Sub Update( _
     ByVal guidTransactionID As Guid, _
     ByVal dtTransactionDateTime As Date, _
     ByVal decTransactionTypeID As Decimal, _
     ByVal blnTransactionIsActive As Boolean, _
     ByVal dtTransactionDate As Date, _
     ByVal strTransactionComment As String, _
     ByVal blnTransactionIsImported As Boolean, _
     ByVal decContactID As Decimal, _
     ByVal decAbsentTypeID As Nullable(Of Decimal) _
    )

        Dim strSQL As String
        Dim dtbData As DataTable

        Try
            ' SqlCommandBuilder derives the UPDATE from this SELECT, so the SELECT must read from
            ' a single table and include a primary key or unique column. If the table reports
            ' none, sdaDataAdapter.Update throws InvalidOperationException.
            strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], " & _
             "[TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], " & _
             "[ContactID], [AbsentTypeID] FROM [tTransactions] WHERE [TransactionID] = @TransactionID"

            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' AddWithValue infers SqlDbType.UniqueIdentifier from the Guid, which matches
                    ' the type the inserts use for the key.
                    scCommand.Parameters.AddWithValue("@TransactionID", guidTransactionID)

                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' The builder only registers itself with the adapter; the UPDATE text is
                        ' generated when Update runs. By default its WHERE clause compares every
                        ' original value read by Fill. If another session changed the row between
                        ' Fill and Update, no row matches and DBConcurrencyException is raised.
                        Using sccCommandBuilder As New SqlClient.SqlCommandBuilder(sdaDataAdapter)
                            dtbData = New DataTable("tTransactions")
                            sdaDataAdapter.Fill(dtbData)

                            ' The not-found throw sits inside the Try, so the Catch wraps it once
                            ' more. The caller gets "clsDbtTransactions.Update: Error updating
                            ' record in table ... Record not found in table ..." with the inner
                            ' ApplicationException attached.
                            If dtbData.Rows.Count > 0 Then
                                ' Writing back the key the row was selected by leaves
                                ' TransactionID unchanged. Only Rows(0) is edited, so any further
                                ' rows Fill returned would stay as they were.
                                dtbData.Rows(0)("TransactionID") = guidTransactionID
                                dtbData.Rows(0)("TransactionDateTime") = dtTransactionDateTime
                                dtbData.Rows(0)("TransactionTypeID") = decTransactionTypeID
                                dtbData.Rows(0)("TransactionIsActive") = blnTransactionIsActive
                                dtbData.Rows(0)("TransactionDate") = dtTransactionDate
                                dtbData.Rows(0)("TransactionComment") = strTransactionComment
                                dtbData.Rows(0)("TransactionIsImported") = blnTransactionIsImported
                                dtbData.Rows(0)("ContactID") = decContactID

                                ' NULL handling matches the inserts: Nothing becomes DBNull.Value
                                ' so AbsentTypeID is cleared, while a value overwrites it.
                                If Not decAbsentTypeID.HasValue Then
                                    dtbData.Rows(0)("AbsentTypeID") = DBNull.Value
                                Else
                                    dtbData.Rows(0)("AbsentTypeID") = decAbsentTypeID
                                End If

                                ' The adapter writes only rows whose RowState is Modified, which
                                ' here is the single edited row. The generated UPDATE runs on the
                                ' same open connection.
                                sdaDataAdapter.Update(dtbData)
                            Else
                                Throw New ApplicationException( _
                                 "Record not found in table ""tTransactions"".")
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.Update: Error updating record in table ""tTransactions"": " & _
             err.Message, err)
        End Try

    End Sub
    Friend Shared Sub Update( _
     ByVal guidTransactionID As Guid, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    )

        Dim strSQL As String
        Dim dtbData As DataTable

        Try
            strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], " & _
             "[TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], " & _
             "[ContactID], [AbsentTypeID] FROM [tTransactions] WHERE [TransactionID] = @TransactionID"

            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.AddWithValue("@TransactionID", guidTransactionID)

                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Using sccCommandBuilder As New SqlClient.SqlCommandBuilder(sdaDataAdapter)
                            dtbData = New DataTable("tTransactions")
                            sdaDataAdapter.Fill(dtbData)

                            If dtbData.Rows.Count > 0 Then
                                ' Only ParameterName and Value of each parameter are used.
                                ' SqlDbType, Size and Direction are ignored, so converting the
                                ' value is left to the DataColumn it is stored in.
                                For Each spParam As SqlClient.SqlParameter In aspParams
                                    If spParam.Value Is Nothing Then
                                        ' Trim removes '@' from both ends, so "@ContactID" selects
                                        ' column "ContactID". A Value of Nothing is stored as
                                        ' DBNull, and a Value already set to DBNull.Value takes
                                        ' the Else branch with the same result.
                                        dtbData.Rows(0)(spParam.ParameterName.Trim("@"c)) = DBNull.Value
                                    Else
                                        dtbData.Rows(0)(spParam.ParameterName.Trim("@"c)) = spParam.Value
                                    End If
                                Next

                                sdaDataAdapter.Update(dtbData)
                            Else
                                Throw New ApplicationException( _
                                 "Record not found in table ""tTransactions"".")
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.Update: Error updating record in table ""tTransactions"": " & _
             err.Message, err)
        End Try

    End Sub
#End Region

#Region " Update - With connection, no transaction "

    ''' <summary>
    ''' Same full rewrite, on the caller's connection. Fill and the adapter's Update open a closed
    ''' connection and close it again afterwards, and leave an open one open, so unlike the inserts
    ''' this overload also works on a closed connection. A pending transaction on the connection
    ''' makes the SELECT fail, as with the inserts.
    ''' </summary>
    Friend Shared Sub Update( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal guidTransactionID As Guid, _
     ByVal dtTransactionDateTime As Date, _
     ByVal decTransactionTypeID As Decimal, _
     ByVal blnTransactionIsActive As Boolean, _
     ByVal dtTransactionDate As Date, _
     ByVal strTransactionComment As String, _
     ByVal blnTransactionIsImported As Boolean, _
     ByVal decContactID As Decimal, _
     ByVal decAbsentTypeID As Nullable(Of Decimal) _
    )

        Dim strSQL As String
        Dim dtbData As DataTable

        Try
            strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], " & _
             "[TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], " & _
             "[ContactID], [AbsentTypeID] FROM [tTransactions] WHERE [TransactionID] = @TransactionID"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddWithValue("@TransactionID", guidTransactionID)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using sccCommandBuilder As New SqlClient.SqlCommandBuilder(sdaDataAdapter)
                        dtbData = New DataTable("tTransactions")
                        sdaDataAdapter.Fill(dtbData)

                        If dtbData.Rows.Count > 0 Then
                            dtbData.Rows(0)("TransactionID") = guidTransactionID
                            dtbData.Rows(0)("TransactionDateTime") = dtTransactionDateTime
                            dtbData.Rows(0)("TransactionTypeID") = decTransactionTypeID
                            dtbData.Rows(0)("TransactionIsActive") = blnTransactionIsActive
                            dtbData.Rows(0)("TransactionDate") = dtTransactionDate
                            dtbData.Rows(0)("TransactionComment") = strTransactionComment
                            dtbData.Rows(0)("TransactionIsImported") = blnTransactionIsImported
                            dtbData.Rows(0)("ContactID") = decContactID

                            If Not decAbsentTypeID.HasValue Then
                                dtbData.Rows(0)("AbsentTypeID") = DBNull.Value
                            Else
                                dtbData.Rows(0)("AbsentTypeID") = decAbsentTypeID
                            End If

                            ' Only the one edited row is sent. A row changed elsewhere since Fill
                            ' raises DBConcurrencyException, as in the first Update overload.
                            sdaDataAdapter.Update(dtbData)
                        Else
                            Throw New ApplicationException( _
                             "Record not found in table ""tTransactions"".")
                        End If
                    End Using
                End Using
            End Using

        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.Update: Error updating record in table ""tTransactions"": " & _
             err.Message, err)
        End Try

    End Sub
    ''' <summary>
    ''' Partial update on the caller's connection. Parameter names map to columns as in the
    ''' ParamArray overload without a connection, and the connection may be open or closed for the
    ''' same reason as in the full update on a connection.
    ''' </summary>
    Friend Shared Sub Update( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal guidTransactionID As Guid, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    )

        Dim strSQL As String
        Dim dtbData As DataTable

        Try
            strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], " & _
             "[TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], " & _
             "[ContactID], [AbsentTypeID] FROM [tTransactions] WHERE [TransactionID] = @TransactionID"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddWithValue("@TransactionID", guidTransactionID)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using sccCommandBuilder As New SqlClient.SqlCommandBuilder(sdaDataAdapter)
                        dtbData = New DataTable("tTransactions")
                        sdaDataAdapter.Fill(dtbData)

                        If dtbData.Rows.Count > 0 Then
                            ' A name passed twice is applied twice, and the later value wins:
                            ' @ContactID = 5 followed by @ContactID = 7 stores 7.
                            For Each spParam As SqlClient.SqlParameter In aspParams
                                If spParam.Value Is Nothing Then
                                    dtbData.Rows(0)(spParam.ParameterName.Trim("@"c)) = DBNull.Value
                                Else
                                    dtbData.Rows(0)(spParam.ParameterName.Trim("@"c)) = spParam.Value
                                End If
                            Next

                            sdaDataAdapter.Update(dtbData)
                        Else
                            Throw New ApplicationException( _
                             "Record not found in table ""tTransactions"".")
                        End If
                    End Using
                End Using
            End Using

        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.Update: Error updating record in table ""tTransactions"": " & _
             err.Message, err)
        End Try

    End Sub
#End Region

#Region " Update - With connection and transaction "

    ''' <summary>
    ''' Full rewrite inside the caller's transaction. Because the SELECT shares stTransaction, it
    ''' sees uncommitted work of that transaction, so a row added earlier through the transactional
    ''' Insert can be updated here before Commit. If the caller rolls back, this change is undone as
    ''' well.
    ''' </summary>
    Friend Shared Sub Update( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal guidTransactionID As Guid, _
     ByVal dtTransactionDateTime As Date, _
     ByVal decTransactionTypeID As Decimal, _
     ByVal blnTransactionIsActive As Boolean, _
     ByVal dtTransactionDate As Date, _
     ByVal strTransactionComment As String, _
     ByVal blnTransactionIsImported As Boolean, _
     ByVal decContactID As Decimal, _
     ByVal decAbsentTypeID As Nullable(Of Decimal) _
    )

        Dim strSQL As String
        Dim dtbData As DataTable

        Try
            strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], " & _
             "[TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], " & _
             "[ContactID], [AbsentTypeID] FROM [tTransactions] WHERE [TransactionID] = @TransactionID"

            ' The SELECT must carry the transaction, because on a connection with a pending local
            ' transaction SqlClient rejects any command whose Transaction is not set.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddWithValue("@TransactionID", guidTransactionID)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using sccCommandBuilder As New SqlClient.SqlCommandBuilder(sdaDataAdapter)
                        dtbData = New DataTable("tTransactions")
                        sdaDataAdapter.Fill(dtbData)

                        If dtbData.Rows.Count > 0 Then
                            dtbData.Rows(0)("TransactionID") = guidTransactionID
                            dtbData.Rows(0)("TransactionDateTime") = dtTransactionDateTime
                            dtbData.Rows(0)("TransactionTypeID") = decTransactionTypeID
                            dtbData.Rows(0)("TransactionIsActive") = blnTransactionIsActive
                            dtbData.Rows(0)("TransactionDate") = dtTransactionDate
                            dtbData.Rows(0)("TransactionComment") = strTransactionComment
                            dtbData.Rows(0)("TransactionIsImported") = blnTransactionIsImported
                            dtbData.Rows(0)("ContactID") = decContactID

                            If Not decAbsentTypeID.HasValue Then
                                dtbData.Rows(0)("AbsentTypeID") = DBNull.Value
                            Else
                                dtbData.Rows(0)("AbsentTypeID") = decAbsentTypeID
                            End If

                            ' A later Rollback of stTransaction restores the old column values.
                            ' The DataTable here is discarded either way.
                            sdaDataAdapter.Update(dtbData)
                        Else
                            Throw New ApplicationException( _
                             "Record not found in table ""tTransactions"".")
                        End If
                    End Using
                End Using
            End Using

        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.Update: Error updating record in table ""tTransactions"": " & _
             err.Message, err)
        End Try

    End Sub
    ''' <summary>
    ''' Partial update inside the caller's transaction. It combines the name-to-column mapping of
    ''' the ParamArray overloads with the transaction rules of the full transactional update.
    ''' </summary>
    Friend Shared Sub Update( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal guidTransactionID As Guid, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    )

        Dim strSQL As String
        Dim dtbData As DataTable

        Try
            strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], " & _
             "[TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], " & _
             "[ContactID], [AbsentTypeID] FROM [tTransactions] WHERE [TransactionID] = @TransactionID"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddWithValue("@TransactionID", guidTransactionID)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using sccCommandBuilder As New SqlClient.SqlCommandBuilder(sdaDataAdapter)
                        dtbData = New DataTable("tTransactions")
                        sdaDataAdapter.Fill(dtbData)

                        If dtbData.Rows.Count > 0 Then
                            ' For example, @TransactionIsActive = False alone marks the row
                            ' inactive and leaves the other seven data columns as Fill read them.
                            For Each spParam As SqlClient.SqlParameter In aspParams
                                If spParam.Value Is Nothing Then
                                    dtbData.Rows(0)(spParam.ParameterName.Trim("@"c)) = DBNull.Value
                                Else
                                    dtbData.Rows(0)(spParam.ParameterName.Trim("@"c)) = spParam.Value
                                End If
                            Next

                            sdaDataAdapter.Update(dtbData)
                        Else
                            Throw New ApplicationException( _
                             "Record not found in table ""tTransactions"".")
                        End If
                    End Using
                End Using
            End Using

        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.Update: Error updating record in table ""tTransactions"": " & _
             err.Message, err)
        End Try

    End Sub
#End Region

#End Region

#Region " Select "

#Region " Select - No connection or transaction supplied "
    ''' <summary>
    ''' Returns the first row of an unfiltered, unordered SELECT over the whole table, so which row
    ''' comes back is not fixed and can change between calls. The whole table is read into memory to
    ''' get that one row.
    ''' </summary>
    Friend Shared Function GetDataRow() As DataRow

        Dim strSQL As String
        Dim drwData As DataRow = Nothing

        Try
            strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID] FROM [tTransactions]"

            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Using dtbData As New DataTable("tTransactions")
                            sdaDataAdapter.Fill(dtbData)

                            ' drwData stays Nothing when no rows came back, so callers test for
                            ' Nothing before reading columns.
                            If dtbData.Rows.Count > 0 Then
                                drwData = dtbData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.GetDataRow: Error retrieving data from table ""tTransactions"": " & _
             err.Message, err)
        End Try

        Return drwData

    End Function
    ''' <summary>
    ''' Filtered form. Each parameter becomes an equality test on the column named by its
    ''' ParameterName, and all tests are joined with AND. Only the first matching row is returned,
    ''' in no fixed order, or Nothing if none match.
    ''' </summary>
    Friend Shared Function GetDataRow( _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) As DataRow

        Dim strSQL As String
        Dim drwData As DataRow = Nothing
        Dim alstWhereColumns As New List(Of String)

        Try
            strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID] FROM [tTransactions]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                ' For @ContactID = 12 and @TransactionIsActive = True this builds "[ContactID] =
                ' @ContactID" and "[TransactionIsActive] = @TransactionIsActive", which are joined
                ' into " WHERE [ContactID] = @ContactID AND [TransactionIsActive] =
                ' @TransactionIsActive".
                alstWhereColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters the statement gets no WHERE and covers the whole table. A
            ' parameter whose Value is DBNull never matches, because "= NULL" is not true under
            ' SQL's NULL rules, so IS NULL tests cannot be expressed this way.
            If alstWhereColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(alstWhereColumns.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    ' AddRange attaches the caller's own parameter objects to this command. A
                    ' SqlParameter can belong to only one command's collection, so callers build
                    ' new parameters for each call rather than passing the same ones again.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Using dtbData As New DataTable("tTransactions")
                            sdaDataAdapter.Fill(dtbData)

                            If dtbData.Rows.Count > 0 Then
                                drwData = dtbData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.GetDataRow: Error retrieving data from table ""tTransactions"": " & _
             err.Message, err)
        End Try

        Return drwData

    End Function

    ''' <summary>
    ''' Returns every row of tTransactions in a DataTable named "tTransactions". An empty table
    ''' yields a DataTable with the columns and no rows, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable() As DataTable

        Dim strSQL As String
        Dim dtbData As DataTable

        Try
            strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID] FROM [tTransactions]"

            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dtbData = New DataTable("tTransactions")
                        sdaDataAdapter.Fill(dtbData)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.GetDataTable: Error retrieving data from table ""tTransactions"": " & _
             err.Message, err)
        End Try

        Return dtbData

    End Function
    ''' <summary>
    ''' Uses the same AND-joined filter as the filtered GetDataRow, but returns all matching rows,
    ''' in no fixed order. With no parameters it gives the same result as the unfiltered overload.
    ''' </summary>
    Friend Shared Function GetDataTable( _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) As DataTable

        Dim strSQL As String
        Dim dtbData As DataTable
        Dim alstWhereColumns As New List(Of String)

        Try
            strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID] FROM [tTransactions]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                alstWhereColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If alstWhereColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(alstWhereColumns.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dtbData = New DataTable("tTransactions")
                        sdaDataAdapter.Fill(dtbData)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.GetDataTable: Error retrieving data from table ""tTransactions"": " & _
             err.Message, err)
        End Try

        Return dtbData

    End Function

    ''' <summary>
    ''' Fill names the table it creates "Table" by default, not "tTransactions", so callers reach
    ''' the rows through Tables(0) or Tables("Table").
    ''' </summary>
    Friend Shared Function GetDataSet() As DataSet

        Dim strSQL As String
        Dim dstData As DataSet

        Try
            strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID] FROM [tTransactions]"

            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dstData = New DataSet
                        sdaDataAdapter.Fill(dstData)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.GetDataSet: Error retrieving data from table ""tTransactions"": " & _
             err.Message, err)
        End Try

        Return dstData

    End Function
    ''' <summary>
    ''' Filtered DataSet form. The same parameter-to-WHERE mapping applies, and the result table is
    ''' again named "Table".
    ''' </summary>
    Friend Shared Function GetDataSet( _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) As DataSet

        Dim strSQL As String
        Dim dstData As DataSet
        Dim alstWhereColumns As New List(Of String)

        Try
            strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID] FROM [tTransactions]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                alstWhereColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If alstWhereColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(alstWhereColumns.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dstData = New DataSet
                        sdaDataAdapter.Fill(dstData)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.GetDataSet: Error retrieving data from table ""tTransactions"": " & _
             err.Message, err)
        End Try

        Return dstData

    End Function

    ''' <summary>
    ''' Looks up one key and returns the matches in a DataSet whose table is named "Table". A key
    ''' with no row gives an empty table, not an exception; this differs from Update, which throws
    ''' for a missing row.
    ''' </summary>
    Friend Shared Function GetRecord( _
     ByVal guidTransactionID As Guid _
    ) As DataSet

        Dim strSQL As String
        Dim dstData As DataSet

        Try
            strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], " & _
             "[TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], " & _
             "[ContactID], [AbsentTypeID] FROM [tTransactions] WHERE [TransactionID] = @TransactionID"

            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.AddWithValue("@TransactionID", guidTransactionID)

                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dstData = New DataSet
                        sdaDataAdapter.Fill(dstData)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.GetRecord: Error retrieving data from table ""tTransactions"": " & _
             err.Message, err)
        End Try

        Return dstData
    End Function
    Friend Shared Function GetRecord( _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) As DataSet

        Dim strSQL As String
        Dim dstData As DataSet
        Dim alstWhereColumns As New List(Of String)

        Try
            strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], " & _
             "[TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], " & _
             "[ContactID], [AbsentTypeID] FROM [tTransactions]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                alstWhereColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If alstWhereColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(alstWhereColumns.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        dstData = New DataSet
                        sdaDataAdapter.Fill(dstData)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.GetRecord: Error retrieving data from table ""tTransactions"": " & _
             err.Message, err)
        End Try

        Return dstData

    End Function
#End Region

#Region " Select - With connection, no transaction "
    ''' <summary>
    ''' Unfiltered first-row read on the caller's connection. Fill opens a closed connection for the
    ''' read and closes it again, and leaves an open one open.
    ''' </summary>
    Friend Shared Function GetDataRow( _
     ByVal scConnection As SqlClient.SqlConnection _
    ) As DataRow

        Dim strSQL As String
        Dim drwData As DataRow = Nothing

        Try
            strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID] FROM [tTransactions]"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtbData As New DataTable("tTransactions")
                        sdaDataAdapter.Fill(dtbData)

                        If dtbData.Rows.Count > 0 Then
                            drwData = dtbData.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.GetDataRow: Error retrieving data from table ""tTransactions"": " & _
             err.Message, err)
        End Try

        Return drwData

    End Function
    ''' <summary>
    ''' Filtered first-row read on the caller's connection, with the same WHERE building and
    ''' parameter rules as the form without a connection.
    ''' </summary>
    Friend Shared Function GetDataRow( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) As DataRow

        Dim strSQL As String
        Dim drwData As DataRow = Nothing
        Dim alstWhereColumns As New List(Of String)

        Try
            strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID] FROM [tTransactions]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                alstWhereColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If alstWhereColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(alstWhereColumns.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtbData As New DataTable("tTransactions")
                        sdaDataAdapter.Fill(dtbData)

                        If dtbData.Rows.Count > 0 Then
                            drwData = dtbData.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.GetDataRow: Error retrieving data from table ""tTransactions"": " & _
             err.Message, err)
        End Try

        Return drwData

    End Function

    ''' <summary>
    ''' Whole-table read on the caller's connection. Nothing here closes the connection if it was
    ''' already open.
    ''' </summary>
    Friend Shared Function GetDataTable( _
     ByVal scConnection As SqlClient.SqlConnection _
    ) As DataTable

        Dim strSQL As String
        Dim dtbData As DataTable

        Try
            strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID] FROM [tTransactions]"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtbData = New DataTable("tTransactions")
                    sdaDataAdapter.Fill(dtbData)
                End Using
            End Using

        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.GetDataTable: Error retrieving data from table ""tTransactions"": " & _
             err.Message, err)
        End Try

        Return dtbData

    End Function
    ''' <summary>
    ''' Filtered table read on the caller's connection; no parameters means no WHERE and the whole
    ''' table.
    ''' </summary>
    Friend Shared Function GetDataTable( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) As DataTable

        Dim strSQL As String
        Dim dtbData As DataTable
        Dim alstWhereColumns As New List(Of String)

        Try
            strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID] FROM [tTransactions]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                alstWhereColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If alstWhereColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(alstWhereColumns.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtbData = New DataTable("tTransactions")
                    sdaDataAdapter.Fill(dtbData)
                End Using
            End Using

        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.GetDataTable: Error retrieving data from table ""tTransactions"": " & _
             err.Message, err)
        End Try

        Return dtbData

    End Function

    ''' <summary>
    ''' DataSet form on the caller's connection; the filled table is again named "Table".
    ''' </summary>
    Friend Shared Function GetDataSet( _
     ByVal scConnection As SqlClient.SqlConnection _
    ) As DataSet

        Dim strSQL As String
        Dim dstData As DataSet

        Try
            strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID] FROM [tTransactions]"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dstData = New DataSet
                    sdaDataAdapter.Fill(dstData)
                End Using
            End Using

        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.GetDataSet: Error retrieving data from table ""tTransactions"": " & _
             err.Message, err)
        End Try

        Return dstData

    End Function
    ''' <summary>
    ''' Filtered DataSet form on the caller's connection.
    ''' </summary>
    Friend Shared Function GetDataSet( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) As DataSet

        Dim strSQL As String
        Dim dstData As DataSet
        Dim alstWhereColumns As New List(Of String)

        Try
            strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID] FROM [tTransactions]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                alstWhereColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If alstWhereColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(alstWhereColumns.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dstData = New DataSet
                    sdaDataAdapter.Fill(dstData)
                End Using
            End Using

        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.GetDataSet: Error retrieving data from table ""tTransactions"": " & _
             err.Message, err)
        End Try

        Return dstData

    End Function

    ''' <summary>
    ''' Key lookup on the caller's connection. A pending transaction on the connection makes the
    ''' read fail, so inside a transaction use the overload that also takes stTransaction.
    ''' </summary>
    Friend Shared Function GetRecord( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal guidTransactionID As Guid _
    ) As DataSet

        Dim strSQL As String
        Dim dstData As DataSet

        Try
            strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], " & _
             "[TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], " & _
             "[ContactID], [AbsentTypeID] FROM [tTransactions] WHERE [TransactionID] = @TransactionID"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddWithValue("@TransactionID", guidTransactionID)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dstData = New DataSet
                    sdaDataAdapter.Fill(dstData)
                End Using
            End Using

        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.GetRecord: Error retrieving data from table ""tTransactions"": " & _
             err.Message, err)
        End Try

        Return dstData
    End Function
    ''' <summary>
    ''' Parameter-filtered GetRecord on the caller's connection. Its result is identical to the
    ''' filtered GetDataSet on a connection.
    ''' </summary>
    Friend Shared Function GetRecord( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) As DataSet

        Dim strSQL As String
        Dim dstData As DataSet
        Dim alstWhereColumns As New List(Of String)

        Try
            strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], " & _
             "[TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], " & _
             "[ContactID], [AbsentTypeID] FROM [tTransactions]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                alstWhereColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If alstWhereColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(alstWhereColumns.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dstData = New DataSet
                    sdaDataAdapter.Fill(dstData)
                End Using
            End Using

        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.GetRecord: Error retrieving data from table ""tTransactions"": " & _
             err.Message, err)
        End Try

        Return dstData

    End Function
#End Region

#Region " Select - With connection and transaction "
    ''' <summary>
    ''' First-row read inside the caller's transaction. It sees rows the transaction has inserted,
    ''' changed or deleted but not yet committed, which other connections cannot see.
    ''' </summary>
    Friend Shared Function GetDataRow( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction _
    ) As DataRow

        Dim strSQL As String
        Dim drwData As DataRow = Nothing

        Try
            strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID] FROM [tTransactions]"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtbData As New DataTable("tTransactions")
                        sdaDataAdapter.Fill(dtbData)

                        If dtbData.Rows.Count > 0 Then
                            drwData = dtbData.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.GetDataRow: Error retrieving data from table ""tTransactions"": " & _
             err.Message, err)
        End Try

        Return drwData

    End Function
    ''' <summary>
    ''' Filtered first-row read inside the caller's transaction. Parameters follow the same rules as
    ''' in the other filtered reads.
    ''' </summary>
    Friend Shared Function GetDataRow( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) As DataRow

        Dim strSQL As String
        Dim drwData As DataRow = Nothing
        Dim alstWhereColumns As New List(Of String)

        Try
            strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID] FROM [tTransactions]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                alstWhereColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If alstWhereColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(alstWhereColumns.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtbData As New DataTable("tTransactions")
                        sdaDataAdapter.Fill(dtbData)

                        If dtbData.Rows.Count > 0 Then
                            drwData = dtbData.Rows(0)
                        End If
                    End Using
                End Using
            End Using

        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.GetDataRow: Error retrieving data from table ""tTransactions"": " & _
             err.Message, err)
        End Try

        Return drwData

    End Function

    ''' <summary>
    ''' Whole-table read inside the caller's transaction. Depending on the isolation level of
    ''' stTransaction, the read may hold shared locks until Commit or Rollback.
    ''' </summary>
    Friend Shared Function GetDataTable( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction _
    ) As DataTable

        Dim strSQL As String
        Dim dtbData As DataTable

        Try
            strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID] FROM [tTransactions]"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtbData = New DataTable("tTransactions")
                    sdaDataAdapter.Fill(dtbData)
                End Using
            End Using

        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.GetDataTable: Error retrieving data from table ""tTransactions"": " & _
             err.Message, err)
        End Try

        Return dtbData

    End Function
    ''' <summary>
    ''' Filtered table read inside the caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataTable( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) As DataTable

        Dim strSQL As String
        Dim dtbData As DataTable
        Dim alstWhereColumns As New List(Of String)

        Try
            strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID] FROM [tTransactions]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                alstWhereColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If alstWhereColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(alstWhereColumns.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dtbData = New DataTable("tTransactions")
                    sdaDataAdapter.Fill(dtbData)
                End Using
            End Using

        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.GetDataTable: Error retrieving data from table ""tTransactions"": " & _
             err.Message, err)
        End Try

        Return dtbData

    End Function

    ''' <summary>
    ''' DataSet read inside the caller's transaction, filling a table named "Table".
    ''' </summary>
    Friend Shared Function GetDataSet( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction _
    ) As DataSet

        Dim strSQL As String
        Dim dstData As DataSet

        Try
            strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID] FROM [tTransactions]"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dstData = New DataSet
                    sdaDataAdapter.Fill(dstData)
                End Using
            End Using

        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.GetDataSet: Error retrieving data from table ""tTransactions"": " & _
             err.Message, err)
        End Try

        Return dstData

    End Function
    ''' <summary>
    ''' Filtered DataSet read inside the caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataSet( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) As DataSet

        Dim strSQL As String
        Dim dstData As DataSet
        Dim alstWhereColumns As New List(Of String)

        Try
            strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID] FROM [tTransactions]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                alstWhereColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If alstWhereColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(alstWhereColumns.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dstData = New DataSet
                    sdaDataAdapter.Fill(dstData)
                End Using
            End Using

        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.GetDataSet: Error retrieving data from table ""tTransactions"": " & _
             err.Message, err)
        End Try

        Return dstData

    End Function

    ''' <summary>
    ''' Key lookup inside the caller's transaction, so a row inserted earlier in the same
    ''' transaction is found before Commit.
    ''' </summary>
    Friend Shared Function GetRecord(
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal guidTransactionID As Guid _
    ) As DataSet

        Dim strSQL As String
        Dim dstData As DataSet

        Try
            strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], " & _
             "[TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], " & _
             "[ContactID], [AbsentTypeID] FROM [tTransactions] WHERE [TransactionID] = @TransactionID"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddWithValue("@TransactionID", guidTransactionID)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dstData = New DataSet
                    sdaDataAdapter.Fill(dstData)
                End Using
            End Using

        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.GetRecord: Error retrieving data from table ""tTransactions"": " & _
             err.Message, err)
        End Try

        Return dstData
    End Function
    ''' <summary>
    ''' Parameter-filtered GetRecord inside the caller's transaction.
    ''' </summary>
    Friend Shared Function GetRecord(
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) As DataSet

        Dim strSQL As String
        Dim dstData As DataSet
        Dim alstWhereColumns As New List(Of String)

        Try
            strSQL = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], " & _
             "[TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], " & _
             "[ContactID], [AbsentTypeID] FROM [tTransactions]"

            For Each spParam As SqlClient.SqlParameter In aspParams
                alstWhereColumns.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If alstWhereColumns.Count > 0 Then
                strSQL &= " WHERE " & Join(alstWhereColumns.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    dstData = New DataSet
                    sdaDataAdapter.Fill(dstData)
                End Using
            End Using

        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.GetRecord: Error retrieving data from table ""tTransactions"": " & _
             err.Message, err)
        End Try

        Return dstData

    End Function
#End Region

#End Region

#Region " Delete "

#Region " Delete - No connection or transaction supplied "
    ''' <summary>
    ''' Deletes the row with this TransactionID on its own connection. The row count from
    ''' ExecuteNonQuery is discarded, so a key with no row deletes nothing, raises no error, and the
    ''' caller cannot tell whether anything was removed.
    ''' </summary>
    Friend Shared Sub Delete( _
     ByVal guidTransactionID As Guid _
    )

        Dim strSQL As String

        Try
            strSQL = "DELETE FROM [tTransactions] WHERE [TransactionID] = @TransactionID"

            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.AddWithValue("@TransactionID", guidTransactionID)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.Delete: Error deleting data from table ""tTransactions"": " & _
             err.Message, err)
        End Try

    End Sub
#End Region

#Region " Delete - With connection, no transaction "
    ''' <summary>
    ''' Delete on the caller's connection. Like the inserts it uses ExecuteNonQuery, which needs the
    ''' connection already open, and it fails while a transaction is pending on that connection.
    ''' </summary>
    Friend Shared Sub Delete( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal guidTransactionID As Guid _
    )

        Dim strSQL As String

        Try
            strSQL = "DELETE FROM [tTransactions] WHERE [TransactionID] = @TransactionID"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddWithValue("@TransactionID", guidTransactionID)
                scCommand.ExecuteNonQuery()
            End Using

        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.Delete: Error deleting data from table ""tTransactions"": " & _
             err.Message, err)
        End Try

    End Sub
#End Region

#Region " Delete - With connection and transaction "
    ''' <summary>
    ''' Delete inside the caller's transaction. Other connections stop seeing the row only at
    ''' Commit, and Rollback restores it.
    ''' </summary>
    Friend Shared Sub Delete( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal guidTransactionID As Guid _
    )

        Dim strSQL As String

        Try
            strSQL = "DELETE FROM [tTransactions] WHERE [TransactionID] = @TransactionID"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddWithValue("@TransactionID", guidTransactionID)
                scCommand.ExecuteNonQuery()
            End Using

        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.Delete: Error deleting data from table ""tTransactions"": " & _
             err.Message, err)
        End Try

    End Sub
#End Region

#End Region

#Region " FindJobIDs "
    'find the transactionID - used in the timesheet add/edit form
    'returns a GUID
    Friend Shared Function GetJobGuidID(ByVal guidTransactionID As Guid, ByVal decTransactionTypeID As Decimal) As Guid

        ' Works in two steps, each on its own connection. First it reads the time and contact of
        ' guidTransactionID. Then it returns the earliest transaction of decTransactionTypeID for
        ' that contact within one minute either side. No match gives Guid.Empty, so callers must
        ' test for Guid.Empty. A missing source row or a database error raises
        ' ApplicationException.
        Dim strSQL As String
        Dim dtDate As DateTime
        ' ContactID comes back as a decimal and is converted to Long on assignment, e.g. 12D
        ' becomes 12. It is then bound as a bigint parameter in the second query.
        Dim lngContactID As Long
        Dim guidReturn As Guid

        Try

            ' The ORDER BY does not affect the result, since a single key is requested and only
            ' the first row read is used.
            strSQL = "SELECT TransactionDateTime, ContactID FROM tTransactions WHERE " & _
             "(TransactionID = @TransactionID) ORDER BY TransactionDateTime"

            Using scConnection As New SqlClient.SqlConnection(gConnectionString)

                Dim scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scConnection.Open()
                With scCommand.Parameters
                    .AddWithValue("@TransactionID", guidTransactionID).Value = guidTransactionID
                End With
                ' If no row has guidTransactionID, dtDate stays Date.MinValue. Then
                ' dtDate.AddMinutes(-1) in the second query throws ArgumentOutOfRangeException,
                ' and the Catch rethrows that as ApplicationException. A NULL
                ' TransactionDateTime ends the same way, because DBNull cannot be cast to Date.
                Dim reader As SqlClient.SqlDataReader = scCommand.ExecuteReader
                While reader.Read
                    dtDate = reader(0)
                    lngContactID = reader(1)
                    ' Exit While stops after the first row, so at most one row's values are taken.
                    Exit While
                End While
                reader.Close()
            End Using

            ' The inner join drops transactions whose TransactionTypeID has no row in
            ' tTransactionTypes. The source transaction lies inside its own window, so it is
            ' returned when its own type equals decTransactionTypeID.
            strSQL = "SELECT tTransactions.TransactionID FROM tTransactions INNER JOIN tTransactionTypes ON " & _
             "tTransactions.TransactionTypeID = tTransactionTypes.TransactionTypeID WHERE " & _
             "(TransactionDateTime BETWEEN @DateFrom AND @DateTo) AND " & _
             "(ContactID = @ContactID) AND (tTransactionTypes.TransactionTypeID = @TransactionTypeID) ORDER BY TransactionDateTime"

            ' These reads run outside any caller transaction. Under the default READ COMMITTED
            ' isolation they can wait on rows locked by a transaction that is still open on
            ' another connection. A timeout here also raises ApplicationException.
            Using scConnection As New SqlClient.SqlConnection(gConnectionString)

                Dim scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scConnection.Open()
                With scCommand.Parameters
                    .AddWithValue("@ContactID", lngContactID).Value = lngContactID
                    .AddWithValue("@TransactionTypeID", decTransactionTypeID).Value = decTransactionTypeID
                    ' BETWEEN includes both ends. A source at 08:30:00 searches 08:29:00 to
                    ' 08:31:00, so a row at 08:31:00 matches and one at 08:31:01 does not.
                    .AddWithValue("@DateFrom", dtDate.AddMinutes(-1))
                    .AddWithValue("@DateTo", dtDate.AddMinutes(1))
                End With
                Dim reader As SqlClient.SqlDataReader = scCommand.ExecuteReader
                While reader.Read
                    ' ORDER BY TransactionDateTime together with Exit While keeps the earliest row
                    ' in the window, even when it lies before the source time.
                    guidReturn = reader(0)
                    Exit While
                End While
                reader.Close()
            End Using
        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.GetJobGuidID: Error retrieving data from table ""tTransactions"": " & _
             err.Message, err)
        End Try

        Return guidReturn
    End Function
    'used in the main menu to check the status of the contact
    Friend Shared Function GetTransactionGuidID(ByVal guidTransactionID As Guid, ByVal decTransactionTypeID As Decimal) As Guid

        ' Same two-step lookup and the same inclusive one-minute window as GetJobGuidID, with
        ' Guid.Empty on no match and ApplicationException on failure. There is no join to
        ' tTransactionTypes and no ORDER BY, so when several rows match, which one is read first is
        ' not fixed.
        Dim strSQL As String
        ' The locals start at their defaults, so a missing source row or a NULL time fails in the
        ' second query in the same way as in GetJobGuidID.
        Dim dtDate As DateTime
        Dim lngContactID As Long
        Dim guidReturn As Guid

        Try
            strSQL = "SELECT TransactionDateTime, ContactID FROM tTransactions WHERE " & _
             "(TransactionID = @TransactionID) ORDER BY TransactionDateTime"

            Using scConnection As New SqlClient.SqlConnection(gConnectionString)

                Dim scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scConnection.Open()
                With scCommand.Parameters
                    ' AddWithValue binds the Guid as uniqueidentifier; assigning .Value afterwards
                    ' sets the same value again.
                    .AddWithValue("@TransactionID", guidTransactionID).Value = guidTransactionID
                End With
                Dim reader As SqlClient.SqlDataReader = scCommand.ExecuteReader
                While reader.Read
                    dtDate = reader(0)
                    lngContactID = reader(1)
                    Exit While
                End While
                reader.Close()
            End Using

            'get the tranasaction id based on the transaction date and type and contact ID
            strSQL = "SELECT TransactionID FROM tTransactions WHERE " & _
             "(TransactionTypeID = @TransactionTypeID) AND (ContactID = @ContactID) AND " & _
             "(TransactionDateTime BETWEEN @DateFrom AND @DateTo) "

            ' The second query runs on a fresh connection and filters on TransactionTypeID
            ' directly. Unlike GetJobGuidID, a type with no tTransactionTypes row can still match.
            Using scConnection As New SqlClient.SqlConnection(gConnectionString)

                Dim scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scConnection.Open()
                With scCommand.Parameters
                    .AddWithValue("@TransactionTypeID", decTransactionTypeID).Value = decTransactionTypeID
                    .AddWithValue("@ContactID", lngContactID).Value = lngContactID
                    ' The window is inclusive: a source at 17:00:00 accepts rows from 16:59:00
                    ' through 17:01:00. The source row matches itself if its type equals
                    ' decTransactionTypeID.
                    .AddWithValue("@DateFrom", dtDate.AddMinutes(-1))
                    .AddWithValue("@DateTo", dtDate.AddMinutes(1))
                End With
                Dim reader As SqlClient.SqlDataReader = scCommand.ExecuteReader
                While reader.Read
                    ' The first row read wins, and the loop stops there.
                    guidReturn = reader(0)
                    Exit While
                End While
                reader.Close()
            End Using
        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.GetTransactionGuidID: Error retrieving data from table ""tTransactions"": " & _
             err.Message, err)
        End Try

        Return guidReturn
    End Function
    'gets the end transaction for a workshop job
    Friend Shared Function GetTransactionEndJobGuidID(ByVal guidTransactionID As Guid, ByVal decTransactionTypeID As Decimal, ByVal decJobID As Decimal) As Guid

        ' Finds a transaction of decTransactionTypeID for the same contact that is linked to
        ' decJobID through tlnkJobTransactions. The search runs from the source time to 24 hours
        ' later, both ends included: a source at 22:00 searches until 22:00 the next day. There is
        ' no ORDER BY, so with several matches the one returned is not fixed. No match gives
        ' Guid.Empty; a failure raises ApplicationException.
        Dim strSQL As String
        ' If no row has guidTransactionID, dtDate stays Date.MinValue. AddHours(24) does not fail
        ' on that value, but 0001-01-01 is outside the range of SQL datetime, so running the
        ' second query throws and the caller gets ApplicationException.
        Dim dtDate As DateTime
        Dim lngContactID As Long
        Dim guidReturn As Guid

        Try
            strSQL = "SELECT TransactionDateTime, ContactID FROM tTransactions WHERE " & _
             "(TransactionID = @TransactionID) ORDER BY TransactionDateTime"

            Using scConnection As New SqlClient.SqlConnection(gConnectionString)

                Dim scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scConnection.Open()
                With scCommand.Parameters
                    .AddWithValue("@TransactionID", guidTransactionID).Value = guidTransactionID
                End With
                Dim reader As SqlClient.SqlDataReader = scCommand.ExecuteReader
                While reader.Read
                    dtDate = reader(0)
                    lngContactID = reader(1)
                    Exit While
                End While
                reader.Close()
            End Using

            'get the tranasaction id based on the transaction date and type and contact ID
            strSQL = "SELECT tTransactions.TransactionID FROM tTransactions INNER JOIN tlnkJobTransactions " & _
             "ON tTransactions.TransactionID = tlnkJobTransactions.TransactionID WHERE " & _
             "(tTransactions.TransactionTypeID = @TransactionTypeID) AND " & _
             "(tTransactions.ContactID = @ContactID) AND " & _
             "(tlnkJobTransactions.JobID = @JobID) AND " & _
             "(tTransactions.TransactionDateTime BETWEEN @DateFrom AND @DateTo) "

            ' The join keeps only transactions listed in tlnkJobTransactions under @JobID. A
            ' transaction linked to the job twice appears twice, but both rows carry the same
            ' Guid.
            Using scConnection As New SqlClient.SqlConnection(gConnectionString)

                Dim scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scConnection.Open()
                With scCommand.Parameters
                    .AddWithValue("@TransactionTypeID", decTransactionTypeID).Value = decTransactionTypeID
                    .AddWithValue("@ContactID", lngContactID).Value = lngContactID
                    .AddWithValue("@JobID", decJobID).Value = decJobID
                    ' The window starts at the source time itself, so no earlier transaction is
                    ' considered. The source matches itself only if it has the requested type and
                    ' is linked to decJobID.
                    .AddWithValue("@DateFrom", dtDate)
                    .AddWithValue("@DateTo", dtDate.AddHours(24))
                End With
                Dim reader As SqlClient.SqlDataReader = scCommand.ExecuteReader
                While reader.Read
                    ' Only the first row read is kept, and the loop exits.
                    guidReturn = reader(0)
                    Exit While
                End While
                reader.Close()
            End Using
        Catch err As Exception
            Throw New ApplicationException( _
             "clsDbtTransactions.GetTransactionEndJobGuidID: Error retrieving data from table ""tTransactions"": " & _
             err.Message, err)
        End Try

        Return guidReturn
    End Function
#End Region

End Class
