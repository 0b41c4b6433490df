Imports System.Data.SqlClient

''' <summary>
''' The Operator kiosk: an employee clocks by code or finger-vein scan on frmNumericKeyBoard_Vein,
''' picks the action on frmActionSelectMultiscan and the clocking is saved to tTransactions. It
''' also switches the digital outputs on their trigger timers (tTriggerTimer).
''' </summary>
Public Class frmUserInterfaceParent

    ''' <summary>
    ''' The weekday part of the tTriggerTimer day columns, by DayOfWeek (Sunday first).
    ''' </summary>
    Private Shared ReadOnly strDays() As String = {"Sun", "Mon", "Tues", "Wed", "Thurs", "Fri", "Sat"}

    Private clsDB As New clsApplicationDatabaseFunctions
    ''' <summary>
    ''' When the trigger timers were last checked; a timer is due when its on time falls after this.
    ''' </summary>
    Private dtTimersChecked As Date = Now
    ''' <summary>
    ''' The outputs a timer switched on, with the time each is switched off.
    ''' </summary>
    Private dicOutputsOff As New Dictionary(Of Long, Date)

    Private Sub frmUserInterfaceParent_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The kiosk picks the action on the multiscan action screen, so the keypad scans as soon as
        ' it opens.
        gMultiscan = True
        lblTime.Text = Format(Now, "dddd dd/MM/yyyy HH:mm:ss")
        tmrClock.Enabled = True
    End Sub

    Private Sub btnClock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClock.Click
        Try
            ' The keypad hands back the typed or scanned code; it stays "" when the keypad is
            ' cleared or its close timer ends it.
            gKeyBoardResult = ""
            Dim frmKeyPad As New frmNumericKeyBoard_Vein
            frmKeyPad.ShowDialog()
            If gKeyBoardResult = "" Then Exit Sub

            Dim strCode As String = gKeyBoardResult
            Dim lngContactID As Long = clsDB.ContactsGetIDByCode(strCode, clsApplicationDatabaseFunctions.CompanyType.Employer, False)
            If lngContactID <= 0 Then
                ShowResult("Unknown code " & strCode & ".", Color.Red)
                Exit Sub
            End If
            Dim drContact As DataRow = clsxContacts.GetDataRow(lngContactID)
            Dim strName As String = drContact("ContactFirstName") & " " & drContact("ContactLastName")

            Dim strSaved As String
            If ContactIsAutoMode(lngContactID) Then
                strSaved = clstTransactions.AutoInsert(strCode)
            Else
                gKeyBoardResult = ""
                Dim frmAction As New frmActionSelectMultiscan
                frmAction.ShowDialog()
                Dim strAction As String = gKeyBoardResult
                If strAction = "" Then Exit Sub

                Dim lngJobID As Long = 0
                If strAction = "Select Job" Then
                    gKeyBoardResult = ""
                    Dim frmJob As New frmJobSelect
                    frmJob.ShowDialog()
                    If gKeyBoardResult = "" Then Exit Sub
                    lngJobID = CLng(gKeyBoardResult)
                End If
                strSaved = SaveClocking(lngContactID, strAction, lngJobID, Now)
            End If
            ShowResult(strName & vbCrLf & strSaved & " " & Format(Now, "HH:mm:ss"), Color.Blue)
        Catch ex As Exception
            ShowResult("Clocking failed - " & ex.Message, Color.Red)
        End Try
    End Sub

    Private Sub ShowResult(ByVal strText As String, ByVal clrText As Color)
        lblResult.ForeColor = clrText
        lblResult.Text = strText
    End Sub

    ''' <summary>
    ''' True when the contact's options allow auto break (ContactOptionsAutoLogOn): each clocking is
    ''' then the next action clstTransactions.AutoInsert takes, and CorrectAutoMode later sorts the
    ''' day into shift and breaks.
    ''' </summary>
    Private Shared Function ContactIsAutoMode(ByVal lngContactID As Long) As Boolean
        Using cn As New SqlConnection(gConnectionString)
            cn.Open()
            Using cmd As New SqlCommand("SELECT ContactOptionsAutoLogOn FROM tContactOptions WHERE (ContactID = @ContactID)", cn)
                cmd.Parameters.AddWithValue("@ContactID", lngContactID)
                Dim objAuto As Object = cmd.ExecuteScalar()
                Return objAuto IsNot Nothing AndAlso objAuto IsNot DBNull.Value AndAlso CBool(objAuto)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Saves the action chosen on frmActionSelectMultiscan as the contact's clocking at dtTime and
    ''' keeps tContactOnSite as clstTransactions.AutoInsert does: on site at Start Shift, left at End
    ''' Shift. "Select Job" starts job lngJobID, linked in tlnkJobTransactions, after a Start Shift
    ''' when the contact is not on site. Returns the actions saved.
    ''' </summary>
    Friend Shared Function SaveClocking(ByVal lngContactID As Long, ByVal strAction As String, ByVal lngJobID As Long, ByVal dtTime As Date) As String
        Select Case strAction
            Case "Start Shift"
                SaveTransactionRecord(lngContactID, dtTime, acAction.Start_Shift, 0)
                clstContactOnSite.Insert(dtTime, lngContactID, True, True)
            Case "End Shift"
                SaveTransactionRecord(lngContactID, dtTime, acAction.End_Shift, 0)
                clstContactOnSite.Update(CDec(clstContactOnSite.GetID(lngContactID)), _
                    New SqlParameter("@ContactOnSiteLeftSiteDate", dtTime), _
                    New SqlParameter("@ContactOnSiteIsOnSite", False))
            Case "Start Break"
                SaveTransactionRecord(lngContactID, dtTime, acAction.Start_Break, 0)
            Case "End Break"
                SaveTransactionRecord(lngContactID, dtTime, acAction.End_Break, 0)
            Case "Select Job"
                strAction = "Start Job"
                If clstContactOnSite.GetID(lngContactID) = 0 Then strAction = SaveClocking(lngContactID, "Start Shift", 0, dtTime) & ", Start Job"
                SaveJobTransactionLink(lngJobID, SaveTransactionRecord(lngContactID, dtTime, acAction.Start_Job, 0), dtTime)
        End Select
        Return strAction
    End Function

    Private Sub tmrClock_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrClock.Tick
        lblTime.Text = Format(Now, "dddd dd/MM/yyyy HH:mm:ss")
        Try
            RunTriggerTimers(Now)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Switches off the outputs whose time is up, then switches on each active output with an
    ''' active timer whose on time of day came since the last check, on a weekday the timer is set
    ''' for, for the timer's duration in seconds.
    ''' </summary>
    Private Sub RunTriggerTimers(ByVal dtNow As Date)
        For Each lngTriggerID As Long In New List(Of Long)(dicOutputsOff.Keys)
            If dicOutputsOff(lngTriggerID) <= dtNow Then
                dicOutputsOff.Remove(lngTriggerID)
                clsDB.DigitalOutputChangeStatus(lngTriggerID, False)
            End If
        Next
        For intOrder As Integer = 1 To 4
            Dim lngTriggerID As Long = clsDB.DigitalOutputCheckActive(intOrder, True, "")
            If lngTriggerID <= 0 Then Continue For
            For Each drTimer As DataRow In clsDB.DigitalOutputTimerGetDataSet(lngTriggerID, True).Tables(0).Rows
                Dim dtOn As Date = dtNow.Date + CDate(drTimer("TriggerTimerOnTime")).TimeOfDay
                If dtOn > dtNow Then dtOn = dtOn.AddDays(-1)
                Dim objDay As Object = drTimer("TriggerTimer" & strDays(dtOn.DayOfWeek))
                If dtOn > dtTimersChecked AndAlso objDay IsNot DBNull.Value AndAlso CBool(objDay) Then
                    clsDB.DigitalOutputChangeStatus(lngTriggerID, True)
                    dicOutputsOff(lngTriggerID) = dtOn.AddSeconds(CDbl(drTimer("TriggerTimerDuration")))
                End If
            Next
        Next
        dtTimersChecked = dtNow
    End Sub

    Private Sub btnEditTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditTime.Click
        Dim frm As New frmEditTime(Me)
        frm.ShowDialog()
    End Sub

    Private Sub btnTransaction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTransaction.Click
        ' A new clocking: no transaction or contact chosen yet.
        gTransactionID = Guid.Empty
        gContactID = 0
        Dim frm As New frmTransactionUserAddEdit
        frm.ShowDialog()
        Call New clsTimeAndattendanceSystem().ReconcileTransactions(gContactID)
    End Sub

    Private Sub btnAlarm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlarm.Click
        Dim frm As New frmAlarm
        frm.ShowDialog()
    End Sub

    Private Sub btnSerialConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSerialConfig.Click
        Dim frm As New frmSerialConfig
        frm.ShowDialog()
    End Sub

    Private Sub btnSerialBoardSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSerialBoardSetup.Click
        Dim frm As New frmSerialBoardSetup
        frm.ShowDialog()
    End Sub

End Class
