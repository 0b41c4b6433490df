''' <summary>
''' Edits four digital-output devices, each shown in a fixed slot chosen by its TriggerOrder of 1 to
''' 4, and lists each device's timers in its own grid. PopulateForm reads all devices, fills each
''' slot's name, active flag and ID field, and binds that slot's grid. It runs on load, after Save
''' and after every timer dialog closes. The four ID fields link the slots to database rows: Save
''' writes each slot back by its ID, and the add and edit buttons hand that ID to the timer dialog.
''' </summary>
Public Class frmDigitalOutPutAddEdit
    ''' <summary>
    ''' Used here only for reading, for both the device list and the timer lists, while Save writes
    ''' through nonquerySQL instead.
    ''' </summary>
    Dim cls As New clsApplicationDatabaseFunctions
    ''' <summary>
    ''' TriggerID of the row loaded into slot 1, and likewise for the next three fields; each stays
    ''' 0 until PopulateForm finds a row with that TriggerOrder, and Save and the timer buttons use
    ''' whatever value it holds.
    ''' </summary>
    Dim lngDevice1ID As Long
    Dim lngDevice2ID As Long
    Dim lngDevice3ID As Long
    Dim lngDevice4ID As Long
    Dim lngTimer As Long = 0
#Region "Subs and functions"
    ''' <summary>
    ''' Rebuilds the form from the database on each call, so callers use it as a refresh after any
    ''' change. Nothing is cleared first: a slot with no matching row keeps the text, flag, ID and
    ''' grid it had before, and if the device query returns Nothing the form is left as it was.
    ''' </summary>
    Private Sub PopulateForm()
        Dim myDataSet As DataSet
        Dim myDataSet2 As DataSet
        Dim myDataSet3 As DataSet
        Dim myDataSet4 As DataSet
        ' Each row is read for TriggerOrder, TriggerName, TriggerIsActive and TriggerID, and only
        ' the first table of the data set is used.
        myDataSet = cls.DigitalOutputGetDataSet()
        If Not myDataSet Is Nothing Then
            For i = 0 To myDataSet.Tables(0).Rows.Count - 1
                ' TriggerOrder picks the slot. Rows whose order is not 1 to 4 match no case and
                ' are skipped; if two rows share an order, the later one overwrites the earlier in
                ' that slot, ID included, so Save would then update only the later row.
                Select Case myDataSet.Tables(0).Rows(i)("TriggerOrder")
                    Case "1"
                        txtDevice1.Text = myDataSet.Tables(0).Rows(i)("TriggerName")
                        ' The checkbox and the enabled state of the name box and timer buttons are
                        ' both set here from the stored flag, so after Save this method reapplies
                        ' enabling from the value just written.
                        chkIsActiveDevice1.Checked = myDataSet.Tables(0).Rows(i)("TriggerIsActive")
                        lngDevice1ID = myDataSet.Tables(0).Rows(i)("TriggerID")
                        ' An inactive device gets a disabled name box and disabled timer buttons,
                        ' and its grid is bound to the timer query for ID 0 instead of the
                        ' device's own ID.
                        If myDataSet.Tables(0).Rows(i)("TriggerIsActive") = False Then
                            txtDevice1.Enabled = False
                            btnAddTime1.Enabled = False
                            btnEditTime1.Enabled = False
                            myDataSet2 = cls.DigitalOutputTimerGetDataSet(0, True)
                        Else
                            txtDevice1.Enabled = True
                            ' Active device: the grid is bound to the timers queried for this
                            ' slot's TriggerID.
                            myDataSet2 = cls.DigitalOutputTimerGetDataSet(lngDevice1ID, True)
                            btnAddTime1.Enabled = True
                            btnEditTime1.Enabled = True
                        End If
                        ' Binding makes the grid run its InitializeLayout handler below, where
                        ' columns are hidden, captioned and sized.
                        dgDevice1.DataSource = myDataSet2
                        dgDevice1.DataBind()
                    Case "2"
                        ' Slots 2 to 4 repeat the slot 1 steps with their own controls, ID field
                        ' and data set variable.
                        txtDevice2.Text = myDataSet.Tables(0).Rows(i)("TriggerName")
                        chkIsActiveDevice2.Checked = myDataSet.Tables(0).Rows(i)("TriggerIsActive")
                        lngDevice2ID = myDataSet.Tables(0).Rows(i)("TriggerID")
                        If myDataSet.Tables(0).Rows(i)("TriggerIsActive") = False Then
                            txtDevice2.Enabled = False
                            btnAddTime2.Enabled = False
                            btnEditTime2.Enabled = False
                            myDataSet3 = cls.DigitalOutputTimerGetDataSet(0, True)
                        Else
                            txtDevice2.Enabled = True
                            myDataSet3 = cls.DigitalOutputTimerGetDataSet(lngDevice2ID, True)
                            btnAddTime2.Enabled = True
                            btnEditTime2.Enabled = True
                        End If
                        dgDevice2.DataSource = myDataSet3
                        dgDevice2.DataBind()
                    Case "3"
                        txtDevice3.Text = myDataSet.Tables(0).Rows(i)("TriggerName")
                        chkIsActiveDevice3.Checked = myDataSet.Tables(0).Rows(i)("TriggerIsActive")
                        lngDevice3ID = myDataSet.Tables(0).Rows(i)("TriggerID")
                        If myDataSet.Tables(0).Rows(i)("TriggerIsActive") = False Then
                            txtDevice3.Enabled = False
                            btnAddTime3.Enabled = False
                            btnEditTime3.Enabled = False
                            myDataSet4 = cls.DigitalOutputTimerGetDataSet(0, True)
                        Else
                            txtDevice3.Enabled = True
                            myDataSet4 = cls.DigitalOutputTimerGetDataSet(lngDevice3ID, True)
                            btnAddTime3.Enabled = True
                            btnEditTime3.Enabled = True
                        End If
                        dgDevice3.DataSource = myDataSet4
                        dgDevice3.DataBind()
                    Case "4"
                        txtDevice4.Text = myDataSet.Tables(0).Rows(i)("TriggerName")
                        chkIsActiveDevice4.Checked = myDataSet.Tables(0).Rows(i)("TriggerIsActive")
                        lngDevice4ID = myDataSet.Tables(0).Rows(i)("TriggerID")
                        If myDataSet.Tables(0).Rows(i)("TriggerIsActive") = False Then
                            txtDevice4.Enabled = False
                            btnAddTime4.Enabled = False
                            btnEditTime4.Enabled = False
                            ' Slot 4 reuses the myDataSet4 variable that slot 3 also fills; each
                            ' grid keeps the data set object it was given, so assigning the
                            ' variable again leaves dgDevice3 bound to its own set.
                            myDataSet4 = cls.DigitalOutputTimerGetDataSet(0, True)
                        Else
                            txtDevice4.Enabled = True
                            myDataSet4 = cls.DigitalOutputTimerGetDataSet(lngDevice4ID, True)
                            btnAddTime4.Enabled = True
                            btnEditTime4.Enabled = True
                        End If
                        dgDevice4.DataSource = myDataSet4
                        dgDevice4.DataBind()
                End Select
            Next
        End If
    End Sub
    ''' <summary>
    ''' Writes one slot back to its tDigitalOutput row, picked by lngID, setting name, active flag
    ''' and order, and setting TriggerState to 0 on every save.
    ''' </summary>
    Private Sub SaveDevice(ByVal lngID As Long, ByVal strDeviceName As String, ByVal blnIsActive As Boolean, ByVal intOrder As Integer)
        Dim strSQL As String
        ' Any exception from building or running the update is reported here, so the Save handler
        ' still goes on to the remaining devices.
        Try
            ' Single quotes in the name are doubled so the name stays one SQL string literal:
            ' Pump's becomes 'Pump''s'. CInt(True) is -1 in Visual Basic, so Math.Abs turns True
            ' into 1 and False into 0. If lngID is 0 or matches no row, the UPDATE changes no
            ' rows.
            strSQL = "UPDATE tDigitalOutput " & _
                      "SET TriggerName = '" & Replace(strDeviceName, "'", "''") & _
                      "', TriggerState = 0" & _
                      ", TriggerIsActive = " & Math.Abs(CInt(blnIsActive)) & _
                      ", TriggerOrder = " & intOrder & _
                      " WHERE(TriggerID = " & lngID & ")"
            nonquerySQL(strSQL)
        Catch ex As Exception
            ' The message carries the slot number, e.g. "Device 3 could not be saved: " followed
            ' by the exception text.
            MessageBox.Show("Device " & intOrder & " could not be saved: " & ex.Message, "Save", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
#End Region
#Region "Events"
    ''' <summary>
    ''' Fills all four slots once when the form loads; after that only Save and the timer dialogs
    ''' refresh it.
    ''' </summary>
    Private Sub frmDigitalOutPutAddEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopulateForm()
    End Sub
    Private Sub UltraExplorerBar1_ItemClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick
        Try
            ' Explorer bar items are matched by Key; any key other than Save and Cancel does
            ' nothing.
            Select Case e.Item.Key
                Case "Save"
                    ' Slots are saved in order 1 to 4, each passing its fixed slot number as the
                    ' new TriggerOrder, so a device keeps the order of the slot it was shown in.
                    SaveDevice(lngDevice1ID, txtDevice1.Text, chkIsActiveDevice1.Checked, 1)
                    SaveDevice(lngDevice2ID, txtDevice2.Text, chkIsActiveDevice2.Checked, 2)
                    SaveDevice(lngDevice3ID, txtDevice3.Text, chkIsActiveDevice3.Checked, 3)
                    SaveDevice(lngDevice4ID, txtDevice4.Text, chkIsActiveDevice4.Checked, 4)
                    ' Reloading after the writes shows what the database now holds, including each
                    ' slot's enabled state under the newly saved active flags.
                    PopulateForm()
                Case "Cancel"
                    Me.Close()
            End Select
        Catch ex As Exception
            ' Catches what escapes SaveDevice's own handler, such as a failure while PopulateForm
            ' reloads the form.
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Opens the timer dialog for slot 1's device with 0 as the timer ID, where the edit button
    ''' passes the selected row's ID. ShowDialog blocks until the dialog closes, and the form is
    ''' then reloaded however it was closed.
    ''' </summary>
    Private Sub btnAddTime1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddTime1.Click
        Dim frmTemp As New frmDigitalOutPutTimerAddEdit(lngDevice1ID, 0)
        frmTemp.ShowDialog()
        PopulateForm()
    End Sub

    Private Sub btnEditTime1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditTime1.Click
        ' Edit needs an active grid row whose hidden TriggerTimerID cell holds a value; otherwise
        ' it only warns and opens nothing.
        If dgDevice1.ActiveRow Is Nothing OrElse dgDevice1.ActiveRow.Cells("TriggerTimerID").Value Is Nothing Then
            MessageBox.Show("Select a time to edit in the grid.", "Select Time", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        Else
            ' The selected ID is stored in gTriggerTimerID before the dialog is built, and the
            ' same value is passed to the dialog's constructor.
            gTriggerTimerID = dgDevice1.ActiveRow.Cells("TriggerTimerID").Value
            Dim frmTemp As New frmDigitalOutPutTimerAddEdit(lngDevice1ID, gTriggerTimerID)
            frmTemp.ShowDialog()
            ' Reloading here shows any changes made in the dialog to this slot's timer list.
            PopulateForm()
        End If
    End Sub

    ''' <summary>
    ''' Shapes slot 1's grid when it lays out bound data; every line looks up a column by name, so
    ''' it relies on the timer data set having exactly these columns.
    ''' </summary>
    Private Sub dgDevice1_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dgDevice1.InitializeLayout
        dgDevice1.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
        ' The ID columns are hidden but stay in each row, which is how the edit button can still
        ' read TriggerTimerID from the active row.
        dgDevice1.DisplayLayout.Bands(0).Columns("TriggerTimerID").Hidden = True
        dgDevice1.DisplayLayout.Bands(0).Columns("TriggerID").Hidden = True
        dgDevice1.DisplayLayout.Bands(0).Columns("TriggerTimerOnTime").Width = 120
        dgDevice1.DisplayLayout.Bands(0).Columns("TriggerTimerOnTime").Header.Caption = "Time"
        ' HH is the 24-hour clock, so a time of 2:05 PM shows as 14:05:00, with no date part.
        dgDevice1.DisplayLayout.Bands(0).Columns("TriggerTimerOnTime").Format = "HH:mm:ss"
        dgDevice1.DisplayLayout.Bands(0).Columns("TriggerTimerDuration").Width = 100
        dgDevice1.DisplayLayout.Bands(0).Columns("TriggerTimerDuration").Header.Caption = "Duration"
        dgDevice1.DisplayLayout.Bands(0).Columns("TriggerTimerIsActive").Width = 80
        dgDevice1.DisplayLayout.Bands(0).Columns("TriggerTimerIsActive").Header.Caption = "Active"
        ' The seven day columns each get width 80 and a short day caption.
        dgDevice1.DisplayLayout.Bands(0).Columns("TriggerTimerMon").Width = 80
        dgDevice1.DisplayLayout.Bands(0).Columns("TriggerTimerMon").Header.Caption = "Mon"
        dgDevice1.DisplayLayout.Bands(0).Columns("TriggerTimerTues").Width = 80
        dgDevice1.DisplayLayout.Bands(0).Columns("TriggerTimerTues").Header.Caption = "Tues"
        dgDevice1.DisplayLayout.Bands(0).Columns("TriggerTimerWed").Width = 80
        dgDevice1.DisplayLayout.Bands(0).Columns("TriggerTimerWed").Header.Caption = "Wed"
        dgDevice1.DisplayLayout.Bands(0).Columns("TriggerTimerThurs").Width = 80
        dgDevice1.DisplayLayout.Bands(0).Columns("TriggerTimerThurs").Header.Caption = "Thurs"
        dgDevice1.DisplayLayout.Bands(0).Columns("TriggerTimerFri").Width = 80
        dgDevice1.DisplayLayout.Bands(0).Columns("TriggerTimerFri").Header.Caption = "Fri"
        dgDevice1.DisplayLayout.Bands(0).Columns("TriggerTimerSat").Width = 80
        dgDevice1.DisplayLayout.Bands(0).Columns("TriggerTimerSat").Header.Caption = "Sat"
        dgDevice1.DisplayLayout.Bands(0).Columns("TriggerTimerSun").Width = 80
        dgDevice1.DisplayLayout.Bands(0).Columns("TriggerTimerSun").Header.Caption = "Sun"
    End Sub

    ''' <summary>
    ''' Slot 2's add, edit and layout handlers follow slot 1's, using lngDevice2ID and dgDevice2.
    ''' </summary>
    Private Sub btnAddTime2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddTime2.Click
        Dim frmTemp As New frmDigitalOutPutTimerAddEdit(lngDevice2ID, 0)
        frmTemp.ShowDialog()
        PopulateForm()
    End Sub
    Private Sub btnEditTime2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditTime2.Click
        ' As for slot 1, nothing opens unless dgDevice2 has an active row with a TriggerTimerID
        ' value.
        If dgDevice2.ActiveRow Is Nothing OrElse dgDevice2.ActiveRow.Cells("TriggerTimerID").Value Is Nothing Then
            MessageBox.Show("Select a time to edit in the grid.", "Select Time", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        Else
            gTriggerTimerID = dgDevice2.ActiveRow.Cells("TriggerTimerID").Value
            Dim frmTemp As New frmDigitalOutPutTimerAddEdit(lngDevice2ID, gTriggerTimerID)
            frmTemp.ShowDialog()
            PopulateForm()
        End If
    End Sub

    Private Sub dgDevice2_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dgDevice2.InitializeLayout
        dgDevice2.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
        dgDevice2.DisplayLayout.Bands(0).Columns("TriggerTimerID").Hidden = True
        dgDevice2.DisplayLayout.Bands(0).Columns("TriggerID").Hidden = True
        dgDevice2.DisplayLayout.Bands(0).Columns("TriggerTimerOnTime").Width = 120
        dgDevice2.DisplayLayout.Bands(0).Columns("TriggerTimerOnTime").Header.Caption = "Time"
        ' Same 24-hour time format as slot 1's grid.
        dgDevice2.DisplayLayout.Bands(0).Columns("TriggerTimerOnTime").Format = "HH:mm:ss"
        dgDevice2.DisplayLayout.Bands(0).Columns("TriggerTimerDuration").Width = 100
        dgDevice2.DisplayLayout.Bands(0).Columns("TriggerTimerDuration").Header.Caption = "Duration"
        dgDevice2.DisplayLayout.Bands(0).Columns("TriggerTimerIsActive").Width = 100
        dgDevice2.DisplayLayout.Bands(0).Columns("TriggerTimerIsActive").Header.Caption = "Active"
        dgDevice2.DisplayLayout.Bands(0).Columns("TriggerTimerMon").Width = 80
        dgDevice2.DisplayLayout.Bands(0).Columns("TriggerTimerMon").Header.Caption = "Mon"
        dgDevice2.DisplayLayout.Bands(0).Columns("TriggerTimerTues").Width = 80
        dgDevice2.DisplayLayout.Bands(0).Columns("TriggerTimerTues").Header.Caption = "Tues"
        dgDevice2.DisplayLayout.Bands(0).Columns("TriggerTimerWed").Width = 80
        dgDevice2.DisplayLayout.Bands(0).Columns("TriggerTimerWed").Header.Caption = "Wed"
        dgDevice2.DisplayLayout.Bands(0).Columns("TriggerTimerThurs").Width = 80
        dgDevice2.DisplayLayout.Bands(0).Columns("TriggerTimerThurs").Header.Caption = "Thurs"
        dgDevice2.DisplayLayout.Bands(0).Columns("TriggerTimerFri").Width = 80
        dgDevice2.DisplayLayout.Bands(0).Columns("TriggerTimerFri").Header.Caption = "Fri"
        dgDevice2.DisplayLayout.Bands(0).Columns("TriggerTimerSat").Width = 80
        dgDevice2.DisplayLayout.Bands(0).Columns("TriggerTimerSat").Header.Caption = "Sat"
        dgDevice2.DisplayLayout.Bands(0).Columns("TriggerTimerSun").Width = 80
        dgDevice2.DisplayLayout.Bands(0).Columns("TriggerTimerSun").Header.Caption = "Sun"
    End Sub

    ''' <summary>
    ''' Slot 3's handlers follow slot 1's, using lngDevice3ID and dgDevice3; the dialog again gets 0
    ''' as the timer ID when adding.
    ''' </summary>
    Private Sub btnAddTime3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddTime3.Click
        Dim frmTemp As New frmDigitalOutPutTimerAddEdit(lngDevice3ID, 0)
        frmTemp.ShowDialog()
        PopulateForm()
    End Sub
    Private Sub btnEditTime3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditTime3.Click
        ' Warns and opens nothing when dgDevice3 has no active row or its TriggerTimerID cell is
        ' empty.
        If dgDevice3.ActiveRow Is Nothing OrElse dgDevice3.ActiveRow.Cells("TriggerTimerID").Value Is Nothing Then
            MessageBox.Show("Select a time to edit in the grid.", "Select Time", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        Else
            gTriggerTimerID = dgDevice3.ActiveRow.Cells("TriggerTimerID").Value
            Dim frmTemp As New frmDigitalOutPutTimerAddEdit(lngDevice3ID, gTriggerTimerID)
            frmTemp.ShowDialog()
            ' Reloads all four slots, not just slot 3, since PopulateForm always rebuilds the
            ' whole form.
            PopulateForm()
        End If
    End Sub

    Private Sub dgDevice3_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dgDevice3.InitializeLayout
        dgDevice3.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
        dgDevice3.DisplayLayout.Bands(0).Columns("TriggerTimerID").Hidden = True
        dgDevice3.DisplayLayout.Bands(0).Columns("TriggerID").Hidden = True
        dgDevice3.DisplayLayout.Bands(0).Columns("TriggerTimerOnTime").Width = 120
        dgDevice3.DisplayLayout.Bands(0).Columns("TriggerTimerOnTime").Header.Caption = "Time"
        dgDevice3.DisplayLayout.Bands(0).Columns("TriggerTimerOnTime").Format = "HH:mm:ss"
        dgDevice3.DisplayLayout.Bands(0).Columns("TriggerTimerDuration").Width = 100
        dgDevice3.DisplayLayout.Bands(0).Columns("TriggerTimerDuration").Header.Caption = "Duration"
        dgDevice3.DisplayLayout.Bands(0).Columns("TriggerTimerIsActive").Width = 100
        dgDevice3.DisplayLayout.Bands(0).Columns("TriggerTimerIsActive").Header.Caption = "Active"
        dgDevice3.DisplayLayout.Bands(0).Columns("TriggerTimerMon").Width = 80
        dgDevice3.DisplayLayout.Bands(0).Columns("TriggerTimerMon").Header.Caption = "Mon"
        dgDevice3.DisplayLayout.Bands(0).Columns("TriggerTimerTues").Width = 80
        dgDevice3.DisplayLayout.Bands(0).Columns("TriggerTimerTues").Header.Caption = "Tues"
        dgDevice3.DisplayLayout.Bands(0).Columns("TriggerTimerWed").Width = 80
        dgDevice3.DisplayLayout.Bands(0).Columns("TriggerTimerWed").Header.Caption = "Wed"
        dgDevice3.DisplayLayout.Bands(0).Columns("TriggerTimerThurs").Width = 80
        dgDevice3.DisplayLayout.Bands(0).Columns("TriggerTimerThurs").Header.Caption = "Thurs"
        dgDevice3.DisplayLayout.Bands(0).Columns("TriggerTimerFri").Width = 80
        dgDevice3.DisplayLayout.Bands(0).Columns("TriggerTimerFri").Header.Caption = "Fri"
        dgDevice3.DisplayLayout.Bands(0).Columns("TriggerTimerSat").Width = 80
        dgDevice3.DisplayLayout.Bands(0).Columns("TriggerTimerSat").Header.Caption = "Sat"
        dgDevice3.DisplayLayout.Bands(0).Columns("TriggerTimerSun").Width = 80
        dgDevice3.DisplayLayout.Bands(0).Columns("TriggerTimerSun").Header.Caption = "Sun"
    End Sub
    ''' <summary>
    ''' Slot 4's handlers follow slot 1's, using lngDevice4ID and dgDevice4.
    ''' </summary>
    Private Sub btnAddTime4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddTime4.Click
        Dim frmTemp As New frmDigitalOutPutTimerAddEdit(lngDevice4ID, 0)
        frmTemp.ShowDialog()
        PopulateForm()
    End Sub
    Private Sub btnEditTime4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditTime4.Click
        ' Warns and opens nothing when dgDevice4 has no active row or its TriggerTimerID cell is
        ' empty.
        If dgDevice4.ActiveRow Is Nothing OrElse dgDevice4.ActiveRow.Cells("TriggerTimerID").Value Is Nothing Then
            MessageBox.Show("Select a time to edit in the grid.", "Select Time", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        Else
            ' gTriggerTimerID is overwritten with slot 4's selected ID, the same way each slot's
            ' edit button sets it.
            gTriggerTimerID = dgDevice4.ActiveRow.Cells("TriggerTimerID").Value
            Dim frmTemp As New frmDigitalOutPutTimerAddEdit(lngDevice4ID, gTriggerTimerID)
            frmTemp.ShowDialog()
            PopulateForm()
        End If
    End Sub

    ''' <summary>
    ''' Applies the same hidden ID columns, captions and day widths as the other three grids to slot
    ''' 4's grid.
    ''' </summary>
    Private Sub dgDevice4_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dgDevice4.InitializeLayout
        dgDevice4.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
        dgDevice4.DisplayLayout.Bands(0).Columns("TriggerTimerID").Hidden = True
        dgDevice4.DisplayLayout.Bands(0).Columns("TriggerID").Hidden = True
        dgDevice4.DisplayLayout.Bands(0).Columns("TriggerTimerOnTime").Width = 120
        dgDevice4.DisplayLayout.Bands(0).Columns("TriggerTimerOnTime").Header.Caption = "Time"
        dgDevice4.DisplayLayout.Bands(0).Columns("TriggerTimerOnTime").Format = "HH:mm:ss"
        dgDevice4.DisplayLayout.Bands(0).Columns("TriggerTimerDuration").Width = 100
        dgDevice4.DisplayLayout.Bands(0).Columns("TriggerTimerDuration").Header.Caption = "Duration"
        dgDevice4.DisplayLayout.Bands(0).Columns("TriggerTimerIsActive").Width = 100
        dgDevice4.DisplayLayout.Bands(0).Columns("TriggerTimerIsActive").Header.Caption = "Active"
        dgDevice4.DisplayLayout.Bands(0).Columns("TriggerTimerMon").Width = 80
        dgDevice4.DisplayLayout.Bands(0).Columns("TriggerTimerMon").Header.Caption = "Mon"
        dgDevice4.DisplayLayout.Bands(0).Columns("TriggerTimerTues").Width = 80
        dgDevice4.DisplayLayout.Bands(0).Columns("TriggerTimerTues").Header.Caption = "Tues"
        dgDevice4.DisplayLayout.Bands(0).Columns("TriggerTimerWed").Width = 80
        dgDevice4.DisplayLayout.Bands(0).Columns("TriggerTimerWed").Header.Caption = "Wed"
        dgDevice4.DisplayLayout.Bands(0).Columns("TriggerTimerThurs").Width = 80
        dgDevice4.DisplayLayout.Bands(0).Columns("TriggerTimerThurs").Header.Caption = "Thurs"
        dgDevice4.DisplayLayout.Bands(0).Columns("TriggerTimerFri").Width = 80
        dgDevice4.DisplayLayout.Bands(0).Columns("TriggerTimerFri").Header.Caption = "Fri"
        dgDevice4.DisplayLayout.Bands(0).Columns("TriggerTimerSat").Width = 80
        dgDevice4.DisplayLayout.Bands(0).Columns("TriggerTimerSat").Header.Caption = "Sat"
        dgDevice4.DisplayLayout.Bands(0).Columns("TriggerTimerSun").Width = 80
        dgDevice4.DisplayLayout.Bands(0).Columns("TriggerTimerSun").Header.Caption = "Sun"
    End Sub
End Class
