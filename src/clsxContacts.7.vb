' Reads rows of the xContacts table from SQL Server and hands them back as a single DataRow, a
' DataTable or a DataSet. Every method builds the same twenty-column SELECT from the column-name
' constants, then may add a WHERE clause and an ORDER BY clause. The WHERE clause comes either
' from a ContactID key or from caller-supplied SqlParameters, whose names double as column names.
' Each ORDER BY string must pass IsSafeOrderBy before it is appended. The query runs through a
' SqlDataAdapter on the caller's connection and optional transaction, and any failure except
' ThreadAbortException is rethrown as an ApplicationException that keeps the original as its inner
' exception.
Option Explicit On
Option Strict On

Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsxContacts

  '  Table and column names of xContacts
  Friend Const TABLE_NAME As String = "xContacts"
  Friend Const KEYCONTACTID As String = "ContactID"
  Friend Const KEYCONTACTCODE As String = "ContactCode"
  Friend Const KEYCONTACTPOSITION As String = "ContactPosition"
  Friend Const KEYCONTACTFIRSTNAME As String = "ContactFirstName"
  Friend Const KEYCONTACTLASTNAME As String = "ContactLastName"
  Friend Const KEYCONTACTINITIALS As String = "ContactInitials"
  Friend Const KEYCONTACTPHONE1 As String = "ContactPhone1"
  Friend Const KEYCONTACTPHONE2 As String = "ContactPhone2"
  Friend Const KEYCONTACTMOBILE As String = "ContactMobile"
  Friend Const KEYCONTACTFAX As String = "ContactFax"
  Friend Const KEYCONTACTEMAIL As String = "ContactEmail"
  Friend Const KEYCONTACTNOTE As String = "ContactNote"
  Friend Const KEYCONTACTISACTIVE As String = "ContactIsActive"
  Friend Const KEYSALUTATIONID As String = "SalutationID"
  Friend Const KEYCOMPANYID As String = "CompanyID"
  Friend Const KEYDEPARTMENTID As String = "DepartmentID"
  Friend Const KEYCONTACTPICTURE As String = "ContactPicture"
  Friend Const KEYPAYMENTTYPEID As String = "PaymentTypeID"
  Friend Const KEYCONTACTEMPLOYEENUMBER As String = "ContactEmployeeNumber"
  Friend Const KEYCONTACTEMPLOYEECODE As String = "ContactEmployeeCode"

  '  Allow only column names, brackets, dots, commas and sort directions in ORDER BY
  Private Shared Function IsSafeOrderBy(ByVal strOrderBy As String) As Boolean
    ' A Nothing order string is accepted without running the pattern. Each caller still appends it
    ' after " ORDER BY ".
    If strOrderBy Is Nothing Then
      Return True
    End If
    ' The pattern admits only a comma-separated list of column names (plain words or bracketed
    ' words, optionally joined by dots), each optionally followed by ASC or DESC, and the empty
    ' string also matches. For example, "[ContactLastName] DESC, [ContactFirstName]" passes,
    ' while "LEN(ContactLastName)" or a name followed by other words fails.
    Dim strItem As String = "(?:\[[\w\s]+\]|\w+)(?:\.(?:\[[\w\s]+\]|\w+))*(?:\s+(?:ASC|DESC))?"
    ' The ^ and $ anchors force the whole string to match rather than just a part of it, and
    ' IgnoreCase lets "asc" or "Desc" through as well. For example, "dbo.[Contact Note] asc"
    ' passes, because a bracketed part may hold spaces and parts may be joined by dots.
    ' "ContactCode; DROP" fails, because ";" fits neither a name nor a separator.
    Return Regex.IsMatch(strOrderBy, "^\s*(?:" + strItem + "\s*(?:,\s*" + strItem + "\s*)*)?$", RegexOptions.IgnoreCase)
  End Function

#Region "Get Data Row with Strongly-Typed Parameters"

  ''' ----------------------------------------------------------------------------
  ''' GetDataRow gets a value for each column of a single row of data
  ''' 
  ''' <param name="scConnection">Connection to server/database</param>
  ''' <param name="stTransaction">Transaction</param>
  ''' <param name="aspParams">
  ''' Field values are stored in parameters that are instances of a class inheriting from
  ''' <see cref="DbParameter"/>
  ''' </param>
  ''' 
  ''' <remarks>
  ''' This method creates a <c>WHERE</c> clause that detects values in text columns
  ''' required the <c>LIKE</c> operator rather than the <c>=</c> operator.
  ''' </remarks>
  ''' ----------------------------------------------------------------------------
  Friend Shared Function GetDataRowLike( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter _
    ) As DataRow

    ' The result stays Nothing when the query returns no rows, so callers must test for Nothing
    ' before reading columns.
    Dim drResult As DataRow = Nothing
    Try

      ' Holds one predicate per parameter. The predicates are later joined with AND, so a row must
      ' satisfy every parameter at once.
      Dim aList As New List(Of String)
      ' The column list is the same one used by every other method here, so a row from this method
      ' has the same shape as a row from the DataTable and DataSet methods.
      Dim sql As String = "SELECT " + _
          "[" + clsxContacts.KEYCONTACTID + "], " + _
          "[" + clsxContacts.KEYCONTACTCODE + "], " + _
          "[" + clsxContacts.KEYCONTACTPOSITION + "], " + _
          "[" + clsxContacts.KEYCONTACTFIRSTNAME + "], " + _
          "[" + clsxContacts.KEYCONTACTLASTNAME + "], " + _
          "[" + clsxContacts.KEYCONTACTINITIALS + "], " + _
          "[" + clsxContacts.KEYCONTACTPHONE1 + "], " + _
          "[" + clsxContacts.KEYCONTACTPHONE2 + "], " + _
          "[" + clsxContacts.KEYCONTACTMOBILE + "], " + _
          "[" + clsxContacts.KEYCONTACTFAX + "], " + _
          "[" + clsxContacts.KEYCONTACTEMAIL + "], " + _
          "[" + clsxContacts.KEYCONTACTNOTE + "], " + _
          "[" + clsxContacts.KEYCONTACTISACTIVE + "], " + _
          "[" + clsxContacts.KEYSALUTATIONID + "], " + _
          "[" + clsxContacts.KEYCOMPANYID + "], " + _
          "[" + clsxContacts.KEYDEPARTMENTID + "], " + _
          "[" + clsxContacts.KEYCONTACTPICTURE + "], " + _
          "[" + clsxContacts.KEYPAYMENTTYPEID + "], " + _
          "[" + clsxContacts.KEYCONTACTEMPLOYEENUMBER + "], " + _
          "[" + clsxContacts.KEYCONTACTEMPLOYEECODE + "] " + _
          "FROM [" + clsxContacts.TABLE_NAME + "]"

      '  Build WHERE clause if params were passed
      Dim aspParam As SqlParameter
      ' With no parameters the ParamArray is an empty array, so the loop adds nothing, no WHERE
      ' clause is written, and the first row of the whole table is returned.
      For Each aspParam In aspParams
        ' The text after the '@' becomes the bracketed column name, and the full name stays the
        ' placeholder. A name such as "@ContactCode" therefore yields "[ContactCode]" compared
        ' with @ContactCode, and the parameter name must match a real column name.
        If Not aspParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
                "Parameter name missing leading '@'. " + _
                 "Parameter: " + aspParam.ParameterName)
        End If

        ' The operator is chosen by the runtime type of Value, not by the parameter's DbType. A
        ' Value of DBNull.Value is not a String, so it takes the "=" branch, and under SQL
        ' Server's default ANSI_NULLS setting a comparison with NULL by "=" matches no rows.
        If TypeOf aspParam.Value Is String Then
          '  Allow for wildcard use in text values.
          aList.Add("[" + _
                    aspParam.ParameterName.Trim( _
                                New Char() {"@"c}) _
                      + "] LIKE " + aspParam.ParameterName)
        Else
          '  Use "=" with nonstring values
          '  Note "Like" works for values other than string
          aList.Add("[" + _
                    aspParam.ParameterName.Trim( _
                                New Char() {"@"c}) _
                      + "] = " + aspParam.ParameterName)
        End If
      Next
      ' When two parameters were given, for example "@ContactLastName" holding "Sm%" and
      ' "@CompanyID" holding 5, the clause reads "WHERE [ContactLastName] LIKE @ContactLastName
      ' AND [CompanyID] = @CompanyID". That matches company 5 contacts whose last name starts with
      ' "Sm".
      If aList.Count > 0 Then
        sql += " WHERE " + Join(aList.ToArray, " AND ")
      End If

      '  Collect results in a data table 
      Using scCommand As New SqlCommand(sql, scConnection, stTransaction)
        ' The caller's SqlParameter objects are attached to this command as they are. An instance
        ' still held by another command's parameter collection makes AddRange throw, and that
        ' error surfaces wrapped as an ApplicationException.
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Using dt As New DataTable("xContacts")
            ' Fill opens the connection if it is closed and closes it again afterwards. When
            ' stTransaction is not Nothing, the connection must already be open and the
            ' transaction must belong to it.
            sdaAdapter.Fill(dt)
            If dt.Rows.Count > 0 Then
              ' Only the first returned row is kept. Without an ORDER BY, which row comes first
              ' among several matches is left to the server.
              drResult = dt.Rows(0)
            End If
          End Using
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      ' ThreadAbortException is rethrown unchanged so that it keeps its own type instead of being
      ' wrapped by the general handler below.
      Throw
    Catch ex As Exception
      ' Every other failure, including the missing-'@' check above, reaches the caller as an
      ' ApplicationException. Its message names the table, and its InnerException holds the
      ' original error.
      Throw New ApplicationException( _
            "clsxContacts.GetDataRow: " + _
            "Error retrieving data from table """ + _
            clsxContacts.TABLE_NAME + """: " + _
            ex.Message, _
            ex)
    End Try
    ' Returns the first matching row, or Nothing if the query returned no rows.
    Return drResult
  End Function

#End Region

#Region "Get Data Row with Weakly-Typed Parameters"

  ''' ----------------------------------------------------------------------------
  ''' GetDataRow gets a value for each column of a single row of data
  '''   based on the value of the primary key field.
  ''' 
  ''' <param name="lngContactID">Key field value for result</param>
  ''' <param name="scConnection">Connection to server/database</param>
  ''' <param name="stTransaction">Transaction</param>
  ''' ----------------------------------------------------------------------------
  Friend Shared Function GetDataRow( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal lngContactID As Int64 _
    ) As DataRow

    Dim drResult As DataRow = Nothing
    Try

      ' The WHERE clause is fixed to the key column, so at most the rows with this ContactID are
      ' returned, and the first of them is kept.
      Dim sql As String = "SELECT " + _
          "[" + clsxContacts.KEYCONTACTID + "], " + _
          "[" + clsxContacts.KEYCONTACTCODE + "], " + _
          "[" + clsxContacts.KEYCONTACTPOSITION + "], " + _
          "[" + clsxContacts.KEYCONTACTFIRSTNAME + "], " + _
          "[" + clsxContacts.KEYCONTACTLASTNAME + "], " + _
          "[" + clsxContacts.KEYCONTACTINITIALS + "], " + _
          "[" + clsxContacts.KEYCONTACTPHONE1 + "], " + _
          "[" + clsxContacts.KEYCONTACTPHONE2 + "], " + _
          "[" + clsxContacts.KEYCONTACTMOBILE + "], " + _
          "[" + clsxContacts.KEYCONTACTFAX + "], " + _
          "[" + clsxContacts.KEYCONTACTEMAIL + "], " + _
          "[" + clsxContacts.KEYCONTACTNOTE + "], " + _
          "[" + clsxContacts.KEYCONTACTISACTIVE + "], " + _
          "[" + clsxContacts.KEYSALUTATIONID + "], " + _
          "[" + clsxContacts.KEYCOMPANYID + "], " + _
          "[" + clsxContacts.KEYDEPARTMENTID + "], " + _
          "[" + clsxContacts.KEYCONTACTPICTURE + "], " + _
          "[" + clsxContacts.KEYPAYMENTTYPEID + "], " + _
          "[" + clsxContacts.KEYCONTACTEMPLOYEENUMBER + "], " + _
          "[" + clsxContacts.KEYCONTACTEMPLOYEECODE + "] " + _
          "FROM [" + clsxContacts.TABLE_NAME + "] " + _
          "WHERE [" + clsxContacts.KEYCONTACTID + "] = @" + clsxContacts.KEYCONTACTID


      '  Collect results in a data table 
      Using scCommand As New SqlCommand(sql, scConnection, stTransaction)
        ' AddWithValue infers the SQL type from the Int64 argument, which maps to bigint. The
        ' placeholder name is built from the same constant used in the WHERE text, so the two
        ' always agree.
        scCommand.Parameters.AddWithValue("@" + clsxContacts.KEYCONTACTID, lngContactID)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          Using dt As New DataTable("xContacts")
            sdaAdapter.Fill(dt)
            If dt.Rows.Count > 0 Then
              ' A key that matches nothing leaves drResult as Nothing rather than raising an
              ' error.
              drResult = dt.Rows(0)
            End If
          End Using
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' Wraps connection, syntax and conversion errors alike, so callers tell them apart only
      ' through InnerException.
      Throw New ApplicationException( _
            "clsxContacts.GetDataRow: " + _
            "Error retrieving data from table """ + _
            clsxContacts.TABLE_NAME + """: " + _
            ex.Message, _
            ex)
    End Try
    Return drResult
  End Function

#End Region

#Region "Get Data Table with no parameters"

  ''' ----------------------------------------------------------------------------
  ''' GetDataTable gets all rows from the xContacts table
  '''   and places them in a <c>DataTable</c>.
  ''' 
  ''' <param name="scConnection">Connection to server/database</param>
  ''' <param name="stTransaction">Transaction</param>
  ''' ----------------------------------------------------------------------------
  Friend Shared Function GetDataTable( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction _
    ) As DataTable

    Dim dtResult As DataTable
    Try

      ' Without a WHERE clause the whole table is loaded into memory in one Fill call.
      Dim sql As String = "SELECT " + _
          "[" + clsxContacts.KEYCONTACTID + "], " + _
          "[" + clsxContacts.KEYCONTACTCODE + "], " + _
          "[" + clsxContacts.KEYCONTACTPOSITION + "], " + _
          "[" + clsxContacts.KEYCONTACTFIRSTNAME + "], " + _
          "[" + clsxContacts.KEYCONTACTLASTNAME + "], " + _
          "[" + clsxContacts.KEYCONTACTINITIALS + "], " + _
          "[" + clsxContacts.KEYCONTACTPHONE1 + "], " + _
          "[" + clsxContacts.KEYCONTACTPHONE2 + "], " + _
          "[" + clsxContacts.KEYCONTACTMOBILE + "], " + _
          "[" + clsxContacts.KEYCONTACTFAX + "], " + _
          "[" + clsxContacts.KEYCONTACTEMAIL + "], " + _
          "[" + clsxContacts.KEYCONTACTNOTE + "], " + _
          "[" + clsxContacts.KEYCONTACTISACTIVE + "], " + _
          "[" + clsxContacts.KEYSALUTATIONID + "], " + _
          "[" + clsxContacts.KEYCOMPANYID + "], " + _
          "[" + clsxContacts.KEYDEPARTMENTID + "], " + _
          "[" + clsxContacts.KEYCONTACTPICTURE + "], " + _
          "[" + clsxContacts.KEYPAYMENTTYPEID + "], " + _
          "[" + clsxContacts.KEYCONTACTEMPLOYEENUMBER + "], " + _
          "[" + clsxContacts.KEYCONTACTEMPLOYEECODE + "] " + _
          "FROM [" + clsxContacts.TABLE_NAME + "]"

      '  Collect results in a data table 
      Using scCommand As New SqlCommand(sql, scConnection, stTransaction)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          ' The DataTable is given the table's name, so a caller that later adds it to a DataSet
          ' can find it as "xContacts".
          dtResult = New DataTable("xContacts")
          ' An empty table still yields a DataTable with the selected columns and zero rows, never
          ' Nothing.
          sdaAdapter.Fill(dtResult)
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
            "clsxContacts.GetDataTable: " + _
            "Error retrieving data from table """ + _
            clsxContacts.TABLE_NAME + """: " + _
            ex.Message, _
            ex)
    End Try
    ' The table is created inside the Using blocks but not disposed by them, so it stays usable
    ' after they end.
    Return dtResult
  End Function

  ''' <summary>
  ''' Returns every row sorted by strOrderBy, a caller-supplied list of columns with optional ASC or
  ''' DESC.
  ''' </summary>
  Friend Shared Function GetDataTableSort( _
  ByVal strOrderBy As String, _
  ByVal scConnection As SqlConnection, _
  ByVal stTransaction As SqlTransaction) As DataTable

    Dim dtResult As DataTable
    Try

      ' The check runs inside the Try, so a rejected order string reaches the caller as an
      ' ApplicationException whose InnerException is this ArgumentException.
      If Not IsSafeOrderBy(strOrderBy) Then
        Throw New ArgumentException("Invalid ORDER BY clause: " + strOrderBy)
      End If

      ' The screened order string is appended as is after the FROM clause.
      Dim sql As String = "SELECT " + _
          "[" + clsxContacts.KEYCONTACTID + "], " + _
          "[" + clsxContacts.KEYCONTACTCODE + "], " + _
          "[" + clsxContacts.KEYCONTACTPOSITION + "], " + _
          "[" + clsxContacts.KEYCONTACTFIRSTNAME + "], " + _
          "[" + clsxContacts.KEYCONTACTLASTNAME + "], " + _
          "[" + clsxContacts.KEYCONTACTINITIALS + "], " + _
          "[" + clsxContacts.KEYCONTACTPHONE1 + "], " + _
          "[" + clsxContacts.KEYCONTACTPHONE2 + "], " + _
          "[" + clsxContacts.KEYCONTACTMOBILE + "], " + _
          "[" + clsxContacts.KEYCONTACTFAX + "], " + _
          "[" + clsxContacts.KEYCONTACTEMAIL + "], " + _
          "[" + clsxContacts.KEYCONTACTNOTE + "], " + _
          "[" + clsxContacts.KEYCONTACTISACTIVE + "], " + _
          "[" + clsxContacts.KEYSALUTATIONID + "], " + _
          "[" + clsxContacts.KEYCOMPANYID + "], " + _
          "[" + clsxContacts.KEYDEPARTMENTID + "], " + _
          "[" + clsxContacts.KEYCONTACTPICTURE + "], " + _
          "[" + clsxContacts.KEYPAYMENTTYPEID + "], " + _
          "[" + clsxContacts.KEYCONTACTEMPLOYEENUMBER + "], " + _
          "[" + clsxContacts.KEYCONTACTEMPLOYEECODE + "] " + _
          "FROM [" + clsxContacts.TABLE_NAME + "]" + _
          " ORDER BY " + strOrderBy

      '  Collect results in a data table 
      Using scCommand As New SqlCommand(sql, scConnection, stTransaction)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          dtResult = New DataTable("xContacts")
          ' The rows arrive in the order set by the ORDER BY clause, and Fill keeps that order in
          ' the DataTable.
          sdaAdapter.Fill(dtResult)
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
            "clsxContacts.GetDataTable: " + _
            "Error retrieving data from table """ + _
            clsxContacts.TABLE_NAME + """: " + _
            ex.Message, _
            ex)
    End Try
    Return dtResult
  End Function

#End Region

#Region "Get Data Table with Strongly-Typed Parameters"

  ''' ----------------------------------------------------------------------------
  ''' GetDataTable gets identified rows from the xContacts table
  '''   and places them in a <c>DataTable</c>
  ''' 
  ''' <param name="scConnection">Connection to server/database</param>
  ''' <param name="stTransaction">Transaction</param>
  ''' <param name="aspParams">
  ''' Field values stored in parameters that are instances of a class inheriting from
  ''' <see cref="DbParameter"/>
  ''' </param>
  ''' ----------------------------------------------------------------------------
  Friend Shared Function GetDataTable( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter _
    ) As DataTable

    ' Unlike the Like variants, this method compares every parameter with "=", so wildcard
    ' characters in a string value are matched literally.
    Dim dtResult As DataTable
    Try

      ' Collects one "column = @column" predicate per parameter. The predicates are joined with
      ' AND below.
      Dim aList As New List(Of String)
      Dim sql As String = "SELECT " + _
          "[" + clsxContacts.KEYCONTACTID + "], " + _
          "[" + clsxContacts.KEYCONTACTCODE + "], " + _
          "[" + clsxContacts.KEYCONTACTPOSITION + "], " + _
          "[" + clsxContacts.KEYCONTACTFIRSTNAME + "], " + _
          "[" + clsxContacts.KEYCONTACTLASTNAME + "], " + _
          "[" + clsxContacts.KEYCONTACTINITIALS + "], " + _
          "[" + clsxContacts.KEYCONTACTPHONE1 + "], " + _
          "[" + clsxContacts.KEYCONTACTPHONE2 + "], " + _
          "[" + clsxContacts.KEYCONTACTMOBILE + "], " + _
          "[" + clsxContacts.KEYCONTACTFAX + "], " + _
          "[" + clsxContacts.KEYCONTACTEMAIL + "], " + _
          "[" + clsxContacts.KEYCONTACTNOTE + "], " + _
          "[" + clsxContacts.KEYCONTACTISACTIVE + "], " + _
          "[" + clsxContacts.KEYSALUTATIONID + "], " + _
          "[" + clsxContacts.KEYCOMPANYID + "], " + _
          "[" + clsxContacts.KEYDEPARTMENTID + "], " + _
          "[" + clsxContacts.KEYCONTACTPICTURE + "], " + _
          "[" + clsxContacts.KEYPAYMENTTYPEID + "], " + _
          "[" + clsxContacts.KEYCONTACTEMPLOYEENUMBER + "], " + _
          "[" + clsxContacts.KEYCONTACTEMPLOYEECODE + "] " + _
          "FROM [" + clsxContacts.TABLE_NAME + "]"

      '  Build WHERE clause if params were passed
      Dim aspParam As SqlParameter
      ' An empty ParamArray produces no predicates, so the method then returns the whole table.
      For Each aspParam In aspParams
        ' The '@' prefix is required because the name minus that prefix is used as the column name
        ' in the WHERE text.
        If Not aspParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
                "Parameter name missing leading '@'. " + _
                 "Parameter: " + aspParam.ParameterName)
        End If

        '  Using equals operator for all values
        aList.Add("[" + aspParam.ParameterName.Trim(New Char() {"@"c}) + "] = " _
                  + aspParam.ParameterName)
      Next
      If aList.Count > 0 Then
        ' For "@ContactIsActive" holding True and "@DepartmentID" holding 3, the clause becomes
        ' "WHERE [ContactIsActive] = @ContactIsActive AND [DepartmentID] = @DepartmentID".
        sql += " WHERE " + Join(aList.ToArray, " AND ")
      End If

      '  Collect results in a data table 
      Using scCommand As New SqlCommand(sql, scConnection, stTransaction)
        ' The values travel as SQL parameters, so only the parameter names enter the SQL text and
        ' the values are not embedded in it.
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          dtResult = New DataTable("xContacts")
          sdaAdapter.Fill(dtResult)
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
            "clsxContacts.GetDataTable: " + _
            "Error retrieving data from table """ + _
            clsxContacts.TABLE_NAME + """: " + _
            ex.Message, _
            ex)
    End Try
    Return dtResult
  End Function

  ''' <summary>
  ''' Combines the equality filter of the ParamArray overload with a screened ORDER BY string.
  ''' </summary>
  Friend Shared Function GetDataTableSort( _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal ParamArray aspParams() As SqlParameter _
  ) As DataTable

    Dim dtResult As DataTable
    Try

      Dim aList As New List(Of String)
      Dim sql As String = "SELECT " + _
          "[" + clsxContacts.KEYCONTACTID + "], " + _
          "[" + clsxContacts.KEYCONTACTCODE + "], " + _
          "[" + clsxContacts.KEYCONTACTPOSITION + "], " + _
          "[" + clsxContacts.KEYCONTACTFIRSTNAME + "], " + _
          "[" + clsxContacts.KEYCONTACTLASTNAME + "], " + _
          "[" + clsxContacts.KEYCONTACTINITIALS + "], " + _
          "[" + clsxContacts.KEYCONTACTPHONE1 + "], " + _
          "[" + clsxContacts.KEYCONTACTPHONE2 + "], " + _
          "[" + clsxContacts.KEYCONTACTMOBILE + "], " + _
          "[" + clsxContacts.KEYCONTACTFAX + "], " + _
          "[" + clsxContacts.KEYCONTACTEMAIL + "], " + _
          "[" + clsxContacts.KEYCONTACTNOTE + "], " + _
          "[" + clsxContacts.KEYCONTACTISACTIVE + "], " + _
          "[" + clsxContacts.KEYSALUTATIONID + "], " + _
          "[" + clsxContacts.KEYCOMPANYID + "], " + _
          "[" + clsxContacts.KEYDEPARTMENTID + "], " + _
          "[" + clsxContacts.KEYCONTACTPICTURE + "], " + _
          "[" + clsxContacts.KEYPAYMENTTYPEID + "], " + _
          "[" + clsxContacts.KEYCONTACTEMPLOYEENUMBER + "], " + _
          "[" + clsxContacts.KEYCONTACTEMPLOYEECODE + "] " + _
          "FROM [" + clsxContacts.TABLE_NAME + "]"

      '  Build WHERE clause if params were passed
      Dim aspParam As SqlParameter
      For Each aspParam In aspParams
        If Not aspParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
                "Parameter name missing leading '@'. " + _
                 "Parameter: " + aspParam.ParameterName)
        End If

        '  Using equals operator for all values
        aList.Add("[" + aspParam.ParameterName.Trim(New Char() {"@"c}) + "] = " _
                  + aspParam.ParameterName)
      Next
      If aList.Count > 0 Then
        sql += " WHERE " + Join(aList.ToArray, " AND ")
      End If
      ' The order string is checked only after the parameter names. A bad parameter name is
      ' therefore reported before a bad order string, and both reach the caller as
      ' ApplicationException.
      If Not IsSafeOrderBy(strOrderBy) Then
        Throw New ArgumentException("Invalid ORDER BY clause: " + strOrderBy)
      End If
      ' ORDER BY must follow the WHERE clause in SQL, which is why it is appended only after the
      ' predicates are joined.
      sql += " ORDER BY " + strOrderBy

      '  Collect results in a data table 
      Using scCommand As New SqlCommand(sql, scConnection, stTransaction)
        ' The parameters are attached after the SQL text is complete. Their names must match the
        ' placeholders written into the WHERE clause.
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          dtResult = New DataTable("xContacts")
          sdaAdapter.Fill(dtResult)
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
            "clsxContacts.GetDataTable: " + _
            "Error retrieving data from table """ + _
            clsxContacts.TABLE_NAME + """: " + _
            ex.Message, _
            ex)
    End Try
    Return dtResult
  End Function

  ''' ----------------------------------------------------------------------------
  ''' GetDataTableLike gets identified rows from the xContacts table
  '''   and places them in a <c>DataTable</c>, using <c>LIKE</c> for text values
  ''' 
  ''' <param name="scConnection">Connection to server/database</param>
  ''' <param name="stTransaction">Transaction</param>
  ''' <param name="aspParams">
  ''' Field values stored in parameters that are instances of a class inheriting from
  ''' <see cref="DbParameter"/>
  ''' </param>
  ''' ----------------------------------------------------------------------------
  Friend Shared Function GetDataTableLike( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal ParamArray aspParams() As SqlParameter _
    ) As DataTable

    ' Filters like GetDataRowLike but returns every matching row in a DataTable instead of only
    ' the first.
    Dim dtResult As DataTable
    Try

      Dim aList As New List(Of String)
      Dim sql As String = "SELECT " + _
          "[" + clsxContacts.KEYCONTACTID + "], " + _
          "[" + clsxContacts.KEYCONTACTCODE + "], " + _
          "[" + clsxContacts.KEYCONTACTPOSITION + "], " + _
          "[" + clsxContacts.KEYCONTACTFIRSTNAME + "], " + _
          "[" + clsxContacts.KEYCONTACTLASTNAME + "], " + _
          "[" + clsxContacts.KEYCONTACTINITIALS + "], " + _
          "[" + clsxContacts.KEYCONTACTPHONE1 + "], " + _
          "[" + clsxContacts.KEYCONTACTPHONE2 + "], " + _
          "[" + clsxContacts.KEYCONTACTMOBILE + "], " + _
          "[" + clsxContacts.KEYCONTACTFAX + "], " + _
          "[" + clsxContacts.KEYCONTACTEMAIL + "], " + _
          "[" + clsxContacts.KEYCONTACTNOTE + "], " + _
          "[" + clsxContacts.KEYCONTACTISACTIVE + "], " + _
          "[" + clsxContacts.KEYSALUTATIONID + "], " + _
          "[" + clsxContacts.KEYCOMPANYID + "], " + _
          "[" + clsxContacts.KEYDEPARTMENTID + "], " + _
          "[" + clsxContacts.KEYCONTACTPICTURE + "], " + _
          "[" + clsxContacts.KEYPAYMENTTYPEID + "], " + _
          "[" + clsxContacts.KEYCONTACTEMPLOYEENUMBER + "], " + _
          "[" + clsxContacts.KEYCONTACTEMPLOYEECODE + "] " + _
          "FROM [" + clsxContacts.TABLE_NAME + "]"

      '  Build WHERE clause if params were passed
      Dim aspParam As SqlParameter
      For Each aspParam In aspParams
        If Not aspParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
                "Parameter name missing leading '@'. " + _
                 "Parameter: " + aspParam.ParameterName)
        End If

        ' String values get LIKE, so "%" and "_" in the value act as wildcards. For example,
        ' "@ContactEmail" holding "%@%" matches every contact with an "@" in the email column, and
        ' a string without wildcards matches like "=".
        If TypeOf aspParam.Value Is String Then
          '  Allow for wildcard use in text values.
          aList.Add("[" + _
                    aspParam.ParameterName.Trim( _
                                New Char() {"@"c}) _
                      + "] LIKE " + aspParam.ParameterName)
        Else
          '  Use "=" with nonstring values
          aList.Add("[" + _
                    aspParam.ParameterName.Trim( _
                                New Char() {"@"c}) _
                      + "] = " + aspParam.ParameterName)
        End If
      Next
      If aList.Count > 0 Then
        ' Mixed parameters give mixed operators in one clause, such as "[ContactFirstName] LIKE
        ' @ContactFirstName AND [CompanyID] = @CompanyID".
        sql += " WHERE " + Join(aList.ToArray, " AND ")
      End If

      '  Collect results in a data table 
      Using scCommand As New SqlCommand(sql, scConnection, stTransaction)
        ' The same parameter objects provide both the names in the WHERE text and the values sent
        ' to the server.
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          dtResult = New DataTable("xContacts")
          sdaAdapter.Fill(dtResult)
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
            "clsxContacts.GetDataTable: " + _
            "Error retrieving data from table """ + _
            clsxContacts.TABLE_NAME + """: " + _
            ex.Message, _
            ex)
    End Try
    Return dtResult
  End Function

  ''' <summary>
  ''' Same as GetDataTableLike but with the rows sorted by a screened ORDER BY string, which is
  ''' checked after the WHERE clause is built.
  ''' </summary>
  Friend Shared Function GetDataTableLikeSort( _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal ParamArray aspParams() As SqlParameter _
  ) As DataTable

    Dim dtResult As DataTable
    Try

      Dim aList As New List(Of String)
      Dim sql As String = "SELECT " + _
          "[" + clsxContacts.KEYCONTACTID + "], " + _
          "[" + clsxContacts.KEYCONTACTCODE + "], " + _
          "[" + clsxContacts.KEYCONTACTPOSITION + "], " + _
          "[" + clsxContacts.KEYCONTACTFIRSTNAME + "], " + _
          "[" + clsxContacts.KEYCONTACTLASTNAME + "], " + _
          "[" + clsxContacts.KEYCONTACTINITIALS + "], " + _
          "[" + clsxContacts.KEYCONTACTPHONE1 + "], " + _
          "[" + clsxContacts.KEYCONTACTPHONE2 + "], " + _
          "[" + clsxContacts.KEYCONTACTMOBILE + "], " + _
          "[" + clsxContacts.KEYCONTACTFAX + "], " + _
          "[" + clsxContacts.KEYCONTACTEMAIL + "], " + _
          "[" + clsxContacts.KEYCONTACTNOTE + "], " + _
          "[" + clsxContacts.KEYCONTACTISACTIVE + "], " + _
          "[" + clsxContacts.KEYSALUTATIONID + "], " + _
          "[" + clsxContacts.KEYCOMPANYID + "], " + _
          "[" + clsxContacts.KEYDEPARTMENTID + "], " + _
          "[" + clsxContacts.KEYCONTACTPICTURE + "], " + _
          "[" + clsxContacts.KEYPAYMENTTYPEID + "], " + _
          "[" + clsxContacts.KEYCONTACTEMPLOYEENUMBER + "], " + _
          "[" + clsxContacts.KEYCONTACTEMPLOYEECODE + "] " + _
          "FROM [" + clsxContacts.TABLE_NAME + "]"

      '  Build WHERE clause if params were passed
      Dim aspParam As SqlParameter
      For Each aspParam In aspParams
        If Not aspParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException( _
                "Parameter name missing leading '@'. " + _
                 "Parameter: " + aspParam.ParameterName)
        End If

        ' The LIKE-or-equals choice is made per parameter, using the same rule as
        ' GetDataTableLike.
        If TypeOf aspParam.Value Is String Then
          '  Allow for wildcard use in text values.
          aList.Add("[" + _
                    aspParam.ParameterName.Trim( _
                                New Char() {"@"c}) _
                      + "] LIKE " + aspParam.ParameterName)
        Else
          '  Use "=" with nonstring values
          aList.Add("[" + _
                    aspParam.ParameterName.Trim( _
                                New Char() {"@"c}) _
                      + "] = " + aspParam.ParameterName)
        End If
      Next
      If aList.Count > 0 Then
        sql += " WHERE " + Join(aList.ToArray, " AND ")
      End If
      ' A rejected order string aborts the call before any command is created, so nothing is sent
      ' to the server.
      If Not IsSafeOrderBy(strOrderBy) Then
        Throw New ArgumentException("Invalid ORDER BY clause: " + strOrderBy)
      End If
      ' For strOrderBy "ContactLastName, ContactFirstName", the query ends in "WHERE ... ORDER BY
      ' ContactLastName, ContactFirstName".
      sql += " ORDER BY " + strOrderBy

      '  Collect results in a data table 
      Using scCommand As New SqlCommand(sql, scConnection, stTransaction)
        scCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          dtResult = New DataTable("xContacts")
          ' Fill keeps the server's sorted order in the DataTable rows.
          sdaAdapter.Fill(dtResult)
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
            "clsxContacts.GetDataTable: " + _
            "Error retrieving data from table """ + _
            clsxContacts.TABLE_NAME + """: " + _
            ex.Message, _
            ex)
    End Try
    Return dtResult
  End Function

#End Region

#Region "Get Data Table with Weakly-Typed Parameters"

  ''' ----------------------------------------------------------------------------
  ''' GetDataTable gets identified xContacts rows
  '''   and places them in a <c>DataTable</c>
  ''' 
  ''' <param name="lngContactID">Key field value for result</param>
  ''' <param name="scConnection">Connection to server/database</param>
  ''' <param name="stTransaction">Transaction</param>
  ''' ----------------------------------------------------------------------------
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal lngContactID As Int64) As DataTable
    ' Returns a DataTable instead of a single row, so a caller gets zero or more rows for the key
    ' in the same shape as the other table methods.
    Dim dtResult As DataTable
    Try

      Dim sql As String = "SELECT " + _
          "[" + clsxContacts.KEYCONTACTID + "], " + _
          "[" + clsxContacts.KEYCONTACTCODE + "], " + _
          "[" + clsxContacts.KEYCONTACTPOSITION + "], " + _
          "[" + clsxContacts.KEYCONTACTFIRSTNAME + "], " + _
          "[" + clsxContacts.KEYCONTACTLASTNAME + "], " + _
          "[" + clsxContacts.KEYCONTACTINITIALS + "], " + _
          "[" + clsxContacts.KEYCONTACTPHONE1 + "], " + _
          "[" + clsxContacts.KEYCONTACTPHONE2 + "], " + _
          "[" + clsxContacts.KEYCONTACTMOBILE + "], " + _
          "[" + clsxContacts.KEYCONTACTFAX + "], " + _
          "[" + clsxContacts.KEYCONTACTEMAIL + "], " + _
          "[" + clsxContacts.KEYCONTACTNOTE + "], " + _
          "[" + clsxContacts.KEYCONTACTISACTIVE + "], " + _
          "[" + clsxContacts.KEYSALUTATIONID + "], " + _
          "[" + clsxContacts.KEYCOMPANYID + "], " + _
          "[" + clsxContacts.KEYDEPARTMENTID + "], " + _
          "[" + clsxContacts.KEYCONTACTPICTURE + "], " + _
          "[" + clsxContacts.KEYPAYMENTTYPEID + "], " + _
          "[" + clsxContacts.KEYCONTACTEMPLOYEENUMBER + "], " + _
          "[" + clsxContacts.KEYCONTACTEMPLOYEECODE + "] " + _
          "FROM [" + clsxContacts.TABLE_NAME + "] " + _
          "WHERE [" + clsxContacts.KEYCONTACTID + "] = @" + clsxContacts.KEYCONTACTID

      '  Collect results in a data table 
      Using scCommand As New SqlCommand(sql, scConnection, stTransaction)
        ' The parameter name must match "@ContactID" in the WHERE text. Both are built from
        ' KEYCONTACTID.
        scCommand.Parameters.AddWithValue("@" + clsxContacts.KEYCONTACTID, lngContactID)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          dtResult = New DataTable("xContacts")
          ' When no row has this key, the table comes back with its columns and zero rows.
          sdaAdapter.Fill(dtResult)
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
            "clsxContacts.GetDataTable: " + _
            "Error retrieving data from table """ + _
            clsxContacts.TABLE_NAME + """: " + _
            ex.Message, _
            ex)
    End Try
    Return dtResult
  End Function

  ''' <summary>
  ''' Key lookup with a screened ORDER BY appended after the WHERE clause. The check runs before the
  ''' SQL is built.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal lngContactID As Int64) As DataTable
    Dim dtResult As DataTable
    Try

      ' As in the other sort methods, a failed check is caught below and rethrown as an
      ' ApplicationException around this ArgumentException.
      If Not IsSafeOrderBy(strOrderBy) Then
        Throw New ArgumentException("Invalid ORDER BY clause: " + strOrderBy)
      End If

      Dim sql As String = "SELECT " + _
          "[" + clsxContacts.KEYCONTACTID + "], " + _
          "[" + clsxContacts.KEYCONTACTCODE + "], " + _
          "[" + clsxContacts.KEYCONTACTPOSITION + "], " + _
          "[" + clsxContacts.KEYCONTACTFIRSTNAME + "], " + _
          "[" + clsxContacts.KEYCONTACTLASTNAME + "], " + _
          "[" + clsxContacts.KEYCONTACTINITIALS + "], " + _
          "[" + clsxContacts.KEYCONTACTPHONE1 + "], " + _
          "[" + clsxContacts.KEYCONTACTPHONE2 + "], " + _
          "[" + clsxContacts.KEYCONTACTMOBILE + "], " + _
          "[" + clsxContacts.KEYCONTACTFAX + "], " + _
          "[" + clsxContacts.KEYCONTACTEMAIL + "], " + _
          "[" + clsxContacts.KEYCONTACTNOTE + "], " + _
          "[" + clsxContacts.KEYCONTACTISACTIVE + "], " + _
          "[" + clsxContacts.KEYSALUTATIONID + "], " + _
          "[" + clsxContacts.KEYCOMPANYID + "], " + _
          "[" + clsxContacts.KEYDEPARTMENTID + "], " + _
          "[" + clsxContacts.KEYCONTACTPICTURE + "], " + _
          "[" + clsxContacts.KEYPAYMENTTYPEID + "], " + _
          "[" + clsxContacts.KEYCONTACTEMPLOYEENUMBER + "], " + _
          "[" + clsxContacts.KEYCONTACTEMPLOYEECODE + "] " + _
          "FROM [" + clsxContacts.TABLE_NAME + "] " + _
          "WHERE [" + clsxContacts.KEYCONTACTID + "] = @" + clsxContacts.KEYCONTACTID + _
          " ORDER BY " + strOrderBy

      '  Collect results in a data table 
      Using scCommand As New SqlCommand(sql, scConnection, stTransaction)
        ' bigint is inferred from the Int64 argument, as in the other key lookups.
        scCommand.Parameters.AddWithValue("@" + clsxContacts.KEYCONTACTID, lngContactID)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          dtResult = New DataTable("xContacts")
          sdaAdapter.Fill(dtResult)
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
            "clsxContacts.GetDataTable: " + _
            "Error retrieving data from table """ + _
            clsxContacts.TABLE_NAME + """: " + _
            ex.Message, _
            ex)
    End Try
    Return dtResult
  End Function

#End Region

#Region "Get Data Set with no parameters"

  ''' ----------------------------------------------------------------------------
  ''' GetDataSet Gets all the rows from the xContacts table
  '''   and places them into a <c>DataSet</c> with a single <c>DataTable</c>
  ''' 
  ''' <param name="scConnection">Connection to server/database</param>
  ''' <param name="stTransaction">Transaction</param>
  ''' ----------------------------------------------------------------------------
  Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction) As DataSet
    ' Returns all rows inside a new DataSet instead of a bare DataTable.
    Dim dsResult As DataSet
    Try

      Dim sql As String = "SELECT " + _
          "[" + clsxContacts.KEYCONTACTID + "], " + _
          "[" + clsxContacts.KEYCONTACTCODE + "], " + _
          "[" + clsxContacts.KEYCONTACTPOSITION + "], " + _
          "[" + clsxContacts.KEYCONTACTFIRSTNAME + "], " + _
          "[" + clsxContacts.KEYCONTACTLASTNAME + "], " + _
          "[" + clsxContacts.KEYCONTACTINITIALS + "], " + _
          "[" + clsxContacts.KEYCONTACTPHONE1 + "], " + _
          "[" + clsxContacts.KEYCONTACTPHONE2 + "], " + _
          "[" + clsxContacts.KEYCONTACTMOBILE + "], " + _
          "[" + clsxContacts.KEYCONTACTFAX + "], " + _
          "[" + clsxContacts.KEYCONTACTEMAIL + "], " + _
          "[" + clsxContacts.KEYCONTACTNOTE + "], " + _
          "[" + clsxContacts.KEYCONTACTISACTIVE + "], " + _
          "[" + clsxContacts.KEYSALUTATIONID + "], " + _
          "[" + clsxContacts.KEYCOMPANYID + "], " + _
          "[" + clsxContacts.KEYDEPARTMENTID + "], " + _
          "[" + clsxContacts.KEYCONTACTPICTURE + "], " + _
          "[" + clsxContacts.KEYPAYMENTTYPEID + "], " + _
          "[" + clsxContacts.KEYCONTACTEMPLOYEENUMBER + "], " + _
          "[" + clsxContacts.KEYCONTACTEMPLOYEECODE + "] " + _
          "FROM [" + clsxContacts.TABLE_NAME + "]"

      '  Collect results in a data table 
      Using scCommand As New SqlCommand(sql, scConnection, stTransaction)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          ' A fresh DataSet is created on each call, so it holds only the table filled below.
          dsResult = New DataSet
          ' Fill creates a table in the DataSet named by TABLE_NAME, so callers read it as
          ' Tables(clsxContacts.TABLE_NAME), which is "xContacts".
          sdaAdapter.Fill(dsResult, clsxContacts.TABLE_NAME)
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' The message names GetDataSet, which lets a caller tell DataSet failures apart from
      ' DataTable failures by text.
      Throw New ApplicationException( _
            "clsxContacts.GetDataSet: " + _
            "Error retrieving data from table """ + _
            clsxContacts.TABLE_NAME + """: " + _
            ex.Message, _
            ex)
    End Try
    Return dsResult
  End Function

  ''' <summary>
  ''' DataSet form of the sorted full-table read: every row, ordered by a screened order string.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction) As DataSet
    Dim dsResult As DataSet
    Try

      ' The check comes before the SQL text is built, so a rejected string never reaches the
      ' server.
      If Not IsSafeOrderBy(strOrderBy) Then
        Throw New ArgumentException("Invalid ORDER BY clause: " + strOrderBy)
      End If

      Dim sql As String = "SELECT " + _
          "[" + clsxContacts.KEYCONTACTID + "], " + _
          "[" + clsxContacts.KEYCONTACTCODE + "], " + _
          "[" + clsxContacts.KEYCONTACTPOSITION + "], " + _
          "[" + clsxContacts.KEYCONTACTFIRSTNAME + "], " + _
          "[" + clsxContacts.KEYCONTACTLASTNAME + "], " + _
          "[" + clsxContacts.KEYCONTACTINITIALS + "], " + _
          "[" + clsxContacts.KEYCONTACTPHONE1 + "], " + _
          "[" + clsxContacts.KEYCONTACTPHONE2 + "], " + _
          "[" + clsxContacts.KEYCONTACTMOBILE + "], " + _
          "[" + clsxContacts.KEYCONTACTFAX + "], " + _
          "[" + clsxContacts.KEYCONTACTEMAIL + "], " + _
          "[" + clsxContacts.KEYCONTACTNOTE + "], " + _
          "[" + clsxContacts.KEYCONTACTISACTIVE + "], " + _
          "[" + clsxContacts.KEYSALUTATIONID + "], " + _
          "[" + clsxContacts.KEYCOMPANYID + "], " + _
          "[" + clsxContacts.KEYDEPARTMENTID + "], " + _
          "[" + clsxContacts.KEYCONTACTPICTURE + "], " + _
          "[" + clsxContacts.KEYPAYMENTTYPEID + "], " + _
          "[" + clsxContacts.KEYCONTACTEMPLOYEENUMBER + "], " + _
          "[" + clsxContacts.KEYCONTACTEMPLOYEECODE + "] " + _
          "FROM [" + clsxContacts.TABLE_NAME + "]" + _
          " ORDER BY " + strOrderBy

      '  Collect results in a data table 
      Using scCommand As New SqlCommand(sql, scConnection, stTransaction)
        Using sdaAdapter As New SqlDataAdapter(scCommand)
          dsResult = New DataSet
          ' The sorted rows fill a table named "xContacts" in the new DataSet, in server order.
          sdaAdapter.Fill(dsResult, clsxContacts.TABLE_NAME)
        End Using
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException( _
            "clsxContacts.GetDataSet: " + _
            "Error retrieving data from table """ + _
            clsxContacts.TABLE_NAME + """: " + _
            ex.Message, _
            ex)
    End Try
    ' The DataSet is returned undisposed and belongs to the caller.
    Return dsResult
  End Function

#End Region

End Class
