' Reads and writes rows of the [tPaymentType] table through SqlClient, using parameterised SQL.
' The two Update overloads run inside a connection and transaction that the caller supplies and
' never open, commit or close them, so several writes can be grouped into one unit. One Update
' overload sets every column from typed arguments; the other sets only the columns named by the
' SqlParameter objects it is given. The two GetDataRow overloads open their own short-lived
' connection from gConnectionString, so they read outside any caller transaction, and they return
' the first row found or Nothing. Every method re-raises ThreadAbortException unchanged and wraps
' any other failure in an ApplicationException whose message names the method and the table.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clstPaymentType


#Region " Update "
    ' ------------------------------
    ' Procedure Name:	Update
    ' Purpose:	        Updates a record in [tPaymentType].
    ' ------------------------------
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                              ByVal decPaymentTypeID As Decimal, _
                              ByVal strPaymentTypeDescription As String, _
                              ByVal strPaymentTypeMYOBPayroll As String, _
                              ByVal decPaymentTypeOthers As Nullable(Of Decimal), _
                              ByVal decPaymentTypeNormalHours As Decimal, _
                              ByVal decPaymentTypeOneHalf As Decimal, _
                              ByVal decPaymentTypeTwo As Decimal, _
                              ByVal decPaymentTypeTwoHalf As Nullable(Of Decimal), _
                              ByVal decPaymentTypeSatNormal As Nullable(Of Decimal), _
                              ByVal decPaymentTypeSatOneHalf As Nullable(Of Decimal), _
                              ByVal decPaymentTypeSatTwo As Nullable(Of Decimal), _
                              ByVal decPaymentTypeSatTwoHalf As Nullable(Of Decimal), _
                              ByVal decPaymentTypeSunNormal As Nullable(Of Decimal), _
                              ByVal decPaymentTypeSunOneHalf As Nullable(Of Decimal), _
                              ByVal decPaymentTypeSunTwo As Nullable(Of Decimal), _
                              ByVal decPaymentTypeSunTwoHalf As Nullable(Of Decimal), _
                              ByVal decPaymentTypePubNormal As Nullable(Of Decimal), _
                              ByVal decPaymentTypePubOneHalf As Nullable(Of Decimal), _
                              ByVal decPaymentTypePubTwo As Nullable(Of Decimal), _
                              ByVal decPaymentTypePubTwoHalf As Nullable(Of Decimal), _
                              ByVal decPaymentTypeFriNormal As Nullable(Of Decimal), _
                              ByVal decPaymentTypeFriOneHalf As Nullable(Of Decimal), _
                              ByVal decPaymentTypeFriTwo As Nullable(Of Decimal), _
                              ByVal decPaymentTypeFriTwoHalf As Nullable(Of Decimal), _
                              ByVal decPaymentTypeDefaultBreak As Nullable(Of Decimal), _
                              ByVal decPaymentTypeBreakApply As Nullable(Of Decimal), _
                              ByVal blnPaymentTypeIsCompulsory As Nullable(Of Boolean), _
                              ByVal decPaymentTypeSatDefaultBreak As Nullable(Of Decimal), _
                              ByVal decPaymentTypeSatBreakApply As Nullable(Of Decimal), _
                              ByVal blnPaymentTypeSatIsCompulsory As Nullable(Of Boolean), _
                              ByVal decPaymentTypeSunDefaultBreak As Nullable(Of Decimal), _
                              ByVal decPaymentTypeSunBreakApply As Nullable(Of Decimal), _
                              ByVal blnPaymentTypeSunIsCompulsory As Nullable(Of Boolean), _
                              ByVal decPaymentTypePubDefaultBreak As Nullable(Of Decimal), _
                              ByVal decPaymentTypePubBreakApply As Nullable(Of Decimal), _
                              ByVal blnPaymentTypePubIsCompulsory As Nullable(Of Boolean), _
                              ByVal decPaymentTypeFriDefaultBreak As Nullable(Of Decimal), _
                              ByVal decPaymentTypeFriBreakApply As Nullable(Of Decimal), _
                              ByVal blnPaymentTypeFriIsCompulsory As Nullable(Of Boolean), _
                              ByVal blnPaymentTypeRDOIsActive As Nullable(Of Boolean), _
                              ByVal blnPaymentTypeSatExceptionIsActive As Nullable(Of Boolean))

        ' This is a full-row update that overwrites every column except the key. A caller changing
        ' one value must still pass the current values of all the others, or those columns are
        ' replaced. Arguments typed Nullable become SQL NULL when they have no value. The key,
        ' NormalHours, OneHalf and Two are plain Decimal, so they are always written exactly as
        ' given.
        Try
            ' The statement text is fixed, so only values travel as parameters. Each @name here
            ' must match a name added to the command below, because SqlClient binds by name and
            ' the server rejects a placeholder that has no parameter. The WHERE clause limits the
            ' change to the single row whose key equals decPaymentTypeID.
            Dim strSQL As String = "" _
                & "UPDATE [tPaymentType] SET" _
                & " [PaymentTypeDescription] = @PaymentTypeDescription" _
                & ", [PaymentTypeMYOBPayroll] = @PaymentTypeMYOBPayroll" _
                & ", [PaymentTypeOthers] = @PaymentTypeOthers" _
                & ", [PaymentTypeNormalHours] = @PaymentTypeNormalHours" _
                & ", [PaymentTypeOneHalf] = @PaymentTypeOneHalf" _
                & ", [PaymentTypeTwo] = @PaymentTypeTwo" _
                & ", [PaymentTypeTwoHalf] = @PaymentTypeTwoHalf" _
                & ", [PaymentTypeSatNormal] = @PaymentTypeSatNormal" _
                & ", [PaymentTypeSatOneHalf] = @PaymentTypeSatOneHalf" _
                & ", [PaymentTypeSatTwo] = @PaymentTypeSatTwo" _
                & ", [PaymentTypeSatTwoHalf] = @PaymentTypeSatTwoHalf" _
                & ", [PaymentTypeSunNormal] = @PaymentTypeSunNormal" _
                & ", [PaymentTypeSunOneHalf] = @PaymentTypeSunOneHalf" _
                & ", [PaymentTypeSunTwo] = @PaymentTypeSunTwo" _
                & ", [PaymentTypeSunTwoHalf] = @PaymentTypeSunTwoHalf" _
                & ", [PaymentTypePubNormal] = @PaymentTypePubNormal" _
                & ", [PaymentTypePubOneHalf] = @PaymentTypePubOneHalf" _
                & ", [PaymentTypePubTwo] = @PaymentTypePubTwo" _
                & ", [PaymentTypePubTwoHalf] = @PaymentTypePubTwoHalf" _
                & ", [PaymentTypeFriNormal] = @PaymentTypeFriNormal" _
                & ", [PaymentTypeFriOneHalf] = @PaymentTypeFriOneHalf" _
                & ", [PaymentTypeFriTwo] = @PaymentTypeFriTwo" _
                & ", [PaymentTypeFriTwoHalf] = @PaymentTypeFriTwoHalf" _
                & ", [PaymentTypeDefaultBreak] = @PaymentTypeDefaultBreak" _
                & ", [PaymentTypeBreakApply] = @PaymentTypeBreakApply" _
                & ", [PaymentTypeIsCompulsory] = @PaymentTypeIsCompulsory" _
                & ", [PaymentTypeSatDefaultBreak] = @PaymentTypeSatDefaultBreak" _
                & ", [PaymentTypeSatBreakApply] = @PaymentTypeSatBreakApply" _
                & ", [PaymentTypeSatIsCompulsory] = @PaymentTypeSatIsCompulsory" _
                & ", [PaymentTypeSunDefaultBreak] = @PaymentTypeSunDefaultBreak" _
                & ", [PaymentTypeSunBreakApply] = @PaymentTypeSunBreakApply" _
                & ", [PaymentTypeSunIsCompulsory] = @PaymentTypeSunIsCompulsory" _
                & ", [PaymentTypePubDefaultBreak] = @PaymentTypePubDefaultBreak" _
                & ", [PaymentTypePubBreakApply] = @PaymentTypePubBreakApply" _
                & ", [PaymentTypePubIsCompulsory] = @PaymentTypePubIsCompulsory" _
                & ", [PaymentTypeFriDefaultBreak] = @PaymentTypeFriDefaultBreak" _
                & ", [PaymentTypeFriBreakApply] = @PaymentTypeFriBreakApply" _
                & ", [PaymentTypeFriIsCompulsory] = @PaymentTypeFriIsCompulsory" _
                & ", [PaymentTypeRDOIsActive] = @PaymentTypeRDOIsActive" _
                & ", [PaymentTypeSatExceptionIsActive] = @PaymentTypeSatExceptionIsActive" _
                & " WHERE [PaymentTypeID] = @PaymentTypeID"

            ' The command is enlisted in the caller's transaction. SqlClient requires this when
            ' the connection has a pending local transaction, and stTransaction must belong to
            ' scConnection. The connection must already be open, because nothing here opens it.
            ' The Using block disposes only the command, leaving the connection and transaction
            ' with the caller.
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Parameters are added in a different order from the SET list. This is harmless
                ' because binding is by name, not position.
                cmdTemp.Parameters.Add("@PaymentTypeID", SqlDbType.Decimal).Value = decPaymentTypeID
                ' Description is assigned without a Nothing check, unlike the
                ' PaymentTypeMYOBPayroll argument below. SqlClient treats a parameter whose Value
                ' is Nothing as not supplied, so callers must pass a string here.
                cmdTemp.Parameters.Add("@PaymentTypeDescription", SqlDbType.VarChar).Value = strPaymentTypeDescription
                ' For a String argument, Nothing is the only case mapped to SQL NULL. Any other
                ' value, however short, is stored as text.
                If strPaymentTypeMYOBPayroll Is Nothing Then
                    ' DBNull.Value is what ADO.NET sends as NULL. The SqlDbType is still declared,
                    ' so the parameter keeps its type even without a value.
                    cmdTemp.Parameters.Add("@PaymentTypeMYOBPayroll", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@PaymentTypeMYOBPayroll", SqlDbType.VarChar).Value = strPaymentTypeMYOBPayroll
                End If
                ' For Nullable(Of Decimal), Is Nothing is true exactly when HasValue is False. An
                ' empty argument therefore becomes NULL, while any value, including 0, is written.
                If decPaymentTypeOthers Is Nothing Then
                    cmdTemp.Parameters.Add("@PaymentTypeOthers", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    ' Assigning the Nullable to the Object-typed Value boxes the underlying
                    ' Decimal, so the parameter carries the number itself rather than the wrapper.
                    cmdTemp.Parameters.Add("@PaymentTypeOthers", SqlDbType.Decimal).Value = decPaymentTypeOthers
                End If
                ' NormalHours, OneHalf and Two are non-nullable arguments, so these three columns
                ' can never be set to NULL through this overload.
                cmdTemp.Parameters.Add("@PaymentTypeNormalHours", SqlDbType.Decimal).Value = decPaymentTypeNormalHours
                cmdTemp.Parameters.Add("@PaymentTypeOneHalf", SqlDbType.Decimal).Value = decPaymentTypeOneHalf
                cmdTemp.Parameters.Add("@PaymentTypeTwo", SqlDbType.Decimal).Value = decPaymentTypeTwo
                ' From here on every nullable argument follows the same pattern: no value sends
                ' DBNull, and a value is sent as is. Adding a column needs a SET clause in the
                ' statement above and one such block here with the same @name.
                If decPaymentTypeTwoHalf Is Nothing Then
                    cmdTemp.Parameters.Add("@PaymentTypeTwoHalf", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@PaymentTypeTwoHalf", SqlDbType.Decimal).Value = decPaymentTypeTwoHalf
                End If
                ' The Sat, Sun, Pub and Fri groups each carry the same Normal, OneHalf, Two and
                ' TwoHalf columns and are written independently. Leaving one group's arguments
                ' empty sets that group's columns to NULL without touching the others.
                If decPaymentTypeSatNormal Is Nothing Then
                    cmdTemp.Parameters.Add("@PaymentTypeSatNormal", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@PaymentTypeSatNormal", SqlDbType.Decimal).Value = decPaymentTypeSatNormal
                End If
                If decPaymentTypeSatOneHalf Is Nothing Then
                    cmdTemp.Parameters.Add("@PaymentTypeSatOneHalf", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@PaymentTypeSatOneHalf", SqlDbType.Decimal).Value = decPaymentTypeSatOneHalf
                End If
                If decPaymentTypeSatTwo Is Nothing Then
                    cmdTemp.Parameters.Add("@PaymentTypeSatTwo", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@PaymentTypeSatTwo", SqlDbType.Decimal).Value = decPaymentTypeSatTwo
                End If
                If decPaymentTypeSatTwoHalf Is Nothing Then
                    cmdTemp.Parameters.Add("@PaymentTypeSatTwoHalf", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@PaymentTypeSatTwoHalf", SqlDbType.Decimal).Value = decPaymentTypeSatTwoHalf
                End If
                If decPaymentTypeSunNormal Is Nothing Then
                    cmdTemp.Parameters.Add("@PaymentTypeSunNormal", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@PaymentTypeSunNormal", SqlDbType.Decimal).Value = decPaymentTypeSunNormal
                End If
                If decPaymentTypeSunOneHalf Is Nothing Then
                    cmdTemp.Parameters.Add("@PaymentTypeSunOneHalf", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@PaymentTypeSunOneHalf", SqlDbType.Decimal).Value = decPaymentTypeSunOneHalf
                End If
                If decPaymentTypeSunTwo Is Nothing Then
                    cmdTemp.Parameters.Add("@PaymentTypeSunTwo", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@PaymentTypeSunTwo", SqlDbType.Decimal).Value = decPaymentTypeSunTwo
                End If
                If decPaymentTypeSunTwoHalf Is Nothing Then
                    cmdTemp.Parameters.Add("@PaymentTypeSunTwoHalf", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@PaymentTypeSunTwoHalf", SqlDbType.Decimal).Value = decPaymentTypeSunTwoHalf
                End If
                If decPaymentTypePubNormal Is Nothing Then
                    cmdTemp.Parameters.Add("@PaymentTypePubNormal", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@PaymentTypePubNormal", SqlDbType.Decimal).Value = decPaymentTypePubNormal
                End If
                If decPaymentTypePubOneHalf Is Nothing Then
                    cmdTemp.Parameters.Add("@PaymentTypePubOneHalf", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@PaymentTypePubOneHalf", SqlDbType.Decimal).Value = decPaymentTypePubOneHalf
                End If
                If decPaymentTypePubTwo Is Nothing Then
                    cmdTemp.Parameters.Add("@PaymentTypePubTwo", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@PaymentTypePubTwo", SqlDbType.Decimal).Value = decPaymentTypePubTwo
                End If
                If decPaymentTypePubTwoHalf Is Nothing Then
                    cmdTemp.Parameters.Add("@PaymentTypePubTwoHalf", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@PaymentTypePubTwoHalf", SqlDbType.Decimal).Value = decPaymentTypePubTwoHalf
                End If
                If decPaymentTypeFriNormal Is Nothing Then
                    cmdTemp.Parameters.Add("@PaymentTypeFriNormal", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@PaymentTypeFriNormal", SqlDbType.Decimal).Value = decPaymentTypeFriNormal
                End If
                If decPaymentTypeFriOneHalf Is Nothing Then
                    cmdTemp.Parameters.Add("@PaymentTypeFriOneHalf", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@PaymentTypeFriOneHalf", SqlDbType.Decimal).Value = decPaymentTypeFriOneHalf
                End If
                If decPaymentTypeFriTwo Is Nothing Then
                    cmdTemp.Parameters.Add("@PaymentTypeFriTwo", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@PaymentTypeFriTwo", SqlDbType.Decimal).Value = decPaymentTypeFriTwo
                End If
                If decPaymentTypeFriTwoHalf Is Nothing Then
                    cmdTemp.Parameters.Add("@PaymentTypeFriTwoHalf", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@PaymentTypeFriTwoHalf", SqlDbType.Decimal).Value = decPaymentTypeFriTwoHalf
                End If
                ' Break settings come as triples of DefaultBreak, BreakApply and IsCompulsory: one
                ' unprefixed triple, then one each for the Sat, Sun, Pub and Fri prefixes. All are
                ' bound the same way.
                If decPaymentTypeDefaultBreak Is Nothing Then
                    cmdTemp.Parameters.Add("@PaymentTypeDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@PaymentTypeDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypeDefaultBreak
                End If
                If decPaymentTypeBreakApply Is Nothing Then
                    cmdTemp.Parameters.Add("@PaymentTypeBreakApply", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@PaymentTypeBreakApply", SqlDbType.Decimal).Value = decPaymentTypeBreakApply
                End If
                ' Boolean flags use SqlDbType.Bit, so True is stored as 1 and False as 0. An empty
                ' Nullable(Of Boolean) stores NULL, so the column can hold three states.
                If blnPaymentTypeIsCompulsory Is Nothing Then
                    cmdTemp.Parameters.Add("@PaymentTypeIsCompulsory", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@PaymentTypeIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypeIsCompulsory
                End If
                If decPaymentTypeSatDefaultBreak Is Nothing Then
                    cmdTemp.Parameters.Add("@PaymentTypeSatDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@PaymentTypeSatDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypeSatDefaultBreak
                End If
                If decPaymentTypeSatBreakApply Is Nothing Then
                    cmdTemp.Parameters.Add("@PaymentTypeSatBreakApply", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@PaymentTypeSatBreakApply", SqlDbType.Decimal).Value = decPaymentTypeSatBreakApply
                End If
                If blnPaymentTypeSatIsCompulsory Is Nothing Then
                    cmdTemp.Parameters.Add("@PaymentTypeSatIsCompulsory", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@PaymentTypeSatIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypeSatIsCompulsory
                End If
                If decPaymentTypeSunDefaultBreak Is Nothing Then
                    cmdTemp.Parameters.Add("@PaymentTypeSunDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@PaymentTypeSunDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypeSunDefaultBreak
                End If
                If decPaymentTypeSunBreakApply Is Nothing Then
                    cmdTemp.Parameters.Add("@PaymentTypeSunBreakApply", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@PaymentTypeSunBreakApply", SqlDbType.Decimal).Value = decPaymentTypeSunBreakApply
                End If
                If blnPaymentTypeSunIsCompulsory Is Nothing Then
                    cmdTemp.Parameters.Add("@PaymentTypeSunIsCompulsory", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@PaymentTypeSunIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypeSunIsCompulsory
                End If
                If decPaymentTypePubDefaultBreak Is Nothing Then
                    cmdTemp.Parameters.Add("@PaymentTypePubDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@PaymentTypePubDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypePubDefaultBreak
                End If
                If decPaymentTypePubBreakApply Is Nothing Then
                    cmdTemp.Parameters.Add("@PaymentTypePubBreakApply", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@PaymentTypePubBreakApply", SqlDbType.Decimal).Value = decPaymentTypePubBreakApply
                End If
                If blnPaymentTypePubIsCompulsory Is Nothing Then
                    cmdTemp.Parameters.Add("@PaymentTypePubIsCompulsory", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@PaymentTypePubIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypePubIsCompulsory
                End If
                If decPaymentTypeFriDefaultBreak Is Nothing Then
                    cmdTemp.Parameters.Add("@PaymentTypeFriDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@PaymentTypeFriDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypeFriDefaultBreak
                End If
                If decPaymentTypeFriBreakApply Is Nothing Then
                    cmdTemp.Parameters.Add("@PaymentTypeFriBreakApply", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@PaymentTypeFriBreakApply", SqlDbType.Decimal).Value = decPaymentTypeFriBreakApply
                End If
                If blnPaymentTypeFriIsCompulsory Is Nothing Then
                    cmdTemp.Parameters.Add("@PaymentTypeFriIsCompulsory", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@PaymentTypeFriIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypeFriIsCompulsory
                End If
                ' RDOIsActive and SatExceptionIsActive are single flags with no per-prefix
                ' variants.
                If blnPaymentTypeRDOIsActive Is Nothing Then
                    cmdTemp.Parameters.Add("@PaymentTypeRDOIsActive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@PaymentTypeRDOIsActive", SqlDbType.Bit).Value = blnPaymentTypeRDOIsActive
                End If
                If blnPaymentTypeSatExceptionIsActive Is Nothing Then
                    cmdTemp.Parameters.Add("@PaymentTypeSatExceptionIsActive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@PaymentTypeSatExceptionIsActive", SqlDbType.Bit).Value = blnPaymentTypeSatExceptionIsActive
                End If
                ' The affected-row count returned by ExecuteNonQuery is discarded. An ID that
                ' matches no row updates nothing and raises no error, so callers cannot tell a
                ' missing record from a successful write. Any server error, such as a conversion
                ' or constraint failure, is thrown here and wrapped below; the transaction is left
                ' for the caller to roll back.
                cmdTemp.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is caught first and rethrown as is, so it keeps its own type.
            ' If the general Exception clause came first, it would wrap this exception instead.
            Throw
        Catch ex As Exception
            ' Any other failure is wrapped with the method name prefixed to the original message.
            ' The original exception stays reachable as InnerException, so callers still see the
            ' SqlException detail.
            Throw New System.ApplicationException("clstPaymentType.Update: Error updating record in table ""tPaymentType"": " & ex.Message, ex)
        End Try

    End Sub
#End Region


#Region " Update - for setting specific field values "
    ' ------------------------------
    ' Procedure Name:	Update
    ' Purpose:	        Updates a record in [tPaymentType].
    ' ------------------------------
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                              ByVal decPaymentTypeID As Decimal, _
                              ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' This is a partial update: only the columns named by the supplied parameters are written,
        ' and every other column keeps its stored value. lstFields collects one "column = @param"
        ' clause per parameter. For example, passing a parameter named @PaymentTypeSatTwo with
        ' value 2 yields SET [PaymentTypeSatTwo] = @PaymentTypeSatTwo for the row with the given
        ' ID.
        Dim lstFields As New List(Of String)

        Try
            ' ----- Create the list of parameters.
            For Each spTemp As SqlClient.SqlParameter In aspParams
                ' Names are checked before any SQL runs. The exception thrown here is inside the
                ' Try, so it reaches the caller re-wrapped, with the "Parameter name missing" text
                ' after the "Error updating record" prefix.
                If spTemp.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spTemp.ParameterName)
                End If
                ' The column name is the parameter name with its leading @ characters removed,
                ' placed inside square brackets in the statement text. Each name must therefore
                ' equal an existing column of [tPaymentType]. The value itself is never
                ' concatenated and travels only as the parameter.
                lstFields.Add("[" & spTemp.ParameterName.TrimStart("@"c) & "] = " & spTemp.ParameterName)
            Next

            ' Clauses are joined with commas in the order supplied. With an empty ParamArray the
            ' SET list is empty, so the server rejects the statement and the error comes back
            ' wrapped like any other.
            Dim strSQL As String = "" _
                & "UPDATE [tPaymentType] SET " & String.Join(", ", lstFields.ToArray) _
                & " WHERE [PaymentTypeID] = @PaymentTypeID"

            ' As in the full overload, the caller's open connection and transaction are used and
            ' left as they were.
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' The key parameter is added here, so the caller supplies only the columns to
                ' change.
                cmdTemp.Parameters.Add("@PaymentTypeID", SqlDbType.Decimal).Value = decPaymentTypeID
                ' AddRange attaches the caller's SqlParameter objects to this command's
                ' collection. A SqlParameter can belong to only one collection at a time, so the
                ' same objects cannot be passed into a later call.
                cmdTemp.Parameters.AddRange(aspParams)
                ' As with the full overload, a key that matches no row changes nothing and reports
                ' nothing.
                cmdTemp.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clstPaymentType.Update: Error updating record in table ""tPaymentType"": " & ex.Message, ex)
        End Try

    End Sub
#End Region


#Region " GetDataRow "
    ' ------------------------------
    ' Procedure Name:	GetDataRow
    ' Purpose:	        Retrieves the first record in [tPaymentType].
    ' ------------------------------
    Friend Shared Function GetDataRow() As DataRow

        ' Assigning Nothing up front makes an empty table return Nothing. The query has no WHERE
        ' and no ORDER BY, so when the table holds several rows SQL Server does not guarantee
        ' which one comes first.
        GetDataRow = Nothing

        Try
            ' The column list matches the columns written by the full Update, plus the key. A new
            ' column needs adding to both SELECT lists and to that Update.
            Dim strSQL As String = "" _
                & "SELECT" _
                & " [PaymentTypeID]" _
                & ", [PaymentTypeDescription]" _
                & ", [PaymentTypeMYOBPayroll]" _
                & ", [PaymentTypeOthers]" _
                & ", [PaymentTypeNormalHours]" _
                & ", [PaymentTypeOneHalf]" _
                & ", [PaymentTypeTwo]" _
                & ", [PaymentTypeTwoHalf]" _
                & ", [PaymentTypeSatNormal]" _
                & ", [PaymentTypeSatOneHalf]" _
                & ", [PaymentTypeSatTwo]" _
                & ", [PaymentTypeSatTwoHalf]" _
                & ", [PaymentTypeSunNormal]" _
                & ", [PaymentTypeSunOneHalf]" _
                & ", [PaymentTypeSunTwo]" _
                & ", [PaymentTypeSunTwoHalf]" _
                & ", [PaymentTypePubNormal]" _
                & ", [PaymentTypePubOneHalf]" _
                & ", [PaymentTypePubTwo]" _
                & ", [PaymentTypePubTwoHalf]" _
                & ", [PaymentTypeFriNormal]" _
                & ", [PaymentTypeFriOneHalf]" _
                & ", [PaymentTypeFriTwo]" _
                & ", [PaymentTypeFriTwoHalf]" _
                & ", [PaymentTypeDefaultBreak]" _
                & ", [PaymentTypeBreakApply]" _
                & ", [PaymentTypeIsCompulsory]" _
                & ", [PaymentTypeSatDefaultBreak]" _
                & ", [PaymentTypeSatBreakApply]" _
                & ", [PaymentTypeSatIsCompulsory]" _
                & ", [PaymentTypeSunDefaultBreak]" _
                & ", [PaymentTypeSunBreakApply]" _
                & ", [PaymentTypeSunIsCompulsory]" _
                & ", [PaymentTypePubDefaultBreak]" _
                & ", [PaymentTypePubBreakApply]" _
                & ", [PaymentTypePubIsCompulsory]" _
                & ", [PaymentTypeFriDefaultBreak]" _
                & ", [PaymentTypeFriBreakApply]" _
                & ", [PaymentTypeFriIsCompulsory]" _
                & ", [PaymentTypeRDOIsActive]" _
                & ", [PaymentTypeSatExceptionIsActive]" _
                & " FROM [tPaymentType]"

            ' A new connection is opened from gConnectionString on each call rather than reusing a
            ' caller's connection. The read therefore runs outside any transaction passed to
            ' Update.
            Using cnTemp As New SqlConnection(gConnectionString)
                cnTemp.Open()

                Using cmdTemp As New SqlCommand(strSQL, cnTemp)
                    ' The adapter runs cmdTemp as its select command. Because the connection is
                    ' already open, Fill leaves it open after loading.
                    Using daTemp As New SqlDataAdapter(cmdTemp)
                        Using dtTemp As New DataTable("tPaymentType")
                            ' Fill loads every row the query returns, although only the first is
                            ' kept.
                            daTemp.Fill(dtTemp)
                            ' An empty result leaves the return value as Nothing, so callers must
                            ' test for Nothing before reading fields. Columns holding NULL arrive
                            ' in the row as DBNull.Value, not Nothing.
                            If dtTemp.Rows.Count > 0 Then
                                ' The returned DataRow belongs to a table built in this call.
                                ' Edits to it change no database row unless they are written back
                                ' through Update.
                                GetDataRow = dtTemp.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                cnTemp.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clstPaymentType.GetDataRow: Error retrieving data from table ""tPaymentType"": " & ex.Message, ex)
        End Try

    End Function
#End Region


#Region " GetDataRow - for getting specific field values "
    ' ------------------------------
    ' Procedure Name:	GetDataRow
    ' Purpose:	        Retrieves the first record in [tPaymentType] matching the given field values.
    ' ------------------------------
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As DataRow

        ' This is a filtered lookup: each parameter becomes an equality test, and all tests are
        ' combined with AND. For example, @PaymentTypeID = 5 and @PaymentTypeIsCompulsory = True
        ' give WHERE [PaymentTypeID] = @PaymentTypeID AND [PaymentTypeIsCompulsory] =
        ' @PaymentTypeIsCompulsory. The first matching row, or Nothing, is returned.
        GetDataRow = Nothing

        Try
            Dim lstFields As New List(Of String)

            ' The SELECT is built first without a WHERE clause; the loop below appends one only if
            ' filters were given.
            Dim strSQL As String = "" _
                & "SELECT" _
                & " [PaymentTypeID]" _
                & ", [PaymentTypeDescription]" _
                & ", [PaymentTypeMYOBPayroll]" _
                & ", [PaymentTypeOthers]" _
                & ", [PaymentTypeNormalHours]" _
                & ", [PaymentTypeOneHalf]" _
                & ", [PaymentTypeTwo]" _
                & ", [PaymentTypeTwoHalf]" _
                & ", [PaymentTypeSatNormal]" _
                & ", [PaymentTypeSatOneHalf]" _
                & ", [PaymentTypeSatTwo]" _
                & ", [PaymentTypeSatTwoHalf]" _
                & ", [PaymentTypeSunNormal]" _
                & ", [PaymentTypeSunOneHalf]" _
                & ", [PaymentTypeSunTwo]" _
                & ", [PaymentTypeSunTwoHalf]" _
                & ", [PaymentTypePubNormal]" _
                & ", [PaymentTypePubOneHalf]" _
                & ", [PaymentTypePubTwo]" _
                & ", [PaymentTypePubTwoHalf]" _
                & ", [PaymentTypeFriNormal]" _
                & ", [PaymentTypeFriOneHalf]" _
                & ", [PaymentTypeFriTwo]" _
                & ", [PaymentTypeFriTwoHalf]" _
                & ", [PaymentTypeDefaultBreak]" _
                & ", [PaymentTypeBreakApply]" _
                & ", [PaymentTypeIsCompulsory]" _
                & ", [PaymentTypeSatDefaultBreak]" _
                & ", [PaymentTypeSatBreakApply]" _
                & ", [PaymentTypeSatIsCompulsory]" _
                & ", [PaymentTypeSunDefaultBreak]" _
                & ", [PaymentTypeSunBreakApply]" _
                & ", [PaymentTypeSunIsCompulsory]" _
                & ", [PaymentTypePubDefaultBreak]" _
                & ", [PaymentTypePubBreakApply]" _
                & ", [PaymentTypePubIsCompulsory]" _
                & ", [PaymentTypeFriDefaultBreak]" _
                & ", [PaymentTypeFriBreakApply]" _
                & ", [PaymentTypeFriIsCompulsory]" _
                & ", [PaymentTypeRDOIsActive]" _
                & ", [PaymentTypeSatExceptionIsActive]" _
                & " FROM [tPaymentType]"

            ' ----- Create the list of parameters.
            For Each spTemp As SqlClient.SqlParameter In aspParams
                ' Validation runs before the connection is opened, so a malformed name fails
                ' without a round trip to the server. The handler below wraps that failure.
                If spTemp.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spTemp.ParameterName)
                End If
                ' Trim removes @ from both ends here, while the Update overload uses TrimStart.
                ' For ordinary names such as @PaymentTypeFriTwo, both give PaymentTypeFriTwo.
                lstFields.Add("[" & spTemp.ParameterName.Trim("@"c) & "] = " & spTemp.ParameterName)
            Next
            ' An empty array leaves the statement unfiltered, the same as the parameterless
            ' overload. A call with no arguments at all binds to that overload, because VB prefers
            ' the candidate that needs no ParamArray expansion. This branch is therefore skipped
            ' only when an explicitly empty array is passed.
            If lstFields.Count > 0 Then
                ' Each test uses =, so a parameter whose Value is DBNull.Value compares against
                ' NULL. Under default ANSI_NULLS settings that matches no rows, so rows with NULL
                ' in a column cannot be found through this method.
                strSQL &= " WHERE " & Join(lstFields.ToArray, " AND ")
            End If

            ' Like the parameterless overload, this opens its own connection and does not see the
            ' caller's transaction.
            Using cnTemp As New SqlConnection(gConnectionString)
                cnTemp.Open()

                Using cmdTemp As New SqlCommand(strSQL, cnTemp)
                    ' The caller's parameters supply the values for the WHERE placeholders. They
                    ' are attached to this command, so, as in Update, the same objects cannot be
                    ' reused in another call.
                    cmdTemp.Parameters.AddRange(aspParams)
                    Using daTemp As New SqlDataAdapter(cmdTemp)
                        Using dtTemp As New DataTable("tPaymentType")
                            daTemp.Fill(dtTemp)
                            ' With several matches, the first row returned is kept. No ORDER BY is
                            ' applied, so which row that is is not fixed.
                            If dtTemp.Rows.Count > 0 Then
                                GetDataRow = dtTemp.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                cnTemp.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Failures, including the name check, are wrapped in the same message format as the
            ' parameterless overload. The message alone therefore does not show which overload
            ' failed.
            Throw New System.ApplicationException("clstPaymentType.GetDataRow: Error retrieving data from table ""tPaymentType"": " & ex.Message, ex)
        End Try

    End Function
#End Region


End Class
