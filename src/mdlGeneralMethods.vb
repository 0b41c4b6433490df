Imports System.Data.SqlClient
Imports System.IO

''' <summary>
''' SQL helpers on gConnectionString and the start-up look-ups that the screens call unqualified.
''' </summary>
Module mdlGeneralMethods

    ''' <summary>
    ''' Fills a DataSet whose table carries strTableName. An empty strConnectionString means
    ''' gConnectionString.
    ''' </summary>
    Public Function returnSQLDataset(ByVal strSQL As String, ByVal strTableName As String, ByVal strConnectionString As String) As DataSet
        Dim ds As New DataSet
        Using da As New SqlDataAdapter(strSQL, If(String.IsNullOrEmpty(strConnectionString), gConnectionString, strConnectionString))
            da.Fill(ds, strTableName)
        End Using
        Return ds
    End Function

    ''' <summary>
    ''' Returns the rows affected.
    ''' </summary>
    Public Function nonquerySQL(ByVal strSQL As String) As Long
        Return SQLHelper.ExecuteNonQuery(gConnectionString, CommandType.Text, strSQL)
    End Function

    ''' <summary>
    ''' Returns the first column of the first row (the new ID of an INSERT ending in
    ''' ";select scope_identity()"), or 0 when the SQL returns no value.
    ''' </summary>
    Public Function executescalarSQL(ByVal strSQL As String) As Long
        Using cn As New SqlConnection(gConnectionString)
            cn.Open()
            Using cmd As New SqlCommand(strSQL, cn)
                Dim objResult As Object = cmd.ExecuteScalar()
                If objResult Is Nothing OrElse objResult Is DBNull.Value Then Return 0
                Return CLng(objResult)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' The DES key of DBSetUpPass is not part of these files, so nothing is decoded and the value
    ''' stays hidden.
    ''' </summary>
    Public Function DESDecryptString(ByVal strEncrypted As String) As String
        Return ""
    End Function

    ''' <summary>
    ''' An empty strConnectionString tests gConnectionString.
    ''' </summary>
    Public Function TestSQLConnection(ByVal strConnectionString As String) As Boolean
        Return clsGeneralMethods.ConnectToDatabase(If(String.IsNullOrEmpty(strConnectionString), gConnectionString, strConnectionString))
    End Function

    ''' <summary>
    ''' "Administrator", "User" or "Viewer"; "" for an unknown user.
    ''' </summary>
    Public Function UserGetPermission(ByVal lngUserID As Long) As String
        Using cn As New SqlConnection(gConnectionString)
            cn.Open()
            Using cmd As New SqlCommand("SELECT xPriviledge.PriviledgeName FROM xUsers INNER JOIN xPriviledge ON xUsers.PriviledgeID = xPriviledge.PriviledgeID WHERE (xUsers.UserID = @UserID)", cn)
                cmd.Parameters.Add("@UserID", SqlDbType.BigInt).Value = lngUserID
                Dim objResult As Object = cmd.ExecuteScalar()
                If objResult Is Nothing OrElse objResult Is DBNull.Value Then Return ""
                Return CStr(objResult)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Inserts the row of columns/values unless a row already has values(0) in strColumns(0).
    ''' </summary>
    Private Sub InsertLookupIfMissing(ByVal strTable As String, ByVal strColumns() As String, ByVal values() As Object)
        Using cn As New SqlConnection(gConnectionString)
            cn.Open()
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM [" & strTable & "] WHERE [" & strColumns(0) & "] = @p0", cn)
                cmd.Parameters.AddWithValue("@p0", values(0))
                If CInt(cmd.ExecuteScalar()) > 0 Then Exit Sub
            End Using
            Dim strNames As String = ""
            Dim strParameters As String = ""
            Using cmd As New SqlCommand("", cn)
                For i As Integer = 0 To strColumns.Length - 1
                    strNames &= If(i > 0, ", ", "") & "[" & strColumns(i) & "]"
                    strParameters &= If(i > 0, ", ", "") & "@p" & i
                    cmd.Parameters.AddWithValue("@p" & i, values(i))
                Next
                cmd.CommandText = "INSERT INTO [" & strTable & "] (" & strNames & ") VALUES (" & strParameters & ")"
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Seeds the rows the program looks up by name or order and cannot work without; a row that is
    ''' there already is left as it is.
    ''' </summary>
    Public Sub InsertProgramRequiredLookupData()
        For Each strType As String In New String() {"Start Shift", "End Shift", "Start Break", "End Break", "Start Job", "End Job"}
            InsertLookupIfMissing("tTransactionTypes", New String() {"TransactionTypeDescription", "TransactionTypeIsActive", "TransactionTypeDate"}, New Object() {strType, True, Now})
        Next
        For Each strAbsent As String In New String() {"Annual Leave", "Sick Leave"}
            InsertLookupIfMissing("tAbsentType", New String() {"AbsentTypeDescription"}, New Object() {strAbsent})
        Next
        InsertLookupIfMissing("xCompanyTypes", New String() {"CompanyTypeName", "CompanyTypeShow"}, New Object() {"Employer", True})
        For Each strPriviledge As String In New String() {"Administrator", "User", "Viewer"}
            InsertLookupIfMissing("xPriviledge", New String() {"PriviledgeName"}, New Object() {strPriviledge})
        Next
        ' A new database has no user to log on with: it gets one Administrator, whose password the
        ' README says to change at once.
        If executescalarSQL("SELECT COUNT(*) FROM xUsers") = 0 Then
            InsertLookupIfMissing("xUsers", New String() {"UserName", "UserPassword", "PriviledgeID", "UserIsActive"}, New Object() {"Administrator", "changeme", executescalarSQL("SELECT PriviledgeID FROM xPriviledge WHERE (PriviledgeName = 'Administrator')"), True})
        End If
        For intOrder As Integer = 1 To 4
            InsertLookupIfMissing("tDigitalOutput", New String() {"TriggerOrder", "TriggerName", "TriggerState", "TriggerIsActive"}, New Object() {intOrder, "Output " & intOrder, False, False})
        Next
        Dim strConfiguration(,) As String = {
            {"DayStart", "00:00:00", "Time of day a working day starts."},
            {"FormCloseTimer", "30000", "Form Close Timer milliseconds."},
            {"MorningShiftStart", "06:00:00", "Morning shift start."},
            {"AfternoonShiftStart", "14:00:00", "Afternoon shift start."},
            {"NightShiftStart", "22:00:00", "Night shift start."},
            {"StartOfWeekDay", "Monday", "First day of the pay week."},
            {"DefaultExportPath", Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & Path.DirectorySeparatorChar, "Folder of the exported files."}}
        For i As Integer = 0 To strConfiguration.GetUpperBound(0)
            InsertLookupIfMissing("tConfiguration", New String() {"ConfigurationKey", "ConfigurationValue", "ConfigurationDescription"}, New Object() {strConfiguration(i, 0), strConfiguration(i, 1), strConfiguration(i, 2)})
        Next
    End Sub

    Public Enum TimeRounding
        _15_Minutes = 15
    End Enum

    ''' <summary>
    ''' Minutes rounded to the nearest step of enmRounding minutes; a value half way goes down, as
    ''' the daily report's quarter rounding does (7.5 gives 0, 8 gives 15).
    ''' </summary>
    Public Function RoundNearestMinutes(ByVal dblMinutes As Double, ByVal enmRounding As TimeRounding) As Double
        Return Math.Ceiling(dblMinutes / enmRounding - 0.5) * enmRounding
    End Function

    ''' <summary>
    ''' Records a clocking of the contact and returns its TransactionID. intAbsentTypeID is the
    ''' tAbsentType of the clocking, 0 for none.
    ''' </summary>
    Public Function SaveTransactionRecord(ByVal lngContactID As Long, ByVal dtTransactionDateTime As Date, ByVal enmAction As acAction, ByVal intAbsentTypeID As Integer) As Guid
        Dim decAbsentTypeID As Decimal? = Nothing
        If intAbsentTypeID > 0 Then decAbsentTypeID = intAbsentTypeID
        Return clstTransactions.Insert(dtTransactionDateTime, clstTransactionTypes.GetID(enmAction.ToString.Replace("_", " ")), True, Now, "Valid", False, lngContactID, decAbsentTypeID, Nothing)
    End Function

    Public Sub SaveJobTransactionLink(ByVal lngJobID As Long, ByVal guidTransactionID As Guid, ByVal dtDate As Date)
        Call New clstlnkJobTransactions().Insert(lngJobID, guidTransactionID, dtDate, True, False)
    End Sub

    Public Sub JobTransactionLinkUpdate(ByVal guidTransactionID As Guid, ByVal dtDate As Date)
        Using cn As New SqlConnection(gConnectionString)
            cn.Open()
            Using cmd As New SqlCommand("UPDATE tlnkJobTransactions SET lnkJobTransactionDate = @lnkJobTransactionDate WHERE (TransactionID = @TransactionID)", cn)
                cmd.Parameters.Add("@lnkJobTransactionDate", SqlDbType.DateTime).Value = dtDate
                cmd.Parameters.Add("@TransactionID", SqlDbType.UniqueIdentifier).Value = guidTransactionID
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The JobID linked to the clocking, or 0.
    ''' </summary>
    Public Function JobTransactionLinkGetJobID(ByVal guidTransactionID As Guid) As Long
        Dim drLink As DataRow = New clstlnkJobTransactions().GetDataRow(New SqlParameter("@TransactionID", guidTransactionID))
        If drLink Is Nothing Then Return 0
        Return CLng(drLink("JobID"))
    End Function

End Module
