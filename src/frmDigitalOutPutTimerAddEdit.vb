''' <summary>
''' Adds a timer to a digital output, or edits one: the time it switches the output on, how many
''' seconds it stays on, and the weekdays it runs (tTriggerTimer).
''' </summary>
Public Class frmDigitalOutPutTimerAddEdit

    ''' <summary>
    ''' The device passed to both Insert and Update, so a new timer is attached to it.
    ''' </summary>
    Private m_lngDeviceID As Long
    ''' <summary>
    ''' 0 adds a new timer.
    ''' </summary>
    Private m_lngTriggerTimerID As Long

    Public Sub New(ByVal lngDeviceID As Long, ByVal lngTriggerTimerID As Long)

        InitializeComponent()

        m_lngDeviceID = lngDeviceID
        m_lngTriggerTimerID = lngTriggerTimerID

    End Sub

    ''' <summary>
    ''' A day column may hold NULL, which counts as not ticked.
    ''' </summary>
    Private Shared Function Flag(ByVal objValue As Object) As Boolean
        ' AndAlso skips CBool when the value is DBNull, because CBool cannot convert DBNull. For
        ' example, NULL gives False and 1 gives True.
        Return Not objValue Is DBNull.Value AndAlso CBool(objValue)
    End Function

    Private Sub PopulateForm()
        ' The id must exist: if it has no row, Rows(0) throws.
        Dim dr As DataRow = clstTriggerTimer.GetRecord(m_lngTriggerTimerID).Tables(0).Rows(0)
        dtOnTime.Value = dr("TriggerTimerOnTime")
        ' The "0" format rounds to whole seconds, so a stored 12.6 shows as 13 and is saved back
        ' as 13.
        txtDuration.Text = CDec(dr("TriggerTimerDuration")).ToString("0")
        chkIsActive.Checked = Flag(dr("TriggerTimerIsActive"))
        chkMon.Checked = Flag(dr("TriggerTimerMon"))
        chkTues.Checked = Flag(dr("TriggerTimerTues"))
        chkWed.Checked = Flag(dr("TriggerTimerWed"))
        chkThurs.Checked = Flag(dr("TriggerTimerThurs"))
        chkFri.Checked = Flag(dr("TriggerTimerFri"))
        chkSat.Checked = Flag(dr("TriggerTimerSat"))
        chkSun.Checked = Flag(dr("TriggerTimerSun"))
    End Sub

    Private Sub SaveTimer()
        Try
            ' An id above 0 updates that row. Otherwise a new row is inserted for m_lngDeviceID.
            If m_lngTriggerTimerID > 0 Then
                ' CDec throws on a blank or non-numeric duration. The catch then shows the
                ' message, and because Close is never reached the form stays open for correction.
                clstTriggerTimer.Update(m_lngTriggerTimerID, m_lngDeviceID, dtOnTime.Value, CDec(txtDuration.Text), chkIsActive.Checked, _
                                        chkMon.Checked, chkTues.Checked, chkWed.Checked, chkThurs.Checked, chkFri.Checked, chkSat.Checked, chkSun.Checked)
            Else
                clstTriggerTimer.Insert(m_lngDeviceID, dtOnTime.Value, CDec(txtDuration.Text), chkIsActive.Checked, _
                                        chkMon.Checked, chkTues.Checked, chkWed.Checked, chkThurs.Checked, chkFri.Checked, chkSat.Checked, chkSun.Checked)
            End If
            ' The form closes only after the write has succeeded.
            Me.Close()
        Catch ex As Exception
            MessageBox.Show("frmDigitalOutPutTimerAddEdit (SaveTimer) - " & ex.Message)
        End Try
    End Sub

    Private Sub frmDigitalOutPutTimerAddEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If m_lngTriggerTimerID > 0 Then
            Me.Text = "Timer - Edit"
            PopulateForm()
        Else
            Me.Text = "Timer - Add"
            ' A new timer defaults to an on time of midnight today and starts active.
            dtOnTime.Value = Today
            chkIsActive.Checked = True
        End If
    End Sub

    Private Sub UltraExplorerBar1_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick
        ' Only the "Save" and "Cancel" item keys do anything. Any other item is ignored.
        Select Case e.Item.Key
            Case "Save"
                SaveTimer()
            Case "Cancel"
                Me.Close()
        End Select
    End Sub

End Class
