Imports System.IO
Imports TorsaNo

''' <summary>
''' Reconciliation of clockings into time sheets, and the exports that read them, against the
''' test database.
''' </summary>
Public Class ReconcileTests
    Implements IClassFixture(Of TestDatabase)

    ''' <summary>
    ''' 4 March 2024 is a Monday, so Clock's day offsets give Wednesday 6 March for 2, Friday for 4,
    ''' Saturday for 5 and Sunday for 6.
    ''' </summary>
    Private Shared ReadOnly m_dtMonday As New Date(2024, 3, 4)

    ''' <summary>
    ''' A payment type whose Monday to Friday is 8 normal hours, then 2 at 1.5x and 2 at 2x, with a
    ''' 30 minute default break after 5 hours; Saturday 3 hours at 1.5x then 10 at 2x; public
    ''' holidays all at 2.5x. strExtra sets more columns ("Column = value, ...").
    ''' </summary>
    Private Shared Function NewPaymentType(ByVal strDescription As String, Optional ByVal strExtra As String = "") As Long
        ' The VALUES follow four column groups in order: weekday, Friday, Saturday and public
        ' holiday. Each group holds normal, 1.5x, 2x and 2.5x hours, then default break minutes,
        ' hours before the break applies, and the compulsory flag. The public-holiday 2.5x band of
        ' 24 hours covers a whole day.
        Dim lngID As Long = executescalarSQL("INSERT INTO tPaymentType (PaymentTypeDescription, PaymentTypeMYOBPayroll, PaymentTypeNormalHours, PaymentTypeOneHalf, PaymentTypeTwo, PaymentTypeTwoHalf, PaymentTypeDefaultBreak, PaymentTypeBreakApply, PaymentTypeIsCompulsory, " & _
                                             "PaymentTypeFriNormal, PaymentTypeFriOneHalf, PaymentTypeFriTwo, PaymentTypeFriTwoHalf, PaymentTypeFriDefaultBreak, PaymentTypeFriBreakApply, PaymentTypeFriIsCompulsory, " & _
                                             "PaymentTypeSatNormal, PaymentTypeSatOneHalf, PaymentTypeSatTwo, PaymentTypeSatTwoHalf, PaymentTypeSatDefaultBreak, PaymentTypeSatBreakApply, PaymentTypeSatIsCompulsory, " & _
                                             "PaymentTypePubNormal, PaymentTypePubOneHalf, PaymentTypePubTwo, PaymentTypePubTwoHalf, PaymentTypePubDefaultBreak, PaymentTypePubBreakApply, PaymentTypePubIsCompulsory) " & _
                                             "VALUES ('" & strDescription & "', '', 8, 2, 2, 0, 30, 5, 0, 8, 2, 2, 0, 30, 5, 0, 0, 3, 10, 0, 30, 5, 0, 0, 0, 0, 24, 30, 5, 0); select scope_identity()")
        ' strExtra is spliced in as a SET list, so it must be valid SQL column assignments. An
        ' empty value keeps the defaults.
        If strExtra <> "" Then nonquerySQL("UPDATE tPaymentType SET " & strExtra & " WHERE (PaymentTypeID = " & lngID & ")")
        Return lngID
    End Function

    Private Shared Function NewContact(ByVal lngPaymentTypeID As Long) As Long
        Dim strCode As String = Guid.NewGuid.ToString("N").Substring(0, 10)
        ' The last name includes the code, so each contact's name differs. The first name "Ann" is
        ' what the MYOB lines are matched on.
        Return executescalarSQL("INSERT INTO xContacts (ContactCode, ContactFirstName, ContactLastName, ContactIsActive, PaymentTypeID) VALUES ('" & strCode & "', 'Ann', 'Lee " & strCode & "', 1, " & lngPaymentTypeID & "); select scope_identity()")
    End Function

    ''' <summary>
    ''' Clocks the action at strTime ("HH:mm") of the day intDay days after Monday.
    ''' </summary>
    Private Shared Function Clock(ByVal lngContactID As Long, ByVal intDay As Integer, ByVal enmAction As acAction, ByVal strTime As String, Optional ByVal intAbsentTypeID As Integer = 0) As Guid
        ' TimeSpan.Parse turns "16:30" into 16.5 hours past midnight. The transaction's Guid is
        ' returned so that a job can be linked to it.
        Return SaveTransactionRecord(lngContactID, m_dtMonday.AddDays(intDay) + TimeSpan.Parse(strTime), enmAction, intAbsentTypeID)
    End Function

    Private Shared Function TimeSheets(ByVal lngContactID As Long) As DataTable
        ' Ordered by start time, so row 0 is the earliest day that has a time sheet.
        Return returnSQLDataset("SELECT * FROM tTimeSheet WHERE (ContactID = " & lngContactID & ") ORDER BY TimeSheetStartTime", "tTimeSheet", "").Tables(0)
    End Function

    ''' <summary>
    ''' Checks a time-sheet row: ShiftTotal, Break, NormalTime, OneHalf, Two, TwoHalf, OverTime,
    ''' Sick, Other, all minutes.
    ''' </summary>
    Private Shared Sub AssertMinutes(ByVal drRow As DataRow, ByVal ParamArray dblExpected() As Double)
        ' Values are compared as Doubles with =, so they must match exactly. On failure, the
        ' message names the weekday and the column.
        Dim strColumns() As String = {"TimeSheetShiftTotal", "TimeSheetBreakTotal", "TimeSheetNormalTime", "TimeSheetOneHalfTimes", "TimeSheetTwoTimes", "TimeSheetTwoHalfTimes", "TimeSheetOverTime", "TimeSheetSickTime", "TimeSheetOtherTime"}
        For i As Integer = 0 To strColumns.Length - 1
            Assert.True(dblExpected(i) = CDbl(drRow(strColumns(i))), Format(drRow("TimeSheetStartTime"), "ddd") & " " & strColumns(i) & ": expected " & dblExpected(i) & ", was " & drRow(strColumns(i)).ToString)
        Next
    End Sub

    <Fact>
    Public Sub ReconcileTurnsAWeekOfClockingsIntoOneTimeSheetPerWorkingDayAndOneRowPerJob()
        Dim lngContactID As Long = NewContact(NewPaymentType("Hourly"))
        Dim lngJobID As Long = executescalarSQL("INSERT INTO tJobs (JobNumber, JobCode, JobDescription, JobIsActive) VALUES ('J1', 'J1', 'Job one', 1); select scope_identity()")
        Dim lngSickID As Long = executescalarSQL("SELECT AbsentTypeID FROM tAbsentType WHERE (AbsentTypeDescription = 'Sick Leave')")
        ' The holiday covers all of Wednesday 6 March, so that day's clockings take the
        ' public-holiday rates.
        nonquerySQL("INSERT INTO tPublicHolidays (PublicHolidayDescription, PublicHolidayDateTime, PublicHolidayEndDateTime, PublicHolidayIsActive) VALUES ('Test day', '2024-03-06 00:00:00', '2024-03-06 23:59:59', 1)")
        ' Monday: a plain shift with a break.
        Clock(lngContactID, 0, acAction.Start_Shift, "08:00") : Clock(lngContactID, 0, acAction.Start_Break, "12:00")
        Clock(lngContactID, 0, acAction.End_Break, "12:30") : Clock(lngContactID, 0, acAction.End_Shift, "16:30")
        ' Tuesday: a job with a break inside it, half an hour past normal.
        Clock(lngContactID, 1, acAction.Start_Shift, "07:00")
        ' The Guid returned by Clock ties the job to the Start Job clocking.
        SaveJobTransactionLink(lngJobID, Clock(lngContactID, 1, acAction.Start_Job, "08:00"), m_dtMonday.AddDays(1))
        Clock(lngContactID, 1, acAction.Start_Break, "10:00") : Clock(lngContactID, 1, acAction.End_Break, "10:30")
        Clock(lngContactID, 1, acAction.End_Job, "12:00") : Clock(lngContactID, 1, acAction.End_Shift, "16:00")
        ' Wednesday, a public holiday: four hours, too short for the default break.
        Clock(lngContactID, 2, acAction.Start_Shift, "08:00") : Clock(lngContactID, 2, acAction.End_Shift, "12:00")
        ' Thursday: past every band.
        Clock(lngContactID, 3, acAction.Start_Shift, "06:00") : Clock(lngContactID, 3, acAction.Start_Break, "12:00")
        Clock(lngContactID, 3, acAction.End_Break, "12:30") : Clock(lngContactID, 3, acAction.End_Shift, "19:00")
        ' Friday: home sick after three hours.
        Clock(lngContactID, 4, acAction.Start_Shift, "08:00") : Clock(lngContactID, 4, acAction.End_Shift, "11:00", CInt(lngSickID))
        ' Saturday: six hours and no break clocked, so the default break is taken.
        Clock(lngContactID, 5, acAction.Start_Shift, "08:00") : Clock(lngContactID, 5, acAction.End_Shift, "14:00")
        ' Sunday: still on shift.
        Clock(lngContactID, 6, acAction.Start_Shift, "08:00")

        Dim tas As New clsTimeAndattendanceSystem
        tas.ReconcileTransactions(lngContactID)
        ' Reconciling a second time, with an empty second argument, still leaves six sheets, so
        ' rerunning does not duplicate them.
        tas.ReconcileTransactions(lngContactID, "")

        Dim dtRows As DataTable = TimeSheets(lngContactID)
        ' Six rows, Monday to Saturday. Sunday's shift has no end and makes no sheet.
        Assert.Equal(6, dtRows.Rows.Count)
        Assert.Equal(m_dtMonday.AddHours(8), CDate(dtRows.Rows(0)("TimeSheetStartTime")))
        Assert.Equal(m_dtMonday.AddHours(16.5), CDate(dtRows.Rows(0)("TimeSheetEndTime")))
        '                            Shift Break Normal 1.5  2    2.5  OT   Sick Other
        AssertMinutes(dtRows.Rows(0), 480, 30, 510, 0, 0, 0, 0, 0, 0)
        ' Tuesday: 07:00 to 16:00 is 540 minutes, and 510 after the break. That is 480 normal plus
        ' 30 at 1.5x, and the 30 is also the overtime.
        AssertMinutes(dtRows.Rows(1), 480, 30, 510, 30, 0, 0, 30, 0, 0)
        ' Wednesday: all 240 minutes fall in the holiday's 2.5x band. At under 5 hours, no default
        ' break is taken.
        AssertMinutes(dtRows.Rows(2), 0, 0, 0, 0, 0, 240, 240, 0, 0)
        ' Thursday: 06:00 to 19:00 is 780 minutes, 750 worked. That splits into 480 normal, 120 at
        ' 1.5x, 120 at 2x, and the last 30 as Other, so overtime is 120 + 120 + 30 = 270.
        AssertMinutes(dtRows.Rows(3), 480, 30, 510, 120, 120, 0, 270, 0, 30)
        ' Friday: 180 minutes are worked, and the remaining 300 of the 8 normal hours count as
        ' sick leave.
        AssertMinutes(dtRows.Rows(4), 180, 0, 180, 0, 0, 0, 0, 300, 0)
        ' Saturday: 08:00 to 14:00 is 360 minutes, over 5 hours, so the 30 minute default break
        ' leaves 330. Saturday has no normal hours, so that is 180 at 1.5x and 150 at 2x.
        AssertMinutes(dtRows.Rows(5), 0, 30, 30, 180, 150, 0, 330, 0, 0)

        Dim dtJobs As DataTable = returnSQLDataset("SELECT * FROM tJobTimeSheet WHERE (TimeSheetID = " & dtRows.Rows(1)("TimeSheetID") & ")", "tJobTimeSheet", "").Tables(0)
        Assert.Equal(1, dtJobs.Rows.Count)
        Assert.Equal(lngJobID, CLng(dtJobs.Rows(0)("JobID")))
        Assert.Equal(m_dtMonday.AddDays(1).AddHours(8), CDate(dtJobs.Rows(0)("JobTimeSheetStart")))
        Assert.Equal(m_dtMonday.AddDays(1).AddHours(12), CDate(dtJobs.Rows(0)("JobTimeSheetEnd")))
        ' The 10:00 to 10:30 break falls inside the 08:00 to 12:00 job, so the job's 240 minutes
        ' total 210.
        Assert.Equal(30D, CDec(dtJobs.Rows(0)("JobTimeSheetBreak")))
        Assert.Equal(210D, CDec(dtJobs.Rows(0)("JobTimeSheetTotal")))
    End Sub

    <Fact>
    Public Sub ReconcileTakesACompulsoryBreakPaysPaidBreakAndCountsFixedHours()
        ' strExtra makes the break compulsory, pays 10 minutes of it, and fixes Friday at 7.5
        ' hours.
        Dim lngContactID As Long = NewContact(NewPaymentType("Fixed", "PaymentTypeIsCompulsory = 1, PaymentTypePaidBreak = 10, PaymentTypeFriFixTime = 7.5"))
        Clock(lngContactID, 0, acAction.Start_Shift, "08:00") : Clock(lngContactID, 0, acAction.Start_Break, "12:00")
        Clock(lngContactID, 0, acAction.End_Break, "12:15") : Clock(lngContactID, 0, acAction.End_Shift, "16:00")
        Clock(lngContactID, 4, acAction.Start_Shift, "08:00") : Clock(lngContactID, 4, acAction.End_Shift, "18:00")

        Call New clsTimeAndattendanceSystem().ReconcileTransactions(lngContactID)

        ' Monday: the 480 minute span, less the 30 minute compulsory break, plus the 10 paid
        ' minutes gives 460. Friday counts 450, the fixed 7.5 hours, out of a 600 minute span.
        Dim dtRows As DataTable = TimeSheets(lngContactID)
        ' The 15 minutes clocked make way for the 30 minute compulsory break, 10 of them paid.
        AssertMinutes(dtRows.Rows(0), 460, 30, 480, 0, 0, 0, 0, 0, 0)
        ' Friday's fixed 7.5 hours, whatever was clocked.
        AssertMinutes(dtRows.Rows(1), 450, 30, 600, 0, 0, 0, 0, 0, 0)
    End Sub

    <Fact>
    Public Sub ReconcileGivesASalariedContactAllItsTimeAtTheNormalRate()
        ' Only the description differs from the hourly type, yet all 750 worked minutes of the 780
        ' minute span are paid at the normal rate.
        Dim lngContactID As Long = NewContact(NewPaymentType("SALARY"))
        Clock(lngContactID, 3, acAction.Start_Shift, "06:00") : Clock(lngContactID, 3, acAction.Start_Break, "12:00")
        Clock(lngContactID, 3, acAction.End_Break, "12:30") : Clock(lngContactID, 3, acAction.End_Shift, "19:00")

        Dim tas As New clsTimeAndattendanceSystem
        ' The call is given 0 instead of the contact's ID, and this contact still gets its sheet.
        tas.ReconcileTransactions(0)

        AssertMinutes(TimeSheets(lngContactID).Rows(0), 750, 30, 780, 0, 0, 0, 0, 0, 0)
        Dim strCode As String = CStr(returnSQLDataset("SELECT ContactCode FROM xContacts WHERE (ContactID = " & lngContactID & ")", "xContacts", "").Tables(0).Rows(0)(0))
        Assert.True(tas.CheckSalary(strCode))
        ' 40 matches this payment type's 8 normal hours on each of the five weekdays.
        Assert.Equal(40.0, tas.GetNormalWeekHours(strCode))
    End Sub

    <Fact>
    Public Sub MYOBTimesheetFileHoldsALinePerPayrollCategoryAndASentDayIsNotRebuilt()
        Dim lngContactID As Long = NewContact(NewPaymentType("Hourly"))
        ' 06:00 to 16:30 is 630 minutes. The 30 minute default break leaves 600: 8 hours normal
        ' and 2 at 1.5x.
        Clock(lngContactID, 3, acAction.Start_Shift, "06:00") : Clock(lngContactID, 3, acAction.End_Shift, "16:30")
        Dim tas As New clsTimeAndattendanceSystem
        tas.ReconcileTransactions(lngContactID)
        Dim lngTimeSheetID As Long = CLng(TimeSheets(lngContactID).Rows(0)("TimeSheetID"))
        Dim strFile As String = Path.GetTempFileName

        ' The count returned is 2, one line for each of the two payroll categories the sheet
        ' fills.
        Assert.Equal(2, New clsMYOBInterface(True, gConnectionString).WriteTimesheets(strFile, New Long() {lngTimeSheetID}))

        Dim strLines() As String = File.ReadAllLines(strFile)
        File.Delete(strFile)
        Assert.Equal("Emp. Co./Last Name" & vbTab & "Emp. First Name" & vbTab & "Payroll Category" & vbTab & "Job" & vbTab & "Notes" & vbTab & "Date" & vbTab & "Units", strLines(0))
        ' Lines are matched from the first name onward because the last name carries the random
        ' code. The date is written day first, and units are hours with two decimals.
        Assert.EndsWith(vbTab & "Ann" & vbTab & "Base Hourly" & vbTab & vbTab & vbTab & "07/03/2024" & vbTab & "8.00", strLines(1))
        Assert.EndsWith(vbTab & "Ann" & vbTab & "Overtime (1.5x)" & vbTab & vbTab & vbTab & "07/03/2024" & vbTab & "2.00", strLines(2))
        Assert.Equal(3, strLines.Length)

        ' A break clocked after export would change Thursday's minutes. Yet reconciling keeps the
        ' same TimeSheetID with its sent flag set, so a sent day is left as it is.
        Clock(lngContactID, 3, acAction.Start_Break, "12:00") : Clock(lngContactID, 3, acAction.End_Break, "12:30")
        tas.ReconcileTransactions(lngContactID)
        Dim drSent As DataRow = TimeSheets(lngContactID).Rows(0)
        Assert.Equal(lngTimeSheetID, CLng(drSent("TimeSheetID")))
        Assert.True(CBool(drSent("TimeSheetIsSentToMYOB")))
    End Sub

    <Fact>
    Public Sub TimeSheetInitialiseSortsTheAutoModeClockingsSoTheyReconcile()
        Dim lngContactID As Long = NewContact(NewPaymentType("Hourly"))
        Dim dtDay As Date = Now.Date.AddDays(-3)
        For Each dblHour As Double In New Double() {8, 12, 12.5, 16.5}
            ' All four clockings are saved as Start Shift with the auto-mode comment. Only
            ' TimeSheetInitialise can turn them into a shift with a break.
            clstTransactions.Insert(dtDay.AddHours(dblHour), clstTransactionTypes.GetID("Start Shift"), True, Now, "Auto - Valid", False, lngContactID, Nothing, Nothing)
        Next
        ' The culture is saved and restored in Finally, so en-AU can't leak into later tests on
        ' this thread.
        Dim ciCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' The auto-mode repair reads its dates day first, as the program's own culture does.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-AU")
        Try
            Dim tas As New clsTimeAndattendanceSystem
            tas.TimeSheetInitialise()
            tas.ReconcileTransactions(lngContactID)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = ciCulture
        End Try

        Dim drRow As DataRow = TimeSheets(lngContactID).Rows(0)
        ' An end at 16:30 and a 30 minute break show the four clockings became shift start, break
        ' start at 12:00, break end at 12:30, and shift end.
        Assert.Equal(dtDay.AddHours(16.5), CDate(drRow("TimeSheetEndTime")))
        Assert.Equal(30D, CDec(drRow("TimeSheetBreakTotal")))
    End Sub

End Class

Public Class PersonTests
    Implements IClassFixture(Of TestDatabase)

    <Fact>
    Public Sub CheckRegisteredIsTrueOnlyForAContactWithAPersonRow()
        nonquerySQL("INSERT INTO PERSON (PERSONID, REGISTRATIONNO, LASTNAME) VALUES ('" & Guid.NewGuid.ToString & "', 4242, 'Lee')")
        ' CheckRegistered is given the REGISTRATIONNO, not the PERSONID. 4243 has no row inserted
        ' here, so it gives False.
        Assert.True(clsPERSON.CheckRegistered(4242))
        Assert.False(clsPERSON.CheckRegistered(4243))
    End Sub

End Class
