Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports TorsaNo

''' <summary>
''' Makes the test database of the tests' ConnectionString afresh from the program's create-tables
''' script, adds the columns and the entrance log that the program adds at start-up and seeds its
''' look-up rows, once per run.
''' </summary>
Public Class TestDatabase

    Private Shared m_blnMade As Boolean

    Public Sub New()
        If m_blnMade Then Exit Sub
        m_blnMade = True
        Dim scbMaster As New SqlConnectionStringBuilder(gConnectionString)
        Dim strDatabase As String = scbMaster.InitialCatalog
        scbMaster.InitialCatalog = "master"
        Try
            SQLHelper.ExecuteNonQuery(scbMaster.ConnectionString, CommandType.Text, "DROP DATABASE [" & strDatabase & "]")
        Catch ex As SqlException
        End Try
        SQLHelper.ExecuteNonQuery(scbMaster.ConnectionString, CommandType.Text, "CREATE DATABASE [" & strDatabase & "]")
        SQLHelper.ExecuteNonQuery(gConnectionString, CommandType.Text, File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SQL Scripts", "CyrofenAssetManager_CreateTables.sql")).Replace("GO", vbCrLf))
        For Each strDay As String In New String() {"", "Fri", "Sat", "Sun", "Pub"}
            clsGeneralMethods.SQLAddFieldToTable("tPaymentType", "PaymentType" & strDay & "PaidBreak", clsGeneralMethods.DataType._Numeric, 2)
            clsGeneralMethods.SQLAddFieldToTable("tPaymentType", "PaymentType" & strDay & "FixTime", clsGeneralMethods.DataType._Numeric, 2)
        Next
        For Each strDay As String In New String() {"Mon", "Tues", "Wed", "Thurs", "Fri", "Sat", "Sun"}
            clsGeneralMethods.SQLAddFieldToTable("tContactOptions", "ContactEntryStart" & strDay, clsGeneralMethods.DataType._String, 2)
            clsGeneralMethods.SQLAddFieldToTable("tContactOptions", "ContactEntryEnd" & strDay, clsGeneralMethods.DataType._String, 2)
        Next
        clsGeneralMethods.SQLAddFieldToTable("tContactOptions", "ContactIsShowTimeSheet", clsGeneralMethods.DataType._Bit, 2)
        clsGeneralMethods.SQLCreateTable("tEntranceLogging")
        clsGeneralMethods.SQLAddFieldToTable("tEntranceLogging", "ContactID", clsGeneralMethods.DataType._Numeric, 2)
        clsGeneralMethods.SQLAddFieldToTable("tEntranceLogging", "EntranceLoggingDateTime", clsGeneralMethods.DataType._DateTime, 2)
        clsGeneralMethods.SQLAddFieldToTable("tEntranceLogging", "EntranceLoggingComment", clsGeneralMethods.DataType._String, 2)
        InsertProgramRequiredLookupData()
    End Sub

End Class

''' <summary>
''' What the tests of the screens share.
''' </summary>
Public Module TestHelpers

    ''' <summary>
    ''' Runs the action and returns the text of every modal window it opened (a message box's
    ''' message, else the window's caption), each closed at once.
    ''' </summary>
    Public Function Messages(ByVal action As Action) As List(Of String)
        Dim lstMessages As New List(Of String)
        Using tmrMessages As New Timer With {.Interval = 200}
            AddHandler tmrMessages.Tick, Sub()
                                             For Each frmOpen As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList()
                                                 lstMessages.Add(CStr(If(frmOpen.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(frmOpen), frmOpen.Text)))
                                                 frmOpen.Close()
                                             Next
                                         End Sub
            tmrMessages.Start()
            action()
        End Using
        Return lstMessages
    End Function

    Public Function Row(ByVal strSQL As String) As DataRow
        Return returnSQLDataset(strSQL, "Row", "").Tables(0).Rows(0)
    End Function

End Module
