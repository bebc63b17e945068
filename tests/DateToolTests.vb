' Every DateTool test sits in this one class, so xunit runs them one at a time: the calls left at
' Default read the AppSettings that SettingsSteerDefaults writes for a while.
Public Class DateToolTests

    ' Writes the two keys into the test host's own config file and makes ConfigurationManager read it again.
    Private Shared Sub WriteSettings(ByVal dateFormatType As String, ByVal timeFormatType As String)
        ' Finds the config file that the running test host reads for AppSettings.
        Dim configPath As String = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None).FilePath
        ' Replaces the whole file, so any other section in it is lost until the file is written
        ' again.
        File.WriteAllText(configPath, "<configuration><appSettings>" &
            "<add key=""DateFormatType"" value=""" & dateFormatType & """ />" &
            "<add key=""TimeFormatType"" value=""" & timeFormatType & """ /></appSettings></configuration>")
        ' Without the refresh, ConfigurationManager would keep serving the cached values.
        ConfigurationManager.RefreshSection("appSettings")
    End Sub

    <Fact>
    Public Sub WDateToCDateConvertsWesternToRoc()
        ' The ROC year is the Western year minus 1911, padded to three digits, as "088" for 1999
        ' shows.
        Assert.Equal("101/01/02", DateTool.WDateToCDate("2012/01/02"))
        Assert.Equal("101年01月02日", DateTool.WDateToCDate("2012/01/02", EnumDate.DateSplitSymbol.ChartExWord))
        Assert.Equal("088-12-31", DateTool.WDateToCDate("1999/12/31", EnumDate.DateSplitSymbol.Dash))
        Assert.Equal("1010102", DateTool.WDateToCDate("2012/01/02", EnumDate.DateSplitSymbol.NoSplit))
        ' Text that isn't a date yields an empty string, not an exception.
        Assert.Equal("", DateTool.WDateToCDate("not a date"))
    End Sub

    <Fact>
    Public Sub WDateTimeToCDateTimeConvertsDateAndTime()
        Assert.Equal("101/01/02 13:45:10", DateTool.WDateTimeToCDateTime("2012/01/02 13:45:10"))
        ' 13 o'clock becomes 01 in twelve-hour form, with no AM or PM marker.
        Assert.Equal("101年01月02日 01點45分10秒", DateTool.WDateTimeToCDateTime("2012/01/02 13:45:10",
            EnumDate.DateSplitSymbol.ChartExWord, EnumDate.TimeFormatType.TimeTwelveFormat, EnumDate.TimeSplitSymbol.ChartExWord))
        ' Month 13 makes the whole date-time invalid, so nothing is returned.
        Assert.Equal("", DateTool.WDateTimeToCDateTime("2012/13/45 10:00:00"))
    End Sub

    <Fact>
    Public Sub CDateToWDateConvertsRocToWestern()
        ' Single-digit month and day are padded to two digits, and the ROC year 101 becomes 2012.
        Assert.Equal("2012/01/02", DateTool.CDateToWDate("101/1/2"))
        Assert.Equal("2012-01-02", DateTool.CDateToWDate("101年1月2日", EnumDate.DateSplitSymbol.Dash))
        ' A four-digit year is taken as Western already and isn't shifted by 1911.
        Assert.Equal("2012/01/02", DateTool.CDateToWDate("2012-01-02"))
        Assert.Equal("", DateTool.CDateToWDate(""))
    End Sub

    <Fact>
    Public Sub CDateToWDateRejectsTextWithoutNumericYearOrSeparator()
        ' Input needs a separator, a numeric year and three parts; each of these lacks one.
        Assert.Equal("", DateTool.CDateToWDate("1010102"))
        Assert.Equal("", DateTool.CDateToWDate("abc/01/02"))
        Assert.Equal("", DateTool.CDateToWDate("101/01"))
    End Sub

    <Fact>
    Public Sub CDateTimeToWDateTimeTakesTheDateBeforeTheTime()
        Assert.Equal("2012/01/02 13:45:10", DateTool.CDateTimeToWDateTime("101/01/02 13:45:10"))
        Assert.Equal("2024-07-08 08:05:09", DateTool.CDateTimeToWDateTime("113-07-08 08:05:09", EnumDate.DateSplitSymbol.Dash))
        ' A date alone gets midnight as its time.
        Assert.Equal("2012/01/02 00:00:00", DateTool.CDateTimeToWDateTime("101/01/02"))
        Assert.Equal("", DateTool.CDateTimeToWDateTime(""))
    End Sub

    <Fact>
    Public Sub ChineseTimeWordsAreRead()
        Assert.Equal("13-45-10", DateTool.GetTimeTwentyFourFormat("13點45分10秒", EnumDate.TimeSplitSymbol.Dash))
        ' 23 becomes 11 in twelve-hour form, and the Chinese hour, minute and second words are
        ' read as separators.
        Assert.Equal("11.05.09", DateTool.GetTimeTwelveFormat("23點05分09秒", EnumDate.TimeSplitSymbol.Dot))
        Assert.Equal("2012/01/02 13:45:10", DateTool.CDateTimeToWDateTime("101年01月02日 13點45分10秒"))
    End Sub

    <Fact>
    Public Sub TimeFormats()
        Assert.Equal("13:45:10", DateTool.GetTimeTwentyFourFormat("13:45:10"))
        Assert.Equal("01:45:10", DateTool.GetTimeTwelveFormat("13:45:10"))
        Assert.Equal("13:45:10", DateTool.GetFormatTime("13:45:10"))
        ' Dot-separated input is read and written back with no separator.
        Assert.Equal("235958", DateTool.GetFormatTime("23.59.58", EnumDate.TimeFormatType.Default, EnumDate.TimeSplitSymbol.NoSplit))
    End Sub

    <Fact>
    Public Sub DateFormats()
        Assert.Equal("101/01/02", DateTool.GetFormatDate("2012/01/02"))
        Assert.Equal("2012-01-02", DateTool.GetFormatDate("101/01/02", EnumDate.DateFormatType.WestDate, EnumDate.DateSplitSymbol.Dash))
    End Sub

    <Fact>
    Public Sub TodayAndNow()
        Dim westToday As String = Today.ToString("yyyy\/MM\/dd")
        ' Builds today's ROC date the same way the library should, by subtracting 1911 and padding
        ' to three digits.
        Dim chtToday As String = (Today.Year - 1911).ToString("000") & Today.ToString("\/MM\/dd")
        Assert.Equal(westToday, DateTool.GetWestSysDate())
        Assert.Equal(chtToday, DateTool.GetChtSysDate())
        Assert.Matches("^" & westToday & " \d\d:\d\d:\d\d$", DateTool.GetWestSysDateTime())
        ' The pattern allows hours 00 to 12 only, so a 24-hour value would fail.
        Assert.Matches("^" & chtToday & " (0\d|1[0-2]):\d\d:\d\d$", DateTool.GetChtSysDateTime(EnumDate.TimeFormatType.TimeTwelveFormat))
        Assert.Matches("^" & chtToday & " ", DateTool.GetSysDateTime())
        ' The empty first argument keeps its default; the second picks the date format type.
        Assert.Matches("^" & westToday & " ", DateTool.GetSysDateTime(, EnumDate.DateFormatType.WestDate))
    End Sub

    <Fact>
    Public Sub SqlDateLiteral()
        Assert.Equal("'2012/01/02'", DateTool.GetSqlDateFormat("101/01/02"))
        ' An empty date gives the bare SQL word Null, without quotes.
        Assert.Equal("Null", DateTool.GetSqlDateFormat(""))
    End Sub

    <Fact>
    Public Sub MonthStartAndLastDate()
        Assert.Equal("101/02/01", DateTool.GetMonthStarDate(101, 2))
        ' ROC year 101 is 2012, a leap year, so February ends on the 29th.
        Assert.Equal("101/02/29", DateTool.GetMonthLastDate(101, 2))
        Assert.Equal("2024-12-01", DateTool.GetMonthStarDate(2024, 12, EnumDate.DateFormatType.WestDate, EnumDate.DateSplitSymbol.Dash))
        Assert.Equal("2024.12.31", DateTool.GetMonthLastDate(2024, 12, EnumDate.DateFormatType.WestDate, EnumDate.DateSplitSymbol.Dot))
    End Sub

    <Fact>
    Public Sub PeriodText()
        ' Western inputs become ROC dates with 年月日 words, prefixed by 中華民國 and joined by 至.
        Assert.Equal("中華民國101年01月02日至101年01月03日", DateTool.GetPeriodCDateText("2012/01/02", "2012/01/03"))
        ' The prefix stays even though the dates are written in Western form.
        Assert.Equal("中華民國2012/01/02至2012/01/03", DateTool.GetPeriodWDateText("101/01/02", "101/01/03"))
        Assert.Equal("中華民國101.01.02至101.01.03", DateTool.GetPeriodDateText("2012/01/02", "2012/01/03", EnumDate.DateFormatType.ChtDate, EnumDate.DateSplitSymbol.Dot))
        ' With Default as format type this call returns an empty string.
        Assert.Equal("", DateTool.GetPeriodDateText("2012/01/02", "2012/01/03", EnumDate.DateFormatType.Default, EnumDate.DateSplitSymbol.Dot))
    End Sub

    <Fact>
    Public Sub WorkYearDate()
        Dim rocYear As Integer = Today.Year - 1911
        ' A past year yields its last day, and a four-digit year is first mapped to ROC.
        Assert.Equal("100/12/31", DateTool.GetChtWorkSysDate(100, False))
        Assert.Equal("101/12/31", DateTool.GetChtWorkSysDate(2012, False))
        ' A future year yields its first day.
        Assert.Equal(rocYear + 1 & "/01/01", DateTool.GetChtWorkSysDate(rocYear + 1, False))
        ' The current year yields today, with month and day not padded.
        Assert.Equal(rocYear & "/" & Today.Month & "/" & Today.Day, DateTool.GetChtWorkSysDate(rocYear, False))
        Assert.Equal("2012/12/31", DateTool.GetWestWorkSysDate(101, False))
        ' With True, the current year yields the last day of this month.
        Assert.Equal(Today.Year & "/" & Today.Month & "/" & Date.DaysInMonth(Today.Year, Today.Month), DateTool.GetWestWorkSysDate(Today.Year, True))
    End Sub

    <Fact>
    Public Sub SettingsSteerDefaults()
        Try
            ' DateFormatType 2 switches the defaults to Western output, even for the ROC year
            ' passed to GetMonthLastDate; TimeFormatType 12 switches them to twelve-hour time.
            WriteSettings("2", "12")
            Assert.Equal("2012/01/02", DateTool.GetFormatDate("2012/01/02"))
            Assert.Equal("2012/02/29", DateTool.GetMonthLastDate(101, 2))
            Assert.Equal("01:45:10", DateTool.GetFormatTime("13:45:10"))
            WriteSettings("1", "24")
            ' An explicit Default still defers to the setting, now 1, which gives ROC output.
            Assert.Equal("101/01/02", DateTool.GetFormatDate("2012/01/02", EnumDate.DateFormatType.Default, EnumDate.DateSplitSymbol.Slash))
            Assert.Equal("13:45:10", DateTool.GetFormatTime("13:45:10", EnumDate.TimeFormatType.Default, EnumDate.TimeSplitSymbol.Default))
        Finally
            ' Blanks both keys so tests that run later don't inherit Western or twelve-hour
            ' defaults.
            WriteSettings("", "")
        End Try
    End Sub

End Class
