Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinExplorerBar
Imports TorsaNo

''' <summary>
''' The office's editing screens and their dialogs, driven through their controls against the test
''' database.
''' </summary>
Public Class EditingTests
    Implements IClassFixture(Of TestDatabase)

    ''' <summary>
    ''' A midnight date, so AddHours gives clock times on that day, e.g. AddHours(6.5) is 06:30.
    ''' </summary>
    Private Shared ReadOnly m_dtDay As New Date(2024, 5, 6)

    ''' <summary>
    ''' Clicks the item of the explorer bar as a user does: where the bar last drew it.
    ''' </summary>
    Private Shared Sub ClickItem(ByVal bar As UltraExplorerBar, ByVal strKey As String)
        ' Redraws the bar first, so the private hit list holds the rectangles of the current
        ' layout.
        bar.Refresh()
        ' Reads the bar's private "_hits" field by reflection: pairs of a drawn rectangle and the
        ' item drawn there.
        Dim lstHits = CType(GetType(UltraExplorerBar).GetField("_hits", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(bar), List(Of KeyValuePair(Of Rectangle, UltraExplorerBarItem)))
        ' First throws if no drawn item has the key, so a missing or hidden item fails the test
        ' here.
        Dim rcItem As Rectangle = lstHits.First(Function(h) h.Value.Key = strKey).Key
        ' Calls the protected Control.OnMouseClick with a left click 2 pixels inside the item's
        ' top-left corner, so the bar's own click handling decides which item was hit.
        GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(bar, New Object() {New MouseEventArgs(MouseButtons.Left, 1, rcItem.X + 2, rcItem.Y + 2, 0)})
    End Sub

    Private Shared Function NewEmployer() As Long
        ' The company type is looked up by the name 'Employer'. If no such type exists, the
        ' INSERT…SELECT adds no row and scope_identity() returns NULL.
        Return executescalarSQL("INSERT INTO xCompanies (CompanyTypeID, CompanyName, CompanyIsActive) SELECT CompanyTypeID, 'Editing Pty Ltd', 1 FROM xCompanyTypes WHERE (CompanyTypeName = 'Employer'); select scope_identity()")
    End Function

    Private Shared Function NewContact(ByRef strCode As String) As Long
        ' The code goes back through ByRef. Callers that pass the literal "" get a temporary copy,
        ' so they discard it.
        strCode = Guid.NewGuid.ToString("N").Substring(0, 10)
        ' Each contact gets a new employer of its own.
        Return executescalarSQL("INSERT INTO xContacts (ContactCode, ContactFirstName, ContactLastName, ContactIsActive, CompanyID) VALUES ('" & strCode & "', 'Tom', 'Hale', 1, " & NewEmployer() & "); select scope_identity()")
    End Function

    ''' <summary>
    ''' Runs the action and fills in the add dialog it opens: a shift of the contact from 09:00 to
    ''' 17:00. Returns whether the dialog left the employee open to choose.
    ''' </summary>
    Private Shared Function AddShift(ByVal action As Action, ByVal lngContactID As Long) As Boolean
        ' Set inside the Tick handler and returned afterwards. It stays False if no add dialog was
        ' ever found.
        Dim blnEmployerOpen As Boolean
        ' A WinForms Timer raises Tick on the UI thread from the message loop. It can therefore
        ' fill in the dialog while action is still waiting on it, provided a loop is pumping.
        Using tmrDialog As New Timer With {.Interval = 200}
            AddHandler tmrDialog.Tick, Sub()
                                           ' ToList takes a snapshot, so the loop does not iterate
                                           ' Application.OpenForms while clicking Save changes it.
                                           For Each frmAdd As frmTransactionUserAddEdit In Application.OpenForms.OfType(Of frmTransactionUserAddEdit)().ToList()
                                               ' Read before the employee is set, so it records how
                                               ' the dialog opened rather than the test's own
                                               ' change.
                                               blnEmployerOpen = frmAdd.cmbEmployer.Enabled
                                               frmAdd.cmbEmployer.Value = lngContactID
                                               frmAdd.cmbAction.Value = "Shift"
                                               frmAdd.cmbHours.Value = "09"
                                               frmAdd.btnSave.PerformClick()
                                           Next
                                       End Sub
            ' Started before action, because action does not return until the dialog is done.
            tmrDialog.Start()
            action()
        End Using
        Return blnEmployerOpen
    End Function

    Private Shared Function NewJob(ByVal strNumber As String, ByVal blnActive As Boolean, ByVal blnComplete As Boolean) As Long
        ' CInt(True) is -1 in Visual Basic, so Math.Abs turns True into 1 and False into 0 for the
        ' bit columns.
        Return executescalarSQL("INSERT INTO tJobs (JobNumber, JobCode, JobDescription, JobIsActive, JobIsComplete) VALUES ('" & strNumber & "', '" & strNumber & "', 'Editing job', " & Math.Abs(CInt(blnActive)) & ", " & Math.Abs(CInt(blnComplete)) & "); select scope_identity()")
    End Function

    <Fact>
    Public Sub AContactIsAddedAndEditedAndADuplicateCodeIsRefused()
        Dim clsDB As New clsApplicationDatabaseFunctions
        Dim strCode As String = Guid.NewGuid.ToString("N").Substring(0, 10)
        Dim lngPaymentTypeID As Long = executescalarSQL("INSERT INTO tPaymentType (PaymentTypeDescription) VALUES ('Contact test'); select scope_identity()")
        ' gCompanyID names the company for a new contact, and gContactID 0 opens the screen empty
        ' for adding.
        gCompanyID = NewEmployer()
        gContactID = 0
        Using frm As New frmContactAddEdit
            frm.Show()
            frm.txtCode.Text = strCode
            frm.txtFirstName.Text = "Amy"
            frm.txtLastName.Text = "Wong " & strCode
            frm.cmbSalute.Value = clsDB.SaluteInsert("Dr")
            frm.cmbDepartment.Value = clsDB.DepartmentInsert("Editing")
            frm.cmbPaymentType.Value = lngPaymentTypeID
            frm.chkMon.Checked = True
            ClickItem(frm.UltraExplorerBar1, "Save")
        End Using
        ' Saving leaves the chosen payment type in gPaymentTypeID.
        Assert.Equal(lngPaymentTypeID, gPaymentTypeID)
        Dim lngContactID As Long = clsDB.ContactsGetIDByCode(strCode, clsApplicationDatabaseFunctions.CompanyType.Employer, False)
        Assert.True(lngContactID > 0)

        ' Opened on the contact, the screen shows it and saves it back to its own company.
        gContactID = lngContactID
        ' With gCompanyID cleared, the saved contact must still belong to its original employer.
        ' The lookup by code below must return the same ID.
        gCompanyID = 0
        Using frm As New frmContactAddEdit
            frm.Show()
            Assert.Equal("Amy", frm.txtFirstName.Text)
            Assert.True(frm.chkMon.Checked)
            frm.txtPhone.Text = "03 9000 0001"
            ClickItem(frm.UltraExplorerBar1, "Save")
        End Using
        Assert.Equal("03 9000 0001", Row("SELECT ContactPhone1 FROM xContacts WHERE (ContactID = " & lngContactID & ")")(0))
        ' The same ID again shows the edit updated the existing row instead of adding a second
        ' one.
        Assert.Equal(lngContactID, clsDB.ContactsGetIDByCode(strCode, clsApplicationDatabaseFunctions.CompanyType.Employer, False))

        gContactID = 0
        Using frm As New frmContactAddEdit
            frm.Show()
            frm.txtCode.Text = strCode
            frm.txtFirstName.Text = "Other"
            frm.txtLastName.Text = "Person"
            ' The refusal text must appear among the messages returned for the Save click. The
            ' count below confirms no second row was written.
            Assert.Contains("Contact code entered already exists. Select new code.", Messages(Sub() ClickItem(frm.UltraExplorerBar1, "Save")))
        End Using
        Assert.Equal(1L, executescalarSQL("SELECT COUNT(*) FROM xContacts WHERE (ContactCode = '" & strCode & "')"))
    End Sub

    <Fact>
    Public Sub APaymentTypeWithoutDescriptionIsRefusedAndANewOneIsSavedAndReadBack()
        Dim strDescription As String = "PT " & Guid.NewGuid.ToString("N").Substring(0, 8)
        ' Counted before the blank save, so the refusal can be shown to have written nothing.
        Dim lngCount As Long = executescalarSQL("SELECT COUNT(*) FROM tPaymentType")
        gPaymentTypeID = 0
        Using frm As New frmPaymentTypeAddEdit
            frm.Show()
            Assert.Contains("Description is blank.", Messages(Sub() ClickItem(frm.UltraExplorerBar1, "Save")))
            Assert.Equal(lngCount, executescalarSQL("SELECT COUNT(*) FROM tPaymentType"))
            frm.txtDescription.Text = strDescription
            frm.txtNormal.Text = "7.5"
            frm.chkSatCompulsory.Checked = True
            ClickItem(frm.UltraExplorerBar1, "Save")
        End Using

        ' The unique description finds the new row. Putting its ID in gPaymentTypeID makes the
        ' next screen open on it.
        gPaymentTypeID = executescalarSQL("SELECT PaymentTypeID FROM tPaymentType WHERE (PaymentTypeDescription = '" & strDescription & "')")
        Using frm As New frmPaymentTypeAddEdit
            frm.Show()
            Assert.Equal(strDescription, frm.txtDescription.Text)
            ' Compared as a number, so a different display format of 7.5 still passes. The
            ' untouched Sunday rate reads as 0.
            Assert.Equal(7.5, CDbl(frm.txtNormal.Text))
            Assert.Equal(0, CDbl(frm.txtSunTwo.Text))
            Assert.True(frm.chkSatCompulsory.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub ADeviceTimerIsAddedAndEdited()
        Dim clsDB As New clsApplicationDatabaseFunctions
        ' DigitalOutputCheck(2) supplies the device the timers belong to. Timer ID 0 opens the
        ' screen for a new timer.
        Dim lngDeviceID As Long = clsDB.DigitalOutputCheck(2)
        Using frm As New frmDigitalOutPutTimerAddEdit(lngDeviceID, 0)
            frm.Show()
            frm.dtOnTime.Value = m_dtDay.AddHours(6.5)
            frm.txtDuration.Text = "15"
            frm.chkTues.Checked = True
            ClickItem(frm.UltraExplorerBar1, "Save")
        End Using
        Dim drTimer As DataRow = clsDB.DigitalOutputTimerGetDataSet(lngDeviceID, True).Tables(0).Rows(0)
        ' Only the time of day is compared; 6.5 hours after midnight is 06:30.
        Assert.Equal(New TimeSpan(6, 30, 0), CDate(drTimer("TriggerTimerOnTime")).TimeOfDay)
        ' Unlike the Nothing passed to the data class, an unchecked day saved through the screen
        ' is stored as False.
        Assert.Equal(New Object() {15D, True, False}, New Object() {drTimer("TriggerTimerDuration"), drTimer("TriggerTimerTues"), drTimer("TriggerTimerMon")})

        Using frm As New frmDigitalOutPutTimerAddEdit(lngDeviceID, CLng(drTimer("TriggerTimerID")))
            frm.Show()
            Assert.Equal("15", frm.txtDuration.Text)
            Assert.True(frm.chkTues.Checked)
            frm.txtDuration.Text = "30"
            ClickItem(frm.UltraExplorerBar1, "Save")
        End Using
        Dim dtTimers As DataTable = clsDB.DigitalOutputTimerGetDataSet(lngDeviceID, True).Tables(0)
        ' Still one row after the second save, so opening with the timer's ID edited it in place.
        Assert.Equal(1, dtTimers.Rows.Count)
        Assert.Equal(30D, dtTimers.Rows(0)("TriggerTimerDuration"))
    End Sub

    <Fact>
    Public Sub EditedClockingsTakeTheNewTimeAndJobAndTheTimeSheetIsReconciled()
        Dim lngContactID As Long = NewContact("")
        Dim lngOldJobID As Long = NewJob("E1", True, False)
        Dim lngNewJobID As Long = NewJob("E2", True, False)
        ' Shift from 08:00 to 16:00 with a job started at 08:00 on the old job. Reconciling turns
        ' these clockings into a timesheet before either edit.
        Dim guidStart As Guid = SaveTransactionRecord(lngContactID, m_dtDay.AddHours(8), acAction.Start_Shift, 0)
        Dim guidJob As Guid = SaveTransactionRecord(lngContactID, m_dtDay.AddHours(8), acAction.Start_Job, 0)
        SaveJobTransactionLink(lngOldJobID, guidJob, m_dtDay.AddHours(8))
        SaveTransactionRecord(lngContactID, m_dtDay.AddHours(16), acAction.End_Shift, 0)
        Dim oAttenSystem As New clsTimeAndattendanceSystem
        oAttenSystem.ReconcileTransactions(lngContactID)

        Using frm As New frmTransactionEdit(guidStart.ToString, oAttenSystem.TransactionTypeGetID("Start Shift"), m_dtDay, 0D, "Start Shift")
            frm.Show()
            ' Opened on an existing clocking, the time box starts ticked.
            Assert.True(frm.chkTime.Checked)
            frm.dtTime.Value = m_dtDay.AddHours(7)
            ClickItem(frm.UltraExplorerBar1, "Save")
        End Using
        Using frm As New frmTransactionEdit(guidJob.ToString, oAttenSystem.TransactionTypeGetID("Start Job"), m_dtDay, lngOldJobID, "Start Job")
            frm.Show()
            frm.cmbJob.Value = lngNewJobID
            ClickItem(frm.UltraExplorerBar1, "Save")
        End Using

        ' The timesheet follows both edits: it starts at 07:00 and its job line carries the new
        ' job. The job ID is compared as a Decimal.
        Assert.Equal(m_dtDay.AddHours(7), Row("SELECT TimeSheetStartTime FROM tTimeSheet WHERE (ContactID = " & lngContactID & ")")(0))
        Assert.Equal(CDec(lngNewJobID), Row("SELECT tJobTimeSheet.JobID FROM tJobTimeSheet INNER JOIN tTimeSheet ON tJobTimeSheet.TimeSheetID = tTimeSheet.TimeSheetID WHERE (tTimeSheet.ContactID = " & lngContactID & ")")(0))
    End Sub

    <Fact>
    Public Sub ATimeSheetEnteredForANightShiftIsClockedAndReconciled()
        Dim lngContactID As Long = NewContact("")
        Dim lngJobID As Long = NewJob("N1", True, False)
        Using frm As New frmTimeSheetEnter
            frm.Show()
            frm.cmbEmployee.Value = lngContactID
            frm.dtDate.Value = m_dtDay
            frm.dtStart.Value = m_dtDay.AddHours(22)
            ' The end time is earlier in the day than the start. The checks below expect it saved
            ' as 06:00 on the next day.
            frm.dtEnd.Value = m_dtDay.AddHours(6)
            frm.cmbJob.Value = lngJobID
            ClickItem(frm.UltraExplorerBar1, "Save")
        End Using

        Dim drTimeSheet As DataRow = Row("SELECT TimeSheetID, TimeSheetStartTime, TimeSheetEndTime FROM tTimeSheet WHERE (ContactID = " & lngContactID & ")")
        Assert.Equal(m_dtDay.AddHours(22), drTimeSheet("TimeSheetStartTime"))
        Assert.Equal(m_dtDay.AddDays(1).AddHours(6), drTimeSheet("TimeSheetEndTime"))
        ' 22:00 to 06:00 the next morning is 8 hours, or 480 minutes, on the job's timesheet line.
        Assert.Equal(480D, CDec(Row("SELECT JobTimeSheetTotal FROM tJobTimeSheet WHERE (TimeSheetID = " & drTimeSheet("TimeSheetID") & ") AND (JobID = " & lngJobID & ")")(0)))
    End Sub

    <Fact>
    Public Sub LeaveIsBookedOnlyForAContactAndATypeAndAllDayLeaveCountsItsDays()
        ' Held in a variable so NewContact's ByRef code comes back for the AnnualLeave lookup.
        Dim strCode As String = ""
        Dim lngContactID As Long = NewContact(strCode)
        Using frm As New frmBookingLeave
            frm.Show()
            ' Save with no employee or leave type chosen is refused.
            Assert.Contains("Select an employee and a leave type.", Messages(Sub() ClickItem(frm.UltraExplorerBar1, "Save")))
            frm.cmbEmployee.Value = lngContactID
            frm.cmbAbsentType.Value = executescalarSQL("SELECT AbsentTypeID FROM tAbsentType WHERE (AbsentTypeDescription = 'Annual Leave')")
            frm.chkAllDay.Checked = True
            frm.dtStart.Value = m_dtDay.AddHours(9)
            ' All-day leave from the 6th to the 8th. The AnnualLeave check expects three days of
            ' gdblDefaultHoursPerDay for this booking.
            frm.dtEnd.Value = m_dtDay.AddDays(2)
            ClickItem(frm.UltraExplorerBar1, "Save")
        End Using

        Assert.Equal(1L, executescalarSQL("SELECT COUNT(*) FROM tLeave WHERE (ContactID = " & lngContactID & ")"))
        Assert.Equal(3 * gdblDefaultHoursPerDay, clstLeave.AnnualLeave(strCode, m_dtDay, m_dtDay.AddDays(1)))
    End Sub

    <Fact>
    Public Sub TheKeypadAndTheJobListHandBackTheirChoice()
        Using frm As New frmNumericKeyBoard("Enter Contact Code")
            frm.Show()
            frm.btn4.PerformClick()
            frm.btn2.PerformClick()
            frm.btnEnter.PerformClick()
        End Using
        ' Pressing 4, 2 and Enter leaves the typed digits as text in gKeyBoardResult.
        Assert.Equal("42", gKeyBoardResult)

        Dim lngJobID As Long = NewJob("S1", True, False)
        Dim lngCompleteID As Long = NewJob("S2", True, True)
        ' One job of each kind: active and open, complete, and inactive. Only the first may appear
        ' in the list.
        Dim lngInactiveID As Long = NewJob("S3", False, False)
        Using frm As New frmJobSelect
            frm.Show()
            Dim lstJobIDs As List(Of Long) = frm.dg.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow)().Select(Function(r) CLng(r.Cells("JobID").Value)).ToList()
            Assert.Contains(lngJobID, lstJobIDs)
            Assert.DoesNotContain(lngCompleteID, lstJobIDs)
            Assert.DoesNotContain(lngInactiveID, lstJobIDs)
            ' The list was built from the grid rows in order, so its index of the job is also that
            ' job's row index.
            frm.dg.ActiveRow = frm.dg.Rows(lstJobIDs.IndexOf(lngJobID))
            frm.btnSelect.PerformClick()
        End Using
        ' The job list hands back its choice through the same global as the keypad, as the job ID
        ' in text form.
        Assert.Equal(CStr(lngJobID), gKeyBoardResult)
    End Sub

    <Fact>
    Public Sub AClockingIsEditedThroughItsGuidAndANewJobClockingNeedsItsJob()
        Dim lngContactID As Long = NewContact("")
        ' A non-empty gTransactionID opens the dialog on that clocking. Today is used because the
        ' check afterwards compares against Today.AddHours(9).
        gTransactionID = SaveTransactionRecord(lngContactID, Today.AddHours(8), acAction.Start_Shift, 0)
        Using frm As New frmTransactionUserAddEdit
            frm.Show()
            Assert.Equal("08", frm.cmbHours.Value)
            frm.cmbHours.Value = "09"
            frm.btnSave.PerformClick()
        End Using
        Assert.Equal(Today.AddHours(9), Row("SELECT TransactionDateTime FROM tTransactions WHERE (ContactID = " & lngContactID & ")")(0))
        ' Cleared so the next dialog opens for a new clocking.
        gTransactionID = Guid.Empty

        ' A new job clocking needs the job chosen in this dialog, whatever an earlier one left, and
        ' the keypad closed with nothing entered leaves the time as it was.
        gJobID = NewJob("A1", True, False)
        Using frm As New frmTransactionUserAddEdit
            frm.Show()
            frm.cmbEmployer.Value = lngContactID
            frm.cmbAction.Value = "Job"
            Assert.Contains("You have not select a job. Please select a job", Messages(Sub() frm.btnSave.PerformClick()))
            frm.cmbHours.Focus()
            ' The keypad, opened on the focused hours box and closed with nothing entered, must
            ' leave "08" in place.
            Messages(Sub() frm.btnKeyboard.PerformClick())
            Assert.Equal("08", frm.cmbHours.Value)
        End Using
        ' Only the edited clocking exists, so the refused job clocking wrote nothing.
        Assert.Equal(1L, executescalarSQL("SELECT COUNT(*) FROM tTransactions WHERE (ContactID = " & lngContactID & ")"))
    End Sub

    <Fact>
    Public Sub DailyErrorsAddsTheMissingShiftOnItsDayAndReconcilesIt()
        Dim lngContactID As Long = NewContact("")
        ' A day a week back, with only a shift start and no end, is what the daily error view
        ' lists for this contact.
        Dim dtDay As Date = m_dtDay.AddDays(-7)
        SaveTransactionRecord(lngContactID, dtDay.AddHours(7), acAction.Start_Shift, 0)
        Using frm As New frmByDailyViewError
            frm.Show()
            frm.dtDate.Value = dtDay
            frm.btnSearch.PerformClick()
            frm.dg.ActiveRow = frm.dg.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow).First(Function(r) CLng(r.Cells("ContactID").Value) = lngContactID)
            ' From this view the employee comes from the selected row, so the dialog opens with
            ' the employee box disabled. The added 09:00 shift is reconciled on that day.
            Assert.False(AddShift(Sub() ClickItem(frm.UltraExplorerBar1, "Add"), lngContactID))
        End Using
        Assert.Equal(dtDay.AddHours(9), Row("SELECT TimeSheetStartTime FROM tTimeSheet WHERE (ContactID = " & lngContactID & ")")(0))
    End Sub

    <Fact>
    Public Sub TheMainWindowAndLiveDataAddTodayForAnyContactAndTheMainWindowReconciles()
        Dim lngMainID As Long = NewContact("")
        Using frmMain As New frmParent
            frmMain.Show()
            ' From the main window the employee box is left open, and the shift is added and
            ' reconciled for today.
            Assert.True(AddShift(Sub() ClickItem(frmMain.UltraExplorerBar1, "frmTransactionUserAddEdit"), lngMainID))
        End Using
        Assert.Equal(Today.AddHours(9), Row("SELECT TimeSheetStartTime FROM tTimeSheet WHERE (ContactID = " & lngMainID & ")")(0))

        ' Live Data's Edit leaves its contact in gContactID.
        gContactID = lngMainID
        Dim lngLiveID As Long = NewContact("")
        Using frmLive As New frmByLiveDataByJobView
            frmLive.Show()
            Assert.True(AddShift(Sub() ClickItem(frmLive.UltraExplorerBar1, "Add"), lngLiveID))
        End Using
        ' The latest clocking of the second contact is the 17:00 end of the added shift.
        Assert.Equal(Today.AddHours(17), Row("SELECT MAX(TransactionDateTime) FROM tTransactions WHERE (ContactID = " & lngLiveID & ")")(0))
    End Sub

End Class
