''' <summary>
''' Builds a daily review of employee hours for the date chosen in dtDate and shows it in the dg
''' grid, with export to Excel from the grid or to CSV from a newly built table. Loading reads the
''' shift start times from configuration, sets the date to yesterday and fills the grid; the search
''' button and the hours view toggle fill it again. CreateCSV does the main work: for each active
''' employee number it runs GetCSDataSet. Where a day's timesheet is split across jobs, it walks the
''' job rows in start order, takes break minutes from BreakCheck and rounds each figure with
''' RoundNearestQuarter, spreading the timesheet's normal, time-and-a-half and double minutes over
''' the jobs. Grid events then lock the identity columns and paint red the rows whose shift lies
''' mostly after the night shift start held in dtNight.
''' </summary>
Public Class frmByDailyReport

    ''' <summary>
    ''' Set only by the constructor that takes a form, which keeps the form passed in; stays Nothing
    ''' when the designer's parameterless constructor is used.
    ''' </summary>
    Dim FormParent As Form = Nothing
    Dim frm As Form
    ''' <summary>
    ''' The three shift start times are loaded from configuration in the Load handler; the row
    ''' painter reads only the clock part of dtNight and takes the date from each row's own start
    ''' time.
    ''' </summary>
    Dim dtMorning As DateTime
    Dim dtAfternoon As DateTime
    Dim dtNight As DateTime

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Same setup as the designer constructor, but also keeps the calling form in FormParent.
    ''' </summary>
    Public Sub New(ByVal frm As Form)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        FormParent = frm

    End Sub
    'Fill the dataset
    Private Function GetDataSet() As DataSet
        Dim strSql As String
        Try


            ' Matches employees whose "Last First" name contains the text in txtName, with single
            ' quotes doubled so the text stays inside the SQL literal, e.g. O'Neil becomes
            ' '%O''Neil%'. The date filter runs from midnight to 23:59:59 of dtDate, with the text
            ' built as yyyy-MM-dd and read back by CONVERT style 102.
            strSql = "SELECT tTimeSheet.TimeSheetID, xContacts.ContactCode, xContacts.ContactLastName, xContacts.ContactFirstName, tTimeSheet.TimeSheetStartTime, " & _
                     "tTimeSheet.TimeSheetEndTime, tTimeSheet.TimeSheetShiftTotal, tTimeSheet.TimeSheetNormalTime, tTimeSheet.TimeSheetOneHalfTimes, " & _
                     "tTimeSheet.TimeSheetTwoTimes, TimeSheetTwoHalfTimes, tTimeSheet.TimeSheetOverTime, tTimeSheet.TimeSheetSickTime, " & _
                     "tTimeSheet.TimeSheetAnnualTime, tTimeSheet.TimeSheetOtherTime, tTimeSheet.TimeSheetBreakTotal, xContacts.ContactID, tTimeSheet.TimeSheetComment " & _
                     "FROM tTimeSheet INNER JOIN xContacts ON tTimeSheet.ContactID = xContacts.ContactID " & _
                     "WHERE (xContacts.ContactLastName + ' ' + xContacts.ContactFirstName LIKE '%" & Replace(Me.txtName.Text, "'", "''") & "%') " & _
                     "AND (tTimeSheet.TimeSheetStartTime BETWEEN CONVERT(DATETIME, '" & Format(dtDate.Value, "yyyy-MM-dd") & " 00:00:00', 102) " & _
                     "AND CONVERT(DATETIME, '" & Format(dtDate.Value, "yyyy-MM-dd") & " 23:59:59', 102))"

            Return returnSQLDataset(strSql, "tTimeSheet", "")

        Catch ex As Exception
            ' Any failure in building or running the query gives Nothing instead of a DataSet, so
            ' a caller must check for it before reading tables.
            Return Nothing
        End Try
    End Function
    Private Sub PopulateDataGrid()
        ' create a new DataSet object to be used as the DataGrid's DataSource
        Try

            ' The grid is bound to a table rebuilt by CreateCSV on every call, so each refresh
            ' runs one query per active employee plus one BreakCheck query per job row of split
            ' timesheets.
            dg.DataSource = CreateCSV()
            dg.DataBind()
            ' Handed over after DataBind so the navigation control works on the newly bound rows;
            ' any failure here or in binding is swallowed and the grid keeps what it showed
            ' before.
            UcGridNavigation921.MyGrid = Me.dg

        Catch ex As Exception

        End Try

    End Sub
    Private Sub dg_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dg.InitializeLayout
        ' Add code to initialize the grid when it is displayed.
        dg.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded4
        ' These two column names come from the table CreateCSV builds; locking them keeps employee
        ' identity read-only while the hour columns stay editable in the grid.
        dg.DisplayLayout.Bands(0).Columns("Employee_Number").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        dg.DisplayLayout.Bands(0).Columns("Employee_Name").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

    End Sub
    Private Sub dg_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles dg.InitializeRow
        ' Add code to initialize the row when it is being displayed.
        Dim dTimeandAttendanceSystem As New clsTimeAndattendanceSystem
        Dim dApplicationDatabaseFunctions As New clsApplicationDatabaseFunctions
        Try
            ' Cell values arrive as minutes and are overwritten in place. When checked they become
            ' hrs:mins text; otherwise they become hours rounded to two places, e.g. 495 → 8.25
            ' and 500 → 8.33. Because the change is made on the cell itself, the toggle rebuilds
            ' the data rather than converting already-converted values a second time.
            If Me.chkViewHrMin.Checked Then
                e.Row.Cells("TimeSheetShiftTotal").Value = dTimeandAttendanceSystem.FormatHoursMinutes(e.Row.Cells("TimeSheetShiftTotal").Value)
                e.Row.Cells("TimeSheetBreakTotal").Value = dTimeandAttendanceSystem.FormatHoursMinutes(e.Row.Cells("TimeSheetBreakTotal").Value)
                e.Row.Cells("TimeSheetNormalTime").Value = dTimeandAttendanceSystem.FormatHoursMinutes(e.Row.Cells("TimeSheetNormalTime").Value)
                e.Row.Cells("TimeSheetOneHalfTimes").Value = dTimeandAttendanceSystem.FormatHoursMinutes(e.Row.Cells("TimeSheetOneHalfTimes").Value)
                e.Row.Cells("TimeSheetTwoTimes").Value = dTimeandAttendanceSystem.FormatHoursMinutes(e.Row.Cells("TimeSheetTwoTimes").Value)
                e.Row.Cells("TimeSheetTwoHalfTimes").Value = dTimeandAttendanceSystem.FormatHoursMinutes(e.Row.Cells("TimeSheetTwoHalfTimes").Value)
                e.Row.Cells("TimeSheetOverTime").Value = dTimeandAttendanceSystem.FormatHoursMinutes(e.Row.Cells("TimeSheetOverTime").Value)
                e.Row.Cells("TimeSheetSickTime").Value = dTimeandAttendanceSystem.FormatHoursMinutes(e.Row.Cells("TimeSheetSickTime").Value)
                e.Row.Cells("TimeSheetAnnualTime").Value = dTimeandAttendanceSystem.FormatHoursMinutes(e.Row.Cells("TimeSheetAnnualTime").Value)
                e.Row.Cells("TimeSheetOtherTime").Value = dTimeandAttendanceSystem.FormatHoursMinutes(e.Row.Cells("TimeSheetOtherTime").Value)
            Else
                ' The unchecked branch divides by 60; it does not touch TimeSheetNormalTime, which
                ' keeps whatever value it held.
                e.Row.Cells("TimeSheetShiftTotal").Value = Math.Round(e.Row.Cells("TimeSheetShiftTotal").Value / 60, 2)
                e.Row.Cells("TimeSheetBreakTotal").Value = Math.Round(e.Row.Cells("TimeSheetBreakTotal").Value / 60, 2)
                e.Row.Cells("TimeSheetOneHalfTimes").Value = Math.Round(e.Row.Cells("TimeSheetOneHalfTimes").Value / 60, 2)
                e.Row.Cells("TimeSheetTwoTimes").Value = Math.Round(e.Row.Cells("TimeSheetTwoTimes").Value / 60, 2)
                e.Row.Cells("TimeSheetTwoHalfTimes").Value = Math.Round(e.Row.Cells("TimeSheetTwoHalfTimes").Value / 60, 2)
                e.Row.Cells("TimeSheetOverTime").Value = Math.Round(e.Row.Cells("TimeSheetOverTime").Value / 60, 2)
                e.Row.Cells("TimeSheetSickTime").Value = Math.Round(e.Row.Cells("TimeSheetSickTime").Value / 60, 2)
                e.Row.Cells("TimeSheetAnnualTime").Value = Math.Round(e.Row.Cells("TimeSheetAnnualTime").Value / 60, 2)
                e.Row.Cells("TimeSheetOtherTime").Value = Math.Round(e.Row.Cells("TimeSheetOtherTime").Value / 60, 2)
            End If

            ' The start and end come straight from the row; a row whose cells are null or missing
            ' throws here and the empty Catch leaves the row unpainted.
            Dim dtstart As DateTime = e.Row.Cells("TimeSheetStartTime").Value
            Dim dtEnd As DateTime = e.Row.Cells("TimeSheetEndTime").Value
            ' Takes the calendar day of the shift start and the clock time of dtNight, with
            ' seconds set to zero, to get the night start on that day.
            Dim dtDinnerStart As DateTime = CDate(Format(dtstart, "dd/MM/yyyy") & " " & Format(dtNight, "HH:mm:00"))
            ' FirstPart is the minutes worked before the night start and Secondpart the minutes
            ' after it; either can be negative when the shift lies wholly on one side.
            Dim FirstPart As Integer = DateDiff(DateInterval.Minute, dtstart, dtDinnerStart)
            Dim Secondpart As Integer = DateDiff(DateInterval.Minute, dtDinnerStart, dtEnd)

            ' Not painted when the shift ends by the night start, or when more of it lies before
            ' than after. With a 22:00 night start, a 14:00–23:00 shift gives 480 and 60 and stays
            ' plain. A 21:00–06:00 shift gives 60 and 480 and turns red, and a 23:00–07:00 shift
            ' gives −60 and 540 and also turns red.
            If FirstPart > 0 And Secondpart <= 0 Then
            ElseIf FirstPart > Secondpart Then
            Else
                e.Row.Appearance.ForeColor = Color.Red


            End If



        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Runs once when the form opens: loads the shift times, sets the default date, fills the grid,
    ''' then applies the permission rules to the explorer bar.
    ''' </summary>
    Private Sub frmByDailyReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim dApplicationDatabaseFunctions As New clsApplicationDatabaseFunctions

        ' The stored values are converted to DateTime implicitly on assignment, so each
        ' configuration entry has to hold text that parses as a date or time.
        dtMorning = dApplicationDatabaseFunctions.ConfigurationGetValue("MorningShiftStart")
        dtAfternoon = dApplicationDatabaseFunctions.ConfigurationGetValue("AfternoonShiftStart")
        dtNight = dApplicationDatabaseFunctions.ConfigurationGetValue("NightShiftStart")

        ' Defaults to yesterday; the time of day kept here has no effect, since every query
        ' formats only the date part of dtDate.
        dtDate.Value = Now.AddDays(-1)
        ' The grid is filled before the permission check, so a User, whose case exits early, still
        ' sees the data.
        PopulateDataGrid()
        ' The designer made no Add or Edit item to hide: a missing item is passed over.
        On Error Resume Next
        ' Only Viewer loses the Add and Edit items; Administrator, User and any other value leave
        ' the explorer bar as designed.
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
    ''' Rebuilds the whole grid from CreateCSV for the date currently in dtDate.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        PopulateDataGrid()
    End Sub

    ''' <summary>
    ''' Handles the explorer bar items by key: Excel writes out the grid as shown, csv writes a
    ''' newly built table, and any other key does nothing. Every failure in either path is swallowed
    ''' without a message.
    ''' </summary>
    Private Sub UltraExplorerBar1_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick
        Dim dTimeandAttendanceSystem As New clsTimeAndattendanceSystem
        Try

            Dim sReportFileName As String
            Select Case e.Item.Key
                Case "Excel"
                    SaveFileDialog1.Filter = "xls files (*.xls)|*.xls|All files (*.*)|*.*"
                    SaveFileDialog1.FilterIndex = 1
                    SaveFileDialog1.RestoreDirectory = True
                    ' The suggested file name carries the report date as ddMMyyyy, so exports for
                    ' different days do not share a default name.
                    SaveFileDialog1.FileName = "DAILY REVIEW " & Format(dtDate.Value, "ddMMyyyy") & ".xls"

                    If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                        sReportFileName = SaveFileDialog1.FileName
                        ' Exports the grid itself, so the Excel file carries whatever the grid
                        ' shows, including the hrs:mins or hours format chosen by the toggle.
                        ExportToExcel(sReportFileName)
                    End If
                Case "csv"
                    Dim ReportFilename As String = ""
                    Dim dApplicationDatabaseFunctions As New clsApplicationDatabaseFunctions
                    SaveFileDialog1.Filter = "csv files (*.csv)|*.csv|All files (*.*)|*.*"
                    SaveFileDialog1.FilterIndex = 1
                    SaveFileDialog1.RestoreDirectory = True
                    SaveFileDialog1.FileName = "DAILY REVIEW " & Format(dtDate.Value, "ddMMyyyy") & ".csv"
                    If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                        ReportFilename = SaveFileDialog1.FileName
                        ' The CSV comes from a newly built table, not from the grid, so its hour
                        ' values stay in the rounded minutes CreateCSV produces, whatever the view
                        ' toggle shows.
                        Dim dsCSV As DataSet = CreateCSV()
                        ' clsCSVFormat receives the DataSet and the chosen path, and writeData
                        ' produces the file; the success message appears only when writeData
                        ' returns without throwing.
                        Dim dCSVFormat As New clsCSVFormat(dsCSV, ReportFilename)
                        dCSVFormat.writeData()
                        MessageBox.Show("Exported to csv successfully....")

                    End If
                Case Else

            End Select
        Catch ex As Exception

        End Try
    End Sub

    Private Function GetContactsDataSet() As DataSet
        Dim dsContacts As DataSet
        Dim sbSQL As String
        ' Only active contacts, ordered by employee number; a contact with a null or empty number
        ' still comes back here and is skipped by the callers.
        sbSQL = "SELECT ContactEmployeeNumber FROM xContacts WHERE (ContactIsActive = 1) ORDER BY ContactEmployeeNumber"

        dsContacts = SQLHelper.ExecuteDataSet(gConnectionString, CommandType.Text, sbSQL, Nothing)
        Return dsContacts

    End Function
    ''' <summary>
    ''' Returns every timesheet row for one employee on the dtDate day. The employee number has its
    ''' quotes doubled before it goes into the N'' literal.
    ''' </summary>
    Private Function GetCSDataSet(ByVal strEmpNumber As String) As DataSet
        Dim dsData As DataSet
        Dim sbSQL As String
        ' The right outer join keeps timesheets with no job rows: such a timesheet yields one row
        ' whose job columns are null. A timesheet split over three jobs yields three rows that
        ' repeat the same timesheet totals. Normal is an alias for TimeSheetShiftTotal,
        ' Date_Worked is dd/mm/yyyy text (style 103), and rows are ordered by job start so callers
        ' can walk the jobs in time order.
        sbSQL = "SELECT xContacts.ContactEmployeeNumber AS Employee_Number, xContacts.ContactLastName + N', ' + xContacts.ContactFirstName AS Employee, " & _
            "tJobs.JobCode AS Job_Code, tJobs.JobDescription, xContacts.ContactEmployeeCode AS Employment_Code, " & _
            "CONVERT(VARCHAR(10), tTimeSheet.TimeSheetStartTime, 103) AS Date_Worked, tTimeSheet.TimeSheetShiftTotal AS Normal, " & _
            "tTimeSheet.TimeSheetOneHalfTimes AS Time_Half, tTimeSheet.TimeSheetTwoTimes AS Double_, " & _
            "tTimeSheet.TimeSheetTwoHalfTimes AS Double_Half, tJobTimeSheet.JobTimeSheetStart, tJobTimeSheet.JobTimeSheetEnd, " & _
            "tTimeSheet.TimeSheetBreakTotal, tTimeSheet.TimeSheetStartTime, tTimeSheet.TimeSheetEndTime, xContacts.ContactID " & _
            "FROM tJobs INNER JOIN tJobTimeSheet ON tJobs.JobID = tJobTimeSheet.JobID RIGHT OUTER JOIN " & _
            "tTimeSheet INNER JOIN xContacts ON tTimeSheet.ContactID = xContacts.ContactID ON tJobTimeSheet.TimeSheetID = tTimeSheet.TimeSheetID " & _
            "WHERE (tTimeSheet.TimeSheetStartTime BETWEEN CONVERT(DATETIME, '" & Format(dtDate.Value, "yyyy-MM-dd") & " 00:00:00', 102) " & _
            "AND CONVERT(DATETIME, '" & Format(dtDate.Value, "yyyy-MM-dd") & " 23:59:59', 102)) " & _
            "AND (xContacts.ContactEmployeeNumber = N'" & Replace(strEmpNumber, "'", "''") & "') " & _
            "ORDER BY Employee_Number, tJobTimeSheet.JobTimeSheetStart"

        dsData = SQLHelper.ExecuteDataSet(gConnectionString, CommandType.Text, sbSQL, Nothing)

        Return dsData

    End Function
    ''' <summary>
    ''' Returns the break minutes one contact took between dtstart and dtEnd, found from break
    ''' transactions whose type description contains BREAK; a query failure gives 0.
    ''' </summary>
    Private Function BreakCheck(ByVal lngContactID As Long, ByVal dtstart As DateTime, ByVal dtEnd As DateTime) As Double
        Dim bStart As Boolean = False
        Dim bEnd As Boolean = False
        Dim BreakStart As DateTime = Nothing
        Dim BreakEnd As DateTime = Nothing
        Dim sbSQL As String
        Dim dsData As DataSet
        BreakCheck = 0

        Try
            ' Both bounds are formatted to the second and the range is inclusive, so a break
            ' logged exactly at a job's start or end counts toward that job.
            sbSQL = "SELECT tTransactions.TransactionID, tTransactions.TransactionDateTime, tTransactions.TransactionTypeID, tTransactions.TransactionIsActive, " & _
                    "tTransactions.TransactionDate, tTransactions.TransactionComment, tTransactions.TransactionIsImported, tTransactions.ContactID, " & _
                    "tTransactions.AbsentTypeID, tTransactionTypes.TransactionTypeDescription FROM tTransactions INNER JOIN tTransactionTypes " & _
                    "ON tTransactions.TransactionTypeID = tTransactionTypes.TransactionTypeID " & _
                    "WHERE (tTransactions.TransactionDateTime BETWEEN CONVERT(DATETIME, '" & Format(dtstart, "yyyy-MM-dd HH:mm:ss") & "', 102) " & _
                    "AND CONVERT(DATETIME, '" & Format(dtEnd, "yyyy-MM-dd HH:mm:ss") & "', 102)) AND (tTransactions.ContactID = " & lngContactID & ") AND " & _
                    "(tTransactionTypes.TransactionTypeDescription LIKE '%BREAK%') ORDER BY tTransactions.TransactionDateTime"

            dsData = SQLHelper.ExecuteDataSet(gConnectionString, CommandType.Text, sbSQL, Nothing)

            ' Rows come in time order. Each "End Break" adds the minutes since the latest "Start
            ' Break" seen so far. Once a start has been seen, bStart stays True, so an end that
            ' follows with no new start is measured from that same start. An end with no earlier
            ' start adds nothing. For example, Start 10:00, End 10:15, Start 12:30, End 13:00
            ' gives 15 + 30 = 45.
            For i As Integer = 0 To dsData.Tables(0).Rows.Count - 1
                Select Case dsData.Tables(0).Rows(i).Item("TransactionTypeDescription")
                    Case "Start Break"
                        BreakStart = dsData.Tables(0).Rows(i).Item("TransactionDateTime")
                        bStart = True
                    Case "End Break"
                        BreakEnd = dsData.Tables(0).Rows(i).Item("TransactionDateTime")
                        bEnd = True

                        If bStart = True And bEnd = True Then
                            BreakCheck = BreakCheck + DateDiff(DateInterval.Minute, BreakStart, BreakEnd)
                        End If
                End Select
            Next

        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Takes minutes, converts them to hours, rounds the fraction of the hour to the nearest
    ''' quarter and returns minutes again. Ties go down: 487.5 minutes is 8.125 h and becomes 480. A
    ''' value of 500 is 8.333 h and becomes 495, 520 is 8.667 h and becomes 525, and 535 is 8.917 h
    ''' and becomes 540.
    ''' </summary>
    Private Function RoundNearestQuarter(ByVal dblValue As Double) As Double
        Dim sArray() As String
        Dim dblDecimal As Double
        Dim dblAns As Double
        Try
            dblAns = dblValue / 60
            ' The Double becomes culture-invariant text, so the split finds the fraction at the
            ' dot. Whole hours give one part and pass through unchanged, e.g. 480 minutes stays 480.
            sArray = Split(dblAns.ToString(System.Globalization.CultureInfo.InvariantCulture), ".")
            If sArray.Length = 2 Then

                ' Rebuilds the fraction from the digits after the dot, e.g. "8.333333" gives
                ' 0.333333. The whole part stays as text in sArray(0) and is converted back to a
                ' number when added.
                dblDecimal = Val("0." & sArray(1))

                ' Each quarter owns the band up to an eighth of an hour on either side: up to .125
                ' rounds down to the whole hour, above .875 rounds up to the next one.
                If dblDecimal <= 0.125 Then
                    dblAns = sArray(0)
                ElseIf dblDecimal > 0.125 And dblDecimal <= 0.375 Then
                    dblAns = sArray(0) + 0.25
                ElseIf dblDecimal > 0.375 And dblDecimal <= 0.625 Then
                    dblAns = sArray(0) + 0.5
                ElseIf dblDecimal > 0.625 And dblDecimal <= 0.875 Then
                    dblAns = sArray(0) + 0.75
                Else
                    dblAns = sArray(0) + 1
                End If

            Else
                dblAns = dblAns
            End If

        Catch ex As Exception

        End Try

        ' If anything inside the Try fails, dblAns keeps its last value and is still scaled back
        ' to minutes.
        Return dblAns * 60
    End Function
    ''' <summary>
    ''' Builds the daily review table shown in the grid and written to CSV: one row per employee
    ''' with a single timesheet row, or one row per job when the timesheet is split. It has fourteen
    ''' text columns; the four Adj columns are always left blank.
    ''' </summary>
    Private Function CreateCSV() As DataSet
        Dim dsDataSet As New DataSet
        Dim dblBreakTotal As Double
        Dim dblExpectedNormal As Double = 0
        Dim dblExpectedHalf As Double = 0
        Dim dblExpectedDouble As Double = 0
        Dim dblBreakDeduction As Double = 0
        Dim bExpectedNormal As Boolean = False
        Dim bExpectedHalf As Boolean = False
        Dim bExpectedDouble As Boolean = False

        Try

            Dim dsData As DataSet
            Dim dsNameAndNumber As DataSet
            Dim dsTable As DataTable = New DataTable
            ' All columns are typed String, so the rounded minute figures are stored as text and
            ' the grid's row handler converts them back when it divides or formats them.
            Dim dcEmpNumber As DataColumn = New DataColumn("Employee_Number", System.Type.GetType("System.String"))
            Dim dcEmpName As DataColumn = New DataColumn("Employee_Name", System.Type.GetType("System.String"))
            Dim dcJobCode As DataColumn = New DataColumn("Job_Code", System.Type.GetType("System.String"))
            Dim dcJobDescription As DataColumn = New DataColumn("Job_Description", System.Type.GetType("System.String"))
            Dim dcEmpCode As DataColumn = New DataColumn("Employment_Code", System.Type.GetType("System.String"))
            Dim dcDateWorked As DataColumn = New DataColumn("Date_Worked", System.Type.GetType("System.String"))
            Dim dcNormal As DataColumn = New DataColumn("Normal", System.Type.GetType("System.String"))
            Dim dcTimeHalf As DataColumn = New DataColumn("Time_Half", System.Type.GetType("System.String"))
            Dim dcDouble_ As DataColumn = New DataColumn("Double_", System.Type.GetType("System.String"))
            Dim dcDouble_Half As DataColumn = New DataColumn("Double_Half", System.Type.GetType("System.String"))
            Dim dcAdjNormal As DataColumn = New DataColumn("Adj_Normal", System.Type.GetType("System.String"))
            Dim dcAdjTimeHalf As DataColumn = New DataColumn("Adj_Time_Half", System.Type.GetType("System.String"))
            Dim dcAdjDouble_ As DataColumn = New DataColumn("Adj_Double", System.Type.GetType("System.String"))
            Dim dcAdjDouble_Half As DataColumn = New DataColumn("Adj_Double_Half", System.Type.GetType("System.String"))

            Dim NewRow As DataRow
            Dim dtStart As DateTime
            Dim dtEnd As DateTime
            Dim dblNormal, dblHalf, dblDouble, dblDoubleHalf As Double
            Dim dblExpectedDoubleHalf, dblExpectedBreak As Double
            Dim dblTotalTime, dblShiftStart As Double

            ' The employee list drives the outer loop; each employee costs one GetCSDataSet query.
            dsNameAndNumber = GetContactsDataSet()

            'main table colums
            dsTable.Columns.Add(dcEmpNumber)
            dsTable.Columns.Add(dcEmpName)
            dsTable.Columns.Add(dcJobCode)
            dsTable.Columns.Add(dcJobDescription)
            dsTable.Columns.Add(dcEmpCode)
            dsTable.Columns.Add(dcDateWorked)
            dsTable.Columns.Add(dcNormal)
            dsTable.Columns.Add(dcTimeHalf)
            dsTable.Columns.Add(dcDouble_)
            dsTable.Columns.Add(dcDouble_Half)
            'Adjustments table colums
            dsTable.Columns.Add(dcAdjNormal)
            dsTable.Columns.Add(dcAdjTimeHalf)
            dsTable.Columns.Add(dcAdjDouble_)
            dsTable.Columns.Add(dcAdjDouble_Half)

            Dim j As Integer
            Dim k As Integer
            For k = 0 To dsNameAndNumber.Tables(0).Rows.Count - 1

                ' ToString turns a DBNull employee number into an empty string, so contacts
                ' without a number are skipped here rather than failing.
                If Not String.IsNullOrEmpty(dsNameAndNumber.Tables(0).Rows(k).Item("ContactEmployeeNumber").ToString) Then

                    dsData = GetCSDataSet(dsNameAndNumber.Tables(0).Rows(k).Item("ContactEmployeeNumber"))
                    ' A single row means a timesheet with at most one job, so its totals are
                    ' copied across with each minute figure rounded to the quarter hour.
                    If dsData.Tables(0).Rows.Count = 1 Then
                        NewRow = dsTable.NewRow

                        NewRow("Employee_Number") = dsData.Tables(0).Rows(0).Item("Employee_Number")
                        NewRow("Employee_Name") = dsData.Tables(0).Rows(0).Item("Employee")
                        NewRow("Job_Code") = dsData.Tables(0).Rows(0).Item("Job_Code")
                        NewRow("Job_Description") = dsData.Tables(0).Rows(0).Item("JobDescription")
                        NewRow("Employment_Code") = dsData.Tables(0).Rows(0).Item("Employment_Code")
                        NewRow("Date_Worked") = dsData.Tables(0).Rows(0).Item("Date_Worked")
                        NewRow("Normal") = RoundNearestQuarter(dsData.Tables(0).Rows(0).Item("Normal"))
                        NewRow("Time_Half") = RoundNearestQuarter(dsData.Tables(0).Rows(0).Item("Time_Half"))
                        NewRow("Double_") = RoundNearestQuarter(dsData.Tables(0).Rows(0).Item("Double_"))
                        NewRow("Double_Half") = RoundNearestQuarter(dsData.Tables(0).Rows(0).Item("Double_Half"))
                        NewRow(dcAdjNormal) = ""
                        NewRow(dcAdjTimeHalf) = ""
                        NewRow(dcAdjDouble_) = ""
                        NewRow(dcAdjDouble_Half) = ""

                        dsTable.Rows.Add(NewRow)
                    ElseIf dsData.Tables(0).Rows.Count > 0 Then
                        'GET THE NORMAL HOURS ONLY JOB 1
                        Dim lngContactID As Long = dsData.Tables(0).Rows(0).Item("ContactID")
                        ' The expected figures come from the first row. Every row of one timesheet
                        ' repeats the same totals, so row 0 stands for the whole day's allowance
                        ' in each category.
                        dblExpectedNormal = RoundNearestQuarter(dsData.Tables(0).Rows(0).Item("Normal"))
                        dblExpectedHalf = RoundNearestQuarter(dsData.Tables(0).Rows(0).Item("Time_Half"))
                        dblExpectedDouble = RoundNearestQuarter(dsData.Tables(0).Rows(0).Item("Double_"))
                        dblExpectedDoubleHalf = RoundNearestQuarter(dsData.Tables(0).Rows(0).Item("Double_Half"))
                        dblExpectedBreak = RoundNearestQuarter(dsData.Tables(0).Rows(0).Item("TimeSheetBreakTotal"))

                        ' dblNormal, dblHalf and dblDouble start as the allowances and act as what
                        ' is left to hand out; each emitted row uses up part of them.
                        ' dblShiftStart and dblTotalTime are reset per employee.
                        dblNormal = dblExpectedNormal
                        dblHalf = dblExpectedHalf
                        dblDouble = dblExpectedDouble
                        dblDoubleHalf = dblExpectedDoubleHalf
                        dblShiftStart = 0
                        dblTotalTime = 0
                        dblBreakDeduction = 0

                        For j = 0 To dsData.Tables(0).Rows.Count - 1
                            ' A job row takes its break from BreakCheck over that job's own span.
                            ' dblShiftStart keeps a running, quarter-rounded total of job minutes,
                            ' while dblTotalTime is this job's span less its break.
                            If Not dsData.Tables(0).Rows(j).Item("Job_Code") Is DBNull.Value Then
                                dtStart = dsData.Tables(0).Rows(j).Item("JobTimeSheetStart")
                                dtEnd = dsData.Tables(0).Rows(j).Item("JobTimeSheetEnd")
                                ' The break deduction is rounded before it is subtracted, so a
                                ' 10-minute break (0.167 h) counts as 15 minutes.
                                dblBreakDeduction = BreakCheck(lngContactID, dtStart, dtEnd)
                                dblBreakDeduction = RoundNearestQuarter(dblBreakDeduction)
                                dblShiftStart += DateDiff(DateInterval.Minute, dsData.Tables(0).Rows(j).Item("JobTimeSheetStart"), dsData.Tables(0).Rows(j).Item("JobTimeSheetEnd"))
                                dblShiftStart = RoundNearestQuarter(dblShiftStart)

                                ' Example: a 13:00–19:30 job (390 min) with one 30-minute break
                                ' gives dblTotalTime 360.
                                dblTotalTime = DateDiff(DateInterval.Minute, dsData.Tables(0).Rows(j).Item("JobTimeSheetStart"), _
                                            dsData.Tables(0).Rows(j).Item("JobTimeSheetEnd")) - dblBreakDeduction
                                dblTotalTime = RoundNearestQuarter(dblTotalTime)

                            Else
                                ' With no job code, the whole timesheet span is the running total,
                                ' and that span less the timesheet break is this row.
                                dblShiftStart = DateDiff(DateInterval.Minute, dsData.Tables(0).Rows(j).Item("TimeSheetStartTime"), _
                                                         dsData.Tables(0).Rows(j).Item("TimeSheetEndTime"))
                                dblShiftStart = RoundNearestQuarter(dblShiftStart)
                                dblTotalTime = dblShiftStart - dblExpectedBreak
                                dblTotalTime = RoundNearestQuarter(dblTotalTime)
                            End If

                            ' The tier is chosen by the running total less the timesheet break,
                            ' against cumulative allowances. Above normal + half + double, the row
                            ' takes what remains of all three, puts its leftover minutes in
                            ' Double_Half and empties the budgets.
                            If dblShiftStart - dblExpectedBreak > dblExpectedNormal + dblExpectedHalf + dblExpectedDouble Then

                                NewRow = dsTable.NewRow

                                NewRow("Employee_Number") = dsData.Tables(0).Rows(j).Item("Employee_Number")
                                ' The name is taken from the first row, the other identity fields
                                ' from the current job row.
                                NewRow("Employee_Name") = dsData.Tables(0).Rows(0).Item("Employee")
                                NewRow("Job_Code") = dsData.Tables(0).Rows(j).Item("Job_Code")
                                NewRow("Job_Description") = dsData.Tables(0).Rows(j).Item("JobDescription")
                                NewRow("Employment_Code") = dsData.Tables(0).Rows(j).Item("Employment_Code")
                                NewRow("Date_Worked") = dsData.Tables(0).Rows(j).Item("Date_Worked")
                                NewRow("Normal") = dblNormal
                                NewRow("Time_Half") = dblHalf
                                NewRow("Double_") = dblDouble
                                ' Whatever this job's minutes do not cover from the remaining
                                ' normal, half and double budgets lands in Double_Half.
                                NewRow("Double_Half") = dblTotalTime - dblDouble - dblHalf - dblNormal
                                NewRow(dcAdjNormal) = ""
                                NewRow(dcAdjTimeHalf) = ""
                                NewRow(dcAdjDouble_) = ""
                                NewRow(dcAdjDouble_Half) = ""

                                dsTable.Rows.Add(NewRow)
                                dblNormal = 0
                                dblHalf = 0
                                dblDouble = 0
                                dblExpectedDoubleHalf -= (dblTotalTime - dblDouble - dblHalf - dblNormal)

                            ElseIf dblShiftStart - dblExpectedBreak > dblExpectedNormal + dblExpectedHalf Then

                                NewRow = dsTable.NewRow
                                NewRow("Employee_Number") = dsData.Tables(0).Rows(j).Item("Employee_Number")
                                NewRow("Employee_Name") = dsData.Tables(0).Rows(0).Item("Employee")
                                NewRow("Job_Code") = dsData.Tables(0).Rows(j).Item("Job_Code")
                                NewRow("Job_Description") = dsData.Tables(0).Rows(j).Item("JobDescription")
                                NewRow("Employment_Code") = dsData.Tables(0).Rows(j).Item("Employment_Code")
                                NewRow("Date_Worked") = dsData.Tables(0).Rows(j).Item("Date_Worked")
                                NewRow("Normal") = dblNormal
                                NewRow("Time_Half") = dblHalf
                                ' Example: budgets of 60 normal and 120 half with a 300-minute job
                                ' give Double_ = 300 − 120 − 60 = 120.
                                NewRow("Double_") = dblTotalTime - dblHalf - dblNormal
                                NewRow("Double_Half") = 0
                                NewRow(dcAdjNormal) = ""
                                NewRow(dcAdjTimeHalf) = ""
                                NewRow(dcAdjDouble_) = ""
                                NewRow(dcAdjDouble_Half) = ""

                                dsTable.Rows.Add(NewRow)
                                dblDouble -= (dblTotalTime - dblHalf - dblNormal)
                                dblNormal = 0
                                dblHalf = 0

                            ElseIf dblShiftStart - dblExpectedBreak > dblExpectedNormal Then

                                NewRow = dsTable.NewRow
                                NewRow("Employee_Number") = dsData.Tables(0).Rows(j).Item("Employee_Number")
                                NewRow("Employee_Name") = dsData.Tables(0).Rows(0).Item("Employee")
                                NewRow("Job_Code") = dsData.Tables(0).Rows(j).Item("Job_Code")
                                NewRow("Job_Description") = dsData.Tables(0).Rows(j).Item("JobDescription")
                                NewRow("Employment_Code") = dsData.Tables(0).Rows(j).Item("Employment_Code")
                                NewRow("Date_Worked") = dsData.Tables(0).Rows(j).Item("Date_Worked")
                                NewRow("Normal") = dblNormal
                                NewRow("Time_Half") = dblTotalTime - dblNormal
                                NewRow("Double_") = 0
                                NewRow("Double_Half") = 0
                                NewRow(dcAdjNormal) = ""
                                NewRow(dcAdjTimeHalf) = ""
                                NewRow(dcAdjDouble_) = ""
                                NewRow(dcAdjDouble_Half) = ""

                                dsTable.Rows.Add(NewRow)
                                ' The half budget drops by what this row used, and normal is fully
                                ' spent, so later rows start at the next tier.
                                dblHalf -= (dblTotalTime - dblNormal)
                                dblNormal = 0

                            ElseIf dblShiftStart - dblExpectedBreak <= dblExpectedNormal Then

                                NewRow = dsTable.NewRow
                                NewRow("Employee_Number") = dsData.Tables(0).Rows(j).Item("Employee_Number")
                                NewRow("Employee_Name") = dsData.Tables(0).Rows(0).Item("Employee")
                                NewRow("Job_Code") = dsData.Tables(0).Rows(j).Item("Job_Code")
                                NewRow("Job_Description") = dsData.Tables(0).Rows(j).Item("JobDescription")
                                NewRow("Employment_Code") = dsData.Tables(0).Rows(j).Item("Employment_Code")
                                NewRow("Date_Worked") = dsData.Tables(0).Rows(j).Item("Date_Worked")
                                NewRow("Normal") = dblTotalTime
                                NewRow("Time_Half") = 0
                                NewRow("Double_") = 0
                                NewRow("Double_Half") = 0

                                NewRow(dcAdjNormal) = ""
                                NewRow(dcAdjTimeHalf) = ""
                                NewRow(dcAdjDouble_) = ""
                                NewRow(dcAdjDouble_Half) = ""

                                dsTable.Rows.Add(NewRow)
                                dblNormal -= dblTotalTime

                            End If
                            dblBreakTotal = dblShiftStart

                        Next

                    End If
                    ' Empties this employee's result before the loop moves on; the next employee
                    ' gets a new DataSet from GetCSDataSet.
                    dsData.Clear()

                End If

            Next
            ' A failure before this line is shown and returns a DataSet with no table, so the grid
            ' and CSV get nothing.
            dsDataSet.Tables.Add(dsTable)


        Catch ex As Exception
            ' The message is shown and dsDataSet is returned without the table, so the grid and
            ' CSV get nothing; any rows built before the failure are lost.
            MsgBox(ex.Message)
        End Try
        Return dsDataSet

    End Function

    ''' <summary>
    ''' An eight-column form of the same daily split: no name, job description or Adj columns.
    ''' Single-row timesheets are copied without rounding. Split timesheets are allocated using the
    ''' running time worked and two flags that record whether normal has already been handed out.
    ''' Failures are swallowed and return a DataSet that may lack the table.
    ''' </summary>
    Private Function CreateCSV1() As DataSet
        Dim dsDataSet As New DataSet
        Dim dblExpectedNormal As Double = 0
        Dim dblExpectedHalf As Double = 0
        Dim dblExpectedDouble As Double = 0
        Dim dblBreakDeduction As Double = 0
        Dim bExpectedNormal As Boolean = False
        Dim bExpectedHalf As Boolean = False
        Dim bExpectedDouble As Boolean = False

        Try

            Dim dsData As DataSet
            Dim dsNameAndNumber As DataSet
            Dim dsTable As DataTable = New DataTable
            Dim dcEmpNumber As DataColumn = New DataColumn("Employee_Number", System.Type.GetType("System.String"))
            Dim dcJobCode As DataColumn = New DataColumn("Job_Code", System.Type.GetType("System.String"))
            Dim dcEmpCode As DataColumn = New DataColumn("Employment_Code", System.Type.GetType("System.String"))
            Dim dcDateWorked As DataColumn = New DataColumn("Date_Worked", System.Type.GetType("System.String"))
            Dim dcNormal As DataColumn = New DataColumn("Normal", System.Type.GetType("System.String"))
            Dim dcTimeHalf As DataColumn = New DataColumn("Time_Half", System.Type.GetType("System.String"))
            Dim dcDouble_ As DataColumn = New DataColumn("Double_", System.Type.GetType("System.String"))
            Dim dcDouble_Half As DataColumn = New DataColumn("Double_Half", System.Type.GetType("System.String"))

            Dim NewRow As DataRow
            Dim dtStart As DateTime
            Dim dtEnd As DateTime
            Dim dblNormal, dblHalf, dblDouble As Double
            Dim dblExpectedDoubleHalf, dblExpectedBreak As Double
            Dim dblTotalTime, dblShiftStart As Double

            dsNameAndNumber = GetContactsDataSet()

            'main table colums
            dsTable.Columns.Add(dcEmpNumber)
            dsTable.Columns.Add(dcJobCode)
            dsTable.Columns.Add(dcEmpCode)
            dsTable.Columns.Add(dcDateWorked)
            dsTable.Columns.Add(dcNormal)
            dsTable.Columns.Add(dcTimeHalf)
            dsTable.Columns.Add(dcDouble_)
            dsTable.Columns.Add(dcDouble_Half)


            Dim j As Integer
            Dim k As Integer
            For k = 0 To dsNameAndNumber.Tables(0).Rows.Count - 1

                ' Unlike CreateCSV, the item is passed without ToString, so a DBNull employee
                ' number reaches IsNullOrEmpty as an object.
                If Not String.IsNullOrEmpty(dsNameAndNumber.Tables(0).Rows(k).Item("ContactEmployeeNumber")) Then

                    If "EMPXYZ" = dsNameAndNumber.Tables(0).Rows(k).Item("ContactEmployeeNumber") Then
                        Debug.Write("Stop")
                    End If

                    dsData = GetCSDataSet(dsNameAndNumber.Tables(0).Rows(k).Item("ContactEmployeeNumber"))
                    If dsData.Tables(0).Rows.Count = 1 Then
                        NewRow = dsTable.NewRow

                        NewRow("Employee_Number") = dsData.Tables(0).Rows(0).Item("Employee_Number")
                        NewRow("Job_Code") = dsData.Tables(0).Rows(0).Item("Job_Code")
                        NewRow("Employment_Code") = dsData.Tables(0).Rows(0).Item("Employment_Code")
                        NewRow("Date_Worked") = dsData.Tables(0).Rows(0).Item("Date_Worked")
                        ' Single-row figures are copied as stored, with no quarter-hour rounding.
                        NewRow("Normal") = dsData.Tables(0).Rows(0).Item("Normal")
                        NewRow("Time_Half") = dsData.Tables(0).Rows(0).Item("Time_Half")
                        NewRow("Double_") = dsData.Tables(0).Rows(0).Item("Double_")
                        NewRow("Double_Half") = dsData.Tables(0).Rows(0).Item("Double_Half")
                        dsTable.Rows.Add(NewRow)
                    Else

                        ' Zero rows fall through here as well and add nothing for the employee.
                        If dsData.Tables(0).Rows.Count > 1 Then
                            'GET THE NORMAL HOURS ONLY JOB 1
                            Dim lngContactID As Long = dsData.Tables(0).Rows(0).Item("ContactID")
                            dblExpectedNormal = RoundNearestQuarter(dsData.Tables(0).Rows(0).Item("Normal"))
                            dblExpectedHalf = RoundNearestQuarter(dsData.Tables(0).Rows(0).Item("Time_Half"))
                            dblExpectedDouble = RoundNearestQuarter(dsData.Tables(0).Rows(0).Item("Double_"))
                            dblExpectedDoubleHalf = RoundNearestQuarter(dsData.Tables(0).Rows(0).Item("Double_Half"))
                            dblExpectedBreak = RoundNearestQuarter(dsData.Tables(0).Rows(0).Item("TimeSheetBreakTotal"))

                            ' Resets the per-employee running state; dblActualNormal tracks the
                            ' minutes worked in the rows before the current one.
                            dblShiftStart = 0
                            bExpectedNormal = False
                            bExpectedHalf = False
                            dblTotalTime = 0
                            dblNormal = 0
                            dblDouble = 0
                            dblHalf = 0
                            dblBreakDeduction = 0
                            Dim dblActualNormal As Double = 0


                            For j = 0 To dsData.Tables(0).Rows.Count - 1

                                dtStart = dsData.Tables(0).Rows(j).Item("JobTimeSheetStart")
                                dtEnd = dsData.Tables(0).Rows(j).Item("JobTimeSheetEnd")
                                ' Here dblShiftStart is a running total of worked time with each
                                ' job's break already taken off, and it is not rounded.
                                ' dblTotalTime is the job's raw span with the break still
                                ' included.
                                dblBreakDeduction = BreakCheck(lngContactID, dtStart, dtEnd)
                                dblBreakDeduction = RoundNearestQuarter(dblBreakDeduction)
                                dblShiftStart = dblShiftStart + DateDiff(DateInterval.Minute, dsData.Tables(0).Rows(j).Item("JobTimeSheetStart"), _
                                                                        dsData.Tables(0).Rows(j).Item("JobTimeSheetEnd")) - dblBreakDeduction

                                dblTotalTime = DateDiff(DateInterval.Minute, dsData.Tables(0).Rows(j).Item("JobTimeSheetStart"), _
                                                        dsData.Tables(0).Rows(j).Item("JobTimeSheetEnd"))

                                ' Still within normal: the job's worked minutes, rounded, all go
                                ' to Normal, and bExpectedNormal records that normal has started
                                ' being used.
                                If dblShiftStart <= dblExpectedNormal Then
                                    NewRow = dsTable.NewRow
                                    NewRow("Employee_Number") = dsData.Tables(0).Rows(j).Item("Employee_Number")
                                    NewRow("Job_Code") = dsData.Tables(0).Rows(j).Item("Job_Code")
                                    NewRow("Employment_Code") = dsData.Tables(0).Rows(j).Item("Employment_Code")
                                    NewRow("Date_Worked") = dsData.Tables(0).Rows(j).Item("Date_Worked")
                                    NewRow("Normal") = RoundNearestQuarter(dblTotalTime - dblBreakDeduction)
                                    NewRow("Time_Half") = 0
                                    NewRow("Double_") = 0
                                    NewRow("Double_Half") = 0
                                    dsTable.Rows.Add(NewRow)
                                    bExpectedNormal = True

                                ElseIf dblShiftStart <= dblExpectedNormal + dblExpectedHalf Then
                                    NewRow = dsTable.NewRow
                                    NewRow("Employee_Number") = dsData.Tables(0).Rows(j).Item("Employee_Number")
                                    NewRow("Job_Code") = dsData.Tables(0).Rows(j).Item("Job_Code")
                                    NewRow("Employment_Code") = dsData.Tables(0).Rows(j).Item("Employment_Code")
                                    NewRow("Date_Worked") = dsData.Tables(0).Rows(j).Item("Date_Worked")
                                    ' First row to cross into time-and-a-half with normal not yet
                                    ' given out: it takes the full normal allowance and the rest
                                    ' as half.
                                    If Not bExpectedNormal Then
                                        NewRow("Normal") = dblExpectedNormal
                                        NewRow("Time_Half") = RoundNearestQuarter(dblTotalTime - dblExpectedNormal - dblBreakDeduction)
                                        NewRow("Double_") = 0
                                        NewRow("Double_Half") = 0
                                        bExpectedNormal = True
                                    Else
                                        ' Normal was partly used by earlier rows: this row makes
                                        ' up the shortfall in Normal and puts the rest in
                                        ' Time_Half. Example: normal 480, earlier rows worked 240,
                                        ' this job 330 min with a 30-minute break gives Normal 240
                                        ' and Time_Half 330 − 240 − 30 = 60.
                                        If dblActualNormal < dblExpectedNormal Then
                                            NewRow("Normal") = RoundNearestQuarter(dblExpectedNormal - dblActualNormal)
                                            bExpectedHalf = True
                                        Else
                                            NewRow("Normal") = 0
                                        End If
                                        If Not bExpectedHalf Then
                                            NewRow("Time_Half") = RoundNearestQuarter(dblTotalTime - dblBreakDeduction)
                                        Else
                                            NewRow("Time_Half") = RoundNearestQuarter(dblTotalTime - (dblExpectedNormal - dblActualNormal) - dblBreakDeduction)
                                        End If
                                        NewRow("Double_") = 0
                                        NewRow("Double_Half") = 0
                                        bExpectedHalf = False
                                    End If
                                    dsTable.Rows.Add(NewRow)

                                ElseIf dblShiftStart <= dblExpectedNormal + dblExpectedHalf + dblExpectedDouble Then
                                    NewRow = dsTable.NewRow
                                    NewRow("Employee_Number") = dsData.Tables(0).Rows(j).Item("Employee_Number")
                                    NewRow("Job_Code") = dsData.Tables(0).Rows(j).Item("Job_Code")
                                    NewRow("Employment_Code") = dsData.Tables(0).Rows(j).Item("Employment_Code")
                                    NewRow("Date_Worked") = dsData.Tables(0).Rows(j).Item("Date_Worked")
                                    If Not bExpectedNormal Then
                                        NewRow("Normal") = dblExpectedNormal
                                        NewRow("Time_Half") = RoundNearestQuarter(dblTotalTime - dblExpectedNormal - dblBreakDeduction)
                                        NewRow("Double_") = 0
                                        NewRow("Double_Half") = 0
                                        bExpectedNormal = True
                                    Else
                                        ' Normal short: this row fills it and takes the whole half
                                        ' allowance. Half short: it fills only the half gap.
                                        ' Otherwise both stay zero and the job goes to double.
                                        If dblActualNormal < dblExpectedNormal Then
                                            NewRow("Normal") = RoundNearestQuarter(dblExpectedNormal - dblActualNormal)
                                            NewRow("Time_Half") = RoundNearestQuarter(dblExpectedHalf)
                                            bExpectedDouble = True
                                        ElseIf dblActualNormal < dblExpectedNormal + dblExpectedHalf Then
                                            NewRow("Normal") = 0
                                            NewRow("Time_Half") = RoundNearestQuarter(dblExpectedNormal + dblExpectedHalf - dblActualNormal - dblBreakDeduction)
                                            NewRow("Double_") = 0
                                            NewRow("Double_Half") = 0
                                            bExpectedDouble = True
                                        Else
                                            NewRow("Normal") = 0
                                            NewRow("Time_Half") = 0
                                        End If
                                        If Not bExpectedDouble Then
                                            NewRow("Double_") = RoundNearestQuarter(dblTotalTime - dblBreakDeduction)
                                        Else
                                            ' The double share is the job's time less the part
                                            ' that filled the normal and half gaps and less its
                                            ' break, rounded to the quarter hour.
                                            NewRow("Double_") = RoundNearestQuarter(dblTotalTime - (dblExpectedNormal + dblExpectedHalf - dblActualNormal) - dblBreakDeduction)
                                        End If
                                        NewRow("Double_Half") = 0
                                        bExpectedHalf = False
                                    End If
                                    dsTable.Rows.Add(NewRow)

                                ElseIf dblShiftStart <= dblExpectedNormal + dblExpectedHalf + dblExpectedDoubleHalf Then

                                End If

                                ' Adds this job's worked minutes after the loop body, so each
                                ' row's tier tests see only the time worked in earlier jobs.
                                dblActualNormal = dblActualNormal + DateDiff(DateInterval.Minute, dsData.Tables(0).Rows(j).Item("JobTimeSheetStart"), _
                                                                            dsData.Tables(0).Rows(j).Item("JobTimeSheetEnd")) - dblBreakDeduction
                            Next

                        End If


                    End If

                    dsData.Clear()

                End If

            Next

            dsDataSet.Tables.Add(dsTable)

        Catch ex As Exception

        End Try

        Return dsDataSet

    End Function
    ''' <summary>
    ''' Relabels the toggle and rebuilds the grid from new data, so the row handler converts raw
    ''' minutes once in the newly chosen format.
    ''' </summary>
    Private Sub chkViewHrMin_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkViewHrMin.CheckedChanged
        If chkViewHrMin.Checked = True Then
            Me.chkViewHrMin.Text = "View (hrs:mins)"
        Else
            Me.chkViewHrMin.Text = "View (hrs)"
        End If
        PopulateDataGrid()
    End Sub
    ''' <summary>
    ''' Writes the grid's current contents to the chosen path with the Excel exporter, showing any
    ''' failure in a message box.
    ''' </summary>
    Private Sub ExportToExcel(ByVal strFileName As String)
        Dim m_strFileName As String = strFileName
        Try

            UltraGridExcelExporter1.Export(dg, m_strFileName)

        Catch ex As System.IO.IOException
            ' An IOException, such as the file being open in another program, shows just its
            ' message; the Contains test changes nothing, since the message is shown either way.
            If ex.Message.Contains("it is being used by another process.") Then

            End If
            MsgBox(ex.Message)
        Catch ex As Exception
            ' Any other failure shows the full exception text, including its stack trace.
            MsgBox(ex.ToString())
        End Try
    End Sub
End Class
