Imports System.Data.SqlClient

''' <summary>
''' The Entrance door controller: each finger presented to the vein scanner is identified and
''' checked against the entrance rules, and the attempt is written to tEntranceLogging with the
''' comment frmEntranceView colours. A valid entry opens the door, digital output 1, for its trigger
''' duration and then locks it.
''' </summary>
Public Class frmEntranceParent

    ''' <summary>
    ''' The weekday part of the tContactOptions entry window columns, by DayOfWeek (Sunday first).
    ''' </summary>
    Private Shared ReadOnly strDays() As String = {"Sun", "Mon", "Tues", "Wed", "Thurs", "Fri", "Sat"}
    Private Const intDoorOutput As Integer = 1

    Private clsDB As New clsApplicationDatabaseFunctions
    Private lngDoorTriggerID As Long
    Private lngDoorContactID As Long

    Private Sub frmEntranceParent_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lblTime.Text = Format(Now, "dddd dd/MM/yyyy HH:mm:ss")
        tmrClock.Enabled = True
        axBioPlugIn.SetDefaultFinger(2, 2)
        axBioPlugIn.Enabled = True
        ' The answer arrives in OnScannerStatus, which starts identification.
        axBioPlugIn.GetScannerStatus()
    End Sub

    Private Sub frmEntranceParent_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        axBioPlugIn.StopActiveIdentification()
    End Sub

    Private Sub axBioPlugIn_OnScannerStatus(ByVal sender As Object, ByVal data As M2SYS.BioPlugIn.OnScannerStatusEventArgs) Handles axBioPlugIn.OnScannerStatus
        If data.Result = "NO_SCANNER_FOUND" Then
            lblResult.Text = "No Scanner ..."
        Else
            axBioPlugIn.StartActiveIdentification("2")
        End If
    End Sub

    Private Sub axBioPlugIn_OnIdentification(ByVal sender As Object, ByVal data As M2SYS.BioPlugIn.OnIdentificationEventArgs) Handles axBioPlugIn.OnIdentification
        Try
            Admit(data.Result)
        Catch ex As Exception
            lblResult.Text = "Entrance error - " & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Decides one scanner result, logs and shows it, and opens the door for a valid entry.
    ''' </summary>
    Friend Sub Admit(ByVal strResult As String)
        Dim lngContactID As Long = 0
        Dim strComment As String = CheckEntry(strResult, Now, lngContactID)
        LogEntrance(lngContactID, strComment)
        lblResult.Text = strComment
        lblResult.ForeColor = If(strComment = "Valid entry.", Color.Green, Color.Red)
        lblName.Text = ""
        If lngContactID > 0 Then
            Dim drContact As DataRow = clsxContacts.GetDataRow(lngContactID)
            lblName.Text = drContact("ContactFirstName") & " " & drContact("ContactLastName")
        End If
        If strComment = "Valid entry." Then OpenDoor(lngContactID)
    End Sub

    ''' <summary>
    ''' The entrance rules for one scanner result (the person's id, "000000000" for an unknown
    ''' finger, "BADSCAN", "-1" or "LICENSE_ERROR") at dtNow: the comment to log. lngContactID comes
    ''' back as the identified contact, 0 when none.
    ''' The entry window is the weekday's ContactEntryStart/End text in tContactOptions, as
    ''' frmContactAddEdit writes it ('dd/MM/yy HH:mm:ss', '' when the day is not set); its time of
    ''' day counts.
    ''' </summary>
    Friend Shared Function CheckEntry(ByVal strResult As String, ByVal dtNow As Date, ByRef lngContactID As Long) As String
        lngContactID = 0
        Select Case strResult
            Case "BADSCAN"
                Return "Bad scan."
            Case "-1"
                Return "Templates were not found."
            Case "LICENSE_ERROR"
                Return "License error."
            Case "000000000"
                Return "Identification failed."
        End Select
        Dim drContact As DataRow = clsxContacts.GetDataRow(CLng(strResult))
        If drContact Is Nothing Then Return "Identification failed."
        lngContactID = CLng(strResult)
        If drContact("ContactIsActive") Is DBNull.Value OrElse Not CBool(drContact("ContactIsActive")) Then Return "Inactive person."

        Dim strDay As String = strDays(dtNow.DayOfWeek)
        Dim ds As New DataSet
        Using da As New SqlDataAdapter("SELECT ContactEntryStart" & strDay & ", ContactEntryEnd" & strDay & " FROM tContactOptions WHERE (ContactID = @ContactID)", gConnectionString)
            da.SelectCommand.Parameters.AddWithValue("@ContactID", lngContactID)
            da.Fill(ds)
        End Using
        If ds.Tables(0).Rows.Count = 0 OrElse ds.Tables(0).Rows(0)(0) Is DBNull.Value OrElse CStr(ds.Tables(0).Rows(0)(0)) = "" Then Return "No time set for this person."
        If dtNow.TimeOfDay < CDate(ds.Tables(0).Rows(0)(0)).TimeOfDay OrElse dtNow.TimeOfDay > CDate(ds.Tables(0).Rows(0)(1)).TimeOfDay Then Return "Logged in outside defined time period."
        Return "Valid entry."
    End Function

    Private Sub LogEntrance(ByVal lngContactID As Long, ByVal strComment As String)
        clstEntranceLogging.Insert(If(lngContactID > 0, CDec(lngContactID), New Decimal?), Now, strComment)
    End Sub

    ''' <summary>
    ''' Opens the door output for its trigger duration in seconds; tmrDoor locks it again. A valid
    ''' entry while the door is open keeps it open for another full duration.
    ''' </summary>
    Private Sub OpenDoor(ByVal lngContactID As Long)
        lngDoorTriggerID = clsDB.DigitalOutputCheck(intDoorOutput)
        lngDoorContactID = lngContactID
        tmrDoor.Enabled = False
        clsDB.DigitalOutputChangeStatus(lngDoorTriggerID, True)
        LogEntrance(lngContactID, "Open door.")
        tmrDoor.Interval = Math.Max(1, clstTriggerTimer.GetDuration(lngDoorTriggerID) * 1000)
        tmrDoor.Enabled = True
    End Sub

    Private Sub tmrDoor_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrDoor.Tick
        tmrDoor.Enabled = False
        Try
            clsDB.DigitalOutputChangeStatus(lngDoorTriggerID, False)
            LogEntrance(lngDoorContactID, "Lock door.")
        Catch ex As Exception
            lblResult.Text = "Entrance error - " & ex.Message
        End Try
    End Sub

    Private Sub tmrClock_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrClock.Tick
        lblTime.Text = Format(Now, "dddd dd/MM/yyyy HH:mm:ss")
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
