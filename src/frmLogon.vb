Imports System.Data.SqlClient

''' <summary>
''' The BackEnd logon: the user name and password of an active user set gUserLogonID. Cancel leaves
''' it 0, so Main ends the program.
''' </summary>
Public Class frmLogon

    ''' <summary>
    ''' The UserID of the active user with this name (any case) and password (exact), or 0.
    ''' </summary>
    Friend Shared Function UserLogon(ByVal strUserName As String, ByVal strPassword As String) As Long
        Dim dtUsers As New DataTable
        Using daUsers As New SqlDataAdapter("SELECT UserID, UserPassword FROM xUsers WHERE (UserName = @UserName) AND (UserIsActive = 1)", gConnectionString)
            daUsers.SelectCommand.Parameters.Add("@UserName", SqlDbType.NVarChar, 50).Value = strUserName
            daUsers.Fill(dtUsers)
        End Using
        For Each drUser As DataRow In dtUsers.Rows
            If drUser("UserPassword") IsNot DBNull.Value AndAlso String.Equals(CStr(drUser("UserPassword")), strPassword, StringComparison.Ordinal) Then Return CLng(drUser("UserID"))
        Next
        Return 0
    End Function

    Private Sub btnLogon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogon.Click
        gUserLogonID = UserLogon(txtUserName.Text, txtPassword.Text)
        If gUserLogonID > 0 Then
            Me.Close()
        Else
            MessageBox.Show("The user name or password is not correct.", "Logon", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtPassword.Clear()
            txtPassword.Focus()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        gUserLogonID = 0
        Me.Close()
    End Sub

End Class
