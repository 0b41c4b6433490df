Imports TorsaNo

''' <summary>
''' The minute formatting and rounding the time-sheet screens and exports use.
''' </summary>
Public Class TimeAndAttendanceFormatTests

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
        Assert.Equal("0:00", New clsTimeAndattendanceSystem().FormatHoursMinutes(DBNull.Value))
    End Sub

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

End Class
