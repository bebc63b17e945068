' Converts between Gregorian dates and Republic of China era dates (year minus 1911), and formats
' date, time and current-system date strings. The public methods take and return strings. They
' parse with VB's IsDate/CDate/Format, which follow the current culture. When a caller passes a
' Default enum, the choice between ROC and Gregorian output, or between 12- and 24-hour time, is
' resolved through ChkDateFormatType and ChkTimeFormatType, which read the application settings.
' Date-time methods split the work: the date part goes to WDateToCDate or CDateToWDate, the time
' part goes to GetFormatTime, and the two results are joined with a single space.
Imports System.Configuration
Imports MyEnumTools

Public Class DateTool

#Region "將共用的設定值預設帶入處理(公用函式不應使用 ConfigurationManager.AppSettings)"


    ''' <summary>
    ''' Only a Default argument is resolved from the "DateFormatType" setting; any explicit choice
    ''' passes straight through. A setting of "1" gives ChtDate and "2" gives WestDate.
    ''' </summary>
    Private Shared Function ChkDateFormatType(ByVal parDateFormatType As EnumDate.DateFormatType) As EnumDate.DateFormatType
        Dim cfgDateType As Integer
        If parDateFormatType = EnumDate.DateFormatType.Default Then
            ' Appending "" turns a missing setting (Nothing) into "", and Val("") is 0. A missing
            ' or non-numeric setting therefore falls to Case Else, and Default comes back
            ' unresolved.
            cfgDateType = Val(ConfigurationManager.AppSettings("DateFormatType") & "")
            Select Case cfgDateType
                Case 1
                    Return EnumDate.DateFormatType.ChtDate
                Case 2
                    Return EnumDate.DateFormatType.WestDate
                Case Else
                    Return parDateFormatType
            End Select
        Else
            Return parDateFormatType
        End If
    End Function

    ''' <summary>
    ''' Same resolution as ChkDateFormatType, but keyed on the "TimeFormatType" setting: "12" gives
    ''' the 12-hour form and "24" the 24-hour form. Any other value returns Default unchanged, and
    ''' callers then take their Case Else (24-hour) branch.
    ''' </summary>
    Private Shared Function ChkTimeFormatType(ByVal parTimeFormatType As EnumDate.TimeFormatType) As EnumDate.TimeFormatType
        Dim cfgTimeType As Integer
        If parTimeFormatType = EnumDate.TimeFormatType.Default Then
            cfgTimeType = Val(ConfigurationManager.AppSettings("TimeFormatType") & "")
            Select Case cfgTimeType
                Case 12
                    Return EnumDate.TimeFormatType.TimeTwelveFormat
                Case 24
                    Return EnumDate.TimeFormatType.TimeTwentyFourFormat
                Case Else
                    Return parTimeFormatType
            End Select
        Else
            Return parTimeFormatType
        End If

    End Function

#End Region

#Region "日期格式 西元轉民國 "
    '將西元日期轉成民國９８年１２月３１日
    Public Shared Function WDateToCDate(ByVal parDate As String, Optional ByVal parSplitSymbol As EnumDate.DateSplitSymbol = EnumDate.DateSplitSymbol.Default) As String
        Dim mReturnStr As String = ""
        ' Input that IsDate rejects returns "" without attempting a conversion. Valid input is
        ' re-parsed with CDate for each component, and a parse error inside the Try also yields
        ' "".
        If IsDate(parDate) Then
            Try
                Select Case parSplitSymbol
                    Case EnumDate.DateSplitSymbol.ChartExWord
                        ' Format(..., "yyyy") yields a string, which VB coerces to a number for
                        ' the subtraction. The "0##" pattern pads the ROC year to at least three
                        ' digits. For example, 2009-12-31 gives 2009 - 1911 = 98, formatted as
                        ' "098", so the result is "098年12月31日".
                        mReturnStr = Format((Format(CDate(parDate), "yyyy") - 1911), "0##") & "年" & Format(CDate(parDate), "MM") & "月" & Format(CDate(parDate), "dd") & "日"
                    Case EnumDate.DateSplitSymbol.Dash
                        mReturnStr = Format((Format(CDate(parDate), "yyyy") - 1911), "0##") & "-" & Format(CDate(parDate), "MM") & "-" & Format(CDate(parDate), "dd")
                    Case EnumDate.DateSplitSymbol.Dot
                        mReturnStr = Format((Format(CDate(parDate), "yyyy") - 1911), "0##") & "." & Format(CDate(parDate), "MM") & "." & Format(CDate(parDate), "dd")
                    Case EnumDate.DateSplitSymbol.Slash
                        mReturnStr = Format((Format(CDate(parDate), "yyyy") - 1911), "0##") & "/" & Format(CDate(parDate), "MM") & "/" & Format(CDate(parDate), "dd")
                    Case EnumDate.DateSplitSymbol.NoSplit
                        mReturnStr = Format((Format(CDate(parDate), "yyyy") - 1911), "0##") & Format(CDate(parDate), "MM") & Format(CDate(parDate), "dd")
                    Case Else

                End Select

            Catch ex As Exception
                Return ""
            End Try

        Else
            mReturnStr = ""
        End If
        Return mReturnStr
    End Function

    Public Shared Function WDateTimeToCDateTime(ByVal parDate As String, Optional ByVal parSplitSymbol As EnumDate.DateSplitSymbol = EnumDate.DateSplitSymbol.Default, Optional ByVal parTimeFormat As EnumDate.TimeFormatType = EnumDate.TimeFormatType.TimeTwentyFourFormat, Optional ByVal parTimeSplitSymbol As EnumDate.TimeSplitSymbol = EnumDate.TimeSplitSymbol.Default) As String
        Dim mReturnStr As String = ""
        Dim ChtDate As String
        Dim FTime As String
        ' The IsDate check here guards both calls below. GetFormatTime receives the whole
        ' date-time string, and CDate inside it extracts only the time-of-day for formatting.
        If IsDate(parDate) Then
            Try
                '將西元日期轉成民國９８年１２月３１日
                ChtDate = WDateToCDate(parDate, parSplitSymbol)
                '格式化時間
                FTime = GetFormatTime(parDate, parTimeFormat, parTimeSplitSymbol)
                ' Separated by one space to mirror the input layout. If either part throws, the
                ' Catch returns "" rather than a half-built string.
                mReturnStr = ChtDate & " " & FTime
            Catch ex As Exception
                mReturnStr = ""
            End Try
        Else
            mReturnStr = ""
        End If
        Return mReturnStr
    End Function
#End Region


#Region "日期格式 民國轉西元 "
    '將民國日期轉成西元日期
    Public Shared Function CDateToWDate(ByVal parDate As String, Optional ByVal parSplitSymbol As EnumDate.DateSplitSymbol = EnumDate.DateSplitSymbol.Default) As String

        Dim mDate As String = ""
        Dim mReturnStr As String = ""
        ' In VB string comparison, Nothing equals "", so both a null and an empty input skip to
        ' the empty result.
        If Not (parDate = Nothing) Then
            '將"."、"-"及年月日換成 "/"
            mDate = Replace(parDate, ".", "/").Replace("-", "/").Replace("年", "/").Replace("月", "/").Replace("日", "/")
            If mDate = "" Then
                Return ""
            End If
            ' The year is expected at index 0, the month at 1 and the day at 2. A trailing "日"
            ' turns into a trailing "/", which adds an empty fourth element that is ignored.
            Dim sDateSplit() As String
            Try
                ' Input with no separator at all, such as "1010102", and input whose first
                ' character is a separator both return "".
                If mDate.IndexOf("/") > 0 Then
                    sDateSplit = mDate.Split("/")
                    ' A leading number above 1000 is taken as a Gregorian year and converted back
                    ' to ROC, so the +1911 below restores it. For example, "2012/1/2" gives 2012 -
                    ' 1911 = 101, then 101 + 1911 = 2012.
                    If Val(sDateSplit(0) & "") > 1000 Then  '某所把西元日期當成民國了
                        sDateSplit(0) = Val(sDateSplit(0)) - 1911 '這是西元年
                    End If
                    If IsNumeric(sDateSplit(0)) Then
                        Select Case parSplitSymbol
                            Case EnumDate.DateSplitSymbol.ChartExWord
                                ' Right("0" & x, 2) pads one-digit parts: "101年1月2日" becomes
                                ' "2012年01月02日". A missing month or day throws IndexOutOfRange,
                                ' which the Catch turns into "".
                                mReturnStr = sDateSplit(0) + 1911 & "年" & Right("0" & sDateSplit(1), 2) & "月" & Right("0" & sDateSplit(2), 2) & "日"
                            Case EnumDate.DateSplitSymbol.Dash
                                mReturnStr = sDateSplit(0) + 1911 & "-" & Right("0" & sDateSplit(1), 2) & "-" & Right("0" & sDateSplit(2), 2)
                            Case EnumDate.DateSplitSymbol.Dot
                                mReturnStr = sDateSplit(0) + 1911 & "." & Right("0" & sDateSplit(1), 2) & "." & Right("0" & sDateSplit(2), 2)
                            Case EnumDate.DateSplitSymbol.Slash
                                mReturnStr = sDateSplit(0) + 1911 & "/" & Right("0" & sDateSplit(1), 2) & "/" & Right("0" & sDateSplit(2), 2)
                            Case EnumDate.DateSplitSymbol.NoSplit
                                mReturnStr = sDateSplit(0) + 1911 & Right("0" & sDateSplit(1), 2) & Right("0" & sDateSplit(2), 2)
                            Case Else

                        End Select

                    Else
                        mReturnStr = ""
                    End If
                Else
                    mReturnStr = ""
                End If
            Catch ex As Exception
                Return ""
            End Try

        Else
            mReturnStr = ""
        End If
        Return mReturnStr

    End Function

    Public Shared Function CDateTimeToWDateTime(ByVal parDate As String, Optional ByVal parSplitSymbol As EnumDate.DateSplitSymbol = EnumDate.DateSplitSymbol.Default, Optional ByVal parTimeFormat As EnumDate.TimeFormatType = EnumDate.TimeFormatType.TimeTwentyFourFormat, Optional ByVal parTimeSplitSymbol As EnumDate.TimeSplitSymbol = EnumDate.TimeSplitSymbol.Default) As String
        Dim mDate As String = ""
        Dim mReturnStr As String = ""
        Dim mWDate As String
        Dim mWTime As String
        If Not (parDate = Nothing) Then
            ' mDate is only used to reject input that is empty after the replacements. The
            ' date part of parDate, before the first space, is what gets converted.
            mDate = Replace(parDate, ".", "/").Replace("-", "/").Replace("年", "/").Replace("月", "/").Replace("日", "/")
            If mDate = "" Then
                Return ""
            End If
            Try
                '將民國日期轉成西元
                mWDate = CDateToWDate(parDate.Split(" ")(0), parSplitSymbol)
                '轉換時間格式
                mWTime = GetFormatTime(parDate, parTimeFormat, parTimeSplitSymbol)
                mReturnStr = mWDate & " " & mWTime

            Catch ex As Exception
                mReturnStr = ""
            End Try

        Else
            mReturnStr = ""
        End If
        Return mReturnStr
    End Function

#End Region

#Region "時間格式"

    ''' <summary>
    ''' There is no Try here, so an input that CDate cannot parse throws to the caller; the
    ''' date-time wrappers catch it. The Chinese markers and dots are rewritten to colons so that
    ''' CDate can read forms like "13點05分00秒" or "13.05.00".
    ''' </summary>
    Public Shared Function GetTimeTwentyFourFormat(ByVal parDateTime As String, Optional ByVal parSplitSymbol As EnumDate.TimeSplitSymbol = EnumDate.TimeSplitSymbol.Default) As String
        Dim RtnStr As String = ""
        parDateTime = parDateTime.Replace("點", ":").Replace("分", ":").Replace("秒", "")
        parDateTime = parDateTime.Replace(".", ":")
        Select Case parSplitSymbol
            Case EnumDate.TimeSplitSymbol.ChartExWord
                ' "HH" is the 0–23 hour, so 1:05 PM prints as "13點05分00秒".
                RtnStr = Format(CDate(parDateTime), "HH點mm分ss秒")
            Case EnumDate.TimeSplitSymbol.Slash
                RtnStr = Format(CDate(parDateTime), "HH:mm:ss")
            Case EnumDate.TimeSplitSymbol.Dash
                RtnStr = Format(CDate(parDateTime), "HH-mm-ss")
            Case EnumDate.TimeSplitSymbol.Dot
                RtnStr = Format(CDate(parDateTime), "HH.mm.ss")
            Case EnumDate.TimeSplitSymbol.NoSplit
                RtnStr = Format(CDate(parDateTime), "HHmmss")
            ' Both the Slash symbol and any unlisted symbol, including Default, produce
            ' colon-separated "HH:mm:ss".
            Case Else
                RtnStr = Format(CDate(parDateTime), "HH:mm:ss")
        End Select
        Return RtnStr
    End Function

    ''' <summary>
    ''' Mirrors GetTimeTwentyFourFormat with the same input rewriting and the same lack of error
    ''' handling. The difference is "hh", which gives the 01–12 hour, so 13:05 prints as "01:05:00".
    ''' </summary>
    Public Shared Function GetTimeTwelveFormat(ByVal parDateTime As String, Optional ByVal parSplitSymbol As EnumDate.TimeSplitSymbol = EnumDate.TimeSplitSymbol.Default) As String
        Dim RtnStr As String = ""
        parDateTime = parDateTime.Replace("點", ":").Replace("分", ":").Replace("秒", "")
        parDateTime = parDateTime.Replace(".", ":")
        Select Case parSplitSymbol
            Case EnumDate.TimeSplitSymbol.ChartExWord
                RtnStr = Format(CDate(parDateTime), "hh點mm分ss秒")
            Case EnumDate.TimeSplitSymbol.Slash
                RtnStr = Format(CDate(parDateTime), "hh:mm:ss")
            Case EnumDate.TimeSplitSymbol.Dash
                RtnStr = Format(CDate(parDateTime), "hh-mm-ss")
            Case EnumDate.TimeSplitSymbol.Dot
                RtnStr = Format(CDate(parDateTime), "hh.mm.ss")
            Case EnumDate.TimeSplitSymbol.NoSplit
                RtnStr = Format(CDate(parDateTime), "hhmmss")
            Case Else
                RtnStr = Format(CDate(parDateTime), "hh:mm:ss")
        End Select
        Return RtnStr
    End Function

    Public Shared Function GetFormatTime(ByVal parDateTime As String) As String
        ' Uses the configured time format only. If the setting is absent or unrecognised, the Case
        ' Else 24-hour branch applies, with the Default split symbol, which gives colon-separated
        ' output.
        Dim timeFormat As EnumDate.TimeFormatType = ChkTimeFormatType(EnumDate.TimeFormatType.Default)
        Select Case timeFormat
            Case EnumDate.TimeFormatType.TimeTwelveFormat
                Return GetTimeTwelveFormat(parDateTime)
            Case Else
                Return GetTimeTwentyFourFormat(parDateTime)
        End Select
    End Function

    ''' <summary>
    ''' An explicit 12- or 24-hour choice bypasses the application settings entirely. Default is
    ''' resolved first, and if that still returns Default, the 24-hour branch is used.
    ''' </summary>
    Public Shared Function GetFormatTime(ByVal parDateTime As String, ByVal parTimeFormatType As EnumDate.TimeFormatType, ByVal parSplitSymbol As EnumDate.TimeSplitSymbol) As String
        If parTimeFormatType = EnumDate.TimeFormatType.Default Then
            parTimeFormatType = ChkTimeFormatType(parTimeFormatType)
        End If
        Select Case parTimeFormatType
            Case EnumDate.TimeFormatType.TimeTwelveFormat
                Return GetTimeTwelveFormat(parDateTime, parSplitSymbol)
            Case Else
                Return GetTimeTwentyFourFormat(parDateTime, parSplitSymbol)
        End Select
    End Function

#End Region

#Region "日期格式"

    Public Shared Function GetFormatDate(ByVal parDate As String) As String
        ' The configured DateFormatType picks the direction: WestDate routes the input through
        ' CDateToWDate (ROC input to Gregorian output), and anything else routes it through
        ' WDateToCDate.
        Dim dateFormat As EnumDate.DateFormatType = ChkDateFormatType(EnumDate.DateFormatType.Default)
        Select Case dateFormat
            Case EnumDate.DateFormatType.WestDate
                Return CDateToWDate(parDate)
            Case Else
                Return WDateToCDate(parDate)
        End Select
    End Function

    Public Shared Function GetFormatDate(ByVal parDate As String, ByVal parDateFormatType As EnumDate.DateFormatType, ByVal parSplitSymbol As EnumDate.DateSplitSymbol) As String
        ' The same routing as the overload above, but only a Default type consults the settings,
        ' and the caller's split symbol is passed through.
        If parDateFormatType = EnumDate.DateFormatType.Default Then
            parDateFormatType = ChkDateFormatType(parDateFormatType)
        End If
        Select Case parDateFormatType
            Case EnumDate.DateFormatType.WestDate
                Return CDateToWDate(parDate, parSplitSymbol)
            Case Else
                Return WDateToCDate(parDate, parSplitSymbol)
        End Select

    End Function
#End Region


#Region "取得日期時間 NOW"

    Public Shared Function GetChtSysDate() As String
        Dim strTmpDate As String
        ' Assigning the Date to a String uses the current culture's short date form, which
        ' WDateToCDate then parses back with IsDate/CDate.
        strTmpDate = Now.Date
        Return WDateToCDate(strTmpDate)
    End Function

    Public Shared Function GetWestSysDate() As String
        Return Format(Now.Date, "yyyy/MM/dd")
    End Function

    Public Shared Function GetWestSysDateTime(Optional ByVal parTimeFormat As EnumDate.TimeFormatType = EnumDate.TimeFormatType.TimeTwentyFourFormat) As String
        If parTimeFormat = EnumDate.TimeFormatType.TimeTwelveFormat Then
            ' "hh" gives the 01–12 hour; otherwise "HH" gives 00–23. The date part is always
            ' "yyyy/MM/dd".
            Return Format(Now, "yyyy/MM/dd hh:mm:ss")
        Else
            Return Format(Now, "yyyy/MM/dd HH:mm:ss")
        End If

    End Function
    Public Shared Function GetChtSysDateTime(Optional ByVal parTimeFormat As EnumDate.TimeFormatType = EnumDate.TimeFormatType.TimeTwentyFourFormat) As String
        Dim strTmpDateTime As String
        ' Builds the current Gregorian date-time first, so the ROC form comes from the same clock
        ' reading, and then converts it with the same hour format.
        strTmpDateTime = GetWestSysDateTime(parTimeFormat)
        Return WDateTimeToCDateTime(strTmpDateTime, , parTimeFormat)
    End Function

    Public Shared Function GetSysDateTime(Optional ByVal parTimeFormat As EnumDate.TimeFormatType = EnumDate.TimeFormatType.TimeTwentyFourFormat, Optional ByVal parDateFormatType As EnumDate.DateFormatType = EnumDate.DateFormatType.Default) As String
        ' When the setting does not resolve Default, the value is neither WestDate nor handled
        ' separately, so the ROC branch in the Else is taken.
        If parDateFormatType = EnumDate.DateFormatType.Default Then
            parDateFormatType = ChkDateFormatType(parDateFormatType)
        End If
        If parDateFormatType = EnumDate.DateFormatType.WestDate Then
            Return GetWestSysDateTime(parTimeFormat)
        Else
            Return GetChtSysDateTime(parTimeFormat)
        End If
    End Function

#End Region

    '給SQL用的日期格式
    Public Shared Function GetSqlDateFormat(ByVal parDate As String) As String
        ' The input is treated as an ROC date (or a Gregorian year above 1000) and converted with
        ' the Default split symbol.
        Dim mDateStr As String = CDateToWDate(parDate)
        If mDateStr = "" Then
            ' An unconvertible date becomes the unquoted SQL keyword Null. Otherwise the value is
            ' wrapped in single quotes, and any embedded quote is doubled.
            Return "Null"
        Else
            Return "'" & mDateStr.Replace("'", "''") & "'"
        End If
    End Function

    '取月份起日
    Public Shared Function GetMonthStarDate(ByVal parYear As Integer, ByVal parMonth As Integer) As String
        Dim dateStr As String
        ' Years below 1911 are taken as ROC years: 101 becomes 2012. Larger values are used as
        ' given.
        If parYear < 1911 Then
            parYear = parYear + 1911
        End If
        ' The month is not zero-padded here, so "2012/3/01" is built. GetFormatDate then applies
        ' the configured date format to it.
        dateStr = parYear & "/" & parMonth & "/01"
        dateStr = GetFormatDate(dateStr)
        Return dateStr
    End Function

    Public Shared Function GetMonthStarDate(ByVal parYear As Integer, ByVal parMonth As Integer, ByVal parDateFormatType As EnumDate.DateFormatType, ByVal parSplitSymbol As EnumDate.DateSplitSymbol) As String
        Dim dateStr As String
        ' Same year handling as the overload above, but the caller chooses the output format and
        ' separator.
        If parYear < 1911 Then
            parYear = parYear + 1911
        End If
        dateStr = parYear & "/" & parMonth & "/01"
        dateStr = GetFormatDate(dateStr, parDateFormatType, parSplitSymbol)
        Return dateStr
    End Function

    '取月份止日
    Public Shared Function GetMonthLastDate(ByVal parYear As Integer, ByVal parMonth As Integer) As String
        Dim dateStr As String
        If parYear < 1911 Then
            parYear = parYear + 1911
        End If
        ' DateTime.DaysInMonth supplies the last day and accounts for leap years: year 101 with
        ' month 2 gives 2012/2/29. A month outside 1–12 throws ArgumentOutOfRangeException.
        dateStr = parYear & "/" & parMonth & "/" & System.DateTime.DaysInMonth(parYear, parMonth)
        dateStr = GetFormatDate(dateStr)
        Return dateStr
    End Function

    Public Shared Function GetMonthLastDate(ByVal parYear As Integer, ByVal parMonth As Integer, ByVal parDateFormatType As EnumDate.DateFormatType, ByVal parSplitSymbol As EnumDate.DateSplitSymbol) As String
        Dim dateStr As String
        If parYear < 1911 Then
            parYear = parYear + 1911
        End If
        ' Same last-day calculation as the overload above, formatted with the caller's type and
        ' separator.
        dateStr = parYear & "/" & parMonth & "/" & System.DateTime.DaysInMonth(parYear, parMonth)
        dateStr = GetFormatDate(dateStr, parDateFormatType, parSplitSymbol)
        Return dateStr
    End Function


    ''' <summary>取日期區間文數字:"中華民國101年01月02日至101年01月03日"</summary>
    Public Shared Function GetPeriodCDateText(ByVal parSDate As String, ByVal parEDate As String) As String
        ' Both ends are expected as Gregorian dates and are rendered as "年月日" text before being
        ' joined with "至" and prefixed with "中華民國".
        Dim str1 As String = WDateToCDate(parSDate, EnumDate.DateSplitSymbol.ChartExWord)
        Dim str2 As String = WDateToCDate(parEDate, EnumDate.DateSplitSymbol.ChartExWord)
        Return "中華民國" & str1 & "至" & str2
    End Function

    Public Shared Function GetPeriodCDateText(ByVal parSDate As String, ByVal parEDate As String, ByVal parDateSplitSymbol As EnumDate.DateSplitSymbol) As String
        ' Each end is converted independently, so an invalid end contributes "" while the
        ' surrounding text is still returned.
        Dim str1 As String = WDateToCDate(parSDate, parDateSplitSymbol)
        Dim str2 As String = WDateToCDate(parEDate, parDateSplitSymbol)
        Return "中華民國" & str1 & "至" & str2
    End Function

    ''' <summary>取日期區間文數字:"中華民國101年01月02日至101年01月03日"</summary>
    Public Shared Function GetPeriodWDateText(ByVal parSDate As String, ByVal parEDate As String) As String
        ' The inputs here are ROC dates converted to Gregorian, yet the "中華民國" prefix and the "至"
        ' joiner are kept as in the ROC variant.
        Dim str1 As String = CDateToWDate(parSDate, EnumDate.DateSplitSymbol.Default)
        Dim str2 As String = CDateToWDate(parEDate, EnumDate.DateSplitSymbol.Default)
        Return "中華民國" & str1 & "至" & str2
    End Function

    ''' <summary>取日期區間文數字:"中華民國101年01月02日至101年01月03日"</summary>
    Public Shared Function GetPeriodWDateText(ByVal parSDate As String, ByVal parEDate As String, ByVal parDateSplitSymbol As EnumDate.DateSplitSymbol) As String
        Dim str1 As String = CDateToWDate(parSDate, parDateSplitSymbol)
        Dim str2 As String = CDateToWDate(parEDate, parDateSplitSymbol)
        Return "中華民國" & str1 & "至" & str2
    End Function


    ''' <summary>取日期區間文數字:"中華民國101年01月02日至101年01月03日"</summary>
    Public Shared Function GetPeriodDateText(ByVal parSDate As String, ByVal parEDate As String, ByVal parDateFormat As EnumDate.DateFormatType, ByVal parDateSplitSymbol As EnumDate.DateSplitSymbol) As String
        Dim dateFormat As EnumDate.DateFormatType = parDateFormat
        If parDateFormat = EnumDate.DateFormatType.Default Then
            ' If the settings give no ChtDate or WestDate for a Default type, the Case Else below
            ' returns "".
            dateFormat = ChkDateFormatType(parDateFormat)
        End If
        Select Case dateFormat
            Case EnumDate.DateFormatType.ChtDate
                Return GetPeriodCDateText(parSDate, parEDate, parDateSplitSymbol)
            Case EnumDate.DateFormatType.WestDate
                Return GetPeriodWDateText(parSDate, parEDate, parDateSplitSymbol)
            Case Else
                Return ""
        End Select

    End Function

    '取傳入年度的SysDate
    Public Shared Function GetChtWorkSysDate(ByVal parWorkYear As Integer, ByVal parLastDateOfMonth As Boolean) As String
        Dim mDateString As String
        ' A year written with four or more digits is taken as Gregorian. For example, 2012 has
        ' length 4 and becomes 101; 101 has length 3 and is kept.
        If parWorkYear.ToString.Length > 3 Then
            parWorkYear = parWorkYear - 1911
        End If
        ' A past ROC year gives its year-end date, "100/12/31". A future year gives its first day.
        ' The current year gives today, or the last day of this month when parLastDateOfMonth is
        ' True.
        If parWorkYear < Today.Year - 1911 Then
            mDateString = parWorkYear & "/12/31"  '年度末日期
        ElseIf parWorkYear > Today.Year - 1911 Then
            mDateString = parWorkYear & "/01/01"  '年度1月1日
        Else
            '檢查parLastDateOfMonth  T取月底日期 F取日期
            If parLastDateOfMonth = True Then
                ' The month and day are not zero-padded. On 2012-03-05 this yields "101/3/31" or,
                ' in the else branch, "101/3/5".
                mDateString = Today.Year - 1911 & "/" & Today.Month & "/" & System.DateTime.DaysInMonth(Today.Year, Today.Month)
            Else
                mDateString = Today.Year - 1911 & "/" & Today.Month & "/" & Today.Day '本月
            End If
        End If
        Return mDateString
    End Function

    Public Shared Function GetWestWorkSysDate(ByVal parWorkYear As Integer, ByVal parLastDateOfMonth As Boolean) As String
        Dim mDateString As String

        ' Here the ROC/Gregorian test is the value below 1911 rather than the digit count, so 101
        ' becomes 2012. The year comparison below is then done in Gregorian years.
        If parWorkYear < 1911 Then
            parWorkYear = parWorkYear + 1911
        End If
        If parWorkYear < Today.Year Then
            mDateString = parWorkYear & "/12/31"  '年度末日期
        ElseIf parWorkYear > Today.Year Then
            mDateString = parWorkYear & "/01/01"  '年度1月1日
        Else
            '檢查parLastDateOfMonth  T取月底日期 F取日期
            If parLastDateOfMonth = True Then
                ' As in the ROC variant, the output is unpadded: on 2012-03-05 this gives
                ' "2012/3/31", or "2012/3/5" in the else branch.
                mDateString = Today.Year & "/" & Today.Month & "/" & System.DateTime.DaysInMonth(Today.Year, Today.Month)
            Else
                mDateString = Today.Year & "/" & Today.Month & "/" & Today.Day '本月
            End If
        End If
        Return mDateString
    End Function

End Class
