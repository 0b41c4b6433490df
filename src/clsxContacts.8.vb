Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsxContacts

#Region "Methods"

    ''' <summary>
    ''' Returns a DataSet of xContacts records.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection to the data source.</param>
    ''' <param name="stTransaction">A SqlTransaction in whose scope the record is to be retrieved.</param>
    ''' <param name="aspParams">An array of SqlParameter objects to use to create a WHERE clause.</param>
    ''' <returns>A DataSet object containing xContacts records.</returns>
    ''' <remarks>aspParams is an array of SqlParameter objects to be used in the creation of a WHERE
    ''' clause. The sql WHERE operator used will be "=", and the logical operator used will be "AND".</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataSet

        Try

            Dim lstrWhereClauses As New List(Of String)
            Dim nspParam As SqlParameter
            Dim strSELECTCommand As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode] FROM [xContacts]"

            For Each nspParam In aspParams
                ' Each parameter name serves as both the column name and the placeholder.
                ' "@ContactCode" gives "[ContactCode] = @ContactCode", so the name must be a
                ' column of xContacts. Trim also strips any trailing "@".
                If Not nspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & nspParam.ParameterName)
                lstrWhereClauses.Add("[" & nspParam.ParameterName.Trim("@"c) & "] = " & nspParam.ParameterName)
            Next
            ' With no parameters, no WHERE clause is added and every row of xContacts is returned.
            If lstrWhereClauses.Count > 0 Then strSELECTCommand &= " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")

            ' When the connection has a pending local transaction, SqlClient requires that
            ' transaction to be passed here, or the command throws. Pass Nothing only when no
            ' transaction is open.
            Using cmdSELECT As New SqlCommand(strSELECTCommand, scConnection, stTransaction)
                ' The caller's own SqlParameter objects are added to this command. A SqlParameter
                ' can belong to only one SqlParameterCollection at a time, so pass new objects on
                ' each call rather than reusing them.
                cmdSELECT.Parameters.AddRange(aspParams)
                Using dadData As New SqlDataAdapter(cmdSELECT)
                    Dim dstData As New DataSet
                    ' Fill opens a closed connection and closes it again afterwards, but leaves an
                    ' already open connection open. The result is read from the table named
                    ' "xContacts".
                    dadData.Fill(dstData, "xContacts")
                    Return dstData
                End Using
            End Using


        Catch oThreadEx As System.Threading.ThreadAbortException
            ' The abort is rethrown as it is, so it is not wrapped in the ApplicationException
            ' below. Every other error is wrapped, and the original is kept as InnerException.
            Throw
        Catch oEx As Exception
            Throw New ApplicationException("clsxContacts.GetDataSet: Error retrieving data from table ""xContacts"": " & oEx.Message, oEx)
        End Try
    End Function

    ''' <summary>
    ''' Returns a DataSet of xContacts records.
    ''' </summary>
    ''' <param name="strOrderBy">A string with the "ORDER BY" clause.</param>
    ''' <param name="scConnection">A SqlConnection to the data source.</param>
    ''' <param name="stTransaction">A SqlTransaction in whose scope the record is to be retrieved.</param>
    ''' <param name="aspParams">An array of SqlParameter objects to use to create a WHERE clause.</param>
    ''' <returns>A DataSet object containing xContacts records.</returns>
    ''' <remarks>aspParams is an array of SqlParameter objects to be used in the creation of a WHERE
    ''' clause. The sql WHERE operator used will be "=", and the logical operator used will be "AND".</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataSet

        Try

            Dim lstrWhereClauses As New List(Of String)
            Dim nspParam As SqlParameter
            Dim strSELECTCommand As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode] FROM [xContacts]"

            For Each nspParam In aspParams
                If Not nspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & nspParam.ParameterName)
                lstrWhereClauses.Add("[" & nspParam.ParameterName.Trim("@"c) & "] = " & nspParam.ParameterName)
            Next
            If lstrWhereClauses.Count > 0 Then strSELECTCommand &= " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")

            ' BuildOrderBy throws on an empty sort, and that error is wrapped by the catch below.
            ' Callers that want no sort use GetDataSet.
            strSELECTCommand &= " ORDER BY " & BuildOrderBy(strOrderBy)

            Using cmdSELECT As New SqlCommand(strSELECTCommand, scConnection, stTransaction)
                cmdSELECT.Parameters.AddRange(aspParams)
                Using dadData As New SqlDataAdapter(cmdSELECT)
                    Dim dstData As New DataSet
                    dadData.Fill(dstData, "xContacts")
                    Return dstData
                End Using
            End Using


        Catch oThreadEx As System.Threading.ThreadAbortException
            Throw
        Catch oEx As Exception
            Throw New ApplicationException("clsxContacts.GetDataSet: Error retrieving data from table ""xContacts"": " & oEx.Message, oEx)
        End Try
    End Function

    ''' <summary>
    ''' Returns a DataSet of xContacts records.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection to the data source.</param>
    ''' <param name="stTransaction">A SqlTransaction in whose scope the record is to be retrieved.</param>
    ''' <param name="aspParams">An array of SqlParameter objects to use to create a WHERE clause.</param>
    ''' <returns>A DataSet object containing xContacts records.</returns>
    ''' <remarks>aspParams is an array of SqlParameter objects to be used in the creation of a WHERE
    ''' clause. The sql WHERE operator used will be "=" for numeric columns and string columns where the
    ''' value is not a string variable type, and "LIKE" for string columns with string variable values,
    ''' and the logical operator used will be "AND".</remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataSet

        Try

            Dim lstrWhereClauses As New List(Of String)
            Dim nspParam As SqlParameter
            Dim strSELECTCommand As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode] FROM [xContacts]"

            For Each nspParam In aspParams
                If Not nspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & nspParam.ParameterName)
                ' String values are compared with LIKE, so "%" and "_" in the value act as
                ' wildcards. The caller supplies them: "Smi%" matches names starting with Smi, and
                ' a value without wildcards matches only the whole text. A Nothing or DBNull value
                ' is not a String and takes the "=" branch. Under SQL Server's default null
                ' handling, "= NULL" matches no rows.
                If TypeOf nspParam.Value Is String Then
                    lstrWhereClauses.Add("[" & nspParam.ParameterName.Trim("@"c) & "] LIKE " & nspParam.ParameterName)
                Else
                    lstrWhereClauses.Add("[" & nspParam.ParameterName.Trim("@"c) & "] = " & nspParam.ParameterName)
                End If
            Next
            If lstrWhereClauses.Count > 0 Then strSELECTCommand &= " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")

            Using cmdSELECT As New SqlCommand(strSELECTCommand, scConnection, stTransaction)
                cmdSELECT.Parameters.AddRange(aspParams)
                Using dadData As New SqlDataAdapter(cmdSELECT)
                    Dim dstData As New DataSet
                    dadData.Fill(dstData, "xContacts")
                    Return dstData
                End Using
            End Using


        Catch oThreadEx As System.Threading.ThreadAbortException
            Throw
        Catch oEx As Exception
            Throw New ApplicationException("clsxContacts.GetDataSet: Error retrieving data from table ""xContacts"": " & oEx.Message, oEx)
        End Try
    End Function

    ''' <summary>
    ''' Returns a DataSet of xContacts records.
    ''' </summary>
    ''' <param name="strOrderBy">A string with the "ORDER BY" clause.</param>
    ''' <param name="scConnection">A SqlConnection to the data source.</param>
    ''' <param name="stTransaction">A SqlTransaction in whose scope the record is to be retrieved.</param>
    ''' <param name="aspParams">An array of SqlParameter objects to use to create a WHERE clause.</param>
    ''' <returns>A DataSet object containing xContacts records.</returns>
    ''' <remarks>aspParams is an array of SqlParameter objects to be used in the creation of a WHERE
    ''' clause. The sql WHERE operator used will be "=" for numeric columns and string columns where the
    ''' value is not a string variable type, and "LIKE" for string columns with string variable values,
    ''' and the logical operator used will be "AND".</remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataSet

        Try

            Dim lstrWhereClauses As New List(Of String)
            Dim nspParam As SqlParameter
            Dim strSELECTCommand As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode] FROM [xContacts]"

            For Each nspParam In aspParams
                If Not nspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & nspParam.ParameterName)
                If TypeOf nspParam.Value Is String Then
                    lstrWhereClauses.Add("[" & nspParam.ParameterName.Trim("@"c) & "] LIKE " & nspParam.ParameterName)
                Else
                    lstrWhereClauses.Add("[" & nspParam.ParameterName.Trim("@"c) & "] = " & nspParam.ParameterName)
                End If
            Next
            If lstrWhereClauses.Count > 0 Then strSELECTCommand &= " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")

            ' BuildOrderBy throws on an empty sort, and that error is wrapped by the catch below.
            ' Callers that want no sort use GetDataSetLike.
            strSELECTCommand &= " ORDER BY " & BuildOrderBy(strOrderBy)

            Using cmdSELECT As New SqlCommand(strSELECTCommand, scConnection, stTransaction)
                cmdSELECT.Parameters.AddRange(aspParams)
                Using dadData As New SqlDataAdapter(cmdSELECT)
                    Dim dstData As New DataSet
                    dadData.Fill(dstData, "xContacts")
                    Return dstData
                End Using
            End Using


        Catch oThreadEx As System.Threading.ThreadAbortException
            Throw
        Catch oEx As Exception
            Throw New ApplicationException("clsxContacts.GetDataSet: Error retrieving data from table ""xContacts"": " & oEx.Message, oEx)
        End Try
    End Function

    ''' <summary>
    ''' Returns a DataSet containing a single xContacts record.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection to the data source.</param>
    ''' <param name="stTransaction">A SqlTransaction in whose scope the record is to be retrieved.</param>
    ''' <param name="lngContactID">The xContacts ContactID value.</param>
    ''' <returns>A DataSet containing a single xContacts record.</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngContactID As Long) As DataSet

        Try

            Dim strSELECTCommand As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode] FROM [xContacts] WHERE [ContactID] = @ContactID"

            Using cmdSELECT As New SqlCommand(strSELECTCommand, scConnection, stTransaction)
                ' A Long value makes this a bigint parameter. A key with no matching row gives an
                ' empty "xContacts" table, not an error.
                cmdSELECT.Parameters.AddWithValue("@ContactID", lngContactID)
                Using dadData As New SqlDataAdapter(cmdSELECT)
                    Dim dstData As New DataSet
                    dadData.Fill(dstData, "xContacts")
                    Return dstData
                End Using
            End Using


        Catch oThreadEx As System.Threading.ThreadAbortException
            Throw
        Catch oEx As Exception
            Throw New ApplicationException("clsxContacts.GetDataSet: Error retrieving data from table ""xContacts"": " & oEx.Message, oEx)
        End Try
    End Function

    ''' <summary>
    ''' Returns a DataSet containing a single xContacts record.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection to the data source.</param>
    ''' <param name="stTransaction">A SqlTransaction in whose scope the record is to be retrieved.</param>
    ''' <param name="lngContactID">The xContacts ContactID value.</param>
    ''' <returns>A DataSet containing a single xContacts record.</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngContactID As Long) As DataSet

        Try

            Dim strSELECTCommand As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode] FROM [xContacts] WHERE [ContactID] = @ContactID"

            Using cmdSELECT As New SqlCommand(strSELECTCommand, scConnection, stTransaction)
                ' A key with no matching row gives an empty "xContacts" table, not an error.
                cmdSELECT.Parameters.AddWithValue("@ContactID", lngContactID)
                Using dadData As New SqlDataAdapter(cmdSELECT)
                    Dim dstData As New DataSet
                    dadData.Fill(dstData, "xContacts")
                    Return dstData
                End Using
            End Using


        Catch oThreadEx As System.Threading.ThreadAbortException
            Throw
        Catch oEx As Exception
            Throw New ApplicationException("clsxContacts.GetRecord: Error retrieving data from table ""xContacts"": " & oEx.Message, oEx)
        End Try
    End Function

    ''' <summary>
    ''' Returns a DataSet containing a single xContacts record.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection to the data source.</param>
    ''' <param name="stTransaction">A SqlTransaction in whose scope the record is to be retrieved.</param>
    ''' <param name="aspParams">An array of SqlParameter objects to use to create a WHERE clause.</param>
    ''' <returns>A DataSet containing a single xContacts record.</returns>
    ''' <remarks>aspParams is an array of SqlParameter objects to be used in the creation of a WHERE
    ''' clause. The sql WHERE operator used will be "=", and the logical operator used will be "AND".</remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataSet

        Try

            Dim lstrWhereClauses As New List(Of String)
            Dim nspParam As SqlParameter
            Dim strSELECTCommand As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode] FROM [xContacts]"

            For Each nspParam In aspParams
                If Not nspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & nspParam.ParameterName)
                lstrWhereClauses.Add("[" & nspParam.ParameterName.Trim("@"c) & "] = " & nspParam.ParameterName)
            Next
            ' Nothing here limits the result to one row. A filter that matches several contacts
            ' returns all of them, and no parameters returns the whole table.
            If lstrWhereClauses.Count > 0 Then strSELECTCommand &= " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")

            Using cmdSELECT As New SqlCommand(strSELECTCommand, scConnection, stTransaction)
                cmdSELECT.Parameters.AddRange(aspParams)
                Using dadData As New SqlDataAdapter(cmdSELECT)
                    Dim dstData As New DataSet
                    dadData.Fill(dstData, "xContacts")
                    Return dstData
                End Using
            End Using


        Catch oThreadEx As System.Threading.ThreadAbortException
            Throw
        Catch oEx As Exception
            Throw New ApplicationException("clsxContacts.GetRecord: Error retrieving data from table ""xContacts"": " & oEx.Message, oEx)
        End Try
    End Function

    ''' <summary>
    ''' Returns a DataSet containing a single xContacts record.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection to the data source.</param>
    ''' <param name="stTransaction">A SqlTransaction in whose scope the record is to be retrieved.</param>
    ''' <param name="aspParams">An array of SqlParameter objects to use to create a WHERE clause.</param>
    ''' <returns>A DataSet containing a single xContacts record.</returns>
    ''' <remarks>aspParams is an array of SqlParameter objects to be used in the creation of a WHERE
    ''' clause. The sql WHERE operator used will be "=" for numeric columns and string columns where the
    ''' value is not a string variable type, and "LIKE" for string columns with string variable values,
    ''' and the logical operator used will be "AND".</remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataSet

        Try

            Dim lstrWhereClauses As New List(Of String)
            Dim nspParam As SqlParameter
            Dim strSELECTCommand As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], [ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], [ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture], [PaymentTypeID], [ContactEmployeeNumber], [ContactEmployeeCode] FROM [xContacts]"

            For Each nspParam In aspParams
                If Not nspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & nspParam.ParameterName)
                If TypeOf nspParam.Value Is String Then
                    lstrWhereClauses.Add("[" & nspParam.ParameterName.Trim("@"c) & "] LIKE " & nspParam.ParameterName)
                Else
                    lstrWhereClauses.Add("[" & nspParam.ParameterName.Trim("@"c) & "] = " & nspParam.ParameterName)
                End If
            Next
            ' Nothing here limits the result to one row. String values are LIKE patterns, so a
            ' single wildcard can match many contacts.
            If lstrWhereClauses.Count > 0 Then strSELECTCommand &= " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")

            Using cmdSELECT As New SqlCommand(strSELECTCommand, scConnection, stTransaction)
                cmdSELECT.Parameters.AddRange(aspParams)
                Using dadData As New SqlDataAdapter(cmdSELECT)
                    Dim dstData As New DataSet
                    dadData.Fill(dstData, "xContacts")
                    Return dstData
                End Using
            End Using


        Catch oThreadEx As System.Threading.ThreadAbortException
            Throw
        Catch oEx As Exception
            Throw New ApplicationException("clsxContacts.GetRecord: Error retrieving data from table ""xContacts"": " & oEx.Message, oEx)
        End Try
    End Function

    ''' <summary>
    ''' Deletes a record from the xContacts table by its primary key.
    ''' </summary>
    ''' <param name="lngContactID">ContactID key value.</param>
    Friend Shared Sub Delete(ByVal lngContactID As Long)

        Try
            ' This overload opens its own connection from gConnectionString. It does not take part
            ' in any transaction the caller holds. A ContactID that does not exist deletes nothing
            ' and raises no error.
            Dim strDELETECommand As String = "DELETE FROM [xContacts] WHERE [ContactID] = @ContactID"
            Using scConnection As New SqlClient.SqlConnection(gConnectionString)
                scConnection.Open()
                Using cmdDelete As New SqlCommand(strDELETECommand, scConnection)
                    cmdDelete.Parameters.AddWithValue("@ContactID", lngContactID)
                    cmdDelete.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch oThreadEx As System.Threading.ThreadAbortException
            Throw
        Catch oEx As Exception
            Throw New ApplicationException("clsxContacts.Delete: Error deleting data from table ""xContacts"": " & oEx.Message, oEx)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes a record from the xContacts table by its primary key.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection to the data source.</param>
    ''' <param name="lngContactID">ContactID key value.</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngContactID As Long)

        Try

            Dim strDELETECommand As String = "DELETE FROM [xContacts] WHERE [ContactID] = @ContactID"

            ' The connection must already be open, because ExecuteNonQuery does not open it. If
            ' the connection has a pending transaction, use the overload that takes the
            ' transaction, or SqlClient throws.
            Using cmdDelete As New SqlCommand(strDELETECommand, scConnection)
                cmdDelete.Parameters.AddWithValue("@ContactID", lngContactID)
                cmdDelete.ExecuteNonQuery()
            End Using


        Catch oThreadEx As System.Threading.ThreadAbortException
            Throw
        Catch oEx As Exception
            Throw New ApplicationException("clsxContacts.Delete: Error deleting data from table ""xContacts"": " & oEx.Message, oEx)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes a record from the xContacts table by its primary key.
    ''' </summary>
    ''' <param name="scConnection">A SqlConnection to the data source.</param>
    ''' <param name="stTransaction">A SqlTransaction in whose scope the record is to be deleted.</param>
    ''' <param name="lngContactID">ContactID key value.</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngContactID As Long)

        Try
            Dim strDELETECommand As String = "DELETE FROM [xContacts] WHERE [ContactID] = @ContactID"

            ' The delete runs inside the given transaction. It is undone if that transaction is
            ' rolled back.
            Using cmdDelete As New SqlCommand(strDELETECommand, scConnection, stTransaction)
                cmdDelete.Parameters.AddWithValue("@ContactID", lngContactID)
                cmdDelete.ExecuteNonQuery()
            End Using


        Catch oThreadEx As System.Threading.ThreadAbortException
            Throw
        Catch oEx As Exception
            Throw New ApplicationException("clsxContacts.Delete: Error deleting data from table ""xContacts"": " & oEx.Message, oEx)
        End Try
    End Sub

    ''' <summary>
    ''' Attempts to get a contact's ID given the contact code and a Boolean value indicating whether the contact is active.
    ''' </summary>
    Friend Shared Function GetID(ByVal strCode As String, ByVal blnIsActive As Boolean) As Long

        ' A return of 0 means no contact matched the code and active flag. There is no Try block
        ' here, so SQL errors reach the caller unwrapped, unlike the other methods in this class.
        Dim mlngID As Long = 0
        Dim strSELECTCommand As String = _
            "SELECT ContactID " & _
            "FROM xContacts " & _
            "WHERE (ContactCode = @ContactCode) " & _
            "AND (ContactIsActive = @ContactIsActive)"

        Using oConnection As New SqlConnection(gConnectionString)
            Dim oCommand As New SqlCommand(strSELECTCommand, oConnection)
            oConnection.Open()
            With oCommand
                ' A Nothing code leaves the parameter without a value, and SqlClient then fails
                ' the query.
                .Parameters.AddWithValue("@ContactCode", strCode).Value = strCode
                ' The True only sets the parameter type to a Boolean (bit). The value actually
                ' sent is blnIsActive.
                .Parameters.AddWithValue("@ContactIsActive", True).Value = blnIsActive
            End With

            Dim oReader As SqlDataReader = oCommand.ExecuteReader()
            ' If several rows match, the last row read wins. Without an ORDER BY, which row that
            ' is is not fixed.
            While oReader.Read
                mlngID = CType(oReader(0), Long)
            End While
            oReader.Close()
            oConnection.Close()
            Return mlngID

        End Using

    End Function

    ''' <summary>
    ''' Turns a caller's sort text into an ORDER BY list that names only known xContacts columns, so
    ''' free text never reaches the SQL. For example, "xContacts.ContactLastName desc,
    ''' [contactfirstname]" becomes "[ContactLastName] DESC, [ContactFirstName] ASC". Any unknown
    ''' column, unknown direction or extra word throws ArgumentException.
    ''' </summary>
    Private Shared Function BuildOrderBy(ByVal strOrderBy As String) As String

        ' This list must stay in step with the SELECT column lists in this class. A column left
        ' out here cannot be sorted on, even though it is returned.
        Dim astrColumns() As String = {"ContactID", "ContactCode", "ContactPosition", "ContactFirstName", "ContactLastName", "ContactInitials", "ContactPhone1", "ContactPhone2", "ContactMobile", "ContactFax", "ContactEmail", "ContactNote", "ContactIsActive", "SalutationID", "CompanyID", "DepartmentID", "ContactPicture", "PaymentTypeID", "ContactEmployeeNumber", "ContactEmployeeCode"}
        Dim lstrTerms As New List(Of String)

        ' Nothing is treated as an empty string. An empty string, or an empty term from a trailing
        ' or doubled comma, splits into zero parts and throws below. A sort is therefore always
        ' required here.
        For Each strTerm As String In If(strOrderBy, String.Empty).Split(","c)
            Dim astrParts() As String = strTerm.Trim().Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then Throw New ArgumentException("Invalid ORDER BY term: " & strTerm)

            Dim strColumn As String = astrParts(0)
            ' The table prefix is removed before the brackets so that "[xContacts].[ContactID]"
            ' reduces to "[ContactID]" and then to "ContactID".
            If strColumn.StartsWith("[xContacts].", StringComparison.OrdinalIgnoreCase) Then
                strColumn = strColumn.Substring("[xContacts].".Length)
            ElseIf strColumn.StartsWith("xContacts.", StringComparison.OrdinalIgnoreCase) Then
                strColumn = strColumn.Substring("xContacts.".Length)
            End If
            ' The length test keeps "[]" from becoming an empty name. It is left as it is and then
            ' fails the column lookup.
            If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then strColumn = strColumn.Substring(1, strColumn.Length - 2)

            Dim strName As String = strColumn
            Dim strMatch As String = Array.Find(astrColumns, Function(s) String.Equals(s, strName, StringComparison.OrdinalIgnoreCase))
            If strMatch Is Nothing Then Throw New ArgumentException("Invalid ORDER BY column: " & astrParts(0))

            Dim strDirection As String = "ASC"
            If astrParts.Length = 2 Then
                If String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = "DESC"
                ElseIf Not String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) Then
                    Throw New ArgumentException("Invalid ORDER BY direction: " & astrParts(1))
                End If
            End If

            ' The canonical spelling from the column list is written out, not the caller's text.
            ' Brackets and casing in the output are therefore always the same.
            lstrTerms.Add("[" & strMatch & "] " & strDirection)
        Next

        Return Join(lstrTerms.ToArray, ", ")

    End Function

#End Region

End Class
