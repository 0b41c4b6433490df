Imports System.Data.SqlClient

Partial Friend NotInheritable Class clstPaymentType

    ''' <summary>
    ''' INSERT d a record to table [tPaymentType]
    ''' </summary>
    ''' <param name="strPaymentTypeDescription">String to be inserted to column [PaymentTypeDescription] of table [tPaymentType]</param>
    ''' <param name="strPaymentTypeMYOBPayroll">String to be inserted to column [PaymentTypeMYOBPayroll] of table [tPaymentType]. If <c>Nothing</c> is passed, the column will be set to 'NULL'.</param>
    ''' <param name="decPaymentTypeOthers">Decimal to be inserted to column [PaymentTypeOthers] of table [tPaymentType]. If <c>Nothing</c> is passed, the column will be set to 'NULL'.</param>
    ''' <param name="decPaymentTypeNormalHours">Decimal to be inserted to column [PaymentTypeNormalHours] of table [tPaymentType]</param>
    ''' <param name="decPaymentTypeOneHalf">Decimal to be inserted to column [PaymentTypeOneHalf] of table [tPaymentType]</param>
    ''' <param name="decPaymentTypeTwo">Decimal to be inserted to column [PaymentTypeTwo] of table [tPaymentType]</param>
    ''' <param name="decPaymentTypeTwoHalf">Decimal to be inserted to column [PaymentTypeTwoHalf] of table [tPaymentType]. If <c>Nothing</c> is passed, the column will be set to 'NULL'.</param>
    ''' <param name="decPaymentTypeSatNormal">Decimal to be inserted to column [PaymentTypeSatNormal] of table [tPaymentType]. If <c>Nothing</c> is passed, the column will be set to 'NULL'.</param>
    ''' <param name="decPaymentTypeSatOneHalf">Decimal to be inserted to column [PaymentTypeSatOneHalf] of table [tPaymentType]. If <c>Nothing</c> is passed, the column will be set to 'NULL'.</param>
    ''' <param name="decPaymentTypeSatTwo">Decimal to be inserted to column [PaymentTypeSatTwo] of table [tPaymentType]. If <c>Nothing</c> is passed, the column will be set to 'NULL'.</param>
    ''' <param name="decPaymentTypeSatTwoHalf">Decimal to be inserted to column [PaymentTypeSatTwoHalf] of table [tPaymentType]. If <c>Nothing</c> is passed, the column will be set to 'NULL'.</param>
    ''' <param name="decPaymentTypeSunNormal">Decimal to be inserted to column [PaymentTypeSunNormal] of table [tPaymentType]. If <c>Nothing</c> is passed, the column will be set to 'NULL'.</param>
    ''' <param name="decPaymentTypeSunOneHalf">Decimal to be inserted to column [PaymentTypeSunOneHalf] of table [tPaymentType]. If <c>Nothing</c> is passed, the column will be set to 'NULL'.</param>
    ''' <param name="decPaymentTypeSunTwo">Decimal to be inserted to column [PaymentTypeSunTwo] of table [tPaymentType]. If <c>Nothing</c> is passed, the column will be set to 'NULL'.</param>
    ''' <param name="decPaymentTypeSunTwoHalf">Decimal to be inserted to column [PaymentTypeSunTwoHalf] of table [tPaymentType]. If <c>Nothing</c> is passed, the column will be set to 'NULL'.</param>
    ''' <param name="decPaymentTypePubNormal">Decimal to be inserted to column [PaymentTypePubNormal] of table [tPaymentType]. If <c>Nothing</c> is passed, the column will be set to 'NULL'.</param>
    ''' <param name="decPaymentTypePubOneHalf">Decimal to be inserted to column [PaymentTypePubOneHalf] of table [tPaymentType]. If <c>Nothing</c> is passed, the column will be set to 'NULL'.</param>
    ''' <param name="decPaymentTypePubTwo">Decimal to be inserted to column [PaymentTypePubTwo] of table [tPaymentType]. If <c>Nothing</c> is passed, the column will be set to 'NULL'.</param>
    ''' <param name="decPaymentTypePubTwoHalf">Decimal to be inserted to column [PaymentTypePubTwoHalf] of table [tPaymentType]. If <c>Nothing</c> is passed, the column will be set to 'NULL'.</param>
    ''' <param name="decPaymentTypeFriNormal">Decimal to be inserted to column [PaymentTypeFriNormal] of table [tPaymentType]. If <c>Nothing</c> is passed, the column will be set to 'NULL'.</param>
    ''' <param name="decPaymentTypeFriOneHalf">Decimal to be inserted to column [PaymentTypeFriOneHalf] of table [tPaymentType]. If <c>Nothing</c> is passed, the column will be set to 'NULL'.</param>
    ''' <param name="decPaymentTypeFriTwo">Decimal to be inserted to column [PaymentTypeFriTwo] of table [tPaymentType]. If <c>Nothing</c> is passed, the column will be set to 'NULL'.</param>
    ''' <param name="decPaymentTypeFriTwoHalf">Decimal to be inserted to column [PaymentTypeFriTwoHalf] of table [tPaymentType]. If <c>Nothing</c> is passed, the column will be set to 'NULL'.</param>
    ''' <param name="decPaymentTypeDefaultBreak">Decimal to be inserted to column [PaymentTypeDefaultBreak] of table [tPaymentType]. If <c>Nothing</c> is passed, the column will be set to 'NULL'.</param>
    ''' <param name="decPaymentTypeBreakApply">Decimal to be inserted to column [PaymentTypeBreakApply] of table [tPaymentType]. If <c>Nothing</c> is passed, the column will be set to 'NULL'.</param>
    ''' <param name="blnPaymentTypeIsCompulsory">Boolean to be inserted to column [PaymentTypeIsCompulsory] of table [tPaymentType]. If <c>Nothing</c> is passed, the column will be set to 'NULL'.</param>
    ''' <param name="decPaymentTypeSatDefaultBreak">Decimal to be inserted to column [PaymentTypeSatDefaultBreak] of table [tPaymentType]. If <c>Nothing</c> is passed, the column will be set to 'NULL'.</param>
    ''' <param name="decPaymentTypeSatBreakApply">Decimal to be inserted to column [PaymentTypeSatBreakApply] of table [tPaymentType]. If <c>Nothing</c> is passed, the column will be set to 'NULL'.</param>
    ''' <param name="blnPaymentTypeSatIsCompulsory">Boolean to be inserted to column [PaymentTypeSatIsCompulsory] of table [tPaymentType]. If <c>Nothing</c> is passed, the column will be set to 'NULL'.</param>
    ''' <param name="decPaymentTypeSunDefaultBreak">Decimal to be inserted to column [PaymentTypeSunDefaultBreak] of table [tPaymentType]. If <c>Nothing</c> is passed, the column will be set to 'NULL'.</param>
    ''' <param name="decPaymentTypeSunBreakApply">Decimal to be inserted to column [PaymentTypeSunBreakApply] of table [tPaymentType]. If <c>Nothing</c> is passed, the column will be set to 'NULL'.</param>
    ''' <param name="blnPaymentTypeSunIsCompulsory">Boolean to be inserted to column [PaymentTypeSunIsCompulsory] of table [tPaymentType]. If <c>Nothing</c> is passed, the column will be set to 'NULL'.</param>
    ''' <param name="decPaymentTypePubDefaultBreak">Decimal to be inserted to column [PaymentTypePubDefaultBreak] of table [tPaymentType]. If <c>Nothing</c> is passed, the column will be set to 'NULL'.</param>
    ''' <param name="decPaymentTypePubBreakApply">Decimal to be inserted to column [PaymentTypePubBreakApply] of table [tPaymentType]. If <c>Nothing</c> is passed, the column will be set to 'NULL'.</param>
    ''' <param name="blnPaymentTypePubIsCompulsory">Boolean to be inserted to column [PaymentTypePubIsCompulsory] of table [tPaymentType]. If <c>Nothing</c> is passed, the column will be set to 'NULL'.</param>
    ''' <param name="decPaymentTypeFriDefaultBreak">Decimal to be inserted to column [PaymentTypeFriDefaultBreak] of table [tPaymentType]. If <c>Nothing</c> is passed, the column will be set to 'NULL'.</param>
    ''' <param name="decPaymentTypeFriBreakApply">Decimal to be inserted to column [PaymentTypeFriBreakApply] of table [tPaymentType]. If <c>Nothing</c> is passed, the column will be set to 'NULL'.</param>
    ''' <param name="blnPaymentTypeFriIsCompulsory">Boolean to be inserted to column [PaymentTypeFriIsCompulsory] of table [tPaymentType]. If <c>Nothing</c> is passed, the column will be set to 'NULL'.</param>
    ''' <param name="blnPaymentTypeRDOIsActive">Boolean to be inserted to column [PaymentTypeRDOIsActive] of table [tPaymentType]. If <c>Nothing</c> is passed, the column will be set to 'NULL'.</param>
    ''' <param name="blnPaymentTypeSatExceptionIsActive">Boolean to be inserted to column [PaymentTypeSatExceptionIsActive] of table [tPaymentType]. If <c>Nothing</c> is passed, the column will be set to 'NULL'.</param>
    ''' <returns>Column identity value of inserted record.</returns>
    ''' <exception cref="System.ApplicationException">Error encountered while trying to insert record to tPaymentType</exception>
    Friend Shared Function Insert(ByVal strPaymentTypeDescription As String, ByVal strPaymentTypeMYOBPayroll As String, ByVal decPaymentTypeOthers As Nullable(Of Decimal), ByVal decPaymentTypeNormalHours As Decimal, ByVal decPaymentTypeOneHalf As Decimal, ByVal decPaymentTypeTwo As Decimal, ByVal decPaymentTypeTwoHalf As Nullable(Of Decimal), ByVal decPaymentTypeSatNormal As Nullable(Of Decimal), ByVal decPaymentTypeSatOneHalf As Nullable(Of Decimal), ByVal decPaymentTypeSatTwo As Nullable(Of Decimal), ByVal decPaymentTypeSatTwoHalf As Nullable(Of Decimal), ByVal decPaymentTypeSunNormal As Nullable(Of Decimal), ByVal decPaymentTypeSunOneHalf As Nullable(Of Decimal), ByVal decPaymentTypeSunTwo As Nullable(Of Decimal), ByVal decPaymentTypeSunTwoHalf As Nullable(Of Decimal), ByVal decPaymentTypePubNormal As Nullable(Of Decimal), ByVal decPaymentTypePubOneHalf As Nullable(Of Decimal), ByVal decPaymentTypePubTwo As Nullable(Of Decimal), ByVal decPaymentTypePubTwoHalf As Nullable(Of Decimal), ByVal decPaymentTypeFriNormal As Nullable(Of Decimal), ByVal decPaymentTypeFriOneHalf As Nullable(Of Decimal), ByVal decPaymentTypeFriTwo As Nullable(Of Decimal), ByVal decPaymentTypeFriTwoHalf As Nullable(Of Decimal), ByVal decPaymentTypeDefaultBreak As Nullable(Of Decimal), ByVal decPaymentTypeBreakApply As Nullable(Of Decimal), ByVal blnPaymentTypeIsCompulsory As Nullable(Of Boolean), ByVal decPaymentTypeSatDefaultBreak As Nullable(Of Decimal), ByVal decPaymentTypeSatBreakApply As Nullable(Of Decimal), ByVal blnPaymentTypeSatIsCompulsory As Nullable(Of Boolean), ByVal decPaymentTypeSunDefaultBreak As Nullable(Of Decimal), ByVal decPaymentTypeSunBreakApply As Nullable(Of Decimal), ByVal blnPaymentTypeSunIsCompulsory As Nullable(Of Boolean), ByVal decPaymentTypePubDefaultBreak As Nullable(Of Decimal), ByVal decPaymentTypePubBreakApply As Nullable(Of Decimal), ByVal blnPaymentTypePubIsCompulsory As Nullable(Of Boolean), ByVal decPaymentTypeFriDefaultBreak As Nullable(Of Decimal), ByVal decPaymentTypeFriBreakApply As Nullable(Of Decimal), ByVal blnPaymentTypeFriIsCompulsory As Nullable(Of Boolean), ByVal blnPaymentTypeRDOIsActive As Nullable(Of Boolean), ByVal blnPaymentTypeSatExceptionIsActive As Nullable(Of Boolean)) As Decimal

        ' Declared Decimal because @@Identity is typed numeric(38,0), so the value read back
        ' converts without loss and is returned unchanged to the caller.
        Dim lngIdentity As Decimal

        ' The column list and the VALUES list pair up by position, so the nth column receives the
        ' nth @name and both lists must change together. The identity column is not listed,
        ' because SQL Server assigns it and it is read back after the insert.
        Dim strSQL As String = "INSERT INTO [tPaymentType] ([PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], [PaymentTypeOneHalf], [PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], [PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], [PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], [PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive]) VALUES (@PaymentTypeDescription, @PaymentTypeMYOBPayroll, @PaymentTypeOthers, @PaymentTypeNormalHours, @PaymentTypeOneHalf, @PaymentTypeTwo, @PaymentTypeTwoHalf, @PaymentTypeSatNormal, @PaymentTypeSatOneHalf, @PaymentTypeSatTwo, @PaymentTypeSatTwoHalf, @PaymentTypeSunNormal, @PaymentTypeSunOneHalf, @PaymentTypeSunTwo, @PaymentTypeSunTwoHalf, @PaymentTypePubNormal, @PaymentTypePubOneHalf, @PaymentTypePubTwo, @PaymentTypePubTwoHalf, @PaymentTypeFriNormal, @PaymentTypeFriOneHalf, @PaymentTypeFriTwo, @PaymentTypeFriTwoHalf, @PaymentTypeDefaultBreak, @PaymentTypeBreakApply, @PaymentTypeIsCompulsory, @PaymentTypeSatDefaultBreak, @PaymentTypeSatBreakApply, @PaymentTypeSatIsCompulsory, @PaymentTypeSunDefaultBreak, @PaymentTypeSunBreakApply, @PaymentTypeSunIsCompulsory, @PaymentTypePubDefaultBreak, @PaymentTypePubBreakApply, @PaymentTypePubIsCompulsory, @PaymentTypeFriDefaultBreak, @PaymentTypeFriBreakApply, @PaymentTypeFriIsCompulsory, @PaymentTypeRDOIsActive, @PaymentTypeSatExceptionIsActive)"

        'Use a try block to encapsulate the first actions that involve the database.
        Try
            ' The Using disposes the connection on every exit path, including exceptions, so the
            ' connection is already released when the Catch blocks below run.
            Using cnThis As New SqlConnection(gConnectionString)
                'Open the connection.
                cnThis.Open()

                ' Parameters are bound by name, so the order of the Add calls need not follow the
                ' column list, but every @name in strSQL must be added. The description is added
                ' without a Nothing check, so callers must supply it. A Nothing description is
                ' reported by SqlClient as a missing parameter and surfaces as the
                ' ApplicationException below.
                Using cmdThis As New SqlCommand(strSQL, cnThis)
                    'Use the cmdThis object's Parameters.Add method to explicitly add the parameters to the parameters collection of the command object.
                    cmdThis.Parameters.Add("@PaymentTypeDescription", SqlDbType.VarChar).Value = strPaymentTypeDescription
                    ' Only Nothing becomes NULL. An empty string is sent as an empty varchar, so a
                    ' caller that wants NULL for a blank payroll code must pass Nothing.
                    If strPaymentTypeMYOBPayroll Is Nothing Then
                        cmdThis.Parameters.Add("@PaymentTypeMYOBPayroll", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdThis.Parameters.Add("@PaymentTypeMYOBPayroll", SqlDbType.VarChar).Value = strPaymentTypeMYOBPayroll
                    End If
                    ' A Nullable without a value boxes to Nothing, and SqlClient treats a
                    ' parameter whose Value is Nothing as not supplied. Each optional value is
                    ' therefore mapped to DBNull explicitly so that NULL is stored. The same
                    ' pattern repeats for every Nullable argument below.
                    If Not decPaymentTypeOthers.HasValue Then
                        cmdThis.Parameters.Add("@PaymentTypeOthers", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdThis.Parameters.Add("@PaymentTypeOthers", SqlDbType.Decimal).Value = decPaymentTypeOthers
                    End If
                    ' These three rates are non-nullable arguments, so they are always sent with a
                    ' value and never as NULL, and passing 0 stores 0. No precision or scale is
                    ' set on the Decimal parameters, so SqlClient derives them from each value.
                    ' For example, 1.5 is sent with precision 2 and scale 1, and the server then
                    ' converts it to the column's type.
                    cmdThis.Parameters.Add("@PaymentTypeNormalHours", SqlDbType.Decimal).Value = decPaymentTypeNormalHours
                    cmdThis.Parameters.Add("@PaymentTypeOneHalf", SqlDbType.Decimal).Value = decPaymentTypeOneHalf
                    cmdThis.Parameters.Add("@PaymentTypeTwo", SqlDbType.Decimal).Value = decPaymentTypeTwo
                    If Not decPaymentTypeTwoHalf.HasValue Then
                        cmdThis.Parameters.Add("@PaymentTypeTwoHalf", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdThis.Parameters.Add("@PaymentTypeTwoHalf", SqlDbType.Decimal).Value = decPaymentTypeTwoHalf
                    End If
                    If Not decPaymentTypeSatNormal.HasValue Then
                        cmdThis.Parameters.Add("@PaymentTypeSatNormal", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdThis.Parameters.Add("@PaymentTypeSatNormal", SqlDbType.Decimal).Value = decPaymentTypeSatNormal
                    End If
                    If Not decPaymentTypeSatOneHalf.HasValue Then
                        cmdThis.Parameters.Add("@PaymentTypeSatOneHalf", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdThis.Parameters.Add("@PaymentTypeSatOneHalf", SqlDbType.Decimal).Value = decPaymentTypeSatOneHalf
                    End If
                    If Not decPaymentTypeSatTwo.HasValue Then
                        cmdThis.Parameters.Add("@PaymentTypeSatTwo", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdThis.Parameters.Add("@PaymentTypeSatTwo", SqlDbType.Decimal).Value = decPaymentTypeSatTwo
                    End If
                    If Not decPaymentTypeSatTwoHalf.HasValue Then
                        cmdThis.Parameters.Add("@PaymentTypeSatTwoHalf", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdThis.Parameters.Add("@PaymentTypeSatTwoHalf", SqlDbType.Decimal).Value = decPaymentTypeSatTwoHalf
                    End If
                    If Not decPaymentTypeSunNormal.HasValue Then
                        cmdThis.Parameters.Add("@PaymentTypeSunNormal", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdThis.Parameters.Add("@PaymentTypeSunNormal", SqlDbType.Decimal).Value = decPaymentTypeSunNormal
                    End If
                    If Not decPaymentTypeSunOneHalf.HasValue Then
                        cmdThis.Parameters.Add("@PaymentTypeSunOneHalf", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdThis.Parameters.Add("@PaymentTypeSunOneHalf", SqlDbType.Decimal).Value = decPaymentTypeSunOneHalf
                    End If
                    If Not decPaymentTypeSunTwo.HasValue Then
                        cmdThis.Parameters.Add("@PaymentTypeSunTwo", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdThis.Parameters.Add("@PaymentTypeSunTwo", SqlDbType.Decimal).Value = decPaymentTypeSunTwo
                    End If
                    If Not decPaymentTypeSunTwoHalf.HasValue Then
                        cmdThis.Parameters.Add("@PaymentTypeSunTwoHalf", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdThis.Parameters.Add("@PaymentTypeSunTwoHalf", SqlDbType.Decimal).Value = decPaymentTypeSunTwoHalf
                    End If
                    If Not decPaymentTypePubNormal.HasValue Then
                        cmdThis.Parameters.Add("@PaymentTypePubNormal", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdThis.Parameters.Add("@PaymentTypePubNormal", SqlDbType.Decimal).Value = decPaymentTypePubNormal
                    End If
                    If Not decPaymentTypePubOneHalf.HasValue Then
                        cmdThis.Parameters.Add("@PaymentTypePubOneHalf", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdThis.Parameters.Add("@PaymentTypePubOneHalf", SqlDbType.Decimal).Value = decPaymentTypePubOneHalf
                    End If
                    If Not decPaymentTypePubTwo.HasValue Then
                        cmdThis.Parameters.Add("@PaymentTypePubTwo", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdThis.Parameters.Add("@PaymentTypePubTwo", SqlDbType.Decimal).Value = decPaymentTypePubTwo
                    End If
                    If Not decPaymentTypePubTwoHalf.HasValue Then
                        cmdThis.Parameters.Add("@PaymentTypePubTwoHalf", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdThis.Parameters.Add("@PaymentTypePubTwoHalf", SqlDbType.Decimal).Value = decPaymentTypePubTwoHalf
                    End If
                    If Not decPaymentTypeFriNormal.HasValue Then
                        cmdThis.Parameters.Add("@PaymentTypeFriNormal", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdThis.Parameters.Add("@PaymentTypeFriNormal", SqlDbType.Decimal).Value = decPaymentTypeFriNormal
                    End If
                    If Not decPaymentTypeFriOneHalf.HasValue Then
                        cmdThis.Parameters.Add("@PaymentTypeFriOneHalf", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdThis.Parameters.Add("@PaymentTypeFriOneHalf", SqlDbType.Decimal).Value = decPaymentTypeFriOneHalf
                    End If
                    If Not decPaymentTypeFriTwo.HasValue Then
                        cmdThis.Parameters.Add("@PaymentTypeFriTwo", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdThis.Parameters.Add("@PaymentTypeFriTwo", SqlDbType.Decimal).Value = decPaymentTypeFriTwo
                    End If
                    If Not decPaymentTypeFriTwoHalf.HasValue Then
                        cmdThis.Parameters.Add("@PaymentTypeFriTwoHalf", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdThis.Parameters.Add("@PaymentTypeFriTwoHalf", SqlDbType.Decimal).Value = decPaymentTypeFriTwoHalf
                    End If
                    If Not decPaymentTypeDefaultBreak.HasValue Then
                        cmdThis.Parameters.Add("@PaymentTypeDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdThis.Parameters.Add("@PaymentTypeDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypeDefaultBreak
                    End If
                    If Not decPaymentTypeBreakApply.HasValue Then
                        cmdThis.Parameters.Add("@PaymentTypeBreakApply", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdThis.Parameters.Add("@PaymentTypeBreakApply", SqlDbType.Decimal).Value = decPaymentTypeBreakApply
                    End If
                    ' Bit parameters take the Boolean directly, with True stored as 1 and False as
                    ' 0. Only a Nullable without a value becomes NULL.
                    If Not blnPaymentTypeIsCompulsory.HasValue Then
                        cmdThis.Parameters.Add("@PaymentTypeIsCompulsory", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmdThis.Parameters.Add("@PaymentTypeIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypeIsCompulsory
                    End If
                    If Not decPaymentTypeSatDefaultBreak.HasValue Then
                        cmdThis.Parameters.Add("@PaymentTypeSatDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdThis.Parameters.Add("@PaymentTypeSatDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypeSatDefaultBreak
                    End If
                    If Not decPaymentTypeSatBreakApply.HasValue Then
                        cmdThis.Parameters.Add("@PaymentTypeSatBreakApply", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdThis.Parameters.Add("@PaymentTypeSatBreakApply", SqlDbType.Decimal).Value = decPaymentTypeSatBreakApply
                    End If
                    If Not blnPaymentTypeSatIsCompulsory.HasValue Then
                        cmdThis.Parameters.Add("@PaymentTypeSatIsCompulsory", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmdThis.Parameters.Add("@PaymentTypeSatIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypeSatIsCompulsory
                    End If
                    If Not decPaymentTypeSunDefaultBreak.HasValue Then
                        cmdThis.Parameters.Add("@PaymentTypeSunDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdThis.Parameters.Add("@PaymentTypeSunDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypeSunDefaultBreak
                    End If
                    If Not decPaymentTypeSunBreakApply.HasValue Then
                        cmdThis.Parameters.Add("@PaymentTypeSunBreakApply", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdThis.Parameters.Add("@PaymentTypeSunBreakApply", SqlDbType.Decimal).Value = decPaymentTypeSunBreakApply
                    End If
                    If Not blnPaymentTypeSunIsCompulsory.HasValue Then
                        cmdThis.Parameters.Add("@PaymentTypeSunIsCompulsory", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmdThis.Parameters.Add("@PaymentTypeSunIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypeSunIsCompulsory
                    End If
                    If Not decPaymentTypePubDefaultBreak.HasValue Then
                        cmdThis.Parameters.Add("@PaymentTypePubDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdThis.Parameters.Add("@PaymentTypePubDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypePubDefaultBreak
                    End If
                    If Not decPaymentTypePubBreakApply.HasValue Then
                        cmdThis.Parameters.Add("@PaymentTypePubBreakApply", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdThis.Parameters.Add("@PaymentTypePubBreakApply", SqlDbType.Decimal).Value = decPaymentTypePubBreakApply
                    End If
                    If Not blnPaymentTypePubIsCompulsory.HasValue Then
                        cmdThis.Parameters.Add("@PaymentTypePubIsCompulsory", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmdThis.Parameters.Add("@PaymentTypePubIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypePubIsCompulsory
                    End If
                    If Not decPaymentTypeFriDefaultBreak.HasValue Then
                        cmdThis.Parameters.Add("@PaymentTypeFriDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdThis.Parameters.Add("@PaymentTypeFriDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypeFriDefaultBreak
                    End If
                    If Not decPaymentTypeFriBreakApply.HasValue Then
                        cmdThis.Parameters.Add("@PaymentTypeFriBreakApply", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmdThis.Parameters.Add("@PaymentTypeFriBreakApply", SqlDbType.Decimal).Value = decPaymentTypeFriBreakApply
                    End If
                    If Not blnPaymentTypeFriIsCompulsory.HasValue Then
                        cmdThis.Parameters.Add("@PaymentTypeFriIsCompulsory", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmdThis.Parameters.Add("@PaymentTypeFriIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypeFriIsCompulsory
                    End If
                    If Not blnPaymentTypeRDOIsActive.HasValue Then
                        cmdThis.Parameters.Add("@PaymentTypeRDOIsActive", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmdThis.Parameters.Add("@PaymentTypeRDOIsActive", SqlDbType.Bit).Value = blnPaymentTypeRDOIsActive
                    End If
                    If Not blnPaymentTypeSatExceptionIsActive.HasValue Then
                        cmdThis.Parameters.Add("@PaymentTypeSatExceptionIsActive", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmdThis.Parameters.Add("@PaymentTypeSatExceptionIsActive", SqlDbType.Bit).Value = blnPaymentTypeSatExceptionIsActive
                    End If
                    ' The affected-row count is not checked, and any failure raises an exception
                    ' that reaches the Catch below. No transaction spans this insert and the
                    ' identity read, so if the read fails the row stays in the table while the
                    ' caller receives an exception.
                    cmdThis.ExecuteNonQuery()
                End Using

                'Get the ID of the newly entered record.
                Using cmdThis2 As New SqlCommand("SELECT @@Identity", cnThis)
                    ' @@Identity is kept per connection, so this query must run on cnThis after
                    ' the insert and before the connection is closed, because a fresh connection
                    ' would not see this insert. SQL Server returns it as numeric(38,0), which
                    ' ExecuteScalar hands back as a boxed Decimal that is converted implicitly
                    ' here. For example, a new row numbered 42 comes back as 42D.
                    lngIdentity = cmdThis2.ExecuteScalar
                End Using

                'Close the connection.
                cnThis.Close()
            End Using
        Catch exThis As Threading.ThreadAbortException
            ' Rethrown unchanged so that an aborting thread is not reported as an insert error.
            ' This handler must come before the general Exception handler, which would otherwise
            ' catch the abort first.
            Throw
        Catch exThis As Exception
            ' Every other failure, from opening the connection to reading the identity, is wrapped
            ' with the method and table name in the message. The original exception is kept as
            ' InnerException for the details.
            Throw New ApplicationException("clstPaymentType.Insert: Error inserting record to table ""tPaymentType"": " & exThis.Message, exThis)
        End Try

        ' Reached only after both the insert and the identity read have succeeded, since every
        ' failure leaves through the Catch blocks.
        Return lngIdentity

    End Function
End Class
