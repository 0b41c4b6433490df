' Reads and rewrites rows of tTransactions for time-clock handling. UpdateStatus stamps every
' not-yet-flagged row with a sent flag. GetStartDate returns the earliest time of a contact's
' active "Auto - Valid" transactions. AutoSortTransactionType loads the same kind of rows within
' one day and relabels them in time order as shift and break events through Update. Each method
' opens its own connection from gConnectionString.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clstTransactions

#Region "WebServices"

    ''' <summary>
    ''' Only rows whose TransactionsIsSent is NULL are touched, so rows already flagged keep their
    ''' value whatever blnIsSent is.
    ''' </summary>
    Friend Shared Sub UpdateStatus(ByVal blnIsSent As Boolean)
        Try
            Dim strSQL As String

            ' In VB, CInt(True) is -1, so Math.Abs turns True into 1 and False into 0 before it is
            ' concatenated into the SQL.
            strSQL = "UPDATE tTransactions SET " & _
            "TransactionsIsSent = " & Math.Abs(CInt(blnIsSent)) & " WHERE " & _
            "(TransactionsIsSent IS NULL)"

            Using cn As New SqlConnection(gConnectionString)
                cn.Open()

                Using cmd As SqlCommand = New SqlCommand(strSQL, cn)
                    cmd.ExecuteNonQuery()
                End Using

                cn.Close()
            End Using
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' ORDER BY with TOP(1) picks the earliest matching TransactionDateTime, which CStr turns into
    ''' text using the current culture's date format.
    ''' </summary>
    Friend Shared Function GetStartDate(ByVal dtDate As DateTime, ByVal lngContactID As Long) As String
        Dim strSQL As String = "SELECT TOP(1) TransactionDateTime FROM tTransactions WHERE " & _
        "(ContactID = @ContactID) AND " & _
        "(TransactionIsActive = @TransactionIsActive) AND " & _
        "(TransactionComment = @TransactionComment) ORDER BY TransactionDateTime"

        Using cn As New SqlConnection(gConnectionString)
            Dim cmd As SqlCommand = New SqlCommand(strSQL, cn)
            cn.Open()

            With cmd
                .Parameters.AddWithValue("@ContactID", lngContactID).Value = lngContactID
                .Parameters.AddWithValue("@TransactionIsActive", True).Value = True
                .Parameters.AddWithValue("@TransactionComment", "Auto - Valid").Value = "Auto - Valid"
            End With

            Dim dr As SqlDataReader = cmd.ExecuteReader

            Dim Value As String

            ' At most one row comes back. If none match, Value is never assigned and Nothing is
            ' returned.
            While dr.Read = True
                Value = CStr(dr(0))
            End While

            dr.Close()
            cn.Close()

            Return Value
        End Using
    End Function

    ''' <summary>
    ''' Runs with the contact's "Auto - Valid" rows from the 24 hours ending at dtDatetime and sets
    ''' each row's comment to "Valid" and its type by its position in time order.
    ''' </summary>
    Friend Shared Sub AutoSortTransactionType(ByVal lngContactID As Long, ByVal dtDatetime As DateTime)
        Dim startTypeID As Long = clstTransactionTypes.GetID("Start Shift")
        Dim endTypeID As Long = clstTransactionTypes.GetID("End Shift")
        Dim breakBegin As Long = clstTransactionTypes.GetID("Start Break")
        Dim breakEnd As Long = clstTransactionTypes.GetID("End Break")
        Dim ds As New DataSet
        ' The window starts one second after the same time on the previous day and includes
        ' dtDatetime. For 18:00:00, it covers 18:00:01 the day before through 18:00:00.
        Dim strSQL As String = "SELECT TransactionID, TransactionDateTime, TransactionTypeID, " & _
        "TransactionIsActive, TransactionDate, TransactionComment, TransactionIsImported, ContactID, AbsentTypeID, TransactionsIsSent FROM tTransactions WHERE " & _
        "(ContactID = @ContactID) AND " & _
        "(TransactionIsActive = @TransactionIsActive) AND " & _
        "(TransactionComment = @TransactionComment) AND " & _
        "(TransactionDateTime BETWEEN " & _
        "CONVERT(DATETIME, '" & Format(dtDatetime.AddDays(-1).AddSeconds(1), "yyyy-MM-dd HH:mm:ss") & "', 102) AND " & _
        "CONVERT(DATETIME, '" & Format(dtDatetime, "yyyy-MM-dd HH:mm:ss") & "', 102)) " & _
        "ORDER BY TransactionDateTime"

        Dim transID As Guid

        Using cn As New SqlConnection(gConnectionString)
            Dim cmd As SqlCommand = New SqlCommand(strSQL, cn)
            cn.Open()

            With cmd
                .Parameters.AddWithValue("@ContactID", lngContactID).Value = lngContactID
                .Parameters.AddWithValue("@TransactionIsActive", True).Value = True
                .Parameters.AddWithValue("@TransactionComment", "Auto - Valid").Value = "Auto - Valid"
            End With

            Dim da As New SqlDataAdapter(cmd)
            da.Fill(ds, "tTransactions")

            cn.Close()
        End Using

        Dim blnIsBegin As Boolean = True

        ' The connection is already closed here, so each Update works from the rows filled into
        ' the DataSet.
        For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
            transID = CType(ds.Tables(0).Rows(i)("TransactionID"), Guid)

            ' Case 0 is tested first, so a single row becomes Start Shift and never End Shift.
            ' With five rows, the types are Start Shift, Start Break, End Break, Start Break, End
            ' Shift.
            Select Case i

                Case 0
                    Update(transID, New SqlParameter("@TransactionComment", "Valid"), _
                    New SqlParameter("@TransactionTypeID", startTypeID))

                Case ds.Tables(0).Rows.Count - 1
                    Update(transID, New SqlParameter("@TransactionComment", "Valid"), _
                    New SqlParameter("@TransactionTypeID", endTypeID))

                Case Else

                    ' Middle rows alternate, starting with Start Break. An odd count of middle
                    ' rows leaves the last break without an End Break.
                    If blnIsBegin = True Then
                        Update(transID, New SqlParameter("@TransactionComment", "Valid"), _
                        New SqlParameter("@TransactionTypeID", breakBegin))
                        blnIsBegin = False
                    Else
                        Update(transID, New SqlParameter("@TransactionComment", "Valid"), _
                        New SqlParameter("@TransactionTypeID", breakEnd))
                        blnIsBegin = True
                    End If


            End Select
        Next

    End Sub
#End Region

End Class
