''' <summary>
''' Shared-only data access for tTriggerTimer. Every operation comes in three forms: one that opens
''' its own connection from gConnectionString, one that uses a caller's connection, and one that
''' also uses a caller's transaction. Every failure leaves as ApplicationException with the original
''' exception as InnerException.
''' </summary>
Friend NotInheritable Class clstTriggerTimer

    ''' <summary>
    ''' Inserts one timer, lets the server generate TriggerTimerID, and returns that generated ID.
    ''' Uses its own connection, so the row is written outside any caller transaction.
    ''' </summary>
    Friend Shared Function Insert(ByVal decTriggerID As Decimal, ByVal dtTriggerTimerOnTime As DateTime, ByVal decTriggerTimerDuration As Decimal, ByVal blnTriggerTimerIsActive As Boolean, ByVal blnTriggerTimerMon As Nullable(Of Boolean), ByVal blnTriggerTimerTues As Nullable(Of Boolean), ByVal blnTriggerTimerWed As Nullable(Of Boolean), ByVal blnTriggerTimerThurs As Nullable(Of Boolean), ByVal blnTriggerTimerFri As Nullable(Of Boolean), ByVal blnTriggerTimerSat As Nullable(Of Boolean), ByVal blnTriggerTimerSun As Nullable(Of Boolean)) As Decimal
        ' The new ID reaches the caller only through the assignment to Insert near the end, after
        ' both commands succeed. If the INSERT succeeds and the identity read then fails, the row
        ' stays in the table because this connection has no transaction. The caller still receives
        ' an exception and no ID.
        Try
            ' Leaves out TriggerTimerID so the server generates it. The @@Identity read below
            ' depends on that.
            Dim strInsertSQLStatement As String = "INSERT INTO [tTriggerTimer] ([TriggerID], [TriggerTimerOnTime], [TriggerTimerDuration], [TriggerTimerIsActive], [TriggerTimerMon], [TriggerTimerTues], [TriggerTimerWed], [TriggerTimerThurs], [TriggerTimerFri], [TriggerTimerSat], [TriggerTimerSun]) VALUES (@TriggerID, @TriggerTimerOnTime, @TriggerTimerDuration, @TriggerTimerIsActive, @TriggerTimerMon, @TriggerTimerTues, @TriggerTimerWed, @TriggerTimerThurs, @TriggerTimerFri, @TriggerTimerSat, @TriggerTimerSun)"

            ' The connection lives only for this call and is disposed at End Using even when a
            ' command throws.
            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                ' ExecuteNonQuery and ExecuteScalar both need an open connection, so Open must
                ' come before either command runs. A wrong gConnectionString or an unreachable
                ' server fails here, before any row is written, and the Catch wraps that error.
                scConnection.Open()

                ' Ending this Using block disposes only the INSERT command. The connection stays
                ' open for the identity read below, and keeping that one connection open across
                ' both commands is what puts them in the same session.
                Using scCommand As New SqlClient.SqlCommand(strInsertSQLStatement, scConnection)
                    ' SqlClient matches parameters to the SQL text by name, not by position, so
                    ' the order of these Add calls does not matter. A name used in the SQL that
                    ' has no parameter of that name makes the server reject the statement.
                    scCommand.Parameters.Add("@TriggerID", SqlDbType.Decimal).Value = decTriggerID
                    ' SqlDbType.DateTime cannot hold DateTime.MinValue, so a DateTime left at its
                    ' default fails here with an overflow. Sub-second parts are rounded to steps
                    ' of about 3 ms, so .001 seconds is stored as .000.
                    scCommand.Parameters.Add("@TriggerTimerOnTime", SqlDbType.DateTime).Value = dtTriggerTimerOnTime
                    ' GetDuration later reads this column back as an Integer. So a duration of 2.5
                    ' passed here comes back from GetDuration as 2, provided the column keeps the
                    ' fraction.
                    scCommand.Parameters.Add("@TriggerTimerDuration", SqlDbType.Decimal).Value = decTriggerTimerDuration
                    ' IsActive is a plain Boolean, so it is always written as 0 or 1 and never as
                    ' NULL, unlike the day flags.
                    scCommand.Parameters.Add("@TriggerTimerIsActive", SqlDbType.Bit).Value = blnTriggerTimerIsActive
                    ' A day flag passed as Nothing is stored as SQL NULL, which is distinct from
                    ' False. Readers of these columns must handle three states.
                    If blnTriggerTimerMon Is Nothing Then
                        ' The type is set explicitly as Bit because DBNull.Value alone gives
                        ' SqlClient no type to infer. With the explicit type, the parameter keeps
                        ' the same SQL type whether it carries NULL or a value.
                        scCommand.Parameters.Add("@TriggerTimerMon", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        ' A Nullable that holds a value boxes as its plain Boolean, so the
                        ' parameter receives True or False.
                        scCommand.Parameters.Add("@TriggerTimerMon", SqlDbType.Bit).Value = blnTriggerTimerMon
                    End If
                    ' Tuesday uses the same Nothing-to-NULL rule as Monday. Each day is tested on
                    ' its own, so any mix of True, False and NULL across the seven days can be
                    ' stored in one row.
                    If blnTriggerTimerTues Is Nothing Then
                        scCommand.Parameters.Add("@TriggerTimerTues", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@TriggerTimerTues", SqlDbType.Bit).Value = blnTriggerTimerTues
                    End If
                    If blnTriggerTimerWed Is Nothing Then
                        scCommand.Parameters.Add("@TriggerTimerWed", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@TriggerTimerWed", SqlDbType.Bit).Value = blnTriggerTimerWed
                    End If
                    If blnTriggerTimerThurs Is Nothing Then
                        scCommand.Parameters.Add("@TriggerTimerThurs", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@TriggerTimerThurs", SqlDbType.Bit).Value = blnTriggerTimerThurs
                    End If
                    If blnTriggerTimerFri Is Nothing Then
                        scCommand.Parameters.Add("@TriggerTimerFri", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@TriggerTimerFri", SqlDbType.Bit).Value = blnTriggerTimerFri
                    End If
                    If blnTriggerTimerSat Is Nothing Then
                        scCommand.Parameters.Add("@TriggerTimerSat", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@TriggerTimerSat", SqlDbType.Bit).Value = blnTriggerTimerSat
                    End If
                    ' Sunday is the last of the seven day flags. Every one of them must be added
                    ' even when it is Nothing, because the INSERT text names all eleven parameters
                    ' and a missing one makes the statement fail.
                    If blnTriggerTimerSun Is Nothing Then
                        scCommand.Parameters.Add("@TriggerTimerSun", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@TriggerTimerSun", SqlDbType.Bit).Value = blnTriggerTimerSun
                    End If
                    ' If the INSERT throws, the identity query is never run and control goes
                    ' straight to the Catch.
                    scCommand.ExecuteNonQuery()

                End Using

                ' Runs on the same open connection as the INSERT because @@Identity belongs to the
                ' session. It therefore sees the identity value that INSERT just produced. On a
                ' new connection it would be NULL, and the conversion below would throw.
                Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
                    ' If the session has produced no identity value, ExecuteScalar returns DBNull
                    ' and CType throws InvalidCastException. The Catch below wraps that like any
                    ' other failure.
                    Insert = CType(scCommand.ExecuteScalar, Decimal)
                End Using

                ' End Using would also close the connection. Once it is closed, the session that
                ' produced the identity value is gone, so no later call can read this row's
                ' @@Identity again.
                scConnection.Close()

            End Using

        Catch ex As Exception
            ' Every failure, whether a SqlException, a conversion error or a connection error, is
            ' rethrown as ApplicationException with the method name in front. Callers that need
            ' SQL error numbers must look at InnerException.
            Throw New ApplicationException("clstTriggerTimer.Insert: Error inserting record to table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Inserts a timer with a caller-chosen TriggerTimerID instead of a generated one, and returns
    ''' nothing. TriggerTimerID is an identity column, so the statement switches IDENTITY_INSERT
    ''' on for tTriggerTimer around the insert.
    ''' </summary>
    Friend Shared Sub Insert(ByVal decTriggerTimerID As Decimal, ByVal decTriggerID As Decimal, ByVal dtTriggerTimerOnTime As DateTime, ByVal decTriggerTimerDuration As Decimal, ByVal blnTriggerTimerIsActive As Boolean, ByVal blnTriggerTimerMon As Nullable(Of Boolean), ByVal blnTriggerTimerTues As Nullable(Of Boolean), ByVal blnTriggerTimerWed As Nullable(Of Boolean), ByVal blnTriggerTimerThurs As Nullable(Of Boolean), ByVal blnTriggerTimerFri As Nullable(Of Boolean), ByVal blnTriggerTimerSat As Nullable(Of Boolean), ByVal blnTriggerTimerSun As Nullable(Of Boolean))
        ' Unlike the generated-ID overload, nothing is read back, because the caller supplies
        ' TriggerTimerID and already knows it. Any failure below, including a rejected explicit
        ' ID, is wrapped with the same message prefix as the other Insert overloads.
        Try
            ' The column list must name TriggerTimerID. SQL Server accepts an explicit value for
            ' an identity column only when the INSERT has a column list and IDENTITY_INSERT is ON
            ' for that table.
            Dim strInsertSQLStatement As String = "INSERT INTO [tTriggerTimer] ([TriggerTimerID], [TriggerID], [TriggerTimerOnTime], [TriggerTimerDuration], [TriggerTimerIsActive], [TriggerTimerMon], [TriggerTimerTues], [TriggerTimerWed], [TriggerTimerThurs], [TriggerTimerFri], [TriggerTimerSat], [TriggerTimerSun]) VALUES (@TriggerTimerID, @TriggerID, @TriggerTimerOnTime, @TriggerTimerDuration, @TriggerTimerIsActive, @TriggerTimerMon, @TriggerTimerTues, @TriggerTimerWed, @TriggerTimerThurs, @TriggerTimerFri, @TriggerTimerSat, @TriggerTimerSun)"

            ' A fresh session is used, so the IDENTITY_INSERT switch in the batch below touches no
            ' connection the caller holds and cannot be left affecting the caller's own work.
            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()

                ' SET ON, the INSERT and SET OFF travel as one batch in one round trip, and ON
                ' must come before the INSERT. SQL Server allows IDENTITY_INSERT ON for only one
                ' table per session, and the login must own the table or hold ALTER permission on
                ' it. If the explicit ID is higher than the table's current identity value, the
                ' current value moves up to it. With an increment of 1, inserting ID 500 where the
                ' last generated ID was 20 makes the next generated ID 501.
                Using scCommand As New SqlClient.SqlCommand("SET IDENTITY_INSERT [tTriggerTimer] ON; " & strInsertSQLStatement & "; SET IDENTITY_INSERT [tTriggerTimer] OFF", scConnection)
                    ' The value becomes the row's key exactly as given. This method does not look
                    ' for an existing row with that ID, so a clash is reported only by the server,
                    ' and only if the table enforces uniqueness on the column.
                    scCommand.Parameters.Add("@TriggerTimerID", SqlDbType.Decimal).Value = decTriggerTimerID
                    ' Nothing in this method checks that decTriggerID names an existing trigger;
                    ' the value is written as passed.
                    scCommand.Parameters.Add("@TriggerID", SqlDbType.Decimal).Value = decTriggerID
                    ' Any date before 1 January 1753 is outside the SqlDbType.DateTime range and
                    ' fails the same way DateTime.MinValue does in the generated-ID overload.
                    scCommand.Parameters.Add("@TriggerTimerOnTime", SqlDbType.DateTime).Value = dtTriggerTimerOnTime
                    scCommand.Parameters.Add("@TriggerTimerDuration", SqlDbType.Decimal).Value = decTriggerTimerDuration
                    ' IsActive is written as 0 or 1 here too; only the seven day flags below can
                    ' be stored as NULL.
                    scCommand.Parameters.Add("@TriggerTimerIsActive", SqlDbType.Bit).Value = blnTriggerTimerIsActive
                    ' The day flags follow the same three-state mapping as in the generated-ID
                    ' overload: Nothing becomes NULL, True becomes 1 and False becomes 0.
                    If blnTriggerTimerMon Is Nothing Then
                        scCommand.Parameters.Add("@TriggerTimerMon", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@TriggerTimerMon", SqlDbType.Bit).Value = blnTriggerTimerMon
                    End If
                    If blnTriggerTimerTues Is Nothing Then
                        scCommand.Parameters.Add("@TriggerTimerTues", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@TriggerTimerTues", SqlDbType.Bit).Value = blnTriggerTimerTues
                    End If
                    If blnTriggerTimerWed Is Nothing Then
                        scCommand.Parameters.Add("@TriggerTimerWed", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@TriggerTimerWed", SqlDbType.Bit).Value = blnTriggerTimerWed
                    End If
                    If blnTriggerTimerThurs Is Nothing Then
                        scCommand.Parameters.Add("@TriggerTimerThurs", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@TriggerTimerThurs", SqlDbType.Bit).Value = blnTriggerTimerThurs
                    End If
                    If blnTriggerTimerFri Is Nothing Then
                        scCommand.Parameters.Add("@TriggerTimerFri", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@TriggerTimerFri", SqlDbType.Bit).Value = blnTriggerTimerFri
                    End If
                    If blnTriggerTimerSat Is Nothing Then
                        scCommand.Parameters.Add("@TriggerTimerSat", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@TriggerTimerSat", SqlDbType.Bit).Value = blnTriggerTimerSat
                    End If
                    If blnTriggerTimerSun Is Nothing Then
                        scCommand.Parameters.Add("@TriggerTimerSun", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@TriggerTimerSun", SqlDbType.Bit).Value = blnTriggerTimerSun
                    End If
                    ' The affected-row count is discarded. Success means the batch raised no
                    ' error, and a rejected SET or INSERT ends up in the Catch below.
                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()

            End Using

        Catch ex As Exception
            ' This text is the same in every Insert overload, so the message alone does not show
            ' which one failed; the InnerException and its stack trace do.
            Throw New ApplicationException("clstTriggerTimer.Insert: Error inserting record to table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same as the first Insert, but on the caller's connection, which must already be open.
    ''' ExecuteNonQuery does not open it, and this method neither opens nor closes it.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal decTriggerID As Decimal, ByVal dtTriggerTimerOnTime As DateTime, ByVal decTriggerTimerDuration As Decimal, ByVal blnTriggerTimerIsActive As Boolean, ByVal blnTriggerTimerMon As Nullable(Of Boolean), ByVal blnTriggerTimerTues As Nullable(Of Boolean), ByVal blnTriggerTimerWed As Nullable(Of Boolean), ByVal blnTriggerTimerThurs As Nullable(Of Boolean), ByVal blnTriggerTimerFri As Nullable(Of Boolean), ByVal blnTriggerTimerSat As Nullable(Of Boolean), ByVal blnTriggerTimerSun As Nullable(Of Boolean)) As Decimal
        ' scConnection is neither opened, closed nor disposed here, because the caller owns it. It
        ' must stay open across both commands below so that they share one session.
        Try
            ' The identity column is left out again, so the server generates TriggerTimerID
            ' exactly as in the self-connecting overload.
            Dim strInsertSQLStatement As String = "INSERT INTO [tTriggerTimer] ([TriggerID], [TriggerTimerOnTime], [TriggerTimerDuration], [TriggerTimerIsActive], [TriggerTimerMon], [TriggerTimerTues], [TriggerTimerWed], [TriggerTimerThurs], [TriggerTimerFri], [TriggerTimerSat], [TriggerTimerSun]) VALUES (@TriggerID, @TriggerTimerOnTime, @TriggerTimerDuration, @TriggerTimerIsActive, @TriggerTimerMon, @TriggerTimerTues, @TriggerTimerWed, @TriggerTimerThurs, @TriggerTimerFri, @TriggerTimerSat, @TriggerTimerSun)"

            ' No transaction is passed to this command, so on a connection in autocommit mode the
            ' row is committed the moment ExecuteNonQuery returns.
            Using scCommand As New SqlClient.SqlCommand(strInsertSQLStatement, scConnection)
                scCommand.Parameters.Add("@TriggerID", SqlDbType.Decimal).Value = decTriggerID
                scCommand.Parameters.Add("@TriggerTimerOnTime", SqlDbType.DateTime).Value = dtTriggerTimerOnTime
                scCommand.Parameters.Add("@TriggerTimerDuration", SqlDbType.Decimal).Value = decTriggerTimerDuration
                scCommand.Parameters.Add("@TriggerTimerIsActive", SqlDbType.Bit).Value = blnTriggerTimerIsActive
                If blnTriggerTimerMon Is Nothing Then
                    scCommand.Parameters.Add("@TriggerTimerMon", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TriggerTimerMon", SqlDbType.Bit).Value = blnTriggerTimerMon
                End If
                If blnTriggerTimerTues Is Nothing Then
                    scCommand.Parameters.Add("@TriggerTimerTues", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TriggerTimerTues", SqlDbType.Bit).Value = blnTriggerTimerTues
                End If
                If blnTriggerTimerWed Is Nothing Then
                    scCommand.Parameters.Add("@TriggerTimerWed", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TriggerTimerWed", SqlDbType.Bit).Value = blnTriggerTimerWed
                End If
                If blnTriggerTimerThurs Is Nothing Then
                    scCommand.Parameters.Add("@TriggerTimerThurs", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TriggerTimerThurs", SqlDbType.Bit).Value = blnTriggerTimerThurs
                End If
                If blnTriggerTimerFri Is Nothing Then
                    scCommand.Parameters.Add("@TriggerTimerFri", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TriggerTimerFri", SqlDbType.Bit).Value = blnTriggerTimerFri
                End If
                If blnTriggerTimerSat Is Nothing Then
                    scCommand.Parameters.Add("@TriggerTimerSat", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TriggerTimerSat", SqlDbType.Bit).Value = blnTriggerTimerSat
                End If
                If blnTriggerTimerSun Is Nothing Then
                    scCommand.Parameters.Add("@TriggerTimerSun", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TriggerTimerSun", SqlDbType.Bit).Value = blnTriggerTimerSun
                End If
                ' On a closed connection this throws InvalidOperationException before anything
                ' reaches the server, and the Catch wraps it with the Insert prefix.
                scCommand.ExecuteNonQuery()

            End Using

            ' Runs in the same session as the INSERT above, so @@Identity reports the value that
            ' INSERT generated. If scConnection has a pending transaction, SqlClient rejects both
            ' commands because neither has a Transaction set. In that case use the transaction
            ' overload.
            Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
                ' @@Identity reports the last identity value generated anywhere in the session. If
                ' a trigger on tTriggerTimer inserts into another table that has an identity
                ' column, the number returned here is that other table's value.
                Insert = CType(scCommand.ExecuteScalar, Decimal)
            End Using

        Catch ex As Exception
            ' Because the connection belongs to the caller, it stays open after a failure, and the
            ' caller decides whether to keep using it.
            Throw New ApplicationException("clstTriggerTimer.Insert: Error inserting record to table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Explicit-ID insert on the caller's open connection. It runs in the caller's session, so an
    ''' IDENTITY_INSERT setting the caller made on that connection applies here.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal decTriggerTimerID As Decimal, ByVal decTriggerID As Decimal, ByVal dtTriggerTimerOnTime As DateTime, ByVal decTriggerTimerDuration As Decimal, ByVal blnTriggerTimerIsActive As Boolean, ByVal blnTriggerTimerMon As Nullable(Of Boolean), ByVal blnTriggerTimerTues As Nullable(Of Boolean), ByVal blnTriggerTimerWed As Nullable(Of Boolean), ByVal blnTriggerTimerThurs As Nullable(Of Boolean), ByVal blnTriggerTimerFri As Nullable(Of Boolean), ByVal blnTriggerTimerSat As Nullable(Of Boolean), ByVal blnTriggerTimerSun As Nullable(Of Boolean))
        ' The caller's connection must be open. Because this command carries no transaction, that
        ' connection must also have no transaction pending.
        Try
            ' Same explicit-ID statement as the self-connecting overload, but sent without the SET
            ' IDENTITY_INSERT statements around it.
            Dim strInsertSQLStatement As String = "INSERT INTO [tTriggerTimer] ([TriggerTimerID], [TriggerID], [TriggerTimerOnTime], [TriggerTimerDuration], [TriggerTimerIsActive], [TriggerTimerMon], [TriggerTimerTues], [TriggerTimerWed], [TriggerTimerThurs], [TriggerTimerFri], [TriggerTimerSat], [TriggerTimerSun]) VALUES (@TriggerTimerID, @TriggerID, @TriggerTimerOnTime, @TriggerTimerDuration, @TriggerTimerIsActive, @TriggerTimerMon, @TriggerTimerTues, @TriggerTimerWed, @TriggerTimerThurs, @TriggerTimerFri, @TriggerTimerSat, @TriggerTimerSun)"

            ' Unless SET IDENTITY_INSERT [tTriggerTimer] ON was run earlier on this same
            ' connection, the server rejects the explicit TriggerTimerID and the Catch wraps that
            ' error. The setting stays ON until the caller turns it OFF. While it is ON, no other
            ' table in that session can have it.
            Using scCommand As New SqlClient.SqlCommand(strInsertSQLStatement, scConnection)
                scCommand.Parameters.Add("@TriggerTimerID", SqlDbType.Decimal).Value = decTriggerTimerID
                scCommand.Parameters.Add("@TriggerID", SqlDbType.Decimal).Value = decTriggerID
                scCommand.Parameters.Add("@TriggerTimerOnTime", SqlDbType.DateTime).Value = dtTriggerTimerOnTime
                scCommand.Parameters.Add("@TriggerTimerDuration", SqlDbType.Decimal).Value = decTriggerTimerDuration
                scCommand.Parameters.Add("@TriggerTimerIsActive", SqlDbType.Bit).Value = blnTriggerTimerIsActive
                If blnTriggerTimerMon Is Nothing Then
                    scCommand.Parameters.Add("@TriggerTimerMon", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TriggerTimerMon", SqlDbType.Bit).Value = blnTriggerTimerMon
                End If
                If blnTriggerTimerTues Is Nothing Then
                    scCommand.Parameters.Add("@TriggerTimerTues", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TriggerTimerTues", SqlDbType.Bit).Value = blnTriggerTimerTues
                End If
                If blnTriggerTimerWed Is Nothing Then
                    scCommand.Parameters.Add("@TriggerTimerWed", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TriggerTimerWed", SqlDbType.Bit).Value = blnTriggerTimerWed
                End If
                If blnTriggerTimerThurs Is Nothing Then
                    scCommand.Parameters.Add("@TriggerTimerThurs", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TriggerTimerThurs", SqlDbType.Bit).Value = blnTriggerTimerThurs
                End If
                If blnTriggerTimerFri Is Nothing Then
                    scCommand.Parameters.Add("@TriggerTimerFri", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TriggerTimerFri", SqlDbType.Bit).Value = blnTriggerTimerFri
                End If
                If blnTriggerTimerSat Is Nothing Then
                    scCommand.Parameters.Add("@TriggerTimerSat", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TriggerTimerSat", SqlDbType.Bit).Value = blnTriggerTimerSat
                End If
                If blnTriggerTimerSun Is Nothing Then
                    scCommand.Parameters.Add("@TriggerTimerSun", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TriggerTimerSun", SqlDbType.Bit).Value = blnTriggerTimerSun
                End If
                ' In autocommit mode this row is permanent as soon as the call returns; a later
                ' failure in the caller's code does not undo it.
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Exception
            ' A missing IDENTITY_INSERT setting and a clashing ID both end up here and leave with
            ' the same message prefix; only the InnerException tells them apart.
            Throw New ApplicationException("clstTriggerTimer.Insert: Error inserting record to table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Both commands are enlisted in stTransaction, which must belong to scConnection and still be
    ''' active. If the transaction is rolled back, the row disappears, but SQL Server does not reuse
    ''' the consumed identity value, so IDs can have gaps.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal decTriggerID As Decimal, ByVal dtTriggerTimerOnTime As DateTime, ByVal decTriggerTimerDuration As Decimal, ByVal blnTriggerTimerIsActive As Boolean, ByVal blnTriggerTimerMon As Nullable(Of Boolean), ByVal blnTriggerTimerTues As Nullable(Of Boolean), ByVal blnTriggerTimerWed As Nullable(Of Boolean), ByVal blnTriggerTimerThurs As Nullable(Of Boolean), ByVal blnTriggerTimerFri As Nullable(Of Boolean), ByVal blnTriggerTimerSat As Nullable(Of Boolean), ByVal blnTriggerTimerSun As Nullable(Of Boolean)) As Decimal
        ' Both commands below carry stTransaction, so the insert and the identity read belong to
        ' the caller's transaction, and the row lasts only if the caller commits.
        Try
            ' The identity column is left out, as in the other generated-ID overloads.
            Dim strInsertSQLStatement As String = "INSERT INTO [tTriggerTimer] ([TriggerID], [TriggerTimerOnTime], [TriggerTimerDuration], [TriggerTimerIsActive], [TriggerTimerMon], [TriggerTimerTues], [TriggerTimerWed], [TriggerTimerThurs], [TriggerTimerFri], [TriggerTimerSat], [TriggerTimerSun]) VALUES (@TriggerID, @TriggerTimerOnTime, @TriggerTimerDuration, @TriggerTimerIsActive, @TriggerTimerMon, @TriggerTimerTues, @TriggerTimerWed, @TriggerTimerThurs, @TriggerTimerFri, @TriggerTimerSat, @TriggerTimerSun)"

            ' If stTransaction belongs to another connection, or has already been committed or
            ' rolled back, SqlClient throws InvalidOperationException when the command runs, and
            ' the Catch wraps it.
            Using scCommand As New SqlClient.SqlCommand(strInsertSQLStatement, scConnection, stTransaction)
                scCommand.Parameters.Add("@TriggerID", SqlDbType.Decimal).Value = decTriggerID
                scCommand.Parameters.Add("@TriggerTimerOnTime", SqlDbType.DateTime).Value = dtTriggerTimerOnTime
                scCommand.Parameters.Add("@TriggerTimerDuration", SqlDbType.Decimal).Value = decTriggerTimerDuration
                scCommand.Parameters.Add("@TriggerTimerIsActive", SqlDbType.Bit).Value = blnTriggerTimerIsActive
                If blnTriggerTimerMon Is Nothing Then
                    scCommand.Parameters.Add("@TriggerTimerMon", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TriggerTimerMon", SqlDbType.Bit).Value = blnTriggerTimerMon
                End If
                If blnTriggerTimerTues Is Nothing Then
                    scCommand.Parameters.Add("@TriggerTimerTues", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TriggerTimerTues", SqlDbType.Bit).Value = blnTriggerTimerTues
                End If
                If blnTriggerTimerWed Is Nothing Then
                    scCommand.Parameters.Add("@TriggerTimerWed", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TriggerTimerWed", SqlDbType.Bit).Value = blnTriggerTimerWed
                End If
                If blnTriggerTimerThurs Is Nothing Then
                    scCommand.Parameters.Add("@TriggerTimerThurs", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TriggerTimerThurs", SqlDbType.Bit).Value = blnTriggerTimerThurs
                End If
                If blnTriggerTimerFri Is Nothing Then
                    scCommand.Parameters.Add("@TriggerTimerFri", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TriggerTimerFri", SqlDbType.Bit).Value = blnTriggerTimerFri
                End If
                If blnTriggerTimerSat Is Nothing Then
                    scCommand.Parameters.Add("@TriggerTimerSat", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TriggerTimerSat", SqlDbType.Bit).Value = blnTriggerTimerSat
                End If
                If blnTriggerTimerSun Is Nothing Then
                    scCommand.Parameters.Add("@TriggerTimerSun", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TriggerTimerSun", SqlDbType.Bit).Value = blnTriggerTimerSun
                End If
                ' The row now exists but is uncommitted. Until the caller commits or rolls back,
                ' other sessions may wait on it or not see it, depending on their isolation level.
                scCommand.ExecuteNonQuery()

            End Using

            ' Must carry the same transaction as the INSERT. SqlClient rejects a command on a
            ' connection with a pending transaction unless the command is enlisted in it, and only
            ' this session sees the new identity.
            Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                ' The ID returned here does not change if the caller later rolls back, but then no
                ' row carries it.
                Insert = CType(scCommand.ExecuteScalar, Decimal)
            End Using

        Catch ex As Exception
            ' This method does not roll stTransaction back on failure; what happens to the
            ' transaction is left to the caller.
            Throw New ApplicationException("clstTriggerTimer.Insert: Error inserting record to table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Explicit-ID insert enlisted in stTransaction. Nothing is visible to other sessions until the
    ''' caller commits.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal decTriggerTimerID As Decimal, ByVal decTriggerID As Decimal, ByVal dtTriggerTimerOnTime As DateTime, ByVal decTriggerTimerDuration As Decimal, ByVal blnTriggerTimerIsActive As Boolean, ByVal blnTriggerTimerMon As Nullable(Of Boolean), ByVal blnTriggerTimerTues As Nullable(Of Boolean), ByVal blnTriggerTimerWed As Nullable(Of Boolean), ByVal blnTriggerTimerThurs As Nullable(Of Boolean), ByVal blnTriggerTimerFri As Nullable(Of Boolean), ByVal blnTriggerTimerSat As Nullable(Of Boolean), ByVal blnTriggerTimerSun As Nullable(Of Boolean))
        ' Like the connection-only explicit-ID overload, this sends no SET IDENTITY_INSERT. The
        ' caller must already have switched it ON on this connection. The command that did so also
        ' had to carry stTransaction, because the connection has a pending transaction.
        Try
            ' The column list names TriggerTimerID, which the server accepts only while
            ' IDENTITY_INSERT is ON for tTriggerTimer in this session.
            Dim strInsertSQLStatement As String = "INSERT INTO [tTriggerTimer] ([TriggerTimerID], [TriggerID], [TriggerTimerOnTime], [TriggerTimerDuration], [TriggerTimerIsActive], [TriggerTimerMon], [TriggerTimerTues], [TriggerTimerWed], [TriggerTimerThurs], [TriggerTimerFri], [TriggerTimerSat], [TriggerTimerSun]) VALUES (@TriggerTimerID, @TriggerID, @TriggerTimerOnTime, @TriggerTimerDuration, @TriggerTimerIsActive, @TriggerTimerMon, @TriggerTimerTues, @TriggerTimerWed, @TriggerTimerThurs, @TriggerTimerFri, @TriggerTimerSat, @TriggerTimerSun)"

            ' Enlisted in stTransaction, so a rollback removes the row, after which the same
            ' explicit ID can be inserted again.
            Using scCommand As New SqlClient.SqlCommand(strInsertSQLStatement, scConnection, stTransaction)
                scCommand.Parameters.Add("@TriggerTimerID", SqlDbType.Decimal).Value = decTriggerTimerID
                scCommand.Parameters.Add("@TriggerID", SqlDbType.Decimal).Value = decTriggerID
                scCommand.Parameters.Add("@TriggerTimerOnTime", SqlDbType.DateTime).Value = dtTriggerTimerOnTime
                scCommand.Parameters.Add("@TriggerTimerDuration", SqlDbType.Decimal).Value = decTriggerTimerDuration
                scCommand.Parameters.Add("@TriggerTimerIsActive", SqlDbType.Bit).Value = blnTriggerTimerIsActive
                If blnTriggerTimerMon Is Nothing Then
                    scCommand.Parameters.Add("@TriggerTimerMon", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TriggerTimerMon", SqlDbType.Bit).Value = blnTriggerTimerMon
                End If
                If blnTriggerTimerTues Is Nothing Then
                    scCommand.Parameters.Add("@TriggerTimerTues", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TriggerTimerTues", SqlDbType.Bit).Value = blnTriggerTimerTues
                End If
                If blnTriggerTimerWed Is Nothing Then
                    scCommand.Parameters.Add("@TriggerTimerWed", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TriggerTimerWed", SqlDbType.Bit).Value = blnTriggerTimerWed
                End If
                If blnTriggerTimerThurs Is Nothing Then
                    scCommand.Parameters.Add("@TriggerTimerThurs", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TriggerTimerThurs", SqlDbType.Bit).Value = blnTriggerTimerThurs
                End If
                If blnTriggerTimerFri Is Nothing Then
                    scCommand.Parameters.Add("@TriggerTimerFri", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TriggerTimerFri", SqlDbType.Bit).Value = blnTriggerTimerFri
                End If
                If blnTriggerTimerSat Is Nothing Then
                    scCommand.Parameters.Add("@TriggerTimerSat", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TriggerTimerSat", SqlDbType.Bit).Value = blnTriggerTimerSat
                End If
                If blnTriggerTimerSun Is Nothing Then
                    scCommand.Parameters.Add("@TriggerTimerSun", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@TriggerTimerSun", SqlDbType.Bit).Value = blnTriggerTimerSun
                End If
                ' Success leaves one uncommitted row; the affected-row count is not checked.
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Exception
            Throw New ApplicationException("clstTriggerTimer.Insert: Error inserting record to table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the row by ID, overwrites every column in memory, then lets SqlCommandBuilder write it
    ''' back. All columns are replaced, so a day flag passed as Nothing becomes NULL instead of
    ''' keeping its stored value. Opens and closes its own connection, so it runs outside any caller
    ''' transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal decTriggerTimerID As Decimal, ByVal decTriggerID As Decimal, ByVal dtTriggerTimerOnTime As DateTime, ByVal decTriggerTimerDuration As Decimal, ByVal blnTriggerTimerIsActive As Boolean, ByVal blnTriggerTimerMon As Nullable(Of Boolean), ByVal blnTriggerTimerTues As Nullable(Of Boolean), ByVal blnTriggerTimerWed As Nullable(Of Boolean), ByVal blnTriggerTimerThurs As Nullable(Of Boolean), ByVal blnTriggerTimerFri As Nullable(Of Boolean), ByVal blnTriggerTimerSat As Nullable(Of Boolean), ByVal blnTriggerTimerSun As Nullable(Of Boolean))
        ' The three steps must run in this order inside the nested Using blocks. Fill reads the
        ' row and keeps its original values, the edits change the in-memory copy, and the
        ' adapter's Update sends the change using both.
        Try
            ' Every column is selected so that the DataTable holds all twelve. A column left out
            ' here would not exist in the table, and assigning it by name below would throw
            ' ArgumentException.
            Dim strSelectSQLStatement As String = "SELECT [TriggerTimerID], [TriggerID], [TriggerTimerOnTime], [TriggerTimerDuration], [TriggerTimerIsActive], [TriggerTimerMon], [TriggerTimerTues], [TriggerTimerWed], [TriggerTimerThurs], [TriggerTimerFri], [TriggerTimerSat], [TriggerTimerSun] FROM [tTriggerTimer] WHERE [TriggerTimerID] = @TriggerTimerID"

            ' The method uses its own connection, so the UPDATE below commits on its own as soon
            ' as it runs, apart from any transaction the caller holds elsewhere.
            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSelectSQLStatement, scConnection)
                    ' AddWithValue infers SqlDbType.Decimal from the Decimal argument, so the key
                    ' comparison uses a decimal parameter.
                    scCommand.Parameters.AddWithValue("@TriggerTimerID", decTriggerTimerID)

                    ' scCommand becomes the adapter's SelectCommand, and the command builder reads
                    ' from it to produce the matching UPDATE.
                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        ' The builder has to stay alive until sdaDataAdapter.Update runs. It
                        ' generates the UPDATE statement from the SELECT's schema at that point,
                        ' and disposing it earlier leaves the adapter with no UpdateCommand. It
                        ' also needs the SELECT to return a primary key or unique column, or
                        ' Update throws InvalidOperationException.
                        Using scbCommandBuilder As New SqlClient.SqlCommandBuilder(sdaDataAdapter)
                            ' A new, empty table is created on each call. Fill creates its columns
                            ' from the SELECT, so the names used below are exactly the selected
                            ' column names.
                            Dim dtTriggerTimer As New DataTable("tTriggerTimer")
                            ' Only Rows(0) is changed below. If several rows shared this
                            ' TriggerTimerID, only the first one Fill returned would be updated.
                            sdaDataAdapter.Fill(dtTriggerTimer)

                            ' Zero rows means no timer has this ID. The method throws rather than
                            ' inserting, so Update never creates a row.
                            If dtTriggerTimer.Rows.Count > 0 Then
                                ' Assigns the key the same value the SELECT filtered on, so the
                                ' key does not change.
                                dtTriggerTimer.Rows(0)("TriggerTimerID") = decTriggerTimerID
                                ' Every column is overwritten, including those the caller meant to
                                ' keep. Passing the current values back is the only way to leave a
                                ' column unchanged through this overload.
                                dtTriggerTimer.Rows(0)("TriggerID") = decTriggerID
                                ' The value is stored in the DataTable as a .NET DateTime. The
                                ' rounding to about 3 ms happens when the adapter sends it to the
                                ' DateTime column, as with Insert.
                                dtTriggerTimer.Rows(0)("TriggerTimerOnTime") = dtTriggerTimerOnTime
                                dtTriggerTimer.Rows(0)("TriggerTimerDuration") = decTriggerTimerDuration
                                ' IsActive always gets True or False here; unlike the day flags,
                                ' it cannot be cleared to NULL through this overload.
                                dtTriggerTimer.Rows(0)("TriggerTimerIsActive") = blnTriggerTimerIsActive
                                ' DBNull.Value is how a DataRow marks a column as NULL, and the
                                ' generated UPDATE sends it as SQL NULL.
                                If blnTriggerTimerMon Is Nothing Then
                                    dtTriggerTimer.Rows(0)("TriggerTimerMon") = DBNull.Value
                                Else
                                    ' A Nullable that holds a value boxes to a plain Boolean,
                                    ' which the Boolean column that Fill created for a bit column
                                    ' accepts.
                                    dtTriggerTimer.Rows(0)("TriggerTimerMon") = blnTriggerTimerMon
                                End If
                                If blnTriggerTimerTues Is Nothing Then
                                    dtTriggerTimer.Rows(0)("TriggerTimerTues") = DBNull.Value
                                Else
                                    dtTriggerTimer.Rows(0)("TriggerTimerTues") = blnTriggerTimerTues
                                End If
                                If blnTriggerTimerWed Is Nothing Then
                                    dtTriggerTimer.Rows(0)("TriggerTimerWed") = DBNull.Value
                                Else
                                    dtTriggerTimer.Rows(0)("TriggerTimerWed") = blnTriggerTimerWed
                                End If
                                If blnTriggerTimerThurs Is Nothing Then
                                    dtTriggerTimer.Rows(0)("TriggerTimerThurs") = DBNull.Value
                                Else
                                    dtTriggerTimer.Rows(0)("TriggerTimerThurs") = blnTriggerTimerThurs
                                End If
                                If blnTriggerTimerFri Is Nothing Then
                                    dtTriggerTimer.Rows(0)("TriggerTimerFri") = DBNull.Value
                                Else
                                    dtTriggerTimer.Rows(0)("TriggerTimerFri") = blnTriggerTimerFri
                                End If
                                If blnTriggerTimerSat Is Nothing Then
                                    dtTriggerTimer.Rows(0)("TriggerTimerSat") = DBNull.Value
                                Else
                                    dtTriggerTimer.Rows(0)("TriggerTimerSat") = blnTriggerTimerSat
                                End If
                                If blnTriggerTimerSun Is Nothing Then
                                    dtTriggerTimer.Rows(0)("TriggerTimerSun") = DBNull.Value
                                Else
                                    dtTriggerTimer.Rows(0)("TriggerTimerSun") = blnTriggerTimerSun
                                End If

                                ' The generated UPDATE's WHERE clause compares the original values
                                ' read by Fill. If another session changes the row between Fill
                                ' and here, no row matches and Update throws
                                ' DBConcurrencyException, which reaches the caller wrapped.
                                sdaDataAdapter.Update(dtTriggerTimer)
                            Else
                                ' This is thrown inside the Try, so the caller sees it wrapped
                                ' once more with the Update prefix, with this message as
                                ' InnerException.
                                Throw New ApplicationException("Record not found in table ""tTriggerTimer"".")
                            End If

                        End Using

                    End Using

                End Using

                ' This line is reached only after a successful update. On the not-found path the
                ' Throw skips it, and End Using still closes the connection.
                scConnection.Close()

            End Using

        Catch ex As Exception
            ' DBConcurrencyException, SqlException and the not-found case all leave as
            ' ApplicationException, so a caller that must tell them apart has to test the type of
            ' InnerException.
            Throw New ApplicationException("clstTriggerTimer.Update: Error updating record in table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Sub

    Friend Shared Sub Update(ByVal decTriggerTimerID As Decimal, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Same own-connection read-modify-write sequence as the full-row overload; only the way
        ' the new values reach the row differs.
        Try
            ' The SQL filters only on the ID. The values in aspParams never reach SQL directly;
            ' they only change the in-memory row before the adapter writes it back.
            Dim strSelectSQLStatement As String = "SELECT [TriggerTimerID], [TriggerID], [TriggerTimerOnTime], [TriggerTimerDuration], [TriggerTimerIsActive], [TriggerTimerMon], [TriggerTimerTues], [TriggerTimerWed], [TriggerTimerThurs], [TriggerTimerFri], [TriggerTimerSat], [TriggerTimerSun] FROM [tTriggerTimer] WHERE [TriggerTimerID] = @TriggerTimerID"

            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSelectSQLStatement, scConnection)
                    scCommand.Parameters.AddWithValue("@TriggerTimerID", decTriggerTimerID)

                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                        ' The builder has to outlive the Update call below, for the same reason as
                        ' in the full-row overload.
                        Using scbCommandBuilder As New SqlClient.SqlCommandBuilder(sdaDataAdapter)
                            Dim dtTriggerTimer As New DataTable("tTriggerTimer")
                            sdaDataAdapter.Fill(dtTriggerTimer)

                            ' A missing ID throws even when aspParams is empty, so a call with no
                            ' parameters writes nothing but still fails for an unknown ID.
                            If dtTriggerTimer.Rows.Count > 0 Then
                                Dim scParam As SqlClient.SqlParameter
                                ' With an empty aspParams nothing is assigned. The row stays
                                ' Unchanged and Update sends no statement.
                                For Each scParam In aspParams
                                    ' A Value of Nothing is written as NULL. A Value of
                                    ' DBNull.Value goes through the other branch with the same
                                    ' result.
                                    If scParam.Value Is Nothing Then
                                        ' Trim removes '@' from both ends, so '@TriggerID' and
                                        ' 'TriggerID' address the same column.
                                        dtTriggerTimer.Rows(0)(scParam.ParameterName.Trim("@"c)) = DBNull.Value
                                    Else
                                        ' A name that is not one of the twelve selected columns
                                        ' makes the DataRow indexer throw ArgumentException. So
                                        ' does a value the column cannot hold, such as text for
                                        ' TriggerTimerDuration. Either way Update has not run yet,
                                        ' so nothing is written. If the same column is named
                                        ' twice, the later parameter wins.
                                        dtTriggerTimer.Rows(0)(scParam.ParameterName.Trim("@"c)) = scParam.Value
                                    End If
                                Next
                                ' Only the columns assigned above have changed, but the generated
                                ' UPDATE still compares original values in its WHERE clause. A
                                ' concurrent change therefore makes it throw
                                ' DBConcurrencyException here.
                                sdaDataAdapter.Update(dtTriggerTimer)
                            Else
                                ' This is thrown inside the Try, so the caller receives it wrapped
                                ' with the Update prefix, as in the full-row overload.
                                Throw New ApplicationException("Record not found in table ""tTriggerTimer"".")
                            End If

                        End Using

                    End Using

                End Using

                ' Skipped when anything above throws; End Using then closes and disposes the
                ' connection.
                scConnection.Close()

            End Using

        Catch ex As Exception
            Throw New ApplicationException("clstTriggerTimer.Update: Error updating record in table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same full-row update on the caller's connection. DbDataAdapter.Fill and Update open a closed
    ''' connection and restore its state afterwards, and an open connection is left open.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal decTriggerTimerID As Decimal, ByVal decTriggerID As Decimal, ByVal dtTriggerTimerOnTime As DateTime, ByVal decTriggerTimerDuration As Decimal, ByVal blnTriggerTimerIsActive As Boolean, ByVal blnTriggerTimerMon As Nullable(Of Boolean), ByVal blnTriggerTimerTues As Nullable(Of Boolean), ByVal blnTriggerTimerWed As Nullable(Of Boolean), ByVal blnTriggerTimerThurs As Nullable(Of Boolean), ByVal blnTriggerTimerFri As Nullable(Of Boolean), ByVal blnTriggerTimerSat As Nullable(Of Boolean), ByVal blnTriggerTimerSun As Nullable(Of Boolean))
        ' Nothing here owns scConnection. The command, adapter and builder are disposed at End
        ' Using, but the connection is not.
        Try
            Dim strSelectSQLStatement As String = "SELECT [TriggerTimerID], [TriggerID], [TriggerTimerOnTime], [TriggerTimerDuration], [TriggerTimerIsActive], [TriggerTimerMon], [TriggerTimerTues], [TriggerTimerWed], [TriggerTimerThurs], [TriggerTimerFri], [TriggerTimerSat], [TriggerTimerSun] FROM [tTriggerTimer] WHERE [TriggerTimerID] = @TriggerTimerID"

            ' No transaction is attached, so if the caller's connection has a pending transaction,
            ' SqlClient rejects this SELECT. The stTransaction overload covers that case.
            Using scCommand As New SqlClient.SqlCommand(strSelectSQLStatement, scConnection)
                scCommand.Parameters.AddWithValue("@TriggerTimerID", decTriggerTimerID)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    Using scbCommandBuilder As New SqlClient.SqlCommandBuilder(sdaDataAdapter)
                        Dim dtTriggerTimer As New DataTable("tTriggerTimer")
                        ' If the connection was closed, Fill opens and closes it, and Update opens
                        ' it again for the write. The read and the write then happen in two
                        ' separate openings of the connection.
                        sdaDataAdapter.Fill(dtTriggerTimer)

                        ' Zero rows means the ID is unknown on this connection, and the method
                        ' throws instead of inserting.
                        If dtTriggerTimer.Rows.Count > 0 Then
                            ' All twelve columns are overwritten, exactly as in the
                            ' self-connecting full-row overload.
                            dtTriggerTimer.Rows(0)("TriggerTimerID") = decTriggerTimerID
                            dtTriggerTimer.Rows(0)("TriggerID") = decTriggerID
                            dtTriggerTimer.Rows(0)("TriggerTimerOnTime") = dtTriggerTimerOnTime
                            dtTriggerTimer.Rows(0)("TriggerTimerDuration") = decTriggerTimerDuration
                            dtTriggerTimer.Rows(0)("TriggerTimerIsActive") = blnTriggerTimerIsActive
                            If blnTriggerTimerMon Is Nothing Then
                                dtTriggerTimer.Rows(0)("TriggerTimerMon") = DBNull.Value
                            Else
                                dtTriggerTimer.Rows(0)("TriggerTimerMon") = blnTriggerTimerMon
                            End If
                            If blnTriggerTimerTues Is Nothing Then
                                dtTriggerTimer.Rows(0)("TriggerTimerTues") = DBNull.Value
                            Else
                                dtTriggerTimer.Rows(0)("TriggerTimerTues") = blnTriggerTimerTues
                            End If
                            If blnTriggerTimerWed Is Nothing Then
                                dtTriggerTimer.Rows(0)("TriggerTimerWed") = DBNull.Value
                            Else
                                dtTriggerTimer.Rows(0)("TriggerTimerWed") = blnTriggerTimerWed
                            End If
                            If blnTriggerTimerThurs Is Nothing Then
                                dtTriggerTimer.Rows(0)("TriggerTimerThurs") = DBNull.Value
                            Else
                                dtTriggerTimer.Rows(0)("TriggerTimerThurs") = blnTriggerTimerThurs
                            End If
                            If blnTriggerTimerFri Is Nothing Then
                                dtTriggerTimer.Rows(0)("TriggerTimerFri") = DBNull.Value
                            Else
                                dtTriggerTimer.Rows(0)("TriggerTimerFri") = blnTriggerTimerFri
                            End If
                            If blnTriggerTimerSat Is Nothing Then
                                dtTriggerTimer.Rows(0)("TriggerTimerSat") = DBNull.Value
                            Else
                                dtTriggerTimer.Rows(0)("TriggerTimerSat") = blnTriggerTimerSat
                            End If
                            If blnTriggerTimerSun Is Nothing Then
                                dtTriggerTimer.Rows(0)("TriggerTimerSun") = DBNull.Value
                            Else
                                dtTriggerTimer.Rows(0)("TriggerTimerSun") = blnTriggerTimerSun
                            End If

                            ' In autocommit mode the change is permanent as soon as this returns.
                            sdaDataAdapter.Update(dtTriggerTimer)
                        Else
                            Throw New ApplicationException("Record not found in table ""tTriggerTimer"".")
                        End If

                    End Using

                End Using

            End Using

        Catch ex As Exception
            ' The caller's connection is left in whatever state it was in; only the objects
            ' created here are disposed.
            Throw New ApplicationException("clstTriggerTimer.Update: Error updating record in table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Partial update on the caller's connection. The column and value rules are the same as in the
    ''' self-connecting ParamArray overload.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal decTriggerTimerID As Decimal, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' The same rules for columns and values apply as in the other ParamArray Update overloads,
        ' and unnamed columns keep their stored values.
        Try
            Dim strSelectSQLStatement As String = "SELECT [TriggerTimerID], [TriggerID], [TriggerTimerOnTime], [TriggerTimerDuration], [TriggerTimerIsActive], [TriggerTimerMon], [TriggerTimerTues], [TriggerTimerWed], [TriggerTimerThurs], [TriggerTimerFri], [TriggerTimerSat], [TriggerTimerSun] FROM [tTriggerTimer] WHERE [TriggerTimerID] = @TriggerTimerID"

            ' No transaction is attached, so a pending transaction on scConnection makes this
            ' command fail at Fill.
            Using scCommand As New SqlClient.SqlCommand(strSelectSQLStatement, scConnection)
                scCommand.Parameters.AddWithValue("@TriggerTimerID", decTriggerTimerID)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    Using scbCommandBuilder As New SqlClient.SqlCommandBuilder(sdaDataAdapter)
                        Dim dtTriggerTimer As New DataTable("tTriggerTimer")
                        sdaDataAdapter.Fill(dtTriggerTimer)

                        If dtTriggerTimer.Rows.Count > 0 Then
                            Dim scParam As SqlClient.SqlParameter
                            ' The loop changes only the DataTable. An exception inside it leaves
                            ' the database untouched, because the write happens after the loop.
                            For Each scParam In aspParams
                                If scParam.Value Is Nothing Then
                                    dtTriggerTimer.Rows(0)(scParam.ParameterName.Trim("@"c)) = DBNull.Value
                                Else
                                    dtTriggerTimer.Rows(0)(scParam.ParameterName.Trim("@"c)) = scParam.Value
                                End If
                            Next
                            ' Writes through the caller's connection. If that connection was
                            ' closed, Update opens it again for this step and closes it
                            ' afterwards.
                            sdaDataAdapter.Update(dtTriggerTimer)
                        Else
                            ' Thrown inside the Try and wrapped with the Update prefix before it
                            ' reaches the caller.
                            Throw New ApplicationException("Record not found in table ""tTriggerTimer"".")
                        End If

                    End Using

                End Using

            End Using

        Catch ex As Exception
            Throw New ApplicationException("clstTriggerTimer.Update: Error updating record in table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Full-row update whose SELECT is enlisted in stTransaction. SqlClient rejects commands on a
    ''' connection with a pending transaction unless they carry it.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal decTriggerTimerID As Decimal, ByVal decTriggerID As Decimal, ByVal dtTriggerTimerOnTime As DateTime, ByVal decTriggerTimerDuration As Decimal, ByVal blnTriggerTimerIsActive As Boolean, ByVal blnTriggerTimerMon As Nullable(Of Boolean), ByVal blnTriggerTimerTues As Nullable(Of Boolean), ByVal blnTriggerTimerWed As Nullable(Of Boolean), ByVal blnTriggerTimerThurs As Nullable(Of Boolean), ByVal blnTriggerTimerFri As Nullable(Of Boolean), ByVal blnTriggerTimerSat As Nullable(Of Boolean), ByVal blnTriggerTimerSun As Nullable(Of Boolean))
        ' The SELECT carries stTransaction, so a row inserted earlier in the same transaction is
        ' found here even though it is not yet committed.
        Try
            Dim strSelectSQLStatement As String = "SELECT [TriggerTimerID], [TriggerID], [TriggerTimerOnTime], [TriggerTimerDuration], [TriggerTimerIsActive], [TriggerTimerMon], [TriggerTimerTues], [TriggerTimerWed], [TriggerTimerThurs], [TriggerTimerFri], [TriggerTimerSat], [TriggerTimerSun] FROM [tTriggerTimer] WHERE [TriggerTimerID] = @TriggerTimerID"

            ' A transaction from another connection, or one already finished, makes SqlClient
            ' throw InvalidOperationException at Fill, before any column is changed.
            Using scCommand As New SqlClient.SqlCommand(strSelectSQLStatement, scConnection, stTransaction)
                scCommand.Parameters.AddWithValue("@TriggerTimerID", decTriggerTimerID)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    Using scbCommandBuilder As New SqlClient.SqlCommandBuilder(sdaDataAdapter)
                        Dim dtTriggerTimer As New DataTable("tTriggerTimer")
                        ' Fill also records the original values that the generated UPDATE compares
                        ' against; they are the values as seen inside stTransaction.
                        sdaDataAdapter.Fill(dtTriggerTimer)

                        If dtTriggerTimer.Rows.Count > 0 Then
                            dtTriggerTimer.Rows(0)("TriggerTimerID") = decTriggerTimerID
                            dtTriggerTimer.Rows(0)("TriggerID") = decTriggerID
                            dtTriggerTimer.Rows(0)("TriggerTimerOnTime") = dtTriggerTimerOnTime
                            dtTriggerTimer.Rows(0)("TriggerTimerDuration") = decTriggerTimerDuration
                            dtTriggerTimer.Rows(0)("TriggerTimerIsActive") = blnTriggerTimerIsActive
                            If blnTriggerTimerMon Is Nothing Then
                                dtTriggerTimer.Rows(0)("TriggerTimerMon") = DBNull.Value
                            Else
                                dtTriggerTimer.Rows(0)("TriggerTimerMon") = blnTriggerTimerMon
                            End If
                            If blnTriggerTimerTues Is Nothing Then
                                dtTriggerTimer.Rows(0)("TriggerTimerTues") = DBNull.Value
                            Else
                                dtTriggerTimer.Rows(0)("TriggerTimerTues") = blnTriggerTimerTues
                            End If
                            If blnTriggerTimerWed Is Nothing Then
                                dtTriggerTimer.Rows(0)("TriggerTimerWed") = DBNull.Value
                            Else
                                dtTriggerTimer.Rows(0)("TriggerTimerWed") = blnTriggerTimerWed
                            End If
                            If blnTriggerTimerThurs Is Nothing Then
                                dtTriggerTimer.Rows(0)("TriggerTimerThurs") = DBNull.Value
                            Else
                                dtTriggerTimer.Rows(0)("TriggerTimerThurs") = blnTriggerTimerThurs
                            End If
                            If blnTriggerTimerFri Is Nothing Then
                                dtTriggerTimer.Rows(0)("TriggerTimerFri") = DBNull.Value
                            Else
                                dtTriggerTimer.Rows(0)("TriggerTimerFri") = blnTriggerTimerFri
                            End If
                            If blnTriggerTimerSat Is Nothing Then
                                dtTriggerTimer.Rows(0)("TriggerTimerSat") = DBNull.Value
                            Else
                                dtTriggerTimer.Rows(0)("TriggerTimerSat") = blnTriggerTimerSat
                            End If
                            If blnTriggerTimerSun Is Nothing Then
                                dtTriggerTimer.Rows(0)("TriggerTimerSun") = DBNull.Value
                            Else
                                dtTriggerTimer.Rows(0)("TriggerTimerSun") = blnTriggerTimerSun
                            End If

                            sdaDataAdapter.Update(dtTriggerTimer)
                        Else
                            ' The not-found case does not touch stTransaction; whether to continue
                            ' or roll back is left to the caller.
                            Throw New ApplicationException("Record not found in table ""tTriggerTimer"".")
                        End If

                    End Using

                End Using

            End Using

        Catch ex As Exception
            Throw New ApplicationException("clstTriggerTimer.Update: Error updating record in table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Partial update inside stTransaction. The column rules are the same as the other ParamArray
    ''' overloads, and with an empty aspParams the row is left untouched.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal decTriggerTimerID As Decimal, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' The same column and value rules apply as in the other ParamArray overloads. The SELECT
        ' is enlisted in stTransaction, so uncommitted rows of that transaction are found.
        Try
            Dim strSelectSQLStatement As String = "SELECT [TriggerTimerID], [TriggerID], [TriggerTimerOnTime], [TriggerTimerDuration], [TriggerTimerIsActive], [TriggerTimerMon], [TriggerTimerTues], [TriggerTimerWed], [TriggerTimerThurs], [TriggerTimerFri], [TriggerTimerSat], [TriggerTimerSun] FROM [tTriggerTimer] WHERE [TriggerTimerID] = @TriggerTimerID"

            ' A stTransaction that does not belong to scConnection, or is already finished, makes
            ' this fail at Fill.
            Using scCommand As New SqlClient.SqlCommand(strSelectSQLStatement, scConnection, stTransaction)
                scCommand.Parameters.AddWithValue("@TriggerTimerID", decTriggerTimerID)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    Using scbCommandBuilder As New SqlClient.SqlCommandBuilder(sdaDataAdapter)
                        Dim dtTriggerTimer As New DataTable("tTriggerTimer")
                        sdaDataAdapter.Fill(dtTriggerTimer)

                        If dtTriggerTimer.Rows.Count > 0 Then
                            Dim scParam As SqlClient.SqlParameter
                            ' Each parameter changes one column of the in-memory row only. The SQL
                            ' sent is the SELECT above and the UPDATE the builder generates.
                            For Each scParam In aspParams
                                If scParam.Value Is Nothing Then
                                    dtTriggerTimer.Rows(0)(scParam.ParameterName.Trim("@"c)) = DBNull.Value
                                Else
                                    dtTriggerTimer.Rows(0)(scParam.ParameterName.Trim("@"c)) = scParam.Value
                                End If
                            Next
                            sdaDataAdapter.Update(dtTriggerTimer)
                        Else
                            Throw New ApplicationException("Record not found in table ""tTriggerTimer"".")
                        End If

                    End Using

                End Using

            End Using

        Catch ex As Exception
            ' Failures inside the transaction are wrapped here but not rolled back.
            Throw New ApplicationException("clstTriggerTimer.Update: Error updating record in table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the first row of the whole table, or Nothing when the table is empty. The SELECT has
    ''' no WHERE or ORDER BY, so the server decides which row is first.
    ''' </summary>
    Friend Shared Function GetDataRow() As DataRow
        ' The result starts as Nothing and stays Nothing when the table is empty, so callers must
        ' test for Nothing before reading columns.
        GetDataRow = Nothing
        Try
            ' There is no WHERE, so every row of the table is transferred to the client even
            ' though only one is returned.
            Dim strSelectSQLStatement As String = "SELECT [TriggerTimerID], [TriggerID], [TriggerTimerOnTime], [TriggerTimerDuration], [TriggerTimerIsActive], [TriggerTimerMon], [TriggerTimerTues], [TriggerTimerWed], [TriggerTimerThurs], [TriggerTimerFri], [TriggerTimerSat], [TriggerTimerSun] FROM [tTriggerTimer]"

            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                ' The connection is opened before Fill, so Fill leaves it open and End Using
                ' closes it.
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSelectSQLStatement, scConnection)

                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' Leaving this Using disposes the DataTable but does not clear its rows,
                        ' so the returned DataRow still holds its values and its Table reference.
                        Using dtTriggerTimer As New DataTable("tTriggerTimer")

                            ' Fill returns the number of rows loaded. That number is not used; the
                            ' Rows.Count test below serves instead.
                            sdaDataAdapter.Fill(dtTriggerTimer)

                            If dtTriggerTimer.Rows.Count > 0 Then
                                GetDataRow = dtTriggerTimer.Rows(0)
                            End If

                        End Using

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As Exception
            ' Only failures are wrapped. An empty table is not a failure and returns Nothing.
            Throw New ApplicationException("clstTriggerTimer.GetDataRow: Error retrieving data from table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns the first row that matches every parameter, or Nothing when no row matches. With no
    ''' ORDER BY, the server chooses which row comes first among several matches.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataRow
        ' The result starts as Nothing and stays Nothing when no row matches.
        GetDataRow = Nothing
        Try
            ' Collects one '[column] = @name' test per parameter, in the order the parameters were
            ' passed.
            Dim lstWhereColumns As New List(Of String)
            Dim scParam As SqlClient.SqlParameter
            Dim strSelectSQLStatement As String = "SELECT [TriggerTimerID], [TriggerID], [TriggerTimerOnTime], [TriggerTimerDuration], [TriggerTimerIsActive], [TriggerTimerMon], [TriggerTimerTues], [TriggerTimerWed], [TriggerTimerThurs], [TriggerTimerFri], [TriggerTimerSat], [TriggerTimerSun] FROM [tTriggerTimer]"
            For Each scParam In aspParams
                ' Each parameter becomes an equality test on the column of the same name, and the
                ' tests are joined with AND. For example, '@TriggerID' and '@TriggerTimerIsActive'
                ' produce WHERE [TriggerID] = @TriggerID AND [TriggerTimerIsActive] =
                ' @TriggerTimerIsActive. Every ParameterName must therefore be a tTriggerTimer
                ' column name prefixed with '@'.
                lstWhereColumns.Add("[" & scParam.ParameterName.Trim("@"c) & "] = " & scParam.ParameterName)
            Next
            ' With no parameters no WHERE is added and the whole table is read, the same as the
            ' parameterless overload.
            If lstWhereColumns.Count > 0 Then
                ' Join here is the VB Strings.Join, which puts ' AND ' only between items. A
                ' single parameter '@TriggerID' gives ' WHERE [TriggerID] = @TriggerID', with no
                ' AND.
                strSelectSQLStatement = strSelectSQLStatement & " WHERE " & Join(lstWhereColumns.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                ' The WHERE text is complete before the connection opens. A parameter name that is
                ' not a column, such as '@Foo', gives '[Foo] = @Foo', which fails only when the
                ' server parses the statement, inside the Try.
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSelectSQLStatement, scConnection)
                    ' The caller's SqlParameter objects join this command's collection. A
                    ' SqlParameter can belong to only one collection at a time, so callers must
                    ' pass new objects on each call. Under the default ANSI_NULLS setting, a
                    ' parameter whose value is DBNull compares with = NULL and matches no row. A
                    ' parameter whose Value is Nothing counts as not supplied, and the query
                    ' fails.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Using dtTriggerTimer As New DataTable("tTriggerTimer")

                            ' The server evaluates the WHERE, so only matching rows are
                            ' transferred, unlike in the parameterless overload.
                            sdaDataAdapter.Fill(dtTriggerTimer)

                            If dtTriggerTimer.Rows.Count > 0 Then
                                ' The first matching row is returned; any further matches are
                                ' discarded with the table.
                                GetDataRow = dtTriggerTimer.Rows(0)
                            End If

                        End Using

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As Exception
            ' An invalid column name in a ParameterName surfaces here as a wrapped SqlException.
            Throw New ApplicationException("clstTriggerTimer.GetDataRow: Error retrieving data from table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns every timer in a DataTable named tTriggerTimer. An empty table means no timers; the
    ''' result is never Nothing on success.
    ''' </summary>
    Friend Shared Function GetDataTable() As DataTable
        ' The result is assigned to the function name just before Fill. If Fill fails, the Catch
        ' throws, so the caller never receives a half-filled table.
        Try
            Dim strSelectSQLStatement As String = "SELECT [TriggerTimerID], [TriggerID], [TriggerTimerOnTime], [TriggerTimerDuration], [TriggerTimerIsActive], [TriggerTimerMon], [TriggerTimerTues], [TriggerTimerWed], [TriggerTimerThurs], [TriggerTimerFri], [TriggerTimerSat], [TriggerTimerSun] FROM [tTriggerTimer]"

            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSelectSQLStatement, scConnection)

                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' Creating the table before Fill keeps its name tTriggerTimer; Fill adds
                        ' the columns and rows to it.
                        GetDataTable = New DataTable("tTriggerTimer")

                        ' Fill's row count is not returned. Callers use Rows.Count, which is 0 for
                        ' an empty table.
                        sdaDataAdapter.Fill(GetDataTable)

                    End Using

                End Using

                ' Skipped on failure; End Using then closes the connection.
                scConnection.Close()

            End Using

        Catch ex As Exception
            Throw New ApplicationException("clstTriggerTimer.GetDataTable: Error retrieving data from table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns the matching rows in a DataTable named tTriggerTimer, built with the same
    ''' name-to-column WHERE rule as GetDataRow.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataTable
        ' Same WHERE construction as the filtered GetDataRow. With an empty aspParams the whole
        ' table comes back.
        Try
            Dim lstWhereColumns As New List(Of String)
            Dim scParam As SqlClient.SqlParameter
            Dim strSelectSQLStatement As String = "SELECT [TriggerTimerID], [TriggerID], [TriggerTimerOnTime], [TriggerTimerDuration], [TriggerTimerIsActive], [TriggerTimerMon], [TriggerTimerTues], [TriggerTimerWed], [TriggerTimerThurs], [TriggerTimerFri], [TriggerTimerSat], [TriggerTimerSun] FROM [tTriggerTimer]"
            For Each scParam In aspParams
                lstWhereColumns.Add("[" & scParam.ParameterName.Trim("@"c) & "] = " & scParam.ParameterName)
            Next
            If lstWhereColumns.Count > 0 Then
                ' For example, '@TriggerTimerIsActive' with Value True gives ' WHERE
                ' [TriggerTimerIsActive] = @TriggerTimerIsActive', which returns the active timers
                ' only.
                strSelectSQLStatement = strSelectSQLStatement & " WHERE " & Join(lstWhereColumns.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSelectSQLStatement, scConnection)
                    ' The names in the WHERE text came from these same objects, so each '@' name
                    ' in the SQL has exactly one matching parameter here.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetDataTable = New DataTable("tTriggerTimer")

                        ' Only matching rows are loaded, and the table is empty, not Nothing, when
                        ' nothing matches.
                        sdaDataAdapter.Fill(GetDataTable)

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As Exception
            Throw New ApplicationException("clstTriggerTimer.GetDataTable: Error retrieving data from table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Fill(DataSet) names its table "Table", not tTriggerTimer, so callers must use Tables(0) or
    ''' Tables("Table").
    ''' </summary>
    Friend Shared Function GetDataSet() As DataSet
        ' Same whole-table read as GetDataTable, but the rows arrive inside a new DataSet.
        Try
            Dim strSelectSQLStatement As String = "SELECT [TriggerTimerID], [TriggerID], [TriggerTimerOnTime], [TriggerTimerDuration], [TriggerTimerIsActive], [TriggerTimerMon], [TriggerTimerTues], [TriggerTimerWed], [TriggerTimerThurs], [TriggerTimerFri], [TriggerTimerSat], [TriggerTimerSun] FROM [tTriggerTimer]"

            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSelectSQLStatement, scConnection)

                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        ' The DataSet starts empty. Fill adds one table to it, named "Table"
                        ' because no table mapping is set on the adapter.
                        GetDataSet = New DataSet

                        ' Callers reach the rows through Tables(0).Rows; an empty table means
                        ' there are no timers.
                        sdaDataAdapter.Fill(GetDataSet)

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As Exception
            Throw New ApplicationException("clstTriggerTimer.GetDataSet: Error retrieving data from table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Filtered rows in a DataSet whose single table is named "Table". The parameter rules are the
    ''' same as GetDataRow.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        ' Filtered read into a DataSet. The WHERE text and the attached parameters are built
        ' exactly as in the filtered GetDataTable.
        Try
            Dim lstWhereColumns As New List(Of String)
            Dim scParam As SqlClient.SqlParameter
            Dim strSelectSQLStatement As String = "SELECT [TriggerTimerID], [TriggerID], [TriggerTimerOnTime], [TriggerTimerDuration], [TriggerTimerIsActive], [TriggerTimerMon], [TriggerTimerTues], [TriggerTimerWed], [TriggerTimerThurs], [TriggerTimerFri], [TriggerTimerSat], [TriggerTimerSun] FROM [tTriggerTimer]"
            For Each scParam In aspParams
                lstWhereColumns.Add("[" & scParam.ParameterName.Trim("@"c) & "] = " & scParam.ParameterName)
            Next
            If lstWhereColumns.Count > 0 Then
                strSelectSQLStatement = strSelectSQLStatement & " WHERE " & Join(lstWhereColumns.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSelectSQLStatement, scConnection)
                    ' Attaching the caller's objects here ties them to this command's collection,
                    ' for the reasons given in the filtered GetDataRow.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetDataSet = New DataSet

                        ' The DataSet gets one table named "Table", which is empty when nothing
                        ' matches.
                        sdaDataAdapter.Fill(GetDataSet)

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As Exception
            Throw New ApplicationException("clstTriggerTimer.GetDataSet: Error retrieving data from table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a DataSet whose table "Table" holds the rows with this ID. The table is empty if
    ''' there are none; unlike Update, a missing ID does not throw.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal decTriggerTimerID As Decimal) As DataSet
        ' Reads one ID into a DataSet. If TriggerTimerID is unique, the table named "Table" holds
        ' zero or one row.
        Try
            Dim strSelectSQLStatement As String = "SELECT [TriggerTimerID], [TriggerID], [TriggerTimerOnTime], [TriggerTimerDuration], [TriggerTimerIsActive], [TriggerTimerMon], [TriggerTimerTues], [TriggerTimerWed], [TriggerTimerThurs], [TriggerTimerFri], [TriggerTimerSat], [TriggerTimerSun] FROM [tTriggerTimer] WHERE [TriggerTimerID] = @TriggerTimerID"

            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSelectSQLStatement, scConnection)
                    ' The key is the only parameter, so it is built here with AddWithValue, which
                    ' infers SqlDbType.Decimal from the argument.
                    scCommand.Parameters.AddWithValue("@TriggerTimerID", decTriggerTimerID)

                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetRecord = New DataSet

                        ' When no row matches, Tables(0) is left empty. This does not throw,
                        ' unlike Update.
                        sdaDataAdapter.Fill(GetRecord)

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As Exception
            ' Only connection and SQL errors reach this wrapper; a missing ID does not.
            Throw New ApplicationException("clstTriggerTimer.GetRecord: Error retrieving data from table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Filtered read into a DataSet, built the same way as the filtered GetDataSet. Each parameter
    ''' name must be '@' plus a tTriggerTimer column name, and the tests are joined with AND. With
    ''' no parameters, the whole table is returned in the table named "Table".
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        Try
            Dim lstWhereColumns As New List(Of String)
            Dim scParam As SqlClient.SqlParameter
            Dim strSelectSQLStatement As String = "SELECT [TriggerTimerID], [TriggerID], [TriggerTimerOnTime], [TriggerTimerDuration], [TriggerTimerIsActive], [TriggerTimerMon], [TriggerTimerTues], [TriggerTimerWed], [TriggerTimerThurs], [TriggerTimerFri], [TriggerTimerSat], [TriggerTimerSun] FROM [tTriggerTimer]"
            For Each scParam In aspParams
                ' '@TriggerTimerID' alone selects the same rows as GetRecord with an ID, through a
                ' parameter the caller builds.
                lstWhereColumns.Add("[" & scParam.ParameterName.Trim("@"c) & "] = " & scParam.ParameterName)
            Next
            If lstWhereColumns.Count > 0 Then
                strSelectSQLStatement = strSelectSQLStatement & " WHERE " & Join(lstWhereColumns.ToArray, " AND ")
            End If

            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strSelectSQLStatement, scConnection)
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        GetRecord = New DataSet

                        ' The filtered rows land in the table named "Table", which is empty when
                        ' nothing matches.
                        sdaDataAdapter.Fill(GetRecord)

                    End Using

                End Using

                scConnection.Close()

            End Using

        Catch ex As Exception
            Throw New ApplicationException("clstTriggerTimer.GetRecord: Error retrieving data from table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Whole-table read on the caller's connection. Fill opens a closed connection and closes it
    ''' again, and an open connection is left open.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As DataRow
        ' The result starts as Nothing and stays Nothing when the table is empty.
        GetDataRow = Nothing
        Try
            Dim strSelectSQLStatement As String = "SELECT [TriggerTimerID], [TriggerID], [TriggerTimerOnTime], [TriggerTimerDuration], [TriggerTimerIsActive], [TriggerTimerMon], [TriggerTimerTues], [TriggerTimerWed], [TriggerTimerThurs], [TriggerTimerFri], [TriggerTimerSat], [TriggerTimerSun] FROM [tTriggerTimer]"

            ' No transaction is attached, so the caller's connection must have no pending
            ' transaction, or SqlClient rejects the read.
            Using scCommand As New SqlClient.SqlCommand(strSelectSQLStatement, scConnection)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtTriggerTimer As New DataTable("tTriggerTimer")

                        ' Every row is transferred even though only the first is returned.
                        sdaDataAdapter.Fill(dtTriggerTimer)

                        If dtTriggerTimer.Rows.Count > 0 Then
                            GetDataRow = dtTriggerTimer.Rows(0)
                        End If

                    End Using

                End Using

            End Using

        Catch ex As Exception
            ' The caller's connection is not closed on failure; only the objects created here are
            ' disposed.
            Throw New ApplicationException("clstTriggerTimer.GetDataRow: Error retrieving data from table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Filtered first-row read on the caller's connection. It returns Nothing when nothing matches.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataRow
        ' The result starts as Nothing and stays Nothing when no row matches.
        GetDataRow = Nothing
        Try
            Dim lstWhereColumns As New List(Of String)
            Dim scParam As SqlClient.SqlParameter
            Dim strSelectSQLStatement As String = "SELECT [TriggerTimerID], [TriggerID], [TriggerTimerOnTime], [TriggerTimerDuration], [TriggerTimerIsActive], [TriggerTimerMon], [TriggerTimerTues], [TriggerTimerWed], [TriggerTimerThurs], [TriggerTimerFri], [TriggerTimerSat], [TriggerTimerSun] FROM [tTriggerTimer]"
            For Each scParam In aspParams
                lstWhereColumns.Add("[" & scParam.ParameterName.Trim("@"c) & "] = " & scParam.ParameterName)
            Next
            If lstWhereColumns.Count > 0 Then
                ' The WHERE text is built from the parameter names before the command exists,
                ' exactly as in the self-connecting filtered overload.
                strSelectSQLStatement = strSelectSQLStatement & " WHERE " & Join(lstWhereColumns.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSelectSQLStatement, scConnection)
                ' The parameter objects attach to this command on the caller's connection, and the
                ' same one-collection rule applies as for the self-connecting overloads.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtTriggerTimer As New DataTable("tTriggerTimer")

                        sdaDataAdapter.Fill(dtTriggerTimer)

                        If dtTriggerTimer.Rows.Count > 0 Then
                            ' Only the first matching row is kept; the rest are dropped with the
                            ' table.
                            GetDataRow = dtTriggerTimer.Rows(0)
                        End If

                    End Using

                End Using

            End Using

        Catch ex As Exception
            Throw New ApplicationException("clstTriggerTimer.GetDataRow: Error retrieving data from table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns every timer, read on the caller's connection, in a DataTable named tTriggerTimer.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As DataTable
        ' Reads every timer on the caller's connection. The table is empty rather than Nothing
        ' when there are none.
        Try
            Dim strSelectSQLStatement As String = "SELECT [TriggerTimerID], [TriggerID], [TriggerTimerOnTime], [TriggerTimerDuration], [TriggerTimerIsActive], [TriggerTimerMon], [TriggerTimerTues], [TriggerTimerWed], [TriggerTimerThurs], [TriggerTimerFri], [TriggerTimerSat], [TriggerTimerSun] FROM [tTriggerTimer]"

            ' There is no transaction argument, so a pending transaction on the caller's
            ' connection makes this fail.
            Using scCommand As New SqlClient.SqlCommand(strSelectSQLStatement, scConnection)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTable = New DataTable("tTriggerTimer")

                    ' Fill adds columns and rows to the table named tTriggerTimer created just
                    ' above.
                    sdaDataAdapter.Fill(GetDataTable)

                End Using

            End Using

        Catch ex As Exception
            Throw New ApplicationException("clstTriggerTimer.GetDataTable: Error retrieving data from table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Filtered read on the caller's connection. Parameter names must be '@' plus a column name.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataTable
        ' Filtered table read on the caller's connection, with the same WHERE construction as the
        ' self-connecting overload.
        Try
            Dim lstWhereColumns As New List(Of String)
            Dim scParam As SqlClient.SqlParameter
            Dim strSelectSQLStatement As String = "SELECT [TriggerTimerID], [TriggerID], [TriggerTimerOnTime], [TriggerTimerDuration], [TriggerTimerIsActive], [TriggerTimerMon], [TriggerTimerTues], [TriggerTimerWed], [TriggerTimerThurs], [TriggerTimerFri], [TriggerTimerSat], [TriggerTimerSun] FROM [tTriggerTimer]"
            For Each scParam In aspParams
                lstWhereColumns.Add("[" & scParam.ParameterName.Trim("@"c) & "] = " & scParam.ParameterName)
            Next
            If lstWhereColumns.Count > 0 Then
                ' For example, '@TriggerID' with Value 7 and '@TriggerTimerIsActive' with Value
                ' True select the active timers of trigger 7.
                strSelectSQLStatement = strSelectSQLStatement & " WHERE " & Join(lstWhereColumns.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSelectSQLStatement, scConnection)
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTable = New DataTable("tTriggerTimer")

                    ' The table is empty, not Nothing, when no row matches.
                    sdaDataAdapter.Fill(GetDataTable)

                End Using

            End Using

        Catch ex As Exception
            Throw New ApplicationException("clstTriggerTimer.GetDataTable: Error retrieving data from table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' All rows on the caller's connection, in a DataSet table named "Table".
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As DataSet
        ' Whole-table read into a DataSet on the caller's connection, with no transaction
        ' attached.
        Try
            Dim strSelectSQLStatement As String = "SELECT [TriggerTimerID], [TriggerID], [TriggerTimerOnTime], [TriggerTimerDuration], [TriggerTimerIsActive], [TriggerTimerMon], [TriggerTimerTues], [TriggerTimerWed], [TriggerTimerThurs], [TriggerTimerFri], [TriggerTimerSat], [TriggerTimerSun] FROM [tTriggerTimer]"

            Using scCommand As New SqlClient.SqlCommand(strSelectSQLStatement, scConnection)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSet = New DataSet

                    ' Fill adds a single table named "Table".
                    sdaDataAdapter.Fill(GetDataSet)

                End Using

            End Using

        Catch ex As Exception
            Throw New ApplicationException("clstTriggerTimer.GetDataSet: Error retrieving data from table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Filtered DataSet read on the caller's connection, using the same WHERE construction as
    ''' above.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        ' Filtered DataSet read on the caller's connection, with no transaction attached.
        Try
            Dim lstWhereColumns As New List(Of String)
            Dim scParam As SqlClient.SqlParameter
            Dim strSelectSQLStatement As String = "SELECT [TriggerTimerID], [TriggerID], [TriggerTimerOnTime], [TriggerTimerDuration], [TriggerTimerIsActive], [TriggerTimerMon], [TriggerTimerTues], [TriggerTimerWed], [TriggerTimerThurs], [TriggerTimerFri], [TriggerTimerSat], [TriggerTimerSun] FROM [tTriggerTimer]"
            For Each scParam In aspParams
                lstWhereColumns.Add("[" & scParam.ParameterName.Trim("@"c) & "] = " & scParam.ParameterName)
            Next
            If lstWhereColumns.Count > 0 Then
                strSelectSQLStatement = strSelectSQLStatement & " WHERE " & Join(lstWhereColumns.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSelectSQLStatement, scConnection)
                ' The parameters attach to this command just as in the other filtered readers.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSet = New DataSet

                    ' Matching rows go into the table named "Table", which is empty when nothing
                    ' matches.
                    sdaDataAdapter.Fill(GetDataSet)

                End Using

            End Using

        Catch ex As Exception
            Throw New ApplicationException("clstTriggerTimer.GetDataSet: Error retrieving data from table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Reads by ID on the caller's connection. An empty table means no row has that ID.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal decTriggerTimerID As Decimal) As DataSet
        ' Reads by key on the caller's connection, with no transaction attached.
        Try
            Dim strSelectSQLStatement As String = "SELECT [TriggerTimerID], [TriggerID], [TriggerTimerOnTime], [TriggerTimerDuration], [TriggerTimerIsActive], [TriggerTimerMon], [TriggerTimerTues], [TriggerTimerWed], [TriggerTimerThurs], [TriggerTimerFri], [TriggerTimerSat], [TriggerTimerSun] FROM [tTriggerTimer] WHERE [TriggerTimerID] = @TriggerTimerID"

            Using scCommand As New SqlClient.SqlCommand(strSelectSQLStatement, scConnection)
                ' AddWithValue infers SqlDbType.Decimal from the Decimal argument.
                scCommand.Parameters.AddWithValue("@TriggerTimerID", decTriggerTimerID)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetRecord = New DataSet

                    ' An unknown ID leaves Tables(0) empty instead of throwing.
                    sdaDataAdapter.Fill(GetRecord)

                End Using

            End Using

        Catch ex As Exception
            Throw New ApplicationException("clstTriggerTimer.GetRecord: Error retrieving data from table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Filtered DataSet read on the caller's connection, using the same parameter rules.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        ' Filtered DataSet read on the caller's connection, with no transaction attached.
        Try
            Dim lstWhereColumns As New List(Of String)
            Dim scParam As SqlClient.SqlParameter
            Dim strSelectSQLStatement As String = "SELECT [TriggerTimerID], [TriggerID], [TriggerTimerOnTime], [TriggerTimerDuration], [TriggerTimerIsActive], [TriggerTimerMon], [TriggerTimerTues], [TriggerTimerWed], [TriggerTimerThurs], [TriggerTimerFri], [TriggerTimerSat], [TriggerTimerSun] FROM [tTriggerTimer]"
            For Each scParam In aspParams
                lstWhereColumns.Add("[" & scParam.ParameterName.Trim("@"c) & "] = " & scParam.ParameterName)
            Next
            If lstWhereColumns.Count > 0 Then
                ' With no parameters, no WHERE is added and the whole table is returned.
                strSelectSQLStatement = strSelectSQLStatement & " WHERE " & Join(lstWhereColumns.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSelectSQLStatement, scConnection)
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetRecord = New DataSet

                    sdaDataAdapter.Fill(GetRecord)

                End Using

            End Using

        Catch ex As Exception
            Throw New ApplicationException("clstTriggerTimer.GetRecord: Error retrieving data from table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Reads inside stTransaction, so rows inserted or changed earlier in that transaction are
    ''' visible here.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As DataRow
        ' The result starts as Nothing and stays Nothing when the table, as seen inside
        ' stTransaction, is empty.
        GetDataRow = Nothing
        Try
            Dim strSelectSQLStatement As String = "SELECT [TriggerTimerID], [TriggerID], [TriggerTimerOnTime], [TriggerTimerDuration], [TriggerTimerIsActive], [TriggerTimerMon], [TriggerTimerTues], [TriggerTimerWed], [TriggerTimerThurs], [TriggerTimerFri], [TriggerTimerSat], [TriggerTimerSun] FROM [tTriggerTimer]"

            ' Carrying stTransaction is required on a connection with a pending transaction. A
            ' transaction from another connection, or one already finished, makes Fill throw
            ' InvalidOperationException.
            Using scCommand As New SqlClient.SqlCommand(strSelectSQLStatement, scConnection, stTransaction)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtTriggerTimer As New DataTable("tTriggerTimer")

                        ' Depending on stTransaction's isolation level, this read may wait on rows
                        ' that other sessions have changed but not committed.
                        sdaDataAdapter.Fill(dtTriggerTimer)

                        If dtTriggerTimer.Rows.Count > 0 Then
                            GetDataRow = dtTriggerTimer.Rows(0)
                        End If

                    End Using

                End Using

            End Using

        Catch ex As Exception
            Throw New ApplicationException("clstTriggerTimer.GetDataRow: Error retrieving data from table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Filtered first-row read inside stTransaction. It returns Nothing when no row matches.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataRow
        ' The result starts as Nothing and stays Nothing when no row matches inside stTransaction.
        GetDataRow = Nothing
        Try
            Dim lstWhereColumns As New List(Of String)
            Dim scParam As SqlClient.SqlParameter
            Dim strSelectSQLStatement As String = "SELECT [TriggerTimerID], [TriggerID], [TriggerTimerOnTime], [TriggerTimerDuration], [TriggerTimerIsActive], [TriggerTimerMon], [TriggerTimerTues], [TriggerTimerWed], [TriggerTimerThurs], [TriggerTimerFri], [TriggerTimerSat], [TriggerTimerSun] FROM [tTriggerTimer]"
            For Each scParam In aspParams
                lstWhereColumns.Add("[" & scParam.ParameterName.Trim("@"c) & "] = " & scParam.ParameterName)
            Next
            If lstWhereColumns.Count > 0 Then
                ' Same WHERE text as the other filtered readers; only the command's transaction
                ' differs.
                strSelectSQLStatement = strSelectSQLStatement & " WHERE " & Join(lstWhereColumns.ToArray, " AND ")
            End If

            ' The command carries stTransaction, so it sees this transaction's own uncommitted
            ' inserts and updates.
            Using scCommand As New SqlClient.SqlCommand(strSelectSQLStatement, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtTriggerTimer As New DataTable("tTriggerTimer")

                        sdaDataAdapter.Fill(dtTriggerTimer)

                        If dtTriggerTimer.Rows.Count > 0 Then
                            ' Only the first matching row is returned.
                            GetDataRow = dtTriggerTimer.Rows(0)
                        End If

                    End Using

                End Using

            End Using

        Catch ex As Exception
            Throw New ApplicationException("clstTriggerTimer.GetDataRow: Error retrieving data from table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Reads every timer inside stTransaction into a DataTable named tTriggerTimer.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As DataTable
        ' Reads every timer inside stTransaction.
        Try
            Dim strSelectSQLStatement As String = "SELECT [TriggerTimerID], [TriggerID], [TriggerTimerOnTime], [TriggerTimerDuration], [TriggerTimerIsActive], [TriggerTimerMon], [TriggerTimerTues], [TriggerTimerWed], [TriggerTimerThurs], [TriggerTimerFri], [TriggerTimerSat], [TriggerTimerSun] FROM [tTriggerTimer]"

            ' The command must carry stTransaction, because the connection has a pending
            ' transaction.
            Using scCommand As New SqlClient.SqlCommand(strSelectSQLStatement, scConnection, stTransaction)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTable = New DataTable("tTriggerTimer")

                    ' Rows inserted earlier in stTransaction appear here even though they are not
                    ' yet committed.
                    sdaDataAdapter.Fill(GetDataTable)

                End Using

            End Using

        Catch ex As Exception
            Throw New ApplicationException("clstTriggerTimer.GetDataTable: Error retrieving data from table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Filtered read inside stTransaction. The parameter objects are attached to this command.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataTable
        ' Filtered table read inside stTransaction.
        Try
            Dim lstWhereColumns As New List(Of String)
            Dim scParam As SqlClient.SqlParameter
            Dim strSelectSQLStatement As String = "SELECT [TriggerTimerID], [TriggerID], [TriggerTimerOnTime], [TriggerTimerDuration], [TriggerTimerIsActive], [TriggerTimerMon], [TriggerTimerTues], [TriggerTimerWed], [TriggerTimerThurs], [TriggerTimerFri], [TriggerTimerSat], [TriggerTimerSun] FROM [tTriggerTimer]"
            For Each scParam In aspParams
                lstWhereColumns.Add("[" & scParam.ParameterName.Trim("@"c) & "] = " & scParam.ParameterName)
            Next
            If lstWhereColumns.Count > 0 Then
                strSelectSQLStatement = strSelectSQLStatement & " WHERE " & Join(lstWhereColumns.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(strSelectSQLStatement, scConnection, stTransaction)
                ' The attached parameters travel with this enlisted command.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTable = New DataTable("tTriggerTimer")

                    ' Returns an empty table, not Nothing, when no row matches.
                    sdaDataAdapter.Fill(GetDataTable)

                End Using

            End Using

        Catch ex As Exception
            Throw New ApplicationException("clstTriggerTimer.GetDataTable: Error retrieving data from table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Reads all rows inside stTransaction into a DataSet table named "Table".
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As DataSet
        ' Whole-table read into a DataSet inside stTransaction.
        Try
            Dim strSelectSQLStatement As String = "SELECT [TriggerTimerID], [TriggerID], [TriggerTimerOnTime], [TriggerTimerDuration], [TriggerTimerIsActive], [TriggerTimerMon], [TriggerTimerTues], [TriggerTimerWed], [TriggerTimerThurs], [TriggerTimerFri], [TriggerTimerSat], [TriggerTimerSun] FROM [tTriggerTimer]"

            Using scCommand As New SqlClient.SqlCommand(strSelectSQLStatement, scConnection, stTransaction)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSet = New DataSet

                    ' Fill adds a single table named "Table".
                    sdaDataAdapter.Fill(GetDataSet)

                End Using

            End Using

        Catch ex As Exception
            Throw New ApplicationException("clstTriggerTimer.GetDataSet: Error retrieving data from table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Filtered DataSet read inside stTransaction.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        ' Filtered DataSet read inside stTransaction.
        Try
            Dim lstWhereColumns As New List(Of String)
            Dim scParam As SqlClient.SqlParameter
            Dim strSelectSQLStatement As String = "SELECT [TriggerTimerID], [TriggerID], [TriggerTimerOnTime], [TriggerTimerDuration], [TriggerTimerIsActive], [TriggerTimerMon], [TriggerTimerTues], [TriggerTimerWed], [TriggerTimerThurs], [TriggerTimerFri], [TriggerTimerSat], [TriggerTimerSun] FROM [tTriggerTimer]"
            For Each scParam In aspParams
                lstWhereColumns.Add("[" & scParam.ParameterName.Trim("@"c) & "] = " & scParam.ParameterName)
            Next
            If lstWhereColumns.Count > 0 Then
                strSelectSQLStatement = strSelectSQLStatement & " WHERE " & Join(lstWhereColumns.ToArray, " AND ")
            End If

            ' The command is enlisted in stTransaction, so the filter sees this transaction's
            ' uncommitted changes.
            Using scCommand As New SqlClient.SqlCommand(strSelectSQLStatement, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSet = New DataSet

                    sdaDataAdapter.Fill(GetDataSet)

                End Using

            End Using

        Catch ex As Exception
            Throw New ApplicationException("clstTriggerTimer.GetDataSet: Error retrieving data from table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Reads by ID inside stTransaction. It sees uncommitted changes made earlier in that
    ''' transaction.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal decTriggerTimerID As Decimal) As DataSet
        ' Reads by key inside stTransaction.
        Try
            Dim strSelectSQLStatement As String = "SELECT [TriggerTimerID], [TriggerID], [TriggerTimerOnTime], [TriggerTimerDuration], [TriggerTimerIsActive], [TriggerTimerMon], [TriggerTimerTues], [TriggerTimerWed], [TriggerTimerThurs], [TriggerTimerFri], [TriggerTimerSat], [TriggerTimerSun] FROM [tTriggerTimer] WHERE [TriggerTimerID] = @TriggerTimerID"

            Using scCommand As New SqlClient.SqlCommand(strSelectSQLStatement, scConnection, stTransaction)
                ' AddWithValue infers SqlDbType.Decimal from the Decimal argument.
                scCommand.Parameters.AddWithValue("@TriggerTimerID", decTriggerTimerID)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetRecord = New DataSet

                    ' A row deleted earlier in stTransaction is already missing here, so Tables(0)
                    ' can be empty before the caller commits.
                    sdaDataAdapter.Fill(GetRecord)

                End Using

            End Using

        Catch ex As Exception
            Throw New ApplicationException("clstTriggerTimer.GetRecord: Error retrieving data from table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Filtered DataSet read inside stTransaction, using the same rules as the other ParamArray
    ''' readers.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet
        ' Filtered DataSet read inside stTransaction.
        Try
            Dim lstWhereColumns As New List(Of String)
            Dim scParam As SqlClient.SqlParameter
            Dim strSelectSQLStatement As String = "SELECT [TriggerTimerID], [TriggerID], [TriggerTimerOnTime], [TriggerTimerDuration], [TriggerTimerIsActive], [TriggerTimerMon], [TriggerTimerTues], [TriggerTimerWed], [TriggerTimerThurs], [TriggerTimerFri], [TriggerTimerSat], [TriggerTimerSun] FROM [tTriggerTimer]"
            For Each scParam In aspParams
                lstWhereColumns.Add("[" & scParam.ParameterName.Trim("@"c) & "] = " & scParam.ParameterName)
            Next
            If lstWhereColumns.Count > 0 Then
                strSelectSQLStatement = strSelectSQLStatement & " WHERE " & Join(lstWhereColumns.ToArray, " AND ")
            End If

            ' The enlisted command shares the transaction's view of the table.
            Using scCommand As New SqlClient.SqlCommand(strSelectSQLStatement, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetRecord = New DataSet

                    sdaDataAdapter.Fill(GetRecord)

                End Using

            End Using

        Catch ex As Exception
            Throw New ApplicationException("clstTriggerTimer.GetRecord: Error retrieving data from table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Deletes by ID on its own connection. The affected-row count is ignored, so an ID that
    ''' matches no row is not an error.
    ''' </summary>
    Friend Shared Sub Delete(ByVal decTriggerTimerID As Decimal)
        Try
            ' The WHERE compares only the key. If several rows carried this ID, all of them would
            ' be removed.
            Dim strDeleteSQLStatement As String = "DELETE FROM [tTriggerTimer] WHERE [TriggerTimerID] = @TriggerTimerID"

            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                ' ExecuteNonQuery needs the open connection. If Open fails, nothing is deleted.
                scConnection.Open()

                Using scCommand As New SqlClient.SqlCommand(strDeleteSQLStatement, scConnection)
                    scCommand.Parameters.AddWithValue("@TriggerTimerID", decTriggerTimerID)
                    ' The DELETE commits immediately, because this connection has no transaction.
                    scCommand.ExecuteNonQuery()

                End Using

                ' Skipped on failure; End Using still closes and disposes the connection.
                scConnection.Close()

            End Using

        Catch ex As Exception
            ' Server errors from the DELETE arrive here and are wrapped with the Delete prefix.
            Throw New ApplicationException("clstTriggerTimer.Delete: Error deleting data from table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes on the caller's connection, which must already be open because ExecuteNonQuery does
    ''' not open it.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal decTriggerTimerID As Decimal)
        ' The caller owns scConnection. No transaction is attached, so the connection must have
        ' none pending.
        Try
            Dim strDeleteSQLStatement As String = "DELETE FROM [tTriggerTimer] WHERE [TriggerTimerID] = @TriggerTimerID"

            Using scCommand As New SqlClient.SqlCommand(strDeleteSQLStatement, scConnection)
                scCommand.Parameters.AddWithValue("@TriggerTimerID", decTriggerTimerID)
                ' In autocommit mode the row is gone as soon as this returns, and deleting an
                ' unknown ID is not an error.
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Exception
            ' The caller's connection stays open after a failure.
            Throw New ApplicationException("clstTriggerTimer.Delete: Error deleting data from table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes inside stTransaction. The row stays until the caller commits, and a rollback
    ''' restores it.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal decTriggerTimerID As Decimal)
        ' The command is enlisted in stTransaction, which must belong to scConnection and still be
        ' active.
        Try
            Dim strDeleteSQLStatement As String = "DELETE FROM [tTriggerTimer] WHERE [TriggerTimerID] = @TriggerTimerID"

            Using scCommand As New SqlClient.SqlCommand(strDeleteSQLStatement, scConnection, stTransaction)
                scCommand.Parameters.AddWithValue("@TriggerTimerID", decTriggerTimerID)
                ' Other sessions may wait on the deleted row until the caller commits or rolls
                ' back, depending on their isolation level.
                scCommand.ExecuteNonQuery()

            End Using

        Catch ex As Exception
            ' Nothing is rolled back here; the caller decides what to do with stTransaction after
            ' a failure.
            Throw New ApplicationException("clstTriggerTimer.Delete: Error deleting data from table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the duration for the given trigger
    ''' </summary>
    ''' <returns>The duration for the given trigger</returns>
    Friend Shared Function GetDuration(ByVal intTriggerID As Integer) As Integer
        ' Unlike the rest of the class, this takes an Integer trigger ID and reads with a data
        ' reader instead of an adapter. It filters by TriggerID rather than by TriggerTimerID.
        Try
            ' TOP (1) without ORDER BY means a trigger with several timers yields whichever
            ' duration the server returns first. If the trigger has no timer, the loop below never
            ' runs and the function returns 0, the Integer default.
            Dim strSqlstatement As String = "SELECT TOP (1) TriggerTimerDuration FROM tTriggerTimer WHERE(TriggerID = @TriggerID)"
            ' The method uses its own connection, and End Using disposes it whether or not the
            ' reader succeeds.
            Using connection As New SqlClient.SqlConnection(gConnectionString)
                ' Building the command before Open is allowed; only executing it needs an open
                ' connection.
                Dim sqlcommand As New SqlClient.SqlCommand(strSqlstatement, connection)
                ' A connection failure here is wrapped by the Catch with the GetDuration prefix.
                connection.Open()

                With sqlcommand
                    ' intTriggerID is an Integer, so AddWithValue sends an int parameter and SQL
                    ' Server converts it for the comparison with TriggerID.
                    .Parameters.AddWithValue("@TriggerID", intTriggerID).Value = intTriggerID
                End With

                ' While sdr is open, it holds the connection, so no other command can run on this
                ' connection until the reader is closed, unless the connection string enables
                ' MARS.
                Dim sdr As SqlClient.SqlDataReader = sqlcommand.ExecuteReader()
                ' TOP (1) limits the reader to a single row, so this loop assigns at most once.
                While sdr.Read()
                    ' Under VB's implicit conversion the Decimal duration becomes an Integer with
                    ' round-half-to-even. For example, 2.5 becomes 2, 3.5 becomes 4, and 2.6
                    ' becomes 3. A NULL duration arrives as DBNull and the conversion throws, so
                    ' the caller gets the wrapped ApplicationException.
                    GetDuration = sdr(0)
                End While
                ' Closes the reader before the connection. On the success path, this releases the
                ' connection for the Close below.
                sdr.Close()
                ' When the SQL fails, this line is skipped, but End Using still disposes the
                ' connection.
                connection.Close()
            End Using

        Catch ex As Exception
            ' The wrapper hides whether the cause was a NULL duration, a value too large for
            ' Integer, or a SQL error; InnerException holds the actual cause.
            Throw New ApplicationException("clstTriggerTimer.GetDuration: Error retrieving data from table ""tTriggerTimer"": " & ex.Message, ex)
        End Try

    End Function
End Class
