' Reads rows of the tLeave table into ADO.NET objects through a set of shared query helpers that
' all select the same sixteen columns. Each helper builds its SQL text, opens a new SqlConnection
' on gConnectionString, fills a DataTable through a SqlDataAdapter and disposes all of these
' before returning, so no connection or state is kept between calls. The row-returning methods
' give back only the first filled row or Nothing, while the table-returning methods give back the
' whole filled table. The parameter-driven helpers turn each SqlParameter name into a WHERE term
' joined with AND. The Like helpers switch string values to LIKE, and the Sort helpers append an
' ORDER BY that ValidateOrderBy checks.
Imports System.Data.SqlClient


Partial Friend NotInheritable Class clstLeave

#Region " Class Level Methods "

#Region " GetDataRow - No Parameters "

    ''' <summary>
    ''' Returns the first row of an unfiltered select over tLeave, or Nothing when the table is
    ''' empty. There is no ORDER BY, so SQL Server promises no row order and the server decides
    ''' which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow() As DataRow
        Dim drData As DataRow = Nothing

        Try

            Dim strSQL As String
            strSQL = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave]"

            ' Each call opens its own connection. The nested Using blocks dispose the command,
            ' adapter and table even when Fill throws, and the exception then reaches the Catch
            ' handlers below.
            Using cnSQL As New SqlConnection(gConnectionString)
                cnSQL.Open()
                Using cmSQL As New SqlCommand(strSQL, cnSQL)
                    Using daSQL As New SqlDataAdapter(cmSQL)
                        Using dt As New DataTable("tLeave")
                            daSQL.Fill(dt)
                            ' An empty result leaves drData as Nothing, so callers must test for
                            ' Nothing rather than expect an exception.
                            If dt.Rows.Count > 0 Then
                                drData = dt.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                ' Disposing the connection at End Using would also close it, so this Close only
                ' releases it before the block ends.
                cnSQL.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so the next handler does not wrap it in
            ' an ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure, including connection, SQL and Fill errors, is rethrown with the
            ' method and table name added to the message. The original exception stays available
            ' as InnerException.
            Throw New ApplicationException("clstLeave.GetDataRow: Error retrieving data from table ""tLeave"": " & ex.Message, ex)
        End Try

        Return drData
    End Function

#End Region ' GetDataRow - No Parameters

#Region " GetDataRow - Equals "

    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As DataRow
        Dim drData As DataRow = Nothing

        Try

            Dim strCriteria As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave]"

            For Each spParam As SqlParameter In aspParams
                ' The name serves as both the column name and the placeholder, so a missing @ is
                ' rejected before any SQL runs. The throw is inside the Try, so callers receive it
                ' wrapped in a second ApplicationException.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes @ from both ends, so "@LeaveID" becomes the bracketed column
                ' "[LeaveID]" while the untrimmed name stays as the placeholder.
                strCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' An empty parameter array adds no WHERE, and the query reads the whole table just as
            ' the parameterless overload does.
            If strCriteria.Count > 0 Then
                ' The terms are joined with AND, so a row must satisfy every parameter to be
                ' returned.
                strSQL &= " WHERE " & Join(strCriteria.ToArray(), " AND ")
            End If

            Using cnSQL As New SqlConnection(gConnectionString)
                cnSQL.Open()
                Using cmSQL As New SqlCommand(strSQL, cnSQL)
                    ' The caller's own SqlParameter objects are attached to this command and
                    ' supply the values for the placeholders built above, so their names must
                    ' match exactly.
                    cmSQL.Parameters.AddRange(aspParams)
                    Using daSQL As New SqlDataAdapter(cmSQL)
                        Using dt As New DataTable("tLeave")
                            daSQL.Fill(dt)
                            If dt.Rows.Count > 0 Then
                                drData = dt.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                cnSQL.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLeave.GetDataRow: Error retrieving data from table ""tLeave"": " & ex.Message, ex)
        End Try

        Return drData
    End Function

#End Region ' GetDataRow - Equals

#Region " GetDataRow - Like "

    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As DataRow
        Dim drData As DataRow = Nothing

        Try

            Dim strCriteria As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The test is on the runtime type of Value. A Nothing or DBNull value is not a
                ' String and takes the = branch, and under default ANSI null handling = NULL
                ' matches no row.
                If TypeOf spParam.Value Is String Then
                    strCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If strCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(strCriteria.ToArray(), " AND ")
            End If

            Using cnSQL As New SqlConnection(gConnectionString)
                cnSQL.Open()
                Using cmSQL As New SqlCommand(strSQL, cnSQL)
                    cmSQL.Parameters.AddRange(aspParams)
                    Using daSQL As New SqlDataAdapter(cmSQL)
                        Using dt As New DataTable("tLeave")
                            daSQL.Fill(dt)
                            If dt.Rows.Count > 0 Then
                                drData = dt.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                cnSQL.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLeave.GetDataRow: Error retrieving data from table ""tLeave"": " & ex.Message, ex)
        End Try

        Return drData
    End Function

#End Region ' GetDataRow - Like

#Region " GetDataRow - By Primary Key(s) "

    ''' <summary>
    ''' Looks up a row by LeaveID and returns it, or Nothing if no row has that LeaveID. The Decimal
    ''' parameter type is what separates this overload from the ParamArray one.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal decLeaveID As Decimal) As DataRow
        Dim drData As DataRow = Nothing

        Try

            Dim strSQL As String
            strSQL = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave] WHERE [LeaveID] = @LeaveID"

            Using cnSQL As New SqlConnection(gConnectionString)
                cnSQL.Open()
                Using cmSQL As New SqlCommand(strSQL, cnSQL)
                    ' AddWithValue infers the SQL type from the Decimal argument, so the value is
                    ' sent as a decimal parameter.
                    cmSQL.Parameters.AddWithValue("@LeaveID", decLeaveID)
                    Using daSQL As New SqlDataAdapter(cmSQL)
                        Using dt As New DataTable("tLeave")
                            daSQL.Fill(dt)
                            If dt.Rows.Count > 0 Then
                                drData = dt.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                cnSQL.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLeave.GetDataRow: Error retrieving data from table ""tLeave"": " & ex.Message, ex)
        End Try

        Return drData
    End Function

#End Region ' GetDataRow - By Primary Key(s)

#End Region ' Class Level Methods

#Region " Shared Methods "

#Region " ValidateOrderBy "

    ''' <summary>
    ''' Passes an ORDER BY fragment through only if it matches ORDER_BY_PATTERN, ignoring case, and
    ''' throws on a mismatch. Nothing skips the check and is returned as is, and callers then
    ''' concatenate it as an empty string.
    ''' </summary>
    Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String
        If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, ORDER_BY_PATTERN, System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        ' The string is returned unchanged, so whatever the pattern accepts is placed verbatim
        ' after ORDER BY.
        Return strOrderBy
    End Function

#End Region ' ValidateOrderBy

#Region " GetDataTable "

    ''' <summary>
    ''' Returns every row of tLeave. Unlike GetDataRow, a successful call always yields a DataTable,
    ''' which has zero rows when the table is empty.
    ''' </summary>
    Friend Shared Function GetDataTable() As DataTable
        Dim dt As DataTable

        Try

            Dim strSQL As String
            strSQL = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave]"

            Using cnSQL As New SqlConnection(gConnectionString)
                cnSQL.Open()
                Using cmSQL As New SqlCommand(strSQL, cnSQL)
                    Using daSQL As New SqlDataAdapter(cmSQL)
                        ' The table is created outside any Using because it is returned to the
                        ' caller, who then owns and disposes it.
                        dt = New DataTable("tLeave")
                        daSQL.Fill(dt)
                    End Using
                End Using
                cnSQL.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLeave.GetDataTable: Error retrieving data from table ""tLeave"": " & ex.Message, ex)
        End Try

        Return dt
    End Function

#End Region ' GetDataTable

#Region " GetDataTableSort "

    ''' <summary>
    ''' Returns the whole table sorted by strOrderBy, placed verbatim after ORDER BY once
    ''' ValidateOrderBy accepts it.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As DataTable
        Dim dt As DataTable

        Try

            Dim strSQL As String
            ' Validation runs while the SQL string is built, before any connection opens. A
            ' rejected clause reaches the caller as an ApplicationException that wraps the one
            ' from ValidateOrderBy. A Nothing order leaves a bare ORDER BY, which the server
            ' rejects during Fill, and that error is wrapped the same way.
            strSQL = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave] ORDER BY " & ValidateOrderBy(strOrderBy)

            Using cnSQL As New SqlConnection(gConnectionString)
                cnSQL.Open()
                Using cmSQL As New SqlCommand(strSQL, cnSQL)
                    Using daSQL As New SqlDataAdapter(cmSQL)
                        dt = New DataTable("tLeave")
                        daSQL.Fill(dt)
                    End Using
                End Using
                cnSQL.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLeave.GetDataTable: Error retrieving data from table ""tLeave"": " & ex.Message, ex)
        End Try

        Return dt
    End Function

#End Region ' GetDataTableSort

#Region " GetDataTable by Parameters "

    ''' <summary>
    ''' Returns all rows whose columns equal the given parameters, building the filter the same way
    ''' as the equality GetDataRow. An empty parameter array returns the whole table, and zero
    ''' matches give an empty table rather than Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As DataTable
        Dim dt As DataTable

        Try

            Dim strCriteria As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If strCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(strCriteria.ToArray(), " AND ")
            End If

            Using cnSQL As New SqlConnection(gConnectionString)
                cnSQL.Open()
                Using cmSQL As New SqlCommand(strSQL, cnSQL)
                    cmSQL.Parameters.AddRange(aspParams)
                    Using daSQL As New SqlDataAdapter(cmSQL)
                        dt = New DataTable("tLeave")
                        daSQL.Fill(dt)
                    End Using
                End Using
                cnSQL.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLeave.GetDataTable: Error retrieving data from table ""tLeave"": " & ex.Message, ex)
        End Try

        Return dt
    End Function

#End Region ' GetDataTable by Parameters

#Region " GetDataTableSort by Parameters "

    ''' <summary>
    ''' Combines the equality filter of GetDataTable with the validated ORDER BY of
    ''' GetDataTableSort, and both use the same rules for parameter names and order strings.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As DataTable
        Dim dt As DataTable

        Try

            Dim strCriteria As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If strCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(strCriteria.ToArray(), " AND ")
            End If

            ' The ORDER BY is appended after the WHERE clause because SQL requires it there. For
            ' example, @ContactID with "LeaveStartDate" gives "... WHERE [ContactID] = @ContactID
            ' ORDER BY LeaveStartDate".
            strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using cnSQL As New SqlConnection(gConnectionString)
                cnSQL.Open()
                Using cmSQL As New SqlCommand(strSQL, cnSQL)
                    cmSQL.Parameters.AddRange(aspParams)
                    Using daSQL As New SqlDataAdapter(cmSQL)
                        dt = New DataTable("tLeave")
                        daSQL.Fill(dt)
                    End Using
                End Using
                cnSQL.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLeave.GetDataTable: Error retrieving data from table ""tLeave"": " & ex.Message, ex)
        End Try

        Return dt
    End Function

#End Region ' GetDataTableSort by Parameters

#Region " GetDataTableLike "

    ''' <summary>
    ''' Table form of GetDataRowLike: string parameters become LIKE terms, all other parameters
    ''' become = terms, and all terms are joined with AND. No matches give an empty table.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As DataTable
        Dim dt As DataTable

        Try

            Dim strCriteria As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A string without wildcards still goes through LIKE and then behaves much like
                ' equality, but any % or _ inside the value acts as a wildcard.
                If TypeOf spParam.Value Is String Then
                    strCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If strCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(strCriteria.ToArray(), " AND ")
            End If

            Using cnSQL As New SqlConnection(gConnectionString)
                cnSQL.Open()
                Using cmSQL As New SqlCommand(strSQL, cnSQL)
                    cmSQL.Parameters.AddRange(aspParams)
                    Using daSQL As New SqlDataAdapter(cmSQL)
                        dt = New DataTable("tLeave")
                        daSQL.Fill(dt)
                    End Using
                End Using
                cnSQL.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLeave.GetDataTable: Error retrieving data from table ""tLeave"": " & ex.Message, ex)
        End Try

        Return dt
    End Function

#End Region ' GetDataTableLike

#Region " GetDataTableLikeSort "

    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As DataTable
        Dim dt As DataTable

        Try

            Dim strCriteria As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    strCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strCriteria.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If strCriteria.Count > 0 Then
                strSQL &= " WHERE " & Join(strCriteria.ToArray(), " AND ")
            End If

            ' The sort is validated after the criteria loop, so a bad parameter name is reported
            ' before a bad ORDER BY.
            strSQL &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using cnSQL As New SqlConnection(gConnectionString)
                cnSQL.Open()
                Using cmSQL As New SqlCommand(strSQL, cnSQL)
                    cmSQL.Parameters.AddRange(aspParams)
                    Using daSQL As New SqlDataAdapter(cmSQL)
                        dt = New DataTable("tLeave")
                        daSQL.Fill(dt)
                    End Using
                End Using
                cnSQL.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLeave.GetDataTable: Error retrieving data from table ""tLeave"": " & ex.Message, ex)
        End Try

        Return dt
    End Function

#End Region ' GetDataTableLikeSort

#Region " GetDataTable by PK's "

    ''' <summary>
    ''' Returns the rows with the given LeaveID as a table, which is empty when none match. Callers
    ''' that want a single DataRow or Nothing use the Decimal GetDataRow overload instead.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal decLeaveID As Decimal) As DataTable
        Dim dt As DataTable

        Try

            Dim strSQL As String
            strSQL = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave] WHERE [LeaveID] = @LeaveID"

            Using cnSQL As New SqlConnection(gConnectionString)
                cnSQL.Open()
                Using cmSQL As New SqlCommand(strSQL, cnSQL)
                    ' Named to match the @LeaveID placeholder in the SQL text. The Decimal type
                    ' carries through to the server as a decimal parameter.
                    cmSQL.Parameters.AddWithValue("@LeaveID", decLeaveID)
                    Using daSQL As New SqlDataAdapter(cmSQL)
                        dt = New DataTable("tLeave")
                        daSQL.Fill(dt)
                    End Using
                End Using
                cnSQL.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLeave.GetDataTable: Error retrieving data from table ""tLeave"": " & ex.Message, ex)
        End Try

        Return dt
    End Function

#End Region ' GetDataTable by PK's

#End Region ' Shared Methods

End Class
