' Writes one row to the tLeave table through five Insert overloads that share the same fifteen
' data columns and the same parameter mapping, in which Nothing in an optional argument becomes
' SQL NULL. The overloads differ in who owns the connection and who picks the key. Two open and
' close their own connection from gConnectionString, two use an open connection the caller passes
' in, and one also runs inside the caller's SqlTransaction. Three let the table generate LeaveID
' and return it by reading @@Identity on the same connection right after the insert, while two
' write a caller-supplied LeaveID and return nothing. Every overload rethrows thread aborts
' unchanged and wraps any other error in an ApplicationException that keeps the original as its
' inner exception.
#Region " Imports "

Imports System.Data.SqlClient

#End Region

Partial Friend NotInheritable Class clstLeave

#Region " Insert Methods "

    ' *****************************************************************************************************************************************************
    ' Method  : Insert (Overloaded)
    ' Purpose : Inserts a record to the table "tLeave".
    '           Overload 1 : To insert leave for an employee
    '           Overload 2 : For DataTransfer where LeaveID of an employee need to remain with it's related Absence.
    ' *****************************************************************************************************************************************************
    ''' <summary>
    ''' Inserts a record into the table "tLeave".
    ''' </summary>
    ''' <param name="decAbsentTypeID"></param>
    ''' <param name="strLeaveDescription"></param>
    ''' <param name="dtLeaveStartDate"></param>
    ''' <param name="dtLeaveEndDate"></param>
    ''' <param name="blnLeaveIsApprove"></param>
    ''' <param name="blnLeaveIsActive"></param>
    ''' <param name="blnLeaveIsRejected"></param>
    ''' <param name="strLeaveResponseNote"></param>
    ''' <param name="decContactID"></param>
    ''' <param name="strLeaveApproveBy"></param>
    ''' <param name="blnLeaveIsSentToMYOB"></param>
    ''' <param name="strLeaveTotalHours"></param>
    ''' <param name="dtLeaveSentToMYOBDate"></param>
    ''' <param name="blnLeaveIsSent"></param>
    ''' <returns>The new value of the "LeaveID" column.</returns>
    Friend Shared Function Insert( _
                    ByVal decAbsentTypeID As Decimal, _
                    ByVal strLeaveDescription As String, _
                    ByVal dtLeaveStartDate As Date, _
                    ByVal dtLeaveEndDate As Date, _
                    ByVal blnLeaveIsApprove As Boolean, _
                    ByVal blnLeaveIsActive As Boolean, _
                    ByVal blnLeaveIsRejected As Boolean, _
                    ByVal strLeaveResponseNote As String, _
                    ByVal decContactID As Decimal, _
                    ByVal strLeaveApproveBy As String, _
                    ByVal blnLeaveIsSentToMYOB As Nullable(Of Boolean), _
                    ByVal strLeaveTotalHours As String, _
                    ByVal dtLeaveSentToMYOBDate As Nullable(Of Date), _
                    ByVal blnLeaveIsSent As Nullable(Of Boolean), _
                    ByVal blnLeaveIsAllDay As Nullable(Of Boolean) _
                ) As Decimal

        Dim sSQL As String

        Try

            ' The column list and the VALUES list are in the same order, and every column gets a
            ' named parameter, so LeaveID is left for the table to generate. The other overloads
            ' repeat this text, so a column added here must be added to each of them together with
            ' its parameter.
            sSQL = "INSERT INTO [tLeave] ([AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], " & _
                                            "[LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], " & _
                                            "[ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], " & _
                                            "[LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay]) " & _
                  "VALUES (@AbsentTypeID, @LeaveDescription, @LeaveStartDate, @LeaveEndDate, " & _
                                            "@LeaveIsApprove, @LeaveIsActive, @LeaveIsRejected, @LeaveResponseNote, " & _
                                            "@ContactID, @LeaveApproveBy, @LeaveIsSentToMYOB, @LeaveTotalHours, " & _
                                            "@LeaveSentToMYOBDate, @LeaveIsSent, @LeaveIsAllDay)"

            ' Each call opens its own connection from the global gConnectionString and disposes it
            ' at End Using. This overload therefore takes part in no caller transaction, and its
            ' row is committed as soon as ExecuteNonQuery returns.
            Using scConnection As New SqlConnection(gConnectionString)

                ' The connection is opened before the command is built, and the identity query
                ' further down relies on this same open session.
                scConnection.Open()

                Using scCommand As New SqlCommand(sSQL, scConnection)

                    ' Parameters are matched by name, so their order here need not follow the SQL
                    ' text; both IDs use Decimal, the same type this method returns for LeaveID.
                    scCommand.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = decAbsentTypeID
                    scCommand.Parameters.Add("@LeaveDescription", SqlDbType.VarChar).Value = strLeaveDescription

                    ' SqlDbType.DateTime cannot hold a Date left at its default value, because
                    ' that lies below the SQL datetime range; such a call fails and surfaces as
                    ' the ApplicationException below.
                    scCommand.Parameters.Add("@LeaveStartDate", SqlDbType.DateTime).Value = dtLeaveStartDate
                    scCommand.Parameters.Add("@LeaveEndDate", SqlDbType.DateTime).Value = dtLeaveEndDate

                    ' Booleans map to bit, so True is stored as 1 and False as 0.
                    scCommand.Parameters.Add("@LeaveIsApprove", SqlDbType.Bit).Value = blnLeaveIsApprove
                    scCommand.Parameters.Add("@LeaveIsActive", SqlDbType.Bit).Value = blnLeaveIsActive
                    scCommand.Parameters.Add("@LeaveIsRejected", SqlDbType.Bit).Value = blnLeaveIsRejected

                    ' strLeaveResponseNote and strLeaveApproveBy, like strLeaveDescription, are
                    ' passed as given; among the strings only strLeaveTotalHours is mapped to
                    ' DBNull further down.
                    scCommand.Parameters.Add("@LeaveResponseNote", SqlDbType.VarChar).Value = strLeaveResponseNote
                    scCommand.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = decContactID
                    scCommand.Parameters.Add("@LeaveApproveBy", SqlDbType.VarChar).Value = strLeaveApproveBy

                    ' Each optional value is sent as DBNull.Value when it is Nothing, so the
                    ' column is stored as NULL; otherwise the Nullable is boxed as its underlying
                    ' value, e.g. a Nullable(Of Boolean) holding True becomes bit 1.
                    If (blnLeaveIsSentToMYOB Is Nothing) Then
                        scCommand.Parameters.Add("@LeaveIsSentToMYOB", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@LeaveIsSentToMYOB", SqlDbType.Bit).Value = blnLeaveIsSentToMYOB
                    End If

                    ' Only Nothing is turned into NULL here; any other string is stored as given.
                    If (strLeaveTotalHours Is Nothing) Then
                        scCommand.Parameters.Add("@LeaveTotalHours", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@LeaveTotalHours", SqlDbType.VarChar).Value = strLeaveTotalHours
                    End If

                    ' A Nullable(Of Date) with a value is sent as both its date and its time of
                    ' day, because SQL datetime holds both.
                    If (dtLeaveSentToMYOBDate Is Nothing) Then
                        scCommand.Parameters.Add("@LeaveSentToMYOBDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@LeaveSentToMYOBDate", SqlDbType.DateTime).Value = dtLeaveSentToMYOBDate
                    End If

                    If (blnLeaveIsSent Is Nothing) Then
                        scCommand.Parameters.Add("@LeaveIsSent", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@LeaveIsSent", SqlDbType.Bit).Value = blnLeaveIsSent
                    End If

                    If (blnLeaveIsAllDay Is Nothing) Then
                        scCommand.Parameters.Add("@LeaveIsAllDay", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@LeaveIsAllDay", SqlDbType.Bit).Value = blnLeaveIsAllDay
                    End If

                    ' ExecuteNonQuery runs the insert and its returned row count is ignored; any
                    ' SQL error, such as a constraint or conversion failure, is thrown here and
                    ' wrapped below.
                    scCommand.ExecuteNonQuery()

                End Using

                ' SELECT @@Identity returns the last identity value created in this connection's
                ' session, which is why it runs on the same still-open connection straight after
                ' the insert; a fresh connection would not see that value.
                Using scCmdNew As New SqlCommand("SELECT @@Identity", scConnection)
                    ' Assigning to the function name sets the return value. ExecuteScalar yields
                    ' the identity as a numeric object and CDec turns it into Decimal, e.g. a new
                    ' row numbered 42 returns 42D; if no identity was produced, the scalar is
                    ' DBNull, CDec throws, and the error is wrapped below.
                    Insert = CDec(scCmdNew.ExecuteScalar)
                End Using

                ' End Using would also close the connection; the explicit Close ends the session
                ' before the block is left.
                scConnection.Close()

            End Using

        Catch exThreadEx As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so that it is not hidden inside an
            ' ApplicationException; the runtime raises it again at the end of a catch block in any
            ' case.
            Throw

        Catch exExcep As Exception
            ' Any other failure, from opening the connection to reading the identity, is wrapped
            ' in an ApplicationException whose message names the method and the table and whose
            ' InnerException keeps the original error, so callers catch ApplicationException
            ' rather than SqlException.
            Throw New ApplicationException("clstLeave.Insert: Error inserting record to table ""tLeave"": " & exExcep.Message, exExcep)

        End Try

    End Function

    ''' <summary>
    ''' Inserts a tLeave row with a LeaveID chosen by the caller rather than generated by the table,
    ''' on a connection of its own, and returns nothing because the key is already known. The caller
    ''' must supply a LeaveID the table will accept; if the insert is rejected, the error surfaces
    ''' as the wrapped ApplicationException.
    ''' </summary>
    Friend Shared Sub Insert( _
                    ByVal decLeaveID As Decimal, _
                    ByVal decAbsentTypeID As Decimal, _
                    ByVal strLeaveDescription As String, _
                    ByVal dtLeaveStartDate As Date, _
                    ByVal dtLeaveEndDate As Date, _
                    ByVal blnLeaveIsApprove As Boolean, _
                    ByVal blnLeaveIsActive As Boolean, _
                    ByVal blnLeaveIsRejected As Boolean, _
                    ByVal strLeaveResponseNote As String, _
                    ByVal decContactID As Decimal, _
                    ByVal strLeaveApproveBy As String, _
                    ByVal blnLeaveIsSentToMYOB As Nullable(Of Boolean), _
                    ByVal strLeaveTotalHours As String, _
                    ByVal dtLeaveSentToMYOBDate As Nullable(Of Date), _
                    ByVal blnLeaveIsSent As Nullable(Of Boolean), _
                    ByVal blnLeaveIsAllDay As Nullable(Of Boolean) _
                )

        Dim sSQL As String

        Try

            ' The three statements go to the server as one batch in a single ExecuteNonQuery, so
            ' IDENTITY_INSERT is switched on in the same session as the insert. SQL Server allows
            ' it on for only one table per session at a time, and the closing OFF returns the
            ' session to letting the table generate LeaveID.
            sSQL = "SET IDENTITY_INSERT [tLeave] ON; " & _
                  "INSERT INTO [tLeave] ([LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], " & _
                                            "[LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], " & _
                                            "[ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], " & _
                                            "[LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay]) " & _
                  "VALUES (@LeaveID, @AbsentTypeID, @LeaveDescription, @LeaveStartDate, @LeaveEndDate, " & _
                                            "@LeaveIsApprove, @LeaveIsActive, @LeaveIsRejected, @LeaveResponseNote, " & _
                                            "@ContactID, @LeaveApproveBy, @LeaveIsSentToMYOB, @LeaveTotalHours, " & _
                                            "@LeaveSentToMYOBDate, @LeaveIsSent, @LeaveIsAllDay); " & _
                  "SET IDENTITY_INSERT [tLeave] OFF"

            ' As in the first overload, the connection is private to this call, so the
            ' IDENTITY_INSERT switch affects only this short-lived session.
            Using scConnection As New SqlConnection(gConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(sSQL, scConnection)

                    ' decLeaveID is written straight into the identity column, which the server
                    ' accepts only because the batch switched IDENTITY_INSERT on first.
                    scCommand.Parameters.Add("@LeaveID", SqlDbType.Decimal).Value = decLeaveID

                    scCommand.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = decAbsentTypeID
                    scCommand.Parameters.Add("@LeaveDescription", SqlDbType.VarChar).Value = strLeaveDescription

                    scCommand.Parameters.Add("@LeaveStartDate", SqlDbType.DateTime).Value = dtLeaveStartDate
                    scCommand.Parameters.Add("@LeaveEndDate", SqlDbType.DateTime).Value = dtLeaveEndDate

                    scCommand.Parameters.Add("@LeaveIsApprove", SqlDbType.Bit).Value = blnLeaveIsApprove
                    scCommand.Parameters.Add("@LeaveIsActive", SqlDbType.Bit).Value = blnLeaveIsActive
                    scCommand.Parameters.Add("@LeaveIsRejected", SqlDbType.Bit).Value = blnLeaveIsRejected

                    scCommand.Parameters.Add("@LeaveResponseNote", SqlDbType.VarChar).Value = strLeaveResponseNote
                    scCommand.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = decContactID
                    scCommand.Parameters.Add("@LeaveApproveBy", SqlDbType.VarChar).Value = strLeaveApproveBy

                    ' The NULL mapping is the same as in the generated-key overload, so a row
                    ' passed through here keeps NULL in the same optional columns as one inserted
                    ' there.
                    If (blnLeaveIsSentToMYOB Is Nothing) Then
                        scCommand.Parameters.Add("@LeaveIsSentToMYOB", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@LeaveIsSentToMYOB", SqlDbType.Bit).Value = blnLeaveIsSentToMYOB
                    End If


                    If (strLeaveTotalHours Is Nothing) Then
                        scCommand.Parameters.Add("@LeaveTotalHours", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@LeaveTotalHours", SqlDbType.VarChar).Value = strLeaveTotalHours
                    End If

                    If (dtLeaveSentToMYOBDate Is Nothing) Then
                        scCommand.Parameters.Add("@LeaveSentToMYOBDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@LeaveSentToMYOBDate", SqlDbType.DateTime).Value = dtLeaveSentToMYOBDate
                    End If


                    If (blnLeaveIsSent Is Nothing) Then
                        scCommand.Parameters.Add("@LeaveIsSent", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@LeaveIsSent", SqlDbType.Bit).Value = blnLeaveIsSent
                    End If

                    If (blnLeaveIsAllDay Is Nothing) Then
                        scCommand.Parameters.Add("@LeaveIsAllDay", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@LeaveIsAllDay", SqlDbType.Bit).Value = blnLeaveIsAllDay
                    End If

                    ' No identity is read back, because the row's key is decLeaveID itself.
                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()

            End Using

        Catch exThreadEx As Threading.ThreadAbortException
            Throw

        Catch exExcep As Exception
            ' Failures are wrapped the same way as in the first overload, with the same message
            ' text, so the message does not show which overload raised it.
            Throw New ApplicationException("clstLeave.Insert: Error inserting record to table ""tLeave"": " & exExcep.Message, exExcep)

        End Try

    End Sub


    ''' <summary>
    ''' Performs the same insert as the first overload, but on a connection the caller supplies. The
    ''' connection is neither opened nor closed here, so it must already be open, and the caller
    ''' keeps ownership and disposes it. The command carries no transaction, so SqlClient refuses to
    ''' run it on a connection with a pending local transaction; the transaction overload covers
    ''' that case.
    ''' </summary>
    Friend Shared Function Insert( _
                    ByVal scConnection As SqlConnection, _
                    ByVal decAbsentTypeID As Decimal, _
                    ByVal strLeaveDescription As String, _
                    ByVal dtLeaveStartDate As Date, _
                    ByVal dtLeaveEndDate As Date, _
                    ByVal blnLeaveIsApprove As Boolean, _
                    ByVal blnLeaveIsActive As Boolean, _
                    ByVal blnLeaveIsRejected As Boolean, _
                    ByVal strLeaveResponseNote As String, _
                    ByVal decContactID As Decimal, _
                    ByVal strLeaveApproveBy As String, _
                    ByVal blnLeaveIsSentToMYOB As Nullable(Of Boolean), _
                    ByVal strLeaveTotalHours As String, _
                    ByVal dtLeaveSentToMYOBDate As Nullable(Of Date), _
                    ByVal blnLeaveIsSent As Nullable(Of Boolean), _
                    ByVal blnLeaveIsAllDay As Nullable(Of Boolean) _
                ) As Decimal

        Dim sSQL As String

        Try

            sSQL = "INSERT INTO [tLeave] ([AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], " & _
                                            "[LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], " & _
                                            "[ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], " & _
                                            "[LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay]) " & _
                  "VALUES (@AbsentTypeID, @LeaveDescription, @LeaveStartDate, @LeaveEndDate, " & _
                                            "@LeaveIsApprove, @LeaveIsActive, @LeaveIsRejected, @LeaveResponseNote, " & _
                                            "@ContactID, @LeaveApproveBy, @LeaveIsSentToMYOB, @LeaveTotalHours, " & _
                                            "@LeaveSentToMYOBDate, @LeaveIsSent, @LeaveIsAllDay)"

            ' Only the command is disposed at End Using; scConnection stays open for the caller.
            Using scCommand As New SqlCommand(sSQL, scConnection)

                scCommand.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = decAbsentTypeID
                scCommand.Parameters.Add("@LeaveDescription", SqlDbType.VarChar).Value = strLeaveDescription

                scCommand.Parameters.Add("@LeaveStartDate", SqlDbType.DateTime).Value = dtLeaveStartDate
                scCommand.Parameters.Add("@LeaveEndDate", SqlDbType.DateTime).Value = dtLeaveEndDate

                scCommand.Parameters.Add("@LeaveIsApprove", SqlDbType.Bit).Value = blnLeaveIsApprove
                scCommand.Parameters.Add("@LeaveIsActive", SqlDbType.Bit).Value = blnLeaveIsActive
                scCommand.Parameters.Add("@LeaveIsRejected", SqlDbType.Bit).Value = blnLeaveIsRejected

                scCommand.Parameters.Add("@LeaveResponseNote", SqlDbType.VarChar).Value = strLeaveResponseNote
                scCommand.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = decContactID
                scCommand.Parameters.Add("@LeaveApproveBy", SqlDbType.VarChar).Value = strLeaveApproveBy

                ' Optional arguments follow the same Nothing-to-NULL rule as in the other
                ' overloads.
                If (blnLeaveIsSentToMYOB Is Nothing) Then
                    scCommand.Parameters.Add("@LeaveIsSentToMYOB", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@LeaveIsSentToMYOB", SqlDbType.Bit).Value = blnLeaveIsSentToMYOB
                End If


                If (strLeaveTotalHours Is Nothing) Then
                    scCommand.Parameters.Add("@LeaveTotalHours", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@LeaveTotalHours", SqlDbType.VarChar).Value = strLeaveTotalHours
                End If

                If (dtLeaveSentToMYOBDate Is Nothing) Then
                    scCommand.Parameters.Add("@LeaveSentToMYOBDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@LeaveSentToMYOBDate", SqlDbType.DateTime).Value = dtLeaveSentToMYOBDate
                End If

                If (blnLeaveIsSent Is Nothing) Then
                    scCommand.Parameters.Add("@LeaveIsSent", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@LeaveIsSent", SqlDbType.Bit).Value = blnLeaveIsSent
                End If

                If (blnLeaveIsAllDay Is Nothing) Then
                    scCommand.Parameters.Add("@LeaveIsAllDay", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@LeaveIsAllDay", SqlDbType.Bit).Value = blnLeaveIsAllDay
                End If


                ' The row is committed at once, because no transaction is attached to this
                ' command.
                scCommand.ExecuteNonQuery()

            End Using

            ' @@Identity is read on the caller's connection, so it gives the identity from the
            ' latest insert in that session, which is this insert because the two commands run
            ' back to back.
            Using scCmdNew As New SqlCommand("SELECT @@Identity", scConnection)
                ' CDec converts the scalar to Decimal; a DBNull result makes it throw, and that
                ' error is wrapped below.
                Insert = CDec(scCmdNew.ExecuteScalar)
            End Using

        Catch exThreadEx As Threading.ThreadAbortException
            Throw

        Catch exExcep As Exception
            ' The caller's connection is left open even when this wrapping happens, so the caller
            ' still has to dispose it.
            Throw New ApplicationException("clstLeave.Insert: Error inserting record to table ""tLeave"": " & exExcep.Message, exExcep)

        End Try

    End Function

    ''' <summary>
    ''' Inserts a row with a caller-chosen LeaveID on a caller-supplied open connection, returning
    ''' nothing. Unlike the own-connection overload, the SQL does not switch IDENTITY_INSERT. The
    ''' caller must therefore have run SET IDENTITY_INSERT [tLeave] ON on this same connection
    ''' beforehand, and turn it off afterwards; otherwise SQL Server rejects an explicit value for
    ''' the identity column. This lets a caller enable the setting once and insert many rows with
    ''' their IDs kept.
    ''' </summary>
    Friend Shared Sub Insert( _
                    ByVal scConnection As SqlConnection, _
                    ByVal decLeaveID As Decimal, _
                    ByVal decAbsentTypeID As Decimal, _
                    ByVal strLeaveDescription As String, _
                    ByVal dtLeaveStartDate As Date, _
                    ByVal dtLeaveEndDate As Date, _
                    ByVal blnLeaveIsApprove As Boolean, _
                    ByVal blnLeaveIsActive As Boolean, _
                    ByVal blnLeaveIsRejected As Boolean, _
                    ByVal strLeaveResponseNote As String, _
                    ByVal decContactID As Decimal, _
                    ByVal strLeaveApproveBy As String, _
                    ByVal blnLeaveIsSentToMYOB As Nullable(Of Boolean), _
                    ByVal strLeaveTotalHours As String, _
                    ByVal dtLeaveSentToMYOBDate As Nullable(Of Date), _
                    ByVal blnLeaveIsSent As Nullable(Of Boolean), _
                    ByVal blnLeaveIsAllDay As Nullable(Of Boolean) _
                )

        Dim sSQL As String

        Try

            ' LeaveID appears in both lists, but no SET statement surrounds the insert; the state
            ' of the connection decides whether the insert is allowed.
            sSQL = "INSERT INTO [tLeave] ([LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], " & _
                                            "[LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], " & _
                                            "[ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], " & _
                                            "[LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay]) " & _
                  "VALUES (@LeaveID, @AbsentTypeID, @LeaveDescription, @LeaveStartDate, @LeaveEndDate, " & _
                                            "@LeaveIsApprove, @LeaveIsActive, @LeaveIsRejected, @LeaveResponseNote, " & _
                                            "@ContactID, @LeaveApproveBy, @LeaveIsSentToMYOB, @LeaveTotalHours, " & _
                                            "@LeaveSentToMYOBDate, @LeaveIsSent, @LeaveIsAllDay)"


            Using scCommand As New SqlCommand(sSQL, scConnection)

                ' decLeaveID is written exactly as given, with no check here that it is unused.
                scCommand.Parameters.Add("@LeaveID", SqlDbType.Decimal).Value = decLeaveID

                scCommand.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = decAbsentTypeID
                scCommand.Parameters.Add("@LeaveDescription", SqlDbType.VarChar).Value = strLeaveDescription

                scCommand.Parameters.Add("@LeaveStartDate", SqlDbType.DateTime).Value = dtLeaveStartDate
                scCommand.Parameters.Add("@LeaveEndDate", SqlDbType.DateTime).Value = dtLeaveEndDate

                scCommand.Parameters.Add("@LeaveIsApprove", SqlDbType.Bit).Value = blnLeaveIsApprove
                scCommand.Parameters.Add("@LeaveIsActive", SqlDbType.Bit).Value = blnLeaveIsActive
                scCommand.Parameters.Add("@LeaveIsRejected", SqlDbType.Bit).Value = blnLeaveIsRejected

                scCommand.Parameters.Add("@LeaveResponseNote", SqlDbType.VarChar).Value = strLeaveResponseNote
                scCommand.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = decContactID
                scCommand.Parameters.Add("@LeaveApproveBy", SqlDbType.VarChar).Value = strLeaveApproveBy

                If (blnLeaveIsSentToMYOB Is Nothing) Then
                    scCommand.Parameters.Add("@LeaveIsSentToMYOB", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@LeaveIsSentToMYOB", SqlDbType.Bit).Value = blnLeaveIsSentToMYOB
                End If


                If (strLeaveTotalHours Is Nothing) Then
                    scCommand.Parameters.Add("@LeaveTotalHours", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@LeaveTotalHours", SqlDbType.VarChar).Value = strLeaveTotalHours
                End If

                If (dtLeaveSentToMYOBDate Is Nothing) Then
                    scCommand.Parameters.Add("@LeaveSentToMYOBDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@LeaveSentToMYOBDate", SqlDbType.DateTime).Value = dtLeaveSentToMYOBDate
                End If

                If (blnLeaveIsSent Is Nothing) Then
                    scCommand.Parameters.Add("@LeaveIsSent", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@LeaveIsSent", SqlDbType.Bit).Value = blnLeaveIsSent
                End If

                If (blnLeaveIsAllDay Is Nothing) Then
                    scCommand.Parameters.Add("@LeaveIsAllDay", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@LeaveIsAllDay", SqlDbType.Bit).Value = blnLeaveIsAllDay
                End If


                ' Nothing is returned, because the caller already knows the key.
                scCommand.ExecuteNonQuery()

            End Using


        Catch exThreadEx As Threading.ThreadAbortException
            Throw

        Catch exExcep As Exception
            Throw New ApplicationException("clstLeave.Insert: Error inserting record to table ""tLeave"": " & exExcep.Message, exExcep)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts a row with a generated key inside a caller's SqlTransaction on the caller's open
    ''' connection and returns the new LeaveID. Both the insert and the identity query are given the
    ''' transaction, which SqlClient requires when the connection has a pending local transaction.
    ''' The row stays uncommitted until the caller commits, and a rollback removes it even though
    ''' its LeaveID has already been returned. Neither the connection nor the transaction is closed,
    ''' committed or rolled back here.
    ''' </summary>
    Friend Shared Function Insert( _
                    ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction, _
                    ByVal decAbsentTypeID As Decimal, _
                    ByVal strLeaveDescription As String, _
                    ByVal dtLeaveStartDate As Date, _
                    ByVal dtLeaveEndDate As Date, _
                    ByVal blnLeaveIsApprove As Boolean, _
                    ByVal blnLeaveIsActive As Boolean, _
                    ByVal blnLeaveIsRejected As Boolean, _
                    ByVal strLeaveResponseNote As String, _
                    ByVal decContactID As Decimal, _
                    ByVal strLeaveApproveBy As String, _
                    ByVal blnLeaveIsSentToMYOB As Nullable(Of Boolean), _
                    ByVal strLeaveTotalHours As String, _
                    ByVal dtLeaveSentToMYOBDate As Nullable(Of Date), _
                    ByVal blnLeaveIsSent As Nullable(Of Boolean), _
                    ByVal blnLeaveIsAllDay As Nullable(Of Boolean) _
                ) As Decimal

        Dim sSQL As String

        Try

            ' The line breaks differ, but the column and value lists are the same as in the first
            ' overload.
            sSQL = "INSERT INTO [tLeave] ([AbsentTypeID], [LeaveDescription], [LeaveStartDate], " & _
                                            "[LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], " & _
                                            "[ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], " & _
                                            "[LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay]) " & _
                  "VALUES (@AbsentTypeID, @LeaveDescription, @LeaveStartDate, " & _
                                            "@LeaveEndDate, @LeaveIsApprove, @LeaveIsActive, @LeaveIsRejected, @LeaveResponseNote, " & _
                                            "@ContactID, @LeaveApproveBy, @LeaveIsSentToMYOB, @LeaveTotalHours, " & _
                                            "@LeaveSentToMYOBDate, @LeaveIsSent, @LeaveIsAllDay)"

            ' Passing stTransaction enlists the command in it; stTransaction must belong to
            ' scConnection, or SqlClient rejects the command.
            Using scCommand As New SqlCommand(sSQL, scConnection, stTransaction)

                scCommand.Parameters.Add("@AbsentTypeID", SqlDbType.Decimal).Value = decAbsentTypeID
                scCommand.Parameters.Add("@LeaveDescription", SqlDbType.VarChar).Value = strLeaveDescription

                scCommand.Parameters.Add("@LeaveStartDate", SqlDbType.DateTime).Value = dtLeaveStartDate
                scCommand.Parameters.Add("@LeaveEndDate", SqlDbType.DateTime).Value = dtLeaveEndDate

                scCommand.Parameters.Add("@LeaveIsApprove", SqlDbType.Bit).Value = blnLeaveIsApprove
                scCommand.Parameters.Add("@LeaveIsActive", SqlDbType.Bit).Value = blnLeaveIsActive
                scCommand.Parameters.Add("@LeaveIsRejected", SqlDbType.Bit).Value = blnLeaveIsRejected

                scCommand.Parameters.Add("@LeaveResponseNote", SqlDbType.VarChar).Value = strLeaveResponseNote
                scCommand.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = decContactID
                scCommand.Parameters.Add("@LeaveApproveBy", SqlDbType.VarChar).Value = strLeaveApproveBy

                If (blnLeaveIsSentToMYOB Is Nothing) Then
                    scCommand.Parameters.Add("@LeaveIsSentToMYOB", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@LeaveIsSentToMYOB", SqlDbType.Bit).Value = blnLeaveIsSentToMYOB
                End If


                If (strLeaveTotalHours Is Nothing) Then
                    scCommand.Parameters.Add("@LeaveTotalHours", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@LeaveTotalHours", SqlDbType.VarChar).Value = strLeaveTotalHours
                End If

                If (dtLeaveSentToMYOBDate Is Nothing) Then
                    scCommand.Parameters.Add("@LeaveSentToMYOBDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@LeaveSentToMYOBDate", SqlDbType.DateTime).Value = dtLeaveSentToMYOBDate
                End If


                If (blnLeaveIsSent Is Nothing) Then
                    scCommand.Parameters.Add("@LeaveIsSent", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@LeaveIsSent", SqlDbType.Bit).Value = blnLeaveIsSent
                End If

                If (blnLeaveIsAllDay Is Nothing) Then
                    scCommand.Parameters.Add("@LeaveIsAllDay", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@LeaveIsAllDay", SqlDbType.Bit).Value = blnLeaveIsAllDay
                End If

                ' The new row is visible only inside the transaction until the caller commits.
                scCommand.ExecuteNonQuery()

            End Using

            ' The identity query carries the same transaction and returns the key of the
            ' uncommitted row, e.g. 42; SQL Server does not hand 42 back for reuse if the caller
            ' later rolls back.
            Using scCmdNew As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                Insert = CDec(scCmdNew.ExecuteScalar)
            End Using

        Catch exThreadEx As Threading.ThreadAbortException
            Throw

        Catch exExcep As Exception
            ' The transaction is left as it is; the caller, on catching this ApplicationException,
            ' decides whether to roll back.
            Throw New ApplicationException("clstLeave.Insert: Error inserting record to table ""tLeave"": " & exExcep.Message, exExcep)

        End Try

    End Function

#End Region

End Class
