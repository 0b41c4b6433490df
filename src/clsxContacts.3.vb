' Reads contacts from the xContacts table through SqlClient using shared, stateless lookups. Rows
' can be found by ContactID, or by equality or LIKE filters built from SqlParameter objects the
' caller supplies, and the results can be sorted. Each method opens its own connection from
' gConnectionString, fills a DataTable through a SqlDataAdapter and closes the connection before
' returning, so calls share no state and need no set order. The row methods return only the first
' row of the result, while the table methods return the filled DataTable itself. Sorted variants
' pass the caller's ORDER BY text through CheckOrderBy first.
Option Explicit On
Option Strict On

Imports Infragistics.Win.UltraWinGrid
Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsxContacts
    ''' <summary>
    ''' Gets the data row.
    ''' </summary>
    ''' <param name="lngContactID">The LNG contact ID.</param>
    ''' <returns>DataRow.</returns>
    Friend Shared Function GetDataRow(ByVal lngContactID As Long) As System.Data.DataRow
        ' Stays Nothing when no row has the given ContactID, so callers must test for Nothing; a
        ' missing contact does not raise an exception.
        Dim drwRet As DataRow = Nothing

        Try
            ' This column list is repeated in every query here and in CheckOrderBy's whitelist, so
            ' a column added in one place has to be added in all of them.
            Dim strSQL As String = _
               "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode] FROM [xContacts] WHERE [ContactID] = @ContactID"

            ' A new connection is opened for each call, and the nested Using blocks dispose the
            ' connection, command and adapter even when Fill throws.
            Using sqlCN As New SqlClient.SqlConnection(gConnectionString)
                sqlCN.Open()
                Using sqlCMD As New SqlClient.SqlCommand(strSQL, sqlCN)
                    ' AddWithValue infers the parameter type from the Long argument, so @ContactID
                    ' is sent as a bigint.
                    sqlCMD.Parameters.AddWithValue("@ContactID", lngContactID)
                    Using sqlDA As New SqlClient.SqlDataAdapter(sqlCMD)
                        Using dtbRet As New DataTable("xContacts")
                          ' Because sqlCN is already open, Fill uses it and leaves it open. When
                          ' nothing matches, the table still gets its columns but no rows.
                          sqlDA.Fill(dtbRet)
                          ' ContactID is treated as a single key, so only the first row is taken
                          ' and any further rows are dropped.
                          If dtbRet.Rows.Count > 0 Then drwRet = dtbRet.Rows(0)
                        End Using
                    End Using
                End Using
                ' Explicit close on the success path; if anything above throws, End Using still
                ' closes the connection.
                sqlCN.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so it does not get wrapped like the other
            ' errors below.
            Throw
        Catch ex As Exception
            ' The message names the method and table and appends the original message, and the
            ' original exception is kept as InnerException.
            Throw New ApplicationException("clsxContacts.GetDataRow: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

        Return drwRet
    End Function

    ''' <summary>
    ''' Gets the data row.
    ''' </summary>
    ''' <param name="aspParams">The ASP params.</param>
    ''' <returns>DataRow.</returns>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As System.Data.DataRow
        ' Nothing when the filter matches no row.
        Dim drwRet As DataRow = Nothing

        Try
            ' Holds one condition per parameter. The conditions are joined with AND, so a row must
            ' satisfy every parameter.
            Dim astrFilter As New Collections.Generic.List(Of String)
            Dim strSQL As String = _
               "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode] FROM [xContacts]"
            ' Each parameter name also serves as the column name. @CompanyID yields [CompanyID] =
            ' @CompanyID, and adding @ContactIsActive gives WHERE [CompanyID] = @CompanyID AND
            ' [ContactIsActive] = @ContactIsActive.
            For Each sqlParam As SqlParameter In aspParams
                ' The leading @ is required because the same name becomes the placeholder in the
                ' SQL text. A bare name throws before any connection opens, and the Catch below
                ' wraps it as ApplicationException.
                If Not sqlParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                ' Trim strips @ from both ends of the name, and what remains goes inside the
                ' brackets as the column name.
                astrFilter.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next
            ' With no parameters the WHERE clause is left out and the whole table is read, so the
            ' row returned is whichever one the server yields first.
            If astrFilter.Count > 0 Then strSQL &= " WHERE " & Join(astrFilter.ToArray, " AND ")

            Using sqlCN As New SqlConnection(gConnectionString)
                sqlCN.Open()
                Using sqlCMD As New SqlClient.SqlCommand(strSQL, sqlCN)
                    ' These SqlParameter objects must carry the same names as the placeholders
                    ' built above. A SqlParameter can belong to only one command's collection, so
                    ' pass new objects on each call.
                    sqlCMD.Parameters.AddRange(aspParams)
                    Using sqlDA As New SqlClient.SqlDataAdapter(sqlCMD)
                        Using dtbRet As New DataTable("xContacts")
                          sqlDA.Fill(dtbRet)
                          ' A filter can match several rows. Only the first is returned, and
                          ' without ORDER BY the server's row order is not guaranteed.
                          If dtbRet.Rows.Count > 0 Then drwRet = dtbRet.Rows(0)
                        End Using
                    End Using
                End Using
                sqlCN.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsxContacts.GetDataRow: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

        Return drwRet
    End Function

    ''' <summary>
    ''' Gets the data row like.
    ''' </summary>
    ''' <param name="aspParams">The ASP params.</param>
    ''' <returns>DataRow.</returns>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As System.Data.DataRow
        Dim drwRet As DataRow = Nothing

        Try
            Dim astrFilter As New Collections.Generic.List(Of String)
            Dim strSQL As String = _
               "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode] FROM [xContacts]"
            For Each sqlParam As SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                ' String values are compared with LIKE, so the caller puts any % or _ wildcards
                ' into the value. For example, @ContactLastName set to "Sm%" gives
                ' [ContactLastName] LIKE @ContactLastName and matches names beginning with Sm.
                If TypeOf sqlParam.Value Is String Then
                    astrFilter.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
                Else
                    ' Any non-string value, including DBNull.Value, is compared with =. A DBNull
                    ' compared with = matches no row under SQL Server's default ANSI null
                    ' handling.
                    astrFilter.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                End If
            Next
            ' An empty parameter list gives an unfiltered query, the same as in GetDataRow.
            If astrFilter.Count > 0 Then strSQL &= " WHERE " & Join(astrFilter.ToArray, " AND ")

            Using sqlCN As New SqlConnection(gConnectionString)
                sqlCN.Open()
                Using sqlCMD As New SqlClient.SqlCommand(strSQL, sqlCN)
                    sqlCMD.Parameters.AddRange(aspParams)
                    Using sqlDA As New SqlClient.SqlDataAdapter(sqlCMD)
                        Using dtbRet As New DataTable("xContacts")
                          sqlDA.Fill(dtbRet)
                          ' A broad pattern such as "%" can match many rows, but only the first
                          ' one is kept.
                          If dtbRet.Rows.Count > 0 Then drwRet = dtbRet.Rows(0)
                        End Using
                    End Using
                End Using
                sqlCN.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsxContacts.GetDataRow: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

        Return drwRet
    End Function

    ''' <summary>
    ''' Gets the data table.
    ''' </summary>
    ''' <returns>DataTable.</returns>
    Friend Shared Function GetDataTable() As System.Data.DataTable
        ' Assigned inside the Try; every path that skips the assignment throws, so the Return only
        ' ever sees a filled table.
        Dim dtbRet As DataTable

        Try
            Dim strSQL As String = _
               "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode] FROM [xContacts]"

            Using sqlCN As New SqlClient.SqlConnection(gConnectionString)
                sqlCN.Open()
                Using sqlCMD As New SqlClient.SqlCommand(strSQL, sqlCN)
                    Using sqlDA As New SqlClient.SqlDataAdapter(sqlCMD)
                        ' Not in a Using block, because the table outlives this method and belongs
                        ' to the caller.
                        dtbRet = New DataTable("xContacts")
                        ' Reads every row of xContacts. An empty table comes back as a DataTable
                        ' with no rows rather than Nothing.
                        sqlDA.Fill(dtbRet)
                    End Using
                End Using
                sqlCN.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsxContacts.GetDataTable: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

        Return dtbRet
    End Function

    ''' <summary>
    ''' Gets the data table sort.
    ''' </summary>
    ''' <param name="strOrderBy">The string order by.</param>
    ''' <returns>DataTable.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As System.Data.DataTable
        Dim dtbRet As DataTable

        Try
            ' The sort text is concatenated into the SQL because column names cannot be passed as
            ' parameters. CheckOrderBy runs first and throws ArgumentException for an unknown
            ' column or direction, an empty string or a trailing comma, and the Catch below wraps
            ' that as ApplicationException.
            Dim strSQL As String = _
               "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode] FROM [xContacts] ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlCN As New SqlClient.SqlConnection(gConnectionString)
                sqlCN.Open()
                Using sqlCMD As New SqlClient.SqlCommand(strSQL, sqlCN)
                    Using sqlDA As New SqlClient.SqlDataAdapter(sqlCMD)
                        dtbRet = New DataTable("xContacts")
                        ' Rows arrive in the requested order, so "ContactLastName,
                        ' ContactFirstName DESC" sorts by last name and, within equal last names,
                        ' by first name descending.
                        sqlDA.Fill(dtbRet)
                    End Using
                End Using
                sqlCN.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsxContacts.GetDataTable: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

        Return dtbRet
    End Function

    ''' <summary>
    ''' Gets the data table.
    ''' </summary>
    ''' <param name="AspParams">The ASP params.</param>
    ''' <returns>DataTable.</returns>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As System.Data.DataTable
        Dim dtbRet As DataTable

        Try
            Dim astrFilter As New Collections.Generic.List(Of String)
            Dim strSQL As String = _
               "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode] FROM [xContacts]"
            ' Builds the same equality filter as the ParamArray GetDataRow, but here every
            ' matching row is kept.
            For Each sqlParam As SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                astrFilter.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next
            If astrFilter.Count > 0 Then strSQL &= " WHERE " & Join(astrFilter.ToArray, " AND ")

            Using sqlCN As New SqlConnection(gConnectionString)
                sqlCN.Open()
                Using sqlCMD As New SqlClient.SqlCommand(strSQL, sqlCN)
                    sqlCMD.Parameters.AddRange(aspParams)
                    Using sqlDA As New SqlClient.SqlDataAdapter(sqlCMD)
                        ' The caller owns this table; with no parameters it holds the whole
                        ' xContacts table.
                        dtbRet = New DataTable("xContacts")
                        sqlDA.Fill(dtbRet)
                    End Using
                End Using
                sqlCN.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsxContacts.GetDataTable: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

        Return dtbRet
    End Function

    ''' <summary>
    ''' Gets the data table sort.
    ''' </summary>
    ''' <param name="strOrderBy">The string order by.</param>
    ''' <param name="aspParams">The ASP params.</param>
    ''' <returns>DataTable.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As System.Data.DataTable
        Dim dtbRet As DataTable

        Try
            Dim astrFilter As New Collections.Generic.List(Of String)
            Dim strSQL As String = _
               "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode] FROM [xContacts]"
            For Each sqlParam As SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                astrFilter.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
            Next
            ' The WHERE clause comes first because SQL requires ORDER BY to follow it.
            If astrFilter.Count > 0 Then strSQL &= " WHERE " & Join(astrFilter.ToArray, " AND ")
            ' The sort is added even when no parameters were given, so the whole table can be read
            ' in order. CheckOrderBy runs before the connection opens, so a bad term costs no
            ' database round trip.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlCN As New SqlConnection(gConnectionString)
                sqlCN.Open()
                Using sqlCMD As New SqlClient.SqlCommand(strSQL, sqlCN)
                    ' The parameter names must match the placeholders built in the loop above.
                    sqlCMD.Parameters.AddRange(aspParams)
                    Using sqlDA As New SqlClient.SqlDataAdapter(sqlCMD)
                        dtbRet = New DataTable("xContacts")
                        sqlDA.Fill(dtbRet)
                    End Using
                End Using
                sqlCN.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsxContacts.GetDataTable: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

        Return dtbRet
    End Function

    ''' <summary>
    ''' Gets the data table like.
    ''' </summary>
    ''' <param name="AspParams">The ASP params.</param>
    ''' <returns>DataTable.</returns>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As System.Data.DataTable
        Dim dtbRet As DataTable

        Try
            Dim astrFilter As New Collections.Generic.List(Of String)
            Dim strSQL As String = _
               "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode] FROM [xContacts]"
            For Each sqlParam As SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                ' Strings and non-strings can be mixed. @ContactLastName "Sm%" with @CompanyID 3
                ' yields WHERE [ContactLastName] LIKE @ContactLastName AND [CompanyID] =
                ' @CompanyID.
                If TypeOf sqlParam.Value Is String Then
                    astrFilter.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
                Else
                    astrFilter.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                End If
            Next
            ' No parameters means no WHERE clause and every row returned.
            If astrFilter.Count > 0 Then strSQL &= " WHERE " & Join(astrFilter.ToArray, " AND ")

            Using sqlCN As New SqlConnection(gConnectionString)
                sqlCN.Open()
                Using sqlCMD As New SqlClient.SqlCommand(strSQL, sqlCN)
                    sqlCMD.Parameters.AddRange(aspParams)
                    Using sqlDA As New SqlClient.SqlDataAdapter(sqlCMD)
                        dtbRet = New DataTable("xContacts")
                        ' All rows that pass the filter are kept, unlike GetDataRowLike, which
                        ' keeps only the first.
                        sqlDA.Fill(dtbRet)
                    End Using
                End Using
                sqlCN.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsxContacts.GetDataTable: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

        Return dtbRet
    End Function

    ''' <summary>
    ''' Gets the data table like sort.
    ''' </summary>
    ''' <param name="strOrderBy">The string order by.</param>
    ''' <param name="aspParams">The ASP params.</param>
    ''' <returns>DataTable.</returns>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As System.Data.DataTable
        Dim dtbRet As DataTable

        Try
            Dim astrFilter As New Collections.Generic.List(Of String)
            Dim strSQL As String = _
               "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode] FROM [xContacts]"
            For Each sqlParam As SqlParameter In aspParams
                If Not sqlParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParam.ParameterName)
                ' Same LIKE-for-strings rule as GetDataTableLike, applied before sorting.
                If TypeOf sqlParam.Value Is String Then
                    astrFilter.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] LIKE " & sqlParam.ParameterName)
                Else
                    astrFilter.Add("[" & sqlParam.ParameterName.Trim("@"c) & "] = " & sqlParam.ParameterName)
                End If
            Next
            If astrFilter.Count > 0 Then strSQL &= " WHERE " & Join(astrFilter.ToArray, " AND ")
            ' Ordering applies to the rows left after the LIKE filter, and the sort text goes
            ' through the same CheckOrderBy validation.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlCN As New SqlConnection(gConnectionString)
                sqlCN.Open()
                Using sqlCMD As New SqlClient.SqlCommand(strSQL, sqlCN)
                    sqlCMD.Parameters.AddRange(aspParams)
                    Using sqlDA As New SqlClient.SqlDataAdapter(sqlCMD)
                        dtbRet = New DataTable("xContacts")
                        sqlDA.Fill(dtbRet)
                    End Using
                End Using
                sqlCN.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsxContacts.GetDataTable: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

        Return dtbRet
    End Function
    ''' <summary>
    ''' Gets the data table.
    ''' </summary>
    ''' <param name="lngContactID">The LNG contact ID.</param>
    ''' <returns>DataTable.</returns>
    Friend Shared Function GetDataTable(ByVal lngContactID As Long) As System.Data.DataTable
        ' An ID with no match gives an empty table here, whereas GetDataRow returns Nothing for
        ' the same input.
        Dim dtbRet As DataTable

        Try
            Dim strSQL As String = _
               "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode] FROM [xContacts] WHERE [ContactID] = @ContactID"

            Using sqlCN As New SqlClient.SqlConnection(gConnectionString)
                sqlCN.Open()
                Using sqlCMD As New SqlClient.SqlCommand(strSQL, sqlCN)
                    ' Sent as bigint, as in GetDataRow.
                    sqlCMD.Parameters.AddWithValue("@ContactID", lngContactID)
                    Using sqlDA As New SqlClient.SqlDataAdapter(sqlCMD)
                        dtbRet = New DataTable("xContacts")
                        sqlDA.Fill(dtbRet)
                    End Using
                End Using
                sqlCN.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsxContacts.GetDataTable: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

        Return dtbRet
    End Function

    ''' <summary>
    ''' Gets the data table sort.
    ''' </summary>
    ''' <param name="strOrderBy">The string order by.</param>
    ''' <param name="lngContactID">The LNG contact ID.</param>
    ''' <returns>DataTable.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngContactID As Long) As System.Data.DataTable
        Dim dtbRet As DataTable

        Try
            ' Sorting only changes the result when more than one row shares the ContactID, but the
            ' sort text is still validated the same way.
            Dim strSQL As String = _
               "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode] FROM [xContacts] WHERE [ContactID] = @ContactID ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlCN As New SqlClient.SqlConnection(gConnectionString)
                sqlCN.Open()
                Using sqlCMD As New SqlClient.SqlCommand(strSQL, sqlCN)
                    sqlCMD.Parameters.AddWithValue("@ContactID", lngContactID)
                    Using sqlDA As New SqlClient.SqlDataAdapter(sqlCMD)
                        dtbRet = New DataTable("xContacts")
                        sqlDA.Fill(dtbRet)
                    End Using
                End Using
                sqlCN.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsxContacts.GetDataTable: Error retrieving data from table ""xContacts"": " & ex.Message, ex)
        End Try

        Return dtbRet
    End Function

    ''' <summary>
    ''' Checks that each sort term names a column of the table, optionally followed by ASC or DESC.
    ''' </summary>
    ''' <param name="strOrderBy">The string order by.</param>
    ''' <returns>String.</returns>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' Whitelist of sortable columns, identical to the SELECT list; the two must be kept in
        ' step.
        Dim astrColumns As String() = {"ContactID", "ContactCode", "ContactPosition", "ContactFirstName", "ContactLastName", "ContactInitials", "ContactPhone1", "ContactPhone2", "ContactMobile", "ContactFax", "ContactEmail", "ContactNote", "ContactIsActive", "SalutationID", "CompanyID", "DepartmentID", "ContactPicture", "PaymentTypeID", "ContactEmployeeNumber", "ContactEmployeeCode"}
        ' Each comma-separated term is checked on its own. An empty input or a trailing comma
        ' produces an empty term, which fails the length test below, and a Nothing input fails on
        ' Split with NullReferenceException.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Splitting on spaces, tabs and line breaks with empty entries removed lets extra
            ' whitespace pass. For example, " [ContactLastName]   desc" becomes the two parts
            ' "[ContactLastName]" and "desc".
            Dim astrParts As String() = strTerm.Trim().Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' One part is a bare column and two parts are a column plus a direction. A term with
            ' more parts, such as "ContactID DESC x", is rejected.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then Throw New ArgumentException("Invalid sort term: " & strTerm)
            Dim strColumn As String = astrParts(0)
            ' The brackets are removed only when both are present with text between them.
            ' "[CompanyID]" is checked as CompanyID, while "[]" is left as it is and fails the
            ' lookup.
            If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then strColumn = strColumn.Substring(1, strColumn.Length - 2)
            ' The match ignores case, so "contactid" is accepted as ContactID.
            If Not Array.Exists(astrColumns, Function(s As String) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase)) Then Throw New ArgumentException("Invalid sort column: " & strTerm)
            ' The direction is also compared without case, so "desc" passes, while any other word
            ' such as "DOWN" throws.
            If astrParts.Length = 2 AndAlso Not (String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase)) Then Throw New ArgumentException("Invalid sort direction: " & strTerm)
        Next
        ' Returns the input unchanged rather than a rebuilt string, so the original spacing,
        ' brackets and case go into the SQL exactly as the caller gave them.
        Return strOrderBy
    End Function
End Class
