' Reports the hours booked against each job over a date range, for either carbon steel or
' stainless steel jobs. On load the form sets the from-date, fills the job-type combo and builds
' the grid. Search, the hours checkbox and explorer bar clicks rebuild the grid. PopulateDataGrid
' finds the jobs, FormattedDataset turns them into a Jobs table holding a summed total per job,
' and the grid's InitializeRow handler recomputes each total in hours for display. Printing and
' Excel export both work from the grid as it is bound.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinExplorerBar
Imports System.Data.SqlClient
Public Class frmByJobsReport

    Private FormParent As Windows.Forms.Form = Nothing
    Private frm As System.Windows.Forms.Form

    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Keeps the passed form in FormParent; the parameterless constructor leaves it Nothing.
    ''' </summary>
    Public Sub New(ByVal frm As System.Windows.Forms.Form)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.FormParent = frm
    End Sub


    ''' <summary>
    ''' Builds a one-column table holding two fixed department names and binds it so that the same
    ''' text serves as both display and value.
    ''' </summary>
    Private Sub PopulateCombo()
        Dim ds As DataSet
        Dim dtb As DataTable
        Dim col As DataColumn
        Dim row As DataRow
        ds = New DataSet
        dtb = New DataTable

        col = New DataColumn("Department", Type.GetType("System.String"))
        dtb.Columns.Add(col)

        row = dtb.NewRow()
        row("Department") = "Carbon Steel"
        dtb.Rows.Add(row)

        row = dtb.NewRow()
        row("Department") = "Stainless Steel"
        dtb.Rows.Add(row)

        ds.Tables.Add(dtb)

        cmbJobType.DataSource = ds
        cmbJobType.DisplayMember = "Department"
        cmbJobType.ValueMember = "Department"

        ' Selecting Carbon Steel here matters because PopulateDataGrid maps any value other than
        ' exactly "Carbon Steel" to the SS suffix.
        cmbJobType.Value = "Carbon Steel"

    End Sub

    ''' <summary>
    ''' Sums JobTimeSheetTotal over every timesheet row of one job whose start falls on any day from
    ''' dtFrom to dtTo inclusive, and returns 0.0 when no row matches. FormattedDataset calls it
    ''' once per job, and dg_InitializeRow calls it again for each grid row.
    ''' </summary>
    Private Function GetJobTotalWithinPeriod(ByVal lngJobID As Long, ByVal dtFrom As Date, ByVal dtTo As Date) As Double
        Dim dbCurrentTotal As Double
        Dim dbRow As Integer
        Dim bIsAdmin, bIsAdmin1 As Boolean
        Dim ds As DataSet
        Dim strSQL As String

        dbCurrentTotal = 0.0
        bIsAdmin = False
        bIsAdmin1 = False

        ' Any error, including a null total, is passed on to the caller.
        Try

            ' Only the date part of each bound is kept, and the range runs from 00:00:00 on the
            ' first day to 23:59:59 on the last. An entry starting at 23:30 on the last day is
            ' counted, but one starting at 00:00 the next day is not.
            strSQL = "SELECT JobTimeSheetID, JobID, JobTimeSheetStart, JobTimeSheetEnd, JobTimeSheetIsActive, " _
                     & "JobTimeSheetComment, JobTimeSheetBreak, JobTimeSheetTotal, TimeSheetID " _
                     & "FROM tJobTimeSheet " _
                     & " WHERE(JobID = " & lngJobID & ") AND (JobTimeSheetStart BETWEEN " _
                     & "CONVERT(DATETIME, '" & Format(dtFrom, "yyyy-MM-dd") & " 00:00:00', 102) AND CONVERT(DATETIME, '" & Format(dtTo, "yyyy-MM-dd") & " 23:59:59', 102))"


            ds = SQLHelper.ExecuteDataset(gConnectionString, CommandType.Text, strSQL, Nothing)
            For dbRow = 0 To ds.Tables(0).Rows.Count - 1

                dbCurrentTotal += ds.Tables(0).Rows(dbRow).Item("JobTimeSheetTotal")

            Next


        Catch ex As Exception
            Throw
        End Try

        Return dbCurrentTotal
    End Function

    ''' <summary>
    ''' Copies each job row into a new "Jobs" table with five columns, adding the job's summed total
    ''' for the period taken from the form's date pickers. If any error occurs, a message box is
    ''' shown and dsReport is returned. If the error came before the table was added, dsReport holds
    ''' no table at all.
    ''' </summary>
    Private Function FormattedDataset(ByVal dsJobs As DataSet) As DataSet
        Dim dsReport As DataSet = New DataSet()
        Try
            Dim dbParentTable As DataTable = New DataTable("Jobs")
            Dim dtcJobIDColumn As DataColumn = New DataColumn("JobID", Type.GetType("System.Decimal"))
            Dim dtcNumberColumn As DataColumn = New DataColumn("Number", Type.GetType("System.String"))
            Dim dtcDescriptionColumn As DataColumn = New DataColumn("Description", Type.GetType("System.String"))
            Dim dtcCompleteDateColumn As DataColumn = New DataColumn("Complete Date", Type.GetType("System.String"))
            Dim dtcJobTotalColumn As DataColumn = New DataColumn("JobTotal", Type.GetType("System.Decimal"))
            Dim dbRowParent As DataRow
            Dim count As Integer
            Dim dbTotal As Double
            dbParentTable.Columns.Add(dtcJobIDColumn)
            dbParentTable.Columns.Add(dtcNumberColumn)
            dbParentTable.Columns.Add(dtcDescriptionColumn)
            dbParentTable.Columns.Add(dtcCompleteDateColumn)
            dbParentTable.Columns.Add(dtcJobTotalColumn)
            For count = 0 To dsJobs.Tables(0).Rows.Count - 1
                dbRowParent = dbParentTable.NewRow()
                dbRowParent("JobID") = dsJobs.Tables(0).Rows(count).Item("JobID")
                dbRowParent("Number") = dsJobs.Tables(0).Rows(count).Item("JobNumber")
                dbRowParent("Description") = dsJobs.Tables(0).Rows(count).Item("JobDescription")
                ' JobIsComplete is used directly as a Boolean, so a null value there throws and
                ' ends the whole build. Incomplete jobs keep a null Complete Date.
                If dsJobs.Tables(0).Rows(count).Item("JobIsComplete") Then
                    ' The date is stored already formatted as a dd/MM/yyyy string, because the
                    ' column is typed String.
                    dbRowParent("Complete Date") = Format(dsJobs.Tables(0).Rows(count).Item("JobCompeteDate"), "dd/MM/yyyy")
                End If

                ' Reads dtFrom and dtTo from the form rather than from parameters, so the totals
                ' use the same range that PopulateDataGrid used to select the jobs.
                dbTotal = GetJobTotalWithinPeriod(dsJobs.Tables(0).Rows(count).Item("JobID"), dtFrom.Value, dtTo.Value)
                dbRowParent("JobTotal") = dbTotal

                dbParentTable.Rows.Add(dbRowParent)
            Next
            dsReport.Tables.Add(dbParentTable)
        Catch e As Exception
            MsgBox(e.ToString())
        End Try
        Return dsReport
    End Function

    ''' <summary>
    ''' Selects each job that has at least one timesheet entry starting in the range. GROUP BY over
    ''' the job columns gives one row per job. HAVING keeps only job numbers ending in the suffix,
    ''' so "J100-CS" matches CS but "CS-100" does not. Errors are shown in a message box, and the
    ''' grid then keeps its previous data source.
    ''' </summary>
    Private Sub PopulateDataGrid()
        Dim ds, ds1, dsFormattedOutput As DataSet
        Dim dsReport As DataSet = New DataSet()
        Dim strSQL As String
        Dim strJobType As String

        Try


            If cmbJobType.Value = "Carbon Steel" Then
                strJobType = "CS"
            Else
                strJobType = "SS"
            End If

            strSQL = "SELECT tJobs.JobID, tJobs.JobNumber, tJobs.JobDescription, tJobs.JobIsComplete, tJobs.JobCompeteDate " _
                       & "FROM tJobTimeSheet " _
                       & "INNER JOIN tJobs ON tJobTimeSheet.JobID = tJobs.JobID " _
                       & "WHERE (tJobTimeSheet.JobTimeSheetStart BETWEEN CONVERT(DATETIME, '" & Format(dtFrom.Value, "yyyy-MM-dd") & " 00:00:00', 102) AND CONVERT(DATETIME, '" & Format(dtTo.Value, "yyyy-MM-dd") & " 23:59:59', 102)) " _
                       & "GROUP BY tJobs.JobID, tJobs.JobNumber, tJobs.JobDescription, tJobs.JobIsComplete, tJobs.JobCompeteDate " _
                       & "HAVING (tJobs.JobNumber LIKE '%" & strJobType & "') ORDER BY tJobs.JobNumber"


            ds = mdlGeneralMethods.returnSQLDataset(strSQL, "Job", "")

            dsFormattedOutput = FormattedDataset(ds)


            ' Setting the data source raises dg_InitializeLayout, and binding raises
            ' dg_InitializeRow for each row, which rewrites JobTotal.
            dg.DataSource = dsFormattedOutput
            dg.DataBind()

            'Set Next and Previous buttons as per number of rows
            UcGridNavigation921.MyGrid = dg
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Sets captions, widths and alignment by column key. An indexer with an unknown key throws, so
    ''' a column renamed in FormattedDataset must be renamed here too.
    ''' </summary>
    Private Sub dg_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dg.InitializeLayout

        dg.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1Etched
        e.Layout.Override.RowSizing = RowSizing.AutoFixed
        e.Layout.Bands(0).AutoPreviewEnabled = True
        ' These keys must match the column names created in FormattedDataset.
        dg.DisplayLayout.Bands(0).Columns("Number").Header.Caption = "Job Number"
        dg.DisplayLayout.Bands(0).Columns("Number").Width = 200
        dg.DisplayLayout.Bands(0).Columns("Description").Header.Caption = "Description"
        dg.DisplayLayout.Bands(0).Columns("Description").Width = 400
        dg.DisplayLayout.Bands(0).Columns("Complete Date").Header.Caption = "Complete Date"
        dg.DisplayLayout.Bands(0).Columns("Complete Date").Width = 120
        ' The column already holds text formatted in FormattedDataset, so this display format sits
        ' on top of that string.
        dg.DisplayLayout.Bands(0).Columns("Complete Date").Format = "dd/MM/yyyy"
        dg.DisplayLayout.Bands(0).Columns("JobTotal").Header.Caption = "Total (hrs)"
        dg.DisplayLayout.Bands(0).Columns("JobTotal").Width = 120
        dg.DisplayLayout.Bands(0).Columns("JobTotal").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

    End Sub

    Private Sub dg_InitializePrint(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelablePrintEventArgs) Handles dg.InitializePrint

        SetupPrint(e)


    End Sub

    ''' <summary>
    ''' Fits the grid width to one page and prints every page in landscape under a bold, centred
    ''' 20-point "By Job Report" header.
    ''' </summary>
    Private Sub SetupPrint(ByVal e As Infragistics.Win.UltraWinGrid.CancelablePrintEventArgs)

        Try
            Dim rowsPerPage As Integer = 0
            e.DefaultLogicalPageLayoutInfo.FitWidthToPages = 1
            e.PrintDocument.PrinterSettings.PrintRange = Printing.PrintRange.AllPages


        Catch
            ' Well, let's just print all the rows.
            e.PrintDocument.PrinterSettings.PrintRange = Printing.PrintRange.AllPages

        End Try
        ' When g_strDefaultPrinter holds "_", the document's printer name is left as it was.
        If g_strDefaultPrinter <> "_" Then
            e.PrintDocument.PrinterSettings.PrinterName = g_strDefaultPrinter
        End If
        e.PrintDocument.DefaultPageSettings.Landscape = True
        e.DefaultLogicalPageLayoutInfo.PageHeader = "By Job Report"
        e.DefaultLogicalPageLayoutInfo.PageHeaderHeight = 40
        e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.FontData.SizeInPoints = 20

    End Sub

    Private Sub dg_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles dg.InitializeRow
        Dim tAtt As New clsTimeAndattendanceSystem
        Dim strTotal As String
        ' Errors are swallowed for each row, so a failing query leaves that row showing the raw
        ' sum stored by FormattedDataset.
        Try
            Select Case e.Row.Band.Index

                Case 0
                    ' JobTimeSheetTotal is treated as minutes, so the sum is divided by 60 and
                    ' rounded to two places. This replaces the raw minute sum stored by
                    ' FormattedDataset. For example, 150 minutes gives 2.5 and 120 minutes gives 2,
                    ' which becomes "2.00".
                    strTotal = Math.Round(GetJobTotalWithinPeriod(e.Row.Cells("JobID").Value, dtFrom.Value, dtTo.Value) / 60, 2)
                    ' The padding only affects the string; FormatNumber then formats the value to
                    ' two decimal places anyway.
                    If InStr(strTotal, ".") <= 0 Then
                        strTotal = strTotal & ".00"
                    End If
                    e.Row.Cells("JobTotal").Value = FormatNumber(CDec(strTotal), 2)
                Case 1
                    ' When the box is checked, the minutes value is passed to FormatHoursMinutes.
                    ' Otherwise it is turned into hours the same way as in band 0, stored as text
                    ' in JobTimeSheetTotal and as a Decimal in ContactTotal.
                    If chkViewHrMin.Checked = True Then
                        e.Row.Cells("JobTimeSheetTotal").Value = tAtt.FormatHoursMinutes(e.Row.Cells("JobTimeSheetTotal").Value)
                    Else
                        strTotal = Math.Round(e.Row.Cells("JobTimeSheetTotal").Value / 60, 2)

                        If InStr(strTotal, ".") <= 0 Then
                            strTotal = strTotal & ".00"
                        End If
                        e.Row.Cells("JobTimeSheetTotal").Value = strTotal
                        e.Row.Cells("ContactTotal").Value = CDec(strTotal)
                    End If

            End Select

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Hides and unchecks chkViewHrMin, then moves dtFrom from the current time by the day offset
    ''' that CheckStartOfWeekDay returns. dtTo keeps its designer value.
    ''' </summary>
    Private Sub frmByJobsReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim tAtt As New clsTimeAndattendanceSystem
        Dim indexParent As Integer

        chkViewHrMin.Checked = False
        chkViewHrMin.Visible = False

        indexParent = tAtt.CheckStartOfWeekDay

        dtFrom.Value = Now.AddDays(indexParent)

        ' The combo must be filled before PopulateDataGrid runs, so that the first load filters to
        ' Carbon Steel jobs.
        PopulateCombo()

        PopulateDataGrid()

        Select Case gPermission
            Case "Administrator"


            Case "User"

            Case "Viewer"

        End Select


    End Sub

    ''' <summary>
    ''' Rebuilds the grid using the job type and dates currently selected.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        PopulateDataGrid()
    End Sub

    ''' <summary>
    ''' Handles the explorer bar keys: Edit stores the active row's JobTimeSheetID in
    ''' gJobTimeSheetID and opens frmByJobEdit modally, Print opens the preview and Excel exports to
    ''' a chosen file. Any exception is swallowed, and it also skips the grid rebuild.
    ''' </summary>
    Private Sub UltraExplorerBar1_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick

        Dim Filepath As String
        Try

            Select Case e.Item.Key

                Case "Edit"

                    gJobTimeSheetID = dg.ActiveRow.Cells("JobTimeSheetID").Value
                    Dim frm As New frmByJobEdit
                    frm.ShowDialog()

                Case "Print"
                    UltraPrintPreviewDialog1.ShowDialog(Me)

                Case "Excel"
                    SaveFileDialog1.Filter = "xls files (*.xls)|*.xls|All files (*.*)|*.*"
                    SaveFileDialog1.FilterIndex = 1
                    SaveFileDialog1.RestoreDirectory = True
                    If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                        Filepath = SaveFileDialog1.FileName
                        ExportToExcel(Filepath)
                    End If

            End Select
            ' Runs after every key that doesn't throw, including unrecognised ones, so edits made
            ' in frmByJobEdit show up in the rebuilt grid.
            PopulateDataGrid()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Updates the caption, then rebuilds the grid so that dg_InitializeRow formats the totals
    ''' again for the new setting.
    ''' </summary>
    Private Sub chkViewHrMin_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkViewHrMin.CheckedChanged
        If chkViewHrMin.Checked = True Then
            chkViewHrMin.Text = "View (hrs:mins)"
        Else
            chkViewHrMin.Text = "View (hrs)"
        End If
        PopulateDataGrid()
    End Sub

    ''' <summary>
    ''' Exports the grid as it is bound, so the file holds the hour totals written by
    ''' dg_InitializeRow rather than the raw sums.
    ''' </summary>
    Private Sub ExportToExcel(ByVal strFileName As String)

        Dim FilePath As String = strFileName

        Try
            ' Export to the specified file path.
            UltraGridExcelExporter1.Export(Me.dg, FilePath)

        Catch ioEx As System.IO.IOException
            ' Every IOException, a file open in another program among them, reaches a message box.
            If ioEx.Message.Contains("it is being used by another process.") = True Then
            End If
            MsgBox(ioEx.ToString())
        Catch ex As System.Exception
            ' An error occured while exporting the file.
            MsgBox(ex.ToString())
        End Try

    End Sub


    Private Sub UltraPrintPreviewDialog1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UltraPrintPreviewDialog1.Load
        Try


            ' Int32.Parse(100) yields 100, so Zoom is set to 1.0, or full size. Any error while
            ' setting up the preview is ignored.
            UltraPrintPreviewDialog1.PreviewSettings.Zoom = Int32.Parse(100) * 0.01

            UltraPrintPreviewDialog1.Document.DocumentName = "Preview"
            UltraPrintPreviewDialog1.Text = "Preview"

        Catch
        End Try


    End Sub
End Class
