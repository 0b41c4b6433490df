Option Explicit On
Option Strict On

Imports System.Data.SqlClient

''' =========================================================================
''' Class:	clstDigitalOutput
''' <summary>	Class to handle operations on table "tDigitalOutput".	</summary>
''' =========================================================================
Friend NotInheritable Class clstDigitalOutput

#Region "Insert Methods"

    ''' =====================================================================
    ''' Function:	Insert
    ''' <summary>
    ''' Inserts a record into the table "tDigitalOutput".
    ''' Creates and manages its own connection.
    ''' [TriggerID] is assumed to be an autoincrementing field, whose
    ''' value is returned from this function.
    ''' </summary>
    ''' <param name="strTriggerName">[TriggerName] (varchar)</param>
    ''' <param name="blnTriggerState">[TriggerState] (bit)</param>
    ''' <param name="blnTriggerIsActive">[TriggerIsActive] (bit)</param>
    ''' <param name="decTriggerOrder">[TriggerOrder] (decimal)</param>
    ''' <returns>[TriggerID] (decimal)</returns>
    ''' =====================================================================
    Friend Shared Function Insert( _
        ByVal strTriggerName As String, _
        ByVal blnTriggerState As Boolean, _
        ByVal blnTriggerIsActive As Boolean, _
        ByVal decTriggerOrder As Decimal _
        ) As Decimal

        ' Runs the insert and then reads the new key on the same connection, which is opened
        ' from gConnectionString. Any failure, from opening the connection to reading the key,
        ' is rethrown as ApplicationException. Its message starts with
        ' "clstDigitalOutput.Insert:" and its InnerException holds the original error.
        Dim strSQL As String
        Dim scConnection As SqlConnection
        Dim scCommand As SqlCommand
        Dim scCommandGetID As SqlCommand

        Try
            strSQL = "INSERT INTO [tDigitalOutput] ([TriggerName], [TriggerState], [TriggerIsActive], [TriggerOrder]) VALUES (@TriggerName, @TriggerState, @TriggerIsActive, @TriggerOrder)"

            scConnection = New SqlConnection(gConnectionString)
            scConnection.Open()

            scCommand = New SqlCommand(strSQL, scConnection)

            With scCommand
                ' If strTriggerName is Nothing, @TriggerName gets no value. SqlClient treats
                ' that as a parameter that was not supplied, and the insert fails. Without a
                ' declared size, the varchar length is taken from the value.
                .Parameters.Add("@TriggerName", SqlDbType.VarChar).Value = CType(strTriggerName, String)
                .Parameters.Add("@TriggerState", SqlDbType.Bit).Value = CType(blnTriggerState, Boolean)
                .Parameters.Add("@TriggerIsActive", SqlDbType.Bit).Value = CType(blnTriggerIsActive, Boolean)
                .Parameters.Add("@TriggerOrder", SqlDbType.Decimal).Value = CType(decTriggerOrder, Decimal)
                .ExecuteNonQuery()
            End With ' scCommand

            ' @@Identity gives the last identity value created in this session, so it has to
            ' run on the same open connection and only after ExecuteNonQuery has finished. On
            ' a new connection, or before the insert, it would not return this row's key.
            scCommandGetID = New SqlCommand("SELECT @@Identity", scConnection)

            ' Assigning to the function name sets the return value. @@Identity comes back as a
            ' numeric value, so it is read as Decimal. If the insert created no identity value
            ' the result is DBNull, the cast throws, and the Catch reports that as an insert
            ' error.
            insert = CType(scCommandGetID.ExecuteScalar(), Decimal)

            ' Close is reached only on success. On failure the connection is closed by the
            ' Dispose in Finally instead.
            scConnection.Close()

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.Insert: " & _
                "Error inserting record to table ""tDigitalOutput"": ", _
                exc.Message), exc)

        Finally
            ' VB starts the locals as Nothing, so each check skips an object that was never
            ' created because an earlier step threw. The commands are disposed before the
            ' connection they use.
            If (Not (scCommandGetID Is Nothing)) Then
                scCommandGetID.Dispose()
            End If
            If (Not (scCommand Is Nothing)) Then
                scCommand.Dispose()
            End If
            If (Not (scConnection Is Nothing)) Then
                scConnection.Dispose()
            End If
        End Try ' Try...Catch...Finally

    End Function ' Insert() As Decimal

    ''' =====================================================================
    ''' Sub:		Insert
    ''' <summary>
    ''' Inserts a record into the table "tDigitalOutput".
    ''' Creates and manages its own connection.
    ''' [TriggerID] is an identity column, written under IDENTITY_INSERT.
    ''' </summary>
    ''' <param name="decTriggerID">[TriggerID] (decimal)</param>
    ''' <param name="strTriggerName">[TriggerName] (varchar)</param>
    ''' <param name="blnTriggerState">[TriggerState] (bit)</param>
    ''' <param name="blnTriggerIsActive">[TriggerIsActive] (bit)</param>
    ''' <param name="decTriggerOrder">[TriggerOrder] (decimal)</param>
    ''' =====================================================================
    Friend Shared Sub Insert( _
        ByVal decTriggerID As Decimal, _
        ByVal strTriggerName As String, _
        ByVal blnTriggerState As Boolean, _
        ByVal blnTriggerIsActive As Boolean, _
        ByVal decTriggerOrder As Decimal _
        )

        ' The caller supplies TriggerID, so no key is read back. If the ID is already taken,
        ' the insert fails at ExecuteNonQuery and the Catch reports it as an insert error.
        Dim strSQL As String
        Dim scConnection As SqlConnection
        Dim scCommand As SqlCommand

        Try
            strSQL = "INSERT INTO [tDigitalOutput] ([TriggerID], [TriggerName], [TriggerState], [TriggerIsActive], [TriggerOrder]) VALUES (@TriggerID, @TriggerName, @TriggerState, @TriggerIsActive, @TriggerOrder)"

            scConnection = New SqlConnection(gConnectionString)
            scConnection.Open()

            scCommand = New SqlCommand("SET IDENTITY_INSERT [tDigitalOutput] ON; " & strSQL & "; SET IDENTITY_INSERT [tDigitalOutput] OFF", scConnection)

            With scCommand
                ' The ID is passed through as a Decimal parameter, with the same type as the
                ' value sent for TriggerOrder.
                .Parameters.Add("@TriggerID", SqlDbType.Decimal).Value = CType(decTriggerID, Decimal)
                .Parameters.Add("@TriggerName", SqlDbType.VarChar).Value = CType(strTriggerName, String)
                .Parameters.Add("@TriggerState", SqlDbType.Bit).Value = CType(blnTriggerState, Boolean)
                .Parameters.Add("@TriggerIsActive", SqlDbType.Bit).Value = CType(blnTriggerIsActive, Boolean)
                .Parameters.Add("@TriggerOrder", SqlDbType.Decimal).Value = CType(decTriggerOrder, Decimal)
                .ExecuteNonQuery()
            End With ' scCommand

            ' Only reached on success. If the insert fails, Finally still disposes the
            ' connection, which closes it.
            scConnection.Close()

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.Insert: " & _
                "Error inserting record to table ""tDigitalOutput"": ", _
                exc.Message), exc)

        Finally
            ' The command is disposed before the connection. A connection that failed to open
            ' is still disposed, because it was already assigned.
            If (Not (scCommand Is Nothing)) Then
                scCommand.Dispose()
            End If
            If (Not (scConnection Is Nothing)) Then
                scConnection.Dispose()
            End If
        End Try ' Try...Catch...Finally

    End Sub ' Insert

    ''' =====================================================================
    ''' Function:	Insert
    ''' <summary>
    ''' Inserts a record into the table "tDigitalOutput".
    ''' Assumes that a connection is already open, and will remain open
    ''' after execution returns back to the caller.
    ''' [TriggerID] is assumed to be an autoincrementing field, whose
    ''' value is returned from this function.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object.</param>
    ''' <param name="strTriggerName">[TriggerName] (varchar)</param>
    ''' <param name="blnTriggerState">[TriggerState] (bit)</param>
    ''' <param name="blnTriggerIsActive">[TriggerIsActive] (bit)</param>
    ''' <param name="decTriggerOrder">[TriggerOrder] (decimal)</param>
    ''' <returns>[TriggerID] (decimal)</returns>
    ''' =====================================================================
    Friend Shared Function Insert( _
        ByVal scConnection As SqlConnection, _
        ByVal strTriggerName As String, _
        ByVal blnTriggerState As Boolean, _
        ByVal blnTriggerIsActive As Boolean, _
        ByVal decTriggerOrder As Decimal _
        ) As Decimal

        ' The caller owns scConnection. It must already be open, and this method neither
        ' closes nor disposes it; only the two commands are disposed. No transaction is
        ' attached to the commands, so this overload fails on a connection that has a pending
        ' SqlTransaction. Use the transaction overload in that case.
        Dim strSQL As String
        Dim scCommand As SqlCommand
        Dim scCommandGetID As SqlCommand

        Try
            ' This is the same INSERT as the self-connected overload. The difference is that
            ' scConnection must already be open, because ExecuteNonQuery does not open it.
            strSQL = "INSERT INTO [tDigitalOutput] ([TriggerName], [TriggerState], [TriggerIsActive], [TriggerOrder]) VALUES (@TriggerName, @TriggerState, @TriggerIsActive, @TriggerOrder)"

            scCommand = New SqlCommand(strSQL, scConnection)

            With scCommand
                .Parameters.Add("@TriggerName", SqlDbType.VarChar).Value = CType(strTriggerName, String)
                .Parameters.Add("@TriggerState", SqlDbType.Bit).Value = CType(blnTriggerState, Boolean)
                .Parameters.Add("@TriggerIsActive", SqlDbType.Bit).Value = CType(blnTriggerIsActive, Boolean)
                .Parameters.Add("@TriggerOrder", SqlDbType.Decimal).Value = CType(decTriggerOrder, Decimal)
                .ExecuteNonQuery()
            End With ' scCommand

            ' This command shares scConnection with the insert just run, so @@Identity reads
            ' the key from this session's insert and not from another connection.
            scCommandGetID = New SqlCommand("SELECT @@Identity", scConnection)

            ' The key is taken from the caller's session. Any identity generated on this
            ' connection after ExecuteNonQuery and before this query would be returned
            ' instead.
            insert = CType(scCommandGetID.ExecuteScalar(), Decimal)

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.Insert: " & _
                "Error inserting record to table ""tDigitalOutput"": ", _
                exc.Message), exc)

        Finally
            ' Only the commands created here are disposed; scConnection stays open for the
            ' caller.
            If (Not (scCommandGetID Is Nothing)) Then
                scCommandGetID.Dispose()
            End If
            If (Not (scCommand Is Nothing)) Then
                scCommand.Dispose()
            End If
        End Try ' Try...Catch...Finally

    End Function ' Insert() As Decimal

    ''' =====================================================================
    ''' Sub:		Insert
    ''' <summary>
    ''' Inserts a record into the table "tDigitalOutput".
    ''' Assumes that a connection is already open, and will remain open
    ''' after execution returns back to the caller.
    ''' [TriggerID] is assumed not to be an autoincrementing field.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object.</param>
    ''' <param name="decTriggerID">[TriggerID] (decimal)</param>
    ''' <param name="strTriggerName">[TriggerName] (varchar)</param>
    ''' <param name="blnTriggerState">[TriggerState] (bit)</param>
    ''' <param name="blnTriggerIsActive">[TriggerIsActive] (bit)</param>
    ''' <param name="decTriggerOrder">[TriggerOrder] (decimal)</param>
    ''' =====================================================================
    Friend Shared Sub Insert( _
        ByVal scConnection As SqlConnection, _
        ByVal decTriggerID As Decimal, _
        ByVal strTriggerName As String, _
        ByVal blnTriggerState As Boolean, _
        ByVal blnTriggerIsActive As Boolean, _
        ByVal decTriggerOrder As Decimal _
        )

        ' Using disposes the command even when ExecuteNonQuery throws. scConnection is left
        ' open and still belongs to the caller.
        Dim strSQL As String

        Try
            ' TriggerID is listed explicitly, so the caller decides the key value and the
            ' method returns nothing.
            strSQL = "INSERT INTO [tDigitalOutput] ([TriggerID], [TriggerName], [TriggerState], [TriggerIsActive], [TriggerOrder]) VALUES (@TriggerID, @TriggerName, @TriggerState, @TriggerIsActive, @TriggerOrder)"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                With scCommand
                    .Parameters.Add("@TriggerID", SqlDbType.Decimal).Value = CType(decTriggerID, Decimal)
                    .Parameters.Add("@TriggerName", SqlDbType.VarChar).Value = CType(strTriggerName, String)
                    .Parameters.Add("@TriggerState", SqlDbType.Bit).Value = CType(blnTriggerState, Boolean)
                    .Parameters.Add("@TriggerIsActive", SqlDbType.Bit).Value = CType(blnTriggerIsActive, Boolean)
                    .Parameters.Add("@TriggerOrder", SqlDbType.Decimal).Value = CType(decTriggerOrder, Decimal)
                    ' The number of affected rows is discarded. A constraint violation
                    ' surfaces as an exception, which the Catch wraps.
                    .ExecuteNonQuery()
                End With ' scCommand
            End Using

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.Insert: " & _
                "Error inserting record to table ""tDigitalOutput"": ", _
                exc.Message), exc)
        End Try ' Try...Catch

    End Sub ' Insert

    ''' =====================================================================
    ''' Function:	Insert
    ''' <summary>
    ''' Inserts a record into the table "tDigitalOutput".
    ''' Assumes that a connection is already open and a transaction has
    ''' begun, and that both the connection and transaction will remain open
    ''' after execution returns back to the caller.
    ''' [TriggerID] is assumed to be an autoincrementing field, whose
    ''' value is returned from this function.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object.</param>
    ''' <param name="stTransaction">An open SqlTransaction object.</param>
    ''' <param name="strTriggerName">[TriggerName] (varchar)</param>
    ''' <param name="blnTriggerState">[TriggerState] (bit)</param>
    ''' <param name="blnTriggerIsActive">[TriggerIsActive] (bit)</param>
    ''' <param name="decTriggerOrder">[TriggerOrder] (decimal)</param>
    ''' <returns>[TriggerID] (decimal)</returns>
    ''' =====================================================================
    Friend Shared Function Insert( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal strTriggerName As String, _
        ByVal blnTriggerState As Boolean, _
        ByVal blnTriggerIsActive As Boolean, _
        ByVal decTriggerOrder As Decimal _
        ) As Decimal

        ' Both commands are given stTransaction because SqlClient will not run a command on a
        ' connection that has a pending local transaction unless the command carries that
        ' transaction. Nothing is committed here. If the caller rolls back, the row is gone
        ' even though its key has already been returned.
        Dim strSQL As String
        Dim scCommand As SqlCommand
        Dim scCommandGetID As SqlCommand

        Try
            ' The row exists only inside stTransaction until the caller commits. Other
            ' connections may not see it, or may block on it, depending on their isolation
            ' level.
            strSQL = "INSERT INTO [tDigitalOutput] ([TriggerName], [TriggerState], [TriggerIsActive], [TriggerOrder]) VALUES (@TriggerName, @TriggerState, @TriggerIsActive, @TriggerOrder)"

            ' The three-argument constructor attaches the transaction to the command. Without
            ' it the command would fail on this connection.
            scCommand = New SqlCommand(strSQL, scConnection, stTransaction)

            With scCommand
                .Parameters.Add("@TriggerName", SqlDbType.VarChar).Value = CType(strTriggerName, String)
                .Parameters.Add("@TriggerState", SqlDbType.Bit).Value = CType(blnTriggerState, Boolean)
                .Parameters.Add("@TriggerIsActive", SqlDbType.Bit).Value = CType(blnTriggerIsActive, Boolean)
                .Parameters.Add("@TriggerOrder", SqlDbType.Decimal).Value = CType(decTriggerOrder, Decimal)
                .ExecuteNonQuery()
            End With ' scCommand

            ' The identity query carries stTransaction as well. It runs in the same session
            ' and transaction as the insert, so it returns the key of the row just added.
            scCommandGetID = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)

            insert = CType(scCommandGetID.ExecuteScalar(), Decimal)

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.Insert: " & _
                "Error inserting record to table ""tDigitalOutput"": ", _
                exc.Message), exc)

        Finally
            ' Only the commands are disposed; the connection and the transaction remain with
            ' the caller.
            If (Not (scCommandGetID Is Nothing)) Then
                scCommandGetID.Dispose()
            End If
            If (Not (scCommand Is Nothing)) Then
                scCommand.Dispose()
            End If
        End Try ' Try...Catch...Finally

    End Function ' Insert() As Decimal

    ''' =====================================================================
    ''' Sub:		Insert
    ''' <summary>
    ''' Inserts a record into the table "tDigitalOutput".
    ''' Assumes that a connection is already open and a transaction has
    ''' begun, and that both the connection and transaction will remain open
    ''' after execution returns back to the caller.
    ''' [TriggerID] is assumed not to be an autoincrementing field.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object.</param>
    ''' <param name="stTransaction">An open SqlTransaction object.</param>
    ''' <param name="decTriggerID">[TriggerID] (decimal)</param>
    ''' <param name="strTriggerName">[TriggerName] (varchar)</param>
    ''' <param name="blnTriggerState">[TriggerState] (bit)</param>
    ''' <param name="blnTriggerIsActive">[TriggerIsActive] (bit)</param>
    ''' <param name="decTriggerOrder">[TriggerOrder] (decimal)</param>
    ''' =====================================================================
    Friend Shared Sub Insert( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal decTriggerID As Decimal, _
        ByVal strTriggerName As String, _
        ByVal blnTriggerState As Boolean, _
        ByVal blnTriggerIsActive As Boolean, _
        ByVal decTriggerOrder As Decimal _
        )

        ' Runs inside stTransaction with a caller-supplied TriggerID. A rollback by the caller
        ' removes the row again, and a failure leaves the caller to decide between rollback
        ' and commit.
        Dim strSQL As String

        Try
            strSQL = "INSERT INTO [tDigitalOutput] ([TriggerID], [TriggerName], [TriggerState], [TriggerIsActive], [TriggerOrder]) VALUES (@TriggerID, @TriggerName, @TriggerState, @TriggerIsActive, @TriggerOrder)"

            ' Using disposes the command when the insert completes or fails. The transaction
            ' stays open.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                With scCommand
                    .Parameters.Add("@TriggerID", SqlDbType.Decimal).Value = CType(decTriggerID, Decimal)
                    .Parameters.Add("@TriggerName", SqlDbType.VarChar).Value = CType(strTriggerName, String)
                    .Parameters.Add("@TriggerState", SqlDbType.Bit).Value = CType(blnTriggerState, Boolean)
                    .Parameters.Add("@TriggerIsActive", SqlDbType.Bit).Value = CType(blnTriggerIsActive, Boolean)
                    .Parameters.Add("@TriggerOrder", SqlDbType.Decimal).Value = CType(decTriggerOrder, Decimal)
                    ' Like the other inserts, this reports errors only by exception; the
                    ' number of affected rows is not checked.
                    .ExecuteNonQuery()
                End With ' scCommand
            End Using

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.Insert: " & _
                "Error inserting record to table ""tDigitalOutput"": ", _
                exc.Message), exc)
        End Try ' Try...Catch

    End Sub ' Insert


#End Region ' "Insert Methods"

#Region "Update Methods"

    ''' =====================================================================
    ''' Sub:		Update
    ''' <summary>
    ''' Updates a record in the table "tDigitalOutput".
    ''' Creates and manages its own connection.
    ''' </summary>
    ''' <param name="decTriggerID">[TriggerID] (decimal)</param>
    ''' <param name="strTriggerName">[TriggerName] (varchar)</param>
    ''' <param name="blnTriggerState">[TriggerState] (bit)</param>
    ''' <param name="blnTriggerIsActive">[TriggerIsActive] (bit)</param>
    ''' <param name="decTriggerOrder">[TriggerOrder] (decimal)</param>
    ''' =====================================================================
    Friend Shared Sub Update( _
        ByVal decTriggerID As Decimal, _
        ByVal strTriggerName As String, _
        ByVal blnTriggerState As Boolean, _
        ByVal blnTriggerIsActive As Boolean, _
        ByVal decTriggerOrder As Decimal _
        )

        ' This method reads the row by TriggerID into a DataTable, overwrites every column and
        ' lets SqlCommandBuilder write it back. The builder can only generate an UPDATE if the
        ' SELECT returns key column information, so the key column must stay in the SELECT
        ' list.
        Dim strSQL As String
        Dim scConnection As SqlConnection
        Dim scCommand As SqlCommand
        Dim sdaDataAdapter As SqlDataAdapter
        Dim scbCommandBuilder As SqlCommandBuilder
        Dim dt As DataTable

        Try
            ' All five columns are selected so that the builder can map each of them. The key
            ' column in the select list is what allows the UPDATE to be generated.
            strSQL = "SELECT [TriggerID], [TriggerName], [TriggerState], [TriggerIsActive], [TriggerOrder] FROM [tDigitalOutput] WHERE [TriggerID] = @TriggerID"

            scConnection = New SqlConnection(gConnectionString)
            scConnection.Open()

            scCommand = New SqlCommand(strSQL, scConnection)

            With scCommand
                ' AddWithValue infers decimal from the Decimal argument, which matches the
                ' TriggerID column as declared in the parameter docs.
                .Parameters.AddWithValue("@TriggerID", CType(decTriggerID, Decimal))
            End With ' scCommand

            sdaDataAdapter = New SqlDataAdapter(scCommand)
            ' The builder hooks into the adapter and creates the UPDATE text when
            ' sdaDataAdapter.Update runs, so it must not be disposed before then. With its
            ' default options the generated WHERE compares the original value of every
            ' searchable column. If the row changed between Fill and Update, no row matches
            ' and Update throws DBConcurrencyException, which the Catch wraps.
            scbCommandBuilder = New SqlCommandBuilder(sdaDataAdapter)
            dt = New DataTable("tDigitalOutput")

            ' Fill loads the rows with their original values. The generated UPDATE compares
            ' against these values.
            sdaDataAdapter.Fill(dt)

            ' Only Rows(0) is changed. The filter is on TriggerID, so at most one row is
            ' expected.
            If (dt.Rows.Count > 0) Then
                ' TriggerID is set back to the value it was read with. The generated WHERE
                ' matches on the original values, so the fetched row is still the one updated.
                dt.Rows(0)("TriggerID") = CType(decTriggerID, Decimal)
                dt.Rows(0)("TriggerName") = CType(strTriggerName, String)
                dt.Rows(0)("TriggerState") = CType(blnTriggerState, Boolean)
                dt.Rows(0)("TriggerIsActive") = CType(blnTriggerIsActive, Boolean)
                dt.Rows(0)("TriggerOrder") = CType(decTriggerOrder, Decimal)
                ' Update writes only rows whose state is Modified. Assigning the columns above
                ' is what puts Rows(0) into that state.
                sdaDataAdapter.Update(dt)
            Else
                ' This is thrown inside the Try, so the Catch wraps it. The caller sees
                ' "clstDigitalOutput.Update: Error updating record in table "tDigitalOutput":
                ' Record not found in table "tDigitalOutput".", and InnerException holds this
                ' exception.
                Throw New ApplicationException("Record not found in table ""tDigitalOutput"".")
            End If

            ' Reached only on success. Otherwise Finally disposes the connection.
            scConnection.Close()

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.Update: " & _
                "Error updating record in table ""tDigitalOutput"": ", _
                exc.Message), exc)

        Finally
            ' The builder and adapter are released before the command and connection they
            ' refer to.
            If (Not (scbCommandBuilder Is Nothing)) Then
                scbCommandBuilder.Dispose()
            End If
            If (Not (sdaDataAdapter Is Nothing)) Then
                sdaDataAdapter.Dispose()
            End If
            If (Not (scCommand Is Nothing)) Then
                scCommand.Dispose()
            End If
            If (Not (scConnection Is Nothing)) Then
                scConnection.Dispose()
            End If
        End Try ' Try...Catch...Finally

    End Sub ' Update

    ''' =====================================================================
    ''' Sub:		Update
    ''' <summary>
    ''' Updates a record in the table "tDigitalOutput".
    ''' Creates and manages its own connection.
    ''' </summary>
    ''' <param name="decTriggerID">Value for criterion.</param>
    ''' <param name="aspParams">
    '''  ParamArray of SqlParameters for the fields to be updated, in the
    '''  "tDigitalOutput" table.
    ''' </param>
    ''' =====================================================================
    Friend Shared Sub Update( _
        ByVal decTriggerID As Decimal, _
        ByVal ParamArray aspParams() As SqlParameter _
        )

        ' Only the columns named in aspParams change. Every other column keeps the value just
        ' read, so the UPDATE writes back what was already there. The parameters are only read
        ' for their names and values; they are never added to a command.
        Dim strSQL As String
        Dim scConnection As SqlConnection
        Dim scCommand As SqlCommand
        Dim sdaDataAdapter As SqlDataAdapter
        Dim scbCommandBuilder As SqlCommandBuilder
        Dim dt As DataTable
        Dim pr As SqlParameter

        Try
            ' The same select as in the typed overload, so every column is available for the
            ' names in aspParams.
            strSQL = "SELECT [TriggerID], [TriggerName], [TriggerState], [TriggerIsActive], [TriggerOrder] FROM [tDigitalOutput] WHERE [TriggerID] = @TriggerID"

            scConnection = New SqlConnection(gConnectionString)
            scConnection.Open()

            scCommand = New SqlCommand(strSQL, scConnection)

            With scCommand
                ' Only the key is a real query parameter. The values from aspParams are copied
                ' into the DataRow, not bound to this command.
                .Parameters.AddWithValue("@TriggerID", CType(decTriggerID, Decimal))
            End With ' scCommand

            sdaDataAdapter = New SqlDataAdapter(scCommand)
            scbCommandBuilder = New SqlCommandBuilder(sdaDataAdapter)
            dt = New DataTable("tDigitalOutput")

            sdaDataAdapter.Fill(dt)

            ' With zero rows nothing is copied and the not-found exception below is raised
            ' instead.
            If (dt.Rows.Count > 0) Then
                ' Update each value in ParamArray aspParams:
                For Each pr In aspParams
                    ' A DataRow column cannot be set to Nothing, so Nothing is turned into
                    ' DBNull. A value that is already DBNull is stored as it is.
                    If (pr.Value Is Nothing) Then
                        ' Trim removes '@' from both ends, so "@TriggerName" addresses the
                        ' column "TriggerName". A name that matches no column throws
                        ' ArgumentException, which the Catch reports as an update error. If a
                        ' column is named twice, the later parameter wins.
                        dt.Rows(0)(pr.ParameterName.Trim("@"c)) = DBNull.Value
                    Else
                        dt.Rows(0)(pr.ParameterName.Trim("@"c)) = pr.Value
                    End If
                Next ' ParamArray aspParams

                ' If aspParams is empty the row stays Unchanged and Update sends nothing to
                ' the server. A missing TriggerID still raises the not-found error before this
                ' point.
                sdaDataAdapter.Update(dt)
            Else
                Throw New ApplicationException("Record not found in table ""tDigitalOutput"".")
            End If

            ' Reached only when the row was found and written.
            scConnection.Close()

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.Update: " & _
                "Error updating record in table ""tDigitalOutput"": ", _
                exc.Message), exc)

        Finally
            If (Not (scbCommandBuilder Is Nothing)) Then
                scbCommandBuilder.Dispose()
            End If
            If (Not (sdaDataAdapter Is Nothing)) Then
                sdaDataAdapter.Dispose()
            End If
            If (Not (scCommand Is Nothing)) Then
                scCommand.Dispose()
            End If
            If (Not (scConnection Is Nothing)) Then
                scConnection.Dispose()
            End If
        End Try ' Try...Catch...Finally

    End Sub ' Update

    ''' =====================================================================
    ''' Sub:		Update
    ''' <summary>
    ''' Updates a record in the table "tDigitalOutput".
    ''' Assumes that a connection is already open, and will remain open
    ''' after execution returns back to the caller.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object.</param>
    ''' <param name="decTriggerID">[TriggerID] (decimal)</param>
    ''' <param name="strTriggerName">[TriggerName] (varchar)</param>
    ''' <param name="blnTriggerState">[TriggerState] (bit)</param>
    ''' <param name="blnTriggerIsActive">[TriggerIsActive] (bit)</param>
    ''' <param name="decTriggerOrder">[TriggerOrder] (decimal)</param>
    ''' =====================================================================
    Friend Shared Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal decTriggerID As Decimal, _
        ByVal strTriggerName As String, _
        ByVal blnTriggerState As Boolean, _
        ByVal blnTriggerIsActive As Boolean, _
        ByVal decTriggerOrder As Decimal _
        )

        ' Same flow as the self-connected typed Update, but on the caller's connection. The
        ' adapter opens scConnection for Fill and Update if it is closed and closes it again
        ' afterwards; an open connection stays open.
        Dim strSQL As String
        Dim scCommand As SqlCommand
        Dim sdaDataAdapter As SqlDataAdapter
        Dim scbCommandBuilder As SqlCommandBuilder
        Dim dt As DataTable

        Try
            strSQL = "SELECT [TriggerID], [TriggerName], [TriggerState], [TriggerIsActive], [TriggerOrder] FROM [tDigitalOutput] WHERE [TriggerID] = @TriggerID"

            scCommand = New SqlCommand(strSQL, scConnection)

            With scCommand
                .Parameters.AddWithValue("@TriggerID", CType(decTriggerID, Decimal))
            End With ' scCommand

            sdaDataAdapter = New SqlDataAdapter(scCommand)
            ' The builder must outlive sdaDataAdapter.Update, which is why it is disposed only
            ' in Finally.
            scbCommandBuilder = New SqlCommandBuilder(sdaDataAdapter)
            dt = New DataTable("tDigitalOutput")

            sdaDataAdapter.Fill(dt)

            If (dt.Rows.Count > 0) Then
                dt.Rows(0)("TriggerID") = CType(decTriggerID, Decimal)
                dt.Rows(0)("TriggerName") = CType(strTriggerName, String)
                dt.Rows(0)("TriggerState") = CType(blnTriggerState, Boolean)
                dt.Rows(0)("TriggerIsActive") = CType(blnTriggerIsActive, Boolean)
                dt.Rows(0)("TriggerOrder") = CType(decTriggerOrder, Decimal)
                ' A concurrency failure here throws DBConcurrencyException, which the Catch
                ' wraps like any other error.
                sdaDataAdapter.Update(dt)
            Else
                Throw New ApplicationException("Record not found in table ""tDigitalOutput"".")
            End If

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.Update: " & _
                "Error updating record in table ""tDigitalOutput"": ", _
                exc.Message), exc)

        Finally
            ' The caller's connection is not touched during cleanup.
            If (Not (scbCommandBuilder Is Nothing)) Then
                scbCommandBuilder.Dispose()
            End If
            If (Not (sdaDataAdapter Is Nothing)) Then
                sdaDataAdapter.Dispose()
            End If
            If (Not (scCommand Is Nothing)) Then
                scCommand.Dispose()
            End If
        End Try ' Try...Catch...Finally

    End Sub ' Update

    ''' =====================================================================
    ''' Sub:		Update
    ''' <summary>
    ''' Updates a record in the table "tDigitalOutput".
    ''' Assumes that a connection is already open, and will remain open
    ''' after execution returns back to the caller.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object.</param>
    ''' <param name="decTriggerID">Value for criterion.</param>
    ''' <param name="aspParams">
    '''  ParamArray of SqlParameters for the fields to be updated, in the
    '''  "tDigitalOutput" table.
    ''' </param>
    ''' =====================================================================
    Friend Shared Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal decTriggerID As Decimal, _
        ByVal ParamArray aspParams() As SqlParameter _
        )

        ' Same flow as the self-connected ParamArray Update, but on the caller's connection.
        ' Each parameter name, minus '@', must be one of the five selected columns.
        Dim strSQL As String
        Dim scCommand As SqlCommand
        Dim sdaDataAdapter As SqlDataAdapter
        Dim scbCommandBuilder As SqlCommandBuilder
        Dim dt As DataTable
        Dim pr As SqlParameter

        Try
            strSQL = "SELECT [TriggerID], [TriggerName], [TriggerState], [TriggerIsActive], [TriggerOrder] FROM [tDigitalOutput] WHERE [TriggerID] = @TriggerID"

            scCommand = New SqlCommand(strSQL, scConnection)

            With scCommand
                .Parameters.AddWithValue("@TriggerID", CType(decTriggerID, Decimal))
            End With ' scCommand

            sdaDataAdapter = New SqlDataAdapter(scCommand)
            scbCommandBuilder = New SqlCommandBuilder(sdaDataAdapter)
            dt = New DataTable("tDigitalOutput")

            sdaDataAdapter.Fill(dt)

            If (dt.Rows.Count > 0) Then
                ' Update each value in ParamArray aspParams:
                For Each pr In aspParams
                    ' Nothing is stored as DBNull, so a parameter can clear a nullable column
                    ' by leaving its Value unset.
                    If (pr.Value Is Nothing) Then
                        dt.Rows(0)(pr.ParameterName.Trim("@"c)) = DBNull.Value
                    Else
                        dt.Rows(0)(pr.ParameterName.Trim("@"c)) = pr.Value
                    End If
                Next ' ParamArray aspParams

                ' A row left unchanged produces no statement, so an empty aspParams is a no-op
                ' once the row has been found.
                sdaDataAdapter.Update(dt)
            Else
                Throw New ApplicationException("Record not found in table ""tDigitalOutput"".")
            End If

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.Update: " & _
                "Error updating record in table ""tDigitalOutput"": ", _
                exc.Message), exc)

        Finally
            If (Not (scbCommandBuilder Is Nothing)) Then
                scbCommandBuilder.Dispose()
            End If
            If (Not (sdaDataAdapter Is Nothing)) Then
                sdaDataAdapter.Dispose()
            End If
            If (Not (scCommand Is Nothing)) Then
                scCommand.Dispose()
            End If
        End Try ' Try...Catch...Finally

    End Sub ' Update

    ''' =====================================================================
    ''' Sub:		Update
    ''' <summary>
    ''' Updates a record in the table "tDigitalOutput".
    ''' Assumes that a connection is already open and a transaction has
    ''' begun, and that both the connection and transaction will remain open
    ''' after execution returns back to the caller.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object.</param>
    ''' <param name="stTransaction">An open SqlTransaction object.</param>
    ''' <param name="decTriggerID">[TriggerID] (decimal)</param>
    ''' <param name="strTriggerName">[TriggerName] (varchar)</param>
    ''' <param name="blnTriggerState">[TriggerState] (bit)</param>
    ''' <param name="blnTriggerIsActive">[TriggerIsActive] (bit)</param>
    ''' <param name="decTriggerOrder">[TriggerOrder] (decimal)</param>
    ''' =====================================================================
    Friend Shared Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal decTriggerID As Decimal, _
        ByVal strTriggerName As String, _
        ByVal blnTriggerState As Boolean, _
        ByVal blnTriggerIsActive As Boolean, _
        ByVal decTriggerOrder As Decimal _
        )

        ' The select runs under stTransaction, so the row read already includes changes made
        ' earlier in that transaction. Locks it takes last until the caller ends the
        ' transaction.
        Dim strSQL As String
        Dim scCommand As SqlCommand
        Dim sdaDataAdapter As SqlDataAdapter
        Dim scbCommandBuilder As SqlCommandBuilder
        Dim dt As DataTable

        Try
            strSQL = "SELECT [TriggerID], [TriggerName], [TriggerState], [TriggerIsActive], [TriggerOrder] FROM [tDigitalOutput] WHERE [TriggerID] = @TriggerID"

            ' The three-argument constructor attaches the transaction; the connection would
            ' refuse the command without it.
            scCommand = New SqlCommand(strSQL, scConnection, stTransaction)

            With scCommand
                .Parameters.AddWithValue("@TriggerID", CType(decTriggerID, Decimal))
            End With ' scCommand

            sdaDataAdapter = New SqlDataAdapter(scCommand)
            scbCommandBuilder = New SqlCommandBuilder(sdaDataAdapter)
            dt = New DataTable("tDigitalOutput")

            sdaDataAdapter.Fill(dt)

            If (dt.Rows.Count > 0) Then
                dt.Rows(0)("TriggerID") = CType(decTriggerID, Decimal)
                dt.Rows(0)("TriggerName") = CType(strTriggerName, String)
                dt.Rows(0)("TriggerState") = CType(blnTriggerState, Boolean)
                dt.Rows(0)("TriggerIsActive") = CType(blnTriggerIsActive, Boolean)
                dt.Rows(0)("TriggerOrder") = CType(decTriggerOrder, Decimal)
                ' Rows(0) was modified in memory above, and this call writes it back. Nothing
                ' is committed here; the caller commits or rolls back.
                sdaDataAdapter.Update(dt)
            Else
                Throw New ApplicationException("Record not found in table ""tDigitalOutput"".")
            End If

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.Update: " & _
                "Error updating record in table ""tDigitalOutput"": ", _
                exc.Message), exc)

        Finally
            If (Not (scbCommandBuilder Is Nothing)) Then
                scbCommandBuilder.Dispose()
            End If
            If (Not (sdaDataAdapter Is Nothing)) Then
                sdaDataAdapter.Dispose()
            End If
            If (Not (scCommand Is Nothing)) Then
                scCommand.Dispose()
            End If
        End Try ' Try...Catch...Finally

    End Sub ' Update

    ''' =====================================================================
    ''' Sub:		Update
    ''' <summary>
    ''' Updates a record in the table "tDigitalOutput".
    ''' Assumes that a connection is already open and a transaction has
    ''' begun, and that both the connection and transaction will remain open
    ''' after execution returns back to the caller.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object.</param>
    ''' <param name="stTransaction">An open SqlTransaction object.</param>
    ''' <param name="decTriggerID">Value for criterion.</param>
    ''' <param name="aspParams">
    '''  ParamArray of SqlParameters for the fields to be updated, in the
    '''  "tDigitalOutput" table.
    ''' </param>
    ''' =====================================================================
    Friend Shared Sub Update( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal decTriggerID As Decimal, _
        ByVal ParamArray aspParams() As SqlParameter _
        )

        ' This is the transaction form of the ParamArray Update. The only columns written are
        ' those named in aspParams.
        Dim strSQL As String
        Dim scCommand As SqlCommand
        Dim sdaDataAdapter As SqlDataAdapter
        Dim scbCommandBuilder As SqlCommandBuilder
        Dim dt As DataTable
        Dim pr As SqlParameter

        Try
            strSQL = "SELECT [TriggerID], [TriggerName], [TriggerState], [TriggerIsActive], [TriggerOrder] FROM [tDigitalOutput] WHERE [TriggerID] = @TriggerID"

            ' The select command carries stTransaction, so Fill can run on a connection that
            ' has a pending transaction.
            scCommand = New SqlCommand(strSQL, scConnection, stTransaction)

            With scCommand
                .Parameters.AddWithValue("@TriggerID", CType(decTriggerID, Decimal))
            End With ' scCommand

            sdaDataAdapter = New SqlDataAdapter(scCommand)
            scbCommandBuilder = New SqlCommandBuilder(sdaDataAdapter)
            dt = New DataTable("tDigitalOutput")

            sdaDataAdapter.Fill(dt)

            If (dt.Rows.Count > 0) Then
                ' Update each value in ParamArray aspParams:
                For Each pr In aspParams
                    ' DBNull replaces Nothing, because DataRow does not accept Nothing as a
                    ' column value.
                    If (pr.Value Is Nothing) Then
                        dt.Rows(0)(pr.ParameterName.Trim("@"c)) = DBNull.Value
                    Else
                        dt.Rows(0)(pr.ParameterName.Trim("@"c)) = pr.Value
                    End If
                Next ' ParamArray aspParams

                ' If the update fails, the transaction is left for the caller to roll back.
                sdaDataAdapter.Update(dt)
            Else
                Throw New ApplicationException("Record not found in table ""tDigitalOutput"".")
            End If

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.Update: " & _
                "Error updating record in table ""tDigitalOutput"": ", _
                exc.Message), exc)

        Finally
            If (Not (scbCommandBuilder Is Nothing)) Then
                scbCommandBuilder.Dispose()
            End If
            If (Not (sdaDataAdapter Is Nothing)) Then
                sdaDataAdapter.Dispose()
            End If
            If (Not (scCommand Is Nothing)) Then
                scCommand.Dispose()
            End If
        End Try ' Try...Catch...Finally

    End Sub ' Update

#End Region ' "Update Methods"

#Region "GetDataRow Methods"
    ''' =====================================================================
    ''' Function:	GetDataRow
    ''' <summary>
    ''' Returns a single data row from the table "tDigitalOutput".
    ''' The function takes no parameters, and performs no filtering.
    ''' Creates and manages its own connection.
    ''' </summary>
    ''' <returns>
    ''' A DataRow object filled with a single row of data from the table
    ''' "tDigitalOutput".
    ''' If no record is found, the return value is Nothing.
    ''' </returns>
    ''' =====================================================================
    Friend Shared Function GetDataRow() As DataRow

        ' The function name is assigned only when a row exists, so an empty table returns
        ' Nothing. The SELECT has neither WHERE nor ORDER BY, so when there are several rows
        ' the server decides which one comes first.
        Dim strSQL As String
        Dim scConnection As SqlConnection
        Dim scCommand As SqlCommand
        Dim sdaDataAdapter As SqlDataAdapter
        Dim dt As DataTable

        Try
            strSQL = "SELECT [TriggerID], [TriggerName], [TriggerState], [TriggerIsActive], [TriggerOrder] FROM [tDigitalOutput]"

            scConnection = New SqlConnection(gConnectionString)
            scConnection.Open()

            scCommand = New SqlCommand(strSQL, scConnection)

            With scCommand
            End With ' scCommand

            sdaDataAdapter = New SqlDataAdapter(scCommand)
            dt = New DataTable("tDigitalOutput")
            sdaDataAdapter.Fill(dt)

            If (dt.Rows.Count > 0) Then
                ' The whole result set is loaded, but only its first row is handed back. Any
                ' further rows are dropped with the table.
                getDataRow = dt.Rows(0)
            End If

            scConnection.Close()

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.GetDataRow: " & _
                "Error retrieving data from table ""tDigitalOutput"": ", _
                exc.Message), exc)

        Finally
            If (Not (dt Is Nothing)) Then
                dt.Dispose()
            End If
            If (Not (sdaDataAdapter Is Nothing)) Then
                sdaDataAdapter.Dispose()
            End If
            If (Not (scCommand Is Nothing)) Then
                scCommand.Dispose()
            End If
            If (Not (scConnection Is Nothing)) Then
                scConnection.Dispose()
            End If
        End Try ' Try...Catch...Finally

    End Function ' GetDataRow() As DataRow

    ''' =====================================================================
    ''' Function:	GetDataRow
    ''' <summary>
    ''' Returns a single data row from the table "tDigitalOutput",
    ''' based on the values of the given parameters.
    ''' The parameters' names must exactly match the column names that
    ''' you wish to filter on.
    ''' Creates and manages its own connection.
    ''' </summary>
    ''' <param name="aspParams">Filter parameters for the SQL Select statement.</param>
    ''' <returns>
    ''' A DataRow object filled with a single row of data from the table
    ''' "tDigitalOutput".
    ''' If no record is found, the return value is Nothing.
    ''' </returns>
    ''' =====================================================================
    Friend Shared Function GetDataRow( _
        ByVal ParamArray aspParams() As SqlParameter _
        ) As DataRow

        ' Builds a SELECT filtered by the caller's parameters and returns the first matching
        ' row, or Nothing if none match. The order of rows is not fixed, so with several
        ' matches the row returned is left to the server.
        Dim strSQL As String
        Dim slCriteria As List(Of String)
        Dim par As SqlParameter
        Dim scConnection As SqlConnection
        Dim scCommand As SqlCommand
        Dim sdaDataAdapter As SqlDataAdapter
        Dim dt As DataTable

        Try
            slCriteria = New List(Of String)

            strSQL = "SELECT [TriggerID], [TriggerName], [TriggerState], [TriggerIsActive], [TriggerOrder] FROM [tDigitalOutput]"

            For Each par In aspParams
                ' Each parameter becomes one equality test named after itself: "@TriggerState"
                ' gives "[TriggerState] = @TriggerState". The bracketed name is taken from the
                ' caller's parameter, so it must be a real column name or the query fails.
                slCriteria.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
            Next ' par

            ' With no parameters no WHERE is added and every row is read. Several parameters
            ' are joined with AND, for example "... WHERE [TriggerName] = @TriggerName AND
            ' [TriggerState] = @TriggerState". A parameter holding DBNull produces "= NULL",
            ' which matches no row under the default ANSI_NULLS setting.
            If (slCriteria.Count > 0) Then
                strSQL &= " WHERE " & String.Join(" AND ", slCriteria.ToArray())
            End If

            scConnection = New SqlConnection(gConnectionString)
            scConnection.Open()

            scCommand = New SqlCommand(strSQL, scConnection)

            With scCommand
                ' The caller's SqlParameter objects are added as they are. A parameter can
                ' belong to only one parameter collection at a time, and nothing here removes
                ' them again, so the same instances cannot be passed to a later call.
                .Parameters.AddRange(aspParams)
            End With ' scCommand

            sdaDataAdapter = New SqlDataAdapter(scCommand)
            dt = New DataTable("tDigitalOutput")
            sdaDataAdapter.Fill(dt)

            If (dt.Rows.Count > 0) Then
                ' Only the first matching row is returned; any further matches are dropped.
                getDataRow = dt.Rows(0)
            End If

            ' Reached only on success. Otherwise Finally disposes the connection.
            scConnection.Close()

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.GetDataRow: " & _
                "Error retrieving data from table ""tDigitalOutput"": ", _
                exc.Message), exc)

        Finally
            If (Not (dt Is Nothing)) Then
                dt.Dispose()
            End If
            If (Not (sdaDataAdapter Is Nothing)) Then
                sdaDataAdapter.Dispose()
            End If
            If (Not (scCommand Is Nothing)) Then
                scCommand.Dispose()
            End If
            If (Not (scConnection Is Nothing)) Then
                scConnection.Dispose()
            End If
        End Try ' Try...Catch...Finally

    End Function ' GetDataRow() As DataRow

    ''' =====================================================================
    ''' Function:	GetDataRow
    ''' <summary>
    ''' Returns a single data row from the table "tDigitalOutput".
    ''' The function takes no parameters, and performs no filtering.
    ''' Assumes that a connection is already open, and will remain open
    ''' after execution returns back to the caller.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object.</param>
    ''' <returns>
    ''' A DataRow object filled with a single row of data from the table
    ''' "tDigitalOutput".
    ''' If no record is found, the return value is Nothing.
    ''' </returns>
    ''' =====================================================================
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection _
        ) As DataRow

        ' Fill opens scConnection if it is closed and closes it again. An open connection is
        ' left open, and it stays owned by the caller either way.
        Dim strSQL As String
        Dim scCommand As SqlCommand
        Dim sdaDataAdapter As SqlDataAdapter
        Dim dt As DataTable

        Try
            strSQL = "SELECT [TriggerID], [TriggerName], [TriggerState], [TriggerIsActive], [TriggerOrder] FROM [tDigitalOutput]"

            scCommand = New SqlCommand(strSQL, scConnection)

            With scCommand
            End With ' scCommand

            sdaDataAdapter = New SqlDataAdapter(scCommand)
            dt = New DataTable("tDigitalOutput")
            sdaDataAdapter.Fill(dt)

            If (dt.Rows.Count > 0) Then
                ' The function name stays Nothing when the table is empty.
                getDataRow = dt.Rows(0)
            End If

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.GetDataRow: " & _
                "Error retrieving data from table ""tDigitalOutput"": ", _
                exc.Message), exc)

        Finally
            If (Not (dt Is Nothing)) Then
                dt.Dispose()
            End If
            If (Not (sdaDataAdapter Is Nothing)) Then
                sdaDataAdapter.Dispose()
            End If
            If (Not (scCommand Is Nothing)) Then
                scCommand.Dispose()
            End If
        End Try ' Try...Catch...Finally

    End Function ' GetDataRow() As DataRow

    ''' =====================================================================
    ''' Function:	GetDataRow
    ''' <summary>
    ''' Returns a single data row from the table "tDigitalOutput",
    ''' based on the values of the given parameters.
    ''' The parameters' names must exactly match the column names that
    ''' you wish to filter on.
    ''' Assumes that a connection is already open, and will remain open
    ''' after execution returns back to the caller.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object.</param>
    ''' <param name="aspParams">Filter parameters for the SQL Select statement.</param>
    ''' <returns>
    ''' A DataRow object filled with a single row of data from the table
    ''' "tDigitalOutput".
    ''' If no record is found, the return value is Nothing.
    ''' </returns>
    ''' =====================================================================
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter _
        ) As DataRow

        ' This is the caller-connection form of the filtered GetDataRow. The WHERE text is
        ' built from the parameter names, and the values are bound through the same parameter
        ' objects.
        Dim strSQL As String
        Dim slCriteria As List(Of String)
        Dim par As SqlParameter
        Dim scCommand As SqlCommand
        Dim sdaDataAdapter As SqlDataAdapter
        Dim dt As DataTable

        Try
            slCriteria = New List(Of String)

            strSQL = "SELECT [TriggerID], [TriggerName], [TriggerState], [TriggerIsActive], [TriggerOrder] FROM [tDigitalOutput]"

            For Each par In aspParams
                ' For example, "@TriggerID" becomes "[TriggerID] = @TriggerID".
                slCriteria.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
            Next ' par

            If (slCriteria.Count > 0) Then
                ' With an empty aspParams no WHERE clause is added, so the first row of the
                ' whole table is returned.
                strSQL &= " WHERE " & String.Join(" AND ", slCriteria.ToArray())
            End If

            scCommand = New SqlCommand(strSQL, scConnection)

            With scCommand
                ' The parameters are attached to this command and stay attached after it is
                ' disposed.
                .Parameters.AddRange(aspParams)
            End With ' scCommand

            sdaDataAdapter = New SqlDataAdapter(scCommand)
            dt = New DataTable("tDigitalOutput")
            sdaDataAdapter.Fill(dt)

            If (dt.Rows.Count > 0) Then
                getDataRow = dt.Rows(0)
            End If

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.GetDataRow: " & _
                "Error retrieving data from table ""tDigitalOutput"": ", _
                exc.Message), exc)

        Finally
            If (Not (dt Is Nothing)) Then
                dt.Dispose()
            End If
            If (Not (sdaDataAdapter Is Nothing)) Then
                sdaDataAdapter.Dispose()
            End If
            If (Not (scCommand Is Nothing)) Then
                scCommand.Dispose()
            End If
        End Try ' Try...Catch...Finally

    End Function ' GetDataRow() As DataRow

    ''' =====================================================================
    ''' Function:	GetDataRow
    ''' <summary>
    ''' Returns a single data row from the table "tDigitalOutput".
    ''' The function takes no parameters, and performs no filtering.
    ''' Assumes that a connection is already open and a transaction has
    ''' begun, and that both the connection and transaction will remain open
    ''' after execution returns back to the caller.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object.</param>
    ''' <param name="stTransaction">An open SqlTransaction object.</param>
    ''' <returns>
    ''' A DataRow object filled with a single row of data from the table
    ''' "tDigitalOutput".
    ''' If no record is found, the return value is Nothing.
    ''' </returns>
    ''' =====================================================================
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
        ) As DataRow

        ' This read runs inside stTransaction, so it sees rows that the transaction has
        ' inserted but not yet committed.
        Dim strSQL As String
        Dim scCommand As SqlCommand
        Dim sdaDataAdapter As SqlDataAdapter
        Dim dt As DataTable

        Try
            strSQL = "SELECT [TriggerID], [TriggerName], [TriggerState], [TriggerIsActive], [TriggerOrder] FROM [tDigitalOutput]"

            scCommand = New SqlCommand(strSQL, scConnection, stTransaction)

            With scCommand
            End With ' scCommand

            sdaDataAdapter = New SqlDataAdapter(scCommand)
            dt = New DataTable("tDigitalOutput")
            sdaDataAdapter.Fill(dt)

            If (dt.Rows.Count > 0) Then
                ' If no row is found the function returns Nothing, not an empty row.
                getDataRow = dt.Rows(0)
            End If

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.GetDataRow: " & _
                "Error retrieving data from table ""tDigitalOutput"": ", _
                exc.Message), exc)

        Finally
            If (Not (dt Is Nothing)) Then
                dt.Dispose()
            End If
            If (Not (sdaDataAdapter Is Nothing)) Then
                sdaDataAdapter.Dispose()
            End If
            If (Not (scCommand Is Nothing)) Then
                scCommand.Dispose()
            End If
        End Try ' Try...Catch...Finally

    End Function ' GetDataRow() As DataRow

    ''' =====================================================================
    ''' Function:	GetDataRow
    ''' <summary>
    ''' Returns a single data row from the table "tDigitalOutput",
    ''' based on the values of the given parameters.
    ''' The parameters' names must exactly match the column names that
    ''' you wish to filter on.
    ''' Assumes that a connection is already open and a transaction has
    ''' begun, and that both the connection and transaction will remain open
    ''' after execution returns back to the caller.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object.</param>
    ''' <param name="stTransaction">An open SqlTransaction object.</param>
    ''' <param name="aspParams">Filter parameters for the SQL Select statement.</param>
    ''' <returns>
    ''' A DataRow object filled with a single row of data from the table
    ''' "tDigitalOutput".
    ''' If no record is found, the return value is Nothing.
    ''' </returns>
    ''' =====================================================================
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
        ) As DataRow

        ' This is the filtered first-row read inside stTransaction. The parameters follow the
        ' same naming rules as the other filtered reads.
        Dim strSQL As String
        Dim slCriteria As List(Of String)
        Dim par As SqlParameter
        Dim scCommand As SqlCommand
        Dim sdaDataAdapter As SqlDataAdapter
        Dim dt As DataTable

        Try
            slCriteria = New List(Of String)

            strSQL = "SELECT [TriggerID], [TriggerName], [TriggerState], [TriggerIsActive], [TriggerOrder] FROM [tDigitalOutput]"

            For Each par In aspParams
                ' The '@' prefix is trimmed for the column name and kept for the placeholder,
                ' so the name must carry it.
                slCriteria.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
            Next ' par

            If (slCriteria.Count > 0) Then
                strSQL &= " WHERE " & String.Join(" AND ", slCriteria.ToArray())
            End If

            scCommand = New SqlCommand(strSQL, scConnection, stTransaction)

            With scCommand
                ' SqlParameter instances already added to another command's collection cannot
                ' be added here.
                .Parameters.AddRange(aspParams)
            End With ' scCommand

            sdaDataAdapter = New SqlDataAdapter(scCommand)
            dt = New DataTable("tDigitalOutput")
            sdaDataAdapter.Fill(dt)

            If (dt.Rows.Count > 0) Then
                getDataRow = dt.Rows(0)
            End If

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.GetDataRow: " & _
                "Error retrieving data from table ""tDigitalOutput"": ", _
                exc.Message), exc)

        Finally
            If (Not (dt Is Nothing)) Then
                dt.Dispose()
            End If
            If (Not (sdaDataAdapter Is Nothing)) Then
                sdaDataAdapter.Dispose()
            End If
            If (Not (scCommand Is Nothing)) Then
                scCommand.Dispose()
            End If
        End Try ' Try...Catch...Finally

    End Function ' GetDataRow() As DataRow


#End Region ' "GetDataRow Methods"

#Region "GetDataTable Methods"

    ''' =====================================================================
    ''' Function:	GetDataTable
    ''' <summary>
    ''' Returns all data from the table "tDigitalOutput".
    ''' The function takes no parameters, and performs no filtering.
    ''' Creates and manages its own connection.
    ''' </summary>
    ''' <returns>
    ''' A DataTable object filled with all data from the table "tDigitalOutput".
    ''' </returns>
    ''' =====================================================================
    Friend Shared Function GetDataTable() As DataTable

        ' The table is named "tDigitalOutput" and is the return value, so it is not disposed
        ' here. Only the adapter, command and connection are released in Finally.
        Dim strSQL As String
        Dim scConnection As SqlConnection
        Dim scCommand As SqlCommand
        Dim sdaDataAdapter As SqlDataAdapter

        Try
            ' An unfiltered SELECT: every row of the table is loaded into memory.
            strSQL = "SELECT [TriggerID], [TriggerName], [TriggerState], [TriggerIsActive], [TriggerOrder] FROM [tDigitalOutput]"

            scConnection = New SqlConnection(gConnectionString)
            scConnection.Open()

            scCommand = New SqlCommand(strSQL, scConnection)

            With scCommand
            End With ' scCommand

            sdaDataAdapter = New SqlDataAdapter(scCommand)
            getDataTable = New DataTable("tDigitalOutput")
            ' Fill adds the five columns from the SELECT schema even when no row comes back.
            ' The caller therefore always gets a usable, possibly empty table and never
            ' Nothing.
            sdaDataAdapter.Fill(getDataTable)

            scConnection.Close()

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.GetDataTable: " & _
                "Error retrieving data from table ""tDigitalOutput"": ", _
                exc.Message), exc)

        Finally
            If (Not (sdaDataAdapter Is Nothing)) Then
                sdaDataAdapter.Dispose()
            End If
            If (Not (scCommand Is Nothing)) Then
                scCommand.Dispose()
            End If
            If (Not (scConnection Is Nothing)) Then
                scConnection.Dispose()
            End If
        End Try ' Try...Catch...Finally

    End Function ' GetDataTable() As DataTable

    ''' =====================================================================
    ''' Function:	GetDataTable
    ''' <summary>
    ''' Returns data from the table "tDigitalOutput", based on the values
    ''' of the given parameters.
    ''' The parameters' names must exactly match the column names that
    ''' you wish to filter on.
    ''' Creates and manages its own connection.
    ''' </summary>
    ''' <param name="aspParams">Filter parameters for the SQL Select statement.</param>
    ''' <returns>
    ''' A DataTable object filled with all data from the table "tDigitalOutput",
    ''' matching the filter conditions.
    ''' </returns>
    ''' =====================================================================
    Friend Shared Function GetDataTable( _
        ByVal ParamArray aspParams() As SqlParameter _
        ) As DataTable

        ' Returns every row that matches all the parameters. An empty aspParams returns the
        ' whole table.
        Dim strSQL As String
        Dim slCriteria As List(Of String)
        Dim par As SqlParameter
        Dim scConnection As SqlConnection
        Dim scCommand As SqlCommand
        Dim sdaDataAdapter As SqlDataAdapter

        Try
            slCriteria = New List(Of String)

            strSQL = "SELECT [TriggerID], [TriggerName], [TriggerState], [TriggerIsActive], [TriggerOrder] FROM [tDigitalOutput]"

            For Each par In aspParams
                ' "@TriggerIsActive" becomes "[TriggerIsActive] = @TriggerIsActive". Each
                ' additional parameter adds one more AND condition.
                slCriteria.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
            Next ' par

            If (slCriteria.Count > 0) Then
                ' The WHERE is added only when there is at least one parameter, which avoids a
                ' dangling " WHERE ".
                strSQL &= " WHERE " & String.Join(" AND ", slCriteria.ToArray())
            End If

            scConnection = New SqlConnection(gConnectionString)
            scConnection.Open()

            scCommand = New SqlCommand(strSQL, scConnection)

            With scCommand
                ' The parameters are bound by name, so each placeholder in the WHERE finds its
                ' own value.
                .Parameters.AddRange(aspParams)
            End With ' scCommand

            sdaDataAdapter = New SqlDataAdapter(scCommand)
            getDataTable = New DataTable("tDigitalOutput")
            sdaDataAdapter.Fill(getDataTable)

            scConnection.Close()

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.GetDataTable: " & _
                "Error retrieving data from table ""tDigitalOutput"": ", _
                exc.Message), exc)

        Finally
            If (Not (sdaDataAdapter Is Nothing)) Then
                sdaDataAdapter.Dispose()
            End If
            If (Not (scCommand Is Nothing)) Then
                scCommand.Dispose()
            End If
            If (Not (scConnection Is Nothing)) Then
                scConnection.Dispose()
            End If
        End Try ' Try...Catch...Finally

    End Function ' GetDataTable() As DataTable

    ''' =====================================================================
    ''' Function:	GetDataTable
    ''' <summary>
    ''' Returns all data from the table "tDigitalOutput".
    ''' The function takes no parameters, and performs no filtering.
    ''' Assumes that a connection is already open, and will remain open
    ''' after execution returns back to the caller.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object.</param>
    ''' <returns>
    ''' A DataTable object filled with all data from the table "tDigitalOutput".
    ''' </returns>
    ''' =====================================================================
    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection _
        ) As DataTable

        ' This is the caller-connection form of the full-table read. The returned table is
        ' named "tDigitalOutput".
        Dim strSQL As String
        Dim scCommand As SqlCommand
        Dim sdaDataAdapter As SqlDataAdapter

        Try
            strSQL = "SELECT [TriggerID], [TriggerName], [TriggerState], [TriggerIsActive], [TriggerOrder] FROM [tDigitalOutput]"

            scCommand = New SqlCommand(strSQL, scConnection)

            With scCommand
            End With ' scCommand

            sdaDataAdapter = New SqlDataAdapter(scCommand)
            getDataTable = New DataTable("tDigitalOutput")
            ' Fill opens and closes scConnection itself if the caller passed it closed.
            sdaDataAdapter.Fill(getDataTable)

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.GetDataTable: " & _
                "Error retrieving data from table ""tDigitalOutput"": ", _
                exc.Message), exc)

        Finally
            If (Not (sdaDataAdapter Is Nothing)) Then
                sdaDataAdapter.Dispose()
            End If
            If (Not (scCommand Is Nothing)) Then
                scCommand.Dispose()
            End If
        End Try ' Try...Catch...Finally

    End Function ' GetDataTable() As DataTable

    ''' =====================================================================
    ''' Function:	GetDataTable
    ''' <summary>
    ''' Returns data from the table "tDigitalOutput", based on the values
    ''' of the given parameters.
    ''' The parameters' names must exactly match the column names that
    ''' you wish to filter on.
    ''' Assumes that a connection is already open, and will remain open
    ''' after execution returns back to the caller.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object.</param>
    ''' <param name="aspParams">Filter parameters for the SQL Select statement.</param>
    ''' <returns>
    ''' A DataTable object filled with all data from the table "tDigitalOutput",
    ''' matching the filter conditions.
    ''' </returns>
    ''' =====================================================================
    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter _
        ) As DataTable

        ' This is the filtered table read on the caller's connection. Having no matching row
        ' gives an empty table with the five columns.
        Dim strSQL As String
        Dim slCriteria As List(Of String)
        Dim par As SqlParameter
        Dim scCommand As SqlCommand
        Dim sdaDataAdapter As SqlDataAdapter

        Try
            slCriteria = New List(Of String)

            strSQL = "SELECT [TriggerID], [TriggerName], [TriggerState], [TriggerIsActive], [TriggerOrder] FROM [tDigitalOutput]"

            For Each par In aspParams
                ' The column name in brackets comes from the parameter name with '@' removed.
                slCriteria.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
            Next ' par

            If (slCriteria.Count > 0) Then
                strSQL &= " WHERE " & String.Join(" AND ", slCriteria.ToArray())
            End If

            scCommand = New SqlCommand(strSQL, scConnection)

            With scCommand
                ' A parameter object can only be used in one call, because it stays in this
                ' command's collection.
                .Parameters.AddRange(aspParams)
            End With ' scCommand

            sdaDataAdapter = New SqlDataAdapter(scCommand)
            getDataTable = New DataTable("tDigitalOutput")
            sdaDataAdapter.Fill(getDataTable)

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.GetDataTable: " & _
                "Error retrieving data from table ""tDigitalOutput"": ", _
                exc.Message), exc)

        Finally
            If (Not (sdaDataAdapter Is Nothing)) Then
                sdaDataAdapter.Dispose()
            End If
            If (Not (scCommand Is Nothing)) Then
                scCommand.Dispose()
            End If
        End Try ' Try...Catch...Finally

    End Function ' GetDataTable() As DataTable

    ''' =====================================================================
    ''' Function:	GetDataTable
    ''' <summary>
    ''' Returns all data from the table "tDigitalOutput".
    ''' The function takes no parameters, and performs no filtering.
    ''' Assumes that a connection is already open and a transaction has
    ''' begun, and that both the connection and transaction will remain open
    ''' after execution returns back to the caller.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object.</param>
    ''' <param name="stTransaction">An open SqlTransaction object.</param>
    ''' <returns>
    ''' A DataTable object filled with all data from the table "tDigitalOutput".
    ''' </returns>
    ''' =====================================================================
    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
        ) As DataTable

        ' This reads the whole table inside stTransaction, including uncommitted changes made
        ' by that transaction.
        Dim strSQL As String
        Dim scCommand As SqlCommand
        Dim sdaDataAdapter As SqlDataAdapter

        Try
            strSQL = "SELECT [TriggerID], [TriggerName], [TriggerState], [TriggerIsActive], [TriggerOrder] FROM [tDigitalOutput]"

            scCommand = New SqlCommand(strSQL, scConnection, stTransaction)

            With scCommand
            End With ' scCommand

            sdaDataAdapter = New SqlDataAdapter(scCommand)
            getDataTable = New DataTable("tDigitalOutput")
            ' The returned table belongs to the caller and is not disposed here.
            sdaDataAdapter.Fill(getDataTable)

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.GetDataTable: " & _
                "Error retrieving data from table ""tDigitalOutput"": ", _
                exc.Message), exc)

        Finally
            If (Not (sdaDataAdapter Is Nothing)) Then
                sdaDataAdapter.Dispose()
            End If
            If (Not (scCommand Is Nothing)) Then
                scCommand.Dispose()
            End If
        End Try ' Try...Catch...Finally

    End Function ' GetDataTable() As DataTable

    ''' =====================================================================
    ''' Function:	GetDataTable
    ''' <summary>
    ''' Returns data from the table "tDigitalOutput", based on the values
    ''' of the given parameters.
    ''' The parameters' names must exactly match the column names that
    ''' you wish to filter on.
    ''' Assumes that a connection is already open and a transaction has
    ''' begun, and that both the connection and transaction will remain open
    ''' after execution returns back to the caller.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object.</param>
    ''' <param name="stTransaction">An open SqlTransaction object.</param>
    ''' <param name="aspParams">Filter parameters for the SQL Select statement.</param>
    ''' <returns>
    ''' A DataTable object filled with all data from the table "tDigitalOutput",
    ''' matching the filter conditions.
    ''' </returns>
    ''' =====================================================================
    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
        ) As DataTable

        ' This is the filtered table read inside stTransaction. Each parameter name, minus
        ' '@', must name a column.
        Dim strSQL As String
        Dim slCriteria As List(Of String)
        Dim par As SqlParameter
        Dim scCommand As SqlCommand
        Dim sdaDataAdapter As SqlDataAdapter

        Try
            slCriteria = New List(Of String)

            strSQL = "SELECT [TriggerID], [TriggerName], [TriggerState], [TriggerIsActive], [TriggerOrder] FROM [tDigitalOutput]"

            For Each par In aspParams
                ' Every parameter adds one "[column] = @column" test, all joined with AND.
                slCriteria.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
            Next ' par

            If (slCriteria.Count > 0) Then
                strSQL &= " WHERE " & String.Join(" AND ", slCriteria.ToArray())
            End If

            scCommand = New SqlCommand(strSQL, scConnection, stTransaction)

            With scCommand
                ' The parameters are bound to a command that also carries stTransaction.
                .Parameters.AddRange(aspParams)
            End With ' scCommand

            sdaDataAdapter = New SqlDataAdapter(scCommand)
            getDataTable = New DataTable("tDigitalOutput")
            sdaDataAdapter.Fill(getDataTable)

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.GetDataTable: " & _
                "Error retrieving data from table ""tDigitalOutput"": ", _
                exc.Message), exc)

        Finally
            If (Not (sdaDataAdapter Is Nothing)) Then
                sdaDataAdapter.Dispose()
            End If
            If (Not (scCommand Is Nothing)) Then
                scCommand.Dispose()
            End If
        End Try ' Try...Catch...Finally

    End Function ' GetDataTable() As DataTable


#End Region ' "GetDataTable Methods"

#Region "GetDataSet Methods"

    ''' =====================================================================
    ''' Function:	GetDataSet
    ''' <summary>
    ''' Returns all data from the table "tDigitalOutput".
    ''' The function takes no parameters, and performs no filtering.
    ''' Creates and manages its own connection.
    ''' </summary>
    ''' <returns>
    ''' A DataSet object with one DataTable, filled with all data from the
    ''' table "tDigitalOutput".
    ''' </returns>
    ''' =====================================================================
    Friend Shared Function GetDataSet() As DataSet

        ' Filling a new DataSet creates a table named "Table", the adapter's default, not
        ' "tDigitalOutput". Callers should reach it as Tables(0).
        Dim strSQL As String
        Dim scConnection As SqlConnection
        Dim scCommand As SqlCommand
        Dim sdaDataAdapter As SqlDataAdapter

        Try
            strSQL = "SELECT [TriggerID], [TriggerName], [TriggerState], [TriggerIsActive], [TriggerOrder] FROM [tDigitalOutput]"

            scConnection = New SqlConnection(gConnectionString)
            scConnection.Open()

            scCommand = New SqlCommand(strSQL, scConnection)

            With scCommand
            End With ' scCommand

            sdaDataAdapter = New SqlDataAdapter(scCommand)
            getDataSet = New DataSet
            ' The DataSet holds a single table named "Table" with all rows.
            sdaDataAdapter.Fill(getDataSet)

            scConnection.Close()

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.GetDataSet: " & _
                "Error retrieving data from table ""tDigitalOutput"": ", _
                exc.Message), exc)

        Finally
            If (Not (sdaDataAdapter Is Nothing)) Then
                sdaDataAdapter.Dispose()
            End If
            If (Not (scCommand Is Nothing)) Then
                scCommand.Dispose()
            End If
            If (Not (scConnection Is Nothing)) Then
                scConnection.Dispose()
            End If
        End Try ' Try...Catch...Finally

    End Function ' GetDataSet() As DataSet

    ''' =====================================================================
    ''' Function:	GetDataSet
    ''' <summary>
    ''' Returns data from the table "tDigitalOutput", based on the values
    ''' of the given parameters.
    ''' The parameters' names must exactly match the column names that
    ''' you wish to filter on.
    ''' Creates and manages its own connection.
    ''' </summary>
    ''' <param name="aspParams">Filter parameters for the SQL Select statement.</param>
    ''' <returns>
    ''' A DataSet object with one DataTable, filled with all data from the
    ''' table "tDigitalOutput", matching the filter conditions.
    ''' </returns>
    ''' =====================================================================
    Friend Shared Function GetDataSet( _
        ByVal ParamArray aspParams() As SqlParameter _
        ) As DataSet

        ' This is the filtered DataSet read. Its table is named "Table", and it is empty
        ' rather than missing when nothing matches.
        Dim strSQL As String
        Dim slCriteria As List(Of String)
        Dim par As SqlParameter
        Dim scConnection As SqlConnection
        Dim scCommand As SqlCommand
        Dim sdaDataAdapter As SqlDataAdapter

        Try
            slCriteria = New List(Of String)

            strSQL = "SELECT [TriggerID], [TriggerName], [TriggerState], [TriggerIsActive], [TriggerOrder] FROM [tDigitalOutput]"

            For Each par In aspParams
                ' The same condition builder as the other filtered reads: "@TriggerOrder"
                ' gives "[TriggerOrder] = @TriggerOrder".
                slCriteria.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
            Next ' par

            If (slCriteria.Count > 0) Then
                strSQL &= " WHERE " & String.Join(" AND ", slCriteria.ToArray())
            End If

            scConnection = New SqlConnection(gConnectionString)
            scConnection.Open()

            scCommand = New SqlCommand(strSQL, scConnection)

            With scCommand
                ' Parameter objects added here cannot be reused in another command.
                .Parameters.AddRange(aspParams)
            End With ' scCommand

            sdaDataAdapter = New SqlDataAdapter(scCommand)
            getDataSet = New DataSet
            sdaDataAdapter.Fill(getDataSet)

            scConnection.Close()

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.GetDataSet: " & _
                "Error retrieving data from table ""tDigitalOutput"": ", _
                exc.Message), exc)

        Finally
            If (Not (sdaDataAdapter Is Nothing)) Then
                sdaDataAdapter.Dispose()
            End If
            If (Not (scCommand Is Nothing)) Then
                scCommand.Dispose()
            End If
            If (Not (scConnection Is Nothing)) Then
                scConnection.Dispose()
            End If
        End Try ' Try...Catch...Finally

    End Function ' GetDataSet() As DataSet

    ''' =====================================================================
    ''' Function:	GetRecord
    ''' <summary>
    ''' Returns a record from the table "tDigitalOutput", based on the
    ''' primary-key value.
    ''' Creates and manages its own connection.
    ''' </summary>
    ''' <param name="decTriggerID">[TriggerID] (decimal)</param>
    ''' <returns>
    ''' A DataSet object filled with the matching record from the table
    ''' "tDigitalOutput".
    ''' </returns>
    ''' =====================================================================
    Friend Shared Function GetRecord( _
        ByVal decTriggerID As Decimal _
        ) As DataSet

        ' Unlike GetDataRow, an unknown TriggerID does not return Nothing. It returns a
        ' DataSet whose single table has the five columns and no rows.
        Dim strSQL As String
        Dim scConnection As SqlConnection
        Dim scCommand As SqlCommand
        Dim sdaDataAdapter As SqlDataAdapter

        Try
            ' The filter is on TriggerID only. The DataSet's single table holds at most the
            ' rows with that ID.
            strSQL = "SELECT [TriggerID], [TriggerName], [TriggerState], [TriggerIsActive], [TriggerOrder] FROM [tDigitalOutput] WHERE [TriggerID] = @TriggerID"

            scConnection = New SqlConnection(gConnectionString)
            scConnection.Open()

            scCommand = New SqlCommand(strSQL, scConnection)

            With scCommand
                ' AddWithValue sends the Decimal as a decimal parameter.
                .Parameters.AddWithValue("@TriggerID", CType(decTriggerID, Decimal))
            End With ' scCommand

            sdaDataAdapter = New SqlDataAdapter(scCommand)
            getRecord = New DataSet
            sdaDataAdapter.Fill(getRecord)

            scConnection.Close()

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.GetRecord: " & _
                "Error retrieving data from table ""tDigitalOutput"": ", _
                exc.Message), exc)

        Finally
            If (Not (sdaDataAdapter Is Nothing)) Then
                sdaDataAdapter.Dispose()
            End If
            If (Not (scCommand Is Nothing)) Then
                scCommand.Dispose()
            End If
            If (Not (scConnection Is Nothing)) Then
                scConnection.Dispose()
            End If
        End Try ' Try...Catch...Finally

    End Function ' GetRecord() As DataSet

    ''' =====================================================================
    ''' Function:	GetRecord
    ''' <summary>
    ''' Returns a record from the table "tDigitalOutput", based on the
    ''' given criteria and values.
    ''' The parameters' names must exactly match the column names that
    ''' you wish to filter on.
    ''' Creates and manages its own connection.
    ''' </summary>
    ''' <param name="aspParams">Filter parameters for the SQL Select statement.</param>
    ''' <returns>
    ''' A DataSet object filled with all data from the table "tDigitalOutput",
    ''' matching the filter conditions.
    ''' </returns>
    ''' =====================================================================
    Friend Shared Function GetRecord( _
        ByVal ParamArray aspParams() As SqlParameter _
        ) As DataSet

        ' This is the same as the filtered GetDataSet. An empty aspParams returns every row,
        ' not a single record.
        Dim strSQL As String
        Dim slCriteria As List(Of String)
        Dim par As SqlParameter
        Dim scConnection As SqlConnection
        Dim scCommand As SqlCommand
        Dim sdaDataAdapter As SqlDataAdapter

        Try
            slCriteria = New List(Of String)

            strSQL = "SELECT [TriggerID], [TriggerName], [TriggerState], [TriggerIsActive], [TriggerOrder] FROM [tDigitalOutput]"

            For Each par In aspParams
                ' Each condition compares one column with the parameter of the same name.
                slCriteria.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
            Next ' par

            If (slCriteria.Count > 0) Then
                strSQL &= " WHERE " & String.Join(" AND ", slCriteria.ToArray())
            End If

            scConnection = New SqlConnection(gConnectionString)
            scConnection.Open()

            scCommand = New SqlCommand(strSQL, scConnection)

            With scCommand
                .Parameters.AddRange(aspParams)
            End With ' scCommand

            sdaDataAdapter = New SqlDataAdapter(scCommand)
            getRecord = New DataSet
            sdaDataAdapter.Fill(getRecord)

            scConnection.Close()

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.GetRecord: " & _
                "Error retrieving data from table ""tDigitalOutput"": ", _
                exc.Message), exc)

        Finally
            If (Not (sdaDataAdapter Is Nothing)) Then
                sdaDataAdapter.Dispose()
            End If
            If (Not (scCommand Is Nothing)) Then
                scCommand.Dispose()
            End If
            If (Not (scConnection Is Nothing)) Then
                scConnection.Dispose()
            End If
        End Try ' Try...Catch...Finally

    End Function ' GetRecord() As DataSet

    ''' =====================================================================
    ''' Function:	GetDataSet
    ''' <summary>
    ''' Returns all data from the table "tDigitalOutput".
    ''' The function takes no parameters, and performs no filtering.
    ''' Assumes that a connection is already open, and will remain open
    ''' after execution returns back to the caller.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object.</param>
    ''' <returns>
    ''' A DataSet object with one DataTable, filled with all data from the
    ''' table "tDigitalOutput".
    ''' </returns>
    ''' =====================================================================
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection _
        ) As DataSet

        ' This is the DataSet form on the caller's connection. The result table is named
        ' "Table".
        Dim strSQL As String
        Dim scCommand As SqlCommand
        Dim sdaDataAdapter As SqlDataAdapter

        Try
            strSQL = "SELECT [TriggerID], [TriggerName], [TriggerState], [TriggerIsActive], [TriggerOrder] FROM [tDigitalOutput]"

            scCommand = New SqlCommand(strSQL, scConnection)

            With scCommand
            End With ' scCommand

            sdaDataAdapter = New SqlDataAdapter(scCommand)
            getDataSet = New DataSet
            sdaDataAdapter.Fill(getDataSet)

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.GetDataSet: " & _
                "Error retrieving data from table ""tDigitalOutput"": ", _
                exc.Message), exc)

        Finally
            If (Not (sdaDataAdapter Is Nothing)) Then
                sdaDataAdapter.Dispose()
            End If
            If (Not (scCommand Is Nothing)) Then
                scCommand.Dispose()
            End If
        End Try ' Try...Catch...Finally

    End Function ' GetDataSet() As DataSet

    ''' =====================================================================
    ''' Function:	GetDataSet
    ''' <summary>
    ''' Returns data from the table "tDigitalOutput", based on the values
    ''' of the given parameters.
    ''' The parameters' names must exactly match the column names that
    ''' you wish to filter on.
    ''' Assumes that a connection is already open, and will remain open
    ''' after execution returns back to the caller.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object.</param>
    ''' <param name="aspParams">Filter parameters for the SQL Select statement.</param>
    ''' <returns>
    ''' A DataSet object with one DataTable, filled with all data from the
    ''' table "tDigitalOutput", matching the filter conditions.
    ''' </returns>
    ''' =====================================================================
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter _
        ) As DataSet

        ' This is the filtered DataSet read on the caller's connection. Nothing matching gives
        ' an empty "Table".
        Dim strSQL As String
        Dim slCriteria As List(Of String)
        Dim par As SqlParameter
        Dim scCommand As SqlCommand
        Dim sdaDataAdapter As SqlDataAdapter

        Try
            slCriteria = New List(Of String)

            strSQL = "SELECT [TriggerID], [TriggerName], [TriggerState], [TriggerIsActive], [TriggerOrder] FROM [tDigitalOutput]"

            For Each par In aspParams
                ' The parameter name, with '@' trimmed, is the column name used in the WHERE.
                slCriteria.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
            Next ' par

            If (slCriteria.Count > 0) Then
                strSQL &= " WHERE " & String.Join(" AND ", slCriteria.ToArray())
            End If

            scCommand = New SqlCommand(strSQL, scConnection)

            With scCommand
                .Parameters.AddRange(aspParams)
            End With ' scCommand

            sdaDataAdapter = New SqlDataAdapter(scCommand)
            getDataSet = New DataSet
            sdaDataAdapter.Fill(getDataSet)

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.GetDataSet: " & _
                "Error retrieving data from table ""tDigitalOutput"": ", _
                exc.Message), exc)

        Finally
            If (Not (sdaDataAdapter Is Nothing)) Then
                sdaDataAdapter.Dispose()
            End If
            If (Not (scCommand Is Nothing)) Then
                scCommand.Dispose()
            End If
        End Try ' Try...Catch...Finally

    End Function ' GetDataSet() As DataSet

    ''' =====================================================================
    ''' Function:	GetRecord
    ''' <summary>
    ''' Returns a record from the table "tDigitalOutput", based on the
    ''' primary-key value.
    ''' Assumes that a connection is already open, and will remain open
    ''' after execution returns back to the caller.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object.</param>
    ''' <param name="decTriggerID">[TriggerID] (decimal)</param>
    ''' <returns>
    ''' A DataSet object filled with the matching record from the table
    ''' "tDigitalOutput".
    ''' </returns>
    ''' =====================================================================
    Friend Shared Function GetRecord( _
        ByVal scConnection As SqlConnection, _
        ByVal decTriggerID As Decimal _
        ) As DataSet

        ' This is the key lookup on the caller's connection. An unknown TriggerID returns an
        ' empty table, not Nothing.
        Dim strSQL As String
        Dim scCommand As SqlCommand
        Dim sdaDataAdapter As SqlDataAdapter

        Try
            strSQL = "SELECT [TriggerID], [TriggerName], [TriggerState], [TriggerIsActive], [TriggerOrder] FROM [tDigitalOutput] WHERE [TriggerID] = @TriggerID"

            scCommand = New SqlCommand(strSQL, scConnection)

            With scCommand
                .Parameters.AddWithValue("@TriggerID", CType(decTriggerID, Decimal))
            End With ' scCommand

            sdaDataAdapter = New SqlDataAdapter(scCommand)
            getRecord = New DataSet
            sdaDataAdapter.Fill(getRecord)

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.GetRecord: " & _
                "Error retrieving data from table ""tDigitalOutput"": ", _
                exc.Message), exc)

        Finally
            If (Not (sdaDataAdapter Is Nothing)) Then
                sdaDataAdapter.Dispose()
            End If
            If (Not (scCommand Is Nothing)) Then
                scCommand.Dispose()
            End If
        End Try ' Try...Catch...Finally

    End Function ' GetRecord() As DataSet

    ''' =====================================================================
    ''' Function:	GetRecord
    ''' <summary>
    ''' Returns a record from the table "tDigitalOutput", based on the
    ''' given criteria and values.
    ''' The parameters' names must exactly match the column names that
    ''' you wish to filter on.
    ''' Assumes that a connection is already open, and will remain open
    ''' after execution returns back to the caller.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object.</param>
    ''' <param name="aspParams">Filter parameters for the SQL Select statement.</param>
    ''' <returns>
    ''' A DataSet object filled with all data from the table "tDigitalOutput",
    ''' matching the filter conditions.
    ''' </returns>
    ''' =====================================================================
    Friend Shared Function GetRecord( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter _
        ) As DataSet

        ' This is the filtered record read on the caller's connection, with the same rules as
        ' the filtered GetDataSet.
        Dim strSQL As String
        Dim slCriteria As List(Of String)
        Dim par As SqlParameter
        Dim scCommand As SqlCommand
        Dim sdaDataAdapter As SqlDataAdapter

        Try
            slCriteria = New List(Of String)

            strSQL = "SELECT [TriggerID], [TriggerName], [TriggerState], [TriggerIsActive], [TriggerOrder] FROM [tDigitalOutput]"

            For Each par In aspParams
                ' "@TriggerName" becomes "[TriggerName] = @TriggerName".
                slCriteria.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
            Next ' par

            If (slCriteria.Count > 0) Then
                strSQL &= " WHERE " & String.Join(" AND ", slCriteria.ToArray())
            End If

            scCommand = New SqlCommand(strSQL, scConnection)

            With scCommand
                .Parameters.AddRange(aspParams)
            End With ' scCommand

            sdaDataAdapter = New SqlDataAdapter(scCommand)
            getRecord = New DataSet
            sdaDataAdapter.Fill(getRecord)

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.GetRecord: " & _
                "Error retrieving data from table ""tDigitalOutput"": ", _
                exc.Message), exc)

        Finally
            If (Not (sdaDataAdapter Is Nothing)) Then
                sdaDataAdapter.Dispose()
            End If
            If (Not (scCommand Is Nothing)) Then
                scCommand.Dispose()
            End If
        End Try ' Try...Catch...Finally

    End Function ' GetRecord() As DataSet

    ''' =====================================================================
    ''' Function:	GetDataSet
    ''' <summary>
    ''' Returns all data from the table "tDigitalOutput".
    ''' The function takes no parameters, and performs no filtering.
    ''' Assumes that a connection is already open and a transaction has
    ''' begun, and that both the connection and transaction will remain open
    ''' after execution returns back to the caller.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object.</param>
    ''' <param name="stTransaction">An open SqlTransaction object.</param>
    ''' <returns>
    ''' A DataSet object with one DataTable, filled with all data from the
    ''' table "tDigitalOutput".
    ''' </returns>
    ''' =====================================================================
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
        ) As DataSet

        ' This reads every row inside stTransaction into a DataSet whose table is named
        ' "Table".
        Dim strSQL As String
        Dim scCommand As SqlCommand
        Dim sdaDataAdapter As SqlDataAdapter

        Try
            strSQL = "SELECT [TriggerID], [TriggerName], [TriggerState], [TriggerIsActive], [TriggerOrder] FROM [tDigitalOutput]"

            scCommand = New SqlCommand(strSQL, scConnection, stTransaction)

            With scCommand
            End With ' scCommand

            sdaDataAdapter = New SqlDataAdapter(scCommand)
            getDataSet = New DataSet
            sdaDataAdapter.Fill(getDataSet)

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.GetDataSet: " & _
                "Error retrieving data from table ""tDigitalOutput"": ", _
                exc.Message), exc)

        Finally
            If (Not (sdaDataAdapter Is Nothing)) Then
                sdaDataAdapter.Dispose()
            End If
            If (Not (scCommand Is Nothing)) Then
                scCommand.Dispose()
            End If
        End Try ' Try...Catch...Finally

    End Function ' GetDataSet() As DataSet

    ''' =====================================================================
    ''' Function:	GetDataSet
    ''' <summary>
    ''' Returns data from the table "tDigitalOutput", based on the values
    ''' of the given parameters.
    ''' The parameters' names must exactly match the column names that
    ''' you wish to filter on.
    ''' Assumes that a connection is already open and a transaction has
    ''' begun, and that both the connection and transaction will remain open
    ''' after execution returns back to the caller.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object.</param>
    ''' <param name="stTransaction">An open SqlTransaction object.</param>
    ''' <param name="aspParams">Filter parameters for the SQL Select statement.</param>
    ''' <returns>
    ''' A DataSet object with one DataTable, filled with all data from the
    ''' table "tDigitalOutput", matching the filter conditions.
    ''' </returns>
    ''' =====================================================================
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
        ) As DataSet

        ' This is the filtered DataSet read inside stTransaction, with conditions joined by
        ' AND.
        Dim strSQL As String
        Dim slCriteria As List(Of String)
        Dim par As SqlParameter
        Dim scCommand As SqlCommand
        Dim sdaDataAdapter As SqlDataAdapter

        Try
            slCriteria = New List(Of String)

            strSQL = "SELECT [TriggerID], [TriggerName], [TriggerState], [TriggerIsActive], [TriggerOrder] FROM [tDigitalOutput]"

            For Each par In aspParams
                ' A parameter whose name does not match a column makes the query fail, and the
                ' Catch wraps that error.
                slCriteria.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
            Next ' par

            If (slCriteria.Count > 0) Then
                strSQL &= " WHERE " & String.Join(" AND ", slCriteria.ToArray())
            End If

            scCommand = New SqlCommand(strSQL, scConnection, stTransaction)

            With scCommand
                .Parameters.AddRange(aspParams)
            End With ' scCommand

            sdaDataAdapter = New SqlDataAdapter(scCommand)
            getDataSet = New DataSet
            sdaDataAdapter.Fill(getDataSet)

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.GetDataSet: " & _
                "Error retrieving data from table ""tDigitalOutput"": ", _
                exc.Message), exc)

        Finally
            If (Not (sdaDataAdapter Is Nothing)) Then
                sdaDataAdapter.Dispose()
            End If
            If (Not (scCommand Is Nothing)) Then
                scCommand.Dispose()
            End If
        End Try ' Try...Catch...Finally

    End Function ' GetDataSet() As DataSet

    ''' =====================================================================
    ''' Function:	GetRecord
    ''' <summary>
    ''' Returns a record from the table "tDigitalOutput", based on the
    ''' primary-key value.
    ''' Assumes that a connection is already open and a transaction has
    ''' begun, and that both the connection and transaction will remain open
    ''' after execution returns back to the caller.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object.</param>
    ''' <param name="stTransaction">An open SqlTransaction object.</param>
    ''' <param name="decTriggerID">[TriggerID] (decimal)</param>
    ''' <returns>
    ''' A DataSet object filled with the matching record from the table
    ''' "tDigitalOutput".
    ''' </returns>
    ''' =====================================================================
    Friend Shared Function GetRecord( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal decTriggerID As Decimal _
        ) As DataSet

        ' This is the key lookup inside stTransaction. It sees that transaction's own
        ' uncommitted changes to the row.
        Dim strSQL As String
        Dim scCommand As SqlCommand
        Dim sdaDataAdapter As SqlDataAdapter

        Try
            strSQL = "SELECT [TriggerID], [TriggerName], [TriggerState], [TriggerIsActive], [TriggerOrder] FROM [tDigitalOutput] WHERE [TriggerID] = @TriggerID"

            scCommand = New SqlCommand(strSQL, scConnection, stTransaction)

            With scCommand
                .Parameters.AddWithValue("@TriggerID", CType(decTriggerID, Decimal))
            End With ' scCommand

            sdaDataAdapter = New SqlDataAdapter(scCommand)
            getRecord = New DataSet
            sdaDataAdapter.Fill(getRecord)

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.GetRecord: " & _
                "Error retrieving data from table ""tDigitalOutput"": ", _
                exc.Message), exc)

        Finally
            If (Not (sdaDataAdapter Is Nothing)) Then
                sdaDataAdapter.Dispose()
            End If
            If (Not (scCommand Is Nothing)) Then
                scCommand.Dispose()
            End If
        End Try ' Try...Catch...Finally

    End Function ' GetRecord() As DataSet

    ''' =====================================================================
    ''' Function:	GetRecord
    ''' <summary>
    ''' Returns a record from the table "tDigitalOutput", based on the
    ''' given criteria and values.
    ''' The parameters' names must exactly match the column names that
    ''' you wish to filter on.
    ''' Assumes that a connection is already open and a transaction has
    ''' begun, and that both the connection and transaction will remain open
    ''' after execution returns back to the caller.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object.</param>
    ''' <param name="stTransaction">An open SqlTransaction object.</param>
    ''' <param name="aspParams">Filter parameters for the SQL Select statement.</param>
    ''' <returns>
    ''' A DataSet object filled with all data from the table "tDigitalOutput",
    ''' matching the filter conditions.
    ''' </returns>
    ''' =====================================================================
    Friend Shared Function GetRecord( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
        ) As DataSet

        ' This is the filtered record read inside stTransaction. An empty aspParams reads the
        ' whole table.
        Dim strSQL As String
        Dim slCriteria As List(Of String)
        Dim par As SqlParameter
        Dim scCommand As SqlCommand
        Dim sdaDataAdapter As SqlDataAdapter

        Try
            slCriteria = New List(Of String)

            strSQL = "SELECT [TriggerID], [TriggerName], [TriggerState], [TriggerIsActive], [TriggerOrder] FROM [tDigitalOutput]"

            For Each par In aspParams
                ' Each parameter adds one equality test on the column of the same name.
                slCriteria.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
            Next ' par

            If (slCriteria.Count > 0) Then
                strSQL &= " WHERE " & String.Join(" AND ", slCriteria.ToArray())
            End If

            scCommand = New SqlCommand(strSQL, scConnection, stTransaction)

            With scCommand
                .Parameters.AddRange(aspParams)
            End With ' scCommand

            sdaDataAdapter = New SqlDataAdapter(scCommand)
            getRecord = New DataSet
            sdaDataAdapter.Fill(getRecord)

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.GetRecord: " & _
                "Error retrieving data from table ""tDigitalOutput"": ", _
                exc.Message), exc)

        Finally
            If (Not (sdaDataAdapter Is Nothing)) Then
                sdaDataAdapter.Dispose()
            End If
            If (Not (scCommand Is Nothing)) Then
                scCommand.Dispose()
            End If
        End Try ' Try...Catch...Finally

    End Function ' GetRecord() As DataSet


#End Region ' "GetDataSet Methods"

#Region "Delete Methods"

    ''' =====================================================================
    ''' Sub:		Delete
    ''' <summary>
    ''' Deletes a record from the table "tDigitalOutput".
    ''' Creates and manages its own connection.
    ''' </summary>
    ''' <param name="decTriggerID">[TriggerID] (decimal)</param>
    ''' =====================================================================
    Friend Shared Sub Delete( _
        ByVal decTriggerID As Decimal _
        )

        ' Deleting an ID that does not exist affects no rows and raises no error, because the
        ' count from ExecuteNonQuery is discarded.
        Dim strSQL As String
        Dim scConnection As SqlConnection
        Dim scCommand As SqlCommand

        Try
            strSQL = "DELETE FROM [tDigitalOutput] WHERE [TriggerID] = @TriggerID"

            scConnection = New SqlConnection(gConnectionString)
            scConnection.Open()

            scCommand = New SqlCommand(strSQL, scConnection)

            With scCommand
                .Parameters.AddWithValue("@TriggerID", CType(decTriggerID, Decimal))
                ' A delete blocked by a constraint throws here and is reported as
                ' "clstDigitalOutput.Delete: Error deleting data ...".
                .ExecuteNonQuery()
            End With ' scCommand

            scConnection.Close()

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.Delete: " & _
                "Error deleting data from table ""tDigitalOutput"": ", _
                exc.Message), exc)

        Finally
            If (Not (scCommand Is Nothing)) Then
                scCommand.Dispose()
            End If
            If (Not (scConnection Is Nothing)) Then
                scConnection.Dispose()
            End If
        End Try ' Try...Catch...Finally

    End Sub ' Delete

    ''' =====================================================================
    ''' Sub:		Delete
    ''' <summary>
    ''' Deletes a record from the table "tDigitalOutput".
    ''' Assumes that a connection is already open, and will remain open
    ''' after execution returns back to the caller.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object.</param>
    ''' <param name="decTriggerID">[TriggerID] (decimal)</param>
    ''' =====================================================================
    Friend Shared Sub Delete( _
        ByVal scConnection As SqlConnection, _
        ByVal decTriggerID As Decimal _
        )

        ' This delete runs on the caller's connection. A missing ID is silently ignored, and
        ' the connection stays open.
        Dim strSQL As String

        Try
            strSQL = "DELETE FROM [tDigitalOutput] WHERE [TriggerID] = @TriggerID"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                With scCommand
                    .Parameters.AddWithValue("@TriggerID", CType(decTriggerID, Decimal))
                    ' Using disposes the command even when the delete fails.
                    .ExecuteNonQuery()
                End With ' scCommand
            End Using

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.Delete: " & _
                "Error deleting data from table ""tDigitalOutput"": ", _
                exc.Message), exc)
        End Try ' Try...Catch

    End Sub ' Delete

    ''' =====================================================================
    ''' Sub:		Delete
    ''' <summary>
    ''' Deletes a record from the table "tDigitalOutput".
    ''' Assumes that a connection is already open and a transaction has
    ''' begun, and that both the connection and transaction will remain open
    ''' after execution returns back to the caller.
    ''' </summary>
    ''' <param name="scConnection">Open SqlConnection object.</param>
    ''' <param name="stTransaction">An open SqlTransaction object.</param>
    ''' <param name="decTriggerID">[TriggerID] (decimal)</param>
    ''' =====================================================================
    Friend Shared Sub Delete( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal decTriggerID As Decimal _
        )

        ' The delete is pending inside stTransaction. A rollback by the caller restores the
        ' row.
        Dim strSQL As String

        Try
            strSQL = "DELETE FROM [tDigitalOutput] WHERE [TriggerID] = @TriggerID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                With scCommand
                    .Parameters.AddWithValue("@TriggerID", CType(decTriggerID, Decimal))
                    ' The affected row count is discarded, so a missing ID goes unnoticed here
                    ' as well.
                    .ExecuteNonQuery()
                End With ' scCommand
            End Using

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.Delete: " & _
                "Error deleting data from table ""tDigitalOutput"": ", _
                exc.Message), exc)
        End Try ' Try...Catch

    End Sub ' Delete

#End Region ' "Delete Method"

    ''' <summary>
    ''' Sets TriggerState to 1 or 0 for one trigger, on a connection of its own. Every
    ''' exception, from opening the connection to running the UPDATE, is rethrown as
    ''' ApplicationException with the original error as InnerException. An unknown ID updates
    ''' no row, and that is not reported.
    ''' </summary>
    Friend Shared Sub ChangeStatus(ByVal lngTriggerID As Long, ByVal blnTrigger As Boolean)
        Dim intRecordsAffected As Integer = 0
        Dim blnSuccessful As Boolean = True

        Try
            Dim strSQL As String

            ' The state is written as a literal 1 or 0 chosen here, so only the ID is passed
            ' as a parameter.
            If blnTrigger Then
                strSQL = "UPDATE tDigitalOutput SET TriggerState = 1 WHERE(TriggerID = @TriggerID)"
            Else
                strSQL = "UPDATE tDigitalOutput SET TriggerState = 0 WHERE(TriggerID = @TriggerID)"
            End If

            ' The Using blocks dispose the command and the connection even when
            ' ExecuteNonQuery throws, before the exception reaches the Catch.
            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    With scCommand
                        ' AddWithValue types a Long as bigint. SQL Server converts it to the
                        ' TriggerID column type for the comparison.
                        .Parameters.AddWithValue("@TriggerID", CType(lngTriggerID, Long))
                        .ExecuteNonQuery()
                    End With
                End Using

                scConnection.Close()
            End Using

        Catch exc As Exception
            Throw New ApplicationException(String.Concat("clstDigitalOutput.ChangeStatus: " & _
                "Error updating record in table ""tDigitalOutput"": ", _
                exc.Message), exc)
        End Try
    End Sub

End Class
