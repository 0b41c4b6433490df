' Reads and deletes rows of the tLeave table with ADO.NET. Each DataSet-returning method selects
' the same sixteen columns and fills them into a table named tLeave, using a caller-owned
' connection and transaction so the read joins the caller's unit of work. The parameter-based
' variants build their WHERE clause from the SqlParameter names, so those names double as column
' names, and the Sort variants append the caller's ORDER BY text. Deletes come in three forms: one
' opens its own connection from gConnectionString, and two run on a connection the caller
' supplies, with or without a transaction. Failures are rewrapped as ApplicationException with the
' method name and the inner exception, while ThreadAbortException passes through unchanged.
Option Strict On
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.SqlClient
Partial Friend NotInheritable Class clstLeave

#Region " Methods "

    ''' <summary>
    ''' Returns every row of tLeave, ordered by strOrderBy. That text is appended verbatim after
    ''' ORDER BY, so it must be a complete sort list written with tLeave column names, such as
    ''' "[LeaveStartDate] DESC, [LeaveID]".
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As DataSet

        Try
            Dim strSQL As String = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave] ORDER BY " & strOrderBy
            ' The transaction must be the one the connection is currently in, or Nothing when none
            ' is open, because SqlCommand rejects a mismatch when the command executes.
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New DataSet
                    ' Fill opens the connection itself if it is closed and closes it again
                    ' afterwards. An already open connection is left open, so the caller keeps
                    ' control of its lifetime.
                    daAdapter.Fill(dsDataSet, "tLeave")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Rethrown unchanged so a thread abort is not disguised as a data error by the general
            ' handler below.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException and its message is appended, so the
            ' SQL Server error text reaches the caller.
            Throw New ApplicationException("clstLeave.GetDataSet: Error retrieving data from table ""tLeave"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns the rows where each supplied parameter's column equals its value, with the tests
    ''' joined by AND. With no parameters the WHERE clause is dropped and all rows come back.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataSet

        Try
            Dim lstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave]"
            For Each par As SqlParameter In aspParams
                ' Parameter names map straight to column names, so a name without '@' is rejected
                ' before any SQL is sent.
                If par.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
                Else
                    ' Trim strips '@' from both ends, so "@ContactID" yields "[ContactID] =
                    ' @ContactID". The name must match a tLeave column, or the server reports an
                    ' invalid column name.
                    lstrWhere.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then
                ' Example: parameters "@ContactID" and "@LeaveIsActive" give " WHERE [ContactID] =
                ' @ContactID AND [LeaveIsActive] = @LeaveIsActive".
                strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The same parameter objects both name the columns and carry the values. After
                ' this call they belong to this command's collection, so ADO.NET refuses to add
                ' those instances to another command.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New DataSet
                    daAdapter.Fill(dsDataSet, "tLeave")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLeave.GetDataSet: Error retrieving data from table ""tLeave"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Combines the equality filter of GetDataSet with the ordering of GetDataSetSort. The sort
    ''' text is appended only after the filter is built, because WHERE must come before ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataSet

        Try
            Dim lstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave]"
            For Each par As SqlParameter In aspParams
                If par.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
                Else
                    lstrWhere.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If
            strSQL &= " ORDER BY " & strOrderBy
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New DataSet
                    daAdapter.Fill(dsDataSet, "tLeave")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLeave.GetDataSet: Error retrieving data from table ""tLeave"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Works like GetDataSet, but parameters with string values are matched with LIKE so the
    ''' caller's value can carry wildcards. The .NET type of par.Value, not the column's type, picks
    ''' the operator.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataSet

        Try
            Dim lstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave]"
            For Each par As SqlParameter In aspParams
                If par.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
                ElseIf TypeOf par.Value Is String Then
                    ' Example: "@LeaveDescription" with the value "Sick%" gives
                    ' "[LeaveDescription] LIKE @LeaveDescription", which matches any description
                    ' starting with Sick. A value with no % or _ behaves like equality.
                    lstrWhere.Add("[" & par.ParameterName.Trim("@"c) & "] LIKE " & par.ParameterName)
                Else
                    ' Non-string values such as Decimal IDs and Boolean flags keep exact equality.
                    ' A DBNull value also lands here and, under the default ANSI_NULLS setting,
                    ' matches no rows.
                    lstrWhere.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New DataSet
                    daAdapter.Fill(dsDataSet, "tLeave")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLeave.GetDataSet: Error retrieving data from table ""tLeave"": " & ex.Message, ex)
        End Try

    End Function

    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataSet

        Try
            Dim lstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave]"
            For Each par As SqlParameter In aspParams
                If par.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
                ElseIf TypeOf par.Value Is String Then
                    lstrWhere.Add("[" & par.ParameterName.Trim("@"c) & "] LIKE " & par.ParameterName)
                Else
                    lstrWhere.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If
            strSQL &= " ORDER BY " & strOrderBy
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New DataSet
                    daAdapter.Fill(dsDataSet, "tLeave")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLeave.GetDataSet: Error retrieving data from table ""tLeave"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Fetches the rows with the given LeaveID into a new DataSet. When no row has that ID, the
    ''' tLeave table comes back empty rather than Nothing.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal decLeaveID As Decimal) As DataSet

        Try
            Dim strSelect As String = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave]" & _
             " WHERE [LeaveID] = @LeaveID"
            Using cmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                ' AddWithValue takes the SQL type from the Decimal argument, so the ID is sent as
                ' a decimal value.
                cmdSelect.Parameters.AddWithValue("@LeaveID", decLeaveID)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New DataSet
                    daAdapter.Fill(dsDataSet, "tLeave")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLeave.GetDataSet: Error retrieving data from table ""tLeave"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Runs the same query as the LeaveID overload of GetDataSet; only the method name in the
    ''' wrapped error message differs.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal decLeaveID As Decimal) As DataSet

        Try
            Dim strSelect As String = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave]" & _
             " WHERE [LeaveID] = @LeaveID"
            Using cmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)
                cmdSelect.Parameters.AddWithValue("@LeaveID", decLeaveID)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New DataSet
                    daAdapter.Fill(dsDataSet, "tLeave")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLeave.GetRecord: Error retrieving data from table ""tLeave"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Applies the same equality filter as the parameter-array GetDataSet and reports failures
    ''' under the GetRecord name. Nothing limits the result to one row, so callers that expect a
    ''' single record should check the row count.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataSet

        Try
            Dim lstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave]"
            For Each par As SqlParameter In aspParams
                If par.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
                Else
                    lstrWhere.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New DataSet
                    daAdapter.Fill(dsDataSet, "tLeave")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLeave.GetRecord: Error retrieving data from table ""tLeave"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Looks up rows from a parameter array with the LIKE rule of GetDataSetLike and reports
    ''' failures under the GetRecord name.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataSet

        Try
            Dim lstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave]"
            For Each par As SqlParameter In aspParams
                If par.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & par.ParameterName)
                ElseIf TypeOf par.Value Is String Then
                    lstrWhere.Add("[" & par.ParameterName.Trim("@"c) & "] LIKE " & par.ParameterName)
                Else
                    lstrWhere.Add("[" & par.ParameterName.Trim("@"c) & "] = " & par.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New DataSet
                    daAdapter.Fill(dsDataSet, "tLeave")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLeave.GetRecord: Error retrieving data from table ""tLeave"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Deletes by LeaveID on its own connection from gConnectionString. It therefore cannot join a
    ''' caller's transaction, and the delete takes effect as soon as the statement runs.
    ''' </summary>
    Friend Shared Sub Delete(ByVal decLeaveID As Decimal)

        Try
            Dim strDelete As String = "DELETE FROM [tLeave] WHERE [LeaveID] = @LeaveID"
            Using scConnection As New SqlConnection(gConnectionString)
                scConnection.Open()
                Using cmdDelete As New SqlCommand(strDelete, scConnection)
                    cmdDelete.Parameters.AddWithValue("@LeaveID", decLeaveID)
                    ' The affected row count is ignored, so an ID with no matching row deletes
                    ' nothing and raises no error.
                    cmdDelete.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLeave.Delete: Error deleting data from table ""tLeave"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs on a connection that the caller has already opened; this method never opens, closes or
    ''' disposes it. Because no transaction is passed, the command is refused if that connection has
    ''' a pending local transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal decLeaveID As Decimal)

        Try
            Dim strDelete As String = "DELETE FROM [tLeave] WHERE [LeaveID] = @LeaveID"
            Using cmdDelete As New SqlCommand(strDelete, scConnection)
                cmdDelete.Parameters.AddWithValue("@LeaveID", decLeaveID)
                ' If the connection is not open, ExecuteNonQuery throws, and the handler below
                ' wraps that as an ApplicationException.
                cmdDelete.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLeave.Delete: Error deleting data from table ""tLeave"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes inside the caller's transaction, so the row is gone only once the caller commits and
    ''' returns if the caller rolls back.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal decLeaveID As Decimal)

        Try
            Dim strDelete As String = "DELETE FROM [tLeave] WHERE [LeaveID] = @LeaveID"
            Using cmdDelete As New SqlCommand(strDelete, scConnection, stTransaction)
                cmdDelete.Parameters.AddWithValue("@LeaveID", decLeaveID)
                cmdDelete.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLeave.Delete: Error deleting data from table ""tLeave"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region " Custom Method"

    ''' <summary>
    ''' Reads only the LeaveIsAllDay flag for one leave, on its own connection. It returns False
    ''' both when no row matches and when the stored value is NULL.
    ''' </summary>
    Friend Shared Function GetAllDayEvent(ByVal lngLeaveID As Long) As Boolean
        Dim isAllDayEvent As Boolean = False
        Dim strSQL As String = "Select LeaveIsAllDay FROM tLeave WHERE LeaveID = @LeaveID"
        Using scConnection As New SqlConnection(gConnectionString)
            Dim scCommand As New SqlCommand(strSQL, scConnection)
            scConnection.Open()

            With scCommand
                ' AddWithValue types the parameter from the Long argument, so the ID is sent as a
                ' bigint.
                .Parameters.AddWithValue("@LeaveID", lngLeaveID).Value = lngLeaveID
            End With

            Dim srReader As SqlDataReader = scCommand.ExecuteReader()
            ' Each returned row overwrites the flag, so if several rows shared the ID, the last
            ' one read would decide the result.
            While srReader.Read()
                If Not srReader(0) Is DBNull.Value Then
                    ' The DBNull check must come first, because converting DBNull to Boolean
                    ' throws an InvalidCastException.
                    isAllDayEvent = CType(srReader(0), Boolean)
                End If
            End While
            ' close your reader and your connection.
            srReader.Close()
            scConnection.Close()
        End Using
        Return isAllDayEvent
    End Function

#End Region
End Class
