Imports System.Data.SqlClient

''' <summary>
''' Shared-only data access for tConfiguration, the key/value settings kept in the database.
''' </summary>
Friend NotInheritable Class clstConfiguration

    ''' <summary>
    ''' Returns the ConfigurationValue of the key, or "" when no row has that key.
    ''' </summary>
    Friend Shared Function GetValue(ByVal strConfigurationKey As String) As String
        Try
            Using scConnection As New SqlConnection(gConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand("SELECT ConfigurationValue FROM tConfiguration WHERE (ConfigurationKey = @ConfigurationKey)", scConnection)
                    scCommand.Parameters.Add("@ConfigurationKey", SqlDbType.VarChar).Value = strConfigurationKey
                    Dim objValue As Object = scCommand.ExecuteScalar()
                    If objValue Is Nothing OrElse objValue Is DBNull.Value Then Return ""
                    Return CStr(objValue)
                End Using
            End Using
        Catch ex As Exception
            Throw New ApplicationException("clstConfiguration.GetValue: Error retrieving data from table ""tConfiguration"": " & ex.Message, ex)
        End Try
    End Function

End Class
