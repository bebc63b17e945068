''' <summary>
''' Checks DateTimeDiff against fixed dates: the raw span, whole-unit totals, month counts and unit
''' conversions. Totals come out positive whichever argument comes first.
''' </summary>
Public Class DateTimeDiffTests

    <Fact>
    Public Sub SpanBetweenTwoDateTimes()
        Dim startTime As Date = #1/15/2012#
        Dim endTime As Date = #1/16/2012 12:00:00 PM#
        Assert.Equal(New TimeSpan(1, 12, 0, 0), DateTimeDiff.GetBaseDateTimeDiff(endTime, startTime))
        ' The span is 1.5 days and is reported as 2.
        Assert.Equal(2, DateTimeDiff.GetTotalDays(startTime, endTime))
        Assert.Equal(36, DateTimeDiff.GetTotalHours(endTime, startTime))
        Assert.Equal(2160, DateTimeDiff.GetTotalMinutes(startTime, endTime))
        Assert.Equal(129600, DateTimeDiff.GetTotalSeconds(startTime, endTime))
    End Sub

    <Fact>
    Public Sub SecondsBeyondIntegerRangeGiveZero()
        ' A century holds about 3.16 billion seconds, past Integer's 2,147,483,647, and the total
        ' comes back as 0.
        Assert.Equal(0, DateTimeDiff.GetTotalSeconds(#1/1/1900#, #1/1/2000#))
    End Sub

    <Fact>
    Public Sub MonthsBetweenTwoDates()
        Assert.Equal(3, DateTimeDiff.GetTotalMonth(#1/15/2012#, #4/15/2012#))
        Assert.Equal(15, DateTimeDiff.GetTotalMonth(#4/10/2013#, #1/15/2012#))
        ' Both dates fall in March, so 30 days still give 0 months.
        Assert.Equal(0, DateTimeDiff.GetTotalMonth(#3/1/2012#, #3/31/2012#))
    End Sub

    <Fact>
    Public Sub WorkingDayUnitConversion()
        ' 1.5 days give 12 hours, so a day counts as 8 hours; 720 is 12 × 60 and 43200 is 720 ×
        ' 60.
        Assert.Equal(12, DateTimeDiff.GetDaysToHours(1.5))
        Assert.Equal(720, DateTimeDiff.GetDaysToMinutes(1.5))
        Assert.Equal(43200, DateTimeDiff.GetDaysToSeconds(1.5))
        Assert.Equal(150, DateTimeDiff.GetHoursToMinutes(2.5))
        Assert.Equal(9000, DateTimeDiff.GetHoursToSeconds(2.5))
        Assert.Equal(150, DateTimeDiff.GetMinutesToSeconds(2.5))
    End Sub

End Class
