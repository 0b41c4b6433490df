' Copies rows from a web service into the local SQL Server database and keeps single rows of
' several local tables in step with keys given by the caller. DownLoadTEMPLATES reads the first
' table of the downloaded DataSet row by row and, for each row, chooses between insert and update
' from the result of a check routine. The tConfiguration, tDigitalOutput, tPublicHolidays and
' tTransactionTypes helpers follow one shape: Check returns the found key as a string or "",
' Insert writes an explicit identity value, and Update edits the row through a data adapter. Every
' helper opens its own connection from gConnectionString. Option Strict Off lets reader values and
' DataRow items convert implicitly.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.sqlclient
Imports System.Data
Partial Public Class frmSynch
    Inherits System.Windows.Forms.Form

#Region " Download Procedures "

    ''' <summary>
    ''' Fetches the templates for strWebPassword and inserts or updates each row locally. A Nothing
    ''' result shows an error in lblMsg and returns. An empty table returns without touching the
    ''' status label or progress bar. A failing row is reported in a message box and the loop moves
    ''' on to the next row. Any other failure reaches the caller as an ApplicationException carrying
    ''' the original message and inner exception.
    ''' </summary>
    Private Sub DownLoadTEMPLATES()
        '----------------------------------------------------------------
        ' Purpose:	    Downloads the TEMPLATES table from the server  
        '                   
        ' Parameters:	None
        ' Returns:	    None
        '----------------------------------------------------------------
        Dim dsTemplates As DataSet
        Dim strSelect As String
        Dim strTable As String
        Dim strTemplateCode As String
        Dim lngTemplateValidCode As Decimal
        Dim strTemplateGuar As Byte()
        Dim lngTemplateFmt As Decimal
        Dim decResidentID As Decimal
        Dim lngLoop As Integer
        Try
            strTable = "TEMPLATES"
            ' The service call gets strWebPassword. A Nothing return is the only failure checked
            ' before rows are read. An exception thrown by the call itself goes to the outer Catch
            ' and is rethrown wrapped.
            dsTemplates = ws.DownloadFromServer_TEMPLATES(strWebPassword, True)

            ' ERROR CHECK - SEE IF WE WERE SUCCESSFUL?
            If dsTemplates Is Nothing Then
                ' The error goes to lblMsg, not lblStatus. DoEvents lets the label repaint before
                ' the early exit, because this sub runs on the UI thread.
                lblMsg.Text = "Error - Downloading " & strTable & "..."
                Application.DoEvents()
                Exit Sub
            End If

            ' IF THERE IS NO DATA FROM THE WEB SERVER THEN EXIT
            If dsTemplates.Tables(0).Rows.Count = 0 Then
                ' A DataSet with no tables makes Tables(0) throw, and the outer Catch wraps that
                ' error. An empty first table leaves the status label and progress bar as an
                ' earlier step left them.
                Exit Sub
            End If

            lblStatus.Text = "Downloading " & strTable & "..."
            Application.DoEvents()

            ProgressBar1.Minimum = 0
            ' Maximum equals the row count, so 40 rows give a range of 0 to 40. Each PerformStep
            ' adds the bar's Step, and the bar clamps its value at Maximum.
            ProgressBar1.Maximum = dsTemplates.Tables(0).Rows.Count
            ProgressBar1.Value = 0
            ' Refresh paints the reset bar at once instead of waiting for the message loop.
            ProgressBar1.Refresh()

            Application.DoEvents()
            ' POPULATE THE DATABASE HERE FROM THE DOWNLOADED DATASET

            ' IMPORT THE UPDATED DATA INTO THE TABLE HERE
            Using objConn As New SqlConnection(gConnectionString)
                ' This connection is opened before the loop and closed after it. The row work is
                ' done by TEMPLATESCheck, TEMPLATESInsert and TEMPLATESUpdate, which get no
                ' connection argument from here.
                objConn.Open()
                ' The zero-based loop runs to Count - 1, so it visits every row once in table
                ' order, and lngLoop is also the row index.
                For lngLoop = 0 To dsTemplates.Tables(0).Rows.Count - 1
                    ' Each row has its own Try, so a bad row is shown and skipped while the rest
                    ' continue. The user must dismiss each message box before the next row runs.
                    Try
                        ' The bar steps before the row's work, so a failing row still advances it
                        ' and the bar reaches its end even when rows are skipped.
                        ProgressBar1.PerformStep()
                        Application.DoEvents()

                        ' UPDATE THE DATABASE HERE
                        strTemplateCode = dsTemplates.Tables(0).Rows(lngLoop)(0)
                        strSelect = dsTemplates.Tables(0).Rows(lngLoop)(1)
                        lngTemplateValidCode = dsTemplates.Tables(0).Rows(lngLoop)(2)
                        lngTemplateFmt = dsTemplates.Tables(0).Rows(lngLoop)(3)
                        strTemplateGuar = dsTemplates.Tables(0).Rows(lngLoop)(4)
                        decResidentID = dsTemplates.Tables(0).Rows(lngLoop)(5)

                        ' TEMPLATESCheck gets the code and the valid code as a pair. Nothing or ""
                        ' chooses the insert branch and any other string chooses update. The same
                        ' six values are passed either way.
                        If String.IsNullOrEmpty(TEMPLATESCheck(strTemplateCode, lngTemplateValidCode)) Then
                            ' 1. CHECK FOR RECORD HERE
                            ' 2. IF DOESN'T EXIST THEN ADD RECORD HERE
                            TEMPLATESInsert(strTemplateCode, strSelect, lngTemplateValidCode, lngTemplateFmt, strTemplateGuar, decResidentID)
                        Else
                            ' 2. IF ALREADY EXISTS THEN UPDATE RECORD HERE
                            TEMPLATESUpdate(strTemplateCode, strSelect, lngTemplateValidCode, lngTemplateFmt, strTemplateGuar, decResidentID)
                        End If
                    Catch exp As Exception
                        ' Only the exception message is shown. The row is not retried, and the
                        ' loop goes on with lngLoop + 1.
                        MessageBox.Show("DownLoadTEMPLATES - " & exp.Message)
                    End Try
                Next lngLoop
                ' Close is followed by Dispose at End Using, and calling both is harmless.
                objConn.Close()
            End Using

        Catch exp As Exception
            ' Covers failures outside the per-row Try, such as the service call, a missing table
            ' or the connection Open. The original exception is kept as InnerException, and the
            ' message names TEMPLATES.
            Throw New ApplicationException("DownLoadTEMPLATES: Error downloading table ""TEMPLATES"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up one tConfiguration row by ConfigurationID. It returns the ID converted to a string,
    ''' or "" when no row matches, so the result can choose between ConfigurationInsert and
    ''' ConfigurationUpdate.
    ''' </summary>
    Private Function ConfigurationCheck(ByVal decConfigurationID As Decimal) As String
        '----------------------------------------------------------------
        ' Purpose:	    Returns primary key from records in the 
        '               tConfiguration table. The value of the 
        '               decConfigurationID parameter is added to
        '               the search filter. 
        ' 
        ' Parameters:	PK tConfiguration.ConfigurationID
        ' Returns:	    ConfigurationID found, or an empty string
        '----------------------------------------------------------------
        Dim strSQL As String
        Dim objReader As SqlDataReader
        Dim objCommand As SqlCommand
        Dim ds As DataSet
        ' Holds the key as a String. The Decimal read from the reader converts implicitly when it
        ' is assigned.
        Dim decReturnConfigurationkey As String

        ' Because the value starts at "", "no row found" and "query failed" both return the empty
        ' string.
        decReturnConfigurationkey = ""

        Try
            strSQL = "SELECT ConfigurationID FROM tConfiguration " _
                & "WHERE (ConfigurationID = @ID) "
            Using objConnection As New SqlConnection(gConnectionString)
                objCommand = New SqlCommand(strSQL, objConnection)
                objConnection.Open()
                With objCommand
                    ' AddWithValue infers SqlDbType.Decimal from the Decimal argument. The
                    ' trailing .Value assignment stores the same value again.
                    .Parameters.AddWithValue("@ID", decConfigurationID).Value = decConfigurationID
                End With
                ' GET THE CONFIGURATIONID FROM THE KEY PASSED TO THE FUNCTION
                objReader = objCommand.ExecuteReader
                ' Each matching row overwrites the result, so with several matches the last one
                ' read is returned. With no match the body never runs and "" remains.
                Do While objReader.Read
                    decReturnConfigurationkey = objReader.Item(0)
                Loop
                ' The reader is closed before End Using disposes the connection. If an exception
                ' occurs earlier, disposing the connection releases the reader.
                objReader.Close()
            End Using
        Catch ex As Exception
            ' The error is shown, not rethrown, and the function still returns "". A caller that
            ' tests for empty therefore treats a failed lookup the same as a missing row.
            MessageBox.Show("clsTimeAndattendanceSystem (ConfigurationGetKey) - " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return decReturnConfigurationkey
    End Function

    ''' <summary>
    ''' Writes one tConfiguration row that keeps the caller's ConfigurationID instead of a
    ''' server-generated value. It returns nothing, and every failure reaches the caller wrapped in
    ''' an ApplicationException.
    ''' </summary>
    Private Sub ConfigurationInsert(ByVal decConfigurationID As Decimal, ByVal strConfigurationKey As String, ByVal strConfigurationValue As String, ByVal strConfigurationDescription As String)
        '----------------------------------------------------------------
        ' Purpose:	    Inserts records into the table "tConfiguration"
        '
        ' Parameters:	PK_tConfiguration
        '               strConfigurationKey  
        '               strConfigurationValue  
        '               strConfigurationDescription 
        ' Returns:	    None
        '----------------------------------------------------------------

        Dim strSQL As String

        Try
            ' SET IDENTITY_INSERT ON lets the INSERT supply a value for the table's identity
            ' column, and OFF later in the same batch turns generation back on. SQL Server allows
            ' it ON for only one table per session at a time, and pooled connections reuse
            ' sessions.
            strSQL = "SET IDENTITY_INSERT " _
              & "tConfiguration ON " _
              & "INSERT INTO [tConfiguration] " _
              & "([ConfigurationID], " _
              & "[ConfigurationKey], " _
              & "[ConfigurationValue], " _
              & "[ConfigurationDescription]) " _
              & "VALUES " _
              & "(@ConfigurationID, " _
              & "@ConfigurationKey, " _
              & "@ConfigurationValue, " _
              & "@ConfigurationDescription) " _
              & "SET IDENTITY_INSERT " _
              & "tConfiguration OFF "
            Using objConnection As New SqlConnection(gConnectionString)
                objConnection.Open()

                Using objCommand As New SqlCommand(strSQL, objConnection)

                    ' Each parameter gets an explicit SqlDbType. VarChar sizes are taken from the
                    ' string supplied.
                    objCommand.Parameters.Add("@ConfigurationID", SqlDbType.Decimal).Value = decConfigurationID
                    objCommand.Parameters.Add("@ConfigurationKey", SqlDbType.VarChar).Value = strConfigurationKey
                    objCommand.Parameters.Add("@ConfigurationValue", SqlDbType.VarChar).Value = strConfigurationValue

                    ' ADO.NET treats a parameter whose Value is Nothing as not supplied. A missing
                    ' description is therefore sent as DBNull so that the column stores NULL.
                    If strConfigurationDescription Is Nothing Then
                        objCommand.Parameters.Add("@ConfigurationDescription", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        objCommand.Parameters.Add("@ConfigurationDescription", SqlDbType.VarChar).Value = strConfigurationDescription
                    End If

                    objCommand.ExecuteNonQuery()

                End Using
                objConnection.Close()
            End Using
        Catch ex As Exception
            ' The original exception is kept as InnerException. The message prefix names the table
            ' and the operation so the caller can tell which step failed.
            Throw New ApplicationException("clstConfiguration.Insert: Error inserting record to table ""tConfiguration"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the row by ID into a DataTable, overwrites its fields, and lets SqlCommandBuilder
    ''' generate the UPDATE that da.Update runs. A missing row raises an error; this method never
    ''' inserts.
    ''' </summary>
    Private Sub ConfigurationUpdate(ByVal decConfigurationID As Decimal, ByVal strConfigurationKey As String, ByVal strConfigurationValue As String, ByVal strConfigurationDescription As String)
        '----------------------------------------------------------------
        ' Procedure:	Update
        ' Purpose:	    Updates records in the table "tConfiguration"
        '
        ' Parameters:	PK tConfiguration.ConfigurationID
        '               strConfigurationKey
        '               strConfigurationValue
        '               strConfigurationDescription
        ' Returns:	    None
        '---------------------------------------
        Dim strSQL As String
        Dim dt As DataTable

        Try
            ' The SELECT includes the key column, which SqlCommandBuilder needs to build an UPDATE
            ' keyed on that column.
            strSQL = "SELECT [ConfigurationID], [ConfigurationKey], [ConfigurationValue], [ConfigurationDescription] FROM [tConfiguration] WHERE [ConfigurationID] = @ConfigurationID"

            Using objConnection As New SqlConnection(gConnectionString)
                objConnection.Open()

                Using cmd As New SqlCommand(strSQL, objConnection)
                    cmd.Parameters.AddWithValue("@ConfigurationID", decConfigurationID)

                    Using da As New SqlDataAdapter(cmd)
                        ' The builder registers with da and derives the UPDATE from the SELECT
                        ' when Update runs. It must still exist at that point, which the nested
                        ' Using ensures.
                        Using ds As New SqlCommandBuilder(da)
                            dt = New DataTable("tConfiguration")

                            ' Fill finds the connection already open, uses it and leaves it open.
                            ' At most the rows matching the ID are loaded.
                            da.Fill(dt)

                            ' Only the first filled row is edited. An empty table means no row has
                            ' this ID.
                            If dt.Rows.Count > 0 Then
                                ' The key is set to the value it was fetched by, so it does not
                                ' change. Setting the fields marks the row Modified, and da.Update
                                ' sends an UPDATE only for Modified rows.
                                dt.Rows(0).Item("ConfigurationID") = decConfigurationID
                                dt.Rows(0).Item("ConfigurationKey") = strConfigurationKey
                                dt.Rows(0).Item("ConfigurationValue") = strConfigurationValue

                                ' A Nothing description becomes DBNull, matching the rule in
                                ' ConfigurationInsert.
                                If strConfigurationDescription Is Nothing Then
                                    dt.Rows(0).Item("ConfigurationDescription") = DBNull.Value
                                Else
                                    dt.Rows(0).Item("ConfigurationDescription") = strConfigurationDescription
                                End If

                                ' The builder's default UPDATE compares the original values read
                                ' by Fill. If another writer changes the row in between, no row is
                                ' affected and a DBConcurrencyException is raised, which the Catch
                                ' below wraps.
                                da.Update(dt)
                            Else
                                ' This Throw is inside the Try, so the Catch below wraps it again.
                                ' The final message then reads "clstConfiguration.Update: Error
                                ' updating record in table "tConfiguration": Record not found in
                                ' table "tConfiguration".".
                                Throw New ApplicationException("Record not found in table ""tConfiguration"".")
                            End If
                        End Using
                    End Using
                End Using

                objConnection.Close()
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstConfiguration.Update: Error updating record in table ""tConfiguration"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Works like ConfigurationCheck, but on tDigitalOutput by TriggerID. It returns the key as a
    ''' string, or "" when there is no row or when the query failed after a message box.
    ''' </summary>
    Private Function DigitalOutputCheck(ByVal decTriggerID As Decimal) As String
        '----------------------------------------------------------------
        ' Purpose:	    Returns primary key from records in the 
        '               tDigitalOutput table. The value of the 
        '               decTriggerID parameter is added to
        '               the search filter. 
        ' 
        ' Parameters:	PK tDigitalOutput.TriggerID
        ' Returns:	    TriggerID found, or an empty string
        '----------------------------------------------------------------
        Dim strSQL As String
        Dim objReader As SqlDataReader
        Dim objCommand As SqlCommand
        Dim ds As DataSet
        Dim decReturnTriggerID As String

        decReturnTriggerID = ""

        Try
            strSQL = "SELECT TriggerID FROM tDigitalOutput " _
                & "WHERE (TriggerID = @ID) "
            Using objConnection As New SqlConnection(gConnectionString)
                objCommand = New SqlCommand(strSQL, objConnection)
                objConnection.Open()
                With objCommand
                    .Parameters.AddWithValue("@ID", decTriggerID).Value = decTriggerID
                End With
                ' GET THE TRIGGERID FROM THE KEY PASSED TO THE FUNCTION
                objReader = objCommand.ExecuteReader
                Do While objReader.Read
                    ' The last matching row wins, and the Decimal converts implicitly to String.
                    decReturnTriggerID = objReader.Item(0)
                Loop
                objReader.Close()
            End Using
        Catch ex As Exception
            ' The error is shown and swallowed, so the caller receives "" and cannot tell it apart
            ' from a missing row.
            MessageBox.Show("clsTimeAndattendanceSystem (DigitalOutputGetName) - " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return decReturnTriggerID
    End Function

    ''' <summary>
    ''' Inserts one tDigitalOutput row with the caller's TriggerID and returns that same ID. The
    ''' return value is never generated by the server.
    ''' </summary>
    Private Function DigitalOutputInsert(ByVal decTriggerID As Decimal, ByVal strTriggerName As String, ByVal blnTriggerState As Boolean, ByVal blnTriggerIsActive As Boolean, ByVal decTriggerOrder As Decimal) As Decimal
        '---------------------------------------------------------------------
        ' Purpose:	    Inserts records into the table "tDigitalOutput"
        '
        ' Parameters:	PK tDigitalOutput.TriggerID
        '               Trigger Name
        '               Triger State
        '               Trigger IsActive
        '               TriggerOrder
        '               
        ' Returns:	    Primary Key
        '----------------------------------------------------------------
        Dim strSQL As String

        Try
            ' Uses the same IDENTITY_INSERT ON and OFF wrapping as ConfigurationInsert, here for
            ' tDigitalOutput.
            strSQL = "SET IDENTITY_INSERT " _
              & "tDigitalOutput ON " _
              & "INSERT INTO [tDigitalOutput] " _
              & "([TriggerID], " _
              & "[TriggerName], " _
              & "[TriggerState], " _
              & "[TriggerIsActive], " _
              & "[TriggerOrder]) " _
              & "VALUES " _
              & "(@TriggerID, " _
              & "@TriggerName, " _
              & "@TriggerState, " _
              & "@TriggerIsActive, " _
              & "@TriggerOrder) " _
              & "SET IDENTITY_INSERT " _
              & "tDigitalOutput OFF"

            Using objConnection As New SqlConnection(gConnectionString)
                objConnection.Open()

                Using objCommand As New SqlCommand(strSQL, objConnection)
                    objCommand.Parameters.Add("@TriggerID", SqlDbType.Decimal).Value = decTriggerID
                    objCommand.Parameters.Add("@TriggerName", SqlDbType.VarChar).Value = strTriggerName
                    ' The two Booleans are sent as Bit values, with True as 1 and False as 0. None
                    ' of the five parameters has a DBNull branch.
                    objCommand.Parameters.Add("@TriggerState", SqlDbType.Bit).Value = blnTriggerState
                    objCommand.Parameters.Add("@TriggerIsActive", SqlDbType.Bit).Value = blnTriggerIsActive
                    objCommand.Parameters.Add("@TriggerOrder", SqlDbType.Decimal).Value = decTriggerOrder
                    objCommand.ExecuteNonQuery()

                End Using
                objConnection.Close()
            End Using
        Catch ex As Exception
            ' A failed insert leaves through this Throw, so the Return below runs only after
            ' ExecuteNonQuery succeeds.
            Throw New ApplicationException("clstDigitalOutput.Insert: Error inserting record to table ""tDigitalOutput"": " & ex.Message, ex)
        End Try

        ' Returns the argument unchanged. For example, passing 12 returns 12 whether or not the
        ' table's identity seed is higher.
        Return decTriggerID

    End Function


    ''' <summary>
    ''' Updates the tDigitalOutput row with the given TriggerID by reading it through a data adapter
    ''' and writing it back with builder-generated SQL. A missing row raises an error.
    ''' </summary>
    Private Sub DigitalOutputUpdate(ByVal decTriggerID As Decimal, ByVal strTriggerName As String, ByVal blnTriggerState As Boolean, ByVal blnTriggerIsActive As Boolean, ByVal decTriggerOrder As Decimal)
        '---------------------------------------------------------------------
        ' Purpose:	    Updates records in the table "tDigitalOutput"
        '
        ' Parameters:	PK tDigitalOutput.TriggerID
        '               Trigger Name
        '               Triger State
        '               Trigger IsActive
        '               TriggerOrder
        ' Returns:	   none
        '----------------------------------------------------------------

        Dim strSQL As String
        Dim dt As DataTable

        Try
            ' TriggerID is in the SELECT so that SqlCommandBuilder can key the generated UPDATE on
            ' it.
            strSQL = "SELECT [TriggerID], [TriggerName], [TriggerState], [TriggerIsActive], [TriggerOrder] FROM [tDigitalOutput] WHERE [TriggerID] = @TriggerID"

            Using objConnection As New SqlConnection(gConnectionString)
                objConnection.Open()

                Using cmd As New SqlCommand(strSQL, objConnection)
                    cmd.Parameters.AddWithValue("@TriggerID", decTriggerID)

                    Using da As New SqlDataAdapter(cmd)
                        Using ds As New SqlCommandBuilder(da)
                            dt = New DataTable("tDigitalOutput")

                            da.Fill(dt)

                            ' No matching row leads to the Else branch. There the error is raised
                            ' and wrapped again by the Catch below.
                            If dt.Rows.Count > 0 Then
                                dt.Rows(0).Item("TriggerID") = decTriggerID
                                dt.Rows(0).Item("TriggerName") = strTriggerName
                                dt.Rows(0).Item("TriggerState") = blnTriggerState
                                dt.Rows(0).Item("TriggerIsActive") = blnTriggerIsActive
                                dt.Rows(0).Item("TriggerOrder") = decTriggerOrder

                                ' Sends one UPDATE for the Modified row. A concurrency conflict or
                                ' a constraint error surfaces through the Catch below.
                                da.Update(dt)
                            Else
                                Throw New ApplicationException("Record not found in table ""tDigitalOutput"".")
                            End If
                        End Using
                    End Using
                End Using

                objConnection.Close()
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstDigitalOutput.Update: Error updating record in table ""tDigitalOutput"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Works like the other Check functions, on tPublicHolidays by PublicHolidayID. It returns the
    ''' key as a string, or "" when nothing matches or the query fails.
    ''' </summary>
    Private Function PublicHolidayCheck(ByVal decPublicHolidayID As Decimal) As String
        '----------------------------------------------------------------
        ' Purpose:	    Returns primary key from records in the 
        '               Public Holidays table. The value of the 
        '               decPublicHolidayID parameter is added to
        '               the search filter. 
        ' 
        ' Parameters:	PK tPublicHolidays.PublicHolidayID
        ' Returns:	    PublicHolidayID found, or an empty string
        '----------------------------------------------------------------
        Dim strSQL As String
        Dim objReader As SqlDataReader
        Dim objCommand As SqlCommand
        Dim ds As DataSet
        Dim decReturnPublicHolidayID As String

        decReturnPublicHolidayID = ""

        Try
            strSQL = "SELECT PublicHolidayID FROM tPublicHolidays " _
                & "WHERE (PublicHolidayID = @ID) "
            Using objConnection As New SqlConnection(gConnectionString)
                objCommand = New SqlCommand(strSQL, objConnection)
                objConnection.Open()
                With objCommand
                    .Parameters.AddWithValue("@ID", decPublicHolidayID).Value = decPublicHolidayID
                End With
                ' GET THE PUBLICHOLIDAYID FROM THE KEY PASSED TO THE FUNCTION
                objReader = objCommand.ExecuteReader
                Do While objReader.Read
                    ' With several matches the last one read is kept. The value is converted to
                    ' String implicitly.
                    decReturnPublicHolidayID = objReader.Item(0)
                Loop
                objReader.Close()
            End Using
        Catch ex As Exception
            ' The message box caption and text are fixed. The function still returns ""
            ' afterwards.
            MessageBox.Show("clsTimeAndattendanceSystem (DigitalOutputGetName) - " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return decReturnPublicHolidayID
    End Function


    ''' <summary>
    ''' Inserts one tPublicHolidays row with an explicit PublicHolidayID and returns that ID. The
    ''' three Nullable arguments may be empty and are then stored as NULL.
    ''' </summary>
    Private Function PublicHolidaysInsert(ByVal decPublicHolidayID As Decimal, ByVal strPublicHolidayDescription As String, ByVal dtPublicHolidayDateTime As Date, ByVal blnPublicHolidayIsActive As Boolean, ByVal blnPublicHolidayIsExpired As Boolean, ByVal dtPublicHolidayEndDateTime As Nullable(Of Date), ByVal blnPublicHolidayIsResolved As Nullable(Of Boolean), ByVal dtPublicHolidayResolvedDate As Nullable(Of Date)) As Decimal
        '----------------------------------------------------------------
        ' Purpose:	    Inserts records into the table "tPublicHolidays"
        '               
        '               PublicHolidayID
        '               PublicHolidayDescription
        '               PublicHolidayDateTime
        '               PublicHolidayIsActive
        '               PublicHolidayIsExpired
        '               PublicHolidayEndDateTime
        '               PublicHolidayIsResolved
        '               PublicHolidayResolvedDate
        ' Returns:	    decPublicHolidayID  
        '----------------------------------------------------------------

        Dim strSQL As String

        Try
            ' The IDENTITY_INSERT bracket lets PublicHolidayID be inserted explicitly within the
            ' same batch.
            strSQL = "SET IDENTITY_INSERT " _
              & "tPublicHolidays ON " _
              & "INSERT INTO [tPublicHolidays] " _
              & "([PublicHolidayID], " _
              & "[PublicHolidayDescription], " _
              & "[PublicHolidayDateTime], " _
              & "[PublicHolidayIsActive], " _
              & "[PublicHolidayIsExpired], " _
              & "[PublicHolidayEndDateTime], " _
              & "[PublicHolidayIsResolved], " _
              & "[PublicHolidayResolvedDate]) " _
              & "VALUES " _
              & "(@PublicHolidayID, " _
              & "@PublicHolidayDescription, " _
              & "@PublicHolidayDateTime, " _
              & "@PublicHolidayIsActive, " _
              & "@PublicHolidayIsExpired, " _
              & "@PublicHolidayEndDateTime, " _
              & "@PublicHolidayIsResolved, " _
              & "@PublicHolidayResolvedDate) " _
              & "SET IDENTITY_INSERT " _
              & "tPublicHolidays OFF "

            Using objConnection As New SqlConnection(gConnectionString)
                objConnection.Open()

                Using objCommand As New SqlCommand(strSQL, objConnection)
                    objCommand.Parameters.Add("@PublicHolidayID", SqlDbType.Decimal).Value = decPublicHolidayID
                    objCommand.Parameters.Add("@PublicHolidayDescription", SqlDbType.VarChar).Value = strPublicHolidayDescription
                    objCommand.Parameters.Add("@PublicHolidayDateTime", SqlDbType.DateTime).Value = dtPublicHolidayDateTime
                    objCommand.Parameters.Add("@PublicHolidayIsActive", SqlDbType.Bit).Value = blnPublicHolidayIsActive
                    objCommand.Parameters.Add("@PublicHolidayIsExpired", SqlDbType.Bit).Value = blnPublicHolidayIsExpired

                    ' A Nullable without a value becomes DBNull so that the column stores NULL.
                    ' With a value, the Nullable is boxed as its underlying Date or Boolean.
                    If Not dtPublicHolidayEndDateTime.HasValue Then
                        objCommand.Parameters.Add("@PublicHolidayEndDateTime", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        objCommand.Parameters.Add("@PublicHolidayEndDateTime", SqlDbType.DateTime).Value = dtPublicHolidayEndDateTime
                    End If

                    ' Uses the same rule for the resolved flag: no value gives NULL, and True or
                    ' False gives 1 or 0.
                    If Not blnPublicHolidayIsResolved.HasValue Then
                        objCommand.Parameters.Add("@PublicHolidayIsResolved", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        objCommand.Parameters.Add("@PublicHolidayIsResolved", SqlDbType.Bit).Value = blnPublicHolidayIsResolved
                    End If

                    ' Uses the same rule for the resolved date.
                    If Not dtPublicHolidayResolvedDate.HasValue Then
                        objCommand.Parameters.Add("@PublicHolidayResolvedDate", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        objCommand.Parameters.Add("@PublicHolidayResolvedDate", SqlDbType.DateTime).Value = dtPublicHolidayResolvedDate
                    End If

                    objCommand.ExecuteNonQuery()

                End Using
                objConnection.Close()
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstPublicHolidays.Insert: Error inserting record to table ""tPublicHolidays"": " & ex.Message, ex)
        End Try

        ' Returns the caller's ID, and only after a successful insert.
        Return decPublicHolidayID

    End Function


    ''' <summary>
    ''' Reads the tPublicHolidays row by ID, overwrites all eight fields including the nullable
    ''' ones, and writes it back through the command builder. A missing row raises an error.
    ''' </summary>
    Private Sub PublicHolidaysUpdate(ByVal decPublicHolidayID As Decimal, ByVal strPublicHolidayDescription As String, ByVal dtPublicHolidayDateTime As Date, ByVal blnPublicHolidayIsActive As Boolean, ByVal blnPublicHolidayIsExpired As Boolean, ByVal dtPublicHolidayEndDateTime As Nullable(Of Date), ByVal blnPublicHolidayIsResolved As Nullable(Of Boolean), ByVal dtPublicHolidayResolvedDate As Nullable(Of Date))
        '----------------------------------------------------------------
        ' Procedure:	Update
        ' Purpose:	    Updates records in the table "tPublicHolidays"
        '
        '               PublicHolidayID
        '               PublicHolidayDescription
        '               PublicHolidayDateTime
        '               PublicHolidayIsActive
        '               PublicHolidayIsExpired
        '               PublicHolidayEndDateTime
        '               PublicHolidayIsResolved
        '               PublicHolidayResolvedDate
        ' Returns:	    None
        '----------------------------------------------------------------
        Dim strSQL As String
        Dim dt As DataTable
        Try
            ' PublicHolidayID is included because SqlCommandBuilder needs the key to generate the
            ' UPDATE.
            strSQL = "SELECT [PublicHolidayID]" _
              & ", [PublicHolidayDescription]" _
              & ", [PublicHolidayDateTime]" _
              & ", [PublicHolidayIsActive]" _
              & ", [PublicHolidayIsExpired]" _
              & ", [PublicHolidayEndDateTime]" _
              & ", [PublicHolidayIsResolved]" _
              & ", [PublicHolidayResolvedDate]" _
              & " FROM [tPublicHolidays] WHERE [PublicHolidayID] = @PublicHolidayID"

            Using objConnection As New SqlConnection(gConnectionString)
                objConnection.Open()

                Using cmd As New SqlCommand(strSQL, objConnection)
                    cmd.Parameters.AddWithValue("@PublicHolidayID", decPublicHolidayID)

                    Using da As New SqlDataAdapter(cmd)
                        Using ds As New SqlCommandBuilder(da)
                            dt = New DataTable("tPublicHolidays")

                            da.Fill(dt)

                            ' The first filled row is edited only when one exists. Otherwise the
                            ' error below is raised and then wrapped by the Catch.
                            If dt.Rows.Count > 0 Then
                                dt.Rows(0).Item("PublicHolidayID") = decPublicHolidayID
                                dt.Rows(0).Item("PublicHolidayDescription") = strPublicHolidayDescription
                                dt.Rows(0).Item("PublicHolidayDateTime") = dtPublicHolidayDateTime
                                dt.Rows(0).Item("PublicHolidayIsActive") = blnPublicHolidayIsActive
                                dt.Rows(0).Item("PublicHolidayIsExpired") = blnPublicHolidayIsExpired

                                ' Optional values without a value are written as DBNull, so an
                                ' existing date can be cleared to NULL by passing an empty
                                ' Nullable.
                                If Not dtPublicHolidayEndDateTime.HasValue Then
                                    dt.Rows(0).Item("PublicHolidayEndDateTime") = DBNull.Value
                                Else
                                    dt.Rows(0).Item("PublicHolidayEndDateTime") = dtPublicHolidayEndDateTime
                                End If

                                If Not blnPublicHolidayIsResolved.HasValue Then
                                    dt.Rows(0).Item("PublicHolidayIsResolved") = DBNull.Value
                                Else
                                    dt.Rows(0).Item("PublicHolidayIsResolved") = blnPublicHolidayIsResolved
                                End If

                                If Not dtPublicHolidayResolvedDate.HasValue Then
                                    dt.Rows(0).Item("PublicHolidayResolvedDate") = DBNull.Value
                                Else
                                    dt.Rows(0).Item("PublicHolidayResolvedDate") = dtPublicHolidayResolvedDate
                                End If

                                ' The builder's UPDATE matches on the values read by Fill. If the
                                ' row changed in between, the update fails with a concurrency
                                ' error.
                                da.Update(dt)
                            Else
                                Throw New ApplicationException("Record not found in table ""tPublicHolidays"".")
                            End If
                        End Using
                    End Using
                End Using

                objConnection.Close()
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstPublicHolidays.Update: Error updating record in table ""tPublicHolidays"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Works like the other Check functions, on tTransactionTypes by TransactionTypeID. It returns
    ''' the key as a string, or "" on no match or failure.
    ''' </summary>
    Private Function TransactionTypesCheck(ByVal decTransactionTypeID As Decimal) As String
        '----------------------------------------------------------------
        ' Purpose:	    Returns primary key from records in the 
        '               tTransactionTypes table. The value of the 
        '               decTransactionTypeID parameter is added to
        '               the search filter. 
        ' 
        ' Parameters:	PK tTransactionType.TransactionTypeID
        ' Returns:	    TransactionTypeID found, or an empty string
        '----------------------------------------------------------------
        Dim strSQL As String
        Dim objReader As SqlDataReader
        Dim objCommand As SqlCommand
        Dim ds As DataSet
        Dim decReturnTransactionTypeID As String

        decReturnTransactionTypeID = ""

        Try
            strSQL = "SELECT TransactionTypeID FROM tTransactionTypes " _
                & "WHERE (TransactionTypeID = @ID) "
            Using objConnection As New SqlConnection(gConnectionString)
                objCommand = New SqlCommand(strSQL, objConnection)
                objConnection.Open()
                With objCommand
                    .Parameters.AddWithValue("@ID", decTransactionTypeID).Value = decTransactionTypeID
                End With
                ' GET THE TRANSACTIONTYPEID FROM THE KEY PASSED TO THE FUNCTION
                objReader = objCommand.ExecuteReader
                Do While objReader.Read
                    ' The Decimal key converts implicitly to String. With several rows the last
                    ' one read wins.
                    decReturnTransactionTypeID = objReader.Item(0)
                Loop
                objReader.Close()
            End Using
        Catch ex As Exception
            ' The error is shown but not rethrown, so the "" returned looks like a missing row.
            MessageBox.Show("clsTimeAndattendanceSystem (TransactionTypescheck) - " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return decReturnTransactionTypeID
    End Function

    ''' <summary>
    ''' Inserts one tTransactionTypes row with the caller's TransactionTypeID and returns that ID
    ''' unchanged once the insert succeeds.
    ''' </summary>
    Private Function TransactionTypesInsert(ByVal decTransactionTypeID As Decimal, ByVal strTransactionTypeDescription As String, ByVal blnTransactionTypeIsActive As Boolean, ByVal dtTransactionTypeDate As Date) As Decimal
        '--------------------------------------------------------------------
        ' Purpose:	    Inserts records into the table "tTransactionTypes"
        '               TransactionTypeID
        '               TransactionTypeDescription
        '               TransactionTypeIsActive
        '               TransactionTypeDate
        ' Returns:	    Primary Key
        '--------------------------------------------------------------------
        Dim strSQL As String

        Try
            ' Each fragment starts with a space, so the joined batch keeps its keywords apart, for
            ' example "ON INSERT INTO".
            strSQL = "SET IDENTITY_INSERT " _
              & "tTransactionTypes ON" _
              & " INSERT INTO [tTransactionTypes]" _
              & " ([TransactionTypeID]" _
              & ", [TransactionTypeDescription]" _
              & ", [TransactionTypeIsActive]" _
              & ", [TransactionTypeDate])" _
              & " VALUES" _
              & " (@TransactionTypeID" _
              & ", @TransactionTypeDescription" _
              & ", @TransactionTypeIsActive" _
              & ", @TransactionTypeDate)" _
              & " SET IDENTITY_INSERT" _
              & " tTransactionTypes OFF"

            Using objConnection As New SqlConnection(gConnectionString)
                objConnection.Open()

                Using objCommand As New SqlCommand(strSQL, objConnection)

                    objCommand.Parameters.Add("@TransactionTypeID", SqlDbType.Decimal).Value = decTransactionTypeID
                    objCommand.Parameters.Add("@TransactionTypeDescription", SqlDbType.VarChar).Value = strTransactionTypeDescription
                    ' The Boolean is sent as Bit and the date as DateTime. No argument here has a
                    ' NULL branch.
                    objCommand.Parameters.Add("@TransactionTypeIsActive", SqlDbType.Bit).Value = blnTransactionTypeIsActive
                    objCommand.Parameters.Add("@TransactionTypeDate", SqlDbType.DateTime).Value = dtTransactionTypeDate

                    objCommand.ExecuteNonQuery()

                End Using
                objConnection.Close()
            End Using
        Catch ex As Exception
            ' Wraps any failure with the table name and keeps the original exception as
            ' InnerException.
            Throw New ApplicationException("clstTransactionTypes.Insert: Error inserting record to table ""tTransactionTypes"": " & ex.Message, ex)
        End Try

        Return decTransactionTypeID
    End Function

#End Region

End Class
