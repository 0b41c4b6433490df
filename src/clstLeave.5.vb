Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Partial Friend NotInheritable Class clstLeave

    Private Const ORDER_BY_NAME As String = "(?:\[[^\]\r\n]+\]|[A-Za-z_][A-Za-z0-9_]*)"
    ''' <summary>
    ''' One sort item: either a dotted chain of name parts such as dbo.[tLeave].LeaveID or a column
    ''' ordinal such as 2, then an optional ASC or DESC after at least one space. Function calls and
    ''' other expressions do not match.
    ''' </summary>
    Private Const ORDER_BY_ITEM As String = "(?:(?:" & ORDER_BY_NAME & "\s*\.\s*)*" & ORDER_BY_NAME & "|\d+)(?:\s+(?:ASC|DESC))?"
    ''' <summary>
    ''' Anchored at both ends, so the whole string must be a comma-separated list of sort items.
    ''' "[LeaveStartDate] DESC, LeaveID" passes. An empty string, a trailing comma or any text after
    ''' the last item fails.
    ''' </summary>
    Private Const ORDER_BY_PATTERN As String = "^\s*" & ORDER_BY_ITEM & "(?:\s*,\s*" & ORDER_BY_ITEM & ")*\s*$"

    ''' <summary>
    ''' Returns the clause unchanged when it passes; IgnoreCase lets asc and desc through. Nothing
    ''' or a failing clause raises ArgumentException. Every caller runs this inside its Try, so the
    ''' caller gets that exception wrapped in an ApplicationException, and no query is sent.
    ''' </summary>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' Allow only column names with an optional sort direction
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, ORDER_BY_PATTERN, RegexOptions.IgnoreCase) Then _
            Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
        Return strOrderBy
    End Function

    ''' <summary>
    ''' Returns a new DataSet holding one table named tLeave. Unlike the other methods, it opens and
    ''' closes its own connection from gConnectionString, so the caller supplies none. Each
    ''' parameter name, without its '@', must be a column of tLeave.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As DataSet

        Dim dsRecord As DataSet

        ' The catch below also covers the parameter name checks. A name without '@' therefore
        ' reaches the caller as an ApplicationException wrapping another ApplicationException.
        Try

            ' Build the base SELECT
            Dim lstWhere As New List(Of String)
            ' The columns are listed explicitly, so every result has these sixteen columns in this
            ' order.
            Dim strSQL As String = _
                "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], " & _
                "[LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], " & _
                "[LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], " & _
                "[LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] " & _
                "FROM [tLeave]"

            ' Build the WHERE clause
            For Each spParameter As SqlParameter In aspParams
                ' Check for the leading '@'
                If Not spParameter.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' String values get LIKE, so the caller puts any % or _ wildcards inside the value
                ' itself. A string without wildcards acts as an exact match. Every other value
                ' type, such as numbers and dates, keeps =.
                If TypeOf spParameter.Value Is String Then
                    ' Use the LIKE comparison
                    lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
                Else
                    ' Use the = comparison
                    lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                End If
            Next
            ' With no parameters there is no WHERE and every row is returned. Conditions are
            ' joined with AND, so all of them must hold. For example, @LeaveDescription = "Sick%"
            ' and @ContactID = 42 give WHERE [LeaveDescription] LIKE @LeaveDescription AND
            ' [ContactID] = @ContactID.
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Create the connection
            Using scConnection As New SqlConnection(gConnectionString)
                ' Fill leaves a connection it finds open still open, so the connection stays open
                ' until it is closed below.
                scConnection.Open()
                ' Create the command
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' ADO.NET lets a SqlParameter belong to only one command's collection. These
                    ' instances therefore stay tied to this command, and passing the same objects
                    ' to another call raises an error.
                    scCommand.Parameters.AddRange(aspParams)
                    ' Create the adapter to fill the data set
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' The table is named tLeave inside the set, so callers read it as
                        ' Tables("tLeave").
                        dsRecord = New DataSet
                        sdaAdapter.Fill(dsRecord, "tLeave")
                    End Using
                End Using
                ' Dispose at End Using would also close the connection; this closes it first.
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is passed on unwrapped instead of being turned into an
            ' ApplicationException by the catch below.
            Throw
        Catch ex As Exception
            ' Table failed
            Throw New ApplicationException("clstLeave.GetRecord: Error retrieving data from table ""tLeave"": " & ex.Message, ex)
        End Try

        ' Reached only after a successful fill. Every failure leaves through the catch, so Nothing
        ' is never returned.
        Return dsRecord

    End Function

    ''' <summary>
    ''' Returns the first row the server sends, or Nothing when tLeave is empty. With no ORDER BY,
    ''' which row comes first is not defined. The caller owns the connection: Fill opens it if it is
    ''' closed and closes it again afterwards, and leaves an open one open. Disposing the DataTable
    ''' at End Using does not clear it, so the returned row keeps its values.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As DataRow

        ' Return the first row in tLeave in the form of a DataRow

        Dim drRow As DataRow = Nothing

        Try
            ' Create the SQL string
            Dim strSQL As String = _
                "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], " & _
                "[LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], " & _
                "[LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], " & _
                "[LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] " & _
                "FROM [tLeave]"

            ' Create the command
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' Create the adapter to fill the DataTable
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Create a DataTable to be filled
                    Using dtTable As New DataTable("tLeave")
                        ' Fill the DataTable with data from the data source
                        sdaAdapter.Fill(dtTable)
                        ' Get the first row
                        If (dtTable.Rows.Count > 0) Then drRow = dtTable.Rows(0)
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Table failed
            Throw New ApplicationException("clstLeave.GetDataRow: Error retrieving data from table ""tLeave"": " & ex.Message, ex)
        End Try

        ' Success
        Return drRow

    End Function

    ''' <summary>
    ''' Every parameter is compared with =, strings included; GetDataRowLike does pattern matches.
    ''' Returns Nothing when no row matches. If several rows match, which one is returned is not
    ''' defined.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As DataRow

        ' Return the first matching row in tLeave in the form of a DataRow

        Dim drRow As DataRow = Nothing

        Try

            ' Build the base SELECT
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = _
                "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], " & _
                "[LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], " & _
                "[LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], " & _
                "[LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] " & _
                "FROM [tLeave]"

            ' Build the WHERE clause
            For Each spParameter As SqlParameter In aspParams
                ' Check for the leading '@'
                If Not spParameter.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' Trim strips '@' from both ends, so the bracketed column name is the parameter
                ' name without it. The parameter name must therefore match a column of tLeave.
                lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Create the command
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                ' Create the adapter to fill the DataTable
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Create a DataTable to be filled
                    Using dtTable As New DataTable("tLeave")
                        ' Fill the DataTable with data from the data source
                        sdaAdapter.Fill(dtTable)
                        ' Get the first row
                        If (dtTable.Rows.Count > 0) Then drRow = dtTable.Rows(0)
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Table failed
            Throw New ApplicationException("clstLeave.GetDataRow: Error retrieving data from table ""tLeave"": " & ex.Message, ex)
        End Try

        ' Success
        Return drRow

    End Function

    ''' <summary>
    ''' Same as the = version of GetDataRow, except that string values are compared with LIKE.
    ''' Returns Nothing when no row matches.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As DataRow

        ' Return the first matching row in tLeave in the form of a DataRow

        Dim drRow As DataRow = Nothing

        Try

            ' Build the base SELECT
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = _
                "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], " & _
                "[LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], " & _
                "[LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], " & _
                "[LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] " & _
                "FROM [tLeave]"

            ' Build the WHERE clause
            For Each spParameter As SqlParameter In aspParams
                ' Check for the leading '@'
                If Not spParameter.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                If TypeOf spParameter.Value Is String Then
                    ' Use the LIKE comparison
                    lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
                Else
                    ' Use the = comparison
                    lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Create the command
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                ' Create the adapter to fill the DataTable
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Create a DataTable to be filled
                    Using dtTable As New DataTable("tLeave")
                        ' Fill the DataTable with data from the data source
                        sdaAdapter.Fill(dtTable)
                        ' Get the first row
                        If (dtTable.Rows.Count > 0) Then drRow = dtTable.Rows(0)
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Table failed
            Throw New ApplicationException("clstLeave.GetDataRow: Error retrieving data from table ""tLeave"": " & ex.Message, ex)
        End Try

        ' Success
        Return drRow

    End Function

    ''' <summary>
    ''' Looks up a single leave by LeaveID and returns Nothing when it does not exist.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal decLeaveID As Decimal) As DataRow

        ' Return the selected row from tLeave in the form of a DataRow

        Dim drRow As DataRow = Nothing

        Try
            ' Create the SQL string
            Dim strSQL As String = _
                "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], " & _
                "[LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], " & _
                "[LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], " & _
                "[LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] " & _
                "FROM [tLeave] " & _
                "WHERE [LeaveID] = @LeaveID"

            ' Create the command
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' Add the command parameters
                scCommand.Parameters.AddWithValue("@LeaveID", decLeaveID)
                ' Create the adapter to fill the DataTable
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Create a DataTable to be filled
                    Using dtTable As New DataTable("tLeave")
                        ' Fill the DataTable with data from the data source
                        sdaAdapter.Fill(dtTable)
                        ' Get the first row
                        If (dtTable.Rows.Count > 0) Then drRow = dtTable.Rows(0)
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Table failed
            Throw New ApplicationException("clstLeave.GetDataRow: Error retrieving data from table ""tLeave"": " & ex.Message, ex)
        End Try

        ' Success
        Return drRow

    End Function

    ''' <summary>
    ''' Returns every row of tLeave, in the order the server sends them. When Return leaves the
    ''' Using blocks, only the command and adapter are disposed; the table goes to the caller.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As DataTable

        ' Return all rows in tLeave in the form of a DataTable

        Try
            ' Create the SQL string
            Dim strSQL As String = _
                "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], " & _
                "[LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], " & _
                "[LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], " & _
                "[LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] " & _
                "FROM [tLeave]"

            ' Create the command
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' Create the adapter to fill the data set
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Create a DataTable to be filled
                    Dim dtTable As New DataTable("tLeave")
                    ' Fill the DataTable with data from the data source
                    sdaAdapter.Fill(dtTable)
                    ' Success, return the DataTable!
                    Return dtTable
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Table failed
            Throw New ApplicationException("clstLeave.GetDataTable: Error retrieving data from table ""tLeave"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Same as GetDataTable, but sorted. The clause is checked while the SQL string is built, so a
    ''' rejected clause never reaches the connection.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As DataTable

        ' Return all rows in tLeave in the form of a DataTable

        Try
            ' Create the SQL string
            Dim strSQL As String = _
                "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], " & _
                "[LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], " & _
                "[LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], " & _
                "[LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] " & _
                "FROM [tLeave] ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create the command
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' Create the adapter to fill the data set
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Create a DataTable to be filled
                    Dim dtTable As New DataTable("tLeave")
                    ' Fill the DataTable with data from the data source
                    sdaAdapter.Fill(dtTable)
                    ' Success, return the DataTable!
                    Return dtTable
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Table failed
            Throw New ApplicationException("clstLeave.GetDataTable: Error retrieving data from table ""tLeave"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns all rows where every parameter equals its column, unsorted. With no parameters, it
    ''' returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As DataTable

        ' Return the matching rows in tLeave in the form of a DataTable

        Try

            ' Build the base SELECT
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = _
                "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], " & _
                "[LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], " & _
                "[LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], " & _
                "[LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] " & _
                "FROM [tLeave]"

            ' Build the WHERE clause
            For Each spParameter As SqlParameter In aspParams
                ' Check for the leading '@'
                If Not spParameter.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Create the command
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                ' Create the adapter to fill the data set
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Create a DataTable to be filled
                    Dim dtTable As New DataTable("tLeave")
                    ' Fill the DataTable with data from the data source
                    sdaAdapter.Fill(dtTable)
                    ' Success, return the DataTable!
                    Return dtTable
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Table failed
            Throw New ApplicationException("clstLeave.GetDataTable: Error retrieving data from table ""tLeave"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Equality filter plus a checked sort. ORDER BY must come after the WHERE clause, so the two
    ''' steps below cannot swap places.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                            ByVal ParamArray aspParams() As SqlParameter) As DataTable

        ' Return the matching rows in tLeave in the form of a DataTable

        Try

            ' Build the base SELECT
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = _
                "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], " & _
                "[LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], " & _
                "[LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], " & _
                "[LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] " & _
                "FROM [tLeave]"

            ' Build the WHERE clause
            For Each spParameter As SqlParameter In aspParams
                ' Check for the leading '@'
                If Not spParameter.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Add the ORDER BY clause
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create the command
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                ' Create the adapter to fill the data set
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Create a DataTable to be filled
                    Dim dtTable As New DataTable("tLeave")
                    ' Fill the DataTable with data from the data source
                    sdaAdapter.Fill(dtTable)
                    ' Success, return the DataTable!
                    Return dtTable
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Table failed
            Throw New ApplicationException("clstLeave.GetDataTable: Error retrieving data from table ""tLeave"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' LIKE for string values and = for the rest. Returns all matching rows, unsorted.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As DataTable

        ' Return the matching rows in tLeave in the form of a DataTable

        Try

            ' Build the base SELECT
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = _
                "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], " & _
                "[LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], " & _
                "[LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], " & _
                "[LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] " & _
                "FROM [tLeave]"

            ' Build the WHERE clause
            For Each spParameter As SqlParameter In aspParams
                ' Check for the leading '@'
                If Not spParameter.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                If TypeOf spParameter.Value Is String Then
                    ' Use the LIKE comparison
                    lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
                Else
                    ' Use the = comparison
                    lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Create the command
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                ' Create the adapter to fill the data set
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Create a DataTable to be filled
                    Dim dtTable As New DataTable("tLeave")
                    ' Fill the DataTable with data from the data source
                    sdaAdapter.Fill(dtTable)
                    ' Success, return the DataTable!
                    Return dtTable
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Table failed
            Throw New ApplicationException("clstLeave.GetDataTable: Error retrieving data from table ""tLeave"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Combines the LIKE filter of GetDataTableLike with a checked ORDER BY that is appended after
    ''' the WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                                                ByVal ParamArray aspParams() As SqlParameter) As DataTable

        ' Return the matching rows in tLeave in the form of a DataTable

        Try

            ' Build the base SELECT
            Dim lstWhere As New List(Of String)
            Dim strSQL As String = _
                "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], " & _
                "[LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], " & _
                "[LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], " & _
                "[LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] " & _
                "FROM [tLeave]"

            ' Build the WHERE clause
            For Each spParameter As SqlParameter In aspParams
                ' Check for the leading '@'
                If Not spParameter.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                If TypeOf spParameter.Value Is String Then
                    ' Use the LIKE comparison
                    lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
                Else
                    ' Use the = comparison
                    lstWhere.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Add the ORDER BY clause
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create the command
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(aspParams)
                ' Create the adapter to fill the data set
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Create a DataTable to be filled
                    Dim dtTable As New DataTable("tLeave")
                    ' Fill the DataTable with data from the data source
                    sdaAdapter.Fill(dtTable)
                    ' Success, return the DataTable!
                    Return dtTable
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Table failed
            Throw New ApplicationException("clstLeave.GetDataTable: Error retrieving data from table ""tLeave"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a table holding the leave with that LeaveID. When no such leave exists, the table is
    ''' empty but still has the tLeave columns.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal decLeaveID As Decimal) As DataTable

        ' Return the selected row from tLeave in the form of a DataTable

        Try
            ' Create the SQL string
            Dim strSQL As String = _
                "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], " & _
                "[LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], " & _
                "[LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], " & _
                "[LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] " & _
                "FROM [tLeave] " & _
                "WHERE [LeaveID] = @LeaveID"
            ' Create the command
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' Add the command parameters
                scCommand.Parameters.AddWithValue("@LeaveID", decLeaveID)
                ' Create the adapter to fill the data set
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Create a DataTable to be filled
                    Dim dtTable As New DataTable("tLeave")
                    ' Fill the DataTable with data from the data source
                    sdaAdapter.Fill(dtTable)
                    ' Success, return the DataTable!
                    Return dtTable
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Table failed
            Throw New ApplicationException("clstLeave.GetDataTable: Error retrieving data from table ""tLeave"": " & ex.Message, ex)
        End Try

    End Function

End Class
