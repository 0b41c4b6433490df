' Saves the contact edited on this form as a chain of SQL statements built from the form's
' controls and run through executescalarSQL, nonquerySQL and returnSQLDataset. SaveContact first
' rejects a contact code held by another active contact of gCompanyID. It then updates the contact
' whose first and last names match, or inserts a new one, and carries the resulting ContactID into
' the tContactOptions upsert and the default job step. Free text passes through SqlText and combo
' values through SqlNumber before being spliced into the statements. The form closes only after
' every step has run without an exception.
Partial Public Class frmContactAddEdit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs in a fixed order: code check, contact row, options row, default job, close. Each later
    ''' step needs the ContactID produced by the contact step, so the order cannot be changed.
    ''' gCompanyID scopes every lookup and write, and gContactID is only read by the code check.
    ''' </summary>
    Private Sub SaveContact()

        ' Each statement runs as its own call, so an exception part way through leaves the earlier
        ' writes in the database. It also skips Me.Close, so the form stays open with the user's
        ' input intact.
        Try
            ' Holds the ContactID that the options and default job steps key on. It comes from
            ' scope_identity for a new contact and from lngID for an existing one.
            Dim lngContactID As Long
            Dim strContactOptionsSql As String
            Dim lngTest As Long
            Dim strContactSql As String
            Dim lngDefJobTest As Long
            ' 1 or 0 from chkAllowAutoBreak, written to ContactOptionsAutoLogOn.
            Dim intContactOptionsAutoLogOn As Integer

            'Insert new or update existing contact
            If gContactID = 0 Then
            End If

            'check if contactcode exist.
            Dim lngCheckCode As Long
            ' Returns the ContactID of an active contact in this company that already uses the
            ' typed code, or 0 when there is none.
            lngCheckCode = CheckIfContactCode()

            ' A match on the contact being edited is allowed. For example, with gContactID 12, a
            ' code owned by contact 12 passes, while a code owned by contact 7 is rejected. For a
            ' new contact gContactID is 0, so any match rejects.
            If lngCheckCode > 0 And lngCheckCode <> gContactID Then
                ' Selecting and focusing the code box lets the user type a replacement straight
                ' away. Exit Sub leaves the form open and writes nothing.
                MessageBox.Show("Contact code entered already exists. Select new code.", "Data Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtCode.SelectAll()
                txtCode.Focus()
                Exit Sub

            Else
                ' Whether to update or insert is decided by matching first and last names within
                ' the company, not by gContactID. Because the match ignores ContactIsActive, an
                ' inactive contact with the same names is updated rather than duplicated.
                lngID = CheckIfContactExists()

                Dim intContactIsActive As Integer
                ' The checkbox value is used only by the UPDATE statements below.
                If chkIsActive.Checked Then
                    intContactIsActive = 1
                Else
                    intContactIsActive = 0
                End If

                If lngID > 0 Then

                    ' With no payment type chosen, PaymentTypeID is written as Null. Otherwise the
                    ' combo's value goes through SqlNumber.
                    If cmbPaymentType.Value = Nothing Then
                        ' Overwrites ContactPosition, ContactInitials and ContactPhone2 with empty
                        ' text, since the form has no controls for them. Values already stored in
                        ' those columns are lost on every save. The row is picked by lngID, the
                        ' name match.
                        strContactSql = "UPDATE xContacts " & _
                                                 "SET ContactCode = '" & SqlText(txtCode.Text) & "', " & _
                                                 "ContactPosition = '', " & _
                                                 "ContactFirstName = '" & SqlText(txtFirstName.Text) & "', " & _
                                                 "ContactLastName = '" & SqlText(txtLastName.Text) & "', " & _
                                                 "ContactInitials = '', " & _
                                                 "ContactPhone1 = '" & SqlText(txtPhone.Text) & "', " & _
                                                 "ContactPhone2 = '', " & _
                                                 "ContactMobile = '" & SqlText(txtMobile.Text) & "', " & _
                                                 "ContactFax = '" & SqlText(txtFax.Text) & "', " & _
                                                 "ContactEmail = '" & SqlText(txtEmail.Text) & "', " & _
                                                 "ContactNote = '" & SqlText(txtNote.Text) & "', " & _
                                                 "ContactIsActive = " & intContactIsActive & ", " & _
                                                 "SalutationID = " & SqlNumber(cmbSalute.Value) & ", " & _
                                                 "CompanyID = " & gCompanyID & ", " & _
                                                 "PaymentTypeID = Null, " & _
                                                 "ContactEmployeeCode = '" & SqlText(txtEmpCode.Text) & "', " & _
                                                 "ContactEmployeeNumber = '" & SqlText(txtEmpNumber.Text) & "', " & _
                                                 "DepartmentID = " & SqlNumber(cmbDepartment.Value) & " " & _
                                                 "WHERE(ContactID = " & lngID & ")"
                    Else
                        ' Same statement as the branch above, except that PaymentTypeID takes the
                        ' selected combo value.
                        strContactSql = "UPDATE xContacts " & _
                                                 "SET ContactCode = '" & SqlText(txtCode.Text) & "', " & _
                                                 "ContactPosition = '', " & _
                                                 "ContactFirstName = '" & SqlText(txtFirstName.Text) & "', " & _
                                                 "ContactLastName = '" & SqlText(txtLastName.Text) & "', " & _
                                                 "ContactInitials = '', " & _
                                                 "ContactPhone1 = '" & SqlText(txtPhone.Text) & "', " & _
                                                 "ContactPhone2 = '', " & _
                                                 "ContactMobile = '" & SqlText(txtMobile.Text) & "', " & _
                                                 "ContactFax = '" & SqlText(txtFax.Text) & "', " & _
                                                 "ContactEmail = '" & SqlText(txtEmail.Text) & "', " & _
                                                 "ContactNote = '" & SqlText(txtNote.Text) & "', " & _
                                                 "ContactIsActive = " & intContactIsActive & ", " & _
                                                 "SalutationID = " & SqlNumber(cmbSalute.Value) & ", " & _
                                                 "CompanyID = " & gCompanyID & ", " & _
                                                 "PaymentTypeID = " & SqlNumber(cmbPaymentType.Value) & ", " & _
                                                 "ContactEmployeeCode = '" & SqlText(txtEmpCode.Text) & "', " & _
                                                 "ContactEmployeeNumber = '" & SqlText(txtEmpNumber.Text) & "', " & _
                                                 "DepartmentID = " & SqlNumber(cmbDepartment.Value) & " " & _
                                                 "WHERE(ContactID = " & lngID & ")"
                    End If

                    ' An UPDATE returns no row, so lngContactID is replaced by lngID before the
                    ' options step.
                    lngContactID = executescalarSQL(strContactSql)
                Else
                    If cmbPaymentType.Value = Nothing Then
                        ' New rows always get ContactIsActive 1, so the checkbox only has an
                        ' effect on update. The trailing scope_identity select returns the
                        ' ContactID created by this batch, and lngContactID receives that value.
                        strContactSql = "INSERT INTO xContacts (" & _
                                                "ContactCode, " & _
                                                "ContactPosition, " & _
                                                "ContactFirstName, " & _
                                                "ContactLastName, " & _
                                                "ContactInitials, " & _
                                                "ContactPhone1, " & _
                                                "ContactPhone2, " & _
                                                "ContactMobile, " & _
                                                "ContactFax, " & _
                                                "ContactEmail, " & _
                                                "ContactNote, " & _
                                                "ContactIsActive, " & _
                                                "SalutationID, " & _
                                                "CompanyID, " & _
                                                "DepartmentID, " & _
                                                "ContactEmployeeCode, " & _
                                                "ContactEmployeeNumber" & _
                                                ") VALUES ('" & _
                                                SqlText(txtCode.Text) & "', '" & _
                                                "" & "', '" & _
                                                SqlText(txtFirstName.Text) & "', '" & _
                                                SqlText(txtLastName.Text) & "', '" & _
                                                "" & "', '" & _
                                                SqlText(txtPhone.Text) & "', '" & _
                                                "" & "', '" & _
                                                 SqlText(txtMobile.Text) & "', '" & _
                                                 SqlText(txtFax.Text) & "', " & _
                                                 "'" & SqlText(txtEmail.Text) & "', " & _
                                                 "'" & SqlText(txtNote.Text) & "', " & _
                                                 "1, " & _
                                                 SqlNumber(cmbSalute.Value) & ", " & _
                                                 gCompanyID & ", " & _
                                                 SqlNumber(cmbDepartment.Value) & ", " & _
                                                 "'" & SqlText(txtEmpCode.Text) & "', " & _
                                                 "'" & SqlText(txtEmpNumber.Text) & "') " & _
                                                 ";select scope_identity()"
                    Else
                        ' Same as the other insert, with a PaymentTypeID column added. That gives
                        ' 18 columns against 17, and each VALUES entry must stay in the same
                        ' position as its column name.
                        strContactSql = "INSERT INTO xContacts (" & _
                                                "ContactCode, " & _
                                                "ContactPosition, " & _
                                                "ContactFirstName, " & _
                                                "ContactLastName, " & _
                                                "ContactInitials, " & _
                                                "ContactPhone1, " & _
                                                "ContactPhone2, " & _
                                                "ContactMobile, " & _
                                                "ContactFax, " & _
                                                "ContactEmail, " & _
                                                "ContactNote, " & _
                                                "ContactIsActive, " & _
                                                "SalutationID, " & _
                                                "CompanyID, " & _
                                                "DepartmentID, " & _
                                                "PaymentTypeID, " & _
                                                "ContactEmployeeCode, " & _
                                                "ContactEmployeeNumber" & _
                                                ") VALUES ('" & _
                                                SqlText(txtCode.Text) & "', '" & _
                                                "" & "', '" & _
                                                SqlText(txtFirstName.Text) & "', '" & _
                                                SqlText(txtLastName.Text) & "', '" & _
                                                "" & "', '" & _
                                                SqlText(txtPhone.Text) & "', '" & _
                                                "" & "', '" & _
                                                 SqlText(txtMobile.Text) & "', '" & _
                                                 SqlText(txtFax.Text) & "', " & _
                                                 "'" & SqlText(txtEmail.Text) & "', " & _
                                                 "'" & SqlText(txtNote.Text) & "', " & _
                                                 "1, " & _
                                                 SqlNumber(cmbSalute.Value) & ", " & _
                                                 gCompanyID & ", " & _
                                                 SqlNumber(cmbDepartment.Value) & ", " & _
                                                 SqlNumber(cmbPaymentType.Value) & ", " & _
                                                 "'" & SqlText(txtEmpCode.Text) & "', " & _
                                                 "'" & SqlText(txtEmpNumber.Text) & "') " & _
                                                 ";select scope_identity()"
                    End If

                    ' Runs the insert batch. The value returned by its trailing select becomes the
                    ' new ContactID.
                    lngContactID = executescalarSQL(strContactSql)
                End If

                ' Cleared once the contact statement has run, since it is not used again.
                strContactSql = ""

                'Save / Update contact options
                If lngID > 0 Then
                    lngContactID = lngID
                End If
                ' chkAllowAutoBreak supplies the value for ContactOptionsAutoLogOn.
                If chkAllowAutoBreak.Checked Then
                    intContactOptionsAutoLogOn = 1
                Else
                    intContactOptionsAutoLogOn = 0
                End If
                ' Each day's start and end default to empty text. An unchecked day therefore
                ' writes '' into both of its columns, which also clears any times saved earlier.
                Dim strMonStart As String = ""
                Dim strMonEnd As String = ""
                Dim strTueStart As String = ""
                Dim strTueEnd As String = ""
                Dim strWedStart As String = ""
                Dim strWedEnd As String = ""
                Dim strThuStart As String = ""
                Dim strThuEnd As String = ""
                Dim strFriStart As String = ""
                Dim strFriEnd As String = ""
                Dim strSatStart As String = ""
                Dim strSatEnd As String = ""
                Dim strSunStart As String = ""
                Dim strSunEnd As String = ""
                If chkMon.Checked Then
                    ' Format uses DateTime custom format rules, so '/' and ':' become the current
                    ' culture's date and time separators. The stored text therefore follows the
                    ' machine's regional settings, in the shape day, month, two-digit year, then
                    ' 24-hour time.
                    strMonStart = Format(dtMonStart.Value, "dd/MM/yy HH:mm:ss")
                    strMonEnd = Format(dtMonEnd.Value, "dd/MM/yy HH:mm:ss")
                End If
                If chkTues.Checked Then
                    strTueStart = Format(dtTueStart.Value, "dd/MM/yy HH:mm:ss")
                    strTueEnd = Format(dtTueEnd.Value, "dd/MM/yy HH:mm:ss")
                End If
                If chkWed.Checked Then
                    strWedStart = Format(dtWedStart.Value, "dd/MM/yy HH:mm:ss")
                    strWedEnd = Format(dtWedEnd.Value, "dd/MM/yy HH:mm:ss")
                End If
                If chkThurs.Checked Then
                    strThuStart = Format(dtThuStart.Value, "dd/MM/yy HH:mm:ss")
                    strThuEnd = Format(dtThuEnd.Value, "dd/MM/yy HH:mm:ss")
                End If
                If chkFri.Checked Then
                    strFriStart = Format(dtFriStart.Value, "dd/MM/yy HH:mm:ss")
                    strFriEnd = Format(dtFriEnd.Value, "dd/MM/yy HH:mm:ss")
                End If
                If chkSat.Checked Then
                    strSatStart = Format(dtSatStart.Value, "dd/MM/yy HH:mm:ss")
                    strSatEnd = Format(dtSatEnd.Value, "dd/MM/yy HH:mm:ss")
                End If
                If chkSun.Checked Then
                    strSunStart = Format(dtSunStart.Value, "dd/MM/yy HH:mm:ss")
                    strSunEnd = Format(dtSunEnd.Value, "dd/MM/yy HH:mm:ss")
                End If
                ' A result of 0 is treated as no options row for this contact, which leads to an
                ' INSERT. Any other result leads to an UPDATE.
                lngTest = clsdb.ContactCheckOptionsExists(lngContactID)
                If lngTest = 0 Then
                    ' Seventeen columns take seventeen values in matching order: the ID, the auto
                    ' log on flag, fourteen quoted day strings from Monday start to Sunday end,
                    ' and the time sheet flag. Adding a column means adding its value at the same
                    ' position.
                    strContactOptionsSql = "INSERT INTO tContactOptions (ContactID, ContactOptionsAutoLogOn, ContactEntryStartMon, " & _
                                            "ContactEntryEndMon, " & _
                                            "ContactEntryStartTues, ContactEntryEndTues, ContactEntryStartWed, ContactEntryEndWed, " & _
                                            "ContactEntryStartThurs, " & _
                                            "ContactEntryEndThurs, " & _
                                            "ContactEntryStartFri, " & _
                                            "ContactEntryEndFri, " & _
                                            "ContactEntryStartSat, " & _
                                            "ContactEntryEndSat, " & _
                                            "ContactEntryStartSun, " & _
                                            "ContactEntryEndSun, " & _
                                            "ContactIsShowTimeSheet" & _
                                            ") " & _
                                                "VALUES (" & lngContactID & ", " & _
                                                intContactOptionsAutoLogOn & ", '" & _
                                                strMonStart & "', '" & _
                                                strMonEnd & "', '" & _
                                                strTueStart & "', '" & _
                                                strTueEnd & "', '" & _
                                                strWedStart & "', '" & _
                                                strWedEnd & "', '" & _
                                                strThuStart & "', '" & _
                                                strThuEnd & "', '" & _
                                                strFriStart & "', '" & _
                                                strFriEnd & "', '" & _
                                                strSatStart & "', '" & _
                                                strSatEnd & "', '" & _
                                                strSunStart & "', '" & _
                                                strSunEnd & "', " & _
                                                 If(chkShowTimeSheet.Checked, "-1", "0") & _
                                                 ")"

                Else
                    ' The row is found by lngID, which equals lngContactID here whenever an
                    ' existing contact was updated. ContactIsShowTimeSheet is written as -1 or 0,
                    ' unlike the 1 or 0 used for the other flags.
                    strContactOptionsSql = "UPDATE tContactOptions " & _
                                        "SET " & _
                                        "ContactOptionsAutoLogOn = " & intContactOptionsAutoLogOn & ", " & _
                                            "ContactEntryStartMon = '" & strMonStart & "', " & _
                                            "ContactEntryEndMon = '" & strMonEnd & "', " & _
                                            "ContactEntryStartTues = '" & strTueStart & "', " & _
                                            "ContactEntryEndTues = '" & strTueEnd & "', " & _
                                            "ContactEntryStartWed = '" & strWedStart & "', " & _
                                            "ContactEntryEndWed = '" & strWedEnd & "', " & _
                                            "ContactEntryStartThurs = '" & strThuStart & "', " & _
                                            "ContactEntryEndThurs = '" & strThuEnd & "', " & _
                                            "ContactEntryStartFri = '" & strFriStart & "', " & _
                                            "ContactEntryEndFri = '" & strFriEnd & "', " & _
                                            "ContactEntryStartSat = '" & strSatStart & "', " & _
                                            "ContactEntryEndSat = '" & strSatEnd & "', " & _
                                            "ContactEntryStartSun = '" & strSunStart & "', " & _
                                            "ContactEntryEndSun = '" & strSunEnd & "', " & _
                                            "ContactIsShowTimeSheet = " & If(chkShowTimeSheet.Checked, "-1", "0") & _
                                        " WHERE(ContactID = " & lngID & ")"

                End If

                ' Runs through executescalarSQL like the other writes, and its return value is
                ' ignored.
                executescalarSQL(strContactOptionsSql)
                strContactOptionsSql = ""

                'Save / Update Default Job
                Dim lngDefJobID As Long
                Dim strDefaultJobSQL As String = ""
                ' Zero means the contact has no default job row. Otherwise the result is used as
                ' the DefaultContactJobID to deactivate, and lngDefJobID is read at the comparison
                ' below as the job currently set.
                lngDefJobTest = clsdb.ContactCheckDefaultJob(lngContactID, lngDefJobID)
                ' With no current default job, a row is written only when a job is chosen in the
                ' combo. Leaving the combo empty writes nothing.
                If lngDefJobTest = 0 Then
                    If Not cmbDefaultJob.Value Is Nothing Then
                        strDefaultJobSQL = "INSERT INTO tDefaultContactJob (ContactID, JobID, DefaultContactJobIsActive, DefaultContactJobComment) VALUES (" & lngContactID & ", " & _
                                                SqlNumber(cmbDefaultJob.Value) & ", " & _
                                                "1, " & _
                                                "'" & "Insert from user form" & _
                                                "')"
                    End If

                Else
                    ' An empty combo leaves the existing default job row untouched, so clearing
                    ' the combo never removes a default job.
                    If Not cmbDefaultJob.Value Is Nothing Then
                        ' Picking the same job produces no SQL. For example, if the current job is
                        ' 40 and the combo holds 55, the old row is set inactive and a new active
                        ' row for 55 is inserted. If the combo holds 40, nothing runs.
                        If lngDefJobID <> cmbDefaultJob.Value Then
                            ' Runs at once through nonquerySQL, ahead of the insert at the end. If
                            ' that insert then fails, the old row stays inactive.
                            nonquerySQL("UPDATE tDefaultContactJob SET DefaultContactJobIsActive = 0 WHERE (DefaultContactJobID = " & lngDefJobTest & ")")
                            strDefaultJobSQL = "INSERT INTO tDefaultContactJob (ContactID, JobID, DefaultContactJobIsActive, DefaultContactJobComment) VALUES (" & lngContactID & ", " & _
                                                SqlNumber(cmbDefaultJob.Value) & ", " & _
                                                "1, " & _
                                                "'" & "Insert from user form" & _
                                                "')"
                        End If
                    End If

                End If

                ' An empty string means no branch above built an insert, so no statement is sent.
                If String.IsNullOrEmpty(strDefaultJobSQL) = False Then
                    executescalarSQL(strDefaultJobSQL)
                End If

                ' Reached only when every step has completed, since a duplicate code exits earlier
                ' and an exception jumps to the Catch.
                Me.Close()

            End If

        Catch ex As Exception
            ' Prefixing the form and method name identifies where the message came from.
            MessageBox.Show("frmContactAddEdit (SaveContact) - " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Looks only at active contacts in gCompanyID, so a code held only by inactive contacts is
    ''' free to reuse. The first row's ContactID is returned when several match.
    ''' </summary>
    Private Function CheckIfContactCode() As Long
        Dim strSQL As String
        Dim lngReturn As Long
        Try
            ' SqlText doubles any quote in the code so the value stays inside the string literal.
            strSQL = "SELECT ContactID FROM xContacts WHERE (CompanyID = " & gCompanyID & ") AND (ContactCode = '" & SqlText(txtCode.Text) & "') AND (ContactIsActive = 1)"
            Dim ds As DataSet
            ds = returnSQLDataset(strSQL, "xContacts", "")

            ' lngReturn starts at 0, so an exception in the query also returns 0. SaveContact
            ' reads that the same as no duplicate.
            If ds.Tables(0).Rows.Count > 0 Then
                lngReturn = ds.Tables(0).Rows(0)("ContactID")
            Else
                lngReturn = 0
            End If

        Catch ex As Exception

        End Try
        Return lngReturn
    End Function

    ''' <summary>
    ''' Returns the ContactID of the first contact in gCompanyID whose first and last names match
    ''' the form, active or not, or 0 when there is none. SaveContact uses that ID to choose between
    ''' UPDATE and INSERT.
    ''' </summary>
    Private Function CheckIfContactExists() As Long
        Dim strSQL As String
        Dim lngReturn As Long
        Try
            ' LIKE is used with no wildcards added, so the match is on the full names. Any % or _
            ' typed in a name still acts as a wildcard, and case sensitivity follows the database
            ' collation.
            strSQL = "SELECT ContactID FROM xContacts WHERE " & _
                    "(ContactFirstName LIKE '" & SqlText(txtFirstName.Text) & "') AND " & _
                    "(ContactLastName LIKE '" & SqlText(txtLastName.Text) & "') AND " & _
                    "(CompanyID = " & gCompanyID & ")"
            Dim ds As DataSet
            ds = returnSQLDataset(strSQL, "xContacts", "")

            ' If the query throws, lngReturn stays at its default of 0, so SaveContact goes on to
            ' insert a new contact.
            If ds.Tables(0).Rows.Count > 0 Then
                lngReturn = ds.Tables(0).Rows(0)("ContactID")
            Else
                lngReturn = 0
            End If

        Catch ex As Exception

        End Try
        Return lngReturn
    End Function

    Private Function CheckIfContactAlreadyLink() As Long

    End Function

    ''' <summary>
    ''' Doubles every single quote so the text can sit inside a quoted SQL literal. For example,
    ''' O'Brien becomes O''Brien, which the database stores as O'Brien.
    ''' </summary>
    Private Function SqlText(ByVal strValue As String) As String
        Return Replace(strValue, "'", "''")
    End Function

    ''' <summary>
    ''' Nothing and DBNull give NULL, so a combo left empty is stored as no value. Otherwise CLng
    ''' rounds halves to even, so 2.5 gives 2 and 3.5 gives 4. The invariant culture keeps the
    ''' digits free of group separators, and text that is not numeric throws InvalidCastException.
    ''' </summary>
    Private Function SqlNumber(ByVal objValue As Object) As String
        If objValue Is Nothing OrElse IsDBNull(objValue) Then Return "NULL"
        Return CLng(objValue).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
