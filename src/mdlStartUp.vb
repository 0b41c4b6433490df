' Holds the application-wide state as public fields, most of them read from app settings when the
' module first loads, and runs startup from Main. Main first ends any other running copy of the
' program and then tries the configured connection. On success it adds any missing schema columns,
' seeds lookup data, loads or defaults the relay serial and printer settings, and opens the form
' chosen by the Mode setting. On failure it restores the backed-up settings or hands over to
' CheckFirstTimeRun. The schema additions must run before SetContactIsShowTimeSheet, which updates
' a column they add.
Imports System.IO
Module mdlStartUp
    Public gDayStartHour As String
    Public gPermission As String
    ''' <summary>
    ''' Read once when the module initialises; the first-run path in CheckFirstTimeRun overwrites it
    ''' with the connection string it builds.
    ''' </summary>
    Public gConnectionString As String = System.Configuration.ConfigurationManager.AppSettings("ConnectionString")
    ''' <summary>
    ''' The setting is converted implicitly from text to Double, so a non-numeric value fails while
    ''' the module is being initialised.
    ''' </summary>
    Public gdblDefaultHoursPerDay As Double = System.Configuration.ConfigurationManager.AppSettings("DefaultHoursPerDay")
    ''' <summary>
    ''' When this is "1", CheckFirstTimeRun takes the first-run path. Main resets it to "0" whenever
    ''' the configured connection succeeds.
    ''' </summary>
    Public gStrFirstTimeRun As String = System.Configuration.ConfigurationManager.AppSettings("FirstRun")
    ''' <summary>
    ''' The login that the first run of the single version creates the database with; it ends up in
    ''' the saved ConnectionString.
    ''' </summary>
    Public gStrSingleDBLogin As String = System.Configuration.ConfigurationManager.AppSettings("SingleDBLogin")
    ''' <summary>
    ''' Stored encrypted in the config and decrypted once by DESDecryptString when the module
    ''' initialises.
    ''' </summary>
    Public gStringDBSetUpPass As String = DESDecryptString(System.Configuration.ConfigurationManager.AppSettings("DBSetUpPass"))
    ''' <summary>
    ''' Used as the Initial Catalog when the single version creates its tables.
    ''' </summary>
    Public gStrDatabaseName As String = "TorsaNo"
    ''' <summary>
    ''' Passed to BackUpConfig and RestoreConfig, which save and restore the settings under this
    ''' name.
    ''' </summary>
    Public gApplicationFolderName = "TorsaNo"
    Public gStrSoftwareVersion As String = System.Configuration.ConfigurationManager.AppSettings("SoftwareVersion")
    Public gSyncMethod As String = System.Configuration.ConfigurationManager.AppSettings("SynchronizationMethod")
    ''' <summary>
    ''' Main opens frmParent only if this is above zero after the logon dialog closes.
    ''' </summary>
    Public gUserLogonID As Long
    Public gContact As String
    Public gJobNumber As String
    Public gContactID As Long
    Public gKeyBoardResult As String
    Public gUserID As Long
    Public gCompanyID As Long
    Public gMessageID As Long
    Public gJobID As Long
    Public gMessage As String
    Public gJobTimeSheetID As Long
    Public gblnLiveData As Boolean
    Public gDateStart As Date
    Public gDateEnd As Date
    Public gTransactionID As Guid
    Public gTimeSheetID As Long
    Public gDate As Date
    Public gConfigurationID As Long
    Public gAbsentType As String
    Public gLeaveID As String
    Public gPaymentTypeID As Long
    Public gTriggerTimerID As Long
    Public gRestart As Boolean = False

    ''' <summary>
    ''' Filled by Main from the Relay* settings, or from the same defaults it writes when those
    ''' settings are absent.
    ''' </summary>
    Public g_strSerialPortName As String
    Public g_strSerialBaudRate As String
    Public g_strSerialDatabit As String
    Public g_strSerialStopBit As String
    Public g_strSerialHandshake As String
    Public g_strParity As String

    Public g_strReportView As String
    ''' <summary>
    ''' Holds "_" when no printer was stored, since Main writes that marker in place of an absent
    ''' value.
    ''' </summary>
    Public g_strDefaultPrinter As String
    Public g_strScannedCode As String
    Public gMultiscan As Boolean

    ''' <summary>
    ''' Search text replaced in the create-database script by gStrDBFilePath and gStrDBLogPath
    ''' before the script runs.
    ''' </summary>
    Public gStrPresetDBFilePath As String = "C:\Program Files (x86)\Microsoft SQL Server\MSSQL.1\MSSQL\DATA\TorsaNo.mdf"
    Public gStrPresetDBLogPath As String = "C:\Program Files (x86)\Microsoft SQL Server\MSSQL.1\MSSQL\DATA\TorsaNo_log.ldf"
    Public gStrDBFilePath As String = ""
    Public gStrDBLogPath As String = ""
    Public gStrDBFileName As String = "TorsaNo.mdf"
    Public gStrDBLogName As String = "TorsaNo.ldf"
    ''' <summary>
    ''' Resolved against the startup folder, so the SQL Scripts folder must sit beside the
    ''' executable.
    ''' </summary>
    Public gStrCreateDBFilePath As String = Application.StartupPath & "\SQL Scripts\CyrofenAssetManager_CreateDatabase.sql"
    Public gStrCreateTableFilePath As String = Application.StartupPath & "\SQL Scripts\CyrofenAssetManager_CreateTables.sql"

    ''' <summary>
    ''' Returns 1 if TestSQLConnection succeeds. Otherwise, when the ini file named by
    ''' ApplicationIniPath exists, it copies that file's first line into the ConnectionString
    ''' setting and returns -1. If the file is absent, or an exception is shown in a message, it
    ''' falls through and returns 0, the Integer default.
    ''' </summary>
    Private Function ReloadConnection() As Integer
        Try
            ' Refreshes ApplicationIniPath before it is read further down.
            SetPath()
            If TestSQLConnection("") = True Then
                Return 1
            Else
                If File.Exists(clsAppConfigSettings.ReadSetting("ApplicationIniPath")) Then
                    Dim s As StreamReader = New StreamReader(clsAppConfigSettings.ReadSetting("ApplicationIniPath"))
                    ' Only the first line is taken as the connection string; any further lines are
                    ' ignored.
                    Dim gStrConnectionString As String = s.ReadLine()
                    s.Close()
                    s.Dispose()
                    clsAppConfigSettings.WriteSetting("ConnectionString", gStrConnectionString)
                    ' Deleting the file means it is applied once; a later call finds no file and
                    ' returns 0.
                    File.Delete(clsAppConfigSettings.ReadSetting("ApplicationIniPath"))
                    Return -1
                End If
            End If
        Catch ex As Exception : MessageBox.Show("ReloadConnection - " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Builds the ini path from the first five backslash-separated parts of the executable's
    ''' folder. For example, C:\A\B\C\D\bin splits into C:, A, B, C, D and bin, which gives
    ''' C:\A\B\C\D\TimeSystem.ini. With fewer than five parts the indexing throws, the empty catch
    ''' swallows it, and ApplicationIniPath keeps its old value.
    ''' </summary>
    Private Sub SetPath()
        Dim gStrTemp As String
        Dim gArrTemp As String()
        Try
            gStrTemp = My.Application.Info.DirectoryPath
            gArrTemp = Split(gStrTemp, "\")
            gStrTemp = gArrTemp(0) & "\"
            gStrTemp = gStrTemp & gArrTemp(1) & "\"
            gStrTemp = gStrTemp & gArrTemp(2) & "\"
            gStrTemp = gStrTemp & gArrTemp(3) & "\"
            gStrTemp = gStrTemp & gArrTemp(4) & "\"
            gStrTemp = gStrTemp & "TimeSystem.ini"
            clsAppConfigSettings.WriteSetting("ApplicationIniPath", gStrTemp)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sets ContactIsShowTimeSheet to 1 only where it is NULL, so contacts that existed before the
    ''' column was added show timesheets and values already set are kept. It runs on every start and
    ''' changes nothing once all rows are filled.
    ''' </summary>
    Private Sub SetContactIsShowTimeSheet()
        Dim strSQL As String = "UPDATE tContactOptions SET ContactIsShowTimeSheet = 1 WHERE(ContactIsShowTimeSheet Is NULL)"

        Using sqlConn As New SqlClient.SqlConnection(gConnectionString)
            sqlConn.Open()
            Using sqlcmd As New SqlClient.SqlCommand(strSQL, sqlConn)
                sqlcmd.ExecuteNonQuery()
            End Using
            sqlConn.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Creates a shortcut named after the product, pointing at the running executable, on the
    ''' desktop and/or in the Startup folder. An existing .lnk of that name is left untouched, even
    ''' if it points elsewhere. Any failure is swallowed.
    ''' </summary>
    Private Sub CreateShortCuts(ByVal blnDeskTop As Boolean, ByVal blnStartup As Boolean)
        Dim objWShell As IWshRuntimeLibrary.WshShellClass
        Dim objShortcut As IWshRuntimeLibrary.IWshShortcut
        Dim strApplicationName As String
        Dim strDesktopCreate As String
        Dim strStartupCreate As String
        Try

            objWShell = New IWshRuntimeLibrary.WshShellClass

            strApplicationName = Application.ProductName

            'Desktop Shortcuts
            If blnDeskTop Then
                strDesktopCreate = Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory)
                If Not System.IO.File.Exists(strDesktopCreate & "\" & strApplicationName & ".lnk") Then
                    objShortcut = objWShell.CreateShortcut(strDesktopCreate & "\" & strApplicationName & ".lnk")
                    ' The target is the executing assembly's file location, so the shortcut
                    ' follows wherever the program was started from.
                    objShortcut.TargetPath = System.Reflection.Assembly.GetExecutingAssembly().Location
                    objShortcut.Save()
                End If
            End If

            'Startup Shortcuts
            If blnStartup Then
                strStartupCreate = Environment.GetFolderPath(System.Environment.SpecialFolder.Startup)
                If Not System.IO.File.Exists(strStartupCreate & "\" & strApplicationName & ".lnk") Then
                    objShortcut = objWShell.CreateShortcut(strStartupCreate & "\" & strApplicationName & ".lnk")
                    objShortcut.TargetPath = System.Reflection.Assembly.GetExecutingAssembly().Location
                    objShortcut.Save()
                End If
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Program entry point. Every step runs inside one Try, so an exception at any stage shows a
    ''' message and ends startup without opening a main form.
    ''' </summary>
    Sub Main()
        Dim strDefaultAccessMode As String
        Dim objTimeSystem As clsTimeAndattendanceSystem
        Dim frmLogon As frmLogon
        Dim frm As Form

        Try
            ' Runs before the database is touched, so only this instance goes on to change the
            ' schema and settings.
            KillProces()

            ' The settings are backed up only after a successful connection. A later failed start
            ' can then bring back this known-good copy through RestoreConfig.
            If clsGeneralMethods.ConnectToDatabase(gConnectionString) Then   'Database connected, no changes was made to the INI file by end-user
                gStrFirstTimeRun = "0"
                Call clsAppConfigSettings.WriteSetting("FirstRun", "0")
                Call clsGeneralMethods.BackUpConfig(gApplicationFolderName)

                'Add Columns as required ------------------------------------------------------------------------------------
                Call clsGeneralMethods.SQLAddFieldToTable("tPaymentType", "PaymentTypePaidBreak", clsGeneralMethods.DataType._Numeric, 2)
                ' These calls run on every start, so adding a field must tolerate a column that
                ' already exists; otherwise the exception ends startup through Main's catch.
                Call clsGeneralMethods.SQLAddFieldToTable("tPaymentType", "PaymentTypeFriPaidBreak", clsGeneralMethods.DataType._Numeric, 2)
                Call clsGeneralMethods.SQLAddFieldToTable("tPaymentType", "PaymentTypeSatPaidBreak", clsGeneralMethods.DataType._Numeric, 2)
                Call clsGeneralMethods.SQLAddFieldToTable("tPaymentType", "PaymentTypeSunPaidBreak", clsGeneralMethods.DataType._Numeric, 2)
                Call clsGeneralMethods.SQLAddFieldToTable("tPaymentType", "PaymentTypePubPaidBreak", clsGeneralMethods.DataType._Numeric, 2)

                ' Fixed-time values per payment type, following the same weekday, Friday,
                ' Saturday, Sunday and public-holiday pattern as the paid-break columns above.
                Call clsGeneralMethods.SQLAddFieldToTable("tPaymentType", "PaymentTypeFixTime", clsGeneralMethods.DataType._Numeric, 2)
                Call clsGeneralMethods.SQLAddFieldToTable("tPaymentType", "PaymentTypeFriFixTime", clsGeneralMethods.DataType._Numeric, 2)
                Call clsGeneralMethods.SQLAddFieldToTable("tPaymentType", "PaymentTypeSatFixTime", clsGeneralMethods.DataType._Numeric, 2)
                Call clsGeneralMethods.SQLAddFieldToTable("tPaymentType", "PaymentTypeSunFixTime", clsGeneralMethods.DataType._Numeric, 2)
                Call clsGeneralMethods.SQLAddFieldToTable("tPaymentType", "PaymentTypePubFixTime", clsGeneralMethods.DataType._Numeric, 2)

                'contact start and finish time
                Call clsGeneralMethods.SQLAddFieldToTable("tContactOptions", "ContactEntryStartMon", clsGeneralMethods.DataType._String, 2)
                ' Per-day entry start and end columns for each contact, added as string fields in
                ' Start/End pairs for Monday through Sunday.
                Call clsGeneralMethods.SQLAddFieldToTable("tContactOptions", "ContactEntryEndMon", clsGeneralMethods.DataType._String, 2)
                Call clsGeneralMethods.SQLAddFieldToTable("tContactOptions", "ContactEntryStartTues", clsGeneralMethods.DataType._String, 2)
                Call clsGeneralMethods.SQLAddFieldToTable("tContactOptions", "ContactEntryEndTues", clsGeneralMethods.DataType._String, 2)
                Call clsGeneralMethods.SQLAddFieldToTable("tContactOptions", "ContactEntryStartWed", clsGeneralMethods.DataType._String, 2)
                Call clsGeneralMethods.SQLAddFieldToTable("tContactOptions", "ContactEntryEndWed", clsGeneralMethods.DataType._String, 2)
                Call clsGeneralMethods.SQLAddFieldToTable("tContactOptions", "ContactEntryStartThurs", clsGeneralMethods.DataType._String, 2)
                Call clsGeneralMethods.SQLAddFieldToTable("tContactOptions", "ContactEntryEndThurs", clsGeneralMethods.DataType._String, 2)
                Call clsGeneralMethods.SQLAddFieldToTable("tContactOptions", "ContactEntryStartFri", clsGeneralMethods.DataType._String, 2)
                Call clsGeneralMethods.SQLAddFieldToTable("tContactOptions", "ContactEntryEndFri", clsGeneralMethods.DataType._String, 2)
                Call clsGeneralMethods.SQLAddFieldToTable("tContactOptions", "ContactEntryStartSat", clsGeneralMethods.DataType._String, 2)
                Call clsGeneralMethods.SQLAddFieldToTable("tContactOptions", "ContactEntryEndSat", clsGeneralMethods.DataType._String, 2)
                Call clsGeneralMethods.SQLAddFieldToTable("tContactOptions", "ContactEntryStartSun", clsGeneralMethods.DataType._String, 2)
                Call clsGeneralMethods.SQLAddFieldToTable("tContactOptions", "ContactEntryEndSun", clsGeneralMethods.DataType._String, 2)

                ' This column must exist before SetContactIsShowTimeSheet runs below, which fills
                ' its NULL values.
                Call clsGeneralMethods.SQLAddFieldToTable("tContactOptions", "ContactIsShowTimeSheet", clsGeneralMethods.DataType._Bit, 2)

                'Create table for Entrance Log
                Call clsGeneralMethods.SQLCreateTable("tEntranceLogging")
                'Add fields to the table for Entrance Log
                Call clsGeneralMethods.SQLAddFieldToTable("tEntranceLogging", "ContactID", clsGeneralMethods.DataType._Numeric, 2)
                ' The table is created first and then given its fields one call at a time, in the
                ' same way as the columns above.
                Call clsGeneralMethods.SQLAddFieldToTable("tEntranceLogging", "EntranceLoggingDateTime", clsGeneralMethods.DataType._DateTime, 2)
                Call clsGeneralMethods.SQLAddFieldToTable("tEntranceLogging", "EntranceLoggingComment", clsGeneralMethods.DataType._String, 2)

                '---------------------------------------------------------------------------------------------------------------

                'Create the class object here
                objTimeSystem = New clsTimeAndattendanceSystem

                'Insert Lookup Data --------------------------------------------------------------------------------------------
                InsertProgramRequiredLookupData()
                ' Depends on the ContactIsShowTimeSheet column added earlier in this method.
                SetContactIsShowTimeSheet()

                ' Comparing a String with Nothing in VB is also true for an empty string, so
                ' either an absent or a blank RelayPortName resets all six relay settings to their
                ' defaults. The other Relay keys are read only when the port name has a value.
                If clsAppConfigSettings.ReadSetting("RelayPortName") = Nothing Then
                    clsAppConfigSettings.WriteSetting("RelayPortName", "COM1")
                    clsAppConfigSettings.WriteSetting("RelayBaudRate", "9600")
                    clsAppConfigSettings.WriteSetting("RelayDatabit", "8")
                    clsAppConfigSettings.WriteSetting("RelayStopBit", 1)
                    clsAppConfigSettings.WriteSetting("RelayHandshake", "None")
                    clsAppConfigSettings.WriteSetting("RelayParity", "None")
                    ' RelayEnable is written with the defaults, but Main does not load it into a
                    ' field.
                    clsAppConfigSettings.WriteSetting("RelayEnable", True)

                    g_strSerialPortName = "COM1"
                    g_strSerialBaudRate = "9600"
                    g_strSerialDatabit = "8"
                    g_strSerialStopBit = 1
                    g_strSerialHandshake = "None"
                    g_strParity = "None"
                Else
                    g_strSerialPortName = clsAppConfigSettings.ReadSetting("RelayPortName")
                    g_strSerialBaudRate = clsAppConfigSettings.ReadSetting("RelayBaudRate")
                    g_strSerialDatabit = clsAppConfigSettings.ReadSetting("RelayDatabit")
                    g_strSerialStopBit = clsAppConfigSettings.ReadSetting("RelayStopBit")
                    g_strSerialHandshake = clsAppConfigSettings.ReadSetting("RelayHandshake")
                    g_strParity = clsAppConfigSettings.ReadSetting("RelayParity")
                End If

                ' The same Nothing comparison applies, so a blank stored printer is also replaced
                ' by the "_" marker.
                If clsAppConfigSettings.ReadSetting("DefaultPrinter") = Nothing Then
                    clsAppConfigSettings.WriteSetting("DefaultPrinter", "_")
                    g_strDefaultPrinter = "_"
                Else
                    g_strDefaultPrinter = clsAppConfigSettings.ReadSetting("DefaultPrinter")
                End If

                ' Mode is read straight from the config here, not through clsAppConfigSettings,
                ' and must exactly match one of the three names tested below.
                strDefaultAccessMode = System.Configuration.ConfigurationManager.AppSettings("Mode")
                If strDefaultAccessMode = "Entrance" Then
                    ' Entrance and Operator modes get both desktop and Startup shortcuts; BackEnd
                    ' gets only the desktop one.
                    CreateShortCuts(True, True)
                    Application.Run(New frmEntranceParent)
                ElseIf strDefaultAccessMode = "Operator" Then
                    CreateShortCuts(True, True)
                    Application.Run(New frmUserInterfaceParent)
                ElseIf strDefaultAccessMode = "BackEnd" Then
                    CreateShortCuts(True, False)
                    ' The wait form is shown and the message queue is pumped so that it paints
                    ' before the reconciliation below blocks the UI thread.
                    frm = New frmWait("Reconciling Transactions")
                    frm.Show()
                    Application.DoEvents()
                    Application.DoEvents()
                    Application.DoEvents()
                    Call Threading.Thread.Sleep(1000)

                    ' TimeSheetInitialise runs before ReconcileTransactions, and both finish
                    ' before the wait form is closed.
                    objTimeSystem.TimeSheetInitialise()
                    objTimeSystem.ReconcileTransactions(0)

                    frm.Close()
                    frm.Dispose()

                    ' Public holidays are loaded after reconciliation and before logon, so they
                    ' are in place when frmParent opens.
                    objTimeSystem.LoadPublicHolidays()

                    frmLogon = New frmLogon
                    frmLogon.ShowDialog()

                    ' If the logon dialog leaves gUserLogonID at zero or below, no message loop is
                    ' started and Main returns, which ends the program.
                    If Not gUserLogonID <= 0 Then
                        ' Permission is fetched before frmParent is created, so that form can read
                        ' gPermission.
                        gPermission = UserGetPermission(gUserLogonID)

                        Application.Run(New frmParent)
                    End If
                Else
                    ' Any other Mode value, including an absent one, ends up here.
                    MessageBox.Show("Error application mode setting is incorrect", "Operating Mode Setting")
                    Application.Exit()
                End If

            Else
                ' Restores the settings saved by BackUpConfig on an earlier successful start. Only
                ' if no restore happens does the first-run or reconfigure flow run.
                If clsGeneralMethods.RestoreConfig(gApplicationFolderName) Then
                    MessageBox.Show("Settings Changes Detected. Settings Restored. You must restart program to apply", "Settings Restored", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Application.Run(New frmRestartScreen)
                    Exit Sub
                Else
                    ' Passing False means that cancelling in that flow shows a message and ends
                    ' this process.
                    Call CheckFirstTimeRun(False)
                End If
            End If
        Catch ex As Exception
            ' Any step that throws above ends here with only a message, so startup stops at that
            ' point.
            MessageBox.Show("Startup Main : " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Kills every process with the same name except the current one, which is spared by comparing
    ''' process Ids. An exception from Kill reaches Main's catch, which stops startup.
    ''' </summary>
    Private Sub KillProces()
        Dim ps As Process() = Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)
        For Each p As Process In ps
            If (p.ProcessName = Process.GetCurrentProcess.ProcessName) Then
                If (Not p.Id = Process.GetCurrentProcess.Id) Then
                    p.Kill()

                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Values follow declaration order from 0, so Start_Shift is 0, End_Break is 3 and End_Job is
    ''' 5.
    ''' </summary>
    Enum acAction
        Start_Shift
        End_Shift
        Start_Break
        End_Break
        Start_Job
        End_Job
    End Enum

End Module
