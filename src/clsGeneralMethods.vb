Imports System.Data.SqlClient
Imports System.IO

''' <summary>
''' Start-up helpers: the connection check, the backup of the last config that connected, and the
''' schema additions that later versions of the program made to an existing database.
''' </summary>
Friend NotInheritable Class clsGeneralMethods

    Friend Enum DataType
        _Numeric
        _String
        _Bit
        _DateTime
    End Enum

    Friend Shared Function ConnectToDatabase(ByVal strConnectionString As String) As Boolean
        Try
            Using cn As New SqlConnection(strConnectionString)
                cn.Open()
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The copy is kept under the application's own folder in the user's application data.
    ''' </summary>
    Private Shared Function BackUpPath(ByVal strFolderName As String) As String
        Return Path.Combine(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), strFolderName), Path.GetFileName(AppDomain.CurrentDomain.SetupInformation.ConfigurationFile))
    End Function

    Friend Shared Sub BackUpConfig(ByVal strFolderName As String)
        Dim strBackUp As String = BackUpPath(strFolderName)
        Directory.CreateDirectory(Path.GetDirectoryName(strBackUp))
        File.Copy(AppDomain.CurrentDomain.SetupInformation.ConfigurationFile, strBackUp, True)
    End Sub

    ''' <summary>
    ''' Puts the last config that connected back in place. Returns False when there is no backup, or
    ''' when the config in use is that backup already.
    ''' </summary>
    Friend Shared Function RestoreConfig(ByVal strFolderName As String) As Boolean
        Dim strBackUp As String = BackUpPath(strFolderName)
        Dim strConfig As String = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile
        If Not File.Exists(strBackUp) Then Return False
        If File.Exists(strConfig) AndAlso File.ReadAllText(strConfig) = File.ReadAllText(strBackUp) Then Return False
        File.Copy(strBackUp, strConfig, True)
        Return True
    End Function

    Private Shared Function SQLCount(ByVal strSQL As String, ByVal ParamArray parameters() As SqlParameter) As Integer
        Using cn As New SqlConnection(gConnectionString)
            cn.Open()
            Using cmd As New SqlCommand(strSQL, cn)
                cmd.Parameters.AddRange(parameters)
                Return CInt(cmd.ExecuteScalar())
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Adds the column (NULL allowed) only when the table lacks it. intDecimalPlaces is the scale of
    ''' a numeric column.
    ''' </summary>
    Friend Shared Sub SQLAddFieldToTable(ByVal strTable As String, ByVal strColumn As String, ByVal enmDataType As DataType, ByVal intDecimalPlaces As Integer)
        If SQLCount("SELECT COUNT(*) FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = @Table AND COLUMN_NAME = @Column", New SqlParameter("@Table", strTable), New SqlParameter("@Column", strColumn)) > 0 Then Exit Sub

        Dim strType As String
        Select Case enmDataType
            Case DataType._Numeric : strType = "numeric(18, " & intDecimalPlaces & ")"
            Case DataType._Bit : strType = "bit"
            Case DataType._DateTime : strType = "datetime"
            Case Else : strType = "nvarchar(255)"
        End Select
        SQLHelper.ExecuteNonQuery(gConnectionString, CommandType.Text, "ALTER TABLE [" & strTable & "] ADD [" & strColumn & "] " & strType & " NULL")
    End Sub

    ''' <summary>
    ''' Creates the table with only its uniqueidentifier key (tEntranceLogging gets EntranceLoggingID)
    ''' when it does not exist; the other columns are added by SQLAddFieldToTable.
    ''' </summary>
    Friend Shared Sub SQLCreateTable(ByVal strTable As String)
        If SQLCount("SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = @Table", New SqlParameter("@Table", strTable)) > 0 Then Exit Sub

        SQLHelper.ExecuteNonQuery(gConnectionString, CommandType.Text, "CREATE TABLE [" & strTable & "] ([" & strTable.Substring(1) & "ID] uniqueidentifier NOT NULL PRIMARY KEY)")
    End Sub

End Class
