Imports System.Data.SqlClient

''' <summary>
''' Edits and tests the connection settings. Save writes ConnectionString to the config and returns
''' Yes (the new string applies after a restart); Cancel returns No.
''' </summary>
Public Class frmDatabaseConnection

    ''' <summary>
    ''' The version string only goes into the caption. The text boxes start from the parts of the
    ''' current gConnectionString.
    ''' </summary>
    Public Sub New(ByVal strSoftwareVersion As String)
        InitializeComponent()
        Me.Text = "Database Settings (" & strSoftwareVersion & ")"
        Try
            ' If the builder cannot parse gConnectionString it throws here, before any box is
            ' filled, so the catch fills only the database name.
            Dim builder As New SqlConnectionStringBuilder(gConnectionString)
            txtServer.Text = builder.DataSource
            txtDatabase.Text = builder.InitialCatalog
            txtUser.Text = builder.UserID
            txtPassword.Text = builder.Password
        Catch ex As Exception
            txtDatabase.Text = gStrDatabaseName
        End Try
    End Sub

    ''' <summary>
    ''' Test and Save both build from this, so the string that was tested is the one that gets
    ''' saved. PersistSecurityInfo True keeps the password in the ConnectionString after a
    ''' connection opens.
    ''' </summary>
    Private Function BuildConnectionString() As String
        Dim builder As New SqlConnectionStringBuilder
        builder.DataSource = txtServer.Text
        builder.InitialCatalog = txtDatabase.Text
        builder.PersistSecurityInfo = True
        builder.UserID = txtUser.Text
        builder.Password = txtPassword.Text
        Return builder.ConnectionString
    End Function

    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click
        If TestSQLConnection(BuildConnectionString()) Then
            MessageBox.Show("Connection succeeded.", "Test Connection", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("Connection failed.", "Test Connection", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Save runs no test first, so the settings are stored exactly as typed. Setting
        ' DialogResult also closes the modal form.
        clsAppConfigSettings.WriteSetting("ConnectionString", BuildConnectionString())
        Me.DialogResult = Windows.Forms.DialogResult.Yes
    End Sub

End Class
