' Writes one new row to the tPaymentType table through a SqlConnection that the caller supplies.
' The method builds a parameterized INSERT that covers all 41 columns and binds each argument to
' its named parameter. Nullable arguments without a value are stored as database NULL. The SQL
' runs once, and any failure comes back to the caller as an exception. The method never opens,
' closes or commits anything, so connection state and any transaction stay entirely with the
' caller.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clstPaymentType

    ''' <summary>
    ''' The caller chooses the key value in decPaymentTypeID, because the statement inserts it
    ''' directly. Five arguments are plain types with no NULL path: the ID, the description,
    ''' NormalHours, OneHalf and Two. The other 36 are Nullable, plus the MYOBPayroll string, which
    ''' the body checks for Nothing, and these can become database NULL. The argument order follows
    ''' the column order of the INSERT. Because every argument is positional and many share the same
    ''' type, swapping two Nullable(Of Decimal) values at a call site still compiles but stores them
    ''' in the wrong columns.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
            ByVal decPaymentTypeID As decimal, _
            ByVal strPaymentTypeDescription As string, _
            ByVal strPaymentTypeMYOBPayroll As string, _
            ByVal decPaymentTypeOthers As Nullable(Of decimal), _
            ByVal decPaymentTypeNormalHours As decimal, _
            ByVal decPaymentTypeOneHalf As decimal, _
            ByVal decPaymentTypeTwo As decimal, _
            ByVal decPaymentTypeTwoHalf As Nullable(Of decimal), _
            ByVal decPaymentTypeSatNormal As Nullable(Of decimal), _
            ByVal decPaymentTypeSatOneHalf As Nullable(Of decimal), _
            ByVal decPaymentTypeSatTwo As Nullable(Of decimal), _
            ByVal decPaymentTypeSatTwoHalf As Nullable(Of decimal), _
            ByVal decPaymentTypeSunNormal As Nullable(Of decimal), _
            ByVal decPaymentTypeSunOneHalf As Nullable(Of decimal), _
            ByVal decPaymentTypeSunTwo As Nullable(Of decimal), _
            ByVal decPaymentTypeSunTwoHalf As Nullable(Of decimal), _
            ByVal decPaymentTypePubNormal As Nullable(Of decimal), _
            ByVal decPaymentTypePubOneHalf As Nullable(Of decimal), _
            ByVal decPaymentTypePubTwo As Nullable(Of decimal), _
            ByVal decPaymentTypePubTwoHalf As Nullable(Of decimal), _
            ByVal decPaymentTypeFriNormal As Nullable(Of decimal), _
            ByVal decPaymentTypeFriOneHalf As Nullable(Of decimal), _
            ByVal decPaymentTypeFriTwo As Nullable(Of decimal), _
            ByVal decPaymentTypeFriTwoHalf As Nullable(Of decimal), _
            ByVal decPaymentTypeDefaultBreak As Nullable(Of decimal), _
            ByVal decPaymentTypeBreakApply As Nullable(Of decimal), _
            ByVal blnPaymentTypeIsCompulsory As Nullable(Of boolean), _
            ByVal decPaymentTypeSatDefaultBreak As Nullable(Of decimal), _
            ByVal decPaymentTypeSatBreakApply As Nullable(Of decimal), _
            ByVal blnPaymentTypeSatIsCompulsory As Nullable(Of boolean), _
            ByVal decPaymentTypeSunDefaultBreak As Nullable(Of decimal), _
            ByVal decPaymentTypeSunBreakApply As Nullable(Of decimal), _
            ByVal blnPaymentTypeSunIsCompulsory As Nullable(Of boolean), _
            ByVal decPaymentTypePubDefaultBreak As Nullable(Of decimal), _
            ByVal decPaymentTypePubBreakApply As Nullable(Of decimal), _
            ByVal blnPaymentTypePubIsCompulsory As Nullable(Of boolean), _
            ByVal decPaymentTypeFriDefaultBreak As Nullable(Of decimal), _
            ByVal decPaymentTypeFriBreakApply As Nullable(Of decimal), _
            ByVal blnPaymentTypeFriIsCompulsory As Nullable(Of boolean), _
            ByVal blnPaymentTypeRDOIsActive As Nullable(Of boolean), _
            ByVal blnPaymentTypeSatExceptionIsActive As Nullable(Of boolean))
        
        ' Both handlers below share one rule. A ThreadAbortException passes through unchanged. Any
        ' other failure, such as a closed connection or a SqlException from the server, is
        ' rethrown as an ApplicationException. That wrapper's message names this method and the
        ' table, and its InnerException holds the original error, so callers can still inspect the
        ' SQL error number there.
        Try
            
            ' The whole statement is one fixed string with no concatenated values, so the text
            ' sent to the server never depends on the arguments. Only the parameter values change
            ' between calls.
            Dim strSQL As String
            ' Each column in the list is paired with the @-placeholder of the same name in VALUES.
            ' When a column is added or renamed, the column list, the VALUES list, the
            ' Parameters.Add call and the method signature must all change together. Parameters
            ' bind by name, so the order of the Add calls below does not matter, but a misspelled
            ' or missing name makes the server reject the statement.
            strSQL = "INSERT INTO [tPaymentType] ([PaymentTypeID], [PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], [PaymentTypeOneHalf], [PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], [PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], [PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], [PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive]) VALUES (@PaymentTypeID, @PaymentTypeDescription, @PaymentTypeMYOBPayroll, @PaymentTypeOthers, @PaymentTypeNormalHours, @PaymentTypeOneHalf, @PaymentTypeTwo, @PaymentTypeTwoHalf, @PaymentTypeSatNormal, @PaymentTypeSatOneHalf, @PaymentTypeSatTwo, @PaymentTypeSatTwoHalf, @PaymentTypeSunNormal, @PaymentTypeSunOneHalf, @PaymentTypeSunTwo, @PaymentTypeSunTwoHalf, @PaymentTypePubNormal, @PaymentTypePubOneHalf, @PaymentTypePubTwo, @PaymentTypePubTwoHalf, @PaymentTypeFriNormal, @PaymentTypeFriOneHalf, @PaymentTypeFriTwo, @PaymentTypeFriTwoHalf, @PaymentTypeDefaultBreak, @PaymentTypeBreakApply, @PaymentTypeIsCompulsory, @PaymentTypeSatDefaultBreak, @PaymentTypeSatBreakApply, @PaymentTypeSatIsCompulsory, @PaymentTypeSunDefaultBreak, @PaymentTypeSunBreakApply, @PaymentTypeSunIsCompulsory, @PaymentTypePubDefaultBreak, @PaymentTypePubBreakApply, @PaymentTypePubIsCompulsory, @PaymentTypeFriDefaultBreak, @PaymentTypeFriBreakApply, @PaymentTypeFriIsCompulsory, @PaymentTypeRDOIsActive, @PaymentTypeSatExceptionIsActive)"
            
            ' Using disposes only the command when the block ends, even after an exception; the
            ' connection passed in stays open for the caller. The command's Transaction property
            ' is never set. If the caller has begun a local transaction on this connection,
            ' SqlClient refuses to run the command rather than enlist it.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' Add Parameters to SQL Statement
                scCommand.Parameters.Add("@PaymentTypeID", SqlDbType.Decimal).Value = decPaymentTypeID
                ' The VarChar parameter has no Size set, so SqlClient infers the length from the
                ' string actually passed. Any length limit on the column is enforced by the server
                ' at execution time.
                scCommand.Parameters.Add("@PaymentTypeDescription", SqlDbType.VarChar).Value = strPaymentTypeDescription
                ' Assigning Nothing to a parameter's Value makes SqlClient treat the parameter as
                ' not supplied, and the server then reports it missing. Substituting DBNull.Value
                ' is what actually sends SQL NULL. Every Nullable check below follows this same
                ' pattern.
                If strPaymentTypeMYOBPayroll Is Nothing Then
                    scCommand.Parameters.Add("@PaymentTypeMYOBPayroll", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PaymentTypeMYOBPayroll", SqlDbType.VarChar).Value = strPaymentTypeMYOBPayroll
                End If
                ' Assigning a Nullable(Of Decimal) that has a value to the Object-typed Value
                ' boxes the underlying Decimal. For example, 1.5 is sent as 1.5, and an empty
                ' Nullable goes down the DBNull branch instead. Precision and Scale are left
                ' unset, so the server rounds the value to the column's own scale.
                If Not decPaymentTypeOthers.HasValue Then
                    scCommand.Parameters.Add("@PaymentTypeOthers", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PaymentTypeOthers", SqlDbType.Decimal).Value = decPaymentTypeOthers
                End If
                ' These three rates are plain Decimals, so they always carry a value. A caller
                ' with nothing to store here passes 0, which is saved as 0 and never as NULL,
                ' unlike the optional rates that follow.
                scCommand.Parameters.Add("@PaymentTypeNormalHours", SqlDbType.Decimal).Value = decPaymentTypeNormalHours
                scCommand.Parameters.Add("@PaymentTypeOneHalf", SqlDbType.Decimal).Value = decPaymentTypeOneHalf
                scCommand.Parameters.Add("@PaymentTypeTwo", SqlDbType.Decimal).Value = decPaymentTypeTwo
                ' TwoHalf is the only one of the four base rate multipliers that may be NULL.
                ' NormalHours, OneHalf and Two above have no NULL path.
                If Not decPaymentTypeTwoHalf.HasValue Then
                    scCommand.Parameters.Add("@PaymentTypeTwoHalf", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PaymentTypeTwoHalf", SqlDbType.Decimal).Value = decPaymentTypeTwoHalf
                End If
                ' The Saturday group starts here, with the same four rate columns as the base set
                ' (Normal, OneHalf, Two, TwoHalf). Each one is independently optional, so a row
                ' can store some Saturday rates and leave others NULL.
                If Not decPaymentTypeSatNormal.HasValue Then
                    scCommand.Parameters.Add("@PaymentTypeSatNormal", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PaymentTypeSatNormal", SqlDbType.Decimal).Value = decPaymentTypeSatNormal
                End If
                If Not decPaymentTypeSatOneHalf.HasValue Then
                    scCommand.Parameters.Add("@PaymentTypeSatOneHalf", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PaymentTypeSatOneHalf", SqlDbType.Decimal).Value = decPaymentTypeSatOneHalf
                End If
                If Not decPaymentTypeSatTwo.HasValue Then
                    scCommand.Parameters.Add("@PaymentTypeSatTwo", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PaymentTypeSatTwo", SqlDbType.Decimal).Value = decPaymentTypeSatTwo
                End If
                If Not decPaymentTypeSatTwoHalf.HasValue Then
                    scCommand.Parameters.Add("@PaymentTypeSatTwoHalf", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PaymentTypeSatTwoHalf", SqlDbType.Decimal).Value = decPaymentTypeSatTwoHalf
                End If
                ' The Sunday rate group has the same four optional columns, handled the same way
                ' as the Saturday group.
                If Not decPaymentTypeSunNormal.HasValue Then
                    scCommand.Parameters.Add("@PaymentTypeSunNormal", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PaymentTypeSunNormal", SqlDbType.Decimal).Value = decPaymentTypeSunNormal
                End If
                If Not decPaymentTypeSunOneHalf.HasValue Then
                    scCommand.Parameters.Add("@PaymentTypeSunOneHalf", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PaymentTypeSunOneHalf", SqlDbType.Decimal).Value = decPaymentTypeSunOneHalf
                End If
                If Not decPaymentTypeSunTwo.HasValue Then
                    scCommand.Parameters.Add("@PaymentTypeSunTwo", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PaymentTypeSunTwo", SqlDbType.Decimal).Value = decPaymentTypeSunTwo
                End If
                If Not decPaymentTypeSunTwoHalf.HasValue Then
                    scCommand.Parameters.Add("@PaymentTypeSunTwoHalf", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PaymentTypeSunTwoHalf", SqlDbType.Decimal).Value = decPaymentTypeSunTwoHalf
                End If
                ' The Pub group of four optional rate columns follows the same NULL rule as the
                ' Saturday and Sunday groups.
                If Not decPaymentTypePubNormal.HasValue Then
                    scCommand.Parameters.Add("@PaymentTypePubNormal", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PaymentTypePubNormal", SqlDbType.Decimal).Value = decPaymentTypePubNormal
                End If
                If Not decPaymentTypePubOneHalf.HasValue Then
                    scCommand.Parameters.Add("@PaymentTypePubOneHalf", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PaymentTypePubOneHalf", SqlDbType.Decimal).Value = decPaymentTypePubOneHalf
                End If
                If Not decPaymentTypePubTwo.HasValue Then
                    scCommand.Parameters.Add("@PaymentTypePubTwo", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PaymentTypePubTwo", SqlDbType.Decimal).Value = decPaymentTypePubTwo
                End If
                If Not decPaymentTypePubTwoHalf.HasValue Then
                    scCommand.Parameters.Add("@PaymentTypePubTwoHalf", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PaymentTypePubTwoHalf", SqlDbType.Decimal).Value = decPaymentTypePubTwoHalf
                End If
                ' The Fri group is the last of the four day-specific rate quartets. Each member is
                ' again sent as NULL when its Nullable argument is empty.
                If Not decPaymentTypeFriNormal.HasValue Then
                    scCommand.Parameters.Add("@PaymentTypeFriNormal", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PaymentTypeFriNormal", SqlDbType.Decimal).Value = decPaymentTypeFriNormal
                End If
                If Not decPaymentTypeFriOneHalf.HasValue Then
                    scCommand.Parameters.Add("@PaymentTypeFriOneHalf", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PaymentTypeFriOneHalf", SqlDbType.Decimal).Value = decPaymentTypeFriOneHalf
                End If
                If Not decPaymentTypeFriTwo.HasValue Then
                    scCommand.Parameters.Add("@PaymentTypeFriTwo", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PaymentTypeFriTwo", SqlDbType.Decimal).Value = decPaymentTypeFriTwo
                End If
                If Not decPaymentTypeFriTwoHalf.HasValue Then
                    scCommand.Parameters.Add("@PaymentTypeFriTwoHalf", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PaymentTypeFriTwoHalf", SqlDbType.Decimal).Value = decPaymentTypeFriTwoHalf
                End If
                ' The break settings start here with the base triple of DefaultBreak, BreakApply
                ' and IsCompulsory. The Sat, Sun, Pub and Fri triples below repeat the same three
                ' columns.
                If Not decPaymentTypeDefaultBreak.HasValue Then
                    scCommand.Parameters.Add("@PaymentTypeDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PaymentTypeDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypeDefaultBreak
                End If
                ' BreakApply is bound as Decimal, like DefaultBreak, not as Bit. Only the
                ' IsCompulsory column in each triple is a flag.
                If Not decPaymentTypeBreakApply.HasValue Then
                    scCommand.Parameters.Add("@PaymentTypeBreakApply", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PaymentTypeBreakApply", SqlDbType.Decimal).Value = decPaymentTypeBreakApply
                End If
                ' A Nullable(Of Boolean) bound as SqlDbType.Bit gives three possible stored
                ' values: True is stored as 1, False as 0, and an empty Nullable as NULL. The same
                ' mapping applies to every Bit parameter below.
                If Not blnPaymentTypeIsCompulsory.HasValue Then
                    scCommand.Parameters.Add("@PaymentTypeIsCompulsory", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PaymentTypeIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypeIsCompulsory
                End If
                ' The Sat break triple begins here and follows the same NULL-or-value handling as
                ' the base triple.
                If Not decPaymentTypeSatDefaultBreak.HasValue Then
                    scCommand.Parameters.Add("@PaymentTypeSatDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PaymentTypeSatDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypeSatDefaultBreak
                End If
                If Not decPaymentTypeSatBreakApply.HasValue Then
                    scCommand.Parameters.Add("@PaymentTypeSatBreakApply", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PaymentTypeSatBreakApply", SqlDbType.Decimal).Value = decPaymentTypeSatBreakApply
                End If
                If Not blnPaymentTypeSatIsCompulsory.HasValue Then
                    scCommand.Parameters.Add("@PaymentTypeSatIsCompulsory", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PaymentTypeSatIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypeSatIsCompulsory
                End If
                ' The Sun break triple begins here. It has its own DefaultBreak, BreakApply and
                ' IsCompulsory values, separate from the base and Sat triples.
                If Not decPaymentTypeSunDefaultBreak.HasValue Then
                    scCommand.Parameters.Add("@PaymentTypeSunDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PaymentTypeSunDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypeSunDefaultBreak
                End If
                If Not decPaymentTypeSunBreakApply.HasValue Then
                    scCommand.Parameters.Add("@PaymentTypeSunBreakApply", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PaymentTypeSunBreakApply", SqlDbType.Decimal).Value = decPaymentTypeSunBreakApply
                End If
                If Not blnPaymentTypeSunIsCompulsory.HasValue Then
                    scCommand.Parameters.Add("@PaymentTypeSunIsCompulsory", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PaymentTypeSunIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypeSunIsCompulsory
                End If
                ' The Pub break triple begins here and is handled identically to the triples
                ' before it.
                If Not decPaymentTypePubDefaultBreak.HasValue Then
                    scCommand.Parameters.Add("@PaymentTypePubDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PaymentTypePubDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypePubDefaultBreak
                End If
                If Not decPaymentTypePubBreakApply.HasValue Then
                    scCommand.Parameters.Add("@PaymentTypePubBreakApply", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PaymentTypePubBreakApply", SqlDbType.Decimal).Value = decPaymentTypePubBreakApply
                End If
                If Not blnPaymentTypePubIsCompulsory.HasValue Then
                    scCommand.Parameters.Add("@PaymentTypePubIsCompulsory", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PaymentTypePubIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypePubIsCompulsory
                End If
                ' The Fri break triple begins here. It is the last of the five break triples that
                ' the INSERT lists.
                If Not decPaymentTypeFriDefaultBreak.HasValue Then
                    scCommand.Parameters.Add("@PaymentTypeFriDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PaymentTypeFriDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypeFriDefaultBreak
                End If
                If Not decPaymentTypeFriBreakApply.HasValue Then
                    scCommand.Parameters.Add("@PaymentTypeFriBreakApply", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PaymentTypeFriBreakApply", SqlDbType.Decimal).Value = decPaymentTypeFriBreakApply
                End If
                If Not blnPaymentTypeFriIsCompulsory.HasValue Then
                    scCommand.Parameters.Add("@PaymentTypeFriIsCompulsory", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PaymentTypeFriIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypeFriIsCompulsory
                End If
                ' The final two flags stand apart from the day groups, and each is optional in the
                ' same three-state way as the other Bit parameters.
                If Not blnPaymentTypeRDOIsActive.HasValue Then
                    scCommand.Parameters.Add("@PaymentTypeRDOIsActive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PaymentTypeRDOIsActive", SqlDbType.Bit).Value = blnPaymentTypeRDOIsActive
                End If
                If Not blnPaymentTypeSatExceptionIsActive.HasValue Then
                    scCommand.Parameters.Add("@PaymentTypeSatExceptionIsActive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PaymentTypeSatExceptionIsActive", SqlDbType.Bit).Value = blnPaymentTypeSatExceptionIsActive
                End If
                ' The affected-row count that ExecuteNonQuery returns is discarded. A successful
                ' insert is signalled only by this line returning without an exception. Anything
                ' the server rejects, such as a value outside a column's range or a violation of a
                ' table constraint, raises a SqlException here, which the general handler then
                ' wraps.
                scCommand.ExecuteNonQuery()
            End Using
            
        Catch e As System.Threading.ThreadAbortException
            
            ' A bare Throw rethrows the abort with its original stack. Because this handler comes
            ' before the general Exception handler, it keeps a thread abort from being wrapped
            ' into an ApplicationException. Callers therefore see the abort as its own type, and
            ' the runtime can carry on ending the thread.
            Throw
            
        Catch e As Exception
            
            ' an unexpected error!
            Throw New ApplicationException("clstPaymentType.Insert: Error inserting record to table ""tPaymentType"": " & e.Message, e)
            
        End Try
    End Sub

End Class
