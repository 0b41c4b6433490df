''' <summary>
''' Dialog for adding or editing time records. A set gTransactionID edits one existing
''' tTransactions row. Otherwise it adds a start/end pair of records for a shift, break or job.
''' </summary>
Public Class frmTransactionUserAddEdit

#Region "Globals"
    ''' <summary>
    ''' The four flags record which time combo last had focus, so the numeric keypad knows which
    ''' field to fill. Each GotFocus handler sets exactly one of them. A valid keypad entry clears
    ''' all four, so another keypad entry needs a time field to be focused again.
    ''' </summary>
    Dim blnHours As Boolean = False
    Dim blnMins As Boolean = False
    Dim blnHoursEnd As Boolean = False
    Dim blnMinsEnd As Boolean = False
#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Loads the record for gTransactionID if it exists and locks the fields that may not change.
    ''' Otherwise it prepares a new entry for the caller's day.
    ''' </summary>
    Private Sub PopulateForm()

        Dim oAttenSystem As New clsTimeAndattendanceSystem
        Dim strSQL As String
        Dim dsSource As DataSet
        ' gTransactionID is put into the WHERE clause as its string form. In add mode no row
        ' matches, so the Else branch prepares a new entry instead.
        strSQL = "SELECT TransactionID, TransactionDateTime, TransactionTypeID, " & _
                        "TransactionIsActive, TransactionDate, TransactionComment, TransactionIsImported, ContactID " & _
                 "FROM tTransactions " & _
                  "WHERE(TransactionID = '" & gTransactionID.ToString & "') "
        dsSource = returnSQLDataset(strSQL, "tTransactions", "")
        If dsSource.Tables(0).Rows.Count > 0 Then
            ' The stored TransactionTypeID is turned back into its description, for example "Start
            ' Shift". In edit mode cmbAction is bound to tTransactionTypes descriptions, so this
            ' value selects the matching item.
            cmbAction.Value = oAttenSystem.TransactionTypeGetDescription(dsSource.Tables(0).Rows(0).Item("TransactionTypeID"))
            cmbAction.Enabled = False
            dtDate.Value = dsSource.Tables(0).Rows(0).Item("TransactionDateTime")
            dtDate.Enabled = False
            ' The single stored time goes to either the start pair or the end pair of combos,
            ' depending on whether the type name contains "start". The other pair is locked. For
            ' example, a "Start Break" record at 10:15 sets cmbHours "10" and cmbMinutes "15" and
            ' disables the end combos. An "End Break" record fills cmbHoursEnd and cmbMinsEnd
            ' instead.
            If InStr(LCase(cmbAction.Value), "start") > 0 Then
                ' Format "HH" gives a zero-padded 24-hour value such as "08". This matches the
                ' padded strings that PopulateHoursCombo binds, so the combo finds its item.
                cmbHours.Value = Format(dsSource.Tables(0).Rows(0).Item("TransactionDateTime"), "HH")
                cmbMinutes.Value = Format(dsSource.Tables(0).Rows(0).Item("TransactionDateTime"), "mm")
                cmbHoursEnd.Enabled = False
                cmbMinsEnd.Enabled = False
            Else
                cmbHoursEnd.Value = Format(dsSource.Tables(0).Rows(0).Item("TransactionDateTime"), "HH")
                cmbMinsEnd.Value = Format(dsSource.Tables(0).Rows(0).Item("TransactionDateTime"), "mm")
                cmbHours.Enabled = False
                cmbMinutes.Enabled = False
            End If

            dtTime.Value = dsSource.Tables(0).Rows(0).Item("TransactionDateTime")

            ' ContactID is the ValueMember of cmbEmployer, so this selects the employee by name.
            ' It is locked because an edit only changes the time.
            cmbEmployer.Value = dsSource.Tables(0).Rows(0).Item("ContactID")
            cmbEmployer.Enabled = False

            ' For job records, the job link is read into gJobID so that cmbJob shows its job
            ' number. Both the start and end records of a job carry a link, so either one finds a
            ' job.
            If InStr(LCase(cmbAction.Value), "job") > 0 Then
                gJobID = JobTransactionLinkGetJobID(gTransactionID)
                cmbJob.Value = gJobID
            End If
        Else
            ' A contact already chosen by the caller is preselected and locked. Live Data adds
            ' for any contact, whatever gContactID still holds.
            If gContactID > 0 And Not gblnLiveData Then
                cmbEmployer.Value = gContactID
                cmbEmployer.Enabled = False
            Else
                cmbEmployer.Enabled = True
            End If

            ' New records are dated on the caller's day (gDate), else today. Only the times can be
            ' changed.
            dtDate.Value = If(gDate = Nothing, Now, gDate)
            ' Only the date is locked here. The start and end combos stay editable, and their
            ' values supply the saved times.
            dtDate.Enabled = False
            ' A new entry starts with no job. btnSave's Job case refuses to save until btnSelect
            ' has set gJobID.
            gJobID = 0
            ' dtTime is set to the current time, but in add mode the saved times come from the
            ' hour and minute combos, not from dtTime.
            dtTime.Value = Now
        End If

    End Sub
    ''' <summary>
    ''' Lists active contacts whose company has the type "Employer", shown as "Last, First" and
    ''' sorted by that text. ContactID is the value, which btnSave copies into gContactID.
    ''' </summary>
    Private Sub PopulateEmployerCombo()

        Dim strSQL As String
        Dim dsSource As DataSet
        strSQL = "SELECT xContacts.ContactID, xContacts.ContactLastName + N', ' + xContacts.ContactFirstName AS Name " & _
                    "FROM xContacts INNER JOIN " & _
                   "xCompanies ON xContacts.CompanyID = xCompanies.CompanyID INNER JOIN " & _
                   "xCompanyTypes ON xCompanies.CompanyTypeID = xCompanyTypes.CompanyTypeID " & _
              "WHERE (xCompanyTypes.CompanyTypeName = N'Employer') AND (xContacts.ContactIsActive = 1) " & _
              "ORDER BY Name"
        dsSource = returnSQLDataset(strSQL, "xContacts", "")
        cmbEmployer.DataSource = dsSource
        cmbEmployer.ValueMember = "ContactID"
        cmbEmployer.DisplayMember = "Name"
        cmbEmployer.DataBind()

    End Sub
    Private Sub cmbEmployer_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbEmployer.InitializeLayout
        cmbEmployer.DisplayLayout.BorderStyle = CType(11, Infragistics.Win.UIElementBorderStyle)
        With Me.cmbEmployer.DisplayLayout.Bands(0)
            ' The ID column is hidden so the dropdown shows only the name, while Value still
            ' returns ContactID.
            .Columns("ContactID").Hidden = True
            .Columns("Name").Width = 290
            .Columns("Name").Header.Caption = "Name"
        End With
    End Sub
    ''' <summary>
    ''' Builds the list of actions for cmbAction. Add mode gets three short names from an in-memory
    ''' table, and edit mode gets the full descriptions from tTransactionTypes. Both sources use the
    ''' column name TransactionTypeDescription, so the same ValueMember and
    ''' cmbAction_InitializeLayout work for either.
    ''' </summary>
    Private Sub PopulateCombo()

        Dim dsList As New System.Data.DataSet
        Dim dsList1 As New System.Data.DataSet
        Dim dtTransactionTypes As New System.Data.DataTable
        Dim drTransactionTypes As System.Data.DataRow
        Dim dcTransactionTypes As System.Data.DataColumn

        dcTransactionTypes = New System.Data.DataColumn("TransactionTypeDescription", System.Type.GetType("System.String"))
        dtTransactionTypes.Columns.Add(dcTransactionTypes)

        drTransactionTypes = dtTransactionTypes.NewRow
        drTransactionTypes.Item("TransactionTypeDescription") = "Shift"
        dtTransactionTypes.Rows.Add(drTransactionTypes)

        drTransactionTypes = dtTransactionTypes.NewRow
        drTransactionTypes.Item("TransactionTypeDescription") = "Break"
        dtTransactionTypes.Rows.Add(drTransactionTypes)

        drTransactionTypes = dtTransactionTypes.NewRow
        drTransactionTypes.Item("TransactionTypeDescription") = "Job"
        dtTransactionTypes.Rows.Add(drTransactionTypes)

        dsList.Tables.Add(dtTransactionTypes)

        Dim strSQL As String
        Dim dsSource As DataSet
        strSQL = "SELECT TransactionTypeDescription " & _
                 "FROM tTransactionTypes"
        ' The database query runs in both modes, although add mode binds only the in-memory list.
        dsSource = returnSQLDataset(strSQL, "tTransactionTypes", "")

        ' gTransactionID is tested against Guid.Empty, the same test that btnSave uses, so the
        ' bound list always matches the Case strings btnSave expects. Any binding error is
        ' swallowed and leaves the combo as it was.
        Try
            If gTransactionID <> Guid.Empty Then
                cmbAction.DataSource = dsSource
                cmbAction.ValueMember = "TransactionTypeDescription"
                cmbAction.DisplayMember = "TransactionTypeDescription"
                cmbAction.DataBind()
            Else
                cmbAction.DataSource = dsList
                cmbAction.ValueMember = "TransactionTypeDescription"
                cmbAction.DisplayMember = "TransactionTypeDescription"
                cmbAction.DataBind()
            End If
        Catch ex As Exception

        End Try


    End Sub
    Private Sub cmbAction_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbAction.InitializeLayout
        Me.cmbAction.DisplayLayout.BorderStyle = CType(11, Infragistics.Win.UIElementBorderStyle)

        With Me.cmbAction.DisplayLayout.Bands(0)
            ' The column name set here must exist in whichever list PopulateCombo bound.
            .Columns("TransactionTypeDescription").Width = 290
            .Columns("TransactionTypeDescription").Header.Caption = "Action"
        End With
    End Sub
    ''' <summary>
    ''' Choosing "Job" leaves cmbJob disabled and enables btnSelect, so a job can only be chosen
    ''' through the frmJobSelect dialog. The placeholder text shows until btnSave finds a gJobID.
    ''' This handler compares against the short add-mode name only.
    ''' </summary>
    Private Sub cmbAction_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAction.ValueChanged
        If cmbAction.Value = "Job" Then
            cmbJob.Enabled = False
            btnSelect.Enabled = True
            cmbJob.Text = "Select Job"
        End If
    End Sub
    ''' <summary>
    ''' Fills both hour combos from one DataSet with 25 rows, "00" through "24". Rows 0 to 9 get a
    ''' leading zero, so 8 becomes "08", which matches the "08" and "17" defaults in the Load
    ''' handler and the "HH" format in PopulateForm.
    ''' </summary>
    Private Sub PopulateHoursCombo()

        Dim dsList As New System.Data.DataSet
        Dim dtHours As New System.Data.DataTable()
        Dim drHours As System.Data.DataRow
        Dim dcHours As System.Data.DataColumn

        dcHours = New System.Data.DataColumn("Hours", System.Type.GetType("System.String"))
        dtHours.Columns.Add(dcHours)

        For row As Integer = 0 To 24
            drHours = dtHours.NewRow
            If row <= 9 Then
                drHours.Item("Hours") = "0" & row
            Else
                ' Values of 10 and above need no padding. The integer is stored as text because
                ' the column type is String.
                drHours.Item("Hours") = row
            End If
            dtHours.Rows.Add(drHours)
        Next

        dsList.Tables.Add(dtHours)

        cmbHours.DataSource = dsList
        cmbHours.ValueMember = "Hours"
        cmbHours.DisplayMember = "Hours"
        cmbHours.DataBind()

        cmbHoursEnd.DataSource = dsList
        cmbHoursEnd.ValueMember = "Hours"
        cmbHoursEnd.DisplayMember = "Hours"
        cmbHoursEnd.DataBind()
    End Sub
    ''' <summary>
    ''' Same pattern as PopulateHoursCombo, with 60 rows from "00" to "59" shared by the start and
    ''' end minute combos.
    ''' </summary>
    Private Sub PopulateMinutesCombo()

        Dim dsList As New System.Data.DataSet
        Dim dtMinutes As New System.Data.DataTable()
        Dim drMinutes As System.Data.DataRow
        Dim dcMinutes As System.Data.DataColumn

        dcMinutes = New System.Data.DataColumn("Minutes", System.Type.GetType("System.String"))
        dtMinutes.Columns.Add(dcMinutes)

        For row As Integer = 0 To 59
            drMinutes = dtMinutes.NewRow
            If row <= 9 Then
                drMinutes.Item("Minutes") = "0" & row
            Else
                drMinutes.Item("Minutes") = row
            End If
            dtMinutes.Rows.Add(drMinutes)
        Next

        dsList.Tables.Add(dtMinutes)

        cmbMinutes.DataSource = dsList
        cmbMinutes.ValueMember = "Minutes"
        cmbMinutes.DisplayMember = "Minutes"
        cmbMinutes.DataBind()

        cmbMinsEnd.DataSource = dsList
        cmbMinsEnd.ValueMember = "Minutes"
        cmbMinsEnd.DisplayMember = "Minutes"
        cmbMinsEnd.DataBind()

    End Sub
    ''' <summary>
    ''' Loads active jobs ordered by company name, job date and job number. JobID is the value and
    ''' JobNumber is the text shown, so setting cmbJob.Value to gJobID elsewhere displays that job's
    ''' number. Query or binding errors are swallowed, leaving the combo empty.
    ''' </summary>
    Private Sub PopulateJobCombo()

        Dim strSQL As String
        Dim dsSource As DataSet
        Dim intOffset As Integer = 0
        Try
            strSQL = "SELECT tJobs.JobID, xCompanies.CompanyName, tJobs.JobNumber, tJobs.JobCode, tJobs.JobDescription, " & _
                        "tJobs.JobDate, tJobs.JobIsActive, tJobs.CompanyID, tJobs.JobIsComplete, " & _
                     "tJobs.JobCompeteDate FROM tJobs LEFT OUTER JOIN " & _
                     "xCompanies ON tJobs.CompanyID = xCompanies.CompanyID " & _
                     "WHERE (tJobs.JobIsActive = 1) " & _
                     "ORDER BY xCompanies.CompanyName, tJobs.JobDate, tJobs.JobNumber"
            dsSource = returnSQLDataset(strSQL, "tJobs", "")
            cmbJob.DataSource = dsSource
            cmbJob.ValueMember = "JobID"
            cmbJob.DisplayMember = "JobNumber"
            cmbJob.DataBind()
        Catch ex As Exception

        End Try


    End Sub

#End Region

#Region "Event Handlers"

    Private Sub frmTransactionUserAddEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The defaults suggest an 08:00 to 17:00 day. PopulateForm runs afterwards and overrides
        ' them for an existing record.
        dtDate.Value = Now
        cmbHours.Value = "08"
        cmbMinutes.Value = "00"
        cmbHoursEnd.Value = "17"
        cmbMinsEnd.Value = "00"

        ' All combos are bound before PopulateForm, because PopulateForm selects items by value
        ' and those items must already be in the lists.
        PopulateCombo()
        PopulateHoursCombo()
        PopulateMinutesCombo()
        PopulateEmployerCombo()
        PopulateJobCombo()
        PopulateForm()

        ' These are disabled after PopulateForm, so job selection starts off even when an existing
        ' job record is opened. Only choosing "Job" in cmbAction turns btnSelect on.
        cmbJob.Enabled = False
        btnSelect.Enabled = False

    End Sub
    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click

        Dim oAttenSystem As New clsTimeAndattendanceSystem
        Try
            If cmbAction.Value Is Nothing Then
                MessageBox.Show("You have not select an action. Please select an action", "Data Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            If cmbEmployer.Value Is Nothing Then
                MessageBox.Show("You have not select an employee. Please select an employee", "Data Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            Else
                ' The chosen employee is copied into the global gContactID, which every
                ' SaveTransactionRecord call below receives.
                gContactID = cmbEmployer.Value
            End If

            ' Builds a "dd/MM/yyyy HH:mm:ss" string from the date and time pickers and converts it
            ' implicitly to Date. That conversion parses the text with the current culture. Every
            ' branch below rebuilds this value from the combo times before saving.
            Dim StartTransactionDate As Date = Format(dtDate.Value, "dd/MM/yyyy") & " " & Format(dtTime.Value, "HH:mm:ss")
            Dim TypeID As Long
            Dim EndTypeID As Long
            Dim SQLTime As String
            Dim strSQL As String
            Dim intResult As Long

            ' Edit mode rewrites the one existing row. Add mode inserts a start record and an end
            ' record.
            If gTransactionID <> Guid.Empty Then
                ' Edit mode matches the full type names because PopulateCombo binds cmbAction to
                ' tTransactionTypes descriptions when gTransactionID is set. Add mode instead matches
                ' the short names "Shift", "Break" and "Job" from the in-memory list. The Case
                ' strings must match whichever list is bound.
                Select Case cmbAction.Value
                    ' Start types take their time from cmbHours and cmbMinutes, and end types from
                    ' cmbHoursEnd and cmbMinsEnd. This mirrors which pair PopulateForm left
                    ' enabled.
                    Case "Start Shift"
                        TypeID = oAttenSystem.TransactionTypeGetID("Start Shift")
                        SQLTime = cmbHours.Value & ":" & cmbMinutes.Value

                    Case "End Shift"
                        TypeID = oAttenSystem.TransactionTypeGetID("End Shift")
                        SQLTime = cmbHoursEnd.Value & ":" & cmbMinsEnd.Value

                    Case "Start Break"
                        TypeID = oAttenSystem.TransactionTypeGetID("Start Break")
                        SQLTime = cmbHours.Value & ":" & cmbMinutes.Value

                    Case "End Break"
                        TypeID = oAttenSystem.TransactionTypeGetID("End Break")
                        SQLTime = cmbHoursEnd.Value & ":" & cmbMinsEnd.Value

                    ' Job edits also move the time stored on the job link, so the link keeps the
                    ' same time as the transaction.
                    Case "Start Job"
                        TypeID = oAttenSystem.TransactionTypeGetID("Start Job")
                        SQLTime = cmbHours.Value & ":" & cmbMinutes.Value
                        ' SQLTime "09:05" goes through CDate and is formatted as "09:05:00", then
                        ' appended to the date part. The same step is used at every save.
                        StartTransactionDate = Format(dtDate.Value, "dd/MM/yyyy") & " " & Format(CDate(SQLTime), "HH:mm:ss")

                        JobTransactionLinkUpdate(gTransactionID, StartTransactionDate)
                    Case "End Job"
                        TypeID = oAttenSystem.TransactionTypeGetID("End Job")
                        SQLTime = cmbHoursEnd.Value & ":" & cmbMinsEnd.Value
                        StartTransactionDate = Format(dtDate.Value, "dd/MM/yyyy") & " " & Format(CDate(SQLTime), "HH:mm:ss")

                        JobTransactionLinkUpdate(gTransactionID, StartTransactionDate)

                End Select

                ' Rebuilt after the Select so every matched case saves the time from its combos,
                ' whatever the Start Job or End Job case computed.
                StartTransactionDate = Format(dtDate.Value, "dd/MM/yyyy") & " " & Format(CDate(SQLTime), "HH:mm:ss")

                ' The new time is written as "yyyy-MM-dd HH:mm:ss" with CONVERT style 102.
                ' TransactionDate gets the moment of the edit, and the comment marks the row as
                ' edited.
                strSQL = "UPDATE tTransactions SET " & _
                            "TransactionDateTime = CONVERT(DATETIME, '" & Format(StartTransactionDate, "yyyy-MM-dd HH:mm:ss") & "', 102), " & _
                            "TransactionTypeID = " & TypeID & ", " & _
                            "TransactionIsActive = 1, " & _
                            "TransactionDate = CONVERT(DATETIME, '" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "', 102), " & _
                            "TransactionComment = 'Edit-data' " & _
                         "WHERE(TransactionID = '" & gTransactionID.ToString & "')"
                intResult = nonquerySQL(strSQL)
                ' The dialog closes only when exactly one row was updated. Any other count leaves
                ' it open with no message.
                If intResult = 1 Then
                    Me.Close()
                End If

            Else
                ' Each add-mode action saves a pair of records on the same dtDate: first the start
                ' at the start combos' time, then the end at the end combos' time. With the
                ' defaults, "Shift" saves Start_Shift at 08:00:00 and End_Shift at 17:00:00.
                Select Case cmbAction.Value
                    Case "Shift"
                        EndTypeID = oAttenSystem.TransactionTypeGetID("Start Shift")
                        SQLTime = cmbHours.Value & ":" & cmbMinutes.Value
                        StartTransactionDate = Format(dtDate.Value, "dd/MM/yyyy") & " " & Format(CDate(SQLTime), "HH:mm:ss")
                        ' The acAction value, not the looked-up type ID, tells
                        ' SaveTransactionRecord which type to store. The returned Guid identifies
                        ' the new record.
                        Dim intID As Guid = SaveTransactionRecord(gContactID, (StartTransactionDate), acAction.Start_Shift, 0)

                        TypeID = oAttenSystem.TransactionTypeGetID("End Shift")
                        SQLTime = cmbHoursEnd.Value & ":" & cmbMinsEnd.Value
                        StartTransactionDate = Format(dtDate.Value, "dd/MM/yyyy") & " " & Format(CDate(SQLTime), "HH:mm:ss")
                        Dim intEndID As Guid = SaveTransactionRecord(gContactID, (StartTransactionDate), acAction.End_Shift, 0)

                    Case "Break"
                        EndTypeID = oAttenSystem.TransactionTypeGetID("Start Break")
                        SQLTime = cmbHours.Value & ":" & cmbMinutes.Value
                        StartTransactionDate = Format(dtDate.Value, "dd/MM/yyyy") & " " & Format(CDate(SQLTime), "HH:mm:ss")
                        Dim intID As Guid = SaveTransactionRecord(gContactID, (StartTransactionDate), acAction.Start_Break, 0)

                        TypeID = oAttenSystem.TransactionTypeGetID("End Break")
                        SQLTime = cmbHoursEnd.Value & ":" & cmbMinsEnd.Value
                        StartTransactionDate = Format(dtDate.Value, "dd/MM/yyyy") & " " & Format(CDate(SQLTime), "HH:mm:ss")

                        Dim intEndID As Guid = SaveTransactionRecord(gContactID, (StartTransactionDate), acAction.End_Break, 0)

                    Case "Job"
                        ' The job is checked before anything is saved, so a missing job leaves no
                        ' half-saved pair.
                        If gJobID = 0 Then
                            MessageBox.Show("You have not select a job. Please select a job", "Data Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If
                        EndTypeID = oAttenSystem.TransactionTypeGetID("Start Job")
                        SQLTime = cmbHours.Value & ":" & cmbMinutes.Value
                        StartTransactionDate = Format(dtDate.Value, "dd/MM/yyyy") & " " & Format(CDate(SQLTime), "HH:mm:ss")

                        Dim intID As Guid = SaveTransactionRecord(gContactID, (StartTransactionDate), acAction.Start_Job, 0)
                        ' Both the start record and the end record are linked to the same gJobID.
                        ' gJobID is set through btnSelect or read back in PopulateForm; a new
                        ' record starts with none.
                        Call SaveJobTransactionLink(gJobID, intID, StartTransactionDate)

                        TypeID = oAttenSystem.TransactionTypeGetID("End Job")
                        SQLTime = cmbHoursEnd.Value & ":" & cmbMinsEnd.Value
                        StartTransactionDate = Format(dtDate.Value, "dd/MM/yyyy") & " " & Format(CDate(SQLTime), "HH:mm:ss")

                        Dim intEndID As Guid = SaveTransactionRecord(gContactID, (StartTransactionDate), acAction.End_Job, 0)
                        ' The end record is linked to the same job with the end time, so either
                        ' record leads back to the job in PopulateForm.
                        Call SaveJobTransactionLink(gJobID, intEndID, StartTransactionDate)

                    ' An action matching none of the names saves nothing, but the dialog still
                    ' closes below.
                    Case Else

                End Select
                ' Add mode closes after the saves without checking the Guids they return.
                Me.Close()

            End If

        Catch ex As Exception
            ' Any exception keeps the dialog open. The start and end records are separate calls,
            ' so an exception after the first save leaves that first record in place.
            MessageBox.Show("frmTransactionAddEdit (btnSave_Click) - " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub

    Private Sub btnKeyboard_Click(sender As System.Object, e As System.EventArgs) Handles btnKeyboard.Click

        ' The global is cleared first so that a result left by an earlier keypad or job dialog,
        ' which share gKeyBoardResult, is not applied to a time.
        gKeyBoardResult = ""
        Dim KeyBoard As New frmNumericKeyBoard("Enter Contact Code")
        KeyBoard.ShowDialog()
        ' A keypad closed with nothing entered changes no time, as the job list's empty result
        ' keeps the job.
        If String.IsNullOrEmpty(gKeyBoardResult) Then Exit Sub

        ' Entry is applied only when exactly one flag is set, which is the time combo focused
        ' last. With no flag set, the keypad result is ignored.
        If blnHours = True And blnMins = False And blnHoursEnd = False And blnMinsEnd = False Then
            ' Hours up to 24 are accepted, matching the 00–24 list. The text is assigned as typed,
            ' so "8" is set as "8" rather than "08". An out-of-range value leaves the flags set,
            ' so the keypad can be used again for the same field.
            If CInt(gKeyBoardResult) <= 24 Then
                cmbHours.Value = gKeyBoardResult
                blnHours = False
                blnMins = False
                blnHoursEnd = False
                blnMinsEnd = False
            Else
                MessageBox.Show("Value entered for hours is invalid. Please enter a value 0-24.", "Error Invalid Value", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If

        ElseIf blnHours = False And blnMins = True And blnHoursEnd = False And blnMinsEnd = False Then
            ' Minutes are accepted up to 59, the last item in the minutes list.
            If CInt(gKeyBoardResult) <= 59 Then
                cmbMinutes.Value = gKeyBoardResult
                blnHours = False
                blnMins = False
                blnHoursEnd = False
                blnMinsEnd = False
            Else
                MessageBox.Show("Value entered for minutes is invalid. Please enter a value 0-59.", "Error Invalid Value", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If

        ElseIf blnHours = False And blnMins = False And blnHoursEnd = True And blnMinsEnd = False Then
            ' Same rule as for the start hour, applied to the end hour.
            If CInt(gKeyBoardResult) <= 24 Then
                cmbHoursEnd.Value = gKeyBoardResult
                blnHours = False
                blnMins = False
                blnHoursEnd = False
                blnMinsEnd = False
            Else
                MessageBox.Show("Value entered for hours is invalid. Please enter a value 0-24.", "Error Invalid Value", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If

        ElseIf blnHours = False And blnMins = False And blnHoursEnd = False And blnMinsEnd = True Then
            ' Same rule as for the start minutes, applied to the end minutes.
            If CInt(gKeyBoardResult) <= 59 Then
                cmbMinsEnd.Value = gKeyBoardResult
                blnHours = False
                blnMins = False
                blnHoursEnd = False
                blnMinsEnd = False
            Else
                MessageBox.Show("Value entered for minutes is invalid. Please enter a value 0-59.", "Error Invalid Value", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If

        End If

    End Sub
    ''' <summary>
    ''' Focusing a time combo makes it the keypad's target by setting only its own flag.
    ''' </summary>
    Private Sub cmbHours_GotFocus(sender As Object, e As System.EventArgs) Handles cmbHours.GotFocus
        blnHours = True
        blnMins = False
        blnHoursEnd = False
        blnMinsEnd = False

    End Sub
    Private Sub cmbMinutes_GotFocus(sender As Object, e As System.EventArgs) Handles cmbMinutes.GotFocus
        blnHours = False
        blnMins = True
        blnHoursEnd = False
        blnMinsEnd = False

    End Sub
    Private Sub cmbHoursEnd_GotFocus(sender As Object, e As System.EventArgs) Handles cmbHoursEnd.GotFocus
        blnHours = False
        blnMins = False
        blnHoursEnd = True
        blnMinsEnd = False

    End Sub
    Private Sub cmbMinsEnd_GotFocus(sender As Object, e As System.EventArgs) Handles cmbMinsEnd.GotFocus
        blnHours = False
        blnMins = False
        blnHoursEnd = False
        blnMinsEnd = True

    End Sub
    Private Sub btnSelect_Click(sender As System.Object, e As System.EventArgs) Handles btnSelect.Click

        ' frmJobSelect returns its choice through the global gKeyBoardResult, not through a
        ' property of the dialog.
        Dim JobSelect As New frmJobSelect
        JobSelect.ShowDialog()
        If Not String.IsNullOrEmpty(gKeyBoardResult) Then
            ' The text result is converted implicitly to gJobID. btnSave then uses this value to
            ' link both job records.
            gJobID = gKeyBoardResult
            ' JobID is cmbJob's ValueMember, so this displays the chosen job's number.
            cmbJob.Value = gJobID
        End If

    End Sub
#End Region

End Class
