' Reads rows of the tContactOnSite table through a caller-supplied SqlConnection and returns them
' as a single DataRow, a DataTable or a DataSet. Filtered overloads turn each SqlParameter's name,
' minus its '@', into a column name and AND the conditions together, so parameter names must match
' column names; the Like variants compare String values with LIKE instead of "=". Sort variants
' pass the caller's order text through GetOrderByClause, which rebuilds it from the six known
' column names before it reaches the SQL. Every method wraps any failure except
' ThreadAbortException in an ApplicationException that keeps the original as its inner exception.
' The connection is neither opened nor closed here; SqlDataAdapter.Fill opens a closed connection
' and closes it again, and leaves an already open one open.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clstContactOnSite

    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As DataRow
        Dim drReturn As DataRow = Nothing

        Try
            Dim alstWhereFields As New List(Of String)
            Dim strSQL As String = _
                "SELECT [ContactOnSiteID], [ContactOnSiteDate], [ContactID], [ContactOnSiteIsOnSite], [ContactOnSiteIsActive], [ContactOnSiteLeftSiteDate] FROM [tContactOnSite]"
            For Each spCurrent As SqlParameter In aspParams
                ' The column name is derived from the parameter name, so a name without the prefix
                ' is rejected before any SQL is built. Trim removes every leading and trailing
                ' '@', so "@ContactID" becomes "ContactID".
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                ' The bracketed name is not checked against the table's columns; a name that
                ' matches no column makes the server reject the query, and that error reaches the
                ' catch below.
                alstWhereFields.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] = " & spCurrent.ParameterName)
            Next
            ' Skipping the WHERE keyword when the list is empty keeps the statement valid for a
            ' call with no parameters.
            If alstWhereFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstWhereFields.ToArray, " AND ")
            End If
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                ' The caller's own parameter objects join this command's collection. A
                ' SqlParameter already held by another SqlParameterCollection cannot be added to a
                ' second one, so the same objects should not be passed again while this command
                ' still holds them.
                cmdSelect.Parameters.AddRange(aspParams)
                Using sdaSelect As New SqlDataAdapter(cmdSelect)
                    Using dtblResults As New DataTable("tContactOnSite")
                        sdaSelect.Fill(dtblResults)
                        If dtblResults.Rows.Count > 0 Then
                            ' Only the first row is handed back, but its Table still holds every
                            ' row the query returned.
                            drReturn = dtblResults.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            ' Rethrowing here stops the general catch below from wrapping a thread abort, so
            ' callers still see it as a ThreadAbortException.
            Throw
        Catch ex As Exception
            ' This also wraps the ApplicationException thrown for a missing '@'. Its text then
            ' follows the method prefix, and the original exception stays available through
            ' InnerException.
            Throw New ApplicationException("clstContactOnSite.GetDataRow: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
        End Try

        Return drReturn
    End Function

    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As DataRow
        Dim drReturn As DataRow = Nothing

        Try
            Dim alstWhereFields As New List(Of String)
            Dim strSQL As String = _
                "SELECT [ContactOnSiteID], [ContactOnSiteDate], [ContactID], [ContactOnSiteIsOnSite], [ContactOnSiteIsActive], [ContactOnSiteLeftSiteDate] FROM [tContactOnSite]"
            For Each spCurrent As SqlParameter In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on the parameter's
                ' SqlDbType. A text-typed parameter whose Value is Nothing or DBNull is therefore
                ' compared with "=".
                If TypeOf spCurrent.Value Is String Then
                    alstWhereFields.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] LIKE " & spCurrent.ParameterName)
                Else
                    alstWhereFields.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] = " & spCurrent.ParameterName)
                End If
            Next
            If alstWhereFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstWhereFields.ToArray, " AND ")
            End If
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.Parameters.AddRange(aspParams)
                Using sdaSelect As New SqlDataAdapter(cmdSelect)
                    Using dtblResults As New DataTable("tContactOnSite")
                        sdaSelect.Fill(dtblResults)
                        If dtblResults.Rows.Count > 0 Then
                            drReturn = dtblResults.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstContactOnSite.GetDataRow: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
        End Try

        Return drReturn
    End Function

    ''' <summary>
    ''' Looks a row up by its ContactOnSiteID and returns Nothing when no row has that value.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal decContactOnSiteID As Decimal) As DataRow
        Dim drReturn As DataRow = Nothing

        Try
            Dim strSQL As String = _
                "SELECT [ContactOnSiteID], [ContactOnSiteDate], [ContactID], [ContactOnSiteIsOnSite], [ContactOnSiteIsActive], [ContactOnSiteLeftSiteDate] FROM [tContactOnSite] WHERE [ContactOnSiteID] = @ContactOnSiteID"
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                ' AddWithValue infers the SQL type from the Decimal argument, so the parameter is
                ' sent as a decimal value.
                cmdSelect.Parameters.AddWithValue("@ContactOnSiteID", decContactOnSiteID)

                Using sdaSelect As New SqlDataAdapter(cmdSelect)
                    Using dtblResults As New DataTable("tContactOnSite")
                        sdaSelect.Fill(dtblResults)
                        If dtblResults.Rows.Count > 0 Then
                            drReturn = dtblResults.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstContactOnSite.GetDataRow: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
        End Try

        Return drReturn
    End Function

    ''' <summary>
    ''' Returns every row of the table in a new DataTable named "tContactOnSite", which the caller
    ''' then owns. An empty table yields a DataTable with zero rows, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As DataTable
        Dim dtblReturn As DataTable

        Try
            Dim strSQL As String = _
                "SELECT [ContactOnSiteID], [ContactOnSiteDate], [ContactID], [ContactOnSiteIsOnSite], [ContactOnSiteIsActive], [ContactOnSiteLeftSiteDate] FROM [tContactOnSite]"
            Using cmdSelect As New SqlCommand(strSQL, scConnection)

                Using sdaSelect As New SqlDataAdapter(cmdSelect)
                    ' The table is created just before Fill. If Fill throws, the catch wraps the
                    ' error and no table is returned.
                    dtblReturn = New DataTable("tContactOnSite")
                    sdaSelect.Fill(dtblReturn)
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstContactOnSite.GetDataTable: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
        End Try

        Return dtblReturn
    End Function

    ''' <summary>
    ''' Returns all rows ordered by a caller-supplied expression. The expression is validated and
    ''' rebuilt, so "contactid desc, [ContactOnSiteDate]" becomes "ORDER BY [ContactID] DESC,
    ''' [ContactOnSiteDate]".
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As DataTable
        Dim dtblReturn As DataTable

        Try
            ' GetOrderByClause runs inside the Try, so an invalid sort expression is also wrapped
            ' in this method's ApplicationException.
            Dim strSQL As String = _
                "SELECT [ContactOnSiteID], [ContactOnSiteDate], [ContactID], [ContactOnSiteIsOnSite], [ContactOnSiteIsActive], [ContactOnSiteLeftSiteDate] FROM [tContactOnSite] ORDER BY " & GetOrderByClause(strOrderBy)
            Using cmdSelect As New SqlCommand(strSQL, scConnection)

                Using sdaSelect As New SqlDataAdapter(cmdSelect)
                    dtblReturn = New DataTable("tContactOnSite")
                    sdaSelect.Fill(dtblReturn)
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstContactOnSite.GetDataTable: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
        End Try

        Return dtblReturn
    End Function

    ''' <summary>
    ''' Returns every row whose columns equal all supplied parameters, built the same way as the
    ''' parameter-array GetDataRow. With no parameters it returns the whole table, and with no match
    ''' it returns an empty table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As DataTable
        Dim dtblReturn As DataTable

        Try
            Dim alstWhereFields As New List(Of String)
            Dim strSQL As String = _
                "SELECT [ContactOnSiteID], [ContactOnSiteDate], [ContactID], [ContactOnSiteIsOnSite], [ContactOnSiteIsActive], [ContactOnSiteLeftSiteDate] FROM [tContactOnSite]"
            For Each spCurrent As SqlParameter In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                alstWhereFields.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] = " & spCurrent.ParameterName)
            Next
            If alstWhereFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstWhereFields.ToArray, " AND ")
            End If
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.Parameters.AddRange(aspParams)
                Using sdaSelect As New SqlDataAdapter(cmdSelect)
                    dtblReturn = New DataTable("tContactOnSite")
                    sdaSelect.Fill(dtblReturn)
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstContactOnSite.GetDataTable: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
        End Try

        Return dtblReturn
    End Function

    ''' <summary>
    ''' Combines the equality filter of the parameter-array GetDataTable with a validated ORDER BY.
    ''' Both clauses are built before any query runs, so a bad parameter name or sort term stops the
    ''' call before the database is contacted.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As DataTable
        Dim dtblReturn As DataTable

        Try
            Dim alstWhereFields As New List(Of String)
            Dim strSQL As String = _
                "SELECT [ContactOnSiteID], [ContactOnSiteDate], [ContactID], [ContactOnSiteIsOnSite], [ContactOnSiteIsActive], [ContactOnSiteLeftSiteDate] FROM [tContactOnSite]"
            For Each spCurrent As SqlParameter In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                alstWhereFields.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] = " & spCurrent.ParameterName)
            Next
            If alstWhereFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstWhereFields.ToArray, " AND ")
            End If

            ' The ORDER BY has to come after the optional WHERE for the statement to be valid SQL,
            ' which is why it is appended only after the filter has been added.
            strSQL &= " ORDER BY " & GetOrderByClause(strOrderBy)

            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.Parameters.AddRange(aspParams)
                Using sdaSelect As New SqlDataAdapter(cmdSelect)
                    dtblReturn = New DataTable("tContactOnSite")
                    sdaSelect.Fill(dtblReturn)
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstContactOnSite.GetDataTable: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
        End Try

        Return dtblReturn
    End Function

    ''' <summary>
    ''' Returns all matching rows, using LIKE for String values and "=" for everything else, the
    ''' same rule GetDataRowLike uses. A String value with no wildcard still goes through LIKE.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As DataTable
        Dim dtblReturn As DataTable

        Try
            Dim alstWhereFields As New List(Of String)
            Dim strSQL As String = _
                "SELECT [ContactOnSiteID], [ContactOnSiteDate], [ContactID], [ContactOnSiteIsOnSite], [ContactOnSiteIsActive], [ContactOnSiteLeftSiteDate] FROM [tContactOnSite]"
            For Each spCurrent As SqlParameter In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                If TypeOf spCurrent.Value Is String Then
                    alstWhereFields.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] LIKE " & spCurrent.ParameterName)
                Else
                    alstWhereFields.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] = " & spCurrent.ParameterName)
                End If
            Next
            If alstWhereFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstWhereFields.ToArray, " AND ")
            End If
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.Parameters.AddRange(aspParams)
                Using sdaSelect As New SqlDataAdapter(cmdSelect)
                    dtblReturn = New DataTable("tContactOnSite")
                    sdaSelect.Fill(dtblReturn)
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstContactOnSite.GetDataTable: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
        End Try

        Return dtblReturn
    End Function

    ''' <summary>
    ''' Applies the LIKE-or-equals filter first and then the validated ORDER BY. For example, a
    ''' String parameter holding "%x%" with order "ContactOnSiteDate DESC" gives "... WHERE
    ''' [&lt;column&gt;] LIKE @&lt;name&gt; ORDER BY [ContactOnSiteDate] DESC".
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As DataTable
        Dim dtblReturn As DataTable

        Try
            Dim alstWhereFields As New List(Of String)
            Dim strSQL As String = _
                "SELECT [ContactOnSiteID], [ContactOnSiteDate], [ContactID], [ContactOnSiteIsOnSite], [ContactOnSiteIsActive], [ContactOnSiteLeftSiteDate] FROM [tContactOnSite]"
            For Each spCurrent As SqlParameter In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                If TypeOf spCurrent.Value Is String Then
                    alstWhereFields.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] LIKE " & spCurrent.ParameterName)
                Else
                    alstWhereFields.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] = " & spCurrent.ParameterName)
                End If
            Next
            If alstWhereFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstWhereFields.ToArray, " AND ")
            End If

            strSQL &= " ORDER BY " & GetOrderByClause(strOrderBy)

            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.Parameters.AddRange(aspParams)
                Using sdaSelect As New SqlDataAdapter(cmdSelect)
                    dtblReturn = New DataTable("tContactOnSite")
                    sdaSelect.Fill(dtblReturn)
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstContactOnSite.GetDataTable: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
        End Try

        Return dtblReturn
    End Function

    ''' <summary>
    ''' Returns the rows whose ContactOnSiteID equals the given value as a table rather than a
    ''' single row. The table holds zero rows when no row has that ID.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal decContactOnSiteID As Decimal) As DataTable
        Dim dtblReturn As DataTable

        Try
            Dim strSQL As String = _
                "SELECT [ContactOnSiteID], [ContactOnSiteDate], [ContactID], [ContactOnSiteIsOnSite], [ContactOnSiteIsActive], [ContactOnSiteLeftSiteDate] FROM [tContactOnSite] WHERE [ContactOnSiteID] = @ContactOnSiteID"
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.Parameters.AddWithValue("@ContactOnSiteID", decContactOnSiteID)

                Using sdaSelect As New SqlDataAdapter(cmdSelect)
                    dtblReturn = New DataTable("tContactOnSite")
                    sdaSelect.Fill(dtblReturn)
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstContactOnSite.GetDataTable: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
        End Try

        Return dtblReturn
    End Function

    ''' <summary>
    ''' Filters by ContactOnSiteID and appends a validated ORDER BY in one fixed statement. The sort
    ''' text is still checked even though only rows with that ID are returned.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal decContactOnSiteID As Decimal) As DataTable
        Dim dtblReturn As DataTable

        Try
            Dim strSQL As String = _
                "SELECT [ContactOnSiteID], [ContactOnSiteDate], [ContactID], [ContactOnSiteIsOnSite], [ContactOnSiteIsActive], [ContactOnSiteLeftSiteDate] FROM [tContactOnSite] WHERE [ContactOnSiteID] = @ContactOnSiteID ORDER BY " & GetOrderByClause(strOrderBy)
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.Parameters.AddWithValue("@ContactOnSiteID", decContactOnSiteID)

                Using sdaSelect As New SqlDataAdapter(cmdSelect)
                    dtblReturn = New DataTable("tContactOnSite")
                    sdaSelect.Fill(dtblReturn)
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstContactOnSite.GetDataTable: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
        End Try

        Return dtblReturn
    End Function

    ''' <summary>
    ''' Loads the whole table into a new DataSet. Passing the name to Fill makes the result readable
    ''' as Tables("tContactOnSite") instead of the adapter's default "Table".
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As DataSet
        Dim dsReturn As DataSet

        Try
            Dim strSQL As String = _
                "SELECT [ContactOnSiteID], [ContactOnSiteDate], [ContactID], [ContactOnSiteIsOnSite], [ContactOnSiteIsActive], [ContactOnSiteLeftSiteDate] FROM [tContactOnSite]"
            Using cmdSelect As New SqlCommand(strSQL, scConnection)

                Using sdaSelect As New SqlDataAdapter(cmdSelect)
                    dsReturn = New DataSet
                    sdaSelect.Fill(dsReturn, "tContactOnSite")
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstContactOnSite.GetDataSet: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
        End Try

        Return dsReturn
    End Function

    ''' <summary>
    ''' Like GetDataSet, but with the validated ORDER BY from GetOrderByClause.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As DataSet
        Dim dsReturn As DataSet

        Try
            Dim strSQL As String = _
                "SELECT [ContactOnSiteID], [ContactOnSiteDate], [ContactID], [ContactOnSiteIsOnSite], [ContactOnSiteIsActive], [ContactOnSiteLeftSiteDate] FROM [tContactOnSite] ORDER BY " & GetOrderByClause(strOrderBy)
            Using cmdSelect As New SqlCommand(strSQL, scConnection)

                Using sdaSelect As New SqlDataAdapter(cmdSelect)
                    dsReturn = New DataSet
                    sdaSelect.Fill(dsReturn, "tContactOnSite")
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstContactOnSite.GetDataSet: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
        End Try

        Return dsReturn
    End Function

    ''' <summary>
    ''' Filters the DataSet with the same equality-per-parameter WHERE clause as GetDataTable. No
    ''' LIKE matching or sort is applied here.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As DataSet
        Dim dsReturn As DataSet

        Try
            Dim alstWhereFields As New List(Of String)
            Dim strSQL As String = _
                "SELECT [ContactOnSiteID], [ContactOnSiteDate], [ContactID], [ContactOnSiteIsOnSite], [ContactOnSiteIsActive], [ContactOnSiteLeftSiteDate] FROM [tContactOnSite]"
            For Each spCurrent As SqlParameter In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                alstWhereFields.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] = " & spCurrent.ParameterName)
            Next

            If alstWhereFields.Count > 0 Then
                strSQL &= " WHERE " & Join(alstWhereFields.ToArray, " AND ")
            End If

            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.Parameters.AddRange(aspParams)
                Using sdaSelect As New SqlDataAdapter(cmdSelect)
                    dsReturn = New DataSet
                    sdaSelect.Fill(dsReturn, "tContactOnSite")
                End Using
            End Using
        Catch thrEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstContactOnSite.GetDataSet: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
        End Try

        Return dsReturn
    End Function

    ''' <summary>
    ''' Checks a comma-separated sort expression and rebuilds it from known column names, so the
    ''' caller's text never goes straight into the SQL. Each term must be a column name, optionally
    ''' in brackets, and may be followed by ASC or DESC, ignoring case. Any other term throws. A
    ''' Nothing argument fails on Split and is wrapped by the caller's catch.
    ''' </summary>
    Private Shared Function GetOrderByClause(ByVal strOrderBy As String) As String
        Dim astrColumns() As String = {"ContactOnSiteID", "ContactOnSiteDate", "ContactID", "ContactOnSiteIsOnSite", "ContactOnSiteIsActive", "ContactOnSiteLeftSiteDate"}
        Dim alstTerms As New List(Of String)
        ' "ContactID DESC, contactonsitedate" splits into "ContactID DESC" and "
        ' contactonsitedate". An empty string, or a trailing comma, yields an empty term, and that
        ' term is rejected below.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Splitting on spaces, tabs and line breaks while dropping empty entries lets terms
            ' carry extra whitespace.
            Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' Zero parts means an empty term, and three or more means extra words such as
            ' "ContactID DESC X". Both are rejected with the whole expression in the message.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            Dim strColumn As String = astrParts(0)
            ' The brackets are stripped only when both are present and something lies between
            ' them. "[]" or "[ContactID" is therefore kept as it is and fails the column lookup.
            If strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") AndAlso strColumn.Length > 2 Then
                strColumn = strColumn.Substring(1, strColumn.Length - 2)
            End If
            ' The lookup ignores case and returns the list's own spelling, so "contactid" becomes
            ' "ContactID" in the output.
            Dim strMatch As String = Array.Find(astrColumns, Function(s) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
            If strMatch Is Nothing Then
                Throw New ApplicationException("Invalid sort column: " & astrParts(0))
            End If
            ' When no direction is given, none is written, and the database's default ascending
            ' order applies.
            Dim strDirection As String = ""
            If astrParts.Length = 2 Then
                If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = " ASC"
                ElseIf String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = " DESC"
                Else
                    Throw New ApplicationException("Invalid sort direction: " & astrParts(1))
                End If
            End If
            ' Only a name taken from the column list is placed in the SQL, wrapped in brackets.
            ' "[contactid] desc" therefore becomes "[ContactID] DESC".
            alstTerms.Add("[" & strMatch & "]" & strDirection)
        Next
        ' Terms are joined in the order given, so the first term is the primary sort key.
        Return Join(alstTerms.ToArray, ", ")
    End Function

End Class
