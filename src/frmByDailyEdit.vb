Imports System.Data.SqlClient

''' <summary>
''' Edits the clockings of gContactID's shift from gDateStart to gDateEnd (to the next day when the
''' shift has no end): Active says which of them count, Edit changes the chosen one, and Save
''' keeps the Active ticks and reconciles the contact.
''' </summary>
Public Class frmByDailyEdit

    ''' <summary>
    ''' Reloads the whole grid from the database, so any Active ticks that have not been saved are
    ''' lost. The outer joins keep clockings that have no job; they show an empty JobNumber. Rows
    ''' are sorted by time.
    ''' </summary>
    Private Sub PopulateDataGrid()
        Dim ds As New DataSet
        Using daClockings As New SqlDataAdapter("SELECT tTransactions.TransactionID, tTransactionTypes.TransactionTypeDescription, tTransactions.TransactionDateTime, tJobs.JobNumber, tTransactions.TransactionIsActive " & _
                                                "FROM tTransactions INNER JOIN tTransactionTypes ON tTransactions.TransactionTypeID = tTransactionTypes.TransactionTypeID " & _
                                                "LEFT OUTER JOIN tlnkJobTransactions ON tTransactions.TransactionID = tlnkJobTransactions.TransactionID LEFT OUTER JOIN tJobs ON tlnkJobTransactions.JobID = tJobs.JobID " & _
                                                "WHERE (tTransactions.ContactID = @ContactID) AND (tTransactions.TransactionDateTime BETWEEN @DateStart AND @DateEnd) " & _
                                                "ORDER BY tTransactions.TransactionDateTime", gConnectionString)
            daClockings.SelectCommand.Parameters.Add("@ContactID", SqlDbType.Decimal).Value = gContactID
            daClockings.SelectCommand.Parameters.Add("@DateStart", SqlDbType.DateTime).Value = gDateStart
            ' A shift with no end has gDateEnd earlier than gDateStart, so the window runs for 24
            ' hours from the start instead: a 22:00 start shows clockings up to 22:00 the next
            ' day. BETWEEN includes both ends.
            daClockings.SelectCommand.Parameters.Add("@DateEnd", SqlDbType.DateTime).Value = If(gDateEnd < gDateStart, gDateStart.AddDays(1), gDateEnd)
            daClockings.Fill(ds, "tTransactions")
        End Using
        dg.DataSource = ds
        dg.DataBind()
    End Sub

    ''' <summary>
    ''' These column keys must match the names in PopulateDataGrid's SELECT, or the lookups fail.
    ''' </summary>
    Private Sub dg_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dg.InitializeLayout
        With dg.DisplayLayout.Bands(0)
            .Columns("TransactionID").Hidden = True
            .Columns("TransactionTypeDescription").Header.Caption = "Transaction"
            .Columns("TransactionTypeDescription").Width = 150
            .Columns("TransactionDateTime").Header.Caption = "Date Time"
            .Columns("TransactionDateTime").Format = "dd/MM/yyyy HH:mm:ss"
            .Columns("TransactionDateTime").Width = 150
            .Columns("JobNumber").Header.Caption = "Job Number"
            .Columns("TransactionIsActive").Header.Caption = "Active"
        End With
    End Sub

    Private Sub frmByDailyEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim drContact As DataRow = clsxContacts.GetDataRow(gContactID)
        ' The name label is filled only if the contact is found. The grid loads either way.
        If drContact IsNot Nothing Then lblName.Text = drContact("ContactLastName").ToString & ", " & drContact("ContactFirstName").ToString
        PopulateDataGrid()
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        If dg.ActiveRow Is Nothing Then Exit Sub
        ' frmTransactionUserAddEdit gets the chosen clocking through the shared gTransactionID. It
        ' is reset to Guid.Empty once the dialog closes, and the grid is reloaded so the edit
        ' appears. That reload also clears any Active ticks that were not saved.
        gTransactionID = dg.ActiveRow.Cells("TransactionID").Value
        Dim frm As New frmTransactionUserAddEdit
        frm.ShowDialog()
        frm.Dispose()
        gTransactionID = Guid.Empty
        PopulateDataGrid()
    End Sub

    ''' <summary>
    ''' Writes every row's Active tick, whether or not it changed, with one UPDATE per row on a
    ''' single connection. No transaction is used, so if an update fails partway, the earlier rows
    ''' stay written.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Using cn As New SqlConnection(gConnectionString)
            cn.Open()
            For i As Integer = 0 To dg.Rows.Count - 1
                Using cmd As New SqlCommand("UPDATE tTransactions SET TransactionIsActive = @TransactionIsActive WHERE (TransactionID = @TransactionID)", cn)
                    cmd.Parameters.Add("@TransactionIsActive", SqlDbType.Bit).Value = CBool(dg.Rows(i).Cells("TransactionIsActive").Value)
                    cmd.Parameters.Add("@TransactionID", SqlDbType.UniqueIdentifier).Value = dg.Rows(i).Cells("TransactionID").Value
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        ' Reconciles only after all the flags are written, so it works from the new set of active
        ' clockings.
        Call New clsTimeAndattendanceSystem().ReconcileTransactions(gContactID)
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
