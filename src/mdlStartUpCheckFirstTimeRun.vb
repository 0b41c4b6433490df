' Drives what happens when the configured database cannot be reached, and builds a new database
' and tables from SQL scripts. CheckFirstTimeRun picks a dialog flow from the FirstRun flag. On
' first run it can create the single-version database and tables, save the resulting connection
' string, and show the restart screen. Otherwise it offers to reconfigure the connection. Each
' Create function reads a script through GetFileContents, runs it through ExecuteScriptBatches,
' and reports failure by returning False with the exception text in its ByRef ErrorMessage.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Text.RegularExpressions
Module mdlStartUpCheckFirstTimeRun

    ''' <summary>
    ''' Module-level dialog state, reused by each step of CheckFirstTimeRun and kept between calls.
    ''' </summary>
    Private frm As Form
    Private intResult As DialogResult
    Dim tempArr As String() = Nothing
    Dim strText As String = ""

    ''' <summary>
    ''' blnViewOnly suppresses the abort message and the process kill, so the caller keeps running
    ''' when the user cancels. If FirstRun is Nothing, the method does nothing.
    ''' </summary>
    Public Sub CheckFirstTimeRun(ByVal blnViewOnly As Boolean)
        Try
            If Not mdlStartUp.gStrFirstTimeRun Is Nothing Then
                If mdlStartUp.gStrFirstTimeRun.Equals("1") Then
                    strText = "Server / Database Not Found !!!" & vbCrLf & vbCrLf & "Please select one of the following options: "
                    frm = New frmDatabaseConnectionLost(strText, True)
                    intResult = frm.ShowDialog()
                    ' Yes opens the connection settings form. OK creates the database and tables
                    ' for the single version. Any other result counts as an abort.
                    If intResult = Windows.Forms.DialogResult.Yes Then
                        frm = New frmDatabaseConnection(gStrSoftwareVersion)
                        intResult = frm.ShowDialog()
                        ' Only No and Yes are handled here; any other result from the settings
                        ' form falls through and the method returns.
                        If intResult = Windows.Forms.DialogResult.No Then
                            ' Process.Kill ends the process at once, without running the normal
                            ' Windows Forms shutdown.
                            If Not blnViewOnly Then MessageBox.Show("User aborted operation! Exiting Program!", "Connecting To Database", MessageBoxButtons.OK, MessageBoxIcon.Warning) : Process.GetCurrentProcess.Kill()
                        ElseIf intResult = Windows.Forms.DialogResult.Yes Then
                            MessageBox.Show("Connection string saved. You must restart program to activate new setting", "Save Connection String", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Application.Run(New frmRestartScreen)
                            Exit Sub
                        End If
                    ElseIf intResult = Windows.Forms.DialogResult.OK Then
                        Dim strConnectionString As String = ""
                        Dim strErrorMessage As String = ""
                        ' The version check ignores case. For any version other than "single", OK
                        ' does nothing and the method returns.
                        If gStrSoftwareVersion.ToLower.Equals("single") Then

                            ' The tables are created only after the database is created. If the
                            ' tables fail, the new database stays in place and the error text is
                            ' shown.
                            If CreateDatabaseForSingle(strErrorMessage) Then
                                If CreateTablesForSingle(strErrorMessage, strConnectionString) Then
                                    ' Saving the connection string and clearing FirstRun means the
                                    ' next start takes the connected path in Main.
                                    gConnectionString = strConnectionString
                                    Call clsAppConfigSettings.WriteSetting("ConnectionString", gConnectionString)
                                    gStrFirstTimeRun = "0"
                                    Call clsAppConfigSettings.WriteSetting("FirstRun", "0")
                                    MsgBox("Database and Tables Created. You need to exit and restart application to apply new settings !", MsgBoxStyle.Information, "Create New Database")
                                    Application.Run(New frmRestartScreen)
                                Else
                                    MsgBox("Failed to create Tables !" & vbNewLine & strErrorMessage, MsgBoxStyle.Exclamation, "Create New Database")
                                End If
                            Else
                                MsgBox("Failed to create Database !" & vbNewLine & strErrorMessage, MsgBoxStyle.Exclamation, "Create New Database")
                            End If
                        End If
                    Else
                        If Not blnViewOnly Then MessageBox.Show("User aborted operation! Exiting Program!", "Connecting To Database", MessageBoxButtons.OK, MessageBoxIcon.Warning) : Process.GetCurrentProcess.Kill()
                    End If
                Else
                    ' Outside first run, only the prompt text depends on blnViewOnly; the dialogs
                    ' that follow are the same.
                    If Not blnViewOnly Then
                        strText = "System can not connect to Database Server. Please check your connection. Check your cables. Make sure you are connected to the network. Do you want to re-configure Database Settings now?"
                    Else
                        strText = "Do you want to re-configure Database Settings now?"
                    End If
                    frm = New frmDatabaseConnectionLost(strText, False)
                    intResult = frm.ShowDialog()

                    If intResult = Windows.Forms.DialogResult.Yes Then
                        frm = New frmDatabaseConnection(gStrSoftwareVersion)
                        intResult = frm.ShowDialog()

                        If intResult = Windows.Forms.DialogResult.Yes Then
                            MessageBox.Show("Database Settings has been changed. You must restart program to apply", "Database Settings", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            ' This local frm hides the module-level field for the rest of this
                            ' block.
                            Dim frm As frmRestartScreen = New frmRestartScreen
                            frm.ShowDialog()
                            Exit Sub
                        Else
                            If Not blnViewOnly Then MessageBox.Show("User aborted operation! Exiting Program!", "Connecting To Database", MessageBoxButtons.OK, MessageBoxIcon.Warning) : Process.GetCurrentProcess.Kill()
                            Exit Sub
                        End If
                    Else
                        If Not blnViewOnly Then MessageBox.Show("User aborted operation! Exiting Program!", "Connecting To Database", MessageBoxButtons.OK, MessageBoxIcon.Warning) : Process.GetCurrentProcess.Kill()
                        Exit Sub
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("First Time Run Check: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Connects to master on a named instance on the local machine and runs the create-database
    ''' script with the file paths substituted. An empty script returns False and leaves
    ''' ErrorMessage unchanged.
    ''' </summary>
    Function CreateDatabaseForSingle(ByRef ErrorMessage As String) As Boolean
        Dim ReturnValue As Boolean = True
        Dim strConnectionString As String
        ' gStrSingleDBLogin is appended after Persist Security Info, so it must supply its own
        ' credential keys in connection-string form.
        strConnectionString = "Data Source=" & Environment.MachineName & "\CYROFEN;Initial Catalog=master;Persist Security Info=True;" & gStrSingleDBLogin
        Dim strExecuteSQL As String = ""

        Try
            strExecuteSQL = GetFileContents(gStrCreateDBFilePath)
            If strExecuteSQL.Length > 0 Then
                ' GO is a batch separator that SqlClient does not accept, so the script is split
                ' on lines holding only GO and each batch runs in turn on one connection.
                ' The preset file paths in the script must match gStrPresetDBFilePath and
                ' gStrPresetDBLogPath exactly, or no replacement takes place.
                strExecuteSQL = strExecuteSQL.Replace(gStrPresetDBFilePath, gStrDBFilePath)
                strExecuteSQL = strExecuteSQL.Replace(gStrPresetDBLogPath, gStrDBLogPath)
                ExecuteScriptBatches(strConnectionString, strExecuteSQL)
            Else
                ReturnValue = False
            End If
        Catch ex As Exception
            ReturnValue = False
            ErrorMessage = ex.Message
        End Try

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Same steps as CreateDatabaseForSingle, but it connects to master on strServer with the
    ''' caller's user and password.
    ''' </summary>
    Function CreateDatabaseForEnterprise(ByRef ErrorMessage As String, ByVal strServer As String, ByVal strDBName As String, ByVal strUser As String, ByVal strPass As String) As Boolean
        Dim ReturnValue As Boolean = True
        Dim strConnectionString As String
        strConnectionString = "Data Source=" & strServer & ";Initial Catalog=" & "master" & ";Persist Security Info=True;User ID=" & strUser & ";Password=" & strPass
        Dim strExecuteSQL As String = ""

        Try
            strExecuteSQL = GetFileContents(gStrCreateDBFilePath)
            If strExecuteSQL.Length > 0 Then
                strExecuteSQL = strExecuteSQL.Replace(gStrPresetDBFilePath, gStrDBFilePath)
                strExecuteSQL = strExecuteSQL.Replace(gStrPresetDBLogPath, gStrDBLogPath)
                ExecuteScriptBatches(strConnectionString, strExecuteSQL)
            Else
                ReturnValue = False
            End If
        Catch ex As Exception
            ReturnValue = False
            ErrorMessage = ex.Message
        End Try

        Return ReturnValue
    End Function
    ''' <summary>
    ''' Runs the create-tables script against gStrDatabaseName on the same local instance as
    ''' CreateDatabaseForSingle.
    ''' </summary>
    Function CreateTablesForSingle(ByRef ErrorMessage As String, ByRef ConnectionString As String) As Boolean
        Dim ReturnValue As Boolean = True
        Dim strConnectionString As String
        strConnectionString = "Data Source=" & Environment.MachineName & "\CYROFEN;Initial Catalog=" & gStrDatabaseName & ";Persist Security Info=True;" & gStrSingleDBLogin
        Dim strExecuteSQL As String = ""

        Try
            strExecuteSQL = GetFileContents(gStrCreateTableFilePath)
            If strExecuteSQL.Length > 0 Then
                ExecuteScriptBatches(strConnectionString, strExecuteSQL)
                ' The connection string is returned only after every batch has run; on any failure
                ' the caller's value is left as it was.
                ConnectionString = strConnectionString
            Else
                ReturnValue = False
            End If
        Catch ex As Exception
            ReturnValue = False
            ErrorMessage = ex.Message
        End Try

        Return ReturnValue
    End Function
    ''' <summary>
    ''' Runs the create-tables script against strDBName on strServer with the caller's credentials,
    ''' and returns that connection string when it succeeds.
    ''' </summary>
    Function CreateTablesForEnterprise(ByRef ErrorMessage As String, ByRef ConnectionString As String, ByVal strServer As String, ByVal strDBName As String, ByVal strUser As String, ByVal strPass As String) As Boolean
        Dim ReturnValue As Boolean = True
        Dim strConnectionString As String
        strConnectionString = "Data Source=" & strServer & ";Initial Catalog=" & strDBName & ";Persist Security Info=True;User ID=" & strUser & ";Password=" & strPass
        Dim strExecuteSQL As String = ""

        Try
            strExecuteSQL = GetFileContents(gStrCreateTableFilePath)
            If strExecuteSQL.Length > 0 Then
                ExecuteScriptBatches(strConnectionString, strExecuteSQL)
                ConnectionString = strConnectionString
            Else
                ReturnValue = False
            End If
        Catch ex As Exception
            ReturnValue = False
            ErrorMessage = ex.Message
        End Try

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Returns the whole file as text. On a read error it shows a message and returns an empty
    ''' string, which the callers' length check turns into a False result with no ErrorMessage.
    ''' </summary>
    Function GetFileContents(ByVal FullPath As String) As String
        Dim strContents As String
        Dim objReader As StreamReader
        strContents = ""

        Try
            objReader = New StreamReader(FullPath)
            strContents = objReader.ReadToEnd()
            objReader.Close()
            Return strContents
        Catch Ex As Exception
            MessageBox.Show("mdlStartUpCheckFirstTimeRun (GetFileContents) - " & Ex.Message)
        End Try

        Return strContents
    End Function

    ''' <summary>
    ''' Splits the script on lines holding only GO, in any case, because Multiline makes ^ and $
    ''' match at line breaks. For example, "CREATE DATABASE X", a line "GO", then "USE X" give two
    ''' batches; blank batches are skipped. A failing batch throws to the caller, after the earlier
    ''' batches have already run.
    ''' </summary>
    Private Sub ExecuteScriptBatches(ByVal strConnectionString As String, ByVal strScript As String)
        Using cn As New SqlConnection(strConnectionString)
            cn.Open()
            For Each strBatch As String In Regex.Split(strScript, "^\s*GO\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
                If strBatch.Trim.Length > 0 Then
                    Using cmd As New SqlCommand(strBatch, cn)
                        cmd.ExecuteNonQuery()
                    End Using
                End If
            Next
        End Using
    End Sub


End Module
