Imports System.Data.SqlClient

''' <summary>
''' Changes the clockings ticked on frmEditTime, all of one action and one date: their action, their
''' time (when Change is ticked) and, for job actions, their job. The time sheets of the contacts
''' concerned are reconciled afterwards.
''' </summary>
Public Class frmTransactionEdit

    ''' <summary>
    ''' IDs from the constructor's ";;" string, each parsed as a Guid on load and on save; element 0
    ''' supplies the time shown when the form opens.
    ''' </summary>
    Private m_strTransactionIDs() As String
    ''' <summary>
    ''' Only preselects cmbAction on load; the action saved is whatever cmbAction holds at save
    ''' time.
    ''' </summary>
    Private m_decActionTypeID As Decimal
    ''' <summary>
    ''' Gives the date part of any new clocking time and the date passed to reconciliation; its time
    ''' of day is dropped.
    ''' </summary>
    Private m_dtDate As Date
    Private m_decJobID As Decimal

    ''' <summary>
    ''' strTransactionIDs holds the TransactionIDs joined by ";;"; a decJobID of 0 means no job.
    ''' </summary>
    Public Sub New(ByVal strTransactionIDs As String, ByVal decActionTypeID As Decimal, ByVal dtDate As Date, ByVal decJobID As Decimal, ByVal strActionText As String)

        InitializeComponent()

        ' For example "A;;B" becomes the two IDs "A" and "B".
        m_strTransactionIDs = Split(strTransactionIDs, ";;")
        m_decActionTypeID = decActionTypeID
        m_dtDate = dtDate
        m_decJobID = decJobID
        ' The caption shows the action text and the date in day/month/year order.
        Me.Text = "Edit " & strActionText & " - " & Format(dtDate, "dd/MM/yyyy")

    End Sub

    Private Sub PopulateCombos()
        ' With no filter or ORDER BY, every transaction type is offered in the order the database
        ' returns it.
        cmbAction.DataSource = returnSQLDataset("SELECT TransactionTypeID, TransactionTypeDescription FROM tTransactionTypes", "tTransactionTypes", "")
        cmbAction.ValueMember = "TransactionTypeID"
        cmbAction.DisplayMember = "TransactionTypeDescription"
        cmbAction.DataBind()
        cmbJob.DataSource = returnSQLDataset("SELECT JobID, JobNumber, JobDescription FROM tJobs WHERE (JobIsActive = 1) AND (JobIsComplete = 0) ORDER BY JobNumber", "tJobs", "")
        cmbJob.ValueMember = "JobID"
        cmbJob.DisplayMember = "JobNumber"
        cmbJob.DataBind()
    End Sub

    Private Sub cmbAction_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbAction.InitializeLayout
        ' Columns are found by name, so these names must match the columns selected in
        ' PopulateCombos.
        cmbAction.DisplayLayout.Bands(0).Columns("TransactionTypeID").Hidden = True
        cmbAction.DisplayLayout.Bands(0).Columns("TransactionTypeDescription").Width = 290
        cmbAction.DisplayLayout.Bands(0).Columns("TransactionTypeDescription").Header.Caption = "Action"
    End Sub

    Private Sub cmbJob_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbJob.InitializeLayout
        cmbJob.DisplayLayout.Bands(0).Columns("JobID").Hidden = True
        cmbJob.DisplayLayout.Bands(0).Columns("JobNumber").Width = 150
        cmbJob.DisplayLayout.Bands(0).Columns("JobNumber").Header.Caption = "Job Number"
        cmbJob.DisplayLayout.Bands(0).Columns("JobDescription").Width = 350
        cmbJob.DisplayLayout.Bands(0).Columns("JobDescription").Header.Caption = "Description"
    End Sub

    ''' <summary>
    ''' Only job actions carry a job.
    ''' </summary>
    Private Sub cmbAction_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAction.ValueChanged
        ' InStr is 1-based and returns 0 when the text is absent, so "Start Job" enables the job
        ' combo and "Start Shift" disables it.
        cmbJob.Enabled = InStr(cmbAction.Text, "Job") >= 1
    End Sub

    Private Sub chkTime_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTime.CheckedChanged
        ' chkTime also decides whether SaveTransactions sends a new time at all.
        dtTime.Enabled = chkTime.Checked
    End Sub

    Private Sub SaveTransactions()
        ' Collects each contact once, so a contact owning several edited clockings is reconciled
        ' only once.
        Dim lstContactIDs As New List(Of Long)
        ' Built before the loop, so every clocking gets the same time: the date at 00:00 plus
        ' 14:30 on dtTime gives that date at 14:30.
        Dim dtTransaction As Date = m_dtDate.Date + dtTime.Value.TimeOfDay
        Try
            For Each strID As String In m_strTransactionIDs
                ' A malformed ID throws here and is caught below; clockings updated earlier in the
                ' loop keep their changes.
                Dim guidID As New Guid(strID)
                Dim lstParams As New List(Of SqlParameter)
                lstParams.Add(New SqlParameter("@TransactionTypeID", CDec(cmbAction.Value)))
                ' @TransactionDate stamps the edit with the current time; the clocking's own time
                ' is @TransactionDateTime.
                lstParams.Add(New SqlParameter("@TransactionDate", Now))
                lstParams.Add(New SqlParameter("@TransactionComment", "Edit-data"))
                ' The time parameter is sent only when Change is ticked.
                If chkTime.Checked Then lstParams.Add(New SqlParameter("@TransactionDateTime", dtTransaction))
                clstTransactions.Update(guidID, lstParams.ToArray)
                ' Reread after the update, so the link gets the clocking's current time and
                ' ContactID is known for reconciliation.
                Dim drTransaction As DataRow = clstTransactions.GetRecord(guidID).Tables(0).Rows(0)

                ' A job action with no job chosen leaves any existing link untouched.
                If cmbJob.Enabled AndAlso cmbJob.Value IsNot Nothing Then
                    ' Nothing here means the clocking has no job link yet, so one is created.
                    Dim drLink As DataRow = New clstlnkJobTransactions().GetDataRow(New SqlParameter("@TransactionID", guidID))
                    If drLink Is Nothing Then
                        SaveJobTransactionLink(CLng(cmbJob.Value), guidID, drTransaction("TransactionDateTime"))
                    Else
                        ' An existing link is moved to the chosen job, and its date follows the
                        ' clocking's time.
                        Call New clstlnkJobTransactions().Update(drLink("lnkJobTransactionID"), New SqlParameter("@JobID", CDec(cmbJob.Value)), _
                                                                 New SqlParameter("@lnkJobTransactionDate", drTransaction("TransactionDateTime")))
                    End If
                End If

                Dim lngContactID As Long = CLng(drTransaction("ContactID"))
                If Not lstContactIDs.Contains(lngContactID) Then lstContactIDs.Add(lngContactID)
            Next

            ' Reconciliation runs only after every clocking is updated, once per contact, for
            ' m_dtDate.
            Dim oAttenSystem As New clsTimeAndattendanceSystem
            For Each lngContactID As Long In lstContactIDs
                oAttenSystem.ReconcileTransactions(lngContactID, Format(m_dtDate, "dd/MM/yyyy"))
            Next
            ' Reached only when every step succeeded; on an exception the form stays open and
            ' shows the message.
            Me.Close()
        Catch ex As Exception
            MessageBox.Show("frmTransactionEdit (SaveTransactions) - " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' One clocking opens with its own time to change; several keep their times unless Change is
    ''' ticked.
    ''' </summary>
    Private Sub frmTransactionEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopulateCombos()
        cmbAction.Value = m_decActionTypeID
        ' Applies the same rule as cmbAction_ValueChanged once the action has been preselected.
        cmbJob.Enabled = InStr(cmbAction.Text, "Job") >= 1
        ' A job ID of 0 leaves the job combo empty.
        If m_decJobID > 0 Then cmbJob.Value = m_decJobID
        ' With several clockings, this time from the first ID is only a starting value.
        dtTime.Value = clstTransactions.GetRecord(New Guid(m_strTransactionIDs(0))).Tables(0).Rows(0)("TransactionDateTime")
        ' Change starts ticked only when exactly one clocking is edited.
        chkTime.Checked = m_strTransactionIDs.Length = 1
        dtTime.Enabled = chkTime.Checked
    End Sub

    Private Sub UltraExplorerBar1_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick
        ' Item keys other than "Save" and "Cancel" do nothing.
        Select Case e.Item.Key
            Case "Save"
                SaveTransactions()
            Case "Cancel"
                Me.Close()
        End Select
    End Sub

End Class
