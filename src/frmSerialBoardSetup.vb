''' <summary>
''' Lets the user pick which serial port the relay board is on and saves that choice as the
''' "RelayPortName" setting. On load, the port names fill up to six disabled buttons in order, and
''' the button whose text matches the saved port turns red. Clicking a port button saves its text
''' and closes the form. Auto configuration instead probes every port through clsSerialRelayBoard
''' and saves each one that answers, also writing "Master" as 1 when chkSetMaster is ticked.
''' </summary>
Public Class frmSerialBoardSetup

    ' Get all com ports
    Private Sub GetSerialPortNames()

        ' Each name goes on the first button whose Enabled is still False, so a port is never put
        ' on a button that already holds one; with six buttons, a seventh port or later gets no
        ' button.
        For Each s As String In My.Computer.Ports.SerialPortNames
            ' Find a free button for a serialport name
            If btn1.Enabled = False Then
                btn1.Enabled = True
                btn1.Text = s
            ElseIf btn2.Enabled = False Then
                btn2.Enabled = True
                btn2.Text = s
            ElseIf btn3.Enabled = False Then
                btn3.Enabled = True
                btn3.Text = s
            ElseIf btn4.Enabled = False Then
                btn4.Enabled = True
                btn4.Text = s
            ElseIf btn5.Enabled = False Then
                btn5.Enabled = True
                btn5.Text = s
            ElseIf btn6.Enabled = False Then
                btn6.Enabled = True
                btn6.Text = s
            End If
        Next

    End Sub

    ' setup the form, id relay board has already been setup then highlight it
    Private Sub frmSerialBoardSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        GetSerialPortNames()
        ' The saved name is compared against the button texts just filled, so only the first
        ' matching button turns red, and a saved port that is no longer present highlights
        ' nothing.
        Dim rComPort As String = clsAppConfigSettings.ReadSetting("RelayPortName")
        ' if the highlight the current one
        If btn1.Text = rComPort Then
            btn1.BackColor = Color.Red
        ElseIf btn2.Text = rComPort Then
            btn2.BackColor = Color.Red
        ElseIf btn3.Text = rComPort Then
            btn3.BackColor = Color.Red
        ElseIf btn4.Text = rComPort Then
            btn4.BackColor = Color.Red
        ElseIf btn5.Text = rComPort Then
            btn5.BackColor = Color.Red
        ElseIf btn6.Text = rComPort Then
            btn6.BackColor = Color.Red
        End If

    End Sub

    Private Sub btn1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn1.Click
        ' The button text is the port name itself, so the same value that was shown is the one
        ' stored.
        clsAppConfigSettings.WriteSetting("RelayPortName", btn1.Text)
        Me.Close()
    End Sub

    Private Sub btn3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn3.Click
        clsAppConfigSettings.WriteSetting("RelayPortName", btn3.Text)
        Me.Close()
    End Sub

    Private Sub btn5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn5.Click
        clsAppConfigSettings.WriteSetting("RelayPortName", btn5.Text)
        Me.Close()
    End Sub

    Private Sub btn2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn2.Click
        clsAppConfigSettings.WriteSetting("RelayPortName", btn2.Text)
        Me.Close()
    End Sub

    Private Sub btn4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn4.Click
        clsAppConfigSettings.WriteSetting("RelayPortName", btn4.Text)
        Me.Close()
    End Sub

    Private Sub btn6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn6.Click
        clsAppConfigSettings.WriteSetting("RelayPortName", btn6.Text)
        Me.Close()
    End Sub

    Private Sub btnAutoConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAutoConfig.Click

        Dim useless As New clsSerialRelayBoard
        Dim findRB As Boolean = False
        TopMost = False
        ' The loop does not stop at the first hit, so if several ports answer, the last one
        ' written wins.
        For Each s As String In My.Computer.Ports.SerialPortNames
            useless = New clsSerialRelayBoard(s)
            If useless.CheckRelayboard = True Then
                clsAppConfigSettings.WriteSetting("RelayPortName", s)
                If chkSetMaster.Checked = True Then
                    clsAppConfigSettings.WriteSetting("Master", CInt(1))
                End If
                MessageBox.Show("Found device saving settings.")
                findRB = True
            End If
            ' Each probe waits one second before the board object is disposed, so scanning four
            ' ports takes at least four seconds.
            System.Threading.Thread.Sleep(1000)
            useless.Dispose()
        Next

        ' The form closes only when some port answered; otherwise it stays open so the user can
        ' retry or pick a port by hand.
        If findRB = False Then
            MessageBox.Show("No device found check connection.")
        Else
            Me.Close()
        End If
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
End Class
