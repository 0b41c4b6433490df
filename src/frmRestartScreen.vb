''' <summary>
''' Shown after the settings changed: the module globals are read once, so only a new start applies
''' them.
''' </summary>
Public Class frmRestartScreen

    Private Sub btnRestart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestart.Click
        Application.Restart()
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

End Class
