' Reads rows of the tLoggingDebug table through ADO.NET and returns them as a DataTable or DataSet
' whose table is named "tLoggingDebug". A call can ask for all rows, one LoggingDebugID, or rows
' matching caller-supplied SqlParameters. Each public method opens its own SqlConnection from
' gConnectionString, fills through a SqlDataAdapter, and disposes the connection, command and
' adapter with Using blocks before the result reaches the caller. The Sort variants first pass
' their order text through GetOrderByClause, which accepts only the five selected column names and
' ASC or DESC. Every method lets ThreadAbortException through unchanged and wraps any other
' failure, including sort-validation errors, in an ApplicationException that keeps the original as
' its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clstLoggingDebug

#Region " Data Access "

#Region " GetDataTable "

    ''' <summary>
    ''' Returns a standalone DataTable holding the rows whose LoggingDebugID equals the given Guid;
    ''' an unmatched Guid gives a table with zero rows rather than an error.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal guidLoggingDebugID As System.Guid) As DataTable

        Try

            Dim strSql As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], " & _
                "[LoggingStart], [LoggingEnd] FROM [tLoggingDebug] WHERE [LoggingDebugID] = @LoggingDebugID"

            Using cnn As New SqlConnection(gConnectionString)
                cnn.Open()

                Using cmd As New SqlCommand(strSql, cnn)
                    ' The id is sent as a parameter, so AddWithValue infers a uniqueidentifier
                    ' type from the Guid and the value is never spliced into the SQL text.
                    cmd.Parameters.AddWithValue("@LoggingDebugID", guidLoggingDebugID)

                    Using da As New SqlDataAdapter(cmd)
                        ' Naming the table lets callers refer to it as "tLoggingDebug", the same
                        ' name the DataSet methods give their table.
                        Dim dtb As New DataTable("tLoggingDebug")
                        da.Fill(dtb)
                        ' Returning from inside the nested Using blocks still disposes the
                        ' adapter, command and connection, in that order, as control leaves them.
                        Return dtb
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A bare Throw keeps the ThreadAbortException and its stack intact. Catching it
            ' separately keeps the general handler below from wrapping a thread abort in an
            ' ApplicationException.
            Throw

        Catch ex As Exception
            ' Adds the method and table name to the original message and keeps the exception as
            ' InnerException, so callers see one exception type for SQL, connection and validation
            ' failures alike.
            Throw New ApplicationException("clstLoggingDebug.GetDataTable: Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Same id lookup as GetDataTable with an ORDER BY appended from strOrderBy, for example
    ''' "LoggingCreated DESC".
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal guidLoggingDebugID As System.Guid) As DataTable

        Try

            ' Validation runs before the SQL is built, so a bad column or direction raises
            ' ArgumentException here. The Catch below turns it into an ApplicationException whose
            ' message starts with "clstLoggingDebug.GetDataTable".
            strOrderBy = GetOrderByClause(strOrderBy)

            ' Only the bracketed, whitelisted output of GetOrderByClause is concatenated into the
            ' text; the id still travels as a parameter.
            Dim strSql As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], " & _
                "[LoggingStart], [LoggingEnd] FROM [tLoggingDebug] WHERE [LoggingDebugID] = @LoggingDebugID ORDER BY " & strOrderBy

            Using cnn As New SqlConnection(gConnectionString)
                cnn.Open()

                Using cmd As New SqlCommand(strSql, cnn)
                    cmd.Parameters.AddWithValue("@LoggingDebugID", guidLoggingDebugID)

                    Using da As New SqlDataAdapter(cmd)
                        Dim dtb As New DataTable("tLoggingDebug")
                        da.Fill(dtb)
                        Return dtb
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetDataTable: Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region " GetDataSet "

    ''' <summary>
    ''' Returns every row of tLoggingDebug in a new DataSet; with no WHERE clause the whole table is
    ''' read into memory.
    ''' </summary>
    Friend Shared Function GetDataSet() As DataSet

        Try

            Dim strSql As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], " & _
                "[LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"

            Using cnn As New SqlConnection(gConnectionString)
                cnn.Open()

                Using cmd As New SqlCommand(strSql, cnn)
                    Using da As New SqlDataAdapter(cmd)
                        Dim dts As New DataSet
                        ' Fill with a source table name creates the DataTable "tLoggingDebug"
                        ' inside the set, so callers read results through
                        ' dts.Tables("tLoggingDebug").
                        da.Fill(dts, "tLoggingDebug")
                        Return dts
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetDataSet: Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Whole-table read like GetDataSet(), ordered by the validated clause; for example
    ''' "loggingstart desc" produces "ORDER BY [LoggingStart] DESC".
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As DataSet

        Try

            strOrderBy = GetOrderByClause(strOrderBy)

            Dim strSql As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], " & _
                "[LoggingStart], [LoggingEnd] FROM [tLoggingDebug] ORDER BY " & strOrderBy

            Using cnn As New SqlConnection(gConnectionString)
                cnn.Open()

                Using cmd As New SqlCommand(strSql, cnn)
                    Using da As New SqlDataAdapter(cmd)
                        Dim dts As New DataSet
                        da.Fill(dts, "tLoggingDebug")
                        Return dts
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetDataSet: Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)

        End Try

    End Function

    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As DataSet

        Try

            Dim alsFields As New List(Of String)
            Dim strSql As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], " & _
                "[LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"

            For Each spParam As SqlParameter In aspParams
                ' A name without a leading '@' would not match the placeholder written into the
                ' SQL, so it is rejected before any connection is opened.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim("@"c) removes '@' from both ends of the name. An unknown column name
                ' surfaces only when SQL Server runs the query, as a SqlException from Fill that
                ' the handler below wraps.
                alsFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Skipping WHERE when the list is empty keeps the query valid for a call with zero
            ' parameters.
            If alsFields.Count > 0 Then
                strSql &= " WHERE " & Join(alsFields.ToArray(), " AND ")
            End If

            Using cnn As New SqlConnection(gConnectionString)
                cnn.Open()

                Using cmd As New SqlCommand(strSql, cnn)
                    ' The same SqlParameter objects whose names built the WHERE text are attached
                    ' here, so each placeholder gets its caller-supplied value and type.
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)
                        Dim dts As New DataSet
                        da.Fill(dts, "tLoggingDebug")
                        Return dts
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetDataSet: Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Combines the parameter filter of GetDataSet(ParamArray) with the validated ORDER BY. The
    ''' order text is checked first, so a bad sort expression fails before any parameter name is
    ''' examined.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As DataSet

        Try

            strOrderBy = GetOrderByClause(strOrderBy)

            Dim alsFields As New List(Of String)
            Dim strSql As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], " & _
                "[LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                alsFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If alsFields.Count > 0 Then
                strSql &= " WHERE " & Join(alsFields.ToArray(), " AND ")
            End If

            ' ORDER BY is appended after the optional WHERE, so the clause order stays valid
            ' whether or not any filter was built.
            strSql &= " ORDER BY " & strOrderBy

            Using cnn As New SqlConnection(gConnectionString)
                cnn.Open()

                Using cmd As New SqlCommand(strSql, cnn)
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)
                        Dim dts As New DataSet
                        da.Fill(dts, "tLoggingDebug")
                        Return dts
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetDataSet: Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)

        End Try

    End Function

    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As DataSet

        Try

            Dim alsFields As New List(Of String)
            Dim strSql As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], " & _
                "[LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The test looks at the runtime type of Value, so a Guid or date parameter still
                ' compares with =. A string without % or _ behaves like an exact match.
                If TypeOf spParam.Value Is String Then
                    alsFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    alsFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If alsFields.Count > 0 Then
                strSql &= " WHERE " & Join(alsFields.ToArray(), " AND ")
            End If

            Using cnn As New SqlConnection(gConnectionString)
                cnn.Open()

                Using cmd As New SqlCommand(strSql, cnn)
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)
                        Dim dts As New DataSet
                        da.Fill(dts, "tLoggingDebug")
                        Return dts
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetDataSet: Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)

        End Try

    End Function

    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As DataSet

        Try

            strOrderBy = GetOrderByClause(strOrderBy)

            Dim alsFields As New List(Of String)
            Dim strSql As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], " & _
                "[LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    alsFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    alsFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If alsFields.Count > 0 Then
                strSql &= " WHERE " & Join(alsFields.ToArray(), " AND ")
            End If

            strSql &= " ORDER BY " & strOrderBy

            Using cnn As New SqlConnection(gConnectionString)
                cnn.Open()

                Using cmd As New SqlCommand(strSql, cnn)
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)
                        Dim dts As New DataSet
                        da.Fill(dts, "tLoggingDebug")
                        Return dts
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetDataSet: Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns the single-id lookup in a DataSet rather than a bare DataTable; the query and
    ''' parameter match GetDataTable.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal guidLoggingDebugID As System.Guid) As DataSet

        Try

            Dim strSql As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], " & _
                "[LoggingStart], [LoggingEnd] FROM [tLoggingDebug] WHERE [LoggingDebugID] = @LoggingDebugID"

            Using cnn As New SqlConnection(gConnectionString)
                cnn.Open()

                Using cmd As New SqlCommand(strSql, cnn)
                    cmd.Parameters.AddWithValue("@LoggingDebugID", guidLoggingDebugID)

                    Using da As New SqlDataAdapter(cmd)
                        Dim dts As New DataSet
                        da.Fill(dts, "tLoggingDebug")
                        Return dts
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetDataSet: Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Id lookup inside a DataSet with the validated ORDER BY appended, mirroring GetDataTableSort.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal guidLoggingDebugID As System.Guid) As DataSet

        Try

            strOrderBy = GetOrderByClause(strOrderBy)

            Dim strSql As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], " & _
                "[LoggingStart], [LoggingEnd] FROM [tLoggingDebug] WHERE [LoggingDebugID] = @LoggingDebugID ORDER BY " & strOrderBy

            Using cnn As New SqlConnection(gConnectionString)
                cnn.Open()

                Using cmd As New SqlCommand(strSql, cnn)
                    cmd.Parameters.AddWithValue("@LoggingDebugID", guidLoggingDebugID)

                    Using da As New SqlDataAdapter(cmd)
                        Dim dts As New DataSet
                        da.Fill(dts, "tLoggingDebug")
                        Return dts
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetDataSet: Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region " GetRecord "

    ''' <summary>
    ''' Produces the same query and result shape as GetDataSet(Guid); only the method name in the
    ''' wrapped error message differs.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal guidLoggingDebugID As System.Guid) As DataSet

        Try

            Dim strSql As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], " & _
            "[LoggingStart], [LoggingEnd] FROM [tLoggingDebug] WHERE [LoggingDebugID] = @LoggingDebugID"

            Using cnn As New SqlConnection(gConnectionString)
                cnn.Open()

                Using cmd As New SqlCommand(strSql, cnn)
                    cmd.Parameters.AddWithValue("@LoggingDebugID", guidLoggingDebugID)

                    Using da As New SqlDataAdapter(cmd)
                        Dim dts As New DataSet
                        da.Fill(dts, "tLoggingDebug")
                        Return dts
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetRecord: Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Same equality filter as GetDataSet(ParamArray), returned in a DataSet. Nothing limits the
    ''' result to one row, so every match comes back.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As DataSet

        Try

            Dim alsFields As New List(Of String)
            Dim strSql As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], " & _
                "[LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                alsFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If alsFields.Count > 0 Then
                strSql &= " WHERE " & Join(alsFields.ToArray(), " AND ")
            End If

            Using cnn As New SqlConnection(gConnectionString)
                cnn.Open()

                Using cmd As New SqlCommand(strSql, cnn)
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)
                        Dim dts As New DataSet
                        da.Fill(dts, "tLoggingDebug")
                        Return dts
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetRecord: Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Same LIKE-for-strings filter as GetDataSetLike; only the error prefix differs, naming
    ''' GetRecord.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As DataSet

        Try

            Dim alsFields As New List(Of String)
            Dim strSql As String = "SELECT [LoggingDebugID], [LoggingDescription], [LoggingCreated], " & _
                "[LoggingStart], [LoggingEnd] FROM [tLoggingDebug]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    alsFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    alsFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If alsFields.Count > 0 Then
                strSql &= " WHERE " & Join(alsFields.ToArray(), " AND ")
            End If

            Using cnn As New SqlConnection(gConnectionString)
                cnn.Open()

                Using cmd As New SqlCommand(strSql, cnn)
                    cmd.Parameters.AddRange(aspParams)

                    Using da As New SqlDataAdapter(cmd)
                        Dim dts As New DataSet
                        da.Fill(dts, "tLoggingDebug")
                        Return dts
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clstLoggingDebug.GetRecord: Error retrieving data from table ""tLoggingDebug"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#End Region

    ''' <summary>
    ''' Turns a comma-separated sort expression into an ORDER BY list built only from known column
    ''' names and ASC or DESC, so caller text never reaches the SQL directly. For example, "
    ''' loggingcreated desc , [LoggingEnd]" becomes "[LoggingCreated] DESC, [LoggingEnd]". Any
    ''' invalid item throws ArgumentException for the whole expression.
    ''' </summary>
    Private Shared Function GetOrderByClause(ByVal strOrderBy As String) As String

        ' These names are the only columns an ORDER BY may use; matching is case-insensitive, and
        ' the output uses the casing written here.
        Dim astrColumns() As String = {"LoggingDebugID", "LoggingDescription", "LoggingCreated", "LoggingStart", "LoggingEnd"}
        Dim alsItems As New List(Of String)

        ' Splitting on commas first means an empty string or a trailing comma yields an empty
        ' item, which has no parts and is rejected below. A Nothing argument fails on Split with a
        ' NullReferenceException.
        For Each strItem As String In strOrderBy.Split(","c)
            ' Spaces and tabs separate a column from its direction, and RemoveEmptyEntries lets
            ' several blanks in a row count as one separator.
            Dim astrParts() As String = strItem.Trim().Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' One part is a bare column and two are a column plus a direction; anything else, such
            ' as "LoggingEnd DESC extra", is refused.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
                Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
            End If

            Dim strColumn As String = astrParts(0)
            ' Surrounding brackets are stripped so "[LoggingEnd]" and "LoggingEnd" both match. The
            ' length check leaves "[]" unchanged, and it then fails the lookup.
            If strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") AndAlso strColumn.Length > 2 Then
                strColumn = strColumn.Substring(1, strColumn.Length - 2)
            End If

            ' OrdinalIgnoreCase compares character codes without culture rules, so "loggingend"
            ' finds index 4 on any machine locale.
            Dim intIndex As Integer = Array.FindIndex(astrColumns, Function(s As String) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
            If intIndex < 0 Then
                Throw New ArgumentException("Invalid sort column: " & astrParts(0))
            End If

            ' The column is re-bracketed from the list entry rather than the caller's text, so
            ' "loggingend" is emitted as "[LoggingEnd]".
            Dim strSortItem As String = "[" & astrColumns(intIndex) & "]"
            If astrParts.Length = 2 Then
                ' The direction is compared in upper case, so "desc" and "Desc" both pass and are
                ' written out as "DESC". An item with no direction is left to SQL's ascending
                ' default.
                Dim strDirection As String = astrParts(1).ToUpperInvariant()
                If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then
                    Throw New ArgumentException("Invalid sort direction: " & astrParts(1))
                End If
                strSortItem &= " " & strDirection
            End If

            alsItems.Add(strSortItem)
        Next

        ' Items keep the caller's order and duplicates are not removed, so "LoggingEnd,
        ' LoggingEnd" yields "[LoggingEnd], [LoggingEnd]".
        Return Join(alsItems.ToArray(), ", ")

    End Function

End Class
