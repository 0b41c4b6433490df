Imports System.Data.SqlClient

Partial Friend NotInheritable Class clstLeave

    ''' <summary>
    ''' Hours of sick leave of the contact with this code that start between dtStart and dtEnd.
    ''' </summary>
    Friend Shared Function SickLeave(ByVal strContactCode As String, ByVal dtStart As Date, ByVal dtEnd As Date) As Double
        Return LeaveHours(strContactCode, "Sick Leave", dtStart, dtEnd)
    End Function

    ''' <summary>
    ''' Hours of annual leave of the contact with this code that start between dtStart and dtEnd.
    ''' </summary>
    Friend Shared Function AnnualLeave(ByVal strContactCode As String, ByVal dtStart As Date, ByVal dtEnd As Date) As Double
        Return LeaveHours(strContactCode, "Annual Leave", dtStart, dtEnd)
    End Function

    ''' <summary>
    ''' Adds up LeaveTotalHours (kept as text) of the contact's active leave of one absent type.
    ''' </summary>
    Private Shared Function LeaveHours(ByVal strContactCode As String, ByVal strAbsentType As String, ByVal dtStart As Date, ByVal dtEnd As Date) As Double
        Dim dblHours As Double = 0
        Dim strSQL As String = "SELECT tLeave.LeaveTotalHours FROM tLeave INNER JOIN xContacts ON tLeave.ContactID = xContacts.ContactID " & _
                               "INNER JOIN tAbsentType ON tLeave.AbsentTypeID = tAbsentType.AbsentTypeID " & _
                               "WHERE (xContacts.ContactCode = @ContactCode) AND (tAbsentType.AbsentTypeDescription = @AbsentTypeDescription) " & _
                               "AND (tLeave.LeaveIsActive = 1) AND (tLeave.LeaveStartDate BETWEEN @DateFrom AND @DateTo)"
        Try
            Using scConnection As New SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.Parameters.Add("@ContactCode", SqlDbType.NVarChar).Value = strContactCode
                    scCommand.Parameters.Add("@AbsentTypeDescription", SqlDbType.VarChar).Value = strAbsentType
                    scCommand.Parameters.Add("@DateFrom", SqlDbType.DateTime).Value = dtStart
                    scCommand.Parameters.Add("@DateTo", SqlDbType.DateTime).Value = dtEnd
                    Using srReader As SqlDataReader = scCommand.ExecuteReader()
                        While srReader.Read()
                            If Not srReader(0) Is DBNull.Value Then dblHours += Val(srReader(0))
                        End While
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstLeave." & strAbsentType.Replace(" ", "") & ": Error retrieving data from table ""tLeave"": " & ex.Message, ex)
        End Try
        Return dblHours
    End Function

End Class
