Imports System.Data.SqlClient

''' <summary>
''' The biometric registrations kept in PERSON (one row per registered person, REGISTRATIONNO
''' being the contact's ID).
''' </summary>
Friend NotInheritable Class clsPERSON

    ''' <summary>
    ''' True when the contact has a PERSON row.
    ''' </summary>
    Friend Shared Function CheckRegistered(ByVal lngContactID As Long) As Boolean
        Using scConnection As New SqlConnection(gConnectionString)
            scConnection.Open()
            Using scCommand As New SqlCommand("SELECT COUNT(*) FROM PERSON WHERE (REGISTRATIONNO = @REGISTRATIONNO)", scConnection)
                scCommand.Parameters.Add("@REGISTRATIONNO", SqlDbType.BigInt).Value = lngContactID
                Return CInt(scCommand.ExecuteScalar()) > 0
            End Using
        End Using
    End Function

End Class
