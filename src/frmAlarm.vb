' Lets an operator pulse up to four digital outputs by hand from a form with four buttons. On
' load, each button is enabled and captioned only if the database check for its output slot
' returns a positive value; otherwise it is greyed out with "No device set". Each click looks up
' the output for its fixed slot, switches it on, holds it for that output's trigger duration and
' then switches it off, tinting the button red meanwhile. The four slots are handled by copied
' code, so a change to one handler must be repeated in the other three.
Imports System.Threading

Public Class frmAlarm

    Private Sub frmAlarm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim CheckOutput1 As Long
        Dim CheckOutput2 As Long
        Dim CheckOutput3 As Long
        Dim CheckOutput4 As Long
        Dim strOutput1 As String = ""
        Dim strOutput2 As String = ""
        Dim strOutput3 As String = ""
        Dim strOutput4 As String = ""

        Dim appDBF As New clsApplicationDatabaseFunctions

        ' Slots 1 to 4 map one-to-one onto btnAlarm1 to btnAlarm4, and the string passed in each
        ' call is what later becomes that button's caption.
        CheckOutput1 = appDBF.DigitalOutputCheckActive(1, True, strOutput1) 'check output1 is active
        CheckOutput2 = appDBF.DigitalOutputCheckActive(2, True, strOutput2) 'check output2 is active
        CheckOutput3 = appDBF.DigitalOutputCheckActive(3, True, strOutput3) 'check output3 is active
        CheckOutput4 = appDBF.DigitalOutputCheckActive(4, True, strOutput4) 'check output4 is active

        ' A result of zero or less, such as 0 or -1, disables the button, so its click handler,
        ' which would query that slot, cannot run.
        If CheckOutput1 <= 0 Then
            'NO DEVICE
            btnAlarm1.Enabled = False
            btnAlarm1.Text = "No device set"
        Else
            btnAlarm1.Enabled = True
            btnAlarm1.Text = strOutput1
        End If

        If CheckOutput2 <= 0 Then
            'NO DEVICE
            btnAlarm2.Enabled = False
            btnAlarm2.Text = "No device set"
        Else
            btnAlarm2.Enabled = True
            btnAlarm2.text = strOutput2
        End If

        If CheckOutput3 <= 0 Then
            'NO DEVICE
            btnAlarm3.Enabled = False
            btnAlarm3.Text = "No device set"
        Else
            btnAlarm3.Enabled = True
            btnAlarm3.text = strOutput3
        End If

        If CheckOutput4 <= 0 Then
            'NO DEVICE
            btnAlarm4.Enabled = False
            btnAlarm4.Text = "No device set"
        Else
            btnAlarm4.Enabled = True
            btnAlarm4.Text = strOutput4
        End If

    End Sub
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub btnAlarm1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlarm1.Click
        Dim appDBF As New clsApplicationDatabaseFunctions
        Dim iDuration As Integer = 0
        ' Red marks the output as firing, and DoEvents lets the form repaint before the blocking
        ' work below.
        btnAlarm1.ForeColor = Color.Red
        Application.DoEvents()
        Dim OutputID As Long = appDBF.DigitalOutputCheck(1)
        ' GetDuration is treated as seconds and converted to milliseconds for Thread.Sleep, so a
        ' duration of 5 gives 5000.
        iDuration = clstTriggerTimer.GetDuration(OutputID) * 1000
        appDBF.DigitalOutputChangeStatus(OutputID, True)
        ' Sleep runs on the UI thread, so the form stays frozen and ignores clicks until the
        ' output is turned off; a duration of 0 switches the output on and straight back off.
        Thread.Sleep(iDuration)
        appDBF.DigitalOutputChangeStatus(OutputID, False)

        ' Restoring black and pumping messages again shows that the pulse has ended.
        btnAlarm1.ForeColor = Color.Black
        Application.DoEvents()
    End Sub

    Private Sub btnAlarm2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlarm2.Click
        Dim appDBF As New clsApplicationDatabaseFunctions
        Dim iDuration As Integer = 0
        btnAlarm2.ForeColor = Color.Red
        Application.DoEvents()
        Dim OutputID As Long = appDBF.DigitalOutputCheck(2)
        iDuration = clstTriggerTimer.GetDuration(OutputID) * 1000
        appDBF.DigitalOutputChangeStatus(OutputID, True)
        Thread.Sleep(iDuration)
        appDBF.DigitalOutputChangeStatus(OutputID, False)

        btnAlarm2.ForeColor = Color.Black
        Application.DoEvents()
    End Sub

    Private Sub btnAlarm3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlarm3.Click
        Dim appDBF As New clsApplicationDatabaseFunctions
        Dim iDuration As Integer = 0
        btnAlarm3.ForeColor = Color.Red
        Application.DoEvents()
        Dim OutputID As Long = appDBF.DigitalOutputCheck(3)
        iDuration = clstTriggerTimer.GetDuration(OutputID) * 1000
        appDBF.DigitalOutputChangeStatus(OutputID, True)
        System.Threading.Thread.Sleep(iDuration)
        appDBF.DigitalOutputChangeStatus(OutputID, False)

        btnAlarm3.ForeColor = Color.Black
        Application.DoEvents()
    End Sub

    Private Sub btnAlarm4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlarm4.Click
        Dim appDBF As New clsApplicationDatabaseFunctions
        Dim iDuration As Integer = 0
        btnAlarm4.ForeColor = Color.Red
        Application.DoEvents()
        Dim OutputID As Long = appDBF.DigitalOutputCheck(4)
        iDuration = clstTriggerTimer.GetDuration(OutputID) * 1000
        appDBF.DigitalOutputChangeStatus(OutputID, True)
        ' Same on, hold and off sequence as slot 1, applied to the output found for slot 4.
        Thread.Sleep(iDuration)
        appDBF.DigitalOutputChangeStatus(OutputID, False)

        btnAlarm4.ForeColor = Color.Black
        Application.DoEvents()
    End Sub
End Class
