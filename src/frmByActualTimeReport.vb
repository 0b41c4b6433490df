' Lists the timesheets of contacts whose name contains the search text and whose shift started on
' the chosen day, and shows each start time as the matching Start Shift clock-in where one exists.
' Loading the form sets the date from the configured start of week and fills the grid. The search
' button, the hrs/mins checkbox and every explorer bar click refill it. Binding the grid raises
' its row event, which runs one transaction query per row through GetActualStartTime.
' CreateDataset builds a separate weekly breakdown of hours per contact from
' GetUserCodeBetweenDates, timesheet sums and leave totals.
Imports System.Data.SqlClient
Imports System.Data

Public Class frmByActualTimeReport

    Private FormParent As Form = Nothing
    Private frm As Form
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Keeps the calling form in FormParent once the designer controls exist.
    ''' </summary>
    Public Sub New(ByVal frm As Form)
        MyBase.New()
        InitializeComponent()
        FormParent = frm

    End Sub

    ''' <summary>
    ''' Returns active contacts whose "First Last" name contains txtName's text, as a table of Code
    ''' and "Last,First" Name ordered by Code. Single quotes in the search text are doubled so the
    ''' text stays inside the SQL literal. An empty search text gives '%%', which matches every
    ''' active contact.
    ''' </summary>
    Private Function GetUserCodeBetweenDates() As DataSet
        Dim db As New clsTimeAndattendanceSystem
        Dim dtStartDateTime As Date
        Dim dtEndBetweenDateTime As Date
        Dim dtEndDateTime As Date
        Dim dsUserCode As DataSet

        dtEndDateTime = dtDate.Value.AddDays(7)

        dtEndBetweenDateTime = Format(dtEndDateTime, "yyyy-MM-dd") & " " & db.ConfigurationGetDayStartTime
        dtEndDateTime = Format(dtDate.Value, "yyyy-MM-dd") & " " & Format(dtEndBetweenDateTime.AddSeconds(1), "HH:mm:ss")

        dtStartDateTime = dtEndDateTime
        Dim strSQL As String
        strSQL = "SELECT ContactCode AS Code, ContactLastName + N',' + ContactFirstName AS Name " & _
                 "FROM xContacts " & _
                 "WHERE(ContactIsActive = 1) AND " & _
                    "(xContacts.ContactFirstName + N' ' + xContacts.ContactLastName LIKE '%" & Replace(txtName.Text, "'", "''") & "%') " & _
                    "ORDER BY Code"


        dsUserCode = returnSQLDataset(strSQL, "xContacts", "")

        Return dsUserCode

    End Function
    ''' <summary>
    ''' Returns a DataSet with one table holding one row per contact from GetUserCodeBetweenDates.
    ''' Each row has that contact's summed hours over a window of about a week from the chosen date,
    ''' plus sick and annual leave for the same window.
    ''' </summary>
    Private Function CreateDataset()

        Dim ds As New DataSet

        Dim dtBreakdown As New DataTable
        Dim dcCode As DataColumn
        Dim dcContactName As DataColumn

        Dim dcNormal As DataColumn
        Dim dc1_5 As DataColumn
        Dim dc2 As DataColumn
        Dim dc2_5 As DataColumn
        Dim dcTotalHours As DataColumn
        Dim dcPayable As DataColumn
        Dim dcSick As DataColumn
        Dim dcAnnualLeave As DataColumn
        Dim dcDifference As DataColumn
        Dim dcAllowance As DataColumn
        Dim dcPayRate As DataColumn
        Dim dcDates As DataColumn
        Dim dcComments As DataColumn

        Dim db As clsTimeAndattendanceSystem
        Dim strSQL As String
        Dim strCode As String
        Dim dtStartDateTime As Date
        Dim dtEndBetweenDateTime As Date
        Dim dtEndDateTime As Date
        Dim dsUserCode As DataSet
        Dim dsTimesheet As DataSet
        Dim i As Integer, j As Integer

        Dim drBreakdownRow As DataRow
        Dim dblNormal As Double
        Dim dbl1_5 As Double
        Dim dbl2 As Double

        ' Columns "2.5", Allowance, Pay Rate, Dates and Comments are strings and are always filled
        ' with "". The hour columns are Double, so the "0.00" strings written later are converted
        ' on assignment.
        dcCode = New DataColumn("Code", Type.GetType("System.String"))
        dcContactName = New DataColumn("Name", Type.GetType("System.String"))
        dcNormal = New DataColumn("Normal Hours", Type.GetType("System.Double"))
        dc1_5 = New DataColumn("1.5", Type.GetType("System.Double"))
        dc2 = New DataColumn("2", Type.GetType("System.Double"))
        dc2_5 = New DataColumn("2.5", Type.GetType("System.String"))
        dcTotalHours = New DataColumn("Total Hours Worked", Type.GetType("System.Double"))
        dcPayable = New DataColumn("Payable Hours", Type.GetType("System.Double"))
        dc2_5 = New DataColumn("2.5", Type.GetType("System.String"))
        dcSick = New DataColumn("Sick", Type.GetType("System.Double"))
        dcAnnualLeave = New DataColumn("Annual Leave", Type.GetType("System.Double"))
        dcDifference = New DataColumn("Difference", Type.GetType("System.Double"))
        dcAllowance = New DataColumn("Allowance", Type.GetType("System.String"))
        dcPayRate = New DataColumn("Pay Rate", Type.GetType("System.String"))
        dcDates = New DataColumn("Dates", Type.GetType("System.String"))
        dcComments = New DataColumn("Comments", Type.GetType("System.String"))


        dtBreakdown.Columns.Add(dcCode)
        dtBreakdown.Columns.Add(dcContactName)
        dtBreakdown.Columns.Add(dcNormal)
        dtBreakdown.Columns.Add(dc1_5)
        dtBreakdown.Columns.Add(dc2)
        dtBreakdown.Columns.Add(dc2_5)
        dtBreakdown.Columns.Add(dcTotalHours)
        dtBreakdown.Columns.Add(dcPayable)
        dtBreakdown.Columns.Add(dcSick)
        dtBreakdown.Columns.Add(dcAnnualLeave)
        dtBreakdown.Columns.Add(dcDifference)
        dtBreakdown.Columns.Add(dcAllowance)
        dtBreakdown.Columns.Add(dcPayRate)
        dtBreakdown.Columns.Add(dcDates)
        dtBreakdown.Columns.Add(dcComments)

        db = New clsTimeAndattendanceSystem

        strCode = ""

        dblNormal = 0
        dbl1_5 = 0
        dbl2 = 0

        dsUserCode = GetUserCodeBetweenDates()
        ' Builds the window from the configured day start time. For example, with a start time of
        ' 06:00:00, dtEndBetweenDateTime is six days after the chosen date at 06:00:00, and the
        ' start is the chosen date at 06:00:01. Overlapping week boundaries are avoided because
        ' the start is one second later.
        dtEndDateTime = dtDate.Value.AddDays(6)
        dtEndBetweenDateTime = Format(dtEndDateTime, "yyyy-MM-dd") & " " & db.ConfigurationGetDayStartTime
        dtEndDateTime = Format(dtDate.Value, "yyyy-MM-dd") & " " & Format(dtEndBetweenDateTime.AddSeconds(1), "HH:mm:ss")
        dtStartDateTime = dtEndDateTime


        ' One timesheet query per contact, limited to shifts that start inside the window. The
        ' contact code goes into a LIKE with its quotes doubled, so a code without wildcard
        ' characters matches only itself.
        For i = 0 To dsUserCode.Tables(0).Rows.Count - 1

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
                        "tTimeSheet.TimeSheetID, " & _
                         " tTimeSheet.TimeSheetOtherTime AS Other, " & _
                        "tTimeSheet.TimeSheetOverTime AS OT " & _
                    "FROM xContacts INNER JOIN " & _
                        "tTimeSheet ON xContacts.ContactID = tTimeSheet.ContactID " & _
                    "WHERE (tTimeSheet.TimeSheetStartTime BETWEEN CONVERT(DATETIME, '" & _
                            Format(dtStartDateTime, "yyyy-MM-dd HH:mm:ss") & "', 102) AND CONVERT(DATETIME, '" & _
                            Format(dtEndBetweenDateTime, "yyyy-MM-dd HH:mm:ss") & "', 102)) AND " & _
                        "(xContacts.ContactCode LIKE '" & CStr(dsUserCode.Tables(0).Rows(i).Item("Code")).Replace("'", "''") & "') " & _
                    "ORDER BY tTimeSheet.TimeSheetStartTime"

            dsTimesheet = returnSQLDataset(strSQL, "TimeSheets", "")

            ' The totals are reset for each contact so that no minutes carry over from the
            ' previous one.
            dblNormal = 0
            dbl1_5 = 0
            dbl2 = 0


            For j = 0 To dsTimesheet.Tables(0).Rows.Count - 1


                ' Shift total, one-and-a-half and double time are summed as minutes. The divisions
                ' by 60 below turn them into hours.
                dblNormal = dblNormal + dsTimesheet.Tables(0).Rows(j).Item("Normal")
                dbl1_5 = dbl1_5 + dsTimesheet.Tables(0).Rows(j).Item("Half")
                dbl2 = dbl2 + dsTimesheet.Tables(0).Rows(j).Item("Two")

            Next
            drBreakdownRow = dtBreakdown.NewRow

            strCode = dsUserCode.Tables(0).Rows(i).Item("Code")

            drBreakdownRow.Item("Code") = strCode
            drBreakdownRow.Item("Name") = dsUserCode.Tables(0).Rows(i).Item("Name")
            ' A contact for whom CheckSalary is true gets their normal week hours and zeros in the
            ' other hour columns. Difference is left empty for that contact.
            If db.CheckSalary(strCode) = True Then

                drBreakdownRow.Item("Normal Hours") = db.GetNormalWeekHours(strCode)
                drBreakdownRow.Item("1.5") = "0.00"
                drBreakdownRow.Item("2") = "0.00"
                drBreakdownRow.Item("Total Hours Worked") = "0.00"
                drBreakdownRow.Item("Payable Hours") = "0.00"
            Else
                ' FormatNumber rounds to two decimals and returns text, which is converted back to
                ' Double. For example, 2430 normal, 90 time-and-a-half and 60 double-time minutes
                ' give 40.5, 1.5 and 1. The total worked is then 43 and payable is 40.5 + 2.25 + 2
                ' = 44.75.
                dblNormal = FormatNumber(dblNormal / 60, 2)
                dbl1_5 = FormatNumber(dbl1_5 / 60, 2)
                dbl2 = FormatNumber(dbl2 / 60, 2)

                drBreakdownRow.Item("Normal Hours") = dblNormal
                drBreakdownRow.Item("1.5") = dbl1_5
                drBreakdownRow.Item("2") = dbl2
                drBreakdownRow.Item("Total Hours Worked") = FormatNumber((dblNormal + dbl1_5 + dbl2), 2)
                drBreakdownRow.Item("Payable Hours") = FormatNumber(((dblNormal) + (1.5 * dbl1_5) + (2 * dbl2)), 2)

                ' Worked hours minus the contact's normal week hours. In the example above, with
                ' 40 normal hours, the difference is 3.
                drBreakdownRow.Item("Difference") = FormatNumber(((dblNormal + dbl1_5 + dbl2) - db.GetNormalWeekHours(dsUserCode.Tables(0).Rows(i).Item("Code"))), 2)
            End If

            drBreakdownRow.Item("2.5") = ""
            ' Leave uses the same start and end instants as the timesheet query, so both cover the
            ' same period.
            drBreakdownRow.Item("Sick") = clstLeave.SickLeave(strCode, dtStartDateTime, dtEndBetweenDateTime)
            drBreakdownRow.Item("Annual Leave") = clstLeave.AnnualLeave(strCode, dtStartDateTime, dtEndBetweenDateTime)
            drBreakdownRow.Item("Allowance") = ""
            drBreakdownRow.Item("Pay Rate") = ""
            drBreakdownRow.Item("Dates") = ""
            drBreakdownRow.Item("Comments") = ""

            dtBreakdown.Rows.Add(drBreakdownRow)

        Next


        ds.Tables.Add(dtBreakdown)

        Return ds

    End Function

    ''' <summary>
    ''' Fills the grid with timesheets whose start falls on the chosen calendar day, from 00:00:00
    ''' to 23:59:59. The contact's "Last, First" name must contain txtName's text, which is passed
    ''' as a parameter, so no quote doubling is needed. This matches on a different name order than
    ''' GetUserCodeBetweenDates.
    ''' </summary>
    Private Sub PopulateDataGrid()

        Dim ds As New DataSet

        Dim strSQL As String
        Dim sqlconn As SqlConnection
        Dim Sqlcmd As SqlCommand
        Dim sdaSales As SqlDataAdapter

        strSQL = "SELECT xContacts.ContactID, " & _
                    "xContacts.ContactLastName + N', ' + xContacts.ContactFirstName AS Name, " & _
                    "tTimeSheet.TimeSheetStartTime, " & _
                    "tTimeSheet.TimeSheetEndTime " & _
                "FROM tTimeSheet INNER JOIN " & _
                    "xContacts ON tTimeSheet.ContactID = xContacts.ContactID " & _
                "WHERE (xContacts.ContactLastName + N', ' + xContacts.ContactFirstName LIKE @Name) AND " & _
                    "(tTimeSheet.TimeSheetStartTime BETWEEN CONVERT(DATETIME, '" & Format(dtDate.Value, "yyyy-MM-dd") & " 00:00:00', 102) AND CONVERT(DATETIME, '" & Format(dtDate.Value, "yyyy-MM-dd") & " 23:59:59', 102)) " & _
                "ORDER BY Name"

        ' The Finally block disposes the connection even if the fill throws. The exception still
        ' reaches the caller, which is the ItemClick handler's catch when called from there.
        sqlconn = New SqlConnection(gConnectionString)

        Try

            Sqlcmd = New SqlCommand(strSQL, sqlconn)

            sqlconn.Open()

            Sqlcmd.Parameters.AddWithValue("@Name", "%" & txtName.Text & "%").Value = "%" & txtName.Text & "%"
            sdaSales = New SqlDataAdapter(Sqlcmd)

            sdaSales.Fill(ds, "tTimeSheet")

            sqlconn.Close()

        Finally

            If Not sqlconn Is Nothing Then
                sqlconn.Dispose()
            End If
        End Try

        ' Binding raises InitializeLayout and then InitializeRow for each row, so start times are
        ' replaced during this call.
        dg.DataSource = ds
        dg.DataBind()

    End Sub


    ''' <summary>
    ''' Looks up columns by the names PopulateDataGrid's query returns. Renaming ContactID, Name,
    ''' TimeSheetStartTime or TimeSheetEndTime in that SQL makes these lookups fail.
    ''' </summary>
    Private Sub dg_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dg.InitializeLayout

        dg.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1Etched
        e.Layout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Free
        e.Layout.Bands(0).AutoPreviewEnabled = True
        dg.DisplayLayout.Bands(0).Columns("ContactID").Hidden = True
        dg.DisplayLayout.Bands(0).Columns("Name").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
        dg.DisplayLayout.Bands(0).Columns("Name").Width = 300
        dg.DisplayLayout.Bands(0).Columns("TimeSheetStartTime").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        dg.DisplayLayout.Bands(0).Columns("TimeSheetStartTime").Format = "dd/MM/yyyy  HH:mm:ss"
        dg.DisplayLayout.Bands(0).Columns("TimeSheetStartTime").Header.Caption = "Start Time"
        dg.DisplayLayout.Bands(0).Columns("TimeSheetStartTime").Width = 300
        dg.DisplayLayout.Bands(0).Columns("TimeSheetEndTime").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        dg.DisplayLayout.Bands(0).Columns("TimeSheetEndTime").Format = "dd/MM/yyyy  HH:mm:ss"
        dg.DisplayLayout.Bands(0).Columns("TimeSheetEndTime").Header.Caption = "End Time"
        dg.DisplayLayout.Bands(0).Columns("TimeSheetEndTime").Width = 300

    End Sub

    ''' <summary>
    ''' Swaps the stored start time for the actual clock-in when GetActualStartTime finds one.
    ''' Otherwise the timesheet value stays. Each row costs one database round trip.
    ''' </summary>
    Private Sub dg_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles dg.InitializeRow

        Dim dt As Date
        Dim lngContactID As Long

        dt = e.Row.Cells("TimeSheetStartTime").Value
        lngContactID = e.Row.Cells("ContactID").Value

        If GetActualStartTime(lngContactID, dt) = True Then
            e.Row.Cells("TimeSheetStartTime").Value = dt
        End If


    End Sub

    Private Sub dg_InitializePrint(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelablePrintEventArgs) Handles dg.InitializePrint
        SetupPrint(e)
    End Sub
    ''' <summary>
    ''' Print layout for the grid: fitted to one page wide, landscape, with a bold 20-point centred
    ''' title.
    ''' </summary>
    Private Sub SetupPrint(ByVal e As Infragistics.Win.UltraWinGrid.CancelablePrintEventArgs)
        'set the extent to override the print document bounds
        'in this case this is set so the columns can fit across
        'one printed page
        Try
            Dim index As Integer = 0
            e.DefaultLogicalPageLayoutInfo.FitWidthToPages = 1
            e.PrintDocument.PrinterSettings.PrintRange = System.Drawing.Printing.PrintRange.AllPages
        Catch
            ' If the fit-to-width setting throws, all pages are still selected for printing.
            e.PrintDocument.PrinterSettings.PrintRange = System.Drawing.Printing.PrintRange.AllPages
        End Try

        e.PrintDocument.DefaultPageSettings.Landscape = True
        e.DefaultLogicalPageLayoutInfo.PageHeader = "By Actual Time View"
        e.DefaultLogicalPageLayoutInfo.PageHeaderHeight = 40
        e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.FontData.SizeInPoints = 20
    End Sub

    ''' <summary>
    ''' Searches for Start Shift transactions of the contact within six hours either side of dt. For
    ''' example, a stored start of 08:00:00 searches from 02:00:00 to 14:00:00. dt is ByRef and is
    ''' overwritten with each row read. With several matches, the last row wins, and without an
    ''' ORDER BY that row's order is up to the server. The function returns True when a value was
    ''' taken.
    ''' </summary>
    Private Function GetActualStartTime(ByVal lngContactID As Long, ByRef dt As Date) As Boolean

        Dim strSQL As String
        Dim sqlConn As SqlConnection
        Dim sqlCMD As SqlCommand
        Dim sqlReader As SqlDataReader
        Dim bolRecordFound As Boolean

        bolRecordFound = False

        strSQL = "SELECT tTransactions.TransactionDateTime " & _
             "FROM tTransactions INNER JOIN " & _
                 "tTransactionTypes ON tTransactions.TransactionTypeID = tTransactionTypes.TransactionTypeID " & _
             "WHERE (tTransactions.TransactionDateTime BETWEEN CONVERT(DATETIME, '" & Format(dt.AddHours(-6), "yyyy-MM-dd HH:mm:ss") & "', 102) AND CONVERT(DATETIME, '" & Format(dt.AddHours(6), "yyyy-MM-dd HH:mm:ss") & "', 102)) AND " & _
                 "(tTransactionTypes.TransactionTypeDescription = 'Start Shift') AND " & _
                 "(tTransactions.ContactID = @ContactID)"

        sqlConn = New SqlConnection(gConnectionString)

        Try

            sqlCMD = New SqlCommand(strSQL, sqlConn)

            sqlConn.Open()

            ' The contact id is a parameter, while the time bounds are formatted into the SQL
            ' text.
            sqlCMD.Parameters.AddWithValue("@ContactID", lngContactID).Value = lngContactID

            sqlReader = sqlCMD.ExecuteReader

            While sqlReader.Read

                If sqlReader(0) Is DBNull.Value Then
                    bolRecordFound = False
                Else
                    dt = sqlReader(0)
                    bolRecordFound = True
                End If

            End While

            sqlReader.Close()
            sqlConn.Close()


        Finally

            If Not sqlConn Is Nothing Then
                sqlConn.Dispose()
            End If
        End Try

        Return bolRecordFound

    End Function
    Private Sub frmByActualTimeReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim db As New clsTimeAndattendanceSystem
        Dim intWeekDay As Integer

        ' CheckStartOfWeekDay gives a day offset added to the current time. The date picker then
        ' drives both the grid query and the weekly window.
        intWeekDay = db.CheckStartOfWeekDay
        dtDate.Value = Now.AddDays(intWeekDay)

        Call PopulateDataGrid()

        ' The designer made no Send To item to hide: a missing item is passed over.
        On Error Resume Next
        ' Administrators keep every item. User and Viewer lose the Send To item.
        Select Case gPermission

            Case "Administrator"

            Case "User"

                UltraExplorerBar1.Groups(0).Items("Send To").Visible = False

            Case "Viewer"

                UltraExplorerBar1.Groups(0).Items("Send To").Visible = False
        End Select

    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Call PopulateDataGrid()
    End Sub

    ''' <summary>
    ''' Print opens the preview, and Excel asks for a file name and exports the grid. Any other key
    ''' only reloads the grid.
    ''' </summary>
    Private Sub UltraExplorerBar1_ItemClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick

        ' Created on every click, though neither case below reads it.
        Dim myMYOB As New clsMYOBInterface(True, gConnectionString)
        Dim strMsg As String = ""
        Dim strFileName As String
        Try
            Select Case e.Item.Key


                Case "Print"
                    UltraPrintPreviewDialog1.ShowDialog(Me)

                Case "Excel"
                    'Export the data Grid to Excel
                    SaveFileDialog1.Filter = "xls files (*.xls)|*.xls|All files (*.*)|*.*"
                    SaveFileDialog1.FilterIndex = 1
                    SaveFileDialog1.RestoreDirectory = True

                    ' A cancelled dialog exports nothing.
                    If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                        strFileName = SaveFileDialog1.FileName
                        ExportToExcel(strFileName)
                    End If


            End Select
            ' Every item click reloads the grid, including one where the save dialog was
            ' cancelled. Any exception from printing, exporting or reloading is caught here, and
            ' its message is shown.
            Call PopulateDataGrid()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Changes only the checkbox label to name the chosen unit, then refills the grid.
    ''' </summary>
    Private Sub chkViewHrMin_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkViewHrMin.CheckedChanged
        If chkViewHrMin.Checked = True Then
            chkViewHrMin.Text = "View (hrs:mins)"
        Else
            chkViewHrMin.Text = "View (hrs)"
        End If
        Call PopulateDataGrid()
    End Sub

    Private Sub ExportToExcel(ByVal strFileName As String)
        Dim strFile As String = strFileName
        Try
            ' An IOException, such as the file being open elsewhere, ends the export with its
            ' message shown. Any other failure is shown in full.
            UltraGridExcelExporter1.Export(dg, strFile)
        Catch ex As System.IO.IOException
            If ex.Message.Contains("it is being used by another process.") Then
            End If
            MsgBox(ex.Message)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the preview at 100 * 0.01 = 1.0, which is full size, with the document and window
    ''' titled Preview. Any failure while setting these is ignored, so the preview still opens.
    ''' </summary>
    Private Sub UltraPrintPreviewDialog1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UltraPrintPreviewDialog1.Load
        Try
            UltraPrintPreviewDialog1.PreviewSettings.Zoom = Int32.Parse(100) * 0.01
            UltraPrintPreviewDialog1.Document.DocumentName = "Preview"
            UltraPrintPreviewDialog1.Text = "Preview"
        Catch

        End Try

    End Sub
End Class
