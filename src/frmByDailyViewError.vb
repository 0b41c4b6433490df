' Shows one day's Start Shift and End Shift clockings in an Infragistics grid and builds a payroll
' CSV for the same day. The date picker dtDate drives both the grid query and the CSV, while
' txtName narrows only the grid. PopulateDataGrid is the single refresh path: the load handler,
' the search button, the view checkbox and every explorer bar action end by calling it. The csv
' action calls CreateCSV, which takes each active employee number from GetContactsDataSet, fetches
' that person's timesheet rows with GetCSDataSet, and splits the worked minutes across four pay
' bands, using BreakCheck for the breaks inside each job segment. Add and Edit hand ids to the
' transaction dialog through globals, which are reset once the dialog closes.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid.ExcelExport


Public Class frmByDailyViewError
    ''' <summary>
    ''' Set only by the constructor that takes a form. It stays Nothing when the form is built with
    ''' the parameterless constructor.
    ''' </summary>
    Dim FormParent As Form = Nothing
    ''' <summary>
    ''' Holds the latest frmTransactionUserAddEdit dialog opened from the explorer bar. Each Add or
    ''' Edit replaces it with a new instance.
    ''' </summary>
    Dim frm As Form

    ''' <summary>
    ''' Builds the form with no caller, so FormParent keeps its Nothing default.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Keeps the caller's form in FormParent. Inside this constructor the parameter named frm hides
    ''' the field of the same name, so the field frm is left unset here.
    ''' </summary>
    Public Sub New(ByVal frm As Form)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        FormParent = frm
    End Sub


    ''' <summary>
    ''' Rebinds the grid to the active Start Shift and End Shift clockings on dtDate's day, for
    ''' names containing txtName. Any error is shown in a message and the grid keeps whatever it showed
    ''' before.
    ''' </summary>
    Private Sub PopulateDataGrid()
        Try
            Dim ds As DataSet
            Dim strsql As String

            ' Both date bounds come from dtDate formatted as yyyy-MM-dd and parsed with CONVERT
            ' style 102, covering 00:00:00 to 23:59:59 of that day with both ends inclusive. The
            ' typed name has each apostrophe doubled so it stays inside the LIKE literal. It is
            ' matched anywhere in "last first", so an empty box gives '%%' and keeps every contact
            ' whose two name parts are both present. AND binds tighter than OR, so the WHERE is
            ' two complete groups, one per transaction type. Any new filter must go into both
            ' groups.
            strsql = "SELECT tTransactions.TransactionID, xContacts.ContactID, xContacts.ContactCode, xContacts.ContactLastName, xContacts.ContactFirstName, tTransactionTypes.TransactionTypeDescription, tTransactions.TransactionDateTime, " & _
                     "tTransactions.TransactionIsActive FROM tTransactionTypes INNER JOIN tTransactions ON tTransactionTypes.TransactionTypeID = tTransactions.TransactionTypeID INNER JOIN xContacts ON tTransactions.ContactID = xContacts.ContactID " & _
                     "WHERE (tTransactions.TransactionDateTime BETWEEN CONVERT(DATETIME, '" & Format(dtDate.Value, "yyyy-MM-dd") & " 00:00:00', 102) AND CONVERT(DATETIME, '" & Format(dtDate.Value, "yyyy-MM-dd") & " 23:59:59', 102)) AND " & _
                     "(xContacts.ContactLastName + ' ' + xContacts.ContactFirstName LIKE '%" & Replace(txtName.Text, "'", "''") & "%') AND (tTransactions.TransactionIsActive = 1) AND " & _
                     "(tTransactionTypes.TransactionTypeDescription = 'Start Shift') OR (tTransactions.TransactionDateTime BETWEEN CONVERT(DATETIME, '" & Format(dtDate.Value, "yyyy-MM-dd") & " 00:00:00', 102) AND " & _
                     "CONVERT(DATETIME, '" & Format(dtDate.Value, "yyyy-MM-dd") & " 23:59:59', 102)) AND (xContacts.ContactLastName + ' ' + xContacts.ContactFirstName LIKE '%" & Replace(txtName.Text, "'", "''") & "%') AND (tTransactions.TransactionIsActive = 1) AND " & _
                     "(tTransactionTypes.TransactionTypeDescription = 'End Shift') ORDER BY xContacts.ContactLastName, tTransactions.TransactionDateTime"

            ' The query result is loaded under the table name tTimeSheet. Any failure here skips
            ' the rebind below, so the grid keeps its old rows.
            ds = returnSQLDataset(strsql, "tTimeSheet", "")

            ' Rebinding lets dg_InitializeLayout style the columns by the names this query
            ' returns. Renaming or dropping a selected column breaks the lookups there.
            dg.DataSource = ds
            dg.DataBind()
            ' Points the navigation control at the grid again after each rebind, so it works on
            ' the rows just loaded.
            UcGridNavigation921.MyGrid = dg
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Runs when the grid lays out its bound data. It looks up band 0 columns by the exact names
    ''' selected in PopulateDataGrid, so those names must match.
    ''' </summary>
    Private Sub dg_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dg.InitializeLayout
        With dg
            .DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1Etched
            ' Hidden columns stay in each row's cells. This lets the Add and Edit actions read
            ' TransactionID and ContactID from the active row even though the user can't see them.
            .DisplayLayout.Bands(0).Columns("TransactionID").Hidden = True
            .DisplayLayout.Bands(0).Columns("ContactID").Hidden = True
            .DisplayLayout.Bands(0).Columns("ContactCode").Width = 120
            .DisplayLayout.Bands(0).Columns("ContactCode").Header.Caption = "Code"
            .DisplayLayout.Bands(0).Columns("ContactLastName").Width = 120
            .DisplayLayout.Bands(0).Columns("ContactLastName").Header.Caption = "Last Name"
            .DisplayLayout.Bands(0).Columns("ContactFirstName").Width = 120
            .DisplayLayout.Bands(0).Columns("ContactFirstName").Header.Caption = "First Name"
            .DisplayLayout.Bands(0).Columns("TransactionTypeDescription").Width = 120
            .DisplayLayout.Bands(0).Columns("TransactionTypeDescription").Header.Caption = "Transaction"
            .DisplayLayout.Bands(0).Columns("TransactionDateTime").Width = 120
            .DisplayLayout.Bands(0).Columns("TransactionDateTime").Header.Caption = "Date Time"
            ' Shows day/month/year with a 24-hour clock, so 2:05 pm reads 14:05:00.
            .DisplayLayout.Bands(0).Columns("TransactionDateTime").Format = "dd/MM/yyyy HH:mm:ss"
            .DisplayLayout.Bands(0).Columns("TransactionIsActive").Hidden = True
        End With
    End Sub

    ''' <summary>
    ''' Supplies the list of people CreateCSV walks: the employee number of every active contact,
    ''' sorted ascending. Numbers are compared as text in that sort.
    ''' </summary>
    Private Function GetContactsDataSet() As DataSet

        Dim strSelectSQL As String
        Dim ds As DataSet

        strSelectSQL = "SELECT ContactEmployeeNumber FROM xContacts WHERE (ContactIsActive = 1) ORDER BY ContactEmployeeNumber"

        ' Runs as plain text with no parameters against the global connection string. The rows are
        ' read from Tables(0) of the returned set.
        ds = SQLHelper.ExecuteDataSet(gConnectionString, CommandType.Text, strSelectSQL, Nothing)

        Return ds

    End Function


    ''' <summary>
    ''' Returns one row per job segment for timesheets that start on dtDate's day. Each row repeats
    ''' the timesheet's band totals and break total. The employee number must match exactly, so
    ''' number 12 does not return rows for 123. The right outer join keeps timesheets that have no job
    ''' rows, and their job columns come back as DBNull. Date_Worked uses style 103, day/month/year.
    ''' </summary>
    Private Function GetCSDataSet(ByVal strEmpNumber As String) As DataSet

        Dim strSelectSQL As String
        Dim ds As DataSet

        ' The first eight aliases match the CSV column names, so CreateCSV can copy them straight
        ' across. The later columns feed the split: job start and end, the timesheet break total,
        ' the timesheet start and end, and ContactID for BreakCheck. Rows are ordered by
        ' JobTimeSheetStart, and CreateCSV's running totals depend on that time order. Under SQL
        ' Server's ordering, a timesheet with no job rows has a NULL start and sorts before the
        ' job rows.
        strSelectSQL = "SELECT xContacts.ContactEmployeeNumber AS Employee_Number, tJobs.JobCode AS Job_Code, xContacts.ContactEmployeeCode AS Employment_Code, " & _
        "CONVERT(VARCHAR(10), tTimeSheet.TimeSheetStartTime, 103) AS Date_Worked, tTimeSheet.TimeSheetShiftTotal AS Normal_Hours, tTimeSheet.TimeSheetOneHalfTimes AS Time_And_Half, " & _
        "tTimeSheet.TimeSheetTwoTimes AS Double_Time, tTimeSheet.TimeSheetTwoHalfTimes AS Double_Time_And_Half, tJobTimeSheet.JobTimeSheetStart, " & _
        "tJobTimeSheet.JobTimeSheetEnd, tTimeSheet.TimeSheetBreakTotal, tTimeSheet.TimeSheetStartTime, tTimeSheet.TimeSheetEndTime, xContacts.ContactID " & _
        "FROM tJobs INNER JOIN tJobTimeSheet ON tJobs.JobID = tJobTimeSheet.JobID RIGHT OUTER JOIN tTimeSheet INNER JOIN " & _
        "xContacts ON tTimeSheet.ContactID = xContacts.ContactID ON tJobTimeSheet.TimeSheetID = tTimeSheet.TimeSheetID " & _
        "WHERE (tTimeSheet.TimeSheetStartTime BETWEEN CONVERT(DATETIME, '" & Format(dtDate.Value, "yyyy-MM-dd") & " 00:00:00', 102) AND CONVERT(DATETIME, '" & Format(dtDate.Value, "yyyy-MM-dd") & " 23:59:59', 102)) " & _
        "AND (xContacts.ContactEmployeeNumber = N'" & Replace(strEmpNumber, "'", "''") & "') ORDER BY Employee_Number, tJobTimeSheet.JobTimeSheetStart"

        ' Each call makes its own round trip. CreateCSV calls this once per active employee
        ' number.
        ds = SQLHelper.ExecuteDataSet(gConnectionString, CommandType.Text, strSelectSQL, Nothing)

        Return ds

    End Function
    ''' <summary>
    ''' Returns the break minutes a contact clocked between dtstart and dtEnd. Rows are walked in
    ''' time order. A Start Break remembers its time, and each End Break adds the minutes since the
    ''' most recent Start Break. For example, Start 10:00, End 10:15, Start 12:30, End 13:00 gives
    ''' 15 + 30 = 45. An End Break seen before any Start Break in the window adds nothing.
    ''' </summary>
    Private Function BreakCheck(ByVal lngContactID As Long, ByVal dtstart As DateTime, ByVal dtEnd As DateTime) As Double
        Dim ds As DataSet
        Dim strsql As String
        Dim bolStartBreak As Boolean
        Dim bolEndBreak As Boolean
        bolStartBreak = False
        bolEndBreak = False
        Dim startBreak, EndBreak As DateTime
        Try

            Dim dblBreakTotalMins As Double = 0

            ' The window bounds keep their seconds and BETWEEN includes both ends, so a break
            ' clocked exactly at a segment's start or end counts. Any type whose description
            ' contains BREAK is fetched, but the loop below acts only on the two exact
            ' descriptions.
            strsql = "SELECT tTransactions.TransactionID, tTransactions.TransactionDateTime, tTransactions.TransactionTypeID, tTransactions.TransactionIsActive, tTransactions.TransactionDate, tTransactions.TransactionComment, " & _
                      "tTransactions.TransactionIsImported, tTransactions.ContactID, tTransactions.AbsentTypeID, tTransactionTypes.TransactionTypeDescription FROM tTransactions INNER JOIN tTransactionTypes ON " & _
                      "tTransactions.TransactionTypeID = tTransactionTypes.TransactionTypeID " & _
                      "WHERE (tTransactions.TransactionDateTime BETWEEN CONVERT(DATETIME, '" & Format(dtstart, "yyyy-MM-dd HH:mm:ss") & "', 102) AND CONVERT(DATETIME, '" & Format(dtEnd, "yyyy-MM-dd HH:mm:ss") & "', 102)) AND " & _
                      "(tTransactions.ContactID = " & lngContactID & ") AND (tTransactionTypes.TransactionTypeDescription LIKE '%BREAK%') ORDER BY tTransactions.TransactionDateTime"


            ' The contact id is concatenated as a number, so only numeric input reaches the SQL
            ' here.
            ds = SQLHelper.ExecuteDataSet(gConnectionString, CommandType.Text, strsql, Nothing)

            ' Depends on the ORDER BY above. Out-of-order rows would pair an End Break with the
            ' wrong start.
            For k As Integer = 0 To ds.Tables(0).Rows.Count - 1
                Select Case ds.Tables(0).Rows(k).Item("TransactionTypeDescription")
                    Case "Start Break"
                        startBreak = ds.Tables(0).Rows(k).Item("TransactionDateTime")
                        bolStartBreak = True
                    Case "End Break"
                        EndBreak = ds.Tables(0).Rows(k).Item("TransactionDateTime")
                        bolEndBreak = True
                        If bolStartBreak And bolEndBreak Then
                            dblBreakTotalMins = dblBreakTotalMins + DateDiff(DateInterval.Minute, startBreak, EndBreak)
                        End If
                End Select
            Next


            Return dblBreakTotalMins

        Catch ex As Exception
            ' Any failure, whether from the query or from reading a row, makes the whole result 0,
            ' the same as a window with no breaks.
            BreakCheck = 0
        End Try

    End Function

    ''' <summary>
    ''' Builds the payroll CSV table with eight string columns, one or more rows per employee for
    ''' dtDate's day. The caller writes it out. An error anywhere is passed on to the
    ''' caller.
    ''' </summary>
    Private Function CreateCSV() As DataSet
        Dim contactDataSet, timeSheetTransactionsDataSet As DataSet
        Dim dtEmployeeSystem As DataTable
        Dim Employee_Number_Column As DataColumn
        Dim Job_Code_Column As DataColumn
        Dim Employment_Code_Column As DataColumn
        Dim Date_Worked_Column As DataColumn
        Dim Normal_Hours_Column As DataColumn
        Dim Time_And_Half_Column As DataColumn
        Dim Double_Time_Column As DataColumn
        Dim Double_Time_And_Half_Column As DataColumn
        Dim rowEmployeeSystem As DataRow
        Dim ContactID As Long
        Dim dblNormalMins, dblTimeAndHalfMins, dblDoubleTimeMins, dblDoubleTimeHalfMins, dblBreakTotalMins, dblTimeSheetBreakMins As Double
        Dim dblRemainingNormalMins, dblRemainingTimeAndHalfMins, dblRemainingDoubleTimeMins As Double
        Dim dblHourlyTotalMins As Double
        Dim startTime, endTime As Date

        ' Created before the Try so it can be returned after the table is added. Errors are
        ' rethrown rather than returning a partial set.
        Dim ds As New DataSet
        Dim reportMinute As Double = 0
        Try
            'Get all the active contacts
            contactDataSet = GetContactsDataSet()

            '
            'Create CSV Structure as DataTable
            '
            dtEmployeeSystem = New DataTable

            ' Create Employee_Number DataColumn.
            Employee_Number_Column = New DataColumn("Employee_Number", System.Type.GetType("System.String"))

            ' Create Job_Code DataColumn.
            Job_Code_Column = New DataColumn("Job_Code", System.Type.GetType("System.String"))

            ' Create Employment_Code DataColumn.
            Employment_Code_Column = New DataColumn("Employment_Code", System.Type.GetType("System.String"))

            ' Create Date_Worked DataColumn.
            Date_Worked_Column = New DataColumn("Date_Worked", System.Type.GetType("System.String"))

            ' Create Normal_Hours DataColumn.
            Normal_Hours_Column = New DataColumn("Normal_Hours", System.Type.GetType("System.String"))

            ' Create Time_And_Half DataColumn.
            Time_And_Half_Column = New DataColumn("Time_And_Half", System.Type.GetType("System.String"))

            ' Create Double_Time DataColumn.
            Double_Time_Column = New DataColumn("Double_Time", System.Type.GetType("System.String"))

            ' Create Double_Time_And_Half DataColumn.
            Double_Time_And_Half_Column = New DataColumn("Double_Time_And_Half", System.Type.GetType("System.String"))

            ' Add columns to DataTable.
            dtEmployeeSystem.Columns.Add(Employee_Number_Column)
            dtEmployeeSystem.Columns.Add(Job_Code_Column)
            dtEmployeeSystem.Columns.Add(Employment_Code_Column)
            dtEmployeeSystem.Columns.Add(Date_Worked_Column)
            dtEmployeeSystem.Columns.Add(Normal_Hours_Column)
            dtEmployeeSystem.Columns.Add(Time_And_Half_Column)
            dtEmployeeSystem.Columns.Add(Double_Time_Column)
            dtEmployeeSystem.Columns.Add(Double_Time_And_Half_Column)

            ' One pass per active contact. Each employee's rows are added to the single output
            ' table in the employee-number order of GetContactsDataSet.
            For j As Integer = 0 To contactDataSet.Tables(0).Rows.Count - 1

                ' Contacts with an empty employee number are skipped and produce no CSV rows.
                If Not String.IsNullOrEmpty(contactDataSet.Tables(0).Rows(j).Item("ContactEmployeeNumber")) Then
                    ' Only writes a word to the debug output for one particular employee number.
                    ' It has no effect on the result.
                    If "TSTEMP" = contactDataSet.Tables(0).Rows(j).Item("ContactEmployeeNumber") Then
                        Debug.Write("Stop")
                    End If

                    ' Fresh per-contact rows for dtDate's day. The number is passed exactly as
                    ' stored in xContacts.
                    timeSheetTransactionsDataSet = GetCSDataSet(contactDataSet.Tables(0).Rows(j).Item("ContactEmployeeNumber"))
                    ' Starting with one row and adding rows if more than one row for one employee
                    If timeSheetTransactionsDataSet.Tables(0).Rows.Count = 1 Then

                        rowEmployeeSystem = dtEmployeeSystem.NewRow
                        rowEmployeeSystem.Item("Employee_Number") = timeSheetTransactionsDataSet.Tables(0).Rows(0).Item("Employee_Number")
                        rowEmployeeSystem.Item("Job_Code") = timeSheetTransactionsDataSet.Tables(0).Rows(0).Item("Job_Code")
                        rowEmployeeSystem.Item("Employment_Code") = timeSheetTransactionsDataSet.Tables(0).Rows(0).Item("Employment_Code")
                        rowEmployeeSystem.Item("Date_Worked") = timeSheetTransactionsDataSet.Tables(0).Rows(0).Item("Date_Worked")
                        rowEmployeeSystem.Item("Normal_Hours") = RoundNearestMinutes(timeSheetTransactionsDataSet.Tables(0).Rows(0).Item("Normal_Hours"), TimeRounding._15_Minutes)
                        rowEmployeeSystem.Item("Time_And_Half") = RoundNearestMinutes(timeSheetTransactionsDataSet.Tables(0).Rows(0).Item("Time_And_Half"), TimeRounding._15_Minutes)
                        rowEmployeeSystem.Item("Double_Time") = RoundNearestMinutes(timeSheetTransactionsDataSet.Tables(0).Rows(0).Item("Double_Time"), TimeRounding._15_Minutes)
                        rowEmployeeSystem.Item("Double_Time_And_Half") = RoundNearestMinutes(timeSheetTransactionsDataSet.Tables(0).Rows(0).Item("Double_Time_And_Half"), TimeRounding._15_Minutes)

                        dtEmployeeSystem.Rows.Add(rowEmployeeSystem)
                    ElseIf (timeSheetTransactionsDataSet.Tables(0).Rows.Count > 0) Then
                        ' If more than one timesheet record for a person in a day
                        ContactID = timeSheetTransactionsDataSet.Tables(0).Rows(0).Item("ContactID")

                        ' The band limits for the whole day come from the first row's timesheet
                        ' totals, rounded once here, and every later segment is measured against
                        ' them.
                        dblNormalMins = RoundNearestMinutes(timeSheetTransactionsDataSet.Tables(0).Rows(0).Item("Normal_Hours"), TimeRounding._15_Minutes)
                        dblTimeAndHalfMins = RoundNearestMinutes(timeSheetTransactionsDataSet.Tables(0).Rows(0).Item("Time_And_Half"), TimeRounding._15_Minutes)
                        dblDoubleTimeMins = RoundNearestMinutes(timeSheetTransactionsDataSet.Tables(0).Rows(0).Item("Double_Time"), TimeRounding._15_Minutes)
                        dblDoubleTimeHalfMins = RoundNearestMinutes(timeSheetTransactionsDataSet.Tables(0).Rows(0).Item("Double_Time_And_Half"), TimeRounding._15_Minutes)
                        dblTimeSheetBreakMins = RoundNearestMinutes(timeSheetTransactionsDataSet.Tables(0).Rows(0).Item("TimeSheetBreakTotal"), TimeRounding._15_Minutes)
                        ' These counters hold what is still unassigned in each band. The first row
                        ' that crosses a band limit takes the whole remainder, and then the
                        ' counters are zeroed or reduced.
                        dblRemainingNormalMins = dblNormalMins
                        dblRemainingTimeAndHalfMins = dblTimeAndHalfMins
                        dblRemainingDoubleTimeMins = dblDoubleTimeMins
                        ' Reset per employee so one person's running totals never carry into the
                        ' next.
                        dblHourlyTotalMins = 0
                        reportMinute = 0
                        dblBreakTotalMins = 0

                        For n As Integer = 0 To timeSheetTransactionsDataSet.Tables(0).Rows.Count - 1
                            ' Rows with a job carry their own start and end. Rows without a job
                            ' have DBNull job columns and use the timesheet span instead.
                            If timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("Job_Code") IsNot DBNull.Value Then
                                startTime = timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("JobTimeSheetStart")
                                endTime = timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("JobTimeSheetEnd")

                                ' Only breaks clocked inside this segment are taken off this
                                ' segment's minutes.
                                dblBreakTotalMins = BreakCheck(ContactID, startTime, endTime)
                                dblBreakTotalMins = RoundNearestMinutes(dblBreakTotalMins, TimeRounding._15_Minutes)

                                ' Running gross minutes across the segments so far, rounded after
                                ' each addition. For example, ignoring rounding, segments of 300
                                ' and 300 minutes give 300 and then 600.
                                dblHourlyTotalMins += DateDiff(DateInterval.Minute, timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("JobTimeSheetStart"), timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("JobTimeSheetEnd"))
                                dblHourlyTotalMins = RoundNearestMinutes(dblHourlyTotalMins, TimeRounding._15_Minutes)

                                ' This segment's own net minutes. For example, a 300-minute
                                ' segment holding a 30-minute break gives 270, before rounding.
                                reportMinute = DateDiff(DateInterval.Minute, timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("JobTimeSheetStart"), timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("JobTimeSheetEnd")) - dblBreakTotalMins
                                reportMinute = RoundNearestMinutes(reportMinute, TimeRounding._15_Minutes)
                            Else
                                ' Replaces rather than adds to the running total, because a row
                                ' without jobs stands for the whole timesheet span.
                                dblHourlyTotalMins = DateDiff(DateInterval.Minute, timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("TimeSheetStartTime"), timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("TimeSheetEndTime"))
                                dblHourlyTotalMins = RoundNearestMinutes(dblHourlyTotalMins, TimeRounding._15_Minutes)

                                reportMinute = dblHourlyTotalMins - dblTimeSheetBreakMins
                                reportMinute = RoundNearestMinutes(reportMinute, TimeRounding._15_Minutes)
                            End If

                            ' The running total, less the timesheet's break total, is tested
                            ' against cumulative band limits from the highest down. Example with
                            ' Normal 480, Time_And_Half 120, no rounding: the first segment runs
                            ' 300 minutes with a 30-minute break, so 270 ≤ 480 and the row is all
                            ' normal, leaving 210. The second segment runs 300 minutes with no
                            ' break, so 570 is past 480 but within 600. That row gets Normal 210
                            ' and Time_And_Half 300 − 210 = 90.
                            If dblHourlyTotalMins - dblTimeSheetBreakMins > dblNormalMins + dblTimeAndHalfMins + dblDoubleTimeMins Then
                                rowEmployeeSystem = dtEmployeeSystem.NewRow
                                rowEmployeeSystem.Item("Employee_Number") = timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("Employee_Number")
                                rowEmployeeSystem.Item("Job_Code") = timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("Job_Code")
                                rowEmployeeSystem.Item("Employment_Code") = timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("Employment_Code")
                                rowEmployeeSystem.Item("Date_Worked") = timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("Date_Worked")
                                rowEmployeeSystem.Item("Normal_Hours") = dblRemainingNormalMins
                                rowEmployeeSystem.Item("Time_And_Half") = dblRemainingTimeAndHalfMins
                                rowEmployeeSystem.Item("Double_Time") = dblRemainingDoubleTimeMins
                                ' Whatever part of this segment the lower remainders don't cover
                                ' goes to the top band.
                                rowEmployeeSystem.Item("Double_Time_And_Half") = reportMinute - dblRemainingDoubleTimeMins - dblRemainingTimeAndHalfMins - dblRemainingNormalMins

                                dtEmployeeSystem.Rows.Add(rowEmployeeSystem)
                                ' After the row that crosses the top limit, every lower remainder
                                ' is spent, so later segments put all their minutes in
                                ' Double_Time_And_Half.
                                dblRemainingNormalMins = 0
                                dblRemainingTimeAndHalfMins = 0
                                dblRemainingDoubleTimeMins = 0
                                ' Runs after the three counters are zeroed, so the amount taken
                                ' off is the whole of reportMinute.
                                dblDoubleTimeHalfMins -= reportMinute - dblRemainingDoubleTimeMins - dblRemainingTimeAndHalfMins - dblRemainingNormalMins
                            ElseIf dblHourlyTotalMins - dblTimeSheetBreakMins > dblNormalMins + dblTimeAndHalfMins Then
                                rowEmployeeSystem = dtEmployeeSystem.NewRow
                                rowEmployeeSystem.Item("Employee_Number") = timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("Employee_Number")
                                rowEmployeeSystem.Item("Job_Code") = timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("Job_Code")
                                rowEmployeeSystem.Item("Employment_Code") = timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("Employment_Code")
                                rowEmployeeSystem.Item("Date_Worked") = timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("Date_Worked")
                                rowEmployeeSystem.Item("Normal_Hours") = dblRemainingNormalMins
                                rowEmployeeSystem.Item("Time_And_Half") = dblRemainingTimeAndHalfMins
                                ' Double_Time gets the part of the segment left after the unspent
                                ' normal and time-and-a-half minutes.
                                rowEmployeeSystem.Item("Double_Time") = reportMinute - dblRemainingTimeAndHalfMins - dblRemainingNormalMins
                                rowEmployeeSystem.Item("Double_Time_And_Half") = 0

                                dtEmployeeSystem.Rows.Add(rowEmployeeSystem)
                                ' Takes this row's double time out of the remaining double time
                                ' before the lower counters are cleared. The subtraction needs
                                ' their values, so it must come first.
                                dblRemainingDoubleTimeMins -= reportMinute - dblRemainingTimeAndHalfMins - dblRemainingNormalMins
                                dblRemainingNormalMins = 0
                                dblRemainingTimeAndHalfMins = 0
                            ElseIf dblHourlyTotalMins - dblTimeSheetBreakMins > dblNormalMins Then
                                rowEmployeeSystem = dtEmployeeSystem.NewRow
                                rowEmployeeSystem.Item("Employee_Number") = timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("Employee_Number")
                                rowEmployeeSystem.Item("Job_Code") = timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("Job_Code")
                                rowEmployeeSystem.Item("Employment_Code") = timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("Employment_Code")
                                rowEmployeeSystem.Item("Date_Worked") = timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("Date_Worked")
                                rowEmployeeSystem.Item("Normal_Hours") = dblRemainingNormalMins
                                ' The part of this segment past the remaining normal minutes is
                                ' time-and-a-half. In the worked example, 300 − 210 = 90.
                                rowEmployeeSystem.Item("Time_And_Half") = reportMinute - dblRemainingNormalMins
                                rowEmployeeSystem.Item("Double_Time") = 0
                                rowEmployeeSystem.Item("Double_Time_And_Half") = 0

                                dtEmployeeSystem.Rows.Add(rowEmployeeSystem)
                                ' Uses dblRemainingNormalMins before it is zeroed on the next
                                ' line. Swapping the two lines would change the amount subtracted.
                                dblRemainingTimeAndHalfMins -= reportMinute - dblRemainingNormalMins
                                dblRemainingNormalMins = 0
                            ElseIf dblHourlyTotalMins - dblTimeSheetBreakMins <= dblNormalMins Then
                                rowEmployeeSystem = dtEmployeeSystem.NewRow
                                rowEmployeeSystem.Item("Employee_Number") = timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("Employee_Number")
                                rowEmployeeSystem.Item("Job_Code") = timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("Job_Code")
                                rowEmployeeSystem.Item("Employment_Code") = timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("Employment_Code")
                                rowEmployeeSystem.Item("Date_Worked") = timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("Date_Worked")
                                rowEmployeeSystem.Item("Normal_Hours") = reportMinute
                                rowEmployeeSystem.Item("Time_And_Half") = 0
                                rowEmployeeSystem.Item("Double_Time") = 0
                                rowEmployeeSystem.Item("Double_Time_And_Half") = 0

                                dtEmployeeSystem.Rows.Add(rowEmployeeSystem)
                                ' Normal minutes left for later segments. For example, 480 − 270 =
                                ' 210.
                                dblRemainingNormalMins -= reportMinute
                            End If
                        Next

                    End If

                    ' Empties this employee's rows. The next pass gets a new set from
                    ' GetCSDataSet.
                    timeSheetTransactionsDataSet.Clear()
                End If
            Next

            ' The returned set holds just this one table, which clsCSVFormat is given by the csv
            ' action.
            ds.Tables.Add(dtEmployeeSystem)


        Catch ex As Exception
            ' Rethrows with the original stack, so the csv action's Catch shows the message and no
            ' file is written.
            Throw
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' An alternative split with the same output columns. It compares net minutes so far (segment
    ''' length less that segment's own breaks) with cumulative band limits. It uses bolStartDay to
    ''' tell whether a row was already written for this employee. Its single-row case copies the
    ''' four band values without rounding. Any exception ends the work quietly, and the set is
    ''' returned as it stands, without the table if the failure came before it was added.
    ''' </summary>
    Private Function CreateCSV1() As DataSet
        Dim contactDataSet, timeSheetTransactionsDataSet As DataSet
        Dim dtEmployeeSystem As DataTable
        Dim Employee_Number_Column As DataColumn
        Dim Job_Code_Column As DataColumn
        Dim Employment_Code_Column As DataColumn
        Dim Date_Worked_Column As DataColumn
        Dim Normal_Hours_Column As DataColumn
        Dim Time_And_Half_Column As DataColumn
        Dim Double_Time_Column As DataColumn
        Dim Double_Time_And_Half_Column As DataColumn
        Dim rowEmployeeSystem As DataRow
        Dim ContactID As Long
        Dim dblNormalMins, dblTimeAndHalfMins, dblDoubleTimeMins, dblDoubleTimeHalfMins, dblBreakTotalMins, dblRemainingMins As Double
        Dim dblHourlyTotalMins As Double
        Dim dblBreakMin As Double
        Dim startTime, endTime As Date

        Dim ds As New DataSet
        Dim reportMinute As Double = 0
        ' Declared once for the whole run. bolStartDay and bolEndDay are reset per employee below,
        ' but bolEndBreak is not.
        Dim bolStartDay As Boolean = False
        Dim bolEndDay As Boolean = False
        Dim bolEndBreak As Boolean = False
        Try
            'Get all the active contacts
            contactDataSet = GetContactsDataSet()

            '
            'Create CSV Structure as DataTable
            '
            dtEmployeeSystem = New DataTable

            ' Create Employee_Number DataColumn.
            Employee_Number_Column = New DataColumn("Employee_Number", System.Type.GetType("System.String"))

            ' Create Job_Code DataColumn.
            Job_Code_Column = New DataColumn("Job_Code", System.Type.GetType("System.String"))

            ' Create Employment_Code DataColumn.
            Employment_Code_Column = New DataColumn("Employment_Code", System.Type.GetType("System.String"))

            ' Create Date_Worked DataColumn.
            Date_Worked_Column = New DataColumn("Date_Worked", System.Type.GetType("System.String"))

            ' Create Normal_Hours DataColumn.
            Normal_Hours_Column = New DataColumn("Normal_Hours", System.Type.GetType("System.String"))

            ' Create Time_And_Half DataColumn.
            Time_And_Half_Column = New DataColumn("Time_And_Half", System.Type.GetType("System.String"))

            ' Create Double_Time DataColumn.
            Double_Time_Column = New DataColumn("Double_Time", System.Type.GetType("System.String"))

            ' Create Double_Time_And_Half DataColumn.
            Double_Time_And_Half_Column = New DataColumn("Double_Time_And_Half", System.Type.GetType("System.String"))

            ' Add columns to DataTable.
            dtEmployeeSystem.Columns.Add(Employee_Number_Column)
            dtEmployeeSystem.Columns.Add(Job_Code_Column)
            dtEmployeeSystem.Columns.Add(Employment_Code_Column)
            dtEmployeeSystem.Columns.Add(Date_Worked_Column)
            dtEmployeeSystem.Columns.Add(Normal_Hours_Column)
            dtEmployeeSystem.Columns.Add(Time_And_Half_Column)
            dtEmployeeSystem.Columns.Add(Double_Time_Column)
            dtEmployeeSystem.Columns.Add(Double_Time_And_Half_Column)

            For j As Integer = 0 To contactDataSet.Tables(0).Rows.Count - 1

                If Not String.IsNullOrEmpty(contactDataSet.Tables(0).Rows(j).Item("ContactEmployeeNumber")) Then
                    If "SMPEMP" = contactDataSet.Tables(0).Rows(j).Item("ContactEmployeeNumber") Then
                        Debug.Write("Stop")
                    End If

                    timeSheetTransactionsDataSet = GetCSDataSet(contactDataSet.Tables(0).Rows(j).Item("ContactEmployeeNumber"))
                    ' Starting with one row and adding rows if more than one row for one employee
                    If timeSheetTransactionsDataSet.Tables(0).Rows.Count = 1 Then

                        rowEmployeeSystem = dtEmployeeSystem.NewRow
                        rowEmployeeSystem.Item("Employee_Number") = timeSheetTransactionsDataSet.Tables(0).Rows(0).Item("Employee_Number")
                        rowEmployeeSystem.Item("Job_Code") = timeSheetTransactionsDataSet.Tables(0).Rows(0).Item("Job_Code")
                        rowEmployeeSystem.Item("Employment_Code") = timeSheetTransactionsDataSet.Tables(0).Rows(0).Item("Employment_Code")
                        rowEmployeeSystem.Item("Date_Worked") = timeSheetTransactionsDataSet.Tables(0).Rows(0).Item("Date_Worked")
                        rowEmployeeSystem.Item("Normal_Hours") = timeSheetTransactionsDataSet.Tables(0).Rows(0).Item("Normal_Hours")
                        rowEmployeeSystem.Item("Time_And_Half") = timeSheetTransactionsDataSet.Tables(0).Rows(0).Item("Time_And_Half")
                        rowEmployeeSystem.Item("Double_Time") = timeSheetTransactionsDataSet.Tables(0).Rows(0).Item("Double_Time")
                        rowEmployeeSystem.Item("Double_Time_And_Half") = timeSheetTransactionsDataSet.Tables(0).Rows(0).Item("Double_Time_And_Half")

                        dtEmployeeSystem.Rows.Add(rowEmployeeSystem)
                    ElseIf (timeSheetTransactionsDataSet.Tables(0).Rows.Count > 1) Then
                        ' If more than one timesheet record for a person in a day
                        ContactID = timeSheetTransactionsDataSet.Tables(0).Rows(0).Item("ContactID")

                        dblNormalMins = RoundNearestMinutes(timeSheetTransactionsDataSet.Tables(0).Rows(0).Item("Normal_Hours"), TimeRounding._15_Minutes)
                        dblTimeAndHalfMins = RoundNearestMinutes(timeSheetTransactionsDataSet.Tables(0).Rows(0).Item("Time_And_Half"), TimeRounding._15_Minutes)
                        dblDoubleTimeMins = RoundNearestMinutes(timeSheetTransactionsDataSet.Tables(0).Rows(0).Item("Double_Time"), TimeRounding._15_Minutes)
                        dblDoubleTimeHalfMins = RoundNearestMinutes(timeSheetTransactionsDataSet.Tables(0).Rows(0).Item("Double_Time_And_Half"), TimeRounding._15_Minutes)
                        ' The timesheet break total is read here but not subtracted from anything
                        ' below, where each segment uses only its own BreakCheck minutes.
                        dblBreakTotalMins = RoundNearestMinutes(timeSheetTransactionsDataSet.Tables(0).Rows(0).Item("TimeSheetBreakTotal"), TimeRounding._15_Minutes)
                        dblHourlyTotalMins = 0
                        bolStartDay = False
                        bolEndDay = False
                        reportMinute = 0
                        dblBreakMin = 0
                        dblRemainingMins = 0

                        For n As Integer = 0 To timeSheetTransactionsDataSet.Tables(0).Rows.Count - 1
                            ' Every row is treated as a job segment here, with no DBNull check on
                            ' the job columns.
                            startTime = timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("JobTimeSheetStart")
                            endTime = timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("JobTimeSheetEnd")
                            dblBreakMin = BreakCheck(ContactID, startTime, endTime)
                            dblBreakMin = RoundNearestMinutes(dblBreakMin, TimeRounding._15_Minutes)
                            ' A running net total: each segment adds its length minus its own
                            ' rounded break minutes.
                            dblHourlyTotalMins = dblHourlyTotalMins + DateDiff(DateInterval.Minute, timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("JobTimeSheetStart"), timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("JobTimeSheetEnd")) - dblBreakMin

                            ' This segment's gross minutes. The branches below take dblBreakMin
                            ' off when they write the row.
                            reportMinute = DateDiff(DateInterval.Minute, timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("JobTimeSheetStart"), timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("JobTimeSheetEnd"))

                            ' Worked example with Normal 480 and Time_And_Half 120. The first
                            ' segment runs 300 minutes with a 30-minute break, so the running
                            ' total is 270 ≤ 480 and the row gets Normal 270. bolStartDay is then
                            ' set.
                            If dblHourlyTotalMins <= dblNormalMins Then
                                rowEmployeeSystem = dtEmployeeSystem.NewRow
                                rowEmployeeSystem.Item("Employee_Number") = timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("Employee_Number")
                                rowEmployeeSystem.Item("Job_Code") = timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("Job_Code")
                                rowEmployeeSystem.Item("Employment_Code") = timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("Employment_Code")
                                rowEmployeeSystem.Item("Date_Worked") = timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("Date_Worked")
                                rowEmployeeSystem.Item("Normal_Hours") = RoundNearestMinutes(reportMinute - dblBreakMin, TimeRounding._15_Minutes)
                                rowEmployeeSystem.Item("Time_And_Half") = 0
                                rowEmployeeSystem.Item("Double_Time") = 0
                                rowEmployeeSystem.Item("Double_Time_And_Half") = 0

                                dtEmployeeSystem.Rows.Add(rowEmployeeSystem)
                                bolStartDay = True
                            ElseIf dblHourlyTotalMins <= dblNormalMins + dblTimeAndHalfMins Then
                                rowEmployeeSystem = dtEmployeeSystem.NewRow
                                rowEmployeeSystem.Item("Employee_Number") = timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("Employee_Number")
                                rowEmployeeSystem.Item("Job_Code") = timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("Job_Code")
                                rowEmployeeSystem.Item("Employment_Code") = timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("Employment_Code")
                                rowEmployeeSystem.Item("Date_Worked") = timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("Date_Worked")

                                ' True only when the very first segment already runs past the
                                ' normal limit. For example, one 540-minute segment with no breaks
                                ' gives Normal 480 and Time_And_Half 60.
                                If (Not bolStartDay) Then
                                    rowEmployeeSystem.Item("Normal_Hours") = dblNormalMins
                                    rowEmployeeSystem.Item("Time_And_Half") = RoundNearestMinutes(reportMinute - dblNormalMins - dblBreakMin, TimeRounding._15_Minutes)
                                    rowEmployeeSystem.Item("Double_Time") = 0
                                    rowEmployeeSystem.Item("Double_Time_And_Half") = 0
                                    bolStartDay = True

                                Else
                                    ' dblRemainingMins holds the net minutes of earlier segments
                                    ' only, since it is updated after the row is written.
                                    ' Continuing the example, 270 < 480 gives Normal 480 − 270 =
                                    ' 210.
                                    If (dblRemainingMins < dblNormalMins) Then
                                        rowEmployeeSystem.Item("Normal_Hours") = RoundNearestMinutes(dblNormalMins - dblRemainingMins, TimeRounding._15_Minutes)
                                        bolEndDay = True
                                    Else
                                        rowEmployeeSystem.Item("Normal_Hours") = 0
                                    End If
                                    If (Not bolEndDay) Then
                                        rowEmployeeSystem.Item("Time_And_Half") = RoundNearestMinutes(reportMinute - dblBreakMin, TimeRounding._15_Minutes)
                                    Else
                                        ' Takes off the normal part just written. Continuing the
                                        ' example, 300 − 210 − 0 = 90 time-and-a-half.
                                        rowEmployeeSystem.Item("Time_And_Half") = RoundNearestMinutes(reportMinute - (dblNormalMins - dblRemainingMins) - dblBreakMin, TimeRounding._15_Minutes)
                                    End If
                                    rowEmployeeSystem.Item("Double_Time") = 0
                                    rowEmployeeSystem.Item("Double_Time_And_Half") = 0
                                    ' Cleared so the next segment decides again whether it
                                    ' straddles the normal limit.
                                    bolEndDay = False
                                End If
                                dtEmployeeSystem.Rows.Add(rowEmployeeSystem)
                            ElseIf dblHourlyTotalMins <= dblNormalMins + dblTimeAndHalfMins + dblDoubleTimeMins Then
                                rowEmployeeSystem = dtEmployeeSystem.NewRow
                                rowEmployeeSystem.Item("Employee_Number") = timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("Employee_Number")
                                rowEmployeeSystem.Item("Job_Code") = timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("Job_Code")
                                rowEmployeeSystem.Item("Employment_Code") = timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("Employment_Code")
                                rowEmployeeSystem.Item("Date_Worked") = timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("Date_Worked")
                                If (Not bolStartDay) Then
                                    rowEmployeeSystem.Item("Normal_Hours") = dblNormalMins
                                    rowEmployeeSystem.Item("Time_And_Half") = RoundNearestMinutes(reportMinute - dblNormalMins - dblBreakMin, TimeRounding._15_Minutes)
                                    rowEmployeeSystem.Item("Double_Time") = 0
                                    rowEmployeeSystem.Item("Double_Time_And_Half") = 0
                                    bolStartDay = True
                                Else
                                    ' Chooses the band the earlier segments stopped in. Below the
                                    ' normal limit, this row fills the rest of normal and the
                                    ' whole time-and-a-half band. Below the time-and-a-half limit,
                                    ' it fills only the rest of time-and-a-half.
                                    If (dblRemainingMins < dblNormalMins) Then
                                        rowEmployeeSystem.Item("Normal_Hours") = RoundNearestMinutes(dblNormalMins - dblRemainingMins, TimeRounding._15_Minutes)
                                        rowEmployeeSystem.Item("Time_And_Half") = RoundNearestMinutes(dblTimeAndHalfMins, TimeRounding._15_Minutes)
                                        bolEndBreak = True
                                    ElseIf (dblRemainingMins < dblNormalMins + dblTimeAndHalfMins) Then
                                        rowEmployeeSystem.Item("Normal_Hours") = 0
                                        rowEmployeeSystem.Item("Time_And_Half") = RoundNearestMinutes(dblNormalMins + dblTimeAndHalfMins - dblRemainingMins - dblBreakMin, TimeRounding._15_Minutes)
                                        rowEmployeeSystem.Item("Double_Time") = 0
                                        rowEmployeeSystem.Item("Double_Time_And_Half") = 0
                                        bolEndBreak = True
                                    Else
                                        rowEmployeeSystem.Item("Normal_Hours") = 0
                                        rowEmployeeSystem.Item("Time_And_Half") = 0

                                    End If
                                    ' Without the flag, the segment's net minutes all go to
                                    ' Double_Time. With it, the part that filled the lower bands
                                    ' is taken off first.
                                    If (Not bolEndBreak) Then
                                        rowEmployeeSystem.Item("Double_Time") = RoundNearestMinutes(reportMinute - dblBreakMin, TimeRounding._15_Minutes)
                                    Else
                                        rowEmployeeSystem.Item("Double_Time") = RoundNearestMinutes(reportMinute - ((dblNormalMins + dblTimeAndHalfMins) - dblRemainingMins) - dblBreakMin, TimeRounding._15_Minutes)
                                    End If
                                    rowEmployeeSystem.Item("Double_Time_And_Half") = 0
                                    bolEndDay = False
                                End If
                                dtEmployeeSystem.Rows.Add(rowEmployeeSystem)
                            ElseIf dblHourlyTotalMins <= dblNormalMins + dblTimeAndHalfMins + dblDoubleTimeHalfMins Then

                            End If
                            ' Updated last, so inside the branches it still reflects earlier
                            ' segments. Moving it above them would count this segment twice.
                            dblRemainingMins = dblRemainingMins + DateDiff(DateInterval.Minute, timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("JobTimeSheetStart"), timeSheetTransactionsDataSet.Tables(0).Rows(n).Item("JobTimeSheetEnd")) - dblBreakMin
                        Next


                    End If

                    ' Empties this employee's rows before the next contact is fetched.
                    timeSheetTransactionsDataSet.Clear()
                End If
            Next

            ' Reached only when no exception occurred, since the Catch above returns straight
            ' after.
            ds.Tables.Add(dtEmployeeSystem)


        Catch ex As Exception
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Swaps the caption between the two view labels and reloads the grid with the current date and
    ''' name.
    ''' </summary>
    Private Sub chkViewHrMin_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkViewHrMin.CheckedChanged
        If chkViewHrMin.Checked = True Then
            chkViewHrMin.Text = "View (hrs:mins)"
        Else
            chkViewHrMin.Text = "View (hrs)"
        End If

        PopulateDataGrid()

    End Sub

    'Export to Excel
    Private Sub ExportToExcel(ByVal strFileName As String)
        Dim strFile As String
        strFile = strFileName

        'Checks to check that the excel file is being used in other process
        Try
            'Call Export function with the filename
            UltraGridExcelExporter1.Export(dg, strFile)

        Catch ex As IO.IOException
            ' Both outcomes of this check end the export after showing the error message.
            ' Other errors reach the message box below.
            If ex.Message.Contains("it is being used by another process.") = True Then

            End If
            MsgBox(ex.Message)
        Catch ex As Exception
            ' Shows the full exception text including the stack, unlike the IOException branch,
            ' which shows only the message.
            MsgBox(ex.ToString)
            Exit Sub
        End Try


    End Sub

    ''' <summary>
    ''' Defaults the date to one day before the current time and loads the grid before permissions
    ''' are applied. This means a Viewer sees the data with only Add and Edit hidden.
    ''' </summary>
    Private Sub frmByDailyViewError_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dtDate.Value = Now.AddDays(-1)
        PopulateDataGrid()

        ' Set permissions for form
        Select Case gPermission
            ' Administrators and Users keep every explorer bar item. Any other permission value
            ' falls through and also keeps them.
            Case "Administrator"

            Case "User"
                Exit Sub

            Case "Viewer"
                ' Hides Add and Edit for viewers. Print, Excel and csv stay available.
                UltraExplorerBar1.Groups(0).Items("Add").Visible = False
                UltraExplorerBar1.Groups(0).Items("Edit").Visible = False

        End Select
    End Sub


    ''' <summary>
    ''' Reloads using the current date picker and name box values.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        PopulateDataGrid()
    End Sub


    ''' <summary>
    ''' Runs the chosen explorer bar action. Any exception, such as Add or Edit with no active row,
    ''' is shown in a message, and the global reset and grid reload still run.
    ''' </summary>
    Private Sub UltraExplorerBar1_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick
        ' Created per click. Add and Edit use it to reconcile the contact's transactions after the
        ' dialog closes.
        Dim myTimeAndAttendanceSystem As New clsTimeAndattendanceSystem
        Dim bolReturnValue As Boolean = False

        Try
            Select Case e.Item.Key

                Case "Add"
                    ' The dialog receives the contact and day through globals, so they must be set
                    ' before ShowDialog. If no row is active, reading ActiveRow's cell throws, and
                    ' the dialog never opens.
                    gContactID = dg.ActiveRow.Cells("ContactID").Value
                    gDate = dtDate.Value
                    frm = New frmTransactionUserAddEdit
                    frm.ShowDialog()

                    'reset the global variables
                    gDate = Nothing
                    gTimeSheetID = 0
                    ' Runs before gContactID is zeroed further down, so it still sees the contact
                    ' chosen for Add.
                    myTimeAndAttendanceSystem.ReconcileTransactions(gContactID, "")

                Case "Edit"
                    ' Edit passes only the transaction id through the globals.
                    gTransactionID = dg.ActiveRow.Cells("TransactionID").Value
                    frm = New frmTransactionUserAddEdit
                    frm.ShowDialog()

                    'reset the global variables
                    gTransactionID = Nothing
                    gTimeSheetID = 0
                    myTimeAndAttendanceSystem.ReconcileTransactions(gContactID, "")

                Case "Print"
                    ' Modal, owned by this form. Control returns here only when the preview
                    ' closes.
                    UltraPrintPreviewDialog1.ShowDialog(Me)


                Case "Excel"
                    Dim strSaveFileName As String

                    ' The .xls filter is listed first, and FilterIndex 1 selects it.
                    ' RestoreDirectory puts the process's current directory back after the dialog
                    ' closes.
                    SaveFileDialog1.Filter = "xls files (*.xls)|*.xls|All files (*.*)|*.*"
                    SaveFileDialog1.FilterIndex = 1
                    SaveFileDialog1.RestoreDirectory = True
                    'Save the exported application to xls
                    If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                        strSaveFileName = SaveFileDialog1.FileName
                        ExportToExcel(strSaveFileName)
                    End If


                Case "csv"
                    Dim csv As clsApplicationDatabaseFunctions
                    Dim values As String
                    Dim contactsDataSet As DataSet
                    Dim myCSV As clsCSVFormat

                    csv = New clsApplicationDatabaseFunctions()

                    ' The file name is TIMESHEET followed by dtDate as yyyyMMdd, so a rerun for
                    ' the same day targets the same name. No separator is inserted, so the name is
                    ' appended directly to the configured path.
                    values = csv.ConfigurationGetDefaultExportPath() & "TIMESHEET" & Format(dtDate.Value, "yyyyMMdd") & ".csv"
                    ' CreateCSV rethrows any failure, which skips writeData and lands in the Catch
                    ' below.
                    contactsDataSet = CreateCSV()
                    myCSV = New clsCSVFormat(contactsDataSet, values)
                    myCSV.writeData()
                    ' Shown only if writeData returns. A failure goes to the Catch block, which
                    ' shows the error.
                    MessageBox.Show("Exported to csv successfully....")
                Case Else
            End Select

            ' Runs after every action, including Case Else. The Catch repeats both steps, so
            ' success and failure leave gContactID at 0 and a fresh grid.
            gContactID = 0
            PopulateDataGrid()

        Catch ex As Exception
            ' Shows only the message. The reset and reload that follow mirror the success path.
            MsgBox(ex.Message)
            gContactID = 0
            PopulateDataGrid()
        End Try
    End Sub

End Class
