''' <summary>
''' Asks what to do when the database cannot be reached: Yes re-configures the connection, OK creates
''' a new database (offered on the first run only), Cancel aborts.
''' </summary>
Public Class frmDatabaseConnectionLost

    Public Sub New(ByVal strMessage As String, ByVal blnFirstRun As Boolean)
        InitializeComponent()
        lblMessage.Text = strMessage
        btnCreateDatabase.Visible = blnFirstRun
    End Sub

End Class
