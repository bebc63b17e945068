''' <summary>
''' Shared helpers for measuring the gap between two dates and converting day, hour and minute
''' amounts into smaller units. GetBaseDateTimeDiff returns an unsigned TimeSpan, and the day, hour,
''' minute and second totals read from it, so argument order does not matter. The month total counts
''' calendar months instead. Each method catches any exception and returns 0 in its place. The
''' day-based conversions scale by an eight-hour day, not a 24-hour one.
''' </summary>
Public Class DateTimeDiff
    ''' <summary>
    ''' Hours counted per day by the day-based conversions, so one day here is 8 hours and 480
    ''' minutes.
    ''' </summary>
    Const dblDaysToHours As Double = 8
    ''' <summary>
    ''' 取得月累計相差
    ''' </summary>
    Public Shared Function GetTotalMonth(ByVal parSDateTime As Date, ByVal parEDateTime As Date) As Double
        Dim retValue As Integer = 0
        Try

            ' DateDiff counts month boundaries crossed, not elapsed time: Jan 31 to Feb 1 gives 1.
            ' Abs makes the order of the dates irrelevant.
            retValue = Math.Abs(DateDiff(DateInterval.Month, parSDateTime, parEDateTime))
        Catch ex As Exception

        End Try

        Return retValue

    End Function

    ''' <summary>
    ''' 取得日累計相差
    ''' </summary>
    Public Shared Function GetTotalDays(ByVal parSDateTime As Date, ByVal parEDateTime As Date) As Integer
        Dim retValue As Integer = 0
        Try
            Dim result As TimeSpan = GetBaseDateTimeDiff(parSDateTime, parEDateTime)
            ' The Double total is implicitly converted to Integer, rounding half to even: 36 hours
            ' is 1.5 days and returns 2.
            Return result.TotalDays
        Catch ex As Exception

        End Try

        Return retValue

    End Function

    ''' <summary>
    ''' 取得時累計相差
    ''' </summary>
    Public Shared Function GetTotalHours(ByVal parSDateTime As Date, ByVal parEDateTime As Date) As Integer
        Dim retValue As Integer = 0
        Try
            Dim result As TimeSpan = GetBaseDateTimeDiff(parSDateTime, parEDateTime)
            Return result.TotalHours
        Catch ex As Exception

        End Try

        Return retValue

    End Function

    ''' <summary>
    ''' 取得分累計相差
    ''' </summary>
    Public Shared Function GetTotalMinutes(ByVal parSDateTime As Date, ByVal parEDateTime As Date) As Integer
        Dim retValue As Integer = 0
        Try
            Dim result As TimeSpan = GetBaseDateTimeDiff(parSDateTime, parEDateTime)
            Return result.TotalMinutes
        Catch ex As Exception

        End Try

        Return retValue

    End Function

    ''' <summary>
    ''' 取得秒累計相差
    ''' </summary>
    Public Shared Function GetTotalSeconds(ByVal parSDateTime As Date, ByVal parEDateTime As Date) As Integer
        Dim retValue As Integer = 0
        Try
            Dim result As TimeSpan = GetBaseDateTimeDiff(parSDateTime, parEDateTime)
            ' A span longer than about 68 years exceeds the Integer range in seconds. The
            ' conversion then throws and the method returns 0.
            Return result.TotalSeconds
        Catch ex As Exception

        End Try

        Return retValue

    End Function

    ''' <summary>
    ''' 日期時間相差基本函數,請先以TimeSpan物件的函數取得所要的差別時間
    ''' 如天,時,分,秒,毫秒值,滴答數
    ''' </summary>
    ''' <returns>System.TimeSpan</returns>
    Public Shared Function GetBaseDateTimeDiff(ByVal parSDateTime As Date, ByVal parEDateTime As Date) As TimeSpan
        Dim tsSDate As New TimeSpan(parSDateTime.Ticks)
        Dim tsEDate As New TimeSpan(parEDateTime.Ticks)
        ' Both dates become raw tick counts, so Kind and time zone are ignored. Duration drops the
        ' sign, so start and end may be passed in either order.
        Dim dateDiff As TimeSpan = tsEDate.Subtract(tsSDate).Duration()
        Return dateDiff

    End Function

    Public Shared Function GetDaysToHours(ByVal parDays As Double) As Double
        Dim retValue As Double = 0
        Try
            ' Uses the 8-hour day: 1.5 days gives 12 hours.
            retValue = parDays * dblDaysToHours
        Catch ex As Exception

        End Try

        Return retValue
    End Function
    Public Shared Function GetDaysToMinutes(ByVal parDays As Double) As Double
        Dim retValue As Double = 0
        Try
            ' 1 day gives 8 × 60 = 480 minutes.
            retValue = parDays * dblDaysToHours * 60
        Catch ex As Exception

        End Try

        Return retValue
    End Function
    Public Shared Function GetDaysToSeconds(ByVal parDays As Double) As Double
        Dim retValue As Double = 0
        Try
            ' 1 day gives 8 × 3600 = 28800 seconds.
            retValue = parDays * dblDaysToHours * 60 * 60
        Catch ex As Exception

        End Try

        Return retValue
    End Function
    Public Shared Function GetHoursToMinutes(ByVal parHours As Double) As Double
        Dim retValue As Double = 0
        Try
            retValue = parHours * 60
        Catch ex As Exception

        End Try

        Return retValue
    End Function
    Public Shared Function GetHoursToSeconds(ByVal parHours As Double) As Double
        Dim retValue As Double = 0
        Try
            ' Hour-based conversions use the ordinary 60-minute hour: 2 hours gives 7200 seconds.
            retValue = parHours * 60 * 60
        Catch ex As Exception

        End Try

        Return retValue
    End Function
    Public Shared Function GetMinutesToSeconds(ByVal parMinutes As Double) As Double
        Dim retValue As Double = 0
        Try
            retValue = parMinutes * 60
        Catch ex As Exception

        End Try

        Return retValue
    End Function

End Class
