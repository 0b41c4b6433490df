' Keeps a set of lookup tables in the database in step with values passed in, using one Check,
' Insert and Update method per table, plus an Update for transaction types. Check runs a
' parameterised SELECT and returns the ID as a string, or an empty string when no row matches or
' the query fails. Insert writes a row with an explicit ID by wrapping the INSERT in SET
' IDENTITY_INSERT. Update loads the existing row into a DataTable, edits it and lets a
' SqlCommandBuilder write it back, throwing when the row is missing. Each method opens and
' disposes its own connection from gConnectionString, so the methods share no state beyond that
' string and can be called in any order.
Imports System.Data.SqlClient

Partial Public Class frmSynch
    Inherits System.Windows.Forms.Form

    ' base
    Private Sub TransactionTypesUpdate(ByVal decTransactionTypeID As Decimal, ByVal strTransactionTypeDescription As String, ByVal blnTransactionTypeIsActive As Boolean, ByVal dtTransactionTypeDate As Date)

        ' Any failure inside this block, including the not-found case below, is caught at the end
        ' and rethrown wrapped, so callers only ever see an ApplicationException.
        Try
            ' The SELECT names every column the method writes; the command builder derives its
            ' UPDATE statement from this query, and it needs the result to carry the table's
            ' primary key or a unique column to build the WHERE clause.
            Dim strSQL As String = _
                "SELECT [TransactionTypeID], [TransactionTypeDescription], [TransactionTypeIsActive], [TransactionTypeDate] " & _
                "FROM [tTransactionTypes] WHERE [TransactionTypeID] = @TransactionTypeID"

            Using dbConnection As New SqlConnection(gConnectionString)
                dbConnection.Open()

                Using dbCommand As SqlCommand = New SqlCommand(strSQL, dbConnection)
                    ' AddWithValue infers the parameter type from the Decimal argument, so the
                    ' comparison is done as a decimal.
                    dbCommand.Parameters.AddWithValue("@TransactionTypeID", decTransactionTypeID)

                    Using dbDataAdapter As New SqlDataAdapter(dbCommand)
                        ' The builder only has to exist and stay bound to the adapter until Update
                        ' runs; it generates the UPDATE command from the SELECT when Update asks
                        ' for it, which is why Update is called inside this Using.
                        Using dbCommandBuilder As New SqlCommandBuilder(dbDataAdapter)
                            Dim dbDataTable As New DataTable("tTransactionTypes")
                            ' Fill adds the matching rows in the Unchanged state; if
                            ' TransactionTypeID is the key, at most one row comes back.
                            dbDataAdapter.Fill(dbDataTable)

                            ' Only the first row is edited, so if the ID somehow matched several
                            ' rows the others would be left unchanged.
                            If dbDataTable.Rows.Count > 0 Then
                                ' The ID is written back with the same value it was looked up by,
                                ' so the row keeps its key and the generated WHERE still finds it.
                                dbDataTable.Rows(0)("TransactionTypeID") = decTransactionTypeID
                                dbDataTable.Rows(0)("TransactionTypeDescription") = strTransactionTypeDescription
                                dbDataTable.Rows(0)("TransactionTypeIsActive") = blnTransactionTypeIsActive
                                dbDataTable.Rows(0)("TransactionTypeDate") = dtTransactionTypeDate
                                ' Update sends an UPDATE for each modified row; by default the
                                ' generated WHERE compares the original values read by Fill, so a
                                ' row changed by someone else in between makes Update raise a
                                ' concurrency exception, which is then wrapped below.
                                dbDataAdapter.Update(dbDataTable)
                            Else
                                ' Thrown inside the Try, so it reaches the Catch and becomes, for
                                ' example, "clstTransactionTypes.Update: Error updating record in
                                ' table "tTransactionTypes": Record not found in table
                                ' "tTransactionTypes"."
                                Throw New ApplicationException("Record not found in table ""tTransactionTypes"".")
                            End If
                        End Using
                    End Using
                End Using

                ' Only reached on success; on any exception the Using block still disposes and
                ' closes the connection.
                dbConnection.Close()

            End Using

        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is appended so the
            ' outer message alone shows the cause.
            Throw New ApplicationException("clstTransactionTypes.Update: Error updating record in table ""tTransactionTypes"": " & ex.Message, ex)
        End Try

    End Sub

    ' sitewide
    Private Function AddressTypesCheck(ByVal decAddressTypeID As Decimal) As String
        Dim ds As DataSet
        Dim strSQL As String
        ' Starts empty, so an empty string is returned both when no row matches and when the query
        ' fails.
        Dim strReturn As String = ""

        Try

            '
            ' build SQL String
            '
            strSQL = "SELECT AddressTypeID FROM xAddressTypes WHERE (AddressTypeID = @ID) "

            '
            ' define and open connection
            '
            Using dbConnection As New SqlConnection(gConnectionString)

                ' The command is created before the connection is opened; that order is fine
                ' because a SqlCommand only needs an open connection when it executes.
                Dim dbCommand As SqlCommand = New SqlCommand(strSQL, dbConnection)
                dbConnection.Open()
                With dbCommand
                    ' AddWithValue already sets the value; the extra .Value assignment stores the
                    ' same Decimal again, so the parameter type stays Decimal.
                    .Parameters.AddWithValue("@ID", decAddressTypeID).Value = decAddressTypeID
                End With

                '
                ' execute query
                '
                Dim objResult As SqlDataReader
                ' ExecuteReader returns a forward-only reader over the rows matching the ID.
                objResult = dbCommand.ExecuteReader

                'get result 
                While objResult.Read = True
                    ' The column value is converted implicitly to String, so an ID of 7 comes back
                    ' as "7"; if several rows matched, the loop leaves the last one read.
                    strReturn = objResult(0)
                End While

                ' Closing the reader here releases the connection for further commands; it is
                ' skipped if the loop throws, and the connection is then closed when the Using
                ' ends.
                objResult.Close()

            End Using

        Catch ex As Exception
            ' The error is shown to the user and swallowed, not rethrown, so the caller still
            ' receives the empty string and cannot tell a failure from a missing row.
            MessageBox.Show("clsTimeAndattendanceSystem (AddressTypescheck) - " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' A non-empty result means a row with this ID exists.
        Return strReturn

    End Function

    ' sitewide
    Private Function AddressTypesInsert(ByVal lngAddressTypeID As Long, ByVal strAddressTypeName As String, ByVal blnAddressTypeShow As Boolean) As Long

        ' The SQL text runs as one batch: IDENTITY_INSERT is turned on, the row is inserted with
        ' the caller's own AddressTypeID, and it is turned off again; the setting applies per
        ' session and to only one table at a time, so all three statements must go through the
        ' same command, and SQL Server rejects the SET if the table has no identity column.
        Try

            '
            ' build SQL string
            '
            Dim strSQL As String = "SET IDENTITY_INSERT xAddressTypes ON INSERT INTO [xAddressTypes] " & _
                "([AddressTypeID], [AddressTypeName], [AddressTypeShow]) " & _
                "VALUES (@AddressTypeID, @AddressTypeName, @AddressTypeShow) SET IDENTITY_INSERT xAddressTypes OFF"

            '
            ' define connection and command
            '
            Using dbConnection As New SqlConnection(gConnectionString)
                ' A new connection is opened per insert, so the IDENTITY_INSERT setting cannot
                ' carry over to another method's command.
                dbConnection.Open()
                Using dbCommand As SqlCommand = New SqlCommand(strSQL, dbConnection)
                    ' The Long ID is sent as a Decimal parameter; ADO.NET converts it, so 42 is
                    ' sent as 42.
                    dbCommand.Parameters.Add("@AddressTypeID", SqlDbType.Decimal).Value = lngAddressTypeID
                    ' No size is given for NVarChar, so the provider sizes the parameter from the
                    ' string passed in.
                    dbCommand.Parameters.Add("@AddressTypeName", SqlDbType.NVarChar).Value = strAddressTypeName
                    ' The Boolean maps to a SQL bit, True becoming 1 and False 0.
                    dbCommand.Parameters.Add("@AddressTypeShow", SqlDbType.Bit).Value = blnAddressTypeShow

                    '
                    ' execute query 
                    '
                    dbCommand.ExecuteNonQuery()
                End Using
                dbConnection.Close()


            End Using


        Catch ex As Exception
            ' A duplicate ID or any other SQL error arrives here and is rethrown with a prefix
            ' naming the table, keeping the original as InnerException.
            Throw (New ApplicationException("clsxAddressTypes.Insert: Error inserting record to table ""xAddressTypes"": " & ex.Message, ex))
        End Try

        ' Returns the ID the caller supplied; no generated identity is read back, because the
        ' insert forces the value explicitly.
        Return lngAddressTypeID

    End Function

    ' sitewide
    Private Sub AddressTypesUpdate(ByVal lngAddressTypeID As Long, ByVal strAddressTypeName As String, ByVal blnAddressTypeShow As Boolean)

        ' Same read-modify-write flow as TransactionTypesUpdate, applied to xAddressTypes; a
        ' missing row ends up as a wrapped ApplicationException.
        Try
            Dim strSQL As String = _
                "SELECT [AddressTypeID], [AddressTypeName], [AddressTypeShow] " & _
                "FROM [xAddressTypes] WHERE [AddressTypeID] = @AddressTypeID"

            Using dbConnection As New SqlConnection(gConnectionString)
                dbConnection.Open()

                Using dbCommand As SqlCommand = New SqlCommand(strSQL, dbConnection)
                    ' Here the argument is a Long, so AddWithValue infers a bigint parameter,
                    ' which SQL Server compares to the ID column by ordinary numeric conversion.
                    dbCommand.Parameters.AddWithValue("@AddressTypeID", lngAddressTypeID)

                    Using dbDataAdapter As New SqlDataAdapter(dbCommand)
                        Using dbCommandBuilder As New SqlCommandBuilder(dbDataAdapter)
                            Dim dbDataTable As New DataTable("xAddressTypes")
                            ' The DataTable name only labels the in-memory table; the adapter
                            ' writes back to the table named in the SELECT.
                            dbDataAdapter.Fill(dbDataTable)

                            ' Rows.Count is 0 when no row has this ID, which is the only case that
                            ' throws the not-found error.
                            If dbDataTable.Rows.Count > 0 Then
                                dbDataTable.Rows(0)("AddressTypeID") = lngAddressTypeID
                                dbDataTable.Rows(0)("AddressTypeName") = strAddressTypeName
                                ' The Boolean is stored in the DataRow as is; the bit column takes
                                ' it on Update.
                                dbDataTable.Rows(0)("AddressTypeShow") = blnAddressTypeShow
                                ' Only this one row was changed, so at most one UPDATE statement
                                ' is sent.
                                dbDataAdapter.Update(dbDataTable)
                            Else
                                Throw New ApplicationException("Record not found in table ""xAddressTypes"".")
                            End If
                        End Using
                    End Using
                End Using

                ' The explicit Close runs only after a successful update; the Using handles every
                ' other path.
                dbConnection.Close()

            End Using

        Catch ex As Exception
            ' The inner message, including the not-found text from above, is appended after the
            ' table-specific prefix.
            Throw New ApplicationException("clsxAddressTypes.Update: Error updating record in table ""xAddressTypes"": " & ex.Message, ex)
        End Try

    End Sub

    ' sitewide
    Private Function CompanyTypesCheck(ByVal decCompanyTypeID As Decimal) As String
        Dim ds As DataSet
        Dim strSQL As String
        ' Empty means not found or failed, the same contract as AddressTypesCheck.
        Dim strReturn As String = ""

        Try

            '
            ' build SQL String
            '
            strSQL = "SELECT CompanyTypeID FROM xCompanyTypes WHERE (CompanyTypeID = @ID) "

            '
            ' define and open connection
            '
            Using dbConnection As New SqlConnection(gConnectionString)

                ' The command is not wrapped in Using; only the connection and reader are
                ' explicitly closed.
                Dim dbCommand As SqlCommand = New SqlCommand(strSQL, dbConnection)
                dbConnection.Open()
                With dbCommand
                    ' AddWithValue types the parameter from the Decimal argument; the .Value
                    ' assignment repeats the same value.
                    .Parameters.AddWithValue("@ID", decCompanyTypeID).Value = decCompanyTypeID
                End With

                '
                ' execute query
                '
                Dim objResult As SqlDataReader
                ' The reader holds the connection until it is closed below.
                objResult = dbCommand.ExecuteReader

                'get result 
                While objResult.Read = True
                    ' Converted implicitly to String; for a numeric ID of 12 the method returns
                    ' "12".
                    strReturn = objResult(0)
                End While

                ' The reader must be closed before the connection can run another command, and
                ' before the Using block ends on the success path.
                objResult.Close()

            End Using

        Catch ex As Exception
            ' Errors are reported in a message box and not rethrown; execution falls through to
            ' return the empty string.
            MessageBox.Show("clsTimeAndattendanceSystem (CompanyTypescheck) - " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' Callers can test for an empty string to see whether the company type exists.
        Return strReturn

    End Function

    ' sitewide
    Private Function xCompanyTypesInsert(ByVal lngCompanyTypeID As Long, ByVal strCompanyTypeName As String, ByVal blnCompanyTypeShow As Boolean) As Long

        ' The three SQL statements run as a single batch on one connection, so the explicit
        ' CompanyTypeID is accepted only while IDENTITY_INSERT is on for xCompanyTypes in this
        ' session.
        Try

            '
            ' build SQL string
            '
            Dim strSQL As String = "SET IDENTITY_INSERT xCompanyTypes ON INSERT INTO [xCompanyTypes] " & _
                "([CompanyTypeID], [CompanyTypeName], [CompanyTypeShow]) " & _
                "VALUES (@CompanyTypeID, @CompanyTypeName, @CompanyTypeShow) SET IDENTITY_INSERT xCompanyTypes OFF"

            '
            ' define connection and command
            '
            Using dbConnection As New SqlConnection(gConnectionString)
                ' Opened before the command is built; the command runs as soon as its three
                ' parameters are set.
                dbConnection.Open()
                Using dbCommand As SqlCommand = New SqlCommand(strSQL, dbConnection)
                    ' The Long ID is sent as a Decimal parameter and lands in the identity column
                    ' as given.
                    dbCommand.Parameters.Add("@CompanyTypeID", SqlDbType.Decimal).Value = lngCompanyTypeID
                    dbCommand.Parameters.Add("@CompanyTypeName", SqlDbType.NVarChar).Value = strCompanyTypeName
                    ' The Boolean becomes a bit value, 1 for True and 0 for False.
                    dbCommand.Parameters.Add("@CompanyTypeShow", SqlDbType.Bit).Value = blnCompanyTypeShow

                    '
                    ' execute query 
                    '
                    dbCommand.ExecuteNonQuery()
                End Using
                ' Reached only if ExecuteNonQuery succeeded; otherwise control jumps to the Catch
                ' and the Using closes the connection.
                dbConnection.Close()


            End Using


        Catch ex As Exception
            ' Wraps any failure, such as an ID that already exists, with a prefix naming
            ' xCompanyTypes.
            Throw (New ApplicationException("clsxCompanyTypes.Insert: Error inserting record to table ""xCompanyTypes"": " & ex.Message, ex))
        End Try

        ' The returned value is always the ID passed in, since the row was inserted with that
        ' exact ID.
        Return lngCompanyTypeID

    End Function

    ' sitewide
    Private Sub xCompanyTypesUpdate(ByVal lngCompanyTypeID As Long, ByVal strCompanyTypeName As String, ByVal blnCompanyTypeShow As Boolean)

        ' Loads the row with this ID, overwrites its name and show flag, and writes it back
        ' through a generated UPDATE.
        Try
            Dim strSQL As String = _
                "SELECT [CompanyTypeID], [CompanyTypeName], [CompanyTypeShow] " & _
                "FROM [xCompanyTypes] WHERE [CompanyTypeID] = @CompanyTypeID"

            Using dbConnection As New SqlConnection(gConnectionString)
                dbConnection.Open()

                Using dbCommand As SqlCommand = New SqlCommand(strSQL, dbConnection)
                    ' A Long argument makes AddWithValue create a bigint parameter.
                    dbCommand.Parameters.AddWithValue("@CompanyTypeID", lngCompanyTypeID)

                    Using dbDataAdapter As New SqlDataAdapter(dbCommand)
                        ' The builder reads the SELECT's schema to produce the UPDATE; without a
                        ' key column in the result, Update would fail and the error would be
                        ' wrapped below.
                        Using dbCommandBuilder As New SqlCommandBuilder(dbDataAdapter)
                            Dim dbDataTable As New DataTable("xCompanyTypes")
                            ' Fill opens no connection of its own here because the connection is
                            ' already open, and leaves it open afterwards.
                            dbDataAdapter.Fill(dbDataTable)

                            If dbDataTable.Rows.Count > 0 Then
                                dbDataTable.Rows(0)("CompanyTypeID") = lngCompanyTypeID
                                dbDataTable.Rows(0)("CompanyTypeName") = strCompanyTypeName
                                ' Assigning a Boolean to the bit column stores True or False.
                                dbDataTable.Rows(0)("CompanyTypeShow") = blnCompanyTypeShow
                                ' Sends the UPDATE for the one modified row; no statement is sent
                                ' if no row was modified.
                                dbDataAdapter.Update(dbDataTable)
                            Else
                                ' Raised inside the Try, so the caller receives it wrapped with
                                ' the "clsxCompanyTypes.Update" prefix.
                                Throw New ApplicationException("Record not found in table ""xCompanyTypes"".")
                            End If
                        End Using
                    End Using
                End Using

                dbConnection.Close()

            End Using

        Catch ex As Exception
            ' Keeps the original exception as InnerException so the SQL error details stay
            ' available.
            Throw New ApplicationException("clsxCompanyTypes.Update: Error updating record in table ""xCompanyTypes"": " & ex.Message, ex)
        End Try

    End Sub

    ' sitewide
    Private Function CountriesCheck(ByVal decCountryID As Decimal) As String
        Dim ds As DataSet
        Dim strSQL As String
        ' Default result for both the not-found and the error case.
        Dim strReturn As String = ""

        Try

            '
            ' build SQL String
            '
            strSQL = "SELECT CountryID FROM xCountries WHERE (CountryID = @ID) "

            '
            ' define and open connection
            '
            Using dbConnection As New SqlConnection(gConnectionString)

                Dim dbCommand As SqlCommand = New SqlCommand(strSQL, dbConnection)
                ' Opening after building the command is allowed; the command executes only after
                ' this.
                dbConnection.Open()
                With dbCommand
                    ' The parameter takes the Decimal type of the argument, so the lookup compares
                    ' decimals.
                    .Parameters.AddWithValue("@ID", decCountryID).Value = decCountryID
                End With

                '
                ' execute query
                '
                Dim objResult As SqlDataReader
                ' The query returns zero or more rows; zero leaves the empty default untouched.
                objResult = dbCommand.ExecuteReader

                'get result 
                While objResult.Read = True
                    ' Each row read overwrites the result, so with duplicates the last one wins.
                    strReturn = objResult(0)
                End While

                ' Closed explicitly on the success path; on an exception the Using still disposes
                ' the connection.
                objResult.Close()

            End Using

        Catch ex As Exception
            ' Shows the error and continues to the return, so failures look the same as a missing
            ' country to the caller.
            MessageBox.Show("clsTimeAndattendanceSystem (Countriescheck) - " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return strReturn

    End Function

    ' sitewide
    Private Function xCountriesInsert(ByVal lngCountryID As Long, ByVal strCountryName As String, ByVal strCountryCode As String) As Long

        ' The batch turns IDENTITY_INSERT on, inserts the row with the given CountryID and turns
        ' it off again; this needs the statements to share one session, which the single command
        ' guarantees.
        Try

            '
            ' build SQL string
            '
            Dim strSQL As String = "SET IDENTITY_INSERT xCountries ON INSERT INTO [xCountries] " & _
                "([CountryID], [CountryName], [CountryCode]) " & _
                "VALUES (@CountryID, @CountryName, @CountryCode) SET IDENTITY_INSERT xCountries OFF"

            '
            ' define connection and command
            '
            Using dbConnection As New SqlConnection(gConnectionString)
                ' Each insert gets its own connection, so no session setting is shared with any
                ' other method.
                dbConnection.Open()
                Using dbCommand As SqlCommand = New SqlCommand(strSQL, dbConnection)
                    ' The Long ID goes into a Decimal parameter; values beyond the column's
                    ' precision would fail at the server and be wrapped below.
                    dbCommand.Parameters.Add("@CountryID", SqlDbType.Decimal).Value = lngCountryID
                    dbCommand.Parameters.Add("@CountryName", SqlDbType.NVarChar).Value = strCountryName
                    ' The country code is sent as NVarChar, sized from the string given.
                    dbCommand.Parameters.Add("@CountryCode", SqlDbType.NVarChar).Value = strCountryCode

                    '
                    ' execute query 
                    '
                    dbCommand.ExecuteNonQuery()
                End Using
                ' Only reached when the insert succeeded.
                dbConnection.Close()


            End Using


        Catch ex As Exception
            ' Rethrown with a prefix naming xCountries, the SQL error kept as InnerException.
            Throw (New ApplicationException("clsxCountries.Insert: Error inserting record to table ""xCountries"": " & ex.Message, ex))
        End Try

        ' Returns the caller's ID unchanged, as it is the value that was inserted.
        Return lngCountryID

    End Function

    ' sitewide
    Private Sub xCountriesUpdate(ByVal lngCountryID As Long, ByVal strCountryName As String, ByVal strCountryCode As String)

        ' Same fill, edit and write-back sequence as the other Update methods, here over
        ' xCountries.
        Try
            Dim strSQL As String = _
                "SELECT [CountryID], [CountryName], [CountryCode] " & _
                "FROM [xCountries] WHERE [CountryID] = @CountryID"

            Using dbConnection As New SqlConnection(gConnectionString)
                dbConnection.Open()

                Using dbCommand As SqlCommand = New SqlCommand(strSQL, dbConnection)
                    ' AddWithValue on a Long creates a bigint parameter for the lookup.
                    dbCommand.Parameters.AddWithValue("@CountryID", lngCountryID)

                    Using dbDataAdapter As New SqlDataAdapter(dbCommand)
                        ' The builder must stay in scope until Update below, which is why the
                        ' table work sits inside this Using.
                        Using dbCommandBuilder As New SqlCommandBuilder(dbDataAdapter)
                            Dim dbDataTable As New DataTable("xCountries")
                            ' Loads the row, if any, in the Unchanged state so the edits below
                            ' mark it as modified.
                            dbDataAdapter.Fill(dbDataTable)

                            If dbDataTable.Rows.Count > 0 Then
                                dbDataTable.Rows(0)("CountryID") = lngCountryID
                                dbDataTable.Rows(0)("CountryName") = strCountryName
                                ' Name and code are both overwritten, even if only one of them
                                ' differs.
                                dbDataTable.Rows(0)("CountryCode") = strCountryCode
                                ' The generated UPDATE matches on the values read by Fill, so a
                                ' row changed in between is reported as a concurrency error.
                                dbDataAdapter.Update(dbDataTable)
                            Else
                                ' A missing CountryID ends here and reaches the caller as a
                                ' wrapped ApplicationException.
                                Throw New ApplicationException("Record not found in table ""xCountries"".")
                            End If
                        End Using
                    End Using
                End Using
                ' Redundant with disposal by Using on the success path, and skipped on any error.
                dbConnection.Close()

            End Using

        Catch ex As Exception
            ' The caller sees the table-specific prefix followed by the original message.
            Throw New ApplicationException("clsxCountries.Update: Error updating record in table ""xCountries"": " & ex.Message, ex)
        End Try

    End Sub

    ' sitewide
    Private Function DepartmentCheck(ByVal decDepartmentID As Decimal) As String
        Dim ds As DataSet
        Dim strSQL As String
        ' Returned unchanged when no department matches or when an error occurs.
        Dim strReturn As String = ""

        Try

            '
            ' build SQL String
            '
            strSQL = "SELECT DepartmentID FROM xDepartment WHERE (DepartmentID = @ID) "

            '
            ' define and open connection
            '
            Using dbConnection As New SqlConnection(gConnectionString)

                Dim dbCommand As SqlCommand = New SqlCommand(strSQL, dbConnection)
                ' The connection opens before execution; building the command first does not need
                ' it open.
                dbConnection.Open()
                With dbCommand
                    ' The parameter's type is taken from the Decimal argument.
                    .Parameters.AddWithValue("@ID", decDepartmentID).Value = decDepartmentID
                End With

                '
                ' execute query
                '
                Dim objResult As SqlDataReader
                ' The reader keeps the connection busy until it is closed.
                objResult = dbCommand.ExecuteReader

                'get result 
                While objResult.Read = True
                    ' The implicit String conversion turns an ID of 3 into "3".
                    strReturn = objResult(0)
                End While

                ' Releases the reader so the connection is free when the Using block disposes it.
                objResult.Close()

            End Using

        Catch ex As Exception
            ' The error is displayed and swallowed, and an empty string is returned.
            MessageBox.Show("clsTimeAndattendanceSystem (Departmentcheck) - " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' A non-empty string means the department was found.
        Return strReturn

    End Function

    ' sitewide
    Private Function xDepartmentInsert(ByVal lngDepartmentID As Long, ByVal strDepartmentCode As String, ByVal strDepartmentName As String) As Long

        ' The batch turns on IDENTITY_INSERT for xDepartment, inserts the row with the supplied
        ' DepartmentID and turns it off again, all in one session so the explicit ID is accepted.
        Try

            '
            ' build SQL string
            '
            Dim strSQL As String = "SET IDENTITY_INSERT xDepartment ON INSERT INTO [xDepartment] " & _
                "([DepartmentID], [DepartmentCode], [DepartmentName]) " & _
                "VALUES (@DepartmentID, @DepartmentCode, @DepartmentName) SET IDENTITY_INSERT xDepartment OFF "

            '
            ' define connection and command
            '
            Using dbConnection As New SqlConnection(gConnectionString)
                ' Opened once per call; the SET statements therefore affect only this call's
                ' session.
                dbConnection.Open()
                Using dbCommand As SqlCommand = New SqlCommand(strSQL, dbConnection)
                    ' The Long ID is sent as Decimal and stored as given in the identity column.
                    dbCommand.Parameters.Add("@DepartmentID", SqlDbType.Decimal).Value = lngDepartmentID
                    dbCommand.Parameters.Add("@DepartmentCode", SqlDbType.NVarChar).Value = strDepartmentCode
                    ' Code and name are both NVarChar parameters sized from the strings passed in.
                    dbCommand.Parameters.Add("@DepartmentName", SqlDbType.NVarChar).Value = strDepartmentName

                    '
                    ' execute query 
                    '
                    dbCommand.ExecuteNonQuery()
                End Using
                ' Only runs after a successful insert.
                dbConnection.Close()


            End Using


        Catch ex As Exception
            ' A duplicate DepartmentID or any other SQL error is rethrown with the xDepartment
            ' prefix.
            Throw (New ApplicationException("clsxDepartment.Insert: Error inserting record to table ""xDepartment"": " & ex.Message, ex))
        End Try

        ' The supplied ID is returned, since it is the one written to the row.
        Return lngDepartmentID

    End Function

    ' sitewide
    Friend Shared Sub xDepartmentUpdate(ByVal lngDepartmentID As Long, ByVal strDepartmentCode As String, ByVal strDepartmentName As String)

        ' Declared Shared, so it can run without a form instance; it touches only
        ' gConnectionString and its own locals.
        Try
            Dim strSQL As String = _
                "SELECT [DepartmentID], [DepartmentCode], [DepartmentName] " & _
                "FROM [xDepartment] WHERE [DepartmentID] = @DepartmentID"

            Using dbConnection As New SqlConnection(gConnectionString)
                dbConnection.Open()

                Using dbCommand As SqlCommand = New SqlCommand(strSQL, dbConnection)
                    ' AddWithValue infers bigint from the Long argument.
                    dbCommand.Parameters.AddWithValue("@DepartmentID", lngDepartmentID)

                    Using dbDataAdapter As New SqlDataAdapter(dbCommand)
                        ' The builder turns the SELECT below into the UPDATE that Update sends; it
                        ' needs a key column in that SELECT.
                        Using dbCommandBuilder As New SqlCommandBuilder(dbDataAdapter)
                            Dim dbDataTable As New DataTable("xDepartment")
                            ' At most one row is expected when DepartmentID is the key.
                            dbDataAdapter.Fill(dbDataTable)

                            If dbDataTable.Rows.Count > 0 Then
                                dbDataTable.Rows(0)("DepartmentID") = lngDepartmentID
                                dbDataTable.Rows(0)("DepartmentCode") = strDepartmentCode
                                ' Code and name are both replaced with the arguments, whatever
                                ' their old values.
                                dbDataTable.Rows(0)("DepartmentName") = strDepartmentName
                                ' Writes back the single modified row through the builder's
                                ' generated UPDATE.
                                dbDataAdapter.Update(dbDataTable)
                            Else
                                ' Thrown inside the Try, so it reaches the caller wrapped with the
                                ' xDepartment prefix.
                                Throw New ApplicationException("Record not found in table ""xDepartment"".")
                            End If
                        End Using
                    End Using
                End Using

                ' Skipped on error; the Using block still closes the connection.
                dbConnection.Close()

            End Using

        Catch ex As Exception
            ' The original exception stays available as InnerException.
            Throw New ApplicationException("clsxDepartment.Update: Error updating record in table ""xDepartment"": " & ex.Message, ex)
        End Try

    End Sub

    ' sitewide
    Private Function PostcodesCheck(ByVal decPostcodeID As Decimal) As String
        Dim ds As DataSet
        Dim strSQL As String
        ' Empty by default, the value returned when no postcode matches or the query fails.
        Dim strReturn As String = ""

        Try

            '
            ' build SQL String
            '
            strSQL = "SELECT PostcodeID FROM xPostcodes WHERE (PostcodeID = @ID) "

            '
            ' define and open connection
            '
            Using dbConnection As New SqlConnection(gConnectionString)

                Dim dbCommand As SqlCommand = New SqlCommand(strSQL, dbConnection)
                ' The connection opens here, after the command has been built.
                dbConnection.Open()
                With dbCommand
                    ' The parameter takes the Decimal type of the argument.
                    .Parameters.AddWithValue("@ID", decPostcodeID).Value = decPostcodeID
                End With

                '
                ' execute query
                '
                Dim objResult As SqlDataReader
                ' Returns zero or more rows for the ID.
                objResult = dbCommand.ExecuteReader

                'get result 
                While objResult.Read = True
                    ' Implicitly converted to String; an ID of 2000 is returned as "2000".
                    strReturn = objResult(0)
                End While

                ' Closes the reader before the connection is disposed.
                objResult.Close()

            End Using

        Catch ex As Exception
            ' Failures are shown to the user and not rethrown, so the result stays empty.
            MessageBox.Show("clsTimeAndattendanceSystem (Postcodescheck) - " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' An empty string means either no matching postcode or a failed query.
        Return strReturn

    End Function

    ' sitewide
    Private Function xPostcodesInsert(ByVal lngPostcodeID As Long, ByVal strPostcodeNumber As String) As Long

        ' Same explicit-ID insert as the other tables, with only two columns, run as one batch so
        ' IDENTITY_INSERT applies to this insert.
        Try

            '
            ' build SQL string
            '
            Dim strSQL As String = "SET IDENTITY_INSERT xPostcodes ON INSERT INTO [xPostcodes] " & _
                "([PostcodeID], [PostcodeNumber]) " & _
                "VALUES (@PostcodeID, @PostcodeNumber) SET IDENTITY_INSERT xPostcodes OFF "

            '
            ' define connection and command
            '
            Using dbConnection As New SqlConnection(gConnectionString)
                ' A fresh connection per call keeps the IDENTITY_INSERT setting from leaking to
                ' other work.
                dbConnection.Open()
                Using dbCommand As SqlCommand = New SqlCommand(strSQL, dbConnection)
                    ' The Long ID is sent as a Decimal parameter.
                    dbCommand.Parameters.Add("@PostcodeID", SqlDbType.Decimal).Value = lngPostcodeID
                    ' PostcodeNumber is sent as NVarChar text, sized from the string.
                    dbCommand.Parameters.Add("@PostcodeNumber", SqlDbType.NVarChar).Value = strPostcodeNumber

                    '
                    ' execute query 
                    '
                    dbCommand.ExecuteNonQuery()
                End Using
                ' Reached only after the insert succeeded.
                dbConnection.Close()


            End Using


        Catch ex As Exception
            ' Any SQL error, such as an existing PostcodeID, is rethrown with the xPostcodes
            ' prefix.
            Throw (New ApplicationException("clsxPostcodes.Insert: Error inserting record to table ""xPostcodes"": " & ex.Message, ex))
        End Try

        ' Returns the ID that was written, which is the one supplied.
        Return lngPostcodeID

    End Function

    ' sitewide
    Private Sub xPostcodesUpdate(ByVal lngPostcodeID As Long, ByVal strPostcodeNumber As String)

        ' Loads the postcode row by ID, replaces its number and writes it back; a missing row
        ' throws.
        Try
            Dim strSQL As String = _
                "SELECT [PostcodeID], [PostcodeNumber] " & _
                "FROM [xPostcodes] WHERE [PostcodeID] = @PostcodeID"

            Using dbConnection As New SqlConnection(gConnectionString)
                dbConnection.Open()

                Using dbCommand As SqlCommand = New SqlCommand(strSQL, dbConnection)
                    ' A Long argument gives a bigint parameter for the lookup.
                    dbCommand.Parameters.AddWithValue("@PostcodeID", lngPostcodeID)

                    Using dbDataAdapter As New SqlDataAdapter(dbCommand)
                        ' The builder generates the UPDATE from the two-column SELECT when Update
                        ' runs.
                        Using dbCommandBuilder As New SqlCommandBuilder(dbDataAdapter)
                            Dim dbDataTable As New DataTable("xPostcodes")
                            ' Fill leaves the connection open, since it was already open before
                            ' the call.
                            dbDataAdapter.Fill(dbDataTable)

                            If dbDataTable.Rows.Count > 0 Then
                                dbDataTable.Rows(0)("PostcodeID") = lngPostcodeID
                                ' Only the number actually changes; the ID is set back to the
                                ' value used to find the row.
                                dbDataTable.Rows(0)("PostcodeNumber") = strPostcodeNumber

                                ' Sends one UPDATE for the modified row, matched on the values
                                ' Fill read.
                                dbDataAdapter.Update(dbDataTable)
                            Else
                                ' Ends in the Catch below, so the caller sees the xPostcodes
                                ' prefix before this text.
                                Throw New ApplicationException("Record not found in table ""xPostcodes"".")
                            End If
                        End Using
                    End Using
                End Using

                ' Runs only on success; the Using covers the error path.
                dbConnection.Close()

            End Using

        Catch ex As Exception
            ' Wraps the failure with the table name, keeping the original as InnerException.
            Throw New ApplicationException("clsxPostcodes.Update: Error updating record in table ""xPostcodes"": " & ex.Message, ex)
        End Try

    End Sub

End Class
