' Writes rows of the tTransactions table through parameterized SQL commands, one statement per
' call. The six Insert overloads differ in two ways. The row ID is either made here with
' Guid.NewGuid and returned, or passed in by the caller. The method either opens its own
' connection from gConnectionString, runs on the caller's open connection, or also enlists in the
' caller's SqlTransaction. The three Update overloads either rewrite every column of one row or
' set only the columns named by caller-built parameters. All of them store empty nullable
' arguments as DBNull, let ThreadAbortException pass unchanged and wrap any other failure in
' ApplicationException.
Imports System.Threading
Imports System.Data.SqlClient
Imports System.Collections.Generic

Partial Friend NotInheritable Class clstTransactions

#Region " InsertCommand "
    ''' <summary>Inserts a record into the "tTransactions" table.</summary>
    ''' <param name="dtTransactionDateTime">A System.DateTime value. Use the System.DateTime.ToString method to convert the parameter value to a System.DateTime.</param>
    ''' <param name="blnTransactionIsActive">A System.Boolean value.</param>
    ''' <param name="dtTransactionDate">A System.DateTime value. Use the System.DateTime.ToString method to convert the parameter value to a System.DateTime.</param>
    ''' <param name="strTransactionComment">A System.String value.</param>
    ''' <param name="blnTransactionIsImported">A System.Boolean value.</param>
    ''' <param name="blnTransactionsIsSent">A System.Boolean value.</param>
    Friend Shared Function Insert( _
                ByVal dtTransactionDateTime As Date, _
                ByVal decTransactionTypeID As Decimal, _
                ByVal blnTransactionIsActive As Boolean, _
                ByVal dtTransactionDate As Date, _
                ByVal strTransactionComment As String, _
                ByVal blnTransactionIsImported As Boolean, _
                ByVal decContactID As Decimal, _
                ByVal decAbsentTypeID As Nullable(Of Decimal), _
                ByVal blnTransactionsIsSent As Nullable(Of Boolean)
            ) As System.Guid
        'define the SQL insert command
        Const strSQL As String = "INSERT INTO [tTransactions] " _
                    & "([TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID], [TransactionsIsSent]) " _
                    & "VALUES (@TransactionID, @TransactionDateTime, @TransactionTypeID, @TransactionIsActive, @TransactionDate, @TransactionComment, @TransactionIsImported, @ContactID, @AbsentTypeID, @TransactionsIsSent)"
        'define the tTransactionsID
        Dim guidTransactionID As System.Guid = System.Guid.NewGuid()

        'execute the SQL command
        Try
            ' A new connection is created and opened for every call and disposed by the Using
            ' block. The caller needs no setup, but this insert cannot share a transaction with
            ' the caller's other writes.
            Using sqlConnection As New SqlConnection(gConnectionString)
                ' The connection must be open before ExecuteNonQuery. A bad or unreachable
                ' connection string fails at this point and reaches the caller as the
                ' ApplicationException built in the general handler.
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    ' The Guid bound here is the one made before the Try, so it is the same value
                    ' the function returns. Parameters are matched to the SQL placeholders by
                    ' name, so the order of these Add calls does not matter.
                    sqlCommand.Parameters.Add("@TransactionID", SqlDbType.UniqueIdentifier).Value = guidTransactionID

                    ' SqlDbType.DateTime holds only 1 January 1753 to 31 December 9999 and rounds
                    ' to steps of about 1/300 second. For example, 23:59:59.999 is stored as
                    ' 00:00:00.000 on the next day. An unset Date (year 1) fails with an
                    ' SqlDateTime overflow, which is wrapped below.
                    sqlCommand.Parameters.Add("@TransactionDateTime", SqlDbType.DateTime).Value = dtTransactionDateTime

                    ' No precision or scale is set, so SqlClient derives them from the Decimal
                    ' passed. Whether the value fits is decided by the column on the server.
                    sqlCommand.Parameters.Add("@TransactionTypeID", SqlDbType.Decimal).Value = decTransactionTypeID

                    ' SqlDbType.Bit receives True as 1 and False as 0. This flag and
                    ' TransactionIsImported therefore always get 0 or 1, never NULL.
                    sqlCommand.Parameters.Add("@TransactionIsActive", SqlDbType.Bit).Value = blnTransactionIsActive

                    ' The same 1753 to 9999 range and 1/300-second rounding apply to this second
                    ' date as to TransactionDateTime.
                    sqlCommand.Parameters.Add("@TransactionDate", SqlDbType.DateTime).Value = dtTransactionDate

                    ' VarChar without a size lets SqlClient size the parameter from the string
                    ' length. This value is not mapped to DBNull, unlike AbsentTypeID and
                    ' TransactionsIsSent. A Nothing comment leaves the parameter with no value,
                    ' which SqlClient treats as not supplied, and the insert fails.
                    sqlCommand.Parameters.Add("@TransactionComment", SqlDbType.VarChar).Value = strTransactionComment

                    sqlCommand.Parameters.Add("@TransactionIsImported", SqlDbType.Bit).Value = blnTransactionIsImported

                    sqlCommand.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = decContactID

                    ' An empty Nullable boxes to Nothing, and a SqlParameter whose Value is
                    ' Nothing is not sent at all. Assigning Convert.DBNull is what writes SQL NULL
                    ' into AbsentTypeID.
                    If Not decAbsentTypeID.HasValue Then
                        sqlCommand.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = Convert.DBNull
                    Else
                        ' With a value present, the boxed Decimal is sent as is. An argument of 3,
                        ' for example, stores 3.
                        sqlCommand.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = decAbsentTypeID
                    End If

                    ' This uses the same NULL mapping as AbsentTypeID. TransactionsIsSent can
                    ' therefore hold three states: NULL when the argument is empty, 0 for False, 1
                    ' for True.
                    If Not blnTransactionsIsSent.HasValue Then
                        sqlCommand.Parameters.Add("@TransactionsIsSent", SqlDbType.Bit).Value = Convert.DBNull
                    Else
                        sqlCommand.Parameters.Add("@TransactionsIsSent", SqlDbType.Bit).Value = blnTransactionsIsSent
                    End If

                    ' On this private connection the statement commits on its own as soon as it
                    ' succeeds. The returned row count is not examined. Any server error surfaces
                    ' here as a SqlException and is wrapped below.
                    sqlCommand.ExecuteNonQuery()
                End Using
                ' Close releases the connection right after the command finishes. If an earlier
                ' step throws, this line is skipped, and the Using block still disposes and closes
                ' the connection.
                sqlConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            ' A ThreadAbortException is rethrown as is, so the abort is not disguised as an
            ' ApplicationException for callers that test for it.
            Throw
        Catch ex As Exception
            ' Every other failure, from opening the connection to executing the command, becomes
            ' one ApplicationException. Its message starts with the method name, and the original
            ' exception is kept as InnerException, so callers can catch one type and still read
            ' the SqlException details.
            Throw New ApplicationException("clstTransactions.Insert: Error inserting record to table ""tTransactions"": " & ex.Message, ex)
        End Try
        ' This line is reached only when nothing was thrown, so the returned Guid names a row this
        ' call has inserted and committed.
        Return guidTransactionID
    End Function

    ''' <summary>Inserts a record into the "tTransactions" table.</summary>
    ''' <param name="dtTransactionDateTime">A System.DateTime value. Use the System.DateTime.ToString method to convert the parameter value to a System.DateTime.</param>
    ''' <param name="blnTransactionIsActive">A System.Boolean value.</param>
    ''' <param name="dtTransactionDate">A System.DateTime value. Use the System.DateTime.ToString method to convert the parameter value to a System.DateTime.</param>
    ''' <param name="strTransactionComment">A System.String value.</param>
    ''' <param name="blnTransactionIsImported">A System.Boolean value.</param>
    ''' <param name="blnTransactionsIsSent">A System.Boolean value.</param>
    Friend Shared Sub Insert(ByVal guidTransactionID As System.Guid, _
            ByVal dtTransactionDateTime As Date, _
            ByVal decTransactionTypeID As Decimal, _
            ByVal blnTransactionIsActive As Boolean, _
            ByVal dtTransactionDate As Date, _
            ByVal strTransactionComment As String, _
            ByVal blnTransactionIsImported As Boolean, _
            ByVal decContactID As Decimal, _
            ByVal decAbsentTypeID As Nullable(Of Decimal), _
            ByVal blnTransactionsIsSent As Nullable(Of Boolean))
        'define the SQL insert command
        Const strSQL As String = "INSERT INTO [tTransactions] " _
                  & "([TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID], [TransactionsIsSent]) " _
                  & "VALUES (@TransactionID, @TransactionDateTime, @TransactionTypeID, @TransactionIsActive, @TransactionDate, @TransactionComment, @TransactionIsImported, @ContactID, @AbsentTypeID, @TransactionsIsSent)"
        'execute the SQL command
        Try
            ' This follows the same flow as the generating overload, but the caller chooses the
            ' ID. The caller knows the key before the call, and nothing is returned, so failure is
            ' signalled only by the exception.
            Using sqlConnection As New SqlConnection(gConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    ' The caller's Guid goes into the key column without any check here. If the
                    ' server refuses the value, the refusal comes back wrapped in the
                    ' ApplicationException.
                    sqlCommand.Parameters.Add("@TransactionID", SqlDbType.UniqueIdentifier).Value = guidTransactionID

                    sqlCommand.Parameters.Add("@TransactionDateTime", SqlDbType.DateTime).Value = dtTransactionDateTime

                    sqlCommand.Parameters.Add("@TransactionTypeID", SqlDbType.Decimal).Value = decTransactionTypeID

                    sqlCommand.Parameters.Add("@TransactionIsActive", SqlDbType.Bit).Value = blnTransactionIsActive

                    sqlCommand.Parameters.Add("@TransactionDate", SqlDbType.DateTime).Value = dtTransactionDate

                    sqlCommand.Parameters.Add("@TransactionComment", SqlDbType.VarChar).Value = strTransactionComment

                    sqlCommand.Parameters.Add("@TransactionIsImported", SqlDbType.Bit).Value = blnTransactionIsImported

                    sqlCommand.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = decContactID

                    ' An empty AbsentTypeID is stored as SQL NULL, the same as in the generating
                    ' overload.
                    If Not decAbsentTypeID.HasValue Then
                        sqlCommand.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = Convert.DBNull
                    Else
                        sqlCommand.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = decAbsentTypeID
                    End If

                    If Not blnTransactionsIsSent.HasValue Then
                        sqlCommand.Parameters.Add("@TransactionsIsSent", SqlDbType.Bit).Value = Convert.DBNull
                    Else
                        sqlCommand.Parameters.Add("@TransactionsIsSent", SqlDbType.Bit).Value = blnTransactionsIsSent
                    End If

                    ' As in the first overload, the row is committed by itself on this private
                    ' connection once the statement succeeds.
                    sqlCommand.ExecuteNonQuery()
                End Using
                ' The explicit Close returns the connection early. The surrounding Using still
                ' covers the path where an exception skips this line.
                sqlConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            ' ThreadAbortException is excluded from wrapping here as in every method of the class.
            Throw
        Catch ex As Exception
            ' The message prefix is the same for all Insert overloads, so the wrapped text does
            ' not reveal which overload failed; the stack trace does.
            Throw New ApplicationException("clstTransactions.Insert: Error inserting record to table ""tTransactions"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Inserts a record into the "tTransactions" table in an existing database connection.</summary>
    ''' <param name="dtTransactionDateTime">A System.DateTime value. Use the System.DateTime.ToString method to convert the parameter value to a System.DateTime.</param>
    ''' <param name="blnTransactionIsActive">A System.Boolean value.</param>
    ''' <param name="dtTransactionDate">A System.DateTime value. Use the System.DateTime.ToString method to convert the parameter value to a System.DateTime.</param>
    ''' <param name="strTransactionComment">A System.String value.</param>
    ''' <param name="blnTransactionIsImported">A System.Boolean value.</param>
    ''' <param name="blnTransactionsIsSent">A System.Boolean value.</param>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, _
            ByVal dtTransactionDateTime As Date, _
            ByVal decTransactionTypeID As Decimal, _
            ByVal blnTransactionIsActive As Boolean, _
            ByVal dtTransactionDate As Date, _
            ByVal strTransactionComment As String, _
            ByVal blnTransactionIsImported As Boolean, _
            ByVal decContactID As Decimal, _
            ByVal decAbsentTypeID As Nullable(Of Decimal), _
            ByVal blnTransactionsIsSent As Nullable(Of Boolean)
        ) As System.Guid
        'define the SQL insert command
        Const strSQL As String = "INSERT INTO [tTransactions] " _
                    & "([TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID], [TransactionsIsSent]) " _
                    & "VALUES (@TransactionID, @TransactionDateTime, @TransactionTypeID, @TransactionIsActive, @TransactionDate, @TransactionComment, @TransactionIsImported, @ContactID, @AbsentTypeID, @TransactionsIsSent)"
        'define the tTransactionsID
        Dim guidTransactionID As Guid = Guid.NewGuid()

        'execute the SQL command
        Try
            ' No connection is created or opened here. scConnection must already be open, stays
            ' open after the call, and remains owned by the caller; only the command is disposed.
            ' A closed connection makes ExecuteNonQuery throw InvalidOperationException, which is
            ' wrapped below.
            Using sqlCommand As New SqlCommand(strSQL, scConnection)
                ' The Guid is generated before the Try and bound here, so the caller gets back the
                ' key of the row just written on its own connection.
                sqlCommand.Parameters.Add("@TransactionID", SqlDbType.UniqueIdentifier).Value = guidTransactionID

                sqlCommand.Parameters.Add("@TransactionDateTime", SqlDbType.DateTime).Value = dtTransactionDateTime

                sqlCommand.Parameters.Add("@TransactionTypeID", SqlDbType.Decimal).Value = decTransactionTypeID

                sqlCommand.Parameters.Add("@TransactionIsActive", SqlDbType.Bit).Value = blnTransactionIsActive

                sqlCommand.Parameters.Add("@TransactionDate", SqlDbType.DateTime).Value = dtTransactionDate

                sqlCommand.Parameters.Add("@TransactionComment", SqlDbType.VarChar).Value = strTransactionComment

                sqlCommand.Parameters.Add("@TransactionIsImported", SqlDbType.Bit).Value = blnTransactionIsImported

                sqlCommand.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = decContactID

                ' Empty nullable arguments again become DBNull, so leaving out AbsentTypeID stores
                ' NULL rather than skipping the parameter.
                If Not decAbsentTypeID.HasValue Then
                    sqlCommand.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = Convert.DBNull
                Else
                    sqlCommand.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = decAbsentTypeID
                End If

                If Not blnTransactionsIsSent.HasValue Then
                    sqlCommand.Parameters.Add("@TransactionsIsSent", SqlDbType.Bit).Value = Convert.DBNull
                Else
                    sqlCommand.Parameters.Add("@TransactionsIsSent", SqlDbType.Bit).Value = blnTransactionsIsSent
                End If

                ' If a SqlTransaction is pending on scConnection, SqlClient refuses to run a
                ' command that does not carry it. Callers inside a transaction must use the
                ' overloads that take stTransaction.
                sqlCommand.ExecuteNonQuery()
            End Using
        Catch ex As ThreadAbortException
            ' The abort passes through untouched, and the caller's connection is left exactly as
            ' it was.
            Throw
        Catch ex As Exception
            ' A failure does not close or reset scConnection. The caller still owns it and must
            ' decide whether to keep using it.
            Throw New ApplicationException("clstTransactions.Insert: Error inserting record to table ""tTransactions"": " & ex.Message, ex)
        End Try
        ' Without a transaction the row is already committed when this Guid is returned.
        Return guidTransactionID
    End Function

    ''' <summary>Inserts a record into the "tTransactions" table in an existing database connection.</summary>
    ''' <param name="dtTransactionDateTime">A System.DateTime value. Use the System.DateTime.ToString method to convert the parameter value to a System.DateTime.</param>
    ''' <param name="blnTransactionIsActive">A System.Boolean value.</param>
    ''' <param name="dtTransactionDate">A System.DateTime value. Use the System.DateTime.ToString method to convert the parameter value to a System.DateTime.</param>
    ''' <param name="strTransactionComment">A System.String value.</param>
    ''' <param name="blnTransactionIsImported">A System.Boolean value.</param>
    ''' <param name="blnTransactionsIsSent">A System.Boolean value.</param>
    Friend Shared Sub Insert( _
            ByVal scConnection As SqlConnection, _
            ByVal guidTransactionID As System.Guid, _
            ByVal dtTransactionDateTime As Date, _
            ByVal decTransactionTypeID As Decimal, _
            ByVal blnTransactionIsActive As Boolean, _
            ByVal dtTransactionDate As Date, _
            ByVal strTransactionComment As String, _
            ByVal blnTransactionIsImported As Boolean, _
            ByVal decContactID As Decimal, _
            ByVal decAbsentTypeID As Nullable(Of Decimal), _
            ByVal blnTransactionsIsSent As Nullable(Of Boolean))
        'define the SQL insert command
        Const strSQL As String = "INSERT INTO [tTransactions] " _
                    & "([TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID], [TransactionsIsSent]) " _
                    & "VALUES (@TransactionID, @TransactionDateTime, @TransactionTypeID, @TransactionIsActive, @TransactionDate, @TransactionComment, @TransactionIsImported, @ContactID, @AbsentTypeID, @TransactionsIsSent)"
        'execute the SQL command
        Try
            ' This overload combines a caller-chosen ID with the caller's open connection. Apart
            ' from running this one command, neither the connection nor its state is touched.
            Using sqlCommand As New SqlCommand(strSQL, scConnection)
                ' The caller's Guid becomes the new row's key unchanged, so the caller can refer
                ' to the row without reading it back.
                sqlCommand.Parameters.Add("@TransactionID", SqlDbType.UniqueIdentifier).Value = guidTransactionID

                sqlCommand.Parameters.Add("@TransactionDateTime", SqlDbType.DateTime).Value = dtTransactionDateTime

                sqlCommand.Parameters.Add("@TransactionTypeID", SqlDbType.Decimal).Value = decTransactionTypeID

                sqlCommand.Parameters.Add("@TransactionIsActive", SqlDbType.Bit).Value = blnTransactionIsActive

                sqlCommand.Parameters.Add("@TransactionDate", SqlDbType.DateTime).Value = dtTransactionDate

                ' As in the other overloads, a Nothing comment is not converted to DBNull and is
                ' sent without a value.
                sqlCommand.Parameters.Add("@TransactionComment", SqlDbType.VarChar).Value = strTransactionComment

                sqlCommand.Parameters.Add("@TransactionIsImported", SqlDbType.Bit).Value = blnTransactionIsImported

                sqlCommand.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = decContactID

                If Not decAbsentTypeID.HasValue Then
                    sqlCommand.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = Convert.DBNull
                Else
                    sqlCommand.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = decAbsentTypeID
                End If

                If Not blnTransactionsIsSent.HasValue Then
                    sqlCommand.Parameters.Add("@TransactionsIsSent", SqlDbType.Bit).Value = Convert.DBNull
                Else
                    sqlCommand.Parameters.Add("@TransactionsIsSent", SqlDbType.Bit).Value = blnTransactionsIsSent
                End If

                ' Outside a transaction the row becomes permanent as soon as this returns. A later
                ' failure in the caller will not undo it.
                sqlCommand.ExecuteNonQuery()
            End Using
        Catch ex As ThreadAbortException
            ' The abort is rethrown before the general handler can wrap it.
            Throw
        Catch ex As Exception
            ' The original exception stays available as InnerException for callers that need the
            ' server's error number or text.
            Throw New ApplicationException("clstTransactions.Insert: Error inserting record to table ""tTransactions"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Inserts a record into the "tTransactions" table within an existing transaction.</summary>
    ''' <param name="dtTransactionDateTime">A System.DateTime value. Use the System.DateTime.ToString method to convert the parameter value to a System.DateTime.</param>
    ''' <param name="blnTransactionIsActive">A System.Boolean value.</param>
    ''' <param name="dtTransactionDate">A System.DateTime value. Use the System.DateTime.ToString method to convert the parameter value to a System.DateTime.</param>
    ''' <param name="strTransactionComment">A System.String value.</param>
    ''' <param name="blnTransactionIsImported">A System.Boolean value.</param>
    ''' <param name="blnTransactionsIsSent">A System.Boolean value.</param>
    Friend Shared Function Insert( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal dtTransactionDateTime As Date, _
            ByVal decTransactionTypeID As Decimal, _
            ByVal blnTransactionIsActive As Boolean, _
            ByVal dtTransactionDate As Date, _
            ByVal strTransactionComment As String, _
            ByVal blnTransactionIsImported As Boolean, _
            ByVal decContactID As Decimal, _
            ByVal decAbsentTypeID As Nullable(Of Decimal), _
            ByVal blnTransactionsIsSent As Nullable(Of Boolean)
        ) As System.Guid
        'define the SQL insert command
        Const strSQL As String = "INSERT INTO [tTransactions] " _
                    & "([TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID], [TransactionsIsSent]) " _
                    & "VALUES (@TransactionID, @TransactionDateTime, @TransactionTypeID, @TransactionIsActive, @TransactionDate, @TransactionComment, @TransactionIsImported, @ContactID, @AbsentTypeID, @TransactionsIsSent)"
        'define the tTransactionsID
        Dim guidTransactionID As Guid = Guid.NewGuid()

        'execute the SQL command
        Try
            ' The three-argument SqlCommand constructor enlists the command in stTransaction,
            ' which must belong to scConnection. The row becomes permanent only when the caller
            ' commits, and it is removed again on rollback.
            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The generated Guid is bound and later returned, so other writes in the same
                ' transaction can refer to it before the commit.
                sqlCommand.Parameters.Add("@TransactionID", SqlDbType.UniqueIdentifier).Value = guidTransactionID

                sqlCommand.Parameters.Add("@TransactionDateTime", SqlDbType.DateTime).Value = dtTransactionDateTime

                sqlCommand.Parameters.Add("@TransactionTypeID", SqlDbType.Decimal).Value = decTransactionTypeID

                sqlCommand.Parameters.Add("@TransactionIsActive", SqlDbType.Bit).Value = blnTransactionIsActive

                sqlCommand.Parameters.Add("@TransactionDate", SqlDbType.DateTime).Value = dtTransactionDate

                sqlCommand.Parameters.Add("@TransactionComment", SqlDbType.VarChar).Value = strTransactionComment

                sqlCommand.Parameters.Add("@TransactionIsImported", SqlDbType.Bit).Value = blnTransactionIsImported

                sqlCommand.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = decContactID

                ' NULL mapping matches every other overload: an empty AbsentTypeID is written as
                ' DBNull.
                If Not decAbsentTypeID.HasValue Then
                    sqlCommand.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = Convert.DBNull
                Else
                    sqlCommand.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = decAbsentTypeID
                End If

                If Not blnTransactionsIsSent.HasValue Then
                    sqlCommand.Parameters.Add("@TransactionsIsSent", SqlDbType.Bit).Value = Convert.DBNull
                Else
                    sqlCommand.Parameters.Add("@TransactionsIsSent", SqlDbType.Bit).Value = blnTransactionsIsSent
                End If

                ' This method neither commits nor rolls back. After a failure the transaction
                ' stays in the caller's hands, and its error handling must choose between rollback
                ' and continuing.
                sqlCommand.ExecuteNonQuery()
            End Using
        Catch ex As ThreadAbortException
            ' The abort is not wrapped, so code that rolls back on abort still sees the real
            ' exception type.
            Throw
        Catch ex As Exception
            ' Wrapping does not affect stTransaction; it remains open, or as the server left it,
            ' for the caller to end.
            Throw New ApplicationException("clstTransactions.Insert: Error inserting record to table ""tTransactions"": " & ex.Message, ex)
        End Try
        ' The returned Guid names a row visible only inside the transaction until the caller
        ' commits. After a rollback it refers to nothing.
        Return guidTransactionID
    End Function

    ''' <summary>Inserts a record into the "tTransactions" table within an existing transaction.</summary>
    ''' <param name="dtTransactionDateTime">A System.DateTime value. Use the System.DateTime.ToString method to convert the parameter value to a System.DateTime.</param>
    ''' <param name="blnTransactionIsActive">A System.Boolean value.</param>
    ''' <param name="dtTransactionDate">A System.DateTime value. Use the System.DateTime.ToString method to convert the parameter value to a System.DateTime.</param>
    ''' <param name="strTransactionComment">A System.String value.</param>
    ''' <param name="blnTransactionIsImported">A System.Boolean value.</param>
    ''' <param name="blnTransactionsIsSent">A System.Boolean value.</param>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal guidTransactionID As System.Guid, _
            ByVal dtTransactionDateTime As Date, _
            ByVal decTransactionTypeID As Decimal, _
            ByVal blnTransactionIsActive As Boolean, _
            ByVal dtTransactionDate As Date, _
            ByVal strTransactionComment As String, _
            ByVal blnTransactionIsImported As Boolean, _
            ByVal decContactID As Decimal, _
            ByVal decAbsentTypeID As Nullable(Of Decimal), _
            ByVal blnTransactionsIsSent As Nullable(Of Boolean))
        'define the SQL insert command
        Const strSQL As String = "INSERT INTO [tTransactions] " _
                    & "([TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID], [TransactionsIsSent]) " _
                    & "VALUES (@TransactionID, @TransactionDateTime, @TransactionTypeID, @TransactionIsActive, @TransactionDate, @TransactionComment, @TransactionIsImported, @ContactID, @AbsentTypeID, @TransactionsIsSent)"
        'execute the SQL command
        Try
            ' This overload combines a caller-chosen ID with the caller's transaction. The ID can
            ' be used by other writes in the same transaction before or after this insert.
            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The supplied Guid is written unchanged as the new row's key.
                sqlCommand.Parameters.Add("@TransactionID", SqlDbType.UniqueIdentifier).Value = guidTransactionID

                sqlCommand.Parameters.Add("@TransactionDateTime", SqlDbType.DateTime).Value = dtTransactionDateTime

                sqlCommand.Parameters.Add("@TransactionTypeID", SqlDbType.Decimal).Value = decTransactionTypeID

                sqlCommand.Parameters.Add("@TransactionIsActive", SqlDbType.Bit).Value = blnTransactionIsActive

                sqlCommand.Parameters.Add("@TransactionDate", SqlDbType.DateTime).Value = dtTransactionDate

                sqlCommand.Parameters.Add("@TransactionComment", SqlDbType.VarChar).Value = strTransactionComment

                sqlCommand.Parameters.Add("@TransactionIsImported", SqlDbType.Bit).Value = blnTransactionIsImported

                sqlCommand.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = decContactID

                ' An empty AbsentTypeID becomes SQL NULL here too, so the row's NULL handling is
                ' the same whichever overload writes it.
                If Not decAbsentTypeID.HasValue Then
                    sqlCommand.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = Convert.DBNull
                Else
                    sqlCommand.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = decAbsentTypeID
                End If

                If Not blnTransactionsIsSent.HasValue Then
                    sqlCommand.Parameters.Add("@TransactionsIsSent", SqlDbType.Bit).Value = Convert.DBNull
                Else
                    sqlCommand.Parameters.Add("@TransactionsIsSent", SqlDbType.Bit).Value = blnTransactionsIsSent
                End If

                ' The row is part of stTransaction and is committed or rolled back together with
                ' the caller's other work.
                sqlCommand.ExecuteNonQuery()
            End Using
        Catch ex As ThreadAbortException
            ' ThreadAbortException is passed on unchanged.
            Throw
        Catch ex As Exception
            ' The transaction is neither committed nor rolled back here, even when the insert
            ' fails.
            Throw New ApplicationException("clstTransactions.Insert: Error inserting record to table ""tTransactions"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region " UpdateCommand "
    ''' <summary>Updates a record in the "tTransactions" table.</summary>
    ''' <param name="guidTransactionID">A System.Guid value.</param>
    ''' <param name="dtTransactionDateTime">A System.DateTime value. Use the System.DateTime.ToString method to convert the parameter value to a System.DateTime.</param>
    ''' <param name="blnTransactionIsActive">A System.Boolean value.</param>
    ''' <param name="dtTransactionDate">A System.DateTime value. Use the System.DateTime.ToString method to convert the parameter value to a System.DateTime.</param>
    ''' <param name="strTransactionComment">A System.String value.</param>
    ''' <param name="blnTransactionIsImported">A System.Boolean value.</param>
    ''' <param name="blnTransactionsIsSent">A System.Boolean value.</param>
    Friend Shared Sub Update( _
            ByVal guidTransactionID As System.Guid, _
            ByVal dtTransactionDateTime As Date, _
            ByVal decTransactionTypeID As Decimal, _
            ByVal blnTransactionIsActive As Boolean, _
            ByVal dtTransactionDate As Date, _
            ByVal strTransactionComment As String, _
            ByVal blnTransactionIsImported As Boolean, _
            ByVal decContactID As Decimal, _
            ByVal decAbsentTypeID As Nullable(Of Decimal), _
            ByVal blnTransactionsIsSent As Nullable(Of Boolean))
        'define the SQL update command
        Const strSQL As String = "UPDATE [tTransactions] SET [TransactionDateTime] = @TransactionDateTime, " _
                    & "[TransactionTypeID] = @TransactionTypeID, [TransactionIsActive] = @TransactionIsActive, " _
                    & "[TransactionDate] = @TransactionDate, [TransactionComment] = @TransactionComment, " _
                    & "[TransactionIsImported] = @TransactionIsImported, [ContactID] = @ContactID, " _
                    & "[AbsentTypeID] = @AbsentTypeID, [TransactionsIsSent] = @TransactionsIsSent " _
                    & "WHERE [TransactionID] = @TransactionID"
        'execute the SQL command
        Try
            ' Like the first Insert overload, this opens and disposes its own connection. The
            ' update therefore commits by itself and cannot join a caller's transaction.
            Using sqlConnection As New SqlConnection(gConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    ' @TransactionID appears only in the WHERE clause. It selects the row to
                    ' change and is never itself updated.
                    sqlCommand.Parameters.Add("@TransactionID", SqlDbType.UniqueIdentifier).Value = guidTransactionID

                    ' Every column in the SET list is overwritten. Callers must pass the current
                    ' values of any columns they want to keep, not just the ones they mean to
                    ' change.
                    sqlCommand.Parameters.Add("@TransactionDateTime", SqlDbType.DateTime).Value = dtTransactionDateTime

                    sqlCommand.Parameters.Add("@TransactionTypeID", SqlDbType.Decimal).Value = decTransactionTypeID

                    sqlCommand.Parameters.Add("@TransactionIsActive", SqlDbType.Bit).Value = blnTransactionIsActive

                    sqlCommand.Parameters.Add("@TransactionDate", SqlDbType.DateTime).Value = dtTransactionDate

                    sqlCommand.Parameters.Add("@TransactionComment", SqlDbType.VarChar).Value = strTransactionComment

                    sqlCommand.Parameters.Add("@TransactionIsImported", SqlDbType.Bit).Value = blnTransactionIsImported

                    sqlCommand.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = decContactID

                    ' An empty argument clears AbsentTypeID to NULL; it does not leave the stored
                    ' value alone.
                    If Not decAbsentTypeID.HasValue Then
                        sqlCommand.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = Convert.DBNull
                    Else
                        sqlCommand.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = decAbsentTypeID
                    End If

                    ' An empty TransactionsIsSent also sets the column to NULL.
                    If Not blnTransactionsIsSent.HasValue Then
                        sqlCommand.Parameters.Add("@TransactionsIsSent", SqlDbType.Bit).Value = Convert.DBNull
                    Else
                        sqlCommand.Parameters.Add("@TransactionsIsSent", SqlDbType.Bit).Value = blnTransactionsIsSent
                    End If

                    ' The affected-row count is not examined. An ID that matches no row completes
                    ' without error and changes nothing.
                    sqlCommand.ExecuteNonQuery()
                End Using
                ' The connection closes right after the update. The Using block covers the
                ' exception path.
                sqlConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            ' The abort is rethrown unchanged, as in the Insert overloads.
            Throw
        Catch ex As Exception
            ' Failures are wrapped with an Update prefix so they can be told apart from insert
            ' failures in logs and messages.
            Throw New ApplicationException("clstTransactions.Update: Error updating record in table ""tTransactions"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Updates a record in the "tTransactions" table.</summary>
    ''' <param name="guidTransactionID">A System.Guid value.</param>
    Friend Shared Sub Update(ByVal guidTransactionID As System.Guid, ByVal ParamArray aspParams() As SqlParameter)
        ' Collects one "[column] = @name" assignment per caller parameter. Only the columns the
        ' caller names are changed, and every other column keeps its stored value.
        Dim alstrFields As New List(Of String)

        ' The name checks run inside the Try, so an invalid name also reaches the caller as the
        ' wrapped ApplicationException.
        Try
            ' With no parameters the loop adds nothing and the SET clause is empty. The server
            ' then rejects the statement as a syntax error, which is wrapped below.
            For Each spParam As SqlParameter In aspParams
                ' The column name is derived from the parameter name, so each ParameterName must
                ' be "@" followed by a column of tTransactions. A name without the "@" stops the
                ' method before any connection is opened. That exception is caught by the general
                ' handler and wrapped a second time, so its text follows the Update prefix.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' TrimStart removes every leading "@". For example, @TransactionComment and
                ' @TransactionIsActive give the statement "UPDATE [tTransactions] SET
                ' [TransactionComment] = @TransactionComment, [TransactionIsActive] =
                ' @TransactionIsActive WHERE [TransactionID] = @TransactionID".
                alstrFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            'define the SQL update command
            Dim strSQL As String = "UPDATE [tTransactions] SET " & String.Join(", ", alstrFields.ToArray()) & " WHERE [TransactionID] = @TransactionID"

            'execute the SQL command
            Using sqlConnection As New SqlConnection(gConnectionString)
                ' The connection is opened only after the whole SQL text has been built and every
                ' name checked.
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    ' @TransactionID is added here for the WHERE clause. The caller's parameters
                    ' supply the SET values, with the SqlDbType, size and Value the caller gave
                    ' them.
                    sqlCommand.Parameters.Add("@TransactionID", SqlDbType.UniqueIdentifier).Value = guidTransactionID

                    ' AddRange puts the caller's own SqlParameter objects into this command's
                    ' collection. A parameter that already belongs to another command's collection
                    ' makes AddRange throw ArgumentException, which is wrapped below.
                    sqlCommand.Parameters.AddRange(aspParams)

                    ' As in the full update, the affected-row count is not examined, so an unknown
                    ' ID changes nothing and raises no error.
                    sqlCommand.ExecuteNonQuery()
                End Using
                ' Closing here ends the per-call connection. The Using block handles the path
                ' where an exception skips it.
                sqlConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            ' The abort is passed through, not wrapped.
            Throw
        Catch ex As Exception
            ' Name-check failures and server errors share this wrapper and its Update prefix;
            ' InnerException tells them apart.
            Throw New ApplicationException("clstTransactions.Update: Error updating record in table ""tTransactions"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Updates a record in the "tTransactions" table in an existing database connection.</summary>
    ''' <param name="guidTransactionID">A System.Guid value.</param>
    ''' <param name="dtTransactionDateTime">A System.DateTime value. Use the System.DateTime.ToString method to convert the parameter value to a System.DateTime.</param>
    ''' <param name="blnTransactionIsActive">A System.Boolean value.</param>
    ''' <param name="dtTransactionDate">A System.DateTime value. Use the System.DateTime.ToString method to convert the parameter value to a System.DateTime.</param>
    ''' <param name="strTransactionComment">A System.String value.</param>
    ''' <param name="blnTransactionIsImported">A System.Boolean value.</param>
    ''' <param name="blnTransactionsIsSent">A System.Boolean value.</param>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
            ByVal guidTransactionID As System.Guid, _
            ByVal dtTransactionDateTime As Date, _
            ByVal decTransactionTypeID As Decimal, _
            ByVal blnTransactionIsActive As Boolean, _
            ByVal dtTransactionDate As Date, _
            ByVal strTransactionComment As String, _
            ByVal blnTransactionIsImported As Boolean, _
            ByVal decContactID As Decimal, _
            ByVal decAbsentTypeID As Nullable(Of Decimal), _
            ByVal blnTransactionsIsSent As Nullable(Of Boolean))
        'define the SQL update command
        Const strSQL As String = "UPDATE [tTransactions] SET [TransactionDateTime] = @TransactionDateTime, " _
                    & "[TransactionTypeID] = @TransactionTypeID, [TransactionIsActive] = @TransactionIsActive, " _
                    & "[TransactionDate] = @TransactionDate, [TransactionComment] = @TransactionComment, " _
                    & "[TransactionIsImported] = @TransactionIsImported, [ContactID] = @ContactID, " _
                    & "[AbsentTypeID] = @AbsentTypeID, [TransactionsIsSent] = @TransactionsIsSent " _
                    & "WHERE [TransactionID] = @TransactionID"
        'execute the SQL command
        Try
            ' This runs on the caller's open connection with no transaction argument. If a
            ' transaction is pending on scConnection, SqlClient refuses the command, so this
            ' overload suits only connections without one.
            Using sqlCommand As New SqlCommand(strSQL, scConnection)
                ' The Guid only selects the row in the WHERE clause. The caller must already know
                ' the ID, for example as returned by an Insert overload.
                sqlCommand.Parameters.Add("@TransactionID", SqlDbType.UniqueIdentifier).Value = guidTransactionID

                sqlCommand.Parameters.Add("@TransactionDateTime", SqlDbType.DateTime).Value = dtTransactionDateTime

                sqlCommand.Parameters.Add("@TransactionTypeID", SqlDbType.Decimal).Value = decTransactionTypeID

                sqlCommand.Parameters.Add("@TransactionIsActive", SqlDbType.Bit).Value = blnTransactionIsActive

                sqlCommand.Parameters.Add("@TransactionDate", SqlDbType.DateTime).Value = dtTransactionDate

                sqlCommand.Parameters.Add("@TransactionComment", SqlDbType.VarChar).Value = strTransactionComment

                sqlCommand.Parameters.Add("@TransactionIsImported", SqlDbType.Bit).Value = blnTransactionIsImported

                sqlCommand.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = decContactID

                ' An empty AbsentTypeID overwrites the stored value with NULL, exactly as in the
                ' other full update.
                If Not decAbsentTypeID.HasValue Then
                    sqlCommand.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = Convert.DBNull
                Else
                    sqlCommand.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = decAbsentTypeID
                End If

                ' An empty TransactionsIsSent is stored as NULL as well.
                If Not blnTransactionsIsSent.HasValue Then
                    sqlCommand.Parameters.Add("@TransactionsIsSent", SqlDbType.Bit).Value = Convert.DBNull
                Else
                    sqlCommand.Parameters.Add("@TransactionsIsSent", SqlDbType.Bit).Value = blnTransactionsIsSent
                End If

                ' Without a transaction the change is permanent as soon as this returns. An ID
                ' that matches no row passes without error.
                sqlCommand.ExecuteNonQuery()
            End Using
        Catch ex As ThreadAbortException
            ' ThreadAbortException is rethrown unchanged.
            Throw
        Catch ex As Exception
            ' scConnection is neither closed nor reset on failure. It remains the caller's to use
            ' or dispose.
            Throw New ApplicationException("clstTransactions.Update: Error updating record in table ""tTransactions"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

End Class
