' Adds one payment-type row to the tPaymentType table and returns the identity value the database
' generated for it. The single shared function builds a fixed INSERT statement naming 40 columns
' and binds each argument to a matching named parameter. Every optional value that is Nothing
' becomes SQL NULL. The statement runs on the caller's connection and transaction, and a second
' query on that same connection and transaction then reads the new identity, so the two commands
' must stay in this order. Failures other than thread aborts come back wrapped in an
' ApplicationException that names this method and the table.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clstPaymentType

#Region "Miscellaneous Data Access Methods"

    ''' <summary>
    ''' Insert new record to table "tPaymentType".
    ''' </summary>
    ''' <param name="scConnection">Connection used for Insert command</param>
    ''' <param name="stTransaction">Transaction used for Insert command</param>
    ''' <param name="strPaymentTypeDescription">Value for field "PaymentTypeDescription"</param>
    ''' <param name="strPaymentTypeMYOBPayroll">Value for field "PaymentTypeMYOBPayroll"</param>
    ''' <param name="decPaymentTypeOthers">Value for field "PaymentTypeOthers"</param>
    ''' <param name="decPaymentTypeNormalHours">Value for field "PaymentTypeNormalHours"</param>
    ''' <param name="decPaymentTypeFriNormal">Value for field "PaymentTypeFriNormal"</param>
    ''' <param name="decPaymentTypePubNormal">Value for field "PaymentTypePubNormal"</param>
    ''' <param name="decPaymentTypeSatNormal">Value for field "PaymentTypeSatNormal"</param>
    ''' <param name="decPaymentTypeSunNormal">Value for field "PaymentTypeSunNormal"</param>
    ''' <param name="decPaymentTypeOneHalf">Value for field "PaymentTypeOneHalf"</param>
    ''' <param name="decPaymentTypeFriOneHalf">Value for field "PaymentTypeFriOneHalf"</param>
    ''' <param name="decPaymentTypePubOneHalf">Value for field "PaymentTypePubOneHalf"</param>
    ''' <param name="decPaymentTypeSatOneHalf">Value for field "PaymentTypeSatOneHalf"</param>
    ''' <param name="decPaymentTypeSunOneHalf">Value for field "PaymentTypeSunOneHalf"</param>
    ''' <param name="decPaymentTypeTwo">Value for field "PaymentTypeTwo"</param>
    ''' <param name="decPaymentTypeFriTwo">Value for field "PaymentTypeFriTwo"</param>
    ''' <param name="decPaymentTypePubTwo">Value for field "PaymentTypePubTwo"</param>
    ''' <param name="decPaymentTypeSatTwo">Value for field "PaymentTypeSatTwo"</param>
    ''' <param name="decPaymentTypeSunTwo">Value for field "PaymentTypeSunTwo"</param>
    ''' <param name="decPaymentTypeTwoHalf">Value for field "PaymentTypeTwoHalf"</param>
    ''' <param name="decPaymentTypeFriTwoHalf">Value for field "PaymentTypeFriTwoHalf"</param>
    ''' <param name="decPaymentTypePubTwoHalf">Value for field "PaymentTypePubTwoHalf"</param>
    ''' <param name="decPaymentTypeSatTwoHalf">Value for field "PaymentTypeSatTwoHalf"</param>
    ''' <param name="decPaymentTypeSunTwoHalf">Value for field "PaymentTypeSunTwoHalf"</param>
    ''' <param name="decPaymentTypeDefaultBreak">Value for field "PaymentTypeDefaultBreak"</param>
    ''' <param name="decPaymentTypeFriDefaultBreak">Value for field "PaymentTypeFriDefaultBreak"</param>
    ''' <param name="decPaymentTypePubDefaultBreak">Value for field "PaymentTypePubDefaultBreak"</param>
    ''' <param name="decPaymentTypeSatDefaultBreak">Value for field "PaymentTypeSatDefaultBreak"</param>
    ''' <param name="decPaymentTypeSunDefaultBreak">Value for field "PaymentTypeSunDefaultBreak"</param> 
    ''' <param name="decPaymentTypeBreakApply">Value for field "PaymentTypeBreakApply"</param>
    ''' <param name="decPaymentTypeFriBreakApply">Value for field "PaymentTypeFriBreakApply"</param>
    ''' <param name="decPaymentTypePubBreakApply">Value for field "PaymentTypePubBreakApply"</param>
    ''' <param name="decPaymentTypeSatBreakApply">Value for field "PaymentTypeSatBreakApply"</param>
    ''' <param name="decPaymentTypeSunBreakApply">Value for field "PaymentTypeSunBreakApply"</param>
    ''' <param name="blnPaymentTypeIsCompulsory">Value for field "PaymentTypeIsCompulsory"</param>
    ''' <param name="blnPaymentTypeFriIsCompulsory">Value for field "PaymentTypeFriIsCompulsory"</param>
    ''' <param name="blnPaymentTypePubIsCompulsory">Value for field "PaymentTypePubIsCompulsory"</param>
    ''' <param name="blnPaymentTypeSatIsCompulsory">Value for field "PaymentTypeSatIsCompulsory"</param>
    ''' <param name="blnPaymentTypeSunIsCompulsory">Value for field "PaymentTypeSunIsCompulsory"</param>
    ''' <param name="blnPaymentTypeSatExceptionIsActive">Value for field "PaymentTypeSatExceptionIsActive"</param>
    ''' <param name="blnPaymentTypeRDOIsActive">Value for field "PaymentTypeRDOIsActive"</param>
    ''' <returns>Returns identity value of newly inserted record in table "tPaymentType"</returns>
    ''' <remarks>Automatically generated.</remarks>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection,
                                    ByVal stTransaction As SqlTransaction,
                                    ByVal strPaymentTypeDescription As String,
                                    ByVal strPaymentTypeMYOBPayroll As String,
                                    ByVal decPaymentTypeOthers As System.Nullable(Of Decimal),
                                    ByVal decPaymentTypeNormalHours As Decimal,
                                    ByVal decPaymentTypeOneHalf As Decimal,
                                    ByVal decPaymentTypeTwo As Decimal,
                                    ByVal decPaymentTypeTwoHalf As System.Nullable(Of Decimal),
                                    ByVal decPaymentTypeSatNormal As System.Nullable(Of Decimal),
                                    ByVal decPaymentTypeSatOneHalf As System.Nullable(Of Decimal),
                                    ByVal decPaymentTypeSatTwo As System.Nullable(Of Decimal),
                                    ByVal decPaymentTypeSatTwoHalf As System.Nullable(Of Decimal),
                                    ByVal decPaymentTypeSunNormal As System.Nullable(Of Decimal),
                                    ByVal decPaymentTypeSunOneHalf As System.Nullable(Of Decimal),
                                    ByVal decPaymentTypeSunTwo As System.Nullable(Of Decimal),
                                    ByVal decPaymentTypeSunTwoHalf As System.Nullable(Of Decimal),
                                    ByVal decPaymentTypePubNormal As System.Nullable(Of Decimal),
                                    ByVal decPaymentTypePubOneHalf As System.Nullable(Of Decimal),
                                    ByVal decPaymentTypePubTwo As System.Nullable(Of Decimal),
                                    ByVal decPaymentTypePubTwoHalf As System.Nullable(Of Decimal),
                                    ByVal decPaymentTypeFriNormal As System.Nullable(Of Decimal),
                                    ByVal decPaymentTypeFriOneHalf As System.Nullable(Of Decimal),
                                    ByVal decPaymentTypeFriTwo As System.Nullable(Of Decimal),
                                    ByVal decPaymentTypeFriTwoHalf As System.Nullable(Of Decimal),
                                    ByVal decPaymentTypeDefaultBreak As System.Nullable(Of Decimal),
                                    ByVal decPaymentTypeBreakApply As System.Nullable(Of Decimal),
                                    ByVal blnPaymentTypeIsCompulsory As System.Nullable(Of Boolean),
                                     ByVal decPaymentTypeSatDefaultBreak As System.Nullable(Of Decimal),
                                    ByVal decPaymentTypeSatBreakApply As System.Nullable(Of Decimal),
                                    ByVal blnPaymentTypeSatIsCompulsory As System.Nullable(Of Boolean),
                                    ByVal decPaymentTypeSunDefaultBreak As System.Nullable(Of Decimal),
                                    ByVal decPaymentTypeSunBreakApply As System.Nullable(Of Decimal),
                                    ByVal blnPaymentTypeSunIsCompulsory As System.Nullable(Of Boolean),
                                    ByVal decPaymentTypePubDefaultBreak As System.Nullable(Of Decimal),
                                    ByVal decPaymentTypePubBreakApply As System.Nullable(Of Decimal),
                                    ByVal blnPaymentTypePubIsCompulsory As System.Nullable(Of Boolean),
                                    ByVal decPaymentTypeFriDefaultBreak As System.Nullable(Of Decimal),
                                    ByVal decPaymentTypeFriBreakApply As System.Nullable(Of Decimal),
                                    ByVal blnPaymentTypeFriIsCompulsory As System.Nullable(Of Boolean),
                                    ByVal blnPaymentTypeRDOIsActive As System.Nullable(Of Boolean),
                                     ByVal blnPaymentTypeSatExceptionIsActive As System.Nullable(Of Boolean)) As Decimal
        ' The column list and the VALUES list line up one to one, 40 columns against 40 parameters
        ' in the same order, so adding or removing a column means editing both lists and the
        ' matching Parameters.Add call below. SqlClient binds by parameter name, not position, so
        ' the Add calls need not follow this string's order. Each @name used here still needs an
        ' Add call with exactly the same name, or the command fails.
        Const C_INSERT_SQL As String = "INSERT INTO [tPaymentType] " _
           & "([PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], [PaymentTypeOneHalf], " _
           & "[PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], " _
           & "[PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], [PaymentTypeSunTwo], " _
           & "[PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], " _
           & "[PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], " _
           & "[PaymentTypeFriTwoHalf], [PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], " _
           & "[PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], " _
           & "[PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], " _
           & "[PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], " _
           & "[PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive]) VALUES (@PaymentTypeDescription, " _
           & "@PaymentTypeMYOBPayroll, @PaymentTypeOthers, @PaymentTypeNormalHours, @PaymentTypeOneHalf, @PaymentTypeTwo, @PaymentTypeTwoHalf, " _
           & "@PaymentTypeSatNormal, @PaymentTypeSatOneHalf, " _
           & "@PaymentTypeSatTwo, @PaymentTypeSatTwoHalf, @PaymentTypeSunNormal, @PaymentTypeSunOneHalf, @PaymentTypeSunTwo, " _
           & "@PaymentTypeSunTwoHalf, @PaymentTypePubNormal, @PaymentTypePubOneHalf, @PaymentTypePubTwo, @PaymentTypePubTwoHalf, " _
           & "@PaymentTypeFriNormal, @PaymentTypeFriOneHalf, @PaymentTypeFriTwo, @PaymentTypeFriTwoHalf, " _
           & "@PaymentTypeDefaultBreak, @PaymentTypeBreakApply, @PaymentTypeIsCompulsory," _
           & " @PaymentTypeSatDefaultBreak, @PaymentTypeSatBreakApply, @PaymentTypeSatIsCompulsory, " _
           & "@PaymentTypeSunDefaultBreak, @PaymentTypeSunBreakApply, @PaymentTypeSunIsCompulsory, " _
           & "@PaymentTypePubDefaultBreak, @PaymentTypePubBreakApply, @PaymentTypePubIsCompulsory, " _
           & "@PaymentTypeFriDefaultBreak, @PaymentTypeFriBreakApply, @PaymentTypeFriIsCompulsory, @PaymentTypeRDOIsActive, @PaymentTypeSatExceptionIsActive)"

        ' Both commands run inside this one Try, so a failure in either the insert or the identity
        ' read is reported the same way. Nothing here opens the connection or commits or rolls
        ' back the transaction, so the caller must pass an open connection and decides the
        ' transaction's outcome afterwards. Each command also receives stTransaction, because
        ' SqlClient rejects a command on a connection with a pending transaction unless the
        ' command is enlisted in it.
        Try
            ' Insert record.
            Using cmdInsert As New SqlCommand(C_INSERT_SQL, scConnection, stTransaction)
                ' Description is bound with no Nothing check, unlike the MYOB payroll string
                ' below. A parameter whose Value is Nothing is treated as not supplied rather than
                ' sent as SQL NULL, so callers are expected to pass a real string here.
                cmdInsert.Parameters.Add("@PaymentTypeDescription", SqlDbType.VarChar).Value = strPaymentTypeDescription
                ' Optional string: Nothing becomes DBNull.Value, so the column receives NULL; any
                ' other string, including an empty one, is sent as given.
                If strPaymentTypeMYOBPayroll Is Nothing Then
                    cmdInsert.Parameters.Add("@PaymentTypeMYOBPayroll", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@PaymentTypeMYOBPayroll", SqlDbType.VarChar).Value = strPaymentTypeMYOBPayroll
                End If
                ' Each nullable argument follows this pattern: an empty Nullable becomes
                ' DBNull.Value, otherwise its underlying value is boxed and sent. For example,
                ' decPaymentTypeOthers = 12.5D stores 12.5, while passing Nothing stores NULL in
                ' PaymentTypeOthers.
                If decPaymentTypeOthers Is Nothing Then
                    cmdInsert.Parameters.Add("@PaymentTypeOthers", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@PaymentTypeOthers", SqlDbType.Decimal).Value = decPaymentTypeOthers
                End If
                ' These three rates are plain Decimal arguments, so this method can never write
                ' NULL to their columns. A caller with no value must still pass a number, and 0 is
                ' then stored as 0 rather than NULL.
                cmdInsert.Parameters.Add("@PaymentTypeNormalHours", SqlDbType.Decimal).Value = decPaymentTypeNormalHours
                cmdInsert.Parameters.Add("@PaymentTypeOneHalf", SqlDbType.Decimal).Value = decPaymentTypeOneHalf
                cmdInsert.Parameters.Add("@PaymentTypeTwo", SqlDbType.Decimal).Value = decPaymentTypeTwo
                ' From TwoHalf onward every remaining argument is nullable and goes through this
                ' same Nothing-to-NULL check.
                If decPaymentTypeTwoHalf Is Nothing Then
                    cmdInsert.Parameters.Add("@PaymentTypeTwoHalf", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@PaymentTypeTwoHalf", SqlDbType.Decimal).Value = decPaymentTypeTwoHalf
                End If
                ' Saturday block: four rate columns, Normal, OneHalf, Two and TwoHalf, each
                ' independently NULL or a value. For instance, SatNormal = 8 with SatTwoHalf =
                ' Nothing leaves the row holding 8 and NULL respectively.
                If decPaymentTypeSatNormal Is Nothing Then
                    cmdInsert.Parameters.Add("@PaymentTypeSatNormal", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@PaymentTypeSatNormal", SqlDbType.Decimal).Value = decPaymentTypeSatNormal
                End If
                If decPaymentTypeSatOneHalf Is Nothing Then
                    cmdInsert.Parameters.Add("@PaymentTypeSatOneHalf", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@PaymentTypeSatOneHalf", SqlDbType.Decimal).Value = decPaymentTypeSatOneHalf
                End If
                If decPaymentTypeSatTwo Is Nothing Then
                    cmdInsert.Parameters.Add("@PaymentTypeSatTwo", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@PaymentTypeSatTwo", SqlDbType.Decimal).Value = decPaymentTypeSatTwo
                End If
                If decPaymentTypeSatTwoHalf Is Nothing Then
                    cmdInsert.Parameters.Add("@PaymentTypeSatTwoHalf", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@PaymentTypeSatTwoHalf", SqlDbType.Decimal).Value = decPaymentTypeSatTwoHalf
                End If
                ' Sunday rates use the same four-column layout as Saturday. Positional callers
                ' must follow the declared signature order (base, Saturday, Sunday, Pub, Fri).
                ' Every rate argument has the same Decimal type, so two swapped arguments still
                ' compile and silently land in the wrong columns.
                If decPaymentTypeSunNormal Is Nothing Then
                    cmdInsert.Parameters.Add("@PaymentTypeSunNormal", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@PaymentTypeSunNormal", SqlDbType.Decimal).Value = decPaymentTypeSunNormal
                End If
                If decPaymentTypeSunOneHalf Is Nothing Then
                    cmdInsert.Parameters.Add("@PaymentTypeSunOneHalf", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@PaymentTypeSunOneHalf", SqlDbType.Decimal).Value = decPaymentTypeSunOneHalf
                End If
                If decPaymentTypeSunTwo Is Nothing Then
                    cmdInsert.Parameters.Add("@PaymentTypeSunTwo", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@PaymentTypeSunTwo", SqlDbType.Decimal).Value = decPaymentTypeSunTwo
                End If
                If decPaymentTypeSunTwoHalf Is Nothing Then
                    cmdInsert.Parameters.Add("@PaymentTypeSunTwoHalf", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@PaymentTypeSunTwoHalf", SqlDbType.Decimal).Value = decPaymentTypeSunTwoHalf
                End If
                ' Pub rates, same layout. This method applies no range or sign check, so a
                ' negative or very large value reaches the database as given, and any rejection by
                ' the server surfaces as the wrapped exception below.
                If decPaymentTypePubNormal Is Nothing Then
                    cmdInsert.Parameters.Add("@PaymentTypePubNormal", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@PaymentTypePubNormal", SqlDbType.Decimal).Value = decPaymentTypePubNormal
                End If
                If decPaymentTypePubOneHalf Is Nothing Then
                    cmdInsert.Parameters.Add("@PaymentTypePubOneHalf", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@PaymentTypePubOneHalf", SqlDbType.Decimal).Value = decPaymentTypePubOneHalf
                End If
                If decPaymentTypePubTwo Is Nothing Then
                    cmdInsert.Parameters.Add("@PaymentTypePubTwo", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@PaymentTypePubTwo", SqlDbType.Decimal).Value = decPaymentTypePubTwo
                End If
                If decPaymentTypePubTwoHalf Is Nothing Then
                    cmdInsert.Parameters.Add("@PaymentTypePubTwoHalf", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@PaymentTypePubTwoHalf", SqlDbType.Decimal).Value = decPaymentTypePubTwoHalf
                End If
                ' Fri rates end the four-column rate groups. After them come the break and
                ' compulsory settings, which repeat per group in the order base, Sat, Sun, Pub,
                ' Fri.
                If decPaymentTypeFriNormal Is Nothing Then
                    cmdInsert.Parameters.Add("@PaymentTypeFriNormal", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@PaymentTypeFriNormal", SqlDbType.Decimal).Value = decPaymentTypeFriNormal
                End If
                If decPaymentTypeFriOneHalf Is Nothing Then
                    cmdInsert.Parameters.Add("@PaymentTypeFriOneHalf", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@PaymentTypeFriOneHalf", SqlDbType.Decimal).Value = decPaymentTypeFriOneHalf
                End If
                If decPaymentTypeFriTwo Is Nothing Then
                    cmdInsert.Parameters.Add("@PaymentTypeFriTwo", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@PaymentTypeFriTwo", SqlDbType.Decimal).Value = decPaymentTypeFriTwo
                End If
                If decPaymentTypeFriTwoHalf Is Nothing Then
                    cmdInsert.Parameters.Add("@PaymentTypeFriTwoHalf", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@PaymentTypeFriTwoHalf", SqlDbType.Decimal).Value = decPaymentTypeFriTwoHalf
                End If
                ' Break settings for the base group: DefaultBreak and BreakApply are decimals,
                ' IsCompulsory below is a bit, and each of the three may be NULL independently of
                ' the others.
                If decPaymentTypeDefaultBreak Is Nothing Then
                    cmdInsert.Parameters.Add("@PaymentTypeDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@PaymentTypeDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypeDefaultBreak
                End If
                If decPaymentTypeBreakApply Is Nothing Then
                    cmdInsert.Parameters.Add("@PaymentTypeBreakApply", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@PaymentTypeBreakApply", SqlDbType.Decimal).Value = decPaymentTypeBreakApply
                End If
                ' Nullable(Of Boolean) values go to Bit parameters: True is stored as 1, False as
                ' 0 and Nothing as NULL. Any reader of the column therefore sees NULL as distinct
                ' from False.
                If blnPaymentTypeIsCompulsory Is Nothing Then
                    cmdInsert.Parameters.Add("@PaymentTypeIsCompulsory", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@PaymentTypeIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypeIsCompulsory
                End If
                ' The Saturday break trio mirrors the base trio, DefaultBreak, BreakApply and
                ' IsCompulsory, and the Sunday, Pub and Fri trios after it repeat the pattern with
                ' their own columns.
                If decPaymentTypeSatDefaultBreak Is Nothing Then
                    cmdInsert.Parameters.Add("@PaymentTypeSatDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@PaymentTypeSatDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypeSatDefaultBreak
                End If
                If decPaymentTypeSatBreakApply Is Nothing Then
                    cmdInsert.Parameters.Add("@PaymentTypeSatBreakApply", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@PaymentTypeSatBreakApply", SqlDbType.Decimal).Value = decPaymentTypeSatBreakApply
                End If
                If blnPaymentTypeSatIsCompulsory Is Nothing Then
                    cmdInsert.Parameters.Add("@PaymentTypeSatIsCompulsory", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@PaymentTypeSatIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypeSatIsCompulsory
                End If
                ' Like every Is Nothing test in this method, this one checks whether the Nullable
                ' has a value, so an explicitly empty Nullable(Of Decimal) is handled the same as
                ' Nothing.
                If decPaymentTypeSunDefaultBreak Is Nothing Then
                    cmdInsert.Parameters.Add("@PaymentTypeSunDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@PaymentTypeSunDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypeSunDefaultBreak
                End If
                If decPaymentTypeSunBreakApply Is Nothing Then
                    cmdInsert.Parameters.Add("@PaymentTypeSunBreakApply", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@PaymentTypeSunBreakApply", SqlDbType.Decimal).Value = decPaymentTypeSunBreakApply
                End If
                If blnPaymentTypeSunIsCompulsory Is Nothing Then
                    cmdInsert.Parameters.Add("@PaymentTypeSunIsCompulsory", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@PaymentTypeSunIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypeSunIsCompulsory
                End If
                If decPaymentTypePubDefaultBreak Is Nothing Then
                    cmdInsert.Parameters.Add("@PaymentTypePubDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@PaymentTypePubDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypePubDefaultBreak
                End If
                If decPaymentTypePubBreakApply Is Nothing Then
                    cmdInsert.Parameters.Add("@PaymentTypePubBreakApply", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@PaymentTypePubBreakApply", SqlDbType.Decimal).Value = decPaymentTypePubBreakApply
                End If
                If blnPaymentTypePubIsCompulsory Is Nothing Then
                    cmdInsert.Parameters.Add("@PaymentTypePubIsCompulsory", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@PaymentTypePubIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypePubIsCompulsory
                End If
                If decPaymentTypeFriDefaultBreak Is Nothing Then
                    cmdInsert.Parameters.Add("@PaymentTypeFriDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@PaymentTypeFriDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypeFriDefaultBreak
                End If
                If decPaymentTypeFriBreakApply Is Nothing Then
                    cmdInsert.Parameters.Add("@PaymentTypeFriBreakApply", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@PaymentTypeFriBreakApply", SqlDbType.Decimal).Value = decPaymentTypeFriBreakApply
                End If
                If blnPaymentTypeFriIsCompulsory Is Nothing Then
                    cmdInsert.Parameters.Add("@PaymentTypeFriIsCompulsory", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@PaymentTypeFriIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypeFriIsCompulsory
                End If
                ' RDOIsActive and SatExceptionIsActive are the last two signature parameters and
                ' the last two columns. Neither belongs to a day group, and both are nullable bits
                ' stored as NULL when Nothing.
                If blnPaymentTypeRDOIsActive Is Nothing Then
                    cmdInsert.Parameters.Add("@PaymentTypeRDOIsActive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@PaymentTypeRDOIsActive", SqlDbType.Bit).Value = blnPaymentTypeRDOIsActive
                End If
                ' Once this parameter is added, the collection holds one parameter for each of the
                ' 40 names in C_INSERT_SQL.
                If blnPaymentTypeSatExceptionIsActive Is Nothing Then
                    cmdInsert.Parameters.Add("@PaymentTypeSatExceptionIsActive", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdInsert.Parameters.Add("@PaymentTypeSatExceptionIsActive", SqlDbType.Bit).Value = blnPaymentTypeSatExceptionIsActive
                End If
                ' ExecuteNonQuery runs the insert and its returned row count is ignored. Any SQL
                ' error here, such as a constraint violation, skips the identity read and lands in
                ' the general Catch below. Leaving the Using block disposes the insert command
                ' before the second command is created.
                cmdInsert.ExecuteNonQuery()
            End Using

            ' Retrieve autoincrement identity value and return it.
            Using _
             cmdIdentity As New SqlCommand("SELECT @@Identity", _
              scConnection, stTransaction)
                ' @@Identity gives the last identity value produced on this connection, so it must
                ' run after the insert and on the same scConnection and stTransaction. SQL Server
                ' returns it as numeric(38,0), which arrives as a Decimal, hence the Decimal
                ' return type. For example, if the new row received identity 57, the caller gets
                ' 57D.
                Return CType(cmdIdentity.ExecuteScalar(), Decimal)
            End Using
        Catch taex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so a thread abort is not disguised as a
            ' data error. This Catch must stay above Catch ex As Exception, because Catch clauses
            ' are tried in order and the general one would otherwise catch it first.
            Throw
        Catch ex As Exception
            ' Any other failure, from building parameters, the insert or the identity read,
            ' becomes an ApplicationException whose message puts the method and table name before
            ' the original text. The result reads as clstPaymentType.Insert: Error inserting
            ' record to table "tPaymentType": followed by the server's message. The original
            ' exception is kept as InnerException, so its type and stack trace remain available to
            ' the caller.
            Throw New ApplicationException _
             ("clstPaymentType.Insert: Error inserting record to table " _
             & """tPaymentType"": " & ex.Message, ex)
        End Try
    End Function

#End Region


End Class
