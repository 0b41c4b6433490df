' Every read builds a SELECT over the same six columns, and the data comes back to callers in
' three shapes: the first matching DataRow or Nothing, a DataTable, or a DataSet. The overloads
' that take SqlParameter arrays add one equality test for each parameter, joined by AND. Each
' Update loads the row by lnkJobTransactionID, edits it in memory and writes it back through a
' SqlCommandBuilder. Each Insert Function reads the new key back with @@Identity on the same
' session. UpdateStatus and the GetDataSet overload that takes only parameters both act on the
' rows whose lnkJobTransactionIsSent is NULL.
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic

''' <summary>
''' Data access for tlnkJobTransactions. It keeps no state between calls: overloads without a
''' connection open their own from gConnectionString, and overloads that take scConnection or
''' stTransaction use the caller's connection and leave it open. Every failure is rethrown as an
''' ApplicationException that names the method and keeps the original as InnerException.
''' </summary>
Friend NotInheritable Class clstlnkJobTransactions
    Public Function Insert(ByVal decJobID As Decimal, ByVal guidTransactionID As System.Guid, ByVal dtlnkJobTransactionDate As Date, ByVal blnlnkJobTransactionIsActive As Boolean, ByVal blnlnkJobTransactionIsCheck As Boolean) As Decimal
        Try
            Dim strSQL As String = "INSERT INTO [tlnkJobTransactions] " & _
"([JobID], [TransactionID], [lnkJobTransactionDate], [lnkJobTransactionIsActive], [lnkJobTransactionIsCheck]) " & _
"VALUES (@JobID, @TransactionID, @lnkJobTransactionDate, @lnkJobTransactionIsActive, @lnkJobTransactionIsCheck)"

            ' Both commands must run on this one connection, because @@Identity is scoped to the
            ' session; reading it on a second connection would not see this insert.
            Using sqlConnection As New SqlConnection(gConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.Parameters.Add("@JobID", SqlDbType.Decimal).Value = decJobID
                    sqlCommand.Parameters.Add("@TransactionID", SqlDbType.UniqueIdentifier).Value = guidTransactionID
                    ' SqlDbType.DateTime accepts only dates from 1753-01-01 on, so an unset Date
                    ' (0001-01-01) fails when the command executes and reaches the caller as the
                    ' wrapped ApplicationException.
                    sqlCommand.Parameters.Add("@lnkJobTransactionDate", SqlDbType.DateTime).Value = dtlnkJobTransactionDate
                    ' Bit parameters take the Boolean directly: True is stored as 1 and False as
                    ' 0.
                    sqlCommand.Parameters.Add("@lnkJobTransactionIsActive", SqlDbType.Bit).Value = blnlnkJobTransactionIsActive
                    sqlCommand.Parameters.Add("@lnkJobTransactionIsCheck", SqlDbType.Bit).Value = blnlnkJobTransactionIsCheck
                    sqlCommand.ExecuteNonQuery()
                End Using

                ' This must follow ExecuteNonQuery. Run before the insert, it would return
                ' whatever identity the session last produced, or NULL if there was none.
                Using sqlCommand As New SqlCommand("SELECT @@Identity", sqlConnection)
                    Insert = sqlCommand.ExecuteScalar
                End Using

                ' End Using disposes the connection and closes it anyway, so this line only
                ' matters on the success path; an exception skips it and relies on that Dispose.
                sqlConnection.Close()
            End Using
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.Insert: Error inserting record to table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Writes the caller's own lnkJobTransactionID instead of reading one back, so it returns
    ''' nothing. If the database rejects that value, the error reaches the caller wrapped in the
    ''' ApplicationException from the Catch.
    ''' </summary>
    Public Sub Insert(ByVal declnkJobTransactionID As Decimal, ByVal decJobID As Decimal, ByVal guidTransactionID As System.Guid, ByVal dtlnkJobTransactionDate As Date, ByVal blnlnkJobTransactionIsActive As Boolean, ByVal blnlnkJobTransactionIsCheck As Boolean)
        Try
            Dim strSQL As String = "INSERT INTO [tlnkJobTransactions] " & _
"([lnkJobTransactionID], [JobID], [TransactionID], [lnkJobTransactionDate], [lnkJobTransactionIsActive], [lnkJobTransactionIsCheck]) " & _
"VALUES (@lnkJobTransactionID, @JobID, @TransactionID, @lnkJobTransactionDate, @lnkJobTransactionIsActive, @lnkJobTransactionIsCheck)"

            Using sqlConnection As New SqlConnection(gConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.Parameters.Add("@lnkJobTransactionID", SqlDbType.Decimal).Value = declnkJobTransactionID
                    sqlCommand.Parameters.Add("@JobID", SqlDbType.Decimal).Value = decJobID
                    sqlCommand.Parameters.Add("@TransactionID", SqlDbType.UniqueIdentifier).Value = guidTransactionID
                    sqlCommand.Parameters.Add("@lnkJobTransactionDate", SqlDbType.DateTime).Value = dtlnkJobTransactionDate
                    sqlCommand.Parameters.Add("@lnkJobTransactionIsActive", SqlDbType.Bit).Value = blnlnkJobTransactionIsActive
                    sqlCommand.Parameters.Add("@lnkJobTransactionIsCheck", SqlDbType.Bit).Value = blnlnkJobTransactionIsCheck
                    sqlCommand.ExecuteNonQuery()
                End Using
                ' Reached only when the insert succeeded; on failure the End Using still closes
                ' the connection before the Catch rethrows.
                sqlConnection.Close()
            End Using
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.Insert: Error inserting record to table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Sub

    Public Function Insert(ByVal scConnection As SqlConnection, ByVal decJobID As Decimal, ByVal guidTransactionID As System.Guid, ByVal dtlnkJobTransactionDate As Date, ByVal blnlnkJobTransactionIsActive As Boolean, ByVal blnlnkJobTransactionIsCheck As Boolean) As Decimal
        Try
            Dim strSQL As String = "INSERT INTO [tlnkJobTransactions] " & _
"([JobID], [TransactionID], [lnkJobTransactionDate], [lnkJobTransactionIsActive], [lnkJobTransactionIsCheck]) " & _
"VALUES (@JobID, @TransactionID, @lnkJobTransactionDate, @lnkJobTransactionIsActive, @lnkJobTransactionIsCheck)"

            Using sqlCommand As New SqlCommand(strSQL, scConnection)
                sqlCommand.Parameters.Add("@JobID", SqlDbType.Decimal).Value = decJobID
                sqlCommand.Parameters.Add("@TransactionID", SqlDbType.UniqueIdentifier).Value = guidTransactionID
                sqlCommand.Parameters.Add("@lnkJobTransactionDate", SqlDbType.DateTime).Value = dtlnkJobTransactionDate
                sqlCommand.Parameters.Add("@lnkJobTransactionIsActive", SqlDbType.Bit).Value = blnlnkJobTransactionIsActive
                sqlCommand.Parameters.Add("@lnkJobTransactionIsCheck", SqlDbType.Bit).Value = blnlnkJobTransactionIsCheck
                sqlCommand.ExecuteNonQuery()
            End Using

            ' Reuses scConnection so the identity read comes from the same session as the INSERT
            ' just above, which is the latest statement to produce one there.
            Using sqlCommand As New SqlCommand("SELECT @@Identity", scConnection)
                Insert = sqlCommand.ExecuteScalar
            End Using
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.Insert: Error inserting record to table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Inserts with an explicit key on the caller's open connection. Nothing here opens or closes
    ''' scConnection, and nothing is returned.
    ''' </summary>
    Public Sub Insert(ByVal scConnection As SqlConnection, ByVal declnkJobTransactionID As Decimal, ByVal decJobID As Decimal, ByVal guidTransactionID As System.Guid, ByVal dtlnkJobTransactionDate As Date, ByVal blnlnkJobTransactionIsActive As Boolean, ByVal blnlnkJobTransactionIsCheck As Boolean)
        Try
            Dim strSQL As String = "INSERT INTO [tlnkJobTransactions] " & _
"([lnkJobTransactionID], [JobID], [TransactionID], [lnkJobTransactionDate], [lnkJobTransactionIsActive], [lnkJobTransactionIsCheck]) " & _
"VALUES (@lnkJobTransactionID, @JobID, @TransactionID, @lnkJobTransactionDate, @lnkJobTransactionIsActive, @lnkJobTransactionIsCheck)"

            Using sqlCommand As New SqlCommand(strSQL, scConnection)
                sqlCommand.Parameters.Add("@lnkJobTransactionID", SqlDbType.Decimal).Value = declnkJobTransactionID
                sqlCommand.Parameters.Add("@JobID", SqlDbType.Decimal).Value = decJobID
                sqlCommand.Parameters.Add("@TransactionID", SqlDbType.UniqueIdentifier).Value = guidTransactionID
                sqlCommand.Parameters.Add("@lnkJobTransactionDate", SqlDbType.DateTime).Value = dtlnkJobTransactionDate
                sqlCommand.Parameters.Add("@lnkJobTransactionIsActive", SqlDbType.Bit).Value = blnlnkJobTransactionIsActive
                sqlCommand.Parameters.Add("@lnkJobTransactionIsCheck", SqlDbType.Bit).Value = blnlnkJobTransactionIsCheck
                sqlCommand.ExecuteNonQuery()
            End Using
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.Insert: Error inserting record to table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Both commands are given stTransaction because SqlClient refuses to run a command on a
    ''' connection with a pending transaction unless the command is enlisted in it. The row and the
    ''' returned key stay uncommitted until the caller commits, and a rollback removes the row even
    ''' though its number has already been returned.
    ''' </summary>
    Public Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal decJobID As Decimal, ByVal guidTransactionID As System.Guid, ByVal dtlnkJobTransactionDate As Date, ByVal blnlnkJobTransactionIsActive As Boolean, ByVal blnlnkJobTransactionIsCheck As Boolean) As Decimal
        Try
            Dim strSQL As String = "INSERT INTO [tlnkJobTransactions] " & _
"([JobID], [TransactionID], [lnkJobTransactionDate], [lnkJobTransactionIsActive], [lnkJobTransactionIsCheck]) " & _
"VALUES (@JobID, @TransactionID, @lnkJobTransactionDate, @lnkJobTransactionIsActive, @lnkJobTransactionIsCheck)"

            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCommand.Parameters.Add("@JobID", SqlDbType.Decimal).Value = decJobID
                sqlCommand.Parameters.Add("@TransactionID", SqlDbType.UniqueIdentifier).Value = guidTransactionID
                sqlCommand.Parameters.Add("@lnkJobTransactionDate", SqlDbType.DateTime).Value = dtlnkJobTransactionDate
                sqlCommand.Parameters.Add("@lnkJobTransactionIsActive", SqlDbType.Bit).Value = blnlnkJobTransactionIsActive
                sqlCommand.Parameters.Add("@lnkJobTransactionIsCheck", SqlDbType.Bit).Value = blnlnkJobTransactionIsCheck
                sqlCommand.ExecuteNonQuery()
            End Using

            ' Runs inside the same transaction, so it sees the still-uncommitted insert and reads
            ' its identity.
            Using sqlCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                Insert = sqlCommand.ExecuteScalar
            End Using
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.Insert: Error inserting record to table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Explicit-key insert enlisted in the caller's transaction. The row only becomes permanent
    ''' when the caller commits stTransaction.
    ''' </summary>
    Public Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal declnkJobTransactionID As Decimal, ByVal decJobID As Decimal, ByVal guidTransactionID As System.Guid, ByVal dtlnkJobTransactionDate As Date, ByVal blnlnkJobTransactionIsActive As Boolean, ByVal blnlnkJobTransactionIsCheck As Boolean)
        Try
            Dim strSQL As String = "INSERT INTO [tlnkJobTransactions] " & _
"([lnkJobTransactionID], [JobID], [TransactionID], [lnkJobTransactionDate], [lnkJobTransactionIsActive], [lnkJobTransactionIsCheck]) " & _
"VALUES (@lnkJobTransactionID, @JobID, @TransactionID, @lnkJobTransactionDate, @lnkJobTransactionIsActive, @lnkJobTransactionIsCheck)"

            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCommand.Parameters.Add("@lnkJobTransactionID", SqlDbType.Decimal).Value = declnkJobTransactionID
                sqlCommand.Parameters.Add("@JobID", SqlDbType.Decimal).Value = decJobID
                sqlCommand.Parameters.Add("@TransactionID", SqlDbType.UniqueIdentifier).Value = guidTransactionID
                sqlCommand.Parameters.Add("@lnkJobTransactionDate", SqlDbType.DateTime).Value = dtlnkJobTransactionDate
                sqlCommand.Parameters.Add("@lnkJobTransactionIsActive", SqlDbType.Bit).Value = blnlnkJobTransactionIsActive
                sqlCommand.Parameters.Add("@lnkJobTransactionIsCheck", SqlDbType.Bit).Value = blnlnkJobTransactionIsCheck
                sqlCommand.ExecuteNonQuery()
            End Using
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.Insert: Error inserting record to table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites all five data columns of the row whose lnkJobTransactionID matches. It reads and
    ''' then writes: Fill loads the row, the assignments mark it Modified, and sqlDataAdapter.Update
    ''' sends the UPDATE that sqlCommandBuilder derived from strSQL.
    ''' </summary>
    Public Sub Update(ByVal declnkJobTransactionID As Decimal, ByVal decJobID As Decimal, ByVal guidTransactionID As System.Guid, ByVal dtlnkJobTransactionDate As Date, ByVal blnlnkJobTransactionIsActive As Boolean, ByVal blnlnkJobTransactionIsCheck As Boolean)
        Try
            Dim strSQL As String = "SELECT [lnkJobTransactionID], [JobID], [TransactionID], [lnkJobTransactionDate], [lnkJobTransactionIsActive], [lnkJobTransactionIsCheck] FROM [tlnkJobTransactions] WHERE [lnkJobTransactionID] = @lnkJobTransactionID"

            Using sqlConnection As New SqlConnection(gConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    ' The name must match @lnkJobTransactionID in strSQL. AddWithValue infers the
                    ' SQL type from the Decimal argument.
                    sqlCommand.Parameters.AddWithValue("@lnkJobTransactionID", declnkJobTransactionID)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        ' The builder generates its statements only while it is attached to the
                        ' adapter, so sqlDataAdapter.Update must run inside this Using. To form
                        ' the WHERE clause of the UPDATE it needs a primary key or unique column
                        ' among the selected columns.
                        Using sqlCommandBuilder As New SqlCommandBuilder(sqlDataAdapter)
                            Dim dtTable As New DataTable("tlnkJobTransactions")
                            sqlDataAdapter.Fill(dtTable)

                            ' The key is expected to match at most one row, so only Rows(0) is
                            ' edited.
                            If dtTable.Rows.Count > 0 Then
                                ' Puts back the same key value the row was loaded by, so the row
                                ' keeps its identity.
                                dtTable.Rows(0)("lnkJobTransactionID") = declnkJobTransactionID
                                dtTable.Rows(0)("JobID") = decJobID
                                dtTable.Rows(0)("TransactionID") = guidTransactionID
                                dtTable.Rows(0)("lnkJobTransactionDate") = dtlnkJobTransactionDate
                                dtTable.Rows(0)("lnkJobTransactionIsActive") = blnlnkJobTransactionIsActive
                                dtTable.Rows(0)("lnkJobTransactionIsCheck") = blnlnkJobTransactionIsCheck
                                ' The generated UPDATE finds the row by the values it had when
                                ' loaded. If another session changed the row after Fill, nothing
                                ' matches and the adapter throws DBConcurrencyException, which the
                                ' Catch wraps like any other failure.
                                sqlDataAdapter.Update(dtTable)
                            Else
                                ' Thrown inside the Try, so the Catch wraps it as well. The caller
                                ' sees "clstlnkJobTransactions.Update: Error updating record in
                                ' table "tlnkJobTransactions": Record not found in table
                                ' "tlnkJobTransactions".", with this exception as InnerException.
                                Throw New ApplicationException("Record not found in table ""tlnkJobTransactions"".")
                            End If
                        End Using
                    End Using
                End Using

                sqlConnection.Close()
            End Using
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.Update: Error updating record in table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Changes only the columns named in aspParams on the row found by declnkJobTransactionID, and
    ''' leaves the other columns as loaded. The parameters are used only as name and value pairs;
    ''' they are never attached to a command.
    ''' </summary>
    Public Sub Update(ByVal declnkJobTransactionID As Decimal, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSQL As String = "SELECT [lnkJobTransactionID], [JobID], [TransactionID], [lnkJobTransactionDate], [lnkJobTransactionIsActive], [lnkJobTransactionIsCheck] FROM [tlnkJobTransactions] WHERE [lnkJobTransactionID] = @lnkJobTransactionID"

            Using sqlConnection As New SqlConnection(gConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.Parameters.AddWithValue("@lnkJobTransactionID", declnkJobTransactionID)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        Using sqlCommandBuilder As New SqlCommandBuilder(sqlDataAdapter)
                            Dim dtTable As New DataTable("tlnkJobTransactions")
                            sqlDataAdapter.Fill(dtTable)

                            If dtTable.Rows.Count > 0 Then
                                ' Example: New SqlParameter("@lnkJobTransactionIsCheck", True)
                                ' sets column lnkJobTransactionIsCheck to True. A name that is not
                                ' one of the six selected columns makes the DataRow indexer throw
                                ' ArgumentException before anything is saved. With an empty
                                ' aspParams the row stays Unchanged and Update sends no statement.
                                For Each spParam As SqlClient.SqlParameter In aspParams
                                    ' A parameter whose Value is Nothing writes DBNull, which is
                                    ' how the DataRow and the generated UPDATE represent SQL NULL.
                                    If spParam.Value Is Nothing Then
                                        ' Trim removes "@" from both ends of the name, so "@JobID"
                                        ' selects column "JobID".
                                        dtTable.Rows(0)(spParam.ParameterName.Trim("@".ToCharArray)) = DBNull.Value
                                    Else
                                        dtTable.Rows(0)(spParam.ParameterName.Trim("@".ToCharArray)) = spParam.Value
                                    End If
                                Next
                                ' Saves only if at least one assignment above marked the row
                                ' Modified; the concurrency rule of the full Update applies here
                                ' too.
                                sqlDataAdapter.Update(dtTable)
                            Else
                                Throw New ApplicationException("Record not found in table ""tlnkJobTransactions"".")
                            End If
                        End Using
                    End Using
                End Using

                sqlConnection.Close()
            End Using
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.Update: Error updating record in table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same read, edit and write sequence as the self-connecting full Update, on scConnection. If
    ''' scConnection is closed, Fill and Update each open it and close it again themselves; if it is
    ''' open, they leave it open.
    ''' </summary>
    Public Sub Update(ByVal scConnection As SqlConnection, ByVal declnkJobTransactionID As Decimal, ByVal decJobID As Decimal, ByVal guidTransactionID As System.Guid, ByVal dtlnkJobTransactionDate As Date, ByVal blnlnkJobTransactionIsActive As Boolean, ByVal blnlnkJobTransactionIsCheck As Boolean)
        Try
            Dim strSQL As String = "SELECT [lnkJobTransactionID], [JobID], [TransactionID], [lnkJobTransactionDate], [lnkJobTransactionIsActive], [lnkJobTransactionIsCheck] FROM [tlnkJobTransactions] WHERE [lnkJobTransactionID] = @lnkJobTransactionID"

            Using sqlCommand As New SqlCommand(strSQL, scConnection)
                sqlCommand.Parameters.AddWithValue("@lnkJobTransactionID", declnkJobTransactionID)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    Using sqlCommandBuilder As New SqlCommandBuilder(sqlDataAdapter)
                        Dim dtTable As New DataTable("tlnkJobTransactions")
                        sqlDataAdapter.Fill(dtTable)

                        If dtTable.Rows.Count > 0 Then
                            dtTable.Rows(0)("lnkJobTransactionID") = declnkJobTransactionID
                            dtTable.Rows(0)("JobID") = decJobID
                            dtTable.Rows(0)("TransactionID") = guidTransactionID
                            dtTable.Rows(0)("lnkJobTransactionDate") = dtlnkJobTransactionDate
                            dtTable.Rows(0)("lnkJobTransactionIsActive") = blnlnkJobTransactionIsActive
                            dtTable.Rows(0)("lnkJobTransactionIsCheck") = blnlnkJobTransactionIsCheck
                            ' Writes through scConnection, so the UPDATE runs on the caller's
                            ' session.
                            sqlDataAdapter.Update(dtTable)
                        Else
                            Throw New ApplicationException("Record not found in table ""tlnkJobTransactions"".")
                        End If
                    End Using
                End Using
            End Using
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.Update: Error updating record in table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Partial update by named columns on the caller's connection. It follows the same
    ''' name-to-column and Nothing-to-DBNull rules as the self-connecting ParamArray Update.
    ''' </summary>
    Public Sub Update(ByVal scConnection As SqlConnection, ByVal declnkJobTransactionID As Decimal, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSQL As String = "SELECT [lnkJobTransactionID], [JobID], [TransactionID], [lnkJobTransactionDate], [lnkJobTransactionIsActive], [lnkJobTransactionIsCheck] FROM [tlnkJobTransactions] WHERE [lnkJobTransactionID] = @lnkJobTransactionID"

            Using sqlCommand As New SqlCommand(strSQL, scConnection)
                sqlCommand.Parameters.AddWithValue("@lnkJobTransactionID", declnkJobTransactionID)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    Using sqlCommandBuilder As New SqlCommandBuilder(sqlDataAdapter)
                        Dim dtTable As New DataTable("tlnkJobTransactions")
                        sqlDataAdapter.Fill(dtTable)

                        If dtTable.Rows.Count > 0 Then
                            ' Each name minus "@" must be one of the six selected columns, or the
                            ' indexer throws and nothing is written.
                            For Each spParam As SqlClient.SqlParameter In aspParams
                                If spParam.Value Is Nothing Then
                                    dtTable.Rows(0)(spParam.ParameterName.Trim("@".ToCharArray)) = DBNull.Value
                                Else
                                    dtTable.Rows(0)(spParam.ParameterName.Trim("@".ToCharArray)) = spParam.Value
                                End If
                            Next
                            sqlDataAdapter.Update(dtTable)
                        Else
                            Throw New ApplicationException("Record not found in table ""tlnkJobTransactions"".")
                        End If
                    End Using
                End Using
            End Using
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.Update: Error updating record in table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Full update whose SELECT is enlisted in stTransaction, so the row is read as the transaction
    ''' currently sees it, including its own uncommitted changes. The change lasts only if the
    ''' caller commits.
    ''' </summary>
    Public Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal declnkJobTransactionID As Decimal, ByVal decJobID As Decimal, ByVal guidTransactionID As System.Guid, ByVal dtlnkJobTransactionDate As Date, ByVal blnlnkJobTransactionIsActive As Boolean, ByVal blnlnkJobTransactionIsCheck As Boolean)
        Try
            Dim strSQL As String = "SELECT [lnkJobTransactionID], [JobID], [TransactionID], [lnkJobTransactionDate], [lnkJobTransactionIsActive], [lnkJobTransactionIsCheck] FROM [tlnkJobTransactions] WHERE [lnkJobTransactionID] = @lnkJobTransactionID"

            ' Passing stTransaction is required while a transaction is pending on scConnection;
            ' otherwise SqlClient rejects the command.
            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCommand.Parameters.AddWithValue("@lnkJobTransactionID", declnkJobTransactionID)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    Using sqlCommandBuilder As New SqlCommandBuilder(sqlDataAdapter)
                        Dim dtTable As New DataTable("tlnkJobTransactions")
                        sqlDataAdapter.Fill(dtTable)

                        If dtTable.Rows.Count > 0 Then
                            dtTable.Rows(0)("lnkJobTransactionID") = declnkJobTransactionID
                            dtTable.Rows(0)("JobID") = decJobID
                            dtTable.Rows(0)("TransactionID") = guidTransactionID
                            dtTable.Rows(0)("lnkJobTransactionDate") = dtlnkJobTransactionDate
                            dtTable.Rows(0)("lnkJobTransactionIsActive") = blnlnkJobTransactionIsActive
                            dtTable.Rows(0)("lnkJobTransactionIsCheck") = blnlnkJobTransactionIsCheck
                            sqlDataAdapter.Update(dtTable)
                        Else
                            Throw New ApplicationException("Record not found in table ""tlnkJobTransactions"".")
                        End If
                    End Using
                End Using
            End Using
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.Update: Error updating record in table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Partial update by named columns inside the caller's transaction, using the same
    ''' column-selection rules as the other ParamArray Updates.
    ''' </summary>
    Public Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal declnkJobTransactionID As Decimal, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSQL As String = "SELECT [lnkJobTransactionID], [JobID], [TransactionID], [lnkJobTransactionDate], [lnkJobTransactionIsActive], [lnkJobTransactionIsCheck] FROM [tlnkJobTransactions] WHERE [lnkJobTransactionID] = @lnkJobTransactionID"

            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCommand.Parameters.AddWithValue("@lnkJobTransactionID", declnkJobTransactionID)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    Using sqlCommandBuilder As New SqlCommandBuilder(sqlDataAdapter)
                        Dim dtTable As New DataTable("tlnkJobTransactions")
                        sqlDataAdapter.Fill(dtTable)

                        If dtTable.Rows.Count > 0 Then
                            For Each spParam As SqlClient.SqlParameter In aspParams
                                If spParam.Value Is Nothing Then
                                    dtTable.Rows(0)(spParam.ParameterName.Trim("@".ToCharArray)) = DBNull.Value
                                Else
                                    dtTable.Rows(0)(spParam.ParameterName.Trim("@".ToCharArray)) = spParam.Value
                                End If
                            Next
                            sqlDataAdapter.Update(dtTable)
                        Else
                            Throw New ApplicationException("Record not found in table ""tlnkJobTransactions"".")
                        End If
                    End Using
                End Using
            End Using
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.Update: Error updating record in table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first row of the whole table, or Nothing when the table is empty. The SELECT has
    ''' no ORDER BY, so the server decides which row comes first.
    ''' </summary>
    Public Function GetDataRow() As DataRow
        Dim dtrDataRow As DataRow = Nothing
        Try
            Dim strSQL As String = "SELECT [lnkJobTransactionID], [JobID], [TransactionID], [lnkJobTransactionDate], [lnkJobTransactionIsActive], [lnkJobTransactionIsCheck] FROM [tlnkJobTransactions]"

            Using sqlConnection As New SqlConnection(gConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        Using dtTable As New DataTable("tlnkJobTransactions")
                            sqlDataAdapter.Fill(dtTable)
                            ' With an empty result dtrDataRow stays Nothing, which is what the
                            ' caller gets back instead of an exception.
                            If dtTable.Rows.Count > 0 Then
                                dtrDataRow = dtTable.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                sqlConnection.Close()
            End Using
            Return dtrDataRow
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.GetDataRow: Error retrieving data from table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the first row that matches every supplied parameter, or Nothing if none matches.
    ''' With no parameters it behaves like the parameterless GetDataRow.
    ''' </summary>
    Public Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataRow
        Dim dtrDataRow As DataRow = Nothing
        Try
            Dim strSelectFields As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [lnkJobTransactionID], [JobID], [TransactionID], [lnkJobTransactionDate], [lnkJobTransactionIsActive], [lnkJobTransactionIsCheck] FROM [tlnkJobTransactions]"

            ' Each parameter becomes a test of its column against itself. For "@JobID" and
            ' "@lnkJobTransactionIsActive" the clause is "WHERE [JobID] = @JobID AND
            ' [lnkJobTransactionIsActive] = @lnkJobTransactionIsActive".
            For Each spParam As SqlParameter In aspParams
                strSelectFields.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName)
            Next
            ' When aspParams is empty, no WHERE is appended and every row is read.
            If strSelectFields.Count > 0 Then strSQL &= " WHERE " & Join(strSelectFields.ToArray, " AND ")

            Using sqlConnection As New SqlConnection(gConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    ' AddRange puts the caller's own SqlParameter objects into this command's
                    ' collection. Those same instances then belong to that collection and cannot
                    ' be added to another command.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        Using dtTable As New DataTable("tlnkJobTransactions")
                            ' A column name taken from a parameter that the table lacks makes Fill
                            ' fail on the server; the Catch wraps that error.
                            sqlDataAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then
                                dtrDataRow = dtTable.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                sqlConnection.Close()
            End Using
            Return dtrDataRow
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.GetDataRow: Error retrieving data from table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row in a DataTable named "tlnkJobTransactions". Fill creates the columns from
    ''' the result, so an empty table still has all six columns and zero rows.
    ''' </summary>
    Public Function GetDataTable() As DataTable
        Try
            Dim strSQL As String = "SELECT [lnkJobTransactionID], [JobID], [TransactionID], [lnkJobTransactionDate], [lnkJobTransactionIsActive], [lnkJobTransactionIsCheck] FROM [tlnkJobTransactions]"

            Using sqlConnection As New SqlConnection(gConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        ' Assigning to the function name sets the value that is returned after the
                        ' Usings close.
                        GetDataTable = New DataTable("tlnkJobTransactions")
                        sqlDataAdapter.Fill(GetDataTable)
                    End Using
                End Using

                sqlConnection.Close()
            End Using
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.GetDataTable: Error retrieving data from table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns all rows that match every supplied parameter, using the same WHERE construction as
    ''' the ParamArray GetDataRow. With no parameters it returns the whole table.
    ''' </summary>
    Public Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataTable
        Try
            Dim strSelectFields As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [lnkJobTransactionID], [JobID], [TransactionID], [lnkJobTransactionDate], [lnkJobTransactionIsActive], [lnkJobTransactionIsCheck] FROM [tlnkJobTransactions]"

            For Each spParam As SqlParameter In aspParams
                strSelectFields.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName)
            Next
            If strSelectFields.Count > 0 Then strSQL &= " WHERE " & Join(strSelectFields.ToArray, " AND ")

            Using sqlConnection As New SqlConnection(gConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    ' The parameters are bound here under the same names that were written into
                    ' strSQL, which is what lets each "= @Name" test resolve.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        GetDataTable = New DataTable("tlnkJobTransactions")
                        sqlDataAdapter.Fill(GetDataTable)
                    End Using
                End Using

                sqlConnection.Close()
            End Using
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.GetDataTable: Error retrieving data from table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row in a new DataSet. Fill with no table name stores them in a table called
    ''' "Table".
    ''' </summary>
    Public Function GetDataSet() As DataSet
        Try
            Dim strSQL As String = "SELECT [lnkJobTransactionID], [JobID], [TransactionID], [lnkJobTransactionDate], [lnkJobTransactionIsActive], [lnkJobTransactionIsCheck] FROM [tlnkJobTransactions]"

            Using sqlConnection As New SqlConnection(gConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        Dim DataSet As New DataSet
                        sqlDataAdapter.Fill(DataSet)
                        ' Returning from inside the Usings disposes the adapter, the command and
                        ' the connection as control leaves, so the Close below is never reached on
                        ' this path.
                        Return DataSet
                    End Using
                End Using

                sqlConnection.Close()
            End Using
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.GetDataSet: Error retrieving data from table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the rows whose lnkJobTransactionIsSent is NULL, which is the same set that
    ''' UpdateStatus marks. lnkJobTransactionIsSent is tested in the WHERE but not selected, so it
    ''' does not appear in the result.
    ''' </summary>
    Public Function GetDataSet(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        Try
            Dim strSelectFields As List(Of String) = New List(Of String)
            ' strSelectFields is not filled in this overload, so the WHERE clause written into
            ' this string is the only filter.
            Dim strSQL As String = "SELECT [lnkJobTransactionID], [JobID], [TransactionID], [lnkJobTransactionDate], [lnkJobTransactionIsActive], [lnkJobTransactionIsCheck] FROM [tlnkJobTransactions] WHERE lnkJobTransactionIsSent IS NULL"

            Using sqlConnection As New SqlConnection(gConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        Dim DataSet As New DataSet
                        sqlDataAdapter.Fill(DataSet)
                        ' The connection is closed by the disposal of the Usings on return, as in
                        ' the parameterless GetDataSet.
                        Return DataSet
                    End Using
                End Using

                sqlConnection.Close()
            End Using
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.GetDataSet: Error retrieving data from table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a DataSet whose table "Table" holds the row with this key, or zero rows when the key
    ''' is absent. Unlike Update, a missing key is not an error here.
    ''' </summary>
    Public Function GetRecord(ByVal declnkJobTransactionID As Decimal) As DataSet
        Try
            Dim strSQL As String = "SELECT [lnkJobTransactionID], [JobID], [TransactionID], [lnkJobTransactionDate], [lnkJobTransactionIsActive], [lnkJobTransactionIsCheck] FROM [tlnkJobTransactions] WHERE [lnkJobTransactionID] = @lnkJobTransactionID"

            Using sqlConnection As New SqlConnection(gConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.Parameters.AddWithValue("@lnkJobTransactionID", declnkJobTransactionID)

                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        Dim DataSet As New DataSet
                        sqlDataAdapter.Fill(DataSet)
                        Return DataSet
                    End Using
                End Using

                sqlConnection.Close()
            End Using
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.GetRecord: Error retrieving data from table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns every matching row in a DataSet, built with the same AND-joined equality filter as
    ''' the ParamArray GetDataRow; no parameters means the whole table.
    ''' </summary>
    Public Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        Try
            Dim strSelectFields As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [lnkJobTransactionID], [JobID], [TransactionID], [lnkJobTransactionDate], [lnkJobTransactionIsActive], [lnkJobTransactionIsCheck] FROM [tlnkJobTransactions]"

            For Each spParam As SqlParameter In aspParams
                strSelectFields.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName)
            Next
            If strSelectFields.Count > 0 Then strSQL &= " WHERE " & Join(strSelectFields.ToArray, " AND ")

            Using sqlConnection As New SqlConnection(gConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    ' The caller's SqlParameter objects move into this command's collection, so
                    ' they cannot be reused in a second command.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        Dim DataSet As New DataSet
                        sqlDataAdapter.Fill(DataSet)
                        Return DataSet
                    End Using
                End Using

                sqlConnection.Close()
            End Using
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.GetRecord: Error retrieving data from table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Reads the first row through scConnection. The adapter opens a closed connection for the Fill
    ''' and closes it again, and it leaves an open one open.
    ''' </summary>
    Public Function GetDataRow(ByVal scConnection As SqlConnection) As DataRow
        Dim dtrDataRow As DataRow = Nothing
        Try
            Dim strSQL As String = "SELECT [lnkJobTransactionID], [JobID], [TransactionID], [lnkJobTransactionDate], [lnkJobTransactionIsActive], [lnkJobTransactionIsCheck] FROM [tlnkJobTransactions]"

            Using sqlCommand As New SqlCommand(strSQL, scConnection)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    Using dtTable As New DataTable("tlnkJobTransactions")
                        sqlDataAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            dtrDataRow = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
            Return dtrDataRow
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.GetDataRow: Error retrieving data from table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' First row that matches every parameter, read on the caller's connection. The WHERE
    ''' construction and parameter ownership are the same as in the self-connecting overload.
    ''' </summary>
    Public Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataRow
        Dim dtrDataRow As DataRow = Nothing
        Try
            Dim strSelectFields As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [lnkJobTransactionID], [JobID], [TransactionID], [lnkJobTransactionDate], [lnkJobTransactionIsActive], [lnkJobTransactionIsCheck] FROM [tlnkJobTransactions]"

            For Each spParam As SqlParameter In aspParams
                strSelectFields.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName)
            Next
            ' No parameters means no WHERE, so this then returns the first row of the whole table.
            If strSelectFields.Count > 0 Then strSQL &= " WHERE " & Join(strSelectFields.ToArray, " AND ")

            Using sqlCommand As New SqlCommand(strSQL, scConnection)
                sqlCommand.Parameters.AddRange(aspParams)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    Using dtTable As New DataTable("tlnkJobTransactions")
                        sqlDataAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            dtrDataRow = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
            Return dtrDataRow
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.GetDataRow: Error retrieving data from table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Every row, read on scConnection into a DataTable named "tlnkJobTransactions".
    ''' </summary>
    Public Function GetDataTable(ByVal scConnection As SqlConnection) As DataTable
        Try
            Dim strSQL As String = "SELECT [lnkJobTransactionID], [JobID], [TransactionID], [lnkJobTransactionDate], [lnkJobTransactionIsActive], [lnkJobTransactionIsCheck] FROM [tlnkJobTransactions]"

            Using sqlCommand As New SqlCommand(strSQL, scConnection)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    GetDataTable = New DataTable("tlnkJobTransactions")
                    sqlDataAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.GetDataTable: Error retrieving data from table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' All rows that match the AND-joined parameters, read on scConnection. An empty aspParams
    ''' returns the whole table.
    ''' </summary>
    Public Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataTable
        Try
            Dim strSelectFields As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [lnkJobTransactionID], [JobID], [TransactionID], [lnkJobTransactionDate], [lnkJobTransactionIsActive], [lnkJobTransactionIsCheck] FROM [tlnkJobTransactions]"

            For Each spParam As SqlParameter In aspParams
                strSelectFields.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName)
            Next
            If strSelectFields.Count > 0 Then strSQL &= " WHERE " & Join(strSelectFields.ToArray, " AND ")

            Using sqlCommand As New SqlCommand(strSQL, scConnection)
                sqlCommand.Parameters.AddRange(aspParams)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    GetDataTable = New DataTable("tlnkJobTransactions")
                    sqlDataAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.GetDataTable: Error retrieving data from table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Every row into a new DataSet table "Table", read on scConnection. Returning from inside the
    ''' Usings disposes only the command and the adapter; scConnection stays with the caller.
    ''' </summary>
    Public Function GetDataSet(ByVal scConnection As SqlConnection) As DataSet
        Try
            Dim strSQL As String = "SELECT [lnkJobTransactionID], [JobID], [TransactionID], [lnkJobTransactionDate], [lnkJobTransactionIsActive], [lnkJobTransactionIsCheck] FROM [tlnkJobTransactions]"

            Using sqlCommand As New SqlCommand(strSQL, scConnection)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    Dim DataSet As New DataSet
                    sqlDataAdapter.Fill(DataSet)
                    Return DataSet
                End Using
            End Using
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.GetDataSet: Error retrieving data from table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' All rows that match the AND-joined parameters, read on scConnection. Unlike the
    ''' self-connecting ParamArray GetDataSet, this overload does build its WHERE from aspParams.
    ''' </summary>
    Public Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        Try
            Dim strSelectFields As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [lnkJobTransactionID], [JobID], [TransactionID], [lnkJobTransactionDate], [lnkJobTransactionIsActive], [lnkJobTransactionIsCheck] FROM [tlnkJobTransactions]"

            For Each spParam As SqlParameter In aspParams
                strSelectFields.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName)
            Next
            If strSelectFields.Count > 0 Then strSQL &= " WHERE " & Join(strSelectFields.ToArray, " AND ")

            Using sqlCommand As New SqlCommand(strSQL, scConnection)
                sqlCommand.Parameters.AddRange(aspParams)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    Dim DataSet As New DataSet
                    sqlDataAdapter.Fill(DataSet)
                    Return DataSet
                End Using
            End Using
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.GetDataSet: Error retrieving data from table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Row by key on scConnection, in a DataSet table "Table" that is empty when the key is absent.
    ''' </summary>
    Public Function GetRecord(ByVal scConnection As SqlConnection, ByVal declnkJobTransactionID As Decimal) As DataSet
        Try
            Dim strSQL As String = "SELECT [lnkJobTransactionID], [JobID], [TransactionID], [lnkJobTransactionDate], [lnkJobTransactionIsActive], [lnkJobTransactionIsCheck] FROM [tlnkJobTransactions] WHERE [lnkJobTransactionID] = @lnkJobTransactionID"

            Using sqlCommand As New SqlCommand(strSQL, scConnection)
                sqlCommand.Parameters.AddWithValue("@lnkJobTransactionID", declnkJobTransactionID)

                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    Dim DataSet As New DataSet
                    sqlDataAdapter.Fill(DataSet)
                    Return DataSet
                End Using
            End Using
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.GetRecord: Error retrieving data from table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' All matching rows on scConnection, returned in a DataSet.
    ''' </summary>
    Public Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        Try
            Dim strSelectFields As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [lnkJobTransactionID], [JobID], [TransactionID], [lnkJobTransactionDate], [lnkJobTransactionIsActive], [lnkJobTransactionIsCheck] FROM [tlnkJobTransactions]"

            For Each spParam As SqlParameter In aspParams
                strSelectFields.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName)
            Next
            If strSelectFields.Count > 0 Then strSQL &= " WHERE " & Join(strSelectFields.ToArray, " AND ")

            Using sqlCommand As New SqlCommand(strSQL, scConnection)
                sqlCommand.Parameters.AddRange(aspParams)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    Dim DataSet As New DataSet
                    sqlDataAdapter.Fill(DataSet)
                    Return DataSet
                End Using
            End Using
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.GetRecord: Error retrieving data from table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' First row read inside stTransaction, so uncommitted inserts made earlier in that transaction
    ''' can be the row returned. The command must carry stTransaction while one is pending on
    ''' scConnection.
    ''' </summary>
    Public Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As DataRow
        Dim dtrDataRow As DataRow = Nothing
        Try
            Dim strSQL As String = "SELECT [lnkJobTransactionID], [JobID], [TransactionID], [lnkJobTransactionDate], [lnkJobTransactionIsActive], [lnkJobTransactionIsCheck] FROM [tlnkJobTransactions]"

            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    Using dtTable As New DataTable("tlnkJobTransactions")
                        sqlDataAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            dtrDataRow = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
            Return dtrDataRow
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.GetDataRow: Error retrieving data from table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' First row that matches every parameter, read inside the caller's transaction.
    ''' </summary>
    Public Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataRow
        Dim dtrDataRow As DataRow = Nothing
        Try
            Dim strSelectFields As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [lnkJobTransactionID], [JobID], [TransactionID], [lnkJobTransactionDate], [lnkJobTransactionIsActive], [lnkJobTransactionIsCheck] FROM [tlnkJobTransactions]"

            For Each spParam As SqlParameter In aspParams
                strSelectFields.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName)
            Next
            ' The same equality filter is built as in the other ParamArray readers; with no
            ' parameters there is no WHERE.
            If strSelectFields.Count > 0 Then strSQL &= " WHERE " & Join(strSelectFields.ToArray, " AND ")

            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCommand.Parameters.AddRange(aspParams)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    Using dtTable As New DataTable("tlnkJobTransactions")
                        sqlDataAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            dtrDataRow = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
            Return dtrDataRow
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.GetDataRow: Error retrieving data from table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Every row, read inside stTransaction, so the result includes that transaction's own
    ''' uncommitted changes.
    ''' </summary>
    Public Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As DataTable
        Try
            Dim strSQL As String = "SELECT [lnkJobTransactionID], [JobID], [TransactionID], [lnkJobTransactionDate], [lnkJobTransactionIsActive], [lnkJobTransactionIsCheck] FROM [tlnkJobTransactions]"

            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    GetDataTable = New DataTable("tlnkJobTransactions")
                    sqlDataAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.GetDataTable: Error retrieving data from table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' All rows that match the AND-joined parameters, read inside the caller's transaction.
    ''' </summary>
    Public Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataTable
        Try
            Dim strSelectFields As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [lnkJobTransactionID], [JobID], [TransactionID], [lnkJobTransactionDate], [lnkJobTransactionIsActive], [lnkJobTransactionIsCheck] FROM [tlnkJobTransactions]"

            For Each spParam As SqlParameter In aspParams
                strSelectFields.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName)
            Next
            If strSelectFields.Count > 0 Then strSQL &= " WHERE " & Join(strSelectFields.ToArray, " AND ")

            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCommand.Parameters.AddRange(aspParams)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    GetDataTable = New DataTable("tlnkJobTransactions")
                    sqlDataAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.GetDataTable: Error retrieving data from table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Every row into a DataSet table "Table", read inside stTransaction.
    ''' </summary>
    Public Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As DataSet
        Try
            Dim strSQL As String = "SELECT [lnkJobTransactionID], [JobID], [TransactionID], [lnkJobTransactionDate], [lnkJobTransactionIsActive], [lnkJobTransactionIsCheck] FROM [tlnkJobTransactions]"

            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    Dim DataSet As New DataSet
                    sqlDataAdapter.Fill(DataSet)
                    Return DataSet
                End Using
            End Using
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.GetDataSet: Error retrieving data from table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' All matching rows into a DataSet, read inside the caller's transaction. The parameters are
    ''' bound to this command and cannot then be reused in another one.
    ''' </summary>
    Public Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        Try
            Dim strSelectFields As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [lnkJobTransactionID], [JobID], [TransactionID], [lnkJobTransactionDate], [lnkJobTransactionIsActive], [lnkJobTransactionIsCheck] FROM [tlnkJobTransactions]"

            For Each spParam As SqlParameter In aspParams
                strSelectFields.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName)
            Next
            If strSelectFields.Count > 0 Then strSQL &= " WHERE " & Join(strSelectFields.ToArray, " AND ")

            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCommand.Parameters.AddRange(aspParams)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    Dim DataSet As New DataSet
                    sqlDataAdapter.Fill(DataSet)
                    Return DataSet
                End Using
            End Using
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.GetDataSet: Error retrieving data from table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Row by key inside stTransaction. It finds a row inserted earlier in the same uncommitted
    ''' transaction.
    ''' </summary>
    Public Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal declnkJobTransactionID As Decimal) As DataSet
        Try
            Dim strSQL As String = "SELECT [lnkJobTransactionID], [JobID], [TransactionID], [lnkJobTransactionDate], [lnkJobTransactionIsActive], [lnkJobTransactionIsCheck] FROM [tlnkJobTransactions] WHERE [lnkJobTransactionID] = @lnkJobTransactionID"

            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCommand.Parameters.AddWithValue("@lnkJobTransactionID", declnkJobTransactionID)

                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    Dim DataSet As New DataSet
                    sqlDataAdapter.Fill(DataSet)
                    Return DataSet
                End Using
            End Using
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.GetRecord: Error retrieving data from table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' All rows that match every parameter, read inside stTransaction and returned in a DataSet.
    ''' </summary>
    Public Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        Try
            Dim strSelectFields As List(Of String) = New List(Of String)
            Dim strSQL As String = "SELECT [lnkJobTransactionID], [JobID], [TransactionID], [lnkJobTransactionDate], [lnkJobTransactionIsActive], [lnkJobTransactionIsCheck] FROM [tlnkJobTransactions]"

            For Each spParam As SqlParameter In aspParams
                strSelectFields.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName)
            Next
            If strSelectFields.Count > 0 Then strSQL &= " WHERE " & Join(strSelectFields.ToArray, " AND ")

            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCommand.Parameters.AddRange(aspParams)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    Dim DataSet As New DataSet
                    sqlDataAdapter.Fill(DataSet)
                    Return DataSet
                End Using
            End Using
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.GetRecord: Error retrieving data from table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Deletes the row with this key. The affected-row count from ExecuteNonQuery is ignored, so a
    ''' key that matches nothing deletes nothing and raises no error.
    ''' </summary>
    Public Sub Delete(ByVal declnkJobTransactionID As Decimal)
        Try
            Dim strSQL As String = "DELETE FROM [tlnkJobTransactions] WHERE [lnkJobTransactionID] = @lnkJobTransactionID"

            Using sqlConnection As New SqlConnection(gConnectionString)
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.Parameters.AddWithValue("@lnkJobTransactionID", declnkJobTransactionID)
                    sqlCommand.ExecuteNonQuery()
                End Using

                sqlConnection.Close()
            End Using
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.Delete: Error deleting data from table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes on scConnection. ExecuteNonQuery does not open the connection, so a closed
    ''' scConnection throws InvalidOperationException, which the Catch wraps.
    ''' </summary>
    Public Sub Delete(ByVal scConnection As SqlConnection, ByVal declnkJobTransactionID As Decimal)
        Try
            Dim strSQL As String = "DELETE FROM [tlnkJobTransactions] WHERE [lnkJobTransactionID] = @lnkJobTransactionID"

            Using sqlCommand As New SqlCommand(strSQL, scConnection)
                sqlCommand.Parameters.AddWithValue("@lnkJobTransactionID", declnkJobTransactionID)
                sqlCommand.ExecuteNonQuery()
            End Using
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.Delete: Error deleting data from table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes inside stTransaction. The row disappears for other sessions only when the caller
    ''' commits, and a rollback restores it.
    ''' </summary>
    Public Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal declnkJobTransactionID As Decimal)
        Try
            Dim strSQL As String = "DELETE FROM [tlnkJobTransactions] WHERE [lnkJobTransactionID] = @lnkJobTransactionID"

            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCommand.Parameters.AddWithValue("@lnkJobTransactionID", declnkJobTransactionID)
                sqlCommand.ExecuteNonQuery()
            End Using
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.Delete: Error deleting data from table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Marks every row that has not been marked yet. Only rows with a NULL lnkJobTransactionIsSent
    ''' are touched, so rows set by an earlier call keep their value.
    ''' </summary>
    Public Sub UpdateStatus(ByVal blnIsSent As Boolean)
        Try
            ' The Boolean goes into the SQL text as 1 or 0. CInt(True) is -1 in Visual Basic, so
            ' True gives Math.Abs(-1) = 1 and False gives Math.Abs(0) = 0.
            Dim strSQL As String = "UPDATE tlnkJobTransactions SET lnkJobTransactionIsSent = " & Math.Abs(CInt(blnIsSent)) & " WHERE (lnkJobTransactionIsSent IS NULL)"

            Using SqlConnection1 As New SqlConnection(gConnectionString)
                SqlConnection1.Open()

                ' Any connection or SQL failure is rethrown by the Catch of this method, so the
                ' caller learns that the rows were not marked.
                Using SqlCommand1 As New SqlCommand(strSQL, SqlConnection1)
                    ' The row count is discarded, so having no pending rows is not an error.
                    SqlCommand1.ExecuteNonQuery()
                End Using

                ' End Using would close the connection as well; on failure this line is skipped
                ' and the disposal closes it.
                SqlConnection1.Close()
            End Using
        Catch Ex As Exception
            Throw New ApplicationException("clstlnkJobTransactions.UpdateStatus: Error updating data in table ""tlnkJobTransactions"": " & Ex.Message, Ex)
        End Try
    End Sub
End Class
