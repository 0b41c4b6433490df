''' <summary>
''' Enters a time sheet for a contact: the clockings of one shift (start and end, an optional break,
''' an optional job over the whole shift, and the reason when the contact left early), after which
''' the contact's time sheet is reconciled.
''' </summary>
Public Class frmTimeSheetEnter

    ''' <summary>
    ''' The same list of employees as frmTransactionUserAddEdit: active contacts of Employer
    ''' companies.
    ''' </summary>
    Private Sub PopulateCombos()
        cmbEmployee.DataSource = returnSQLDataset("SELECT xContacts.ContactID, xContacts.ContactLastName + N', ' + xContacts.ContactFirstName AS Name " & _
                                                  "FROM xContacts INNER JOIN xCompanies ON xContacts.CompanyID = xCompanies.CompanyID INNER JOIN " & _
                                                  "xCompanyTypes ON xCompanies.CompanyTypeID = xCompanyTypes.CompanyTypeID " & _
                                                  "WHERE (xCompanyTypes.CompanyTypeName = N'Employer') AND (xContacts.ContactIsActive = 1) ORDER BY Name", "xContacts", "")
        cmbEmployee.ValueMember = "ContactID"
        cmbEmployee.DisplayMember = "Name"
        cmbEmployee.DataBind()
        cmbJob.DataSource = returnSQLDataset("SELECT JobID, JobNumber, JobDescription FROM tJobs WHERE (JobIsActive = 1) AND (JobIsComplete = 0) ORDER BY JobNumber", "tJobs", "")
        cmbJob.ValueMember = "JobID"
        cmbJob.DisplayMember = "JobNumber"
        cmbJob.DataBind()
        cmbAbsentType.DataSource = returnSQLDataset("SELECT AbsentTypeID, AbsentTypeDescription FROM tAbsentType ORDER BY AbsentTypeDescription", "tAbsentType", "")
        cmbAbsentType.ValueMember = "AbsentTypeID"
        cmbAbsentType.DisplayMember = "AbsentTypeDescription"
        cmbAbsentType.DataBind()
    End Sub

    Private Sub cmb_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbEmployee.InitializeLayout, cmbJob.InitializeLayout, cmbAbsentType.InitializeLayout
        ' The first column is the hidden ID; the others share the width.
        With e.Layout.Bands(0)
            .Columns(0).Hidden = True
            For i As Integer = 1 To .Columns.Count - 1
                .Columns(i).Width = 400 \ (.Columns.Count - 1)
            Next
        End With
    End Sub

    Private Sub chkBreak_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBreak.CheckedChanged
        dtBreakStart.Enabled = chkBreak.Checked
        dtBreakEnd.Enabled = chkBreak.Checked
    End Sub

    ''' <summary>
    ''' A time of day on the shift's date; a time earlier than the shift start is on the next day,
    ''' so a night shift ends in the morning after.
    ''' </summary>
    Private Function ShiftTime(ByVal dtTime As Date) As Date
        Dim dtResult As Date = dtDate.Value.Date + dtTime.TimeOfDay
        If dtResult < dtDate.Value.Date + dtStart.Value.TimeOfDay Then dtResult = dtResult.AddDays(1)
        Return dtResult
    End Function

    Private Sub SaveTimeSheet()
        If cmbEmployee.Value Is Nothing Then
            MessageBox.Show("You have not select an employee. Please select an employee", "Data Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Try
            Dim lngContactID As Long = CLng(cmbEmployee.Value)
            Dim dtShiftStart As Date = ShiftTime(dtStart.Value)
            Dim dtShiftEnd As Date = ShiftTime(dtEnd.Value)
            SaveTransactionRecord(lngContactID, dtShiftStart, acAction.Start_Shift, 0)
            If cmbJob.Value IsNot Nothing Then
                SaveJobTransactionLink(CLng(cmbJob.Value), SaveTransactionRecord(lngContactID, dtShiftStart, acAction.Start_Job, 0), dtShiftStart)
                SaveJobTransactionLink(CLng(cmbJob.Value), SaveTransactionRecord(lngContactID, dtShiftEnd, acAction.End_Job, 0), dtShiftEnd)
            End If
            If chkBreak.Checked Then
                SaveTransactionRecord(lngContactID, ShiftTime(dtBreakStart.Value), acAction.Start_Break, 0)
                SaveTransactionRecord(lngContactID, ShiftTime(dtBreakEnd.Value), acAction.End_Break, 0)
            End If
            SaveTransactionRecord(lngContactID, dtShiftEnd, acAction.End_Shift, If(cmbAbsentType.Value Is Nothing, 0, CInt(cmbAbsentType.Value)))

            Call New clsTimeAndattendanceSystem().ReconcileTransactions(lngContactID, Format(dtShiftStart, "dd/MM/yyyy"))
            Me.Close()
        Catch ex As Exception
            MessageBox.Show("frmTimeSheetEnter (SaveTimeSheet) - " & ex.Message)
        End Try
    End Sub

    Private Sub frmTimeSheetEnter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopulateCombos()
        dtDate.Value = Today
        dtStart.Value = Today.AddHours(8)
        dtEnd.Value = Today.AddHours(17)
        dtBreakStart.Value = Today.AddHours(12)
        dtBreakEnd.Value = Today.AddHours(12.5)
        chkBreak.Checked = False
        dtBreakStart.Enabled = False
        dtBreakEnd.Enabled = False
    End Sub

    Private Sub UltraExplorerBar1_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick
        Select Case e.Item.Key
            Case "Save"
                SaveTimeSheet()
            Case "Cancel"
                Me.Close()
        End Select
    End Sub

End Class
