Option Strict On
Option Explicit On
Option Infer Off
Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Data.SqlClient

''' <summary>
''' Encapsulates the data and functions to act upon table "tRDO".
''' </summary>
Friend NotInheritable Class clstRDO

#Region "Insert"

#Region "Insert Overload 1"
    ''' <summary>
    ''' Inserts a record into table "tRDO". Returns the new Guid primary key value.
    ''' </summary>
    ''' <param name="lngContactID">Value for column [ContactID].</param>
    ''' <param name="dtRDODate">Value for column [RDODate].</param>
    ''' <param name="decRDOAccumulation">Value for column [RDOAccumulation].</param>
    ''' <param name="decRDOTotal">Value for column [RDOTotal].</param>
    Friend Overloads Shared Function Insert(ByVal lngContactID As Int64, ByVal dtRDODate As Date, ByVal decRDOAccumulation As Decimal, ByVal decRDOTotal As Decimal) As Guid
        Dim strInsertSQL As String = "INSERT INTO [tRDO] ([RDOID], [ContactID], [RDODate], [RDOAccumulation], [RDOTotal]) VALUES (@RDOID, @ContactID, @RDODate, @RDOAccumulation, @RDOTotal)"
        ' The key is created here in the client, not by the server. The caller therefore has the
        ' new [RDOID] without a second query. It is returned only after ExecuteNonQuery succeeds,
        ' because any failure leaves through the Catch.
        Dim guidRDOID As Guid = Guid.NewGuid

        Try
            ' This overload opens its own connection from gConnectionString and disposes it before
            ' returning. The insert is committed on its own and cannot join a transaction the
            ' caller holds on another connection.
            Using scConnection As New SqlConnection(gConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strInsertSQL, scConnection)
                    With scCommand.Parameters
                        .Add("@RDOID", SqlDbType.UniqueIdentifier).Value = guidRDOID
                        ' BigInt matches Int64 one to one, so every ContactID value is passed
                        ' through unchanged.
                        .Add("@ContactID", SqlDbType.BigInt).Value = lngContactID
                        ' SqlDbType.DateTime accepts only dates from 1753-01-01 to 9999-12-31. An
                        ' unset Date (01/01/0001) is rejected when the command runs, and that
                        ' error is wrapped below. SQL Server stores DateTime with about 3 ms
                        ' precision, so fractional seconds may come back rounded.
                        .Add("@RDODate", SqlDbType.DateTime).Value = dtRDODate
                        ' Precision and Scale are not set on the two decimal parameters, so
                        ' ADO.NET takes them from each value. The scale actually kept is whatever
                        ' the [RDOAccumulation] and [RDOTotal] columns define.
                        .Add("@RDOAccumulation", SqlDbType.Decimal).Value = decRDOAccumulation
                        .Add("@RDOTotal", SqlDbType.Decimal).Value = decRDOTotal
                    End With

                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using
        Catch ex As Exception
            ' Every failure in this class is rethrown as an ApplicationException named after the
            ' method, with the original exception as InnerException. Code that needs the
            ' SqlException number must read InnerException, because a Catch for SqlException alone
            ' never sees it.
            Throw New ApplicationException("clstRDO.Insert: " & _
                "Error inserting record to table ""tRDO"": " & ex.Message, ex)
        End Try

        Return guidRDOID
    End Function
#End Region

#Region "Insert Overload 2"
    ''' <summary>
    ''' Inserts a record into table "tRDO".
    ''' </summary>
    ''' <param name="guidRDOID">Guid primary key value.</param>
    ''' <param name="lngContactID">Value for column [ContactID].</param>
    ''' <param name="dtRDODate">Value for column [RDODate].</param>
    ''' <param name="decRDOAccumulation">Value for column [RDOAccumulation].</param>
    ''' <param name="decRDOTotal">Value for column [RDOTotal].</param>
    Friend Overloads Shared Sub Insert _
(ByVal guidRDOID As Guid, ByVal lngContactID As Int64, ByVal dtRDODate As Date, ByVal decRDOAccumulation As Decimal, ByVal decRDOTotal As Decimal)
        Dim strInsertSQL As String = "INSERT INTO [tRDO] ([RDOID], [ContactID], [RDODate], [RDOAccumulation], [RDOTotal]) VALUES (@RDOID, @ContactID, @RDODate, @RDOAccumulation, @RDOTotal)"

        Try
            Using scConnection As New SqlConnection(gConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strInsertSQL, scConnection)
                    With scCommand.Parameters
                        ' The caller supplies the key. If a row with this Guid already exists, SQL
                        ' Server rejects the insert and the error is wrapped below.
                        .Add("@RDOID", SqlDbType.UniqueIdentifier).Value = guidRDOID
                        .Add("@ContactID", SqlDbType.BigInt).Value = lngContactID
                        .Add("@RDODate", SqlDbType.DateTime).Value = dtRDODate
                        .Add("@RDOAccumulation", SqlDbType.Decimal).Value = decRDOAccumulation
                        .Add("@RDOTotal", SqlDbType.Decimal).Value = decRDOTotal
                    End With

                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstRDO.Insert: " & _
                "Error inserting record to table ""tRDO"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region "Insert Overload 3"
    ''' <summary>
    ''' Inserts a record into table "tRDO". Returns the new Guid primary key value.
    ''' </summary>
    ''' <param name="scConnection">The current SqlConnection.</param>
    ''' <param name="lngContactID">Value for column [ContactID].</param>
    ''' <param name="dtRDODate">Value for column [RDODate].</param>
    ''' <param name="decRDOAccumulation">Value for column [RDOAccumulation].</param>
    ''' <param name="decRDOTotal">Value for column [RDOTotal].</param>
    Friend Overloads Shared Function Insert _
      (ByVal scConnection As SqlConnection, ByVal lngContactID As Int64, ByVal dtRDODate As Date, ByVal decRDOAccumulation As Decimal, ByVal decRDOTotal As Decimal) As Guid
        Dim strInsertSQL As String = "INSERT INTO [tRDO] ([RDOID], [ContactID], [RDODate], [RDOAccumulation], [RDOTotal]) VALUES (@RDOID, @ContactID, @RDODate, @RDOAccumulation, @RDOTotal)"
        Dim guidRDOID As Guid = Guid.NewGuid

        Try
            ' The caller owns scConnection. This method neither opens nor closes it, so it must
            ' already be open, or ExecuteNonQuery throws InvalidOperationException. If the
            ' connection has a pending local transaction, ADO.NET refuses a command without that
            ' transaction; use the overload that takes stTransaction in that case.
            Using scCommand As New SqlCommand(strInsertSQL, scConnection)
                With scCommand.Parameters
                    .Add("@RDOID", SqlDbType.UniqueIdentifier).Value = guidRDOID
                    .Add("@ContactID", SqlDbType.BigInt).Value = lngContactID
                    .Add("@RDODate", SqlDbType.DateTime).Value = dtRDODate
                    .Add("@RDOAccumulation", SqlDbType.Decimal).Value = decRDOAccumulation
                    .Add("@RDOTotal", SqlDbType.Decimal).Value = decRDOTotal
                End With

                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstRDO.Insert: " & _
                "Error inserting record to table ""tRDO"": " & ex.Message, ex)
        End Try

        Return guidRDOID
    End Function
#End Region

#Region "Insert Overload 4"
    ''' <summary>
    ''' Inserts a record into table "tRDO".
    ''' </summary>
    ''' <param name="scConnection">The current SqlConnection.</param>
    ''' <param name="guidRDOID">Guid primary key value.</param>
    ''' <param name="lngContactID">Value for column [ContactID].</param>
    ''' <param name="dtRDODate">Value for column [RDODate].</param>
    ''' <param name="decRDOAccumulation">Value for column [RDOAccumulation].</param>
    ''' <param name="decRDOTotal">Value for column [RDOTotal].</param>
    Friend Overloads Shared Sub Insert _
      (ByVal scConnection As SqlConnection, ByVal guidRDOID As Guid, ByVal lngContactID As Int64, ByVal dtRDODate As Date, ByVal decRDOAccumulation As Decimal, ByVal decRDOTotal As Decimal)
        Dim strInsertSQL As String = "INSERT INTO [tRDO] ([RDOID], [ContactID], [RDODate], [RDOAccumulation], [RDOTotal]) VALUES (@RDOID, @ContactID, @RDODate, @RDOAccumulation, @RDOTotal)"

        Try
            Using scCommand As New SqlCommand(strInsertSQL, scConnection)
                With scCommand.Parameters
                    .Add("@RDOID", SqlDbType.UniqueIdentifier).Value = guidRDOID
                    .Add("@ContactID", SqlDbType.BigInt).Value = lngContactID
                    .Add("@RDODate", SqlDbType.DateTime).Value = dtRDODate
                    .Add("@RDOAccumulation", SqlDbType.Decimal).Value = decRDOAccumulation
                    .Add("@RDOTotal", SqlDbType.Decimal).Value = decRDOTotal
                End With

                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstRDO.Insert: " & _
                "Error inserting record to table ""tRDO"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region "Insert Overload 5"
    ''' <summary>
    ''' Inserts a record into table "tRDO". Returns the new Guid primary key value.
    ''' </summary>
    ''' <param name="scConnection">An existing SqlConnection.</param>
    ''' <param name="stTransaction">An existing SqlTransaction.</param>
    ''' <param name="lngContactID">Value for column [ContactID].</param>
    ''' <param name="dtRDODate">Value for column [RDODate].</param>
    ''' <param name="decRDOAccumulation">Value for column [RDOAccumulation].</param>
    ''' <param name="decRDOTotal">Value for column [RDOTotal].</param>
    Friend Overloads Shared Function Insert _
      (ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngContactID As Int64, ByVal dtRDODate As Date, ByVal decRDOAccumulation As Decimal, ByVal decRDOTotal As Decimal) As Guid
        Dim strInsertSQL As String = "INSERT INTO [tRDO] ([RDOID], [ContactID], [RDODate], [RDOAccumulation], [RDOTotal]) VALUES (@RDOID, @ContactID, @RDODate, @RDOAccumulation, @RDOTotal)"
        Dim guidRDOID As Guid = Guid.NewGuid

        Try
            ' stTransaction must have been started on scConnection. The insert then commits or
            ' rolls back with the caller's transaction, so the returned Guid refers to a row that
            ' exists only once that transaction commits.
            Using scCommand As New SqlCommand(strInsertSQL, scConnection, stTransaction)
                With scCommand.Parameters
                    .Add("@RDOID", SqlDbType.UniqueIdentifier).Value = guidRDOID
                    .Add("@ContactID", SqlDbType.BigInt).Value = lngContactID
                    .Add("@RDODate", SqlDbType.DateTime).Value = dtRDODate
                    .Add("@RDOAccumulation", SqlDbType.Decimal).Value = decRDOAccumulation
                    .Add("@RDOTotal", SqlDbType.Decimal).Value = decRDOTotal
                End With

                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstRDO.Insert: " & _
                "Error inserting record to table ""tRDO"": " & ex.Message, ex)
        End Try

        Return guidRDOID
    End Function
#End Region

#Region "Insert Overload 6"
    ''' <summary>
    ''' Inserts a record into table "tRDO".
    ''' </summary>
    ''' <param name="guidRDOID">Guid primary key value.</param>
    ''' <param name="scConnection">An existing SqlConnection.</param>
    ''' <param name="stTransaction">An existing SqlTransaction.</param>
    ''' <param name="lngContactID">Value for column [ContactID].</param>
    ''' <param name="dtRDODate">Value for column [RDODate].</param>
    ''' <param name="decRDOAccumulation">Value for column [RDOAccumulation].</param>
    ''' <param name="decRDOTotal">Value for column [RDOTotal].</param>
    Friend Overloads Shared Sub Insert _
      (ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidRDOID As guid, ByVal lngContactID As Int64, ByVal dtRDODate As Date, ByVal decRDOAccumulation As Decimal, ByVal decRDOTotal As Decimal)
        Dim strInsertSQL As String = "INSERT INTO [tRDO] ([RDOID], [ContactID], [RDODate], [RDOAccumulation], [RDOTotal]) VALUES (@RDOID, @ContactID, @RDODate, @RDOAccumulation, @RDOTotal)"

        Try
            ' Same rule as the other transactional insert: the row lasts only if the caller
            ' commits stTransaction on scConnection.
            Using scCommand As New SqlCommand(strInsertSQL, scConnection, stTransaction)
                With scCommand.Parameters
                    .Add("@RDOID", SqlDbType.UniqueIdentifier).Value = guidRDOID
                    .Add("@ContactID", SqlDbType.BigInt).Value = lngContactID
                    .Add("@RDODate", SqlDbType.DateTime).Value = dtRDODate
                    .Add("@RDOAccumulation", SqlDbType.Decimal).Value = decRDOAccumulation
                    .Add("@RDOTotal", SqlDbType.Decimal).Value = decRDOTotal
                End With

                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstRDO.Insert: " & _
                "Error inserting record to table ""tRDO"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#End Region

#Region "Update"

#Region "Update Overload 1"
    ''' <summary>
    ''' Updates a record in the "tRDO" table.
    ''' </summary>
    ''' <param name="guidRDOID">Guid primary key value.</param>
    ''' <param name="lngContactID">Value for column [ContactID].</param>
    ''' <param name="dtRDODate">Value for column [RDODate].</param>
    ''' <param name="decRDOAccumulation">Value for column [RDOAccumulation].</param>
    ''' <param name="decRDOTotal">Value for column [RDOTotal].</param>
    Friend Overloads Shared Sub Update _
      (ByVal guidRDOID As Guid, ByVal lngContactID As Int64, ByVal dtRDODate As Date, ByVal decRDOAccumulation As Decimal, ByVal decRDOTotal As Decimal)
        Dim strSelectSQL As String
        Dim dt As DataTable

        Try
            strSelectSQL = "SELECT [RDOID], [ContactID], [RDODate], [RDOAccumulation], [RDOTotal] FROM [tRDO] WHERE [RDOID] = @RDOID"

            ' The select, the change and the UPDATE all run on this one private connection, which
            ' is disposed when the block ends. Each call is a separate unit of work.
            Using scConnection As New SqlConnection(gConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSelectSQL, scConnection)
                    ' AddWithValue infers UniqueIdentifier from the Guid, which matches the typed
                    ' parameter used in Insert.
                    scCommand.Parameters.AddWithValue("@RDOID", guidRDOID)

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        ' SqlCommandBuilder builds the UPDATE statement from this adapter's
                        ' SELECT. It needs the key column [RDOID] in that SELECT, or Update fails
                        ' with an InvalidOperationException. It only works while the builder is
                        ' alive, which is why daAdapter.Update is called inside this Using block.
                        ' Moving the Update call below End Using, or dropping [RDOID] from the
                        ' column list, stops the write from working.
                        Using cbBuilder As New SqlCommandBuilder(daAdapter)
                            ' RDOID is the primary key, so Fill returns at most one row and the
                            ' code below only looks at Rows(0).
                            dt = New DataTable("tRDO")
                            daAdapter.Fill(dt)

                            If dt.Rows.Count > 0 Then
                                ' All five columns are overwritten, including the key with its own
                                ' value, so a field the caller wants to keep must be passed with
                                ' its current value.
                                dt.Rows(0).Item("RDOID") = guidRDOID
                                dt.Rows(0).Item("ContactID") = lngContactID
                                dt.Rows(0).Item("RDODate") = dtRDODate
                                dt.Rows(0).Item("RDOAccumulation") = decRDOAccumulation
                                dt.Rows(0).Item("RDOTotal") = decRDOTotal
                                ' The generated UPDATE uses the builder's default optimistic
                                ' check: its WHERE compares every column with the values read by
                                ' Fill. If another session changes or deletes the row between Fill
                                ' and this call, no row matches and ADO.NET raises a
                                ' DBConcurrencyException, which the Catch below wraps like any
                                ' other failure.
                                daAdapter.Update(dt)
                            Else
                                ' This exception is raised inside the Try, so the Catch below
                                ' wraps it again. The caller sees "clstRDO.Update: Error updating
                                ' record in table "tRDO": Record not found in table "tRDO"." with
                                ' this exception as InnerException. A missing key is always
                                ' reported this way, never ignored.
                                Throw New ApplicationException("Record not found in table ""tRDO"".")
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstRDO.Update: " & _
                "Error updating record in table ""tRDO"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region "Update Overload 2"
    ''' <summary>
    ''' Updates a record in the "tRDO" table.
    ''' </summary>
    ''' <param name="guidRDOID">Guid primary key value.</param>
    ''' <param name="aspParams">Array of SqlParameters to be updated.</param>
    Friend Overloads Shared Sub Update _
      (ByVal guidRDOID As Guid, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSelectSQL As String
        Dim dt As DataTable

        Try
            strSelectSQL = "SELECT [RDOID], [ContactID], [RDODate], [RDOAccumulation], [RDOTotal] FROM [tRDO] WHERE [RDOID] = @RDOID"

            Using scConnection As New SqlConnection(gConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSelectSQL, scConnection)
                    scCommand.Parameters.AddWithValue("@RDOID", guidRDOID)

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        Using cbBuilder As New SqlCommandBuilder(daAdapter)
                            dt = New DataTable("tRDO")
                            daAdapter.Fill(dt)

                            If dt.Rows.Count > 0 Then
                                ' Only the columns named by the parameters change; the others keep
                                ' the values read by Fill. A Value of Nothing is stored as DBNull,
                                ' and a Value already set to DBNull goes through the Else branch
                                ' with the same effect. Passing no parameters leaves the row
                                ' unchanged.
                                For Each spParam As SqlParameter In aspParams
                                    If spParam.Value Is Nothing Then
                                        ' The column is found by the parameter's name with "@"
                                        ' trimmed, so @RDOTotal writes [RDOTotal]. A name that is
                                        ' not one of the five selected columns makes DataRow.Item
                                        ' throw, and that is wrapped below. Only the parameter's
                                        ' Value and name are read; the SqlParameter is never
                                        ' attached to a command.
                                        dt.Rows(0).Item(spParam.ParameterName.Trim("@"c)) = DBNull.Value
                                    Else
                                        dt.Rows(0).Item(spParam.ParameterName.Trim("@"c)) = spParam.Value
                                    End If
                                Next

                                daAdapter.Update(dt)
                            Else
                                Throw New ApplicationException("Record not found in table ""tRDO"".")
                            End If
                        End Using
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstRDO.Update: " & _
                "Error updating record in table ""tRDO"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region "Update Overload 3"
    ''' <summary>
    ''' Updates a record in the "tRDO" table.
    ''' </summary>
    ''' <param name="scConnection">The current SqlConnection.</param>
    ''' <param name="guidRDOID">Guid primary key value.</param>
    ''' <param name="lngContactID">Value for column [ContactID].</param>
    ''' <param name="dtRDODate">Value for column [RDODate].</param>
    ''' <param name="decRDOAccumulation">Value for column [RDOAccumulation].</param>
    ''' <param name="decRDOTotal">Value for column [RDOTotal].</param>
    Friend Overloads Shared Sub Update _
      (ByVal scConnection As SqlConnection, ByVal guidRDOID As Guid, ByVal lngContactID As Int64, ByVal dtRDODate As Date, ByVal decRDOAccumulation As Decimal, ByVal decRDOTotal As Decimal)
        Dim strSelectSQL As String
        Dim dt As DataTable

        Try
            strSelectSQL = "SELECT [RDOID], [ContactID], [RDODate], [RDOAccumulation], [RDOTotal] FROM [tRDO] WHERE [RDOID] = @RDOID"

            ' The caller owns scConnection. If it is closed, Fill and Update each open it and
            ' close it again around their own work. If it is open, it stays open and is never
            ' closed here.
            Using scCommand As New SqlCommand(strSelectSQL, scConnection)
                scCommand.Parameters.AddWithValue("@RDOID", guidRDOID)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' The builder must stay alive until daAdapter.Update has run, as in the
                    ' overload that opens its own connection.
                    Using cbBuilder As New SqlCommandBuilder(daAdapter)
                        dt = New DataTable("tRDO")
                        daAdapter.Fill(dt)

                        If dt.Rows.Count > 0 Then
                            dt.Rows(0).Item("RDOID") = guidRDOID
                            dt.Rows(0).Item("ContactID") = lngContactID
                            dt.Rows(0).Item("RDODate") = dtRDODate
                            dt.Rows(0).Item("RDOAccumulation") = decRDOAccumulation
                            dt.Rows(0).Item("RDOTotal") = decRDOTotal
                            daAdapter.Update(dt)
                        Else
                            Throw New ApplicationException("Record not found in table ""tRDO"".")
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstRDO.Update: " & _
                "Error updating record in table ""tRDO"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region "Update Overload 4"
    ''' <summary>
    ''' Updates a record in the "tRDO" table.
    ''' </summary>
    ''' <param name="scConnection">The current SqlConnection.</param>
    ''' <param name="guidRDOID">Guid primary key value.</param>
    ''' <param name="aspParams">Array of SqlParameters to be updated.</param>
    Friend Overloads Shared Sub Update _
      (ByVal scConnection As SqlConnection, ByVal guidRDOID As Guid, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSelectSQL As String
        Dim dt As DataTable

        Try
            strSelectSQL = "SELECT [RDOID], [ContactID], [RDODate], [RDOAccumulation], [RDOTotal] FROM [tRDO] WHERE [RDOID] = @RDOID"

            Using scCommand As New SqlCommand(strSelectSQL, scConnection)
                scCommand.Parameters.AddWithValue("@RDOID", guidRDOID)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using cbBuilder As New SqlCommandBuilder(daAdapter)
                        dt = New DataTable("tRDO")
                        daAdapter.Fill(dt)

                        If dt.Rows.Count > 0 Then
                            ' Passing @RDOID here changes the key itself. The generated UPDATE
                            ' still finds the row by the key value read by Fill.
                            For Each spParam As SqlParameter In aspParams
                                If spParam.Value Is Nothing Then
                                    dt.Rows(0).Item(spParam.ParameterName.Trim("@"c)) = DBNull.Value
                                Else
                                    dt.Rows(0).Item(spParam.ParameterName.Trim("@"c)) = spParam.Value
                                End If
                            Next

                            daAdapter.Update(dt)
                        Else
                            Throw New ApplicationException("Record not found in table ""tRDO"".")
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstRDO.Update: " & _
                "Error updating record in table ""tRDO"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region "Update Overload 5"
    ''' <summary>
    ''' Updates a record in the "tRDO" table.
    ''' </summary>
    ''' <param name="scConnection">An existing SqlConnection.</param>
    ''' <param name="stTransaction">An existing SqlTransaction.</param>
    ''' <param name="guidRDOID">Guid primary key value.</param>
    ''' <param name="lngContactID">Value for column [ContactID].</param>
    ''' <param name="dtRDODate">Value for column [RDODate].</param>
    ''' <param name="decRDOAccumulation">Value for column [RDOAccumulation].</param>
    ''' <param name="decRDOTotal">Value for column [RDOTotal].</param>
    Friend Overloads Shared Sub Update _
      (ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidRDOID As Guid, ByVal lngContactID As Int64, ByVal dtRDODate As Date, ByVal decRDOAccumulation As Decimal, ByVal decRDOTotal As Decimal)
        Dim strSelectSQL As String
        Dim dt As DataTable

        Try
            strSelectSQL = "SELECT [RDOID], [ContactID], [RDODate], [RDOAccumulation], [RDOTotal] FROM [tRDO] WHERE [RDOID] = @RDOID"

            ' The SELECT joins stTransaction, so the row it reads includes changes the caller has
            ' made earlier in the same transaction but not yet committed.
            Using scCommand As New SqlCommand(strSelectSQL, scConnection, stTransaction)
                scCommand.Parameters.AddWithValue("@RDOID", guidRDOID)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' The UPDATE derived from this adapter has to run inside stTransaction.
                    ' Otherwise a connection with a pending transaction refuses it, and the error
                    ' is wrapped below.
                    Using cbBuilder As New SqlCommandBuilder(daAdapter)
                        dt = New DataTable("tRDO")
                        daAdapter.Fill(dt)

                        If dt.Rows.Count > 0 Then
                            dt.Rows(0).Item("RDOID") = guidRDOID
                            dt.Rows(0).Item("ContactID") = lngContactID
                            dt.Rows(0).Item("RDODate") = dtRDODate
                            dt.Rows(0).Item("RDOAccumulation") = decRDOAccumulation
                            dt.Rows(0).Item("RDOTotal") = decRDOTotal
                            ' The change becomes permanent only when the caller commits
                            ' stTransaction. A rollback also undoes it.
                            daAdapter.Update(dt)
                        Else
                            Throw New ApplicationException("Record not found in table ""tRDO"".")
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstRDO.Update: " & _
                "Error updating record in table ""tRDO"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region "Update Overload 6"
    ''' <summary>
    ''' Updates a record in the "tRDO" table.
    ''' </summary>
    ''' <param name="scConnection">An existing SqlConnection.</param>
    ''' <param name="stTransaction">An existing SqlTransaction.</param>
    ''' <param name="guidRDOID">Guid primary key value.</param>
    ''' <param name="aspParams">Array of SqlParameters to be updated.</param>
    Friend Overloads Shared Sub Update _
      (ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidRDOID As Guid, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSelectSQL As String
        Dim dt As DataTable

        Try
            strSelectSQL = "SELECT [RDOID], [ContactID], [RDODate], [RDOAccumulation], [RDOTotal] FROM [tRDO] WHERE [RDOID] = @RDOID"

            ' Same connection and transaction rules as the full-row transactional update. The
            ' parameters only choose which columns change.
            Using scCommand As New SqlCommand(strSelectSQL, scConnection, stTransaction)
                scCommand.Parameters.AddWithValue("@RDOID", guidRDOID)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using cbBuilder As New SqlCommandBuilder(daAdapter)
                        dt = New DataTable("tRDO")
                        daAdapter.Fill(dt)

                        ' If no row has this key, nothing is written, and the exception below
                        ' reaches the caller wrapped in the Update message.
                        If dt.Rows.Count > 0 Then
                            For Each spParam As SqlParameter In aspParams
                                If spParam.Value Is Nothing Then
                                    dt.Rows(0).Item(spParam.ParameterName.Trim("@"c)) = DBNull.Value
                                Else
                                    dt.Rows(0).Item(spParam.ParameterName.Trim("@"c)) = spParam.Value
                                End If
                            Next

                            daAdapter.Update(dt)
                        Else
                            Throw New ApplicationException("Record not found in table ""tRDO"".")
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstRDO.Update: " & _
                "Error updating record in table ""tRDO"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#End Region

#Region "GetDataRow/GetDataTable/GetDataSet/GetRecord"
    ''' <summary>
    ''' Returns the first DataRow from the "tRDO" table.
    ''' </summary>
    Friend Overloads Shared Function GetDataRow() As DataRow
        ' Stays Nothing when the table has no rows, and that Nothing is returned as a normal
        ' result rather than an error.
        Dim drResults As DataRow = Nothing
        Dim strSelect As String

        Try
            strSelect = "SELECT [RDOID], [ContactID], [RDODate], [RDOAccumulation], [RDOTotal] FROM [tRDO]"

            Using cnConnection As New SqlConnection(gConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strSelect, cnConnection)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        Using dt As New DataTable("tRDO")
                            daAdapter.Fill(dt)
                            ' The SELECT has no ORDER BY, so SQL Server does not guarantee which
                            ' row comes first. The whole table is read even though only one row is
                            ' used.
                            If (dt.Rows.Count > 0) Then
                                ' The row returned still belongs to the DataTable filled here. Its
                                ' RowState is Unchanged, and no adapter is kept to write edits
                                ' back.
                                drResults = dt.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstRDO.GetDataRow: " & _
                "Error retrieving data from table ""tRDO"": " & ex.Message, ex)
        End Try

        Return drResults
    End Function

    ''' <summary>
    ''' Returns the first DataRow from the "tRDO" table.
    ''' </summary>
    ''' <param name="aspParams">Array of SqlParameters to filter the [tRDO] table on. 
    ''' The column name and "=" will be added to the param name for the filter.
    ''' </param>
    Friend Overloads Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As DataRow
        Dim drResults As DataRow = Nothing
        Dim strWhereClause As List(Of String)
        Dim strSelect As String

        Try
            strWhereClause = New List(Of String)
            strSelect = "SELECT [RDOID], [ContactID], [RDODate], [RDOAccumulation], [RDOTotal] FROM [tRDO]"
            For Each scParam As SqlParameter In aspParams
                ' Each parameter becomes one equality test on the column of the same name, without
                ' the "@". For example, @ContactID and @RDODate give "... FROM [tRDO] WHERE
                ' [ContactID] = @ContactID AND [RDODate] = @RDODate". Tests are always joined with
                ' AND. Trim removes "@" from both ends, so the name must otherwise match a column
                ' exactly. A parameter whose Value is DBNull matches no rows under SQL's default
                ' NULL comparison.
                strWhereClause.Add("[" & scParam.ParameterName.Trim("@"c) & "] = " & scParam.ParameterName)
            Next
            ' When no parameters are passed, no WHERE clause is added and every row in [tRDO] is
            ' returned.
            If (strWhereClause.Count > 0) Then
                strSelect &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
            End If

            Using cnConnection As New SqlConnection(gConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strSelect, cnConnection)
                    ' The caller's SqlParameter objects are added to this command's collection.
                    ' ADO.NET rejects an instance that another command's collection already holds,
                    ' so each call needs parameters not taken by another command.
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        Using dt As New DataTable("tRDO")
                            daAdapter.Fill(dt)
                            If (dt.Rows.Count > 0) Then
                                ' Returns Nothing when no row matches the filter. When several
                                ' match, which one comes first is not fixed, because no ORDER BY
                                ' is given.
                                drResults = dt.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstRDO.GetDataRow: " & _
                "Error retrieving data from table ""tRDO"": " & ex.Message, ex)
        End Try

        Return drResults
    End Function

    ''' <summary>
    ''' Returns a DataTable containing records from the "tRDO" table.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable() As DataTable
        ' Assigned only inside the Try. If Fill fails, the Catch throws, so the Return below is
        ' reached only with a filled table.
        Dim dtResults As DataTable
        Dim strSelect As String

        Try
            strSelect = "SELECT [RDOID], [ContactID], [RDODate], [RDOAccumulation], [RDOTotal] FROM [tRDO]"

            Using cnConnection As New SqlConnection(gConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strSelect, cnConnection)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        dtResults = New DataTable("tRDO")
                        ' A table with no rows, not Nothing, is returned when [tRDO] is empty.
                        daAdapter.Fill(dtResults)
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstRDO.GetDataTable: " & _
                "Error retrieving data from table ""tRDO"": " & ex.Message, ex)
        End Try

        Return dtResults
    End Function

    ''' <summary>
    ''' Returns a DataTable containing records from the "tRDO" table.
    ''' </summary>
    ''' <param name="aspParams">Array of SqlParameters to filter the [tRDO] table on. 
    ''' The column name and "=" will be added to the param name for the filter.
    ''' </param>
    Friend Overloads Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As DataTable
        Dim dtResults As DataTable
        Dim strWhereClause As List(Of String)
        Dim strSelect As String

        Try
            strWhereClause = New List(Of String)
            strSelect = "SELECT [RDOID], [ContactID], [RDODate], [RDOAccumulation], [RDOTotal] FROM [tRDO]"
            For Each scParam As SqlParameter In aspParams
                strWhereClause.Add("[" & scParam.ParameterName.Trim("@"c) & "] = " & scParam.ParameterName)
            Next
            If (strWhereClause.Count > 0) Then
                strSelect &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
            End If

            Using cnConnection As New SqlConnection(gConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strSelect, cnConnection)
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        dtResults = New DataTable("tRDO")
                        ' The table keeps the name "tRDO" even when the filter matches no rows.
                        ' The caller then gets zero rows, not Nothing.
                        daAdapter.Fill(dtResults)
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstRDO.GetDataTable: " & _
                "Error retrieving data from table ""tRDO"": " & ex.Message, ex)
        End Try

        Return dtResults
    End Function

    ''' <summary>
    ''' Returns a DataSet containing records from the "tRDO" table.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet() As DataSet
        Dim dsResults As DataSet
        Dim strSelect As String

        Try
            strSelect = "SELECT [RDOID], [ContactID], [RDODate], [RDOAccumulation], [RDOTotal] FROM [tRDO]"

            Using scConnection As New SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSelect, scConnection)
                    Using daAdapter As New SqlDataAdapter(scCommand)
                        dsResults = New DataSet()
                        ' Filling a DataSet without a source table name makes ADO.NET name the
                        ' result table "Table", not "tRDO". Callers read Tables(0) or
                        ' Tables("Table").
                        daAdapter.Fill(dsResults)
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstRDO.GetDataSet: " & _
                "Error retrieving data from table ""tRDO"": " & ex.Message, ex)
        End Try

        Return dsResults
    End Function

    ''' <summary>
    ''' Returns a DataSet containing records from the "tRDO" table.
    ''' </summary>
    ''' <param name="aspParams">Array of SqlParameters to filter the [tRDO] table on. 
    ''' The column name and "=" will be added to the param name for the filter.
    ''' </param>
    Friend Overloads Shared Function GetDataSet _
      (ByVal ParamArray aspParams() As SqlParameter) As DataSet
        Dim dsResults As DataSet
        Dim strWhereClause As List(Of String)
        Dim strSelect As String

        Try
            strWhereClause = New List(Of String)
            strSelect = "SELECT [RDOID], [ContactID], [RDODate], [RDOAccumulation], [RDOTotal] FROM [tRDO]"
            For Each scParam As SqlParameter In aspParams
                strWhereClause.Add("[" & scParam.ParameterName.Trim("@"c) & "] = " & scParam.ParameterName)
            Next
            If (strWhereClause.Count > 0) Then
                strSelect &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(gConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSelect, scConnection)
                    scCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(scCommand)
                        dsResults = New DataSet()
                        ' As in the unfiltered version, the single result table is named "Table",
                        ' and it is empty when nothing matches.
                        daAdapter.Fill(dsResults)
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstRDO.GetDataSet: " & _
                "Error retrieving data from table ""tRDO"": " & ex.Message, ex)
        End Try

        Return dsResults
    End Function

    ''' <summary>
    ''' Returns a DataSet containing records from the "tRDO" table.
    ''' </summary>
    ''' <param name="guidRDOID">Guid primary key value.</param>
    Friend Overloads Shared Function GetRecord _
      (ByVal guidRDOID As Guid) As DataSet
        Dim dsResults As DataSet
        Dim strSelect As String

        Try
            strSelect = "SELECT [RDOID], [ContactID], [RDODate], [RDOAccumulation], [RDOTotal] FROM [tRDO] WHERE [RDOID] = @RDOID"

            Using scConnection As New SqlConnection(gConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSelect, scConnection)
                    ' A key that does not exist gives a DataSet whose one table has zero rows. No
                    ' exception is raised, unlike Update.
                    scCommand.Parameters.AddWithValue("@RDOID", guidRDOID)

                    Using daAdapter As New SqlDataAdapter(scCommand)
                        dsResults = New DataSet()
                        ' The rows land in Tables(0), named "Table". At most one row is returned,
                        ' because RDOID is the primary key.
                        daAdapter.Fill(dsResults)
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstRDO.GetRecord: " & _
                "Error retrieving data from table ""tRDO"": " & ex.Message, ex)
        End Try

        Return dsResults
    End Function

    ''' <summary>
    ''' Returns a DataSet containing records from the "tRDO" table.
    ''' </summary>
    ''' <param name="aspParams">Array of SqlParameters to filter the [tRDO] table. 
    ''' The column name and "=" will be added to the param name for the filter.
    ''' </param>
    Friend Overloads Shared Function GetRecord _
      (ByVal ParamArray aspParams() As SqlParameter) As DataSet
        Dim dsResults As DataSet
        Dim strWhereClause As List(Of String)
        Dim strSelect As String

        Try
            strWhereClause = New List(Of String)
            strSelect = "SELECT [RDOID], [ContactID], [RDODate], [RDOAccumulation], [RDOTotal] FROM [tRDO]"
            For Each scParam As SqlParameter In aspParams
                strWhereClause.Add("[" & scParam.ParameterName.Trim("@"c) & "] = " & scParam.ParameterName)
            Next
            If (strWhereClause.Count > 0) Then
                strSelect &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
            End If

            Using scConnection As New SqlConnection(gConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSelect, scConnection)
                    ' Same rule as the other filtered reads: the parameter instances become part
                    ' of this command.
                    scCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(scCommand)
                        dsResults = New DataSet()
                        daAdapter.Fill(dsResults)
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstRDO.GetRecord: " & _
                "Error retrieving data from table ""tRDO"": " & ex.Message, ex)
        End Try

        Return dsResults
    End Function

    ''' <summary>
    ''' Returns the first DataRow from the "tRDO" table.
    ''' </summary>
    ''' <param name="scConnection">The current SqlConnection.</param>
    Friend Overloads Shared Function GetDataRow _
      (ByVal scConnection As SqlConnection) As DataRow
        Dim drResults As DataRow = Nothing
        Dim strSelect As String

        Try
            strSelect = "SELECT [RDOID], [ContactID], [RDODate], [RDOAccumulation], [RDOTotal] FROM [tRDO]"

            ' The caller owns scConnection. Fill opens and closes it if it is closed, and leaves
            ' it open if it is open.
            Using scCommand As New SqlCommand(strSelect, scConnection)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using dt As New DataTable("tRDO")
                        daAdapter.Fill(dt)

                        If dt.Rows.Count > 0 Then
                            drResults = dt.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstRDO.GetDataRow: " & _
                "Error retrieving data from table ""tRDO"": " & ex.Message, ex)
        End Try

        Return drResults
    End Function

    ''' <summary>
    ''' Returns the first DataRow from the "tRDO" table.
    ''' </summary>
    ''' <param name="scConnection">The current SqlConnection.</param>
    ''' <param name="aspParams">Array of SqlParameters to filter the [tRDO] table on. 
    ''' The column name and "=" will be added to the param name for the filter.
    ''' </param>
    Friend Overloads Shared Function GetDataRow _
      (ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As DataRow
        Dim drResults As DataRow = Nothing
        Dim strWhereClause As List(Of String)
        Dim strSelect As String

        Try
            strWhereClause = New List(Of String)
            strSelect = "SELECT [RDOID], [ContactID], [RDODate], [RDOAccumulation], [RDOTotal] FROM [tRDO]"
            For Each scParam As SqlParameter In aspParams
                strWhereClause.Add("[" & scParam.ParameterName.Trim("@"c) & "] = " & scParam.ParameterName)
            Next
            If (strWhereClause.Count > 0) Then
                strSelect &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
            End If

            ' If the caller's connection has a pending transaction, this command carries none and
            ' ADO.NET refuses to run it. The stTransaction overload covers that case.
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using dt As New DataTable("tRDO")
                        daAdapter.Fill(dt)

                        If dt.Rows.Count > 0 Then
                            drResults = dt.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstRDO.GetDataRow: " & _
                "Error retrieving data from table ""tRDO"": " & ex.Message, ex)
        End Try

        Return drResults
    End Function

    ''' <summary>
    ''' Returns a DataTable containing records from the "tRDO" table.
    ''' </summary>
    ''' <param name="scConnection">The current SqlConnection.</param>
    Friend Overloads Shared Function GetDataTable _
      (ByVal scConnection As SqlConnection) As DataTable
        Dim dtResults As DataTable
        Dim strSelect As String

        Try
            strSelect = "SELECT [RDOID], [ContactID], [RDODate], [RDOAccumulation], [RDOTotal] FROM [tRDO]"

            ' No WHERE clause, so every row of [tRDO] is read on the caller's connection.
            Using scCommand As New SqlCommand(strSelect, scConnection)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    dtResults = New DataTable("tRDO")
                    daAdapter.Fill(dtResults)
                End Using
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstRDO.GetDataTable: " & _
                "Error retrieving data from table ""tRDO"": " & ex.Message, ex)
        End Try

        Return dtResults
    End Function

    ''' <summary>
    ''' Returns a DataTable containing records from the "tRDO" table.
    ''' </summary>
    ''' <param name="scConnection">The current SqlConnection.</param>
    ''' <param name="aspParams">Array of SqlParameters to filter the [tRDO] table on. 
    ''' The column name and "=" will be added to the param name for the filter.
    ''' </param>
    Friend Overloads Shared Function GetDataTable _
      (ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As DataTable
        Dim dtResults As DataTable
        Dim strWhereClause As List(Of String)
        Dim strSelect As String

        Try
            strWhereClause = New List(Of String)
            strSelect = "SELECT [RDOID], [ContactID], [RDODate], [RDOAccumulation], [RDOTotal] FROM [tRDO]"
            For Each scParam As SqlParameter In aspParams
                strWhereClause.Add("[" & scParam.ParameterName.Trim("@"c) & "] = " & scParam.ParameterName)
            Next
            If (strWhereClause.Count > 0) Then
                strSelect &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    dtResults = New DataTable("tRDO")
                    daAdapter.Fill(dtResults)
                End Using
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstRDO.GetDataTable: " & _
                "Error retrieving data from table ""tRDO"": " & ex.Message, ex)
        End Try

        Return dtResults
    End Function

    ''' <summary>
    ''' Returns a DataSet containing records from the "tRDO" table.
    ''' </summary>
    ''' <param name="scConnection">The current SqlConnection.</param>
    Friend Overloads Shared Function GetDataSet _
      (ByVal scConnection As SqlConnection) As DataSet
        Dim dsResults As DataSet
        Dim strSelect As String

        Try
            strSelect = "SELECT [RDOID], [ContactID], [RDODate], [RDOAccumulation], [RDOTotal] FROM [tRDO]"

            Using scCommand As New SqlCommand(strSelect, scConnection)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    dsResults = New DataSet()
                    daAdapter.Fill(dsResults)
                End Using
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstRDO.GetDataSet: " & _
                "Error retrieving data from table ""tRDO"": " & ex.Message, ex)
        End Try

        Return dsResults
    End Function

    ''' <summary>
    ''' Returns a DataSet containing records from the "tRDO" table.
    ''' </summary>
    ''' <param name="scConnection">The current SqlConnection.</param>
    ''' <param name="aspParams">Array of SqlParameters to filter the [tRDO] table on. 
    ''' The column name and "=" will be added to the param name for the filter.
    ''' </param>
    Friend Overloads Shared Function GetDataSet _
      (ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As DataSet
        Dim dsResults As DataSet
        Dim strWhereClause As List(Of String)
        Dim strSelect As String

        Try
            strWhereClause = New List(Of String)
            strSelect = "SELECT [RDOID], [ContactID], [RDODate], [RDOAccumulation], [RDOTotal] FROM [tRDO]"
            For Each scParam As SqlParameter In aspParams
                strWhereClause.Add("[" & scParam.ParameterName.Trim("@"c) & "] = " & scParam.ParameterName)
            Next
            If (strWhereClause.Count > 0) Then
                strSelect &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    dsResults = New DataSet()
                    daAdapter.Fill(dsResults)
                End Using
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstRDO.GetDataSet: " & _
                "Error retrieving data from table ""tRDO"": " & ex.Message, ex)
        End Try

        Return dsResults
    End Function

    ''' <summary>
    ''' Returns a DataSet containing records from the "tRDO" table.
    ''' </summary>
    ''' <param name="scConnection">The current SqlConnection.</param>
    ''' <param name="guidRDOID">Guid primary key value.</param>
    Friend Overloads Shared Function GetRecord _
      (ByVal scConnection As SqlConnection, ByVal guidRDOID As Guid) As DataSet
        Dim dsResults As DataSet
        Dim strSelect As String

        Try
            strSelect = "SELECT [RDOID], [ContactID], [RDODate], [RDOAccumulation], [RDOTotal] FROM [tRDO] WHERE [RDOID] = @RDOID"

            ' Same as GetRecord with its own connection: an empty table, not an error, when the
            ' key is missing.
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.Parameters.AddWithValue("@RDOID", guidRDOID)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    dsResults = New DataSet()
                    daAdapter.Fill(dsResults)
                End Using
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstRDO.GetRecord: " & _
                "Error retrieving data from table ""tRDO"": " & ex.Message, ex)
        End Try

        Return dsResults
    End Function

    ''' <summary>
    ''' Returns a DataSet containing records from the "tRDO" table.
    ''' </summary>
    ''' <param name="scConnection">The current SqlConnection.</param>
    ''' <param name="aspParams">Array of SqlParameters to filter the [tRDO] table. 
    ''' The column name and "=" will be added to the param name for the filter.
    ''' </param>
    Friend Overloads Shared Function GetRecord _
      (ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As DataSet
        Dim dsResults As DataSet
        Dim strWhereClause As List(Of String)
        Dim strSelect As String

        Try
            strWhereClause = New List(Of String)
            strSelect = "SELECT [RDOID], [ContactID], [RDODate], [RDOAccumulation], [RDOTotal] FROM [tRDO]"
            For Each scParam As SqlParameter In aspParams
                strWhereClause.Add("[" & scParam.ParameterName.Trim("@"c) & "] = " & scParam.ParameterName)
            Next
            If (strWhereClause.Count > 0) Then
                strSelect &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    dsResults = New DataSet()
                    daAdapter.Fill(dsResults)
                End Using
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstRDO.GetRecord: " & _
                "Error retrieving data from table ""tRDO"": " & ex.Message, ex)
        End Try

        Return dsResults
    End Function

    ''' <summary>
    ''' Returns the first DataRow from the "tRDO" table.
    ''' </summary>
    ''' <param name="scConnection">An existing SqlConnection.</param>
    ''' <param name="stTransaction">An existing SqlTransaction.</param>
    Friend Overloads Shared Function GetDataRow _
      (ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As DataRow
        Dim drResults As DataRow = Nothing
        Dim strSelect As String

        Try
            strSelect = "SELECT [RDOID], [ContactID], [RDODate], [RDOAccumulation], [RDOTotal] FROM [tRDO]"

            ' Reading inside stTransaction lets the caller see rows it has inserted or changed in
            ' that transaction before committing.
            Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using dt As New DataTable("tRDO")
                        daAdapter.Fill(dt)

                        If dt.Rows.Count > 0 Then
                            drResults = dt.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstRDO.GetDataRow: " & _
                "Error retrieving data from table ""tRDO"": " & ex.Message, ex)
        End Try

        Return drResults
    End Function

    ''' <summary>
    ''' Returns the first DataRow from the "tRDO" table.
    ''' </summary>
    ''' <param name="scConnection">An existing SqlConnection.</param>
    ''' <param name="stTransaction">An existing SqlTransaction.</param>
    ''' <param name="aspParams">Array of SqlParameters to filter the [tRDO] table on. 
    ''' The column name and "=" will be added to the param name for the filter.
    ''' </param>
    Friend Overloads Shared Function GetDataRow _
      (ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataRow
        Dim drResults As DataRow = Nothing
        Dim strWhereClause As List(Of String)
        Dim strSelect As String

        Try
            strWhereClause = New List(Of String)
            strSelect = "SELECT [RDOID], [ContactID], [RDODate], [RDOAccumulation], [RDOTotal] FROM [tRDO]"
            For Each scParam As SqlParameter In aspParams
                strWhereClause.Add("[" & scParam.ParameterName.Trim("@"c) & "] = " & scParam.ParameterName)
            Next
            If (strWhereClause.Count > 0) Then
                strSelect &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
            End If

            ' Both the filter parameters and the transaction are bound to this one command. The
            ' parameter instances stay in its collection.
            Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using dt As New DataTable("tRDO")
                        daAdapter.Fill(dt)

                        If dt.Rows.Count > 0 Then
                            drResults = dt.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstRDO.GetDataRow: " & _
                "Error retrieving data from table ""tRDO"": " & ex.Message, ex)
        End Try

        Return drResults
    End Function

    ''' <summary>
    ''' Returns a DataTable containing records from the "tRDO" table.
    ''' </summary>
    ''' <param name="scConnection">An existing SqlConnection.</param>
    ''' <param name="stTransaction">An existing SqlTransaction.</param>
    Friend Overloads Shared Function GetDataTable _
      (ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As DataTable
        Dim dtResults As DataTable
        Dim strSelect As String

        Try
            strSelect = "SELECT [RDOID], [ContactID], [RDODate], [RDOAccumulation], [RDOTotal] FROM [tRDO]"

            ' stTransaction must belong to scConnection. ADO.NET rejects a transaction started on
            ' a different connection.
            Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    dtResults = New DataTable("tRDO")
                    daAdapter.Fill(dtResults)
                End Using
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstRDO.GetDataTable: " & _
                "Error retrieving data from table ""tRDO"": " & ex.Message, ex)
        End Try

        Return dtResults
    End Function

    ''' <summary>
    ''' Returns a DataTable containing records from the "tRDO" table.
    ''' </summary>
    ''' <param name="scConnection">An existing SqlConnection.</param>
    ''' <param name="stTransaction">An existing SqlTransaction.</param>
    ''' <param name="aspParams">Array of SqlParameters to filter the [tRDO] table on. 
    ''' The column name and "=" will be added to the param name for the filter.
    ''' </param>
    Friend Overloads Shared Function GetDataTable _
      (ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataTable
        Dim dtResults As DataTable
        Dim strWhereClause As List(Of String)
        Dim strSelect As String

        Try
            strWhereClause = New List(Of String)
            strSelect = "SELECT [RDOID], [ContactID], [RDODate], [RDOAccumulation], [RDOTotal] FROM [tRDO]"
            For Each scParam As SqlParameter In aspParams
                strWhereClause.Add("[" & scParam.ParameterName.Trim("@"c) & "] = " & scParam.ParameterName)
            Next
            If (strWhereClause.Count > 0) Then
                strSelect &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    dtResults = New DataTable("tRDO")
                    daAdapter.Fill(dtResults)
                End Using
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstRDO.GetDataTable: " & _
                "Error retrieving data from table ""tRDO"": " & ex.Message, ex)
        End Try

        Return dtResults
    End Function

    ''' <summary>
    ''' Returns a DataSet containing records from the "tRDO" table.
    ''' </summary>
    ''' <param name="scConnection">An existing SqlConnection.</param>
    ''' <param name="stTransaction">An existing SqlTransaction.</param>
    Friend Overloads Shared Function GetDataSet _
      (ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As DataSet
        Dim dsResults As DataSet
        Dim strSelect As String

        Try
            strSelect = "SELECT [RDOID], [ContactID], [RDODate], [RDOAccumulation], [RDOTotal] FROM [tRDO]"

            Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    dsResults = New DataSet()
                    daAdapter.Fill(dsResults)
                End Using
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstRDO.GetDataSet: " & _
                "Error retrieving data from table ""tRDO"": " & ex.Message, ex)
        End Try

        Return dsResults
    End Function

    ''' <summary>
    ''' Returns a DataSet containing records from the "tRDO" table.
    ''' </summary>
    ''' <param name="scConnection">An existing SqlConnection.</param>
    ''' <param name="stTransaction">An existing SqlTransaction.</param>
    ''' <param name="aspParams">Array of SqlParameters to filter the [tRDO] table on. 
    ''' The column name and "=" will be added to the param name for the filter.
    ''' </param>
    Friend Overloads Shared Function GetDataSet _
      (ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataSet
        Dim dsResults As DataSet
        Dim strWhereClause As List(Of String)
        Dim strSelect As String

        Try
            strWhereClause = New List(Of String)
            strSelect = "SELECT [RDOID], [ContactID], [RDODate], [RDOAccumulation], [RDOTotal] FROM [tRDO]"
            For Each scParam As SqlParameter In aspParams
                strWhereClause.Add("[" & scParam.ParameterName.Trim("@"c) & "] = " & scParam.ParameterName)
            Next
            If (strWhereClause.Count > 0) Then
                strSelect &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    dsResults = New DataSet()
                    daAdapter.Fill(dsResults)
                End Using
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstRDO.GetDataSet: " & _
                "Error retrieving data from table ""tRDO"": " & ex.Message, ex)
        End Try

        Return dsResults
    End Function

    ''' <summary>
    ''' Returns a DataSet containing records from the "tRDO" table.
    ''' </summary>
    ''' <param name="scConnection">An existing SqlConnection.</param>
    ''' <param name="stTransaction">An existing SqlTransaction.</param>
    ''' <param name="guidRDOID">Guid primary key value.</param>
    Friend Overloads Shared Function GetRecord _
      (ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidRDOID As Guid) As DataSet
        Dim dsResults As DataSet
        Dim strSelect As String

        Try
            strSelect = "SELECT [RDOID], [ContactID], [RDODate], [RDOAccumulation], [RDOTotal] FROM [tRDO] WHERE [RDOID] = @RDOID"

            ' Returns rows visible inside stTransaction, including a row inserted by Insert in the
            ' same transaction and not yet committed.
            Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.Parameters.AddWithValue("@RDOID", guidRDOID)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    dsResults = New DataSet()
                    daAdapter.Fill(dsResults)
                End Using
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstRDO.GetRecord: " & _
                "Error retrieving data from table ""tRDO"": " & ex.Message, ex)
        End Try

        Return dsResults
    End Function

    ''' <summary>
    ''' Returns a DataSet containing records from the "tRDO" table.
    ''' </summary>
    ''' <param name="scConnection">An existing SqlConnection.</param>
    ''' <param name="stTransaction">An existing SqlTransaction.</param>
    ''' <param name="aspParams">Array of SqlParameters to filter the [tRDO] table. 
    ''' The column name and "=" will be added to the param name for the filter.
    ''' </param>
    Friend Overloads Shared Function GetRecord _
      (ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataSet
        Dim dsResults As DataSet
        Dim strWhereClause As List(Of String)
        Dim strSelect As String

        Try
            strWhereClause = New List(Of String)
            strSelect = "SELECT [RDOID], [ContactID], [RDODate], [RDOAccumulation], [RDOTotal] FROM [tRDO]"
            For Each scParam As SqlParameter In aspParams
                strWhereClause.Add("[" & scParam.ParameterName.Trim("@"c) & "] = " & scParam.ParameterName)
            Next
            If (strWhereClause.Count > 0) Then
                strSelect &= " WHERE " & Join(strWhereClause.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    dsResults = New DataSet()
                    daAdapter.Fill(dsResults)
                End Using
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstRDO.GetRecord: " & _
                "Error retrieving data from table ""tRDO"": " & ex.Message, ex)
        End Try

        Return dsResults
    End Function

#End Region

#Region "Delete"

#Region "Delete Overload 1"
    ''' <summary>
    ''' Deletes a record from table "tRDO" using the Guid primary key value.
    ''' </summary>
    ''' <param name="guidRDOID">Guid primary key value.</param>
    Friend Overloads Shared Sub Delete _
      (ByVal guidRDOID As Guid)
        Dim strDeleteSQL As String

        Try
            strDeleteSQL = "DELETE FROM [tRDO] WHERE [RDOID] = @RDOID"

            Using scConnection As New SqlConnection(gConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strDeleteSQL, scConnection)
                    scCommand.Parameters.AddWithValue("@RDOID", guidRDOID)
                    ' Deleting a key that does not exist affects no rows and raises no error. The
                    ' affected-row count from ExecuteNonQuery is not checked, so callers cannot
                    ' tell the two cases apart.
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstRDO.Delete: " & _
                "Error deleting data from table ""tRDO"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region "Delete Overload 2"
    ''' <summary>
    ''' Deletes a record from table "tRDO" using the Guid primary key value.
    ''' </summary>
    ''' <param name="scConnection">The current SqlConnection.</param>
    ''' <param name="guidRDOID">Guid primary key value.</param>
    Friend Overloads Shared Sub Delete _
      (ByVal scConnection As SqlConnection, ByVal guidRDOID As Guid)
        Dim strDeleteSQL As String

        Try
            strDeleteSQL = "DELETE FROM [tRDO] WHERE [RDOID] = @RDOID"

            ' The caller's connection must already be open, because ExecuteNonQuery does not open
            ' it. It is left open afterwards.
            Using scCommand As New SqlCommand(strDeleteSQL, scConnection)
                scCommand.Parameters.AddWithValue("@RDOID", guidRDOID)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstRDO.Delete: " & _
                "Error deleting data from table ""tRDO"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region "Delete Overload 3"
    ''' <summary>
    ''' Deletes a record from table "tRDO" using the Guid primary key value.
    ''' </summary>
    ''' <param name="scConnection">The current SqlConnection.</param>
    ''' <param name="stTransaction">An existing SqlTransaction.</param>
    ''' <param name="guidRDOID">Guid primary key value.</param>
    Friend Overloads Shared Sub Delete _
      (ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidRDOID As Guid)
        Dim strDeleteSQL As String

        Try
            strDeleteSQL = "DELETE FROM [tRDO] WHERE [RDOID] = @RDOID"

            ' The delete is undone if the caller rolls back stTransaction. Like the other
            ' overloads, a missing key is silently accepted.
            Using scCommand As New SqlCommand(strDeleteSQL, scConnection, stTransaction)
                scCommand.Parameters.AddWithValue("@RDOID", guidRDOID)
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstRDO.Delete: " & _
                "Error deleting data from table ""tRDO"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#End Region

End Class
