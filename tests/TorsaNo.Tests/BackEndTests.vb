Imports System.Drawing
Imports System.Windows.Forms
Imports System.IO
Imports System.Text.RegularExpressions
Imports TorsaNo

''' <summary>
''' The test database with the sample data (src/SQL Scripts/SampleData.sql: the week of Monday
''' 7 December 2026) loaded and reconciled, once per run.
''' </summary>
Public Class BackEndData

    ''' <summary>
    ''' Shared, so the script and the reconcile run once per test process even though xUnit builds
    ''' this fixture separately for each test class that asks for it.
    ''' </summary>
    Private Shared m_blnLoaded As Boolean

    Public Sub New()
        ' Created before the loaded check, so its constructor runs on every construction, not only
        ' on the first.
        Dim dbTest As New TestDatabase
        If m_blnLoaded Then Exit Sub
        m_blnLoaded = True
        ' SampleData.sql is cut at lines holding only GO, because GO separates batches for SQL
        ' tools and is not a statement the server accepts. Multiline makes ^ and $ match at each
        ' line, and \s* takes a trailing carriage return.
        For Each strBatch As String In Regex.Split(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SQL Scripts", "SampleData.sql")), "^GO\s*$", RegexOptions.Multiline)
            ' Blank pieces, such as the text after a final GO, are skipped so that no empty
            ' command is sent.
            If strBatch.Trim <> "" Then nonquerySQL(strBatch)
        Next
        ' Runs after the whole script, so that the sample clockings have their time sheets before
        ' any test reads a screen. ClockedContact passes a single contact's ID here instead of 0.
        Call New clsTimeAndattendanceSystem().ReconcileTransactions(0)
    End Sub

End Class

''' <summary>
''' The BackEnd screens on the sample data, opened as the main window opens them (under Xvfb):
''' each one's query and row rules for its filters, and the edit screens' saves.
''' </summary>
Public Class BackEndTests
    Implements IClassFixture(Of BackEndData)

    ''' <summary>
    ''' Monday of the sample week. The tests reach other days by offset: AddDays(1) is Tuesday,
    ''' AddDays(3) Thursday, AddDays(5) Saturday.
    ''' </summary>
    Private Shared ReadOnly m_dtMonday As New Date(2026, 12, 7)
    ''' <summary>
    ''' Contact codes of the sample contacts. Grid rows are narrowed to these so that the contacts
    ''' other tests add through ClockedContact, which get random codes, do not change the expected
    ''' lists.
    ''' </summary>
    Private Shared ReadOnly m_strSampleCodes() As String = {"1001", "1002", "1003"}

    ''' <summary>
    ''' Show raises the form's Load, and DoEvents handles the messages pending after it, so the form
    ''' is set up as on screen before the test fills its filters. Being generic lets the caller keep
    ''' the concrete form type for its Using block.
    ''' </summary>
    Private Shared Function Shown(Of T As Form)(ByVal frm As T) As T
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>
    ''' Convert.ToString gives "" for Nothing or DBNull. This is why a row without a job reads
    ''' "E1003  480 0", with two spaces.
    ''' </summary>
    Private Shared Function Cell(ByVal row As Infragistics.Win.UltraWinGrid.UltraGridRow, ByVal strColumn As String) As String
        Return Convert.ToString(row.Cells(strColumn).Value)
    End Function

    ''' <summary>
    ''' A contact with no payment type (all worked time at the normal rate) clocked on the day:
    ''' pairs of action and "HH:mm"; returns its ContactID.
    ''' </summary>
    Private Shared Function ClockedContact(ByVal dtDay As Date, ByVal lngJobID As Long, ByVal ParamArray objClockings() As Object) As Long
        ' The code is the first 10 hex digits of a new Guid, so each call gets a fresh code that
        ' never equals a sample code. scope_identity() hands back the new ContactID.
        Dim lngContactID As Long = executescalarSQL("INSERT INTO xContacts (ContactCode, ContactFirstName, ContactLastName, ContactIsActive) VALUES ('" & Guid.NewGuid.ToString("N").Substring(0, 10) & "', 'Dee', 'Edit', 1); select scope_identity()")
        ' objClockings is read in pairs, action then "HH:mm". An odd count leaves the last action
        ' without a time and fails on i + 1.
        For i As Integer = 0 To objClockings.Length - 1 Step 2
            ' The day is taken at midnight, so "07:00" gives 07:00 on dtDay.
            Dim dtTime As Date = dtDay + TimeSpan.Parse(CStr(objClockings(i + 1)))
            Dim guidID As Guid = SaveTransactionRecord(lngContactID, dtTime, CType(objClockings(i), acAction), 0)
            ' Only actions from Start_Job upward in acAction are linked to lngJobID, at the same
            ' time. Shift and break clockings stay unlinked, and a lngJobID of 0 is passed by
            ' callers that clock no job.
            If CType(objClockings(i), acAction) >= acAction.Start_Job Then SaveJobTransactionLink(lngJobID, guidID, dtTime)
        Next
        ' Reconciles only this contact, so its time sheets exist before the caller queries them.
        Call New clsTimeAndattendanceSystem().ReconcileTransactions(lngContactID)
        Return lngContactID
    End Function

    ''' <summary>
    ''' The messages the screen's Excel export shows when it writes the file strFile.
    ''' </summary>
    Private Shared Function ExportMessages(ByVal frm As Form, ByVal strFile As String) As List(Of String)
        ' GetMethod with NonPublic Or Instance finds the form's private ExportToExcel. If a form
        ' has none it returns Nothing and Invoke fails with a NullReferenceException. An exception
        ' thrown inside the method arrives wrapped in a TargetInvocationException.
        Return Messages(Sub() frm.GetType().GetMethod("ExportToExcel", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, New Object() {strFile}))
    End Function

    Private Shared Function JobID(ByVal strJobNumber As String) As Long
        ' Maps a job number such as "4001CS", the text the reports show, to its JobID.
        Return executescalarSQL("SELECT JobID FROM tJobs WHERE (JobNumber = N'" & strJobNumber & "')")
    End Function

    ''' <summary>
    ''' The failing rows cover a password that differs only in case, an unknown user and an inactive
    ''' user. Each of them must give no ID and an empty permission.
    ''' </summary>
    <Theory>
    <InlineData("manager", "manager", "Administrator")>
    <InlineData("clerk", "clerk", "User")>
    <InlineData("viewer", "viewer", "Viewer")>
    <InlineData("Administrator", "changeme", "Administrator")>
    <InlineData("manager", "Manager", "")>
    <InlineData("nobody", "", "")>
    <InlineData("retired", "retired", "")>
    Public Sub LogonTakesAnActiveUsersExactPasswordAndGivesItsPermission(ByVal strUserName As String, ByVal strPassword As String, ByVal strPermission As String)
        ' IF NOT EXISTS keeps a single inactive 'retired' user, because every row of the theory
        ' runs this against the same shared database.
        nonquerySQL("IF NOT EXISTS (SELECT * FROM xUsers WHERE UserName = N'retired') INSERT INTO xUsers (UserName, UserPassword, PriviledgeID, UserIsActive) VALUES (N'retired', N'retired', 1, 0)")
        Dim lngUserID As Long = frmLogon.UserLogon(strUserName, strPassword)
        ' An ID above 0 means the logon succeeded, which is expected exactly when a permission is
        ' expected.
        Assert.Equal(strPermission <> "", lngUserID > 0)
        ' For a failed logon this asks for the permission of the returned ID and expects "".
        Assert.Equal(strPermission, UserGetPermission(lngUserID))
    End Sub

    <Fact>
    Public Sub DailyReportSplitsEachEmployeesDayIntoItsJobs()
        Using frm As frmByDailyReport = Shown(New frmByDailyReport())
            frm.dtDate.Value = m_dtMonday
            frm.btnSearch.PerformClick()
            ' Each row reads as employee number, job code, normal minutes and time-and-a-half
            ' minutes.
            Dim strRows = frm.dg.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).Select(Function(r) Cell(r, "Employee_Number") & " " & Cell(r, "Job_Code") & " " & Cell(r, "Normal") & " " & Cell(r, "Time_Half")).ToArray()
            ' Ann's 465 minutes: 07:00-12:00 less a 15 minute break, then 12:00-15:30 less 30.
            Assert.Equal(New String() {"E1001 4001CS 285 0", "E1001 4002SS 180 0", "E1002 4003CS 480 0", "E1003  480 0"}, strRows)
        End Using

        ' A number that begins another's shows only its own day, and jobs past the normal hours
        ' fill time and a half, then double time, in turn (8 normal hours, 2 at 1.5 and 4 at 2).
        Dim dtDay As New Date(2026, 11, 4)
        ' Three jobs of 300, 240 and 180 minutes, 720 minutes in all, inside one shift from 07:00
        ' to 19:00.
        Dim lngBandsID As Long = ClockedContact(dtDay, JobID("4001CS"), acAction.Start_Shift, "07:00", acAction.Start_Job, "07:00", acAction.End_Job, "12:00", acAction.Start_Job, "12:00", acAction.End_Job, "16:00", acAction.Start_Job, "16:00", acAction.End_Job, "19:00", acAction.End_Shift, "19:00")
        ' The payment type allows 8 normal hours, 2 at 1.5 and 4 at 2. Its ID is inserted and set
        ' on the contact, together with employee number Q123, in a single statement.
        nonquerySQL("UPDATE xContacts SET ContactEmployeeNumber = N'Q123', PaymentTypeID = " & executescalarSQL("INSERT INTO tPaymentType (PaymentTypeDescription, PaymentTypeNormalHours, PaymentTypeOneHalf, PaymentTypeTwo) VALUES ('Bands', 8, 2, 4); select scope_identity()") & " WHERE (ContactID = " & lngBandsID & ")")
        ' ClockedContact already reconciled this contact without a payment type. This second pass
        ' runs after the bands are set.
        Call New clsTimeAndattendanceSystem().ReconcileTransactions(lngBandsID)
        ' Q12 is a prefix of Q123. Its 08:00 to 16:00 shift has no job, so the row has an empty
        ' job code and 480 normal minutes.
        nonquerySQL("UPDATE xContacts SET ContactEmployeeNumber = N'Q12' WHERE (ContactID = " & ClockedContact(dtDay, 0, acAction.Start_Shift, "08:00", acAction.End_Shift, "16:00") & ")")
        Using frm As frmByDailyReport = Shown(New frmByDailyReport())
            frm.dtDate.Value = dtDay
            frm.btnSearch.PerformClick()
            ' Traced: job 1 gives 300 normal. Job 2's 240 minutes split as 180 normal, completing
            ' 480, plus 60 at 1.5. Job 3's 180 minutes split as 60 at 1.5, completing the 2 hours,
            ' plus 120 at 2. So 720 minutes become 8 + 2 + 2 hours, and the 4-hour double band is
            ' not filled.
            Assert.Equal(New String() {"Q12  480 0 0", "Q123 4001CS 300 0 0", "Q123 4001CS 180 60 0", "Q123 4001CS 0 60 120"}, frm.dg.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).Select(Function(r) Cell(r, "Employee_Number") & " " & Cell(r, "Job_Code") & " " & Cell(r, "Normal") & " " & Cell(r, "Time_Half") & " " & Cell(r, "Double_")).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub DailyErrorsShowsAShiftThatNeverEnded()
        Using frm As frmByDailyViewError = Shown(New frmByDailyViewError())
            frm.dtDate.Value = m_dtMonday.AddDays(3)
            frm.btnSearch.PerformClick()
            Dim strRows = frm.dg.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).Where(Function(r) m_strSampleCodes.Contains(Cell(r, "ContactCode"))).Select(Function(r) Cell(r, "ContactCode") & " " & Cell(r, "TransactionTypeDescription")).ToArray()
            ' 1002 has only a Start Shift on Thursday. The complete shifts of 1001 and 1003 are
            ' listed beside it, in the order the grid gives them.
            Assert.Equal(New String() {"1003 Start Shift", "1003 End Shift", "1001 Start Shift", "1001 End Shift", "1002 Start Shift"}, strRows)
        End Using
    End Sub

    <Fact>
    Public Sub WeeklyViewTotalsEachContactsWeekAndHidesSendToFromAUserAndShowsAFailedExport()
        ' gPermission is global, so it is set before the form opens and cleared in Finally for the
        ' tests that follow.
        gPermission = "User"
        Try
            Using frm As frmByWeeklyView = Shown(New frmByWeeklyView())
                ' A User does not see the Send To item of the first explorer bar group.
                Assert.False(frm.UltraExplorerBar1.Groups(0).Items("Send To").Visible)
                frm.dtDate.Value = m_dtMonday
                frm.btnSearch.PerformClick()
                ' Single fails if 1002 has no row or more than one row.
                Dim rowBob = frm.dg.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).Single(Function(r) Cell(r, "Code") = "1002")
                ' Thursday has no End Shift; Saturday is all 1.5 and 2 times.
                Assert.Equal(New String() {"8:00", "8:00", "8:00", "0:00", "8:00", "0:00", "0:00", "3:00", "2:00"}, New String() {"day1", "day2", "day3", "day4", "day5", "day6", "day7", "1 half", "2 times"}.Select(Function(c) Cell(rowBob, c)).ToArray())

                ' With days starting at 06:00, Tuesday holds the time sheets of two working days,
                ' and both count; the seventh day runs to the next day start.
                nonquerySQL("UPDATE tConfiguration SET ConfigurationValue = '06:00:00' WHERE (ConfigurationKey = 'DayStart')")
                ' The Finally sets DayStart back to midnight even if an assertion fails, since the
                ' other tests read the same tConfiguration row.
                Try
                    ' 16 November 2026 is a Monday, three weeks before the sample week.
                    Dim dtWeek As New Date(2026, 11, 16)
                    ' On Tuesday, with DayStart at 06:00, the 01:00 to 05:00 shift falls in the
                    ' working day that began Monday 06:00, and the 08:00 to 12:00 shift falls in
                    ' Tuesday's.
                    Dim objTwoDaysCode As Object = Row("SELECT ContactCode FROM xContacts WHERE (ContactID = " & ClockedContact(dtWeek.AddDays(1), 0, acAction.Start_Shift, "01:00", acAction.End_Shift, "05:00", acAction.Start_Shift, "08:00", acAction.End_Shift, "12:00") & ")")(0)
                    ' This shift on Sunday 22 November, the seventh day, must still count there.
                    Dim objSundayCode As Object = Row("SELECT ContactCode FROM xContacts WHERE (ContactID = " & ClockedContact(dtWeek.AddDays(6), 0, acAction.Start_Shift, "08:00", acAction.End_Shift, "12:00") & ")")(0)
                    frm.dtDate.Value = dtWeek
                    frm.btnSearch.PerformClick()
                    ' day2 shows 8:00 because both 4-hour shifts are counted.
                    Assert.Equal("8:00", Cell(frm.dg.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).Single(Function(r) Cell(r, "Code") = CStr(objTwoDaysCode)), "day2"))
                    Assert.Equal("4:00", Cell(frm.dg.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).Single(Function(r) Cell(r, "Code") = CStr(objSundayCode)), "day7"))
                Finally
                    nonquerySQL("UPDATE tConfiguration SET ConfigurationValue = '00:00:00' WHERE (ConfigurationKey = 'DayStart')")
                End Try

                ' An export that can't be written says so.
                Assert.Contains("torsano-test-no-folder", Assert.Single(ExportMessages(frm, "/tmp/torsano-test-no-folder/weekly.xls")))
            End Using
        Finally
            ' Cleared even when the test fails, so the next test starts with no permission set.
            gPermission = ""
        End Try
    End Sub

    <Fact>
    Public Sub PeriodReportSumsTheRangeByDepartmentAndOpensForAViewer()
        ' Opening the form as a Viewer is part of what this test checks.
        gPermission = "Viewer"
        Try
            Using frm As frmByPeriodReport = Shown(New frmByPeriodReport())
                frm.dtFromDate.Value = m_dtMonday
                frm.dtToDate.Value = m_dtMonday.AddDays(6)
                frm.btnSearch.PerformClick()
                ' Band 1, the contacts under their department.
                Dim rows = CType(frm.dg.DataSource, DataSet).Tables(1).Rows.Cast(Of DataRow).Where(Function(r) m_strSampleCodes.Contains(r("Code").ToString)).ToArray()
                ' 1002's 32 normal hours, 3 at 1.5 and 2 at 2 agree with its weekly row: four
                ' 8-hour days plus Saturday's 3:00 and 2:00.
                Assert.Equal(New String() {"1003 40 0 0", "1001 39 1.75 0", "1002 32 3 2"}, rows.Select(Function(r) r("Code") & " " & r("Normal Hours") & " " & r("1.5") & " " & r("2")).ToArray())
            End Using
        Finally
            gPermission = ""
        End Try
    End Sub

    <Fact>
    Public Sub ActualTimeReportShowsTheClockInOfEachTimeSheetAndOpensForAUser()
        gPermission = "User"
        Try
            Using frm As frmByActualTimeReport = Shown(New frmByActualTimeReport())
                ' Saturday 12 December.
                frm.dtDate.Value = m_dtMonday.AddDays(5)
                frm.btnSearch.PerformClick()
                ' Bob's Saturday time sheet starts at 07:00. Single requires exactly one row for
                ' him on that day.
                Assert.Equal(m_dtMonday.AddDays(5).AddHours(7), CDate(frm.dg.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).Single(Function(r) Cell(r, "Name") = "Smith, Bob").Cells("TimeSheetStartTime").Value))
            End Using
        Finally
            gPermission = ""
        End Try
    End Sub

    <Fact>
    Public Sub JobReportsTotalEachCarbonSteelJobAndBreakItDownByPerson()
        ' A completed job shows the day it was completed.
        nonquerySQL("UPDATE tJobs SET JobIsComplete = 1, JobCompeteDate = '2026-12-11T00:00:00' WHERE (JobNumber = N'4003CS')")
        ' The Finally clears the completion of 4003CS, so the other tests see it open again.
        Try
            Using frm As frmByJobsReport = Shown(New frmByJobsReport())
                frm.dtFrom.Value = m_dtMonday
                frm.dtTo.Value = m_dtMonday.AddDays(6)
                frm.btnSearch.PerformClick()
                ' 4001CS totals 28.75 hours, the breakdown's 5 × 285 + 300 = 1725 minutes. The
                ' completion date shows as day/month/year, and an open job leaves a trailing
                ' space.
                Assert.Equal(New String() {"4001CS 28.75 ", "4003CS 32.00 11/12/2026"}, frm.dg.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).Select(Function(r) Cell(r, "Number") & " " & Cell(r, "JobTotal") & " " & Cell(r, "Complete Date")).ToArray())
            End Using
            Using frm As frmByJobBreakDownReport = Shown(New frmByJobBreakDownReport())
                frm.dtFrom.Value = m_dtMonday
                frm.dtTo.Value = m_dtMonday.AddDays(6)
                ' No message may be shown while searching.
                Assert.Empty(Messages(Sub() frm.btnSearch.PerformClick()))
                ' Band 1, the people's time on the job in minutes: Ann's five mornings less a 15 minute break.
                Dim drJob As DataRow = CType(frm.dg.DataSource, DataSet).Tables(0).Rows.Cast(Of DataRow).Single(Function(r) r("Number").ToString = "4001CS")
                ' The children come through the relation named "View".
                Assert.Equal(New String() {"Lee 285", "Lee 285", "Lee 285", "Lee 285", "Lee 285", "Smith 300"}, drJob.GetChildRows("View").Select(Function(r) r("ContactLastName") & " " & CDec(r("JobTimeSheetTotal")).ToString("0")).ToArray())
                ' The same completion date appears in band 0 of the breakdown.
                Assert.Equal("11/12/2026", CType(frm.dg.DataSource, DataSet).Tables(0).Rows.Cast(Of DataRow).Single(Function(r) r("Number").ToString = "4003CS")("Complete Date"))
            End Using
        Finally
            nonquerySQL("UPDATE tJobs SET JobIsComplete = 0, JobCompeteDate = NULL WHERE (JobNumber = N'4003CS')")
        End Try
    End Sub

    <Fact>
    Public Sub LiveDataListsTheJobClockingsOfTheRangeActiveOrNot()
        Using frm As frmByLiveDataByJobView = Shown(New frmByLiveDataByJobView())
            ' A single day, Tuesday, as both ends of the range.
            frm.dtDateFrom.Value = m_dtMonday.AddDays(1)
            frm.dtDateTo.Value = m_dtMonday.AddDays(1)
            frm.btnSearch.PerformClick()
            Dim rows = frm.dg.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).Where(Function(r) Cell(r, "Name") = "Lee, Ann").ToArray()
            ' The inactive 07:02 clocking is listed with False beside the active ones.
            Assert.Equal(New String() {"07:00 4001CS True", "07:02 4001CS False", "12:00 4002SS True", "15:30 4002SS True"}, rows.Select(Function(r) Format(r.Cells("TransactionDateTime").Value, "HH:mm") & " " & Cell(r, "JobNumber") & " " & Cell(r, "TransactionIsActive")).ToArray())
            ' rows(3) is the 15:30 clocking on 4002SS. The index depends on the grid keeping the
            ' order of the list above.
            Assert.Equal(Color.Red, rows(3).Appearance.ForeColor)
        End Using
    End Sub

    <Fact>
    Public Sub ContactsReportShowsTheCompanysContactsRegisteredOrNotAndAFailedExport()
        ' The ID of sample contact 1003.
        Dim lngContactID As Long = executescalarSQL("SELECT ContactID FROM xContacts WHERE (ContactCode = N'1003')")
        ' Registers 1003 by storing its ContactID as PERSONID, once only, since the database is
        ' shared across runs of this test.
        nonquerySQL("IF NOT EXISTS (SELECT * FROM PERSON WHERE PERSONID = N'" & lngContactID & "') INSERT INTO PERSON (PERSONID, REGISTRATIONNO, STATUS) VALUES (N'" & lngContactID & "', " & lngContactID & ", N'Active')")
        Using frm As frmContactsReport = Shown(New frmContactsReport())
            ' Band 1, the contacts under their company.
            Dim drCompany As DataRow = CType(frm.dg.DataSource, DataSet).Tables(0).Rows.Cast(Of DataRow).Single(Function(r) r("CompanyCode").ToString = "SAMPLE")
            ' The PERSONID column comes back as the text Registered or Not Registered. OrderBy
            ' makes the check independent of the child row order.
            Assert.Equal(New String() {"1001 Not Registered", "1002 Not Registered", "1003 Registered"}, drCompany.GetChildRows(drCompany.Table.ChildRelations(0)).Select(Function(r) r("ContactCode") & " " & r("PERSONID")).OrderBy(Function(x) x).ToArray())
            ' An export that can't be written says so.
            Assert.Contains("torsano-test-no-folder", Assert.Single(ExportMessages(frm, "/tmp/torsano-test-no-folder/contacts.xls")))
        End Using
    End Sub

    <Fact>
    Public Sub EntranceViewColoursEachAttemptByItsOutcomeAndOpensForAViewer()
        gPermission = "Viewer"
        Try
            Using frm As frmEntranceView = Shown(New frmEntranceView())
                frm.dtDate.Value = m_dtMonday
                frm.btnSearch.PerformClick()
                Dim rows = frm.dg.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).ToArray()
                ' The four entrance attempts of Monday, in the grid's order.
                Assert.Equal(New String() {"Identification failed.", "Logged in outside defined time period.", "Valid entry.", "Valid entry."}, rows.Select(Function(r) Cell(r, "EntranceLoggingComment")).ToArray())
                ' Color.Empty means the row was given no fore colour, which is the case for valid
                ' entries.
                Assert.Equal(New Color() {Color.RosyBrown, Color.OrangeRed, Color.Empty, Color.Empty}, rows.Select(Function(r) r.Appearance.ForeColor).ToArray())
            End Using
        Finally
            gPermission = ""
        End Try
    End Sub

    <Fact>
    Public Sub JobEditMovesTheRowsClockingsToTheChosenJobAndTime()
        Dim dtDay As New Date(2026, 11, 2)
        ' A single job, 07:00 to 12:00 on 4001CS, with shift clockings at the same times.
        Dim lngContactID As Long = ClockedContact(dtDay, JobID("4001CS"), acAction.Start_Shift, "07:00", acAction.Start_Job, "07:00", acAction.End_Job, "12:00", acAction.End_Shift, "12:00")
        ' gJobTimeSheetID selects the job time sheet the edit form opens. The new contact has
        ' exactly one.
        gJobTimeSheetID = executescalarSQL("SELECT tJobTimeSheet.JobTimeSheetID FROM tJobTimeSheet INNER JOIN tTimeSheet ON tJobTimeSheet.TimeSheetID = tTimeSheet.TimeSheetID WHERE (tTimeSheet.ContactID = " & lngContactID & ")")
        Using frm As frmByJobEdit = Shown(New frmByJobEdit())
            ' The form loads the current end of 12:00 before any change is made.
            Assert.Equal(dtDay.AddHours(12), frm.dtEnd.Value)
            ' Set as a Decimal, the type JobID has in the tables the form reads.
            frm.cmbJob.Value = CDec(JobID("4003CS"))
            frm.dtStart.Value = dtDay.AddHours(8)
            frm.dtEnd.Value = dtDay.AddHours(13)
            frm.btnSave.PerformClick()
        End Using
        ' Reads back job and shift times together, so the check can see that both moved.
        Dim dtRows As DataTable = returnSQLDataset("SELECT tJobTimeSheet.JobID, tJobTimeSheet.JobTimeSheetStart, tJobTimeSheet.JobTimeSheetEnd, tTimeSheet.TimeSheetStartTime, tTimeSheet.TimeSheetEndTime FROM tJobTimeSheet INNER JOIN tTimeSheet ON tJobTimeSheet.TimeSheetID = tTimeSheet.TimeSheetID WHERE (tTimeSheet.ContactID = " & lngContactID & ")", "tJobTimeSheet", "").Tables(0)
        ' The shift's clockings at the same times moved with the job's.
        Assert.Equal(New Object() {CDec(JobID("4003CS")), dtDay.AddHours(8), dtDay.AddHours(13), dtDay.AddHours(8), dtDay.AddHours(13)}, dtRows.Rows.Cast(Of DataRow).Single().ItemArray)
    End Sub

    <Fact>
    Public Sub ShiftEditCountsOnlyTheTickedClockings()
        Dim dtDay As New Date(2026, 11, 3)
        ' gContactID, gDateStart and gDateEnd choose the contact and the 08:00 to 16:00 range that
        ' frmByDailyEdit lists.
        gContactID = ClockedContact(dtDay, 0, acAction.Start_Shift, "08:00", acAction.Start_Break, "10:00", acAction.End_Break, "10:30", acAction.End_Shift, "16:00")
        gDateStart = dtDay.AddHours(8)
        gDateEnd = dtDay.AddHours(16)
        Try
            Using frm As frmByDailyEdit = Shown(New frmByDailyEdit())
                ' Four rows, one per clocking: start, break start, break end and shift end.
                Assert.Equal(4, frm.dg.Rows.Count)
                ' Unticks the 10:00 Start Break, leaving its End Break alone.
                frm.dg.Rows(1).Cells("TransactionIsActive").Value = False
                frm.btnSave.PerformClick()
            End Using
            ' The contact is new, so Rows(0) is its only time sheet.
            Dim drRow As DataRow = returnSQLDataset("SELECT TimeSheetShiftTotal, TimeSheetBreakTotal FROM tTimeSheet WHERE (ContactID = " & gContactID & ")", "tTimeSheet", "").Tables(0).Rows(0)
            ' The End Break alone is no break, so all eight hours count.
            Assert.Equal(New Object() {480D, 0D}, drRow.ItemArray.Select(Function(o) CDec(o)).Cast(Of Object).ToArray())
        Finally
            ' Cleared so that later tests do not open the edit screen on this contact.
            gContactID = 0
        End Try
    End Sub

End Class
