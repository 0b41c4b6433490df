Imports TorsaNo

''' <summary>
''' The minute formatting and rounding the time-sheet screens and exports use.
''' </summary>
Public Class TimeAndAttendanceFormatTests

    ''' <summary>
    ''' 1500 shows as 25:00, so hours don't wrap at a day; 59.5 rounds up to a full hour; -90 puts
    ''' the sign in front of the hours.
    ''' </summary>
    <Theory>
    <InlineData(0, "0:00")>
    <InlineData(59, "0:59")>
    <InlineData(60, "1:00")>
    <InlineData(465, "7:45")>
    <InlineData(1500, "25:00")>
    <InlineData(59.5, "1:00")>
    <InlineData(-90, "-1:30")>
    Public Sub FormatHoursMinutesShowsMinutesAsHoursAndMinutes(ByVal dblMinutes As Double, ByVal strExpected As String)
        Assert.Equal(strExpected, New clsTimeAndattendanceSystem().FormatHoursMinutes(dblMinutes))
    End Sub

    <Fact>
    Public Sub FormatHoursMinutesShowsAnEmptyCellAsNoTime()
        ' DBNull counts as zero minutes.
        Assert.Equal("0:00", New clsTimeAndattendanceSystem().FormatHoursMinutes(DBNull.Value))
    End Sub

    ''' <summary>
    ''' Exactly half of a quarter-hour rounds down: 7.5 goes to 0 and 22.5 to 15. 472 is 7 past 465
    ''' and stays 465; 473 is 8 past and goes up to 480.
    ''' </summary>
    <Theory>
    <InlineData(0, 0)>
    <InlineData(7, 0)>
    <InlineData(7.5, 0)>
    <InlineData(8, 15)>
    <InlineData(22.5, 15)>
    <InlineData(472, 465)>
    <InlineData(473, 480)>
    Public Sub RoundNearestMinutesRoundsToTheQuarterHourHalfWayDown(ByVal dblMinutes As Double, ByVal dblExpected As Double)
        Assert.Equal(dblExpected, RoundNearestMinutes(dblMinutes, TimeRounding._15_Minutes))
    End Sub

    <Fact>
    Public Sub CSVFileHoldsTheColumnNamesThenTheRowsQuotedWhereNeeded()
        Dim dtTable As New DataTable
        dtTable.Columns.Add("Employee_Number")
        dtTable.Columns.Add("Normal_Hours")
        dtTable.Rows.Add("E1", "465")
        dtTable.Rows.Add("Lee, ""Ann""", DBNull.Value)
        Dim dsData As New DataSet
        dsData.Tables.Add(dtTable)
        Dim strFile As String = IO.Path.GetTempFileName

        Call New clsCSVFormat(dsData, strFile).writeData()

        ' The third line has each inner quote doubled and the whole field quoted because it holds
        ' a comma and quotes. The DBNull cell is written as an empty field after the comma.
        Assert.Equal(New String() {"Employee_Number,Normal_Hours", "E1,465", """Lee, """"Ann"""""","}, IO.File.ReadAllLines(strFile))
        ' The temp file is deleted so the run leaves nothing behind.
        IO.File.Delete(strFile)
    End Sub

End Class
