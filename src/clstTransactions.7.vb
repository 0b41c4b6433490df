' Builds and runs SQL against the tTransactions table and derives attendance actions from it. The
' select methods share one fixed column list, optionally add a WHERE clause built from
' caller-supplied SqlParameters (equality, or LIKE for string values), optionally append an ORDER
' BY checked by ValidOrderBy, and fill a DataSet table named "tTransactions". The Delete overloads
' remove rows by TransactionID, either on their own connection or on one the caller supplies, with
' or without a transaction. AutoInsert chooses the next transaction type from the contact's latest
' action found by GetLastAction and records it with the comment "Auto - Valid". CorrectAutoMode
' later looks for contacts with "Auto - Valid" rows and calls AutoSortTransactionType day by day;
' these routines all anchor their time windows on the configured "DayStart" value.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clstTransactions

#Region "Select"

    ''' <summary>
    '''   Retrieves a <see cref="DataSet" /> of <see cref="System.Data.DataTable" />(s) from the "tTransactions" table.
    ''' </summary>
    ''' <param name="strOrderBy">The <see cref="Column" /> to sort by.</param>
    ''' <param name="scConnection">A <see cref="SqlConnection" /> object.</param>
    ''' <param name="stTransaction">A <see cref="SqlTransaction" /> object.</param>
    ''' <param name="aspParams">An <see cref="Array" /> of <see cref="SqlParameter" /> objects, containing all search parameters.</param>
    ''' <returns>A <see cref="DataSet" /> of <see cref="System.Data.DataTable" />(s).</returns>
    ''' <remarks>If any <paramref name="aspParams" /> have been specified, the resultant <see cref="System.Data.DataTable" />(s) will contain only those records which match the specified <paramref name="aspParams" />.</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter()) As DataSet
        ' The caller's connection must already be open and belong to stTransaction, because the
        ' command below is enlisted in that transaction.
        Try
            Dim aWhere As New List(Of String)
            Dim strSQL As String = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], " & _
             "[TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID], " & _
             "[TransactionsIsSent] FROM [tTransactions]"

            ' Each parameter name minus its '@' is used as the column name, so "@ContactID"
            ' becomes "[ContactID] = @ContactID". A name that is not a tTransactions column
            ' therefore fails in SQL Server, and a name without '@' is rejected here before any
            ' SQL runs.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") _
                Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim("@") strips '@' from both ends of the name, so the bracketed column name
                ' never carries the marker.
                aWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next spParam

            ' Conditions are joined with AND. With no parameters there is no WHERE, so every row
            ' is returned. With @ContactID and @TransactionIsActive the text becomes "WHERE
            ' [ContactID] = @ContactID AND [TransactionIsActive] = @TransactionIsActive".
            If aWhere.Count > 0 Then strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")
            ' ORDER BY text cannot be passed as a parameter, so it is concatenated only after
            ' ValidOrderBy accepts it, for example "[TransactionDate] DESC, ContactID".
            strSQL &= " ORDER BY " & ValidOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The same SqlParameter objects are attached, so their names line up with the
                ' placeholders generated above.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New DataSet
                    ' The result is stored in a table named "tTransactions". That table is present
                    ' but empty when nothing matches.
                    sdaAdapter.Fill(dsDataSet, "tTransactions")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged rather than wrapped, so it keeps its own
            ' type for whoever handles the abort.
            Throw
        Catch ex As Exception
            ' Every other failure, including the ApplicationException for a missing '@', is
            ' wrapped again, and the original is kept as the inner exception.
            Throw New ApplicationException("clstTransactions.GetDataSet: Error retrieving data from table ""tTransactions"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Works like GetDataSetSort without an ORDER BY, so row order is whatever the server returns.
    ''' String-valued parameters become LIKE tests, so the caller supplies any wildcards, such as
    ''' "Auto%".
    ''' </summary>
    Friend Shared Function GetDataSetLike( _
     ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
     ByVal ParamArray aspParams As SqlParameter()) As DataSet
        Try
            Dim aWhere As New List(Of String)
            Dim strSQL As String = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], " & _
             "[TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID], " & _
             "[TransactionsIsSent] FROM [tTransactions]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") _
                Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The branch depends on the runtime type of Value, not on SqlDbType. A DBNull or
                ' numeric value takes the '=' branch even when the parameter is declared as a text
                ' type.
                If TypeOf spParam.Value Is String _
                Then aWhere.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName) _
                Else aWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next spParam

            If aWhere.Count > 0 Then strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New DataSet
                    sdaAdapter.Fill(dsDataSet, "tTransactions")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstTransactions.GetDataSet: Error retrieving data from table ""tTransactions"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE or equality filter of GetDataSetLike with the validated ORDER BY of
    ''' GetDataSetSort. An invalid sort string throws before the query runs.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
     ByVal ParamArray aspParams As SqlParameter()) As DataSet
        Try
            Dim aWhere As New List(Of String)
            Dim strSQL As String = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], " & _
             "[TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID], " & _
             "[TransactionsIsSent] FROM [tTransactions]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") _
                Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String _
                Then aWhere.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName) _
                Else aWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next spParam

            If aWhere.Count > 0 Then strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")
            strSQL &= " ORDER BY " & ValidOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New DataSet
                    sdaAdapter.Fill(dsDataSet, "tTransactions")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstTransactions.GetDataSet: Error retrieving data from table ""tTransactions"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''   Retrieves a <see cref="DataSet" /> of <see cref="System.Data.DataTable" />(s) from the "tTransactions" table.
    ''' </summary>
    ''' <param name="scConnection">A <see cref="SqlConnection" /> object.</param>
    ''' <param name="stTransaction">A <see cref="SqlTransaction" /> object.</param>
    ''' <param name="guidTransactionID">A <see cref="Guid" /> containing the value of the <see cref="Column" /> to search by.</param>
    ''' <returns>A <see cref="DataSet" /> of <see cref="System.Data.DataTable" />(s).</returns>
    ''' <remarks>This is an internal  function: to call this, you must pass a <see cref="SqlTransaction" /> object.</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidTransactionID As Guid) As DataSet
        ' Looks up rows by a single TransactionID. The resulting table is empty when no row has
        ' that Guid.
        Try

            '' Select the record from the database
            Dim strSQL As String = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], [TransactionDate], [TransactionComment], " & _
             "[TransactionIsImported], [ContactID], [AbsentTypeID], [TransactionsIsSent] FROM [tTransactions] WHERE [TransactionID] = @TransactionID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' AddWithValue infers a uniqueidentifier parameter from the Guid, so no type needs
                ' to be set.
                scCommand.Parameters.AddWithValue("@TransactionID", guidTransactionID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New DataSet
                    sdaAdapter.Fill(dsDataSet, "tTransactions")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstTransactions.GetDataSet: Error retrieving data from table ""tTransactions"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same query as GetDataSet(Guid). The two differ only in the method name placed in
    ''' the error message.
    ''' </summary>
    Friend Shared Function GetRecord( _
     ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
     ByVal guidTransactionID As Guid) As DataSet
        Try
            Dim strSQL As String = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], " & _
             "[TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID], " & _
             "[TransactionsIsSent] FROM [tTransactions] WHERE [TransactionID] = @TransactionID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddWithValue("@TransactionID", guidTransactionID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New DataSet
                    sdaAdapter.Fill(dsDataSet, "tTransactions")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstTransactions.GetRecord: Error retrieving data from table ""tTransactions"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same equality-only WHERE building as GetDataSetSort but without ordering. Despite
    ''' the name, it returns every matching row, not just one.
    ''' </summary>
    Friend Shared Function GetRecord( _
     ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
     ByVal ParamArray aspParams As SqlParameter()) As DataSet
        Try
            Dim aWhere As New List(Of String)
            Dim strSQL As String = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], " & _
             "[TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID], " & _
             "[TransactionsIsSent] FROM [tTransactions]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") _
                Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Every condition here is '=', even for string values. Wildcard characters in a
                ' value are therefore matched literally.
                aWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next spParam

            If aWhere.Count > 0 Then strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New DataSet
                    sdaAdapter.Fill(dsDataSet, "tTransactions")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstTransactions.GetRecord: Error retrieving data from table ""tTransactions"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The LIKE variant of GetRecord: string values use LIKE and other values use '='. It has the
    ''' same all-rows result when no parameters are given.
    ''' </summary>
    Friend Shared Function GetRecordLike( _
     ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
     ByVal ParamArray aspParams As SqlParameter()) As DataSet
        Try
            Dim aWhere As New List(Of String)
            Dim strSQL As String = "SELECT [TransactionID], [TransactionDateTime], [TransactionTypeID], [TransactionIsActive], " & _
             "[TransactionDate], [TransactionComment], [TransactionIsImported], [ContactID], [AbsentTypeID], " & _
             "[TransactionsIsSent] FROM [tTransactions]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") _
                Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String _
                Then aWhere.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName) _
                Else aWhere.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next spParam

            If aWhere.Count > 0 Then strSQL &= " WHERE " & Join(aWhere.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New DataSet
                    sdaAdapter.Fill(dsDataSet, "tTransactions")
                    Return dsDataSet
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstTransactions.GetRecord: Error retrieving data from table ""tTransactions"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "Delete"

    ''' <summary>
    ''' Opens its own connection from gConnectionString, so the delete runs outside any caller
    ''' transaction and takes effect at once. An ID with no matching row is not an error, because
    ''' the affected-row count is ignored.
    ''' </summary>
    Friend Shared Sub Delete(ByVal guidTransactionID As System.Guid)
        Try

            ' Delete the record from the database
            Dim strSQL As String = "DELETE FROM [tTransactions] WHERE [TransactionID] = @TransactionID"

            Using scConnection As New SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.AddWithValue("@TransactionID", guidTransactionID)
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstTransactions.Delete: Error deleting data from table ""tTransactions"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    '''   Deletes a record from the "tTransactions" table.
    ''' </summary>
    ''' <param name="scConnection">A <see cref="SqlConnection" /> object.</param>
    ''' <param name="guidTransactionID">A <see cref="Guid" /> containing the value of the <see cref="Column" /> to search by.</param>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal guidTransactionID As System.Guid)
        ' Uses the caller's connection, which must already be open. If that connection has a
        ' pending local transaction, SqlCommand refuses to execute a command that has no
        ' Transaction set, so callers in a transaction must use the overload below.
        Try

            ' Delete the record from the database
            Dim strSQL As String = "DELETE FROM [tTransactions] WHERE [TransactionID] = @TransactionID"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddWithValue("@TransactionID", guidTransactionID)
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstTransactions.Delete: Error deleting data from table ""tTransactions"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    '''   Deletes a record from the "tTransactions" table.
    ''' </summary>
    ''' <param name="scConnection">A <see cref="SqlConnection" /> object.</param>
    ''' <param name="stTransaction">A <see cref="SqlTransaction" /> object.</param>
    ''' <param name="guidTransactionID">A <see cref="Guid" /> containing the value of the <see cref="Column" /> to search by.</param>
    ''' <remarks>This is an internal function: To call this, you must pass a <see cref="SqlTransaction" /> object.</remarks>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidTransactionID As System.Guid)
        ' The delete joins stTransaction, so it is undone if the caller rolls that transaction
        ' back.
        Try

            ' Delete the record from the database
            Dim strSQL As String = "DELETE FROM [tTransactions] WHERE [TransactionID] = @TransactionID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.Parameters.AddWithValue("@TransactionID", guidTransactionID)
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clstTransactions.Delete: Error deleting data from table ""tTransactions"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Additional Functions"

    ''' <summary>
    '''   WORKAROUND FUNCTION
    '''   Determines if any attendance mangers have failed to change back to manual mode and changes them.
    ''' </summary>
    Friend Shared Sub CorrectAutoMode()

        ' Takes no parameters and returns nothing. All of its work happens through
        ' AutoSortTransactionType calls for each contact and day found below.
        Dim dsTemp As New DataSet

        ' The string is yesterday's date plus the configured DayStart time, converted to a Date
        ' implicitly under the current culture, so the dd/MM/yyyy text must match that culture's
        ' day-first order. If it is now 14:00 on day T and DayStart is "06:00:00", dtStartDate
        ' becomes T-1 at 06:00.
        Dim dtStartDate As Date = Format(Now.AddDays(-1), "dd/MM/yyyy") & " " & _
                                  clstConfiguration.GetValue("DayStart")

        ' The window runs from 30 days before dtStartDate plus one second up to dtStartDate, for
        ' example T-31 06:00:01 to T-1 06:00:00. GROUP BY yields each ContactID once, in ascending
        ' order.
        Dim strSQL As String = "SELECT ContactID FROM tTransactions WHERE " & _
                               "(TransactionDateTime BETWEEN CONVERT(DATETIME, '" & _
                               Format(dtStartDate.AddDays(-30).AddSeconds(1), "yyyy-MM-dd HH:mm:ss") & _
                               "', 102) AND CONVERT(DATETIME, '" & _
                               Format(dtStartDate, "yyyy-MM-dd HH:mm:ss") & _
                               "', 102)) AND (TransactionIsActive = @TransactionIsActive) AND (TransactionComment = @TransactionComment)" & _
                               "GROUP BY ContactID ORDER BY ContactID"

        Using scConnection As New SqlConnection(gConnectionString)
            Dim scCommand As New SqlCommand(strSQL, scConnection)
            scConnection.Open()
            With scCommand
                .Parameters.AddWithValue("@TransactionComment", "Auto - Valid").Value = "Auto - Valid"
                .Parameters.AddWithValue("@TransactionIsActive", True).Value = True
            End With
            Dim sdaAdapter As New SqlDataAdapter(scCommand)
            ' The DataSet starts empty, so the "Contact" table filled here is Tables(0), which the
            ' loop below reads.
            sdaAdapter.Fill(dsTemp, "Contact")
            scConnection.Close()
        End Using

        Dim varContactID As Long
        Dim vartFirstDate As Date
        Dim strFirstDate As String
        Dim intDifference As Integer

        For intCount As Integer = 0 To (dsTemp.Tables(0).Rows.Count - 1)

            ' ContactID is converted implicitly to Long for GetStartDate and
            ' AutoSortTransactionType.
            varContactID = dsTemp.Tables(0).Rows(intCount)("ContactID")

            ' dtStartDate is reassigned inside the inner loop. From the second contact on, this
            ' call receives the last day processed for the previous contact, not the value
            ' computed before the loop.
            strFirstDate = GetStartDate(dtStartDate, varContactID)

            ' An empty result from GetStartDate skips the contact entirely.
            If Not String.IsNullOrEmpty(strFirstDate) Then

                ' If GetStartDate returns day D, these two steps give D-1 at DayStart plus one
                ' second. The time part of the returned string is discarded by the date-only
                ' format.
                vartFirstDate = Format(CDate(strFirstDate), "dd/MM/yyyy") & " " & _
                                clstConfiguration.GetValue("DayStart")
                vartFirstDate = vartFirstDate.AddDays(-1).AddSeconds(1)

                ' DateDiff with DateInterval.Day counts calendar-day boundaries, and the week
                ' arguments do not affect that count. If vartFirstDate falls on T-3, the target is
                ' T+1, the result is 4, and the loop runs five times, for T-3 through T+1.
                intDifference = CType(DateDiff(DateInterval.Day, vartFirstDate, Now.AddDays(1), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1), Integer)
                ' Long gaps are capped. The start is moved to DayStart 17 days ago plus one
                ' second, and the 16 iterations for 0 to 15 cover T-17 through T-2.
                If intDifference >= 15 Then
                    intDifference = 15
                    vartFirstDate = Format(Now.AddDays(-17), "dd/MM/yyyy") & " " & _
                                    clstConfiguration.GetValue("DayStart")
                    vartFirstDate = vartFirstDate.AddSeconds(1)
                End If

                ' After the cap the upper bound cannot be exceeded, so this test only rejects a
                ' negative difference, meaning a first date later than tomorrow.
                If intDifference >= 0 And intDifference <= 50 Then

                    For intLoop As Integer = 0 To intDifference

                        ' Each iteration rebuilds DayStart on the next day. Formatting only the
                        ' date drops the extra second added earlier, and the loop is inclusive, so
                        ' AutoSortTransactionType is called intDifference + 1 times.
                        dtStartDate = Format(vartFirstDate.AddDays(intLoop), "dd/MM/yyyy") & _
                                     " " & clstConfiguration.GetValue("DayStart")

                        'Check for existing sort actions
                        AutoSortTransactionType(varContactID, dtStartDate)

                    Next

                End If

            End If

        Next intCount

    End Sub

    ''' <summary>
    '''   Automatically inserts the next type of <see cref="clstTransactions" /> for a specified <see cref="clstxContacts" /> into the system and database. 
    ''' </summary>
    ''' <param name="strContactCode">The code of the <see cref="clstxContacts" /> to insert a new transaction for.</param>
    ''' <returns>A <see cref="String" /> of the new transaction type entered into the system.</returns>
    ''' <remarks>This procedure is intended for the use of Auto Mode</remarks>
    Friend Shared Function AutoInsert(ByVal strContactCode As String) As String

        ' A non-positive ID is treated as an unknown code and handled by the Else branch.
        Dim lngContactID As Long = clsxContacts.GetID(strContactCode, True)
        Dim strLastAction, strAction As String
        Dim lngTransactionTypeID As Long

        ' The Select below toggles each Start action to its matching End and each End back to its
        ' Start. Any other description, including the empty string GetLastAction returns when
        ' nothing lies in its window, starts a new shift.
        If lngContactID > 0 Then
            strLastAction = GetLastAction(lngContactID)

            Select Case strLastAction
                Case "Start Shift"
                    lngTransactionTypeID = clstTransactionTypes.GetID("End Shift")

                    ' Ending a shift looks up the contact's on-site row and marks it as left now.
                    ' The ID is converted to Decimal for clstContactOnSite.Update.
                    Dim lngContactOnSiteID As Long = clstContactOnSite.GetID(lngContactID)

                    '' Update the contact to say they are no longer on the site
                    clstContactOnSite.Update(CType(lngContactOnSiteID, Decimal), _
                        New SqlParameter("@ContactOnSiteLeftSiteDate", Now), _
                        New SqlParameter("@ContactOnSiteIsOnSite", False))

                    strAction = "End Shift"
                Case "End Shift"
                    lngTransactionTypeID = clstTransactionTypes.GetID("Start Shift")

                    '' Update the contact to say they are onsite
                    clstContactOnSite.Insert(Now(), lngContactID, True, True)

                    strAction = "Start Shift"
                Case "Start Break"
                    lngTransactionTypeID = clstTransactionTypes.GetID("End Break")
                    strAction = "End Break"
                Case "End Break"
                    lngTransactionTypeID = clstTransactionTypes.GetID("Start Break")
                    strAction = "Start Break"
                Case "Start Job"
                    lngTransactionTypeID = clstTransactionTypes.GetID("End Job")
                    strAction = "End Job"
                Case "End Job"
                    lngTransactionTypeID = clstTransactionTypes.GetID("Start Job")
                    strAction = "Start Job"
                Case Else
                    lngTransactionTypeID = clstTransactionTypes.GetID("Start Shift")

                    '' Update the contact to say they are onsite
                    clstContactOnSite.Insert(Now(), lngContactID, True, True)

                    strAction = "Start Shift"
            End Select

            ' The new row uses Now for both the date-time and the date, is active and not
            ' imported, and carries the comment "Auto - Valid", which is the value CorrectAutoMode
            ' selects on.
            Insert(Now(), lngTransactionTypeID, True, Now(), "Auto - Valid", False, lngContactID, Nothing, Nothing)
        Else

            ' An unknown code writes nothing and reports this text to the caller instead of an
            ' action.
            strAction = "Error - Invalid Code"

        End If

        Return strAction
    End Function

    ''' <summary>
    ''' Returns the description of the contact's latest transaction from DayStart yesterday plus one
    ''' second up to ten minutes from now. At 10:00 on day T with DayStart "06:00:00", the window
    ''' runs from T-1 06:00:01 to T 10:10:00. It returns "" when no row falls in the window.
    ''' </summary>
    Friend Shared Function GetLastAction(ByVal lngContactID As Long) As String

        Dim strAction As String = ""
        Dim dtStartDate As Date = Format(Now, "dd/MM/yyyy") & " " & clstConfiguration.GetValue("DayStart")
        dtStartDate = dtStartDate.AddDays(-1).AddSeconds(1)

        Dim strSQL As String = "SELECT TOP (1) tTransactionTypes.TransactionTypeDescription " & _
                               "FROM tTransactions INNER JOIN tTransactionTypes " & _
                               "ON tTransactions.TransactionTypeID = tTransactionTypes.TransactionTypeID " & _
                               "WHERE(tTransactions.ContactID = @ContactID) AND " & _
                               "(tTransactions.TransactionDateTime BETWEEN CONVERT(DATETIME, '" & _
                               Format(dtStartDate, "yyyy-MM-dd HH:mm:ss") & _
                               "', 102) AND CONVERT(DATETIME, '" & _
                               Format(Now.AddMinutes(10), "yyyy-MM-dd HH:mm:ss") & _
                               "', 102)) ORDER BY tTransactions.TransactionDateTime DESC"

        Using scConnection As New SqlConnection(gConnectionString)
            Dim scCommand As New SqlCommand(strSQL, scConnection)
            scConnection.Open()
            With scCommand
                ' Only the ContactID is parameterised. Both window bounds are formatted into the
                ' SQL text as yyyy-MM-dd HH:mm:ss.
                .Parameters.AddWithValue("@ContactID", lngContactID).Value = lngContactID
            End With
            Dim rReader As SqlDataReader = scCommand.ExecuteReader
            ' TOP (1) with a descending sort returns at most the newest row, so this loop assigns
            ' at most once.
            While rReader.Read
                strAction = rReader(0)
            End While
            rReader.Close()
            scConnection.Close()
        End Using

        Return strAction

    End Function

    ''' <summary>
    ''' Splits the sort text on commas and checks each term on its own. A term must be a plain word
    ''' or a bracketed name (with no ']' inside), optionally dot-qualified and followed by ASC or
    ''' DESC, with surrounding spaces allowed.
    ''' </summary>
    Private Shared Function ValidOrderBy(ByVal strOrderBy As String) As String
        For Each strTerm As String In strOrderBy.Split(","c)
            ' "[TransactionDate] DESC, ContactID" passes. "ContactID; DELETE" fails on the
            ' semicolon. An empty string splits into one empty term, which fails because at least
            ' one name is required.
            If Not Regex.IsMatch(strTerm, "^\s*(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))*(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase) _
            Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        Next strTerm
        ' The text is returned unchanged, so it is spliced into the SQL exactly as the caller
        ' wrote it.
        Return strOrderBy
    End Function

#End Region

End Class
