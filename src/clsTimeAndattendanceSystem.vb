Imports System.Data.SqlClient

''' <summary>
''' The time and attendance engine. It turns each contact's active clockings in tTransactions into
''' one tTimeSheet row per working day and one tJobTimeSheet row per job worked, by the rules of
''' the contact's payment type, and answers the look-ups the time-sheet screens share. All the
''' time-sheet figures are minutes.
''' </summary>
Friend Class clsTimeAndattendanceSystem

    ''' <summary>
    ''' Start and end of the active public holidays, filled by LoadPublicHolidays.
    ''' </summary>
    Private m_dtPublicHolidays As New DataTable

    ''' <summary>
    ''' The time of day working days start (DayStart), read when reconciliation starts.
    ''' </summary>
    Private m_tsDayStart As TimeSpan

    ''' <summary>
    ''' What one working day of a contact gathers from the clockings of its completed shifts.
    ''' </summary>
    Private Class WorkingDay
        Friend dtStart As Date
        Friend dtEnd As Date
        Friend dblShiftMinutes As Double
        Friend strAbsentType As String = ""
        ''' <summary>Start and end of each clocked break.</summary>
        Friend Breaks As New List(Of Date())
        ''' <summary>Job ID, start and end of each job worked.</summary>
        Friend Jobs As New List(Of Object())
    End Class

#Region " SQL "

    Private Function GetTable(ByVal strSQL As String, ByVal ParamArray parameters() As SqlParameter) As DataTable
        Dim dtTable As New DataTable
        Using daAdapter As New SqlDataAdapter(strSQL, gConnectionString)
            daAdapter.SelectCommand.Parameters.AddRange(parameters)
            daAdapter.Fill(dtTable)
        End Using
        Return dtTable
    End Function

    ''' <summary>
    ''' Runs the SQL and returns the first column of the first row, or Nothing.
    ''' </summary>
    Private Function Execute(ByVal strSQL As String, ByVal ParamArray parameters() As SqlParameter) As Object
        Using scConnection As New SqlConnection(gConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.Parameters.AddRange(parameters)
                Return scCommand.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' The payment type row of the contact whose column strContactColumn holds objValue, or
    ''' Nothing when the contact has none.
    ''' </summary>
    Private Function PaymentTypeRow(ByVal strContactColumn As String, ByVal objValue As Object) As DataRow
        Dim dtTable As DataTable = GetTable("SELECT tPaymentType.* FROM tPaymentType INNER JOIN xContacts ON tPaymentType.PaymentTypeID = xContacts.PaymentTypeID " & _
                                            "WHERE (xContacts." & strContactColumn & " = @Value)", New SqlParameter("@Value", objValue))
        If dtTable.Rows.Count = 0 Then Return Nothing
        Return dtTable.Rows(0)
    End Function

    ''' <summary>
    ''' A rule of the payment type for one kind of day: strPrefix is "" (Monday to Thursday), "Fri",
    ''' "Sat", "Sun" or "Pub". Hours for Normal, OneHalf, Two, TwoHalf, BreakApply and FixTime;
    ''' minutes for DefaultBreak and PaidBreak (the screen names no unit for these, and breaks are
    ''' kept in minutes everywhere else); not 0 for a ticked IsCompulsory. An empty rule is 0.
    ''' </summary>
    Private Function Rule(ByVal drPaymentType As DataRow, ByVal strPrefix As String, ByVal strField As String) As Double
        If drPaymentType Is Nothing Then Return 0
        If strPrefix = "" AndAlso strField = "Normal" Then strField = "NormalHours"
        Dim objValue As Object = drPaymentType("PaymentType" & strPrefix & strField)
        If objValue Is DBNull.Value Then Return 0
        Return CDbl(objValue)
    End Function

#End Region

#Region " Look-ups "

    Friend Function ConfigurationGetDayStartTime() As String
        Return clstConfiguration.GetValue("DayStart")
    End Function

    ''' <summary>
    ''' The days (0 or less) from today back to the last StartOfWeekDay (a day name).
    ''' </summary>
    Friend Function CheckStartOfWeekDay() As Integer
        Dim intStart As Integer = CInt([Enum].Parse(GetType(DayOfWeek), clstConfiguration.GetValue("StartOfWeekDay"), True))
        Return -((CInt(Now.DayOfWeek) - intStart + 7) Mod 7)
    End Function

    ''' <summary>
    ''' True when the payment type of the contact with this code is SALARY.
    ''' </summary>
    Friend Function CheckSalary(ByVal strContactCode As String) As Boolean
        Return IsSalary(PaymentTypeRow("ContactCode", strContactCode))
    End Function

    Private Function IsSalary(ByVal drPaymentType As DataRow) As Boolean
        Return drPaymentType IsNot Nothing AndAlso String.Equals(drPaymentType("PaymentTypeDescription").ToString, "SALARY", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' The normal hours of a week of the contact's payment type: four Monday to Thursday days,
    ''' Friday, Saturday and Sunday.
    ''' </summary>
    Friend Function GetNormalWeekHours(ByVal strContactCode As String) As Double
        Dim drPaymentType As DataRow = PaymentTypeRow("ContactCode", strContactCode)
        Return 4 * Rule(drPaymentType, "", "Normal") + Rule(drPaymentType, "Fri", "Normal") + Rule(drPaymentType, "Sat", "Normal") + Rule(drPaymentType, "Sun", "Normal")
    End Function

    Friend Function TransactionTypeGetID(ByVal strDescription As String) As Long
        Return clstTransactionTypes.GetID(strDescription)
    End Function

    Friend Function TransactionTypeGetDescription(ByVal objTransactionTypeID As Object) As String
        Return CStr(clstTransactionTypes.GetDataRow(CDec(objTransactionTypeID))("TransactionTypeDescription"))
    End Function

    ''' <summary>
    ''' Minutes as hours:minutes text, e.g. 465 gives "7:45" and 1500 gives "25:00"; an empty
    ''' value gives "0:00".
    ''' </summary>
    Friend Function FormatHoursMinutes(ByVal objMinutes As Object) As String
        Dim lngMinutes As Long = 0
        If objMinutes IsNot Nothing AndAlso objMinutes IsNot DBNull.Value Then lngMinutes = CLng(Math.Round(CDbl(objMinutes), MidpointRounding.AwayFromZero))
        Return If(lngMinutes < 0, "-", "") & (Math.Abs(lngMinutes) \ 60) & ":" & Format(Math.Abs(lngMinutes) Mod 60, "00")
    End Function

#End Region

#Region " Reconciliation "

    ''' <summary>
    ''' Sorts the clockings left in auto mode into shift and break clockings, so reconciliation
    ''' finds them.
    ''' </summary>
    Friend Sub TimeSheetInitialise()
        clstTransactions.CorrectAutoMode()
    End Sub

    Friend Sub LoadPublicHolidays()
        m_dtPublicHolidays = GetTable("SELECT PublicHolidayDateTime, PublicHolidayEndDateTime FROM tPublicHolidays WHERE (PublicHolidayIsActive = 1)")
    End Sub

    ''' <summary>
    ''' The time at which the working day that holds dtTime starts (DayStart of its date, or of the
    ''' day before when dtTime is earlier).
    ''' </summary>
    Private Function WorkingDayStart(ByVal dtTime As Date) As Date
        Dim dtStart As Date = dtTime.Date + m_tsDayStart
        If dtStart > dtTime Then dtStart = dtStart.AddDays(-1)
        Return dtStart
    End Function

    ''' <summary>
    ''' The payment type columns that rule the working day: "Pub" on a public holiday, else "Fri",
    ''' "Sat", "Sun" or "" for Monday to Thursday.
    ''' </summary>
    Friend Function DayPrefix(ByVal dtDay As Date) As String
        For Each drHoliday As DataRow In m_dtPublicHolidays.Rows
            Dim dtEnd As Object = If(drHoliday(1) Is DBNull.Value, drHoliday(0), drHoliday(1))
            If dtDay.Date >= CDate(drHoliday(0)).Date AndAlso dtDay.Date <= CDate(dtEnd).Date Then Return "Pub"
        Next
        Select Case dtDay.DayOfWeek
            Case DayOfWeek.Friday : Return "Fri"
            Case DayOfWeek.Saturday : Return "Sat"
            Case DayOfWeek.Sunday : Return "Sun"
            Case Else : Return ""
        End Select
    End Function

    ''' <summary>
    ''' Rebuilds the time sheets of the contact (0 = every contact) from its active clockings from
    ''' strFromDate's working day on ("" = all of them). The rows a run writes replace those of the
    ''' run before; a working day whose time sheet was sent to MYOB is kept as it was sent.
    ''' </summary>
    Friend Sub ReconcileTransactions(ByVal lngContactID As Long, Optional ByVal strFromDate As String = "")
        m_tsDayStart = CDate(ConfigurationGetDayStartTime()).TimeOfDay
        Dim dtFrom As Date = If(String.IsNullOrEmpty(strFromDate), New Date(1900, 1, 1), WorkingDayStart(CDate(strFromDate)))
        LoadPublicHolidays()
        If lngContactID > 0 Then
            ReconcileContact(lngContactID, dtFrom)
        Else
            For Each drContact As DataRow In GetTable("SELECT ContactID FROM xContacts").Rows
                ReconcileContact(CLng(drContact("ContactID")), dtFrom)
            Next
        End If
    End Sub

    ''' <summary>
    ''' A shift runs from a Start Shift to the next End Shift; one left open writes nothing (a new
    ''' Start Shift drops it). Breaks (Start Break to End Break) and jobs (Start Job to End Job, the
    ''' next Start Job or the End Shift) count only inside a shift. The shifts that start in one
    ''' working day make its one time-sheet row; an absent type on an End Shift marks the day.
    ''' </summary>
    Private Sub ReconcileContact(ByVal lngContactID As Long, ByVal dtFrom As Date)
        Dim dtSentDays As New List(Of Date)
        For Each drSent As DataRow In GetTable("SELECT TimeSheetStartTime FROM tTimeSheet WHERE (ContactID = @ContactID) AND (TimeSheetIsSentToMYOB = 1)", New SqlParameter("@ContactID", lngContactID)).Rows
            dtSentDays.Add(WorkingDayStart(CDate(drSent(0))))
        Next
        Const strUnsent As String = "(ContactID = @ContactID) AND (TimeSheetStartTime >= @From) AND (TimeSheetIsSentToMYOB = 0 OR TimeSheetIsSentToMYOB IS NULL)"
        Execute("DELETE FROM tJobTimeSheet WHERE TimeSheetID IN (SELECT TimeSheetID FROM tTimeSheet WHERE " & strUnsent & ")", New SqlParameter("@ContactID", lngContactID), New SqlParameter("@From", dtFrom))
        Execute("DELETE FROM tTimeSheet WHERE " & strUnsent, New SqlParameter("@ContactID", lngContactID), New SqlParameter("@From", dtFrom))

        Dim dtClockings As DataTable = GetTable("SELECT tTransactions.TransactionDateTime, tTransactionTypes.TransactionTypeDescription, tAbsentType.AbsentTypeDescription, tlnkJobTransactions.JobID " & _
                                                "FROM tTransactions INNER JOIN tTransactionTypes ON tTransactions.TransactionTypeID = tTransactionTypes.TransactionTypeID " & _
                                                "LEFT OUTER JOIN tAbsentType ON tTransactions.AbsentTypeID = tAbsentType.AbsentTypeID " & _
                                                "LEFT OUTER JOIN tlnkJobTransactions ON tTransactions.TransactionID = tlnkJobTransactions.TransactionID " & _
                                                "WHERE (tTransactions.ContactID = @ContactID) AND (tTransactions.TransactionIsActive = 1) AND (tTransactions.TransactionDateTime >= @From)", _
                                                New SqlParameter("@ContactID", lngContactID), New SqlParameter("@From", dtFrom))
        ' Clockings at the same minute: the shift starts first, jobs and breaks end before new
        ' ones start, and the shift ends last.
        dtClockings.Columns.Add("Rank", GetType(Integer), "IIF(TransactionTypeDescription = 'Start Shift', 0, IIF(TransactionTypeDescription = 'End Shift', 3, IIF(TransactionTypeDescription LIKE 'End*', 1, 2)))")

        Dim days As New SortedDictionary(Of Date, WorkingDay)
        Dim shift As WorkingDay = Nothing
        Dim dtBreakStart As Date? = Nothing
        Dim objJob() As Object = Nothing
        For Each drvClocking As DataRowView In New DataView(dtClockings, "", "TransactionDateTime, Rank", DataViewRowState.CurrentRows)
            Dim dtTime As Date = CDate(drvClocking("TransactionDateTime"))
            Dim strType As String = CStr(drvClocking("TransactionTypeDescription"))
            If strType = "Start Shift" Then
                shift = New WorkingDay With {.dtStart = dtTime}
                dtBreakStart = Nothing
                objJob = Nothing
                Continue For
            End If
            If shift Is Nothing Then Continue For
            If (strType = "Start Job" OrElse strType = "End Job" OrElse strType = "End Shift") AndAlso objJob IsNot Nothing Then
                objJob(2) = dtTime
                shift.Jobs.Add(objJob)
                objJob = Nothing
            End If
            Select Case strType
                Case "Start Break"
                    dtBreakStart = dtTime
                Case "End Break"
                    If dtBreakStart.HasValue Then shift.Breaks.Add(New Date() {dtBreakStart.Value, dtTime})
                    dtBreakStart = Nothing
                Case "Start Job"
                    If drvClocking("JobID") IsNot DBNull.Value Then objJob = New Object() {drvClocking("JobID"), dtTime, Nothing}
                Case "End Shift"
                    Dim dtDay As Date = WorkingDayStart(shift.dtStart)
                    If Not days.ContainsKey(dtDay) Then days.Add(dtDay, New WorkingDay With {.dtStart = shift.dtStart})
                    With days(dtDay)
                        .dtEnd = dtTime
                        .dblShiftMinutes += DateDiff(DateInterval.Minute, shift.dtStart, dtTime)
                        .Breaks.AddRange(shift.Breaks)
                        .Jobs.AddRange(shift.Jobs)
                        If drvClocking("AbsentTypeDescription") IsNot DBNull.Value Then .strAbsentType = CStr(drvClocking("AbsentTypeDescription"))
                    End With
                    shift = Nothing
                    dtBreakStart = Nothing
            End Select
        Next

        Dim drPaymentType As DataRow = PaymentTypeRow("ContactID", lngContactID)
        For Each kvDay As KeyValuePair(Of Date, WorkingDay) In days
            If Not dtSentDays.Contains(kvDay.Key) Then SaveWorkingDay(lngContactID, kvDay.Key, kvDay.Value, drPaymentType)
        Next
    End Sub

    ''' <summary>
    ''' Writes the working day's time sheet and its job rows. The rules, for the day's payment type
    ''' columns:
    ''' - Break: the clocked breaks; when the shifts are longer than BreakApply hours, the default
    '''   break is taken when none was clocked, or as the least break when Compulsory is ticked.
    '''   Up to PaidBreak minutes of it are paid; the rest is not worked time.
    ''' - A day with FixTime counts its fixed hours as worked. A fixed day, a SALARY contact and a
    '''   contact without a payment type have all their worked time at the normal rate.
    ''' - Otherwise the worked time fills in order Normal, then OneHalf (1.5x), Two (2x) and
    '''   TwoHalf (2.5x) hours; what is left is Other time.
    ''' - ShiftTotal is the time at the normal rate (the screens read it as "Normal"); OverTime all
    '''   worked time past it; NormalTime the shifts' length less OverTime, so NormalTime plus
    '''   OverTime is the length of the shifts.
    ''' - An End Shift with the absent type Sick Leave or Annual Leave counts the normal hours not
    '''   worked that day as sick or annual time. Nothing on the pay-rule screen sets RDO, so it is 0.
    ''' - A job row's break is the clocked break inside it; its total is its length less that.
    ''' </summary>
    Private Sub SaveWorkingDay(ByVal lngContactID As Long, ByVal dtDay As Date, ByVal day As WorkingDay, ByVal drPaymentType As DataRow)
        Dim strPrefix As String = DayPrefix(dtDay)
        Dim dblBreak As Double = 0
        For Each dtBreak() As Date In day.Breaks
            dblBreak += DateDiff(DateInterval.Minute, dtBreak(0), dtBreak(1))
        Next
        Dim dblDefaultBreak As Double = Rule(drPaymentType, strPrefix, "DefaultBreak")
        If dblDefaultBreak > 0 AndAlso day.dblShiftMinutes > Rule(drPaymentType, strPrefix, "BreakApply") * 60 Then
            If Rule(drPaymentType, strPrefix, "IsCompulsory") <> 0 Then
                dblBreak = Math.Max(dblBreak, dblDefaultBreak)
            ElseIf dblBreak = 0 Then
                dblBreak = dblDefaultBreak
            End If
        End If
        Dim dblWorked As Double = day.dblShiftMinutes - Math.Max(0, dblBreak - Rule(drPaymentType, strPrefix, "PaidBreak"))
        Dim dblFix As Double = Rule(drPaymentType, strPrefix, "FixTime") * 60
        If dblFix > 0 Then dblWorked = dblFix

        ' Minutes at the normal, 1.5x, 2x and 2.5x rates, then the other time.
        Dim dblRates(4) As Double
        If drPaymentType Is Nothing OrElse IsSalary(drPaymentType) OrElse dblFix > 0 Then
            dblRates(0) = dblWorked
        Else
            Dim dblLeft As Double = dblWorked
            Dim strBands() As String = {"Normal", "OneHalf", "Two", "TwoHalf"}
            For i As Integer = 0 To 3
                dblRates(i) = Math.Max(0, Math.Min(dblLeft, Rule(drPaymentType, strPrefix, strBands(i)) * 60))
                dblLeft -= dblRates(i)
            Next
            dblRates(4) = Math.Max(0, dblLeft)
        End If
        Dim dblOverTime As Double = dblWorked - dblRates(0)
        Dim dblNotWorked As Double = Math.Max(0, Rule(drPaymentType, strPrefix, "Normal") * 60 - dblWorked)

        Dim objTimeSheetID As Object = Execute("INSERT INTO tTimeSheet (ContactID, TimeSheetStartTime, TimeSheetEndTime, TimeSheetShiftTotal, TimeSheetBreakTotal, TimeSheetNormalTime, TimeSheetOneHalfTimes, " & _
                                               "TimeSheetTwoTimes, TimeSheetTwoHalfTimes, TimeSheetOverTime, TimeSheetSickTime, TimeSheetAnnualTime, TimeSheetOtherTime, TimeSheetRDO, TimeSheetComment, TimeSheetIsSentToMYOB) " & _
                                               "VALUES (@ContactID, @Start, @End, @ShiftTotal, @Break, @NormalTime, @OneHalf, @Two, @TwoHalf, @OverTime, @Sick, @Annual, @Other, 0, '', 0); SELECT scope_identity()", _
                                               New SqlParameter("@ContactID", lngContactID), New SqlParameter("@Start", day.dtStart), New SqlParameter("@End", day.dtEnd), _
                                               New SqlParameter("@ShiftTotal", CDec(dblRates(0))), New SqlParameter("@Break", CDec(dblBreak)), _
                                               New SqlParameter("@NormalTime", CDec(Math.Max(0, day.dblShiftMinutes - dblOverTime))), New SqlParameter("@OneHalf", CDec(dblRates(1))), _
                                               New SqlParameter("@Two", CDec(dblRates(2))), New SqlParameter("@TwoHalf", CDec(dblRates(3))), New SqlParameter("@OverTime", CDec(dblOverTime)), _
                                               New SqlParameter("@Sick", CDec(If(day.strAbsentType = "Sick Leave", dblNotWorked, 0))), _
                                               New SqlParameter("@Annual", CDec(If(day.strAbsentType = "Annual Leave", dblNotWorked, 0))), New SqlParameter("@Other", CDec(dblRates(4))))

        For Each objJob() As Object In day.Jobs
            Dim dblJobBreak As Double = 0
            For Each dtBreak() As Date In day.Breaks
                If dtBreak(1) > CDate(objJob(1)) AndAlso dtBreak(0) < CDate(objJob(2)) Then
                    dblJobBreak += DateDiff(DateInterval.Minute, If(dtBreak(0) > CDate(objJob(1)), dtBreak(0), CDate(objJob(1))), If(dtBreak(1) < CDate(objJob(2)), dtBreak(1), CDate(objJob(2))))
                End If
            Next
            Execute("INSERT INTO tJobTimeSheet (JobID, TimeSheetID, JobTimeSheetStart, JobTimeSheetEnd, JobTimeSheetIsActive, JobTimeSheetComment, JobTimeSheetBreak, JobTimeSheetTotal) " & _
                    "VALUES (@JobID, @TimeSheetID, @Start, @End, 1, '', @Break, @Total)", _
                    New SqlParameter("@JobID", objJob(0)), New SqlParameter("@TimeSheetID", objTimeSheetID), New SqlParameter("@Start", objJob(1)), New SqlParameter("@End", objJob(2)), _
                    New SqlParameter("@Break", CDec(dblJobBreak)), New SqlParameter("@Total", CDec(DateDiff(DateInterval.Minute, CDate(objJob(1)), CDate(objJob(2))) - dblJobBreak)))
        Next
    End Sub

#End Region

End Class
