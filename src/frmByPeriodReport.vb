''' <summary>
''' Builds a time-and-attendance report for the chosen period and name filter and shows it in an
''' Infragistics grid that can be printed or exported to Excel. On load the form reads the
''' registered company setting, and that single value picks the layout. For one company name,
''' FormatDataset builds a flat nine-column sheet with a summary row and per-shift detail rows for
''' each employee. For any other value, GetDepartments and CreateDataset build a department table
''' and an employee table, which PopulateDataGrid links on DepartmentID into two grid bands. Both
''' builders start from GetUserCodes and then query timesheets employee by employee, turning stored
''' minutes into hours. dg_InitializeLayout formats whichever layout was bound, so
''' m_strRegisteredCompany must be set before the grid is first filled; the search button and each
''' explorer-bar item click rebuild the grid from the database.
''' </summary>
Public Class frmByPeriodReport
    ''' <summary>
    ''' Holds the form passed to the second constructor; it stays Nothing when the parameterless
    ''' constructor is used.
    ''' </summary>
    Private FormParent As Form = Nothing
    Private frm As Form
    ''' <summary>
    ''' Read from configuration in Load before the first PopulateDataGrid call. An exact match to
    ''' one company name switches both the data build and the grid layout to the flat single-table
    ''' report; any other value, including Nothing, gives the department-grouped report.
    ''' </summary>
    Private m_strRegisteredCompany As String
    Public Sub New()
        InitializeComponent()
    End Sub
    Public Sub New(ByVal frm As Form)
        InitializeComponent()
        Me.FormParent = frm
    End Sub
    ''' <summary>
    ''' Chooses the transaction type description that GetTimeFromTransaction filters on; in this
    ''' form only BreakStart and BreakEnd are ever requested.
    ''' </summary>
    Private Enum Transaction
        ShiftStart = 1
        ShiftEnd = 2
        BreakStart = 3
        BreakEnd = 4
    End Enum
    ''' <summary>
    ''' Returns one row per department that has at least one active contact, sorted by name;
    ''' grouping on ID and name makes each department appear once, which the parent side of the grid
    ''' relation depends on.
    ''' </summary>
    Private Function GetDepartments() As DataSet
        Dim cTimeClockSystem As clsTimeAndattendanceSystem = New clsTimeAndattendanceSystem
        Dim dsDepartments As DataSet
        Dim NewcolStartDate As DataColumn = New DataColumn("Date Range", GetType(String))
        ' The default is computed once from the pickers at call time; when the column is added to
        ' the already filled table, each existing department row takes it, so every parent row
        ' shows the period as two dd/MM/yyyy dates joined by " - ".
        NewcolStartDate.DefaultValue = Format(Me.dtFromDate.Value, "dd/MM/yyyy") + " - " + Format(Me.dtToDate.Value, "dd/MM/yyyy")
        Dim strSQLquery As String = "SELECT xContacts.DepartmentID, xDepartment.DepartmentName " & _
        "FROM xContacts INNER JOIN xDepartment ON xContacts.DepartmentID = xDepartment.DepartmentID " & _
        "WHERE(xContacts.ContactIsActive = 1) " & _
        "GROUP BY xContacts.DepartmentID, xDepartment.DepartmentName " & _
        "ORDER BY xDepartment.DepartmentName"
        dsDepartments = mdlGeneralMethods.returnSQLDataset(strSQLquery, "xContacts", "")
        dsDepartments.Tables(0).Columns.Add(NewcolStartDate)
        Return dsDepartments
    End Function
    ''' <summary>
    ''' Lists active contacts with their code, a combined "LastName,FirstName" name (comma, no
    ''' space) and DepartmentID, ordered by department name then code; both report builders loop
    ''' over these rows, one report entry per contact.
    ''' </summary>
    Private Function GetUserCodes(ByVal strName As String) As DataSet
        Dim dsUserCodes As New DataSet
        Dim myCommand As SqlClient.SqlCommand
        Dim strSQLquery As String = "SELECT xContacts.ContactCode AS Code, xContacts.ContactLastName + N',' + xContacts.ContactFirstName AS Name, " & _
        "xContacts.DepartmentID FROM xContacts INNER JOIN xDepartment ON " & _
        "xContacts.DepartmentID = xDepartment.DepartmentID " & _
        "WHERE (xContacts.ContactIsActive = 1) AND " & _
        "(xContacts.ContactLastName + N',' + xContacts.ContactFirstName LIKE @Name) ORDER BY xDepartment.DepartmentName, Code"
        Dim myAdapter As SqlClient.SqlDataAdapter
        Using myConnection = New SqlClient.SqlConnection(gConnectionString)
            myCommand = New SqlClient.SqlCommand(strSQLquery, myConnection)
            myConnection.Open()
            With myCommand
                ' The text is wrapped in % wildcards, so an empty name box matches every active
                ' contact whose combined name is not null, and part of a surname matches anyone
                ' containing it; any % or _ typed in the box also act as wildcards.
                .Parameters.AddWithValue("@Name", "%" + strName + "%").Value = "%" + strName + "%"
            End With
            myAdapter = New SqlClient.SqlDataAdapter(myCommand)
            myAdapter.Fill(dsUserCodes, "xContacts")
            myConnection.Close()
        End Using
        Return dsUserCodes
    End Function
    ''' <summary>
    ''' Builds the employee table for the department layout: one row per contact from GetUserCodes,
    ''' with timesheet minutes summed over the period and converted to hours. It carries
    ''' DepartmentID so PopulateDataGrid can place each row under its department, and the returned
    ''' DataSet holds only this table.
    ''' </summary>
    Private Function CreateDataset()
        Dim ds As New DataSet
        Dim dtGroup As New DataTable
        Dim colStartDate As DataColumn
        Dim colEndDate As DataColumn
        Dim colNormalTime As DataColumn ' Normal


        Dim colCode As DataColumn
        Dim colName As DataColumn
        Dim colNormal As DataColumn '1
        Dim col15 As DataColumn
        Dim col2 As DataColumn
        Dim col25 As DataColumn
        Dim colTHW As DataColumn '2


        Dim colPayHours As DataColumn '3


        Dim colSickTime As DataColumn '4
        Dim colAnnualTime As DataColumn '5


        Dim colDifference As DataColumn
        Dim colAllowance As DataColumn
        Dim colPayRate As DataColumn
        Dim colDates As DataColumn
        Dim colComment As DataColumn
        Dim colDepartmentID As DataColumn
        Dim drRow As DataRow

        colCode = New DataColumn("Code", GetType(String))
        colName = New DataColumn("Name", GetType(String))

        colNormal = New DataColumn("Normal Hours", GetType(Double))
        col15 = New DataColumn("1.5", GetType(Double))
        col2 = New DataColumn("2", GetType(Double))
        col25 = New DataColumn("2.5", GetType(String))
        colTHW = New DataColumn("Total Hours Worked", GetType(Double))


        colPayHours = New DataColumn("Payable Hours", GetType(Double))
        col25 = New DataColumn("2.5", GetType(String))

        colSickTime = New DataColumn("Sick", GetType(Double))
        colAnnualTime = New DataColumn("Annual Leave", GetType(Double))

        colDifference = New DataColumn("Difference", GetType(Double))
        colAllowance = New DataColumn("Allowance", GetType(String))
        colPayRate = New DataColumn("Pay Rate", GetType(String))

        colDates = New DataColumn("Dates", GetType(String))
        colComment = New DataColumn("Comments", GetType(String))
        ' The relation built in PopulateDataGrid needs this column's type to match the
        ' DepartmentID column that GetDepartments returns.
        colDepartmentID = New DataColumn("DepartmentID", GetType(Int64))
        ' --------- Each Table
        dtGroup.Columns.Add(colCode)
        dtGroup.Columns.Add(colName)
        dtGroup.Columns.Add(colNormal)
        dtGroup.Columns.Add(col15)
        dtGroup.Columns.Add(col2)
        dtGroup.Columns.Add(col25)
        dtGroup.Columns.Add(colTHW)

        dtGroup.Columns.Add(colPayHours)

        dtGroup.Columns.Add(colSickTime)
        dtGroup.Columns.Add(colAnnualTime)

        dtGroup.Columns.Add(colDifference)
        dtGroup.Columns.Add(colAllowance)
        dtGroup.Columns.Add(colPayRate)
        dtGroup.Columns.Add(colDates)
        dtGroup.Columns.Add(colComment)
        dtGroup.Columns.Add(colDepartmentID)
        '-------------Get Section Each Employee Begins here -------------------------
        ' Get Employees for that DepartmentFirst and then loop to for multiple data
        Dim iAttendance As clsTimeAndattendanceSystem
        iAttendance = New clsTimeAndattendanceSystem
        Dim dTotalMinutesWorked As Double = 0
        Dim dTotalMinutesWorked15 As Double = 0
        Dim dTotalMinutesWorked2 As Double = 0
        Dim dWagesMinutes As Double = 0
        ' __________________________________________-
        Dim iWorkingHours As Integer
        ' Counts calendar days inclusively at eight hours each. For example, from midnight on the
        ' 1st to 15:00 on the 7th is 6 days 15 hours; Days gives 6, plus 1 is 7, times 8 is 56
        ' expected hours.
        iWorkingHours = ((dtToDate.Value - dtFromDate.Value).Days + 1) * 8
        ' 
        '________________________________________
        Dim ds2 As DataSet
        ' Every contact returned gets exactly one row, even with no timesheets in the period; for
        ' an hourly employee that row then shows all zeros.
        ds2 = GetUserCodes(Me.txtName.Text)
        Dim strSQLquery As String
        Dim ds3 As DataSet
        For iCount As Integer = 0 To ds2.Tables(0).Rows.Count - 1
            ' Fetches this employee's timesheets whose start lies between the from picker's date
            ' and time and the last second of the to date. The code is embedded as a literal with
            ' single quotes doubled; it carries no wildcards, so LIKE matches it exactly unless
            ' the code itself holds % or _.
            strSQLquery = "SELECT xContacts.ContactCode AS Code, xContacts.ContactLastName + N', ' + " & _
      "xContacts.ContactFirstName AS Name, tTimeSheet.TimeSheetStartTime AS [Start], tTimeSheet.TimeSheetEndTime AS [End], " & _
      "tTimeSheet.TimeSheetShiftTotal AS [Normal], tTimeSheet.TimeSheetBreakTotal AS [Break], tTimeSheet.TimeSheetNormalTime," & _
      " tTimeSheet.TimeSheetOneHalfTimes AS [Half], tTimeSheet.TimeSheetTwoTimes AS [Two], xContacts.PaymentTypeID, tTimeSheet.TimeSheetID, " & _
" tTimeSheet.TimeSheetOtherTime AS Other, tTimeSheet.TimeSheetOverTime AS OT, xContacts.DepartmentID FROM xContacts INNER JOIN" & _
      " tTimeSheet ON xContacts.ContactID = tTimeSheet.ContactID " & _
     "WHERE (tTimeSheet.TimeSheetStartTime BETWEEN CONVERT(DATETIME, '" & Format(dtFromDate.Value, "yyyy-MM-dd HH:mm:ss") & _
     "', 102) AND CONVERT(DATETIME, '" & Format(dtToDate.Value, "yyyy-MM-dd 23:59:59") & "', 102)) AND " & _
     "(xContacts.ContactCode LIKE '" & Replace(ds2.Tables(0).Rows(iCount)("Code").ToString(), "'", "''") & "') " & _
     "ORDER BY tTimeSheet.TimeSheetStartTime"
            ds3 = returnSQLDataset(strSQLquery, "TimeSheets", "")
            '___________
            'Reset the values for the minutes
            dTotalMinutesWorked = 0
            dTotalMinutesWorked15 = 0
            dTotalMinutesWorked2 = 0
            '_________________________
            For iCount1 As Integer = 0 To ds3.Tables(0).Rows.Count - 1
                ' The value summed as Normal is the shift total column, not TimeSheetNormalTime;
                ' all three values are minutes, and a null in any of them raises an exception that
                ' PopulateDataGrid shows as a message.
                dTotalMinutesWorked = dTotalMinutesWorked + ds3.Tables(0).Rows(iCount1)("Normal")
                dTotalMinutesWorked15 = dTotalMinutesWorked15 + ds3.Tables(0).Rows(iCount1)("Half")
                dTotalMinutesWorked2 = dTotalMinutesWorked2 + ds3.Tables(0).Rows(iCount1)("Two")
            Next iCount1
            drRow = dtGroup.NewRow
            drRow("Code") = ds2.Tables(0).Rows(iCount)("Code")
            drRow("Name") = ds2.Tables(0).Rows(iCount)("Name")
            drRow("DepartmentID") = ds2.Tables(0).Rows(iCount)("DepartmentID")

            ' Salaried contacts skip the timesheet totals: Normal Hours comes from
            ' GetNormalWeekHours, the other hour columns are set to zero, and Difference is left
            ' empty.
            If iAttendance.CheckSalary(ds2.Tables(0).Rows(iCount)("Code")) Then
                drRow("Normal Hours") = iAttendance.GetNormalWeekHours(ds2.Tables(0).Rows(iCount)("Code"))
                drRow("1.5") = "0.00"
                drRow("2") = "0.00"
                ' These "0.00" strings are converted into the Double columns as 0.
                drRow("Total Hours Worked") = "0.00"
                drRow("Payable Hours") = "0.00"
            Else
                ' Minutes become hours rounded to two places and are written back into the same
                ' variables, so the lines below work in hours. For example, 2400, 90 and 0 minutes
                ' give 40.00, 1.50 and 0.00.
                dTotalMinutesWorked = FormatNumber(dTotalMinutesWorked / 60, 2)
                dTotalMinutesWorked15 = FormatNumber(dTotalMinutesWorked15 / 60, 2)
                dTotalMinutesWorked2 = FormatNumber(dTotalMinutesWorked2 / 60, 2)


                drRow("Normal Hours") = dTotalMinutesWorked
                drRow("1.5") = dTotalMinutesWorked15
                drRow("2") = dTotalMinutesWorked2

                ' Plain hours added without weighting; with the figures above, 40 + 1.5 + 0 =
                ' 41.50.
                drRow("Total Hours Worked") = FormatNumber(dTotalMinutesWorked + dTotalMinutesWorked15 + dTotalMinutesWorked2, 2)

                ' Each band is weighted by its multiplier; with the figures above, 40 + 1.5 × 1.5
                ' + 2 × 0 = 42.25 payable hours.
                drRow("Payable Hours") = FormatNumber(dTotalMinutesWorked + (1.5 * dTotalMinutesWorked15) + (2 * dTotalMinutesWorked2), 2)
                ' Unweighted hours minus the eight-hours-a-day expectation; with 41.50 hours over
                ' 7 days this is 41.50 − 56 = −14.50.
                drRow("Difference") = FormatNumber(dTotalMinutesWorked + dTotalMinutesWorked15 + dTotalMinutesWorked2 - iWorkingHours, 2)
            End If


            ' These columns are never computed: 2.5 and the text columns are always blank, and
            ' Sick and Annual Leave are always 0.
            drRow("2.5") = ""

            drRow("Sick") = 0


            drRow("Annual Leave") = 0
            drRow("Allowance") = ""
            drRow("Pay Rate") = ""
            drRow("Dates") = ""
            drRow("Comments") = ""
            dtGroup.Rows.Add(drRow)
        Next iCount
        ds.Tables.Add(dtGroup)

        Return ds

    End Function
    ''' <summary>
    ''' Builds the flat report as a single table of nine string columns laid out like a sheet. It
    ''' starts with a title row and a period row. Then, for each contact from GetUserCodes, it adds
    ''' a column header row, a summary row, a detail header row, one row per timesheet and a blank
    ''' separator row. Each detail row makes two extra database calls through
    ''' GetTimeFromTransaction.
    ''' </summary>
    Private Function FormatDataset()
        ' Create Report for one registered company only
        '----------------------------------------------------------------
        Dim ds As New DataSet
        Dim dt As New DataTable
        Dim drRow As DataRow
        Dim col1 As DataColumn = New DataColumn("colA", GetType(String))
        Dim col2 As DataColumn = New DataColumn("colB", GetType(String))
        Dim col3 As DataColumn = New DataColumn("colC", GetType(String))
        Dim col4 As DataColumn = New DataColumn("colD", GetType(String))
        Dim col5 As DataColumn = New DataColumn("colE", GetType(String))
        Dim col6 As DataColumn = New DataColumn("colF", GetType(String))
        Dim col7 As DataColumn = New DataColumn("colG", GetType(String))
        Dim col8 As DataColumn = New DataColumn("colH", GetType(String))
        Dim col9 As DataColumn = New DataColumn("colI", GetType(String))
        dt.Columns.Add(col1)
        dt.Columns.Add(col2)
        dt.Columns.Add(col3)
        dt.Columns.Add(col4)
        dt.Columns.Add(col5)
        dt.Columns.Add(col6)
        dt.Columns.Add(col7)
        dt.Columns.Add(col8)
        dt.Columns.Add(col9)
        ' Title row; the title text sits in the second column and the other cells stay blank.
        drRow = dt.NewRow
        drRow("colA") = ""
        drRow("colB") = "Tidewater Seafoods Time clock report"
        drRow("colC") = ""
        drRow("colD") = ""
        drRow("colE") = ""
        drRow("colF") = ""
        drRow("colG") = ""
        drRow("colH") = ""
        drRow("colI") = ""
        dt.Rows.Add(drRow)

        ' Period row, showing both picker dates as dd/MM/yyyy.
        drRow = dt.NewRow
        drRow("colA") = ""
        drRow("colB") = ""
        drRow("colC") = "Period"
        drRow("colD") = Format(Me.dtFromDate.Value, "dd/MM/yyyy")
        drRow("colE") = "to"
        drRow("colF") = Format(Me.dtToDate.Value, "dd/MM/yyyy")
        drRow("colG") = ""
        drRow("colH") = ""
        drRow("colI") = ""
        dt.Rows.Add(drRow)
        ' --------------------------------------- Data
        'Column 1 Blank
        Dim iAttendance As clsTimeAndattendanceSystem
        iAttendance = New clsTimeAndattendanceSystem
        Dim NormalTime As Double = 0
        Dim HalfTime As Double = 0
        Dim DoubleHours As Double = 0
        Dim Total As Double = 0
        Dim Payable As Double = 0
        Dim Other As Double = 0

        Dim ds2 As DataSet
        ds2 = GetUserCodes(Me.txtName.Text)
        Dim iWorkingHours As Integer
        Dim dsTimeSheet, ds1 As DataSet
        ' __________________________________________-
        iWorkingHours = ((dtToDate.Value - dtFromDate.Value).Days + 1) * 8
        ' 
        '________________________________________
        For inc2 As Integer = 0 To ds2.Tables(0).Rows.Count - 1
            '______________________________________________________
            Dim SQLquery As String = "SELECT xContacts.ContactCode AS Code, xContacts.ContactLastName + N', ' + " & _
     "xContacts.ContactFirstName AS Name, tTimeSheet.TimeSheetStartTime AS [Start], tTimeSheet.TimeSheetEndTime AS [End], " & _
     "tTimeSheet.TimeSheetShiftTotal AS [Normal], tTimeSheet.TimeSheetBreakTotal AS [Break], tTimeSheet.TimeSheetNormalTime," & _
     " tTimeSheet.TimeSheetOneHalfTimes AS [Half], tTimeSheet.TimeSheetTwoTimes AS [Two], xContacts.PaymentTypeID, tTimeSheet.TimeSheetID, " & _
" tTimeSheet.TimeSheetOtherTime AS Other, tTimeSheet.TimeSheetOverTime AS OT, xContacts.DepartmentID FROM xContacts INNER JOIN" & _
     " tTimeSheet ON xContacts.ContactID = tTimeSheet.ContactID " & _
    "WHERE (tTimeSheet.TimeSheetStartTime BETWEEN CONVERT(DATETIME, '" & Format(dtFromDate.Value, "yyyy-MM-dd 00:00:00") & _
    "', 102) AND CONVERT(DATETIME, '" & Format(dtToDate.Value, "yyyy-MM-dd 23:59:59") & "', 102)) AND " & _
    "(xContacts.ContactCode LIKE '" & Replace(ds2.Tables(0).Rows(inc2)("Code").ToString(), "'", "''") & "') " & _
    "ORDER BY tTimeSheet.TimeSheetStartTime"
            dsTimeSheet = New DataSet
            ' Same summary query as CreateDataset, except the start is fixed at midnight of the
            ' from date, so any time on the from picker is ignored here.
            dsTimeSheet = returnSQLDataset(SQLquery, "TimeSheets", "")

            'Next Column B Code
            drRow = dt.NewRow
            ' The column header row is repeated above each employee's summary, because the nine
            ' generic columns carry different meanings in the summary and detail sections.
            drRow("colA") = ""
            drRow("colB") = "Code"
            drRow("colC") = "Name"
            drRow("colD") = "Normal Hours"
            drRow("colE") = "1.5"
            drRow("colF") = "2"
            drRow("colG") = "2.5"
            drRow("colH") = "Total hrs Worked"
            drRow("colI") = "Payable hrs"
            dt.Rows.Add(drRow)
            ' ______
            drRow = dt.NewRow
            drRow("colA") = ""
            drRow("colB") = ds2.Tables(0).Rows(inc2)("Code")
            drRow("colC") = ds2.Tables(0).Rows(inc2)("Name")
            ' Clears the totals per employee so minutes do not carry over between people.
            NormalTime = 0
            HalfTime = 0
            DoubleHours = 0
            For iCount As Integer = 0 To dsTimeSheet.Tables(0).Rows.Count - 1
                ' Sums minutes just as CreateDataset does, with Normal taken from the shift total
                ' column.
                NormalTime = NormalTime + dsTimeSheet.Tables(0).Rows(iCount)("Normal")
                HalfTime = HalfTime + dsTimeSheet.Tables(0).Rows(iCount)("Half")
                DoubleHours = DoubleHours + dsTimeSheet.Tables(0).Rows(iCount)("Two")
            Next iCount
            ' CheckSalary
            If iAttendance.CheckSalary(ds2.Tables(0).Rows(inc2)("Code")) Then
                ' Salaried contacts show their normal week hours, and every other summary column
                ' shows "0.00".
                drRow("colD") = iAttendance.GetNormalWeekHours(ds2.Tables(0).Rows(inc2)("Code"))
                drRow("colE") = "0.00"
                drRow("colF") = "0.00"
                drRow("colG") = "0.00"
                drRow("colH") = "0.00"
                drRow("colI") = "0.00"
            Else
                ' Converts to hours rounded to two places, e.g. 450 minutes become 7.50. The
                ' rounded values feed the total and payable figures below.
                NormalTime = FormatNumber(NormalTime / 60, 2)
                HalfTime = FormatNumber(HalfTime / 60, 2)
                DoubleHours = FormatNumber(DoubleHours / 60, 2)


                drRow("colD") = NormalTime
                drRow("colE") = HalfTime
                drRow("colF") = DoubleHours
                ' The 2.5 column is always "0.00" in this summary.
                drRow("colG") = "0.00"

                drRow("colH") = FormatNumber(NormalTime + HalfTime + DoubleHours, 2)
                ' Payable weights each band by its multiplier: 7.5 normal plus 1 hour at 1.5 gives
                ' 7.5 + 1.5 = 9.00.
                drRow("colI") = FormatNumber(NormalTime + 1.5 * HalfTime + (2 * DoubleHours), 2)

            End If
            dt.Rows.Add(drRow)
            drRow = dt.NewRow
            ' Header for the per-shift detail rows; the name goes in the first column and the time
            ' of day in the next four columns.
            drRow("colA") = "Name Specific"
            drRow("colB") = ""
            drRow("colC") = ""
            drRow("colD") = "Start"
            drRow("colE") = "Break"
            drRow("colF") = "Break End"
            drRow("colG") = "End Shift"
            drRow("colH") = "Total hrs Worked"
            drRow("colI") = "Payable hrs"
            ' -----------
            dt.Rows.Add(drRow)

            'End 25 THW PH
            '_______________________________________
            SQLquery = "SELECT tTimeSheet.TimeSheetStartTime, tTimeSheet.TimeSheetEndTime, " & _
            "tTimeSheet.TimeSheetShiftTotal, tTimeSheet.TimeSheetBreakTotal, " & _
            "tTimeSheet.TimeSheetOneHalfTimes, " & _
            "tTimeSheet.TimeSheetTwoTimes, tTimeSheet.TimeSheetIsSentToMYOB, tTimeSheet.TimeSheetSentToMYOBDate, " & _
            "tTimeSheet.TimeSheetComment, tTimeSheet.TimeSheetNormalTime, " & _
            "tTimeSheet.TimeSheetSickTime, tTimeSheet.TimeSheetAnnualTime, " & _
            "tTimeSheet.TimeSheetOtherTime, tTimeSheet.TimeSheetOverTime, " & _
            "tTimeSheet.TimeSheetTwoHalfTimes, tTimeSheet.TimeSheetRDO " & _
            "FROM tTimeSheet INNER JOIN xContacts ON tTimeSheet.ContactID = xContacts.ContactID " & _
            "WHERE (xContacts.ContactCode LIKE '" & Replace(ds2.Tables(0).Rows(inc2)("Code").ToString(), "'", "''") & _
            "') AND (tTimeSheet.TimeSheetStartTime BETWEEN CONVERT(DATETIME, '" & Format(dtFromDate.Value, "yyyy-MM-dd 00:00:00") & _
            "', 102) AND " & _
            "CONVERT(DATETIME, '" & Format(dtToDate.Value, "yyyy-MM-dd 23:59:59") & "', 102)) " & _
            "ORDER BY tTimeSheet.TimeSheetStartTime"
            ' Fetches the same timesheets again, with every column needed for the detail rows,
            ' ordered by start time.
            ds1 = returnSQLDataset(SQLquery, "TimeSheets", "")
            '______________________________________________________________
            Dim i As Integer
            Dim TimeSpanTotalWorked As TimeSpan
            Dim TimeSpanPayable As TimeSpan
            ' One detail row per timesheet, giving the date, weekday, start, break start, break
            ' end, end, and worked and payable time as h:mm.
            For i = 0 To ds1.Tables(0).Rows.Count - 1
                drRow = dt.NewRow

                drRow("colA") = ds2.Tables(0).Rows(inc2)("Name")

                drRow("colB") = Format(ds1.Tables(0).Rows(i)("TimeSheetStartTime"), "dd/MM/yyyy")

                ' Weekday of the shift start, converted into the string column.
                drRow("colC") = CDate(ds1.Tables(0).Rows(i)("TimeSheetStartTime")).DayOfWeek

                drRow("colD") = Format(ds1.Tables(0).Rows(i)("TimeSheetStartTime"), "HH:mm")
                ' The break is looked up by the calendar day of the shift start and this contact's
                ' code, so a shift that crosses midnight finds only breaks on its starting day. An
                ' empty result leaves the cell blank.
                Dim strBreakStart As String = GetTimeFromTransaction(ds2.Tables(0).Rows(inc2)("Code"), CDate(ds1.Tables(0).Rows(i)("TimeSheetStartTime")), Transaction.BreakStart)
                If String.IsNullOrEmpty(strBreakStart) Then
                    drRow("colE") = ""
                Else
                    drRow("colE") = Format(CDate(strBreakStart), "HH:mm")
                End If
                Dim strBreakEnd As String = GetTimeFromTransaction(ds2.Tables(0).Rows(inc2)("Code"), CDate(ds1.Tables(0).Rows(i)("TimeSheetStartTime")), Transaction.BreakEnd)

                If String.IsNullOrEmpty(strBreakEnd) Then
                    drRow("colF") = ""
                Else
                    drRow("colF") = Format(CDate(strBreakEnd), "HH:mm")

                End If
                drRow("colG") = Format(ds1.Tables(0).Rows(i)("TimeSheetEndTime"), "HH:mm")
                ' Adds the normal, 1.5, 2 and 2.5 minute columns; a null in any of them makes CInt
                ' raise an exception.
                Total = CInt(ds1.Tables(0).Rows(i)("TimeSheetNormalTime")) + _
                CInt(ds1.Tables(0).Rows(i)("TimeSheetOneHalfTimes")) + _
                CInt(ds1.Tables(0).Rows(i)("TimeSheetTwoTimes")) + _
                CInt(ds1.Tables(0).Rows(i)("TimeSheetTwoHalfTimes"))
                ' Payable is the worked minutes less the break minutes, e.g. 510 − 30 = 480.
                Payable = Total - CInt(ds1.Tables(0).Rows(i)("TimeSheetBreakTotal"))

                ' Minutes go into the minutes slot of the TimeSpan, which normalises them, so 510
                ' minutes become 8 hours 30.
                TimeSpanTotalWorked = New TimeSpan(0, Total, 0)
                TimeSpanPayable = New TimeSpan(0, Payable, 0)

                ' Shown as h:mm, so 510 minutes read "8:30". Hours is the part below a whole day,
                ' so the hours shown range from 0 to 23.
                drRow("colH") = TimeSpanTotalWorked.Hours & ":" & Format(TimeSpanTotalWorked.Minutes, "00")
                drRow("colI") = TimeSpanPayable.Hours & ":" & Format(TimeSpanPayable.Minutes, "00")

                dt.Rows.Add(drRow)
            Next
            ' __________________________
            drRow = dt.NewRow
            ' A blank row separates one employee's block from the next.
            drRow("colA") = ""
            drRow("colB") = ""
            drRow("colC") = ""
            drRow("colD") = ""
            drRow("colE") = ""
            drRow("colF") = ""
            drRow("colG") = ""
            drRow("colH") = ""
            drRow("colI") = ""
            dt.Rows.Add(drRow)
            ' Empties the summary DataSet before the next employee's query replaces it.
            dsTimeSheet.Clear()
        Next

        ' If GetUserCodes returned no rows, the loop never ran and dsTimeSheet was never assigned,
        ' hence the Nothing check.
        If dsTimeSheet IsNot Nothing Then
            dsTimeSheet.Dispose()
        End If
        ds.Tables.Add(dt)
        Return ds

    End Function
    ''' <summary>
    ''' Returns the time of the latest transaction of the given type for this contact code on
    ''' dtDate's calendar day, or an empty string if there is none. The time range uses only the
    ''' date part of dtDate.
    ''' </summary>
    Private Function GetTimeFromTransaction(ByVal strCode As String, ByVal dtDate As Date, ByVal enType As Transaction) As String
        Dim strTime As String = ""
        Dim strSQLquery As String = "SELECT tTransactions.TransactionDateTime FROM tTransactions INNER JOIN tTransactionTypes ON tTransactions.TransactionTypeID = tTransactionTypes.TransactionTypeID " & _
        "INNER JOIN xContacts ON tTransactions.ContactID = xContacts.ContactID " & _
        "WHERE (xContacts.ContactCode = @ContactCode) AND (tTransactionTypes.TransactionTypeDescription = @TransactionTypeDescription) AND (tTransactions.TransactionDateTime BETWEEN CONVERT(DATETIME, '" & Format(dtDate, "yyyy-MM-dd") & " 00:00:00', 102) AND CONVERT(DATETIME, '" & Format(dtDate, "yyyy-MM-dd") & " 23:59:59', 102)) " & _
        "ORDER BY tTransactions.TransactionDateTime"
        Dim myCommand As SqlClient.SqlCommand
        Dim myReader As SqlClient.SqlDataReader
        Using myConnection = New SqlClient.SqlConnection(gConnectionString)
            myCommand = New SqlClient.SqlCommand(strSQLquery, myConnection)
            myConnection.Open()
            With myCommand
                .Parameters.AddWithValue("@ContactCode", strCode).Value = strCode
                ' Maps each enum value to the transaction type description stored in the database;
                ' an unmapped value would leave @TransactionTypeDescription undeclared and the
                ' query would fail.
                Select Case enType
                    Case Transaction.ShiftStart
                        .Parameters.AddWithValue("@TransactionTypeDescription", "Start Shift").Value = "Start Shift"
                    Case Transaction.ShiftEnd
                        .Parameters.AddWithValue("@TransactionTypeDescription", "End Shift").Value = "End Shift"
                    Case Transaction.BreakStart
                        .Parameters.AddWithValue("@TransactionTypeDescription", "Start Break").Value = "Start Break"
                    Case Transaction.BreakEnd
                        .Parameters.AddWithValue("@TransactionTypeDescription", "End Break").Value = "End Break"
                End Select
            End With
            myReader = myCommand.ExecuteReader()
            ' Rows come back in ascending time order and each one overwrites the last, so the
            ' latest transaction of the day wins.
            While myReader.Read
                ' The date is turned into text using the current culture; FormatDataset parses it
                ' back with CDate under the same culture.
                strTime = myReader(0)
            End While
            myReader.Close()
            myConnection.Close()
        End Using

        Return strTime
    End Function
    ''' <summary>
    ''' Rebuilds the grid's data source from the database using the current pickers and name box. It
    ''' chooses the flat or the department layout from m_strRegisteredCompany and expands all rows
    ''' after binding.
    ''' </summary>
    Private Sub PopulateDataGrid()
        Dim cAppFunc As New clsApplicationDatabaseFunctions
        Dim dsDepartments As DataSet
        Dim ds1 As DataSet
        Dim ds As DataSet = New DataSet
        ' Any exception is shown in a message, and the grid keeps whatever it showed before.
        Try
            'Create Dataset
            If m_strRegisteredCompany = "Tidewater Seafoods" Then
                ds = FormatDataset()
            Else
                dsDepartments = GetDepartments()
                ds1 = CreateDataset()
                ' Copies are added because a DataTable can belong to only one DataSet, and both
                ' source tables still belong to the DataSets their builders returned.
                ds.Tables.Add(dsDepartments.Tables(0).Copy)
                ds.Tables.Add(ds1.Tables(0).Copy)
                ' Links each department to its employees, which gives the grid a parent band and a
                ' child band. Adding the relation also adds a unique constraint on department IDs
                ' and a foreign key on employees. Both hold because departments are grouped per ID
                ' and every active employee's department comes from the same active-contact join.
                Dim DeptRelation As New DataRelation("View", _
    ds.Tables(0).Columns("DepartmentID"), _
    ds.Tables(1).Columns("DepartmentID"))
                ds.Relations.Add(DeptRelation)
                UcGridNavigation921.MyGrid = dg
            End If
            dg.DataSource = ds
            dg.DataBind()
            ' In the department layout this opens every department to show its employees.
            dg.Rows.ExpandAll(True)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Runs when the grid binds its data. The flat layout gets only the common settings, while the
    ''' department layout hides the key, renames the department header and aligns and formats the
    ''' employee band.
    ''' </summary>
    Private Sub dg_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dg.InitializeLayout

        dg.DisplayLayout.BorderStyle = CType(11, Infragistics.Win.UIElementBorderStyle)
        e.Layout.Override.RowSizing = CType(2, Infragistics.Win.UltraWinGrid.RowSizing)
        e.Layout.Bands(0).AutoPreviewEnabled = True
        If m_strRegisteredCompany = "Tidewater Seafoods" Then

        Else
            ' Band 0 is the department table: DepartmentID is needed for the relation but is
            ' hidden from view.
            dg.DisplayLayout.Bands(0).Columns("DepartmentID").Hidden = True
            dg.DisplayLayout.Bands(0).Columns("DepartmentName").Header.Caption = "Department"

            '__________________________
            dg.DisplayLayout.Bands(1).Columns("Code").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            dg.DisplayLayout.Bands(1).Columns("Name").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

            ' Band 1 exists only through the View relation, and every column name here must match
            ' CreateDataset exactly, or the lookup throws.
            dg.DisplayLayout.Bands(1).Columns("Normal Hours").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center ' 1
            dg.DisplayLayout.Bands(1).Columns("Normal Hours").Format = "0.00"
            dg.DisplayLayout.Bands(1).Columns("1.5").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center ' 2
            dg.DisplayLayout.Bands(1).Columns("1.5").Format = "0.00"
            dg.DisplayLayout.Bands(1).Columns("2").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            dg.DisplayLayout.Bands(1).Columns("2").Format = "0.00"
            dg.DisplayLayout.Bands(1).Columns("Total Hours Worked").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            dg.DisplayLayout.Bands(1).Columns("Total Hours Worked").Format = "0.00"
            dg.DisplayLayout.Bands(1).Columns("2.5").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            dg.DisplayLayout.Bands(1).Columns("2.5").Format = "0.00"
            dg.DisplayLayout.Bands(1).Columns("Sick").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            dg.DisplayLayout.Bands(1).Columns("Sick").Format = "0.00"
            dg.DisplayLayout.Bands(1).Columns("Annual Leave").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            dg.DisplayLayout.Bands(1).Columns("Annual Leave").Format = "0.00"
            dg.DisplayLayout.Bands(1).Columns("Difference").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            dg.DisplayLayout.Bands(1).Columns("Difference").Format = "0.00"
            dg.DisplayLayout.Bands(1).Columns("Allowance").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            dg.DisplayLayout.Bands(1).Columns("Pay Rate").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            dg.DisplayLayout.Bands(1).Columns("Dates").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            dg.DisplayLayout.Bands(1).Columns("Comments").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left

        End If
    End Sub
    ''' <summary>
    ''' Applies the page setup each time the grid is printed or previewed.
    ''' </summary>
    Private Sub dg_InitializePrint(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelablePrintEventArgs) Handles dg.InitializePrint
        SetupPrint(e)
    End Sub
    Private Sub SetupPrint(ByVal e As Infragistics.Win.UltraWinGrid.CancelablePrintEventArgs)
        ' This method sets up some of the basic default settings
        ' for printing the report. It has code that to them explicitly

        ' Set the page header which will be printed at the top of the page
        ' for each page.
        Try
            Dim iLayer As Integer = 0
            ' Scales the report so its full width fits on one page across.
            e.DefaultLogicalPageLayoutInfo.FitWidthToPages = 1
            e.PrintDocument.PrinterSettings.PrintRange = Printing.PrintRange.AllPages
        Catch

            e.PrintDocument.PrinterSettings.PrintRange = Printing.PrintRange.AllPages
        End Try
        ' Landscape, with a bold, centred 20-point header repeated on every page.
        e.PrintDocument.DefaultPageSettings.Landscape = True
        e.DefaultLogicalPageLayoutInfo.PageHeader = "By Weekly View"
        e.DefaultLogicalPageLayoutInfo.PageHeaderHeight = 40
        e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.FontData.SizeInPoints = 20

    End Sub

    ''' <summary>
    ''' Sets the default period, reads the registered company and fills the grid before adjusting
    ''' menu items for the user's permission.
    ''' </summary>
    Private Sub frmByPeriodReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cAppFunc As New clsApplicationDatabaseFunctions
        ' The start is the 1st of the current month at midnight, in any culture.
        dtFromDate.Value = New Date(Now().Year, Now().Month, 1)
        ' The to date includes the current time, but the queries use only its date and run to
        ' 23:59:59.
        dtToDate.Value = Now()

        ' This must be read before PopulateDataGrid runs, because it picks both the data build and
        ' the grid layout.
        m_strRegisteredCompany = cAppFunc.ConfigurationGetValue("Registered")
        If m_strRegisteredCompany = "Tidewater Seafoods" Then
            ' The flat layout hides the Print item for that company.
            UltraExplorerBar1.Groups("By Weekly").Items("Print").Visible = False
        End If
        PopulateDataGrid()
        ' The designer made no Send To item to hide: a missing item is passed over.
        On Error Resume Next
        ' Administrators keep Send To, User and Viewer lose it, and any other permission value
        ' leaves it as designed.
        Select Case gPermission
            Case "Administrator"

            Case "User"
                Me.UltraExplorerBar1.Groups(0).Items("Send To").Visible = False

            Case "Viewer"
                Me.UltraExplorerBar1.Groups(0).Items("Send To").Visible = False
        End Select
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        PopulateDataGrid()
    End Sub

    ''' <summary>
    ''' Print opens the preview dialog and Excel asks for a file name and exports the grid. Any
    ''' exception raised here is silently ignored.
    ''' </summary>
    Private Sub UltraExplorerBar1_ItemClick(sender As Object, e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick
        Dim myobInterfaceFile As New clsMYOBInterface(True, gConnectionString)
        Dim strError As String = ""
        Try
            Select Case e.Item.Key
                Case "Print" ' Print
                    UltraPrintPreviewDialog1.ShowDialog(Me)
                Case "Excel" ' SaveExcel
                    SaveFileDialog1.Filter = "xls files (*.xls)|*.xls|All files (*.*)|*.*"
                    SaveFileDialog1.FilterIndex = 1
                    SaveFileDialog1.RestoreDirectory = True
                    If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                        ' Export it here
                        Dim fileName As String = SaveFileDialog1.FileName
                        ExportToExcel(fileName)
                    End If
                Case Else
            End Select
            ' Runs after every item click, including unhandled keys, so the grid is always rebuilt
            ' from the database.
            Me.PopulateDataGrid()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Writes the grid as currently bound to the given .xls path, bands included in the department
    ''' layout.
    ''' </summary>
    Private Sub ExportToExcel(ByVal strFileName As String)


        ' Check excel file is open. 
        Dim fileName As String = strFileName
        Try
            ' Export
            UltraGridExcelExporter1.Export(dg, fileName)
        Catch e As System.IO.IOException
            ' A target file held open elsewhere raises IOException and shows a message. Any other
            ' failure shows the full exception text.
            If e.Message.Contains("it is being used by another process.") Then
                MsgBox("The file is open in another program. Close it and export again.")
            Else
                MsgBox(e.Message)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub

    Private Sub UltraPrintPreviewDialog1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UltraPrintPreviewDialog1.Load
        Try
            Const dZoom As Integer = 100
            ' Preview zoom is a fraction, so 100 × 0.01 gives 1.0, which is full size.
            UltraPrintPreviewDialog1.PreviewSettings.Zoom = Integer.Parse(dZoom) * 0.01
            UltraPrintPreviewDialog1.Document.DocumentName = "Preview"
            UltraPrintPreviewDialog1.Text = "Preview"
        Catch
        End Try

    End Sub
End Class
