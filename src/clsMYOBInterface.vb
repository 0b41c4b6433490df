Imports System.Data.SqlClient
Imports System.Globalization
Imports System.IO

''' <summary>
''' The MYOB AccountRight payroll "Timesheets" import file: tab-delimited text, one line per time
''' sheet and payroll category, with the import field names on the first line when
''' blnIncludeHeaders is set. Units are hours; the date is day/month/year.
''' </summary>
Friend Class clsMYOBInterface

    Private m_blnIncludeHeaders As Boolean
    Private m_strConnectionString As String

    ''' <summary>
    ''' The time-sheet column of each payroll category line; the normal time goes to the payment
    ''' type's MYOB Payroll category (Base Hourly when it has none), the rest to MYOB's own wage
    ''' categories.
    ''' </summary>
    Private Shared ReadOnly m_strCategories(,) As String = {
        {"TimeSheetShiftTotal", ""},
        {"TimeSheetOneHalfTimes", "Overtime (1.5x)"},
        {"TimeSheetTwoTimes", "Overtime (2x)"},
        {"TimeSheetTwoHalfTimes", "Overtime (2.5x)"},
        {"TimeSheetSickTime", "Sick Pay"},
        {"TimeSheetAnnualTime", "Annual Leave Pay"}}

    Friend Sub New(ByVal blnIncludeHeaders As Boolean, ByVal strConnectionString As String)
        m_blnIncludeHeaders = blnIncludeHeaders
        m_strConnectionString = strConnectionString
    End Sub

    ''' <summary>
    ''' Writes the lines of the given tTimeSheet rows to strFileName, marks those rows sent to MYOB
    ''' and returns the number of lines written.
    ''' </summary>
    Friend Function WriteTimesheets(ByVal strFileName As String, ByVal lngTimeSheetIDs As IEnumerable(Of Long)) As Integer
        Dim intLines As Integer = 0
        Using swFile As New StreamWriter(strFileName, False), scConnection As New SqlConnection(m_strConnectionString)
            scConnection.Open()
            If m_blnIncludeHeaders Then swFile.WriteLine(String.Join(vbTab, New String() {"Emp. Co./Last Name", "Emp. First Name", "Payroll Category", "Job", "Notes", "Date", "Units"}))
            For Each lngTimeSheetID As Long In lngTimeSheetIDs
                Dim dtTimeSheet As New DataTable
                Using scCommand As New SqlCommand("SELECT xContacts.ContactLastName, xContacts.ContactFirstName, tPaymentType.PaymentTypeMYOBPayroll, tTimeSheet.* " & _
                                                  "FROM tTimeSheet INNER JOIN xContacts ON tTimeSheet.ContactID = xContacts.ContactID LEFT OUTER JOIN tPaymentType ON xContacts.PaymentTypeID = tPaymentType.PaymentTypeID " & _
                                                  "WHERE (tTimeSheet.TimeSheetID = @TimeSheetID)", scConnection)
                    scCommand.Parameters.AddWithValue("@TimeSheetID", lngTimeSheetID)
                    Using daAdapter As New SqlDataAdapter(scCommand)
                        daAdapter.Fill(dtTimeSheet)
                    End Using
                End Using
                If dtTimeSheet.Rows.Count = 0 Then Continue For
                Dim drTimeSheet As DataRow = dtTimeSheet.Rows(0)
                For i As Integer = 0 To m_strCategories.GetUpperBound(0)
                    Dim dblMinutes As Double = If(drTimeSheet(m_strCategories(i, 0)) Is DBNull.Value, 0, CDbl(drTimeSheet(m_strCategories(i, 0))))
                    If dblMinutes <= 0 Then Continue For
                    Dim strCategory As String = m_strCategories(i, 1)
                    If strCategory = "" Then strCategory = If(String.IsNullOrEmpty(drTimeSheet("PaymentTypeMYOBPayroll").ToString), "Base Hourly", drTimeSheet("PaymentTypeMYOBPayroll").ToString)
                    swFile.WriteLine(String.Join(vbTab, New String() {drTimeSheet("ContactLastName").ToString, drTimeSheet("ContactFirstName").ToString, strCategory, "", _
                                                                      drTimeSheet("TimeSheetComment").ToString.Replace(vbTab, " "), Format(drTimeSheet("TimeSheetStartTime"), "dd/MM/yyyy"), _
                                                                      (dblMinutes / 60).ToString("0.00", CultureInfo.InvariantCulture)}))
                    intLines += 1
                Next
                Using scCommand As New SqlCommand("UPDATE tTimeSheet SET TimeSheetIsSentToMYOB = 1, TimeSheetSentToMYOBDate = @SentDate WHERE (TimeSheetID = @TimeSheetID)", scConnection)
                    scCommand.Parameters.AddWithValue("@SentDate", Now)
                    scCommand.Parameters.AddWithValue("@TimeSheetID", lngTimeSheetID)
                    scCommand.ExecuteNonQuery()
                End Using
            Next
        End Using
        Return intLines
    End Function

End Class
