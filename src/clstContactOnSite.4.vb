Option Strict On
Option Explicit On 

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clstContactOnSite

#Region "Methods"

    ''' <summary>
    '''     Retrieve data from table "tContactOnSite" with a WHERE clause comprised of
    '''     available parameters and a custom ORDER BY clause. Parameter values must be
    '''     equal to the corresponding field values in the table.
    ''' </summary>
    ''' <param name="strOrderBy">
    '''     The field list to be used in the ORDER BY clause of the SQL statement being executed.
    ''' </param>
    ''' <param name="scConnection">
    '''     An open SqlConnection object.
    ''' </param>
    ''' <param name="aspParams">
    '''     A variable length, optional list of SqlParameter objects containing search 
    '''     criteria for the query being executed. For every parameter used, 
    '''     the comparison is assumed to be an equals "=". An example clause might be
    '''     "[CustomerName] = @CustomerName".
    ''' </param>
    ''' <returns>
    '''     A DataSet populated with the results of the SQL query executed by this method.
    ''' </returns>
    ''' <remarks>
    '''     All values passed in should match database values exactly. To retrieve records
    '''     using inexact matches, use "GetDataSetLikeSort".
    ''' </remarks>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) _
                As DataSet

        Try
            Dim lstrFilters As New List(Of String)

            Dim strSQL As String = _
                "SELECT " & _
                    "[ContactOnSiteID], " & _
                    "[ContactOnSiteDate], " & _
                    "[ContactID], " & _
                    "[ContactOnSiteIsOnSite], " & _
                    "[ContactOnSiteIsActive], " & _
                    "[ContactOnSiteLeftSiteDate] " & _
                "FROM [tContactOnSite]"

            ' Two parameters with the same name produce two identical conditions and add that
            ' name to the command twice. SQL Server does not accept a parameter name declared
            ' twice, so the call fails.
            For Each spCurrent As SqlParameter In aspParams
                ' The name serves both as the placeholder and, without its '@', as the column.
                ' Without the leading '@' the text placed in the SQL would not be a parameter
                ' reference.
                If Not spCurrent.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spCurrent.ParameterName)
                ' The column name is the parameter name with its '@' removed, so "@ContactID"
                ' yields "[ContactID] = @ContactID". A name that is not a column of
                ' tContactOnSite makes the query fail on the server, and the caller sees that
                ' failure as the ApplicationException below.
                lstrFilters.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] = " & spCurrent.ParameterName)
            Next 'spCurrent

            ' With no parameters the WHERE clause is left out and every row of the table is
            ' returned. Several parameters are joined with AND, so a row must meet all of
            ' them.
            If (lstrFilters.Count > 0) Then _
                strSQL &= " WHERE " & Join(lstrFilters.ToArray, " AND ")

            ' ORDER BY has to follow the WHERE clause in SQL. The sort text is the only part
            ' of the statement not built from parameter names, and CheckOrderBy limits it to
            ' column names with ASC or DESC.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scmdCustomer As New SqlCommand(strSQL, scConnection)
                ' These SqlParameter objects now belong to this command's collection. A
                ' SqlParameter can be in only one collection, so callers must create new
                ' parameter objects for each call rather than pass the same ones again.
                scmdCustomer.Parameters.AddRange(aspParams)
                Using sdaCustomer As New SqlDataAdapter(scmdCustomer)
                    Dim dsCustomer As New DataSet

                    ' The table is named "tContactOnSite" so callers can look it up by that
                    ' name. Fill adds the table with its columns even when no row matches. A
                    ' closed connection is opened for the call and closed again afterwards.
                    sdaCustomer.Fill(dsCustomer, "tContactOnSite")
                    Return dsCustomer
                End Using
            End Using

        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Every other failure is wrapped here with the original as InnerException, which
            ' keeps the database error text. That includes a rejected parameter name and a
            ' rejected sort.
            Throw New ApplicationException( _
            "clstContactOnSite.GetDataSet: " & _
            "Error retrieving data from table ""tContactOnSite"": " & _
            exError.Message, exError)
        End Try

    End Function


    ''' <summary>
    '''     Retrieve data from table "tContactOnSite" with a WHERE clause comprised of
    '''     available parameters. Parameters can be either exact values that must match
    '''     the database exactly, or they can be search strings that contain wildcards.
    ''' </summary>
    ''' <param name="scConnection">
    '''     An open SqlConnection object.
    ''' </param>
    ''' <param name="aspParams">
    '''     A variable length, optional list of SqlParameter objects containing search 
    '''     criteria for the query being executed. If the parameter is non-string, 
    '''     the comparison is assumed to be an equals "=". If the parameter is a
    '''     string, the comparison is assumed to be "LIKE". Thus, if exact values 
    '''     are required, pass non-string objects (such as Integer) to this method.
    '''     An example clause might be
    '''     "[CustomerName] = @CustomerName". If you pass a parameter that is a
    '''     string, the assumed comparison will become "LIKE". See the example below.
    ''' </param>
    ''' <returns>
    '''     A DataSet populated with the results of the SQL query executed by this method.
    ''' </returns>
    ''' <example>
    '''     The following will return all customer records in which the "CustomerName"
    '''     begins with the string "Va":
    ''' 
    '''     Dim dset As DataSet = clstContactOnSite.GetDataSetLike( _
    '''         scnconnection, _
    '''         New SqlParameter("@CustomerName", "Va%"))
    '''     
    '''     If the Parameter in the above sample were changed to a non-string (such
    '''     as Integer) object, the comparison would then change from LIKE to "=". So, passing
    '''     a String variable would produce a LIKE comparison, while an Integer would 
    '''     produce an "=" comparison.
    ''' 
    '''     This example assumes that you created a SqlConnection object called "scnconnection"
    '''     and populated it with a valid connection string suitable for your database.
    ''' </example>
    Friend Shared Function GetDataSetLike( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) _
                As DataSet

        ' There is no ORDER BY here, so the order of rows in the returned table is not
        ' defined.
        Try
            Dim lstrFilters As New List(Of String)

            Dim strSQL As String = _
                "SELECT " & _
                    "[ContactOnSiteID], " & _
                    "[ContactOnSiteDate], " & _
                    "[ContactID], " & _
                    "[ContactOnSiteIsOnSite], " & _
                    "[ContactOnSiteIsActive], " & _
                    "[ContactOnSiteLeftSiteDate] " & _
                "FROM [tContactOnSite]"

            For Each spCurrent As SqlParameter In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spCurrent.ParameterName)
                ' Only a String value selects LIKE, so '%' and '_' inside it act as wildcards;
                ' a caller who wants them matched literally must escape them. Any other value
                ' type, including DBNull, gets "=". Under SQL Server's default ANSI_NULLS
                ' setting, a DBNull value compared with "=" matches no row.
                If TypeOf spCurrent.Value Is String Then
                    lstrFilters.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] LIKE " & spCurrent.ParameterName)
                Else
                    lstrFilters.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] = " & spCurrent.ParameterName)
                End If
            Next 'spCurrent

            If (lstrFilters.Count > 0) Then _
                strSQL &= " WHERE " & Join(lstrFilters.ToArray, " AND ")

            Using scmdCustomer As New SqlCommand(strSQL, scConnection)
                ' The parameters are attached only after their names have been read into the
                ' WHERE clause. As in the other methods, each SqlParameter object can serve
                ' only one call.
                scmdCustomer.Parameters.AddRange(aspParams)
                Using sdaCustomer As New SqlDataAdapter(scmdCustomer)
                    Dim dsCustomer As New DataSet

                    ' An empty result still gives a DataSet with an empty "tContactOnSite"
                    ' table, not Nothing.
                    sdaCustomer.Fill(dsCustomer, "tContactOnSite")
                    Return dsCustomer
                End Using
            End Using

        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
            "clstContactOnSite.GetDataSet: " & _
            "Error retrieving data from table ""tContactOnSite"": " & _
            exError.Message, exError)
        End Try

    End Function

    ''' <summary>
    '''     Retrieve data from table "tContactOnSite" with a WHERE clause comprised of
    '''     available parameters and a custom ORDER BY clause.
    ''' </summary>
    ''' <param name="strOrderBy">
    '''     The field list to be used in the ORDER BY clause of the SQL statement being executed.
    ''' </param>
    ''' <param name="scConnection">
    '''     An open SqlConnection object.
    ''' </param>
    ''' <param name="aspParams">
    '''     A variable length, optional list of SqlParameter objects containing search 
    '''     criteria for the query being executed. If the parameter is non-string, 
    '''     the comparison is assumed to be an equals "=". If the parameter is a
    '''     string, the comparison is assumed to be "LIKE". Thus, if exact values 
    '''     are required, pass non-string objects (such as Integer) to this method.
    '''     An example clause might be
    '''     "[CustomerName] = @CustomerName". If you pass a parameter that is a
    '''     string, the assumed comparison will become "LIKE". See the example below.
    ''' </param>
    ''' <returns>
    '''     A DataSet populated with the results of the SQL query executed by this method.
    ''' </returns>
    ''' <example>
    '''     The following will return all customer records in which the "CustomerName"
    '''     begins with the string "Va":
    ''' 
    '''     Dim dset As DataSet = clstContactOnSite.GetDataSetLikeSort( _
    '''         "[CustomerName]", _
    '''         scnconnection, _
    '''         New SqlParameter("@CustomerName", "Va%"))
    '''     
    '''     If the Parameter in the above sample were changed to a non-string (such
    '''     as Integer) object, the comparison would then change from LIKE to "=". So, passing
    '''     a String variable would produce a LIKE comparison, while an Integer would 
    '''     produce an "=" comparison.
    ''' 
    '''     This example assumes that you created a SqlConnection object called "scnconnection"
    '''     and populated it with a valid connection string suitable for your database.
    ''' </example>
    Friend Shared Function GetDataSetLikeSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) _
                As DataSet

        ' The statement is built in this order: fixed SELECT, then WHERE from the parameters,
        ' then the checked ORDER BY.
        Try
            Dim lstrFilters As New List(Of String)

            Dim strSQL As String = _
                "SELECT " & _
                    "[ContactOnSiteID], " & _
                    "[ContactOnSiteDate], " & _
                    "[ContactID], " & _
                    "[ContactOnSiteIsOnSite], " & _
                    "[ContactOnSiteIsActive], " & _
                    "[ContactOnSiteLeftSiteDate] " & _
                "FROM [tContactOnSite]"

            For Each spCurrent As SqlParameter In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spCurrent.ParameterName)
                ' A String value gives LIKE and any other type gives "=", the same rule as in
                ' GetDataSetLike.
                If TypeOf spCurrent.Value Is String Then
                    lstrFilters.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] LIKE " & spCurrent.ParameterName)
                Else
                    lstrFilters.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] = " & spCurrent.ParameterName)
                End If
            Next 'spCurrent

            If (lstrFilters.Count > 0) Then _
                strSQL &= " WHERE " & Join(lstrFilters.ToArray, " AND ")

            ' The sort is checked even when no parameter is passed, so a Nothing or invalid
            ' sort throws before any query runs.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scmdCustomer As New SqlCommand(strSQL, scConnection)
                scmdCustomer.Parameters.AddRange(aspParams)
                Using sdaCustomer As New SqlDataAdapter(scmdCustomer)
                    Dim dsCustomer As New DataSet

                    sdaCustomer.Fill(dsCustomer, "tContactOnSite")
                    Return dsCustomer
                End Using
            End Using

        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
            "clstContactOnSite.GetDataSet: " & _
            "Error retrieving data from table ""tContactOnSite"": " & _
            exError.Message, exError)
        End Try

    End Function

    '----- GetDataSet -----

    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlConnection, _
            ByVal decContactOnSiteID As Decimal) _
                As DataSet

        ' Returns a DataSet with one table named "tContactOnSite". When no row has this ID the
        ' table is empty; the method does not return Nothing.
        Try
            Dim strSQL As String = _
                "SELECT " & _
                    "[ContactOnSiteID], " & _
                    "[ContactOnSiteDate], " & _
                    "[ContactID], " & _
                    "[ContactOnSiteIsOnSite], " & _
                    "[ContactOnSiteIsActive], " & _
                    "[ContactOnSiteLeftSiteDate] " & _
                "FROM [tContactOnSite] " & _
                "WHERE [ContactOnSiteID] = @ContactOnSiteID"

            Using scmdContactOnSite As New SqlCommand(strSQL, scConnection)
                ' AddWithValue takes its type from the Decimal argument, so the ID is sent as
                ' a decimal value.
                scmdContactOnSite.Parameters.AddWithValue("@ContactOnSiteID", decContactOnSiteID)
                Using sdaContactOnSite As New SqlDataAdapter(scmdContactOnSite)
                    Dim dsContactOnSite As New DataSet()

                    sdaContactOnSite.Fill(dsContactOnSite, "tContactOnSite")
                    Return dsContactOnSite
                End Using
            End Using

        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
            "clstContactOnSite.GetDataSet: " & _
            "Error retrieving data from table ""tContactOnSite"": " & _
            exError.Message, exError)
        End Try

    End Function

    ''' <summary>
    '''     Retrieve data from table "tContactOnSite" for one record ID with a custom
    '''     ORDER BY clause.
    ''' </summary>
    ''' <param name="strOrderBy">
    '''     The field list to be used in the ORDER BY clause of the SQL statement being executed.
    ''' </param>
    ''' <param name="scConnection">
    '''     An open SqlConnection object.
    ''' </param>
    ''' <param name="decContactOnSiteID">
    '''     Field in table "tContactOnSite" by which data will be searched and returned.
    ''' </param>
    ''' <returns>
    '''     A DataSet populated with the results of the SQL query executed by this method.
    ''' </returns>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal decContactOnSiteID As Decimal) _
                As DataSet

        ' The sort is validated here as well, so a Nothing or invalid sort throws even though
        ' the query filters on a single ID.
        Try
            Dim strSQL As String = _
                "SELECT " & _
                    "[ContactOnSiteID], " & _
                    "[ContactOnSiteDate], " & _
                    "[ContactID], " & _
                    "[ContactOnSiteIsOnSite], " & _
                    "[ContactOnSiteIsActive], " & _
                    "[ContactOnSiteLeftSiteDate] " & _
                "FROM [tContactOnSite] " & _
                "WHERE [ContactOnSiteID] = @ContactOnSiteID " & _
                "ORDER BY " & CheckOrderBy(strOrderBy)

            Using scmdContactOnSite As New SqlCommand(strSQL, scConnection)
                scmdContactOnSite.Parameters.AddWithValue("@ContactOnSiteID", decContactOnSiteID)

                Using sdaContactOnSite As New SqlDataAdapter(scmdContactOnSite)
                    Dim dsContactOnSite As New DataSet()

                    sdaContactOnSite.Fill(dsContactOnSite, "tContactOnSite")
                    Return dsContactOnSite
                End Using
            End Using

        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
            "clstContactOnSite.GetDataSet: " & _
            "Error retrieving data from table ""tContactOnSite"": " & _
            exError.Message, exError)
        End Try

    End Function

    '-----GetRecord-----
    Friend Shared Function GetRecord( _
            ByVal scConnection As SqlConnection, _
            ByVal decContactOnSiteID As Decimal) _
                As DataSet

        ' This builds the same query as GetDataSet by ID; the only difference is the method
        ' name in the error message.
        Try
            Dim strSQL As String = _
               "SELECT " & _
                   "[ContactOnSiteID], " & _
                   "[ContactOnSiteDate], " & _
                   "[ContactID], " & _
                   "[ContactOnSiteIsOnSite], " & _
                   "[ContactOnSiteIsActive], " & _
                   "[ContactOnSiteLeftSiteDate] " & _
               "FROM [tContactOnSite] " & _
               "WHERE [ContactOnSiteID] = @ContactOnSiteID"

            Using scmdContactOnSite As New SqlCommand(strSQL, scConnection)

                scmdContactOnSite.Parameters.AddWithValue("@ContactOnSiteID", decContactOnSiteID)
                Using sdaContactOnSite As New SqlDataAdapter(scmdContactOnSite)
                    Dim dsContactOnSite As New DataSet()

                    sdaContactOnSite.Fill(dsContactOnSite, "tContactOnSite")
                    Return dsContactOnSite
                End Using
            End Using

        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
                "clstContactOnSite.GetRecord: " & _
                "Error retrieving data from table ""tContactOnSite"": " & _
                exError.Message, exError)
        End Try

    End Function


    ''' <summary>
    '''     Retrieve data from table "tContactOnSite" with a WHERE clause comprised of
    '''     available parameters. Parameter values in this method must all be exact
    '''     matches of the table fieldname in the database. If you need to retrieve inexact
    '''     values from a set of parameters, use the method "GetRecordLike".
    ''' </summary>
    ''' <param name="scConnection">
    '''     An open SqlConnection object.
    ''' </param>
    ''' <param name="aspParams">
    '''     A variable length, optional list of SqlParameter objects containing search 
    '''     criteria for the query being executed. An example clause might be
    '''     "[CustomerName] = @CustomerName". All parameters will be assumed to be equals 
    '''     "=" in this query.
    ''' </param>
    ''' <returns>
    '''     A DataSet populated with the results of the SQL query executed by this method.
    ''' </returns>
    ''' <example>
    '''     The following will return all customer records in which the "CustomerName"
    '''     equals the string "Sample Company Inc.":
    ''' 
    '''     Dim dset As DataSet = clstContactOnSite.GetRecord( _
    '''         scnconnection, _
    '''         New SqlParameter("@CustomerName", "Sample Company Inc."))
    '''     
    '''     This example assumes that you created a SqlConnection object called "scnconnection"
    '''     and populated it with a valid connection string suitable for your database.
    ''' </example>
    Friend Shared Function GetRecord( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) _
                As DataSet

        ' Every parameter is compared with "=", whatever its type. With no ORDER BY the row
        ' order is not defined.
        Try
            Dim lstrFilters As New List(Of String)

            Dim strSQL As String = _
                "SELECT " & _
                    "[ContactOnSiteID], " & _
                    "[ContactOnSiteDate], " & _
                    "[ContactID], " & _
                    "[ContactOnSiteIsOnSite], " & _
                    "[ContactOnSiteIsActive], " & _
                    "[ContactOnSiteLeftSiteDate] " & _
                "FROM [tContactOnSite]"

            For Each spCurrent As SqlParameter In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spCurrent.ParameterName)
                lstrFilters.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] = " & spCurrent.ParameterName)
            Next 'spCurrent

            If (lstrFilters.Count > 0) Then _
                strSQL &= " WHERE " & Join(lstrFilters.ToArray, " AND ")

            Using scmdCustomer As New SqlCommand(strSQL, scConnection)
                scmdCustomer.Parameters.AddRange(aspParams)
                Using sdaCustomer As New SqlDataAdapter(scmdCustomer)
                    Dim dsCustomer As New DataSet

                    sdaCustomer.Fill(dsCustomer, "tContactOnSite")
                    Return dsCustomer
                End Using
            End Using

        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
            "clstContactOnSite.GetRecord: " & _
            "Error retrieving data from table ""tContactOnSite"": " & _
            exError.Message, exError)
        End Try

    End Function

    ''' <summary>
    '''     Retrieve data from table "tContactOnSite" with a WHERE clause comprised of
    '''     available parameters. Parameters can be either exact values that must match
    '''     the database exactly, or they can be search strings that contain wildcards.
    ''' </summary>
    ''' <param name="scConnection">
    '''     An open SqlConnection object.
    ''' </param>
    ''' <param name="aspParams">
    '''     A variable length, optional list of SqlParameter objects containing search 
    '''     criteria for the query being executed. If the parameter is non-string, 
    '''     the comparison is assumed to be an equals "=". If the parameter is a
    '''     string, the comparison is assumed to be "LIKE". Thus, if exact values 
    '''     are required, pass non-string objects (such as Integer) to this method.
    '''     An example clause might be
    '''     "[CustomerName] = @CustomerName". If you pass a parameter that is a
    '''     string, the assumed comparison will become "LIKE". See the example below.
    ''' </param>
    ''' <returns>
    '''     A DataSet populated with the results of the SQL query executed by this method.
    ''' </returns>
    ''' <example>
    '''     The following will return all customer records in which the "CustomerName"
    '''     begins with the string "Va":
    ''' 
    '''     Dim dset As DataSet = clstContactOnSite.GetRecordLike( _
    '''         scnconnection, _
    '''         New SqlParameter("@CustomerName", "Va%"))
    '''     
    '''     If the Parameter in the above sample were changed to a non-string (such
    '''     as Integer) object, the comparison would then change from LIKE to "=". So, passing
    '''     a String variable would produce a LIKE comparison, while an Integer would 
    '''     produce an "=" comparison.
    ''' 
    '''     This example assumes that you created a SqlConnection object called "scnconnection"
    '''     and populated it with a valid connection string suitable for your database.
    ''' </example>
    Friend Shared Function GetRecordLike( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) _
                As DataSet

        ' A String value gives LIKE and any other type gives "=". With no ORDER BY the row
        ' order is not defined.
        Try
            Dim lstrFilters As New List(Of String)

            Dim strSQL As String = _
                "SELECT " & _
                    "[ContactOnSiteID], " & _
                    "[ContactOnSiteDate], " & _
                    "[ContactID], " & _
                    "[ContactOnSiteIsOnSite], " & _
                    "[ContactOnSiteIsActive], " & _
                    "[ContactOnSiteLeftSiteDate] " & _
                "FROM [tContactOnSite]"

            For Each spCurrent As SqlParameter In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spCurrent.ParameterName)
                If TypeOf spCurrent.Value Is String Then
                    lstrFilters.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] LIKE " & spCurrent.ParameterName)
                Else
                    lstrFilters.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] = " & spCurrent.ParameterName)
                End If
            Next 'spCurrent

            If (lstrFilters.Count > 0) Then _
                strSQL &= " WHERE " & Join(lstrFilters.ToArray, " AND ")

            Using scmdCustomer As New SqlCommand(strSQL, scConnection)
                scmdCustomer.Parameters.AddRange(aspParams)
                Using sdaCustomer As New SqlDataAdapter(scmdCustomer)
                    Dim dsCustomer As New DataSet

                    sdaCustomer.Fill(dsCustomer, "tContactOnSite")
                    Return dsCustomer
                End Using
            End Using

        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
            "clstContactOnSite.GetRecord: " & _
            "Error retrieving data from table ""tContactOnSite"": " & _
            exError.Message, exError)
        End Try

    End Function

    '-----GetDataRow-----

    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction) _
                As DataRow

        ' Starting from Nothing means an empty result returns Nothing rather than a row.
        GetDataRow = Nothing

        Try
            Dim strSQL As String = _
                "SELECT " & _
                    "[ContactOnSiteID], " & _
                    "[ContactOnSiteDate], " & _
                    "[ContactID], " & _
                    "[ContactOnSiteIsOnSite], " & _
                    "[ContactOnSiteIsActive], " & _
                    "[ContactOnSiteLeftSiteDate] " & _
                "FROM [tContactOnSite]"

            ' The command is enlisted in stTransaction. Nothing is allowed only when the
            ' connection has no open local transaction; otherwise SqlClient refuses to run the
            ' command. When a transaction is passed, the connection must already be open.
            Using scmdContactOnSite As _
                New SqlCommand(strSQL, scConnection, stTransaction)

                Using sdaContactOnSite As New SqlDataAdapter(scmdContactOnSite)
                    Using tblContactOnSite As New DataTable("tContactOnSite")
                        ' There is no WHERE and no ORDER BY, so every row of the table is
                        ' read, and SQL does not define which row comes first.
                        sdaContactOnSite.Fill(tblContactOnSite)
                        ' Only the first row is handed back. The other rows fetched into this
                        ' table are not returned.
                        If (tblContactOnSite.Rows.Count > 0) Then _
                            GetDataRow = tblContactOnSite.Rows(0)
                    End Using
                End Using
            End Using

        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
            "clstContactOnSite.GetDataRow: " & _
            "Error retrieving data from table ""tContactOnSite"": " & _
            exError.Message, exError)
        End Try

    End Function

    ''' <summary>
    ''' Exact-match lookup run inside the transaction; every parameter is compared with "=".
    ''' When several rows match, the first one the server returns is taken, in no defined order,
    ''' and Nothing is returned when none match.
    ''' </summary>
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) _
                As DataRow

        ' Starting from Nothing means an empty result returns Nothing.
        GetDataRow = Nothing

        Try
            Dim lstrFilters As New List(Of String)

            Dim strSQL As String = _
            "SELECT " & _
                "[ContactOnSiteID], " & _
                "[ContactOnSiteDate], " & _
                "[ContactID], " & _
                "[ContactOnSiteIsOnSite], " & _
                "[ContactOnSiteIsActive], " & _
                "[ContactOnSiteLeftSiteDate] " & _
            "FROM [tContactOnSite]"

            For Each spCurrent As SqlParameter In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spCurrent.ParameterName)
                ' As in the other methods, the name without its '@' has to be a column of
                ' tContactOnSite.
                lstrFilters.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] = " & spCurrent.ParameterName)
            Next 'spCurrent

            ' With no parameters this becomes the unfiltered query, and the result is any one
            ' row of the table.
            If (lstrFilters.Count > 0) Then _
                strSQL &= " WHERE " & Join(lstrFilters.ToArray, " AND ")

            Using scmdContactOnSite As _
                New SqlCommand(strSQL, scConnection, stTransaction)
                ' These SqlParameter objects join this command's collection, so they cannot be
                ' passed to a second call.
                scmdContactOnSite.Parameters.AddRange(aspParams)

                Using sdaContactOnSite As New SqlDataAdapter(scmdContactOnSite)
                    Using tblContactOnSite As New DataTable("tContactOnSite")
                        sdaContactOnSite.Fill(tblContactOnSite)
                        If (tblContactOnSite.Rows.Count > 0) Then _
                            GetDataRow = tblContactOnSite.Rows(0)
                    End Using
                End Using
            End Using

        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
            "clstContactOnSite.GetDataRow: " & _
            "Error retrieving data from table ""tContactOnSite"": " & _
            exError.Message, exError)
        End Try

    End Function

    ''' <summary>
    '''     Retrieve data from table "tContactOnSite" with a WHERE clause comprised of
    '''     available parameters. Parameters can be either exact values that must match
    '''     the database exactly, or they can be search strings that contain wildcards.
    ''' </summary>
    ''' <param name="scConnection">
    '''     An open SqlConnection object.
    ''' </param>
    ''' <param name="stTransaction">
    '''     An active SQL transaction
    ''' </param>
    ''' <param name="aspParams">
    '''     A variable length, optional list of SqlParameter objects containing search 
    '''     criteria for the query being executed. If the parameter is non-string, 
    '''     the comparison is assumed to be an equals "=". If the parameter is a
    '''     string, the comparison is assumed to be "LIKE". Thus, if exact values 
    '''     are required, pass non-string objects (such as Integer) to this method.
    '''     An example clause might be
    '''     "[CustomerName] = @CustomerName". If you pass a parameter that is a
    '''     string, the assumed comparison will become "LIKE". See the example below.
    ''' </param>
    ''' <returns>
    '''     The first DataRow returned by the SQL query executed by this method,
    '''     or Nothing if no row was found.
    ''' </returns>
    ''' <example>
    '''     The following will return the first customer record in which the "CustomerName"
    '''     begins with the string "Va":
    ''' 
    '''     Dim drow As DataRow = clstContactOnSite.GetDataRowLike( _
    '''         scnconnection, _
    '''         sttransaction, _
    '''         New SqlParameter("@CustomerName", "Va%"))
    '''     
    '''     If the Parameter in the above sample were changed to a non-string (such
    '''     as Integer) object, the comparison would then change from LIKE to "=". So, passing
    '''     a String variable would produce a LIKE comparison, while an Integer would 
    '''     produce an "=" comparison.
    ''' 
    '''     This example assumes that you created a SqlConnection object called "scnconnection"
    '''     and populated it with a valid connection string suitable for your database.
    ''' </example>
    Friend Shared Function GetDataRowLike( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) _
                As DataRow

        ' Starting from Nothing means that when no row matches the filters, the method returns
        ' Nothing.
        GetDataRowLike = Nothing

        Try
            Dim lstrFilters As New List(Of String)

            Dim strSQL As String = _
                "SELECT " & _
                    "[ContactOnSiteID], " & _
                    "[ContactOnSiteDate], " & _
                    "[ContactID], " & _
                    "[ContactOnSiteIsOnSite], " & _
                    "[ContactOnSiteIsActive], " & _
                    "[ContactOnSiteLeftSiteDate] " & _
                "FROM [tContactOnSite]"

            For Each spCurrent As SqlParameter In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spCurrent.ParameterName)
                ' A String value gives LIKE, so '%' and '_' are wildcards. Any other type
                ' gives "=", and a DBNull value compared that way matches no row under the
                ' default ANSI_NULLS setting.
                If TypeOf spCurrent.Value Is String Then
                    lstrFilters.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] LIKE " & spCurrent.ParameterName)
                Else
                    lstrFilters.Add("[" & spCurrent.ParameterName.Trim("@"c) & "] = " & spCurrent.ParameterName)
                End If
            Next 'spCurrent

            If (lstrFilters.Count > 0) Then _
                strSQL &= " WHERE " & Join(lstrFilters.ToArray, " AND ")

            ' The same transaction rule applies as in GetDataRow: Nothing is allowed only when
            ' the connection has no open local transaction.
            Using scmdContactOnSite As _
                New SqlCommand(strSQL, scConnection, stTransaction)
                scmdContactOnSite.Parameters.AddRange(aspParams)

                Using sdaContactOnSite As New SqlDataAdapter(scmdContactOnSite)
                    Using tblContactOnSite As New DataTable("tContactOnSite")
                        sdaContactOnSite.Fill(tblContactOnSite)
                        ' With no ORDER BY, when several rows match the returned row is
                        ' whichever the server sends first.
                        If (tblContactOnSite.Rows.Count > 0) Then _
                            GetDataRowLike = tblContactOnSite.Rows(0)
                    End Using
                End Using
            End Using

        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
            "clstContactOnSite.GetDataRow: " & _
            "Error retrieving data from table ""tContactOnSite"": " & _
            exError.Message, exError)
        End Try

    End Function

    ''' <summary>
    ''' Looks up a single ID inside the transaction. Returns Nothing when no row has this ID.
    ''' </summary>
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal decContactOnSiteID As Decimal) _
                As DataRow

        GetDataRow = Nothing

        Try
            Dim strSQL As String = _
               "SELECT " & _
                   "[ContactOnSiteID], " & _
                   "[ContactOnSiteDate], " & _
                   "[ContactID], " & _
                   "[ContactOnSiteIsOnSite], " & _
                   "[ContactOnSiteIsActive], " & _
                   "[ContactOnSiteLeftSiteDate] " & _
               "FROM [tContactOnSite] " & _
               "WHERE [ContactOnSiteID] = @ContactOnSiteID"

            Using scmdContactOnSite As _
                New SqlCommand(strSQL, scConnection, stTransaction)
                ' The ID is sent as a decimal, with its type inferred from the argument.
                scmdContactOnSite.Parameters.AddWithValue("@ContactOnSiteID", decContactOnSiteID)

                Using sdaContactOnSite As New SqlDataAdapter(scmdContactOnSite)
                    Using tblContactOnSite As New DataTable("tContactOnSite")
                        sdaContactOnSite.Fill(tblContactOnSite)
                        If (tblContactOnSite.Rows.Count > 0) Then _
                            GetDataRow = tblContactOnSite.Rows(0)
                    End Using
                End Using
            End Using

        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
            "clstContactOnSite.GetDataRow: " & _
            "Error retrieving data from table ""tContactOnSite"": " & _
            exError.Message, exError)
        End Try

    End Function


    '-----GetDatatable-----

    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction) _
                As DataTable

        ' Returns every row of tContactOnSite in no defined order. The table is not placed in
        ' a Using block, so the caller owns it.
        Try
            Dim strSQL As String = _
                "SELECT " & _
                    "[ContactOnSiteID], " & _
                    "[ContactOnSiteDate], " & _
                    "[ContactID], " & _
                    "[ContactOnSiteIsOnSite], " & _
                    "[ContactOnSiteIsActive], " & _
                    "[ContactOnSiteLeftSiteDate] " & _
                "FROM [tContactOnSite]"

            ' Enlisted in stTransaction, under the same rule as GetDataRow: Nothing is allowed
            ' only when the connection has no open local transaction.
            Using scmdHoliday As _
                New SqlCommand(strSQL, scConnection, stTransaction)

                Using sdaHoliday As New SqlDataAdapter(scmdHoliday)
                    Dim tblHoliday As New DataTable("tContactOnSite")
                    ' An empty table keeps its columns, so callers get an empty table rather
                    ' than Nothing.
                    sdaHoliday.Fill(tblHoliday)
                    Return tblHoliday
                End Using
            End Using

        Catch exAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException( _
            "clstContactOnSite.GetDataTable: " & _
            "Error retrieving data from table ""tContactOnSite"": " & _
            exError.Message, exError)
        End Try

    End Function

    '-----CheckOrderBy-----

    ''' <summary>
    '''     Accepts only a list of column names, each optionally followed by ASC or DESC.
    ''' </summary>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String

        ' Each sort item may have a prefix such as "t." before the name, brackets around the
        ' name and a trailing ASC or DESC, and items are separated by commas. For example
        ' "[ContactOnSiteDate] DESC, ContactID" passes, while an expression such as
        ' "LEN(ContactID)" does not match and is rejected.
        Dim strColumn As String = "(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?"

        ' Nothing fails, and so does an empty or blank string, because the pattern needs at
        ' least one word character. Every sorting method therefore requires a sort. Case is
        ' ignored, so "asc" and "Desc" are accepted. This exception is raised inside the
        ' callers' Try blocks, so it reaches their callers wrapped in a second
        ' ApplicationException.
        If strOrderBy Is Nothing OrElse _
            Not Regex.IsMatch(strOrderBy, "^\s*" & strColumn & "(\s*,\s*" & strColumn & ")*\s*$", RegexOptions.IgnoreCase) Then _
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

        ' The text is returned unchanged, with its own spacing and brackets, and is appended
        ' to the SQL exactly as written.
        Return strOrderBy

    End Function

#End Region

End Class
