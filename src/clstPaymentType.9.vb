' Reads rows of the tPaymentType table from SQL Server as ADO.NET DataRow and DataTable objects.
' Every public method selects the same fixed column list, opens its own connection from
' mdlStartUp.gConnectionString, fills a DataTable through a SqlDataAdapter and closes the
' connection before returning. Filtering comes from caller-supplied SqlParameter objects whose
' names, minus the '@', double as column names; the "Like" variants compare string values with
' LIKE and other values with =. Sorting goes through BuildOrderBy, which accepts only known column
' names plus ASC or DESC. Every failure except a thread abort is rethrown as an
' ApplicationException naming the method and table, with the original exception as the inner
' exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clstPaymentType

#Region "Enumerations"

#End Region

#Region "GetDataRow methods"

    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As DataRow
        ' Stays Nothing when the query finds no rows; callers must test for Nothing rather than
        ' expect an exception.
        Dim drReturn As DataRow = Nothing
        ' Collects one condition per parameter; they are joined with AND, so a row must satisfy
        ' all of them.
        Dim lstWheres As New List(Of String)
        Dim strSQL As String
        Const THIS_METHOD As String = "clstPaymentType.GetDataRow"

        ' Everything below sits inside the Try, so the '@' check's own ApplicationException is
        ' also caught and wrapped by the generic handler further down.
        Try
            ' The column list here is the same as in every other query in this class and in
            ' BuildOrderBy's allowed names; adding a column means changing all of them.
            strSQL = _
                "SELECT " & _
                    "[PaymentTypeID], " & _
                    "[PaymentTypeDescription], " & _
                    "[PaymentTypeMYOBPayroll], " & _
                    "[PaymentTypeOthers], " & _
                    "[PaymentTypeNormalHours], " & _
                    "[PaymentTypeOneHalf], " & _
                    "[PaymentTypeTwo], " & _
                    "[PaymentTypeTwoHalf], " & _
                    "[PaymentTypeSatNormal], " & _
                    "[PaymentTypeSatOneHalf], " & _
                    "[PaymentTypeSatTwo], " & _
                    "[PaymentTypeSatTwoHalf], " & _
                    "[PaymentTypeSunNormal], " & _
                    "[PaymentTypeSunOneHalf], " & _
                    "[PaymentTypeSunTwo], " & _
                    "[PaymentTypeSunTwoHalf], " & _
                    "[PaymentTypePubNormal], " & _
                    "[PaymentTypePubOneHalf], " & _
                    "[PaymentTypePubTwo], " & _
                    "[PaymentTypePubTwoHalf], " & _
                    "[PaymentTypeFriNormal], " & _
                    "[PaymentTypeFriOneHalf], " & _
                    "[PaymentTypeFriTwo], " & _
                    "[PaymentTypeFriTwoHalf], " & _
                    "[PaymentTypeDefaultBreak], " & _
                    "[PaymentTypeBreakApply], " & _
                    "[PaymentTypeIsCompulsory], " & _
                    "[PaymentTypeSatDefaultBreak], " & _
                    "[PaymentTypeSatBreakApply], " & _
                    "[PaymentTypeSatIsCompulsory], " & _
                    "[PaymentTypeSunDefaultBreak], " & _
                    "[PaymentTypeSunBreakApply], " & _
                    "[PaymentTypeSunIsCompulsory], " & _
                    "[PaymentTypePubDefaultBreak], " & _
                    "[PaymentTypePubBreakApply], " & _
                    "[PaymentTypePubIsCompulsory], " & _
                    "[PaymentTypeFriDefaultBreak], " & _
                    "[PaymentTypeFriBreakApply], " & _
                    "[PaymentTypeFriIsCompulsory], " & _
                    "[PaymentTypeRDOIsActive], " & _
                    "[PaymentTypeSatExceptionIsActive] " & _
                "FROM " & _
                    "[tPaymentType]"

            ' Builds the WHERE conditions in parameter order, so "@A" then "@B" becomes "[A] ...
            ' @A AND [B] ... @B".
            For Each prm As SqlParameter In aspParams
                ' The name is used twice: bracketed and stripped of '@' as the column, and
                ' unchanged as the SQL placeholder, so it must start with '@' for the placeholder
                ' to be valid.
                If Not prm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                            prm.ParameterName)
                End If
                ' Only values whose runtime type is String get LIKE; the caller supplies any
                ' wildcards, e.g. value "Sat%" on "@PaymentTypeDescription" gives
                ' "[PaymentTypeDescription] LIKE @PaymentTypeDescription" and matches descriptions
                ' beginning with "Sat", while "Sat" alone matches only that text.
                If TypeOf prm.Value Is String Then
                    lstWheres.Add( _
                        "[" & _
                        prm.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & _
                        prm.ParameterName)
                Else
                    ' Numbers, booleans and DBNull land here; with SQL Server's default ANSI_NULLS
                    ' setting a DBNull value turns into "= NULL", which matches no rows.
                    lstWheres.Add( _
                        "[" & _
                        prm.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & _
                        prm.ParameterName)
                End If
            Next
            ' Omitted entirely when no parameters were given, so the query then reads the whole
            ' table.
            If lstWheres.Count > 0 Then strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")
            ' A fresh connection per call keeps no state in the class between calls; connection
            ' pooling in SqlClient makes repeated opens inexpensive.
            Using conMain As New SqlConnection(mdlStartUp.gConnectionString)
                conMain.Open()
                Using cmdMain As New SqlCommand(strSQL, conMain)
                    ' Attaches the caller's own parameter objects to this command so the
                    ' placeholders built above have values; a placeholder without a matching
                    ' parameter would fail at execution.
                    cmdMain.Parameters.AddRange(aspParams)
                    Using sdaMain As New SqlDataAdapter(cmdMain)
                        Using dt As New DataTable("tPaymentType")
                            sdaMain.Fill(dt)
                            ' Only the first row is kept even when several match; the table is
                            ' disposed at the end of this block but the row is still handed back.
                            If dt.Rows.Count > 0 Then drReturn = dt.Rows(0)
                        End Using
                    End Using
                End Using
                ' Closes explicitly before the Using block disposes the connection; Dispose would
                ' close it anyway.
                conMain.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Rethrows a thread abort unchanged so it is not wrapped like ordinary errors below.
            Throw
        Catch ex As Exception
            ' Wraps the failure with the method label and table name while keeping the original as
            ' InnerException; the '@' check's message and BuildOrderBy's "Invalid sort
            ' expression." reach callers this way.
            Throw New ApplicationException( _
                THIS_METHOD & _
                    ": Error retrieving data from table ""tPaymentType"": " & _
                    ex.Message, _
                ex)
        Finally

        End Try

        ' Reached only on success; any error has already left the method through a throw.
        Return drReturn
    End Function

    ''' <summary>
    ''' Fetches a single payment type by its ID, returning Nothing when no row has that ID.
    ''' </summary>
    Friend Shared Function GetDataRow( _
            ByVal decPaymentTypeID As Decimal _
                ) As DataRow

        Dim drReturn As DataRow = Nothing
        Dim strSQL As String
        Const THIS_METHOD As String = "clstPaymentType.GetDataRow"

        Try
            strSQL = _
                "SELECT " & _
                    "[PaymentTypeID], " & _
                    "[PaymentTypeDescription], " & _
                    "[PaymentTypeMYOBPayroll], " & _
                    "[PaymentTypeOthers], " & _
                    "[PaymentTypeNormalHours], " & _
                    "[PaymentTypeOneHalf], " & _
                    "[PaymentTypeTwo], " & _
                    "[PaymentTypeTwoHalf], " & _
                    "[PaymentTypeSatNormal], " & _
                    "[PaymentTypeSatOneHalf], " & _
                    "[PaymentTypeSatTwo], " & _
                    "[PaymentTypeSatTwoHalf], " & _
                    "[PaymentTypeSunNormal], " & _
                    "[PaymentTypeSunOneHalf], " & _
                    "[PaymentTypeSunTwo], " & _
                    "[PaymentTypeSunTwoHalf], " & _
                    "[PaymentTypePubNormal], " & _
                    "[PaymentTypePubOneHalf], " & _
                    "[PaymentTypePubTwo], " & _
                    "[PaymentTypePubTwoHalf], " & _
                    "[PaymentTypeFriNormal], " & _
                    "[PaymentTypeFriOneHalf], " & _
                    "[PaymentTypeFriTwo], " & _
                    "[PaymentTypeFriTwoHalf], " & _
                    "[PaymentTypeDefaultBreak], " & _
                    "[PaymentTypeBreakApply], " & _
                    "[PaymentTypeIsCompulsory], " & _
                    "[PaymentTypeSatDefaultBreak], " & _
                    "[PaymentTypeSatBreakApply], " & _
                    "[PaymentTypeSatIsCompulsory], " & _
                    "[PaymentTypeSunDefaultBreak], " & _
                    "[PaymentTypeSunBreakApply], " & _
                    "[PaymentTypeSunIsCompulsory], " & _
                    "[PaymentTypePubDefaultBreak], " & _
                    "[PaymentTypePubBreakApply], " & _
                    "[PaymentTypePubIsCompulsory], " & _
                    "[PaymentTypeFriDefaultBreak], " & _
                    "[PaymentTypeFriBreakApply], " & _
                    "[PaymentTypeFriIsCompulsory], " & _
                    "[PaymentTypeRDOIsActive], " & _
                    "[PaymentTypeSatExceptionIsActive] " & _
                "FROM " & _
                    "[tPaymentType] " & _
                "WHERE " & _
                    "[PaymentTypeID] = @PaymentTypeID"

            Using conMain As New SqlConnection(mdlStartUp.gConnectionString)
                conMain.Open()
                Using cmdMain As New SqlCommand(strSQL, conMain)
                    ' AddWithValue infers the parameter's SQL type from the Decimal argument, so
                    ' the comparison on [PaymentTypeID] is made as a decimal.
                    cmdMain.Parameters.AddWithValue("@PaymentTypeID", decPaymentTypeID)
                    Using sdaMain As New SqlDataAdapter(cmdMain)
                        Using dt As New DataTable("tPaymentType")
                            sdaMain.Fill(dt)
                            ' If the ID were not unique, only the first row returned would be
                            ' used.
                            If dt.Rows.Count > 0 Then drReturn = dt.Rows(0)
                        End Using
                    End Using
                End Using
                conMain.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                THIS_METHOD & _
                    ": Error retrieving data from table ""tPaymentType"": " & _
                    ex.Message, _
                ex)
        Finally

        End Try

        ' Nothing here means the ID was not found; a database error throws instead.
        Return drReturn
    End Function

#End Region

#Region "GetDataTable methods"

    ''' <summary>
    ''' Returns every row of the table, with no filter and no ORDER BY, so row order is whatever the
    ''' server produces.
    ''' </summary>
    Friend Shared Function GetDataTable() As DataTable
        Dim dtReturn As DataTable
        Dim strSQL As String
        Const THIS_METHOD As String = "clstPaymentType.GetDataTable"

        Try
            strSQL = _
                "SELECT " & _
                    "[PaymentTypeID], " & _
                    "[PaymentTypeDescription], " & _
                    "[PaymentTypeMYOBPayroll], " & _
                    "[PaymentTypeOthers], " & _
                    "[PaymentTypeNormalHours], " & _
                    "[PaymentTypeOneHalf], " & _
                    "[PaymentTypeTwo], " & _
                    "[PaymentTypeTwoHalf], " & _
                    "[PaymentTypeSatNormal], " & _
                    "[PaymentTypeSatOneHalf], " & _
                    "[PaymentTypeSatTwo], " & _
                    "[PaymentTypeSatTwoHalf], " & _
                    "[PaymentTypeSunNormal], " & _
                    "[PaymentTypeSunOneHalf], " & _
                    "[PaymentTypeSunTwo], " & _
                    "[PaymentTypeSunTwoHalf], " & _
                    "[PaymentTypePubNormal], " & _
                    "[PaymentTypePubOneHalf], " & _
                    "[PaymentTypePubTwo], " & _
                    "[PaymentTypePubTwoHalf], " & _
                    "[PaymentTypeFriNormal], " & _
                    "[PaymentTypeFriOneHalf], " & _
                    "[PaymentTypeFriTwo], " & _
                    "[PaymentTypeFriTwoHalf], " & _
                    "[PaymentTypeDefaultBreak], " & _
                    "[PaymentTypeBreakApply], " & _
                    "[PaymentTypeIsCompulsory], " & _
                    "[PaymentTypeSatDefaultBreak], " & _
                    "[PaymentTypeSatBreakApply], " & _
                    "[PaymentTypeSatIsCompulsory], " & _
                    "[PaymentTypeSunDefaultBreak], " & _
                    "[PaymentTypeSunBreakApply], " & _
                    "[PaymentTypeSunIsCompulsory], " & _
                    "[PaymentTypePubDefaultBreak], " & _
                    "[PaymentTypePubBreakApply], " & _
                    "[PaymentTypePubIsCompulsory], " & _
                    "[PaymentTypeFriDefaultBreak], " & _
                    "[PaymentTypeFriBreakApply], " & _
                    "[PaymentTypeFriIsCompulsory], " & _
                    "[PaymentTypeRDOIsActive], " & _
                    "[PaymentTypeSatExceptionIsActive] " & _
                "FROM " & _
                    "[tPaymentType]"

            Using conMain As New SqlConnection(mdlStartUp.gConnectionString)
                conMain.Open()
                Using cmdMain As New SqlCommand(strSQL, conMain)
                    Using sdaMain As New SqlDataAdapter(cmdMain)
                        ' Created inside the Try and returned only after Fill succeeds; a failure
                        ' throws before the table is returned.
                        dtReturn = New DataTable("tPaymentType")
                        sdaMain.Fill(dtReturn)
                    End Using
                End Using
                conMain.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                THIS_METHOD & _
                    ": Error retrieving data from table ""tPaymentType"": " & _
                    ex.Message, _
                ex)
        Finally

        End Try

        ' The table is not disposed here; the caller owns it.
        Return dtReturn
    End Function

    ''' <summary>
    ''' Returns every row sorted by the caller's expression, which BuildOrderBy validates and
    ''' rewrites before it is put into the SQL text.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String _
                ) As DataTable

        Dim dtReturn As DataTable
        Dim strSQL As String
        Const THIS_METHOD As String = "clstPaymentType.GetDataTable"

        Try
            ' Turns input such as "paymenttypedescription desc" into "[PaymentTypeDescription]
            ' DESC"; an empty or unknown expression throws here and is wrapped by the Catch below.
            strOrderBy = BuildOrderBy(strOrderBy)

            ' Only the rewritten expression from BuildOrderBy is concatenated after ORDER BY.
            strSQL = _
                "SELECT " & _
                    "[PaymentTypeID], " & _
                    "[PaymentTypeDescription], " & _
                    "[PaymentTypeMYOBPayroll], " & _
                    "[PaymentTypeOthers], " & _
                    "[PaymentTypeNormalHours], " & _
                    "[PaymentTypeOneHalf], " & _
                    "[PaymentTypeTwo], " & _
                    "[PaymentTypeTwoHalf], " & _
                    "[PaymentTypeSatNormal], " & _
                    "[PaymentTypeSatOneHalf], " & _
                    "[PaymentTypeSatTwo], " & _
                    "[PaymentTypeSatTwoHalf], " & _
                    "[PaymentTypeSunNormal], " & _
                    "[PaymentTypeSunOneHalf], " & _
                    "[PaymentTypeSunTwo], " & _
                    "[PaymentTypeSunTwoHalf], " & _
                    "[PaymentTypePubNormal], " & _
                    "[PaymentTypePubOneHalf], " & _
                    "[PaymentTypePubTwo], " & _
                    "[PaymentTypePubTwoHalf], " & _
                    "[PaymentTypeFriNormal], " & _
                    "[PaymentTypeFriOneHalf], " & _
                    "[PaymentTypeFriTwo], " & _
                    "[PaymentTypeFriTwoHalf], " & _
                    "[PaymentTypeDefaultBreak], " & _
                    "[PaymentTypeBreakApply], " & _
                    "[PaymentTypeIsCompulsory], " & _
                    "[PaymentTypeSatDefaultBreak], " & _
                    "[PaymentTypeSatBreakApply], " & _
                    "[PaymentTypeSatIsCompulsory], " & _
                    "[PaymentTypeSunDefaultBreak], " & _
                    "[PaymentTypeSunBreakApply], " & _
                    "[PaymentTypeSunIsCompulsory], " & _
                    "[PaymentTypePubDefaultBreak], " & _
                    "[PaymentTypePubBreakApply], " & _
                    "[PaymentTypePubIsCompulsory], " & _
                    "[PaymentTypeFriDefaultBreak], " & _
                    "[PaymentTypeFriBreakApply], " & _
                    "[PaymentTypeFriIsCompulsory], " & _
                    "[PaymentTypeRDOIsActive], " & _
                    "[PaymentTypeSatExceptionIsActive] " & _
                "FROM " & _
                    "[tPaymentType] " & _
                "ORDER BY " & _
                    strOrderBy

            Using conMain As New SqlConnection(mdlStartUp.gConnectionString)
                conMain.Open()
                Using cmdMain As New SqlCommand(strSQL, conMain)
                    Using sdaMain As New SqlDataAdapter(cmdMain)
                        dtReturn = New DataTable("tPaymentType")
                        sdaMain.Fill(dtReturn)
                    End Using
                End Using
                conMain.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                THIS_METHOD & _
                    ": Error retrieving data from table ""tPaymentType"": " & _
                    ex.Message, _
                ex)
        Finally

        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Returns all rows whose columns equal every supplied parameter value, using = regardless of
    ''' value type, unlike GetDataTableLike.
    ''' </summary>
    Friend Shared Function GetDataTable( _
            ByVal ParamArray aspParams() As SqlParameter _
                ) As DataTable

        Dim dtReturn As DataTable
        Dim lstWheres As New List(Of String)
        Dim strSQL As String
        Const THIS_METHOD As String = "clstPaymentType.GetDataTable"

        Try
            strSQL = _
                "SELECT " & _
                    "[PaymentTypeID], " & _
                    "[PaymentTypeDescription], " & _
                    "[PaymentTypeMYOBPayroll], " & _
                    "[PaymentTypeOthers], " & _
                    "[PaymentTypeNormalHours], " & _
                    "[PaymentTypeOneHalf], " & _
                    "[PaymentTypeTwo], " & _
                    "[PaymentTypeTwoHalf], " & _
                    "[PaymentTypeSatNormal], " & _
                    "[PaymentTypeSatOneHalf], " & _
                    "[PaymentTypeSatTwo], " & _
                    "[PaymentTypeSatTwoHalf], " & _
                    "[PaymentTypeSunNormal], " & _
                    "[PaymentTypeSunOneHalf], " & _
                    "[PaymentTypeSunTwo], " & _
                    "[PaymentTypeSunTwoHalf], " & _
                    "[PaymentTypePubNormal], " & _
                    "[PaymentTypePubOneHalf], " & _
                    "[PaymentTypePubTwo], " & _
                    "[PaymentTypePubTwoHalf], " & _
                    "[PaymentTypeFriNormal], " & _
                    "[PaymentTypeFriOneHalf], " & _
                    "[PaymentTypeFriTwo], " & _
                    "[PaymentTypeFriTwoHalf], " & _
                    "[PaymentTypeDefaultBreak], " & _
                    "[PaymentTypeBreakApply], " & _
                    "[PaymentTypeIsCompulsory], " & _
                    "[PaymentTypeSatDefaultBreak], " & _
                    "[PaymentTypeSatBreakApply], " & _
                    "[PaymentTypeSatIsCompulsory], " & _
                    "[PaymentTypeSunDefaultBreak], " & _
                    "[PaymentTypeSunBreakApply], " & _
                    "[PaymentTypeSunIsCompulsory], " & _
                    "[PaymentTypePubDefaultBreak], " & _
                    "[PaymentTypePubBreakApply], " & _
                    "[PaymentTypePubIsCompulsory], " & _
                    "[PaymentTypeFriDefaultBreak], " & _
                    "[PaymentTypeFriBreakApply], " & _
                    "[PaymentTypeFriIsCompulsory], " & _
                    "[PaymentTypeRDOIsActive], " & _
                    "[PaymentTypeSatExceptionIsActive] " & _
                "FROM " & _
                    "[tPaymentType]"

            ' Same naming rule as the other filtered methods: "@PaymentTypeRDOIsActive" filters on
            ' [PaymentTypeRDOIsActive].
            For Each prm As SqlParameter In aspParams
                If Not prm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                            prm.ParameterName)
                End If
                ' Always equality, so a string value containing '%' is compared literally rather
                ' than as a pattern.
                lstWheres.Add( _
                    "[" & _
                    prm.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & _
                    prm.ParameterName)
            Next
            ' With no parameters this overload returns the whole table, the same as the
            ' parameterless GetDataTable.
            If lstWheres.Count > 0 Then strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")
            Using conMain As New SqlConnection(mdlStartUp.gConnectionString)
                conMain.Open()
                Using cmdMain As New SqlCommand(strSQL, conMain)
                    ' The parameter objects passed in become part of this command's collection.
                    cmdMain.Parameters.AddRange(aspParams)
                    Using sdaMain As New SqlDataAdapter(cmdMain)
                        dtReturn = New DataTable("tPaymentType")
                        sdaMain.Fill(dtReturn)
                    End Using
                End Using
                conMain.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                THIS_METHOD & _
                    ": Error retrieving data from table ""tPaymentType"": " & _
                    ex.Message, _
                ex)
        Finally

        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Combines the equality filter of the ParamArray GetDataTable with the validated sort of
    ''' GetDataTableSort.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal ParamArray aspParams() As SqlParameter _
                ) As DataTable

        Dim dtReturn As DataTable
        Dim lstWheres As New List(Of String)
        Dim strSQL As String
        Const THIS_METHOD As String = "clstPaymentType.GetDataTable"

        Try
            ' Validated before any SQL is built, so a bad sort expression fails without opening a
            ' connection.
            strOrderBy = BuildOrderBy(strOrderBy)

            strSQL = _
                "SELECT " & _
                    "[PaymentTypeID], " & _
                    "[PaymentTypeDescription], " & _
                    "[PaymentTypeMYOBPayroll], " & _
                    "[PaymentTypeOthers], " & _
                    "[PaymentTypeNormalHours], " & _
                    "[PaymentTypeOneHalf], " & _
                    "[PaymentTypeTwo], " & _
                    "[PaymentTypeTwoHalf], " & _
                    "[PaymentTypeSatNormal], " & _
                    "[PaymentTypeSatOneHalf], " & _
                    "[PaymentTypeSatTwo], " & _
                    "[PaymentTypeSatTwoHalf], " & _
                    "[PaymentTypeSunNormal], " & _
                    "[PaymentTypeSunOneHalf], " & _
                    "[PaymentTypeSunTwo], " & _
                    "[PaymentTypeSunTwoHalf], " & _
                    "[PaymentTypePubNormal], " & _
                    "[PaymentTypePubOneHalf], " & _
                    "[PaymentTypePubTwo], " & _
                    "[PaymentTypePubTwoHalf], " & _
                    "[PaymentTypeFriNormal], " & _
                    "[PaymentTypeFriOneHalf], " & _
                    "[PaymentTypeFriTwo], " & _
                    "[PaymentTypeFriTwoHalf], " & _
                    "[PaymentTypeDefaultBreak], " & _
                    "[PaymentTypeBreakApply], " & _
                    "[PaymentTypeIsCompulsory], " & _
                    "[PaymentTypeSatDefaultBreak], " & _
                    "[PaymentTypeSatBreakApply], " & _
                    "[PaymentTypeSatIsCompulsory], " & _
                    "[PaymentTypeSunDefaultBreak], " & _
                    "[PaymentTypeSunBreakApply], " & _
                    "[PaymentTypeSunIsCompulsory], " & _
                    "[PaymentTypePubDefaultBreak], " & _
                    "[PaymentTypePubBreakApply], " & _
                    "[PaymentTypePubIsCompulsory], " & _
                    "[PaymentTypeFriDefaultBreak], " & _
                    "[PaymentTypeFriBreakApply], " & _
                    "[PaymentTypeFriIsCompulsory], " & _
                    "[PaymentTypeRDOIsActive], " & _
                    "[PaymentTypeSatExceptionIsActive] " & _
                "FROM " & _
                    "[tPaymentType]"

            For Each prm As SqlParameter In aspParams
                If Not prm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                            prm.ParameterName)
                End If
                lstWheres.Add( _
                    "[" & _
                    prm.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & _
                    prm.ParameterName)
            Next
            ' WHERE must come before ORDER BY in the statement, so the filter is appended first.
            If lstWheres.Count > 0 Then strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")
            ' Always present in this overload, since BuildOrderBy never returns an empty string
            ' without throwing first.
            strSQL &= " ORDER BY " & strOrderBy
            Using conMain As New SqlConnection(mdlStartUp.gConnectionString)
                conMain.Open()
                Using cmdMain As New SqlCommand(strSQL, conMain)
                    cmdMain.Parameters.AddRange(aspParams)
                    Using sdaMain As New SqlDataAdapter(cmdMain)
                        dtReturn = New DataTable("tPaymentType")
                        sdaMain.Fill(dtReturn)
                    End Using
                End Using
                conMain.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                THIS_METHOD & _
                    ": Error retrieving data from table ""tPaymentType"": " & _
                    ex.Message, _
                ex)
        Finally

        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Multi-row counterpart of GetDataRowLike: string-valued parameters use LIKE, all others use
    ''' =, and every matching row is returned.
    ''' </summary>
    Friend Shared Function GetDataTableLike( _
            ByVal ParamArray aspParams() As SqlParameter _
                ) As DataTable

        Dim dtReturn As DataTable
        Dim lstWheres As New List(Of String)
        Dim strSQL As String
        Const THIS_METHOD As String = "clstPaymentType.GetDataTable"

        Try
            strSQL = _
                "SELECT " & _
                    "[PaymentTypeID], " & _
                    "[PaymentTypeDescription], " & _
                    "[PaymentTypeMYOBPayroll], " & _
                    "[PaymentTypeOthers], " & _
                    "[PaymentTypeNormalHours], " & _
                    "[PaymentTypeOneHalf], " & _
                    "[PaymentTypeTwo], " & _
                    "[PaymentTypeTwoHalf], " & _
                    "[PaymentTypeSatNormal], " & _
                    "[PaymentTypeSatOneHalf], " & _
                    "[PaymentTypeSatTwo], " & _
                    "[PaymentTypeSatTwoHalf], " & _
                    "[PaymentTypeSunNormal], " & _
                    "[PaymentTypeSunOneHalf], " & _
                    "[PaymentTypeSunTwo], " & _
                    "[PaymentTypeSunTwoHalf], " & _
                    "[PaymentTypePubNormal], " & _
                    "[PaymentTypePubOneHalf], " & _
                    "[PaymentTypePubTwo], " & _
                    "[PaymentTypePubTwoHalf], " & _
                    "[PaymentTypeFriNormal], " & _
                    "[PaymentTypeFriOneHalf], " & _
                    "[PaymentTypeFriTwo], " & _
                    "[PaymentTypeFriTwoHalf], " & _
                    "[PaymentTypeDefaultBreak], " & _
                    "[PaymentTypeBreakApply], " & _
                    "[PaymentTypeIsCompulsory], " & _
                    "[PaymentTypeSatDefaultBreak], " & _
                    "[PaymentTypeSatBreakApply], " & _
                    "[PaymentTypeSatIsCompulsory], " & _
                    "[PaymentTypeSunDefaultBreak], " & _
                    "[PaymentTypeSunBreakApply], " & _
                    "[PaymentTypeSunIsCompulsory], " & _
                    "[PaymentTypePubDefaultBreak], " & _
                    "[PaymentTypePubBreakApply], " & _
                    "[PaymentTypePubIsCompulsory], " & _
                    "[PaymentTypeFriDefaultBreak], " & _
                    "[PaymentTypeFriBreakApply], " & _
                    "[PaymentTypeFriIsCompulsory], " & _
                    "[PaymentTypeRDOIsActive], " & _
                    "[PaymentTypeSatExceptionIsActive] " & _
                "FROM " & _
                    "[tPaymentType]"

            For Each prm As SqlParameter In aspParams
                If Not prm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                            prm.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, so a number stored in a
                ' parameter typed as text still takes the = branch.
                If TypeOf prm.Value Is String Then
                    lstWheres.Add( _
                        "[" & _
                        prm.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & _
                        prm.ParameterName)
                Else
                    lstWheres.Add( _
                        "[" & _
                        prm.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & _
                        prm.ParameterName)
                End If
            Next
            ' Example: "@PaymentTypeDescription" = "%Hol%" and "@PaymentTypeOthers" = True give "
            ' WHERE [PaymentTypeDescription] LIKE @PaymentTypeDescription AND [PaymentTypeOthers]
            ' = @PaymentTypeOthers".
            If lstWheres.Count > 0 Then strSQL &= " WHERE " & Join(lstWheres.ToArray, " AND ")
            Using conMain As New SqlConnection(mdlStartUp.gConnectionString)
                conMain.Open()
                Using cmdMain As New SqlCommand(strSQL, conMain)
                    cmdMain.Parameters.AddRange(aspParams)
                    Using sdaMain As New SqlDataAdapter(cmdMain)
                        dtReturn = New DataTable("tPaymentType")
                        ' No ORDER BY is added, so the rows come back in server order.
                        sdaMain.Fill(dtReturn)
                    End Using
                End Using
                conMain.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                THIS_METHOD & _
                    ": Error retrieving data from table ""tPaymentType"": " & _
                    ex.Message, _
                ex)
        Finally

        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Checks a comma-separated sort expression against the known columns and rebuilds it from
    ''' canonical names, so only recognised column names and the words ASC or DESC reach the ORDER
    ''' BY. Any term that does not fit throws "Invalid sort expression.".
    ''' </summary>
    Private Shared Function BuildOrderBy(ByVal strOrderBy As String) As String
        ' The only column names accepted for sorting, matching the SELECT list used throughout
        ' this class.
        Dim astrColumns() As String = { _
            "PaymentTypeID", "PaymentTypeDescription", "PaymentTypeMYOBPayroll", "PaymentTypeOthers", _
            "PaymentTypeNormalHours", "PaymentTypeOneHalf", "PaymentTypeTwo", "PaymentTypeTwoHalf", _
            "PaymentTypeSatNormal", "PaymentTypeSatOneHalf", "PaymentTypeSatTwo", "PaymentTypeSatTwoHalf", _
            "PaymentTypeSunNormal", "PaymentTypeSunOneHalf", "PaymentTypeSunTwo", "PaymentTypeSunTwoHalf", _
            "PaymentTypePubNormal", "PaymentTypePubOneHalf", "PaymentTypePubTwo", "PaymentTypePubTwoHalf", _
            "PaymentTypeFriNormal", "PaymentTypeFriOneHalf", "PaymentTypeFriTwo", "PaymentTypeFriTwoHalf", _
            "PaymentTypeDefaultBreak", "PaymentTypeBreakApply", "PaymentTypeIsCompulsory", _
            "PaymentTypeSatDefaultBreak", "PaymentTypeSatBreakApply", "PaymentTypeSatIsCompulsory", _
            "PaymentTypeSunDefaultBreak", "PaymentTypeSunBreakApply", "PaymentTypeSunIsCompulsory", _
            "PaymentTypePubDefaultBreak", "PaymentTypePubBreakApply", "PaymentTypePubIsCompulsory", _
            "PaymentTypeFriDefaultBreak", "PaymentTypeFriBreakApply", "PaymentTypeFriIsCompulsory", _
            "PaymentTypeRDOIsActive", "PaymentTypeSatExceptionIsActive"}
        ' Holds each rebuilt term in input order, so the first term remains the primary sort key.
        Dim lstTerms As New List(Of String)

        ' A null, empty or all-whitespace expression is rejected, since ORDER BY with nothing
        ' after it is invalid SQL.
        If strOrderBy Is Nothing OrElse strOrderBy.Trim().Length = 0 Then
            Throw New ApplicationException("Invalid sort expression.")
        End If

        ' Each comma-separated piece is one sort term; "A,,B" or a trailing comma yields an empty
        ' piece that fails the part-count check below.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Splits on any run of spaces, tabs or line breaks, so "  PaymentTypeID   DESC " gives
            ' exactly two parts.
            Dim astrParts() As String = strTerm.Split( _
                New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, _
                StringSplitOptions.RemoveEmptyEntries)
            ' One part is a bare column, two are a column plus a direction; anything else, such as
            ' "PaymentTypeID DESC extra", is rejected.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
                Throw New ApplicationException("Invalid sort expression.")
            End If

            Dim strColumn As String = astrParts(0)
            ' Strips one pair of surrounding brackets so "[PaymentTypeID]" and "PaymentTypeID" are
            ' treated alike; "[PaymentTypeID" keeps its bracket and then fails the lookup.
            If strColumn.Length >= 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
                strColumn = strColumn.Substring(1, strColumn.Length - 2)
            End If

            Dim strMatch As String = Nothing
            ' Case-insensitive search that takes the list's spelling, so "paymenttypeid" becomes
            ' "PaymentTypeID".
            For Each strName As String In astrColumns
                If String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase) Then
                    strMatch = strName
                    Exit For
                End If
            Next
            ' Unknown names are rejected rather than passed through to the SQL.
            If strMatch Is Nothing Then
                Throw New ApplicationException("Invalid sort expression.")
            End If

            ' Built from the matched list entry, not from the caller's text.
            Dim strTermSql As String = "[" & strMatch & "]"
            ' With no direction word the term is left bare and SQL Server sorts it ascending.
            If astrParts.Length = 2 Then
                If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) Then
                    strTermSql &= " ASC"
                ElseIf String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strTermSql &= " DESC"
                Else
                    ' Only ASC or DESC in any letter case is accepted as a second word.
                    Throw New ApplicationException("Invalid sort expression.")
                End If
            End If
            lstTerms.Add(strTermSql)
        Next

        ' Example: "paymenttypedescription desc, [PaymentTypeID]" returns
        ' "[PaymentTypeDescription] DESC, [PaymentTypeID]".
        Return Join(lstTerms.ToArray, ", ")
    End Function

#End Region

End Class
