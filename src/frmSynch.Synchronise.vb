Imports System.Data.SqlClient
Imports System.Linq

Partial Public Class frmSynch
    Inherits System.Windows.Forms.Form

#Region " Start "

    ''' <summary>
    ''' Synchronisation runs once the form is on screen, so the status label and progress bar are
    ''' visible while it works. All of it runs on the form's thread, so the DoEvents calls further
    ''' down are what let those controls repaint.
    ''' </summary>
    Private Sub frmSynch_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Synchronise()
    End Sub

    ''' <summary>
    ''' Uploads the clockings and job links not yet sent, then downloads the head office's tables
    ''' in order, with the web password kept in tConfiguration (key WebPassword). lblStatus ends
    ''' with the outcome; lblMsg keeps the error, if any.
    ''' </summary>
    Friend Sub Synchronise()
        ' lblMsg decides the outcome at the end of the method. Clearing it first keeps a message
        ' left from an earlier run from turning a clean run into "failed".
        lblMsg.Text = ""
        Try
            ws = New au.com.valtatia.wstime.Service1
            ' The password is read once, before any call, and every upload and download below
            ' passes this same value to the service.
            strWebPassword = clstConfiguration.GetValue("WebPassword")

            ' Uploads run before the downloads. A short count from an upload only sets lblMsg and
            ' does not throw, so the downloads still run. Any exception from any step skips every
            ' step after it in this list.
            UpLoadtTransactions()
            UpLoadtlnkJobTransactions()
            DownLoadtConfiguration()
            DownLoadtDigitalOutput()
            DownLoadtPublicHolidays()
            DownLoadtTransactionTypes()
            DownLoadxAddressTypes()
            DownLoadxCompanyTypes()
            DownLoadxCountries()
            DownLoadxDepartment()
            DownLoadxPostcodes()
            DownLoadxStatus()
            DownLoadxSuburbs()
            DownLoadxCompanies()
            DownLoadxContacts()
            DownLoadxAddresses()
            DownLoadtJobs()
            DownLoadxUsers()
            DownLoadPERSON()
            DownLoadTEMPLATES()
        Catch ex As Exception
            ' Only the exception's message is kept. The steps after the failing one are not run,
            ' and rows already saved by earlier downloads stay saved.
            lblMsg.Text = "Error - " & ex.Message
        End Try

        ' The outcome rests on lblMsg alone. A row that fails inside DownLoadRows is shown in a
        ' message box but leaves lblMsg alone, so a run with such rows can still end "complete".
        If lblMsg.Text = "" Then
            lblStatus.Text = "Synchronisation complete."
        Else
            lblStatus.Text = "Synchronisation failed."
        End If
    End Sub

#End Region

#Region " Upload "

    ''' <summary>
    ''' Sends the clockings not yet sent.
    ''' </summary>
    Private Sub UpLoadtTransactions()
        ' GetDataSet brings every clocking, sent or not. Select returns a separate array of
        ' matches, so removing those rows inside the loop does not disturb the loop. Rows.Remove
        ' takes a row out of the table rather than marking it deleted, so the count that
        ' UpLoadRows compares drops with it. With 10 clockings of which 4 are sent, 6 rows are
        ' uploaded and the service must answer 6.
        Dim ds As DataSet = clstTransactions.GetDataSet()
        For Each drSent As DataRow In ds.Tables(0).Select("TransactionsIsSent IS NOT NULL")
            ds.Tables(0).Rows.Remove(drSent)
        Next
        ' The delegates are bound here, so the upload uses the service object as it is at this
        ' moment and the status update goes to clstTransactions.
        UpLoadRows("Transactions", ds, AddressOf ws.UploadToServer_tTransactions, AddressOf clstTransactions.UpdateStatus)
    End Sub

    ''' <summary>
    ''' Sends the job links not yet sent; an empty parameter list calls the overload that reads them.
    ''' </summary>
    Private Sub UpLoadtlnkJobTransactions()
        Dim objLinks As New clstlnkJobTransactions
        ' The status update is bound to objLinks, the same object whose GetDataSet produced the
        ' rows, so marking them sent happens through that instance.
        UpLoadRows("Job Transactions", objLinks.GetDataSet(New SqlParameter() {}), AddressOf ws.UploadToServer_tlnkJobTransactions, AddressOf objLinks.UpdateStatus)
    End Sub

    ''' <summary>
    ''' Sends the rows of ds, if any, and marks them sent when the service takes them all; else
    ''' lblMsg tells of the error.
    ''' </summary>
    Private Sub UpLoadRows(ByVal sTableName As String, ByVal ds As DataSet, ByVal upload As Func(Of String, DataSet, Integer), ByVal markSent As Action(Of Boolean))
        ' With nothing to send, the status label is left alone, markSent is not called and no
        ' error is recorded.
        If ds.Tables(0).Rows.Count = 0 Then Exit Sub

        lblStatus.Text = "Uploading " & sTableName & "..."
        ' This lets the label repaint before the call to the service, which blocks the form until
        ' it returns.
        Application.DoEvents()
        ' The service's return value is taken as the number of rows it accepted, and it must equal
        ' the rows sent exactly. If 6 are sent and it answers 5, this goes to the error branch and
        ' markSent is not called at all, so none of the 6 is marked in this run.
        If upload(strWebPassword, ds) = ds.Tables(0).Rows.Count Then
            ' markSent is called once for the whole batch rather than per row, and only after a
            ' full count.
            markSent(True)
        Else
            ' No exception is raised here, so Synchronise carries on downloading. The final status
            ' still reads "failed" because lblMsg is no longer empty.
            lblMsg.Text = "Error - Uploading " & sTableName & "..."
        End If
    End Sub

#End Region

#Region " Look-ups "

    ''' <summary>
    ''' Brings a downloaded look-up table in as DownLoadxStatus does: Nothing from the service is an
    ''' error in lblMsg, an empty table changes nothing, and each row goes through saveRow (Check,
    ''' then Insert or Update); a failing row is reported in a message box and skipped.
    ''' </summary>
    Private Sub DownLoadRows(ByVal sTableName As String, ByVal ds As DataSet, ByVal saveRow As Action(Of DataRow))
        ' A Nothing result records the error and returns rather than throwing, so the remaining
        ' downloads in Synchronise still run.
        If ds Is Nothing Then
            lblMsg.Text = "Error - Downloading " & sTableName & "..."
            Application.DoEvents()
            Exit Sub
        End If
        ' An empty table returns before the status label and progress bar are touched, so they
        ' still show the previous table.
        If ds.Tables(0).Rows.Count = 0 Then Exit Sub

        lblStatus.Text = "Downloading " & sTableName & "..."
        ProgressBar1.Minimum = 0
        ' The bar's range is the row count of this table, reset for each download. PerformStep
        ' advances by the bar's Step and stops at Maximum.
        ProgressBar1.Maximum = ds.Tables(0).Rows.Count
        ProgressBar1.Value = 0
        ProgressBar1.Refresh()
        Application.DoEvents()

        For Each drRow As DataRow In ds.Tables(0).Rows
            Try
                ' The bar steps before the row is saved, so it also moves for rows whose save then
                ' fails.
                ProgressBar1.PerformStep()
                Application.DoEvents()
                ' saveRow gets the row as the service sent it. Each download's lambda reads its
                ' columns by position, so the service's column order must match the helper's
                ' parameter order.
                saveRow(drRow)
            Catch ex As Exception
                ' The message names the table by the dataset's own TableName, not sTableName. The
                ' box waits for the user before the next row. The failure is not written to
                ' lblMsg, and the loop moves on.
                MessageBox.Show("DownLoad" & ds.Tables(0).TableName & " - " & ex.Message)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' A column's value, Nothing for NULL, for the helpers' optional values.
    ''' </summary>
    Private Shared Function SynchOptional(ByVal objValue As Object) As Object
        ' When an optional column is DBNull, the helper receives Nothing in its place. SynchValue
        ' then turns Nothing back into DBNull.Value, so a NULL from the server arrives as NULL
        ' here.
        Return If(objValue Is DBNull.Value, Nothing, objValue)
    End Function

    Private Sub DownLoadtConfiguration()
        DownLoadRows("Configuration", ws.DownloadFromServer_tConfiguration(strWebPassword), _
            Sub(r)
                ' r(0) is the server's key. An empty answer from the Check means no local row
                ' holds it, so the row is inserted. Otherwise the same four values rewrite the
                ' existing row.
                If String.IsNullOrEmpty(ConfigurationCheck(r(0))) Then
                    ConfigurationInsert(r(0), r(1), r(2), SynchOptional(r(3)))
                Else
                    ConfigurationUpdate(r(0), r(1), r(2), SynchOptional(r(3)))
                End If
            End Sub)
    End Sub

    Private Sub DownLoadtDigitalOutput()
        ' This download passes a second argument, True, to the service, unlike the configuration
        ' download above.
        DownLoadRows("Digital Outputs", ws.DownloadFromServer_tDigitalOutput(strWebPassword, True), _
            Sub(r)
                If String.IsNullOrEmpty(DigitalOutputCheck(r(0))) Then
                    DigitalOutputInsert(r(0), r(1), r(2), r(3), r(4))
                Else
                    DigitalOutputUpdate(r(0), r(1), r(2), r(3), r(4))
                End If
            End Sub)
    End Sub

    Private Sub DownLoadtPublicHolidays()
        DownLoadRows("Public Holidays", ws.DownloadFromServer_tPublicHolidays(strWebPassword), _
            Sub(r)
                ' Columns 0 to 4 are passed as they come. Columns 5 to 7 may be NULL on the server
                ' and go through SynchOptional.
                If String.IsNullOrEmpty(PublicHolidayCheck(r(0))) Then
                    PublicHolidaysInsert(r(0), r(1), r(2), r(3), r(4), SynchOptional(r(5)), SynchOptional(r(6)), SynchOptional(r(7)))
                Else
                    PublicHolidaysUpdate(r(0), r(1), r(2), r(3), r(4), SynchOptional(r(5)), SynchOptional(r(6)), SynchOptional(r(7)))
                End If
            End Sub)
    End Sub

    Private Sub DownLoadtTransactionTypes()
        DownLoadRows("Transaction Types", ws.DownloadFromServer_tTransactionTypes(strWebPassword, True), _
            Sub(r)
                ' The first of the four columns is both the key looked up and the first value
                ' written.
                If String.IsNullOrEmpty(TransactionTypesCheck(r(0))) Then
                    TransactionTypesInsert(r(0), r(1), r(2), r(3))
                Else
                    TransactionTypesUpdate(r(0), r(1), r(2), r(3))
                End If
            End Sub)
    End Sub

    Private Sub DownLoadxAddressTypes()
        DownLoadRows("Address Types", ws.DownloadFromServer_xAddressTypes(strWebPassword), _
            Sub(r)
                ' Address types carry three columns, with the key first. The same lambda shape
                ' repeats for company types, countries and departments below.
                If String.IsNullOrEmpty(AddressTypesCheck(r(0))) Then
                    AddressTypesInsert(r(0), r(1), r(2))
                Else
                    AddressTypesUpdate(r(0), r(1), r(2))
                End If
            End Sub)
    End Sub

    Private Sub DownLoadxCompanyTypes()
        DownLoadRows("Company Types", ws.DownloadFromServer_xCompanyTypes(strWebPassword), _
            Sub(r)
                ' The check is named CompanyTypesCheck, while the writers carry the x prefix. Both
                ' are keyed on column 0.
                If String.IsNullOrEmpty(CompanyTypesCheck(r(0))) Then
                    xCompanyTypesInsert(r(0), r(1), r(2))
                Else
                    xCompanyTypesUpdate(r(0), r(1), r(2))
                End If
            End Sub)
    End Sub

    Private Sub DownLoadxCountries()
        DownLoadRows("Countries", ws.DownloadFromServer_xCountries(strWebPassword), _
            Sub(r)
                ' Countries follow the same three-column pattern, with column 0 as the key.
                If String.IsNullOrEmpty(CountriesCheck(r(0))) Then
                    xCountriesInsert(r(0), r(1), r(2))
                Else
                    xCountriesUpdate(r(0), r(1), r(2))
                End If
            End Sub)
    End Sub

    Private Sub DownLoadxDepartment()
        DownLoadRows("Departments", ws.DownloadFromServer_xDepartment(strWebPassword), _
            Sub(r)
                ' Departments use the same pattern, with the key in column 0.
                If String.IsNullOrEmpty(DepartmentCheck(r(0))) Then
                    xDepartmentInsert(r(0), r(1), r(2))
                Else
                    xDepartmentUpdate(r(0), r(1), r(2))
                End If
            End Sub)
    End Sub

    Private Sub DownLoadxPostcodes()
        DownLoadRows("Postcodes", ws.DownloadFromServer_xPostcodes(strWebPassword), _
            Sub(r)
                ' Postcodes have only two columns, the key and one value.
                If String.IsNullOrEmpty(PostcodesCheck(r(0))) Then
                    xPostcodesInsert(r(0), r(1))
                Else
                    xPostcodesUpdate(r(0), r(1))
                End If
            End Sub)
    End Sub

#End Region

#Region " Check, Insert and Update "

    ' Each table's Check returns the local key of the row that holds the server's ID, as text, or
    ' "" when there is none (a failed query also gives "" after a message box). Insert writes the
    ' server's row under the server's ID (IDENTITY_INSERT on for that one batch); Update rewrites
    ' the columns the server sends. Insert and Update raise an ApplicationException on failure.

    Private Function StatusCheck(ByVal decStatusID As Decimal) As String
        ' The key arrives as Decimal and is sent as BigInt. The parameter carries the conversion
        ' when the command runs, so a whole-number ID such as 12 matches the BigInt column.
        Return SynchCheck("xStatus", "StatusID", SynchValue("StatusID", SqlDbType.BigInt, decStatusID))
    End Function

    Private Sub xStatusInsert(ByVal lngStatusID As Long, ByVal strStatusDescription As String)
        ' True wraps the insert in IDENTITY_INSERT, so the local row takes the server's StatusID.
        ' A later run's StatusCheck then finds it by the same ID and updates it instead of
        ' inserting again.
        SynchInsert("xStatus", True, StatusValues(lngStatusID, strStatusDescription))
    End Sub

    Private Sub xStatusUpdate(ByVal lngStatusID As Long, ByVal strStatusDescription As String)
        ' The 1 makes the first parameter of StatusValues, StatusID, the WHERE key.
        ' StatusDescription is the only column rewritten.
        SynchUpdate("xStatus", 1, StatusValues(lngStatusID, strStatusDescription))
    End Sub

    Private Function StatusValues(ByVal lngStatusID As Long, ByVal strStatusDescription As String) As SqlParameter()
        ' The key must stay first. SynchUpdate treats the leading parameters as keys and the rest
        ' as columns to set.
        Return New SqlParameter() {SynchValue("StatusID", SqlDbType.BigInt, lngStatusID), _
                                   SynchValue("StatusDescription", SqlDbType.NVarChar, strStatusDescription)}
    End Function

    Private Function SuburbsCheck(ByVal decSuburbID As Decimal) As String
        Return SynchCheck("xSuburbs", "SuburbID", SynchValue("SuburbID", SqlDbType.BigInt, decSuburbID))
    End Function

    Private Sub xSuburbsInsert(ByVal lngSuburbID As Long, ByVal strSuburbName As String)
        SynchInsert("xSuburbs", True, SuburbValues(lngSuburbID, strSuburbName))
    End Sub

    Private Sub xSuburbsUpdate(ByVal lngSuburbID As Long, ByVal strSuburbName As String)
        SynchUpdate("xSuburbs", 1, SuburbValues(lngSuburbID, strSuburbName))
    End Sub

    Private Function SuburbValues(ByVal lngSuburbID As Long, ByVal strSuburbName As String) As SqlParameter()
        Return New SqlParameter() {SynchValue("SuburbID", SqlDbType.BigInt, lngSuburbID), _
                                   SynchValue("SuburbName", SqlDbType.NVarChar, strSuburbName)}
    End Function

    Private Function CompaniesCheck(ByVal decCompanyID As Decimal) As String
        Return SynchCheck("xCompanies", "CompanyID", SynchValue("CompanyID", SqlDbType.BigInt, decCompanyID))
    End Function

    ''' <summary>
    ''' The head office sends active companies only, so a new one is stored as active.
    ''' </summary>
    Private Sub xCompaniesInsert(ByVal lngCompanyID As Long, ByVal strCompanyName As String, ByVal strCompanyPhone As String, ByVal strCompanyFax As String, ByVal dtCompanyEvLog As Date, ByVal blnCompanyBenefitsPlans As Boolean, ByVal strCompanyABN As String, ByVal lngAddressID As Long, ByVal strCompanyGUID As String)
        ' The values are copied into a list so that extra columns can be appended. CompanyIsActive
        ' is added on insert only, so an update leaves an existing company's active flag as it
        ' stands here.
        Dim prmValues As New List(Of SqlParameter)(CompanyValues(lngCompanyID, strCompanyName, strCompanyPhone, strCompanyFax, dtCompanyEvLog, blnCompanyBenefitsPlans, strCompanyABN, lngAddressID, strCompanyGUID))
        prmValues.Add(SynchValue("CompanyIsActive", SqlDbType.Bit, True))
        SynchInsert("xCompanies", True, prmValues.ToArray())
    End Sub

    Private Sub xCompaniesUpdate(ByVal lngCompanyID As Long, ByVal strCompanyName As String, ByVal strCompanyPhone As String, ByVal strCompanyFax As String, ByVal dtCompanyEvLog As Date, ByVal blnCompanyBenefitsPlans As Boolean, ByVal strCompanyABN As String, ByVal lngAddressID As Long, ByVal strCompanyGUID As String)
        SynchUpdate("xCompanies", 1, CompanyValues(lngCompanyID, strCompanyName, strCompanyPhone, strCompanyFax, dtCompanyEvLog, blnCompanyBenefitsPlans, strCompanyABN, lngAddressID, strCompanyGUID))
    End Sub

    Private Function CompanyValues(ByVal lngCompanyID As Long, ByVal strCompanyName As String, ByVal strCompanyPhone As String, ByVal strCompanyFax As String, ByVal dtCompanyEvLog As Date, ByVal blnCompanyBenefitsPlans As Boolean, ByVal strCompanyABN As String, ByVal lngAddressID As Long, ByVal strCompanyGUID As String) As SqlParameter()
        ' CompanyID comes first as the update key. The other eight parameters are the columns an
        ' update rewrites.
        Return New SqlParameter() {SynchValue("CompanyID", SqlDbType.BigInt, lngCompanyID), _
                                   SynchValue("CompanyName", SqlDbType.NVarChar, strCompanyName), _
                                   SynchValue("CompanyPhone", SqlDbType.NVarChar, strCompanyPhone), _
                                   SynchValue("CompanyFax", SqlDbType.NVarChar, strCompanyFax), _
                                   SynchValue("CompanyEvLog", SqlDbType.DateTime, dtCompanyEvLog), _
                                   SynchValue("CompanyBenefitsPlans", SqlDbType.Bit, blnCompanyBenefitsPlans), _
                                   SynchValue("CompanyABN", SqlDbType.NVarChar, strCompanyABN), _
                                   SynchValue("AddressID", SqlDbType.BigInt, lngAddressID), _
                                   SynchValue("CompanyGUID", SqlDbType.NVarChar, strCompanyGUID)}
    End Function

    Private Function ContactsCheck(ByVal decContactID As Decimal) As String
        Return SynchCheck("xContacts", "ContactID", SynchValue("ContactID", SqlDbType.BigInt, decContactID))
    End Function

    ''' <summary>
    ''' The head office sends active contacts only, so a new one is stored as active. Its code and
    ''' note, which the site gives it, start empty.
    ''' </summary>
    Private Sub xContactsInsert(ByVal lngContactID As Long, ByVal strDisplayAs As String, ByVal strAlphaKey As String, ByVal strFirstName As String, ByVal strFamilyName As String, ByVal strTitle As String, ByVal strSalutation As String, ByVal strEmail As String, ByVal strPhoneHome As String, ByVal strPhoneWork As String, ByVal strPhoneCell As String, ByVal strPhoneFax As String, ByVal blnConsultant As Boolean, ByVal lngCompanyID As Long, ByVal lngAddressHomeID As Long, ByVal lngAddressPostalID As Long, ByVal bytPhoto As Byte(), ByVal decSex As Nullable(Of Decimal), ByVal strDOB As String, ByVal strGUID As String)
        ' ContactIsActive, ContactCode and ContactNote are appended here only. An update through
        ' ContactValues therefore leaves all three as they are in this database.
        Dim prmValues As New List(Of SqlParameter)(ContactValues(lngContactID, strDisplayAs, strAlphaKey, strFirstName, strFamilyName, strTitle, strSalutation, strEmail, strPhoneHome, strPhoneWork, strPhoneCell, strPhoneFax, blnConsultant, lngCompanyID, lngAddressHomeID, lngAddressPostalID, bytPhoto, decSex, strDOB, strGUID))
        prmValues.Add(SynchValue("ContactIsActive", SqlDbType.Bit, True))
        prmValues.Add(SynchValue("ContactCode", SqlDbType.NVarChar, ""))
        prmValues.Add(SynchValue("ContactNote", SqlDbType.NVarChar, ""))
        SynchInsert("xContacts", True, prmValues.ToArray())
    End Sub

    Private Sub xContactsUpdate(ByVal lngContactID As Long, ByVal strDisplayAs As String, ByVal strAlphaKey As String, ByVal strFirstName As String, ByVal strFamilyName As String, ByVal strTitle As String, ByVal strSalutation As String, ByVal strEmail As String, ByVal strPhoneHome As String, ByVal strPhoneWork As String, ByVal strPhoneCell As String, ByVal strPhoneFax As String, ByVal blnConsultant As Boolean, ByVal lngCompanyID As Long, ByVal lngAddressHomeID As Long, ByVal lngAddressPostalID As Long, ByVal bytPhoto As Byte(), ByVal decSex As Nullable(Of Decimal), ByVal strDOB As String, ByVal strGUID As String)
        SynchUpdate("xContacts", 1, ContactValues(lngContactID, strDisplayAs, strAlphaKey, strFirstName, strFamilyName, strTitle, strSalutation, strEmail, strPhoneHome, strPhoneWork, strPhoneCell, strPhoneFax, blnConsultant, lngCompanyID, lngAddressHomeID, lngAddressPostalID, bytPhoto, decSex, strDOB, strGUID))
    End Sub

    Private Function ContactValues(ByVal lngContactID As Long, ByVal strDisplayAs As String, ByVal strAlphaKey As String, ByVal strFirstName As String, ByVal strFamilyName As String, ByVal strTitle As String, ByVal strSalutation As String, ByVal strEmail As String, ByVal strPhoneHome As String, ByVal strPhoneWork As String, ByVal strPhoneCell As String, ByVal strPhoneFax As String, ByVal blnConsultant As Boolean, ByVal lngCompanyID As Long, ByVal lngAddressHomeID As Long, ByVal lngAddressPostalID As Long, ByVal bytPhoto As Byte(), ByVal decSex As Nullable(Of Decimal), ByVal strDOB As String, ByVal strGUID As String) As SqlParameter()
        ' The twenty parameters start with the key. When decSex has no value it boxes to Nothing,
        ' and SynchValue sends that as NULL. A Nothing photo also goes as NULL.
        Return New SqlParameter() {SynchValue("ContactID", SqlDbType.BigInt, lngContactID), _
                                   SynchValue("ContactDisplayAs", SqlDbType.NVarChar, strDisplayAs), _
                                   SynchValue("ContactAlphaKey", SqlDbType.NVarChar, strAlphaKey), _
                                   SynchValue("ContactFirstName", SqlDbType.NVarChar, strFirstName), _
                                   SynchValue("ContactLastName", SqlDbType.NVarChar, strFamilyName), _
                                   SynchValue("ContactPosition", SqlDbType.NVarChar, strTitle), _
                                   SynchValue("ContactSalutation", SqlDbType.NVarChar, strSalutation), _
                                   SynchValue("ContactEmail", SqlDbType.NVarChar, strEmail), _
                                   SynchValue("ContactPhone1", SqlDbType.NVarChar, strPhoneHome), _
                                   SynchValue("ContactPhone2", SqlDbType.NVarChar, strPhoneWork), _
                                   SynchValue("ContactMobile", SqlDbType.NVarChar, strPhoneCell), _
                                   SynchValue("ContactFax", SqlDbType.NVarChar, strPhoneFax), _
                                   SynchValue("ContactIsConsultant", SqlDbType.Bit, blnConsultant), _
                                   SynchValue("CompanyID", SqlDbType.BigInt, lngCompanyID), _
                                   SynchValue("AddressHomeID", SqlDbType.BigInt, lngAddressHomeID), _
                                   SynchValue("AddressPostalID", SqlDbType.BigInt, lngAddressPostalID), _
                                   SynchValue("ContactPicture", SqlDbType.Image, bytPhoto), _
                                   SynchValue("ContactSex", SqlDbType.Decimal, decSex), _
                                   SynchValue("ContactDOB", SqlDbType.NVarChar, strDOB), _
                                   SynchValue("ContactGUID", SqlDbType.NVarChar, strGUID)}
    End Function

    Private Function AddressesCheck(ByVal decAddressID As Decimal) As String
        Return SynchCheck("xAddresses", "AddressID", SynchValue("AddressID", SqlDbType.BigInt, decAddressID))
    End Function

    Private Sub xAddressesInsert(ByVal lngAddressID As Long, ByVal strAddressLine1 As String, ByVal strAddressLine2 As String, ByVal lngSuburbID As Long, ByVal lngCarerID1 As Long, ByVal lngCarerID2 As Long, ByVal lngCarerID3 As Long, ByVal lngCarerID4 As Long, ByVal lngCarerID5 As Long)
        SynchInsert("xAddresses", True, AddressValues(lngAddressID, strAddressLine1, strAddressLine2, lngSuburbID, lngCarerID1, lngCarerID2, lngCarerID3, lngCarerID4, lngCarerID5))
    End Sub

    Private Sub xAddressesUpdate(ByVal lngAddressID As Long, ByVal strAddressLine1 As String, ByVal strAddressLine2 As String, ByVal lngSuburbID As Long, ByVal lngCarerID1 As Long, ByVal lngCarerID2 As Long, ByVal lngCarerID3 As Long, ByVal lngCarerID4 As Long, ByVal lngCarerID5 As Long)
        SynchUpdate("xAddresses", 1, AddressValues(lngAddressID, strAddressLine1, strAddressLine2, lngSuburbID, lngCarerID1, lngCarerID2, lngCarerID3, lngCarerID4, lngCarerID5))
    End Sub

    Private Function AddressValues(ByVal lngAddressID As Long, ByVal strAddressLine1 As String, ByVal strAddressLine2 As String, ByVal lngSuburbID As Long, ByVal lngCarerID1 As Long, ByVal lngCarerID2 As Long, ByVal lngCarerID3 As Long, ByVal lngCarerID4 As Long, ByVal lngCarerID5 As Long) As SqlParameter()
        ' The five carer IDs are plain Long values. A row that does not fit Long fails in the
        ' lambda's call and is skipped by DownLoadRows.
        Return New SqlParameter() {SynchValue("AddressID", SqlDbType.BigInt, lngAddressID), _
                                   SynchValue("AddressLine1", SqlDbType.NVarChar, strAddressLine1), _
                                   SynchValue("AddressLine2", SqlDbType.NVarChar, strAddressLine2), _
                                   SynchValue("SuburbID", SqlDbType.BigInt, lngSuburbID), _
                                   SynchValue("CarerID1", SqlDbType.BigInt, lngCarerID1), _
                                   SynchValue("CarerID2", SqlDbType.BigInt, lngCarerID2), _
                                   SynchValue("CarerID3", SqlDbType.BigInt, lngCarerID3), _
                                   SynchValue("CarerID4", SqlDbType.BigInt, lngCarerID4), _
                                   SynchValue("CarerID5", SqlDbType.BigInt, lngCarerID5)}
    End Function

    Private Function JobsCheck(ByVal decJobID As Decimal) As String
        ' Unlike the other tables, tJobs is matched on a Decimal parameter for JobID.
        Return SynchCheck("tJobs", "JobID", SynchValue("JobID", SqlDbType.Decimal, decJobID))
    End Function

    ''' <summary>
    ''' The head office sends the jobs not yet complete, so a new one is stored as active and not
    ''' complete, where the job screens list it.
    ''' </summary>
    Private Sub tJobsInsert(ByVal decJobID As Decimal, ByVal strJobName As String, ByVal dtStartDate As Date, ByVal blnHasEndDate As Boolean, ByVal strEndDate As String, ByVal strAttributes As String, ByVal decClientID As Nullable(Of Decimal), ByVal blnFollowUpCall As Boolean, ByVal dtFollowUpCallDate As Date, ByVal strStatusID As String)
        ' JobIsActive and JobIsComplete are set on insert only. An update through JobValues leaves
        ' both flags as they are in this database.
        Dim prmValues As New List(Of SqlParameter)(JobValues(decJobID, strJobName, dtStartDate, blnHasEndDate, strEndDate, strAttributes, decClientID, blnFollowUpCall, dtFollowUpCallDate, strStatusID))
        prmValues.Add(SynchValue("JobIsActive", SqlDbType.Bit, True))
        prmValues.Add(SynchValue("JobIsComplete", SqlDbType.Bit, False))
        SynchInsert("tJobs", True, prmValues.ToArray())
    End Sub

    Private Sub tJobsUpdate(ByVal decJobID As Decimal, ByVal strJobName As String, ByVal dtStartDate As Date, ByVal blnHasEndDate As Boolean, ByVal strEndDate As String, ByVal strAttributes As String, ByVal decClientID As Nullable(Of Decimal), ByVal blnFollowUpCall As Boolean, ByVal dtFollowUpCallDate As Date, ByVal strStatusID As String)
        SynchUpdate("tJobs", 1, JobValues(decJobID, strJobName, dtStartDate, blnHasEndDate, strEndDate, strAttributes, decClientID, blnFollowUpCall, dtFollowUpCallDate, strStatusID))
    End Sub

    ''' <summary>
    ''' The job's name is its number on this site's screens, its attributes the description, its
    ''' client the company; the end date counts only when the job has one.
    ''' </summary>
    Private Function JobValues(ByVal decJobID As Decimal, ByVal strJobName As String, ByVal dtStartDate As Date, ByVal blnHasEndDate As Boolean, ByVal strEndDate As String, ByVal strAttributes As String, ByVal decClientID As Nullable(Of Decimal), ByVal blnFollowUpCall As Boolean, ByVal dtFollowUpCallDate As Date, ByVal strStatusID As String) As SqlParameter()
        ' Without an end date the value stays Nothing and goes to the column as NULL, whatever
        ' strEndDate holds.
        Dim objEndDate As Object = Nothing
        ' CDate parses the text by the current culture. Text it cannot read throws here, before
        ' any SQL runs, and DownLoadRows then reports that job and skips it.
        If blnHasEndDate Then objEndDate = CDate(strEndDate)

        ' JobID leads as the update key. The column names, JobCompeteDate included, are used
        ' exactly as the table has them.
        Return New SqlParameter() {SynchValue("JobID", SqlDbType.Decimal, decJobID), _
                                   SynchValue("JobNumber", SqlDbType.NVarChar, strJobName), _
                                   SynchValue("JobDescription", SqlDbType.NVarChar, strAttributes), _
                                   SynchValue("JobDate", SqlDbType.DateTime, dtStartDate), _
                                   SynchValue("JobCompeteDate", SqlDbType.DateTime, objEndDate), _
                                   SynchValue("CompanyID", SqlDbType.BigInt, decClientID), _
                                   SynchValue("JobFollowUpCall", SqlDbType.Bit, blnFollowUpCall), _
                                   SynchValue("JobFollowUpCallDate", SqlDbType.DateTime, dtFollowUpCallDate), _
                                   SynchValue("StatusID", SqlDbType.BigInt, CLng(strStatusID))}
    End Function

    Private Function UsersCheck(ByVal lngUserID As Long) As String
        ' This key arrives as Long, unlike the Decimal keys of the tables above.
        Return SynchCheck("xUsers", "UserID", SynchValue("UserID", SqlDbType.BigInt, lngUserID))
    End Function

    ''' <summary>
    ''' The head office sends active users only, so a new one is stored as active.
    ''' </summary>
    Private Sub xUsersInsert(ByVal lngUserID As Long, ByVal strFirstname As String, ByVal strSurname As String, ByVal blnIsInstructor As Boolean, ByVal lngNormalHours As Long, ByVal lngContactID As Nullable(Of Long))
        Dim prmValues As New List(Of SqlParameter)(UserValues(lngUserID, strFirstname, strSurname, blnIsInstructor, lngNormalHours, lngContactID))
        ' UserIsActive is appended on insert only. An update does not touch it.
        prmValues.Add(SynchValue("UserIsActive", SqlDbType.Bit, True))
        SynchInsert("xUsers", True, prmValues.ToArray())
    End Sub

    Private Sub xUsersUpdate(ByVal lngUserID As Long, ByVal strFirstname As String, ByVal strSurname As String, ByVal blnIsInstructor As Boolean, ByVal lngNormalHours As Long, ByVal lngContactID As Nullable(Of Long))
        SynchUpdate("xUsers", 1, UserValues(lngUserID, strFirstname, strSurname, blnIsInstructor, lngNormalHours, lngContactID))
    End Sub

    Private Function UserValues(ByVal lngUserID As Long, ByVal strFirstname As String, ByVal strSurname As String, ByVal blnIsInstructor As Boolean, ByVal lngNormalHours As Long, ByVal lngContactID As Nullable(Of Long)) As SqlParameter()
        ' UserNormalHours is passed as a Long but typed Decimal in the parameter, so the column
        ' receives a decimal value.
        Return New SqlParameter() {SynchValue("UserID", SqlDbType.BigInt, lngUserID), _
                                   SynchValue("UserFirstName", SqlDbType.NVarChar, strFirstname), _
                                   SynchValue("UserSurname", SqlDbType.NVarChar, strSurname), _
                                   SynchValue("UserIsInstructor", SqlDbType.Bit, blnIsInstructor), _
                                   SynchValue("UserNormalHours", SqlDbType.Decimal, lngNormalHours), _
                                   SynchValue("ContactID", SqlDbType.BigInt, lngContactID)}
    End Function

    Private Function PERSONCheck(ByVal strPERSONID As String) As String
        ' PERSON is keyed by PERSONID as text, so the match depends on the server's text and this
        ' table's text being equal.
        Return SynchCheck("PERSON", "PERSONID", SynchValue("PERSONID", SqlDbType.NVarChar, strPERSONID))
    End Function

    ''' <summary>
    ''' A PERSON row is a vein registration of the contact whose ID is its PERSONID; the program
    ''' finds it by REGISTRATIONNO and reads a STATUS as registered.
    ''' </summary>
    Private Sub PERSONInsert(ByVal strPERSONID As String, ByVal strLastname As String, ByVal intIsInstructor As Integer, ByVal dtLastModifiedDate As Date, ByVal decNormalHours As Decimal)
        Dim prmValues As New List(Of SqlParameter)(PERSONValues(strPERSONID, strLastname, intIsInstructor, dtLastModifiedDate, decNormalHours))
        ' REGISTRATIONNO is PERSONID converted to a number, so "42" is stored as 42. Text that is
        ' not numeric throws before the insert and the row is skipped.
        prmValues.Add(SynchValue("REGISTRATIONNO", SqlDbType.BigInt, CLng(strPERSONID)))
        prmValues.Add(SynchValue("STATUS", SqlDbType.NVarChar, "Registered"))
        ' False leaves out IDENTITY_INSERT, and every column written is named in the parameters.
        ' REGISTRATIONNO and STATUS are set on insert only; an update leaves them alone.
        SynchInsert("PERSON", False, prmValues.ToArray())
    End Sub

    Private Sub PERSONUpdate(ByVal strPERSONID As String, ByVal strLastname As String, ByVal intIsInstructor As Integer, ByVal dtLastModifiedDate As Date, ByVal decNormalHours As Decimal)
        SynchUpdate("PERSON", 1, PERSONValues(strPERSONID, strLastname, intIsInstructor, dtLastModifiedDate, decNormalHours))
    End Sub

    Private Function PERSONValues(ByVal strPERSONID As String, ByVal strLastname As String, ByVal intIsInstructor As Integer, ByVal dtLastModifiedDate As Date, ByVal decNormalHours As Decimal) As SqlParameter()
        Return New SqlParameter() {SynchValue("PERSONID", SqlDbType.NVarChar, strPERSONID), _
                                   SynchValue("LASTNAME", SqlDbType.NVarChar, strLastname), _
                                   SynchValue("ISINSTRUCTOR", SqlDbType.Int, intIsInstructor), _
                                   SynchValue("LASTMODIFIEDDATE", SqlDbType.DateTime, dtLastModifiedDate), _
                                   SynchValue("NORMALHOURS", SqlDbType.Decimal, decNormalHours)}
    End Function

    ''' <summary>
    ''' A template is known by its code and valid code; its TEMPLATEID is this database's own.
    ''' </summary>
    Private Function TEMPLATESCheck(ByVal strTemplateCode As String, ByVal decValidCode As Decimal) As String
        ' Both values go into the WHERE clause joined by AND. The TEMPLATEID that comes back is
        ' the local key, not a value from the server.
        Return SynchCheck("TEMPLATES", "TEMPLATEID", SynchValue("TEMPLATECODE", SqlDbType.NVarChar, strTemplateCode), _
                                                     SynchValue("VALIDCODE", SqlDbType.Decimal, decValidCode))
    End Function

    Private Sub TEMPLATESInsert(ByVal strTemplateCode As String, ByVal strFingerSelect As String, ByVal decValidCode As Decimal, ByVal decFmt As Decimal, ByVal bytGuar As Byte(), ByVal decResidentID As Decimal)
        ' False leaves out IDENTITY_INSERT. TEMPLATEID is not among the parameters, so the
        ' database fills it.
        SynchInsert("TEMPLATES", False, TEMPLATESValues(strTemplateCode, strFingerSelect, decValidCode, decFmt, bytGuar, decResidentID))
    End Sub

    Private Sub TEMPLATESUpdate(ByVal strTemplateCode As String, ByVal strFingerSelect As String, ByVal decValidCode As Decimal, ByVal decFmt As Decimal, ByVal bytGuar As Byte(), ByVal decResidentID As Decimal)
        ' The 2 makes TEMPLATECODE and VALIDCODE the WHERE keys. This is why those two lead in
        ' TEMPLATESValues, ahead of FINGERSELECT, although the method's own argument order
        ' differs.
        SynchUpdate("TEMPLATES", 2, TEMPLATESValues(strTemplateCode, strFingerSelect, decValidCode, decFmt, bytGuar, decResidentID))
    End Sub

    Private Function TEMPLATESValues(ByVal strTemplateCode As String, ByVal strFingerSelect As String, ByVal decValidCode As Decimal, ByVal decFmt As Decimal, ByVal bytGuar As Byte(), ByVal decResidentID As Decimal) As SqlParameter()
        ' Keep TEMPLATECODE and VALIDCODE as the first two. Moving either would change which
        ' columns the update matches on and which it rewrites.
        Return New SqlParameter() {SynchValue("TEMPLATECODE", SqlDbType.NVarChar, strTemplateCode), _
                                   SynchValue("VALIDCODE", SqlDbType.Decimal, decValidCode), _
                                   SynchValue("FINGERSELECT", SqlDbType.NVarChar, strFingerSelect), _
                                   SynchValue("FMT", SqlDbType.Decimal, decFmt), _
                                   SynchValue("GUAR", SqlDbType.Image, bytGuar), _
                                   SynchValue("RESIDENTID", SqlDbType.Decimal, decResidentID)}
    End Function

#End Region

#Region " Shared by the tables "

    ''' <summary>
    ''' The value of one column, named as its parameter; Nothing is sent as NULL.
    ''' </summary>
    Private Shared Function SynchValue(ByVal strColumn As String, ByVal sdtType As SqlDbType, ByVal objValue As Object) As SqlParameter
        ' The parameter name is the column name with "@" in front. SynchColumn strips it back off
        ' to build the SQL text, so one object names both the column and its value.
        Dim prmValue As New SqlParameter("@" & strColumn, sdtType)
        ' Only Nothing becomes DBNull.Value. False, 0 and empty arrays are kept as they are.
        prmValue.Value = If(objValue, DBNull.Value)
        Return prmValue
    End Function

    Private Shared Function SynchColumn(ByVal prmValue As SqlParameter) As String
        ' For example, "@StatusID" becomes "[StatusID]". The brackets let names such as STATUS be
        ' used as columns.
        Return "[" & prmValue.ParameterName.Substring(1) & "]"
    End Function

    Private Function SynchCheck(ByVal strTable As String, ByVal strKeyColumn As String, ByVal ParamArray prmKeys() As SqlParameter) As String
        Dim strReturn As String = ""

        Try
            ' For TEMPLATES this builds SELECT [TEMPLATEID] FROM [TEMPLATES] WHERE ([TEMPLATECODE]
            ' = @TEMPLATECODE) AND ([VALIDCODE] = @VALIDCODE). With a single key there is one
            ' bracketed condition.
            Dim strSQL As String = "SELECT [" & strKeyColumn & "] FROM [" & strTable & "] WHERE " & _
                String.Join(" AND ", prmKeys.Select(Function(p) "(" & SynchColumn(p) & " = " & p.ParameterName & ")"))

            ' Each check opens its own connection from the shared connection string and closes it
            ' at the end of the Using block.
            Using dbConnection As New SqlConnection(gConnectionString)
                dbConnection.Open()
                Using dbCommand As New SqlCommand(strSQL, dbConnection)
                    ' A SqlParameter cannot be added to a second command's collection while it
                    ' sits in another. This is why each Check, Insert and Update call builds new
                    ' parameters instead of reusing one set.
                    dbCommand.Parameters.AddRange(prmKeys)
                    Using objResult As SqlDataReader = dbCommand.ExecuteReader
                        ' When several rows match, the last one read wins. When none match,
                        ' strReturn stays "", which the callers read as "not here".
                        While objResult.Read = True
                            strReturn = objResult(0).ToString()
                        End While
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ' The error is shown and swallowed, and "" is returned, so the calling lambda takes
            ' the insert branch for that row.
            MessageBox.Show("frmSynch (" & strTable & "Check) - " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return strReturn
    End Function

    Private Sub SynchInsert(ByVal strTable As String, ByVal blnKeepIdentity As Boolean, ByVal prmValues() As SqlParameter)
        Try
            ' For xStatus this gives INSERT INTO [xStatus] ([StatusID], [StatusDescription])
            ' VALUES (@StatusID, @StatusDescription), with the columns in the parameters' order.
            Dim strSQL As String = "INSERT INTO [" & strTable & "] (" & String.Join(", ", prmValues.Select(AddressOf SynchColumn)) & ") " & _
                "VALUES (" & String.Join(", ", prmValues.Select(Function(p) p.ParameterName)) & ")"
            If blnKeepIdentity Then
                ' IDENTITY_INSERT belongs to the session and applies to one table at a time.
                ' Turning it off in the same batch ends it before the connection is closed.
                strSQL = "SET IDENTITY_INSERT " & strTable & " ON " & strSQL & " SET IDENTITY_INSERT " & strTable & " OFF"
            End If

            Using dbConnection As New SqlConnection(gConnectionString)
                dbConnection.Open()
                Using dbCommand As New SqlCommand(strSQL, dbConnection)
                    dbCommand.Parameters.AddRange(prmValues)
                    ' The count of affected rows is not checked. A failed insert shows up only as
                    ' an exception.
                    dbCommand.ExecuteNonQuery()
                End Using
            End Using
        Catch ex As Exception
            ' The original exception is kept as the inner exception. DownLoadRows shows only this
            ' outer message and skips the row.
            Throw New ApplicationException("frmSynch.Insert: Error inserting record to table """ & strTable & """: " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The first intKeys values find the row; the others are written to it.
    ''' </summary>
    Private Sub SynchUpdate(ByVal strTable As String, ByVal intKeys As Integer, ByVal prmValues() As SqlParameter)
        Try
            ' With 2 keys for TEMPLATES this gives UPDATE [TEMPLATES] SET [FINGERSELECT] =
            ' @FINGERSELECT, [FMT] = @FMT, [GUAR] = @GUAR, [RESIDENTID] = @RESIDENTID WHERE
            ' ([TEMPLATECODE] = @TEMPLATECODE) AND ([VALIDCODE] = @VALIDCODE).
            Dim strSQL As String = "UPDATE [" & strTable & "] SET " & _
                String.Join(", ", prmValues.Skip(intKeys).Select(Function(p) SynchColumn(p) & " = " & p.ParameterName)) & " WHERE " & _
                String.Join(" AND ", prmValues.Take(intKeys).Select(Function(p) "(" & SynchColumn(p) & " = " & p.ParameterName & ")"))

            Using dbConnection As New SqlConnection(gConnectionString)
                dbConnection.Open()
                Using dbCommand As New SqlCommand(strSQL, dbConnection)
                    ' Every parameter is added, keys included, because the SET part and the WHERE
                    ' part both refer to them by name.
                    dbCommand.Parameters.AddRange(prmValues)
                    ' No matching row counts as a failure. Otherwise a Check that found the row
                    ' and an update that misses it would pass unnoticed.
                    If dbCommand.ExecuteNonQuery() = 0 Then
                        Throw New ApplicationException("Record not found in table """ & strTable & """.")
                    End If
                End Using
            End Using
        Catch ex As Exception
            ' The not-found exception above is caught here as well, so its text appears inside
            ' this message after the table name.
            Throw New ApplicationException("frmSynch.Update: Error updating record in table """ & strTable & """: " & ex.Message, ex)
        End Try
    End Sub

#End Region

End Class
