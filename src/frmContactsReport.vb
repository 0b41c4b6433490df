' Lists active companies with their contacts in a two-level grid, with a company picker that
' narrows the list to one company, plus print preview and Excel export. On load, PopulateCombo
' fills the picker and PopulateDataGrid builds the report. The Search button and every
' explorer-bar click rebuild the report. PopulateDataGrid fetches a company table and a contact
' table and passes the contacts through FormattedDataset, which turns the registration columns
' into text and null start times into blanks. It then links the two tables on CompanyID so the
' grid shows each company's contacts as child rows. The grid's layout, row and print events set
' captions, colours and page setup, and load errors are swallowed without a message.
Imports System.Data.SqlClient
Imports System
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports System.IO
Imports Microsoft.Win32
Imports System.Drawing.Printing
Imports System.Drawing.Printing.StandardPrintController
Public Class frmContactsReport

    Dim FormParent As Form = Nothing
    Dim frm As Form
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub
    ''' <summary>
    ''' Keeps the passed form in FormParent; otherwise the same as the parameterless constructor.
    ''' </summary>
    Sub New(ByVal frm As Form)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.FormParent = frm
    End Sub

    ''' <summary>
    ''' Fills the company picker with active companies that have a company type, because the inner
    ''' join drops companies with no matching xCompanyTypes row. They are sorted by type name. Using
    ''' disposes the connection even when Fill throws, and the catch swallows the error, so a failed
    ''' query leaves the picker without data.
    ''' </summary>
    Private Sub PopulateCombo()
        Dim dsCom As New DataSet

        Try

            Dim sSQL As String
            sSQL = "SELECT xCompanies.CompanyID, xCompanyTypes.CompanyTypeName, xCompanies.CompanyCode, " _
                & "xCompanies.CompanyName " _
                & "FROM xCompanies INNER JOIN xCompanyTypes ON xCompanies.CompanyTypeID = " _
                & "xCompanyTypes.CompanyTypeID WHERE(xCompanies.CompanyIsActive = 1) " _
                & "ORDER BY xCompanyTypes.CompanyTypeName "

            Using conMembershipAlert As New SqlConnection(gConnectionString)
                Dim comMembershipAlert As New SqlCommand(sSQL, conMembershipAlert)
                conMembershipAlert.Open()
                Dim da As New SqlDataAdapter(comMembershipAlert)
                da.Fill(dsCom, "xCompanies")
                conMembershipAlert.Close()
            End Using


            ' The DataSet holds the single table "xCompanies", and that table becomes the picker's
            ' list. CompanyID is what cmbCompany.Value returns for PopulateDataGrid.
            cmbCompany.DataSource = dsCom
            cmbCompany.DisplayMember = "CompanyName"
            cmbCompany.ValueMember = "CompanyID"

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The column keys here must match the names selected by PopulateCombo's query. Only the ID is
    ''' hidden, so the dropdown shows type, code and name.
    ''' </summary>
    Private Sub cmbCompany_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbCompany.InitializeLayout
        cmbCompany.DisplayLayout.BorderStyle = UIElementBorderStyle.Rounded3
        With cmbCompany.DisplayLayout.Bands(0)
            .Columns("CompanyID").Hidden = True
            .Columns("CompanyTypeName").Header.Caption = "Type"
            .Columns("CompanyCode").Header.Caption = "Code"
            .Columns("CompanyName").Width = 200
            .Columns("CompanyName").Header.Caption = "Name"
        End With
    End Sub

    ''' <summary>
    ''' Copies the first table of the contact query into a new "xContacts" table in which every
    ''' column except CompanyID is a string, so the grid receives display text rather than raw
    ''' values. If anything throws, the returned DataSet has no table, because the table is added
    ''' only after the loop. PopulateDataGrid's Tables(0) lookup then fails and its own catch ends
    ''' the refresh.
    ''' </summary>
    Private Function FormattedDataset(ByVal dsContacts As DataSet) As DataSet

        Dim dsAttend As New DataSet

        Try


            Dim dtContacts As New DataTable("xContacts")

            'add columns
            Dim Col1Contacts As New DataColumn("CompanyID", Type.GetType("System.Int64"))
            Dim Col2Contacts As New DataColumn("ContactCode", Type.GetType("System.String"))
            Dim Col3Contacts As New DataColumn("ContactFirstName", Type.GetType("System.String"))
            Dim Col4Contacts As New DataColumn("ContactLastName", Type.GetType("System.String"))
            Dim Col5Contacts As New DataColumn("ContactRFiDCode", Type.GetType("System.String"))
            ' This column holds only "Registered" or "Not Registered", never the id itself.
            Dim Col7Contacts As New DataColumn("PERSONID", Type.GetType("System.String"))
            Dim Col8Contacts As New DataColumn("ContactStartTimeMon", Type.GetType("System.String"))
            Dim Col9Contacts As New DataColumn("ContactStartTimeTues", Type.GetType("System.String"))
            Dim Col10Contacts As New DataColumn("ContactStartTimeWed", Type.GetType("System.String"))
            Dim Col11Contacts As New DataColumn("ContactStartTimeThurs", Type.GetType("System.String"))
            Dim Col12Contacts As New DataColumn("ContactStartTimeFri", Type.GetType("System.String"))
            Dim Col13Contacts As New DataColumn("ContactStartTimeSat", Type.GetType("System.String"))
            Dim Col14Contacts As New DataColumn("ContactStartTimeSun", Type.GetType("System.String"))

            'add columns to the table
            dtContacts.Columns.Add(Col1Contacts)
            dtContacts.Columns.Add(Col2Contacts)
            dtContacts.Columns.Add(Col3Contacts)
            dtContacts.Columns.Add(Col4Contacts)
            dtContacts.Columns.Add(Col5Contacts)
            dtContacts.Columns.Add(Col7Contacts)
            dtContacts.Columns.Add(Col8Contacts)
            dtContacts.Columns.Add(Col9Contacts)
            dtContacts.Columns.Add(Col10Contacts)
            dtContacts.Columns.Add(Col11Contacts)
            dtContacts.Columns.Add(Col12Contacts)
            dtContacts.Columns.Add(Col13Contacts)
            dtContacts.Columns.Add(Col14Contacts)

            'add data rows to table

            For intRowCount As Integer = 0 To dsContacts.Tables(0).Rows.Count - 1

                Dim drDetails As DataRow = dtContacts.NewRow

                drDetails("CompanyID") = dsContacts.Tables(0).Rows(intRowCount)("CompanyID")

                drDetails("ContactCode") = dsContacts.Tables(0).Rows(intRowCount)("ContactCode")
                drDetails("ContactFirstName") = dsContacts.Tables(0).Rows(intRowCount)("ContactFirstName")
                drDetails("ContactLastName") = dsContacts.Tables(0).Rows(intRowCount)("ContactLastName")
                ' Only a null becomes "Not Registered"; any other value, an empty string included,
                ' counts as "Registered". A contact with no tContactOptions row gets nulls from
                ' the left join, so it shows "Not Registered" here and blanks for every start
                ' time.
                If dsContacts.Tables(0).Rows(intRowCount)("ContactRFiDCode") Is DBNull.Value Then
                    drDetails("ContactRFiDCode") = "Not Registered"
                Else
                    drDetails("ContactRFiDCode") = "Registered"
                End If
                ' PERSONID is null when the contact's ContactID matched no PERSON.REGISTRATIONNO
                ' in the left join.
                If dsContacts.Tables(0).Rows(intRowCount)("PERSONID") Is DBNull.Value Then
                    drDetails("PERSONID") = "Not Registered"
                Else
                    drDetails("PERSONID") = "Registered"
                End If

                ' A null start time becomes an empty string so the cell shows blank. Any other
                ' value is converted to text by the string column when it is stored.
                If dsContacts.Tables(0).Rows(intRowCount)("ContactStartTimeMon") Is DBNull.Value Then
                    drDetails("ContactStartTimeMon") = ""
                Else

                    drDetails("ContactStartTimeMon") = dsContacts.Tables(0).Rows(intRowCount)("ContactStartTimeMon")
                End If


                If dsContacts.Tables(0).Rows(intRowCount)("ContactStartTimeTues") Is DBNull.Value Then
                    drDetails("ContactStartTimeTues") = ""
                Else

                    drDetails("ContactStartTimeTues") = dsContacts.Tables(0).Rows(intRowCount)("ContactStartTimeTues")
                End If

                If dsContacts.Tables(0).Rows(intRowCount)("ContactStartTimeWed") Is DBNull.Value Then
                    drDetails("ContactStartTimeWed") = ""
                Else

                    drDetails("ContactStartTimeWed") = dsContacts.Tables(0).Rows(intRowCount)("ContactStartTimeWed")
                End If

                If dsContacts.Tables(0).Rows(intRowCount)("ContactStartTimeThurs") Is DBNull.Value Then
                    drDetails("ContactStartTimeThurs") = ""
                Else

                    drDetails("ContactStartTimeThurs") = dsContacts.Tables(0).Rows(intRowCount)("ContactStartTimeThurs")
                End If

                If dsContacts.Tables(0).Rows(intRowCount)("ContactStartTimeFri") Is DBNull.Value Then
                    drDetails("ContactStartTimeFri") = ""
                Else

                    drDetails("ContactStartTimeFri") = dsContacts.Tables(0).Rows(intRowCount)("ContactStartTimeFri")
                End If

                If dsContacts.Tables(0).Rows(intRowCount)("ContactStartTimeSat") Is DBNull.Value Then
                    drDetails("ContactStartTimeSat") = ""
                Else

                    drDetails("ContactStartTimeSat") = dsContacts.Tables(0).Rows(intRowCount)("ContactStartTimeSat")
                End If

                If dsContacts.Tables(0).Rows(intRowCount)("ContactStartTimeSun") Is DBNull.Value Then
                    drDetails("ContactStartTimeSun") = ""
                Else

                    drDetails("ContactStartTimeSun") = dsContacts.Tables(0).Rows(intRowCount)("ContactStartTimeSun")
                End If

                dtContacts.Rows.Add(drDetails)
            Next
            dsAttend.Tables.Add(dtContacts)

        Catch ex As Exception

        End Try

        Return dsAttend


    End Function

    Private Sub PopulateDataGrid()
        Dim dsCom1 As New DataSet
        Dim dsCom As DataSet
        Dim dsCon As DataSet
        Dim dsCon1 As DataSet

        Try

            Dim sSQL As String
            ' With no company chosen, both queries cover every active company. Otherwise both are
            ' narrowed to the chosen CompanyID.
            If cmbCompany.Value = Nothing Then

                sSQL = "SELECT xCompanies.CompanyID, xCompanyTypes.CompanyTypeName, xCompanies.CompanyCode, " _
                    & "xCompanies.CompanyName " _
                    & "FROM xCompanies INNER JOIN xCompanyTypes ON xCompanies.CompanyTypeID = " _
                    & "xCompanyTypes.CompanyTypeID WHERE(xCompanies.CompanyIsActive = 1) " _
                    & "ORDER BY xCompanyTypes.CompanyTypeName "

                ' The company rows returned here become the parent band. The contact query below
                ' must return only CompanyIDs found here, or adding the relation later fails.
                dsCom = returnSQLDataset(sSQL, "xCompanies", "")

                ' The LEFT OUTER JOINs keep contacts that have no PERSON or tContactOptions row;
                ' those come back as nulls. A contact matching several PERSON or tContactOptions
                ' rows appears once per match. Like the company query, it leaves out companies
                ' without a company type, so every contact row has its company in the parent table.
                sSQL = "SELECT xCompanies.CompanyID, xContacts.ContactCode, xContacts.ContactFirstName, xContacts.ContactLastName, tContactOptions.ContactRFiDCode," _
                & " PERSON.PERSONID, tContactOptions.ContactStartTimeMon, tContactOptions.ContactStartTimeTues, tContactOptions.ContactStartTimeWed," _
                & " tContactOptions.ContactStartTimeThurs, tContactOptions.ContactStartTimeFri, tContactOptions.ContactStartTimeSat, tContactOptions.ContactStartTimeSun" _
                & " FROM xCompanies INNER JOIN xContacts ON xCompanies.CompanyID = xContacts.CompanyID" _
                & " INNER JOIN xCompanyTypes ON xCompanies.CompanyTypeID = xCompanyTypes.CompanyTypeID" _
                & " LEFT OUTER JOIN PERSON ON xContacts.ContactID = PERSON.REGISTRATIONNO" _
                & " LEFT OUTER JOIN tContactOptions ON xContacts.ContactID = tContactOptions.ContactID" _
                & " WHERE(xCompanies.CompanyIsActive = 1)"

                dsCon = returnSQLDataset(sSQL, "Contact", "")

            Else

                ' CLng turns the picked value into a whole number before it goes into the SQL
                ' text. A value that can't be converted throws, and the catch leaves the grid as
                ' it was.
                sSQL = "SELECT xCompanies.CompanyID, xCompanyTypes.CompanyTypeName, xCompanies.CompanyCode, " _
                    & "xCompanies.CompanyName " _
                    & "FROM xCompanies INNER JOIN xCompanyTypes ON xCompanies.CompanyTypeID = " _
                    & "xCompanyTypes.CompanyTypeID WHERE(xCompanies.CompanyIsActive = 1) " _
                    & "AND (xCompanies.CompanyID = " & CLng(cmbCompany.Value) & ")" _
                    & "ORDER BY xCompanyTypes.CompanyTypeName "

                dsCom = returnSQLDataset(sSQL, "xCompanies", "")

                ' This is the same contact query as above, filtered to the chosen CompanyID,
                ' without the join to xCompanyTypes.
                sSQL = "SELECT xCompanies.CompanyID, xContacts.ContactCode, xContacts.ContactFirstName, xContacts.ContactLastName, tContactOptions.ContactRFiDCode," _
                 & " PERSON.PERSONID, tContactOptions.ContactStartTimeMon, tContactOptions.ContactStartTimeTues, tContactOptions.ContactStartTimeWed," _
                 & " tContactOptions.ContactStartTimeThurs, tContactOptions.ContactStartTimeFri, tContactOptions.ContactStartTimeSat, tContactOptions.ContactStartTimeSun" _
                 & " FROM xCompanies INNER JOIN xContacts ON xCompanies.CompanyID = xContacts.CompanyID" _
                 & " LEFT OUTER JOIN PERSON ON xContacts.ContactID = PERSON.REGISTRATIONNO" _
                 & " LEFT OUTER JOIN tContactOptions ON xContacts.ContactID = tContactOptions.ContactID" _
                 & " WHERE(xCompanies.CompanyIsActive = 1)" _
                 & " AND (xCompanies.CompanyID = " & CLng(cmbCompany.Value) & ")"

                dsCon = returnSQLDataset(sSQL, "Contact", "")

            End If

            ' The raw contact rows become the string-formatted table the grid shows in its child
            ' band.
            dsCon1 = FormattedDataset(dsCon)

            ' Each table is copied because a DataTable can belong to only one DataSet; adding the
            ' returned tables themselves would throw.
            dsCom1.Tables.Add(dsCom.Tables(0).Copy)
            dsCom1.Tables.Add(dsCon1.Tables(0).Copy)

            Dim relView As DataRelation

            ' Makes the company table the parent and the contact table the child. By default this
            ' also adds a unique constraint on the parent CompanyID and a foreign key on the
            ' child. A duplicate company row, or a contact whose CompanyID has no company row,
            ' therefore makes Add throw, and binding is skipped.
            relView = New DataRelation("View", dsCom1.Tables(0).Columns("CompanyID"), dsCom1.Tables(1).Columns("CompanyID"))

            dsCom1.Relations.Add(relView)


            ' Binding a related DataSet gives band 0 for companies and band 1 for contacts.
            ' dg_InitializeLayout and dg_InitializeRow rely on that band order.
            dg.DataSource = dsCom1
            dg.DataBind()


            ' The True argument expands child rows too, so every company's contacts are visible
            ' without clicking.
            dg.Rows.ExpandAll(True)
            ' The navigation control is handed the grid again after every rebind.
            UcGridNavigation921.MyGrid = dg


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Sets captions, widths and editing per band. Band 1 keys must match the columns created in
    ''' FormattedDataset. Only the contact code and name columns are made read-only; the
    ''' registration and start-time columns stay editable.
    ''' </summary>
    Private Sub dg_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dg.InitializeLayout

        dg.DisplayLayout.BorderStyle = UIElementBorderStyle.Rounded3
        With e.Layout

            ' Free row sizing lets each row keep its own height.
            .Override.RowSizing = RowSizing.Free

            .Bands(0).AutoPreviewEnabled = True

            With dg.DisplayLayout.Bands(0)
                .Columns("CompanyID").Hidden = True
                .Columns("CompanyTypeName").Header.Caption = "Type"
                .Columns("CompanyCode").Header.Caption = "Code"
                .Columns("CompanyName").Header.Caption = "Name"
                .Columns("CompanyName").Width = 200
            End With

            With dg.DisplayLayout.Bands(1)

                .Columns("CompanyID").Hidden = True
                .Columns("ContactCode").Header.Caption = "Code"
                .Columns("ContactCode").Width = 200
                .Columns("ContactCode").CellActivation = Activation.NoEdit

                .Columns("ContactFirstName").Header.Caption = "First Name"
                .Columns("ContactFirstName").Width = 200
                .Columns("ContactFirstName").CellActivation = Activation.NoEdit

                .Columns("ContactLastName").Header.Caption = "Last Name"
                .Columns("ContactLastName").Width = 200
                .Columns("ContactLastName").CellActivation = Activation.NoEdit

                .Columns("ContactRFiDCode").Header.Caption = "RFiD"
                .Columns("PERSONID").Header.Caption = "BIO"
                .Columns("ContactStartTimeMon").Header.Caption = "Start Mon"
                .Columns("ContactStartTimeTues").Header.Caption = "Start Tues"
                .Columns("ContactStartTimeWed").Header.Caption = "Start Wed"
                .Columns("ContactStartTimeThurs").Header.Caption = "Start Thurs"
                .Columns("ContactStartTimeFri").Header.Caption = "Start Fri"
                .Columns("ContactStartTimeSat").Header.Caption = "Start Sat"
                .Columns("ContactStartTimeSun").Header.Caption = "Start Sun"

            End With

        End With

    End Sub

    ''' <summary>
    ''' Runs as each grid row is initialised and colours only contact rows (band 1).
    ''' FormattedDataset writes only "Registered" or "Not Registered" into these two cells, so red
    ''' marks the missing registrations and blue the present ones.
    ''' </summary>
    Private Sub dg_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles dg.InitializeRow

        Select Case e.Row.Band.Index
            Case 1

                If e.Row.Cells("ContactRFiDCode").Value = "Not Registered" Then
                    e.Row.Cells("ContactRFiDCode").Appearance.ForeColor = Color.Red
                Else
                    e.Row.Cells("ContactRFiDCode").Appearance.ForeColor = Color.Blue
                End If
                If e.Row.Cells("PERSONID").Value = "Not Registered" Then
                    e.Row.Cells("PERSONID").Appearance.ForeColor = Color.Red
                Else
                    e.Row.Cells("PERSONID").Appearance.ForeColor = Color.Blue
                End If


        End Select

    End Sub

    ''' <summary>
    ''' The grid raises this before printing, and all page setup lives in SetupPrint.
    ''' </summary>
    Private Sub dg_InitializePrint(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelablePrintEventArgs) Handles dg.InitializePrint

        SetupPrint(e)

    End Sub


    ''' <summary>
    ''' FitWidthToPages = 1 scales the grid so every column fits on one page width, while the number
    ''' of pages down stays open. The catch sets the same print range, so a failure in the fit
    ''' setting still leaves all pages selected. Landscape and the centred, bold "Contacts" header
    ''' are set after the Try block.
    ''' </summary>
    Private Sub SetupPrint(ByVal e As Infragistics.Win.UltraWinGrid.CancelablePrintEventArgs)


        Try


            ' Print All Pages if none are specified
            Dim intno As Integer = 0
            e.DefaultLogicalPageLayoutInfo.FitWidthToPages = 1


            e.PrintDocument.PrinterSettings.PrintRange = System.Drawing.Printing.PrintRange.AllPages

        Catch
            e.PrintDocument.PrinterSettings.PrintRange = System.Drawing.Printing.PrintRange.AllPages

        End Try

        ' Landscape Mode is turned ON
        e.PrintDocument.DefaultPageSettings.Landscape = True
        ' Header is added
        e.DefaultLogicalPageLayoutInfo.PageHeader = "Contacts"
        e.DefaultLogicalPageLayoutInfo.PageHeaderHeight = 40
        e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.FontData.Bold = DefaultableBoolean.True
        e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        e.DefaultLogicalPageLayoutInfo.PageHeaderAppearance.FontData.SizeInPoints = 20


    End Sub

    ''' <summary>
    ''' PopulateDataGrid reads cmbCompany.Value, so the picker is filled before the grid.
    ''' </summary>
    Private Sub frmContactsReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        PopulateCombo()
        PopulateDataGrid()

        Select Case gPermission
            Case "Administrator"

            Case "User"
                Exit Sub
            Case "Viewer"

        End Select


    End Sub

    ''' <summary>
    ''' Rebuilds the grid for whatever company, or none, the picker currently holds.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click

        PopulateDataGrid()


    End Sub

    ''' <summary>
    ''' Handles the explorer-bar items by key: "Print" opens the preview and "Excel" asks for a file
    ''' and exports to it. After any item, including unknown keys, PopulateDataGrid reloads and
    ''' re-expands the grid. Errors from the dialogs are swallowed.
    ''' </summary>
    Private Sub UltraExplorerBar1_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick

        Try
            Select Case e.Item.Key
                Case "Print"
                    UltraPrintPreviewDialog1.ShowDialog(Me)

                Case "Excel"
                    ' FilterIndex is 1-based, so index 1 preselects the xls filter.
                    SaveFileDialog1.Filter = "xls files (*.xls)|*.xls|All files (*.*)|*.*"
                    SaveFileDialog1.FilterIndex = 1
                    SaveFileDialog1.RestoreDirectory = True

                    If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        Dim destination As String = SaveFileDialog1.FileName
                        ' Export the data from the grid to a Excel file. 
                        ' The entire Excel file is cleared before saving the data.
                        ExportToExcel(destination)

                    End If
                Case Else


            End Select

            PopulateDataGrid()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Exports the grid's rows to the given file. An IOException, such as the file being open in
    ''' another program, shows its message. Any other error shows its full text, including the stack
    ''' trace.
    ''' </summary>
    Private Sub ExportToExcel(ByVal strFileName As String)

        Dim destination As String = strFileName
        Try
            ' Export all the rows within the Grid.
            UltraGridExcelExporter1.Export(Me.dg, destination)
        Catch excIOException As IO.IOException
            ' Every IOException, a file open in another program among them, is shown to the user.
            If excIOException.Message.Contains("it is being used by another process.") Then
            End If
            MsgBox(excIOException.Message)
        Catch exc As Exception
            MsgBox(exc.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the preview's zoom and names its document and window when the preview dialog loads. Any
    ''' error is swallowed so the preview still opens.
    ''' </summary>
    Private Sub UltraPrintPreviewDialog1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles UltraPrintPreviewDialog1.Load

        Try

            ' Integer.Parse(100) parses the text "100" back to 100, and 100 × 0.01 = 1.0, which is
            ' 100% zoom.
            UltraPrintPreviewDialog1.PreviewSettings.Zoom = Integer.Parse(100) * 0.01
            UltraPrintPreviewDialog1.Document.DocumentName = "Preview"
            UltraPrintPreviewDialog1.Text = "Preview"
        Catch
        End Try

    End Sub


End Class
