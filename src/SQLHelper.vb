Imports System.Data.SqlClient

''' <summary>
''' Runs SQL text or a stored procedure on a connection string of its own and hands back a DataSet or
''' the rows affected.
''' </summary>
Friend NotInheritable Class SQLHelper

    ''' <summary>
    ''' Builds a command on the caller's open connection. A Nothing array adds no parameters, and
    ''' Nothing entries inside it are skipped, so callers may pass optional parameters as Nothing.
    ''' </summary>
    Private Shared Function CreateCommand(ByVal cn As SqlConnection, ByVal cmdType As CommandType, ByVal strCommandText As String, ByVal commandParameters() As SqlParameter) As SqlCommand
        Dim cmd As New SqlCommand(strCommandText, cn)
        cmd.CommandType = cmdType
        If commandParameters IsNot Nothing Then
            For Each p As SqlParameter In commandParameters
                If p IsNot Nothing Then cmd.Parameters.Add(p)
            Next
        End If
        Return cmd
    End Function

    Friend Shared Function ExecuteDataset(ByVal strConnectionString As String, ByVal cmdType As CommandType, ByVal strCommandText As String, ByVal ParamArray commandParameters() As SqlParameter) As DataSet
        Using cn As New SqlConnection(strConnectionString)
            cn.Open()
            Using cmd As SqlCommand = CreateCommand(cn, cmdType, strCommandText, commandParameters)
                Dim ds As New DataSet
                Using da As New SqlDataAdapter(cmd)
                    ' Fill leaves the connection open because it was already open, and each result
                    ' set of the command becomes its own table in ds.
                    da.Fill(ds)
                End Using
                ' Clearing detaches the parameters from this command, so the same SqlParameter
                ' objects can be added to another command afterwards; a parameter can belong to
                ' only one collection at a time.
                cmd.Parameters.Clear()
                Return ds
            End Using
        End Using
    End Function

    Friend Shared Function ExecuteNonQuery(ByVal strConnectionString As String, ByVal cmdType As CommandType, ByVal strCommandText As String, ByVal ParamArray commandParameters() As SqlParameter) As Integer
        Using cn As New SqlConnection(strConnectionString)
            cn.Open()
            Using cmd As SqlCommand = CreateCommand(cn, cmdType, strCommandText, commandParameters)
                ' Assigning to the function name sets the return value, and the Using blocks still
                ' dispose the command and connection before it is returned.
                ExecuteNonQuery = cmd.ExecuteNonQuery()
                cmd.Parameters.Clear()
            End Using
        End Using
    End Function

End Class
