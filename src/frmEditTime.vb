' Implements a time-record editing screen: the user picks a day, an action type and, for
' job-related actions, an open job, then searches for matching transactions, ticks rows and passes
' them to a transaction editor. On load the form fills both combos before the first grid query,
' because PopulateDataGrid reads cmbAction.Text and, for job actions, cmbJob. The "Select..." text
' with a Nothing value marks the state where no job is chosen; cmbAction_ValueChanged sets it, and
' both PopulateDataGrid and btnEdit_Click check for it. A Boolean "Selected" column is added to
' each loaded result so rows can be ticked, and the grid is reloaded after every edit or
' select-all action.
Imports Infragistics.Win.UltraWinGrid
Public Class frmEditTime
    Dim FormParent As Form = Nothing
    Dim frm As Form

    Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Keeps the supplied form in FormParent; the parameterless constructor leaves FormParent as
    ''' Nothing.
    ''' </summary>
    Sub New(ByVal frm As Form)
        MyBase.New()
        InitializeComponent()
        FormParent = frm
    End Sub

    Private Sub PopulateCombo()
        Try
            Dim strSQL As String
            Dim ds As DataSet
            ' Loads every transaction type; ID is the bound value and the description is what the
            ' user sees and what PopulateDataGrid matches on.
            strSQL = "SELECT TransactionTypeID, TransactionTypeDescription FROM tTransactionTypes"
            ds = returnSQLDataset(strSQL, "tTransactionTypes", "")
            cmbAction.DataSource = ds
            cmbAction.ValueMember = "TransactionTypeID"
            cmbAction.DisplayMember = "TransactionTypeDescription"
            cmbAction.DataBind()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs when the combo binds its data, so the column names here must match the columns returned
    ''' by PopulateCombo's query.
    ''' </summary>
    Private Sub cmbAction_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbAction.InitializeLayout
        cmbAction.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1Etched
        ' get the reference to the band which is to be modified
        cmbAction.DisplayLayout.Bands(0).Columns("TransactionTypeID").Hidden = True
        cmbAction.DisplayLayout.Bands(0).Columns("TransactionTypeDescription").Width = 290
        cmbAction.DisplayLayout.Bands(0).Columns("TransactionTypeDescription").Header.Caption = "Action"
    End Sub

    Private Sub cmbAction_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAction.ValueChanged
        ' InStr is 1-based and returns 0 when there is no match, so an action such as "Job Start"
        ' gives 1 and enables the job combo, while "Break" gives 0.
        If InStr(cmbAction.Text, "Job") >= 1 Then
            cmbJob.Enabled = True
        Else
            cmbJob.Enabled = False
            ' Clearing the value and restoring "Select..." puts the job combo back into the no-job
            ' state that the search and edit handlers test for.
            cmbJob.Value = Nothing
            cmbJob.Text = "Select..."
        End If
    End Sub

    Private Sub PopulateJobCombo()
        Try
            Dim strSQL As String
            Dim ds As DataSet
            Dim intjobID As Integer = 0
            ' Only active, incomplete jobs are listed, ordered by job number; JobID is the value
            ' later passed to the job filter and to the editor.
            strSQL = "SELECT tJobs.JobID, xCompanies.CompanyName, tJobs.JobNumber, tJobs.JobCode, tJobs.JobDescription, tJobs.JobDate, tJobs.JobIsActive, tJobs.CompanyID, tJobs.JobIsComplete, tJobs.JobCompeteDate FROM tJobs LEFT OUTER JOIN xCompanies ON tJobs.CompanyID = xCompanies.CompanyID WHERE (tJobs.JobIsActive = 1) AND (tJobs.JobIsComplete = 0) ORDER BY tJobs.JobNumber"
            ds = returnSQLDataset(strSQL, "tJobs", "")
            cmbJob.DataSource = ds
            cmbJob.ValueMember = "JobID"
            cmbJob.DisplayMember = "JobNumber"
            cmbJob.DataBind()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Hides every column except JobNumber and JobDescription, so the drop-down shows only those
    ''' two.
    ''' </summary>
    Private Sub cmbJob_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbJob.InitializeLayout
        cmbJob.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1Etched
        ' get the reference to the band which is to be modified
        cmbJob.DisplayLayout.Bands(0).Columns("JobID").Hidden = True
        cmbJob.DisplayLayout.Bands(0).Columns("JobNumber").Width = 150
        cmbJob.DisplayLayout.Bands(0).Columns("JobNumber").Header.Caption = "Job Number"
        cmbJob.DisplayLayout.Bands(0).Columns("JobDescription").Width = 350
        cmbJob.DisplayLayout.Bands(0).Columns("JobDescription").Header.Caption = "Description"
        cmbJob.DisplayLayout.Bands(0).Columns("CompanyName").Hidden = True
        cmbJob.DisplayLayout.Bands(0).Columns("JobCode").Hidden = True
        cmbJob.DisplayLayout.Bands(0).Columns("JobDate").Hidden = True
        cmbJob.DisplayLayout.Bands(0).Columns("JobIsActive").Hidden = True
        cmbJob.DisplayLayout.Bands(0).Columns("CompanyID").Hidden = True
        cmbJob.DisplayLayout.Bands(0).Columns("JobIsComplete").Hidden = True
        cmbJob.DisplayLayout.Bands(0).Columns("JobCompeteDate").Hidden = True
    End Sub

    ''' <summary>
    ''' blnselect becomes the starting tick state of every loaded row, which is how Select All and
    ''' Deselect All work: they run the query again rather than changing cells.
    ''' </summary>
    Private Sub PopulateDataGrid(ByVal blnselect As Boolean)
        Try
            Dim strSQL As String
            ' Non-job actions query transactions for the chosen day without joining jobs; job
            ' actions take the Else branch and also filter on the selected JobID.
            If InStr(cmbAction.Text, "Job") = 0 Then
                ' The day is covered from 00:00:00 to 23:59:59 using a yyyy-MM-dd string, so the
                ' filter does not depend on the local date format; apostrophes in the action text
                ' are doubled so they stay inside the SQL literal, and LIKE without wildcards
                ' matches the whole description.
                strSQL = "SELECT tTransactions.TransactionID, tTransactionTypes.TransactionTypeDescription, tTransactions.TransactionDateTime, tTransactions.TransactionDateTime AS [TransactionTime], xContacts.ContactLastName, xContacts.ContactFirstName FROM tTransactions INNER JOIN tTransactionTypes ON tTransactions.TransactionTypeID = tTransactionTypes.TransactionTypeID INNER JOIN xContacts ON tTransactions.ContactID = xContacts.ContactID WHERE (tTransactions.TransactionDateTime BETWEEN CONVERT(DATETIME, '" & Format(DtDate.Value, "yyyy-MM-dd") & " 00:00:00', 102) AND CONVERT(DATETIME, '" & Format(DtDate.Value, "yyyy-MM-dd") & " 23:59:59', 102)) AND (tTransactionTypes.TransactionTypeDescription LIKE '" & Replace(cmbAction.Text, "'", "''") & "') ORDER BY tTransactions.TransactionDateTime"
            Else
                ' With no job chosen the search stops after the prompt, leaving the grid's
                ' existing rows in place.
                If cmbJob.Value = Nothing Or cmbJob.Text = "Select..." Then
                    Dim frm As New frmDialog("Select a job...", "Select a job to edit...", "OK", "", False)
                    frm.ShowDialog()
                    frm.Dispose()
                    Exit Sub
                Else
                    ' Adds joins through tlnkJobTransactions to tJobs and an extra "Job Number"
                    ' column; the filter uses Val, so a non-numeric job value becomes 0.
                    strSQL = "SELECT tTransactions.TransactionID, tTransactionTypes.TransactionTypeDescription, tTransactions.TransactionDateTime, tTransactions.TransactionDateTime AS [TransactionTime], xContacts.ContactLastName, xContacts.ContactFirstName, tJobs.JobNumber AS [Job Number]" & _
                    " FROM tTransactions INNER JOIN" & _
                             " tTransactionTypes ON tTransactions.TransactionTypeID = tTransactionTypes.TransactionTypeID INNER JOIN" & _
                              " xContacts ON tTransactions.ContactID = xContacts.ContactID INNER JOIN" & _
                       " tlnkJobTransactions ON tTransactions.TransactionID = tlnkJobTransactions.TransactionID INNER JOIN" & _
                      " tJobs ON tlnkJobTransactions.JobID = tJobs.JobID" & _
                      " WHERE " & _
                      "(tTransactions.TransactionDateTime BETWEEN " & _
                              "CONVERT(DATETIME, '" & Format(DtDate.Value, "yyyy-MM-dd") & " 00:00:00', 102)" & _
                      " AND CONVERT(DATETIME, '" & Format(DtDate.Value, "yyyy-MM-dd") & " 23:59:59', 102))" & _
                      " AND " & _
                              "(tTransactionTypes.TransactionTypeDescription LIKE '" & Replace(cmbAction.Text, "'", "''") & "') " & _
                      "AND (tJobs.JobID =" & Val(cmbJob.Value) & " ) " & _
                      "ORDER BY tTransactions.TransactionDateTime"
                End If
            End If
            If String.IsNullOrEmpty(strSQL) Then strSQL = "SELECT tTransactions.TransactionID, tTransactionTypes.TransactionTypeDescription, tTransactions.TransactionDateTime, tTransactions.TransactionDateTime AS [TransactionTime], xContacts.ContactLastName, xContacts.ContactFirstName FROM tTransactions INNER JOIN tTransactionTypes ON tTransactions.TransactionTypeID = tTransactionTypes.TransactionTypeID INNER JOIN xContacts ON tTransactions.ContactID = xContacts.ContactID WHERE (tTransactionTypes.TransactionTypeDescription LIKE 'abc') ORDER BY tTransactions.TransactionDateTime"
            Dim ds As DataSet
            ds = returnSQLDataset(strSQL, "tJobs", "")
            ' blnselect.GetType is System.Boolean, so the added column holds Booleans, which the
            ' grid shows as check boxes and btnEdit_Click reads back with CBool.
            ds.Tables(0).Columns.Add("Selected", blnselect.GetType)
            For Each dr As DataRow In ds.Tables(0).Rows
                dr.Item("Selected") = blnselect
            Next
            ' Binding a new DataSet fires dg_InitializeLayout, which expects the column names
            ' produced by the queries above.
            dg.DataSource = ds
            dg.DataBind()
        Catch ex As Exception
            ' On any failure the grid is emptied so stale rows from an earlier search cannot be
            ' edited by mistake.
            dg.DataSource = Nothing
            Dim frmMsg As New frmDialog("Search failed...", "The time records could not be loaded...", "OK", "", False)
            frmMsg.ShowDialog()
            frmMsg.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Only columns common to both queries are laid out here; the job query's "Job Number" column
    ''' keeps its default layout. TransactionDateTime is selected twice so one copy shows the date
    ''' and the other the time.
    ''' </summary>
    Private Sub dg_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dg.InitializeLayout
        dg.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1Etched
        ' get the reference to the band which is to be modified
        dg.DisplayLayout.Bands(0).Columns("TransactionID").Hidden = True
        dg.DisplayLayout.Bands(0).Columns("TransactionTypeDescription").Width = 150
        dg.DisplayLayout.Bands(0).Columns("TransactionTypeDescription").Header.Caption = "Action"
        dg.DisplayLayout.Bands(0).Columns("ContactLastName").Width = 250
        dg.DisplayLayout.Bands(0).Columns("ContactLastName").Header.Caption = "Last Name"
        dg.DisplayLayout.Bands(0).Columns("ContactFirstName").Width = 250
        dg.DisplayLayout.Bands(0).Columns("ContactFirstName").Header.Caption = "First Name"
        dg.DisplayLayout.Bands(0).Columns("TransactionDateTime").Width = 200
        dg.DisplayLayout.Bands(0).Columns("TransactionDateTime").Header.Caption = "Date"
        dg.DisplayLayout.Bands(0).Columns("TransactionDateTime").Format = "dd/MM/yyyy"
        dg.DisplayLayout.Bands(0).Columns("TransactionTime").Width = 120
        dg.DisplayLayout.Bands(0).Columns("TransactionTime").Header.Caption = "Time"
        dg.DisplayLayout.Bands(0).Columns("TransactionTime").Format = "HH:mm"
        dg.DisplayLayout.Bands(0).Columns("Selected").Width = 100
    End Sub

    Private Sub frmEditTime_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Edit Time"
        ' The picker is set to the current day before the first query, so the initial grid shows
        ' today's records.
        DtDate.Value = Now
        PopulateCombo()
        PopulateJobCombo()
        ' The job combo starts disabled until an action whose text contains "Job" is chosen.
        cmbJob.Enabled = False
        PopulateDataGrid(False)
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        PopulateDataGrid(False)
    End Sub

    Private Sub btnKeyboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Collects the ticked rows and opens the transaction editor for them, then reloads the grid
    ''' unticked so it reflects the edits.
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Dim blnValue As Boolean = False
        Dim frm As Form
        Dim strSerialNumbers As String = ""
        ' Builds a ";;"-separated list of the ticked TransactionIDs; for example rows with IDs 12,
        ' 15 and 20 give "12;;15;;20". blnValue records whether at least one row was ticked.
        For i As Integer = 0 To dg.Rows.Count - 1
            If CBool(dg.Rows(i).Cells.Item("Selected").Value) = True Then
                If String.IsNullOrEmpty(strSerialNumbers) Then
                    strSerialNumbers = dg.Rows(i).Cells.Item("TransactionID").Value.ToString
                Else
                    strSerialNumbers &= ";;" & dg.Rows(i).Cells.Item("TransactionID").Value.ToString
                End If
                blnValue = True
            End If
        Next
        Try
            ' Nothing happens when no row is ticked.
            If blnValue = True Then 'opens up transaction edit form to get new job id to assign
                'check if current combo value -> item from select combo and actual new job number combo one
                If cmbJob.Value = Nothing Or cmbJob.Text = "Select..." Then
                    ' With no job chosen the editor receives 0 as the job ID; otherwise it
                    ' receives the selected JobID, along with the action's ID and text and the
                    ' picked date.
                    frm = New frmTransactionEdit(strSerialNumbers, CDec(cmbAction.Value), CDate(DtDate.Value), 0D, cmbAction.Text)
                Else
                    frm = New frmTransactionEdit(strSerialNumbers, CDec(cmbAction.Value), CDate(DtDate.Value), CDec(cmbJob.Value), cmbAction.Text)
                End If
                frm.ShowDialog()
                frm.Dispose()
                ' Reloading with False clears all ticks and picks up any changes made in the
                ' editor.
                PopulateDataGrid(False)
            End If
        Catch ex As Exception
            ' Any failure while building or showing the editor, such as a conversion error in CDec
            ' or CDate, lands here.
            Dim frmMsg As New frmDialog("Edit failed...", "The transaction editor could not be opened...", "OK", "", False)
            frmMsg.ShowDialog()
            frmMsg.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Re-runs the current search with every row ticked, so any ticks set by hand before this are
    ''' replaced.
    ''' </summary>
    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        PopulateDataGrid(True)
    End Sub

    ''' <summary>
    ''' Re-runs the current search with every row unticked.
    ''' </summary>
    Private Sub btnDeselectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeselectAll.Click
        PopulateDataGrid(False)
    End Sub

    ''' <summary>
    ''' Opens the time sheet entry form modally and disposes it when it closes; the grid is not
    ''' refreshed afterwards.
    ''' </summary>
    Private Sub btnTimeSheet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTimeSheet.Click
        Dim frm As Form
        frm = New frmTimeSheetEnter()
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub btnViewTimeSheet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewTimeSheet.Click
        Dim frm As Form
        ' The viewer is opened for the date currently in the picker.
        frm = New frmViewTimeSheet(CDate(DtDate.Value))
        frm.ShowDialog()
        frm.Dispose()
    End Sub

End Class
