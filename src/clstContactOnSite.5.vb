Option Explicit On 

Imports System.Data.SqlClient
Imports System.Collections.Generic
Partial Friend NotInheritable Class clstContactOnSite

#Region " Select overloads "

    ''' <summary>
    ''' Returns a DataTable containing the details of all records in the table "tContactOnSite".
    ''' </summary>
    ''' <param name="strOrderBy">An order by clause to enforce a particular ordering of the returned data.</param>
    ''' <param name="scConnection">The connection on which the SqlCommand that retrieves the data should execute. The connection must be open.</param>
    ''' <param name="stTransaction">The transaction in which the SqlCommand that retrieves the data should execute, or <code>Nothing</code> if the command should execute
    ''' outside a transaction.</param>
    ''' <returns>Returns a DataTable containing the details of all records in the table "tContactOnSite".</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As DataTable

        Try

            ' Declare SQL statement.

            Dim strSql As String = "SELECT " & _
                                            "[ContactOnSiteID], " & _
                                            "[ContactOnSiteDate], " & _
                                            "[ContactID], " & _
                                            "[ContactOnSiteIsOnSite], " & _
                                            "[ContactOnSiteIsActive], " & _
                                            "[ContactOnSiteLeftSiteDate] " & _
                                        "FROM [tContactOnSite] ORDER BY " & strOrderBy

            ' Create a SqlCommand object to select the data.

            Using resSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)

                ' Create a SqlDataAdapter to fill a DataTable with the data.

                Using resSqlDataAdapter As New SqlDataAdapter(resSqlCommand)

                    ' Create a DataTable to store the returned data and fill it.

                    Dim resDataTable As New DataTable("tContactOnSite")
                    resSqlDataAdapter.Fill(resDataTable)

                    ' Return the filled DataTable to the calling function.

                    GetDataTableSort = resDataTable

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Pass the exception back to the calling routine.

            Throw New ApplicationException("clstContactOnSite.GetDataTable: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns a DataTable containing the details of all records in the table "tContactOnSite".
    ''' </summary>
    ''' <param name="scConnection">The connection on which the SqlCommand that retrieves the data should execute. The connection must be open.</param>
    ''' <param name="stTransaction">The transaction in which the SqlCommand that retrieves the data should execute, or <code>Nothing</code> if the command should execute
    ''' outside a transaction.</param>
    ''' <param name="aspParams">An array of SqlParameters to be used in the WHERE clause. The columns that are compared against the specified values are those for which the
    ''' <code>ParameterName</code> matches the column name and the comparison value is given by the <code>Value</code> field. The comparison is a simple equality test.</param>
    ''' <returns>Returns a DataTable containing the details of all records in the table "tContactOnSite".</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataTable

        Try

            ' Declare SQL statement.

            Dim aList As New List(Of String)
            Dim strSql As String = "SELECT " & _
                                            "[ContactOnSiteID], " & _
                                            "[ContactOnSiteDate], " & _
                                            "[ContactID], " & _
                                            "[ContactOnSiteIsOnSite], " & _
                                            "[ContactOnSiteIsActive], " & _
                                            "[ContactOnSiteLeftSiteDate] " & _
                                        "FROM [tContactOnSite]"

            ' Build the WHERE clause (if required) and add the parameters to the command.

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add the WHERE clause to the SQL statement.

            If aList.Count > 0 Then strSql &= " WHERE " & Join(aList.ToArray, " AND ")

            ' Create a SqlCommand object to select the data.

            Using resSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)

                resSqlCommand.Parameters.AddRange(aspParams)

                ' Create a SqlDataAdapter to fill a DataTable with the data.

                Using resSqlDataAdapter As New SqlDataAdapter(resSqlCommand)

                    ' Create a DataTable to store the returned data and fill it.

                    Dim resDataTable As New DataTable("tContactOnSite")
                    resSqlDataAdapter.Fill(resDataTable)

                    ' Return the filled DataTable to the calling function.

                    GetDataTable = resDataTable

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Pass the exception back to the calling routine.

            Throw New ApplicationException("clstContactOnSite.GetDataTable: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns a DataTable containing the details of all records in the table "tContactOnSite".
    ''' </summary>
    ''' <param name="strOrderBy">An order by clause to enforce a particular ordering of the returned data.</param>
    ''' <param name="scConnection">The connection on which the SqlCommand that retrieves the data should execute. The connection must be open.</param>
    ''' <param name="stTransaction">The transaction in which the SqlCommand that retrieves the data should execute, or <code>Nothing</code> if the command should execute
    ''' outside a transaction.</param>
    ''' <param name="aspParams">An array of SqlParameters to be used in the WHERE clause. The columns that are compared against the specified values are those for which the
    ''' <code>ParameterName</code> matches the column name and the comparison value is given by the <code>Value</code> field. The comparison is a simple equality test.</param>
    ''' <returns>Returns a DataTable containing the details of all records in the table "tContactOnSite".</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataTable

        Try

            ' Declare SQL statement.

            Dim aList As New List(Of String)
            Dim strSql As String = "SELECT " & _
                                            "[ContactOnSiteID], " & _
                                            "[ContactOnSiteDate], " & _
                                            "[ContactID], " & _
                                            "[ContactOnSiteIsOnSite], " & _
                                            "[ContactOnSiteIsActive], " & _
                                            "[ContactOnSiteLeftSiteDate] " & _
                                        "FROM [tContactOnSite]"

            ' Build the WHERE clause (if required) and add the parameters to the command.

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add the WHERE clause to the SQL statement.

            If aList.Count > 0 Then strSql &= " WHERE " & Join(aList.ToArray, " AND ")

            strSql &= " ORDER BY " & strOrderBy

            ' Create a SqlCommand object to select the data.

            Using resSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)

                resSqlCommand.Parameters.AddRange(aspParams)

                ' Create a SqlDataAdapter to fill a DataTable with the data.

                Using resSqlDataAdapter As New SqlDataAdapter(resSqlCommand)

                    ' Create a DataTable to store the returned data and fill it.

                    Dim resDataTable As New DataTable("tContactOnSite")
                    resSqlDataAdapter.Fill(resDataTable)

                    ' Return the filled DataTable to the calling function.

                    GetDataTableSort = resDataTable

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Pass the exception back to the calling routine.

            Throw New ApplicationException("clstContactOnSite.GetDataTable: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns a DataTable containing the details of all records in the table "tContactOnSite".
    ''' </summary>
    ''' <param name="scConnection">The connection on which the SqlCommand that retrieves the data should execute. The connection must be open.</param>
    ''' <param name="stTransaction">The transaction in which the SqlCommand that retrieves the data should execute, or <code>Nothing</code> if the command should execute
    ''' outside a transaction.</param>
    ''' <param name="aspParams">An array of SqlParameters to be used in the WHERE clause. The columns that are compared against the specified values are those for which the
    ''' <code>ParameterName</code> matches the column name and the comparison value is given by the <code>Value</code> field. If the value type is <code>String</code> then
    ''' the comparison is performed using a <code>LIKE</code> comparison; otherwise the the comparison is a simple equality test.</param>
    ''' <returns>Returns a DataTable containing the details of all records in the table "tContactOnSite".</returns>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataTable

        Try

            ' Declare SQL statement.

            Dim aList As New List(Of String)
            Dim strSql As String = "SELECT " & _
                                            "[ContactOnSiteID], " & _
                                            "[ContactOnSiteDate], " & _
                                            "[ContactID], " & _
                                            "[ContactOnSiteIsOnSite], " & _
                                            "[ContactOnSiteIsActive], " & _
                                            "[ContactOnSiteLeftSiteDate] " & _
                                         "FROM [tContactOnSite]"

            ' Build the WHERE clause (if required) and add the parameters to the command.

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf (spParam.Value) Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add the WHERE clause to the SQL statement.

            If aList.Count > 0 Then strSql &= " WHERE " & Join(aList.ToArray, " AND ")

            ' Create a SqlCommand object to select the data.

            Using resSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)

                resSqlCommand.Parameters.AddRange(aspParams)

                ' Create a SqlDataAdapter to fill a DataTable with the data.

                Using resSqlDataAdapter As New SqlDataAdapter(resSqlCommand)

                    ' Create a DataTable to store the returned data and fill it.

                    Dim resDataTable As New DataTable("tContactOnSite")
                    resSqlDataAdapter.Fill(resDataTable)

                    ' Return the filled DataTable to the calling function.

                    GetDataTableLike = resDataTable

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Pass the exception back to the calling routine.

            Throw New ApplicationException("clstContactOnSite.GetDataTable: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns a DataTable containing the details of all records in the table "tContactOnSite".
    ''' </summary>
    ''' <param name="strOrderBy">An order by clause to enforce a particular ordering of the returned data.</param>
    ''' <param name="scConnection">The connection on which the SqlCommand that retrieves the data should execute. The connection must be open.</param>
    ''' <param name="stTransaction">The transaction in which the SqlCommand that retrieves the data should execute, or <code>Nothing</code> if the command should execute
    ''' outside a transaction.</param>
    ''' <param name="aspParams">An array of SqlParameters to be used in the WHERE clause. The columns that are compared against the specified values are those for which the
    ''' <code>ParameterName</code> matches the column name and the comparison value is given by the <code>Value</code> field. If the value type is <code>String</code> then
    ''' the comparison is performed using a <code>LIKE</code> comparison; otherwise the the comparison is a simple equality test.</param>
    ''' <returns>Returns a DataTable containing the details of all records in the table "tContactOnSite".</returns>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataTable

        Try

            Dim aList As New List(Of String)
            Dim strSql As String = "SELECT " & _
                                            "[ContactOnSiteID], " & _
                                            "[ContactOnSiteDate], " & _
                                            "[ContactID], " & _
                                            "[ContactOnSiteIsOnSite], " & _
                                            "[ContactOnSiteIsActive], " & _
                                            "[ContactOnSiteLeftSiteDate] " & _
                                        "FROM [tContactOnSite]"

            ' Build the WHERE clause (if required) and add the parameters to the command.

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf (spParam.Value) Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add the WHERE clause to the SQL statement.

            If aList.Count > 0 Then strSql &= " WHERE " & Join(aList.ToArray, " AND ")

            strSql &= " ORDER BY " & strOrderBy

            ' Create a SqlCommand object to select the data.

            Using resSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)

                resSqlCommand.Parameters.AddRange(aspParams)

                ' Create a SqlDataAdapter to fill a DataTable with the data.

                Using resSqlDataAdapter As New SqlDataAdapter(resSqlCommand)

                    ' Create a DataTable to store the returned data and fill it.

                    Dim resDataTable As New DataTable("tContactOnSite")
                    resSqlDataAdapter.Fill(resDataTable)

                    ' Return the filled DataTable to the calling function.

                    GetDataTableLikeSort = resDataTable

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Pass the exception back to the calling routine.

            Throw New ApplicationException("clstContactOnSite.GetDataTable: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns a DataTable containing record(s) from the table "tContactOnSite" that match the specified criteria.
    ''' </summary>
    ''' <param name="scConnection">The connection on which the SqlCommand that retrieves the data should execute. The connection must be open.</param>
    ''' <param name="stTransaction">The transaction in which the SqlCommand that retrieves the data should execute, or <code>Nothing</code> if the command should execute
    ''' outside a transaction.</param>
    ''' <param name="decContactOnSiteID">A value for the primary key field of the table "tContactOnSite" that specifies the record to be returned.</param>
    ''' <returns>Returns a DataTable containing record(s) from the table "tContactOnSite" that match the specified criteria.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal decContactOnSiteID As Decimal) As DataTable

        Try

            ' Declare SQL statement.

            Dim strSql As String = "SELECT " & _
                                            "[ContactOnSiteID], " & _
                                            "[ContactOnSiteDate], " & _
                                            "[ContactID], " & _
                                            "[ContactOnSiteIsOnSite], " & _
                                            "[ContactOnSiteIsActive], " & _
                                            "[ContactOnSiteLeftSiteDate] " & _
                                       "FROM [tContactOnSite] " & _
                                       "WHERE [ContactOnSiteID] = @ContactOnSiteID"


            ' Create a SqlCommand object to select the data.

            Using resSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)

                resSqlCommand.Parameters.AddWithValue("@ContactOnSiteID", decContactOnSiteID)

                ' Create a SqlDataAdapter to fill a DataTable with the data.

                Using resSqlDataAdapter As New SqlDataAdapter(resSqlCommand)

                    ' Create a DataTable to store the returned data and fill it.

                    Dim resDataTable As New DataTable("tContactOnSite")
                    resSqlDataAdapter.Fill(resDataTable)

                    ' Return the filled DataTable to the calling function.

                    GetDataTable = resDataTable

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Pass the exception back to the calling routine.

            Throw New ApplicationException("clstContactOnSite.GetDataTable: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns a DataTable containing record(s) from the table "tContactOnSite" that match the specified criteria.
    ''' </summary>
    ''' <param name="strOrderBy">An order by clause to enforce a particular ordering of the returned data.</param>
    ''' <param name="scConnection">The connection on which the SqlCommand that retrieves the data should execute. The connection must be open.</param>
    ''' <param name="stTransaction">The transaction in which the SqlCommand that retrieves the data should execute, or <code>Nothing</code> if the command should execute
    ''' outside a transaction.</param>
    ''' <param name="decContactOnSiteID">A value for the primary key field of the table "tContactOnSite" that specifies the record to be returned.</param>
    ''' <returns>Returns a DataTable containing record(s) from the table "tContactOnSite" that match the specified criteria.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal decContactOnSiteID As Decimal) As DataTable

        Try

            ' Declare SQL statement.

            Dim strSql As String = "SELECT " & _
                                            "[ContactOnSiteID], " & _
                                            "[ContactOnSiteDate], " & _
                                            "[ContactID], " & _
                                            "[ContactOnSiteIsOnSite], " & _
                                            "[ContactOnSiteIsActive], " & _
                                            "[ContactOnSiteLeftSiteDate] " & _
                                       "FROM [tContactOnSite] " & _
                                       "WHERE [ContactOnSiteID] = @ContactOnSiteID ORDER BY " & strOrderBy


            ' Create a SqlCommand object to select the data.

            Using resSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)

                resSqlCommand.Parameters.AddWithValue("@ContactOnSiteID", decContactOnSiteID)

                ' Create a SqlDataAdapter to fill a DataTable with the data.

                Using resSqlDataAdapter As New SqlDataAdapter(resSqlCommand)

                    ' Create a DataTable to store the returned data and fill it.

                    Dim resDataTable As New DataTable("tContactOnSite")
                    resSqlDataAdapter.Fill(resDataTable)

                    ' Return the filled DataTable to the calling function.

                    GetDataTableSort = resDataTable

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Pass the exception back to the calling routine.

            Throw New ApplicationException("clstContactOnSite.GetDataTable: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns a DataSet containing the details of all records in the table "tContactOnSite".
    ''' </summary>
    ''' <param name="scConnection">The connection on which the SqlCommand that retrieves the data should execute. The connection must be open.</param>
    ''' <param name="stTransaction">The transaction in which the SqlCommand that retrieves the data should execute, or <code>Nothing</code> if the command should execute
    ''' outside a transaction.</param>
    ''' <returns>Returns a DataSet containing the details of all records in the table "tContactOnSite".</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As DataSet

        Try

            ' Declare SQL statement.

            Dim strSql As String = "SELECT " & _
                                            "[ContactOnSiteID], " & _
                                            "[ContactOnSiteDate], " & _
                                            "[ContactID], " & _
                                            "[ContactOnSiteIsOnSite], " & _
                                            "[ContactOnSiteIsActive], " & _
                                            "[ContactOnSiteLeftSiteDate] " & _
                                        "FROM [tContactOnSite]"


            ' Create a SqlCommand object to select the data.

            Using resSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)

                ' Create a SqlDataAdapter to fill a DataSet with the data.

                Using resSqlDataAdapter As New SqlDataAdapter(resSqlCommand)

                    ' Create a DataSet to store the returned data and fill it.

                    Dim resDataSet As New DataSet
                    resSqlDataAdapter.Fill(resDataSet, "tContactOnSite")

                    ' Return the filled DataSet to the calling function.

                    GetDataSet = resDataSet

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Pass the exception back to the calling routine.

            Throw New ApplicationException("clstContactOnSite.GetDataSet: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns a DataSet containing the details of all records in the table "tContactOnSite".
    ''' </summary>
    ''' <param name="strOrderBy">An order by clause to enforce a particular ordering of the returned data.</param>
    ''' <param name="scConnection">The connection on which the SqlCommand that retrieves the data should execute. The connection must be open.</param>
    ''' <param name="stTransaction">The transaction in which the SqlCommand that retrieves the data should execute, or <code>Nothing</code> if the command should execute
    ''' outside a transaction.</param>
    ''' <returns>Returns a DataSet containing the details of all records in the table "tContactOnSite".</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As DataSet

        Try

            ' Declare SQL statement.

            Dim strSql As String = "SELECT " & _
                                            "[ContactOnSiteID], " & _
                                            "[ContactOnSiteDate], " & _
                                            "[ContactID], " & _
                                            "[ContactOnSiteIsOnSite], " & _
                                            "[ContactOnSiteIsActive], " & _
                                            "[ContactOnSiteLeftSiteDate] " & _
                                        "FROM [tContactOnSite] ORDER BY " & strOrderBy


            ' Create a SqlCommand object to select the data.

            Using resSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)

                ' Create a SqlDataAdapter to fill a DataSet with the data.

                Using resSqlDataAdapter As New SqlDataAdapter(resSqlCommand)

                    ' Create a DataSet to store the returned data and fill it.

                    Dim resDataSet As New DataSet
                    resSqlDataAdapter.Fill(resDataSet, "tContactOnSite")

                    ' Return the filled DataSet to the calling function.

                    GetDataSetSort = resDataSet

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Pass the exception back to the calling routine.

            Throw New ApplicationException("clstContactOnSite.GetDataSet: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns a DataSet containing the details of all records in the table "tContactOnSite" that match the specified criteria.
    ''' </summary>
    ''' <param name="scConnection">The connection on which the SqlCommand that retrieves the data should execute. The connection must be open.</param>
    ''' <param name="stTransaction">The transaction in which the SqlCommand that retrieves the data should execute, or <code>Nothing</code> if the command should execute
    ''' outside a transaction.</param>
    ''' <param name="aspParams">An array of SqlParameters to be used in the WHERE clause. The columns that are compared against the specified values are those for which the
    ''' <code>ParameterName</code> matches the column name and the comparison value is given by the <code>Value</code> field. The comparison is a simple equality test.</param>
    ''' <returns>Returns a DataSet containing the details of all records in the table "tContactOnSite" that match the specified criteria.</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataSet

        Try

            ' Declare SQL statement.

            Dim aList As New List(Of String)
            Dim strSql As String = "SELECT " & _
                                            "[ContactOnSiteID], " & _
                                            "[ContactOnSiteDate], " & _
                                            "[ContactID], " & _
                                            "[ContactOnSiteIsOnSite], " & _
                                            "[ContactOnSiteIsActive], " & _
                                            "[ContactOnSiteLeftSiteDate] " & _
                                        "FROM [tContactOnSite]"

            ' Build the WHERE clause (if required) and add the parameters to the command.

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add the WHERE clause to the SQL statement.

            If aList.Count > 0 Then strSql &= " WHERE " & Join(aList.ToArray, " AND ")

            ' Create a SqlCommand object to select the data.

            Using resSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)

                resSqlCommand.Parameters.AddRange(aspParams)

                ' Create a SqlDataAdapter to fill a DataSet with the data.

                Using resSqlDataAdapter As New SqlDataAdapter(resSqlCommand)

                    ' Create a DataSet to store the returned data and fill it.

                    Dim resDataSet As New DataSet
                    resSqlDataAdapter.Fill(resDataSet, "tContactOnSite")

                    ' Return the filled DataSet to the calling function.

                    GetDataSet = resDataSet

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Pass the exception back to the calling routine.

            Throw New ApplicationException("clstContactOnSite.GetDataSet: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns a DataSet containing the details of all records in the table "tContactOnSite" that match the specified criteria.
    ''' </summary>
    ''' <param name="strOrderBy">An order by clause to enforce a particular ordering of the returned data.</param>
    ''' <param name="scConnection">The connection on which the SqlCommand that retrieves the data should execute. The connection must be open.</param>
    ''' <param name="stTransaction">The transaction in which the SqlCommand that retrieves the data should execute, or <code>Nothing</code> if the command should execute
    ''' outside a transaction.</param>
    ''' <param name="aspParams">An array of SqlParameters to be used in the WHERE clause. The columns that are compared against the specified values are those for which the
    ''' <code>ParameterName</code> matches the column name and the comparison value is given by the <code>Value</code> field. The comparison is a simple equality test.</param>
    ''' <returns>Returns a DataSet containing the details of all records in the table "tContactOnSite" that match the specified criteria.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataSet

        Try

            ' Declare SQL statement.

            Dim aList As New List(Of String)
            Dim strSql As String = "SELECT " & _
                                            "[ContactOnSiteID], " & _
                                            "[ContactOnSiteDate], " & _
                                            "[ContactID], " & _
                                            "[ContactOnSiteIsOnSite], " & _
                                            "[ContactOnSiteIsActive], " & _
                                            "[ContactOnSiteLeftSiteDate] " & _
                                        "FROM [tContactOnSite]"

            ' Build the WHERE clause (if required) and add the parameters to the command.

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add the WHERE clause to the SQL statement.

            If aList.Count > 0 Then strSql &= " WHERE " & Join(aList.ToArray, " AND ")

            strSql &= " ORDER BY " & strOrderBy

            ' Create a SqlCommand object to select the data.

            Using resSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)

                resSqlCommand.Parameters.AddRange(aspParams)

                ' Create a SqlDataAdapter to fill a DataSet with the data.

                Using resSqlDataAdapter As New SqlDataAdapter(resSqlCommand)

                    ' Create a DataSet to store the returned data and fill it.

                    Dim resDataSet As New DataSet
                    resSqlDataAdapter.Fill(resDataSet, "tContactOnSite")

                    ' Return the filled DataSet to the calling function.

                    GetDataSetSort = resDataSet

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Pass the exception back to the calling routine.

            Throw New ApplicationException("clstContactOnSite.GetDataSet: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns a DataSet containing the details of all records in the table "tContactOnSite" that match the specified criteria.
    ''' </summary>
    ''' <param name="scConnection">The connection on which the SqlCommand that retrieves the data should execute. The connection must be open.</param>
    ''' <param name="stTransaction">The transaction in which the SqlCommand that retrieves the data should execute, or <code>Nothing</code> if the command should execute
    ''' outside a transaction.</param>
    ''' <param name="aspParams">An array of SqlParameters to be used in the WHERE clause. The columns that are compared against the specified values are those for which the
    ''' <code>ParameterName</code> matches the column name and the comparison value is given by the <code>Value</code> field. If the value type is <code>String</code> then
    ''' the comparison is performed using a <code>LIKE</code> comparison; otherwise the the comparison is a simple equality test.</param>
    ''' <returns>Returns a DataSet containing the details of all records in the table "tContactOnSite" that match the specified criteria.</returns>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataSet

        Try

            ' Declare SQL statement.

            Dim aList As New List(Of String)
            Dim strSql As String = "SELECT " & _
                                            "[ContactOnSiteID], " & _
                                            "[ContactOnSiteDate], " & _
                                            "[ContactID], " & _
                                            "[ContactOnSiteIsOnSite], " & _
                                            "[ContactOnSiteIsActive], " & _
                                            "[ContactOnSiteLeftSiteDate] " & _
                                         "FROM [tContactOnSite]"

            ' Build the WHERE clause (if required) and add the parameters to the command.

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf (spParam.Value) Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add the WHERE clause to the SQL statement.

            If aList.Count > 0 Then strSql &= " WHERE " & Join(aList.ToArray, " AND ")

            ' Create a SqlCommand object to select the data.

            Using resSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)

                resSqlCommand.Parameters.AddRange(aspParams)

                ' Create a SqlDataAdapter to fill a DataSet with the data.

                Using resSqlDataAdapter As New SqlDataAdapter(resSqlCommand)

                    ' Create a DataSet to store the returned data and fill it.

                    Dim resDataSet As New DataSet
                    resSqlDataAdapter.Fill(resDataSet, "tContactOnSite")

                    ' Return the filled DataSet to the calling function.

                    GetDataSetLike = resDataSet

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Pass the exception back to the calling routine.

            Throw New ApplicationException("clstContactOnSite.GetDataSet: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns a DataSet containing the details of all records in the table "tContactOnSite" that match the specified criteria.
    ''' </summary>
    ''' <param name="strOrderBy">An order by clause to enforce a particular ordering of the returned data.</param>
    ''' <param name="scConnection">The connection on which the SqlCommand that retrieves the data should execute. The connection must be open.</param>
    ''' <param name="stTransaction">The transaction in which the SqlCommand that retrieves the data should execute, or <code>Nothing</code> if the command should execute
    ''' outside a transaction.</param>
    ''' <param name="aspParams">An array of SqlParameters to be used in the WHERE clause. The columns that are compared against the specified values are those for which the
    ''' <code>ParameterName</code> matches the column name and the comparison value is given by the <code>Value</code> field. If the value type is <code>String</code> then
    ''' the comparison is performed using a <code>LIKE</code> comparison; otherwise the the comparison is a simple equality test.</param>
    ''' <returns>Returns a DataSet containing the details of all records in the table "tContactOnSite" that match the specified criteria.</returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataSet

        Try

            ' Declare SQL statement.

            Dim aList As New List(Of String)
            Dim strSql As String = "SELECT " & _
                                            "[ContactOnSiteID], " & _
                                            "[ContactOnSiteDate], " & _
                                            "[ContactID], " & _
                                            "[ContactOnSiteIsOnSite], " & _
                                            "[ContactOnSiteIsActive], " & _
                                            "[ContactOnSiteLeftSiteDate] " & _
                                       "FROM [tContactOnSite]"

            ' Build the WHERE clause (if required) and add the parameters to the command.

            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf (spParam.Value) Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add the WHERE clause to the SQL statement.

            If aList.Count > 0 Then strSql &= " WHERE " & Join(aList.ToArray, " AND ")

            strSql &= " ORDER BY " & strOrderBy

            ' Create a SqlCommand object to select the data.

            Using resSqlCommand As New SqlCommand(strSql, scConnection, stTransaction)

                resSqlCommand.Parameters.AddRange(aspParams)

                ' Create a SqlDataAdapter to fill a DataSet with the data.

                Using resSqlDataAdapter As New SqlDataAdapter(resSqlCommand)

                    ' Create a DataSet to store the returned data and fill it.

                    Dim resDataSet As New DataSet
                    resSqlDataAdapter.Fill(resDataSet, "tContactOnSite")

                    ' Return the filled DataSet to the calling function.

                    GetDataSetLikeSort = resDataSet

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Pass the exception back to the calling routine.

            Throw New ApplicationException("clstContactOnSite.GetDataSet: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)

        End Try

    End Function


#End Region

End Class
