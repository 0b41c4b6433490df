Imports System.Configuration
Imports System.Windows.Forms
Imports TorsaNo

''' <summary>
''' Synchronisation with the head office through frmSynch, against the WsTime stand-in started with
''' the password below and a new data file (its sample rows) at the program's web-service address.
''' </summary>
Public Class SynchTests
    Implements IClassFixture(Of TestDatabase)

    Private Const m_strWebPassword As String = "TorsaNoTests"

    Public Sub New()
        ' Mono reads My.Settings from the started program's config, which a test run lacks: the
        ' tests' own config names the web service's address when it is not the default one.
        Dim cssSection As ClientSettingsSection = TryCast(ConfigurationManager.GetSection("applicationSettings/TorsaNo.My.MySettings"), ClientSettingsSection)
        If cssSection IsNot Nothing Then
            Global.TorsaNo.My.MySettings.Default("TorsaNo_au_com_valtatia_wstime_Service1") = cssSection.Settings.Get("TorsaNo_au_com_valtatia_wstime_Service1").Value.ValueXml.InnerText
        End If
    End Sub

    ''' <summary>
    ''' Runs the screen's synchronisation with the web password set to strPassword. A message box
    ''' that a failing row opens is closed and its text kept in lstMessages, so a failure does not
    ''' wait for a click.
    ''' </summary>
    Private Shared Function Synchronise(ByVal strPassword As String, ByVal lstMessages As List(Of String)) As frmSynch
        nonquerySQL("DELETE FROM tConfiguration WHERE (ConfigurationKey = 'WebPassword')")
        Call New clsApplicationDatabaseFunctions().ConfigurationInsert("WebPassword", strPassword, "Head office web service password")

        Dim frm As New frmSynch
        lstMessages.AddRange(Messages(AddressOf frm.Synchronise))
        Return frm
    End Function

    <Fact>
    Public Sub SynchroniseBringsEveryDownloadedTableIntoTheProgramsTables()
        Dim lstMessages As New List(Of String)
        Using frm As frmSynch = Synchronise(m_strWebPassword, lstMessages)
            Assert.Empty(lstMessages)
            Assert.Equal("Synchronisation complete.", frm.lblStatus.Text)
        End Using

        Assert.Equal("Open", Row("SELECT StatusDescription FROM xStatus WHERE (StatusID = 1)")(0))
        Assert.Equal("Geelong", Row("SELECT SuburbName FROM xSuburbs WHERE (SuburbID = 2)")(0))
        Assert.Equal("12 Church St", Row("SELECT AddressLine1 FROM xAddresses WHERE (AddressID = 1)")(0))

        Dim drCompany As DataRow = Row("SELECT CompanyName, CompanyIsActive, AddressID FROM xCompanies WHERE (CompanyID = 301)")
        Assert.Equal(New Object() {"Valley Steel Pty Ltd", True, 1L}, drCompany.ItemArray)

        Dim drContact As DataRow = Row("SELECT ContactFirstName, ContactLastName, ContactMobile, CompanyID, ContactIsActive, ContactCode, ContactSex, ContactDOB FROM xContacts WHERE (ContactID = 1002)")
        Assert.Equal(New Object() {"Mai", "Nguyen", "0423 456 789", 301L, True, "", DBNull.Value, DBNull.Value}, drContact.ItemArray)

        Dim drJob As DataRow = Row("SELECT JobNumber, JobDescription, JobCompeteDate, CompanyID, StatusID, JobIsActive, JobIsComplete FROM tJobs WHERE (JobID = 501)")
        Assert.Equal(New Object() {"1024CS", "Carbon steel frames", New Date(2025, 6, 30), 301L, 1L, True, False}, drJob.ItemArray)
        Assert.Equal(DBNull.Value, Row("SELECT JobCompeteDate FROM tJobs WHERE (JobID = 502)")(0))

        Dim drUser As DataRow = Row("SELECT UserFirstName, UserSurname, ContactID, UserIsActive FROM xUsers WHERE (UserID = 701)")
        Assert.Equal(New Object() {"Anna", "Lee", 1001L, True}, drUser.ItemArray)

        Assert.True(clsPERSON.CheckRegistered(1001))
        Assert.False(clsPERSON.CheckRegistered(1002))
        Dim drTemplate As DataRow = Row("SELECT RESIDENTID, GUAR FROM TEMPLATES WHERE (TEMPLATECODE = '1001')")
        Assert.Equal(1001D, drTemplate(0))
        Assert.Equal("finger-1001", Text.Encoding.UTF8.GetString(CType(drTemplate(1), Byte())))
    End Sub

    <Fact>
    Public Sub SynchroniseAgainUpdatesTheRowsItWroteInsteadOfAddingThem()
        Dim lstMessages As New List(Of String)
        Synchronise(m_strWebPassword, lstMessages).Dispose()
        nonquerySQL("UPDATE xStatus SET StatusDescription = 'Changed' WHERE (StatusID = 2)")
        nonquerySQL("UPDATE xContacts SET ContactMobile = 'Changed' WHERE (ContactID = 1001)")
        nonquerySQL("UPDATE TEMPLATES SET FINGERSELECT = 'Changed' WHERE (TEMPLATECODE = '1001')")

        Synchronise(m_strWebPassword, lstMessages).Dispose()

        Assert.Empty(lstMessages)
        Assert.Equal("On Hold", Row("SELECT StatusDescription FROM xStatus WHERE (StatusID = 2)")(0))
        Assert.Equal("0412 345 678", Row("SELECT ContactMobile FROM xContacts WHERE (ContactID = 1001)")(0))
        Assert.Equal("1,2", Row("SELECT FINGERSELECT FROM TEMPLATES WHERE (TEMPLATECODE = '1001')")(0))
        Assert.Equal(1L, executescalarSQL("SELECT COUNT(*) FROM TEMPLATES WHERE (TEMPLATECODE = '1001')"))
        Assert.Equal(2L, executescalarSQL("SELECT COUNT(*) FROM xContacts WHERE (ContactID IN (1001, 1002))"))
    End Sub

    <Fact>
    Public Sub AWrongWebPasswordIsReportedAndDownloadsNothing()
        nonquerySQL("DELETE FROM xSuburbs")
        Dim lstMessages As New List(Of String)

        Using frm As frmSynch = Synchronise("not the password", lstMessages)
            Assert.Equal("Synchronisation failed.", frm.lblStatus.Text)
            Assert.StartsWith("Error - Downloading", frm.lblMsg.Text)
        End Using
        Assert.Equal(0L, executescalarSQL("SELECT COUNT(*) FROM xSuburbs"))
    End Sub

End Class
