''' <summary>
''' Shows a message while a long task runs on the UI thread (the reconciliation at start).
''' </summary>
Public Class frmWait

    Public Sub New(ByVal strMessage As String)
        InitializeComponent()
        lblMessage.Text = strMessage
    End Sub

End Class
