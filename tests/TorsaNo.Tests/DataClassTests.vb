Imports System.Data.SqlClient
Imports TorsaNo

''' <summary>
''' The program's data classes against the test database: each class's round trip (insert, the
''' read families, update, delete), work in a rolled-back transaction, and a server error reaching
''' the caller.
''' </summary>
Public Class DataClassTests
    Implements IClassFixture(Of TestDatabase)

    ''' <summary>
    ''' Every date written by these tests derives from this one fixed moment, so reads can be
    ''' compared to exact values such as m_dtWhen.AddMinutes(1) or AddHours(8).
    ''' </summary>
    Private Shared ReadOnly m_dtWhen As New Date(2024, 5, 6, 8, 30, 0)
    ''' <summary>
    ''' Shared by every test in the class and never reset. UniqueNumber adds one before returning,
    ''' so the first call returns 900001, the next 900002.
    ''' </summary>
    Private Shared m_decLastNumber As Decimal = 900000

    ''' <summary>A text no other row holds, so a filter on it finds this test's rows only.</summary>
    Private Shared Function Unique(ByVal strPrefix As String) As String
        ' The "N" format is 32 hex digits with no hyphens. Taking 10 of them after the prefix
        ' gives an 11-character tag such as "T" plus ten digits. Tests append "a"/"b" to it and
        ' match both rows with tag & "%".
        Return strPrefix & Guid.NewGuid.ToString("N").Substring(0, 10)
    End Function

    ''' <summary>A number no other row holds.</summary>
    Private Shared Function UniqueNumber() As Decimal
        ' Increment first, then return, so no two calls in one run return the same value.
        m_decLastNumber += 1
        Return m_decLastNumber
    End Function

    ''' <summary>
    ''' Names are passed with their leading "@", which the data classes require; Update throws
    ''' ApplicationException mentioning "leading '@'" when a name lacks it.
    ''' </summary>
    Private Shared Function P(ByVal strName As String, ByVal objValue As Object) As SqlParameter
        Return New SqlParameter(strName, objValue)
    End Function

    ''' <summary>
    ''' Opens a connection for the overloads that take one. The caller owns it and closes it with
    ''' its Using block.
    ''' </summary>
    Private Shared Function Connect() As SqlConnection
        Dim cn As New SqlConnection(gConnectionString)
        cn.Open()
        Return cn
    End Function

    ''' <summary>
    ''' Each read (a DataRow, DataTable or DataSet) returned exactly the rows whose strColumn holds
    ''' aobjExpected, in that order.
    ''' </summary>
    Private Shared Sub AssertReads(ByVal strColumn As String, ByVal aobjExpected() As Object, ByVal ParamArray aobjReads() As Object)
        ' Each read may be a single DataRow, a DataTable or a DataSet, and all of them are checked
        ' against the same expected list.
        For Each objRead As Object In aobjReads
            ' Starting empty means a read that is none of the three kinds, such as Nothing from a
            ' lookup that found no row, counts as zero rows. That is how the reads after Delete
            ' pass with {}.
            Dim adrRows() As DataRow = {}
            If TypeOf objRead Is DataRow Then adrRows = {CType(objRead, DataRow)}
            ' This must come before the DataTable check: a DataSet is narrowed to its first table
            ' and then falls into that check.
            If TypeOf objRead Is DataSet Then objRead = CType(objRead, DataSet).Tables(0)
            ' Rows keep the table's order, so a sorted read is checked in its sort order.
            If TypeOf objRead Is DataTable Then adrRows = CType(objRead, DataTable).Rows.Cast(Of DataRow).ToArray
            ' With an empty expected list, the raw values are compared as they are, and both sides
            ' are empty. Otherwise each cell is converted to the type of the first expected value
            ' before the ordered comparison. For example, a numeric ID column is compared to a
            ' Long lngA as a Long.
            Assert.Equal(aobjExpected, adrRows.Select(Function(dr) If(aobjExpected.Length = 0, dr(strColumn), Convert.ChangeType(dr(strColumn), aobjExpected(0).GetType))).ToArray)
        Next
    End Sub

    ''' <summary>
    ''' Covers both overload families (with and without a caller's connection), each read form,
    ''' sorted and LIKE reads, full and partial updates, and deletes.
    ''' </summary>
    <Fact>
    Public Sub TransactionsRoundTrip()
        ' The unique contact ID makes a ContactID filter find exactly this test's two rows.
        Dim strTag As String = Unique("T"), decContactID As Decimal = UniqueNumber()
        Dim guidA As Guid = clstTransactions.Insert(m_dtWhen, 1D, True, m_dtWhen, strTag & "a", False, decContactID, Nothing, Nothing)
        Using cn As SqlConnection = Connect()
            ' Row B is one hour later than row A, so any read sorted by date descending must put B
            ' first.
            Dim guidB As Guid = clstTransactions.Insert(cn, m_dtWhen.AddHours(1), 2D, True, m_dtWhen, strTag & "b", False, decContactID, 1D, True)
            ' The four read forms find row A by its ID or by its exact comment, and each must
            ' yield that one row.
            AssertReads("TransactionComment", {strTag & "a"}, clstTransactions.GetDataRow(guidA), clstTransactions.GetDataTable(P("@TransactionComment", strTag & "a")), clstTransactions.GetDataSet(cn, guidA), clstTransactions.GetRecord(guidA))
            ' The "%" pattern matches both rows. Descending comment order puts "…b" before "…a",
            ' and descending date order also puts B first.
            AssertReads("TransactionID", {guidB, guidA}, clstTransactions.GetDataTableLikeSort("[TransactionComment] DESC", P("@TransactionComment", strTag & "%")), clstTransactions.GetDataSetSort("TransactionDateTime DESC", cn, P("@ContactID", decContactID)))
            ' Full update rewrites every column of A. Its 2D lands in AbsentTypeID, which the read
            ' below checks.
            clstTransactions.Update(guidA, m_dtWhen, 3D, False, m_dtWhen, strTag & "c", True, decContactID, 2D, False)
            ' Partial update changes only the columns named by the parameters, here B's comment.
            clstTransactions.Update(cn, guidB, P("@TransactionComment", strTag & "d"))
            ' Ascending comment order gives "…c" (row A) then "…d" (row B).
            AssertReads("TransactionComment", {strTag & "c", strTag & "d"}, clstTransactions.GetDataTableSort("TransactionComment", P("@ContactID", decContactID)))
            AssertReads("AbsentTypeID", {2D}, clstTransactions.GetDataRow(guidA))
            clstTransactions.Delete(guidA)
            clstTransactions.Delete(cn, guidB)
        End Using
        ' Runs after the connection is closed. Both deletes must have taken effect for the
        ' ContactID filter to return no rows.
        AssertReads("TransactionID", {}, clstTransactions.GetDataTable(P("@ContactID", decContactID)))
    End Sub

    ''' <summary>
    ''' Same round trip for clsDbtTransactions, whose insert and full update take one value fewer
    ''' than clstTransactions.
    ''' </summary>
    <Fact>
    Public Sub DbtTransactionsRoundTrip()
        Dim strTag As String = Unique("D"), decContactID As Decimal = UniqueNumber()
        Dim guidID As Guid = clsDbtTransactions.Insert(m_dtWhen, 1D, True, m_dtWhen, strTag, False, decContactID, Nothing)
        Using cn As SqlConnection = Connect()
            AssertReads("TransactionComment", {strTag}, clsDbtTransactions.GetDataRow(P("@TransactionID", guidID)), clsDbtTransactions.GetDataTable(cn, P("@ContactID", decContactID)), clsDbtTransactions.GetDataSet(P("@TransactionComment", strTag)), clsDbtTransactions.GetRecord(cn, guidID))
            clsDbtTransactions.Update(guidID, m_dtWhen, 2D, True, m_dtWhen, strTag & "b", False, decContactID, 1D)
            ' Sets only TransactionTypeID to 5, after the full update had set it to 2. The next
            ' read shows the comment from the full update survived.
            clsDbtTransactions.Update(cn, guidID, P("@TransactionTypeID", 5D))
            AssertReads("TransactionComment", {strTag & "b"}, clsDbtTransactions.GetRecord(guidID))
            AssertReads("TransactionTypeID", {5D}, clsDbtTransactions.GetDataRow(cn, P("@TransactionID", guidID)))
            clsDbtTransactions.Delete(cn, guidID)
        End Using
        ' After the delete, GetRecord finds nothing, which AssertReads counts as no rows.
        AssertReads("TransactionID", {}, clsDbtTransactions.GetRecord(guidID))
    End Sub

    ''' <summary>
    ''' Transaction types return Decimal IDs, and both the connectionless and connection overloads
    ''' are exercised.
    ''' </summary>
    <Fact>
    Public Sub TransactionTypesRoundTrip()
        Dim strTag As String = Unique("Y")
        Dim decA As Decimal = clstTransactionTypes.Insert(strTag & "a", True, m_dtWhen)
        Using cn As SqlConnection = Connect()
            Dim decB As Decimal = clstTransactionTypes.Insert(cn, strTag & "b", False, m_dtWhen)
            AssertReads("TransactionTypeDescription", {strTag & "a"}, clstTransactionTypes.GetDataRow(decA), clstTransactionTypes.GetDataTable(cn, P("@TransactionTypeDescription", strTag & "a")), clstTransactionTypes.GetDataSet(decA), clstTransactionTypes.GetRecord(cn, decA))
            ' The second sort is by ID descending, so B, inserted second, must carry the higher ID
            ' to come first. The TransactionTypeDate filter uses the shared m_dtWhen.
            AssertReads("TransactionTypeID", {decB, decA}, clstTransactionTypes.GetDataSetLikeSort("TransactionTypeDescription DESC", P("@TransactionTypeDescription", strTag & "%")), clstTransactionTypes.GetDataTableSort("TransactionTypeID DESC", cn, P("@TransactionTypeDate", m_dtWhen)))
            clstTransactionTypes.Update(decA, strTag & "c", False, m_dtWhen)
            ' A was made inactive by the full update and B active by this partial one. The
            ' ID-ordered read below therefore expects False then True.
            clstTransactionTypes.Update(cn, decB, P("@TransactionTypeIsActive", True))
            AssertReads("TransactionTypeIsActive", {False, True}, clstTransactionTypes.GetDataTableLikeSort("TransactionTypeID", P("@TransactionTypeDescription", strTag & "%")))
            ' A LIKE pattern without a wildcard matches only the exact text "…c".
            AssertReads("TransactionTypeDescription", {strTag & "c"}, clstTransactionTypes.GetDataRowLike(P("@TransactionTypeDescription", strTag & "c")))
            clstTransactionTypes.Delete(decA)
            clstTransactionTypes.Delete(cn, decB)
        End Using
        ' A LIKE read after both deletes must match nothing.
        AssertReads("TransactionTypeID", {}, clstTransactionTypes.GetDataTableLike(P("@TransactionTypeDescription", strTag & "%")))
    End Sub

    ''' <summary>
    ''' Unlike the other data classes, which are called through the type, the link class is used
    ''' through an instance. Its TransactionID is a fresh Guid that no transaction row holds.
    ''' </summary>
    <Fact>
    Public Sub JobTransactionLinksRoundTrip()
        Dim lnk As New clstlnkJobTransactions, guidTransactionID As Guid = Guid.NewGuid
        Dim decID As Decimal = lnk.Insert(7D, guidTransactionID, m_dtWhen, True, False)
        Using cn As SqlConnection = Connect()
            AssertReads("lnkJobTransactionID", {decID}, lnk.GetDataRow(P("@TransactionID", guidTransactionID)), lnk.GetDataTable(cn, P("@TransactionID", guidTransactionID)), lnk.GetDataSet(cn, P("@lnkJobTransactionID", decID)), lnk.GetRecord(decID))
            ' Full update moves the link from job 7 to job 8. The partial update then switches
            ' only lnkJobTransactionIsActive, so JobID stays 8.
            lnk.Update(decID, 8D, guidTransactionID, m_dtWhen, True, True)
            lnk.Update(cn, decID, P("@lnkJobTransactionIsActive", False))
            AssertReads("JobID", {8D}, lnk.GetRecord(cn, decID))
            ' GetRecord also accepts a filter parameter instead of an ID.
            AssertReads("lnkJobTransactionIsActive", {False}, lnk.GetRecord(P("@TransactionID", guidTransactionID)))
            lnk.Delete(cn, decID)
        End Using
        AssertReads("lnkJobTransactionID", {}, lnk.GetDataTable(P("@TransactionID", guidTransactionID)))
    End Sub

    <Fact>
    Public Sub JournalsRoundTrip()
        Dim strTag As String = Unique("J"), guidTransactionID As Guid = Guid.NewGuid
        ' The fresh TransactionID ties the journal to no existing transaction; the filter on it
        ' finds only this row.
        Dim guidID As Guid = clstJournals.Insert("Start Shift", m_dtWhen, strTag, False, 1D, guidTransactionID)
        Using cn As SqlConnection = Connect()
            AssertReads("JournalCode", {strTag}, clstJournals.GetDataRow(P("@JournalID", guidID)), clstJournals.GetDataTable(P("@TransactionID", guidTransactionID)), clstJournals.GetDataSet(cn, P("@JournalCode", strTag)), clstJournals.GetRecord(cn, guidID))
            clstJournals.Update(guidID, "End Shift", m_dtWhen, strTag, True, 2D, guidTransactionID)
            ' The partial update changes only the description, so TransactionTypeID 2 from the
            ' full update survives, as the next two reads check.
            clstJournals.Update(cn, guidID, P("@JournalDescription", "End Break"))
            AssertReads("JournalDescription", {"End Break"}, clstJournals.GetRecord(guidID))
            AssertReads("TransactionTypeID", {2D}, clstJournals.GetDataRow(cn, P("@JournalCode", strTag)))
            clstJournals.Delete(cn, guidID)
        End Using
        AssertReads("JournalID", {}, clstJournals.GetRecord(guidID))
    End Sub

    <Fact>
    Public Sub EntranceLoggingRoundTrip()
        ' The unique contact ID is the filter that finds this test's entrance row and nothing
        ' else.
        Dim decContactID As Decimal = UniqueNumber()
        Dim guidID As Guid = clstEntranceLogging.Insert(decContactID, m_dtWhen, "Valid entry.")
        Using cn As SqlConnection = Connect()
            AssertReads("EntranceLoggingComment", {"Valid entry."}, clstEntranceLogging.GetDataRow(P("@ContactID", decContactID)), clstEntranceLogging.GetDataTable(cn, P("@EntranceLoggingID", guidID)), clstEntranceLogging.GetDataSet(P("@ContactID", decContactID)), clstEntranceLogging.GetRecord(guidID))
            ' Moves the time on by one minute and changes the comment. The read after checks the
            ' time; the comment is then overwritten by the partial update.
            clstEntranceLogging.Update(guidID, decContactID, m_dtWhen.AddMinutes(1), "Inactive person.")
            AssertReads("EntranceLoggingDateTime", {m_dtWhen.AddMinutes(1)}, clstEntranceLogging.GetRecord(cn, guidID))
            clstEntranceLogging.Update(cn, guidID, P("@EntranceLoggingComment", "Open door."))
            AssertReads("EntranceLoggingComment", {"Open door."}, clstEntranceLogging.GetDataRow(cn, P("@ContactID", decContactID)))
            ' Deletes through the connectionless overload while cn is still open. The check after
            ' the Using confirms the row is gone.
            clstEntranceLogging.Delete(guidID)
        End Using
        AssertReads("EntranceLoggingID", {}, clstEntranceLogging.GetDataTable(P("@ContactID", decContactID)))
    End Sub

    <Fact>
    Public Sub LoggingDebugRoundTrip()
        Dim strTag As String = Unique("L")
        ' The third argument dates A. B's insert uses AddDays(1) in the same place, which the
        ' LoggingCreated DESC read relies on to put B first.
        Dim guidA As Guid = clstLoggingDebug.Insert(strTag & "a", m_dtWhen, m_dtWhen, Nothing)
        Using cn As SqlConnection = Connect()
            Dim guidB As Guid = clstLoggingDebug.Insert(cn, strTag & "b", m_dtWhen.AddDays(1), Nothing, Nothing)
            AssertReads("LoggingDescription", {strTag & "a"}, clstLoggingDebug.GetDataRow(guidA), clstLoggingDebug.GetDataTable(cn, P("@LoggingDescription", strTag & "a")), clstLoggingDebug.GetDataSet(guidA), clstLoggingDebug.GetRecord(cn, guidA))
            AssertReads("LoggingDebugID", {guidB, guidA}, clstLoggingDebug.GetDataTableLikeSort("LoggingCreated DESC", P("@LoggingDescription", strTag & "%")))
            ' The fifth argument sets LoggingEnd to one hour after m_dtWhen, which the
            ' GetDataRowLike read checks.
            clstLoggingDebug.Update(guidA, strTag & "c", m_dtWhen, m_dtWhen, m_dtWhen.AddHours(1))
            clstLoggingDebug.Update(cn, guidB, P("@LoggingDescription", strTag & "d"))
            ' Descending description order puts "…d" (B) before "…c" (A).
            AssertReads("LoggingDescription", {strTag & "d", strTag & "c"}, clstLoggingDebug.GetDataSetLikeSort("LoggingDescription DESC", cn, P("@LoggingDescription", strTag & "%")))
            AssertReads("LoggingEnd", {m_dtWhen.AddHours(1)}, clstLoggingDebug.GetDataRowLike(P("@LoggingDescription", strTag & "c")))
            clstLoggingDebug.Delete(guidA)
            clstLoggingDebug.Delete(cn, guidB)
        End Using
        ' GetRecordLike with the wildcard pattern finds nothing once both rows are deleted.
        AssertReads("LoggingDebugID", {}, clstLoggingDebug.GetRecordLike(P("@LoggingDescription", strTag & "%")))
    End Sub

    <Fact>
    Public Sub RDORoundTrip()
        ' clstRDO takes the contact ID as a Long, so the unique Decimal is converted.
        Dim lngContactID As Long = CLng(UniqueNumber())
        ' Accumulation 0.5 and total 7.5. The full update below changes them to 1 and 8, and the
        ' partial update then sets accumulation alone to 1.5 while the total stays 8.
        Dim guidID As Guid = clstRDO.Insert(lngContactID, m_dtWhen, 0.5D, 7.5D)
        Using cn As SqlConnection = Connect()
            AssertReads("RDOTotal", {7.5D}, clstRDO.GetDataRow(P("@RDOID", guidID)), clstRDO.GetDataTable(cn, P("@ContactID", lngContactID)), clstRDO.GetDataSet(P("@ContactID", lngContactID)), clstRDO.GetRecord(guidID))
            clstRDO.Update(guidID, lngContactID, m_dtWhen, 1D, 8D)
            clstRDO.Update(cn, guidID, P("@RDOAccumulation", 1.5D))
            AssertReads("RDOTotal", {8D}, clstRDO.GetRecord(cn, guidID))
            AssertReads("RDOAccumulation", {1.5D}, clstRDO.GetDataRow(cn, P("@ContactID", lngContactID)))
            clstRDO.Delete(cn, guidID)
        End Using
        AssertReads("RDOID", {}, clstRDO.GetRecord(guidID))
    End Sub

    <Fact>
    Public Sub LeaveRoundTrip()
        Dim strTag As String = Unique("V"), decContactID As Decimal = UniqueNumber()
        ' Both leave rows belong to the same unique contact. B starts a week after A, so
        ' start-date descending order puts B first.
        Dim decA As Decimal = clstLeave.Insert(1D, strTag & "a", m_dtWhen, m_dtWhen.AddDays(1), False, True, False, "", decContactID, "", Nothing, "8", Nothing, Nothing, True)
        Dim decB As Decimal = clstLeave.Insert(2D, strTag & "b", m_dtWhen.AddDays(7), m_dtWhen.AddDays(8), False, True, False, "", decContactID, "", Nothing, "4", Nothing, Nothing, False)
        Using cn As SqlConnection = Connect()
            AssertReads("LeaveDescription", {strTag & "a"}, clstLeave.GetDataRow(decA), clstLeave.GetDataTable(cn, P("@LeaveDescription", strTag & "a")), clstLeave.GetDataSet(decA), clstLeave.GetRecord(cn, decA))
            AssertReads("LeaveID", {decB, decA}, clstLeave.GetDataTableSort("LeaveStartDate DESC", P("@ContactID", decContactID)), clstLeave.GetDataSetLikeSort("LeaveDescription DESC", cn, P("@LeaveDescription", strTag & "%")))
            ' The full update keeps A's description but sets LeaveIsApprove to True. The
            ' ID-ordered read below expects True for A and False for B.
            clstLeave.Update(decA, 1D, strTag & "a", m_dtWhen, m_dtWhen.AddDays(1), True, True, False, "Approved", decContactID, "Boss", Nothing, "8", Nothing, Nothing, True)
            ' Only B's LeaveIsRejected changes; GetDataRow by ID then checks it.
            clstLeave.Update(cn, decB, P("@LeaveIsRejected", True))
            AssertReads("LeaveIsApprove", {True, False}, clstLeave.GetDataTableLikeSort("LeaveID", P("@LeaveDescription", strTag & "%")))
            AssertReads("LeaveIsRejected", {True}, clstLeave.GetDataRow(cn, decB))
            clstLeave.Delete(decA)
            clstLeave.Delete(cn, decB)
        End Using
        AssertReads("LeaveID", {}, clstLeave.GetDataTable(P("@ContactID", decContactID)))
    End Sub

    ''' <summary>
    ''' Neither payment type is deleted, so both rows stay in the test database after the test.
    ''' </summary>
    <Fact>
    Public Sub PaymentTypeRoundTripWithoutDelete()
        ' The tag is used both as the description prefix and as PaymentTypeMYOBPayroll, so the
        ' MYOB filter below finds exactly A and B.
        Dim strTag As String = Unique("P")
        ' The 24th value is the default break, the 29th Saturday's compulsory flag; the rest are empty.
        Dim decA As Decimal = clstPaymentType.Insert(strTag & "a", strTag, Nothing, 8D, 2D, 2D, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, 30D, Nothing, Nothing, Nothing, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        Using cn As SqlConnection = Connect()
            ' B's normal hours are 7.6 against A's 8. Ascending normal-hours order therefore gives
            ' B then A, matching the descending-description order.
            Dim decB As Decimal = clstPaymentType.Insert(cn, strTag & "b", strTag, Nothing, 7.6D, 0D, 0D, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            AssertReads("PaymentTypeDefaultBreak", {30D}, clstPaymentType.GetDataRow(decA), clstPaymentType.GetDataTable(cn, P("@PaymentTypeDescription", strTag & "a")), clstPaymentType.GetDataSet(decA), clstPaymentType.GetRecord(cn, decA))
            AssertReads("PaymentTypeSatIsCompulsory", {True}, clstPaymentType.GetDataRow(cn, decA))
            AssertReads("PaymentTypeID", {decB, decA}, clstPaymentType.GetDataTableLikeSort("PaymentTypeDescription DESC", P("@PaymentTypeDescription", strTag & "%")), clstPaymentType.GetDataSetSort("PaymentTypeNormalHours", cn, P("@PaymentTypeMYOBPayroll", strTag)))
            ' The fifth value changes from 2 to 3 (PaymentTypeOneHalf) and the default break from
            ' 30 to 45. Every other value is passed as Nothing.
            clstPaymentType.Update(decA, strTag & "a", strTag, Nothing, 8D, 3D, 2D, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, 45D, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            ' Partial update through the connectionless overload that takes only the ID and
            ' parameters.
            clstPaymentType.Update(decB, P("@PaymentTypeMYOBPayroll", "Salary"))
            AssertReads("PaymentTypeOneHalf", {3D}, clstPaymentType.GetDataRowLike(P("@PaymentTypeDescription", strTag & "a")))
            AssertReads("PaymentTypeDefaultBreak", {45D}, clstPaymentType.GetRecordLike(cn, P("@PaymentTypeDescription", strTag & "a")))
            AssertReads("PaymentTypeMYOBPayroll", {"Salary"}, clstPaymentType.GetDataSetLike(P("@PaymentTypeDescription", strTag & "b")))
        End Using
    End Sub

    <Fact>
    Public Sub DigitalOutputRoundTrip()
        Dim strTag As String = Unique("O")
        ' Name, state False, active True, order 9. The full update below flips the state to True
        ' and the order to 10.
        Dim decID As Decimal = clstDigitalOutput.Insert(strTag, False, True, 9D)
        Using cn As SqlConnection = Connect()
            AssertReads("TriggerOrder", {9D}, clstDigitalOutput.GetDataRow(P("@TriggerName", strTag)), clstDigitalOutput.GetDataTable(cn, P("@TriggerID", decID)), clstDigitalOutput.GetDataSet(P("@TriggerName", strTag)), clstDigitalOutput.GetRecord(decID))
            clstDigitalOutput.Update(decID, strTag, True, True, 10D)
            clstDigitalOutput.Update(cn, decID, P("@TriggerIsActive", False))
            AssertReads("TriggerState", {True}, clstDigitalOutput.GetRecord(cn, decID))
            ' Row A is found by its new order of 10, so this read also confirms the full update
            ' changed TriggerOrder.
            AssertReads("TriggerIsActive", {False}, clstDigitalOutput.GetDataRow(cn, P("@TriggerOrder", 10D)))
            clstDigitalOutput.Delete(cn, decID)
        End Using
        AssertReads("TriggerID", {}, clstDigitalOutput.GetRecord(decID))
    End Sub

    <Fact>
    Public Sub TriggerTimerRoundTrip()
        ' The unique number serves as a TriggerID that only this test's timer holds.
        Dim decTriggerID As Decimal = UniqueNumber()
        Dim decID As Decimal = clstTriggerTimer.Insert(decTriggerID, m_dtWhen, 5D, True, True, Nothing, Nothing, Nothing, True, Nothing, Nothing)
        Using cn As SqlConnection = Connect()
            AssertReads("TriggerTimerDuration", {5D}, clstTriggerTimer.GetDataRow(P("@TriggerID", decTriggerID)), clstTriggerTimer.GetDataTable(cn, P("@TriggerTimerID", decID)), clstTriggerTimer.GetDataSet(P("@TriggerID", decTriggerID)), clstTriggerTimer.GetRecord(decID))
            AssertReads("TriggerTimerFri", {True}, clstTriggerTimer.GetRecord(cn, decID))
            ' The full update passes Nothing for TriggerTimerMon. The DBNull check below shows
            ' Nothing is stored as NULL rather than as False.
            clstTriggerTimer.Update(decID, decTriggerID, m_dtWhen.AddHours(1), 6D, True, Nothing, True, Nothing, Nothing, Nothing, Nothing, Nothing)
            ' Only Sunday is switched on. The on-time from the full update is read back unchanged
            ' afterwards.
            clstTriggerTimer.Update(cn, decID, P("@TriggerTimerSun", True))
            AssertReads("TriggerTimerOnTime", {m_dtWhen.AddHours(1)}, clstTriggerTimer.GetRecord(decID))
            AssertReads("TriggerTimerSun", {True}, clstTriggerTimer.GetDataRow(cn, P("@TriggerID", decTriggerID)))
            Assert.True(IsDBNull(clstTriggerTimer.GetDataRow(cn, P("@TriggerID", decTriggerID))("TriggerTimerMon")))
            clstTriggerTimer.Delete(cn, decID)
        End Using
        AssertReads("TriggerTimerID", {}, clstTriggerTimer.GetRecord(decID))
    End Sub

    <Fact>
    Public Sub ContactOnSiteRoundTrip()
        Dim lngContactID As Long = CLng(UniqueNumber())
        ' A and B share the contact. B is dated a day later, so date-descending and ID-descending
        ' reads both put B first.
        Dim decA As Decimal = clstContactOnSite.Insert(m_dtWhen, lngContactID, True, True)
        Dim decB As Decimal = clstContactOnSite.Insert(m_dtWhen.AddDays(1), lngContactID, False, True)
        Using cn As SqlConnection = Connect()
            ' GetDataTable also has an overload that takes the ID directly, shown here with cn.
            AssertReads("ContactOnSiteIsOnSite", {True}, clstContactOnSite.GetDataRow(decA), clstContactOnSite.GetDataTable(cn, decA), clstContactOnSite.GetDataSet(P("@ContactOnSiteID", decA)), clstContactOnSite.GetRecord(cn, decA))
            AssertReads("ContactOnSiteID", {decB, decA}, clstContactOnSite.GetDataTableSort("ContactOnSiteDate DESC", P("@ContactID", lngContactID)), clstContactOnSite.GetDataSetLikeSort("ContactOnSiteID DESC", cn, P("@ContactID", lngContactID)))
            ' One partial update may carry several parameters; here it sets both the on-site flag
            ' and the left-site date.
            clstContactOnSite.Update(decA, P("@ContactOnSiteIsOnSite", False), P("@ContactOnSiteLeftSiteDate", m_dtWhen.AddHours(8)))
            ' The update runs in the caller's transaction and is committed before the reads below,
            ' so they see it.
            Using tr As SqlTransaction = cn.BeginTransaction
                clstContactOnSite.Update(cn, tr, decB, P("@ContactOnSiteIsActive", False))
                tr.Commit()
            End Using
            AssertReads("ContactOnSiteLeftSiteDate", {m_dtWhen.AddHours(8)}, clstContactOnSite.GetDataRowLike(P("@ContactOnSiteID", decA)))
            ' Ascending IDs give A then B: A is still active, and B was deactivated inside the
            ' committed transaction.
            AssertReads("ContactOnSiteIsActive", {True, False}, clstContactOnSite.GetDataTableLikeSort("ContactOnSiteID", P("@ContactID", lngContactID)))
            clstContactOnSite.Delete(decA)
            clstContactOnSite.Delete(cn, decB)
        End Using
        AssertReads("ContactOnSiteID", {}, clstContactOnSite.GetDataTable(P("@ContactID", lngContactID)))
    End Sub

    <Fact>
    Public Sub ContactsRoundTrip()
        Dim strTag As String = Unique("C")
        ' Ann's picture is three bytes and Bob's is empty. Both share the tag as last name, which
        ' the ContactLastName filter below uses.
        Dim lngA As Long = clsxContacts.Insert(strTag & "a", "Fitter", "Ann", strTag, "AL", "1", "2", "3", "4", "ann@example.com", "", True, 0, 0, 0, New Byte() {1, 2, 3}, Nothing, "E1", "C1")
        Dim lngB As Long = clsxContacts.Insert(strTag & "b", "Welder", "Bob", strTag, "BL", "", "", "", "", "", "", True, 0, 0, 0, New Byte() {}, 1D, "E2", "C2")
        Using cn As SqlConnection = Connect()
            AssertReads("ContactCode", {strTag & "a"}, clsxContacts.GetDataRow(lngA), clsxContacts.GetDataTable(cn, P("@ContactCode", strTag & "a")), clsxContacts.GetDataSet(lngA), clsxContacts.GetRecord(cn, lngA))
            ' AssertReads converts the cell to Byte() because that is the expected value's type,
            ' so the bytes themselves are compared.
            AssertReads("ContactPicture", {New Byte() {1, 2, 3}}, clsxContacts.GetDataRow(cn, lngA))
            ' Descending first-name order puts Bob before Ann. Descending code order puts "…b"
            ' before "…a".
            AssertReads("ContactID", {lngB, lngA}, clsxContacts.GetDataTableLikeSort("ContactCode DESC", P("@ContactCode", strTag & "%")), clsxContacts.GetDataSetSort("ContactFirstName DESC", cn, P("@ContactLastName", strTag)))
            ' Full update changes the last name to "Li", the active flag to False and the picture
            ' to one byte.
            clsxContacts.Update(lngA, strTag & "a", "Fitter", "Ann", "Li", "AL", "1", "2", "3", "4", "ann@example.com", "", False, 0, 0, 0, New Byte() {1}, 2D, "E1", "C1")
            clsxContacts.Update(cn, lngB, P("@ContactFirstName", "Rob"))
            AssertReads("ContactLastName", {"Li"}, clsxContacts.GetDataRowLike(P("@ContactCode", strTag & "a")))
            ' With the wildcard, both rows come back, Ann then Rob, after Bob's first name was
            ' changed by the partial update.
            AssertReads("ContactFirstName", {"Ann", "Rob"}, clsxContacts.GetRecordLike(P("@ContactCode", strTag & "%")))
            clsxContacts.Delete(lngA)
            clsxContacts.Delete(cn, lngB)
        End Using
        AssertReads("ContactID", {}, clsxContacts.GetDataTableLike(P("@ContactCode", strTag & "%")))
    End Sub

    <Fact>
    Public Sub WorkInARolledBackTransactionLeavesNothing()
        Dim strTag As String = Unique("R")
        ' The RDO row and the contact are committed before the transaction. They are the rows the
        ' rollback must restore or leave untouched.
        Dim guidRDO As Guid = clstRDO.Insert(CLng(UniqueNumber()), m_dtWhen, 1D, 2D)
        Dim lngContactID As Long = clsxContacts.Insert(strTag, "", "Ann", "Lee", "", "", "", "", "", "", "", True, 0, 0, 0, New Byte() {}, Nothing, "", "")
        ' Declared outside the Using blocks so the checks after the rollback can look the rows up
        ' again.
        Dim guidTransaction, guidJournal As Guid, decLeaveID As Decimal
        Using cn As SqlConnection = Connect()
            Using tr As SqlTransaction = cn.BeginTransaction
                ' Every call inside takes both cn and tr. A command run on a connection with a
                ' pending local transaction must be enlisted in it, or ADO.NET throws.
                guidTransaction = clstTransactions.Insert(cn, tr, m_dtWhen, 1D, True, m_dtWhen, strTag, False, lngContactID, Nothing, Nothing)
                guidJournal = clstJournals.Insert(cn, tr, "Start Shift", m_dtWhen, strTag, False, 1D, guidTransaction)
                decLeaveID = clstLeave.Insert(cn, tr, 1D, strTag, m_dtWhen, m_dtWhen, False, True, False, "", lngContactID, "", Nothing, "", Nothing, Nothing, Nothing)
                clsxContacts.Update(cn, tr, lngContactID, P("@ContactFirstName", "Bea"))
                ' Deletes a committed row inside the transaction. After the rollback, the row must
                ' be back with its total of 2.
                clstRDO.Delete(cn, tr, guidRDO)
                ' Inside the transaction its work shows.
                AssertReads("TransactionComment", {strTag}, clstTransactions.GetDataRow(cn, tr, guidTransaction))
                AssertReads("JournalCode", {strTag}, clstJournals.GetRecord(cn, tr, guidJournal))
                AssertReads("ContactFirstName", {"Bea"}, clsxContacts.GetDataRow(cn, tr, lngContactID))
                AssertReads("RDOID", {}, clstRDO.GetDataTable(cn, tr, P("@RDOID", guidRDO)))
                ' Undoes all five changes at once. Nothing done with tr was committed.
                tr.Rollback()
            End Using
        End Using
        ' GetDataRow returns Nothing when no row matches, so the rolled-back insert shows as Null.
        Assert.Null(clstTransactions.GetDataRow(guidTransaction))
        AssertReads("JournalID", {}, clstJournals.GetRecord(guidJournal))
        Assert.Null(clstLeave.GetDataRow(decLeaveID))
        AssertReads("ContactFirstName", {"Ann"}, clsxContacts.GetDataRow(lngContactID))
        AssertReads("RDOTotal", {2D}, clstRDO.GetRecord(guidRDO))
        ' The two committed rows are removed by hand because the rollback only undid work done
        ' inside the transaction.
        clstRDO.Delete(guidRDO)
        clsxContacts.Delete(lngContactID)
    End Sub

    <Fact>
    Public Sub ABadColumnReachesTheCallerAsTheClassExceptionWithTheServerMessage()
        Using cn As SqlConnection = Connect()
            ' Each key is the text the exception message must start with. The
            ' "clstLeave.GetDataTable" key is also a prefix of "clstLeave.GetDataTableLike", so
            ' the check passes whichever method name the LIKE read puts there.
            Dim aCalls As New Dictionary(Of String, Action) From {
                {"clstTransactions.Update", Sub() clstTransactions.Update(Guid.NewGuid, P("@NoSuchColumn", 1))},
                {"clsxContacts.Update", Sub() clsxContacts.Update(cn, 1L, P("@NoSuchColumn", 1))},
                {"clstLeave.GetDataTable", Sub() clstLeave.GetDataTableLike(cn, P("@NoSuchColumn", "x%"))},
                {"clstJournals.GetRecord", Sub() clstJournals.GetRecord(P("@NoSuchColumn", 1))}}
            For Each kvCall As KeyValuePair(Of String, Action) In aCalls
                ' Assert.Throws matches the exact type, so a subclass of ApplicationException or a
                ' bare SqlException fails the test.
                Dim ex As ApplicationException = Assert.Throws(Of ApplicationException)(kvCall.Value)
                Assert.StartsWith(kvCall.Key, ex.Message)
                ' The server's own error text must appear in the message alongside the class and
                ' method prefix.
                Assert.Contains("Invalid column name 'NoSuchColumn'", ex.Message)
                ' The original SqlException must be kept as the inner exception.
                Assert.IsType(Of SqlException)(ex.InnerException)
            Next
        End Using
    End Sub

End Class
