''' <summary>
''' Steps the first marker of every radial gauge in Gauge1 from 0 to 100 when the button is clicked,
''' pausing per gauge and pumping messages so each step repaints.
''' </summary>
Public Class frmDashboard

    Private Sub frmDashboard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Disabling the button stops DoEvents from running a second click inside this loop.
        Button1.Enabled = False
        For i As Integer = 0 To 100
            System.Windows.Forms.Application.DoEvents()
            For Each g As Infragistics.UltraGauge.Resources.Gauge In Gauge1.Gauges
                If TypeOf g Is Infragistics.UltraGauge.Resources.RadialGauge Then
                    Dim rg As Infragistics.UltraGauge.Resources.RadialGauge = g
                    rg.Scales(0).Markers(0).Value = i
                    ' The pause is per radial gauge, so two gauges make the 101 steps take about
                    ' 20 seconds.
                    Threading.Thread.Sleep(100)

                End If
            Next
        Next
        Button1.Enabled = True
    End Sub
End Class
