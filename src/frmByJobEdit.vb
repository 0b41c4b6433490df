Imports System.Data.SqlClient

''' <summary>
''' Edits the job time-sheet row gJobTimeSheetID: its job, start and end. Time sheets are made from
''' the clockings, so Save moves the contact's clockings at the row's start and end, links the job
''' clockings among them to the chosen job, then reconciles the contact.
''' </summary>
Public Class frmByJobEdit

    ''' <summary>
    ''' These fields keep the time-sheet row as it was loaded. Save uses the old start and end to
    ''' find the clockings and the old job to find their job links. They stay zero when the row is
    ''' not found.
    ''' </summary>
    Private m_lngContactID As Long
    Private m_lngJobID As Long
    Private m_dtStart As Date
    Private m_dtEnd As Date

    Private Sub frmByJobEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmbJob.DataSource = returnSQLDataset("SELECT JobID, JobNumber, JobDescription FROM tJobs WHERE (JobIsActive = 1) ORDER BY JobNumber", "tJobs", "")
        cmbJob.ValueMember = "JobID"
        cmbJob.DisplayMember = "JobNumber"
        cmbJob.DataBind()
        Using daRow As New SqlDataAdapter("SELECT tJobTimeSheet.JobID, tJobTimeSheet.JobTimeSheetStart, tJobTimeSheet.JobTimeSheetEnd, tTimeSheet.ContactID, xContacts.ContactLastName + N', ' + xContacts.ContactFirstName AS Name " & _
                                          "FROM tJobTimeSheet INNER JOIN tTimeSheet ON tJobTimeSheet.TimeSheetID = tTimeSheet.TimeSheetID INNER JOIN xContacts ON tTimeSheet.ContactID = xContacts.ContactID " & _
                                          "WHERE (tJobTimeSheet.JobTimeSheetID = @JobTimeSheetID)", gConnectionString)
            daRow.SelectCommand.Parameters.Add("@JobTimeSheetID", SqlDbType.Decimal).Value = gJobTimeSheetID
            Dim dtRow As New DataTable
            daRow.Fill(dtRow)
            ' If the row is missing, Save is disabled, so the zero-valued fields are never used to
            ' move clockings.
            If dtRow.Rows.Count = 0 Then
                btnSave.Enabled = False
                Exit Sub
            End If
            m_lngContactID = CLng(dtRow.Rows(0)("ContactID"))
            m_lngJobID = CLng(dtRow.Rows(0)("JobID"))
            m_dtStart = CDate(dtRow.Rows(0)("JobTimeSheetStart"))
            m_dtEnd = CDate(dtRow.Rows(0)("JobTimeSheetEnd"))
            lblName.Text = CStr(dtRow.Rows(0)("Name"))
        End Using
        ' Starts the combo on the row's current job, so saving without changing it keeps the same
        ' job.
        cmbJob.Value = CDec(m_lngJobID)
        dtStart.Value = m_dtStart
        dtEnd.Value = m_dtEnd
    End Sub

    Private Sub cmbJob_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbJob.InitializeLayout
        cmbJob.DisplayLayout.Bands(0).Columns("JobID").Hidden = True
        cmbJob.DisplayLayout.Bands(0).Columns("JobNumber").Header.Caption = "Job Number"
        cmbJob.DisplayLayout.Bands(0).Columns("JobDescription").Header.Caption = "Description"
        cmbJob.DisplayLayout.Bands(0).Columns("JobDescription").Width = 200
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Drops the seconds, so 08:15:42 becomes 08:15:00. The validation below then compares
        ' whole-minute times.
        Dim dtNewStart As Date = dtStart.Value.AddSeconds(-dtStart.Value.Second)
        Dim dtNewEnd As Date = dtEnd.Value.AddSeconds(-dtEnd.Value.Second)
        If cmbJob.Value Is Nothing OrElse dtNewEnd <= dtNewStart Then
            MessageBox.Show("Choose a job and an end after the start.", "Job Edit", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Using cn As New SqlConnection(gConnectionString)
            cn.Open()
            Using trn As SqlTransaction = cn.BeginTransaction()
                ' The clockings at the row's start and at its end: the job's, and any shift or job
                ' clocking with them, so that they still pair up once moved.
                Dim guidClockings(1) As List(Of Guid)
                ' Clockings are matched by exact time, so only active clockings of this contact
                ' timed exactly at the row's old start or old end are picked up. Any clocking even
                ' a second away is left unmoved.
                Dim dtOld() As Date = {m_dtStart, m_dtEnd}
                For i As Integer = 0 To 1
                    guidClockings(i) = New List(Of Guid)
                    Using cmd As New SqlCommand("SELECT TransactionID FROM tTransactions WHERE (ContactID = @ContactID) AND (TransactionIsActive = 1) AND (TransactionDateTime = @Time)", cn, trn)
                        cmd.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = m_lngContactID
                        cmd.Parameters.Add("@Time", SqlDbType.DateTime).Value = dtOld(i)
                        Using rdr As SqlDataReader = cmd.ExecuteReader()
                            While rdr.Read()
                                guidClockings(i).Add(rdr.GetGuid(0))
                            End While
                        End Using
                    End Using
                Next
                ' Every ID is collected before anything moves. If the new start equalled the old
                ' end, moving first would let the end lookup pick up a clocking that had just
                ' moved there, and it would be moved twice.
                Dim dtNew() As Date = {dtNewStart, dtNewEnd}
                For i As Integer = 0 To 1
                    For Each guidID As Guid In guidClockings(i)
                        ' Every matched clocking gets the new time and the comment 'Edit-data'.
                        ' Only links still on the old job are moved to the chosen job, so shift
                        ' clockings with no link and links to other jobs keep their job.
                        Using cmd As New SqlCommand("UPDATE tTransactions SET TransactionDateTime = @Time, TransactionComment = 'Edit-data' WHERE (TransactionID = @TransactionID); " & _
                                                    "UPDATE tlnkJobTransactions SET JobID = @JobID, lnkJobTransactionDate = @Time WHERE (TransactionID = @TransactionID) AND (JobID = @OldJobID)", cn, trn)
                            cmd.Parameters.Add("@Time", SqlDbType.DateTime).Value = dtNew(i)
                            cmd.Parameters.Add("@TransactionID", SqlDbType.UniqueIdentifier).Value = guidID
                            cmd.Parameters.Add("@JobID", SqlDbType.Decimal).Value = CDec(cmbJob.Value)
                            cmd.Parameters.Add("@OldJobID", SqlDbType.Decimal).Value = m_lngJobID
                            cmd.ExecuteNonQuery()
                        End Using
                    Next
                Next
                ' All the moves commit together. If anything fails first, disposing the
                ' uncommitted transaction rolls it back, and the exception leaves the form open.
                trn.Commit()
            End Using
        End Using
        ' Reconcile runs after the commit, outside the transaction, so it sees the moved
        ' clockings.
        Call New clsTimeAndattendanceSystem().ReconcileTransactions(m_lngContactID)
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
