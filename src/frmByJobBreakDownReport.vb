''' <summary>
''' Shows, for a chosen date range and steel type, each job that has time-sheet entries starting in
''' that range, with the individual entries and the people who logged them nested beneath it.
''' PopulateDataGrid runs one query for the matching jobs and one for their time-sheet entries. It
''' reshapes the job rows through FromatedDataset, which calls GetJobTotalWithinPeriod per job,
''' links the two tables on JobID and binds them to the grid as a parent band and a child band. The
''' grid's InitializeLayout and InitializeRow handlers then set captions and turn stored totals into
''' hour figures as each row is created, so they depend on the exact column names those queries
''' produce. Load fills the type combo before the first grid build because the filter reads the
''' combo's value, and the search button, the check box and the explorer-bar actions rebuild the
''' grid from scratch.
''' </summary>
Public Class frmByJobBreakDownReport
    Private FormParent As System.Windows.Forms.Form = Nothing
    Dim frm As Form
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    'overload new sub
    Public Sub New(ByVal frm As Form)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.FormParent = frm
    End Sub
    ''' <summary>
    ''' Builds an in-memory one-column table holding the two department choices and binds it to
    ''' cmbJobType; because DisplayMember and ValueMember are the same column, the combo's Value is
    ''' the visible text, which PopulateDataGrid compares against "Carbon Steel".
    ''' </summary>
    Private Sub PopulateCombo()
        Dim dsJobType As New DataSet
        Dim dt As New DataTable
        Dim col As DataColumn
        Dim row As DataRow

        col = New DataColumn("Department", Type.GetType("System.String")) 'datacolumn object
        dt.Columns.Add(col)

        row = dt.NewRow
        row("Department") = "Carbon Steel"
        dt.Rows.Add(row)

        row = dt.NewRow
        row("Department") = "Stainless Steel"
        dt.Rows.Add(row)

        dsJobType.Tables.Add(dt)

        cmbJobType.DataSource = dsJobType
        cmbJobType.DisplayMember = "Department"
        cmbJobType.ValueMember = "Department"
        ' Default selection; without it PopulateDataGrid would see a value other than "Carbon
        ' Steel" and filter on the "SS" suffix.
        cmbJobType.Value = "Carbon Steel"

    End Sub
    ''' <summary>
    ''' Sums JobTimeSheetTotal over the tJobTimeSheet rows of one job whose start falls between the
    ''' beginning of dtFrom's day and 23:59:59 on dtTo's day. No matching rows gives 0; if the query
    ''' or a conversion throws, the exception is swallowed and whatever was summed up to that point
    ''' is returned.
    ''' </summary>
    Private Function GetJobTotalWithinPeriod(ByVal lngJobID As Long, ByVal dtFrom As Date, ByVal dtTo As Date) As Double

        Dim blnTimeAdded, blnFirstDayOfWeek As Boolean
        Dim dtCurrent As DateTime
        Dim dblTotal As Double = 0.0
        blnTimeAdded = False
        blnFirstDayOfWeek = False

        Try

            Dim dsJob As DataSet
            ' Only the date part of each bound is used, so a range where dtFrom and dtTo are the
            ' same day still covers that whole day.
            Dim strSQL As String = "SELECT JobTimeSheetID, JobID, JobTimeSheetStart, JobTimeSheetEnd, JobTimeSheetIsActive, JobTimeSheetComment, JobTimeSheetBreak, JobTimeSheetTotal, TimeSheetID FROM tJobTimeSheet " & _
                                    " WHERE(JobID = " & lngJobID & ") AND (JobTimeSheetStart BETWEEN CONVERT(DATETIME, '" & Format(dtFrom, "yyyy-MM-dd") & " 00:00:00', 102) AND CONVERT(DATETIME, '" & Format(dtTo, "yyyy-MM-dd") & " 23:59:59', 102))"

            dsJob = SQLHelper.ExecuteDataSet(gConnectionString, CommandType.Text, strSQL, Nothing)

            For i As Integer = 0 To dsJob.Tables(0).Rows.Count - 1 Step 1
                dblTotal = dblTotal + dsJob.Tables(0).Rows(i)("JobTimeSheetTotal")
            Next i


        Catch ex As Exception

        End Try

        Return dblTotal
    End Function
    ''' <summary>
    ''' Copies each job row from the query into a new "Jobs" table whose column names are the ones
    ''' dg_InitializeLayout addresses in band 0. Complete Date is filled only for jobs flagged
    ''' complete, stored as a dd/MM/yyyy string. On any exception the table is never added, so the
    ''' returned DataSet has no tables and PopulateDataGrid fails when it reads Tables(0).
    ''' </summary>
    Private Function FromatedDataset(ByVal dsJobs As DataSet) As DataSet

        Dim dsReturn As New DataSet
        Dim dtJobs As DataTable
        Dim colID, colNumber, colDesc, colCompleteDate, colTotal As DataColumn


        Try

            dtJobs = New DataTable("Jobs")
            colID = New DataColumn("JobID", Type.GetType("System.Decimal"))
            colNumber = New DataColumn("Number", Type.GetType("System.String"))
            colDesc = New DataColumn("Description", Type.GetType("System.String"))
            colCompleteDate = New DataColumn("Complete Date", Type.GetType("System.String"))
            colTotal = New DataColumn("JobTotal", Type.GetType("System.Decimal"))

            dtJobs.Columns.Add(colID)
            dtJobs.Columns.Add(colNumber)
            dtJobs.Columns.Add(colDesc)
            dtJobs.Columns.Add(colCompleteDate)
            dtJobs.Columns.Add(colTotal)

            Dim dblJobTotal As Double
            For i As Integer = 0 To dsJobs.Tables(0).Rows.Count - 1 Step 1
                Dim drJobs As DataRow
                drJobs = dtJobs.NewRow

                drJobs.Item("JobID") = dsJobs.Tables(0).Rows(i).Item("JobID")
                drJobs.Item("Number") = dsJobs.Tables(0).Rows(i).Item("JobNumber")

                If "4672CS" = dsJobs.Tables(0).Rows(i).Item("JobNumber") Then
                    Debug.Write("yes")
                End If

                drJobs.Item("Description") = dsJobs.Tables(0).Rows(i).Item("JobDescription")
                If CBool(dsJobs.Tables(0).Rows(i).Item("JobIsComplete")) Then
                    drJobs.Item("Complete Date") = Format(dsJobs.Tables(0).Rows(i).Item("JobCompeteDate"), "dd/MM/yyyy")
                End If

                ' dtFrom and dtTo here are the form's date pickers rather than parameters, so the
                ' raw sum matches the range PopulateDataGrid queried with; dg_InitializeRow later
                ' overwrites this cell with an hour figure.
                dblJobTotal = GetJobTotalWithinPeriod(CType(dsJobs.Tables(0).Rows(i).Item("JobID"), Long), dtFrom.Value, dtTo.Value)

                drJobs.Item("JobTotal") = dblJobTotal

                dtJobs.Rows.Add(drJobs)
            Next

            dsReturn.Tables.Add(dtJobs)

        Catch ex As Exception

        End Try

        Return dsReturn
    End Function
    ''' <summary>
    ''' Rebuilds the whole grid. Both queries use the same date range and suffix, so every
    ''' time-sheet row in the child table has its job in the parent table, which the relation
    ''' requires. Any failure is reported in a message box, and the grid keeps its previous data
    ''' source.
    ''' </summary>
    Private Sub PopulateDataGrid()
        Dim dsJob, dsContact, dsTemp As DataSet
        Dim dsReturn As DataSet = New DataSet

        Try
            Dim strCarbon As String
            ' The suffix drives a LIKE match on the end of the job number: "Carbon Steel" gives
            ' '%CS', which matches a number such as 4672CS; any other combo value gives '%SS'.
            If cmbJobType.Value = "Carbon Steel" Then
                strCarbon = "CS"
            Else
                strCarbon = "SS"
            End If

            ' GROUP BY over the job columns reduces the join to one row per job that has at least
            ' one time-sheet entry in the range.
            Dim Sql As String = "SELECT tJobs.JobID, tJobs.JobNumber, tJobs.JobDescription, tJobs.JobIsComplete, tJobs.JobCompeteDate " & _
                                "FROM tJobTimeSheet INNER JOIN tJobs ON tJobTimeSheet.JobID = tJobs.JobID " & _
                                "WHERE (tJobTimeSheet.JobTimeSheetStart BETWEEN CONVERT(DATETIME, '" & Format(dtFrom.Value, "yyyy-MM-dd") & " 00:00:00', 102) AND CONVERT(DATETIME, '" & Format(dtTo.Value, "yyyy-MM-dd") & " 23:59:59', 102)) " & _
                                "GROUP BY tJobs.JobID, tJobs.JobNumber, tJobs.JobDescription, tJobs.JobIsComplete, tJobs.JobCompeteDate " & _
                                "HAVING (tJobs.JobNumber LIKE '%" & strCarbon & "') ORDER BY tJobs.JobNumber"

            dsJob = returnSQLDataset(Sql, "Job", "")
            dsTemp = FromatedDataset(dsJob)

            Sql = "SELECT xContacts.ContactLastName, xContacts.ContactFirstName, tJobTimeSheet.JobTimeSheetStart, tJobTimeSheet.JobTimeSheetEnd, tJobTimeSheet.JobTimeSheetBreak, tJobTimeSheet.JobTimeSheetTotal, tJobTimeSheet.JobID, xContacts.ContactID, tJobTimeSheet.JobTimeSheetID " & _
                    "FROM tJobTimeSheet INNER JOIN tTimeSheet ON tJobTimeSheet.TimeSheetID = tTimeSheet.TimeSheetID INNER JOIN xContacts ON tTimeSheet.ContactID = xContacts.ContactID INNER JOIN tJobs ON tJobTimeSheet.JobID = tJobs.JobID " & _
                    "WHERE (tJobTimeSheet.JobTimeSheetStart BETWEEN CONVERT(DATETIME, '" & Format(dtFrom.Value, "yyyy-MM-dd") & " 00:00:00', 102) AND CONVERT(DATETIME, '" & Format(dtTo.Value, "yyyy-MM-dd") & " 23:59:59', 102)) AND (tJobs.JobNumber LIKE '%" & strCarbon & "') " & _
                    "ORDER BY tJobTimeSheet.JobTimeSheetStart"

            dsContact = returnSQLDataset(Sql, "Contact", "")
            ' Empty decimal column for the per-entry hour figure; it is filled only by
            ' dg_InitializeRow.
            dsContact.Tables(0).Columns.Add("ContactTotal", Type.GetType("System.Decimal"))


            ' Copy is needed because a DataTable can belong to only one DataSet at a time; the
            ' copies are owned by dsReturn.
            dsReturn.Tables.Add(dsTemp.Tables(0).Copy)
            dsReturn.Tables.Add(dsContact.Tables(0).Copy)

            ' Links each job (band 0) to its time-sheet rows (band 1) on JobID, which is how the
            ' grid gets its child band. By default adding the relation also enforces unique parent
            ' JobIDs and a parent for every child JobID, and Add throws if either fails.
            Dim relTimeSheet As New DataRelation("View", dsReturn.Tables(0).Columns("JobID"), dsReturn.Tables(1).Columns("JobID"))
            dsReturn.Relations.Add(relTimeSheet)

            dg.DataSource = dsReturn

            ' Binding raises InitializeLayout and then InitializeRow for each row, which set
            ' captions and compute the displayed totals.
            dg.DataBind()

            ' Hands the freshly bound grid to the navigation control after every rebuild.
            UcGridNavigation921.MyGrid = dg

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub
    ''' <summary>
    ''' Captions, widths and formats for both bands, looked up by column name, so renaming a column
    ''' in FromatedDataset or the contact query makes these lookups throw. Band 1 columns are
    ''' disabled so entries cannot be edited in the grid; JobTimeSheetTotal and JobTimeSheetID are
    ''' hidden but stay in the band because dg_InitializeRow and the Edit action read them.
    ''' </summary>
    Private Sub dg_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dg.InitializeLayout

        dg.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1Etched
        e.Layout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Free

        e.Layout.Bands(0).AutoPreviewEnabled = True
        dg.DisplayLayout.Bands(0).Columns("Number").Header.Caption = "Job Number"
        dg.DisplayLayout.Bands(0).Columns("Number").Width = 200

        dg.DisplayLayout.Bands(0).Columns("Description").Header.Caption = "Description"
        dg.DisplayLayout.Bands(0).Columns("Description").Width = 400

        dg.DisplayLayout.Bands(0).Columns("Complete Date").Header.Caption = "Complete Date"
        dg.DisplayLayout.Bands(0).Columns("Complete Date").Width = 120
        dg.DisplayLayout.Bands(0).Columns("Complete Date").Format = "dd/MM/yyyy"

        dg.DisplayLayout.Bands(0).Columns("JobTotal").Header.Caption = "Total (hrs)"
        dg.DisplayLayout.Bands(0).Columns("JobTotal").Width = 120
        dg.DisplayLayout.Bands(0).Columns("JobTotal").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        dg.DisplayLayout.Bands(1).Columns("ContactLastName").Header.Caption = "Last Name"
        dg.DisplayLayout.Bands(1).Columns("ContactLastName").Width = 200
        dg.DisplayLayout.Bands(1).Columns("ContactLastName").CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        dg.DisplayLayout.Bands(1).Columns("ContactFirstName").Header.Caption = "First Name"
        dg.DisplayLayout.Bands(1).Columns("ContactFirstName").Width = 200
        dg.DisplayLayout.Bands(1).Columns("ContactFirstName").CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

        dg.DisplayLayout.Bands(1).Columns("JobTimeSheetStart").Header.Caption = "Start Time"
        dg.DisplayLayout.Bands(1).Columns("JobTimeSheetStart").Width = 200
        dg.DisplayLayout.Bands(1).Columns("JobTimeSheetStart").CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        dg.DisplayLayout.Bands(1).Columns("JobTimeSheetStart").Format = "dd/MM/yyyy hh:mm:ss tt"
        dg.DisplayLayout.Bands(1).Columns("JobTimeSheetEnd").Header.Caption = "End Time"
        dg.DisplayLayout.Bands(1).Columns("JobTimeSheetEnd").Width = 200
        dg.DisplayLayout.Bands(1).Columns("JobTimeSheetEnd").CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        dg.DisplayLayout.Bands(1).Columns("JobTimeSheetEnd").Format = "dd/MM/yyyy hh:mm:ss tt"

        dg.DisplayLayout.Bands(1).Columns("JobTimeSheetBreak").Header.Caption = "Break"
        dg.DisplayLayout.Bands(1).Columns("JobTimeSheetBreak").Width = 100
        dg.DisplayLayout.Bands(1).Columns("JobTimeSheetBreak").CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        dg.DisplayLayout.Bands(1).Columns("JobTimeSheetTotal").Hidden = True

        dg.DisplayLayout.Bands(1).Columns("ContactTotal").Header.Caption = "Total"
        dg.DisplayLayout.Bands(1).Columns("ContactTotal").Width = 100
        dg.DisplayLayout.Bands(1).Columns("ContactTotal").CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled


        dg.DisplayLayout.Bands(1).Columns("JobID").Hidden = True
        dg.DisplayLayout.Bands(1).Columns("ContactID").Hidden = True
        dg.DisplayLayout.Bands(1).Columns("JobTimeSheetID").Hidden = True

    End Sub
    Private Sub dg_InitializePrint(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelablePrintEventArgs) Handles dg.InitializePrint
        SetupPrint(e)
    End Sub
    ''' <summary>
    ''' Fits the printout to one page across, in landscape, with a bold centred title. If setting
    ''' the page fit throws, the print range is still set to all pages.
    ''' </summary>
    Private Sub SetupPrint(ByVal e As Infragistics.Win.UltraWinGrid.CancelablePrintEventArgs)

        Try
            Dim i As Integer = 0
            e.DefaultLogicalPageLayoutInfo.FitWidthToPages = 1
            e.PrintDocument.PrinterSettings.PrintRange = Drawing.Printing.PrintRange.AllPages
        Catch
            e.PrintDocument.PrinterSettings.PrintRange = Drawing.Printing.PrintRange.AllPages
        End Try

        ' "_" marks that no printer was chosen, in which case the print document keeps its own
        ' default printer.
        If g_strDefaultPrinter <> "_" Then
            e.PrintDocument.PrinterSettings.PrinterName = g_strDefaultPrinter
        End If

        e.PrintDocument.DefaultPageSettings.Landscape = True

        'set up the text placeholders
        e.DefaultLogicalPageLayoutInfo.PageHeader = "By Job Report"
        e.DefaultLogicalPageLayoutInfo.PageHeaderHeight = 40
        e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.FontData.SizeInPoints = 20

    End Sub
    ''' <summary>
    ''' Runs as the grid creates each row and rewrites totals for display. For a job row the total
    ''' is recomputed, divided by 60 and rounded to two places. For a time-sheet row in hours view,
    ''' the same conversion fills both the hidden JobTimeSheetTotal and the visible ContactTotal; in
    ''' hours:minutes view only JobTimeSheetTotal is rewritten by FormatHoursMinutes. Any exception
    ''' is swallowed, leaving that row's cells as they were.
    ''' </summary>
    Private Sub dg_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles dg.InitializeRow
        Dim clsTaS As New clsTimeAndattendanceSystem
        Dim dblTotal As String
        Try

            Select Case e.Row.Band.Index

                Case 0 'For Job
                    ' The figure is recalculated from the database rather than read from the
                    ' JobTotal cell that FromatedDataset filled. For example, 135 becomes "2.25";
                    ' 120 becomes "2", which gets ".00" appended below.
                    dblTotal = CStr(Math.Round(GetJobTotalWithinPeriod(CType(e.Row.Cells("JobID").Value, Long), dtFrom.Value, dtTo.Value) / 60, 2))
                    ' A value such as 90 gives "1.5", which already contains "." so nothing is
                    ' appended; FormatNumber then pads it to "1.50".
                    If InStr(dblTotal, ".") <= 0 Then
                        dblTotal &= ".00"
                    End If
                    e.Row.Cells("JobTotal").Value = FormatNumber(CDec(dblTotal), 2)
                Case 1
                    If chkViewHrMin.Checked Then
                        e.Row.Cells("JobTimeSheetTotal").Value = clsTaS.FormatHoursMinutes(CInt(e.Row.Cells("JobTimeSheetTotal").Value))
                    Else
                        dblTotal = CStr(Math.Round(e.Row.Cells("JobTimeSheetTotal").Value / 60, 2))
                        If InStr(dblTotal, ".") <= 0 Then
                            dblTotal &= ".00"
                        End If
                        e.Row.Cells("JobTimeSheetTotal").Value = dblTotal

                        e.Row.Cells("ContactTotal").Value = CDec(dblTotal)
                    End If
            End Select

        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' The start date is today shifted by the day offset that CheckStartOfWeekDay returns, while
    ''' dtTo keeps its designer value. PopulateCombo must run before PopulateDataGrid because the
    ''' query's suffix is chosen from the combo value. The hours:minutes box is hidden and cleared,
    ''' so band 1 shows decimal hours.
    ''' </summary>
    Private Sub frmByJobBreakDownReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim clsTaS As New clsTimeAndattendanceSystem
        chkViewHrMin.Checked = False
        chkViewHrMin.Visible = False
        Dim intStart As Integer = clsTaS.CheckStartOfWeekDay()

        dtFrom.Value = Now.AddDays(intStart)

        Call PopulateCombo()

        PopulateDataGrid()

        Select Case gPermission

            Case "Administrator"

            Case "User"
                Exit Sub
            Case "Viewer"

        End Select
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Call PopulateDataGrid()
    End Sub

    ''' <summary>
    ''' Edit stores the active row's JobTimeSheetID in the shared gJobTimeSheetID before opening
    ''' frmByJobEdit modally, so it needs an active time-sheet (band 1) row. With a job row or no
    ''' active row active, the lookup throws, the exception is swallowed and the grid is not
    ''' rebuilt.
    ''' </summary>
    Private Sub UltraExplorerBar1_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick
        Try
            Dim strFileName As String
            Select Case e.Item.Key
                Case "Edit"
                    gJobTimeSheetID = CLng(dg.ActiveRow.Cells("JobTimeSheetID").Value)
                    Dim frmMod As New frmByJobEdit()
                    frmMod.ShowDialog()
                Case "Print"
                    UltraPrintPreviewDialog1.ShowDialog(Me)
                Case "Excel"

                    SaveFileDialog1.Filter = "xls files (*.xls)|*.xls|All files (*.*)|*.*"
                    SaveFileDialog1.FilterIndex = 1
                    SaveFileDialog1.RestoreDirectory = True
                    If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                        strFileName = SaveFileDialog1.FileName
                        ExportToExcel(strFileName)
                    End If
                Case Else

            End Select

            ' Reached after every item, including Print and Excel, so changes made in the edit
            ' dialog show up in the grid.
            Call PopulateDataGrid()

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Updates the caption to match the mode and rebuilds the grid, because totals are converted
    ''' only as rows are initialised.
    ''' </summary>
    Private Sub chkViewHrMin_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkViewHrMin.CheckedChanged
        If chkViewHrMin.Checked Then
            chkViewHrMin.Text = "View (hrs:mins)"
        Else
            chkViewHrMin.Text = "View (hrs)"
        End If

        PopulateDataGrid()

    End Sub
    ''' <summary>
    ''' Writes the grid's current contents to the chosen file. I/O failures, such as the file being
    ''' open elsewhere, show only the message; any other error shows the full exception text.
    ''' </summary>
    Private Sub ExportToExcel(ByVal strFileName As String)

        Dim file As String = strFileName

        Try
            UltraGridExcelExporter1.Export(dg, file)
        Catch exIO As System.IO.IOException
            If exIO.Message.Contains("it is being used by another process.") Then
            End If
            MsgBox(exIO.Message)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    Private Sub UltraPrintPreviewDialog1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UltraPrintPreviewDialog1.Load
        Try
            ' 100 * 0.01 gives a zoom of 1.0, i.e. 100%; Integer.Parse receives 100 converted to
            ' the string "100".
            UltraPrintPreviewDialog1.PreviewSettings.Zoom = CType((Integer.Parse(100) * 0.01), Double)
            UltraPrintPreviewDialog1.Document.DocumentName = "Preview"
            UltraPrintPreviewDialog1.Text = "Preview"
        Catch ex As Exception

        End Try
    End Sub
End Class
