' Collects a contact code for the caller, either typed on an on-screen digit pad or found by a
' scan through the M2SYS BioPlugIn control, and leaves it in gKeyBoardResult before the form
' closes. Load sets up the control, asks for scanner status and starts a close timer whose
' interval comes from the FormCloseTimer configuration entry. The scanner status event decides
' whether scanning starts on its own, which happens when gMultiscan is set. Identification events
' turn a scanned ID into a contact code, and Enter looks up a typed code, offering print
' registration when the person is not bio registered. Every close ends in FormClosing, which stops
' identification and disposes the control and the timer.
Imports M2SYS.BioPlugIn

Public Class frmNumericKeyBoard_Vein

#Region "private variables, and control delaration"

    Private blnScannerFound As Boolean = False
    ''' <summary>
    ''' Inactivity timeout: when it ticks, the form closes with an empty result.
    ''' </summary>
    Private WithEvents tmrClose As New Windows.Forms.Timer
    ''' <summary>
    ''' Interval in milliseconds read at load; it is used again after each identification to restart
    ''' the countdown.
    ''' </summary>
    Private intClosingFormTimer As Int32
    ''' <summary>
    ''' Used only for the FormCloseTimer configuration lookup and insert.
    ''' </summary>
    Private clsDB As New clsApplicationDatabaseFunctions

#End Region

    ''' <summary>
    ''' Each digit button appends one character with no length limit, so pressing 4 then 2 gives
    ''' "42".
    ''' </summary>
    Private Sub btn1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn1.Click
        txtData.Text = txtData.Text & "1"
    End Sub

    Private Sub btn2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn2.Click
        txtData.Text = txtData.Text & "2"
    End Sub

    Private Sub btn3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn3.Click
        txtData.Text = txtData.Text & "3"
    End Sub

    Private Sub btn4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn4.Click
        txtData.Text = txtData.Text & "4"
    End Sub

    Private Sub btn5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn5.Click
        txtData.Text = txtData.Text & "5"
    End Sub

    Private Sub btn6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn6.Click
        txtData.Text = txtData.Text & "6"
    End Sub

    Private Sub btn7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn7.Click
        txtData.Text = txtData.Text & "7"
    End Sub

    Private Sub btn8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn8.Click
        txtData.Text = txtData.Text & "8"
    End Sub

    Private Sub btn9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn9.Click
        txtData.Text = txtData.Text & "9"
    End Sub

    Private Sub btn0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn0.Click
        txtData.Text = txtData.Text & "0"
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        txtData.Text = ""
    End Sub

    ''' <summary>
    ''' Looks up the typed code. A person who is found and registered closes the form, while an
    ''' unregistered one may be sent to print registration instead of closing.
    ''' </summary>
    Private Sub btnEnter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnter.Click
        Dim clsDatabaseFunctions As New clsApplicationDatabaseFunctions

        Try
            ' Stored before the lookup, so every close path in this method leaves the typed text
            ' as the result.
            gKeyBoardResult = txtData.Text

            ' A result of zero or below is treated as no matching Employer contact, and the form
            ' closes at the Else branch.
            Dim intPersonID As Long = clsDatabaseFunctions.ContactsGetIDByCode(gKeyBoardResult, clsApplicationDatabaseFunctions.CompanyType.Employer, False)
            If intPersonID > 0 Then
                If clsPERSON.CheckRegistered(intPersonID) Then
                    Me.Close()
                Else
                    ' Only a DialogResult.OK answer starts registration; any other answer closes
                    ' the form.
                    Dim clsDialog As New frmDialog("Bio unregistered...", "Record show user has not been bio registered...Do you want to register user?", "Yes", "No", False)
                    Dim dlgResults As DialogResult = clsDialog.ShowDialog()
                    If dlgResults = Windows.Forms.DialogResult.OK Then
                        ' Turns the timer off so the timeout cannot close the form during
                        ' registration. Identification is stopped and given a short pause before
                        ' RegisterPrint, and the OnRegistration event later closes the form.
                        tmrClose.Enabled = False
                        axBioPlugInControl.StopActiveIdentification()
                        Threading.Thread.Sleep(500)
                        axBioPlugInControl.RegisterPrint(CStr(intPersonID))
                    Else
                        Me.Close()
                    End If
                End If
            Else
                Me.Close()
            End If
        Catch ex As Exception
            MessageBox.Show("btnEnter_Click - " & ex.Message)
        End Try

    End Sub

    Private Sub frmNumericKeyBoard_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' stop the bio work
        axBioPlugInControl.StopActiveIdentification()
        axBioPlugInControl.Enabled = False
        ' Once the plugin control is disposed here, no plugin events reach this form after it
        ' closes.
        axBioPlugInControl.Dispose()
        tmrClose.Dispose()
    End Sub

    Private Sub frmNumericKeyBoard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            txtData.Focus()
            axBioPlugInControl.SetDefaultFinger(2, 2)
            axBioPlugInControl.Enabled = True
            ' The answer arrives through OnScannerStatus, which decides whether scanning begins.
            axBioPlugInControl.GetScannerStatus()

            ' An ID of 0 means the entry is missing, so it is created with 30000 ms and that value
            ' is used directly.
            If clsDB.ConfigurationGetID("FormCloseTimer") = 0 Then
                clsDB.ConfigurationInsert("FormCloseTimer", "30000", "Form Close Timer milliseconds.")
                intClosingFormTimer = 30000
            Else
                ' A stored value that is not numeric makes CInt throw. The Catch below then shows
                ' a message and the timer is never started.
                intClosingFormTimer = CInt(clsDB.ConfigurationGetValue("FormCloseTimer"))
            End If
            tmrClose.Interval = intClosingFormTimer
            tmrClose.Enabled = True
        Catch ex As Exception
            MessageBox.Show("frmNumericKeyBoard_Load - " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The button caption acts as the running or stopped flag: "Start Bio Read" means stopped.
    ''' </summary>
    Private Sub btnBioRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBioRead.Click
        If btnBioRead.Text = "Start Bio Read" Then
            axBioPlugInControl.StartActiveIdentification("2")
            btnBioRead.Text = "Stop Bio Read"
        Else
            axBioPlugInControl.StopActiveIdentification()
            btnBioRead.Text = "Start Bio Read"
        End If
    End Sub

    Private Sub axBioPlugInControl_OnIdentification(ByVal sender As Object, ByVal data As M2SYS.BioPlugIn.OnIdentificationEventArgs) Handles axBioPlugInControl.OnIdentification

        If gMultiscan Then
            ' Turning the timer off and on restarts the countdown, so each scan gets a full
            ' interval again.
            tmrClose.Enabled = False
            If intClosingFormTimer > 0 Then
                tmrClose.Interval = intClosingFormTimer
                tmrClose.Enabled = True
            End If

            ' String result codes from the plugin; the Case Else branch treats anything else as a
            ' numeric contact ID.
            Select Case data.Result
                Case "-1"
                    ' no password found
                    Me.Close() ' no registration so end that bit

                Case "000000000"
                    ' Finger print not found on the scanner
                    'Stop the active identification now
                    axBioPlugInControl.StopActiveIdentification()

                    'Show modal dialog
                    Dim clsDialog As New frmDialog("Invalid User", "User has not been Bio registered. Do you want to register user?", "Yes", "No", True)
                    ' After OK, identification stays stopped, so the user types a code and presses
                    ' Enter, which can lead to registration.
                    Dim dlgDialogResults As DialogResult = clsDialog.ShowDialog()

                    If dlgDialogResults = Windows.Forms.DialogResult.OK Then
                        Dim clsMessage As New frmDialog("Registering User", "Type user code, and then press enter", "OK", "", True)
                        clsMessage.ShowDialog()
                    Else
                        'If Not modal result OK, then user will re-scan their finger print
                        System.Windows.Forms.Application.DoEvents()
                        'Start scanning again.
                        axBioPlugInControl.StartActiveIdentification("2")
                    End If

                Case "BADSCAN"
                    ' Finger print not found on the scanner

                    'Stop the active identification now
                    axBioPlugInControl.StopActiveIdentification()

                    'Show modal dialog
                    Dim clsDialog As New frmDialog("Invalid User", "Can not register user... Please try again", "Yes", "", True)
                    clsDialog.ShowDialog()

                    System.Windows.Forms.Application.DoEvents()

                    'Start scanning again.
                    axBioPlugInControl.StartActiveIdentification("2")

                Case "LICENSE_ERROR"
                    ' Finger print not found on the scanner
                    'Stop the active identification now
                    axBioPlugInControl.StopActiveIdentification()

                    'Show modal dialog
                    Dim clsDialog As New frmDialog("License Error", "See your software provider...", "Yes", "", True)
                    clsDialog.ShowDialog()

                    Me.Close()

                ' CLng raises an exception here for a result that is not numeric, and nothing in
                ' this handler catches it.
                Case Else
                    Dim clsDatabaseFunctions As New clsApplicationDatabaseFunctions
                    gKeyBoardResult = clsDatabaseFunctions.ContactGetCode(CLng(data.Result))
                    Me.Close()

            End Select
        Else
            ' OrElse short-circuits, so CLng runs only on numeric text. For example "-1" is
            ' numeric but not above zero, so it is treated as invalid.
            If Not IsNumeric(data.Result) OrElse CLng(data.Result) <= 0 Then
                ' Invalid User
                'Show modal dialog
                Dim clsDialog As New frmDialog("Invalid User", "Can not register user... Do you want to try again", "Yes", "No", True)
                ' OK leaves identification running so the user can scan again; Cancel stops it and
                ' the form stays open.
                Select Case clsDialog.ShowDialog()
                    Case Windows.Forms.DialogResult.OK
                    Case Windows.Forms.DialogResult.Cancel
                        'Stop the active identification now
                        axBioPlugInControl.StopActiveIdentification()
                End Select
            Else
                Dim clsDatabaseFunctions As New clsApplicationDatabaseFunctions
                gKeyBoardResult = clsDatabaseFunctions.ContactGetCode(CLng(data.Result))
                axBioPlugInControl.StopActiveIdentification()
                Me.Close()
            End If
        End If

        ' keep the on screen updates coming in
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Closes the form whatever the registration result, so gKeyBoardResult still holds the code
    ''' typed before Enter.
    ''' </summary>
    Private Sub axBioPlugInControl_OnRegistration(ByVal sender As Object, ByVal data As M2SYS.BioPlugIn.OnRegistrationEventArgs) Handles axBioPlugInControl.OnRegistration
        Select Case data.ToString
            Case "0"
                ' ok complete
            Case "-1"
                ' no password found
        End Select
        Me.Close()
    End Sub

    Private Sub axBioPlugInControl_OnScannerStatus(ByVal sender As Object, ByVal data As M2SYS.BioPlugIn.OnScannerStatusEventArgs) Handles axBioPlugInControl.OnScannerStatus
        Select Case data.Result
            Case "NO_SCANNER_FOUND"
                btnBioRead.Enabled = False
                btnBioRead.Text = "No Scanner ..."
            Case Else
                ' Resets to the stopped state first. When gMultiscan is set, the caption check
                ' then finds "Start Bio Read" and starts identification immediately.
                axBioPlugInControl.StopActiveIdentification()
                btnBioRead.Text = "Start Bio Read"
                If gMultiscan Then
                    If btnBioRead.Text = "Start Bio Read" Then
                        axBioPlugInControl.StartActiveIdentification("2")
                        btnBioRead.Text = "Stop Bio Read"
                    Else
                        axBioPlugInControl.StopActiveIdentification()
                        btnBioRead.Text = "Start Bio Read"
                    End If
                End If
                ' bio unit found carry on
        End Select
    End Sub

    ''' <summary>
    ''' Turned off first so the tick fires only once; clearing the result tells the caller that no
    ''' code was given.
    ''' </summary>
    Private Sub tmrClose_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrClose.Tick
        tmrClose.Enabled = False
        gKeyBoardResult = ""
        Me.Close()

    End Sub

End Class
