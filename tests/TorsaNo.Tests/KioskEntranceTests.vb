Imports System.IO
Imports System.Threading
Imports System.Threading.Tasks
Imports System.Windows.Forms
Imports TorsaNo

''' <summary>
''' The Operator kiosk's clockings, auto mode, the Entrance rules and door, and the bytes the serial
''' relay board receives, against the test database.
''' </summary>
Public Class KioskEntranceTests
    Implements IClassFixture(Of TestDatabase)

    ''' <summary>
    ''' Indexed by Date.DayOfWeek, where Sunday is 0, so m_strDays(Now.DayOfWeek) gives the suffix
    ''' of that weekday's ContactEntryStart and ContactEntryEnd columns in tContactOptions.
    ''' </summary>
    Private Shared ReadOnly m_strDays() As String = {"Sun", "Mon", "Tues", "Wed", "Thurs", "Fri", "Sat"}

    ''' <summary>
    ''' Each call makes a separate contact with a random ten-character code, so tests never share
    ''' clockings. The ID comes back from scope_identity, and the code comes back through strCode
    ''' because auto mode looks contacts up by code.
    ''' </summary>
    Private Shared Function NewContact(ByVal blnIsActive As Boolean, Optional ByRef strCode As String = "") As Long
        strCode = Guid.NewGuid.ToString("N").Substring(0, 10)
        Return executescalarSQL("INSERT INTO xContacts (ContactCode, ContactFirstName, ContactLastName, ContactIsActive) VALUES ('" & strCode & "', 'Kim', 'Test', " & If(blnIsActive, 1, 0) & "); select scope_identity()")
    End Function

    ''' <summary>
    ''' The contact's entry window on one weekday, written as frmContactAddEdit writes it.
    ''' </summary>
    Private Shared Sub SetEntryWindow(ByVal lngContactID As Long, ByVal strDay As String, ByVal strStart As String, ByVal strEnd As String)
        ' strDay is spliced into the column names, so it must be one of the m_strDays entries.
        ' Only that one day's start and end are written. Passing empty strings leaves the day with
        ' no usable window, which the lngUnset contact relies on.
        nonquerySQL("INSERT INTO tContactOptions (ContactID, ContactOptionsAutoLogOn, ContactEntryStart" & strDay & ", ContactEntryEnd" & strDay & ") VALUES (" & lngContactID & ", 0, '" & strStart & "', '" & strEnd & "')")
    End Sub

    ''' <summary>
    ''' Each of the contact's transactions becomes one line, "HH:mm type comment jobID", so a whole
    ''' day can be checked against a single array.
    ''' </summary>
    Private Shared Function Clockings(ByVal lngContactID As Long) As List(Of String)
        Dim lstClockings As New List(Of String)
        ' The LEFT OUTER JOIN keeps clockings that have no job. Their JobID is DBNull, whose
        ' ToString is empty, so those lines end in a trailing space, as in "07:00 Start Shift
        ' Valid ".
        For Each drRow As DataRow In returnSQLDataset("SELECT tTransactions.TransactionDateTime, tTransactionTypes.TransactionTypeDescription, tTransactions.TransactionComment, tlnkJobTransactions.JobID FROM tTransactions " & _
                                                      "INNER JOIN tTransactionTypes ON tTransactions.TransactionTypeID = tTransactionTypes.TransactionTypeID LEFT OUTER JOIN tlnkJobTransactions ON tTransactions.TransactionID = tlnkJobTransactions.TransactionID " & _
                                                      "WHERE (tTransactions.ContactID = " & lngContactID & ")", "tTransactions", "").Tables(0).Rows
            lstClockings.Add(Format(drRow(0), "HH:mm") & " " & drRow(1).ToString & " " & drRow(2).ToString & " " & drRow(3).ToString)
        Next
        ' Sorting makes the result independent of the order the rows come back in. Lines sort by
        ' time first and then by type text, so at 07:00 "Start Job" comes before "Start Shift".
        lstClockings.Sort()
        Return lstClockings
    End Function

    <Fact>
    Public Sub KioskClockingSavesTheActionsWithTheirJobsAndKeepsTheContactOnSite()
        Dim lngContactID As Long = NewContact(True)
        Dim lngJob1 As Long = executescalarSQL("INSERT INTO tJobs (JobNumber, JobIsActive, JobIsComplete) VALUES ('K1', 1, 0); select scope_identity()")
        Dim lngJob2 As Long = executescalarSQL("INSERT INTO tJobs (JobNumber, JobIsActive, JobIsComplete) VALUES ('K2', 1, 0); select scope_identity()")
        ' A fixed date makes the expected times known: 07:00 plus 2, 2.5, 4 and 8 hours gives
        ' 09:00, 09:30, 11:00 and 15:00.
        Dim dtStart As New Date(2024, 3, 5, 7, 0, 0)

        ' Off site, Select Job starts the shift too; on site it starts the job alone.
        Assert.Equal("Start Shift, Start Job", frmUserInterfaceParent.SaveClocking(lngContactID, "Select Job", lngJob1, dtStart))
        ' GetID returns a non-zero ID while the contact has an on-site record open, and 0 once End
        ' Shift has been saved.
        Assert.NotEqual(0L, clstContactOnSite.GetID(lngContactID))
        Assert.Equal("Start Break", frmUserInterfaceParent.SaveClocking(lngContactID, "Start Break", 0, dtStart.AddHours(2)))
        Assert.Equal("End Break", frmUserInterfaceParent.SaveClocking(lngContactID, "End Break", 0, dtStart.AddHours(2.5)))
        ' The contact is already on site, so this Select Job saves only Start Job. The first job
        ' is never ended, and no End Job appears in the expected list.
        Assert.Equal("Start Job", frmUserInterfaceParent.SaveClocking(lngContactID, "Select Job", lngJob2, dtStart.AddHours(4)))
        Assert.Equal("End Shift", frmUserInterfaceParent.SaveClocking(lngContactID, "End Shift", 0, dtStart.AddHours(8)))

        ' Both 07:00 lines come from the first call, and only the Start Job line carries a job ID.
        ' Every clocking made through SaveClocking gets the comment "Valid".
        Assert.Equal(New String() {"07:00 Start Job Valid " & lngJob1, "07:00 Start Shift Valid ", "09:00 Start Break Valid ", "09:30 End Break Valid ", _
                                   "11:00 Start Job Valid " & lngJob2, "15:00 End Shift Valid "}, Clockings(lngContactID))
        Assert.Equal(0L, clstContactOnSite.GetID(lngContactID))
        ' Ending the shift fills in this record. Its arrival date stays the Start Shift time, its
        ' on-site flag is cleared, and its leaving date becomes the End Shift time.
        Dim drOnSite As DataRow = returnSQLDataset("SELECT ContactOnSiteDate, ContactOnSiteIsOnSite, ContactOnSiteLeftSiteDate FROM tContactOnSite WHERE (ContactID = " & lngContactID & ")", "tContactOnSite", "").Tables(0).Rows(0)
        Assert.Equal(dtStart, CDate(drOnSite("ContactOnSiteDate")))
        Assert.False(CBool(drOnSite("ContactOnSiteIsOnSite")))
        Assert.Equal(dtStart.AddHours(8), CDate(drOnSite("ContactOnSiteLeftSiteDate")))
    End Sub

    <Fact>
    Public Sub AutoModeClocksTheOppositeOfTheLastActionAndKeepsTheContactOnSite()
        Dim strCode As String = ""
        Dim lngContactID As Long = NewContact(True, strCode)
        ' A code that matches no contact is answered with this error string instead of an action
        ' name.
        Assert.Equal("Error - Invalid Code", clstTransactions.AutoInsert("no such code"))

        ' Auto mode clocks the opposite of the contact's last action, so seeding an End Shift half
        ' an hour ago makes the next scan a Start Shift.
        SaveTransactionRecord(lngContactID, Now.AddMinutes(-30), acAction.End_Shift, 0)
        Assert.Equal("Start Shift", clstTransactions.AutoInsert(strCode))
        Assert.NotEqual(0L, clstContactOnSite.GetID(lngContactID))
        ' The pauses give consecutive clockings distinct Now timestamps, so the clocking just
        ' saved is clearly the latest when AutoInsert looks for the last action.
        Thread.Sleep(50)
        Assert.Equal("End Shift", clstTransactions.AutoInsert(strCode))
        Assert.Equal(0L, clstContactOnSite.GetID(lngContactID))
        Thread.Sleep(50)
        ' A Start Break saved directly, not through auto mode, still counts as the last action, so
        ' the next scan ends the break.
        SaveTransactionRecord(lngContactID, Now, acAction.Start_Break, 0)
        Thread.Sleep(50)
        Assert.Equal("End Break", clstTransactions.AutoInsert(strCode))

        ' Times come from Now and can't be predicted, so the first six characters ("HH:mm" and its
        ' space) are dropped and the rest re-sorted. Auto clockings carry "Auto - Valid"; directly
        ' saved ones carry "Valid".
        Dim lstComments As List(Of String) = Clockings(lngContactID).ConvertAll(Function(s) s.Substring(6))
        lstComments.Sort()
        Assert.Equal(New String() {"End Break Auto - Valid ", "End Shift Auto - Valid ", "End Shift Valid ", "Start Break Valid ", "Start Shift Auto - Valid "}, lstComments)

        ' A contact's first clocking starts the shift and puts it on site; the newest on-site
        ' record is the one found, and a started job is ended.
        Dim lngFirstID As Long = NewContact(True, strCode)
        Assert.Equal("Start Shift", clstTransactions.AutoInsert(strCode))
        Dim lngOnSiteID As Long = clstContactOnSite.GetID(lngFirstID)
        Assert.NotEqual(0L, lngOnSiteID)
        ' This second record is inserted later but dated a day earlier. GetID still returns the
        ' first record, so the record is chosen by its date, not by insertion order.
        clstContactOnSite.Insert(Now.AddDays(-1), lngFirstID, True, True)
        Assert.Equal(lngOnSiteID, clstContactOnSite.GetID(lngFirstID))
        Thread.Sleep(50)
        ' A Start Job as the latest action makes the next scan an End Job.
        SaveTransactionRecord(lngFirstID, Now, acAction.Start_Job, 0)
        Thread.Sleep(50)
        Assert.Equal("End Job", clstTransactions.AutoInsert(strCode))
    End Sub

    <Theory>
    <InlineData("000000000", "Identification failed.")>
    <InlineData("BADSCAN", "Bad scan.")>
    <InlineData("-1", "Templates were not found.")>
    <InlineData("LICENSE_ERROR", "License error.")>
    <InlineData("987654321", "Identification failed.")>
    Public Sub EntranceRefusesWhatTheScannerDidNotIdentify(ByVal strResult As String, ByVal strComment As String)
        ' Starting at -1 proves that CheckEntry writes lngContactID even when it refuses entry.
        ' None of these scanner results identifies a contact, so each comes back as 0 with the
        ' refusal text from its InlineData.
        Dim lngContactID As Long = -1
        Assert.Equal(strComment, frmEntranceParent.CheckEntry(strResult, Now, lngContactID))
        Assert.Equal(0L, lngContactID)
    End Sub

    <Fact>
    Public Sub EntranceAdmitsAnActivePersonOnlyInsideTodaysWindow()
        ' 6 March 2024 is a Wednesday, so only the contacts' "Wed" columns apply to these entries.
        Dim dtWednesday As New Date(2024, 3, 6)
        Dim lngContactID As Long
        Dim lngInside As Long = NewContact(True)
        ' The window's date part is the day it was entered; its time of day counts.
        SetEntryWindow(lngInside, "Wed", "01/01/24 08:00:00", "01/01/24 17:00:00")
        Dim lngOtherDay As Long = NewContact(True)
        SetEntryWindow(lngOtherDay, "Mon", "01/01/24 08:00:00", "01/01/24 17:00:00")
        Dim lngUnset As Long = NewContact(True)
        SetEntryWindow(lngUnset, "Wed", "", "")
        Dim lngNoOptions As Long = NewContact(True)
        Dim lngInactive As Long = NewContact(False)
        SetEntryWindow(lngInactive, "Wed", "01/01/24 08:00:00", "01/01/24 17:00:00")

        ' Both ends of the window count as inside: exactly 08:00 and exactly 17:00 are valid. 7.99
        ' hours (07:59:24) and 17.01 hours (17:00:36) are refused.
        Assert.Equal("Valid entry.", frmEntranceParent.CheckEntry(CStr(lngInside), dtWednesday.AddHours(8), lngContactID))
        Assert.Equal(lngInside, lngContactID)
        Assert.Equal("Valid entry.", frmEntranceParent.CheckEntry(CStr(lngInside), dtWednesday.AddHours(17), lngContactID))
        Assert.Equal("Logged in outside defined time period.", frmEntranceParent.CheckEntry(CStr(lngInside), dtWednesday.AddHours(7.99), lngContactID))
        Assert.Equal("Logged in outside defined time period.", frmEntranceParent.CheckEntry(CStr(lngInside), dtWednesday.AddHours(17.01), lngContactID))
        ' A refusal for the time of day still reports the contact that was identified.
        Assert.Equal(lngInside, lngContactID)
        ' A window on another weekday, an empty window, and no tContactOptions row at all all give
        ' the same refusal.
        Assert.Equal("No time set for this person.", frmEntranceParent.CheckEntry(CStr(lngOtherDay), dtWednesday.AddHours(10), lngContactID))
        Assert.Equal("No time set for this person.", frmEntranceParent.CheckEntry(CStr(lngUnset), dtWednesday.AddHours(10), lngContactID))
        Assert.Equal("No time set for this person.", frmEntranceParent.CheckEntry(CStr(lngNoOptions), dtWednesday.AddHours(10), lngContactID))
        ' 10:00 falls inside this contact's window, so the refusal comes from its inactive flag
        ' alone, and its ID is still reported.
        Assert.Equal("Inactive person.", frmEntranceParent.CheckEntry(CStr(lngInactive), dtWednesday.AddHours(10), lngContactID))
        Assert.Equal(lngInactive, lngContactID)
    End Sub

    <Fact>
    Public Sub AValidEntryIsLoggedAndOpensTheDoorForItsDurationThenLocksIt()
        Dim lngContactID As Long = NewContact(True)
        ' A window from 00:00:00 to 23:59:59 on today's weekday makes the entry valid whenever the
        ' test runs.
        SetEntryWindow(lngContactID, m_strDays(Now.DayOfWeek), "01/01/24 00:00:00", "01/01/24 23:59:59")
        Dim lngDoorID As Long = New clsApplicationDatabaseFunctions().DigitalOutputCheck(1)
        ' Deleting first leaves exactly one timer row for the door's trigger, active and with a
        ' duration of 1.
        nonquerySQL("DELETE FROM tTriggerTimer WHERE (TriggerID = " & lngDoorID & ")")
        nonquerySQL("INSERT INTO tTriggerTimer (TriggerID, TriggerTimerDuration, TriggerTimerIsActive) VALUES (" & lngDoorID & ", 1, 1)")
        ' With RelayEnable set, Admit drives the relay board as well as logging the entry.
        clsAppConfigSettings.WriteSetting("RelayEnable", "True")

        ' The link is declared first, so its constructor has pointed the serial settings at the
        ' pseudo-terminal before the form is created.
        Using board As New RelayBoardLink, frm As New frmEntranceParent
            frm.Admit(CStr(lngContactID))
            ' 101 follows the pattern shown in the Relays test: 100 plus the channel switches a
            ' channel on, here channel 1.
            Assert.Equal(101, board.NextByte())
            ' While the door is open, its trigger has a tDigitalOutput row with TriggerState 1.
            Assert.Equal(1L, executescalarSQL("SELECT COUNT(*) FROM tDigitalOutput WHERE (TriggerID = " & lngDoorID & ") AND (TriggerState = 1)"))
            ' The door locks when the form's timer ticks.
            Dim tskLock As Task(Of Integer) = board.ReadByteAsync()
            Dim dtUntil As Date = Now.AddSeconds(10)
            While Not tskLock.IsCompleted AndAlso Now < dtUntil
                Application.DoEvents()
                Thread.Sleep(20)
            End While
            Assert.True(tskLock.IsCompleted, "the door was not locked")
            ' 111 is 110 plus channel 1, which switches the door's channel off.
            Assert.Equal(111, tskLock.Result)
        End Using
        ' After locking, no row for the door's trigger is left in state 1.
        Assert.Equal(0L, executescalarSQL("SELECT COUNT(*) FROM tDigitalOutput WHERE (TriggerID = " & lngDoorID & ") AND (TriggerState = 1)"))
        Dim lstLog As New List(Of String)
        ' Ordered by time, the log shows the entry, the opening and the locking in the order they
        ' happened.
        For Each drRow As DataRow In returnSQLDataset("SELECT EntranceLoggingComment FROM tEntranceLogging WHERE (ContactID = " & lngContactID & ") ORDER BY EntranceLoggingDateTime", "tEntranceLogging", "").Tables(0).Rows
            lstLog.Add(drRow(0).ToString)
        Next
        Assert.Equal(New String() {"Valid entry.", "Open door.", "Lock door."}, lstLog)
    End Sub

    <Fact>
    Public Sub RelaysSendsOneByteThatSwitchesAChannelOrAllOnAndOffAndFailsWithoutAPort()
        Using board As New RelayBoardLink
            Dim clsBoard As New clsSerialRelayBoard(board.strApp)
            clsBoard.Relays(clsSerialRelayBoard.Channels._3, clsSerialRelayBoard.Status._On)
            ' Each call sends one byte: 100 plus the channel for on and 110 plus the channel for
            ' off, with _All counting as channel 0. So channel 3 gives 103 and 113, and all
            ' channels give 100 and 110.
            Assert.Equal(103, board.NextByte())
            clsBoard.Relays(clsSerialRelayBoard.Channels._3, clsSerialRelayBoard.Status._Off)
            Assert.Equal(113, board.NextByte())
            clsBoard.Relays(clsSerialRelayBoard.Channels._All, clsSerialRelayBoard.Status._On)
            Assert.Equal(100, board.NextByte())
            clsBoard.Relays(clsSerialRelayBoard.Channels._All, clsSerialRelayBoard.Status._Off)
            Assert.Equal(110, board.NextByte())
        End Using
        ' A port that can't be opened sends nothing and says so.
        Assert.Equal(CInt(False), New clsSerialRelayBoard("/tmp/torsano-test-no-port").Relays(clsSerialRelayBoard.Channels._1, clsSerialRelayBoard.Status._On))
    End Sub

    <Fact>
    Public Sub CheckRelayboardAndThePowerCheckReadTheReplyOfABoardAndNotOfASilentPort()
        Using board As New RelayBoardLink
            Dim tskAnswer As Task = Task.Run(Sub()
                                                 ' The answering task replies 1 only if the first
                                                 ' byte it receives is 90. Any other byte, or none
                                                 ' within five seconds (-1), leaves it silent.
                                                 If board.NextByte() = 90 Then board.Answer(1)
                                             End Sub)
            Assert.True(New clsSerialRelayBoard(board.strApp).CheckRelayboard())
            ' Waiting here keeps the answering task's read from running on after the link's
            ' streams are disposed.
            tskAnswer.Wait()
        End Using
        Using silent As New RelayBoardLink
            ' With nobody answering, CheckRelayboard returns False rather than waiting
            ' indefinitely.
            Assert.False(New clsSerialRelayBoard(silent.strApp).CheckRelayboard())
        End Using
        ' The power check waits for a board that answers a moment later.
        Using board As New RelayBoardLink
            Dim tskAnswer As Task = Task.Run(Sub()
                                                 ' The reply comes 300 ms after byte 93 and is still
                                                 ' the value returned, so CheckPowerToRelayboard
                                                 ' waits at least that long and returns the byte it
                                                 ' reads.
                                                 If board.NextByte() = 93 Then Thread.Sleep(300) : board.Answer(120)
                                             End Sub)
            Assert.Equal(120, New clsSerialRelayBoard(board.strApp).CheckPowerToRelayboard())
            tskAnswer.Wait()
        End Using
    End Sub

    ''' <summary>
    ''' A pseudo-terminal pair made by socat: the program's serial port opens strApp; the test reads
    ''' and answers on the other end as the relay board would. The port settings are the defaults
    ''' the program writes at its first start.
    ''' </summary>
    Private Class RelayBoardLink
        Implements IDisposable

        ''' <summary>
        ''' A fresh GUID per link keeps concurrent links from sharing a path.
        ''' </summary>
        Friend ReadOnly strApp As String = "/tmp/torsano-test-app-" & Guid.NewGuid.ToString("N")
        ''' <summary>
        ''' Field initializers run in declaration order, so strApp is already set when the board's
        ''' path is derived from it.
        ''' </summary>
        Private ReadOnly m_strBoard As String = strApp.Replace("-app-", "-board-")
        Private ReadOnly m_prcSocat As Process
        Private ReadOnly m_fsBoard As FileStream
        ' Answers go through their own stream: Mono's read-write FileStream writes back the byte it
        ' last read before the answer.
        Private ReadOnly m_fsAnswer As FileStream

        Public Sub New()
            ' socat joins two pseudo-terminals and links them at the two paths. Raw mode with echo
            ' off passes each byte through unchanged and sends nothing back.
            m_prcSocat = Process.Start(New ProcessStartInfo("socat", "pty,raw,echo=0,link=" & m_strBoard & " pty,raw,echo=0,link=" & strApp) With {.UseShellExecute = False})
            ' The links appear asynchronously, so this waits up to 50 × 100 ms, five seconds, for
            ' both paths; if they never appear, opening them below throws.
            For i As Integer = 1 To 50
                If File.Exists(strApp) AndAlso File.Exists(m_strBoard) Then Exit For
                Thread.Sleep(100)
            Next
            ' A one-byte buffer keeps each byte moving through the stream as soon as it is read or
            ' written.
            m_fsBoard = New FileStream(m_strBoard, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite, 1)
            m_fsAnswer = New FileStream(m_strBoard, FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
            ' The program's serial code reads these globals. They stay set after the link is
            ' disposed.
            g_strSerialPortName = strApp
            g_strSerialBaudRate = "9600"
            g_strSerialDatabit = "8"
            g_strSerialStopBit = "1"
            g_strSerialHandshake = "None"
            g_strParity = "None"
        End Sub

        Friend Function ReadByteAsync() As Task(Of Integer)
            ' Running the blocking ReadByte on a task lets callers wait on it with a timeout or
            ' poll it.
            Return Task.Run(Function() m_fsBoard.ReadByte())
        End Function

        ''' <summary>
        ''' The next byte the board receives, or -1 when none comes within five seconds.
        ''' </summary>
        Friend Function NextByte() As Integer
            Dim tskRead As Task(Of Integer) = ReadByteAsync()
            ' Wait(5000) returns False on timeout, which becomes -1.
            Return If(tskRead.Wait(5000), tskRead.Result, -1)
        End Function

        Friend Sub Answer(ByVal bytReply As Byte)
            m_fsAnswer.WriteByte(bytReply)
            ' Flushing pushes the reply out at once, so the program reads it while it is still
            ' waiting.
            m_fsAnswer.Flush()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' socat is killed and awaited, ending the pseudo-terminal pair, before the two board
            ' streams are closed.
            m_prcSocat.Kill()
            m_prcSocat.WaitForExit()
            m_fsBoard.Dispose()
            m_fsAnswer.Dispose()
        End Sub

    End Class

End Class
