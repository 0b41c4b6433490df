''' <summary>
''' Lets the user pick one action by storing a fixed label in the shared gKeyBoardResult and
''' closing, except that the timesheet and leave buttons first run their own modal form and then
''' leave the result empty.
''' </summary>
Public Class frmActionSelectMultiscan

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' An empty result means no action was chosen, the same value the timesheet and leave paths
        ' leave behind.
        gKeyBoardResult = ""
        Me.Close()
    End Sub
    Private Sub btnSelectJob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectJob.Click
        ' Each button stores its own fixed text, so that text alone tells the choices apart.
        gKeyBoardResult = "Select Job"
        Me.Close()
    End Sub
    Private Sub btnStartShift_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartShift.Click
        gKeyBoardResult = "Start Shift"
        Me.Close()
    End Sub
    Private Sub btnEndShift_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEndShift.Click
        gKeyBoardResult = "End Shift"
        Me.Close()
    End Sub
   
    Private Sub btnStartBreak_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartBreak.Click
        gKeyBoardResult = "Start Break"
        Me.Close()
    End Sub
    Private Sub btnEndBreak_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEndBreak.Click
        gKeyBoardResult = "End Break"
        Me.Close()
    End Sub

    Private Sub frmActionSelectMultiscan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Clears any previously scanned code each time this form loads.
        g_strScannedCode = ""
    End Sub
    Private Sub btnTimesheet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim frmAc As frmTimeSheetEnter
        frmAc = New frmTimeSheetEnter
        ' ShowDialog blocks until the timesheet form closes, so the result is cleared and this
        ' form closed only afterwards.
        frmAc.ShowDialog()
        gKeyBoardResult = ""
        Me.Close()
    End Sub
    Private Sub btnLeave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim frm As frmBookingLeave
        frm = New frmBookingLeave
        ' Same blocking order as the timesheet path.
        frm.ShowDialog()
        gKeyBoardResult = ""
        Me.Close()
    End Sub
End Class
