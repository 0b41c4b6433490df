Option Strict On
Option Explicit On

Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clstLeave
   '  columns of table that may be used for sorting
   Private Shared ReadOnly astrLeaveSortColumns() As String = {"LeaveID", "AbsentTypeID", "LeaveDescription", "LeaveStartDate", "LeaveEndDate", "LeaveIsApprove", "LeaveIsActive", "LeaveIsRejected", "LeaveResponseNote", "ContactID", "LeaveApproveBy", "LeaveIsSentToMYOB", "LeaveTotalHours", "LeaveSentToMYOBDate", "LeaveIsSent", "LeaveIsAllDay"}

   '  build order by list from column names with optional ASC / DESC
   Private Shared Function GetLeaveOrderBy(ByVal strOrderBy As String) As String
      ' Turns a caller's sort list into an ORDER BY list whose column names come only from
      ' astrLeaveSortColumns. For example, "leavestartdate desc, [ContactID]" gives
      ' "[LeaveStartDate] DESC, [ContactID]".
      Dim lstTerms As New List(Of String)

      ' An empty string is not caught here. It fails below as an invalid sort term, because
      ' splitting it yields one blank term.
      If strOrderBy Is Nothing Then
         Throw New ApplicationException("Sort order missing.")
      End If

      ' Each comma-separated term must hold a column and at most one direction, so a trailing
      ' comma or "a,,b" also throws.
      For Each strTerm As String In strOrderBy.Split(","c)
         ' Any run of spaces, tabs or line breaks separates the column from its direction.
         Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)

         If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
            Throw New ApplicationException("Invalid sort term: " & strTerm)
         End If

         Dim strColumn As String = astrParts(0)
         ' Brackets are dropped only when both are present, so "[LeaveID" is looked up as typed
         ' and rejected.
         If strColumn.Length >= 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
            strColumn = strColumn.Substring(1, strColumn.Length - 2)
         End If

         ' The lookup ignores case. strMatch holds the listed spelling, so the output uses the
         ' list's casing whatever the caller typed.
         Dim strMatch As String = Array.Find(astrLeaveSortColumns, Function(s As String) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
         If strMatch Is Nothing Then
            Throw New ApplicationException("Invalid sort column: " & astrParts(0))
         End If

         ' The name is re-bracketed from the list entry, never from the caller's text.
         Dim strResult As String = "[" & strMatch & "]"
         If astrParts.Length = 2 Then
            If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
               ' The direction is upper-cased. A term with no direction sorts ascending in SQL
               ' Server.
               strResult &= " " & astrParts(1).ToUpperInvariant()
            Else
               Throw New ApplicationException("Invalid sort direction: " & astrParts(1))
            End If
         End If

         lstTerms.Add(strResult)
      Next

      Return String.Join(", ", lstTerms)
   End Function

   ' parameterized
   Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataRow
      ' Returns the first row where every parameter's column equals its value, or Nothing when no
      ' row matches. Each parameter name doubles as a column, so "@ContactID" becomes "[ContactID]
      ' = @ContactID". With no parameters there is no WHERE clause and the whole table is read.
      Dim drReturn As DataRow = Nothing  '  return value of this function
      Dim strCommand As String           '  sql statement
      Dim scCommand As SqlCommand        '  sql command object
      Dim sdaAdapter As SqlDataAdapter   '  sql data adapter
      Dim dtTable As DataTable           '  table 

      ' Fill opens scConnection if it is closed and closes it again afterwards; an already open
      ' connection is left open. If the connection has a pending transaction, stTransaction must
      ' be that transaction or SqlClient refuses to run the command.
      Try
         Dim strWhere As New List(Of String)

         ' There is no ORDER BY, so when several rows match, which one comes first is not defined
         ' by SQL Server.
         strCommand = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave]"

         For Each paramValue As SqlParameter In aspParams
            ' The leading '@' is required because the same name serves as the SQL placeholder and,
            ' once stripped, as the column name.
            If Not (paramValue.ParameterName.StartsWith("@")) Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + paramValue.ParameterName)
            End If

            ' Trim removes '@' from both ends of the name. Several parameters are joined with AND
            ' below.
            strWhere.Add("[" & paramValue.ParameterName.Trim(New Char() {"@"c}) & "] = " & paramValue.ParameterName)
         Next	'  For Each paramValue As SqlParameter In aspParams

         If strWhere.Count > 0 Then
            strCommand &= " WHERE " & Join(strWhere.ToArray, " AND ")
         End If

         '  create sql command object
         scCommand = New SqlCommand(strCommand, scConnection, stTransaction)

         ' The command, adapter and table are disposed when these blocks are left, whether
         ' normally or by an exception.
         Using scCommand

            '  add parameters
            scCommand.Parameters.AddRange(aspParams)

            '  create data adapter
            sdaAdapter = New SqlDataAdapter(scCommand)

            Using sdaAdapter

               '  create new table
               dtTable = New DataTable("tLeave")

               Using dtTable
                  '  fill table via data adapter
                  sdaAdapter.Fill(dtTable)

                  '  make sure at least one row is found
                  If dtTable.Rows.Count > 0 Then

                     '  get the first row
                     drReturn = dtTable.Rows(0)

                  End If

               End Using

            End Using

         End Using

      Catch exIgnore As System.Threading.ThreadAbortException
         ' This is rethrown as is, so a thread abort is not wrapped in the ApplicationException
         ' below.
         Throw

      Catch exAny As Exception
         ' Every other failure reaches the caller as an ApplicationException, with the original
         ' exception as InnerException. That includes the parameter-name check above.
         Throw New ApplicationException("clstLeave.GetDataRow: Error retrieving data from table ""tLeave"": " & exAny.Message, exAny)
      Finally
         '  no code in finally block
      End Try

      Return drReturn

   End Function
   ' parameterized
   Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataRow
      ' Works like the parameterized GetDataRow, but string values are compared with LIKE. The
      ' caller must put any % or _ wildcards into the value; a string without them matches only
      ' the exact text.
      Dim drReturn As DataRow = Nothing  '  return value of this function
      Dim strCommand As String           '  sql statement
      Dim scCommand As SqlCommand        '  sql command object
      Dim sdaAdapter As SqlDataAdapter   '  sql data adapter
      Dim dtTable As DataTable           '  table 

      Try
         Dim strWhere As New List(Of String)

         strCommand = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave]"

         For Each paramValue As SqlParameter In aspParams
            If Not (paramValue.ParameterName.StartsWith("@")) Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + paramValue.ParameterName)
            End If

            ' The operator follows the runtime type of Value, not SqlDbType. A DBNull value takes
            ' "=", which matches no rows under the default ANSI_NULLS setting.
            If TypeOf paramValue.Value Is String Then
               strWhere.Add("[" & paramValue.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & paramValue.ParameterName)
            Else
               strWhere.Add("[" & paramValue.ParameterName.Trim(New Char() {"@"c}) & "] = " & paramValue.ParameterName)
            End If
         Next	'  For Each paramValue As SqlParameter In aspParams

         If strWhere.Count > 0 Then
            strCommand &= " WHERE " & Join(strWhere.ToArray, " AND ")
         End If

         '  create sql command object
         scCommand = New SqlCommand(strCommand, scConnection, stTransaction)

         Using scCommand

            '  add parameters
            scCommand.Parameters.AddRange(aspParams)

            '  create data adapter
            sdaAdapter = New SqlDataAdapter(scCommand)

            Using sdaAdapter

               '  create new table
               dtTable = New DataTable("tLeave")

               Using dtTable
                  '  fill table via data adapter
                  sdaAdapter.Fill(dtTable)

                  '  make sure at least one row is found
                  If dtTable.Rows.Count > 0 Then

                     '  get the first row
                     drReturn = dtTable.Rows(0)

                  End If

               End Using

            End Using

         End Using

      Catch exIgnore As System.Threading.ThreadAbortException
         Throw

      Catch exAny As Exception
         Throw New ApplicationException("clstLeave.GetDataRow: Error retrieving data from table ""tLeave"": " & exAny.Message, exAny)
      Finally
         '  no code in finally block
      End Try

      Return drReturn

   End Function
   '  retrieve one row of table based on primary key
   Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal decLeaveID As Decimal) As DataRow
      ' Reads by LeaveID and returns Nothing when no row has that value. As above, the first row
      ' is taken if several match.
      Dim drReturn As DataRow = Nothing  '  return value of this function
      Dim strCommand As String           '  sql statement
      Dim scCommand As SqlCommand        '  sql command object
      Dim sdaAdapter As SqlDataAdapter   '  sql data adapter
      Dim dtTable As DataTable           '  table 

      Try
         strCommand = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave] WHERE [LeaveID] = @LeaveID"

         '  create sql command object
         scCommand = New SqlCommand(strCommand, scConnection, stTransaction)

         Using scCommand

            '  add parameters
            scCommand.Parameters.AddWithValue("@LeaveID", decLeaveID)

            '  create data adapter
            sdaAdapter = New SqlDataAdapter(scCommand)

            Using sdaAdapter

               '  create new table
               dtTable = New DataTable("tLeave")

               Using dtTable
                  '  fill table via data adapter
                  sdaAdapter.Fill(dtTable)

                  '  make sure at least one row is found
                  If dtTable.Rows.Count > 0 Then

                     '  get the first row
                     drReturn = dtTable.Rows(0)

                  End If

               End Using

            End Using

         End Using

      Catch exIgnore As System.Threading.ThreadAbortException
         Throw

      Catch exAny As Exception
         Throw New ApplicationException("clstLeave.GetDataRow: Error retrieving data from table ""tLeave"": " & exAny.Message, exAny)
      Finally
         '  no code in finally block
      End Try

      Return drReturn

   End Function
   '  retrieve all rows of table
   Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As DataTable
      ' Returns the whole table, unfiltered and in no set order. When the table holds no rows the
      ' result is an empty DataTable, not Nothing.
      Dim dtReturn As DataTable          '  return value of this function
      Dim strCommand As String           '  sql statement
      Dim scCommand As SqlCommand        '  sql command object
      Dim sdaAdapter As SqlDataAdapter   '  sql data adapter

      Try
         strCommand = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave]"

         '  create sql command object
         scCommand = New SqlCommand(strCommand, scConnection, stTransaction)

         Using scCommand

            '  create data adapter
            sdaAdapter = New SqlDataAdapter(scCommand)

            Using sdaAdapter

               '  create new table
               dtReturn = New DataTable("tLeave")

               '  fill table via data adapter
               sdaAdapter.Fill(dtReturn)

            End Using

         End Using

      Catch exIgnore As System.Threading.ThreadAbortException
         Throw

      Catch exAny As Exception
         Throw New ApplicationException("clstLeave.GetDataTable: Error retrieving data from table ""tLeave"": " & exAny.Message, exAny)
      Finally
         '  no code in finally block
      End Try

      Return dtReturn

   End Function
   '  retrieve all rows of table
   Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As DataTable
      ' Returns the whole table sorted by strOrderBy. GetLeaveOrderBy defines the accepted form,
      ' and Nothing or an empty list throws.
      Dim dtReturn As DataTable          '  return value of this function
      Dim strCommand As String           '  sql statement
      Dim scCommand As SqlCommand        '  sql command object
      Dim sdaAdapter As SqlDataAdapter   '  sql data adapter

      Try
         ' The ORDER BY list is built inside the Try, so a rejected sort list reaches the caller
         ' wrapped in an ApplicationException.
         strCommand = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave] ORDER BY " & GetLeaveOrderBy(strOrderBy)

         '  create sql command object
         scCommand = New SqlCommand(strCommand, scConnection, stTransaction)

         Using scCommand

            '  create data adapter
            sdaAdapter = New SqlDataAdapter(scCommand)

            Using sdaAdapter

               '  create new table
               dtReturn = New DataTable("tLeave")

               '  fill table via data adapter
               sdaAdapter.Fill(dtReturn)

            End Using

         End Using

      Catch exIgnore As System.Threading.ThreadAbortException
         Throw

      Catch exAny As Exception
         Throw New ApplicationException("clstLeave.GetDataTable: Error retrieving data from table ""tLeave"": " & exAny.Message, exAny)
      Finally
         '  no code in finally block
      End Try

      Return dtReturn

   End Function
   ' parameterized
   Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataTable
      ' Returns all rows where every parameter's column equals its value, as an empty table when
      ' none match. With no parameters every row is returned.
      Dim dtReturn As DataTable          '  return value of this function
      Dim strCommand As String           '  sql statement
      Dim scCommand As SqlCommand        '  sql command object
      Dim sdaAdapter As SqlDataAdapter   '  sql data adapter

      Try
         Dim strWhere As New List(Of String)

         strCommand = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave]"

         For Each paramValue As SqlParameter In aspParams
            If Not (paramValue.ParameterName.StartsWith("@")) Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + paramValue.ParameterName)
            End If

            strWhere.Add("[" & paramValue.ParameterName.Trim(New Char() {"@"c}) & "] = " & paramValue.ParameterName)
         Next	'  For Each paramValue As SqlParameter In aspParams

         If strWhere.Count > 0 Then
            strCommand &= " WHERE " & Join(strWhere.ToArray, " AND ")
         End If

         '  create sql command object
         scCommand = New SqlCommand(strCommand, scConnection, stTransaction)

         Using scCommand

            '  add parameters
            scCommand.Parameters.AddRange(aspParams)

            '  create data adapter
            sdaAdapter = New SqlDataAdapter(scCommand)

            Using sdaAdapter

               '  create new table
               dtReturn = New DataTable("tLeave")

               '  fill table via data adapter
               sdaAdapter.Fill(dtReturn)

            End Using

         End Using

      Catch exIgnore As System.Threading.ThreadAbortException
         Throw

      Catch exAny As Exception
         Throw New ApplicationException("clstLeave.GetDataTable: Error retrieving data from table ""tLeave"": " & exAny.Message, exAny)
      Finally
         '  no code in finally block
      End Try

      Return dtReturn

   End Function
   ' parameterized
   Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataTable
      ' Filters by equality like the parameterized GetDataTable, then sorts by strOrderBy.
      Dim dtReturn As DataTable          '  return value of this function
      Dim strCommand As String           '  sql statement
      Dim scCommand As SqlCommand        '  sql command object
      Dim sdaAdapter As SqlDataAdapter   '  sql data adapter

      Try
         Dim strWhere As New List(Of String)

         strCommand = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave]"

         For Each paramValue As SqlParameter In aspParams
            If Not (paramValue.ParameterName.StartsWith("@")) Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + paramValue.ParameterName)
            End If

            strWhere.Add("[" & paramValue.ParameterName.Trim(New Char() {"@"c}) & "] = " & paramValue.ParameterName)
         Next	'  For Each paramValue As SqlParameter In aspParams

         If strWhere.Count > 0 Then
            strCommand &= " WHERE " & Join(strWhere.ToArray, " AND ")
         End If

         ' ORDER BY must follow the WHERE clause, so it is appended only after the filter is
         ' complete.
         strCommand &= " ORDER BY " & GetLeaveOrderBy(strOrderBy)

         '  create sql command object
         scCommand = New SqlCommand(strCommand, scConnection, stTransaction)

         Using scCommand

            '  add parameters
            scCommand.Parameters.AddRange(aspParams)

            '  create data adapter
            sdaAdapter = New SqlDataAdapter(scCommand)

            Using sdaAdapter

               '  create new table
               dtReturn = New DataTable("tLeave")

               '  fill table via data adapter
               sdaAdapter.Fill(dtReturn)

            End Using

         End Using

      Catch exIgnore As System.Threading.ThreadAbortException
         Throw

      Catch exAny As Exception
         Throw New ApplicationException("clstLeave.GetDataTable: Error retrieving data from table ""tLeave"": " & exAny.Message, exAny)
      Finally
         '  no code in finally block
      End Try

      Return dtReturn

   End Function
   ' parameterized
   Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataTable
      ' Returns all matching rows. String values match with LIKE and other values with "=", as in
      ' GetDataRowLike.
      Dim dtReturn As DataTable          '  return value of this function
      Dim strCommand As String           '  sql statement
      Dim scCommand As SqlCommand        '  sql command object
      Dim sdaAdapter As SqlDataAdapter   '  sql data adapter

      Try
         Dim strWhere As New List(Of String)

         strCommand = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave]"

         For Each paramValue As SqlParameter In aspParams
            If Not (paramValue.ParameterName.StartsWith("@")) Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + paramValue.ParameterName)
            End If

            If TypeOf paramValue.Value Is String Then
               strWhere.Add("[" & paramValue.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & paramValue.ParameterName)
            Else
               strWhere.Add("[" & paramValue.ParameterName.Trim(New Char() {"@"c}) & "] = " & paramValue.ParameterName)
            End If
         Next	'  For Each paramValue As SqlParameter In aspParams

         If strWhere.Count > 0 Then
            strCommand &= " WHERE " & Join(strWhere.ToArray, " AND ")
         End If

         '  create sql command object
         scCommand = New SqlCommand(strCommand, scConnection, stTransaction)

         Using scCommand

            '  add parameters
            scCommand.Parameters.AddRange(aspParams)

            '  create data adapter
            sdaAdapter = New SqlDataAdapter(scCommand)

            Using sdaAdapter

               '  create new table
               dtReturn = New DataTable("tLeave")

               '  fill table via data adapter
               sdaAdapter.Fill(dtReturn)

            End Using

         End Using

      Catch exIgnore As System.Threading.ThreadAbortException
         Throw

      Catch exAny As Exception
         Throw New ApplicationException("clstLeave.GetDataTable: Error retrieving data from table ""tLeave"": " & exAny.Message, exAny)
      Finally
         '  no code in finally block
      End Try

      Return dtReturn

   End Function
   ' parameterized
   Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As DataTable
      ' Combines the LIKE filter of GetDataTableLike with the validated sort of GetLeaveOrderBy.
      Dim dtReturn As DataTable          '  return value of this function
      Dim strCommand As String           '  sql statement
      Dim scCommand As SqlCommand        '  sql command object
      Dim sdaAdapter As SqlDataAdapter   '  sql data adapter

      Try
         Dim strWhere As New List(Of String)

         strCommand = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave]"

         For Each paramValue As SqlParameter In aspParams
            If Not (paramValue.ParameterName.StartsWith("@")) Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + paramValue.ParameterName)
            End If

            If TypeOf paramValue.Value Is String Then
               strWhere.Add("[" & paramValue.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & paramValue.ParameterName)
            Else
               strWhere.Add("[" & paramValue.ParameterName.Trim(New Char() {"@"c}) & "] = " & paramValue.ParameterName)
            End If
         Next	'  For Each paramValue As SqlParameter In aspParams

         If strWhere.Count > 0 Then
            strCommand &= " WHERE " & Join(strWhere.ToArray, " AND ")
         End If

         ' The sort list is checked only after every parameter has passed the '@' check.
         strCommand &= " ORDER BY " & GetLeaveOrderBy(strOrderBy)

         '  create sql command object
         scCommand = New SqlCommand(strCommand, scConnection, stTransaction)

         Using scCommand

            '  add parameters
            scCommand.Parameters.AddRange(aspParams)

            '  create data adapter
            sdaAdapter = New SqlDataAdapter(scCommand)

            Using sdaAdapter

               '  create new table
               dtReturn = New DataTable("tLeave")

               '  fill table via data adapter
               sdaAdapter.Fill(dtReturn)

            End Using

         End Using

      Catch exIgnore As System.Threading.ThreadAbortException
         Throw

      Catch exAny As Exception
         Throw New ApplicationException("clstLeave.GetDataTable: Error retrieving data from table ""tLeave"": " & exAny.Message, exAny)
      Finally
         '  no code in finally block
      End Try

      Return dtReturn

   End Function
   '  retrieve one row of table based on primary key
   Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal decLeaveID As Decimal) As DataTable
      ' Returns the rows whose LeaveID equals decLeaveID as a table. The table is empty when none
      ' match.
      Dim dtReturn As DataTable          '  return value of this function
      Dim strCommand As String           '  sql statement
      Dim scCommand As SqlCommand        '  sql command object
      Dim sdaAdapter As SqlDataAdapter   '  sql data adapter

      Try
         strCommand = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave] WHERE [LeaveID] = @LeaveID"

         '  create sql command object
         scCommand = New SqlCommand(strCommand, scConnection, stTransaction)

         Using scCommand

            '  add parameters
            scCommand.Parameters.AddWithValue("@LeaveID", decLeaveID)

            '  create data adapter
            sdaAdapter = New SqlDataAdapter(scCommand)

            Using sdaAdapter

               '  create new table
               dtReturn = New DataTable("tLeave")

               '  fill table via data adapter
               sdaAdapter.Fill(dtReturn)

            End Using

         End Using

      Catch exIgnore As System.Threading.ThreadAbortException
         Throw

      Catch exAny As Exception
         Throw New ApplicationException("clstLeave.GetDataTable: Error retrieving data from table ""tLeave"": " & exAny.Message, exAny)
      Finally
         '  no code in finally block
      End Try

      Return dtReturn

   End Function
   '  retrieve one row of table based on primary key
   Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal decLeaveID As Decimal) As DataTable
      ' Applies the same LeaveID filter, ordered by strOrderBy.
      Dim dtReturn As DataTable          '  return value of this function
      Dim strCommand As String           '  sql statement
      Dim scCommand As SqlCommand        '  sql command object
      Dim sdaAdapter As SqlDataAdapter   '  sql data adapter

      Try
         ' The ORDER BY is appended after the WHERE clause, in the order SQL Server requires.
         strCommand = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave] WHERE [LeaveID] = @LeaveID ORDER BY " & GetLeaveOrderBy(strOrderBy)

         '  create sql command object
         scCommand = New SqlCommand(strCommand, scConnection, stTransaction)

         Using scCommand

            '  add parameters
            scCommand.Parameters.AddWithValue("@LeaveID", decLeaveID)

            '  create data adapter
            sdaAdapter = New SqlDataAdapter(scCommand)

            Using sdaAdapter

               '  create new table
               dtReturn = New DataTable("tLeave")

               '  fill table via data adapter
               sdaAdapter.Fill(dtReturn)

            End Using

         End Using

      Catch exIgnore As System.Threading.ThreadAbortException
         Throw

      Catch exAny As Exception
         Throw New ApplicationException("clstLeave.GetDataTable: Error retrieving data from table ""tLeave"": " & exAny.Message, exAny)
      Finally
         '  no code in finally block
      End Try

      Return dtReturn

   End Function
   '  retrieve all rows of table
   Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As DataSet
      ' Returns the whole table inside a new DataSet. The result table is named "tLeave", so
      ' callers can reach it as Tables("tLeave").
      Dim dsReturn As DataSet            '  return value of this function
      Dim strCommand As String           '  sql statement
      Dim scCommand As SqlCommand        '  sql command object
      Dim sdaAdapter As SqlDataAdapter   '  sql data adapter

      Try
         strCommand = "SELECT [LeaveID], [AbsentTypeID], [LeaveDescription], [LeaveStartDate], [LeaveEndDate], [LeaveIsApprove], [LeaveIsActive], [LeaveIsRejected], [LeaveResponseNote], [ContactID], [LeaveApproveBy], [LeaveIsSentToMYOB], [LeaveTotalHours], [LeaveSentToMYOBDate], [LeaveIsSent], [LeaveIsAllDay] FROM [tLeave]"

         '  create sql command object
         scCommand = New SqlCommand(strCommand, scConnection, stTransaction)

         Using scCommand

            '  create data adapter
            sdaAdapter = New SqlDataAdapter(scCommand)

            Using sdaAdapter

               '  create new dataset
               dsReturn = New DataSet

               '  fill dataset with one table via data adapter
               sdaAdapter.Fill(dsReturn, "tLeave")

            End Using

         End Using

      Catch exIgnore As System.Threading.ThreadAbortException
         Throw

      Catch exAny As Exception
         Throw New ApplicationException("clstLeave.GetDataSet: Error retrieving data from table ""tLeave"": " & exAny.Message, exAny)
      Finally
         '  no code in finally block
      End Try

      Return dsReturn

   End Function
End Class
