' Adds one row to the tPaymentType table by running a single parameterised INSERT on a connection
' and transaction that the caller supplies. Insert binds each argument to a named SQL parameter
' and then executes the statement once. It turns Nothing into DBNull for every optional string,
' decimal and boolean column, so those columns receive SQL NULL. The caller owns the connection
' and the transaction: it must open the connection first, and it must commit or roll back
' afterwards, because the method only disposes its own command. Any failure other than a thread
' abort comes back as an ApplicationException, with the original exception kept as the inner
' exception.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clstPaymentType
#Region "Data Access Methods : Insert"
	''' --------------------------------------------------------------------------------
	''' <summary>
    '''   Insert a row onto the tPaymentType table.
	''' </summary>
	''' <param name="scConnection">A valid SqlConnection object.</param>
	''' <param name="stTransaction">A valid SqlTransaction object.</param>
    ''' <param name="decPaymentTypeID"></param>
    ''' <param name="strPaymentTypeDescription"></param>
    ''' <param name="strPaymentTypeMYOBPayroll"></param>
    ''' <param name="decPaymentTypeOthers"></param>
    ''' <param name="decPaymentTypeNormalHours"></param>
    ''' <param name="decPaymentTypeOneHalf"></param>
    ''' <param name="decPaymentTypeTwo"></param>
    ''' <param name="decPaymentTypeTwoHalf"></param>
    ''' <param name="decPaymentTypeSatNormal"></param>
    ''' <param name="decPaymentTypeSatOneHalf"></param>
    ''' <param name="decPaymentTypeSatTwo"></param>
    ''' <param name="decPaymentTypeSatTwoHalf"></param>
    ''' <param name="decPaymentTypeSunNormal"></param>
    ''' <param name="decPaymentTypeSunOneHalf"></param>
    ''' <param name="decPaymentTypeSunTwo"></param>
    ''' <param name="decPaymentTypeSunTwoHalf"></param>
    ''' <param name="decPaymentTypePubNormal"></param>
    ''' <param name="decPaymentTypePubOneHalf"></param>
    ''' <param name="decPaymentTypePubTwo"></param>
    ''' <param name="decPaymentTypePubTwoHalf"></param>
    ''' <param name="decPaymentTypeFriNormal"></param>
    ''' <param name="decPaymentTypeFriOneHalf"></param>
    ''' <param name="decPaymentTypeFriTwo"></param>
    ''' <param name="decPaymentTypeFriTwoHalf"></param>
    ''' <param name="decPaymentTypeDefaultBreak"></param>
    ''' <param name="decPaymentTypeBreakApply"></param>
    ''' <param name="blnPaymentTypeIsCompulsory"></param>
    ''' <param name="decPaymentTypeSatDefaultBreak"></param>
    ''' <param name="decPaymentTypeSatBreakApply"></param>
    ''' <param name="blnPaymentTypeSatIsCompulsory"></param>
    ''' <param name="decPaymentTypeSunDefaultBreak"></param>
    ''' <param name="decPaymentTypeSunBreakApply"></param>
    ''' <param name="blnPaymentTypeSunIsCompulsory"></param>
    ''' <param name="decPaymentTypePubDefaultBreak"></param>
    ''' <param name="decPaymentTypePubBreakApply"></param>
    ''' <param name="blnPaymentTypePubIsCompulsory"></param>
    ''' <param name="decPaymentTypeFriDefaultBreak"></param>
    ''' <param name="decPaymentTypeFriBreakApply"></param>
    ''' <param name="blnPaymentTypeFriIsCompulsory"></param>
    ''' <param name="blnPaymentTypeRDOIsActive"></param>
    ''' <param name="blnPaymentTypeSatExceptionIsActive"></param>
	''' <remarks>
	''' </remarks>
	''' <history>
	''' 	[02/05/2006]	Generated
	''' </history>
	''' --------------------------------------------------------------------------------
	Friend Shared Sub Insert( _
			ByVal scConnection As SqlConnection, _
			ByVal stTransaction As SqlTransaction, _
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
            ByVal blnPaymentTypeSatExceptionIsActive As Nullable(Of Boolean) _
	)
		' The Try covers both building the parameters and executing the command, so a problem in
		' either step leaves through the same wrapping catch below.
		Try
            ' The column list and the VALUES list pair up by position, and both hold 41 entries.
            ' Adding or removing a column means editing both lists and the matching Parameters.Add
            ' block. A placeholder that never gets a parameter makes the server reject the
            ' statement when it runs. All values travel as parameters, so a description containing
            ' a quote is sent as data and is not parsed as SQL text.
            Dim strSQL_STATEMENT As String = "INSERT INTO [tPaymentType] ([PaymentTypeID], [PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], [PaymentTypeOneHalf], [PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], [PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], [PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], [PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive]) VALUES (@PaymentTypeID, @PaymentTypeDescription, @PaymentTypeMYOBPayroll, @PaymentTypeOthers, @PaymentTypeNormalHours, @PaymentTypeOneHalf, @PaymentTypeTwo, @PaymentTypeTwoHalf, @PaymentTypeSatNormal, @PaymentTypeSatOneHalf, @PaymentTypeSatTwo, @PaymentTypeSatTwoHalf, @PaymentTypeSunNormal, @PaymentTypeSunOneHalf, @PaymentTypeSunTwo, @PaymentTypeSunTwoHalf, @PaymentTypePubNormal, @PaymentTypePubOneHalf, @PaymentTypePubTwo, @PaymentTypePubTwoHalf, @PaymentTypeFriNormal, @PaymentTypeFriOneHalf, @PaymentTypeFriTwo, @PaymentTypeFriTwoHalf, @PaymentTypeDefaultBreak, @PaymentTypeBreakApply, @PaymentTypeIsCompulsory, @PaymentTypeSatDefaultBreak, @PaymentTypeSatBreakApply, @PaymentTypeSatIsCompulsory, @PaymentTypeSunDefaultBreak, @PaymentTypeSunBreakApply, @PaymentTypeSunIsCompulsory, @PaymentTypePubDefaultBreak, @PaymentTypePubBreakApply, @PaymentTypePubIsCompulsory, @PaymentTypeFriDefaultBreak, @PaymentTypeFriBreakApply, @PaymentTypeFriIsCompulsory, @PaymentTypeRDOIsActive, @PaymentTypeSatExceptionIsActive)"

			' Create a new instance of a SqlCommand object.
			Using cmdToExecute As SqlCommand = New SqlCommand(strSQL_STATEMENT, scConnection, stTransaction)

                ' Create SqlParameter objects.
                cmdToExecute.Parameters.Add("@PaymentTypeID", SqlDbType.Decimal).Value = decPaymentTypeID
                ' Description gets no DBNull substitution, unlike the optional columns below, so
                ' the caller must pass a real string. SqlClient treats a parameter whose Value is
                ' Nothing as not supplied, and the insert then fails and surfaces as the wrapped
                ' ApplicationException. An empty string is different: it is stored as an empty
                ' value, not NULL.
                cmdToExecute.Parameters.Add("@PaymentTypeDescription", SqlDbType.VarChar).Value = strPaymentTypeDescription
                ' Nothing must become DBNull.Value before binding, because SqlClient only sends
                ' SQL NULL for DBNull. A Nothing value would count as a missing parameter and the
                ' whole statement would fail.
                If (strPaymentTypeMYOBPayroll Is Nothing) Then
                    ' The column type is still declared as VarChar even when the value is NULL, so
                    ' the parameter keeps the same SQL type in both branches.
                    cmdToExecute.Parameters.Add("@PaymentTypeMYOBPayroll", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    ' No size is given for this VarChar parameter, so SqlClient infers the length
                    ' from the string it is given.
                    cmdToExecute.Parameters.Add("@PaymentTypeMYOBPayroll", SqlDbType.VarChar).Value = strPaymentTypeMYOBPayroll
                End If
                ' For a Nullable(Of Decimal), Is Nothing is True exactly when the value has no
                ' content (HasValue is False). This branch therefore separates an absent amount
                ' from a real amount of zero: Nothing is stored as NULL, while 0D is stored as 0.
                If (decPaymentTypeOthers Is Nothing) Then
                    cmdToExecute.Parameters.Add("@PaymentTypeOthers", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    ' Assigning a Nullable that holds a value boxes the underlying Decimal, so the
                    ' parameter receives a plain Decimal. For example, 12.5D is stored as 12.5.
                    cmdToExecute.Parameters.Add("@PaymentTypeOthers", SqlDbType.Decimal).Value = decPaymentTypeOthers
                End If
                ' NormalHours, OneHalf and Two are plain Decimal arguments, so they are always
                ' bound with a number and can never be written as NULL. A caller with nothing to
                ' store here ends up writing 0.
                cmdToExecute.Parameters.Add("@PaymentTypeNormalHours", SqlDbType.Decimal).Value = decPaymentTypeNormalHours
                cmdToExecute.Parameters.Add("@PaymentTypeOneHalf", SqlDbType.Decimal).Value = decPaymentTypeOneHalf
                ' This is the last of the three required decimals. From the next line on, every
                ' remaining column follows the same pattern: test for Nothing, then bind either
                ' DBNull or the value.
                cmdToExecute.Parameters.Add("@PaymentTypeTwo", SqlDbType.Decimal).Value = decPaymentTypeTwo
                ' TwoHalf is optional, unlike the three rate columns just above it, so it gets the
                ' DBNull substitution.
                If (decPaymentTypeTwoHalf Is Nothing) Then
                    cmdToExecute.Parameters.Add("@PaymentTypeTwoHalf", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    ' Each optional parameter is added in exactly one branch of its If. Every
                    ' placeholder in the statement is therefore bound once, whichever branch runs.
                    cmdToExecute.Parameters.Add("@PaymentTypeTwoHalf", SqlDbType.Decimal).Value = decPaymentTypeTwoHalf
                End If
                ' The four Sat rate columns are checked one at a time. Passing Nothing for one of
                ' them stores NULL only in that column and leaves the other three as given.
                If (decPaymentTypeSatNormal Is Nothing) Then
                    cmdToExecute.Parameters.Add("@PaymentTypeSatNormal", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PaymentTypeSatNormal", SqlDbType.Decimal).Value = decPaymentTypeSatNormal
                End If
                ' A second Sat rate column, following the same independent check as the one above.
                If (decPaymentTypeSatOneHalf Is Nothing) Then
                    cmdToExecute.Parameters.Add("@PaymentTypeSatOneHalf", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PaymentTypeSatOneHalf", SqlDbType.Decimal).Value = decPaymentTypeSatOneHalf
                End If
                If (decPaymentTypeSatTwo Is Nothing) Then
                    cmdToExecute.Parameters.Add("@PaymentTypeSatTwo", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PaymentTypeSatTwo", SqlDbType.Decimal).Value = decPaymentTypeSatTwo
                End If
                If (decPaymentTypeSatTwoHalf Is Nothing) Then
                    cmdToExecute.Parameters.Add("@PaymentTypeSatTwoHalf", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PaymentTypeSatTwoHalf", SqlDbType.Decimal).Value = decPaymentTypeSatTwoHalf
                End If
                ' The Sun group repeats the four-column pattern of the Sat group. The parameter
                ' names differ only in their prefix, so a copy-and-paste edit must change both the
                ' name string and the argument it binds.
                If (decPaymentTypeSunNormal Is Nothing) Then
                    cmdToExecute.Parameters.Add("@PaymentTypeSunNormal", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PaymentTypeSunNormal", SqlDbType.Decimal).Value = decPaymentTypeSunNormal
                End If
                If (decPaymentTypeSunOneHalf Is Nothing) Then
                    cmdToExecute.Parameters.Add("@PaymentTypeSunOneHalf", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PaymentTypeSunOneHalf", SqlDbType.Decimal).Value = decPaymentTypeSunOneHalf
                End If
                ' If the argument here were swapped with a neighbouring one, the insert would
                ' still succeed but the value would land in the wrong column. The server checks
                ' only the types, not which value belongs where.
                If (decPaymentTypeSunTwo Is Nothing) Then
                    cmdToExecute.Parameters.Add("@PaymentTypeSunTwo", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PaymentTypeSunTwo", SqlDbType.Decimal).Value = decPaymentTypeSunTwo
                End If
                If (decPaymentTypeSunTwoHalf Is Nothing) Then
                    cmdToExecute.Parameters.Add("@PaymentTypeSunTwoHalf", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PaymentTypeSunTwoHalf", SqlDbType.Decimal).Value = decPaymentTypeSunTwoHalf
                End If
                ' The Pub group uses the same four-column pattern. Each of its columns becomes
                ' NULL on its own when its argument is Nothing.
                If (decPaymentTypePubNormal Is Nothing) Then
                    cmdToExecute.Parameters.Add("@PaymentTypePubNormal", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PaymentTypePubNormal", SqlDbType.Decimal).Value = decPaymentTypePubNormal
                End If
                If (decPaymentTypePubOneHalf Is Nothing) Then
                    cmdToExecute.Parameters.Add("@PaymentTypePubOneHalf", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PaymentTypePubOneHalf", SqlDbType.Decimal).Value = decPaymentTypePubOneHalf
                End If
                If (decPaymentTypePubTwo Is Nothing) Then
                    cmdToExecute.Parameters.Add("@PaymentTypePubTwo", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PaymentTypePubTwo", SqlDbType.Decimal).Value = decPaymentTypePubTwo
                End If
                If (decPaymentTypePubTwoHalf Is Nothing) Then
                    cmdToExecute.Parameters.Add("@PaymentTypePubTwoHalf", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PaymentTypePubTwoHalf", SqlDbType.Decimal).Value = decPaymentTypePubTwoHalf
                End If
                ' The Fri group completes the per-day rate columns. Together with the unprefixed
                ' group, this gives twenty rate parameters: four required or optional unprefixed
                ' ones, the TwoHalf column, and four for each prefixed group.
                If (decPaymentTypeFriNormal Is Nothing) Then
                    cmdToExecute.Parameters.Add("@PaymentTypeFriNormal", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PaymentTypeFriNormal", SqlDbType.Decimal).Value = decPaymentTypeFriNormal
                End If
                If (decPaymentTypeFriOneHalf Is Nothing) Then
                    cmdToExecute.Parameters.Add("@PaymentTypeFriOneHalf", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PaymentTypeFriOneHalf", SqlDbType.Decimal).Value = decPaymentTypeFriOneHalf
                End If
                If (decPaymentTypeFriTwo Is Nothing) Then
                    cmdToExecute.Parameters.Add("@PaymentTypeFriTwo", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PaymentTypeFriTwo", SqlDbType.Decimal).Value = decPaymentTypeFriTwo
                End If
                If (decPaymentTypeFriTwoHalf Is Nothing) Then
                    cmdToExecute.Parameters.Add("@PaymentTypeFriTwoHalf", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PaymentTypeFriTwoHalf", SqlDbType.Decimal).Value = decPaymentTypeFriTwoHalf
                End If
                ' From here on the parameters come in trios of DefaultBreak, BreakApply and
                ' IsCompulsory. The unprefixed trio comes first, followed by the Sat, Sun, Pub and
                ' Fri trios in that order, which matches the column order in the INSERT.
                If (decPaymentTypeDefaultBreak Is Nothing) Then
                    cmdToExecute.Parameters.Add("@PaymentTypeDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PaymentTypeDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypeDefaultBreak
                End If
                ' BreakApply is bound as a Decimal like DefaultBreak, and it becomes NULL only
                ' when its own argument is Nothing.
                If (decPaymentTypeBreakApply Is Nothing) Then
                    cmdToExecute.Parameters.Add("@PaymentTypeBreakApply", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PaymentTypeBreakApply", SqlDbType.Decimal).Value = decPaymentTypeBreakApply
                End If
                ' Boolean columns are bound as SqlDbType.Bit. A boxed True is stored as 1 and
                ' False as 0, while Nothing is stored as NULL, so this column can hold three
                ' distinct states.
                If (blnPaymentTypeIsCompulsory Is Nothing) Then
                    cmdToExecute.Parameters.Add("@PaymentTypeIsCompulsory", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PaymentTypeIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypeIsCompulsory
                End If
                ' The Sat trio mirrors the unprefixed trio above. Each of its three values is
                ' checked separately, so a compulsory flag can be stored while the break amounts
                ' are left NULL.
                If (decPaymentTypeSatDefaultBreak Is Nothing) Then
                    cmdToExecute.Parameters.Add("@PaymentTypeSatDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PaymentTypeSatDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypeSatDefaultBreak
                End If
                If (decPaymentTypeSatBreakApply Is Nothing) Then
                    cmdToExecute.Parameters.Add("@PaymentTypeSatBreakApply", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PaymentTypeSatBreakApply", SqlDbType.Decimal).Value = decPaymentTypeSatBreakApply
                End If
                ' This is the Sat trio's Bit column, using the same three-state True/False/NULL
                ' handling as the unprefixed IsCompulsory.
                If (blnPaymentTypeSatIsCompulsory Is Nothing) Then
                    cmdToExecute.Parameters.Add("@PaymentTypeSatIsCompulsory", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PaymentTypeSatIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypeSatIsCompulsory
                End If
                ' The Sun trio follows the same DefaultBreak, BreakApply, IsCompulsory order as
                ' the other trios.
                If (decPaymentTypeSunDefaultBreak Is Nothing) Then
                    cmdToExecute.Parameters.Add("@PaymentTypeSunDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PaymentTypeSunDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypeSunDefaultBreak
                End If
                If (decPaymentTypeSunBreakApply Is Nothing) Then
                    cmdToExecute.Parameters.Add("@PaymentTypeSunBreakApply", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PaymentTypeSunBreakApply", SqlDbType.Decimal).Value = decPaymentTypeSunBreakApply
                End If
                If (blnPaymentTypeSunIsCompulsory Is Nothing) Then
                    cmdToExecute.Parameters.Add("@PaymentTypeSunIsCompulsory", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PaymentTypeSunIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypeSunIsCompulsory
                End If
                ' The Pub trio uses the same pattern again; its two decimals and its flag are each
                ' independently NULL-able.
                If (decPaymentTypePubDefaultBreak Is Nothing) Then
                    cmdToExecute.Parameters.Add("@PaymentTypePubDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PaymentTypePubDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypePubDefaultBreak
                End If
                If (decPaymentTypePubBreakApply Is Nothing) Then
                    cmdToExecute.Parameters.Add("@PaymentTypePubBreakApply", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PaymentTypePubBreakApply", SqlDbType.Decimal).Value = decPaymentTypePubBreakApply
                End If
                If (blnPaymentTypePubIsCompulsory Is Nothing) Then
                    cmdToExecute.Parameters.Add("@PaymentTypePubIsCompulsory", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PaymentTypePubIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypePubIsCompulsory
                End If
                ' The Fri trio is the last of the per-day break groups before the two standalone
                ' flags.
                If (decPaymentTypeFriDefaultBreak Is Nothing) Then
                    cmdToExecute.Parameters.Add("@PaymentTypeFriDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PaymentTypeFriDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypeFriDefaultBreak
                End If
                If (decPaymentTypeFriBreakApply Is Nothing) Then
                    cmdToExecute.Parameters.Add("@PaymentTypeFriBreakApply", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PaymentTypeFriBreakApply", SqlDbType.Decimal).Value = decPaymentTypeFriBreakApply
                End If
                ' This is the Fri trio's Bit column. After it, only the two standalone flags
                ' remain.
                If (blnPaymentTypeFriIsCompulsory Is Nothing) Then
                    cmdToExecute.Parameters.Add("@PaymentTypeFriIsCompulsory", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PaymentTypeFriIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypeFriIsCompulsory
                End If
                ' RDOIsActive is a standalone Bit column with the same True/False/NULL handling as
                ' the compulsory flags.
                If (blnPaymentTypeRDOIsActive Is Nothing) Then
                    cmdToExecute.Parameters.Add("@PaymentTypeRDOIsActive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@PaymentTypeRDOIsActive", SqlDbType.Bit).Value = blnPaymentTypeRDOIsActive
                End If
                ' SatExceptionIsActive is the 41st and final parameter, matching the last
                ' placeholder in the statement. Any new column should have its parameter added in
                ' the same way so that the two lists stay in step.
                If (blnPaymentTypeSatExceptionIsActive Is Nothing) Then
                    cmdToExecute.Parameters.Add("@PaymentTypeSatExceptionIsActive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    ' Once this last branch has run, every placeholder has exactly one bound
                    ' parameter, and ExecuteNonQuery can run the INSERT inside the caller's
                    ' transaction.
                    cmdToExecute.Parameters.Add("@PaymentTypeSatExceptionIsActive", SqlDbType.Bit).Value = blnPaymentTypeSatExceptionIsActive
                End If

				' Excute the query.
				cmdToExecute.ExecuteNonQuery()

			End Using

		Catch ex As System.Threading.ThreadAbortException
			' Catch clauses are tested in order, so this one must stay above the general Exception
			' handler. A thread abort is rethrown unchanged, keeping its type and stack, instead
			' of being wrapped. The runtime raises it again at the end of any catch block in any
			' case, so wrapping it would not stop the abort.
			Throw

		Catch ex As Exception
            ' Every other failure is rethrown with the method and table names prefixed to the
            ' message. This covers constraint violations reported by the server, a missing
            ' parameter, a closed connection, or a transaction that does not belong to the
            ' connection. The original exception stays as InnerException, so a caller can still
            ' inspect a SqlException. Nothing is rolled back here, and the command has already
            ' been disposed by the Using block, so the caller decides what happens to the
            ' transaction.
            Throw New ApplicationException("clstPaymentType.Insert: Error inserting record to table ""tPaymentType"": " + ex.Message, ex)

		End Try
	End Sub

#End Region

End Class
