''' <summary>
''' The BackEnd main window: the explorer bar opens each office screen. The report screens are
''' borderless and maximised, so they open one at a time inside this window; the add/edit screens
''' open as dialogs.
''' </summary>
Public Class frmParent

    Private Sub ShowChild(ByVal frm As Form)
        For Each frmChild As Form In Me.MdiChildren
            frmChild.Close()
        Next
        frm.MdiParent = Me
        frm.Show()
    End Sub

    Private Sub ShowDialogForm(ByVal frm As Form)
        frm.ShowDialog(Me)
        frm.Dispose()
    End Sub

    Private Sub UltraExplorerBar1_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick
        Select Case e.Item.Key
            Case "frmByDailyReport" : ShowChild(New frmByDailyReport(Me))
            Case "frmByDailyViewError" : ShowChild(New frmByDailyViewError(Me))
            Case "frmByWeeklyView" : ShowChild(New frmByWeeklyView(Me))
            Case "frmByPeriodReport" : ShowChild(New frmByPeriodReport(Me))
            Case "frmByActualTimeReport" : ShowChild(New frmByActualTimeReport(Me))
            Case "frmByJobsReport" : ShowChild(New frmByJobsReport(Me))
            Case "frmByJobBreakDownReport" : ShowChild(New frmByJobBreakDownReport(Me))
            Case "frmByLiveDataByJobView" : ShowChild(New frmByLiveDataByJobView(Me))
            Case "frmContactsReport" : ShowChild(New frmContactsReport(Me))
            Case "frmContactBioRegister" : ShowChild(New frmContactBioRegister(Me))
            Case "frmEntranceView" : ShowChild(New frmEntranceView(Me))
            Case "frmEditTime" : ShowChild(New frmEditTime(Me))
            Case "frmDashboard" : ShowChild(New frmDashboard)
            Case "frmContactAddEdit"
                ' The contact chosen in the open contacts report is edited; with its company chosen
                ' instead, a new contact is added to that company.
                gContactID = 0
                For Each frmReport As frmContactsReport In Me.MdiChildren.OfType(Of frmContactsReport)()
                    If frmReport.dg.ActiveRow IsNot Nothing Then
                        gCompanyID = frmReport.dg.ActiveRow.Cells("CompanyID").Value
                        If frmReport.dg.ActiveRow.Band.Index = 1 Then
                            gContactID = clsxContacts.GetDataRow(New SqlClient.SqlParameter("@CompanyID", gCompanyID), New SqlClient.SqlParameter("@ContactCode", frmReport.dg.ActiveRow.Cells("ContactCode").Value))("ContactID")
                        End If
                    End If
                Next
                ShowDialogForm(New frmContactAddEdit)
            Case "frmTransactionUserAddEdit"
                gTransactionID = Guid.Empty
                gContactID = 0
                ShowDialogForm(New frmTransactionUserAddEdit)
                ' The dialog leaves the saved contact in gContactID; that contact's time sheets follow.
                Call New clsTimeAndattendanceSystem().ReconcileTransactions(gContactID)
            Case "frmPaymentTypeAddEdit" : ShowDialogForm(New frmPaymentTypeAddEdit(Me))
            Case "frmDigitalOutPutAddEdit" : ShowDialogForm(New frmDigitalOutPutAddEdit)
            Case "frmLeaveViewGrid" : ShowDialogForm(New frmLeaveViewGrid(Now))
            Case "frmSynch" : ShowDialogForm(New frmSynch)
        End Select
    End Sub

End Class
