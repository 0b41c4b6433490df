Imports System.Configuration
Imports System.Windows.Forms
Imports TorsaNo

''' <summary>
''' Synchronisation with the head office through frmSynch, against the WsTime stand-in started with
''' the password below and a new data file (its sample rows) at the program's web-service address.
''' </summary>
Public Class SynchTests
    Implements IClassFixture(Of TestDatabase)

    ''' <summary>
    ''' Each synchronisation that should succeed first writes this value into tConfiguration as
    ''' WebPassword; the wrong-password test passes any other string instead.
    ''' </summary>
    Private Const m_strWebPassword As String = "TorsaNoTests"

    Public Sub New()
        ' Mono reads My.Settings from the started program's config, which a test run lacks: the
        ' tests' own config names the web service's address when it is not the default one.
        Dim cssSection As ClientSettingsSection = TryCast(ConfigurationManager.GetSection("applicationSettings/TorsaNo.My.MySettings"), ClientSettingsSection)
        If cssSection IsNot Nothing Then
            ' The setting is stored as XML in the config, so ValueXml.InnerText takes the address
            ' text out of it. Setting it on the shared Default instance makes it hold for every
            ' frmSynch made later in the run.
            Global.TorsaNo.My.MySettings.Default("TorsaNo_au_com_valtatia_wstime_Service1") = cssSection.Settings.Get("TorsaNo_au_com_valtatia_wstime_Service1").Value.ValueXml.InnerText
        End If
    End Sub

    ''' <summary>
    ''' Runs the screen's synchronisation with the web password set to strPassword. A message box
    ''' that a failing row opens is closed and its text kept in lstMessages, so a failure does not
    ''' wait for a click.
    ''' </summary>
    Private Shared Function Synchronise(ByVal strPassword As String, ByVal lstMessages As List(Of String)) As frmSynch
        ' The old WebPassword row is deleted before the insert, so only strPassword is left for
        ' the form to read, whatever an earlier test wrote.
        nonquerySQL("DELETE FROM tConfiguration WHERE (ConfigurationKey = 'WebPassword')")
        Call New clsApplicationDatabaseFunctions().ConfigurationInsert("WebPassword", strPassword, "Head office web service password")

        ' The form is never shown; Synchronise is called directly on it, and the caller gets the
        ' form back and must dispose it.
        Dim frm As New frmSynch
        lstMessages.AddRange(Messages(AddressOf frm.Synchronise))
        Return frm
    End Function

    <Fact>
    Public Sub SynchroniseBringsEveryDownloadedTableIntoTheProgramsTables()
        Dim lstMessages As New List(Of String)
        Using frm As frmSynch = Synchronise(m_strWebPassword, lstMessages)
            ' An empty list means no row raised a message box during the download.
            Assert.Empty(lstMessages)
            Assert.Equal("Synchronisation complete.", frm.lblStatus.Text)
        End Using

        ' Each check below reads one downloaded row back by its ID from the program's own tables
        ' and compares it with the sample data file.
        Assert.Equal("Open", Row("SELECT StatusDescription FROM xStatus WHERE (StatusID = 1)")(0))
        Assert.Equal("Geelong", Row("SELECT SuburbName FROM xSuburbs WHERE (SuburbID = 2)")(0))
        Assert.Equal("12 Church St", Row("SELECT AddressLine1 FROM xAddresses WHERE (AddressID = 1)")(0))

        Dim drCompany As DataRow = Row("SELECT CompanyName, CompanyIsActive, AddressID FROM xCompanies WHERE (CompanyID = 301)")
        ' ItemArray is compared column by column, so the types must match as well: ID columns come
        ' back as Long and bit columns as Boolean.
        Assert.Equal(New Object() {"Valley Steel Pty Ltd", True, 1L}, drCompany.ItemArray)

        Dim drContact As DataRow = Row("SELECT ContactFirstName, ContactLastName, ContactMobile, CompanyID, ContactIsActive, ContactCode, ContactSex, ContactDOB FROM xContacts WHERE (ContactID = 1002)")
        ' ContactCode arrives as an empty string, while sex and date of birth stay DBNull, so the
        ' check tells those two cases apart.
        Assert.Equal(New Object() {"Mai", "Nguyen", "0423 456 789", 301L, True, "", DBNull.Value, DBNull.Value}, drContact.ItemArray)

        Dim drJob As DataRow = Row("SELECT JobNumber, JobDescription, JobCompeteDate, CompanyID, StatusID, JobIsActive, JobIsComplete FROM tJobs WHERE (JobID = 501)")
        Assert.Equal(New Object() {"1024CS", "Carbon steel frames", New Date(2025, 6, 30), 301L, 1L, True, False}, drJob.ItemArray)
        ' A job with no complete date in the download keeps DBNull rather than getting a default
        ' date.
        Assert.Equal(DBNull.Value, Row("SELECT JobCompeteDate FROM tJobs WHERE (JobID = 502)")(0))

        Dim drUser As DataRow = Row("SELECT UserFirstName, UserSurname, ContactID, UserIsActive FROM xUsers WHERE (UserID = 701)")
        Assert.Equal(New Object() {"Anna", "Lee", 1001L, True}, drUser.ItemArray)

        ' CheckRegistered is True for the contact whose template came down and False for 1002,
        ' which has none.
        Assert.True(clsPERSON.CheckRegistered(1001))
        Assert.False(clsPERSON.CheckRegistered(1002))
        Dim drTemplate As DataRow = Row("SELECT RESIDENTID, GUAR FROM TEMPLATES WHERE (TEMPLATECODE = '1001')")
        Assert.Equal(1001D, drTemplate(0))
        ' GUAR holds bytes, and reading them as UTF-8 checks that they were stored unchanged.
        Assert.Equal("finger-1001", Text.Encoding.UTF8.GetString(CType(drTemplate(1), Byte())))

        Assert.Equal("Valley Steel Pty Ltd", Row("SELECT ConfigurationValue FROM tConfiguration WHERE (ConfigurationID = 901)")(0))
        Assert.Equal(New Object() {"Gate", True, 5D}, Row("SELECT TriggerName, TriggerIsActive, TriggerOrder FROM tDigitalOutput WHERE (TriggerID = 5)").ItemArray)
        ' The count is compared as a Long, the type executescalarSQL returns here; Assert.Equal
        ' would treat an Integer 0 as different.
        Assert.Equal(0L, executescalarSQL("SELECT COUNT(*) FROM tDigitalOutput WHERE (TriggerID = 6)"))
        Assert.Equal(New Object() {"New Year's Day", New Date(2025, 1, 1), DBNull.Value, DBNull.Value}, Row("SELECT PublicHolidayDescription, PublicHolidayDateTime, PublicHolidayEndDateTime, PublicHolidayIsResolved FROM tPublicHolidays WHERE (PublicHolidayID = 901)").ItemArray)
        ' Holiday 901 above has the end time and resolved flag as DBNull, and 902 has both set, so
        ' null and filled values of these columns are both brought across.
        Assert.Equal(New Object() {New Date(2025, 1, 27, 23, 59, 0), True}, Row("SELECT PublicHolidayEndDateTime, PublicHolidayIsResolved FROM tPublicHolidays WHERE (PublicHolidayID = 902)").ItemArray)
        Assert.Equal(New Object() {"Start Shift", New Date(2024, 1, 1)}, Row("SELECT TransactionTypeDescription, TransactionTypeDate FROM tTransactionTypes WHERE (TransactionTypeID = 1)").ItemArray)
        Assert.Equal("Postal", Row("SELECT AddressTypeName FROM xAddressTypes WHERE (AddressTypeID = 2)")(0))
        Assert.Equal(New Object() {"Supplier", False}, Row("SELECT CompanyTypeName, CompanyTypeShow FROM xCompanyTypes WHERE (CompanyTypeID = 2)").ItemArray)
        Assert.Equal("NZ", Row("SELECT CountryCode FROM xCountries WHERE (CountryID = 2)")(0))
        Assert.Equal("Fabrication", Row("SELECT DepartmentName FROM xDepartment WHERE (DepartmentID = 901)")(0))
        Assert.Equal("3220", Row("SELECT PostcodeNumber FROM xPostcodes WHERE (PostcodeID = 2)")(0))
    End Sub

    <Fact>
    Public Sub SynchroniseAgainUpdatesTheRowsItWroteInsteadOfAddingThem()
        Dim lstMessages As New List(Of String)
        ' The first run writes the rows, and the form is disposed at once because only the
        ' database is checked.
        Synchronise(m_strWebPassword, lstMessages).Dispose()
        ' Each update changes one row the first run wrote, across several tables. The second run
        ' must overwrite these local changes with the downloaded values.
        nonquerySQL("UPDATE xStatus SET StatusDescription = 'Changed' WHERE (StatusID = 2)")
        nonquerySQL("UPDATE xContacts SET ContactMobile = 'Changed' WHERE (ContactID = 1001)")
        nonquerySQL("UPDATE TEMPLATES SET FINGERSELECT = 'Changed' WHERE (TEMPLATECODE = '1001')")
        nonquerySQL("UPDATE xDepartment SET DepartmentName = 'Changed' WHERE (DepartmentID = 902)")
        nonquerySQL("UPDATE tPublicHolidays SET PublicHolidayEndDateTime = '2025-01-02', PublicHolidayIsResolved = 1 WHERE (PublicHolidayID = 901)")

        ' Both runs add to the same lstMessages, so the Empty check below covers both.
        Synchronise(m_strWebPassword, lstMessages).Dispose()

        Assert.Empty(lstMessages)
        Assert.Equal("On Hold", Row("SELECT StatusDescription FROM xStatus WHERE (StatusID = 2)")(0))
        Assert.Equal("0412 345 678", Row("SELECT ContactMobile FROM xContacts WHERE (ContactID = 1001)")(0))
        Assert.Equal("1,2", Row("SELECT FINGERSELECT FROM TEMPLATES WHERE (TEMPLATECODE = '1001')")(0))
        ' These counts show that the second run updated existing rows by key instead of adding
        ' copies.
        Assert.Equal(1L, executescalarSQL("SELECT COUNT(*) FROM TEMPLATES WHERE (TEMPLATECODE = '1001')"))
        Assert.Equal(2L, executescalarSQL("SELECT COUNT(*) FROM xContacts WHERE (ContactID IN (1001, 1002))"))
        Assert.Equal("Dispatch", Row("SELECT DepartmentName FROM xDepartment WHERE (DepartmentID = 902)")(0))
        ' The locally set end time and resolved flag are undone too, because the downloaded nulls
        ' overwrite them.
        Assert.Equal(New Object() {DBNull.Value, DBNull.Value}, Row("SELECT PublicHolidayEndDateTime, PublicHolidayIsResolved FROM tPublicHolidays WHERE (PublicHolidayID = 901)").ItemArray)
        Assert.Equal(2L, executescalarSQL("SELECT COUNT(*) FROM xPostcodes WHERE (PostcodeID IN (1, 2))"))
    End Sub

    <Fact>
    Public Sub SynchroniseUploadsTheUnsentClockingsAndJobLinksAndMarksThemSent()
        ' A fresh clocking is saved, not yet sent, and linked to job 501 from the sample data.
        Dim guidClocking As Guid = SaveTransactionRecord(1001, Now, acAction.Start_Job, 0)
        SaveJobTransactionLink(501, guidClocking, Now)
        Dim lstMessages As New List(Of String)

        Using frm As frmSynch = Synchronise(m_strWebPassword, lstMessages)
            ' An empty lblMsg means the upload reported no error.
            Assert.Equal("", frm.lblMsg.Text)
        End Using

        Assert.Equal(True, Row("SELECT TransactionsIsSent FROM tTransactions WHERE (TransactionID = '" & guidClocking.ToString & "')")(0))
        Assert.Equal(True, Row("SELECT lnkJobTransactionIsSent FROM tlnkJobTransactions WHERE (TransactionID = '" & guidClocking.ToString & "')")(0))
        ' No clocking in the whole table keeps a null sent flag, so clockings left by earlier
        ' tests are uploaded and marked as well.
        Assert.Equal(0L, executescalarSQL("SELECT COUNT(*) FROM tTransactions WHERE (TransactionsIsSent IS NULL)"))
    End Sub

    <Fact>
    Public Sub AWrongWebPasswordIsReportedAndDownloadsAndMarksNothing()
        ' xSuburbs is emptied first, so any download made despite the wrong password would show up
        ' as rows.
        nonquerySQL("DELETE FROM xSuburbs")
        Dim guidClocking As Guid = SaveTransactionRecord(1001, Now, acAction.Start_Shift, 0)
        Dim lstMessages As New List(Of String)

        Using frm As frmSynch = Synchronise("not the password", lstMessages)
            Assert.Equal("Synchronisation failed.", frm.lblStatus.Text)
            ' Only the start of the message is fixed, so StartsWith is used.
            Assert.StartsWith("Error - Downloading", frm.lblMsg.Text)
        End Using
        Assert.Equal(0L, executescalarSQL("SELECT COUNT(*) FROM xSuburbs"))
        ' The clocking's sent flag stays DBNull, so the failed run marks nothing as sent.
        Assert.Equal(DBNull.Value, Row("SELECT TransactionsIsSent FROM tTransactions WHERE (TransactionID = '" & guidClocking.ToString & "')")(0))
    End Sub

End Class
