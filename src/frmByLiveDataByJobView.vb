' Lists job transactions joined with their contact, department, job and transaction type, and
' filters them by a name fragment, a date range and, optionally, a job-number suffix. On load the
' dates span yesterday to now, and the configuration value "RegisterTo" decides whether the
' job-type combo is shown. Then the grid is filled. The Search button re-runs the same query with
' the current filters. Explorer-bar items open the edit and delete dialogs or the print preview,
' and each one ends by reloading the grid. Grid events hide the key columns, set captions, colour
' rows by transaction type and set up printing.
Imports System.Drawing.Color
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinExplorerBar


Public Class frmByLiveDataByJobView
    Dim FormParent As Form = Nothing
    Dim frm As Form
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Sub New(ByVal frm As Form)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        FormParent = frm
    End Sub

    ''' <summary>
    ''' Builds a one-table DataSet with a single "Type" column and three rows. The row texts must
    ''' match the Case labels in GetJobsDataset exactly, or a selection falls through to the
    ''' match-all default.
    ''' </summary>
    Private Function JobType() As DataSet

        ' define data variables
        Dim dsJobType As New DataSet
        Dim tbJobType As New DataTable
        Dim clmn As DataColumn
        Dim row As DataRow


        ' first column - set attributes
        clmn = New DataColumn("Type", Type.GetType("System.String"))
        tbJobType.Columns.Add(clmn)



        row = tbJobType.NewRow()
        row.Item("Type") = "All"
        tbJobType.Rows.Add(row)


        row = tbJobType.NewRow()
        row.Item("Type") = "Carbon Steel"
        tbJobType.Rows.Add(row)

        row = tbJobType.NewRow()
        row.Item("Type") = "Stainless Steel"
        tbJobType.Rows.Add(row)

        dsJobType.Tables.Add(tbJobType)

        Return dsJobType

    End Function


    Private Sub PopulateCombo()
        Dim ds As DataSet = JobType()

        ' Value and display use the same column, so the combo's Value is the visible text that
        ' GetJobsDataset compares against.
        cmbJobType.DataSource = ds
        cmbJobType.ValueMember = "Type"
        cmbJobType.DisplayMember = "Type"
        cmbJobType.DataBind()
        cmbJobType.Value = "All"
    End Sub

    Private Function GetJobsDataset() As DataSet
        Dim strSql As String
        Dim strJobNumberLike As String
        Dim dsJobs As DataSet

        ' Data Set
        strJobNumberLike = "%"
        ' A value that matches no case, including one left unset because the combo was never
        ' populated, keeps the "%" default and so matches every job number. For example, "Carbon
        ' Steel" gives "%CS", which keeps only job numbers ending in CS.
        Select Case cmbJobType.Value
            Case "All"
                strJobNumberLike = "%"
            Case "Carbon Steel"
                strJobNumberLike = "%CS"
            Case "Stainless Steel"
                strJobNumberLike = "%SS"
        End Select


        ' The name filter wraps the text in % on both sides, so an empty box matches every
        ' contact. Single quotes are doubled so that a name such as O'Neil stays inside the
        ' literal. The date bounds run from 00:00:00 on the From day to 23:59:59 on the To day.
        ' Within one person and one timestamp, the descending type order puts "Start Job" before
        ' "End Job".
        strSql = "SELECT tJobs.JobID, " & _
            "tTransactions.TransactionID, " & _
            "xContacts.ContactID, " & _
            "xDepartment.DepartmentName, " & _
            "xContacts.ContactLastName +', ' + xContacts.ContactFirstName AS Name, " & _
            "tTransactions.TransactionDateTime, " & _
            "tJobs.JobNumber, " & _
            "tJobs.JobDescription, " & _
            "tTransactionTypes.TransactionTypeDescription, " & _
            "tTransactions.TransactionIsActive " & _
            "FROM " & _
            "tTransactions INNER JOIN " & _
            "xContacts ON tTransactions.ContactID = xContacts.ContactID INNER JOIN " & _
            "tTransactionTypes ON tTransactions.TransactionTypeID = tTransactionTypes.TransactionTypeID INNER JOIN " & _
            "xDepartment ON xContacts.DepartmentID = xDepartment.DepartmentID INNER JOIN " & _
            "tlnkJobTransactions ON tTransactions.TransactionID = tlnkJobTransactions.TransactionID INNER JOIN " & _
            "tJobs ON tlnkJobTransactions.JobID = tJobs.JobID " & _
            "WHERE (xContacts.ContactLastName + N', ' + xContacts.ContactFirstName LIKE '%" & Replace(txtName.Text, "'", "''") & _
            "%') AND (tJobs.JobNumber LIKE '" & strJobNumberLike & "') AND (tTransactions.TransactionDateTime BETWEEN CONVERT(DATETIME, '" & _
            Format(dtDateFrom.Value, "yyyy-MM-dd") & " 00:00:00', 102) AND CONVERT(DATETIME, '" & Format(dtDateTo.Value, "yyyy-MM-dd") & " 23:59:59', 102)) " & _
            "ORDER BY Name, tTransactions.TransactionDateTime, tTransactionTypes.TransactionTypeDescription DESC"


        ' The DataSet's table is named "tJobs". The column names chosen in the SELECT are the keys
        ' that the layout, row and click handlers look up.
        dsJobs = returnSQLDataset(strSql, "tJobs", "")

        Return dsJobs
    End Function


    Private Sub PopulateDataGrid()
        Dim ds As DataSet = GetJobsDataset()
        dg.DataSource = ds
        dg.DataBind()

        ' The navigation control is re-pointed at the grid after every rebind, so it follows the
        ' fresh data source.
        UcGridNavigation921.MyGrid = dg
    End Sub

    Private Sub dg_InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs) _
Handles dg.InitializeLayout

        dg.DisplayLayout.BorderStyle = UIElementBorderStyle.Rounded1Etched


        ' job details
        With dg.DisplayLayout.Bands(0)

            ' These ID columns stay in the data, hidden, because the Edit and Delete handlers read
            ' them from the active row.
            .Columns("JobID").Hidden = True
            .Columns("TransactionID").Hidden = True
            .Columns("ContactID").Hidden = True


            .Columns("JobNumber").Width = 150
            .Columns("JobNumber").Header.Caption = " Job Number"

            .Columns("JobDescription").Width = 250
            .Columns("JobDescription").Header.Caption = "Description"

            .Columns("Name").Width = 200
            .Columns("Name").Header.Caption = " Name"

            .Columns("DepartmentName").Width = 120
            .Columns("DepartmentName").Header.Caption = " Department"

            .Columns("TransactionDateTime").Width = 150
            .Columns("TransactionDateTime").Header.Caption = "Date Time"
            ' The display format shows day before month, while the query filter uses ISO dates.
            ' The two are independent.
            .Columns("TransactionDateTime").Format = "dd/MM/yyyy HH:mm:ss"

            .Columns("TransactionTypeDescription").Width = 150
            .Columns("TransactionTypeDescription").Header.Caption = "Transaction Type"

            ' This column is hidden but still read by Edit to choose which dialog to open.
            .Columns("TransactionIsActive").Hidden = True


        End With

    End Sub

    Private Sub dg_InitializeRow(ByVal sender As Object, ByVal e As InitializeRowEventArgs) _
Handles dg.InitializeRow

        ' The match is on the exact description text. Any other transaction type keeps the grid's
        ' default colour.
        If e.Row.Cells("TransactionTypeDescription").Value = "Start Job" Then
            e.Row.Appearance.ForeColor = Color.Blue
        ElseIf e.Row.Cells("TransactionTypeDescription").Value = "End Job" Then
            e.Row.Appearance.ForeColor = Color.Red
        End If

    End Sub

    Private Sub dg_InitializePrint(sender As Object, e As CancelablePrintEventArgs) _
   Handles dg.InitializePrint

        ' This runs each time the grid is printed or previewed, including from the Print item's
        ' preview dialog.
        SetupPrint(e)
    End Sub


    Private Sub SetupPrint(e As Infragistics.Win.UltraWinGrid.CancelablePrintEventArgs)

        ' If fitting to one page wide throws, the Catch still forces all pages, so the print range
        ' is set on either path.
        Try
            Dim wnd As Integer = 0

            ' Wrap/fit columns to one page...
            e.DefaultLogicalPageLayoutInfo.FitWidthToPages = 1
            ' Make sure all pages print...
            e.PrintDocument.PrinterSettings.PrintRange = System.Drawing.Printing.PrintRange.AllPages
        Catch
            ' Make sure all pages print...
            e.PrintDocument.PrinterSettings.PrintRange = System.Drawing.Printing.PrintRange.AllPages
        End Try
        ' Set the printer.
        If g_strDefaultPrinter <> "_" Then e.PrintDocument.PrinterSettings.PrinterName = g_strDefaultPrinter


        ' Set the page orientation to landscape.
        e.PrintDocument.DefaultPageSettings.Landscape = True

        ' Set the page header text and height.
        ' Set the appearance data for the page header.
        e.DefaultLogicalPageLayoutInfo.PageHeader = "By Weekly View"
        ' The header text is fixed, so it does not change with the filters or the date range
        ' shown.
        e.DefaultLogicalPageLayoutInfo.PageHeaderHeight = 40
        e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.FontData.Bold = DefaultableBoolean.True
        e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.TextHAlign = HAlign.Center
        e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.FontData.SizeInPoints = 20


    End Sub

    ''' <summary>
    ''' Steps run in this order so that the combo is bound and set to "All" before the first grid
    ''' load reads its value.
    ''' </summary>
    Private Sub frmByLiveDataByJobView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' get dates
        dtDateFrom.Value = Now.AddDays(-1)
        dtDateTo.Value = Now


        ' set the splitter distance
        SplitContainer1.SplitterDistance = Me.Width - 200

        ' Setup ApplicationDatabaseFunctions
        Dim ApplicationDatabaseFunctions As New clsApplicationDatabaseFunctions
        Dim strRegisterTo As String

        ' Both controls start hidden and are shown only for the exact value "All Type".
        cmbJobType.Visible = False
        lblDepartment.Visible = False


        strRegisterTo = ApplicationDatabaseFunctions.ConfigurationGetValue("RegisterTo")

        If String.IsNullOrEmpty(strRegisterTo) Then
            ' A missing setting is created as "_". Later loads then take the Else branch with a
            ' value that is not "All Type", so the combo stays hidden.
            ApplicationDatabaseFunctions.ConfigurationInsert("RegisterTo", "_", "Register To - Active certain customer features")
        Else
            If strRegisterTo = "All Type" Then

                PopulateCombo()
                cmbJobType.Visible = True
                lblDepartment.Visible = True

            End If
        End If

        'Populate grid
        PopulateDataGrid()


    End Sub


    Private Sub btnSearch_Click(sender As Object, e As System.EventArgs) Handles btnSearch.Click

        PopulateDataGrid()

    End Sub

    ''' <summary>
    ''' The globals set here are read by the child forms. After every item, including Print, they
    ''' are reset and the grid is reloaded. With no active row, Edit and Delete throw, and the Catch
    ''' shows the error, then does that reset and reload.
    ''' </summary>
    Private Sub UltraExplorerBar1_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick


        Dim objApplicationDatabaseFunctions As New clsApplicationDatabaseFunctions

        Try

            Dim strKey As String = e.Item.Key
            Dim dtDate As Date

            If strKey = "Add" Then

                gTransactionID = Guid.Empty
                gblnLiveData = True
                Dim frm As New frmTransactionUserAddEdit
                frm.ShowDialog()

            ElseIf strKey = "Edit" Then

                ' These reads throw when there is no active row. The outer Catch handles that
                ' case.
                gTransactionID = dg.ActiveRow.Cells("TransactionID").Value
                gContactID = dg.ActiveRow.Cells("ContactID").Value
                dtDate = dg.ActiveRow.Cells("TransactionDateTime").Value
                gblnLiveData = True

                ' Active transactions open the add/edit form. Otherwise the contact's Start Shift
                ' and End Shift times on that transaction's date are looked up first, and the
                ' daily edit form is opened.
                If dg.ActiveRow.Cells("TransactionIsActive").Value Then
                    Dim frm As New frmTransactionUserAddEdit
                    frm.ShowDialog()
                Else
                    gDateStart = objApplicationDatabaseFunctions.TransactionGetDatetime(gContactID, dtDate, "Start Shift")
                    gDateEnd = objApplicationDatabaseFunctions.TransactionGetDatetime(gContactID, dtDate, "End Shift")
                    Dim frm As New frmByDailyEdit
                    frm.ShowDialog()
                End If

            ElseIf strKey = "Delete" Then

                Dim frmDialog As New frmDialog("Are you sure you want to delete this transaction?", "Yes", "No")

                ' Only an OK result deletes. Any other result leaves the transaction in place and
                ' falls through to the reload.
                Select Case frmDialog.ShowDialog()

                    Case DialogResult.OK

                        gTransactionID = dg.ActiveRow.Cells("TransactionID").Value

                        objApplicationDatabaseFunctions.TransactionDelete(gTransactionID)


                    Case DialogResult.Cancel


                End Select


            ElseIf strKey = "Cancel" Then


                Me.Close()

            ElseIf strKey = "Print" Then

                ' show print preview dialog
                Me.UltraPrintPreviewDialog1.ShowDialog(Me)

            Else
            End If


            ' This runs after every branch, including Cancel after Me.Close() and an unknown key.
            gblnLiveData = False
            gTransactionID = Guid.Empty
            PopulateDataGrid()

        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            gblnLiveData = False
            gTransactionID = Guid.Empty
            ' The reload is retried inside its own Try so that a second failure inside the error
            ' handler is swallowed rather than raised.
            Try
                PopulateDataGrid()
            Catch
            End Try
        End Try

    End Sub

    Private Sub ExportToExcel()

    End Sub


    Private Sub UltraPrintPreviewDialog1_Load(sender As Object, e As EventArgs) Handles UltraPrintPreviewDialog1.Load
        Try
            ' Parsing 100 and multiplying by 0.01 gives a zoom of 1. Any failure in these settings
            ' is ignored, and the preview opens with its defaults.
            UltraPrintPreviewDialog1.PreviewSettings.Zoom = System.Int32.Parse(100) * 0.01
            UltraPrintPreviewDialog1.Document.DocumentName = "Preview"
            UltraPrintPreviewDialog1.Text = "Preview"
        Catch
        End Try
    End Sub

End Class
