' Shows the library at work: the first argument is a Western date-time, the second an ROC one.
' GetFormatTime and GetFormatDate follow the keys of App.config.
Module Program
    Sub Main(args As String())
        Dim westDateTime As String = args(0)
        Dim chtDateTime As String = args(1)
        Dim chtAsWest As String = DateTool.CDateTimeToWDateTime(chtDateTime)
        Console.WriteLine("ROC date-time:     " & DateTool.WDateTimeToCDateTime(westDateTime))
        Console.WriteLine("Western date-time: " & chtAsWest)
        Console.WriteLine("Time (App.config): " & DateTool.GetFormatTime(westDateTime))
        Console.WriteLine("Date (App.config): " & DateTool.GetFormatDate(westDateTime.Split(" ")(0)))
        Console.WriteLine("Days between:      " & DateTimeDiff.GetTotalDays(CDate(westDateTime), CDate(chtAsWest)))
        Console.WriteLine("Months between:    " & DateTimeDiff.GetTotalMonth(CDate(westDateTime), CDate(chtAsWest)))
        Console.WriteLine("SQL date literal:  " & DateTool.GetSqlDateFormat(chtDateTime.Split(" ")(0)))
        Console.WriteLine("Now:               " & DateTool.GetSysDateTime())
    End Sub
End Module
