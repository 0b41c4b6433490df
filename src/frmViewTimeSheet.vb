''' <summary>
''' Shows one fixed day as a grid with one row for each job that a staff member ended that day,
''' giving the job's start and end times and any early-leave reason. The date comes from the
''' constructor. Load copies it into the disabled date picker and calls PopulateDataGrid.
''' PopulateDataGrid gets a DataSet from GetDataset and binds it to the grid. GetDataset finds the
''' staff who started a shift that day, then walks each person's transactions in time order to build
''' the rows. The grid's layout and row events then size the columns and colour rows that carry an
''' absent reason.
''' </summary>
Public Class frmViewTimeSheet

    Dim FormParent As Form = Nothing
    Dim frm As Form
    ''' <summary>
    ''' Day to display, set only by the date constructor; the parameterless constructor leaves it at
    ''' its default, which Load still copies into the picker.
    ''' </summary>
    Private dt As DateTime

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(ByVal dtDatetime As DateTime)
        InitializeComponent()
        dt = dtDatetime
    End Sub

    ''' <summary>
    ''' Builds a single five-column string table, all times formatted as "HH:mm". On any exception
    ''' it shows the message and returns dsFilter, which holds no table if the failure happened
    ''' before the table was added.
    ''' </summary>
    Private Function GetDataset(ByVal dtDate As Date) As DataSet

        Dim dt As DataTable
        Dim dr As DataRow
        Dim dsFilter As New DataSet
        Dim dsTemp As New DataSet
        Dim dsTemp2 As New DataSet
        Dim dcName As DataColumn
        Dim dcJob As DataColumn
        Dim dcStartJob As DataColumn
        Dim dcEndJob As DataColumn
        Dim dcAbsent As DataColumn
        Dim selectSQL As String
        Dim strAbsent As String = ""
        ' Never assigned, so it keeps the default Date and serves as the reset value for each
        ' person's timestamps.
        Dim datEmpty As Date

        Try

            dt = New DataTable

            'add columns to table
            dcName = New DataColumn("Name", Type.GetType("System.String"))
            dcJob = New DataColumn("Job", Type.GetType("System.String"))
            dcStartJob = New DataColumn("Start Job", Type.GetType("System.String"))
            dcEndJob = New DataColumn("End Job", Type.GetType("System.String"))
            dcAbsent = New DataColumn("Absent", Type.GetType("System.String"))

            dt.Columns.Add(dcName)
            dt.Columns.Add(dcJob)
            dt.Columns.Add(dcStartJob)
            dt.Columns.Add(dcEndJob)
            dt.Columns.Add(dcAbsent)

            'Return all the staff members
            selectSQL = "SELECT DISTINCT tTransactions.ContactID, xContacts.ContactFirstName, xContacts.ContactLastName " & _
                        "FROM tTransactionTypes INNER JOIN tTransactions ON tTransactionTypes.TransactionTypeID = tTransactions.TransactionTypeID INNER JOIN xContacts ON tTransactions.ContactID = xContacts.ContactID " & _
                        "WHERE (tTransactions.TransactionDateTime BETWEEN CONVERT(DATETIME, '" & Format(dtDate, "yyyy-MM-dd") & " 00:00:00', 102) AND CONVERT(DATETIME, '" & Format(dtDate, "yyyy-MM-dd") & " 23:59:59', 102)) " & _
                        "AND (tTransactionTypes.TransactionTypeDescription = 'Start Shift') " & _
                        "ORDER BY xContacts.ContactLastName, xContacts.ContactFirstName"

            ' Each staff member with a Start Shift record inside the day window (00:00:00 to 23:59:59)
            ' gives one row, however many Start Shift records they have that day.
            dsTemp = mdlGeneralMethods.returnSQLDataset(selectSQL, "xContacts", "")

            ' First and last name of the current staff member, joined later as "Last, First".
            Dim p1, p2 As String

            ' One pass per distinct staff member; their detail query reuses the same 00:00:00 to
            ' 23:59:59 window.
            For i As Integer = 0 To dsTemp.Tables(0).Rows.Count - 1

                p1 = dsTemp.Tables(0).Rows(i).Item("ContactFirstName")
                p2 = dsTemp.Tables(0).Rows(i).Item("ContactLastName")

                'get detail information
                selectSQL = "SELECT tTransactions.TransactionDateTime, tJobs.JobNumber, tTransactionTypes.TransactionTypeDescription, tAbsentType.AbsentTypeDescription " & _
                            "FROM tAbsentType RIGHT OUTER JOIN tTransactionTypes INNER JOIN tTransactions ON tTransactionTypes.TransactionTypeID = tTransactions.TransactionTypeID ON tAbsentType.AbsentTypeID = tTransactions.AbsentTypeID LEFT OUTER JOIN tJobs INNER JOIN tlnkJobTransactions ON tJobs.JobID = tlnkJobTransactions.JobID ON tTransactions.TransactionID = tlnkJobTransactions.TransactionID " & _
                            "WHERE (tTransactions.TransactionDateTime BETWEEN CONVERT(DATETIME, '" & Format(dtDate, "yyyy-MM-dd") & " 00:00:00', 102) AND CONVERT(DATETIME, '" & Format(dtDate, "yyyy-MM-dd") & " 23:59:59', 102)) " & _
                            "AND " & _
                            "(tTransactions.ContactID = " & dsTemp.Tables(0).Rows(i).Item("ContactID") & ") " & _
                            "ORDER BY tTransactions.TransactionDateTime"

                dsTemp2 = mdlGeneralMethods.returnSQLDataset(selectSQL, "tTransactions", "")

                Dim dtStartJob, dtEndJob As Date
                Dim dtStartDay, dtEndDay As Date

                ' Reset for each person so times and an absent reason never carry over from the
                ' previous staff member.
                dtStartJob = datEmpty
                dtEndJob = datEmpty
                dtStartDay = datEmpty
                dtEndDay = datEmpty
                strAbsent = ""

                ' Rows arrive ordered by time, so each End Job pairs with the latest Start Job
                ' before it; Start Job 08:00 then End Job 10:30 gives a row reading 08:00 to
                ' 10:30.
                For d As Integer = 0 To dsTemp2.Tables(0).Rows.Count - 1

                    Select Case dsTemp2.Tables(0).Rows(d).Item("TransactionTypeDescription")

                        Case "Start Shift"

                            dtStartDay = dsTemp2.Tables(0).Rows(d).Item("TransactionDateTime")

                        Case "End Shift"

                            dtEndDay = dsTemp2.Tables(0).Rows(d).Item("TransactionDateTime")

                            ' The reason from an End Shift applies only to End Job rows that come
                            ' after it in time; rows already added keep no reason.
                            If dsTemp2.Tables(0).Rows(d).Item("AbsentTypeDescription") Is DBNull.Value = False Then
                                strAbsent = dsTemp2.Tables(0).Rows(d).Item("AbsentTypeDescription")
                            Else
                                strAbsent = ""
                            End If

                        Case "Start Job"

                            dtStartJob = dsTemp2.Tables(0).Rows(d).Item("TransactionDateTime")

                        Case "End Job"

                            dtEndJob = dsTemp2.Tables(0).Rows(d).Item("TransactionDateTime")

                            'insert a record
                            dr = dt.NewRow
                            dr("Name") = p2 & ", " & p1
                            ' The job join is a left outer join, so JobNumber can be DBNull, and
                            ' the cell is then left null.
                            dr("Job") = dsTemp2.Tables(0).Rows(d).Item("JobNumber")
                            dr("Start Job") = Format(dtStartJob, "HH:mm")
                            dr("End Job") = Format(dtEndJob, "HH:mm")
                            ' Absent stays null unless a reason exists; dg_InitializeRow relies on
                            ' this to decide the row colour.
                            If String.IsNullOrEmpty(strAbsent) = False Then
                                dr("Absent") = strAbsent
                            End If
                            dt.Rows.Add(dr)

                    End Select

                Next

            Next

            ' Added only after every person has been processed, so a failure partway leaves the
            ' returned DataSet empty.
            dsFilter.Tables.Add(dt)

        Catch ex As Exception
            MessageBox.Show(ex.Message)

        End Try

        Return dsFilter

    End Function

    ''' <summary>
    ''' Rebuilds the data for the date in the picker and rebinds the grid; clearing ActiveRow means
    ''' no row starts active. Errors here are ignored without a message.
    ''' </summary>
    Private Sub PopulateDataGrid(ByVal blnselect As Boolean)

        Try

            Dim ds As DataSet = GetDataset(DtDate.Value)
            dg.DataSource = ds
            dg.DataBind()
            dg.ActiveRow = Nothing

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Column keys must match the names created in GetDataset, or the indexer fails; Job keeps the
    ''' grid's default width. Absent is shown under the caption "Reason Early Leave".
    ''' </summary>
    Private Sub dg_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dg.InitializeLayout

        dg.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1Etched

        dg.DisplayLayout.Bands(0).Columns("Name").Width = 350
        dg.DisplayLayout.Bands(0).Columns("Name").Header.Caption = "Name"

        dg.DisplayLayout.Bands(0).Columns("Start Job").Width = 250
        dg.DisplayLayout.Bands(0).Columns("Start Job").Header.Caption = "Start Job"

        dg.DisplayLayout.Bands(0).Columns("End Job").Width = 250
        dg.DisplayLayout.Bands(0).Columns("End Job").Header.Caption = "End Job"

        dg.DisplayLayout.Bands(0).Columns("Absent").Width = 250
        dg.DisplayLayout.Bands(0).Columns("Absent").Header.Caption = "Reason Early Leave"

    End Sub

    ''' <summary>
    ''' Any row whose Absent cell holds a non-empty reason is drawn in red; null and empty cells
    ''' keep the default colour.
    ''' </summary>
    Private Sub dg_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles dg.InitializeRow

        Try

            If e.Row.Cells("Absent").Value Is DBNull.Value = False Then
                If String.IsNullOrEmpty(e.Row.Cells("Absent").Value) = False Then
                    e.Row.Appearance.ForeColor = Color.Red
                End If
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The picker is disabled so the grid always shows the date passed to the constructor.
    ''' </summary>
    Private Sub frmViewTimeSheet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = "View Time Sheet"
        DtDate.Value = dt
        DtDate.Enabled = False
        PopulateDataGrid(False)
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        PopulateDataGrid(False)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
