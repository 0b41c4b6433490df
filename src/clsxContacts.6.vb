' Reads rows of the xContacts table with SqlClient and returns them as a DataSet or as a single
' DataRow. Every function selects the same twenty columns. The parameter-array overloads add a
' WHERE clause built from the names of the SqlParameter objects passed in. The Like variants use
' LIKE instead of = for string values, and the Sort variants append a pattern-checked ORDER BY
' text. A SqlDataAdapter runs the query into a table named "xContacts". Nothing is kept between
' calls: the caller owns the connection, and each call creates and disposes its own command and
' adapter.
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsxContacts

    'GetDataSet: Returns entire table as dataset
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As DataSet

        ' Everything sits in one Try, so any failure leaves as an ApplicationException with the
        ' original error as its inner exception, including the parameter-name check below. Only
        ' ThreadAbortException passes through unchanged.
        Try
            ' Holds one "[Column] = @Column" condition per parameter, in the order the arguments
            ' were passed. They are joined with AND further down.
            Dim lstParams As New List(Of String)
            ' The column list is fixed, so every overload returns rows of the same shape, and
            ' callers can read columns by these names whichever overload they use.
            Dim strSQL As String = "SELECT " & _
                "[ContactID], " & _
                "[ContactCode], " & _
                "[ContactPosition], " & _
                "[ContactFirstName], " & _
                "[ContactLastName], " & _
                "[ContactInitials], " & _
                "[ContactPhone1], " & _
                "[ContactPhone2], " & _
                "[ContactMobile], " & _
                "[ContactFax], " & _
                "[ContactEmail], " & _
                "[ContactNote], " & _
                "[ContactIsActive], " & _
                "[SalutationID], " & _
                "[CompanyID], " & _
                "[DepartmentID], " & _
                "[ContactPicture], " & _
                "[PaymentTypeID], " & _
                "[ContactEmployeeNumber], " & _
                "[ContactEmployeeCode] " & _
                "FROM [xContacts]"
            Dim spParam As SqlParameter
            ' A ParamArray called with no arguments is an empty array, so the loop does not run.
            ' If Nothing is passed explicitly, For Each throws, and that error is wrapped by the
            ' Catch below.
            For Each spParam In aspParams
                ' The column name is taken from the parameter name, so each parameter must be
                ' named after a column with a leading "@". A name such as "CompanyID" is rejected
                ' here, and the Catch below then wraps this exception, so the caller sees the
                ' wrapper message with this one as its inner exception.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                ' Trim removes "@" from both ends of the name, so "@CompanyID" becomes the
                ' condition "[CompanyID] = @CompanyID". The brackets quote the column name, but
                ' the name is not compared with the column list. An unknown name only fails when
                ' SQL Server runs the query.
                lstParams.Add( _
                    "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & spParam.ParameterName)
            Next
            ' With no parameters, no WHERE is added and the whole table comes back. With
            ' @CompanyID = 5 and @ContactIsActive = True, the text gains " WHERE [CompanyID] =
            ' @CompanyID AND [ContactIsActive] = @ContactIsActive".
            If lstParams.Count > 0 Then _
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            ' The Using blocks dispose the command and the adapter even when Fill throws. The
            ' connection is not disposed here and stays with the caller.
            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                ' The same parameter objects are attached, so the values travel as parameters and
                ' never become part of the SQL text. A parameter whose value is DBNull still gets
                ' "=", and under SQL Server's default ANSI null handling an "= NULL" comparison
                ' matches no rows.
                scmdSelect.Parameters.AddRange(aspParams)
                'Run query
                Using sdaAdapter As New SqlDataAdapter(scmdSelect)
                    ' A new DataSet is made on each call, so results from separate calls never
                    ' share tables.
                    Dim dsSelected As New DataSet
                    ' Fill opens the connection if it is closed and closes it again afterwards,
                    ' but leaves an already open connection open. Naming the table "xContacts"
                    ' lets callers use Tables("xContacts"). A query that matches nothing still
                    ' yields that table, with no rows.
                    sdaAdapter.Fill(dsSelected, "xContacts")
                    Return dsSelected
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Rethrowing here keeps a thread abort from being turned into an ApplicationException
            ' by the general handler below.
            Throw
        Catch ex As Exception
            ' ex.Message is copied into the new message and ex is kept as InnerException, so the
            ' SqlException details and stack trace remain reachable.
            Throw New ApplicationException( _
                "clsxContacts.GetDataSet: Error retrieving data from table ""xContacts"": " & _
                ex.Message, ex)
        End Try
    End Function

    'GetDataSetSort: Returns entire table as dataset
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As DataSet

        Try
            Dim lstParams As New List(Of String)
            ' Same SELECT and WHERE building as the parameter-array GetDataSet; only the ORDER BY
            ' step below differs.
            Dim strSQL As String = "SELECT " & _
                "[ContactID], " & _
                "[ContactCode], " & _
                "[ContactPosition], " & _
                "[ContactFirstName], " & _
                "[ContactLastName], " & _
                "[ContactInitials], " & _
                "[ContactPhone1], " & _
                "[ContactPhone2], " & _
                "[ContactMobile], " & _
                "[ContactFax], " & _
                "[ContactEmail], " & _
                "[ContactNote], " & _
                "[ContactIsActive], " & _
                "[SalutationID], " & _
                "[CompanyID], " & _
                "[DepartmentID], " & _
                "[ContactPicture], " & _
                "[PaymentTypeID], " & _
                "[ContactEmployeeNumber], " & _
                "[ContactEmployeeCode] " & _
                "FROM [xContacts]"
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                lstParams.Add( _
                    "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & spParam.ParameterName)
            Next
            If lstParams.Count > 0 Then _
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            ' The pattern allows only letters, digits, underscores, whitespace, square brackets,
            ' commas and periods. "[ContactLastName] DESC, ContactFirstName" passes, while text
            ' containing a semicolon, quote, parenthesis or dash is rejected. An empty string
            ' matches because of the *, and Nothing skips the check entirely.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, "^[\w\s\[\],.]*$") Then _
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            ' The sort text is concatenated after any WHERE clause instead of being sent as a
            ' parameter, because SQL parameters carry values and cannot name the columns to sort
            ' by. That is why the text is checked against the pattern first.
            strSQL &= " ORDER BY " & strOrderBy
            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                scmdSelect.Parameters.AddRange(aspParams)
                'Run query
                Using sdaAdapter As New SqlDataAdapter(scmdSelect)
                    Dim dsSelected As New DataSet
                    ' As in GetDataSet, the rows land in a table named "xContacts", now in the
                    ' order given by the ORDER BY.
                    sdaAdapter.Fill(dsSelected, "xContacts")
                    Return dsSelected
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsxContacts.GetDataSet: Error retrieving data from table ""xContacts"": " & _
                ex.Message, ex)
        End Try
    End Function

    'GetDataSetLike: Returns entire table as dataset
    'Match LIKE to string param, = for everything else
    Friend Shared Function GetDataSetLike( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As DataSet

        Try
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[ContactID], " & _
                "[ContactCode], " & _
                "[ContactPosition], " & _
                "[ContactFirstName], " & _
                "[ContactLastName], " & _
                "[ContactInitials], " & _
                "[ContactPhone1], " & _
                "[ContactPhone2], " & _
                "[ContactMobile], " & _
                "[ContactFax], " & _
                "[ContactEmail], " & _
                "[ContactNote], " & _
                "[ContactIsActive], " & _
                "[SalutationID], " & _
                "[CompanyID], " & _
                "[DepartmentID], " & _
                "[ContactPicture], " & _
                "[PaymentTypeID], " & _
                "[ContactEmployeeNumber], " & _
                "[ContactEmployeeCode] " & _
                "FROM [xContacts]"
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                ' Only values whose runtime type is String use LIKE, so any wildcards must be in
                ' the value itself. "Sm%" for ContactLastName matches names starting with "Sm",
                ' while a string without wildcard characters behaves much like an equality test.
                ' Numbers, Booleans, dates, DBNull and Nothing all fall to the = branch.
                If TypeOf spParam.Value Is String Then
                    lstParams.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParam.ParameterName)
                End If
            Next
            ' The conditions are joined with AND, so a row must pass every LIKE and = test. For
            ' example, @ContactFirstName = "J%" and @CompanyID = 3 give " WHERE [ContactFirstName]
            ' LIKE @ContactFirstName AND [CompanyID] = @CompanyID".
            If lstParams.Count > 0 Then _
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                ' The values are attached unchanged. LIKE versus = was decided only in the SQL
                ' text, so the value itself is the pattern or the exact value that SQL Server
                ' compares against.
                scmdSelect.Parameters.AddRange(aspParams)
                'Run query
                Using sdaAdapter As New SqlDataAdapter(scmdSelect)
                    Dim dsSelected As New DataSet
                    sdaAdapter.Fill(dsSelected, "xContacts")
                    Return dsSelected
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsxContacts.GetDataSet: Error retrieving data from table ""xContacts"": " & _
                ex.Message, ex)
        End Try
    End Function

    'GetDataSetLikeSort: Returns entire table as dataset
    'Match LIKE to string param, = for everything else
    Friend Shared Function GetDataSetLikeSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As DataSet

        Try
            Dim lstParams As New List(Of String)
            ' Combines the LIKE-or-= condition building of GetDataSetLike with the sort check of
            ' GetDataSetSort. The sort text is checked only after the loop, so a bad parameter
            ' name is reported before a bad sort expression.
            Dim strSQL As String = "SELECT " & _
                "[ContactID], " & _
                "[ContactCode], " & _
                "[ContactPosition], " & _
                "[ContactFirstName], " & _
                "[ContactLastName], " & _
                "[ContactInitials], " & _
                "[ContactPhone1], " & _
                "[ContactPhone2], " & _
                "[ContactMobile], " & _
                "[ContactFax], " & _
                "[ContactEmail], " & _
                "[ContactNote], " & _
                "[ContactIsActive], " & _
                "[SalutationID], " & _
                "[CompanyID], " & _
                "[DepartmentID], " & _
                "[ContactPicture], " & _
                "[PaymentTypeID], " & _
                "[ContactEmployeeNumber], " & _
                "[ContactEmployeeCode] " & _
                "FROM [xContacts]"
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstParams.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParam.ParameterName)
                End If
            Next
            If lstParams.Count > 0 Then _
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, "^[\w\s\[\],.]*$") Then _
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            strSQL &= " ORDER BY " & strOrderBy
            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                scmdSelect.Parameters.AddRange(aspParams)
                'Run query
                Using sdaAdapter As New SqlDataAdapter(scmdSelect)
                    Dim dsSelected As New DataSet
                    sdaAdapter.Fill(dsSelected, "xContacts")
                    Return dsSelected
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsxContacts.GetDataSet: Error retrieving data from table ""xContacts"": " & _
                ex.Message, ex)
        End Try
    End Function

    'Returns a single row using the primary key field
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, _
        ByVal lngContactID As Long _
        ) As DataSet

        Try
            ' The key is fixed to ContactID, so this overload returns only rows with that ID. When
            ' no row has that ID, the result is an empty "xContacts" table.
            Dim strSQL As String = "SELECT " & _
                "[ContactID], " & _
                "[ContactCode], " & _
                "[ContactPosition], " & _
                "[ContactFirstName], " & _
                "[ContactLastName], " & _
                "[ContactInitials], " & _
                "[ContactPhone1], " & _
                "[ContactPhone2], " & _
                "[ContactMobile], " & _
                "[ContactFax], " & _
                "[ContactEmail], " & _
                "[ContactNote], " & _
                "[ContactIsActive], " & _
                "[SalutationID], " & _
                "[CompanyID], " & _
                "[DepartmentID], " & _
                "[ContactPicture], " & _
                "[PaymentTypeID], " & _
                "[ContactEmployeeNumber], " & _
                "[ContactEmployeeCode] " & _
                "FROM [xContacts] " & _
                "WHERE " & _
                "[ContactID] = @ContactID"
            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                ' AddWithValue infers BigInt from the Long argument, and the ID is sent as a
                ' parameter rather than written into the text.
                scmdSelect.Parameters.AddWithValue("@ContactID", lngContactID)
                'Run query
                Using sdaAdapter As New SqlDataAdapter(scmdSelect)
                    Dim dsSelected As New DataSet
                    sdaAdapter.Fill(dsSelected, "xContacts")
                    Return dsSelected
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsxContacts.GetDataSet: Error retrieving data from table ""xContacts"": " & _
                ex.Message, ex)
        End Try
    End Function

    'Returns a single row using the primary key field
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal lngContactID As Long _
        ) As DataSet

        Try
            ' Unlike the parameter-array Sort variants, this one checks the sort text with the
            ' same pattern before any SQL is built. Because the WHERE clause fixes a single
            ' ContactID, the ORDER BY only changes the result when several rows share that ID.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, "^[\w\s\[\],.]*$") Then _
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            Dim strSQL As String = "SELECT " & _
                "[ContactID], " & _
                "[ContactCode], " & _
                "[ContactPosition], " & _
                "[ContactFirstName], " & _
                "[ContactLastName], " & _
                "[ContactInitials], " & _
                "[ContactPhone1], " & _
                "[ContactPhone2], " & _
                "[ContactMobile], " & _
                "[ContactFax], " & _
                "[ContactEmail], " & _
                "[ContactNote], " & _
                "[ContactIsActive], " & _
                "[SalutationID], " & _
                "[CompanyID], " & _
                "[DepartmentID], " & _
                "[ContactPicture], " & _
                "[PaymentTypeID], " & _
                "[ContactEmployeeNumber], " & _
                "[ContactEmployeeCode] " & _
                "FROM [xContacts] " & _
                "WHERE " & _
                "[ContactID] = @ContactID " & _
                "ORDER BY " & strOrderBy
            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                ' As in the unsorted overload, the key is bound as a parameter, while the checked
                ' sort text is part of the SQL string itself.
                scmdSelect.Parameters.AddWithValue("@ContactID", lngContactID)
                'Run query
                Using sdaAdapter As New SqlDataAdapter(scmdSelect)
                    Dim dsSelected As New DataSet
                    sdaAdapter.Fill(dsSelected, "xContacts")
                    Return dsSelected
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsxContacts.GetDataSet: Error retrieving data from table ""xContacts"": " & _
                ex.Message, ex)
        End Try
    End Function

    'GetRecord: Returns a single row using the primary key field
    Friend Shared Function GetRecord( _
        ByVal scConnection As SqlConnection, _
        ByVal lngContactID As Long) As DataSet

        Try
            ' Sends the same query as the ContactID overload of GetDataSet; the visible difference
            ' is the function name in the wrapped error message.
            Dim strSQL As String = "SELECT " & _
                "[ContactID], " & _
                "[ContactCode], " & _
                "[ContactPosition], " & _
                "[ContactFirstName], " & _
                "[ContactLastName], " & _
                "[ContactInitials], " & _
                "[ContactPhone1], " & _
                "[ContactPhone2], " & _
                "[ContactMobile], " & _
                "[ContactFax], " & _
                "[ContactEmail], " & _
                "[ContactNote], " & _
                "[ContactIsActive], " & _
                "[SalutationID], " & _
                "[CompanyID], " & _
                "[DepartmentID], " & _
                "[ContactPicture], " & _
                "[PaymentTypeID], " & _
                "[ContactEmployeeNumber], " & _
                "[ContactEmployeeCode] " & _
                "FROM [xContacts] " & _
                "WHERE " & _
                "[ContactID] = @ContactID"
            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                scmdSelect.Parameters.AddWithValue("@ContactID", lngContactID)
                'Run query
                Using sdaAdapter As New SqlDataAdapter(scmdSelect)
                    Dim dsSelected As New DataSet
                    sdaAdapter.Fill(dsSelected, "xContacts")
                    Return dsSelected
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsxContacts.GetRecord: Error retrieving data from table ""xContacts"": " & _
                ex.Message, ex)
        End Try
    End Function

    'GetRecord: Returns rows using compound primary key fields
    '[ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode]
    Friend Shared Function GetRecord( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As DataSet

        Try
            Dim lstParams As New List(Of String)
            ' Builds its WHERE clause exactly as the parameter-array GetDataSet does. Any of the
            ' listed columns may be used, alone or together, and passing none returns every row.
            Dim strSQL As String = "SELECT " & _
                "[ContactID], " & _
                "[ContactCode], " & _
                "[ContactPosition], " & _
                "[ContactFirstName], " & _
                "[ContactLastName], " & _
                "[ContactInitials], " & _
                "[ContactPhone1], " & _
                "[ContactPhone2], " & _
                "[ContactMobile], " & _
                "[ContactFax], " & _
                "[ContactEmail], " & _
                "[ContactNote], " & _
                "[ContactIsActive], " & _
                "[SalutationID], " & _
                "[CompanyID], " & _
                "[DepartmentID], " & _
                "[ContactPicture], " & _
                "[PaymentTypeID], " & _
                "[ContactEmployeeNumber], " & _
                "[ContactEmployeeCode] " & _
                "FROM [xContacts]"
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                ' Passing only @ContactCode = "ABC" gives " WHERE [ContactCode] = @ContactCode",
                ' which returns every row carrying that code, not necessarily one.
                lstParams.Add( _
                    "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & spParam.ParameterName)
            Next
            If lstParams.Count > 0 Then _
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                scmdSelect.Parameters.AddRange(aspParams)
                'Run query
                Using sdaAdapter As New SqlDataAdapter(scmdSelect)
                    Dim dsSelected As New DataSet
                    sdaAdapter.Fill(dsSelected, "xContacts")
                    Return dsSelected
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsxContacts.GetRecord: Error retrieving data from table ""xContacts"": " & _
                ex.Message, ex)
        End Try
    End Function

    'GetRecordLike: Returns rows using compound primary key fields
    'Match LIKE to string param, = for everything else
    '[ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode]
    Friend Shared Function GetRecordLike( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As DataSet

        Try
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[ContactID], " & _
                "[ContactCode], " & _
                "[ContactPosition], " & _
                "[ContactFirstName], " & _
                "[ContactLastName], " & _
                "[ContactInitials], " & _
                "[ContactPhone1], " & _
                "[ContactPhone2], " & _
                "[ContactMobile], " & _
                "[ContactFax], " & _
                "[ContactEmail], " & _
                "[ContactNote], " & _
                "[ContactIsActive], " & _
                "[SalutationID], " & _
                "[CompanyID], " & _
                "[DepartmentID], " & _
                "[ContactPicture], " & _
                "[PaymentTypeID], " & _
                "[ContactEmployeeNumber], " & _
                "[ContactEmployeeCode] " & _
                "FROM [xContacts]"
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                ' The choice is made separately for each parameter, so one call can mix patterns
                ' and exact matches. For example, @ContactEmail = "%@%" uses LIKE while
                ' @DepartmentID = 7 uses =.
                If TypeOf spParam.Value Is String Then
                    lstParams.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParam.ParameterName)
                End If
            Next
            If lstParams.Count > 0 Then _
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            Using scmdSelect As New SqlCommand(strSQL, scConnection)
                scmdSelect.Parameters.AddRange(aspParams)
                'Run query
                Using sdaAdapter As New SqlDataAdapter(scmdSelect)
                    Dim dsSelected As New DataSet
                    sdaAdapter.Fill(dsSelected, "xContacts")
                    Return dsSelected
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsxContacts.GetRecord: Error retrieving data from table ""xContacts"": " & _
                ex.Message, ex)
        End Try
    End Function

    'Returns a DataRow (or Nothing)
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
        ) As DataRow

        ' Starts as Nothing, so the function returns Nothing when the query yields no rows. It is
        ' set inside the Using blocks and returned after them.
        Dim drReturn As DataRow = Nothing
        Try
            Dim strSQL As String = "SELECT " & _
                "[ContactID], " & _
                "[ContactCode], " & _
                "[ContactPosition], " & _
                "[ContactFirstName], " & _
                "[ContactLastName], " & _
                "[ContactInitials], " & _
                "[ContactPhone1], " & _
                "[ContactPhone2], " & _
                "[ContactMobile], " & _
                "[ContactFax], " & _
                "[ContactEmail], " & _
                "[ContactNote], " & _
                "[ContactIsActive], " & _
                "[SalutationID], " & _
                "[CompanyID], " & _
                "[DepartmentID], " & _
                "[ContactPicture], " & _
                "[PaymentTypeID], " & _
                "[ContactEmployeeNumber], " & _
                "[ContactEmployeeCode] " & _
                "FROM [xContacts]"
            ' Passing the transaction lets the SELECT run on a connection with a pending local
            ' SqlTransaction, where SqlClient rejects commands that lack it. Nothing may be passed
            ' when no transaction is open.
            Using scmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                Using sdaAdapter As New SqlDataAdapter(scmdSelect)
                    Using dt As New DataTable("xContacts")
                        ' With no WHERE and no ORDER BY, every row of the table is loaded, and
                        ' which row comes first is left to SQL Server.
                        sdaAdapter.Fill(dt)
                        ' Only the first row is kept; the rest are discarded along with the
                        ' DataTable.
                        If dt.Rows.Count > 0 Then drReturn = dt.Rows(0)
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsxContacts.GetDataRow: Error retrieving data from table ""xContacts"": " & _
                ex.Message, ex)
        End Try
        Return drReturn
    End Function

    'Returns a DataRow (or Nothing)
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As DataRow

        Dim drReturn As DataRow = Nothing
        Try
            ' Filters the same way as the parameter-array GetDataSet, but runs inside the given
            ' transaction and hands back a single row instead of a DataSet.
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[ContactID], " & _
                "[ContactCode], " & _
                "[ContactPosition], " & _
                "[ContactFirstName], " & _
                "[ContactLastName], " & _
                "[ContactInitials], " & _
                "[ContactPhone1], " & _
                "[ContactPhone2], " & _
                "[ContactMobile], " & _
                "[ContactFax], " & _
                "[ContactEmail], " & _
                "[ContactNote], " & _
                "[ContactIsActive], " & _
                "[SalutationID], " & _
                "[CompanyID], " & _
                "[DepartmentID], " & _
                "[ContactPicture], " & _
                "[PaymentTypeID], " & _
                "[ContactEmployeeNumber], " & _
                "[ContactEmployeeCode] " & _
                "FROM [xContacts]"
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                lstParams.Add( _
                    "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & spParam.ParameterName)
            Next
            If lstParams.Count > 0 Then _
                strSQL &= " WHERE " & Join(lstParams.ToArray, " AND ")
            Using scmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdSelect.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdSelect)
                    Using dt As New DataTable("xContacts")
                        ' A standalone DataTable is filled instead of a DataSet, because only its
                        ' first row is needed.
                        sdaAdapter.Fill(dt)
                        ' When several rows match, only the first one returned is kept. Without an
                        ' ORDER BY, the query does not fix which row that is.
                        If dt.Rows.Count > 0 Then drReturn = dt.Rows(0)
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsxContacts.GetDataRow: Error retrieving data from table ""xContacts"": " & _
                ex.Message, ex)
        End Try
        ' Reached only when nothing was thrown, since every error path rethrows. The result is
        ' either the first matching row or Nothing.
        Return drReturn
    End Function

End Class
