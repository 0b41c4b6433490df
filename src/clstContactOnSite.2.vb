#Region "Imports"

Imports System.Data.SqlClient

#End Region

    'This class contains table level access procedures for 
    'dbo.tContactOnSite

Partial Friend NotInheritable Class clstContactOnSite

#Region "Public Procedures"

    ''' <summary>
    ''' This function read a row from dbo.tContactOnSite
    ''' using a supplied key field value
    ''' </summary>
    ''' <param name="strOrderBy">The data column(s) to sort the table by</param>
    ''' <param name="decContactOnSiteID">decContactOnSiteID: Primary Key</param>
    ''' <returns>Datatable: tContactOnSite</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal decContactOnSiteID As Decimal) As DataTable

        ' The sort clause is checked before the SQL is built or a connection is opened, so a
        ' rejected clause never reaches the server.
        Dim strSQL As String
        Dim dtData As DataTable


        Try
            ' check sort clause for validity/security
            If Not IsValidOrderBy(strOrderBy) Then
                ' This exception is thrown inside the Try, so the general catch below wraps it
                ' again. The caller sees "clstContactOnSite.GetDataTable: Error retrieving data
                ' from table "tContactOnSite": Invalid sort order: ..." with this exception as
                ' InnerException. Every sorting overload behaves this way.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            strSQL = "SELECT [ContactOnSiteID], [ContactOnSiteDate], [ContactID], [ContactOnSiteIsOnSite], [ContactOnSiteIsActive], [ContactOnSiteLeftSiteDate] FROM [tContactOnSite] WHERE [ContactOnSiteID] = @ContactOnSiteID ORDER BY " & strOrderBy

            ' connect to the database
            Using scConnection As SqlConnection = New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()

                ' Execute SQL on database
                Using scCommand As SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)

                    ' Set parameters
                    scCommand.Parameters.AddWithValue("@ContactOnSiteID", decContactOnSiteID)

                    Using sdaAdapter As SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                        ' Get data into table
                        dtData = New DataTable("tContactOnSite")
                        sdaAdapter.Fill(dtData)
                    End Using ' sdaAdapter
                End Using ' scCommand
                ' Dispose at End Using also closes the connection, which is what releases it when
                ' Fill throws.
                scConnection.Close()
            End Using ' scConnection
        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort is not wrapped in the ApplicationException
            ' below, where its type would be hidden from callers.
            Throw
        Catch ex As Exception
            ' Handle the error
            Throw New ApplicationException("clstContactOnSite.GetDataTable: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
        End Try

        Return dtData

    End Function


    ''' <summary>
    ''' This function read all rows of data from dbo.tContactOnSite
    ''' </summary>
    ''' <returns>Dataset: tContactOnSite</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet() As DataSet

        ' Reads the whole table with no filter and no sort, so row order is up to the server.
        Dim strSQL As String
        Dim dsData As DataSet

        Try
            strSQL = "SELECT [ContactOnSiteID], [ContactOnSiteDate], [ContactID], [ContactOnSiteIsOnSite], [ContactOnSiteIsActive], [ContactOnSiteLeftSiteDate] FROM [tContactOnSite]"

            ' connect to the database
            Using scConnection As SqlConnection = New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()

                ' Execute SQL on database
                Using scCommand As SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                    Using sdaAdapter As SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                        ' Get data into table
                        dsData = New DataSet
                        ' Callers find the rows under Tables("tContactOnSite") of the returned
                        ' DataSet.
                        sdaAdapter.Fill(dsData, "tContactOnSite")
                    End Using ' sdaAdapter
                End Using ' scCommand
                scConnection.Close()
            End Using ' scConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Handle the error
            Throw New ApplicationException("clstContactOnSite.GetDataSet: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
        End Try

        Return dsData

    End Function

    ''' <summary>
    ''' This function read all rows of data from dbo.tContactOnSite
    ''' </summary>
    ''' <param name="strOrderBy">The data column(s) to sort the table by</param>
    ''' <returns>Dataset: tContactOnSite</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As DataSet

        ' Reads the whole table sorted by the caller's clause. The clause is inserted as text, so
        ' it must pass IsValidOrderBy.
        Dim strSQL As String
        Dim dsData As DataSet

        Try
            ' check sort clause for validity/security
            If Not IsValidOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            strSQL = "SELECT [ContactOnSiteID], [ContactOnSiteDate], [ContactID], [ContactOnSiteIsOnSite], [ContactOnSiteIsActive], [ContactOnSiteLeftSiteDate] FROM [tContactOnSite] ORDER BY " & strOrderBy

            ' connect to the database
            Using scConnection As SqlConnection = New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()

                ' Execute SQL on database
                Using scCommand As SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                    Using sdaAdapter As SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                        ' Get data into table
                        dsData = New DataSet
                        sdaAdapter.Fill(dsData, "tContactOnSite")
                    End Using ' sdaAdapter
                End Using ' scCommand
                scConnection.Close()
            End Using ' scConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Handle the error
            Throw New ApplicationException("clstContactOnSite.GetDataSet: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
        End Try

        Return dsData

    End Function


    ''' <summary>
    ''' This function read all rows of data from dbo.tContactOnSite
    ''' filtered by passed arguments
    ''' </summary>
    ''' <param name="aspParams">Sql paramaters used to filter the data
    ''' </param>
    ''' <returns>Dataset: tContactOnSite</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As DataSet

        ' Builds one exact-match condition per parameter, taking the column from the parameter
        ' name, with no sort.
        Dim lstrWheres As List(Of String)
        Dim spParam As SqlParameter
        Dim strSQL As String
        Dim dsData As DataSet


        Try
            lstrWheres = New List(Of String)

            strSQL = "SELECT [ContactOnSiteID], [ContactOnSiteDate], [ContactID], [ContactOnSiteIsOnSite], [ContactOnSiteIsActive], [ContactOnSiteLeftSiteDate] FROM [tContactOnSite]"

            ' Each parameter name, without its '@', is used as the column name. For example,
            ' "@ContactID" gives "[ContactID] = @ContactID". The name must match a column of
            ' tContactOnSite, or the server rejects the query. Trim strips '@' from both ends of
            ' the name. All conditions are joined with AND, so a row must match every parameter. A
            ' DBNull value under "=" matches no rows while ANSI_NULLS is on.
            For Each spParam In aspParams
                ' check parameter name for validity/security
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Build where clause using parameter
                lstrWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next ' spParam

            ' An empty parameter array leaves out the WHERE clause, so every row is returned.
            If lstrWheres.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWheres.ToArray, " AND ")
            End If

            ' connect to the database
            Using scConnection As SqlConnection = New SqlClient.SqlConnection(gConnectionString)
                ' A SqlParameter can belong to only one command's collection at a time, and the
                ' caller's objects are added to this command below. Pass new parameter objects on
                ' each call rather than reusing ones already passed here.
                scConnection.Open()

                ' Execute SQL on database
                Using scCommand As SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                    ' Add parameters
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                        ' Get data into table
                        dsData = New DataSet
                        sdaAdapter.Fill(dsData, "tContactOnSite")
                    End Using ' sdaAdapter
                End Using ' scCommand
                scConnection.Close()
            End Using ' scConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Handle the error
            Throw New ApplicationException("clstContactOnSite.GetDataSet: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
        End Try

        Return dsData

    End Function


    ''' <summary>
    ''' This function read all rows of data from dbo.tContactOnSite
    ''' filtered by passed arguments
    ''' </summary>
    ''' <param name="strOrderBy">The data column(s) to sort the table by</param>
    ''' <param name="aspParams">Sql paramaters used to filter the data
    ''' </param>
    ''' <returns>Dataset: tContactOnSite</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As DataSet

        ' Same filter as GetDataSet(ParamArray), followed by the caller's sort clause.
        Dim lstrWheres As List(Of String)
        Dim spParam As SqlParameter
        Dim strSQL As String
        Dim dsData As DataSet


        Try
            lstrWheres = New List(Of String)

            strSQL = "SELECT [ContactOnSiteID], [ContactOnSiteDate], [ContactID], [ContactOnSiteIsOnSite], [ContactOnSiteIsActive], [ContactOnSiteLeftSiteDate] FROM [tContactOnSite]"

            For Each spParam In aspParams
                ' check parameter name for validity/security
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Build where clause using parameter
                lstrWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next ' spParam

            If lstrWheres.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWheres.ToArray, " AND ")
            End If

            ' check sort clause for validity/security
            If Not IsValidOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' The sort clause is checked after the filters are built. Either check throws before
            ' any connection is opened.
            strSQL &= " ORDER BY " & strOrderBy

            ' connect to the database
            Using scConnection As SqlConnection = New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()

                ' Execute SQL on database
                Using scCommand As SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                    ' Add parameters
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                        ' Get data into table
                        dsData = New DataSet
                        sdaAdapter.Fill(dsData, "tContactOnSite")
                    End Using ' sdaAdapter
                End Using ' scCommand
                scConnection.Close()
            End Using ' scConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Handle the error
            Throw New ApplicationException("clstContactOnSite.GetDataSet: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
        End Try

        Return dsData

    End Function


    ''' <summary>
    ''' This function read all rows of data from dbo.tContactOnSite
    ''' filtered by passed arguments
    ''' </summary>
    ''' <param name="aspParams">Sql paramaters used to filter the data
    ''' </param>
    ''' <returns>Dataset: tContactOnSite</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As DataSet

        ' Builds one condition per parameter. String values use LIKE and all other values use "=".
        Dim lstrWheres As List(Of String)
        Dim spParam As SqlParameter
        Dim strSQL As String
        Dim dsData As DataSet


        Try
            lstrWheres = New List(Of String)

            strSQL = "SELECT [ContactOnSiteID], [ContactOnSiteDate], [ContactID], [ContactOnSiteIsOnSite], [ContactOnSiteIsActive], [ContactOnSiteLeftSiteDate] FROM [tContactOnSite]"

            For Each spParam In aspParams
                ' check parameter name for validity/security
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only String values are matched with LIKE, so the caller puts any wildcards in
                ' the value. "Sm%" finds values starting with "Sm", while "Smith" with no wildcard
                ' matches much like equality. Any other value, DBNull included, is compared with
                ' "=".
                If TypeOf spParam.Value Is String Then
                    ' Build where clause using parameter
                    lstrWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Build where clause using parameter
                    lstrWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next ' spParam

            If lstrWheres.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWheres.ToArray, " AND ")
            End If

            ' connect to the database
            Using scConnection As SqlConnection = New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()

                ' Execute SQL on database
                Using scCommand As SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                    ' Add parameters
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                        ' Get data into table
                        dsData = New DataSet
                        sdaAdapter.Fill(dsData, "tContactOnSite")
                    End Using ' sdaAdapter
                End Using ' scCommand
                scConnection.Close()
            End Using ' scConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Handle the error
            Throw New ApplicationException("clstContactOnSite.GetDataSet: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
        End Try

        Return dsData

    End Function


    ''' <summary>
    ''' This function read all rows of data from dbo.tContactOnSite
    ''' filtered by passed arguments
    ''' </summary>
    ''' <param name="strOrderBy">The data column(s) to sort the table by</param>
    ''' <param name="aspParams">Sql paramaters used to filter the data
    ''' </param>
    ''' <returns>Dataset: tContactOnSite</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As DataSet

        ' Same filter as GetDataSetLike, followed by the caller's sort clause.
        Dim lstrWheres As List(Of String)
        Dim spParam As SqlParameter
        Dim strSQL As String
        Dim dsData As DataSet


        Try
            lstrWheres = New List(Of String)

            strSQL = "SELECT [ContactOnSiteID], [ContactOnSiteDate], [ContactID], [ContactOnSiteIsOnSite], [ContactOnSiteIsActive], [ContactOnSiteLeftSiteDate] FROM [tContactOnSite]"

            For Each spParam In aspParams
                ' check parameter name for validity/security
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Same rule as GetDataSetLike: String values use LIKE with the caller's own
                ' wildcards, and all other values use "=".
                If TypeOf spParam.Value Is String Then
                    ' Build where clause using parameter
                    lstrWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Build where clause using parameter
                    lstrWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next ' spParam

            If lstrWheres.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWheres.ToArray, " AND ")
            End If

            ' check sort clause for validity/security
            If Not IsValidOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            ' The sort clause is checked after the filters are built. Either check throws before
            ' any connection is opened.
            strSQL &= " ORDER BY " & strOrderBy

            ' connect to the database
            Using scConnection As SqlConnection = New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()

                ' Execute SQL on database
                Using scCommand As SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                    ' Add parameters
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                        ' Get data into table
                        dsData = New DataSet
                        sdaAdapter.Fill(dsData, "tContactOnSite")
                    End Using ' sdaAdapter
                End Using ' scCommand
                scConnection.Close()
            End Using ' scConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Handle the error
            Throw New ApplicationException("clstContactOnSite.GetDataSet: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
        End Try

        Return dsData

    End Function


    ''' <summary>
    ''' This function read one rows of data from dbo.tContactOnSite
    ''' using a supplied key field value
    ''' </summary>
    ''' <param name="decContactOnSiteID">decContactOnSiteID: Primary Key</param>
    ''' <returns>Dataset: tContactOnSite</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet(ByVal decContactOnSiteID As Decimal) As DataSet

        ' Returns the rows whose ContactOnSiteID equals the key. A key with no match gives a table
        ' with no rows, not an error.
        Dim strSQL As String
        Dim dsData As DataSet

        Try
            strSQL = "SELECT [ContactOnSiteID], [ContactOnSiteDate], [ContactID], [ContactOnSiteIsOnSite], [ContactOnSiteIsActive], [ContactOnSiteLeftSiteDate] FROM [tContactOnSite] WHERE [ContactOnSiteID] = @ContactOnSiteID"

            ' connect to the database
            Using scConnection As SqlConnection = New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()

                ' Execute SQL on database
                Using scCommand As SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                    ' Set parameters
                    scCommand.Parameters.AddWithValue("@ContactOnSiteID", decContactOnSiteID)

                    Using sdaAdapter As SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                        ' Get data into table
                        dsData = New DataSet
                        sdaAdapter.Fill(dsData, "tContactOnSite")
                    End Using ' sdaAdapter
                End Using ' scCommand
                scConnection.Close()
            End Using ' scConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Handle the error
            Throw New ApplicationException("clstContactOnSite.GetDataSet: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
        End Try

        Return dsData

    End Function


    ''' <summary>
    ''' This function read one row from dbo.tContactOnSite
    ''' using a supplied key field value
    ''' </summary>
    ''' <param name="strOrderBy">The data column(s) to sort the table by</param>
    ''' <param name="decContactOnSiteID">decContactOnSiteID: Primary Key</param>
    ''' <returns>Dataset: tContactOnSite</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal decContactOnSiteID As Decimal) As DataSet

        ' Filters by the key like GetDataSet(Decimal), then applies the caller's sort clause.
        Dim strSQL As String
        Dim dsData As DataSet

        Try
            ' check sort clause for validity/security
            If Not IsValidOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If

            strSQL = "SELECT [ContactOnSiteID], [ContactOnSiteDate], [ContactID], [ContactOnSiteIsOnSite], [ContactOnSiteIsActive], [ContactOnSiteLeftSiteDate] FROM [tContactOnSite] WHERE [ContactOnSiteID] = @ContactOnSiteID ORDER BY " & strOrderBy

            ' connect to the database
            Using scConnection As SqlConnection = New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()

                ' Execute SQL on database
                Using scCommand As SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                    ' Set parameters
                    scCommand.Parameters.AddWithValue("@ContactOnSiteID", decContactOnSiteID)

                    Using sdaAdapter As SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                        ' Get data into table
                        dsData = New DataSet
                        sdaAdapter.Fill(dsData, "tContactOnSite")
                    End Using ' sdaAdapter
                End Using ' scCommand
                scConnection.Close()
            End Using ' scConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Handle the error
            Throw New ApplicationException("clstContactOnSite.GetDataSet: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
        End Try

        Return dsData

    End Function


    ''' <summary>
    ''' This function read one row from dbo.tContactOnSite
    ''' using a supplied key field value
    ''' </summary>
    ''' <param name="decContactOnSiteID">decContactOnSiteID: Primary Key</param>
    ''' <returns>Dataset: tContactOnSite</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetRecord(ByVal decContactOnSiteID As Decimal) As DataSet

        ' This runs the same query as GetDataSet(Decimal); only the method name in the error
        ' message differs.
        Dim strSQL As String
        Dim dsData As DataSet

        Try
            strSQL = "SELECT [ContactOnSiteID], [ContactOnSiteDate], [ContactID], [ContactOnSiteIsOnSite], [ContactOnSiteIsActive], [ContactOnSiteLeftSiteDate] FROM [tContactOnSite] WHERE [ContactOnSiteID] = @ContactOnSiteID"

            ' connect to the database
            Using scConnection As SqlConnection = New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()

                ' Execute SQL on database
                Using scCommand As SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                    ' Set parameters
                    scCommand.Parameters.AddWithValue("@ContactOnSiteID", decContactOnSiteID)

                    Using sdaAdapter As SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                        ' Get data into table
                        dsData = New DataSet
                        sdaAdapter.Fill(dsData, "tContactOnSite")
                    End Using ' sdaAdapter
                End Using ' scCommand
                scConnection.Close()
            End Using ' scConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Handle the error
            Throw New ApplicationException("clstContactOnSite.GetRecord: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
        End Try

        Return dsData

    End Function


    ''' <summary>
    ''' This function read one row from dbo.tContactOnSite
    ''' filtered by passed arguments
    ''' </summary>
    ''' <param name="aspParams">Sql paramaters used to filter the data
    ''' </param>
    ''' <returns>Dataset: tContactOnSite</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As DataSet

        ' Nothing limits the result to one row. Every row that matches all the filters is
        ' returned, and no filters returns the whole table.
        Dim lstrWheres As List(Of String)
        Dim spParam As SqlParameter
        Dim strSQL As String
        Dim dsData As DataSet


        Try
            lstrWheres = New List(Of String)

            strSQL = "SELECT [ContactOnSiteID], [ContactOnSiteDate], [ContactID], [ContactOnSiteIsOnSite], [ContactOnSiteIsActive], [ContactOnSiteLeftSiteDate] FROM [tContactOnSite]"

            For Each spParam In aspParams
                ' check parameter name for validity/security
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Build where clause using parameter
                lstrWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next ' spParam

            If lstrWheres.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWheres.ToArray, " AND ")
            End If

            ' connect to the database
            Using scConnection As SqlConnection = New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()

                ' Execute SQL on database
                Using scCommand As SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                    ' Add parameters
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                        ' Get data into table
                        dsData = New DataSet
                        sdaAdapter.Fill(dsData, "tContactOnSite")
                    End Using ' sdaAdapter
                End Using ' scCommand
                scConnection.Close()
            End Using ' scConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Handle the error
            Throw New ApplicationException("clstContactOnSite.GetRecord: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
        End Try

        Return dsData

    End Function


    ''' <summary>
    ''' This function read one row from dbo.tContactOnSite
    ''' filtered by passed arguments
    ''' </summary>
    ''' <param name="aspParams">Sql paramaters used to filter the data
    ''' </param>
    ''' <returns>Dataset: tContactOnSite</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As DataSet

        ' Nothing limits the result to one row. Every row that matches all the filters is
        ' returned, and no filters returns the whole table.
        Dim lstrWheres As List(Of String)
        Dim spParam As SqlParameter
        Dim strSQL As String
        Dim dsData As DataSet


        Try
            lstrWheres = New List(Of String)

            strSQL = "SELECT [ContactOnSiteID], [ContactOnSiteDate], [ContactID], [ContactOnSiteIsOnSite], [ContactOnSiteIsActive], [ContactOnSiteLeftSiteDate] FROM [tContactOnSite]"

            For Each spParam In aspParams
                ' check parameter name for validity/security
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Same rule as GetDataSetLike: String values use LIKE with the caller's own
                ' wildcards, and all other values use "=".
                If TypeOf spParam.Value Is String Then
                    ' Build where clause using parameter
                    lstrWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Build where clause using parameter
                    lstrWheres.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next ' spParam

            If lstrWheres.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWheres.ToArray, " AND ")
            End If

            ' connect to the database
            Using scConnection As SqlConnection = New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()

                ' Execute SQL on database
                Using scCommand As SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                    ' Add parameters
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                        ' Get data into table
                        dsData = New DataSet
                        sdaAdapter.Fill(dsData, "tContactOnSite")
                    End Using ' sdaAdapter
                End Using ' scCommand
                scConnection.Close()
            End Using ' scConnection
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Handle the error
            Throw New ApplicationException("clstContactOnSite.GetRecord: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
        End Try

        Return dsData

    End Function


    ''' <summary>
    ''' This function read one row from dbo.tContactOnSite
    ''' using an open database connection
    ''' </summary>
    ''' <param name="scConnection">Connection to an open database</param>
    ''' <returns>tContactOnSite Datarow</returns>
    ''' <remarks></remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As DataRow

        ' The connection belongs to the caller. If it is closed, Fill opens it and closes it
        ' again; if it is open, it is left open. The query has no WHERE or ORDER BY, so the whole
        ' table is read and only the first row is kept. Which row comes first is up to the server.
        ' An empty table gives Nothing.
        Dim datRow As DataRow = Nothing
        Dim strSQL As String

        Try
            strSQL = "SELECT [ContactOnSiteID], [ContactOnSiteDate], [ContactID], [ContactOnSiteIsOnSite], [ContactOnSiteIsActive], [ContactOnSiteLeftSiteDate] FROM [tContactOnSite]"

            ' Execute SQL on database
            Using scCommand As SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                Using sdaAdapter As SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                    ' Get data into table
                    Using dtData As DataTable = New DataTable("tContactOnSite")
                        sdaAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            datRow = dtData.Rows(0)
                        End If
                    End Using ' dtData
                End Using ' sdaAdapter
            End Using ' scCommand
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Handle the error
            Throw New ApplicationException("clstContactOnSite.GetDataRow: Error retrieving data from table ""tContactOnSite"": " & ex.Message, ex)
        End Try

        Return datRow

    End Function


#End Region

#Region "Private Procedures"

    ''' <summary>
    ''' Checks that a sort clause holds only column names, brackets,
    ''' commas, dots and spaces
    ''' </summary>
    ''' <param name="strOrderBy">The data column(s) to sort the table by</param>
    ''' <returns>True if the sort clause is safe to use</returns>
    Private Shared Function IsValidOrderBy(ByVal strOrderBy As String) As Boolean

        If strOrderBy Is Nothing OrElse strOrderBy.Trim().Length = 0 Then
            Return False
        End If

        ' Each item must be a column name, optionally bracketed or dotted, with an optional ASC
        ' or DESC. "[ContactOnSiteDate] DESC, ContactID" passes, while "ContactID;x" and
        ' "ContactID x" fail. An unknown column name passes here and is rejected by the server
        ' instead.
        Return System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", _
            System.Text.RegularExpressions.RegexOptions.IgnoreCase)

    End Function

#End Region

End Class
