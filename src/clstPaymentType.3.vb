' Adds one payment-type row to the tPaymentType table and returns the identity value the database
' assigned to it. The caller passes in a SqlConnection that must already be open, because the code
' never opens or closes it. Two commands run in sequence on that connection. The first is a
' parameterised INSERT covering forty columns. The second reads the identity value the insert
' generated. Any failure other than a thread abort is rethrown as an ApplicationException that
' names the method and table and wraps the original exception.
Partial Friend NotInheritable Class clstPaymentType

#Region " Methods "

#Region "Insert"
    ''' <summary>
    ''' Each argument maps one-to-one onto a column of the same suffix. The argument order follows
    ''' the column order in the SQL text: description and payroll code, then the base rates, then
    ''' four-rate groups for Saturday, Sunday, public holiday and Friday, then break settings per
    ''' day group, then two flags. The description, normal-hours, one-half and two arguments are
    ''' plain types. The remaining decimals and booleans are Nullable, so callers can store NULL.
    ''' The Decimal result is the new row's identity, for example 42D when the database assigned 42.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal strPaymentTypeDescription As String, ByVal strPaymentTypeMYOBPayroll As String, ByVal decPaymentTypeOthers As Nullable(Of Decimal), ByVal decPaymentTypeNormalHours As Decimal, ByVal decPaymentTypeOneHalf As Decimal, ByVal decPaymentTypeTwo As Decimal, ByVal decPaymentTypeTwoHalf As Nullable(Of Decimal), ByVal decPaymentTypeSatNormal As Nullable(Of Decimal), ByVal decPaymentTypeSatOneHalf As Nullable(Of Decimal), ByVal decPaymentTypeSatTwo As Nullable(Of Decimal), ByVal decPaymentTypeSatTwoHalf As Nullable(Of Decimal), ByVal decPaymentTypeSunNormal As Nullable(Of Decimal), ByVal decPaymentTypeSunOneHalf As Nullable(Of Decimal), ByVal decPaymentTypeSunTwo As Nullable(Of Decimal), ByVal decPaymentTypeSunTwoHalf As Nullable(Of Decimal), ByVal decPaymentTypePubNormal As Nullable(Of Decimal), ByVal decPaymentTypePubOneHalf As Nullable(Of Decimal), ByVal decPaymentTypePubTwo As Nullable(Of Decimal), ByVal decPaymentTypePubTwoHalf As Nullable(Of Decimal), ByVal decPaymentTypeFriNormal As Nullable(Of Decimal), ByVal decPaymentTypeFriOneHalf As Nullable(Of Decimal), ByVal decPaymentTypeFriTwo As Nullable(Of Decimal), ByVal decPaymentTypeFriTwoHalf As Nullable(Of Decimal), ByVal decPaymentTypeDefaultBreak As Nullable(Of Decimal), ByVal decPaymentTypeBreakApply As Nullable(Of Decimal), ByVal blnPaymentTypeIsCompulsory As Nullable(Of Boolean), ByVal decPaymentTypeSatDefaultBreak As Nullable(Of Decimal), ByVal decPaymentTypeSatBreakApply As Nullable(Of Decimal), ByVal blnPaymentTypeSatIsCompulsory As Nullable(Of Boolean), ByVal decPaymentTypeSunDefaultBreak As Nullable(Of Decimal), ByVal decPaymentTypeSunBreakApply As Nullable(Of Decimal), ByVal blnPaymentTypeSunIsCompulsory As Nullable(Of Boolean), ByVal decPaymentTypePubDefaultBreak As Nullable(Of Decimal), ByVal decPaymentTypePubBreakApply As Nullable(Of Decimal), ByVal blnPaymentTypePubIsCompulsory As Nullable(Of Boolean), ByVal decPaymentTypeFriDefaultBreak As Nullable(Of Decimal), ByVal decPaymentTypeFriBreakApply As Nullable(Of Decimal), ByVal blnPaymentTypeFriIsCompulsory As Nullable(Of Boolean), ByVal blnPaymentTypeRDOIsActive As Nullable(Of Boolean), ByVal blnPaymentTypeSatExceptionIsActive As Nullable(Of Boolean)) As Decimal

        ' The insert and the identity read share one Try. An exception from either is handled by
        ' the same two Catch clauses below, so an error message does not by itself show whether
        ' the row was written.
        Try
            ' Insert record
            Const strSql As String = "INSERT INTO [tPaymentType] ([PaymentTypeDescription], [PaymentTypeMYOBPayroll], [PaymentTypeOthers], [PaymentTypeNormalHours], [PaymentTypeOneHalf], [PaymentTypeTwo], [PaymentTypeTwoHalf], [PaymentTypeSatNormal], [PaymentTypeSatOneHalf], [PaymentTypeSatTwo], [PaymentTypeSatTwoHalf], [PaymentTypeSunNormal], [PaymentTypeSunOneHalf], [PaymentTypeSunTwo], [PaymentTypeSunTwoHalf], [PaymentTypePubNormal], [PaymentTypePubOneHalf], [PaymentTypePubTwo], [PaymentTypePubTwoHalf], [PaymentTypeFriNormal], [PaymentTypeFriOneHalf], [PaymentTypeFriTwo], [PaymentTypeFriTwoHalf], [PaymentTypeDefaultBreak], [PaymentTypeBreakApply], [PaymentTypeIsCompulsory], [PaymentTypeSatDefaultBreak], [PaymentTypeSatBreakApply], [PaymentTypeSatIsCompulsory], [PaymentTypeSunDefaultBreak], [PaymentTypeSunBreakApply], [PaymentTypeSunIsCompulsory], [PaymentTypePubDefaultBreak], [PaymentTypePubBreakApply], [PaymentTypePubIsCompulsory], [PaymentTypeFriDefaultBreak], [PaymentTypeFriBreakApply], [PaymentTypeFriIsCompulsory], [PaymentTypeRDOIsActive], [PaymentTypeSatExceptionIsActive]) VALUES (@PaymentTypeDescription, @PaymentTypeMYOBPayroll, @PaymentTypeOthers, @PaymentTypeNormalHours, @PaymentTypeOneHalf, @PaymentTypeTwo, @PaymentTypeTwoHalf, @PaymentTypeSatNormal, @PaymentTypeSatOneHalf, @PaymentTypeSatTwo, @PaymentTypeSatTwoHalf, @PaymentTypeSunNormal, @PaymentTypeSunOneHalf, @PaymentTypeSunTwo, @PaymentTypeSunTwoHalf, @PaymentTypePubNormal, @PaymentTypePubOneHalf, @PaymentTypePubTwo, @PaymentTypePubTwoHalf, @PaymentTypeFriNormal, @PaymentTypeFriOneHalf, @PaymentTypeFriTwo, @PaymentTypeFriTwoHalf, @PaymentTypeDefaultBreak, @PaymentTypeBreakApply, @PaymentTypeIsCompulsory, @PaymentTypeSatDefaultBreak, @PaymentTypeSatBreakApply, @PaymentTypeSatIsCompulsory, @PaymentTypeSunDefaultBreak, @PaymentTypeSunBreakApply, @PaymentTypeSunIsCompulsory, @PaymentTypePubDefaultBreak, @PaymentTypePubBreakApply, @PaymentTypePubIsCompulsory, @PaymentTypeFriDefaultBreak, @PaymentTypeFriBreakApply, @PaymentTypeFriIsCompulsory, @PaymentTypeRDOIsActive, @PaymentTypeSatExceptionIsActive)"
            ' The Using block disposes the command once the insert finishes, but it leaves
            ' scConnection open for the identity query that follows. SqlClient binds parameters by
            ' name, so the order of the Add calls below does not have to match the VALUES list.
            ' Each placeholder does need exactly one parameter with the same name.
            Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection)

                ' The description is bound directly, with no Nothing check. If Nothing is passed,
                ' SqlClient treats the parameter as not supplied and ExecuteNonQuery fails. The
                ' resulting error comes back wrapped in ApplicationException.
                cmdCommand.Parameters.Add("@PaymentTypeDescription", SqlDbType.VarChar).Value = strPaymentTypeDescription
                ' Only Nothing becomes DBNull.Value, which stores SQL NULL. Any other string,
                ' including an empty one, is stored as given.
                If strPaymentTypeMYOBPayroll Is Nothing Then cmdCommand.Parameters.Add("@PaymentTypeMYOBPayroll", SqlDbType.VarChar).Value = DBNull.Value Else cmdCommand.Parameters.Add("@PaymentTypeMYOBPayroll", SqlDbType.VarChar).Value = strPaymentTypeMYOBPayroll
                ' For a Nullable(Of Decimal), "Is Nothing" is true when HasValue is False, and
                ' that case stores NULL. Otherwise the decimal value itself is bound. So Nothing
                ' produces NULL in PaymentTypeOthers, while 1.5D produces 1.5.
                If decPaymentTypeOthers Is Nothing Then cmdCommand.Parameters.Add("@PaymentTypeOthers", SqlDbType.Decimal).Value = DBNull.Value Else cmdCommand.Parameters.Add("@PaymentTypeOthers", SqlDbType.Decimal).Value = decPaymentTypeOthers
                ' These three values are not Nullable, so they can never be NULL. A caller with no
                ' value must pass an actual number, and 0 is stored as 0.
                cmdCommand.Parameters.Add("@PaymentTypeNormalHours", SqlDbType.Decimal).Value = decPaymentTypeNormalHours
                cmdCommand.Parameters.Add("@PaymentTypeOneHalf", SqlDbType.Decimal).Value = decPaymentTypeOneHalf
                cmdCommand.Parameters.Add("@PaymentTypeTwo", SqlDbType.Decimal).Value = decPaymentTypeTwo
                ' This line and every line below use the same Nothing-to-DBNull pattern, changing
                ' only the parameter name and SqlDbType. A new column needs a matching entry in
                ' the column list, the VALUES list and here, all under the same placeholder name.
                If decPaymentTypeTwoHalf Is Nothing Then cmdCommand.Parameters.Add("@PaymentTypeTwoHalf", SqlDbType.Decimal).Value = DBNull.Value Else cmdCommand.Parameters.Add("@PaymentTypeTwoHalf", SqlDbType.Decimal).Value = decPaymentTypeTwoHalf
                ' Each of the Saturday, Sunday, public-holiday and Friday groups has four rates in
                ' the same order: Normal, OneHalf, Two and TwoHalf. Unlike the base group, every
                ' rate in these groups may be NULL.
                If decPaymentTypeSatNormal Is Nothing Then cmdCommand.Parameters.Add("@PaymentTypeSatNormal", SqlDbType.Decimal).Value = DBNull.Value Else cmdCommand.Parameters.Add("@PaymentTypeSatNormal", SqlDbType.Decimal).Value = decPaymentTypeSatNormal
                If decPaymentTypeSatOneHalf Is Nothing Then cmdCommand.Parameters.Add("@PaymentTypeSatOneHalf", SqlDbType.Decimal).Value = DBNull.Value Else cmdCommand.Parameters.Add("@PaymentTypeSatOneHalf", SqlDbType.Decimal).Value = decPaymentTypeSatOneHalf
                If decPaymentTypeSatTwo Is Nothing Then cmdCommand.Parameters.Add("@PaymentTypeSatTwo", SqlDbType.Decimal).Value = DBNull.Value Else cmdCommand.Parameters.Add("@PaymentTypeSatTwo", SqlDbType.Decimal).Value = decPaymentTypeSatTwo
                If decPaymentTypeSatTwoHalf Is Nothing Then cmdCommand.Parameters.Add("@PaymentTypeSatTwoHalf", SqlDbType.Decimal).Value = DBNull.Value Else cmdCommand.Parameters.Add("@PaymentTypeSatTwoHalf", SqlDbType.Decimal).Value = decPaymentTypeSatTwoHalf
                If decPaymentTypeSunNormal Is Nothing Then cmdCommand.Parameters.Add("@PaymentTypeSunNormal", SqlDbType.Decimal).Value = DBNull.Value Else cmdCommand.Parameters.Add("@PaymentTypeSunNormal", SqlDbType.Decimal).Value = decPaymentTypeSunNormal
                If decPaymentTypeSunOneHalf Is Nothing Then cmdCommand.Parameters.Add("@PaymentTypeSunOneHalf", SqlDbType.Decimal).Value = DBNull.Value Else cmdCommand.Parameters.Add("@PaymentTypeSunOneHalf", SqlDbType.Decimal).Value = decPaymentTypeSunOneHalf
                If decPaymentTypeSunTwo Is Nothing Then cmdCommand.Parameters.Add("@PaymentTypeSunTwo", SqlDbType.Decimal).Value = DBNull.Value Else cmdCommand.Parameters.Add("@PaymentTypeSunTwo", SqlDbType.Decimal).Value = decPaymentTypeSunTwo
                If decPaymentTypeSunTwoHalf Is Nothing Then cmdCommand.Parameters.Add("@PaymentTypeSunTwoHalf", SqlDbType.Decimal).Value = DBNull.Value Else cmdCommand.Parameters.Add("@PaymentTypeSunTwoHalf", SqlDbType.Decimal).Value = decPaymentTypeSunTwoHalf
                ' This is the public-holiday group, with the same four-rate layout and NULL
                ' handling as the Saturday and Sunday groups above.
                If decPaymentTypePubNormal Is Nothing Then cmdCommand.Parameters.Add("@PaymentTypePubNormal", SqlDbType.Decimal).Value = DBNull.Value Else cmdCommand.Parameters.Add("@PaymentTypePubNormal", SqlDbType.Decimal).Value = decPaymentTypePubNormal
                If decPaymentTypePubOneHalf Is Nothing Then cmdCommand.Parameters.Add("@PaymentTypePubOneHalf", SqlDbType.Decimal).Value = DBNull.Value Else cmdCommand.Parameters.Add("@PaymentTypePubOneHalf", SqlDbType.Decimal).Value = decPaymentTypePubOneHalf
                If decPaymentTypePubTwo Is Nothing Then cmdCommand.Parameters.Add("@PaymentTypePubTwo", SqlDbType.Decimal).Value = DBNull.Value Else cmdCommand.Parameters.Add("@PaymentTypePubTwo", SqlDbType.Decimal).Value = decPaymentTypePubTwo
                If decPaymentTypePubTwoHalf Is Nothing Then cmdCommand.Parameters.Add("@PaymentTypePubTwoHalf", SqlDbType.Decimal).Value = DBNull.Value Else cmdCommand.Parameters.Add("@PaymentTypePubTwoHalf", SqlDbType.Decimal).Value = decPaymentTypePubTwoHalf
                ' This is the Friday group, the last of the four-rate day groups in the SQL column
                ' list.
                If decPaymentTypeFriNormal Is Nothing Then cmdCommand.Parameters.Add("@PaymentTypeFriNormal", SqlDbType.Decimal).Value = DBNull.Value Else cmdCommand.Parameters.Add("@PaymentTypeFriNormal", SqlDbType.Decimal).Value = decPaymentTypeFriNormal
                If decPaymentTypeFriOneHalf Is Nothing Then cmdCommand.Parameters.Add("@PaymentTypeFriOneHalf", SqlDbType.Decimal).Value = DBNull.Value Else cmdCommand.Parameters.Add("@PaymentTypeFriOneHalf", SqlDbType.Decimal).Value = decPaymentTypeFriOneHalf
                If decPaymentTypeFriTwo Is Nothing Then cmdCommand.Parameters.Add("@PaymentTypeFriTwo", SqlDbType.Decimal).Value = DBNull.Value Else cmdCommand.Parameters.Add("@PaymentTypeFriTwo", SqlDbType.Decimal).Value = decPaymentTypeFriTwo
                If decPaymentTypeFriTwoHalf Is Nothing Then cmdCommand.Parameters.Add("@PaymentTypeFriTwoHalf", SqlDbType.Decimal).Value = DBNull.Value Else cmdCommand.Parameters.Add("@PaymentTypeFriTwoHalf", SqlDbType.Decimal).Value = decPaymentTypeFriTwoHalf
                ' Break settings come in triples: DefaultBreak, BreakApply and IsCompulsory. There
                ' is one unprefixed triple, followed by Sat, Sun, Pub and Fri triples. The
                ' decimals go as Decimal and the booleans as Bit.
                If decPaymentTypeDefaultBreak Is Nothing Then cmdCommand.Parameters.Add("@PaymentTypeDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value Else cmdCommand.Parameters.Add("@PaymentTypeDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypeDefaultBreak
                If decPaymentTypeBreakApply Is Nothing Then cmdCommand.Parameters.Add("@PaymentTypeBreakApply", SqlDbType.Decimal).Value = DBNull.Value Else cmdCommand.Parameters.Add("@PaymentTypeBreakApply", SqlDbType.Decimal).Value = decPaymentTypeBreakApply
                ' Bit parameters keep all three states of a Nullable(Of Boolean): True stores 1,
                ' False stores 0 and Nothing stores NULL. This means a stored NULL is distinct
                ' from False.
                If blnPaymentTypeIsCompulsory Is Nothing Then cmdCommand.Parameters.Add("@PaymentTypeIsCompulsory", SqlDbType.Bit).Value = DBNull.Value Else cmdCommand.Parameters.Add("@PaymentTypeIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypeIsCompulsory
                If decPaymentTypeSatDefaultBreak Is Nothing Then cmdCommand.Parameters.Add("@PaymentTypeSatDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value Else cmdCommand.Parameters.Add("@PaymentTypeSatDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypeSatDefaultBreak
                If decPaymentTypeSatBreakApply Is Nothing Then cmdCommand.Parameters.Add("@PaymentTypeSatBreakApply", SqlDbType.Decimal).Value = DBNull.Value Else cmdCommand.Parameters.Add("@PaymentTypeSatBreakApply", SqlDbType.Decimal).Value = decPaymentTypeSatBreakApply
                If blnPaymentTypeSatIsCompulsory Is Nothing Then cmdCommand.Parameters.Add("@PaymentTypeSatIsCompulsory", SqlDbType.Bit).Value = DBNull.Value Else cmdCommand.Parameters.Add("@PaymentTypeSatIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypeSatIsCompulsory
                If decPaymentTypeSunDefaultBreak Is Nothing Then cmdCommand.Parameters.Add("@PaymentTypeSunDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value Else cmdCommand.Parameters.Add("@PaymentTypeSunDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypeSunDefaultBreak
                If decPaymentTypeSunBreakApply Is Nothing Then cmdCommand.Parameters.Add("@PaymentTypeSunBreakApply", SqlDbType.Decimal).Value = DBNull.Value Else cmdCommand.Parameters.Add("@PaymentTypeSunBreakApply", SqlDbType.Decimal).Value = decPaymentTypeSunBreakApply
                If blnPaymentTypeSunIsCompulsory Is Nothing Then cmdCommand.Parameters.Add("@PaymentTypeSunIsCompulsory", SqlDbType.Bit).Value = DBNull.Value Else cmdCommand.Parameters.Add("@PaymentTypeSunIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypeSunIsCompulsory
                If decPaymentTypePubDefaultBreak Is Nothing Then cmdCommand.Parameters.Add("@PaymentTypePubDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value Else cmdCommand.Parameters.Add("@PaymentTypePubDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypePubDefaultBreak
                If decPaymentTypePubBreakApply Is Nothing Then cmdCommand.Parameters.Add("@PaymentTypePubBreakApply", SqlDbType.Decimal).Value = DBNull.Value Else cmdCommand.Parameters.Add("@PaymentTypePubBreakApply", SqlDbType.Decimal).Value = decPaymentTypePubBreakApply
                If blnPaymentTypePubIsCompulsory Is Nothing Then cmdCommand.Parameters.Add("@PaymentTypePubIsCompulsory", SqlDbType.Bit).Value = DBNull.Value Else cmdCommand.Parameters.Add("@PaymentTypePubIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypePubIsCompulsory
                ' This is the Friday break triple, the last of the five triples that begin with
                ' the unprefixed one above.
                If decPaymentTypeFriDefaultBreak Is Nothing Then cmdCommand.Parameters.Add("@PaymentTypeFriDefaultBreak", SqlDbType.Decimal).Value = DBNull.Value Else cmdCommand.Parameters.Add("@PaymentTypeFriDefaultBreak", SqlDbType.Decimal).Value = decPaymentTypeFriDefaultBreak
                If decPaymentTypeFriBreakApply Is Nothing Then cmdCommand.Parameters.Add("@PaymentTypeFriBreakApply", SqlDbType.Decimal).Value = DBNull.Value Else cmdCommand.Parameters.Add("@PaymentTypeFriBreakApply", SqlDbType.Decimal).Value = decPaymentTypeFriBreakApply
                If blnPaymentTypeFriIsCompulsory Is Nothing Then cmdCommand.Parameters.Add("@PaymentTypeFriIsCompulsory", SqlDbType.Bit).Value = DBNull.Value Else cmdCommand.Parameters.Add("@PaymentTypeFriIsCompulsory", SqlDbType.Bit).Value = blnPaymentTypeFriIsCompulsory
                ' These two flags stand alone rather than belonging to a day group. They are the
                ' final two columns of the insert.
                If blnPaymentTypeRDOIsActive Is Nothing Then cmdCommand.Parameters.Add("@PaymentTypeRDOIsActive", SqlDbType.Bit).Value = DBNull.Value Else cmdCommand.Parameters.Add("@PaymentTypeRDOIsActive", SqlDbType.Bit).Value = blnPaymentTypeRDOIsActive
                If blnPaymentTypeSatExceptionIsActive Is Nothing Then cmdCommand.Parameters.Add("@PaymentTypeSatExceptionIsActive", SqlDbType.Bit).Value = DBNull.Value Else cmdCommand.Parameters.Add("@PaymentTypeSatExceptionIsActive", SqlDbType.Bit).Value = blnPaymentTypeSatExceptionIsActive
                ' The affected-row count is discarded. Constraint violations, type conversion
                ' errors, or a connection that is not open raise an exception here instead, so the
                ' identity query below is never reached.
                cmdCommand.ExecuteNonQuery()

            End Using

            ' @@Identity returns the last identity value the session generated. That is why this
            ' runs as a separate command on the same connection and immediately after the insert.
            ' A different connection would belong to a different session and would not return this
            ' row's identity.
            Using cmdCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)

                ' Assigning to the function name sets the return value. ExecuteScalar returns the
                ' single cell, which SQL Server types as numeric, so CDec yields it as Decimal. If
                ' the session had produced no identity value, the cell would be DBNull and CDec
                ' would throw. The general Catch below would then wrap that exception.
                Insert = CDec(cmdCommand.ExecuteScalar)

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged, so it is not disguised as an
            ' ApplicationException. This clause has to stay ahead of the Exception clause, because
            ' Catch clauses are tested in order and the first match wins. Every other exception
            ' becomes an ApplicationException whose message starts with the method and table name.
            ' The original exception is kept as InnerException, so callers can still inspect the
            ' underlying SqlException.
            Throw
        Catch ex As Exception
            ' Error
            Throw New System.ApplicationException("clstPaymentType.Insert: Error inserting record to table ""tPaymentType"": " & ex.Message, ex)
        End Try

    End Function
#End Region

#End Region

End Class
