' Reads rows of the tTransactions table into DataTable and DataSet objects, and every method
' selects the same ten columns. Filters come in three forms: none, a single TransactionID Guid
' bound as @TransactionID, or a ParamArray of SqlParameter objects whose names double as column
' names and are joined with AND into a WHERE clause. The Like variants compare string-valued
' parameters with LIKE and all other values with '='. The Sort variants append the caller's text
' after ORDER BY. Each call opens its own connection from gConnectionString, fills a fresh result,
' and rewraps any failure except a thread abort in an ApplicationException that keeps the original
' as InnerException.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Collections.Generic

Partial Friend NotInheritable Class clstTransactions
    ''' <summary>
    ''' Builds a filtered, ordered query and returns a bare DataTable named "tTransactions" instead
    ''' of a DataSet. Each parameter name, minus its '@', must be a real column of tTransactions, or
    ''' the server rejects the query. strOrderBy is pasted verbatim after ORDER BY, so it must be a
    ''' valid ordering expression such as "[TransactionDate] DESC". An empty or blank strOrderBy
    ''' leaves a dangling ORDER BY and fails at execution.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As DataTable
        Dim dt As DataTable
        Try
            Dim aConditions As New List(Of String)
            Dim strSql As String = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID], [TransactionsIsSent] FROM [tTransactions]"
            ' A parameter name becomes both the bracketed column and the placeholder. For example,
            ' "@ContactID" yields "[ContactID] = @ContactID".
            For Each spParam As SqlParameter In aspParams
                ' A name without the '@' throws here. This happens inside the Try block, so the
                ' generic Catch below wraps it again and the caller sees the "Error retrieving
                ' data" message with this one as InnerException.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only a String value selects LIKE. A Guid, Integer, Date, Boolean, Nothing or
                ' DBNull value takes the '=' branch. The code adds no wildcards, so the caller
                ' must put any '%' or '_' into the value itself. A string with no wildcards, such
                ' as "abc", behaves like an exact match.
                If TypeOf spParam.Value Is String Then
                    ' Trim removes '@' from both ends of the name, so "@TransactionComment"
                    ' becomes the column [TransactionComment]. With the value "late%", this gives
                    ' "[TransactionComment] LIKE @TransactionComment".
                    aConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With an empty ParamArray, no WHERE clause is added and every row of the table is
            ' returned, still in the requested order.
            If aConditions.Count > 0 Then
                ' Conditions are always combined with AND. Two parameters @ContactID and
                ' @TransactionIsActive give "WHERE [ContactID] = @ContactID AND
                ' [TransactionIsActive] = @TransactionIsActive".
                strSql &= " WHERE " & Join(aConditions.ToArray, " AND ")
            End If
            ' ORDER BY is appended after WHERE, which SQL requires. Swapping these two steps would
            ' produce invalid syntax.
            strSql &= " ORDER BY " & strOrderBy

            Using cnSQL As New SqlConnection(gConnectionString)
                cnSQL.Open()

                Using cmSQL As New SqlCommand(strSql, cnSQL)
                    ' The caller's own SqlParameter objects are attached to the command. Their
                    ' names must match the placeholders built above, which they do by
                    ' construction.
                    cmSQL.Parameters.AddRange(aspParams)

                    Using daSQL As New SqlDataAdapter(cmSQL)
                        dt = New DataTable("tTransactions")
                        ' Fill runs the query on the already open connection and loads the rows
                        ' into dt. A query that matches nothing still yields a table with the
                        ' selected columns and zero rows.
                        daSQL.Fill(dt)
                    End Using
                End Using

                ' The Using block would also close and dispose the connection on every exception
                ' path. This explicit Close only runs on success.
                cnSQL.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message prefixes the method context and the table name to the original message,
            ' and the original exception is kept as InnerException for diagnosis.
            Throw New ApplicationException("clstTransactions.GetDataTable: Error retrieving data from table ""tTransactions"": " & ex.Message, ex)
        End Try
        ' This line is only reached after Fill succeeds, because every failure above leaves the
        ' method by a throw. dt is therefore always assigned when it is returned.
        Return dt
    End Function
    ''' <summary>
    ''' Returns the rows whose TransactionID equals the given Guid as a DataTable named
    ''' "tTransactions". No matching row yields an empty table rather than Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal guidTransactionID As Guid) As DataTable
        Dim dt As DataTable
        Try
            Dim strSql As String = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID], [TransactionsIsSent] FROM [tTransactions] WHERE [TransactionID] = @TransactionID"
            Using cnSQL As New SqlConnection(gConnectionString)
                cnSQL.Open()

                Using cmSQL As New SqlCommand(strSql, cnSQL)
                    ' AddWithValue infers the SQL type from the Guid value, so @TransactionID is
                    ' sent as a uniqueidentifier.
                    cmSQL.Parameters.AddWithValue("@TransactionID", guidTransactionID)

                    Using daSQL As New SqlDataAdapter(cmSQL)
                        dt = New DataTable("tTransactions")
                        daSQL.Fill(dt)
                    End Using
                End Using

                cnSQL.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstTransactions.GetDataTable: Error retrieving data from table ""tTransactions"": " & ex.Message, ex)
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' Same single-id lookup as GetDataTable(Guid), with strOrderBy appended verbatim. The ordering
    ''' only affects the result when more than one row carries that id.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal guidTransactionID As Guid) As DataTable
        Dim dt As DataTable
        Try
            Dim strSql As String = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID], [TransactionsIsSent] FROM [tTransactions] WHERE [TransactionID] = @TransactionID ORDER BY " & strOrderBy
            Using cnSQL As New SqlConnection(gConnectionString)
                cnSQL.Open()

                Using cmSQL As New SqlCommand(strSql, cnSQL)
                    cmSQL.Parameters.AddWithValue("@TransactionID", guidTransactionID)

                    Using daSQL As New SqlDataAdapter(cmSQL)
                        dt = New DataTable("tTransactions")
                        daSQL.Fill(dt)
                    End Using
                End Using

                cnSQL.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstTransactions.GetDataTable: Error retrieving data from table ""tTransactions"": " & ex.Message, ex)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Loads the entire table with no filter. Callers read the rows from
    ''' ds.Tables("tTransactions").
    ''' </summary>
    Friend Shared Function GetDataSet() As DataSet
        Dim ds As DataSet
        Try
            Dim strSql As String = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID], [TransactionsIsSent] FROM [tTransactions]"
            Using cnSQL As New SqlConnection(gConnectionString)
                cnSQL.Open()

                Using cmSQL As New SqlCommand(strSql, cnSQL)
                    Using daSQL As New SqlDataAdapter(cmSQL)
                        ds = New DataSet
                        ' Passing the name makes Fill create the table inside the new DataSet
                        ' under "tTransactions". This is the name every DataSet-returning method
                        ' here uses, so callers can index by it consistently.
                        daSQL.Fill(ds, "tTransactions")
                    End Using
                End Using

                cnSQL.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstTransactions.GetDataSet: Error retrieving data from table ""tTransactions"": " & ex.Message, ex)
        End Try
        Return ds
    End Function
    ''' <summary>
    ''' Loads every row, ordered by the caller's strOrderBy text, which is concatenated directly
    ''' after ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As DataSet
        Dim ds As DataSet
        Try
            Dim strSql As String = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID], [TransactionsIsSent] FROM [tTransactions] ORDER BY " & strOrderBy
            Using cnSQL As New SqlConnection(gConnectionString)
                cnSQL.Open()

                Using cmSQL As New SqlCommand(strSql, cnSQL)
                    Using daSQL As New SqlDataAdapter(cmSQL)
                        ds = New DataSet
                        daSQL.Fill(ds, "tTransactions")
                    End Using
                End Using

                cnSQL.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstTransactions.GetDataSet: Error retrieving data from table ""tTransactions"": " & ex.Message, ex)
        End Try
        Return ds
    End Function
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As DataSet
        Dim ds As DataSet
        Try
            Dim aConditions As New List(Of String)
            Dim strSql As String = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID], [TransactionsIsSent] FROM [tTransactions]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Unlike the Like variants, string values here are also compared with '='. Passing
                ' "abc%" therefore matches only text that literally ends in a percent sign.
                aConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aConditions.Count > 0 Then
                strSql &= " WHERE " & Join(aConditions.ToArray, " AND ")
            End If

            Using cnSQL As New SqlConnection(gConnectionString)
                cnSQL.Open()

                Using cmSQL As New SqlCommand(strSql, cnSQL)
                    ' The parameter list and the generated placeholders correspond one-to-one,
                    ' because each condition was built from the parameter's own name.
                    cmSQL.Parameters.AddRange(aspParams)

                    Using daSQL As New SqlDataAdapter(cmSQL)
                        ds = New DataSet
                        daSQL.Fill(ds, "tTransactions")
                    End Using
                End Using

                cnSQL.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstTransactions.GetDataSet: Error retrieving data from table ""tTransactions"": " & ex.Message, ex)
        End Try
        Return ds
    End Function
    ''' <summary>
    ''' Combines the equality filter of GetDataSet(ParamArray) with the ORDER BY text of
    ''' GetDataSetSort(String). The WHERE clause is optional, but the ORDER BY clause is always
    ''' added.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As DataSet
        Dim ds As DataSet
        Try
            Dim aConditions As New List(Of String)
            Dim strSql As String = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID], [TransactionsIsSent] FROM [tTransactions]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aConditions.Count > 0 Then
                strSql &= " WHERE " & Join(aConditions.ToArray, " AND ")
            End If
            ' strOrderBy is appended after any WHERE clause, so with no parameters the query is
            ' just the full-table SELECT followed by ORDER BY.
            strSql &= " ORDER BY " & strOrderBy

            Using cnSQL As New SqlConnection(gConnectionString)
                cnSQL.Open()

                Using cmSQL As New SqlCommand(strSql, cnSQL)
                    cmSQL.Parameters.AddRange(aspParams)

                    Using daSQL As New SqlDataAdapter(cmSQL)
                        ds = New DataSet
                        daSQL.Fill(ds, "tTransactions")
                    End Using
                End Using

                cnSQL.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstTransactions.GetDataSet: Error retrieving data from table ""tTransactions"": " & ex.Message, ex)
        End Try
        Return ds
    End Function
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As DataSet
        Dim ds As DataSet
        Try
            Dim aConditions As New List(Of String)
            Dim strSql As String = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID], [TransactionsIsSent] FROM [tTransactions]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice between LIKE and '=' is made per parameter from the runtime type of
                ' Value, not from the parameter's declared SqlDbType.
                If TypeOf spParam.Value Is String Then
                    aConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If aConditions.Count > 0 Then
                strSql &= " WHERE " & Join(aConditions.ToArray, " AND ")
            End If

            Using cnSQL As New SqlConnection(gConnectionString)
                cnSQL.Open()

                Using cmSQL As New SqlCommand(strSql, cnSQL)
                    cmSQL.Parameters.AddRange(aspParams)

                    Using daSQL As New SqlDataAdapter(cmSQL)
                        ds = New DataSet
                        daSQL.Fill(ds, "tTransactions")
                    End Using
                End Using

                cnSQL.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstTransactions.GetDataSet: Error retrieving data from table ""tTransactions"": " & ex.Message, ex)
        End Try
        Return ds
    End Function
    ''' <summary>
    ''' Pattern-filtered and ordered in one query. This is the DataSet counterpart of
    ''' GetDataTableLikeSort and builds the same SQL text.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As DataSet
        Dim ds As DataSet
        Try
            Dim aConditions As New List(Of String)
            Dim strSql As String = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID], [TransactionsIsSent] FROM [tTransactions]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    aConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If aConditions.Count > 0 Then
                strSql &= " WHERE " & Join(aConditions.ToArray, " AND ")
            End If
            ' The ORDER BY text is not validated. Whatever strOrderBy contains becomes part of the
            ' statement sent to the server.
            strSql &= " ORDER BY " & strOrderBy

            Using cnSQL As New SqlConnection(gConnectionString)
                cnSQL.Open()

                Using cmSQL As New SqlCommand(strSql, cnSQL)
                    cmSQL.Parameters.AddRange(aspParams)

                    Using daSQL As New SqlDataAdapter(cmSQL)
                        ds = New DataSet
                        daSQL.Fill(ds, "tTransactions")
                    End Using
                End Using

                cnSQL.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstTransactions.GetDataSet: Error retrieving data from table ""tTransactions"": " & ex.Message, ex)
        End Try
        Return ds
    End Function
    ''' <summary>
    ''' Single-id lookup returning a DataSet. It runs the same SQL and binding as GetDataTable(Guid)
    ''' and GetRecord(Guid), differing from GetDataTable(Guid) only in the container returned.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal guidTransactionID As Guid) As DataSet
        Dim ds As DataSet
        Try
            Dim strSql As String = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID], [TransactionsIsSent] FROM [tTransactions] WHERE [TransactionID] = @TransactionID"
            Using cnSQL As New SqlConnection(gConnectionString)
                cnSQL.Open()

                Using cmSQL As New SqlCommand(strSql, cnSQL)
                    cmSQL.Parameters.AddWithValue("@TransactionID", guidTransactionID)

                    Using daSQL As New SqlDataAdapter(cmSQL)
                        ds = New DataSet
                        daSQL.Fill(ds, "tTransactions")
                    End Using
                End Using

                cnSQL.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstTransactions.GetDataSet: Error retrieving data from table ""tTransactions"": " & ex.Message, ex)
        End Try
        Return ds
    End Function
    ''' <summary>
    ''' Single-id lookup with an ORDER BY suffix, returned as a DataSet whose table is named
    ''' "tTransactions".
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal guidTransactionID As Guid) As DataSet
        Dim ds As DataSet
        Try
            Dim strSql As String = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID], [TransactionsIsSent] FROM [tTransactions] WHERE [TransactionID] = @TransactionID ORDER BY " & strOrderBy
            Using cnSQL As New SqlConnection(gConnectionString)
                cnSQL.Open()

                Using cmSQL As New SqlCommand(strSql, cnSQL)
                    cmSQL.Parameters.AddWithValue("@TransactionID", guidTransactionID)

                    Using daSQL As New SqlDataAdapter(cmSQL)
                        ds = New DataSet
                        daSQL.Fill(ds, "tTransactions")
                    End Using
                End Using

                cnSQL.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstTransactions.GetDataSet: Error retrieving data from table ""tTransactions"": " & ex.Message, ex)
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Issues the same query and binding as GetDataSet(Guid). Its error message names GetRecord, so
    ''' failures can be traced to this entry point.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal guidTransactionID As Guid) As DataSet
        Dim ds As DataSet
        Try
            Dim strSql As String = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID], [TransactionsIsSent] FROM [tTransactions] WHERE [TransactionID] = @TransactionID"
            Using cnSQL As New SqlConnection(gConnectionString)
                cnSQL.Open()

                Using cmSQL As New SqlCommand(strSql, cnSQL)
                    cmSQL.Parameters.AddWithValue("@TransactionID", guidTransactionID)

                    Using daSQL As New SqlDataAdapter(cmSQL)
                        ds = New DataSet
                        daSQL.Fill(ds, "tTransactions")
                    End Using
                End Using

                cnSQL.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstTransactions.GetRecord: Error retrieving data from table ""tTransactions"": " & ex.Message, ex)
        End Try
        Return ds
    End Function
    ''' <summary>
    ''' Builds the same equality-only WHERE clause as GetDataSet(ParamArray). It does not restrict
    ''' the count, so several matching rows all end up in the returned table.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As DataSet
        Dim ds As DataSet
        Try
            Dim aConditions As New List(Of String)
            Dim strSql As String = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], [TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID], [TransactionsIsSent] FROM [tTransactions]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Every condition uses '=', so string values must match exactly, and the parameter
                ' name must be the column name prefixed with '@'.
                aConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aConditions.Count > 0 Then
                strSql &= " WHERE " & Join(aConditions.ToArray, " AND ")
            End If

            Using cnSQL As New SqlConnection(gConnectionString)
                cnSQL.Open()

                Using cmSQL As New SqlCommand(strSql, cnSQL)
                    cmSQL.Parameters.AddRange(aspParams)

                    Using daSQL As New SqlDataAdapter(cmSQL)
                        ds = New DataSet
                        daSQL.Fill(ds, "tTransactions")
                    End Using
                End Using

                cnSQL.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' The thread abort is passed through as is, consistent with every other method in this
            ' class.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstTransactions.GetRecord: Error retrieving data from table ""tTransactions"": " & ex.Message, ex)
        End Try
        ' The DataSet is returned even when no row matched. Callers should check
        ' Tables("tTransactions").Rows.Count rather than test for Nothing.
        Return ds
    End Function

End Class
