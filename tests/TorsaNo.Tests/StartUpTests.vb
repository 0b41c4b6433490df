Imports TorsaNo

''' <summary>
''' The start-up rules: the program's config file, its backup and restore, the schema it adds and
''' the look-up rows it seeds.
''' </summary>
Public Class StartUpTests
    Implements IClassFixture(Of TestDatabase)

    <Fact>
    Public Sub ReadSettingGivesNothingForAnAbsentKeyAndTheValueOnceWritten()
        ' The key gets a fresh GUID in "N" form (32 hex digits, no dashes), so it can't already be
        ' in the config file and the Null assertion holds on every run.
        Dim strKey As String = "TestKey" & Guid.NewGuid.ToString("N")
        Assert.Null(clsAppConfigSettings.ReadSetting(strKey))
        ' The same key is written twice, so the read of "2" shows that a second write replaces the
        ' value rather than adding another entry.
        clsAppConfigSettings.WriteSetting(strKey, "1")
        clsAppConfigSettings.WriteSetting(strKey, "2")
        Assert.Equal("2", clsAppConfigSettings.ReadSetting(strKey))
    End Sub

    <Fact>
    Public Sub RestoreConfigPutsBackTheLastConfigThatConnectedOnce()
        ' This is the connection string the shared test database was built with, so it is the good
        ' value the restore must bring back.
        Dim strGood As String = clsAppConfigSettings.ReadSetting("ConnectionString")
        ' The backup must come before the bad write below; backing up afterwards would save the
        ' broken connection string instead.
        clsGeneralMethods.BackUpConfig("TorsaNoTests")
        clsAppConfigSettings.WriteSetting("ConnectionString", "Data Source=nowhere")

        ' The first restore returns True and puts the saved connection string back.
        Assert.True(clsGeneralMethods.RestoreConfig("TorsaNoTests"))
        Assert.Equal(strGood, clsAppConfigSettings.ReadSetting("ConnectionString"))
        ' A second restore under the same name returns False, so one backup serves only one
        ' restore.
        Assert.False(clsGeneralMethods.RestoreConfig("TorsaNoTests"))
    End Sub

    <Fact>
    Public Sub SQLCreateTableAndSQLAddFieldToTableMakeTheEntranceLogAndItsColumnsOnce()
        ' The fixture has already made this table, so it is dropped here; without the drop, both
        ' passes would only test the repeat case.
        nonquerySQL("DROP TABLE tEntranceLogging")
        Dim guidID As Guid
        ' On the second pass, every create and add runs against a table that already has them, and
        ' must neither fail nor add anything.
        For intStart As Integer = 1 To 2
            clsGeneralMethods.SQLCreateTable("tEntranceLogging")
            clsGeneralMethods.SQLAddFieldToTable("tEntranceLogging", "ContactID", clsGeneralMethods.DataType._Numeric, 2)
            clsGeneralMethods.SQLAddFieldToTable("tEntranceLogging", "EntranceLoggingDateTime", clsGeneralMethods.DataType._DateTime, 2)
            clsGeneralMethods.SQLAddFieldToTable("tEntranceLogging", "EntranceLoggingComment", clsGeneralMethods.DataType._String, 2)
            ' The row is inserted only after the first pass, so the second pass must also leave
            ' existing data in place.
            If intStart = 1 Then guidID = clstEntranceLogging.Insert(5D, New Date(2024, 5, 6), "Valid entry.")
        Next

        Dim dtColumns As DataTable = returnSQLDataset("SELECT COLUMN_NAME, DATA_TYPE FROM INFORMATION_SCHEMA.COLUMNS WHERE (TABLE_NAME = 'tEntranceLogging') ORDER BY ORDINAL_POSITION", "COLUMNS", "").Tables(0)
        ' The columns come in ORDINAL_POSITION order, so the check covers order and count:
        ' EntranceLoggingID, a uniqueidentifier that SQLCreateTable adds, comes first, then each
        ' added field exactly once.
        Assert.Equal({"EntranceLoggingID uniqueidentifier", "ContactID numeric", "EntranceLoggingDateTime datetime", "EntranceLoggingComment nvarchar"}, dtColumns.Rows.Cast(Of DataRow).Select(Function(dr) dr(0) & " " & dr(1)))
        ' The row read back by the GUID that Insert returned shows the second pass kept the data.
        Assert.Equal("Valid entry.", clstEntranceLogging.GetRecord(guidID).Tables(0).Rows(0)("EntranceLoggingComment"))
        clstEntranceLogging.Delete(guidID)
    End Sub

    <Fact>
    Public Sub InsertProgramRequiredLookupDataRunTwiceAddsNothingTwice()
        Dim astrTables() As String = {"tTransactionTypes", "tAbsentType", "xCompanyTypes", "xPriviledge", "tDigitalOutput", "tConfiguration"}
        ' Counts is a lambda, so each call queries all six tables afresh; ToArray gives an array
        ' that Assert.Equal compares element by element.
        Dim Counts = Function() astrTables.Select(Function(strTable) CInt(executescalarSQL("SELECT COUNT(*) FROM " & strTable))).ToArray
        InsertProgramRequiredLookupData()
        Dim aintOnce() As Integer = Counts()
        InsertProgramRequiredLookupData()

        Assert.Equal(aintOnce, Counts())
        ' One known seed row is checked to appear exactly once after the two runs.
        Assert.Equal(1, CInt(executescalarSQL("SELECT COUNT(*) FROM tTransactionTypes WHERE (TransactionTypeDescription = 'Start Shift')")))
    End Sub

End Class
