' Two shared overloads write changes to one row of the tPaymentType table, found by PaymentTypeID.
' The first overload overwrites all 40 non-key columns in one fixed UPDATE and turns each Nothing
' or empty nullable argument into DBNull. The second builds its SET list from the SqlParameter
' objects the caller passes, so it changes only those columns. Both open a new connection from
' gConnectionString on each call and run the statement once with ExecuteNonQuery. Both pass
' ThreadAbortException through unchanged and wrap any other failure in an ApplicationException
' that names the method and the table.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clstPaymentType

#Region "Public Methods"

    ''' <summary>
    ''' Update a record in the tPaymentType table.
    ''' </summary>
    ''' <param name="decPaymentTypeID">PaymentTypeID - Decimal.</param>
    ''' <param name="strPaymentTypeDescription">PaymentTypeDescription - String.</param>
    ''' <param name="strPaymentTypeMYOBPayroll">PaymentTypeMYOBPayroll - String (Nothing sets Null).</param>
    ''' <param name="decPaymentTypeOthers">PaymentTypeOthers - Decimal (Nothing sets Null).</param>
    ''' <param name="decPaymentTypeNormalHours">PaymentTypeNormalHours - Decimal.</param>
    ''' <param name="decPaymentTypeOneHalf">PaymentTypeOneHalf - Decimal.</param>
    ''' <param name="decPaymentTypeTwo">PaymentTypeTwo - Decimal.</param>
    ''' <param name="decPaymentTypeTwoHalf">PaymentTypeTwoHalf - Decimal (Nothing sets Null).</param>
    ''' <param name="decPaymentTypeSatNormal">PaymentTypeSatNormal - Decimal (Nothing sets Null).</param>
    ''' <param name="decPaymentTypeSatOneHalf">PaymentTypeSatOneHalf - Decimal (Nothing sets Null).</param>
    ''' <param name="decPaymentTypeSatTwo">PaymentTypeSatTwo - Decimal (Nothing sets Null).</param>
    ''' <param name="decPaymentTypeSatTwoHalf">PaymentTypeSatTwoHalf - Decimal (Nothing sets Null).</param>
    ''' <param name="decPaymentTypeSunNormal">PaymentTypeSunNormal - Decimal (Nothing sets Null).</param>
    ''' <param name="decPaymentTypeSunOneHalf">PaymentTypeSunOneHalf - Decimal (Nothing sets Null).</param>
    ''' <param name="decPaymentTypeSunTwo">PaymentTypeSunTwo - Decimal (Nothing sets Null).</param>
    ''' <param name="decPaymentTypeSunTwoHalf">PaymentTypeSunTwoHalf - Decimal (Nothing sets Null).</param>
    ''' <param name="decPaymentTypePubNormal">PaymentTypePubNormal - Decimal (Nothing sets Null).</param>
    ''' <param name="decPaymentTypePubOneHalf">PaymentTypePubOneHalf - Decimal (Nothing sets Null).</param>
    ''' <param name="decPaymentTypePubTwo">PaymentTypePubTwo - Decimal (Nothing sets Null).</param>
    ''' <param name="decPaymentTypePubTwoHalf">PaymentTypePubTwoHalf - Decimal (Nothing sets Null).</param>
    ''' <param name="decPaymentTypeFriNormal">PaymentTypeFriNormal - Decimal (Nothing sets Null).</param>
    ''' <param name="decPaymentTypeFriOneHalf">PaymentTypeFriOneHalf - Decimal (Nothing sets Null).</param>
    ''' <param name="decPaymentTypeFriTwo">PaymentTypeFriTwo - Decimal (Nothing sets Null).</param>
    ''' <param name="decPaymentTypeFriTwoHalf">PaymentTypeFriTwoHalf - Decimal (Nothing sets Null).</param>
    ''' <param name="decPaymentTypeDefaultBreak">PaymentTypeDefaultBreak - Decimal (Nothing sets Null).</param>
    ''' <param name="decPaymentTypeBreakApply">PaymentTypeBreakApply - Decimal (Nothing sets Null).</param>
    ''' <param name="blnPaymentTypeIsCompulsory">PaymentTypeIsCompulsory - Boolean (Nothing sets Null).</param>
    ''' <param name="decPaymentTypeSatDefaultBreak">PaymentTypeSatDefaultBreak - Decimal (Nothing sets Null).</param>
    ''' <param name="decPaymentTypeSatBreakApply">PaymentTypeSatBreakApply - Decimal (Nothing sets Null).</param>
    ''' <param name="blnPaymentTypeSatIsCompulsory">PaymentTypeSatIsCompulsory - Boolean (Nothing sets Null).</param>
    ''' <param name="decPaymentTypeSunDefaultBreak">PaymentTypeSunDefaultBreak - Decimal (Nothing sets Null).</param>
    ''' <param name="decPaymentTypeSunBreakApply">PaymentTypeSunBreakApply - Decimal (Nothing sets Null).</param>
    ''' <param name="blnPaymentTypeSunIsCompulsory">PaymentTypeSunIsCompulsory - Boolean (Nothing sets Null).</param>
    ''' <param name="decPaymentTypePubDefaultBreak">PaymentTypePubDefaultBreak - Decimal (Nothing sets Null).</param>
    ''' <param name="decPaymentTypePubBreakApply">PaymentTypePubBreakApply - Decimal (Nothing sets Null).</param>
    ''' <param name="blnPaymentTypePubIsCompulsory">PaymentTypePubIsCompulsory - Boolean (Nothing sets Null).</param>
    ''' <param name="decPaymentTypeFriDefaultBreak">PaymentTypeFriDefaultBreak - Decimal (Nothing sets Null).</param>
    ''' <param name="decPaymentTypeFriBreakApply">PaymentTypeFriBreakApply - Decimal (Nothing sets Null).</param>
    ''' <param name="blnPaymentTypeFriIsCompulsory">PaymentTypeFriIsCompulsory - Boolean (Nothing sets Null).</param>
    ''' <param name="blnPaymentTypeRDOIsActive">PaymentTypeRDOIsActive - Boolean (Nothing sets Null).</param>
    ''' <param name="blnPaymentTypeSatExceptionIsActive">PaymentTypeSatExceptionIsActive - Boolean (Nothing sets Null).</param>
    Friend Shared Sub Update(ByVal decPaymentTypeID As Decimal, ByVal strPaymentTypeDescription As String, ByVal strPaymentTypeMYOBPayroll As String, ByVal decPaymentTypeOthers As System.Nullable(Of Decimal), ByVal decPaymentTypeNormalHours As Decimal, ByVal decPaymentTypeOneHalf As Decimal, ByVal decPaymentTypeTwo As Decimal, ByVal decPaymentTypeTwoHalf As System.Nullable(Of Decimal), ByVal decPaymentTypeSatNormal As System.Nullable(Of Decimal), ByVal decPaymentTypeSatOneHalf As System.Nullable(Of Decimal), ByVal decPaymentTypeSatTwo As System.Nullable(Of Decimal), ByVal decPaymentTypeSatTwoHalf As System.Nullable(Of Decimal), ByVal decPaymentTypeSunNormal As System.Nullable(Of Decimal), ByVal decPaymentTypeSunOneHalf As System.Nullable(Of Decimal), ByVal decPaymentTypeSunTwo As System.Nullable(Of Decimal), ByVal decPaymentTypeSunTwoHalf As System.Nullable(Of Decimal), ByVal decPaymentTypePubNormal As System.Nullable(Of Decimal), ByVal decPaymentTypePubOneHalf As System.Nullable(Of Decimal), ByVal decPaymentTypePubTwo As System.Nullable(Of Decimal), ByVal decPaymentTypePubTwoHalf As System.Nullable(Of Decimal), ByVal decPaymentTypeFriNormal As System.Nullable(Of Decimal), ByVal decPaymentTypeFriOneHalf As System.Nullable(Of Decimal), ByVal decPaymentTypeFriTwo As System.Nullable(Of Decimal), ByVal decPaymentTypeFriTwoHalf As System.Nullable(Of Decimal), ByVal decPaymentTypeDefaultBreak As System.Nullable(Of Decimal), ByVal decPaymentTypeBreakApply As System.Nullable(Of Decimal), ByVal blnPaymentTypeIsCompulsory As System.Nullable(Of Boolean), ByVal decPaymentTypeSatDefaultBreak As System.Nullable(Of Decimal), ByVal decPaymentTypeSatBreakApply As System.Nullable(Of Decimal), ByVal blnPaymentTypeSatIsCompulsory As System.Nullable(Of Boolean), ByVal decPaymentTypeSunDefaultBreak As System.Nullable(Of Decimal), ByVal decPaymentTypeSunBreakApply As System.Nullable(Of Decimal), ByVal blnPaymentTypeSunIsCompulsory As System.Nullable(Of Boolean), ByVal decPaymentTypePubDefaultBreak As System.Nullable(Of Decimal), ByVal decPaymentTypePubBreakApply As System.Nullable(Of Decimal), ByVal blnPaymentTypePubIsCompulsory As System.Nullable(Of Boolean), ByVal decPaymentTypeFriDefaultBreak As System.Nullable(Of Decimal), ByVal decPaymentTypeFriBreakApply As System.Nullable(Of Decimal), ByVal blnPaymentTypeFriIsCompulsory As System.Nullable(Of Boolean), ByVal blnPaymentTypeRDOIsActive As System.Nullable(Of Boolean), ByVal blnPaymentTypeSatExceptionIsActive As System.Nullable(Of Boolean))
        ' The Try covers building the statement, opening the connection and running it, so any
        ' failure in these steps reaches the same two handlers below.
        Try
            ' Every column in this SET list must have a parameter of the same name added below. A
            ' missing one makes the server reject the statement, and the error comes back wrapped.
            ' Because each column is always assigned, a caller who wants to change only one field
            ' must still pass the current values of all the others. For example, passing Nothing
            ' for decPaymentTypeSunTwo writes NULL to PaymentTypeSunTwo; it does not leave the
            ' stored value in place.
            Dim strSQL As String = "UPDATE [tPaymentType] SET " & _
                    "[PaymentTypeDescription] = @PaymentTypeDescription, " & _
                    "[PaymentTypeMYOBPayroll] = @PaymentTypeMYOBPayroll, " & _
                    "[PaymentTypeOthers] = @PaymentTypeOthers, " & _
                    "[PaymentTypeNormalHours] = @PaymentTypeNormalHours, " & _
                    "[PaymentTypeOneHalf] = @PaymentTypeOneHalf, " & _
                    "[PaymentTypeTwo] = @PaymentTypeTwo, " & _
                    "[PaymentTypeTwoHalf] = @PaymentTypeTwoHalf, " & _
                    "[PaymentTypeSatNormal] = @PaymentTypeSatNormal, " & _
                    "[PaymentTypeSatOneHalf] = @PaymentTypeSatOneHalf, " & _
                    "[PaymentTypeSatTwo] = @PaymentTypeSatTwo, " & _
                    "[PaymentTypeSatTwoHalf] = @PaymentTypeSatTwoHalf, " & _
                    "[PaymentTypeSunNormal] = @PaymentTypeSunNormal, " & _
                    "[PaymentTypeSunOneHalf] = @PaymentTypeSunOneHalf, " & _
                    "[PaymentTypeSunTwo] = @PaymentTypeSunTwo, " & _
                    "[PaymentTypeSunTwoHalf] = @PaymentTypeSunTwoHalf, " & _
                    "[PaymentTypePubNormal] = @PaymentTypePubNormal, " & _
                    "[PaymentTypePubOneHalf] = @PaymentTypePubOneHalf, " & _
                    "[PaymentTypePubTwo] = @PaymentTypePubTwo, " & _
                    "[PaymentTypePubTwoHalf] = @PaymentTypePubTwoHalf, " & _
                    "[PaymentTypeFriNormal] = @PaymentTypeFriNormal, " & _
                    "[PaymentTypeFriOneHalf] = @PaymentTypeFriOneHalf, " & _
                    "[PaymentTypeFriTwo] = @PaymentTypeFriTwo, " & _
                    "[PaymentTypeFriTwoHalf] = @PaymentTypeFriTwoHalf, " & _
                    "[PaymentTypeDefaultBreak] = @PaymentTypeDefaultBreak, " & _
                    "[PaymentTypeBreakApply] = @PaymentTypeBreakApply, " & _
                    "[PaymentTypeIsCompulsory] = @PaymentTypeIsCompulsory, " & _
                    "[PaymentTypeSatDefaultBreak] = @PaymentTypeSatDefaultBreak, " & _
                    "[PaymentTypeSatBreakApply] = @PaymentTypeSatBreakApply, " & _
                    "[PaymentTypeSatIsCompulsory] = @PaymentTypeSatIsCompulsory, " & _
                    "[PaymentTypeSunDefaultBreak] = @PaymentTypeSunDefaultBreak, " & _
                    "[PaymentTypeSunBreakApply] = @PaymentTypeSunBreakApply, " & _
                    "[PaymentTypeSunIsCompulsory] = @PaymentTypeSunIsCompulsory, " & _
                    "[PaymentTypePubDefaultBreak] = @PaymentTypePubDefaultBreak, " & _
                    "[PaymentTypePubBreakApply] = @PaymentTypePubBreakApply, " & _
                    "[PaymentTypePubIsCompulsory] = @PaymentTypePubIsCompulsory, " & _
                    "[PaymentTypeFriDefaultBreak] = @PaymentTypeFriDefaultBreak, " & _
                    "[PaymentTypeFriBreakApply] = @PaymentTypeFriBreakApply, " & _
                    "[PaymentTypeFriIsCompulsory] = @PaymentTypeFriIsCompulsory, " & _
                    "[PaymentTypeRDOIsActive] = @PaymentTypeRDOIsActive, " & _
                    "[PaymentTypeSatExceptionIsActive] = @PaymentTypeSatExceptionIsActive " & _
                    "WHERE [PaymentTypeID] = @PaymentTypeID"

            ' The connection is created on every call and is disposed by Using even if opening it
            ' or running the command throws. The connection string is read from gConnectionString
            ' each time.
            Using conn As New SqlConnection(gConnectionString)
                ' The connection is opened before the command is built. A failure here, such as an
                ' unreachable server, is caught by the general handler and wrapped like any other
                ' error.
                conn.Open()
                ' The command runs on the connection opened above. Its Using block disposes it
                ' before the connection is closed.
                Using cmd As New SqlCommand(strSQL, conn)
                    ' The key is added first even though it appears last in the statement.
                    ' SqlClient matches parameters by name, so the order of these Add calls has no
                    ' effect on the result. No precision or scale is set, so they come from the
                    ' value passed.
                    cmd.Parameters.Add("@PaymentTypeID", SqlDbType.Decimal).Value = decPaymentTypeID
                    ' Unlike the MYOB payroll string below, the description has no Nothing check.
                    ' If Nothing is passed, the parameter's Value is null, and SqlClient then
                    ' treats the parameter as not supplied. The server rejects the statement, and
                    ' the failure comes back as the wrapped ApplicationException.
                    cmd.Parameters.Add("@PaymentTypeDescription", SqlDbType.VarChar).Value = strPaymentTypeDescription
                    ' Only Nothing is stored as NULL. An empty string is a real value and is
                    ' written as an empty VarChar, so "" and Nothing give different stored
                    ' results.
                    If (strPaymentTypeMYOBPayroll Is Nothing) Then
                        cmd.Parameters.Add("@PaymentTypeMYOBPayroll", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PaymentTypeMYOBPayroll", SqlDbType.VarChar).Value = strPaymentTypeMYOBPayroll
                    End If
                    ' This pattern repeats for every nullable argument below. HasValue False sends
                    ' DBNull.Value, which makes the column NULL. HasValue True sends the number.
                    ' For example, New Nullable(Of Decimal)() stores NULL, and 1.5D stores 1.5.
                    If (Not decPaymentTypeOthers.HasValue) Then
                        cmd.Parameters.Add("@PaymentTypeOthers", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        ' Assigning a Nullable that has a value boxes the underlying Decimal, so
                        ' the parameter receives a plain Decimal, the same as in the non-nullable
                        ' assignments.
                        cmd.Parameters.Add("@PaymentTypeOthers", SqlDbType.Decimal).Value = decPaymentTypeOthers
                    End If
                    ' NormalHours, OneHalf and Two are plain Decimal arguments, so they can never
                    ' be written as NULL. A caller with no value to give must choose a number, and
                    ' 0 is stored as 0.
                    cmd.Parameters.Add("@PaymentTypeNormalHours", SqlDbType.Decimal).Value = decPaymentTypeNormalHours
                    cmd.Parameters.Add("@PaymentTypeOneHalf", SqlDbType.Decimal).Value = decPaymentTypeOneHalf
                    cmd.Parameters.Add("@PaymentTypeTwo", SqlDbType.Decimal).Value = decPaymentTypeTwo
                    ' TwoHalf is nullable, unlike the three rate columns before it. From here on,
                    ' every column can be set to NULL.
                    If (Not decPaymentTypeTwoHalf.HasValue) Then
                        cmd.Parameters.Add("@PaymentTypeTwoHalf", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PaymentTypeTwoHalf", SqlDbType.Decimal).Value = decPaymentTypeTwoHalf
                    End If
                    ' The Sat group fills four columns (Normal, OneHalf, Two, TwoHalf), each with
                    ' the same Nothing-to-DBNull rule. The Sun, Pub and Fri groups below use the
                    ' same four suffixes.
                    If (Not decPaymentTypeSatNormal.HasValue) Then
                        cmd.Parameters.Add("@PaymentTypeSatNormal", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PaymentTypeSatNormal", SqlDbType.Decimal).Value = decPaymentTypeSatNormal
                    End If
                    If (Not decPaymentTypeSatOneHalf.HasValue) Then
                        cmd.Parameters.Add("@PaymentTypeSatOneHalf", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PaymentTypeSatOneHalf", SqlDbType.Decimal).Value = decPaymentTypeSatOneHalf
                    End If
                    If (Not decPaymentTypeSatTwo.HasValue) Then
                        cmd.Parameters.Add("@PaymentTypeSatTwo", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PaymentTypeSatTwo", SqlDbType.Decimal).Value = decPaymentTypeSatTwo
                    End If
                    If (Not decPaymentTypeSatTwoHalf.HasValue) Then
                        cmd.Parameters.Add("@PaymentTypeSatTwoHalf", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PaymentTypeSatTwoHalf", SqlDbType.Decimal).Value = decPaymentTypeSatTwoHalf
                    End If
                    ' The Sun group works the same way as the Sat group.
                    If (Not decPaymentTypeSunNormal.HasValue) Then
                        cmd.Parameters.Add("@PaymentTypeSunNormal", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PaymentTypeSunNormal", SqlDbType.Decimal).Value = decPaymentTypeSunNormal
                    End If
                    If (Not decPaymentTypeSunOneHalf.HasValue) Then
                        cmd.Parameters.Add("@PaymentTypeSunOneHalf", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PaymentTypeSunOneHalf", SqlDbType.Decimal).Value = decPaymentTypeSunOneHalf
                    End If
                    If (Not decPaymentTypeSunTwo.HasValue) Then
                        cmd.Parameters.Add("@PaymentTypeSunTwo", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PaymentTypeSunTwo", SqlDbType.Decimal).Value = decPaymentTypeSunTwo
                    End If
                    If (Not decPaymentTypeSunTwoHalf.HasValue) Then
                        cmd.Parameters.Add("@PaymentTypeSunTwoHalf", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PaymentTypeSunTwoHalf", SqlDbType.Decimal).Value = decPaymentTypeSunTwoHalf
                    End If
                    ' The Pub group works the same way as the Sat group.
                    If (Not decPaymentTypePubNormal.HasValue) Then
                        cmd.Parameters.Add("@PaymentTypePubNormal", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PaymentTypePubNormal", SqlDbType.Decimal).Value = decPaymentTypePubNormal
                    End If
                    If (Not decPaymentTypePubOneHalf.HasValue) Then
                        cmd.Parameters.Add("@PaymentTypePubOneHalf", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PaymentTypePubOneHalf", SqlDbType.Decimal).Value = decPaymentTypePubOneHalf
                    End If
                    If (Not decPaymentTypePubTwo.HasValue) Then
                        cmd.Parameters.Add("@PaymentTypePubTwo", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PaymentTypePubTwo", SqlDbType.Decimal).Value = decPaymentTypePubTwo
                    End If
                    If (Not decPaymentTypePubTwoHalf.HasValue) Then
                        cmd.Parameters.Add("@PaymentTypePubTwoHalf", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PaymentTypePubTwoHalf", SqlDbType.Decimal).Value = decPaymentTypePubTwoHalf
                    End If
                    ' The Fri group is the last of the four rate groups and follows the same
                    ' pattern.
                    If (Not decPaymentTypeFriNormal.HasValue) Then
                        cmd.Parameters.Add("@PaymentTypeFriNormal", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PaymentTypeFriNormal", SqlDbType.Decimal).Value = decPaymentTypeFriNormal
                    End If
                    If (Not decPaymentTypeFriOneHalf.HasValue) Then
                        cmd.Parameters.Add("@PaymentTypeFriOneHalf", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PaymentTypeFriOneHalf", SqlDbType.Decimal).Value = decPaymentTypeFriOneHalf
                    End If
                    If (Not decPaymentTypeFriTwo.HasValue) Then
                        cmd.Parameters.Add("@PaymentTypeFriTwo", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PaymentTypeFriTwo", SqlDbType.Decimal).Value = decPaymentTypeFriTwo
                    End If
                    If (Not decPaymentTypeFriTwoHalf.HasValue) Then
                        cmd.Parameters.Add("@PaymentTypeFriTwoHalf", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PaymentTypeFriTwoHalf", SqlDbType.Decimal).Value = decPaymentTypeFriTwoHalf
                    End If
                    ' DefaultBreak, BreakApply and IsCompulsory form a set of three. The set
                    ' appears first without a prefix and then again for Sat, Sun, Pub and Fri,
                    ' always in the same order.
                    If (Not decPaymentTypeDefaultBreak.HasValue) Then
                        cmd.Parameters.Add("@PaymentTypeDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PaymentTypeDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypeDefaultBreak
                    End If
                    If (Not decPaymentTypeBreakApply.HasValue) Then
                        cmd.Parameters.Add("@PaymentTypeBreakApply", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PaymentTypeBreakApply", SqlDbType.Decimal).Value = decPaymentTypeBreakApply
                    End If
                    ' Bit parameters store True as 1 and False as 0. Nothing stores NULL, so each
                    ' of these columns can hold three distinct states.
                    If (Not blnPaymentTypeIsCompulsory.HasValue) Then
                        cmd.Parameters.Add("@PaymentTypeIsCompulsory", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PaymentTypeIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypeIsCompulsory
                    End If
                    ' The Sat set of three break columns follows the same mapping as the
                    ' unprefixed set.
                    If (Not decPaymentTypeSatDefaultBreak.HasValue) Then
                        cmd.Parameters.Add("@PaymentTypeSatDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PaymentTypeSatDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypeSatDefaultBreak
                    End If
                    If (Not decPaymentTypeSatBreakApply.HasValue) Then
                        cmd.Parameters.Add("@PaymentTypeSatBreakApply", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PaymentTypeSatBreakApply", SqlDbType.Decimal).Value = decPaymentTypeSatBreakApply
                    End If
                    If (Not blnPaymentTypeSatIsCompulsory.HasValue) Then
                        cmd.Parameters.Add("@PaymentTypeSatIsCompulsory", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PaymentTypeSatIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypeSatIsCompulsory
                    End If
                    ' The Sun set of three break columns follows the same mapping.
                    If (Not decPaymentTypeSunDefaultBreak.HasValue) Then
                        cmd.Parameters.Add("@PaymentTypeSunDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PaymentTypeSunDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypeSunDefaultBreak
                    End If
                    If (Not decPaymentTypeSunBreakApply.HasValue) Then
                        cmd.Parameters.Add("@PaymentTypeSunBreakApply", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PaymentTypeSunBreakApply", SqlDbType.Decimal).Value = decPaymentTypeSunBreakApply
                    End If
                    If (Not blnPaymentTypeSunIsCompulsory.HasValue) Then
                        cmd.Parameters.Add("@PaymentTypeSunIsCompulsory", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PaymentTypeSunIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypeSunIsCompulsory
                    End If
                    ' The Pub set of three break columns follows the same mapping.
                    If (Not decPaymentTypePubDefaultBreak.HasValue) Then
                        cmd.Parameters.Add("@PaymentTypePubDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PaymentTypePubDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypePubDefaultBreak
                    End If
                    If (Not decPaymentTypePubBreakApply.HasValue) Then
                        cmd.Parameters.Add("@PaymentTypePubBreakApply", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PaymentTypePubBreakApply", SqlDbType.Decimal).Value = decPaymentTypePubBreakApply
                    End If
                    If (Not blnPaymentTypePubIsCompulsory.HasValue) Then
                        cmd.Parameters.Add("@PaymentTypePubIsCompulsory", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PaymentTypePubIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypePubIsCompulsory
                    End If
                    ' The Fri set of three break columns follows the same mapping.
                    If (Not decPaymentTypeFriDefaultBreak.HasValue) Then
                        cmd.Parameters.Add("@PaymentTypeFriDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PaymentTypeFriDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypeFriDefaultBreak
                    End If
                    If (Not decPaymentTypeFriBreakApply.HasValue) Then
                        cmd.Parameters.Add("@PaymentTypeFriBreakApply", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PaymentTypeFriBreakApply", SqlDbType.Decimal).Value = decPaymentTypeFriBreakApply
                    End If
                    If (Not blnPaymentTypeFriIsCompulsory.HasValue) Then
                        cmd.Parameters.Add("@PaymentTypeFriIsCompulsory", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PaymentTypeFriIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypeFriIsCompulsory
                    End If
                    ' RDOIsActive is a Bit column that stands alone, outside the sets of three,
                    ' and can also be NULL.
                    If (Not blnPaymentTypeRDOIsActive.HasValue) Then
                        cmd.Parameters.Add("@PaymentTypeRDOIsActive", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PaymentTypeRDOIsActive", SqlDbType.Bit).Value = blnPaymentTypeRDOIsActive
                    End If
                    ' This is the last of the 40 SET parameters. With the key, the command holds
                    ' 41 parameters, one for each method argument.
                    If (Not blnPaymentTypeSatExceptionIsActive.HasValue) Then
                        cmd.Parameters.Add("@PaymentTypeSatExceptionIsActive", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@PaymentTypeSatExceptionIsActive", SqlDbType.Bit).Value = blnPaymentTypeSatExceptionIsActive
                    End If

                    ' ExecuteNonQuery returns the number of affected rows, and this code ignores
                    ' it. A PaymentTypeID that matches no row makes no change and raises no error,
                    ' so the caller cannot tell that case apart from a successful update.
                    cmd.ExecuteNonQuery()
                End Using
                ' Close returns the connection to the pool here on the normal path. If an
                ' exception skips this line, the enclosing Using still disposes the connection.
                conn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' A bare Throw rethrows the thread abort with its original stack trace and keeps it
            ' from being wrapped in the ApplicationException below.
            Throw
        Catch ex As Exception
            ' The new exception's message begins with the method name and table name, followed by
            ' the original message. The original exception is kept as InnerException, so a caller
            ' can still read details such as a SqlException number from it.
            Throw New ApplicationException("clstPaymentType.Update: Error updating record in table ""tPaymentType"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Update a record in the tPaymentType table.
    ''' </summary>
    ''' <param name="decPaymentTypeID">PaymentTypeID - Decimal.</param>
    ''' <param name="aspParams">SQL parameters for fields to change.</param>
    Friend Shared Sub Update(ByVal decPaymentTypeID As Decimal, ByVal ParamArray aspParams() As SqlParameter)
        ' This list collects one "[column] = @column" fragment for each parameter the caller
        ' supplies. The fragments are joined later into the SET clause.
        Dim strParamList As New List(Of String)

        ' The name check and the statement building happen inside this Try, so their exceptions
        ' are wrapped by the handlers below, the same as database errors.
        Try
            ' ParamArray lets callers pass any number of parameters, including none. With none,
            ' the loop adds nothing and the statement becomes "UPDATE [tPaymentType] SET  WHERE
            ' ...". The server rejects that, and the error comes back wrapped. An explicit Nothing
            ' array makes For Each throw, and that error is wrapped too.
            For Each sp As SqlParameter In aspParams
                ' This ApplicationException is raised inside the Try, so the general handler
                ' catches it and wraps it again. For a parameter named "PaymentTypeTwo", the
                ' caller sees the message "clstPaymentType.Update: Error updating record in table
                ' "tPaymentType": Parameter name missing leading '@'. Parameter: PaymentTypeTwo".
                If (Not sp.ParameterName.StartsWith("@")) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' The column name comes from the parameter name, so each parameter must be named
                ' exactly after a tPaymentType column. For example, "@PaymentTypeTwo" becomes
                ' "[PaymentTypeTwo] = @PaymentTypeTwo". TrimStart removes every leading '@', so
                ' "@@X" would produce "[X] = @@X".
                strParamList.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
            Next

            ' For example, two parameters named @PaymentTypeTwo and @PaymentTypeRDOIsActive give
            ' "UPDATE [tPaymentType] SET [PaymentTypeTwo] = @PaymentTypeTwo,
            ' [PaymentTypeRDOIsActive] = @PaymentTypeRDOIsActive WHERE [PaymentTypeID] =
            ' @PaymentTypeID". Columns not named keep their stored values.
            Dim strSQL As String = "UPDATE [tPaymentType] SET " & String.Join(", ", strParamList.ToArray()) & " WHERE [PaymentTypeID] = @PaymentTypeID"

            ' As in the first overload, a new connection is created for this call and disposed by
            ' Using on every exit path.
            Using conn As New SqlConnection(gConnectionString)
                ' Opening happens after the statement is built, so a bad parameter name fails
                ' before any connection is made.
                conn.Open()
                ' The command is built from the joined statement and disposed before the
                ' connection is closed.
                Using cmd As New SqlCommand(strSQL, conn)
                    ' The key parameter is added by this method, not by the caller. Callers
                    ' therefore supply only the columns they want to change.
                    cmd.Parameters.Add("@PaymentTypeID", SqlDbType.Decimal).Value = decPaymentTypeID
                    ' AddRange attaches the caller's own SqlParameter objects to this command. A
                    ' SqlParameter can belong to only one parameter collection at a time, so these
                    ' instances raise an ArgumentException if another command tries to take them
                    ' while they remain here. To store NULL, the caller must set Value to
                    ' DBNull.Value, because this overload does not convert Nothing.
                    cmd.Parameters.AddRange(aspParams)

                    ' As in the first overload, the affected-row count is discarded. An unknown
                    ' PaymentTypeID therefore completes without error and without changing
                    ' anything.
                    cmd.ExecuteNonQuery()
                End Using
                ' Close returns the connection to the pool on the normal path. On an exception,
                ' the Using block still disposes the connection.
                conn.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' The thread abort is rethrown unchanged so it is not turned into an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' This handler uses the same message prefix as the first overload, so a caller cannot
            ' tell from the message which overload failed. The original exception, including the
            ' missing '@' error raised above, is kept as InnerException.
            Throw New ApplicationException("clstPaymentType.Update: Error updating record in table ""tPaymentType"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

End Class
