Partial Friend NotInheritable Class clstLeave

    ''' <summary>
    ''' Whitelist of the only column names BuildOrderBy will put into an ORDER BY. It lists the same
    ''' sixteen columns as the SELECT statements below, so a column added to those queries cannot be
    ''' sorted on until it is added here too.
    ''' </summary>
    Private Shared ReadOnly astrOrderByColumns() As String = {"LeaveID", "AbsentTypeID", "LeaveDescription", "LeaveStartDate", "LeaveEndDate", "LeaveIsApprove", "LeaveIsActive", "LeaveIsRejected", "LeaveResponseNote", "ContactID", "LeaveApproveBy", "LeaveIsSentToMYOB", "LeaveTotalHours", "LeaveSentToMYOBDate", "LeaveIsSent", "LeaveIsAllDay"}

    ''' <summary>
    ''' Builds the ORDER BY list from a comma separated list of "tLeave" columns, each optionally followed by ASC or DESC.
    ''' </summary>
    Private Shared Function BuildOrderBy(ByVal strOrderBy As String) As String
        Dim items As New List(Of String)
        For Each strItem As String In strOrderBy.Split(","c)
            ' Each comma separated item is split on spaces and tabs with empty entries dropped, so
            ' "LeaveID   DESC" still gives two parts. An empty item, from an empty string, a
            ' doubled comma or a trailing comma, gives zero parts and is rejected. More than two
            ' parts, such as "LeaveID DESC X", is rejected as well.
            Dim astrParts() As String = strItem.Trim().Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' Because an empty list always throws, every Sort method needs at least one column.
            ' Callers that want no ordering must use the methods without Sort.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            Dim strColumn As String = astrParts(0)
            ' Accepts a column already wrapped in square brackets by removing one outer pair
            ' before the whitelist lookup. "[]" becomes an empty name and fails the lookup.
            If strColumn.Length >= 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then strColumn = strColumn.Substring(1, strColumn.Length - 2)
            ' The match ignores case, and the name written to SQL is the spelling from
            ' astrOrderByColumns, not the caller's text. For example "leavestartdate desc,
            ' [contactid]" becomes "[LeaveStartDate] DESC, [ContactID]".
            Dim strMatch As String = Array.Find(astrOrderByColumns, Function(s) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
            ' The message quotes the caller's text as typed, brackets included, not the stripped
            ' name.
            If strMatch Is Nothing Then Throw New ApplicationException("Invalid sort column: " & astrParts(0))
            ' The brackets come back only around the whitelisted name.
            Dim strEntry As String = "[" & strMatch & "]"
            If astrParts.Length = 2 Then
                ' Only ASC or DESC may follow a column, in any case. It is written out in upper
                ' case. With no direction the column keeps the SQL Server default of ascending.
                If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strEntry = strEntry & " " & astrParts(1).ToUpperInvariant()
                Else
                    Throw New ApplicationException("Invalid sort direction: " & astrParts(1))
                End If
            End If
            items.Add(strEntry)
        Next
        Return String.Join(", ", items)
    End Function

#Region "Create DataSet Function"

    ''' <summary>
    ''' Creates and returns a DataTable object filled with data from the "tLeave" table sort by string order by.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal decLeaveID As Decimal) As DataTable

        ' Returns a DataTable named "tLeave" holding the rows whose LeaveID equals decLeaveID. The
        ' table is empty when no row matches. dt is assigned only by Fill's block, so every path
        ' either assigns it or throws.
        Dim dt As DataTable

        ' BuildOrderBy is called inside this Try. An invalid sort list therefore reaches the
        ' caller as an ApplicationException with the retrieval prefix, and the sort error is kept
        ' as the inner exception.
        Try

            'Get records from the database.
            Dim strSQL As String = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave] WHERE [LeaveID] = @LeaveID ORDER BY " & BuildOrderBy(strOrderBy)
            'Connect to the database and create a SqlCommand to retrieve the data.
            Using conn As New SqlClient.SqlConnection(gConnectionString)
                conn.Open()
                Using cmd As New SqlClient.SqlCommand(strSQL, conn)

                    'Add parameters to the command, which will be passed to the query.
                    cmd.Parameters.AddWithValue("@LeaveID", decLeaveID)

                    'Create and fill a DataTable.
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        ' The table is named "tLeave" so callers can look it up by that name, the
                        ' same name the DataSet methods give their table.
                        dt = New DataTable("tLeave")
                        da.Fill(dt)
                    End Using

                End Using
                ' The Using block still closes the connection when Fill throws. This Close only
                ' runs on the normal path.
                conn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' The thread abort is rethrown as is, not wrapped by the general Exception handler
            ' below, so callers still see the abort type.
            Throw

        Catch ex As Exception
            'Creates the error message.
            Throw New ApplicationException("clstLeave.GetDataTable: Error retrieving data from table ""tLeave"": " & ex.Message, ex)

        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Creates and returns a DataSet object filled with data from the "tLeave" table.
    ''' </summary>
    Friend Shared Function GetDataSet() As DataSet

        ' Returns every row of tLeave, unfiltered, in one DataSet table named "tLeave". Without
        ' ORDER BY, SQL Server gives no guaranteed row order.
        Dim ds As DataSet

        Try

            'Get records from the database.
            Dim strSQL As String = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave]"
            'Connect to the database and create a SqlCommand to retrieve the data.
            Using conn As New SqlClient.SqlConnection(gConnectionString)
                conn.Open()
                Using cmd As New SqlClient.SqlCommand(strSQL, conn)

                    'Create and fill a DataSet.
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        ' Fill names the new table "tLeave" inside the DataSet, so
                        ' ds.Tables("tLeave") holds the rows.
                        ds = New DataSet()
                        da.Fill(ds, "tLeave")
                    End Using

                End Using
                conn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'Creates the error message.
            Throw New ApplicationException("clstLeave.GetDataSet: Error retrieving data from table ""tLeave"": " & ex.Message, ex)

        End Try

        Return ds
    End Function

    ''' <summary>
    ''' Creates and returns a DataSet object filled with data from the "tLeave" table sort by string order by.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As DataSet

        ' Every row of tLeave, ordered by the list checked in BuildOrderBy.
        Dim ds As DataSet

        Try

            'Get records from the database.
            Dim strSQL As String = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave] ORDER BY " & BuildOrderBy(strOrderBy)
            'Connect to the database and create a SqlCommand to retrieve the data.
            Using conn As New SqlClient.SqlConnection(gConnectionString)
                ' The connection is opened only after the SQL text, including the ORDER BY, has
                ' been built and checked.
                conn.Open()
                Using cmd As New SqlClient.SqlCommand(strSQL, conn)

                    'Create and fill a DataSet.
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        ds = New DataSet()
                        da.Fill(ds, "tLeave")
                    End Using

                End Using
                conn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'Creates the error message.
            Throw New ApplicationException("clstLeave.GetDataSet: Error retrieving data from table ""tLeave"": " & ex.Message, ex)

        End Try

        Return ds
    End Function

    ''' <summary>
    ''' Creates and returns a DataSet object filled with data from the "tLeave" table based on the specified WHERE clause.
    ''' </summary>
    ''' <remarks>Example: GetDataSet(New SqlParameter("@Active", True))</remarks>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet

        ' Each parameter name, with its '@' trimmed off, becomes the column it is compared with.
        ' For example "@LeaveIsActive" = True adds "[LeaveIsActive] = @LeaveIsActive". Several
        ' parameters are joined with AND. With no parameters every row is returned. Under the
        ' default ANSI_NULLS setting a DBNull value matches no rows, because "= NULL" is never
        ' true.
        Dim ds As DataSet

        Try

            'Create a list to hold the parameters (where clauses).
            Dim where As New List(Of String)

            'Create the SELECT statement.
            Dim strSQL As String = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave]"

            'Loop through incoming parameters and create SQL WHERE clause.
            For Each param As SqlClient.SqlParameter In aspParams

                'All parameters names need to start with "@".
                If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)

                'Create a where clause - need to do an equality test to avoid end-user
                'SQL injection attack.
                where.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
            Next

            'If parameters were passed in, add the where clause(s).
            If where.Count > 0 Then strSQL = strSQL & " WHERE " & Join(where.ToArray(), " AND ")

            'Connect to the database and create a SqlCommand to retrieve the data.
            Using conn As New SqlClient.SqlConnection(gConnectionString)
                conn.Open()
                ' The caller's SqlParameter objects are added to this command as they are. Pass
                ' new parameter objects on each call, because AddRange rejects a parameter that
                ' already belongs to another command's collection.
                Using cmd As New SqlClient.SqlCommand(strSQL, conn)

                    'Add parameters to the command, which will be passed to the query.
                    cmd.Parameters.AddRange(aspParams)

                    'Create and fill a DataSet.
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        ds = New DataSet()
                        da.Fill(ds, "tLeave")
                    End Using

                End Using
                conn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clstLeave.GetDataSet: Error retrieving data from table ""tLeave"": " & ex.Message, ex)

        End Try

        Return ds
    End Function

    ''' <summary>
    ''' Creates and returns a DataSet object filled with data from the "tLeave" table based on the specified WHERE clause sort by string order by.
    ''' </summary>
    ''' <remarks>Example: GetDataSet(New SqlParameter("@Active", True))</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet

        ' Works like GetDataSet with parameters, but the ORDER BY is appended after the WHERE
        ' clause, which is the order SQL requires. A bad sort list or parameter name throws before
        ' any connection is opened.
        Dim ds As DataSet

        Try

            'Create a list to hold the parameters (where clauses).
            Dim where As New List(Of String)

            'Create the SELECT statement.
            Dim strSQL As String = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave]"

            'Loop through incoming parameters and create SQL WHERE clause.
            For Each param As SqlClient.SqlParameter In aspParams

                'All parameters names need to start with "@".
                If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)

                'Create a where clause - need to do an equality test to avoid end-user
                'SQL injection attack.
                where.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
            Next

            'If parameters were passed in, add the where clause(s).
            If where.Count > 0 Then strSQL = strSQL & " WHERE " & Join(where.ToArray(), " AND ")

            'Add order by clause.
            strSQL = strSQL & " ORDER BY " & BuildOrderBy(strOrderBy)

            'Connect to the database and create a SqlCommand to retrieve the data.
            Using conn As New SqlClient.SqlConnection(gConnectionString)
                conn.Open()
                Using cmd As New SqlClient.SqlCommand(strSQL, conn)

                    'Add parameters to the command, which will be passed to the query.
                    cmd.Parameters.AddRange(aspParams)

                    'Create and fill a DataSet.
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        ds = New DataSet()
                        da.Fill(ds, "tLeave")
                    End Using

                End Using
                conn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clstLeave.GetDataSet: Error retrieving data from table ""tLeave"": " & ex.Message, ex)

        End Try

        Return ds
    End Function

    ''' <summary>
    ''' Creates and returns a DataSet based on the incoming WHERE clause, using the "Like" comparison.
    ''' </summary>
    ''' <remarks>Example: GetDataSetLike(New SqlParameter("@Category", "A %"))</remarks>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet

        ' Works like GetDataSet with parameters, except string values are matched with LIKE. Name
        ' checks run before the connection opens, so a name without '@' fails without touching the
        ' database.
        Dim ds As DataSet

        Try

            'Create a list to hold the parameters (where clauses).
            Dim where As New List(Of String)

            'Create the SELECT statement.
            Dim strSQL As String = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave]"

            'Add parameters.
            For Each param As SqlClient.SqlParameter In aspParams

                'All parameters need to start with "@".
                If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)

                'Allow the user to provide wildcards.
                If TypeOf param.Value Is String Then
                    ' String values are compared with LIKE, so % and _ in the value act as
                    ' wildcards. For example "@LeaveDescription" = "Sick%" matches every
                    ' description starting with "Sick". A string with no wildcard still goes
                    ' through LIKE.
                    where.Add("[" & param.ParameterName.Trim("@"c) & "] LIKE " & param.ParameterName)
                Else
                    ' Non-string values, including DBNull, fall back to an equality test, the same
                    ' as in GetDataSet.
                    where.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
                End If
            Next

            'If parameters were passed, add them to the SQL string.
            If where.Count > 0 Then strSQL = strSQL & " WHERE " & Join(where.ToArray(), " AND ")

            'Connect to the database and create a SqlCommand to retrieve the data.
            Using conn As New SqlClient.SqlConnection(gConnectionString)
                ' The connection opens only after all parameter names have passed the '@' check.
                conn.Open()
                Using cmd As New SqlClient.SqlCommand(strSQL, conn)

                    'Add parameters to the command, which will be passed to the query.
                    cmd.Parameters.AddRange(aspParams)

                    'Create and fill a DataSet.
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        ds = New DataSet
                        da.Fill(ds, "tLeave")
                    End Using

                End Using
                conn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clstLeave.GetDataSet: Error retrieving data from table ""tLeave"": " & ex.Message, ex)

        End Try

        Return ds
    End Function

    ''' <summary>
    ''' Creates and returns a DataSet based on the incoming WHERE clause, using the "Like" comparison sort by string order by.
    ''' </summary>
    ''' <remarks>Example: GetDataSetLike(New SqlParameter("@Category", "A %"))</remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet

        ' Same filtering as GetDataSetLike, followed by the ORDER BY from BuildOrderBy.
        Dim ds As DataSet

        Try

            'Create a list to hold the parameters (where clauses).
            Dim where As New List(Of String)

            'Create the SELECT statement.
            Dim strSQL As String = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave]"

            'Add parameters.
            For Each param As SqlClient.SqlParameter In aspParams

                'All parameters need to start with "@".
                If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)

                'Allow the user to provide wildcards.
                If TypeOf param.Value Is String Then
                    where.Add("[" & param.ParameterName.Trim("@"c) & "] LIKE " & param.ParameterName)
                Else
                    where.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
                End If
            Next

            'If parameters were passed, add them to the SQL string.
            If where.Count > 0 Then strSQL = strSQL & " WHERE " & Join(where.ToArray(), " AND ")

            'Add order by clause.
            strSQL = strSQL & " ORDER BY " & BuildOrderBy(strOrderBy)

            'Connect to the database and create a SqlCommand to retrieve the data.
            Using conn As New SqlClient.SqlConnection(gConnectionString)
                conn.Open()
                Using cmd As New SqlClient.SqlCommand(strSQL, conn)

                    'Add parameters to the command, which will be passed to the query.
                    cmd.Parameters.AddRange(aspParams)

                    'Create and fill a DataSet.
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        ds = New DataSet
                        da.Fill(ds, "tLeave")
                    End Using

                End Using
                conn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clstLeave.GetDataSet: Error retrieving data from table ""tLeave"": " & ex.Message, ex)

        End Try

        Return ds
    End Function

    ''' <summary>
    ''' Creates and returns a DataSet object filled with data from the "tLeave" table Where
    ''' </summary>
    Friend Shared Function GetDataSet( _
        ByVal decLeaveID As Decimal) _
        As DataSet

        ' Rows whose LeaveID equals decLeaveID, in a DataSet table named "tLeave". The table is
        ' empty when nothing matches.
        Dim ds As DataSet

        Try

            'Create SELECT statement.
            Dim strSQL As String = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave] WHERE [LeaveID] = @LeaveID"
            'Connect to the database and create a SqlCommand to retrieve the data.
            Using conn As New SqlClient.SqlConnection(gConnectionString)
                conn.Open()
                Using cmd As New SqlClient.SqlCommand(strSQL, conn)

                    'Add parameters to the command, which will be passed to the query.
                    cmd.Parameters.AddWithValue("@LeaveID", decLeaveID)

                    'Create and fill a DataSet.
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        ds = New DataSet()
                        da.Fill(ds, "tLeave")
                    End Using

                End Using
                conn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'Creates the error message.
            Throw New ApplicationException("clstLeave.GetDataSet: Error retrieving data from table ""tLeave"": " & ex.Message, ex)

        End Try

        Return ds
    End Function

    ''' <summary>
    ''' Creates and returns a DataSet object filled with data from the "tLeave" table Where sort by string order by.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal decLeaveID As Decimal) _
        As DataSet

        ' Same as GetDataSet by LeaveID, with the ORDER BY from BuildOrderBy appended after the
        ' WHERE clause.
        Dim ds As DataSet

        Try

            'Create SELECT statement.
            Dim strSQL As String = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave] WHERE [LeaveID] = @LeaveID ORDER BY " & BuildOrderBy(strOrderBy)
            'Connect to the database and create a SqlCommand to retrieve the data.
            Using conn As New SqlClient.SqlConnection(gConnectionString)
                conn.Open()
                Using cmd As New SqlClient.SqlCommand(strSQL, conn)

                    'Add parameters to the command, which will be passed to the query.
                    cmd.Parameters.AddWithValue("@LeaveID", decLeaveID)

                    'Create and fill a DataSet.
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        ds = New DataSet()
                        da.Fill(ds, "tLeave")
                    End Using

                End Using
                conn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'Creates the error message.
            Throw New ApplicationException("clstLeave.GetDataSet: Error retrieving data from table ""tLeave"": " & ex.Message, ex)

        End Try

        Return ds
    End Function

#End Region

#Region "Create Data Reader Function"

    ''' <summary>
    ''' Creates and returns a DataSet object filled with data from the "tLeave" table Where.
    ''' </summary>
    Friend Shared Function GetRecord( _
        ByVal decLeaveID As Decimal _
        ) As DataSet

        ' Same query as GetDataSet by LeaveID. The result is a DataSet, not a data reader, and it
        ' holds zero rows when the ID is not found.
        Dim ds As DataSet

        Try

            'Create the SELECT statement.
            Dim strSQL As String = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave] WHERE [LeaveID] = @LeaveID"

            'Connect to the database and create a SqlCommand to retrieve the data.
            Using conn As New SqlClient.SqlConnection(gConnectionString)
                conn.Open()
                Using cmd As New SqlClient.SqlCommand(strSQL, conn)

                    'Add parameters to the command, which will be passed to the query.
                    cmd.Parameters.AddWithValue("@LeaveID", decLeaveID)

                    'Create and fill a DataSet.
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        ds = New DataSet()
                        da.Fill(ds, "tLeave")
                    End Using
                End Using
                conn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'Creates the error message.
            Throw New ApplicationException("clstLeave.GetRecord: Error retrieving data from table ""tLeave"": " & ex.Message, ex)

        End Try

        Return ds
    End Function

    ''' <summary>
    ''' Creates and returns a DataSet object filled with data from the "tLeave" table Where
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataSet

        ' Equality filter built the same way as GetDataSet with parameters. Every parameter adds
        ' an AND condition, and no parameters returns the whole table.
        Dim ds As DataSet

        Try

            'Create a list to hold the parameters (where clauses).
            Dim where As New List(Of String)

            'Create the SELECT statement.
            Dim strSQL As String = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave]"

            'Loop through incoming parameters and create SQL WHERE clause.
            For Each param As SqlClient.SqlParameter In aspParams

                'All parameters names need to start with "@".
                If Not param.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)

                'Create a where clause - need to do an equality test to avoid end-user
                'SQL injection attack.
                where.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
            Next

            'If parameters, add where clause.
            If where.Count > 0 Then strSQL = strSQL & " WHERE " & Join(where.ToArray(), " AND ")

            'Connect to the database and create a SqlCommand to retrieve the data.
            Using conn As New SqlClient.SqlConnection(gConnectionString)
                ' The connection opens only after the WHERE clause is complete, so a bad parameter
                ' name costs no round trip.
                conn.Open()
                Using cmd As New SqlClient.SqlCommand(strSQL, conn)

                    'Add parameters to the command, which will be passed to the query.
                    cmd.Parameters.AddRange(aspParams)

                    'Create and fill a DataSet.
                    Using da As New SqlClient.SqlDataAdapter(cmd)
                        ds = New DataSet()
                        da.Fill(ds, "tLeave")
                    End Using
                End Using
                conn.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'Creates the error message.
            Throw New ApplicationException("clstLeave.GetRecord: Error retrieving data from table ""tLeave"": " & ex.Message, ex)

        End Try

        Return ds
    End Function

#End Region

End Class
