''' <summary>
''' Books leave for a contact into tLeave: the leave type, its start and end, and whether it takes
''' whole days. LeaveTotalHours, which the leave reports add up, is the length of the leave, or
''' DefaultHoursPerDay for each day of all-day leave.
''' </summary>
Public Class frmBookingLeave

    ''' <summary>
    ''' Fills the two pickers that SaveLeave reads. Employees are the active contacts of companies
    ''' whose type is Employer, shown as "Last, First" and sorted by that text; leave types come
    ''' from tAbsentType. Each combo's Value is the row's ID, which SaveLeave converts with CDec.
    ''' </summary>
    Private Sub PopulateCombos()
        cmbEmployee.DataSource = returnSQLDataset("SELECT xContacts.ContactID, xContacts.ContactLastName + N', ' + xContacts.ContactFirstName AS Name " & _
                                                  "FROM xContacts INNER JOIN xCompanies ON xContacts.CompanyID = xCompanies.CompanyID INNER JOIN " & _
                                                  "xCompanyTypes ON xCompanies.CompanyTypeID = xCompanyTypes.CompanyTypeID " & _
                                                  "WHERE (xCompanyTypes.CompanyTypeName = N'Employer') AND (xContacts.ContactIsActive = 1) ORDER BY Name", "xContacts", "")
        cmbEmployee.ValueMember = "ContactID"
        cmbEmployee.DisplayMember = "Name"
        cmbEmployee.DataBind()
        cmbAbsentType.DataSource = returnSQLDataset("SELECT AbsentTypeID, AbsentTypeDescription FROM tAbsentType ORDER BY AbsentTypeDescription", "tAbsentType", "")
        cmbAbsentType.ValueMember = "AbsentTypeID"
        cmbAbsentType.DisplayMember = "AbsentTypeDescription"
        cmbAbsentType.DataBind()
    End Sub

    ''' <summary>
    ''' Handles both combos at once, so it relies on each query putting the ID first and the display
    ''' text second: column 0 (ContactID or AbsentTypeID) is hidden and column 1 is widened.
    ''' </summary>
    Private Sub cmb_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbEmployee.InitializeLayout, cmbAbsentType.InitializeLayout
        e.Layout.Bands(0).Columns(0).Hidden = True
        e.Layout.Bands(0).Columns(1).Width = 400
    End Sub

    ''' <summary>
    ''' All-day leave is picked by date only.
    ''' </summary>
    Private Sub chkAllDay_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAllDay.CheckedChanged
        ' SaveLeave drops the time of day when the box is ticked, so the pickers hide it as well.
        ' The end picker copies the start picker's format so the two always match.
        dtStart.CustomFormat = If(chkAllDay.Checked, "dd/MM/yyyy", "dd/MM/yyyy HH:mm")
        dtEnd.CustomFormat = dtStart.CustomFormat
    End Sub

    Private Sub SaveLeave()
        If cmbEmployee.Value Is Nothing OrElse cmbAbsentType.Value Is Nothing Then
            MessageBox.Show("Select an employee and a leave type.", "Data Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Try
            Dim dtLeaveStart As Date = dtStart.Value
            Dim dtLeaveEnd As Date = dtEnd.Value
            Dim dblHours As Double
            If chkAllDay.Checked Then
                dtLeaveStart = dtLeaveStart.Date
                dtLeaveEnd = dtLeaveEnd.Date
                ' Whole days, counting both ends: the 3rd to the 5th gives (2 + 1) ×
                ' gdblDefaultHoursPerDay, so 22.5 hours at 7.5 hours a day. A start and end on the
                ' same day counts as one day.
                dblHours = (DateDiff(DateInterval.Day, dtLeaveStart, dtLeaveEnd) + 1) * gdblDefaultHoursPerDay
            Else
                ' Timed leave is measured in minutes: 08:00 to 17:00 is 540 / 60 = 9 hours.
                dblHours = DateDiff(DateInterval.Minute, dtLeaveStart, dtLeaveEnd) / 60
            End If
            ' Hours are stored as text in the invariant culture, so 22.5 is written as "22.5" with
            ' a dot. clstLeave.LeaveHours later adds these values up with Val, which reads only a
            ' dot as the decimal point. The description combines the leave type and the employee,
            ' as in "Sick Leave - Smith, Ann".
            clstLeave.Insert(CDec(cmbAbsentType.Value), cmbAbsentType.Text & " - " & cmbEmployee.Text, dtLeaveStart, dtLeaveEnd, False, True, False, "", _
                             CDec(cmbEmployee.Value), "", False, dblHours.ToString(Globalization.CultureInfo.InvariantCulture), Nothing, False, chkAllDay.Checked)
            ' The form closes only after the insert succeeds. On an error it stays open with its
            ' values intact.
            Me.Close()
        Catch ex As Exception
            MessageBox.Show("frmBookingLeave (SaveLeave) - " & ex.Message)
        End Try
    End Sub

    Private Sub frmBookingLeave_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopulateCombos()
        ' Sets the default booking to 08:00 to 17:00 today, which counts as 9 hours if the booking
        ' is timed.
        dtStart.Value = Today.AddHours(8)
        dtEnd.Value = Today.AddHours(17)
    End Sub

    Private Sub UltraExplorerBar1_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick
        Select Case e.Item.Key
            Case "Save"
                SaveLeave()
            Case "Cancel"
                Me.Close()
        End Select
    End Sub

End Class
