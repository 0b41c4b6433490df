''' <summary>
''' Lists the active jobs that are not complete; Select hands the chosen row's JobID back through
''' gKeyBoardResult, Cancel (or Esc) leaves it empty.
''' </summary>
Public Class frmJobSelect

    Private Sub frmJobSelect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Clearing the shared result on load means any close other than Select, such as the
        ' window's close box, also reads back as no choice.
        gKeyBoardResult = ""
        ' The outer join keeps jobs with no company, and ISNULL counts a null JobIsComplete as not
        ' complete, so such jobs are still listed.
        Dim strSQL As String = "SELECT tJobs.JobID, tJobs.JobNumber, tJobs.JobDescription, xCompanies.CompanyName " & _
                               "FROM tJobs LEFT OUTER JOIN xCompanies ON tJobs.CompanyID = xCompanies.CompanyID " & _
                               "WHERE (tJobs.JobIsActive = 1) AND (ISNULL(tJobs.JobIsComplete, 0) = 0) " & _
                               "ORDER BY xCompanies.CompanyName, tJobs.JobNumber"
        dg.DataSource = returnSQLDataset(strSQL, "tJobs", "")
        dg.DataBind()

    End Sub

    Private Sub dg_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dg.InitializeLayout
        With dg.DisplayLayout.Bands(0)
            ' Hidden rather than removed, so btnSelect_Click can still read JobID from the active
            ' row.
            .Columns("JobID").Hidden = True
            .Columns("JobNumber").Header.Caption = "Job"
            .Columns("JobNumber").Width = 120
            .Columns("JobDescription").Header.Caption = "Description"
            .Columns("JobDescription").Width = 300
            .Columns("CompanyName").Header.Caption = "Company"
            .Columns("CompanyName").Width = 190
        End With
    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        ' With no active row the click does nothing and the form stays open.
        If dg.ActiveRow IsNot Nothing Then
            gKeyBoardResult = CStr(dg.ActiveRow.Cells("JobID").Value)
            Me.Close()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        gKeyBoardResult = ""
        Me.Close()
    End Sub

End Class
