' Reads rows of the tLeave table into DataTable, DataSet or DataRow objects through shared query
' helpers that all select the same sixteen columns. A caller picks a helper by how rows are
' filtered: no filter, a single LeaveID, a list of SqlParameters matched by equality, or a list
' matched with LIKE for string values. The "Sort" variants also append an ORDER BY clause. Every
' sort expression passes through CheckLeaveOrderBy before it is spliced into the SQL text, while
' filter values reach the server only as parameters. Each helper wraps failures in an
' ApplicationException naming the table, except ThreadAbortException, which passes through
' unchanged.
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clstLeave

#Region " Methods (13) "

    ''' <summary>
    ''' Returns a populated DataTable.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, _
                                            ByVal decLeaveID As Decimal) As DataTable

        ' The returned DataTable takes its name from strTable, so code that merges it or looks it
        ' up by name sees "tLeave". The same constant labels the error message.
        Const strTable As String = "tLeave"
        Dim dtReturn As DataTable
        ' Populate DataTable
        Try
            ' The text ends in "ORDER BY " so the checked sort expression can be appended
            ' directly. The WHERE keeps only rows whose LeaveID equals the argument.
            Const strSql As String = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave] WHERE [LeaveID] = @LeaveID ORDER BY "

            ' Create and configure command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql + CheckLeaveOrderBy(strOrderBy), scConnection)
                ' AddWithValue infers the parameter type from the Decimal argument, so the ID is
                ' sent as a typed value and never becomes part of the SQL text.
                cmdToExecute.Parameters.AddWithValue("@LeaveID", decLeaveID)

                ' Create DataAdapter
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Fill DataTable
                    dtReturn = New DataTable(strTable)
                    ' Fill opens the connection if it is closed and closes it again afterwards,
                    ' but leaves an already open connection open, so the caller keeps ownership of
                    ' the connection's lifetime.
                    daAdapter.Fill(dtReturn)
                End Using

            End Using

        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortException is caught first and rethrown as is, so an aborting thread is
            ' not reported as a data error by the general handler below.
            Throw
        Catch ex As Exception
            ' Everything else is wrapped here with the table name and original message, keeping
            ' the source as InnerException. This includes the ApplicationException from
            ' CheckLeaveOrderBy, because that call sits inside the Try.
            Throw New ApplicationException("clstLeave.GetDataTable: Error retrieving data from table """ + strTable + """: " + ex.Message, ex)
        End Try

        ' Return value
        Return dtReturn
    End Function

    ''' <summary>
    ''' Returns a populated DataSet.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As DataSet
        ' Unfiltered and unsorted: returns every row of tLeave in whatever order the server
        ' produces.
        Const strTable As String = "tLeave"
        Dim dsReturn As DataSet
        ' Populate DataSet
        Try
            Const strSql As String = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave]"

            'Execute.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    dsReturn = New DataSet
                    ' Passing strTable makes Fill create the table inside the new DataSet as
                    ' "tLeave" instead of the default "Table", so callers read it with
                    ' Tables("tLeave").
                    daAdapter.Fill(dsReturn, strTable)

                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLeave.GetDataSet: Error retrieving data from table """ + strTable + """: " + ex.Message, ex)
        End Try
        ' Return value
        Return dsReturn
    End Function

    ''' <summary>
    ''' Same full-table query as the unfiltered GetDataSet, with the caller's sort appended. For
    ''' example, strOrderBy "LeaveStartDate DESC, ContactID" gives "... FROM [tLeave] ORDER BY
    ''' LeaveStartDate DESC, ContactID".
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection) As DataSet

        Const strTable As String = "tLeave"
        Dim dsReturn As DataSet
        ' Populate DataSet
        Try
            Const strSql As String = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave] ORDER BY "

            'Execute.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql + CheckLeaveOrderBy(strOrderBy), scConnection)
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    dsReturn = New DataSet
                    daAdapter.Fill(dsReturn, strTable)

                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message says GetDataSet, so the inner exception and stack trace are what tell
            ' this overload apart from the unsorted one.
            Throw New ApplicationException("clstLeave.GetDataSet: Error retrieving data from table """ + strTable + """: " + ex.Message, ex)
        End Try
        ' Return value
        Return dsReturn
    End Function

    ''' <summary>
    ''' Returns a populated DataSet with records matching passed parameter values.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As DataSet
        ' The query stays empty-filtered until the loop below turns each parameter into one
        ' condition string in alstParams. Those strings are then joined with AND.
        Const strTable As String = "tLeave"
        Dim dsReturn As DataSet
        Dim alstParams As List(Of String) = New List(Of String)

        ' Populate DataSet
        Try

            ' Declared with Dim rather than Const because a WHERE clause may be appended once the
            ' parameters are examined.
            Dim strSql As String = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave]"

            ' Create collection of search parameters
            For Each spParam As SqlParameter In aspParams
                ' Column names are derived from parameter names, so the "@" prefix is required. A
                ' name without it stops the method before any SQL is sent, and the outer handler
                ' wraps the error.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                ' Trim("@"c) strips '@' from both ends, so "@ContactID" becomes "[ContactID] =
                ' @ContactID". Each parameter name must therefore match a tLeave column, and two
                ' parameters for the same column would demand both values at once.
                alstParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
            Next

            ' Create SQL statement
            If alstParams.Count > 0 Then strSql = strSql + " WHERE " + Join(alstParams.ToArray(), " AND ")

            ' Create and configure command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                ' AddRange attaches the caller's own SqlParameter objects, whose names match the
                ' placeholders written into the WHERE text. An empty ParamArray adds no WHERE at
                ' all and returns every row.
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create DataAdapter
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Fill Dataset
                    dsReturn = New DataSet
                    daAdapter.Fill(dsReturn, strTable)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLeave.GetDataSet: Error retrieving data from table """ + strTable + """: " + ex.Message, ex)
        End Try

        ' Return value
        Return dsReturn

    End Function

    ''' <summary>
    ''' Combines the equality filter of the parameter GetDataSet with a checked ORDER BY. Its
    ''' validation, WHERE building and error wrapping are the same.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, _
                                           ByVal ParamArray aspParams() As SqlParameter) As DataSet
        Const strTable As String = "tLeave"
        Dim dsReturn As DataSet
        Dim alstParams As List(Of String) = New List(Of String)

        ' Populate DataSet
        Try

            Dim strSql As String = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave]"

            ' Create collection of search parameters
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                alstParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
            Next

            ' Create SQL statement
            If alstParams.Count > 0 Then strSql = strSql + " WHERE " + Join(alstParams.ToArray(), " AND ")
            ' ORDER BY must follow WHERE, so the sort is added only after the optional filter.
            ' With @ContactID, @LeaveIsActive and sort "LeaveStartDate", the text ends "WHERE
            ' [ContactID] = @ContactID AND [LeaveIsActive] = @LeaveIsActive ORDER BY
            ' LeaveStartDate".
            strSql = strSql + " ORDER BY " + CheckLeaveOrderBy(strOrderBy)

            ' Create and configure command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create DataAdapter
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Fill Dataset
                    dsReturn = New DataSet
                    daAdapter.Fill(dsReturn, strTable)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLeave.GetDataSet: Error retrieving data from table """ + strTable + """: " + ex.Message, ex)
        End Try

        ' Return value
        Return dsReturn

    End Function

    ''' <summary>
    ''' Returns a populated DataSet with records with StringType Values matching passed parameter values.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                          ByVal ParamArray aspParams() As SqlParameter) As DataSet
        ' Like the parameter GetDataSet, except that each parameter's .NET value type decides
        ' between LIKE and equality when its condition is built.
        Const strTable As String = "tLeave"
        Dim dsReturn As DataSet
        Dim alstParams As List(Of String) = New List(Of String)

        ' Populate DataSet
        Try

            Dim strSql As String = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave]"

            ' Create collection of search parameters
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                ' LIKE comparison only for string type values
                If TypeOf spParam.Value Is String Then
                    ' String values use LIKE, so the caller puts any wildcards in the value. For
                    ' example, Value "%sick%" on @LeaveDescription matches descriptions containing
                    ' "sick". A value without % or _ matches only the whole column value.
                    alstParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
                Else
                    ' Numbers, dates, Booleans, Nothing and DBNull fall through to "=". A DBNull
                    ' value yields a comparison with NULL, which finds no rows under the default
                    ' ANSI_NULLS setting.
                    alstParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
                End If
            Next

            ' Create SQL statement
            If alstParams.Count > 0 Then strSql = strSql + " WHERE " + Join(alstParams.ToArray(), " AND ")

            ' Create and configure command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create DataAdapter
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Fill Dataset
                    dsReturn = New DataSet
                    daAdapter.Fill(dsReturn, strTable)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLeave.GetDataSet: Error retrieving data from table """ + strTable + """: " + ex.Message, ex)
        End Try

        ' Return value
        Return dsReturn

    End Function

    ''' <summary>
    ''' Same LIKE/equality filtering as GetDataSetLike, followed by the checked sort expression.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                          ByVal scConnection As SqlConnection, _
                                          ByVal ParamArray aspParams() As SqlParameter) As DataSet
        Const strTable As String = "tLeave"
        Dim dsReturn As DataSet
        Dim alstParams As List(Of String) = New List(Of String)

        ' Populate DataSet
        Try

            Dim strSql As String = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave]"

            ' Create collection of search parameters
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                ' LIKE comparison only for string type values
                If TypeOf spParam.Value Is String Then
                    alstParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
                Else
                    alstParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
                End If
            Next

            ' Create SQL statement
            If alstParams.Count > 0 Then strSql = strSql + " WHERE " + Join(alstParams.ToArray(), " AND ")
            ' The sort is appended after the optional WHERE. With no parameters the text becomes
            ' "FROM [tLeave] ORDER BY ..." over the whole table.
            strSql = strSql + " ORDER BY " + CheckLeaveOrderBy(strOrderBy)

            ' Create and configure command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create DataAdapter
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Fill Dataset
                    dsReturn = New DataSet
                    daAdapter.Fill(dsReturn, strTable)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLeave.GetDataSet: Error retrieving data from table """ + strTable + """: " + ex.Message, ex)
        End Try

        ' Return value
        Return dsReturn

    End Function

    ''' <summary>
    ''' Returns a populated DataSet with records matching the LeaveID value.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal decLeaveID As Decimal) As DataSet
        ' Single-key lookup without sorting. It returns a DataSet whose "tLeave" table holds the
        ' rows matching decLeaveID, or no rows if none match.
        Const strTable As String = "tLeave"
        Dim dsReturn As DataSet
        ' Populate DataSet
        Try
            Const strSql As String = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave] WHERE [LeaveID] = @LeaveID"

            ' Create and configure command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                cmdToExecute.Parameters.AddWithValue("@LeaveID", decLeaveID)

                ' Create DataAdapter
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Fill Dataset
                    dsReturn = New DataSet
                    daAdapter.Fill(dsReturn, strTable)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLeave.GetDataSet: Error retrieving data from table """ + strTable + """: " + ex.Message, ex)
        End Try

        ' Return value
        Return dsReturn

    End Function

    ''' <summary>
    ''' The WHERE on LeaveID is fixed in the constant and the sort is appended after "ORDER BY ".
    ''' This ordering only matters if several rows share the same LeaveID.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                      ByVal scConnection As SqlConnection, _
                                      ByVal decLeaveID As Decimal) As DataSet
        Const strTable As String = "tLeave"
        Dim dsReturn As DataSet
        ' Populate DataSet
        Try
            Const strSql As String = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave] WHERE [LeaveID] = @LeaveID ORDER BY "

            ' Create and configure command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql + CheckLeaveOrderBy(strOrderBy), scConnection)
                cmdToExecute.Parameters.AddWithValue("@LeaveID", decLeaveID)

                ' Create DataAdapter
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Fill Dataset
                    dsReturn = New DataSet
                    daAdapter.Fill(dsReturn, strTable)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLeave.GetDataSet: Error retrieving data from table """ + strTable + """: " + ex.Message, ex)
        End Try

        ' Return value
        Return dsReturn

    End Function

    ''' <summary>
    ''' Returns a populated DataSet with records matching primary key value.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal decLeaveID As Decimal) As DataSet
        ' Runs the same statement as the LeaveID overload of GetDataSet. Only the method name in
        ' the error message differs.
        Const strTable As String = "tLeave"
        Dim dsReturn As DataSet
        ' Populate DataSet
        Try
            Const strSql As String = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave] WHERE [LeaveID] = @LeaveID"

            ' Create and configure command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                cmdToExecute.Parameters.AddWithValue("@LeaveID", decLeaveID)

                ' Create DataAdapter
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Fill Dataset
                    dsReturn = New DataSet
                    daAdapter.Fill(dsReturn, strTable)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLeave.GetRecord: Error retrieving data from table """ + strTable + """: " + ex.Message, ex)
        End Try

        'Return Value
        Return dsReturn
    End Function

    ''' <summary>
    ''' Same equality filter built from parameter names as the parameter GetDataSet. Errors are
    ''' labelled GetRecord.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As DataSet
        Const strTable As String = "tLeave"
        Dim dsReturn As DataSet
        Dim alstParams As List(Of String) = New List(Of String)

        ' Populate DataSet
        Try

            Dim strSql As String = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave]"

            ' Create collection of search parameters
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                alstParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
            Next

            ' Create SQL statement
            If alstParams.Count > 0 Then strSql = strSql + " WHERE " + Join(alstParams.ToArray(), " AND ")

            ' Create and configure command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create DataAdapter
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Fill Dataset
                    dsReturn = New DataSet
                    daAdapter.Fill(dsReturn, strTable)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLeave.GetRecord: Error retrieving data from table """ + strTable + """: " + ex.Message, ex)
        End Try

        ' Return value
        Return dsReturn

    End Function

    ''' <summary>
    ''' Returns a populated DataSet with records with StringType Values matching passed parameter values.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                         ByVal ParamArray aspParams() As SqlParameter) As DataSet
        ' Same string-LIKE, otherwise-equality filtering as GetDataSetLike, labelled GetRecord in
        ' errors.
        Const strTable As String = "tLeave"
        Dim dsReturn As DataSet
        Dim alstParams As List(Of String) = New List(Of String)

        ' Populate DataSet
        Try

            Dim strSql As String = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave]"

            ' Create collection of search parameters
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                ' LIKE comparison only for string type values
                If TypeOf spParam.Value Is String Then
                    alstParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
                Else
                    alstParams.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
                End If
            Next

            ' Create SQL statement
            If alstParams.Count > 0 Then strSql = strSql + " WHERE " + Join(alstParams.ToArray(), " AND ")

            ' Create and configure command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Create DataAdapter
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

                    ' Fill Dataset
                    dsReturn = New DataSet
                    daAdapter.Fill(dsReturn, strTable)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLeave.GetRecord: Error retrieving data from table """ + strTable + """: " + ex.Message, ex)
        End Try

        ' Return value
        Return dsReturn

    End Function

    ''' <summary>
    ''' Returns a populated datarow.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                      ByVal stTransaction As SqlTransaction) As DataRow
        ' drReturn starts as Nothing and is replaced only when a row is read, so Nothing is what
        ' an empty table produces.
        Const strTable As String = "tLeave"
        Dim drReturn As DataRow = Nothing
        ' Populate DataTable
        Try
            ' No WHERE and no ORDER BY, so the row returned is whichever one the server yields
            ' first. It is not a lookup by key.
            Const strSql As String = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave]"

            ' Create and configure command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                ' Create DataAdapter
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    ' Create Datatable
                    Using dtToFill As DataTable = New DataTable(strTable)
                        ' The command carries stTransaction, letting this read run on a connection
                        ' that already has a local transaction pending. It is the only helper here
                        ' that accepts one.
                        daAdapter.Fill(dtToFill)
                        ' Only the first row is kept. A table with zero rows leaves drReturn as
                        ' Nothing, and callers must test for that.
                        If dtToFill.Rows.Count > 0 Then drReturn = dtToFill.Rows(0)
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstLeave.GetDataRow: Error retrieving data from table """ + strTable + """: " + ex.Message, ex)
        End Try

        ' Return value
        Return drReturn
    End Function

#End Region

    ' One sort item: a plain or bracketed (optionally qualified) column name with an optional direction.
    Private Const strLeaveSortItem As String = "(\[[^\]]+\]|[A-Za-z_][A-Za-z0-9_]*)(\.(\[[^\]]+\]|[A-Za-z_][A-Za-z0-9_]*))*(\s+(ASC|DESC))?"
    ''' <summary>
    ''' Anchors the item pattern at both ends and allows comma-separated repeats with surrounding
    ''' whitespace. "LeaveStartDate DESC, [ContactID]" matches, while "LeaveID; DELETE" fails at the
    ''' ";" and an empty string fails because at least one item is required.
    ''' </summary>
    Private Const strLeaveSortPattern As String = "^\s*" + strLeaveSortItem + "(\s*,\s*" + strLeaveSortItem + ")*\s*$"

    ''' <summary>
    ''' Returns the sort expression if it only lists columns and sort directions.
    ''' </summary>
    Private Shared Function CheckLeaveOrderBy(ByVal strOrderBy As String) As String
        ' Nothing skips the check and is returned as is. Any other string must match
        ' strLeaveSortPattern, with IgnoreCase letting "asc" and "desc" pass as well as "ASC" and
        ' "DESC".
        If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, strLeaveSortPattern, RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid sort expression: " + strOrderBy)
        End If
        ' The expression is returned unchanged, not rebuilt, so callers append exactly what the
        ' caller passed, including its spacing and brackets.
        Return strOrderBy
    End Function

End Class
