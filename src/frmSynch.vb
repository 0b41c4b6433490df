' Pulls a set of tables from the ws web service and hands each row to a matching insert or update
' helper, with one DownLoad method per table. Every method follows the same path. It calls the
' service with strWebPassword and stops quietly on a Nothing or empty DataSet. It then sizes
' ProgressBar1 to the row count and walks the rows of the first table, casting each column by
' position. For each row it picks insert or update by whether the matching Check function returns
' empty text. Failures inside a row are shown in a message box and that row is skipped, while
' failures outside the row loop reach the caller as a new ApplicationException.
Imports System.Data.SqlClient
Imports System.Net.Sockets

Imports TorsaNo.au.com.valtatia.wstime

Partial Public Class frmSynch
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared by every DownLoad method, and none of them creates it. It has to be assigned before
    ''' any of them runs; otherwise the first call raises a NullReferenceException, which the outer
    ''' Catch turns into an ApplicationException.
    ''' </summary>
    Private ws As au.com.valtatia.wstime.Service1
    ''' <summary>
    ''' Passed unchanged as the first argument of every DownloadFromServer call in this class.
    ''' </summary>
    Private strWebPassword As String

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Each DownLoad method resets this to the range 0 to its own row count before its loop, so it
    ''' shows progress for one table at a time.
    ''' </summary>
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    ''' <summary>
    ''' Only written when the service returns Nothing. No method here clears it, so it keeps the
    ''' last error text across later tables.
    ''' </summary>
    Friend WithEvents lblMsg As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' Names the table being processed; left unchanged when a table comes back with no rows.
    ''' </summary>
    Friend WithEvents lblStatus As Infragistics.Win.Misc.UltraLabel

#End Region

    ''' <summary>
    ''' Downloads the Status table, with column 0 as the server ID and column 1 as the description,
    ''' and inserts or updates each row by that ID; the methods below repeat the same steps for
    ''' other tables.
    ''' </summary>
    Private Sub DownLoadxStatus()
        ' Get tables from the Server

        Const sTableName As String = "Status"

        Dim ds As DataSet
        Dim xStatusServerID As Decimal
        Dim xStatusdescription As String

        ' Any exception not caught per row, such as a failed web call or connection open, is
        ' replaced by a new ApplicationException with no message or inner exception, so the caller
        ' only learns that this table failed.
        Try
            ' A Nothing result is handled as a download error here, not as an exception.
            ds = ws.DownloadFromServer_xStatus(strWebPassword)
            If ds Is Nothing Then
                lblMsg.Text = "Error - Downloading " & sTableName & "..."
                Application.DoEvents()
                ' Leaving here ends the method without raising anything, so the caller carries on
                ' as if the table had been synchronised; only lblMsg shows the failure.
                Exit Sub
            End If
            ' An empty first table means nothing to do: the method returns before touching the
            ' labels or the progress bar, which keep whatever the previous table left.
            If ds.Tables(0).Rows.Count = 0 Then Exit Sub

            lblStatus.Text = "Downloading " & sTableName & "..."
            ' Lets the form repaint the new status text, since the rows are processed on this same
            ' thread.
            Application.DoEvents()

            ProgressBar1.Minimum = 0
            ' The range follows the row count, e.g. 40 rows gives 0 to 40.
            ProgressBar1.Maximum = ds.Tables(0).Rows.Count
            ProgressBar1.Value = 0
            ProgressBar1.Refresh()
            Application.DoEvents()

            ' The Using block disposes the connection on every exit path, including an exception
            ' that escapes the loop.
            Using cn As New SqlConnection(gConnectionString)
                cn.Open()

                ' Insert or Update
                For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                    ' Each row has its own Try, so one bad row is reported and the loop moves on
                    ' to the next.
                    Try
                        ProgressBar1.PerformStep()
                        Application.DoEvents()

                        ' Columns are read by position, so the server must keep the order ID then
                        ' description; a DBNull in either column makes CType throw and the row is
                        ' skipped after a message.
                        xStatusServerID = CType(ds.Tables(0).Rows(i).Item(0), Decimal)
                        xStatusdescription = CType(ds.Tables(0).Rows(i).Item(1), String)

                        ' An empty or Nothing result from StatusCheck selects insert; any other
                        ' text selects update.
                        If String.IsNullOrEmpty(StatusCheck(xStatusServerID)) Then
                            ' Convert.ToInt64 rounds a fractional Decimal to the nearest whole
                            ' number, with halves going to the even one (2.5 becomes 2). It throws
                            ' OverflowException outside the Int64 range, which the row Catch
                            ' reports.
                            xStatusInsert(Convert.ToInt64(xStatusServerID), xStatusdescription) 'Insert
                        Else
                            xStatusUpdate(Convert.ToInt64(xStatusServerID), xStatusdescription) 'Update
                        End If
                    Catch ex As Exception
                        ' MessageBox.Show is modal, so the loop waits for the user on every
                        ' failing row; 10 bad rows mean 10 dialogs.
                        MessageBox.Show("DownLoadxStatus - " & ex.Message)
                    End Try
                Next
                cn.Close()
            End Using
        Catch ex As Exception
            ' Throw back to caller - paranoid
            Throw New ApplicationException
        End Try

    End Sub
    ''' <summary>
    ''' Same steps as DownLoadxStatus for the Suburbs table, with column 0 as the server ID and
    ''' column 1 as the suburb name.
    ''' </summary>
    Private Sub DownLoadxSuburbs()
        ' Get tables from the Server

        Const sTableName As String = "Suburbs"

        Dim ds As DataSet
        Dim xSuburbsServerID As Decimal
        Dim xSuburbsSuburbsN As String

        Try
            ds = ws.DownloadFromServer_xSuburbs(strWebPassword)
            If ds Is Nothing Then
                lblMsg.Text = "Error - Downloading " & sTableName & "..."
                Application.DoEvents()
                ' Exits without an exception, so apart from lblMsg a failed Suburbs download looks
                ' the same to the caller as a successful one.
                Exit Sub
            End If
            ' Returns silently when the server sends no suburbs.
            If ds.Tables(0).Rows.Count = 0 Then Exit Sub

            lblStatus.Text = "Downloading " & sTableName & "..."
            Application.DoEvents()

            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = ds.Tables(0).Rows.Count
            ProgressBar1.Value = 0
            ProgressBar1.Refresh()
            Application.DoEvents()

            Using cn As New SqlConnection(gConnectionString)
                cn.Open()

                ' Insert or Update
                For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                    Try
                        ProgressBar1.PerformStep()
                        Application.DoEvents()

                        ' Neither column is checked for DBNull; a null suburb name raises
                        ' InvalidCastException and that row is skipped after a message.
                        xSuburbsServerID = CType(ds.Tables(0).Rows(i).Item(0), Decimal)
                        xSuburbsSuburbsN = CType(ds.Tables(0).Rows(i).Item(1), String)

                        ' Empty text from SuburbsCheck means insert, anything else means update.
                        If String.IsNullOrEmpty(SuburbsCheck(xSuburbsServerID)) Then
                            xSuburbsInsert(Convert.ToInt64(xSuburbsServerID), xSuburbsSuburbsN) 'Insert
                        Else
                            ' The ID goes through the same Convert.ToInt64 rounding and overflow
                            ' rules as in DownLoadxStatus.
                            xSuburbsUpdate(Convert.ToInt64(xSuburbsServerID), xSuburbsSuburbsN) 'Update
                        End If
                    Catch ex As Exception
                        MessageBox.Show("DownLoadxSuburbs - " & ex.Message)
                    End Try
                Next
                cn.Close()
            End Using
        Catch ex As Exception
            ' Throw back to caller - paranoid
            Throw New ApplicationException
        End Try

    End Sub
    ''' <summary>
    ''' Downloads Companies as nine positional columns, from server ID to GUID, and inserts or
    ''' updates each row by its ID.
    ''' </summary>
    Private Sub DownLoadxCompanies()
        ' Get tables from the Server

        Const sTableName As String = "Companies"

        Dim ds As DataSet
        Dim xCompaniesServerID As Decimal
        Dim xCompaniesName As String
        Dim xCompaniesPhone As String
        Dim xCompaniesFax As String
        Dim xCompaniesevLog As DateTime
        Dim xCompaniesxBenefitsPlans As Boolean
        Dim xCompaniesAbn As String
        Dim xCompaniesAddressServerID As Int64
        Dim xCompaniesGUID As String

        Try
            ' Called with True as the second argument, as are Contacts, Users and PERSON; only
            ' Jobs passes False.
            ds = ws.DownloadFromServer_xCompanies(strWebPassword, True)
            If ds Is Nothing Then
                lblMsg.Text = "Error - Downloading " & sTableName & "..."
                Application.DoEvents()
                Exit Sub
            End If
            If ds.Tables(0).Rows.Count = 0 Then Exit Sub

            lblStatus.Text = "Downloading " & sTableName & "..."
            Application.DoEvents()

            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = ds.Tables(0).Rows.Count
            ProgressBar1.Value = 0
            ProgressBar1.Refresh()
            Application.DoEvents()

            Using cn As New SqlConnection(gConnectionString)
                cn.Open()

                ' Insert or Update
                For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                    Try
                        ProgressBar1.PerformStep()
                        Application.DoEvents()

                        ' Columns 0 to 8 must arrive in exactly this order and with these types.
                        ' Any DBNull, or a value CType can't convert (for instance a non-date in
                        ' column 4), throws, and the whole company row is skipped.
                        xCompaniesServerID = CType(ds.Tables(0).Rows(i).Item(0), Decimal)
                        xCompaniesName = CType(ds.Tables(0).Rows(i).Item(1), String)
                        xCompaniesPhone = CType(ds.Tables(0).Rows(i).Item(2), String)
                        xCompaniesFax = CType(ds.Tables(0).Rows(i).Item(3), String)
                        xCompaniesevLog = CType(ds.Tables(0).Rows(i).Item(4), DateTime)
                        xCompaniesxBenefitsPlans = CType(ds.Tables(0).Rows(i).Item(5), Boolean)
                        xCompaniesAbn = CType(ds.Tables(0).Rows(i).Item(6), String)
                        ' The address link is read straight as Int64, so a DBNull here throws and
                        ' that company is reported and skipped.
                        xCompaniesAddressServerID = CType(ds.Tables(0).Rows(i).Item(7), Int64)
                        xCompaniesGUID = CType(ds.Tables(0).Rows(i).Item(8), String)

                        If String.IsNullOrEmpty(CompaniesCheck(xCompaniesServerID)) Then
                            ' Only the server ID needs Convert.ToInt64, because the address ID is
                            ' already Int64.
                            xCompaniesInsert(Convert.ToInt64(xCompaniesServerID), xCompaniesName, xCompaniesPhone, xCompaniesFax, xCompaniesevLog, xCompaniesxBenefitsPlans, xCompaniesAbn, xCompaniesAddressServerID, xCompaniesGUID) 'Insert
                        Else
                            xCompaniesUpdate(Convert.ToInt64(xCompaniesServerID), xCompaniesName, xCompaniesPhone, xCompaniesFax, xCompaniesevLog, xCompaniesxBenefitsPlans, xCompaniesAbn, xCompaniesAddressServerID, xCompaniesGUID) 'Update
                        End If
                    Catch ex As Exception
                        MessageBox.Show("DownLoadxCompanies - " & ex.Message)
                    End Try
                Next
                cn.Close()
            End Using
        Catch ex As Exception
            ' Throw back to caller - paranoid
            Throw New ApplicationException
        End Try

    End Sub
    ''' <summary>
    ''' Downloads Contacts as twenty positional columns and inserts or updates each row by server
    ''' ID; only the last four columns may be null.
    ''' </summary>
    Private Sub DownLoadxContacts()
        ' Get tables from the Server

        Const sTableName As String = "Contacts"

        Dim ds As DataSet
        Dim xContactsServerID As Decimal
        Dim xContactsDisplayAs As String
        Dim xContactsAlphaKey As String
        Dim xContactsFirstName As String
        Dim xContactsFamilyName As String
        Dim xContactsTitle As String
        Dim xContactsSalutation As String
        Dim xContactsEmail As String
        Dim xContactsPhoneHome As String
        Dim xContactsPhoneWork As String
        Dim xContactsPhoneCell As String
        Dim xContactsPhoneFax As String
        Dim xContactsConsultant As Boolean
        Dim xContactsCompanyServerID As Int64
        Dim xContactsAddressHomeServerID As Int64
        Dim xContactsAddressPostalServerID As Int64
        Dim xContactsPhoto As Byte()
        Dim xContactsSex As Nullable(Of Decimal)
        Dim xContactsDOB As String
        Dim xContactsGUID As String

        Try
            ds = ws.DownloadFromServer_xContacts(strWebPassword, True)
            If ds Is Nothing Then
                lblMsg.Text = "Error - Downloading " & sTableName & "..."
                Application.DoEvents()
                Exit Sub
            End If
            If ds.Tables(0).Rows.Count = 0 Then Exit Sub

            lblStatus.Text = "Downloading " & sTableName & "..."
            Application.DoEvents()

            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = ds.Tables(0).Rows.Count
            ProgressBar1.Value = 0
            ProgressBar1.Refresh()
            Application.DoEvents()

            Using cn As New SqlConnection(gConnectionString)
                cn.Open()

                ' Insert or Update
                For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                    Try
                        ProgressBar1.PerformStep()
                        Application.DoEvents()

                        ' Columns 0 to 15 are cast without a DBNull check, so a contact missing,
                        ' say, a fax value throws and is skipped after a message.
                        xContactsServerID = CType(ds.Tables(0).Rows(i).Item(0), Decimal)
                        xContactsDisplayAs = CType(ds.Tables(0).Rows(i).Item(1), String)
                        xContactsAlphaKey = CType(ds.Tables(0).Rows(i).Item(2), String)
                        xContactsFirstName = CType(ds.Tables(0).Rows(i).Item(3), String)
                        xContactsFamilyName = CType(ds.Tables(0).Rows(i).Item(4), String)
                        xContactsTitle = CType(ds.Tables(0).Rows(i).Item(5), String)
                        xContactsSalutation = CType(ds.Tables(0).Rows(i).Item(6), String)
                        xContactsEmail = CType(ds.Tables(0).Rows(i).Item(7), String)
                        xContactsPhoneHome = CType(ds.Tables(0).Rows(i).Item(8), String)
                        xContactsPhoneWork = CType(ds.Tables(0).Rows(i).Item(9), String)
                        xContactsPhoneCell = CType(ds.Tables(0).Rows(i).Item(10), String)
                        xContactsPhoneFax = CType(ds.Tables(0).Rows(i).Item(11), String)
                        xContactsConsultant = CType(ds.Tables(0).Rows(i).Item(12), Boolean)
                        xContactsCompanyServerID = CType(ds.Tables(0).Rows(i).Item(13), Int64)
                        xContactsAddressHomeServerID = CType(ds.Tables(0).Rows(i).Item(14), Int64)
                        xContactsAddressPostalServerID = CType(ds.Tables(0).Rows(i).Item(15), Int64)
                        ' Photo, sex, date of birth and GUID are the only columns allowed to be
                        ' null; each DBNull becomes Nothing before the insert or update call.
                        If ds.Tables(0).Rows(i).Item(16) Is DBNull.Value Then
                            xContactsPhoto = Nothing
                        Else
                            ' The photo is taken as the raw byte array the DataSet holds.
                            xContactsPhoto = CType(ds.Tables(0).Rows(i).Item(16), Byte())
                        End If

                        If ds.Tables(0).Rows(i).Item(17) Is DBNull.Value Then
                            xContactsSex = Nothing
                        Else
                            ' Sex is kept as Nullable(Of Decimal), so Nothing and a number stay
                            ' distinct when passed on.
                            xContactsSex = CType(ds.Tables(0).Rows(i).Item(17), Nullable(Of Decimal))
                        End If

                        If ds.Tables(0).Rows(i).Item(18) Is DBNull.Value Then
                            xContactsDOB = Nothing
                        Else
                            ' The date of birth stays text and is not parsed here.
                            xContactsDOB = CType(ds.Tables(0).Rows(i).Item(18), String)
                        End If

                        If ds.Tables(0).Rows(i).Item(19) Is DBNull.Value Then
                            xContactsGUID = Nothing
                        Else
                            xContactsGUID = CType(ds.Tables(0).Rows(i).Item(19), String)
                        End If


                        ' Empty text from ContactsCheck selects insert, anything else update.
                        If String.IsNullOrEmpty(ContactsCheck(xContactsServerID)) Then
                            xContactsInsert(Convert.ToInt64(xContactsServerID), xContactsDisplayAs, xContactsAlphaKey, xContactsFirstName, xContactsFamilyName, xContactsTitle, xContactsSalutation, xContactsEmail, xContactsPhoneHome, xContactsPhoneWork, xContactsPhoneCell, xContactsPhoneFax, xContactsConsultant, xContactsCompanyServerID, xContactsAddressHomeServerID, xContactsAddressPostalServerID, xContactsPhoto, xContactsSex, xContactsDOB, xContactsGUID) 'Insert
                        Else
                            xContactsUpdate(Convert.ToInt64(xContactsServerID), xContactsDisplayAs, xContactsAlphaKey, xContactsFirstName, xContactsFamilyName, xContactsTitle, xContactsSalutation, xContactsEmail, xContactsPhoneHome, xContactsPhoneWork, xContactsPhoneCell, xContactsPhoneFax, xContactsConsultant, xContactsCompanyServerID, xContactsAddressHomeServerID, xContactsAddressPostalServerID, xContactsPhoto, xContactsSex, xContactsDOB, xContactsGUID) 'Update
                        End If
                    Catch ex As Exception
                        MessageBox.Show("DownLoadxContacts - " & ex.Message)
                    End Try
                Next
                cn.Close()
            End Using
        Catch ex As Exception
            ' Throw back to caller - paranoid
            Throw New ApplicationException
        End Try

    End Sub

    ''' <summary>
    ''' Downloads Addresses as nine positional columns: server ID, two address lines, a suburb ID
    ''' and five carer IDs, all required.
    ''' </summary>
    Private Sub DownLoadxAddresses()
        ' Get tables from the Server

        Const sTableName As String = "Addresses"

        Dim ds As DataSet
        Dim xAddressesServerID As Decimal
        Dim xAddressesAddressLine1 As String
        Dim xAddressesAddressLine2 As String
        Dim xAddressesSuburbServerID As Int64
        Dim xAddressesCarerServerID1 As Int64
        Dim xAddressesCarerServerID2 As Int64
        Dim xAddressesCarerServerID3 As Int64
        Dim xAddressesCarerServerID4 As Int64
        Dim xAddressesCarerServerID5 As Int64


        Try
            ds = ws.DownloadFromServer_xAddresses(strWebPassword)
            If ds Is Nothing Then
                lblMsg.Text = "Error - Downloading " & sTableName & "..."
                Application.DoEvents()
                Exit Sub
            End If
            If ds.Tables(0).Rows.Count = 0 Then Exit Sub

            lblStatus.Text = "Downloading " & sTableName & "..."
            Application.DoEvents()

            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = ds.Tables(0).Rows.Count
            ProgressBar1.Value = 0
            ProgressBar1.Refresh()
            Application.DoEvents()

            Using cn As New SqlConnection(gConnectionString)
                cn.Open()

                ' Insert or Update
                For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                    Try
                        ProgressBar1.PerformStep()
                        Application.DoEvents()

                        ' None of the nine columns is checked for DBNull. An address with only
                        ' three carers must still send values in columns 4 to 8, or the row throws
                        ' and is skipped.
                        xAddressesServerID = CType(ds.Tables(0).Rows(i).Item(0), Decimal)
                        xAddressesAddressLine1 = CType(ds.Tables(0).Rows(i).Item(1), String)
                        xAddressesAddressLine2 = CType(ds.Tables(0).Rows(i).Item(2), String)
                        xAddressesSuburbServerID = CType(ds.Tables(0).Rows(i).Item(3), Int64)
                        xAddressesCarerServerID1 = CType(ds.Tables(0).Rows(i).Item(4), Int64)
                        xAddressesCarerServerID2 = CType(ds.Tables(0).Rows(i).Item(5), Int64)
                        xAddressesCarerServerID3 = CType(ds.Tables(0).Rows(i).Item(6), Int64)
                        xAddressesCarerServerID4 = CType(ds.Tables(0).Rows(i).Item(7), Int64)
                        xAddressesCarerServerID5 = CType(ds.Tables(0).Rows(i).Item(8), Int64)

                        ' Empty text from AddressesCheck selects insert, anything else update.
                        If String.IsNullOrEmpty(AddressesCheck(xAddressesServerID)) Then
                            xAddressesInsert(Convert.ToInt64(xAddressesServerID), xAddressesAddressLine1, xAddressesAddressLine2, xAddressesSuburbServerID, xAddressesCarerServerID1, xAddressesCarerServerID2, xAddressesCarerServerID3, xAddressesCarerServerID4, xAddressesCarerServerID5) 'Insert
                        Else
                            xAddressesUpdate(Convert.ToInt64(xAddressesServerID), xAddressesAddressLine1, xAddressesAddressLine2, xAddressesSuburbServerID, xAddressesCarerServerID1, xAddressesCarerServerID2, xAddressesCarerServerID3, xAddressesCarerServerID4, xAddressesCarerServerID5) 'Update
                        End If
                    Catch ex As Exception
                        MessageBox.Show("DownLoadxAddresses - " & ex.Message)
                    End Try
                Next
                cn.Close()
            End Using
        Catch ex As Exception
            ' Throw back to caller - paranoid
            Throw New ApplicationException
        End Try

    End Sub

    ''' <summary>
    ''' Downloads Jobs and inserts or updates each row by server ID. End date, client ID and status
    ''' may be null; the other columns may not.
    ''' </summary>
    Private Sub DownLoadtJobs()
        ' Get tables from the Server

        Const sTableName As String = "Jobs"

        Dim ds As DataSet
        Dim xJobsServerID As Decimal
        Dim xJobsJobName As String
        Dim xJobsStartDate As DateTime
        Dim xJobsHasEndDate As Boolean
        Dim xJobsEndDate As String
        Dim xJobsAttributes As String
        Dim xJobsxClientServerID As Nullable(Of Decimal)
        Dim xJobsFollowUpCall As Boolean
        Dim xJobsFollowUpCallDate As DateTime
        Dim xJobsxStatusServerID As String

        Try
            ' Jobs is the only table requested with False as the second argument.
            ds = ws.DownloadFromServer_tJobs(strWebPassword, False)
            If ds Is Nothing Then
                lblMsg.Text = "Error - Downloading " & sTableName & "..."
                Application.DoEvents()
                Exit Sub
            End If
            If ds.Tables(0).Rows.Count = 0 Then Exit Sub

            lblStatus.Text = "Downloading " & sTableName & "..."
            Application.DoEvents()

            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = ds.Tables(0).Rows.Count
            ProgressBar1.Value = 0
            ProgressBar1.Refresh()
            Application.DoEvents()

            Using cn As New SqlConnection(gConnectionString)
                cn.Open()

                ' Insert or Update
                For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                    Try
                        ProgressBar1.PerformStep()
                        Application.DoEvents()

                        ' The server ID stays a Decimal and is passed to JobsCheck, tJobsInsert
                        ' and tJobsUpdate without Convert.ToInt64, unlike the other tables.
                        xJobsServerID = CType(ds.Tables(0).Rows(i).Item(0), Decimal)
                        xJobsJobName = CType(ds.Tables(0).Rows(i).Item(1), String)
                        xJobsStartDate = CType(ds.Tables(0).Rows(i).Item(2), DateTime)
                        xJobsHasEndDate = CType(ds.Tables(0).Rows(i).Item(3), Boolean)
                        ' EndDate is read as a String whatever HasEndDate says. A DBNull here
                        ' is passed on as Nothing.
                        If ds.Tables(0).Rows(i).Item(4) Is DBNull.Value Then
                            xJobsEndDate = Nothing
                        Else
                            xJobsEndDate = CType(ds.Tables(0).Rows(i).Item(4), String)
                        End If
                        xJobsAttributes = CType(ds.Tables(0).Rows(i).Item(5), String)
                        If ds.Tables(0).Rows(i).Item(6) Is DBNull.Value Then
                            xJobsxClientServerID = Nothing
                        Else
                            ' A job without a client reaches the helpers with Nothing as its
                            ' client ID.
                            xJobsxClientServerID = CType(ds.Tables(0).Rows(i).Item(6), Nullable(Of Decimal))
                        End If
                        xJobsFollowUpCall = CType(ds.Tables(0).Rows(i).Item(7), Boolean)
                        ' The follow-up date is cast even when FollowUpCall is False, so a DBNull
                        ' here throws and the job is skipped.
                        xJobsFollowUpCallDate = CType(ds.Tables(0).Rows(i).Item(8), DateTime)
                        ' The status column is also guarded against DBNull.
                        If ds.Tables(0).Rows(i).Item(9) Is DBNull.Value Then
                            ' Assigning 0 to this String variable stores the text "0", so a job
                            ' with no status is sent with status "0" rather than Nothing.
                            xJobsxStatusServerID = 0
                        Else
                            xJobsxStatusServerID = CType(ds.Tables(0).Rows(i).Item(9), String)
                        End If

                        ' Empty text from JobsCheck selects insert, anything else update.
                        If String.IsNullOrEmpty(JobsCheck(xJobsServerID)) Then
                            tJobsInsert(xJobsServerID, xJobsJobName, xJobsStartDate, xJobsHasEndDate, xJobsEndDate, xJobsAttributes, xJobsxClientServerID, xJobsFollowUpCall, xJobsFollowUpCallDate, xJobsxStatusServerID) 'Insert
                        Else
                            tJobsUpdate(xJobsServerID, xJobsJobName, xJobsStartDate, xJobsHasEndDate, xJobsEndDate, xJobsAttributes, xJobsxClientServerID, xJobsFollowUpCall, xJobsFollowUpCallDate, xJobsxStatusServerID) 'Update
                        End If
                    Catch ex As Exception
                        MessageBox.Show("DownLoadtJobs - " & ex.Message)
                    End Try
                Next
                cn.Close()
            End Using
        Catch ex As Exception
            ' Throw back to caller - paranoid
            Throw New ApplicationException
        End Try

    End Sub

    ''' <summary>
    ''' Downloads Users and inserts or updates each row by its Long server ID, clearing any contact
    ''' link for which ContactsCheck returns empty text.
    ''' </summary>
    Private Sub DownLoadxUsers()
        ' Get tables from the Server

        Const sTableName As String = "Users"

        Dim ds As DataSet
        Dim xUsersServerID As Long
        Dim xUsersFirstname As String
        Dim xUsersSurname As String
        Dim xUsersIsInstructor As Boolean
        Dim xUsersNormalHours As Long
        Dim xUsersxContactsServerID As Nullable(Of Long)

        Try
            ds = ws.DownloadFromServer_xUsers(strWebPassword, True)
            If ds Is Nothing Then
                lblMsg.Text = "Error - Downloading " & sTableName & "..."
                Application.DoEvents()
                ' Exit Try leaves the outer Try, and with nothing after End Try the method then
                ' ends, the same result as Exit Sub in the other methods.
                Exit Try
            End If
            If ds.Tables(0).Rows.Count = 0 Then Exit Try

            lblStatus.Text = "Downloading " & sTableName & "..."
            Application.DoEvents()

            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = ds.Tables(0).Rows.Count
            ProgressBar1.Value = 0
            ProgressBar1.Refresh()
            Application.DoEvents()

            Using cn As New SqlConnection(gConnectionString)
                cn.Open()

                ' Insert or Update
                For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                    Try
                        ProgressBar1.PerformStep()
                        Application.DoEvents()

                        ' IDs and hours are read as Long here rather than Decimal, so no
                        ' Convert.ToInt64 is needed below; a DBNull in columns 0 to 4 still throws
                        ' and skips the row.
                        xUsersServerID = CType(ds.Tables(0).Rows(i).Item(0), Long)
                        xUsersFirstname = CType(ds.Tables(0).Rows(i).Item(1), String)
                        xUsersSurname = CType(ds.Tables(0).Rows(i).Item(2), String)
                        xUsersIsInstructor = CType(ds.Tables(0).Rows(i).Item(3), Boolean)
                        xUsersNormalHours = CType(ds.Tables(0).Rows(i).Item(4), Long)
                        ' The contact link is the only nullable column; a DBNull becomes Nothing
                        ' without calling ContactsCheck.
                        If ds.Tables(0).Rows(i).Item(5) Is DBNull.Value Then
                            xUsersxContactsServerID = Nothing
                        Else
                            xUsersxContactsServerID = CType(ds.Tables(0).Rows(i).Item(5), Long?)
                            ' When ContactsCheck returns empty text for the linked ID, the link is
                            ' cleared to Nothing, so the user is still saved but without a
                            ' contact.
                            If String.IsNullOrEmpty(ContactsCheck(xUsersxContactsServerID)) Then
                                xUsersxContactsServerID = Nothing
                            End If
                        End If

                        ' Empty text from UsersCheck selects insert, anything else update.
                        If String.IsNullOrEmpty(UsersCheck(xUsersServerID)) Then
                            xUsersInsert(xUsersServerID, xUsersFirstname, xUsersSurname, xUsersIsInstructor, xUsersNormalHours, xUsersxContactsServerID) 'Insert
                        Else
                            xUsersUpdate(xUsersServerID, xUsersFirstname, xUsersSurname, xUsersIsInstructor, xUsersNormalHours, xUsersxContactsServerID) 'Update
                        End If
                    Catch ex As Exception
                        MessageBox.Show("DownLoadxUsers - " & ex.Message)
                    End Try
                Next
                cn.Close()
            End Using
        Catch ex As Exception
            ' Throw back to caller - paranoid
            Throw New ApplicationException
        End Try

    End Sub
    ''' <summary>
    ''' Downloads PERSON rows keyed by a text ID and inserts or updates each one; all five columns
    ''' are required.
    ''' </summary>
    Private Sub DownLoadPERSON()
        ' Get tables from the Server

        Const sTableName As String = "PERSON"

        Dim ds As DataSet
        Dim xID As String
        Dim xLastname As String
        Dim xIsInstructor As Integer
        Dim xLastModifiedDate As DateTime
        Dim xNormalHours As Decimal

        Try
            ds = ws.DownloadFromServer_PERSON(strWebPassword, True)
            If ds Is Nothing Then
                lblMsg.Text = "Error - Downloading " & sTableName & "..."
                Application.DoEvents()
                Exit Sub
            End If
            If ds.Tables(0).Rows.Count = 0 Then Exit Sub

            lblStatus.Text = "Downloading " & sTableName & "..."
            Application.DoEvents()

            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = ds.Tables(0).Rows.Count
            ProgressBar1.Value = 0
            ProgressBar1.Refresh()
            Application.DoEvents()

            Using cn As New SqlConnection(gConnectionString)
                cn.Open()

                ' Insert or Update
                For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                    Try
                        ProgressBar1.PerformStep()
                        Application.DoEvents()

                        ' The ID is text here, so it reaches PERSONCheck, PERSONInsert and
                        ' PERSONUpdate as a String with no numeric conversion.
                        xID = CType(ds.Tables(0).Rows(i).Item(0), String)
                        xLastname = CType(ds.Tables(0).Rows(i).Item(1), String)
                        ' IsInstructor is read as an Integer, not a Boolean as in DownLoadxUsers.
                        xIsInstructor = CType(ds.Tables(0).Rows(i).Item(2), Integer)
                        xLastModifiedDate = CType(ds.Tables(0).Rows(i).Item(3), DateTime)
                        ' Hours are kept as Decimal, so 7.6 stays 7.6, whereas DownLoadxUsers
                        ' reads hours as Long and 7.6 would become 8 there.
                        xNormalHours = CType(ds.Tables(0).Rows(i).Item(4), Decimal)

                        ' Empty text from PERSONCheck selects insert, anything else update.
                        If String.IsNullOrEmpty(PERSONCheck(xID)) Then
                            PERSONInsert(xID, xLastname, xIsInstructor, xLastModifiedDate, xNormalHours) 'Insert
                        Else
                            PERSONUpdate(xID, xLastname, xIsInstructor, xLastModifiedDate, xNormalHours) 'Update
                        End If
                    Catch ex As Exception
                        MessageBox.Show("DownLoadPERSON - " & ex.Message)
                    End Try
                Next
                cn.Close()
            End Using
        Catch ex As Exception
            ' Throw back to caller - paranoid
            Throw New ApplicationException
        End Try

    End Sub

End Class
