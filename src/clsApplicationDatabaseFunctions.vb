Imports System.Data.SqlClient

''' <summary>
''' Look-ups, inserts and updates that the screens share, named Table + Action, each on its own
''' connection from gConnectionString.
''' </summary>
Friend Class clsApplicationDatabaseFunctions

    Friend Enum CompanyType
        Employer
    End Enum

#Region " SQL "

    Private Function NewCommand(ByVal cn As SqlConnection, ByVal strSQL As String, ByVal parameters() As SqlParameter) As SqlCommand
        Dim cmd As New SqlCommand(strSQL, cn)
        cmd.Parameters.AddRange(parameters)
        Return cmd
    End Function

    ''' <summary>
    ''' The first column of the first row, or Nothing when there is no row or it holds NULL.
    ''' </summary>
    Private Function GetScalar(ByVal strSQL As String, ByVal ParamArray parameters() As SqlParameter) As Object
        Using cn As New SqlConnection(gConnectionString)
            cn.Open()
            Using cmd As SqlCommand = NewCommand(cn, strSQL, parameters)
                Dim objResult As Object = cmd.ExecuteScalar()
                If objResult Is DBNull.Value Then Return Nothing
                Return objResult
            End Using
        End Using
    End Function

    Private Function GetDataSet(ByVal strSQL As String, ByVal ParamArray parameters() As SqlParameter) As DataSet
        Dim ds As New DataSet
        Using cn As New SqlConnection(gConnectionString)
            cn.Open()
            Using da As New SqlDataAdapter(NewCommand(cn, strSQL, parameters))
                da.Fill(ds)
            End Using
        End Using
        Return ds
    End Function

    Private Sub Execute(ByVal strSQL As String, ByVal ParamArray parameters() As SqlParameter)
        Using cn As New SqlConnection(gConnectionString)
            cn.Open()
            Using cmd As SqlCommand = NewCommand(cn, strSQL, parameters)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Runs the INSERT and returns the identity it produced.
    ''' </summary>
    Private Function InsertGetID(ByVal strSQL As String, ByVal ParamArray parameters() As SqlParameter) As Long
        Return CLng(GetScalar(strSQL & "; SELECT scope_identity()", parameters))
    End Function

    Private Function Parameter(ByVal strName As String, ByVal objValue As Object) As SqlParameter
        Return New SqlParameter(strName, If(objValue, DBNull.Value))
    End Function

#End Region

#Region " Configuration "

    Friend Function ConfigurationGetValue(ByVal strKey As String) As String
        Return clstConfiguration.GetValue(strKey)
    End Function

    ''' <summary>
    ''' 0 when the key is not there.
    ''' </summary>
    Friend Function ConfigurationGetID(ByVal strKey As String) As Long
        Dim objID As Object = GetScalar("SELECT ConfigurationID FROM tConfiguration WHERE (ConfigurationKey = @ConfigurationKey)", Parameter("@ConfigurationKey", strKey))
        If objID Is Nothing Then Return 0
        Return CLng(objID)
    End Function

    Friend Sub ConfigurationInsert(ByVal strKey As String, ByVal strValue As String, ByVal strDescription As String)
        Execute("INSERT INTO tConfiguration (ConfigurationKey, ConfigurationValue, ConfigurationDescription) VALUES (@ConfigurationKey, @ConfigurationValue, @ConfigurationDescription)", _
                Parameter("@ConfigurationKey", strKey), Parameter("@ConfigurationValue", strValue), Parameter("@ConfigurationDescription", strDescription))
    End Sub

    ''' <summary>
    ''' The export folder, ending in a path separator.
    ''' </summary>
    Friend Function ConfigurationGetDefaultExportPath() As String
        Return ConfigurationGetValue("DefaultExportPath")
    End Function

#End Region

#Region " Contacts "

    ''' <summary>
    ''' The ID of the contact with this code in a company of the given type, or 0. Inactive
    ''' contacts count only when blnIncludeInactive is set.
    ''' </summary>
    Friend Function ContactsGetIDByCode(ByVal strContactCode As String, ByVal enmCompanyType As CompanyType, ByVal blnIncludeInactive As Boolean) As Long
        Dim strSQL As String = "SELECT xContacts.ContactID FROM xContacts INNER JOIN xCompanies ON xContacts.CompanyID = xCompanies.CompanyID " & _
                               "INNER JOIN xCompanyTypes ON xCompanies.CompanyTypeID = xCompanyTypes.CompanyTypeID " & _
                               "WHERE (xContacts.ContactCode = @ContactCode) AND (xCompanyTypes.CompanyTypeName = @CompanyTypeName)"
        If Not blnIncludeInactive Then strSQL &= " AND (xContacts.ContactIsActive = 1)"
        Dim objID As Object = GetScalar(strSQL, Parameter("@ContactCode", strContactCode), Parameter("@CompanyTypeName", enmCompanyType.ToString))
        If objID Is Nothing Then Return 0
        Return CLng(objID)
    End Function

    Friend Function ContactGetCode(ByVal lngContactID As Long) As String
        Dim objCode As Object = GetScalar("SELECT ContactCode FROM xContacts WHERE (ContactID = @ContactID)", Parameter("@ContactID", lngContactID))
        If objCode Is Nothing Then Return ""
        Return CStr(objCode)
    End Function

    ''' <summary>
    ''' The number of tContactOptions rows of the contact (0 = none yet).
    ''' </summary>
    Friend Function ContactCheckOptionsExists(ByVal lngContactID As Long) As Long
        Return CLng(GetScalar("SELECT COUNT(*) FROM tContactOptions WHERE (ContactID = @ContactID)", Parameter("@ContactID", lngContactID)))
    End Function

    ''' <summary>
    ''' The DefaultContactJobID of the contact's active default job (0 = none); its JobID comes
    ''' back in lngJobID.
    ''' </summary>
    Friend Function ContactCheckDefaultJob(ByVal lngContactID As Long, ByRef lngJobID As Long) As Long
        Dim ds As DataSet = GetDataSet("SELECT DefaultContactJobID, JobID FROM tDefaultContactJob WHERE (ContactID = @ContactID) AND (DefaultContactJobIsActive = 1) ORDER BY DefaultContactJobID DESC", Parameter("@ContactID", lngContactID))
        If ds.Tables(0).Rows.Count = 0 Then Return 0
        lngJobID = CLng(ds.Tables(0).Rows(0)("JobID"))
        Return CLng(ds.Tables(0).Rows(0)("DefaultContactJobID"))
    End Function

    Friend Function DepartmentInsert(ByVal strDepartmentName As String) As Long
        Return InsertGetID("INSERT INTO xDepartment (DepartmentName) VALUES (@DepartmentName)", Parameter("@DepartmentName", strDepartmentName))
    End Function

    Friend Function SaluteInsert(ByVal strSalutationName As String) As Long
        Return InsertGetID("INSERT INTO xSalutation (SalutationName) VALUES (@SalutationName)", Parameter("@SalutationName", strSalutationName))
    End Function

#End Region

#Region " Digital outputs "

    ''' <summary>
    ''' The TriggerID of the output in slot intOrder (1-4), or 0.
    ''' </summary>
    Friend Function DigitalOutputCheck(ByVal intOrder As Integer) As Long
        Dim objID As Object = GetScalar("SELECT TriggerID FROM tDigitalOutput WHERE (TriggerOrder = @TriggerOrder)", Parameter("@TriggerOrder", intOrder))
        If objID Is Nothing Then Return 0
        Return CLng(objID)
    End Function

    ''' <summary>
    ''' The TriggerID of the output in slot intOrder whose TriggerIsActive is blnIsActive, or 0; its
    ''' name comes back in strName.
    ''' </summary>
    Friend Function DigitalOutputCheckActive(ByVal intOrder As Integer, ByVal blnIsActive As Boolean, ByRef strName As String) As Long
        Dim ds As DataSet = GetDataSet("SELECT TriggerID, TriggerName FROM tDigitalOutput WHERE (TriggerOrder = @TriggerOrder) AND (TriggerIsActive = @TriggerIsActive)", _
                                       Parameter("@TriggerOrder", intOrder), Parameter("@TriggerIsActive", blnIsActive))
        If ds.Tables(0).Rows.Count = 0 Then Return 0
        strName = ds.Tables(0).Rows(0)("TriggerName").ToString
        Return CLng(ds.Tables(0).Rows(0)("TriggerID"))
    End Function

    ''' <summary>
    ''' Records the output's state and, when RelayEnable is set, switches the relay of the output's
    ''' slot on the serial relay board.
    ''' </summary>
    Friend Sub DigitalOutputChangeStatus(ByVal lngTriggerID As Long, ByVal blnOn As Boolean)
        clstDigitalOutput.ChangeStatus(lngTriggerID, blnOn)
        Dim strRelayEnable As String = clsAppConfigSettings.ReadSetting("RelayEnable")
        If strRelayEnable Is Nothing OrElse Not CBool(strRelayEnable) Then Exit Sub
        Dim objOrder As Object = GetScalar("SELECT TriggerOrder FROM tDigitalOutput WHERE (TriggerID = @TriggerID)", Parameter("@TriggerID", lngTriggerID))
        If objOrder Is Nothing Then Exit Sub
        Dim board As New clsSerialRelayBoard
        board.Relays(CType(CInt(objOrder), clsSerialRelayBoard.Channels), If(blnOn, clsSerialRelayBoard.Status._On, clsSerialRelayBoard.Status._Off))
        board.Dispose()
    End Sub

    Friend Function DigitalOutputGetDataSet() As DataSet
        Return GetDataSet("SELECT TriggerID, TriggerName, TriggerState, TriggerIsActive, TriggerOrder FROM tDigitalOutput ORDER BY TriggerOrder")
    End Function

    ''' <summary>
    ''' The timers of the output whose TriggerTimerIsActive is blnIsActive.
    ''' </summary>
    Friend Function DigitalOutputTimerGetDataSet(ByVal lngTriggerID As Long, ByVal blnIsActive As Boolean) As DataSet
        Return GetDataSet("SELECT TriggerTimerID, TriggerID, TriggerTimerOnTime, TriggerTimerDuration, TriggerTimerIsActive, TriggerTimerMon, TriggerTimerTues, TriggerTimerWed, TriggerTimerThurs, TriggerTimerFri, TriggerTimerSat, TriggerTimerSun " & _
                          "FROM tTriggerTimer WHERE (TriggerID = @TriggerID) AND (TriggerTimerIsActive = @TriggerTimerIsActive) ORDER BY TriggerTimerOnTime", _
                          Parameter("@TriggerID", lngTriggerID), Parameter("@TriggerTimerIsActive", blnIsActive))
    End Function

#End Region

#Region " Payment types "

    ''' <summary>
    ''' 0 when no payment type has this description.
    ''' </summary>
    Friend Function PaymentTypeGetID(ByVal strDescription As String) As Integer
        Dim objID As Object = GetScalar("SELECT PaymentTypeID FROM tPaymentType WHERE (PaymentTypeDescription = @PaymentTypeDescription)", Parameter("@PaymentTypeDescription", strDescription))
        If objID Is Nothing Then Return 0
        Return CInt(objID)
    End Function

    ''' <summary>
    ''' The fixed hours of the payment type for the day of dtDate, from the columns that rule that
    ''' day (public holiday, Fri, Sat, Sun or Monday to Thursday).
    ''' </summary>
    Friend Function PaymentTypeGetFixHours(ByVal intPaymentTypeID As Integer, ByVal dtDate As Date) As Double
        Dim objTimeSystem As New clsTimeAndattendanceSystem
        objTimeSystem.LoadPublicHolidays()
        Dim objHours As Object = GetScalar("SELECT PaymentType" & objTimeSystem.DayPrefix(dtDate) & "FixTime FROM tPaymentType WHERE (PaymentTypeID = @PaymentTypeID)", Parameter("@PaymentTypeID", intPaymentTypeID))
        If objHours Is Nothing Then Return 0
        Return CDbl(objHours)
    End Function

#End Region

#Region " Transactions "

    ''' <summary>
    ''' The time of the contact's active clocking of this type in the working day (from DayStart)
    ''' that holds dtDate; Date.MinValue when there is none.
    ''' </summary>
    Friend Function TransactionGetDatetime(ByVal lngContactID As Long, ByVal dtDate As Date, ByVal strTransactionType As String) As Date
        Dim dtDayStart As Date = CDate(Format(dtDate, "yyyy-MM-dd") & " " & clstConfiguration.GetValue("DayStart"))
        If dtDayStart > dtDate Then dtDayStart = dtDayStart.AddDays(-1)
        Dim objTime As Object = GetScalar("SELECT TOP (1) tTransactions.TransactionDateTime FROM tTransactions INNER JOIN tTransactionTypes ON tTransactions.TransactionTypeID = tTransactionTypes.TransactionTypeID " & _
                                          "WHERE (tTransactions.ContactID = @ContactID) AND (tTransactionTypes.TransactionTypeDescription = @TransactionTypeDescription) AND (tTransactions.TransactionIsActive = 1) " & _
                                          "AND (tTransactions.TransactionDateTime >= @DayStart) AND (tTransactions.TransactionDateTime < @DayEnd) ORDER BY tTransactions.TransactionDateTime", _
                                          Parameter("@ContactID", lngContactID), Parameter("@TransactionTypeDescription", strTransactionType), _
                                          Parameter("@DayStart", dtDayStart), Parameter("@DayEnd", dtDayStart.AddDays(1)))
        If objTime Is Nothing Then Return Date.MinValue
        Return CDate(objTime)
    End Function

    ''' <summary>
    ''' Deletes the clocking and its job link.
    ''' </summary>
    Friend Sub TransactionDelete(ByVal objTransactionID As Object)
        Execute("DELETE FROM tlnkJobTransactions WHERE (TransactionID = @TransactionID)", Parameter("@TransactionID", objTransactionID))
        Execute("DELETE FROM tTransactions WHERE (TransactionID = @TransactionID)", Parameter("@TransactionID", objTransactionID))
    End Sub

#End Region

End Class
