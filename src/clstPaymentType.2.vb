' Writes one payment-type row into the tPaymentType table of the SQL Server database reached
' through gConnectionString. The single Insert method takes every column value as an argument. It
' builds a parameterized INSERT whose column list and value list run in the same order, then binds
' each argument to its named parameter, turning Nothing into DBNull. The statement runs inside an
' IDENTITY_INSERT ON/OFF batch on a connection that is opened and closed within the call, so the
' caller's ID is stored as given. Any failure other than a thread abort reaches the caller as an
' ApplicationException wrapping the original error.
Partial Friend NotInheritable Class clstPaymentType

#Region "Insert"

    ''' <summary>
    ''' Inserts one row using the caller's PaymentTypeID rather than one generated by the database.
    ''' Nothing is returned, so success is simply the absence of an exception. Each Nullable
    ''' argument may be Nothing, which stores NULL in its column. The ID, the description and the
    ''' NormalHours, OneHalf and Two rates have no Nothing path and are always sent as given. A
    ''' Nothing description leaves its parameter without a value, and the command then fails.
    ''' </summary>
    Friend Shared Sub Insert(ByVal decPaymentTypeID As Decimal, _
    ByVal strPaymentTypeDescription As String, _
    ByVal strPaymentTypeMYOBPayroll As String, _
    ByVal decPaymentTypeOthers As System.Nullable(Of Decimal), _
    ByVal decPaymentTypeNormalHours As Decimal, _
    ByVal decPaymentTypeOneHalf As Decimal, _
    ByVal decPaymentTypeTwo As Decimal, _
    ByVal decPaymentTypeTwoHalf As System.Nullable(Of Decimal), _
    ByVal decPaymentTypeSatNormal As System.Nullable(Of Decimal), _
    ByVal decPaymentTypeSatOneHalf As System.Nullable(Of Decimal), _
    ByVal decPaymentTypeSatTwo As System.Nullable(Of Decimal), _
    ByVal decPaymentTypeSatTwoHalf As System.Nullable(Of Decimal), _
    ByVal decPaymentTypeSunNormal As System.Nullable(Of Decimal), _
    ByVal decPaymentTypeSunOneHalf As System.Nullable(Of Decimal), _
    ByVal decPaymentTypeSunTwo As System.Nullable(Of Decimal), _
    ByVal decPaymentTypeSunTwoHalf As System.Nullable(Of Decimal), _
    ByVal decPaymentTypePubNormal As System.Nullable(Of Decimal), _
    ByVal decPaymentTypePubOneHalf As System.Nullable(Of Decimal), _
    ByVal decPaymentTypePubTwo As System.Nullable(Of Decimal), _
    ByVal decPaymentTypePubTwoHalf As System.Nullable(Of Decimal), _
    ByVal decPaymentTypeFriNormal As System.Nullable(Of Decimal), _
    ByVal decPaymentTypeFriOneHalf As System.Nullable(Of Decimal), _
    ByVal decPaymentTypeFriTwo As System.Nullable(Of Decimal), _
    ByVal decPaymentTypeFriTwoHalf As System.Nullable(Of Decimal), _
    ByVal decPaymentTypeDefaultBreak As System.Nullable(Of Decimal), _
    ByVal decPaymentTypeBreakApply As System.Nullable(Of Decimal), _
    ByVal blnPaymentTypeIsCompulsory As System.Nullable(Of Boolean), _
    ByVal decPaymentTypeSatDefaultBreak As System.Nullable(Of Decimal), _
    ByVal decPaymentTypeSatBreakApply As System.Nullable(Of Decimal), _
    ByVal blnPaymentTypeSatIsCompulsory As System.Nullable(Of Boolean), _
    ByVal decPaymentTypeSunDefaultBreak As System.Nullable(Of Decimal), _
    ByVal decPaymentTypeSunBreakApply As System.Nullable(Of Decimal), _
    ByVal blnPaymentTypeSunIsCompulsory As System.Nullable(Of Boolean), _
    ByVal decPaymentTypePubDefaultBreak As System.Nullable(Of Decimal), _
    ByVal decPaymentTypePubBreakApply As System.Nullable(Of Decimal), _
    ByVal blnPaymentTypePubIsCompulsory As System.Nullable(Of Boolean), _
    ByVal decPaymentTypeFriDefaultBreak As System.Nullable(Of Decimal), _
    ByVal decPaymentTypeFriBreakApply As System.Nullable(Of Decimal), _
    ByVal blnPaymentTypeFriIsCompulsory As System.Nullable(Of Boolean), _
    ByVal blnPaymentTypeRDOIsActive As System.Nullable(Of Boolean), _
    ByVal blnPaymentTypeSatExceptionIsActive As System.Nullable(Of Boolean))

        ' Holds only the bare INSERT. The IDENTITY_INSERT switches are added around it when the
        ' command is created, which keeps the column and value lists readable on their own.
        Dim strSQL As String

        Try

            ' The 41 columns and the 41 @placeholders are listed in matching order, and each
            ' placeholder must also be added to the parameter collection below under exactly the
            ' same name. Adding or removing a column therefore means editing the signature, both
            ' lists here and the matching Add block together. A placeholder with no matching Add
            ' makes SQL Server reject the batch with a must-declare-variable error. Values travel
            ' only as parameters, so quotes in the description or payroll text reach the column
            ' verbatim instead of altering the statement.
            strSQL = "INSERT INTO [tPaymentType] ([PaymentTypeID], [PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], " & _
            "[PaymentTypeNormalHours], [PaymentTypeOneHalf], [PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], " & _
            "[PaymentTypeSatTwo], [PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], " & _
            "[PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], " & _
            "[PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], " & _
            "[PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], " & _
            "[PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], " & _
            "[PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], " & _
            "[PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive]) VALUES (@PaymentTypeID, @PaymentTypeDescription, @PaymentTypeMYOBPayroll, " & _
            "@PaymentTypeOthers, @PaymentTypeNormalHours, @PaymentTypeOneHalf, @PaymentTypeTwo, @PaymentTypeTwoHalf, @PaymentTypeSatNormal, " & _
            "@PaymentTypeSatOneHalf, @PaymentTypeSatTwo, @PaymentTypeSatTwoHalf, @PaymentTypeSunNormal, @PaymentTypeSunOneHalf, " & _
            "@PaymentTypeSunTwo, @PaymentTypeSunTwoHalf, @PaymentTypePubNormal, @PaymentTypePubOneHalf, @PaymentTypePubTwo, " & _
            "@PaymentTypePubTwoHalf, @PaymentTypeFriNormal, @PaymentTypeFriOneHalf, @PaymentTypeFriTwo, @PaymentTypeFriTwoHalf, " & _
            "@PaymentTypeDefaultBreak, @PaymentTypeBreakApply, @PaymentTypeIsCompulsory, @PaymentTypeSatDefaultBreak, @PaymentTypeSatBreakApply, @PaymentTypeSatIsCompulsory, " & _
            "@PaymentTypeSunDefaultBreak, @PaymentTypeSunBreakApply, @PaymentTypeSunIsCompulsory, " & _
            "@PaymentTypePubDefaultBreak, @PaymentTypePubBreakApply, @PaymentTypePubIsCompulsory, " & _
             "@PaymentTypeFriDefaultBreak, @PaymentTypeFriBreakApply, @PaymentTypeFriIsCompulsory, @PaymentTypeRDOIsActive, @PaymentTypeSatExceptionIsActive)"

            ' Opens a fresh connection for each call. Using disposes it even when an exception
            ' escapes, so no connection is held between inserts.
            Using sqlConnection As New SqlClient.SqlConnection(gConnectionString)

                ' If the server cannot be reached, the exception raised here is wrapped by the
                ' outer handler like any other failure.
                sqlConnection.Open()

                ' The three statements run as one batch on the same session. IDENTITY_INSERT ON
                ' allows an explicit value for the identity column, the INSERT runs, and OFF
                ' restores normal identity generation for the table. SQL Server fails the ON
                ' statement for a table with no identity column, and it lets only one table per
                ' session have the setting on at a time.
                Using sqlCommand As New SqlClient.SqlCommand("SET IDENTITY_INSERT [tPaymentType] ON; " & strSQL & "; SET IDENTITY_INSERT [tPaymentType] OFF", sqlConnection)

                    ' SqlClient matches parameters by name, so the order of the Add calls need not
                    ' follow the column order. Here it does follow it, which makes each block easy
                    ' to check against the SQL lists.
                    With sqlCommand.Parameters

                        ' Add the input parameters
                        .Add("@PaymentTypeID", SqlDbType.Decimal).Value = decPaymentTypeID
                        ' Bound without a Nothing check, so the caller must pass a real string. An
                        ' empty string is not Nothing and is stored as an empty string.
                        .Add("@PaymentTypeDescription", SqlDbType.VarChar).Value = strPaymentTypeDescription

                        ' Nothing cannot be assigned straight through, because a parameter whose
                        ' Value is Nothing counts as not supplied and the command fails.
                        ' DBNull.Value is used instead to store an SQL NULL.
                        If strPaymentTypeMYOBPayroll Is Nothing Then
                            .Add("@PaymentTypeMYOBPayroll", SqlDbType.VarChar).Value = DBNull.Value
                        Else
                            .Add("@PaymentTypeMYOBPayroll", SqlDbType.VarChar).Value = strPaymentTypeMYOBPayroll
                        End If

                        ' For a Nullable(Of Decimal), Is Nothing is True only when the argument
                        ' has no value. Otherwise the boxed value is the plain Decimal, so an
                        ' argument of 1.5 is stored as 1.5.
                        If decPaymentTypeOthers Is Nothing Then
                            .Add("@PaymentTypeOthers", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@PaymentTypeOthers", SqlDbType.Decimal).Value = decPaymentTypeOthers
                        End If

                        ' These three rates are plain Decimal arguments and are always written. In
                        ' VB, passing Nothing for one of them yields 0, which is stored as 0
                        ' rather than NULL. The same holds for the ID.
                        .Add("@PaymentTypeNormalHours", SqlDbType.Decimal).Value = decPaymentTypeNormalHours
                        .Add("@PaymentTypeOneHalf", SqlDbType.Decimal).Value = decPaymentTypeOneHalf
                        .Add("@PaymentTypeTwo", SqlDbType.Decimal).Value = decPaymentTypeTwo

                        ' From here on, every optional argument follows the same Nothing-to-DBNull
                        ' pattern, and the blocks differ only in parameter name and SqlDbType.
                        If decPaymentTypeTwoHalf Is Nothing Then
                            .Add("@PaymentTypeTwoHalf", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@PaymentTypeTwoHalf", SqlDbType.Decimal).Value = decPaymentTypeTwoHalf
                        End If

                        ' The Sat, Sun, Pub and Fri groups each repeat the four rate columns
                        ' Normal, OneHalf, Two and TwoHalf. Each column is bound on its own, so a
                        ' NULL in one group leaves the others untouched.
                        If decPaymentTypeSatNormal Is Nothing Then
                            .Add("@PaymentTypeSatNormal", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@PaymentTypeSatNormal", SqlDbType.Decimal).Value = decPaymentTypeSatNormal
                        End If

                        If decPaymentTypeSatOneHalf Is Nothing Then
                            .Add("@PaymentTypeSatOneHalf", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@PaymentTypeSatOneHalf", SqlDbType.Decimal).Value = decPaymentTypeSatOneHalf
                        End If

                        If decPaymentTypeSatTwo Is Nothing Then
                            .Add("@PaymentTypeSatTwo", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@PaymentTypeSatTwo", SqlDbType.Decimal).Value = decPaymentTypeSatTwo
                        End If

                        If decPaymentTypeSatTwoHalf Is Nothing Then
                            .Add("@PaymentTypeSatTwoHalf", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@PaymentTypeSatTwoHalf", SqlDbType.Decimal).Value = decPaymentTypeSatTwoHalf
                        End If

                        If decPaymentTypeSunNormal Is Nothing Then
                            .Add("@PaymentTypeSunNormal", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@PaymentTypeSunNormal", SqlDbType.Decimal).Value = decPaymentTypeSunNormal
                        End If

                        If decPaymentTypeSunOneHalf Is Nothing Then
                            .Add("@PaymentTypeSunOneHalf", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@PaymentTypeSunOneHalf", SqlDbType.Decimal).Value = decPaymentTypeSunOneHalf
                        End If

                        If decPaymentTypeSunTwo Is Nothing Then
                            .Add("@PaymentTypeSunTwo", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@PaymentTypeSunTwo", SqlDbType.Decimal).Value = decPaymentTypeSunTwo
                        End If

                        If decPaymentTypeSunTwoHalf Is Nothing Then
                            .Add("@PaymentTypeSunTwoHalf", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@PaymentTypeSunTwoHalf", SqlDbType.Decimal).Value = decPaymentTypeSunTwoHalf
                        End If

                        If decPaymentTypePubNormal Is Nothing Then
                            .Add("@PaymentTypePubNormal", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@PaymentTypePubNormal", SqlDbType.Decimal).Value = decPaymentTypePubNormal
                        End If

                        If decPaymentTypePubOneHalf Is Nothing Then
                            .Add("@PaymentTypePubOneHalf", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@PaymentTypePubOneHalf", SqlDbType.Decimal).Value = decPaymentTypePubOneHalf
                        End If

                        If decPaymentTypePubTwo Is Nothing Then
                            .Add("@PaymentTypePubTwo", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@PaymentTypePubTwo", SqlDbType.Decimal).Value = decPaymentTypePubTwo
                        End If

                        If decPaymentTypePubTwoHalf Is Nothing Then
                            .Add("@PaymentTypePubTwoHalf", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@PaymentTypePubTwoHalf", SqlDbType.Decimal).Value = decPaymentTypePubTwoHalf
                        End If

                        If decPaymentTypeFriNormal Is Nothing Then
                            .Add("@PaymentTypeFriNormal", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@PaymentTypeFriNormal", SqlDbType.Decimal).Value = decPaymentTypeFriNormal
                        End If

                        If decPaymentTypeFriOneHalf Is Nothing Then
                            .Add("@PaymentTypeFriOneHalf", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@PaymentTypeFriOneHalf", SqlDbType.Decimal).Value = decPaymentTypeFriOneHalf
                        End If

                        If decPaymentTypeFriTwo Is Nothing Then
                            .Add("@PaymentTypeFriTwo", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@PaymentTypeFriTwo", SqlDbType.Decimal).Value = decPaymentTypeFriTwo
                        End If

                        If decPaymentTypeFriTwoHalf Is Nothing Then
                            .Add("@PaymentTypeFriTwoHalf", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@PaymentTypeFriTwoHalf", SqlDbType.Decimal).Value = decPaymentTypeFriTwoHalf
                        End If

                        ' Break settings come in triples of DefaultBreak, BreakApply and
                        ' IsCompulsory, first unprefixed and then for Sat, Sun, Pub and Fri. In
                        ' each triple the two break values are Decimal and the flag is Bit.
                        If decPaymentTypeDefaultBreak Is Nothing Then
                            .Add("@PaymentTypeDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@PaymentTypeDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypeDefaultBreak
                        End If

                        If decPaymentTypeBreakApply Is Nothing Then
                            .Add("@PaymentTypeBreakApply", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@PaymentTypeBreakApply", SqlDbType.Decimal).Value = decPaymentTypeBreakApply
                        End If

                        ' Booleans go to Bit parameters: True is stored as 1, False as 0 and
                        ' Nothing as NULL. The column can therefore hold three states, and readers
                        ' must handle NULL separately from False.
                        If blnPaymentTypeIsCompulsory Is Nothing Then
                            .Add("@PaymentTypeIsCompulsory", SqlDbType.Bit).Value = DBNull.Value
                        Else
                            .Add("@PaymentTypeIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypeIsCompulsory
                        End If

                        If decPaymentTypeSatDefaultBreak Is Nothing Then
                            .Add("@PaymentTypeSatDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@PaymentTypeSatDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypeSatDefaultBreak
                        End If

                        If decPaymentTypeSatBreakApply Is Nothing Then
                            .Add("@PaymentTypeSatBreakApply", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@PaymentTypeSatBreakApply", SqlDbType.Decimal).Value = decPaymentTypeSatBreakApply
                        End If

                        If blnPaymentTypeSatIsCompulsory Is Nothing Then
                            .Add("@PaymentTypeSatIsCompulsory", SqlDbType.Bit).Value = DBNull.Value
                        Else
                            .Add("@PaymentTypeSatIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypeSatIsCompulsory
                        End If

                        If decPaymentTypeSunDefaultBreak Is Nothing Then
                            .Add("@PaymentTypeSunDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@PaymentTypeSunDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypeSunDefaultBreak
                        End If

                        If decPaymentTypeSunBreakApply Is Nothing Then
                            .Add("@PaymentTypeSunBreakApply", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@PaymentTypeSunBreakApply", SqlDbType.Decimal).Value = decPaymentTypeSunBreakApply
                        End If

                        If blnPaymentTypeSunIsCompulsory Is Nothing Then
                            .Add("@PaymentTypeSunIsCompulsory", SqlDbType.Bit).Value = DBNull.Value
                        Else
                            .Add("@PaymentTypeSunIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypeSunIsCompulsory
                        End If

                        If decPaymentTypePubDefaultBreak Is Nothing Then
                            .Add("@PaymentTypePubDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@PaymentTypePubDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypePubDefaultBreak
                        End If

                        If decPaymentTypePubBreakApply Is Nothing Then
                            .Add("@PaymentTypePubBreakApply", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@PaymentTypePubBreakApply", SqlDbType.Decimal).Value = decPaymentTypePubBreakApply
                        End If

                        If blnPaymentTypePubIsCompulsory Is Nothing Then
                            .Add("@PaymentTypePubIsCompulsory", SqlDbType.Bit).Value = DBNull.Value
                        Else
                            .Add("@PaymentTypePubIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypePubIsCompulsory
                        End If

                        If decPaymentTypeFriDefaultBreak Is Nothing Then
                            .Add("@PaymentTypeFriDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@PaymentTypeFriDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypeFriDefaultBreak
                        End If

                        If decPaymentTypeFriBreakApply Is Nothing Then
                            .Add("@PaymentTypeFriBreakApply", SqlDbType.Decimal).Value = DBNull.Value
                        Else
                            .Add("@PaymentTypeFriBreakApply", SqlDbType.Decimal).Value = decPaymentTypeFriBreakApply
                        End If

                        If blnPaymentTypeFriIsCompulsory Is Nothing Then
                            .Add("@PaymentTypeFriIsCompulsory", SqlDbType.Bit).Value = DBNull.Value
                        Else
                            .Add("@PaymentTypeFriIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypeFriIsCompulsory
                        End If

                        ' These last two flags belong to no day group and use the same three-state
                        ' Bit mapping as the IsCompulsory flags.
                        If blnPaymentTypeRDOIsActive Is Nothing Then
                            .Add("@PaymentTypeRDOIsActive", SqlDbType.Bit).Value = DBNull.Value
                        Else
                            .Add("@PaymentTypeRDOIsActive", SqlDbType.Bit).Value = blnPaymentTypeRDOIsActive
                        End If

                        If blnPaymentTypeSatExceptionIsActive Is Nothing Then
                            .Add("@PaymentTypeSatExceptionIsActive", SqlDbType.Bit).Value = DBNull.Value
                        Else
                            .Add("@PaymentTypeSatExceptionIsActive", SqlDbType.Bit).Value = blnPaymentTypeSatExceptionIsActive
                        End If

                        ' Runs the whole batch. The returned row count is discarded, so success is
                        ' signalled only by no exception being thrown.
                        sqlCommand.ExecuteNonQuery()

                    End With

                End Using

                ' Closes the connection explicitly after a successful run. On the exception path
                ' this line is skipped, and the enclosing Using still disposes the connection.
                sqlConnection.Close()

            End Using

        Catch objException1 As System.Threading.ThreadAbortException
            ' Catch clauses are tried in order, so this one must stay above the general Exception
            ' clause. It rethrows a thread abort unchanged, with its original stack, instead of
            ' wrapping it.
            Throw
        Catch objException2 As System.Exception
            ' Every other failure becomes an ApplicationException whose message names the method
            ' and table and then appends the original message. This covers a SqlException from
            ' Open or ExecuteNonQuery and errors while building parameters. The original stays
            ' available as InnerException, so a caller that needs the SQL error number must look
            ' there rather than catch SqlException directly.
            Throw New System.ApplicationException("clstPaymentType.Insert: Error inserting record to table ""tPaymentType"": " & objException2.Message, objException2)
        End Try

    End Sub

#End Region

End Class
