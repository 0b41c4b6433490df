' Builds a one-week timesheet summary, one row per active contact, and shows it in an Infragistics
' grid. PopulateDataGrid calls CreateDS, which takes the contact list from
' GetUserCodeBetweenDates. For each contact it then queries the timesheet rows inside a seven-day
' window that starts at the selected date, adds their minutes into per-day and per-category
' totals, and writes one table row. The chkViewHrMin check box sets both the column types and
' whether values appear as hours:minutes text or as rounded decimal hours. Loading, searching,
' toggling that box and every explorer-bar click rebuild the grid, and the grid events then set
' weekday captions, row colour, printing and Excel export.
Imports System.Data.SqlClient
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.IO
Imports System.Math


''' <summary>
''' Weekly summary form. Every rebuild goes through PopulateDataGrid, which replaces the grid's
''' whole data source.
''' </summary>
Public Class frmByWeeklyView
    ''' <summary>
    ''' Holds the form passed to the second constructor. The parameterless constructor leaves it
    ''' Nothing.
    ''' </summary>
    Dim FormParent As Form = Nothing
    ''' <summary>
    ''' The constructor parameter and the Send To branch's local variable are both named frm and
    ''' hide this field, so neither of them assigns it.
    ''' </summary>
    Dim frm As Form
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Same setup as the parameterless constructor, and it also keeps the calling form in
    ''' FormParent.
    ''' </summary>
    Sub New(ByVal frm As Form)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        FormParent = frm

    End Sub
    ''' <summary>
    ''' Returns the contacts that CreateDS walks, one per row, with Code and Name columns in table
    ''' 0. Single quotes in the search text are doubled so they stay inside the SQL string literal.
    ''' </summary>
    Private Function GetUserCodeBetweenDates() As DataSet
        Dim oAttSystem As New clsTimeAndattendanceSystem
        Dim ds As DataSet
        Dim dtEnd As Date
        Dim dtStart As Date
        Dim dtNewDate As Date
        Dim strSQL As String


        dtStart = dtDate.Value.AddDays(7)
        dtNewDate = Format(dtStart, "yyyy-MM-dd") & " " & oAttSystem.ConfigurationGetDayStartTime()
        dtStart = Format(dtDate.Value, "yyyy-MM-dd") & " " & Format(dtNewDate.AddSeconds(1), "HH:mm:ss")


        dtEnd = dtStart
        ' Because AND binds tighter than OR, the WHERE has two branches. Both need an active
        ' contact whose "First Last" name contains the search text. The first branch also needs
        ' ContactIsShowTimeSheet = 1, and the second needs no options row at all, which the LEFT
        ' JOIN turns into NULL. Contacts whose flag is 0 are therefore left out. An empty search
        ' box gives LIKE '%%', which matches every non-null name. The Name column is built as
        ' "Last,First" with no space.
        strSQL = "SELECT xContacts.ContactCode AS Code, " & _
                "xContacts.ContactLastName + N',' + xContacts.ContactFirstName AS Name, tContactOptions.ContactIsShowTimeSheet " & _
                "FROM xContacts LEFT OUTER JOIN " & _
                "tContactOptions ON xContacts.ContactID = tContactOptions.ContactID " & _
                "WHERE (xContacts.ContactIsActive = 1) AND (xContacts.ContactFirstName + N' ' + xContacts.ContactLastName LIKE '%" & Replace(Me.txtName.Text, "'", "''") & "%') AND (tContactOptions.ContactIsShowTimeSheet = 1) " & _
                "OR (xContacts.ContactIsActive = 1) AND (xContacts.ContactFirstName + N' ' + xContacts.ContactLastName LIKE N'%" & Replace(Me.txtName.Text, "'", "''") & "%') AND (tContactOptions.ContactIsShowTimeSheet Is NULL) ORDER BY Name, Code"


        ' CreateDS reads the Code and Name columns of this result by name, so the aliases in the
        ' query must stay as they are.
        ds = returnSQLDataset(strSQL, "xContacts", "")

        Return ds
    End Function
    ''' <summary>
    ''' Builds one DataTable with 17 columns and adds one row for each contact from
    ''' GetUserCodeBetweenDates. Contacts with no shifts in the week still get a row, with zero
    ''' totals. The table is added to the returned DataSet even after an exception, and it keeps any
    ''' rows finished before the failure.
    ''' </summary>
    Private Function CreateDS() As DataSet
        Dim ds As New DataSet
        Dim oAttSystem As clsTimeAndattendanceSystem
        Dim oDatabase As clsApplicationDatabaseFunctions
        Dim GetUserDs As DataSet
        Dim TimeSheetDS As DataSet
        Dim col1 As DataColumn
        Dim col2 As DataColumn
        Dim col3 As DataColumn
        Dim col4 As DataColumn
        Dim col5 As DataColumn
        Dim col6 As DataColumn
        Dim col7 As DataColumn
        Dim col8 As DataColumn
        Dim col9 As DataColumn
        Dim col10 As DataColumn
        Dim col11 As DataColumn
        Dim col12 As DataColumn
        Dim col13 As DataColumn
        Dim col14 As DataColumn
        Dim col15 As DataColumn
        Dim col16 As DataColumn
        Dim col17 As DataColumn


        Dim Dt As DataTable = New DataTable()

        Dim StartDate As DateTime
        Dim EndDate As DateTime
        Dim dtDsStart As DateTime
        Dim dtDsEnd As DateTime
        Dim Index As Integer
        Dim rd As DataRow
        Dim code As Long
        Dim strSQL As String
        Dim intPaymentType As Integer
        Dim intACTStatr As Integer
        Dim decFixHours As Double
        Dim intACTPaymentType As Integer
        Dim decDay1 As Double
        Dim decDay2 As Double
        Dim decDay3 As Double
        Dim decDay4 As Double
        Dim decDay5 As Double
        Dim decDay6 As Double
        Dim decDay7 As Double
        Dim decBreak As Double
        Dim dtLAstDayStart As Date
        Dim dtNewDate As Date
        Dim decDayTotal As Double
        Dim decDaily1Half As Double
        Dim decDaily2Times As Double
        Dim decDAysTotal As Double

        Dim decMatch1 As Double

        Dim decBreak1 As Double
        Dim decBreak2 As Double
        Dim decBreak3 As Double
        Dim decBreak4 As Double
        Dim decBreak5 As Double
        Dim decBreak6 As Double
        Dim decBreak7 As Double

        Dim dec1Half2 As Double
        Dim dec1Half3 As Double
        Dim dec1Half4 As Double
        Dim dec1Half5 As Double
        Dim dec1Half6 As Double
        Dim dec1Half7 As Double

        Dim dec2Times2 As Double
        Dim dec2Times3 As Double
        Dim dec2Times4 As Double
        Dim dec2Times5 As Double
        Dim dec2Times6 As Double
        Dim dec2Times7 As Double

        Dim decOther1 As Double
        Dim decOther2 As Double
        Dim decOther3 As Double
        Dim decOther4 As Double
        Dim decOther5 As Double
        Dim decOther6 As Double
        Dim decOther7 As Double

        Dim decOT1 As Double
        Dim decOT2 As Double
        Dim decOT3 As Double
        Dim decOT4 As Double
        Dim decOT5 As Double
        Dim decOT6 As Double
        Dim decOT7 As Double
        Dim decTotalHoursWorked As Double

        ' In hours:minutes mode the value columns are typed String so they can hold formatted
        ' text; in decimal mode they are Double. Actual is String in both modes, so in decimal
        ' mode its summed number is stored as text.
        If (Me.chkViewHrMin.Checked) Then

            col1 = New DataColumn("ID", Type.GetType("System.Int32"))
            col2 = New DataColumn("Code", Type.GetType("System.String"))
            col3 = New DataColumn("Name", Type.GetType("System.String"))
            col4 = New DataColumn("day1", Type.GetType("System.String"))
            col5 = New DataColumn("day2", Type.GetType("System.String"))
            col6 = New DataColumn("day3", Type.GetType("System.String"))
            col7 = New DataColumn("day4", Type.GetType("System.String"))
            col8 = New DataColumn("day5", Type.GetType("System.String"))
            col9 = New DataColumn("day6", Type.GetType("System.String"))
            col10 = New DataColumn("day7", Type.GetType("System.String"))
            col11 = New DataColumn("1 half", Type.GetType("System.String"))
            col12 = New DataColumn("2 times", Type.GetType("System.String"))
            col13 = New DataColumn("OverTime", Type.GetType("System.String"))
            col14 = New DataColumn("Other", Type.GetType("System.String"))
            col15 = New DataColumn("Actual", Type.GetType("System.String"))
            col16 = New DataColumn("Break", Type.GetType("System.String"))
            col17 = New DataColumn("Payable (hrs)", Type.GetType("System.String"))

        Else
            col1 = New DataColumn("ID", Type.GetType("System.Int32"))
            col2 = New DataColumn("Code", Type.GetType("System.String"))
            col3 = New DataColumn("Name", Type.GetType("System.String"))
            col4 = New DataColumn("day1", Type.GetType("System.Double"))
            col5 = New DataColumn("day2", Type.GetType("System.Double"))
            col6 = New DataColumn("day3", Type.GetType("System.Double"))
            col7 = New DataColumn("day4", Type.GetType("System.Double"))
            col8 = New DataColumn("day5", Type.GetType("System.Double"))
            col9 = New DataColumn("day6", Type.GetType("System.Double"))
            col10 = New DataColumn("day7", Type.GetType("System.Double"))
            col11 = New DataColumn("1 half", Type.GetType("System.Double"))
            col12 = New DataColumn("2 times", Type.GetType("System.Double"))
            col13 = New DataColumn("OverTime", Type.GetType("System.Double"))
            col14 = New DataColumn("Other", Type.GetType("System.Double"))
            col15 = New DataColumn("Actual", Type.GetType("System.String"))
            col16 = New DataColumn("Break", Type.GetType("System.Double"))
            col17 = New DataColumn("Payable (hrs)", Type.GetType("System.Double"))

        End If


        ' The order of these Adds fixes the column ordinals that dg_InitializeLayout uses by
        ' index: 0 is ID, 1 is Code, 2 is Name, 3 to 9 are day1 to day7, and 10 to 13 are 1 half,
        ' 2 times, OverTime and Other.
        Dt.Columns.Add(col1)
        Dt.Columns.Add(col2)
        Dt.Columns.Add(col3)
        Dt.Columns.Add(col4)
        Dt.Columns.Add(col5)
        Dt.Columns.Add(col6)
        Dt.Columns.Add(col7)
        Dt.Columns.Add(col8)
        Dt.Columns.Add(col9)
        Dt.Columns.Add(col10)
        Dt.Columns.Add(col11)
        Dt.Columns.Add(col12)
        Dt.Columns.Add(col13)
        Dt.Columns.Add(col14)
        Dt.Columns.Add(col15)
        Dt.Columns.Add(col16)
        Dt.Columns.Add(col17)

        GetUserDs = GetUserCodeBetweenDates()

        ' ID is a running display number. It starts at 1 and goes up by one for each contact row,
        ' whether or not that contact has shifts.
        code = 1
        oAttSystem = New clsTimeAndattendanceSystem
        oDatabase = New clsApplicationDatabaseFunctions
        decFixHours = 0
        ' The SALARY payment type ID. A contact's Actual column is filled only when the contact's
        ' payment type equals this value.
        intACTPaymentType = oDatabase.PaymentTypeGetID("SALARY")


        'created dis day start and end times
        dtDsStart = dtDate.Value
        dtNewDate = dtDsStart.AddDays(7)
        ' The week window runs from the selected date at the day start time plus one second, up to
        ' seven days later at the day start time. For example, with a 06:00:00 day start and the 3rd
        ' selected, the window is the 3rd at 06:00:01 to the 10th at 06:00:00.
        dtDsEnd = Format(dtNewDate, "yyyy-MM-dd") & " " & oAttSystem.ConfigurationGetDayStartTime()
        ' The selected date is combined with the time part of dtDsEnd, so the lower bound takes
        ' its date from the picker and its time from the configured day start.
        dtNewDate = Format(dtDate.Value, "yyyy-MM-dd") & " " & Format(dtDsEnd.AddSeconds(1), "HH:mm:ss")
        dtLAstDayStart = dtNewDate

        ' The single Try covers the loop over all contacts. An exception shows its message and
        ' stops processing of the remaining contacts.
        Try
            For Index = 0 To GetUserDs.Tables(0).Rows.Count - 1

                ' The query fetches one contact's shifts whose start time lies between the two
                ' bounds, with both ends included by BETWEEN. Both bounds are sent as "yyyy-MM-dd
                ' HH:mm:ss" text through CONVERT style 102. Shift, break and overtime values are
                ' treated as minutes in the rest of the method, which divides them by 60 to get
                ' hours.
                strSQL = "SELECT xContacts.ContactCode AS Code, " & _
                         "xContacts.ContactLastName + N', ' + xContacts.ContactFirstName AS Name, " & _
                         "tTimeSheet.TimeSheetStartTime AS [Start], " & _
                         "tTimeSheet.TimeSheetEndTime AS [End], " & _
                         "tTimeSheet.TimeSheetShiftTotal AS [Normal], " & _
                         "tTimeSheet.TimeSheetBreakTotal AS [Break], " & _
                         "tTimeSheet.TimeSheetNormalTime, " & _
                         "tTimeSheet.TimeSheetOneHalfTimes AS [Half], " & _
                         "tTimeSheet.TimeSheetTwoTimes AS [Two], " & _
                         "xContacts.PaymentTypeID, " & _
                         "tTimeSheet.TimeSheetID,  " & _
                         "tTimeSheet.TimeSheetOtherTime AS Other, " & _
                         "tTimeSheet.TimeSheetOverTime AS OT " & _
                         "FROM xContacts INNER JOIN " & _
                         "tTimeSheet ON xContacts.ContactID = tTimeSheet.ContactID " & _
                         "WHERE (tTimeSheet.TimeSheetStartTime BETWEEN CONVERT(DATETIME, '" & Format(dtLAstDayStart, "yyyy-MM-dd HH:mm:ss") & "', 102) AND CONVERT(DATETIME, '" & Format(dtDsEnd, "yyyy-MM-dd HH:mm:ss") & "', 102)) AND " & _
                         "(xContacts.ContactCode = '" & Replace(GetUserDs.Tables(0).Rows(Index).Item("Code").ToString(), "'", "''") & "') " & _
                         "ORDER BY tTimeSheet.TimeSheetStartTime"


                TimeSheetDS = returnSQLDataset(strSQL, "TimeSheets", "")

                For x As Integer = 0 To TimeSheetDS.Tables(0).Rows.Count - 1

                    ' The payment type and fixed hours are always taken from row 0, so the first
                    ' shift's contact data and start time apply to the whole week. When
                    ' PaymentTypeID is null, decFixHours keeps the 0 set after the previous
                    ' contact.
                    If TimeSheetDS.Tables(0).Rows(0).Item("PaymentTypeID") IsNot DBNull.Value Then

                        intPaymentType = TimeSheetDS.Tables(0).Rows(0).Item("PaymentTypeID")
                        decFixHours = oDatabase.PaymentTypeGetFixHours(intPaymentType, TimeSheetDS.Tables(0).Rows(0).Item("Start"))

                    Else
                        intPaymentType = 0
                    End If

                    ' Both values go through "dd/MM/yyyy" text and back to DateTime under the
                    ' current culture, which drops the time of day, so DateDiff counts calendar
                    ' days. Example: with the 3rd selected and a 06:00 day start, a shift starting
                    ' on the 5th at 02:00 gives offset 2 (day3). A shift starting on the 10th at
                    ' 04:00 is inside the query window but gives offset 7.
                    StartDate = Format(dtDate.Value, "dd/MM/yyyy")
                    EndDate = Format(TimeSheetDS.Tables(0).Rows(x).Item("Start"), "dd/MM/yyyy")

                    ' Offsets 0 to 6 add to day1 to day7, so two shifts on one day are both
                    ' counted. Any other offset matches no case and its values are left out of
                    ' every total.
                    Select Case DateDiff(DateInterval.Day, StartDate, EndDate)

                        Case 0
                            ' The first-day slots of the 1 half and 2 times sums are named
                            ' decDaily1Half and decDaily2Times. Only OT is checked for DBNull, so
                            ' a null in Normal, Half, Two, Break or Other throws here and reaches
                            ' the catch at the end of the loop.
                            decDay1 += TimeSheetDS.Tables(0).Rows(x).Item("Normal")
                            decDaily1Half += TimeSheetDS.Tables(0).Rows(x).Item("Half")
                            decDaily2Times += TimeSheetDS.Tables(0).Rows(x).Item("Two")
                            decBreak1 += TimeSheetDS.Tables(0).Rows(x).Item("Break")
                            decOther1 += TimeSheetDS.Tables(0).Rows(x).Item("Other")
                            If IsDBNull(TimeSheetDS.Tables(0).Rows(x).Item("OT")) Then
                                decOT1 += 0
                            Else
                                decOT1 += TimeSheetDS.Tables(0).Rows(x).Item("OT")
                            End If


                        Case 1
                            decDay2 += TimeSheetDS.Tables(0).Rows(x).Item("Normal")
                            dec1Half2 += TimeSheetDS.Tables(0).Rows(x).Item("Half")
                            dec2Times2 += TimeSheetDS.Tables(0).Rows(x).Item("Two")
                            decBreak2 += TimeSheetDS.Tables(0).Rows(x).Item("Break")
                            decOther2 += TimeSheetDS.Tables(0).Rows(x).Item("Other")
                            If IsDBNull(TimeSheetDS.Tables(0).Rows(x).Item("OT")) Then
                                decOT2 += 0
                            Else
                                decOT2 += TimeSheetDS.Tables(0).Rows(x).Item("OT")
                            End If

                        Case 2
                            decDay3 += TimeSheetDS.Tables(0).Rows(x).Item("Normal")
                            dec1Half3 += TimeSheetDS.Tables(0).Rows(x).Item("Half")
                            dec2Times3 += TimeSheetDS.Tables(0).Rows(x).Item("Two")
                            decBreak3 += TimeSheetDS.Tables(0).Rows(x).Item("Break")
                            decOther3 += TimeSheetDS.Tables(0).Rows(x).Item("Other")

                            If IsDBNull(TimeSheetDS.Tables(0).Rows(x).Item("OT")) Then
                                decOT3 += 0
                            Else
                                decOT3 += TimeSheetDS.Tables(0).Rows(x).Item("OT")
                            End If

                        Case 3
                            decDay4 += TimeSheetDS.Tables(0).Rows(x).Item("Normal")
                            dec1Half4 += TimeSheetDS.Tables(0).Rows(x).Item("Half")
                            dec2Times4 += TimeSheetDS.Tables(0).Rows(x).Item("Two")
                            decBreak4 += TimeSheetDS.Tables(0).Rows(x).Item("Break")
                            decOther4 += TimeSheetDS.Tables(0).Rows(x).Item("Other")

                            If IsDBNull(TimeSheetDS.Tables(0).Rows(x).Item("OT")) Then
                                decOT4 += 0
                            Else
                                decOT4 += TimeSheetDS.Tables(0).Rows(x).Item("OT")
                            End If

                        Case 4
                            decDay5 += TimeSheetDS.Tables(0).Rows(x).Item("Normal")
                            dec1Half5 += TimeSheetDS.Tables(0).Rows(x).Item("Half")
                            dec2Times5 += TimeSheetDS.Tables(0).Rows(x).Item("Two")
                            decBreak5 += TimeSheetDS.Tables(0).Rows(x).Item("Break")
                            decOther5 += TimeSheetDS.Tables(0).Rows(x).Item("Other")

                            If IsDBNull(TimeSheetDS.Tables(0).Rows(x).Item("OT")) Then
                                decOT5 += 0
                            Else
                                decOT5 += TimeSheetDS.Tables(0).Rows(x).Item("OT")
                            End If

                        Case 5
                            decDay6 += TimeSheetDS.Tables(0).Rows(x).Item("Normal")
                            dec1Half6 += TimeSheetDS.Tables(0).Rows(x).Item("Half")
                            dec2Times6 += TimeSheetDS.Tables(0).Rows(x).Item("Two")
                            decBreak6 += TimeSheetDS.Tables(0).Rows(x).Item("Break")
                            decOther6 += TimeSheetDS.Tables(0).Rows(x).Item("Other")

                            If IsDBNull(TimeSheetDS.Tables(0).Rows(x).Item("OT")) Then
                                decOT6 += 0
                            Else
                                decOT6 += TimeSheetDS.Tables(0).Rows(x).Item("OT")
                            End If

                        Case 6
                            decDay7 += TimeSheetDS.Tables(0).Rows(x).Item("Normal")
                            dec1Half7 += TimeSheetDS.Tables(0).Rows(x).Item("Half")
                            dec2Times7 += TimeSheetDS.Tables(0).Rows(x).Item("Two")
                            decBreak7 += TimeSheetDS.Tables(0).Rows(x).Item("Break")
                            decOther7 += TimeSheetDS.Tables(0).Rows(x).Item("Other")

                            If IsDBNull(TimeSheetDS.Tables(0).Rows(x).Item("OT")) Then
                                decOT7 += 0
                            Else
                                decOT7 += TimeSheetDS.Tables(0).Rows(x).Item("OT")
                            End If

                    End Select

                    ' This running break total is replaced by the sum of the seven per-day break
                    ' values before it is written to the row.
                    decBreak = decBreak + (TimeSheetDS.Tables(0).Rows(x).Item("Break"))

                Next x

                rd = Dt.NewRow()
                rd("ID") = code
                intACTStatr = 0
                ' With shifts, Code and Name come from the timesheet query, where Name is "Last,
                ' First" with a space. Without shifts they come from the contact list, where Name
                ' has no space. intACTStatr stays 0 for a contact with no shifts, so that
                ' contact's Actual is filled only if the SALARY ID is also 0.
                If (TimeSheetDS.Tables(0).Rows.Count > 0) Then
                    rd("Code") = TimeSheetDS.Tables(0).Rows(0).Item("Code")
                    rd("Name") = TimeSheetDS.Tables(0).Rows(0).Item("Name")
                    intACTStatr = intPaymentType
                Else
                    rd("Code") = GetUserDs.Tables(0).Rows(Index).Item("Code")
                    rd("Name") = GetUserDs.Tables(0).Rows(Index).Item("Name")
                End If

                ' For a contact with fixed hours, each day that has any normal time (not equal to
                ' 0) is replaced by the fixed hours converted to minutes. Example: with 8 fixed
                ' hours, a 450-minute day becomes 480, and a day with 0 stays 0.
                If (decFixHours > 0) Then
                    If decDay1 <> 0 Then
                        decDay1 = decFixHours * 60

                    End If

                    If decDay2 <> 0 Then
                        decDay2 = decFixHours * 60

                    End If

                    If decDay3 <> 0 Then
                        decDay3 = decFixHours * 60

                    End If

                    If decDay4 <> 0 Then
                        decDay4 = decFixHours * 60

                    End If

                    If decDay5 <> 0 Then
                        decDay5 = decFixHours * 60

                    End If

                    If decDay6 <> 0 Then
                        decDay6 = decFixHours * 60

                    End If

                    If decDay7 <> 0 Then
                        decDay7 = decFixHours * 60

                    End If

                End If

                ' FormatHoursMinutes receives the minute totals as they are. The decimal branch
                ' below divides by 60 and rounds to two places instead.
                If (Me.chkViewHrMin.Checked) Then

                    rd("day1") = oAttSystem.FormatHoursMinutes(decDay1)
                    rd("day2") = oAttSystem.FormatHoursMinutes(decDay2)
                    rd("day3") = oAttSystem.FormatHoursMinutes(decDay3)
                    rd("day4") = oAttSystem.FormatHoursMinutes(decDay4)
                    rd("day5") = oAttSystem.FormatHoursMinutes(decDay5)
                    rd("day6") = oAttSystem.FormatHoursMinutes(decDay6)
                    rd("day7") = oAttSystem.FormatHoursMinutes(decDay7)

                    'total break
                    decBreak = decBreak1 + decBreak2 + decBreak3 + decBreak4 + decBreak5 + decBreak6 + decBreak7

                    rd("Break") = oAttSystem.FormatHoursMinutes(decBreak)
                    rd("1 half") = oAttSystem.FormatHoursMinutes(decDaily1Half + dec1Half2 + dec1Half3 + dec1Half4 + dec1Half5 + dec1Half6 + dec1Half7)
                    rd("2 times") = oAttSystem.FormatHoursMinutes(decDaily2Times + dec2Times2 + dec2Times3 + dec2Times4 + dec2Times5 + dec2Times6 + dec2Times7)
                    rd("Other") = oAttSystem.FormatHoursMinutes(decOther1 + decOther2 + decOther3 + decOther4 + decOther5 + decOther6 + decOther7)

                    ' For contacts that are not salaried, Actual is left DBNull. dg_InitializeRow
                    ' uses this to decide which rows turn red.
                    If intACTPaymentType = intACTStatr Then
                        rd("Actual") = oAttSystem.FormatHoursMinutes(decDay1 + decDay2 + decDay3 + decDay4 + decDay5 + decDay6 + decDay7)
                    End If

                    rd("OverTime") = oAttSystem.FormatHoursMinutes(decOT1 + decOT2 + decOT3 + decOT4 + decOT5 + decOT6 + decOT7)

                    ' Payable is the seven normal day totals plus the 1 half total plus overtime.
                    ' The 2 times, Other and Break totals are not added. Example: 2400 normal
                    ' minutes, 120 at 1 half and 60 overtime give 2580 minutes, which is 43 hours
                    ' in decimal mode.
                    decTotalHoursWorked = decDay1 + decDay2 + decDay3 + decDay4 + decDay5 + decDay6 + decDay7 + decDaily1Half + dec1Half2 + dec1Half3 + dec1Half4 + dec1Half5 + dec1Half6 + dec1Half7
                    rd("Payable (hrs)") = oAttSystem.FormatHoursMinutes(decTotalHoursWorked + decOT1 + decOT2 + decOT3 + decOT4 + decOT5 + decOT6 + decOT7)

                Else
                    rd("day1") = Math.Round(decDay1 / 60, 2)
                    rd("day2") = Math.Round(decDay2 / 60, 2)
                    rd("day3") = Math.Round(decDay3 / 60, 2)
                    rd("day4") = Math.Round(decDay4 / 60, 2)
                    rd("day5") = Math.Round(decDay5 / 60, 2)
                    rd("day6") = Math.Round(decDay6 / 60, 2)
                    rd("day7") = Math.Round(decDay7 / 60, 2)

                    'total break
                    decBreak = decBreak1 + decBreak2 + decBreak3 + decBreak4 + decBreak5 + decBreak6 + decBreak7

                    rd("Break") = Math.Round(decBreak / 60, 2)
                    rd("1 half") = Math.Round((decDaily1Half + dec1Half2 + dec1Half3 + dec1Half4 + dec1Half5 + dec1Half6 + dec1Half7) / 60, 2)
                    rd("2 times") = Math.Round((decDaily2Times + dec2Times2 + dec2Times3 + dec2Times4 + dec2Times5 + dec2Times6 + dec2Times7) / 60, 2)
                    rd("Other") = Math.Round((decOther1 + decOther2 + decOther3 + decOther4 + decOther5 + decOther6 + decOther7) / 60, 2)

                    If intACTPaymentType = intACTStatr Then
                        ' The rounded daily hours are added together here, not the raw minutes, so
                        ' Actual can differ from a rounded week total. Example: seven days of 1
                        ' minute each round to 0.02 each, giving 0.14, while 7/60 rounds to 0.12.
                        rd("Actual") = Math.Round(decDay1 / 60, 2) + Math.Round(decDay2 / 60, 2) + Math.Round(decDay3 / 60, 2) + Math.Round(decDay4 / 60, 2) + Math.Round(decDay5 / 60, 2) + Math.Round(decDay6 / 60, 2) + Math.Round(decDay7 / 60, 2)
                    End If

                    rd("OverTime") = Math.Round((decOT1 + decOT2 + decOT3 + decOT4 + decOT5 + decOT6 + decOT7) / 60, 2)

                    decTotalHoursWorked = decDay1 + decDay2 + decDay3 + decDay4 + decDay5 + decDay6 + decDay7 + decDaily1Half + dec1Half2 + dec1Half3 + dec1Half4 + dec1Half5 + dec1Half6 + dec1Half7
                    rd("Payable (hrs)") = Math.Round((decTotalHoursWorked + decOT1 + decOT2 + decOT3 + decOT4 + decOT5 + decOT6 + decOT7) / 60, 2)

                End If

                ' Every per-contact accumulator, including decFixHours, is zeroed after the row is
                ' added so that nothing carries over into the next contact's totals.
                Dt.Rows.Add(rd)
                decDay1 = 0
                decDay2 = 0
                decDay3 = 0
                decDay4 = 0
                decDay5 = 0
                decDay6 = 0
                decDay7 = 0
                decBreak = 0
                decDayTotal = 0
                decDAysTotal = 0
                decMatch1 = 0
                decBreak1 = 0
                decBreak2 = 0
                decBreak3 = 0
                decBreak4 = 0
                decBreak5 = 0
                decBreak6 = 0
                decBreak7 = 0

                decDaily1Half = 0
                dec1Half2 = 0
                dec1Half3 = 0
                dec1Half4 = 0
                dec1Half5 = 0
                dec1Half6 = 0
                dec1Half7 = 0

                decDaily2Times = 0
                dec2Times2 = 0
                dec2Times3 = 0
                dec2Times4 = 0
                dec2Times5 = 0
                dec2Times6 = 0
                dec2Times7 = 0

                decOther1 = 0
                decOther2 = 0
                decOther3 = 0
                decOther4 = 0
                decOther5 = 0
                decOther6 = 0
                decOther7 = 0

                decOT1 = 0
                decOT2 = 0
                decOT3 = 0
                decOT4 = 0
                decOT5 = 0
                decOT6 = 0
                decOT7 = 0

                decFixHours = 0
                code = code + 1
            Next Index

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        ds.Tables.Add(Dt)

        Return ds

    End Function
    ''' <summary>
    ''' Rebuilds the whole table and binds it again, which raises InitializeLayout and InitializeRow
    ''' for the new data.
    ''' </summary>
    Private Sub PopulateDataGrid()
        Dim ds As DataSet
        ds = CreateDS()
        Dim Index As Integer

        For Index = 0 To ds.Tables(0).Rows.Count - 1

        Next
        ' The DataSet holds one table, and that table becomes band 0 of the grid.
        dg.DataSource = ds
        dg.DataBind()


    End Sub

    ''' <summary>
    ''' Sets the layout by column ordinal, so it depends on the column order in CreateDS. It hides
    ''' ID, sizes Code, Name and the seven day columns, and centres columns 3 to 13.
    ''' </summary>
    Private Sub dg_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dg.InitializeLayout

        Me.dg.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded3

        e.Layout.Override.RowSizing = RowSizing.Free

        e.Layout.Bands.Item(0).AutoPreviewEnabled = True


        Me.dg.DisplayLayout.Bands(0).Columns(0).Hidden = True
        Me.dg.DisplayLayout.Bands(0).Columns(1).Width = 80
        Me.dg.DisplayLayout.Bands(0).Columns(2).Width = 150


        Me.dg.DisplayLayout.Bands(0).Columns(3).CellAppearance.TextHAlign = HAlign.Center
        Me.dg.DisplayLayout.Bands(0).Columns(4).CellAppearance.TextHAlign = HAlign.Center
        Me.dg.DisplayLayout.Bands(0).Columns(5).CellAppearance.TextHAlign = HAlign.Center
        Me.dg.DisplayLayout.Bands(0).Columns(6).CellAppearance.TextHAlign = HAlign.Center
        Me.dg.DisplayLayout.Bands(0).Columns(7).CellAppearance.TextHAlign = HAlign.Center
        Me.dg.DisplayLayout.Bands(0).Columns(8).CellAppearance.TextHAlign = HAlign.Center
        Me.dg.DisplayLayout.Bands(0).Columns(9).CellAppearance.TextHAlign = HAlign.Center
        Me.dg.DisplayLayout.Bands(0).Columns(10).CellAppearance.TextHAlign = HAlign.Center
        Me.dg.DisplayLayout.Bands(0).Columns(11).CellAppearance.TextHAlign = HAlign.Center
        Me.dg.DisplayLayout.Bands(0).Columns(12).CellAppearance.TextHAlign = HAlign.Center
        Me.dg.DisplayLayout.Bands(0).Columns(13).CellAppearance.TextHAlign = HAlign.Center
        Me.dg.DisplayLayout.Bands(0).Columns(14).CellAppearance.TextHAlign = HAlign.Center


        Me.dg.DisplayLayout.Bands(0).Columns(3).Width = 80
        Me.dg.DisplayLayout.Bands(0).Columns(4).Width = 80
        Me.dg.DisplayLayout.Bands(0).Columns(5).Width = 80
        Me.dg.DisplayLayout.Bands(0).Columns(6).Width = 80
        Me.dg.DisplayLayout.Bands(0).Columns(7).Width = 80
        Me.dg.DisplayLayout.Bands(0).Columns(8).Width = 80
        Me.dg.DisplayLayout.Bands(0).Columns(9).Width = 80

        ' The first day column takes the weekday of the selected date, and the other six follow in
        ' order, matching the day offsets 0 to 6 in CreateDS. Example: a Wednesday date labels
        ' day1 Wednesday and day7 Tuesday.
        Select Case Me.dtDate.Value.DayOfWeek

            Case DayOfWeek.Sunday
                Me.dg.DisplayLayout.Bands(0).Columns(3).Header.Caption = "Sunday"
                Me.dg.DisplayLayout.Bands(0).Columns(4).Header.Caption = "Monday"
                Me.dg.DisplayLayout.Bands(0).Columns(5).Header.Caption = "Tuesday"
                Me.dg.DisplayLayout.Bands(0).Columns(6).Header.Caption = "Wednesday"
                Me.dg.DisplayLayout.Bands(0).Columns(7).Header.Caption = "Thursday"
                Me.dg.DisplayLayout.Bands(0).Columns(8).Header.Caption = "Friday"
                Me.dg.DisplayLayout.Bands(0).Columns(9).Header.Caption = "Saturday"

            Case DayOfWeek.Monday
                Me.dg.DisplayLayout.Bands(0).Columns(3).Header.Caption = "Monday"
                Me.dg.DisplayLayout.Bands(0).Columns(4).Header.Caption = "Tuesday"
                Me.dg.DisplayLayout.Bands(0).Columns(5).Header.Caption = "Wednesday"
                Me.dg.DisplayLayout.Bands(0).Columns(6).Header.Caption = "Thursday"
                Me.dg.DisplayLayout.Bands(0).Columns(7).Header.Caption = "Friday"
                Me.dg.DisplayLayout.Bands(0).Columns(8).Header.Caption = "Saturday"
                Me.dg.DisplayLayout.Bands(0).Columns(9).Header.Caption = "Sunday"

            Case DayOfWeek.Tuesday
                Me.dg.DisplayLayout.Bands(0).Columns(3).Header.Caption = "Tuesday"
                Me.dg.DisplayLayout.Bands(0).Columns(4).Header.Caption = "Wednesday"
                Me.dg.DisplayLayout.Bands(0).Columns(5).Header.Caption = "Thursday"
                Me.dg.DisplayLayout.Bands(0).Columns(6).Header.Caption = "Friday"
                Me.dg.DisplayLayout.Bands(0).Columns(7).Header.Caption = "Saturday"
                Me.dg.DisplayLayout.Bands(0).Columns(8).Header.Caption = "Sunday"
                Me.dg.DisplayLayout.Bands(0).Columns(9).Header.Caption = "Monday"

            Case DayOfWeek.Wednesday
                Me.dg.DisplayLayout.Bands(0).Columns(3).Header.Caption = "Wednesday"
                Me.dg.DisplayLayout.Bands(0).Columns(4).Header.Caption = "Thursday"
                Me.dg.DisplayLayout.Bands(0).Columns(5).Header.Caption = "Friday"
                Me.dg.DisplayLayout.Bands(0).Columns(6).Header.Caption = "Saturday"
                Me.dg.DisplayLayout.Bands(0).Columns(7).Header.Caption = "Sunday"
                Me.dg.DisplayLayout.Bands(0).Columns(8).Header.Caption = "Monday"
                Me.dg.DisplayLayout.Bands(0).Columns(9).Header.Caption = "Tuesday"

            Case DayOfWeek.Thursday
                Me.dg.DisplayLayout.Bands(0).Columns(3).Header.Caption = "Thursday"
                Me.dg.DisplayLayout.Bands(0).Columns(4).Header.Caption = "Friday"
                Me.dg.DisplayLayout.Bands(0).Columns(5).Header.Caption = "Saturday"
                Me.dg.DisplayLayout.Bands(0).Columns(6).Header.Caption = "Sunday"
                Me.dg.DisplayLayout.Bands(0).Columns(7).Header.Caption = "Monday"
                Me.dg.DisplayLayout.Bands(0).Columns(8).Header.Caption = "Tuesday"
                Me.dg.DisplayLayout.Bands(0).Columns(9).Header.Caption = "Wednesday"

            Case DayOfWeek.Friday
                Me.dg.DisplayLayout.Bands(0).Columns(3).Header.Caption = "Friday"
                Me.dg.DisplayLayout.Bands(0).Columns(4).Header.Caption = "Saturday"
                Me.dg.DisplayLayout.Bands(0).Columns(5).Header.Caption = "Sunday"
                Me.dg.DisplayLayout.Bands(0).Columns(6).Header.Caption = "Monday"
                Me.dg.DisplayLayout.Bands(0).Columns(7).Header.Caption = "Tuesday"
                Me.dg.DisplayLayout.Bands(0).Columns(8).Header.Caption = "Wednesday"
                Me.dg.DisplayLayout.Bands(0).Columns(9).Header.Caption = "Thursday"

            Case DayOfWeek.Saturday
                Me.dg.DisplayLayout.Bands(0).Columns(3).Header.Caption = "Saturday"
                Me.dg.DisplayLayout.Bands(0).Columns(4).Header.Caption = "Sunday"
                Me.dg.DisplayLayout.Bands(0).Columns(5).Header.Caption = "Monday"
                Me.dg.DisplayLayout.Bands(0).Columns(6).Header.Caption = "Tuesday"
                Me.dg.DisplayLayout.Bands(0).Columns(7).Header.Caption = "Wednesday"
                Me.dg.DisplayLayout.Bands(0).Columns(8).Header.Caption = "Thursday"
                Me.dg.DisplayLayout.Bands(0).Columns(9).Header.Caption = "Friday"

        End Select

        Me.dg.DisplayLayout.Bands(0).Columns("Actual").Header.Caption = "Actual (Salary)"

        ' Hands the bound grid to the navigation control after every layout pass.
        Me.UcGridNavigation921.MyGrid = dg

    End Sub

    ''' <summary>
    ''' Runs before each print or preview of the grid.
    ''' </summary>
    Private Sub dg_InitializePrint(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelablePrintEventArgs) Handles dg.InitializePrint
        SetupPrint(e)
    End Sub

    ''' <summary>
    ''' Fits the printout to one page wide, prints all pages, uses landscape orientation, and adds a
    ''' bold 20-point right-aligned title. If setting the page fit throws, the catch still sets the
    ''' print range.
    ''' </summary>
    Private Sub SetupPrint(ByVal e As Infragistics.Win.UltraWinGrid.CancelablePrintEventArgs)
        Try
            Dim int As Integer = 0
            e.DefaultLogicalPageLayoutInfo.FitWidthToPages = 1

            e.PrintDocument.PrinterSettings.PrintRange = Drawing.Printing.PrintRange.AllPages

        Catch ex As Exception
            e.PrintDocument.PrinterSettings.PrintRange = Drawing.Printing.PrintRange.AllPages

        End Try


        ' When g_strDefaultPrinter holds anything other than "_", that printer name is used.
        ' Otherwise the print document's own printer setting stays.
        If g_strDefaultPrinter <> "_" Then
            e.PrintDocument.PrinterSettings.PrinterName = g_strDefaultPrinter
        End If
        e.PrintDocument.DefaultPageSettings.Landscape = True
        e.DefaultLogicalPageLayoutInfo.PageHeader = "By Weekly View"

        e.DefaultLogicalPageLayoutInfo.PageHeaderHeight = 40

        e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.FontData.SizeInPoints = 20

    End Sub

    ''' <summary>
    ''' Colours red every row whose Actual cell holds a value, meaning the contact's payment type
    ''' matched SALARY. The colour is set before the cell conversions, so it stays even if a later
    ''' step throws into the empty catch.
    ''' </summary>
    Private Sub dg_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles dg.InitializeRow
        Dim obj As New clsTimeAndattendanceSystem
        Try

            If e.Row.Cells("Actual").Value IsNot DBNull.Value Then
                e.Row.Appearance.ForeColor = Color.Red
            End If

            If (Me.chkViewHrMin.Checked) Then
                e.Row.Cells("TimeSheetShiftTotal").Value = obj.FormatHoursMinutes(e.Row.Cells("TimeSheetShiftTotal").Value)
                e.Row.Cells("TimeSheetBreakTotal").Value = obj.FormatHoursMinutes(e.Row.Cells("TimeSheetBreakTotal").Value)
                e.Row.Cells("TimeSheetNormalTime").Value = obj.FormatHoursMinutes(e.Row.Cells("TimeSheetNormalTime").Value)
                e.Row.Cells("TimeSheetOneHalfTimes").Value = obj.FormatHoursMinutes(e.Row.Cells("TimeSheetOneHalfTimes").Value)
                e.Row.Cells("TimeSheetTwoTimes").Value = obj.FormatHoursMinutes(e.Row.Cells("TimeSheetTwoTimes").Value)
            Else

                e.Row.Cells("TimeSheetShiftTotal").Value = Math.Round(e.Row.Cells("TimeSheetShiftTotal").Value / 60, 2)
                e.Row.Cells("TimeSheetBreakTotal").Value = Math.Round(e.Row.Cells("TimeSheetBreakTotal").Value / 60, 2)
                e.Row.Cells("TimeSheetOneHalfTimes").Value = Math.Round(e.Row.Cells("TimeSheetOneHalfTimes").Value / 60, 2)
                e.Row.Cells("TimeSheetTwoTimes").Value = Math.Round(e.Row.Cells("TimeSheetTwoTimes").Value / 60, 2)


            End If

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Sets the splitter 200 pixels from the form's right edge and moves the date picker by the day
    ''' offset that CheckStartOfWeekDay returns. It then builds the grid and hides the Send To item
    ''' for User and Viewer permissions. Administrator and any other permission value leave Send To
    ''' visible.
    ''' </summary>
    Private Sub frmByWeeklyView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oAttend As New clsTimeAndattendanceSystem
        Dim intDay As Integer
        Dim intyou As Integer = Me.Width
        Me.SplitContainer1.SplitterDistance = intyou - 200
        intDay = oAttend.CheckStartOfWeekDay
        dtDate.Value = Now.AddDays(intDay)

        PopulateDataGrid()
        Select Case gPermission
            Case "Administrator"

            Case "User"

                UltraExplorerBar1.Groups(0).Items("Send To").Visible = False

            Case "Viewer"
                UltraExplorerBar1.Groups(0).Items("Send To").Visible = False
        End Select

    End Sub

    ''' <summary>
    ''' Rebuilds the grid so that changes to the date or the name filter take effect.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        PopulateDataGrid()
    End Sub

    ''' <summary>
    ''' Dispatches on the item key. After any item, including closing the Send To dialog, the grid
    ''' is rebuilt. Any exception, from the item or from the rebuild, is ignored.
    ''' </summary>
    Private Sub UltraExplorerBar1_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick
        Dim strSQL As String = ""
        Dim ds As DataSet
        Dim FilePath As String
        Dim oMyob As New clsMYOBInterface(True, gConnectionString)

        Try
            Select Case e.Item.Key
                Case "Send To"
                    Dim frm As New frmMYOBSendToView
                    frm.ShowDialog()
                Case "Print"
                    UltraPrintPreviewDialog1.ShowDialog(Me)

                Case "Excel"
                    SaveFileDialog1.Filter = "xls files (*.xls)|*.xls|All files (*.*)|*.*"
                    SaveFileDialog1.FilterIndex = 1
                    SaveFileDialog1.RestoreDirectory = True

                    If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        FilePath = SaveFileDialog1.FileName
                        ExportToExcel(FilePath)
                    End If

                Case Else

            End Select
            PopulateDataGrid()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The column types differ between the two modes, so changing the mode needs a full rebuild of
    ''' the table, not just new formatting.
    ''' </summary>
    Private Sub chkViewHrMin_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkViewHrMin.CheckedChanged
        If Me.chkViewHrMin.Checked Then
            Me.chkViewHrMin.Text = "View (hrs:mins)"

        Else
            Me.chkViewHrMin.Text = "View (hrs)"
        End If
        PopulateDataGrid()


    End Sub

    ''' <summary>
    ''' Exports the grid as it is displayed, with captions and hidden columns as the layout set
    ''' them. An IOException, such as a file that is open elsewhere, shows only its message. Any
    ''' other error shows its full text.
    ''' </summary>
    Private Sub ExportToExcel(ByVal strFileName As String)

        Dim aFileName As String

        aFileName = strFileName
        Try
            UltraGridExcelExporter1.Export(Me.dg, aFileName)

        Catch iox As IOException
            If (iox.Message.Contains("it is being used by another process.")) Then

            End If
            MsgBox(iox.Message)
        Catch ex As Exception
            MsgBox(ex.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Int32.Parse(100) gives 100, and multiplying by 0.01 sets the preview zoom to 1.0, which is
    ''' 100%. Any failure is ignored and the preview opens with its default settings.
    ''' </summary>
    Private Sub UltraPrintPreviewDialog1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UltraPrintPreviewDialog1.Load
        Try
            Me.UltraPrintPreviewDialog1.PreviewSettings.Zoom = Int32.Parse(100) * 0.01

            Me.UltraPrintPreviewDialog1.Document.DocumentName = "Preview"
            Me.UltraPrintPreviewDialog1.Text = "Preview"
        Catch
        End Try
    End Sub


End Class
