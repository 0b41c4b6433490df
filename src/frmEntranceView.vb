''' <summary>
''' Shows one day's entrance log in an Infragistics grid, filtered by the date picker and a name
''' fragment, and colours each row by its logged comment. Explorer-bar items can open add and edit
''' dialogs, passing values through shared globals such as gContactID, gDate and gTimeSheetID, and
''' then reconcile transactions. Other items print, export the grid to Excel, or write a payroll
''' CSV. The CSV path runs CreateCSV, which reads the active employee numbers and loads each
''' employee's time sheets for the picked date through GetCSDataSet. It measures breaks with
''' BreakCheck and rounds minute totals to quarter hours with RoundNearestQuarter. Every query reads
''' the date picker, which the Load handler sets to the current moment before the first load.
''' </summary>
Public Class frmEntranceView
    ''' <summary>
    ''' Holds the form given to the second constructor; the parameterless constructor leaves it
    ''' Nothing.
    ''' </summary>
    Private FormParent As Form = Nothing
    ''' <summary>
    ''' Holds the last dialog opened from the explorer bar; the Add and Edit items each replace it
    ''' with a new form before showing it modally.
    ''' </summary>
    Private frm As Form
    Public Sub New()

        InitializeComponent()

    End Sub
    ''' <summary>
    ''' Same as the parameterless constructor, but also keeps the calling form in FormParent.
    ''' </summary>
    Public Sub New(ByVal frm As Form)

        InitializeComponent()
        Me.FormParent = frm

    End Sub

    ''' <summary>
    ''' Reloads the grid for the day in dtDate and the text in txtName, and hands the grid to the
    ''' navigation control after each successful load.
    ''' </summary>
    Private Sub PopulateDataGrid()

        Dim ds As New DataSet
        Dim strSQLQuery As String
        ' A failure is shown in a message and the grid keeps what it held before.
        Try

            ' AND binds tighter than OR, so the filter reads as two cases on the picked day. The
            ' first is entries whose "Last, First" name contains txtName. The second is entries
            ' whose joined name is NULL: either no contact matched through the LEFT JOIN, or a
            ' name part is NULL under SQL Server's default null concatenation. An empty txtName
            ' gives LIKE '%%', which keeps every named entry of the day. The column aliases here
            ' must stay in step with dg_InitializeLayout.
            strSQLQuery = "SELECT tEntranceLogging.EntranceLoggingComment, xContacts.ContactLastName + N', ' + xContacts.ContactFirstName AS Name, " _
                        & "tEntranceLogging.EntranceLoggingDateTime, tEntranceLogging.EntranceLoggingID, tEntranceLogging.ContactID " _
                        & "FROM tEntranceLogging LEFT OUTER JOIN xContacts ON tEntranceLogging.ContactID = xContacts.ContactID " _
                        & "WHERE (tEntranceLogging.EntranceLoggingDateTime BETWEEN CONVERT(DATETIME, '" & Format(dtDate.Value, "yyyy-MM-dd") & " 00:00:00', 102) AND " _
                        & "CONVERT(DATETIME, '" & Format(dtDate.Value, "yyyy-MM-dd") & " 23:59:59', 102)) AND (xContacts.ContactLastName + N', ' + xContacts.ContactFirstName LIKE '%' + @Name + '%') " _
                        & "OR (tEntranceLogging.EntranceLoggingDateTime BETWEEN CONVERT(DATETIME, '" & Format(dtDate.Value, "yyyy-MM-dd") & " 00:00:00', 102) AND " _
                        & "CONVERT(DATETIME, '" & Format(dtDate.Value, "yyyy-MM-dd") & " 23:59:59', 102)) AND (xContacts.ContactLastName + N', ' + xContacts.ContactFirstName IS NULL) " _
                        & "ORDER BY tEntranceLogging.EntranceLoggingDateTime DESC"


            Using cn As New SqlClient.SqlConnection(gConnectionString)
                Dim cmd As New SqlClient.SqlCommand(strSQLQuery, cn)
                ' Only the name fragment goes in as a parameter. SQL Server wraps it in '%' +
                ' @Name + '%', so % or _ typed by the user still act as wildcards.
                cmd.Parameters.AddWithValue("@Name", txtName.Text)

                cn.Open()
                Dim da As New SqlClient.SqlDataAdapter(cmd)
                ' The one table is named tTransactions inside the DataSet; bound as the grid's
                ' source, it becomes band 0, which dg_InitializeLayout configures.
                da.Fill(ds, "tTransactions")
                cn.Close()

            End Using

            ' Binding replaces the previous data source, and the grid then raises InitializeLayout
            ' and InitializeRow for the new rows.
            dg.DataSource = ds
            dg.DataBind()

            ' Re-assigned after every load so the navigation control works against the freshly
            ' bound grid.
            UcGridNavigation921.MyGrid = dg

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the grid lays out a new binding. Columns are looked up by the aliases from
    ''' PopulateDataGrid, so renaming an alias there means changing it here too. The two ID columns
    ''' stay in the data but are hidden. Name holds the full "Last, First" text even though its
    ''' caption is Last Name.
    ''' </summary>
    Private Sub dg_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dg.InitializeLayout

        dg.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1Etched

        dg.DisplayLayout.Bands(0).Columns("EntranceLoggingID").Hidden = True
        dg.DisplayLayout.Bands(0).Columns("ContactID").Hidden = True
        dg.DisplayLayout.Bands(0).Columns("EntranceLoggingComment").Width = 350
        dg.DisplayLayout.Bands(0).Columns("EntranceLoggingComment").Header.Caption = "Comment"
        dg.DisplayLayout.Bands(0).Columns("Name").Width = 200
        dg.DisplayLayout.Bands(0).Columns("Name").Header.Caption = "Last Name"
        dg.DisplayLayout.Bands(0).Columns("EntranceLoggingDateTime").Width = 150
        dg.DisplayLayout.Bands(0).Columns("EntranceLoggingDateTime").Header.Caption = "Start Time"
        ' Shows the entry time day first with a 24-hour clock, so an entry at five past two in the
        ' afternoon displays with hour 14.
        dg.DisplayLayout.Bands(0).Columns("EntranceLoggingDateTime").Format = "dd/MM/yyyy HH:mm:ss"

    End Sub

    ''' <summary>
    ''' Fires for each row as it is created or refreshed and picks a text colour from the exact
    ''' comment text. VB cases do not fall through, so the three empty cases at the top and Case
    ''' Else leave the row in its default colour rather than sharing the next case's colour.
    ''' </summary>
    Private Sub dg_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles dg.InitializeRow

        Select Case e.Row.Cells("EntranceLoggingComment").Value
            Case "Valid entry."
            Case "Open door."
            Case "Lock door."
            Case "Logged in outside defined time period."
                e.Row.Appearance.ForeColor = Color.OrangeRed 'Then change appearance

            Case "No time set for this person."
                e.Row.Appearance.ForeColor = Color.Orange
            Case "Inactive person."
                e.Row.Appearance.ForeColor = Color.Red
            ' Identification, template, scan and license failures all share one colour.
            Case "Identification failed."
                e.Row.Appearance.ForeColor = Color.RosyBrown

            Case "Templates were not found."
                e.Row.Appearance.ForeColor = Color.RosyBrown
            Case "Bad scan."
                e.Row.Appearance.ForeColor = Color.RosyBrown
            Case "License error."
                e.Row.Appearance.ForeColor = Color.RosyBrown

            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' Order matters: the date picker is set before the first load because the query reads it.
    ''' </summary>
    Private Sub frmEntranceView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Puts the splitter 200 pixels short of the form's width, so the right-hand panel gets
        ' roughly that much room whatever the form's size.
        Me.SplitContainer1.SplitterDistance = Me.Width - 200
        Me.dtDate.Value = Now()
        PopulateDataGrid()
        ' The designer made no Add or Edit item to hide: a missing item is passed over.
        On Error Resume Next
        ' Administrator keeps every item. User leaves at once, which changes nothing here because
        ' no code follows the Select. Viewer loses the Add and Edit items.
        Select Case gPermission
            Case "Administrator"
            Case "User"
                Exit Sub
            Case "Viewer"
                UltraExplorerBar1.Groups(0).Items("Add").Visible = False
                UltraExplorerBar1.Groups(0).Items("Edit").Visible = False

        End Select


    End Sub


    ''' <summary>
    ''' Runs the same load as opening the form, using whatever date and name are entered now.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        PopulateDataGrid()
    End Sub

    ''' <summary>
    ''' Whichever item is clicked, the contact global is reset to 0 and the grid is reloaded.
    ''' Failures are shown in a message.
    ''' </summary>
    Private Sub UltraExplorerBar1_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick
        ' Created on every click, though only the Add and Edit branches call it.
        Dim objTimeSys As New clsTimeAndattendanceSystem

        Try
            Select Case e.Item.Key
                Case "Add"
                    ' Zero before the dialog marks a new entry with no chosen contact, and gDate
                    ' passes the picker's day to the dialog through the global.
                    gContactID = 0
                    gDate = dtDate.Value
                    frm = New frmTransactionUserAddEdit()
                    frm.ShowDialog()
                    gDate = Nothing
                    gTimeSheetID = 0
                    ' Runs after the modal dialog closes, with whatever contact ID the global
                    ' holds by then, which the dialog may have set.
                    objTimeSys.ReconcileTransactions(gContactID)
                Case "Edit"

                    ' Reads the active row. With no row active, ActiveRow is Nothing and the
                    ' resulting exception is shown by the Catch below.
                    gDateStart = dg.ActiveRow.Cells("TimeSheetStartTime").Value
                    gDateEnd = dg.ActiveRow.Cells("TimeSheetEndTime").Value
                    gContactID = dg.ActiveRow.Cells("ContactID").Value
                    gTimeSheetID = dg.ActiveRow.Cells("TimeSheetID").Value
                    frm = New frmByDailyEdit()
                    frm.ShowDialog()
                    ' gContactID is left as the dialog left it, so the reconcile below targets
                    ' that contact.
                    gTimeSheetID = 0
                    objTimeSys.ReconcileTransactions(gContactID)


                Case "Print"

                    ' Opens the print preview owned by this form.
                    UltraPrintPreviewDialog1.ShowDialog(Me)


                Case "Excel"
                    ' FilterIndex is one-based, so 1 preselects the xls filter. RestoreDirectory
                    ' puts the working directory back after the dialog closes.
                    Me.SaveFileDialog1.Filter = "xls files (*.xls)|*.xls|All files (*.*)|*.*"
                    Me.SaveFileDialog1.FilterIndex = 1
                    Me.SaveFileDialog1.RestoreDirectory = True
                    ' Nothing is exported when the dialog is cancelled.
                    If Me.SaveFileDialog1.ShowDialog = DialogResult.OK Then
                        Dim fileNameToWriteTo As String = Me.SaveFileDialog1.FileName
                        ExportToExcel(fileNameToWriteTo)
                    End If

                Case "csv"
                    Dim objApp As New clsApplicationDatabaseFunctions

                    ' The name is the configured export path, then TIMESHEET, then the picked day
                    ' as eight digits in year-month-day order, then .csv. The path is joined as
                    ' is, so it must end in a separator for the file to land inside that folder.
                    ' Exporting the same day again produces the same file name.
                    Dim strFileName As String = objApp.ConfigurationGetDefaultExportPath & "TIMESHEET" & Format(Me.dtDate.Value, "yyyyMMdd") & ".csv"

                    Dim ds As DataSet
                    ' CreateCSV rethrows any error, so a failure skips the write and the success
                    ' message and ends in the Catch below.
                    ds = CreateCSV()
                    Dim csv As New clsCSVFormat(ds, strFileName)
                    csv.writeData()
                    MessageBox.Show("Exported to csv successfully....")
                Case Else
            End Select
            gContactID = 0
            PopulateDataGrid()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Lists the employee numbers of active contacts only, sorted. CreateCSV walks this list in
    ''' that order, so output rows group by employee in the same order.
    ''' </summary>
    Private Function GetContactsDataSet() As DataSet

        Dim strSQLQuery As String

        strSQLQuery = "SELECT ContactEmployeeNumber FROM xContacts WHERE (ContactIsActive = 1) ORDER BY ContactEmployeeNumber"
        ' A plain text command with no parameters; SQLHelper returns the filled DataSet.
        Return SQLHelper.ExecuteDataSet(gConnectionString, CommandType.Text, strSQLQuery, Nothing)

    End Function
    ''' <summary>
    ''' Returns the chosen day's time sheets for the employee whose number equals the given text.
    ''' There is one row per job on a sheet, ordered by employee and job start.
    ''' </summary>
    Private Function GetCSDataSet(ByVal strEmpNumber As String) As DataSet

        Dim strSQLQuery As String

        ' tJobs joins tJobTimeSheet first, and that pair is RIGHT JOINed to the sheet-and-contact
        ' pair. A sheet with no job rows therefore still returns one row, with NULL Job_Code and
        ' NULL job start and end. Sheet-level columns (hours, break total, start, end) repeat on
        ' every job row of a sheet. Style 103 renders Date_Worked as dd/mm/yyyy text. Each quote
        ' in the employee number is doubled so it stays one N'...' literal.
        strSQLQuery = "SELECT xContacts.ContactEmployeeNumber AS Employee_Number, tJobs.JobCode AS Job_Code, " _
        & "xContacts.ContactEmployeeCode AS Employment_Code, CONVERT(VARCHAR(10), tTimeSheet.TimeSheetStartTime, 103) AS Date_Worked, " _
                    & "tTimeSheet.TimeSheetShiftTotal AS Normal_Hours, " _
                    & "tTimeSheet.TimeSheetOneHalfTimes AS Time_And_Half, " _
                    & "tTimeSheet.TimeSheetTwoTimes AS Double_Time, " _
        & "tTimeSheet.TimeSheetTwoHalfTimes AS Double_Time_And_Half, " _
                                   & "tJobTimeSheet.JobTimeSheetStart, tJobTimeSheet.JobTimeSheetEnd, tTimeSheet.TimeSheetBreakTotal, tTimeSheet.TimeSheetStartTime, tTimeSheet.TimeSheetEndTime, xContacts.ContactID " _
                    & "FROM tJobs INNER JOIN " _
        & "tJobTimeSheet ON tJobs.JobID = tJobTimeSheet.JobID RIGHT OUTER JOIN " _
        & "tTimeSheet INNER JOIN xContacts ON tTimeSheet.ContactID = xContacts.ContactID ON tJobTimeSheet.TimeSheetID = tTimeSheet.TimeSheetID " _
        & "WHERE (tTimeSheet.TimeSheetStartTime BETWEEN CONVERT(DATETIME, '" & Format(Me.dtDate.Value, "yyyy-MM-dd") & " 00:00:00', 102) AND CONVERT(DATETIME, '" & Format(Me.dtDate.Value, "yyyy-MM-dd") & " 23:59:59', 102)) " _
        & "AND (xContacts.ContactEmployeeNumber = N'" & Replace(strEmpNumber, "'", "''") & "') ORDER BY Employee_Number, tJobTimeSheet.JobTimeSheetStart"


        Return SQLHelper.ExecuteDataSet(gConnectionString, CommandType.Text, strSQLQuery, Nothing)
    End Function
    ''' <summary>
    ''' Totals the break minutes recorded by a contact's transactions between two moments, both ends
    ''' included. Only transactions whose type description contains BREAK are fetched, oldest first,
    ''' and each End Break adds the minutes since the latest Start Break. Example: Start Break at
    ''' 10:00, End Break at 10:15, Start Break at 12:30 and End Break at 13:00 give 15 + 30 = 45. An
    ''' End Break seen before any Start Break adds nothing. Any failure returns 0.
    ''' </summary>
    Private Function BreakCheck(ByVal lngContactID As Long, ByVal dtstart As DateTime, ByVal dtEnd As DateTime) As Double

        Dim strSQLQuery As String
        Dim intI As Integer
        Dim dstJobTimeSheet As DataSet

        Dim dtend2 As DateTime = Nothing
        Dim dtstart2 As DateTime = Nothing
        Dim dtBreakIn As Boolean = False
        Dim dtBreakOut As Boolean = False

        Dim breakTotal As Double = 0

        Try


            strSQLQuery = "SELECT tTransactions.TransactionID, tTransactions.TransactionDateTime, tTransactions.TransactionTypeID, " _
                   & "tTransactions.TransactionIsActive, tTransactions.TransactionDate, tTransactions.TransactionComment, " _
                   & "tTransactions.TransactionIsImported, tTransactions.ContactID, tTransactions.AbsentTypeID, " _
                   & "tTransactionTypes.TransactionTypeDescription " _
                   & "FROM tTransactions INNER JOIN tTransactionTypes ON tTransactions.TransactionTypeID = tTransactionTypes.TransactionTypeID " _
                   & "WHERE (tTransactions.TransactionDateTime BETWEEN CONVERT(DATETIME, '" & Format(dtstart, "yyyy-MM-dd HH:mm:ss") & "', 102) AND " _
                   & "CONVERT(DATETIME, '" & Format(dtEnd, "yyyy-MM-dd HH:mm:ss") & "', 102)) AND (tTransactions.ContactID = " & lngContactID & ") AND " _
                   & "(tTransactionTypes.TransactionTypeDescription LIKE '%BREAK%') ORDER BY tTransactions.TransactionDateTime"


            dstJobTimeSheet = SQLHelper.ExecuteDataSet(gConnectionString, CommandType.Text, strSQLQuery, Nothing)


            For intI = 0 To dstJobTimeSheet.Tables(0).Rows.Count - 1


                ' Rows matched by LIKE '%BREAK%' whose text is neither exactly Start Break nor End
                ' Break are ignored.
                Select Case dstJobTimeSheet.Tables(0).Rows(intI)("TransactionTypeDescription")
                    Case "Start Break"
                        dtstart2 = dstJobTimeSheet.Tables(0).Rows(intI)("TransactionDateTime")
                        dtBreakIn = True
                    Case "End Break"
                        dtend2 = dstJobTimeSheet.Tables(0).Rows(intI)("TransactionDateTime")
                        dtBreakOut = True
                        If dtBreakIn And dtBreakOut Then
                            ' DateDiff by minute counts minute boundaries crossed, so 10:00:50 to
                            ' 10:01:10 counts as 1 minute.
                            breakTotal = breakTotal + DateDiff(DateInterval.Minute, dtstart2, dtend2)
                        End If
                    Case Else

                End Select

            Next

        Catch ex As Exception
            breakTotal = 0
        End Try
        Return breakTotal

    End Function
    ''' <summary>
    ''' Takes a count of minutes and returns it rounded to a quarter hour, still in minutes. It
    ''' converts to hours, splits the invariant text at the decimal point and maps the fraction to
    ''' 0, .25, .5, .75 or the next hour, with each boundary falling to the lower step. Example: 100
    ''' minutes is 1.6667 hours; the fraction .6667 lies above .625 and at most .875, giving 1.75
    ''' hours, returned as 105. 7.5 minutes is exactly .125 hours and rounds to 0, while 8 minutes
    ''' rounds to 15. A whole number of hours has no decimal point and comes back unchanged.
    ''' </summary>
    Private Function RoundNearestQuarter(ByVal dblValue As Double) As Double
        Dim strArr() As String
        Dim dblDp As Double
        Dim dblReturnValue As Double

        Try

            dblReturnValue = dblValue / 60

            ' Invariant culture makes "." the separator whatever the machine's regional settings;
            ' with a comma the text would not split and rounding would be skipped.
            strArr = Split(dblReturnValue.ToString(System.Globalization.CultureInfo.InvariantCulture), ".")

            If strArr.Length = 2 Then

                ' Val reads the digits after the point back as a fraction below 1.
                dblDp = Val("0." & strArr(1))

                If dblDp <= 0.125 Then
                    dblReturnValue = CDbl(strArr(0))
                ElseIf dblDp > 0.125 And dblDp <= 0.375 Then
                    dblReturnValue = CDbl(strArr(0)) + 0.25
                ElseIf dblDp > 0.375 And dblDp <= 0.625 Then
                    dblReturnValue = CDbl(strArr(0)) + 0.5
                ElseIf dblDp > 0.625 And dblDp <= 0.875 Then
                    dblReturnValue = CDbl(strArr(0)) + 0.75
                Else
                    dblReturnValue = CDbl(strArr(0)) + 1
                End If

            Else

                dblReturnValue = dblReturnValue

            End If

        Catch ex As Exception

        End Try

        ' Converts back to minutes; if anything in the Try threw, the value last assigned is what
        ' gets returned.
        Return (dblReturnValue * 60)

    End Function
    ''' <summary>
    ''' Builds the CSV table for every active employee on the picked date. A sheet with one row is
    ''' copied with its four hour columns rounded. With several rows, the rounded sheet totals per
    ''' rate act as bands. Each job row takes what is left of the lower bands before spilling into
    ''' higher ones. All hour values are minutes rounded to quarter hours.
    ''' </summary>
    Private Function CreateCSV() As DataSet

        Dim ds As New DataSet

        Dim nHours As Double = 0
        Dim ntTotal As Double = 0
        Dim dblTotal As Double = 0
        Dim ddblTotal As Double = 0
        Dim bShiftFullFilled As Boolean = False
        Dim bNormalHoursFulFilled As Boolean = False
        Dim bDoubleFullFilled As Boolean = False

        Dim ds1 As DataSet
        Dim dt As DataTable
        Dim lngContactID As Long

        Dim dr As DataRow

        Dim intI As Integer


        Dim TimeSheetBreak As Double
        Dim JoBTimeSheetBreak As Double


        Dim dtstart2 As DateTime
        Dim dtend2 As DateTime


        Dim NormalAtStartOfPeriod As Double
        Dim NormalAtEndOfPeriod As Double
        Dim TAndHalfAtStartOfPeriod As Double
        Dim TAndHalfAtEndOfPeriod As Double
        Dim DoubleAtStartOfPeriod As Double
        Dim DoubleAtEndOfPeriod As Double
        Dim DoubleAndHalfAtStartOfPeriod As Double
        Dim DoubleAndHalfAtEndOfPeriod As Double


        Dim BreakAtStartOfPeriod As Double
        Dim JobTimeBreak As Double


        Try

            ds1 = GetContactsDataSet()

            dt = New DataTable()

            ' Every column is a string, so the minute values assigned below are stored as their
            ' text form.
            Dim dcEmployeeNumber As New DataColumn("Employee_Number", Type.GetType("System.String"))
            Dim dcJoBCode As New DataColumn("Job_Code", Type.GetType("System.String"))
            Dim dcJobEmployeeCode As New DataColumn("Employment_Code", Type.GetType("System.String"))
            Dim dcDateWorked As New DataColumn("Date_Worked", Type.GetType("System.String"))

            Dim dcNormalHours As New DataColumn("Normal_Hours", Type.GetType("System.String"))
            Dim dcTimeAndHalf As New DataColumn("Time_And_Half", Type.GetType("System.String"))

            Dim dcDoubleTime As New DataColumn("Double_Time", Type.GetType("System.String"))
            Dim dcDoubleTimeAndHalf As New DataColumn("Double_Time_And_Half", Type.GetType("System.String"))

            dt.Columns.Add(dcEmployeeNumber)
            dt.Columns.Add(dcJoBCode)
            dt.Columns.Add(dcJobEmployeeCode)
            dt.Columns.Add(dcDateWorked)
            dt.Columns.Add(dcNormalHours)
            dt.Columns.Add(dcTimeAndHalf)
            dt.Columns.Add(dcDoubleTime)
            dt.Columns.Add(dcDoubleTimeAndHalf)

            ' Employees with a blank number are skipped; each remaining number triggers its own
            ' GetCSDataSet query.
            For intI = 0 To ds1.Tables(0).Rows.Count - 1

                If String.IsNullOrEmpty(ds1.Tables(0).Rows(intI)("ContactEmployeeNumber").ToString()) = False Then


                    If "DOEJAN" = ds1.Tables(0).Rows(intI)("ContactEmployeeNumber") Then
                        Debug.Write("Stop")
                    End If

                    Dim ds3 As DataSet = GetCSDataSet(CStr(ds1.Tables(0).Rows(intI)("ContactEmployeeNumber")))

                    ' Exactly one row means a single sheet with one job or none. Each hour column
                    ' is rounded on its own.
                    If ds3.Tables(0).Rows.Count = 1 Then

                        dr = dt.NewRow
                        dr("Employee_Number") = ds3.Tables(0).Rows(0)("Employee_Number")
                        dr("Job_Code") = ds3.Tables(0).Rows(0)("Job_Code")
                        dr("Employment_Code") = ds3.Tables(0).Rows(0)("Employment_Code")

                        dr("Date_Worked") = ds3.Tables(0).Rows(0)("Date_Worked")
                        dr("Normal_Hours") = RoundNearestQuarter(ds3.Tables(0).Rows(0)("Normal_Hours"))
                        dr("Time_And_Half") = RoundNearestQuarter(ds3.Tables(0).Rows(0)("Time_And_Half"))
                        dr("Double_Time") = RoundNearestQuarter(ds3.Tables(0).Rows(0)("Double_Time"))
                        dr("Double_Time_And_Half") = RoundNearestQuarter(ds3.Tables(0).Rows(0)("Double_Time_And_Half"))
                        dt.Rows.Add(dr)

                    ElseIf ds3.Tables(0).Rows.Count > 0 Then

                        ' With several rows, the contact, the hour totals and the break total are
                        ' taken from row 0 only. The AtEndOfPeriod values stay fixed as band
                        ' limits, while the AtStartOfPeriod copies are drawn down as rows are
                        ' written.
                        lngContactID = ds3.Tables(0).Rows(0)("ContactID")
                        NormalAtEndOfPeriod = RoundNearestQuarter(ds3.Tables(0).Rows(0)("Normal_Hours"))
                        TAndHalfAtEndOfPeriod = RoundNearestQuarter(ds3.Tables(0).Rows(0)("Time_And_Half"))
                        DoubleAtEndOfPeriod = RoundNearestQuarter(ds3.Tables(0).Rows(0)("Double_Time"))
                        DoubleAndHalfAtEndOfPeriod = RoundNearestQuarter(ds3.Tables(0).Rows(0)("Double_Time_And_Half"))
                        TimeSheetBreak = RoundNearestQuarter(ds3.Tables(0).Rows(0)("TimeSheetBreakTotal"))


                        NormalAtStartOfPeriod = NormalAtEndOfPeriod
                        TAndHalfAtStartOfPeriod = TAndHalfAtEndOfPeriod
                        DoubleAtStartOfPeriod = DoubleAtEndOfPeriod
                        DoubleAndHalfAtStartOfPeriod = DoubleAndHalfAtEndOfPeriod


                        ' Reset per employee so running totals do not carry over from the previous
                        ' one.
                        BreakAtStartOfPeriod = 0
                        nHours = 0
                        JobTimeBreak = 0


                        For intJ As Integer = 0 To ds3.Tables(0).Rows.Count - 1

                            ' The test reads row 0's job code, so every row of the employee takes
                            ' the same branch.
                            If Not ds3.Tables(0).Rows(0)("Job_Code") Is System.DBNull.Value Then


                                ' With a job code, BreakAtStartOfPeriod grows by each job's
                                ' elapsed minutes as a running total. nHours is this job's minutes
                                ' less the breaks BreakCheck finds inside it.
                                dtstart2 = CDate(ds3.Tables(0).Rows(intJ)("JobTimeSheetStart"))
                                dtend2 = CDate(ds3.Tables(0).Rows(intJ)("JobTimeSheetEnd"))

                                JobTimeBreak = BreakCheck(lngContactID, dtstart2, dtend2)
                                JobTimeBreak = RoundNearestQuarter(JobTimeBreak)

                                'Simple Time
                                BreakAtStartOfPeriod = BreakAtStartOfPeriod + DateDiff(DateInterval.Minute, CDate(ds3.Tables(0).Rows(intJ)("JobTimeSheetStart")), CDate(ds3.Tables(0).Rows(intJ)("JobTimeSheetEnd")))
                                BreakAtStartOfPeriod = RoundNearestQuarter(BreakAtStartOfPeriod)

                                'Simple Time - Break
                                nHours = DateDiff(DateInterval.Minute, CDate(ds3.Tables(0).Rows(intJ)("JobTimeSheetStart")), CDate(ds3.Tables(0).Rows(intJ)("JobTimeSheetEnd"))) - JobTimeBreak
                                nHours = RoundNearestQuarter(nHours)

                            Else
                                ' Without a job code, both values become the sheet's elapsed
                                ' minutes less its break total, not a running sum.
                                BreakAtStartOfPeriod = DateDiff(DateInterval.Minute, CDate(ds3.Tables(0).Rows(intJ)("TimeSheetStartTime")), CDate(ds3.Tables(0).Rows(intJ)("TimeSheetEndTime"))) - TimeSheetBreak
                                BreakAtStartOfPeriod = RoundNearestQuarter(BreakAtStartOfPeriod)

                                nHours = BreakAtStartOfPeriod
                                nHours = RoundNearestQuarter(nHours)
                            End If

                            ' The running elapsed time less the sheet break picks the band: past
                            ' normal plus time-and-a-half plus double, past normal plus
                            ' time-and-a-half, past normal, or within normal. Example: normal 480,
                            ' time-and-a-half 60, double 0, break 30. Job 1 runs 08:00 to 12:00
                            ' with no break; job 2 runs 12:00 to 17:30 with a 30-minute break. Job
                            ' 1: 240 - 30 = 210 is within 480, so it writes 240 normal and leaves
                            ' 240. Job 2: 570 - 30 = 540, above 480 but not above 540. It writes
                            ' normal 240 and time-and-a-half 300 - 240 = 60.
                            If BreakAtStartOfPeriod - TimeSheetBreak > NormalAtEndOfPeriod + TAndHalfAtEndOfPeriod + DoubleAtEndOfPeriod Then

                                dr = dt.NewRow
                                dr("Employee_Number") = ds3.Tables(0).Rows(intJ)("Employee_Number")
                                dr("Job_Code") = ds3.Tables(0).Rows(intJ)("Job_Code")
                                dr("Employment_Code") = ds3.Tables(0).Rows(intJ)("Employment_Code")

                                dr("Date_Worked") = ds3.Tables(0).Rows(intJ)("Date_Worked")
                                dr("Normal_Hours") = NormalAtStartOfPeriod
                                dr("Time_And_Half") = TAndHalfAtStartOfPeriod
                                dr("Double_Time") = DoubleAtStartOfPeriod
                                ' Whatever of this job's minutes the remaining lower bands do not
                                ' cover goes to double time and a half.
                                dr("Double_Time_And_Half") = nHours - DoubleAtStartOfPeriod - TAndHalfAtStartOfPeriod - NormalAtStartOfPeriod


                                dt.Rows.Add(dr)

                                ' The lower bands are now used up for this employee.
                                NormalAtStartOfPeriod = 0
                                TAndHalfAtStartOfPeriod = 0
                                DoubleAtStartOfPeriod = 0
                                DoubleAndHalfAtEndOfPeriod = DoubleAndHalfAtEndOfPeriod - (nHours - DoubleAtStartOfPeriod - TAndHalfAtStartOfPeriod - NormalAtStartOfPeriod)

                            ElseIf BreakAtStartOfPeriod - TimeSheetBreak > NormalAtEndOfPeriod + TAndHalfAtEndOfPeriod Then

                                dr = dt.NewRow
                                dr("Employee_Number") = ds3.Tables(0).Rows(intJ)("Employee_Number")
                                dr("Job_Code") = ds3.Tables(0).Rows(intJ)("Job_Code")
                                dr("Employment_Code") = ds3.Tables(0).Rows(intJ)("Employment_Code")

                                dr("Date_Worked") = ds3.Tables(0).Rows(intJ)("Date_Worked")
                                dr("Normal_Hours") = NormalAtStartOfPeriod
                                dr("Time_And_Half") = TAndHalfAtStartOfPeriod
                                dr("Double_Time") = nHours - TAndHalfAtStartOfPeriod - NormalAtStartOfPeriod
                                dr("Double_Time_And_Half") = 0


                                dt.Rows.Add(dr)

                                ' Remaining double time shrinks by what this row took, and the
                                ' bands below it are spent.
                                DoubleAtStartOfPeriod = DoubleAtStartOfPeriod - (nHours - TAndHalfAtStartOfPeriod - NormalAtStartOfPeriod)
                                NormalAtStartOfPeriod = 0
                                TAndHalfAtStartOfPeriod = 0

                            ElseIf BreakAtStartOfPeriod - TimeSheetBreak > NormalAtEndOfPeriod Then

                                dr = dt.NewRow
                                dr("Employee_Number") = ds3.Tables(0).Rows(intJ)("Employee_Number")
                                dr("Job_Code") = ds3.Tables(0).Rows(intJ)("Job_Code")
                                dr("Employment_Code") = ds3.Tables(0).Rows(intJ)("Employment_Code")

                                dr("Date_Worked") = ds3.Tables(0).Rows(intJ)("Date_Worked")
                                dr("Normal_Hours") = NormalAtStartOfPeriod
                                dr("Time_And_Half") = nHours - NormalAtStartOfPeriod
                                dr("Double_Time") = 0
                                dr("Double_Time_And_Half") = 0
                                dt.Rows.Add(dr)


                                ' Remaining time-and-a-half shrinks by this row's share, and
                                ' normal is spent.
                                TAndHalfAtStartOfPeriod = TAndHalfAtStartOfPeriod - (nHours - NormalAtStartOfPeriod)
                                NormalAtStartOfPeriod = 0

                            ElseIf BreakAtStartOfPeriod - TimeSheetBreak <= NormalAtEndOfPeriod Then

                                dr = dt.NewRow
                                dr("Employee_Number") = ds3.Tables(0).Rows(intJ)("Employee_Number")
                                dr("Job_Code") = ds3.Tables(0).Rows(intJ)("Job_Code")
                                dr("Employment_Code") = ds3.Tables(0).Rows(intJ)("Employment_Code")

                                dr("Date_Worked") = ds3.Tables(0).Rows(intJ)("Date_Worked")
                                dr("Normal_Hours") = nHours
                                dr("Time_And_Half") = 0
                                dr("Double_Time") = 0
                                dr("Double_Time_And_Half") = 0

                                dt.Rows.Add(dr)

                                ' Remaining normal time drops by the whole job.
                                NormalAtStartOfPeriod = NormalAtStartOfPeriod - nHours

                            End If

                            JoBTimeSheetBreak = BreakAtStartOfPeriod

                        Next

                    End If

                    ds3.Clear()
                End If


            Next

            ' The table is added only after every employee has been handled, so an error anywhere
            ' is passed on to the caller before any table is returned.
            ds.Tables.Add(dt)


        Catch ex As Exception
            Throw
        End Try

        Return ds
    End Function

    ''' <summary>
    ''' Builds the same eight-column table as CreateCSV with a different split. A single-row result
    ''' is copied without rounding. With several rows, TimeSheetBreak is the running sum of worked
    ''' minutes including the current job, and TAndHalfAtStartOfPeriod is the same sum before it.
    ''' Any error is swallowed, so the caller may get a DataSet with no table.
    ''' </summary>
    Private Function CreateCSV1() As DataSet

        Dim ds As New DataSet

        Dim nHours As Double = 0
        Dim ntTotal As Double = 0
        Dim dblTotal As Double = 0
        Dim ddblTotal As Double = 0
        Dim IsTransaction As Boolean = False
        Dim bNormalAllocated As Boolean = False
        Dim bTAndHalfAllocated As Boolean = False

        Dim ds1, ds3 As DataSet
        Dim dt As DataTable
        Dim lngContactID As Long

        Dim dr As DataRow

        Dim intI As Integer


        Dim TimeSheetBreak As Double


        Dim dtstart2 As DateTime
        Dim dtend2 As DateTime

        Dim NormalHoursAtEndOfPeriod As Double
        Dim TAndHalfAtStartOfPeriod As Double
        Dim TAndHalfAtEndOfPeriod As Double
        Dim DoubleAtEndOfPeriod As Double
        Dim DoubleAndHalfAtEndOfPeriod As Double


        Dim BreakAtStartOfPeriod As Double

        Dim JobTimeBreak As Double

        Try

            ds1 = GetContactsDataSet()

            dt = New DataTable()

            Dim dcEmployeeNumber As New DataColumn("Employee_Number", Type.GetType("System.String"))
            Dim dcJoBCode As New DataColumn("Job_Code", Type.GetType("System.String"))
            Dim dcJobEmployeeCode As New DataColumn("Employment_Code", Type.GetType("System.String"))
            Dim dcDateWorked As New DataColumn("Date_Worked", Type.GetType("System.String"))

            Dim dcNormalHours As New DataColumn("Normal_Hours", Type.GetType("System.String"))
            Dim dcTimeAndHalf As New DataColumn("Time_And_Half", Type.GetType("System.String"))

            Dim dcDoubleTime As New DataColumn("Double_Time", Type.GetType("System.String"))
            Dim dcDoubleTimeAndHalf As New DataColumn("Double_Time_And_Half", Type.GetType("System.String"))

            dt.Columns.Add(dcEmployeeNumber)
            dt.Columns.Add(dcJoBCode)
            dt.Columns.Add(dcJobEmployeeCode)
            dt.Columns.Add(dcDateWorked)
            dt.Columns.Add(dcNormalHours)
            dt.Columns.Add(dcTimeAndHalf)
            dt.Columns.Add(dcDoubleTime)
            dt.Columns.Add(dcDoubleTimeAndHalf)

            For intI = 0 To ds1.Tables(0).Rows.Count - 1

                If String.IsNullOrEmpty(CStr(ds1.Tables(0).Rows(intI)("ContactEmployeeNumber"))) = False Then


                    If "ROEMAX" = ds1.Tables(0).Rows(intI)("ContactEmployeeNumber") Then
                        Debug.Write("Stop")
                    End If

                    ds3 = GetCSDataSet(CStr(ds1.Tables(0).Rows(intI)("ContactEmployeeNumber")))


                    If ds3.Tables(0).Rows.Count = 1 Then


                        dr = dt.NewRow
                        dr("Employee_Number") = ds3.Tables(0).Rows(0)("Employee_Number")
                        dr("Job_Code") = ds3.Tables(0).Rows(0)("Job_Code")
                        dr("Employment_Code") = ds3.Tables(0).Rows(0)("Employment_Code")

                        dr("Date_Worked") = ds3.Tables(0).Rows(0)("Date_Worked")
                        dr("Normal_Hours") = ds3.Tables(0).Rows(0)("Normal_Hours")
                        dr("Time_And_Half") = ds3.Tables(0).Rows(0)("Time_And_Half")
                        dr("Double_Time") = ds3.Tables(0).Rows(0)("Double_Time")
                        dr("Double_Time_And_Half") = ds3.Tables(0).Rows(0)("Double_Time_And_Half")
                        dt.Rows.Add(dr)

                    ElseIf ds3.Tables(0).Rows.Count > 1 Then

                        lngContactID = ds3.Tables(0).Rows(0)("ContactID")
                        NormalHoursAtEndOfPeriod = RoundNearestQuarter(ds3.Tables(0).Rows(0)("Normal_Hours"))
                        TAndHalfAtEndOfPeriod = RoundNearestQuarter(ds3.Tables(0).Rows(0)("Time_And_Half"))
                        DoubleAtEndOfPeriod = RoundNearestQuarter(ds3.Tables(0).Rows(0)("Double_Time"))
                        DoubleAndHalfAtEndOfPeriod = RoundNearestQuarter(ds3.Tables(0).Rows(0)("Double_Time_And_Half"))
                        BreakAtStartOfPeriod = RoundNearestQuarter(ds3.Tables(0).Rows(0)("TimeSheetBreakTotal"))

                        ' From here TimeSheetBreak holds a running total of worked minutes,
                        ' starting at 0 for each employee.
                        TimeSheetBreak = 0
                        IsTransaction = False
                        bNormalAllocated = False
                        nHours = 0
                        ntTotal = 0
                        dblTotal = 0
                        ddblTotal = 0
                        JobTimeBreak = 0
                        TAndHalfAtStartOfPeriod = 0



                        For intJ As Integer = 0 To ds3.Tables(0).Rows.Count - 1


                            dtstart2 = CDate(ds3.Tables(0).Rows(intJ)("JobTimeSheetStart"))
                            dtend2 = CDate(ds3.Tables(0).Rows(intJ)("JobTimeSheetEnd"))

                            JobTimeBreak = BreakCheck(lngContactID, dtstart2, dtend2)
                            JobTimeBreak = RoundNearestQuarter(JobTimeBreak)

                            'Simple Time - Break
                            TimeSheetBreak = TimeSheetBreak + DateDiff(DateInterval.Minute, CDate(ds3.Tables(0).Rows(intJ)("JobTimeSheetStart")), CDate(ds3.Tables(0).Rows(intJ)("JobTimeSheetEnd"))) - JobTimeBreak

                            'Simple Time
                            nHours = DateDiff(DateInterval.Minute, CDate(ds3.Tables(0).Rows(intJ)("JobTimeSheetStart")), CDate(ds3.Tables(0).Rows(intJ)("JobTimeSheetEnd")))

                            ' Running total still within the normal limit, so the whole job less
                            ' breaks is normal time. Example: normal 480, time-and-a-half 60. Job
                            ' 1 of 300 minutes with no break brings the total to 300 and writes
                            ' 300 normal. Job 2 of 240 minutes brings it to 540, within 540, so
                            ' the next branch writes normal 480 - 300 = 180 and time-and-a-half
                            ' 240 - 180 = 60.
                            If TimeSheetBreak <= NormalHoursAtEndOfPeriod Then
                                dr = dt.NewRow
                                dr("Employee_Number") = ds3.Tables(0).Rows(intJ)("Employee_Number")
                                dr("Job_Code") = ds3.Tables(0).Rows(intJ)("Job_Code")
                                dr("Employment_Code") = ds3.Tables(0).Rows(intJ)("Employment_Code")

                                dr("Date_Worked") = ds3.Tables(0).Rows(intJ)("Date_Worked")
                                dr("Normal_Hours") = RoundNearestQuarter(nHours - JobTimeBreak)
                                dr("Time_And_Half") = 0
                                dr("Double_Time") = 0
                                dr("Double_Time_And_Half") = 0
                                dt.Rows.Add(dr)
                                IsTransaction = True

                            ElseIf TimeSheetBreak <= NormalHoursAtEndOfPeriod + TAndHalfAtEndOfPeriod Then
                                dr = dt.NewRow
                                dr("Employee_Number") = ds3.Tables(0).Rows(intJ)("Employee_Number")
                                dr("Job_Code") = ds3.Tables(0).Rows(intJ)("Job_Code")
                                dr("Employment_Code") = ds3.Tables(0).Rows(intJ)("Employment_Code")

                                dr("Date_Worked") = ds3.Tables(0).Rows(intJ)("Date_Worked")

                                ' When no row has been written yet, the job straddles the normal
                                ' limit. Normal takes the full limit and the rest of the job, less
                                ' breaks, is time-and-a-half.
                                If IsTransaction = False Then

                                    dr("Normal_Hours") = NormalHoursAtEndOfPeriod
                                    dr("Time_And_Half") = RoundNearestQuarter(nHours - NormalHoursAtEndOfPeriod - JobTimeBreak)
                                    dr("Double_Time") = 0
                                    dr("Double_Time_And_Half") = 0
                                    IsTransaction = True

                                Else

                                    ' Later rows take only the normal minutes earlier jobs have
                                    ' not used; bNormalAllocated tells the next step whether to
                                    ' subtract that share.
                                    If TAndHalfAtStartOfPeriod < NormalHoursAtEndOfPeriod Then
                                        dr("Normal_Hours") = RoundNearestQuarter(NormalHoursAtEndOfPeriod - TAndHalfAtStartOfPeriod)
                                        bNormalAllocated = True
                                    Else
                                        dr("Normal_Hours") = 0
                                    End If
                                    If bNormalAllocated = False Then
                                        dr("Time_And_Half") = RoundNearestQuarter(nHours - JobTimeBreak)
                                    Else
                                        dr("Time_And_Half") = RoundNearestQuarter(nHours - (NormalHoursAtEndOfPeriod - TAndHalfAtStartOfPeriod) - JobTimeBreak)

                                    End If
                                    dr("Double_Time") = 0
                                    dr("Double_Time_And_Half") = 0
                                    bNormalAllocated = False
                                End If
                                dt.Rows.Add(dr)


                            ElseIf TimeSheetBreak <= NormalHoursAtEndOfPeriod + TAndHalfAtEndOfPeriod + DoubleAtEndOfPeriod Then


                                dr = dt.NewRow
                                dr("Employee_Number") = ds3.Tables(0).Rows(intJ)("Employee_Number")
                                dr("Job_Code") = ds3.Tables(0).Rows(intJ)("Job_Code")
                                dr("Employment_Code") = ds3.Tables(0).Rows(intJ)("Employment_Code")

                                dr("Date_Worked") = ds3.Tables(0).Rows(intJ)("Date_Worked")

                                ' Same pattern one band higher: what is left of normal and
                                ' time-and-a-half is filled first and the rest of the job goes to
                                ' double time.
                                If IsTransaction = False Then

                                    dr("Normal_Hours") = NormalHoursAtEndOfPeriod
                                    dr("Time_And_Half") = RoundNearestQuarter(nHours - NormalHoursAtEndOfPeriod - JobTimeBreak)
                                    dr("Double_Time") = 0
                                    dr("Double_Time_And_Half") = 0
                                    IsTransaction = True

                                Else

                                    If TAndHalfAtStartOfPeriod < NormalHoursAtEndOfPeriod Then
                                        dr("Normal_Hours") = RoundNearestQuarter(NormalHoursAtEndOfPeriod - TAndHalfAtStartOfPeriod)

                                        dr("Time_And_Half") = RoundNearestQuarter(TAndHalfAtEndOfPeriod)
                                        bTAndHalfAllocated = True
                                    ElseIf TAndHalfAtStartOfPeriod < NormalHoursAtEndOfPeriod + TAndHalfAtEndOfPeriod Then

                                        dr("Normal_Hours") = 0
                                        dr("Time_And_Half") = RoundNearestQuarter(NormalHoursAtEndOfPeriod + TAndHalfAtEndOfPeriod - TAndHalfAtStartOfPeriod - JobTimeBreak)

                                        dr("Double_Time") = 0
                                        dr("Double_Time_And_Half") = 0

                                        bTAndHalfAllocated = True
                                    Else
                                        dr("Normal_Hours") = 0
                                        dr("Time_And_Half") = 0
                                    End If
                                    If bTAndHalfAllocated = False Then

                                        dr("Double_Time") = RoundNearestQuarter(nHours - JobTimeBreak)
                                    Else
                                        dr("Double_Time") = RoundNearestQuarter(nHours - (NormalHoursAtEndOfPeriod + TAndHalfAtEndOfPeriod - TAndHalfAtStartOfPeriod) - JobTimeBreak)

                                    End If
                                    dr("Double_Time_And_Half") = 0
                                    bNormalAllocated = False
                                End If
                                dt.Rows.Add(dr)



                            ElseIf TimeSheetBreak <= NormalHoursAtEndOfPeriod + TAndHalfAtEndOfPeriod + DoubleAndHalfAtEndOfPeriod Then

                            End If



                            ' Updated after the row is written, so during the next row it holds
                            ' the worked minutes of all earlier jobs.
                            TAndHalfAtStartOfPeriod = TAndHalfAtStartOfPeriod + DateDiff(DateInterval.Minute, CDate(ds3.Tables(0).Rows(intJ)("JobTimeSheetStart")), CDate(ds3.Tables(0).Rows(intJ)("JobTimeSheetEnd"))) - JobTimeBreak


                        Next

                    End If

                    ds3.Clear()

                End If
            Next


            ds.Tables.Add(dt)


        Catch ex As Exception
        End Try

        Return ds
    End Function

    ''' <summary>
    ''' Switches the caption between hours and hours:minutes, then reloads the grid from the
    ''' database.
    ''' </summary>
    Private Sub chkViewHrMin_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkViewHrMin.CheckedChanged
        If Me.chkViewHrMin.Checked = True Then
            Me.chkViewHrMin.Text = "View (hrs:mins)"
        Else
            Me.chkViewHrMin.Text = "View (hrs)"
        End If

        PopulateDataGrid()
    End Sub

    ''' <summary>
    ''' Any IOException ends the export with its message shown. Other errors are shown in full.
    ''' </summary>
    Private Sub ExportToExcel(ByVal strFileName As String)
        Dim strFilePath As String = strFileName

        Try
            ' Exports what dg currently holds, so the file follows the date and name filter of the
            ' last load.
            Me.UltraGridExcelExporter1.Export(dg, strFilePath)
        Catch ex As System.IO.IOException

            If ex.Message.Contains("it is being used by another process.") Then
            End If
            MsgBox(ex.Message)
        Catch ex As Exception

            MsgBox(ex.ToString)
        End Try
    End Sub


End Class
