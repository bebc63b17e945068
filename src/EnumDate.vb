Namespace Global.MyEnumTools
    ''' <summary>
    ''' Groups the four format enums used by the DateTool calls, so callers write
    ''' EnumDate.DateSplitSymbol.Dash and the like.
    ''' </summary>
    Public Class EnumDate
        ''' <summary>
        ''' Members take 0, 1 and 2 in order; the settings tests write 1 and 2 under DateFormatType
        ''' and get ROC and Western output respectively.
        ''' </summary>
        Public Enum DateFormatType
            [Default]
            ChtDate
            WestDate
        End Enum

        Public Enum TimeFormatType
            [Default]
            TimeTwelveFormat
            TimeTwentyFourFormat
        End Enum

        ' Default shares Slash's value: the slash is the house form of a date.
        Public Enum DateSplitSymbol
            [Default] = 4
            ChartExWord = 1
            Dash = 2
            Dot = 3
            Slash = 4
            NoSplit = 5
        End Enum

        ''' <summary>
        ''' Values are implicit here, so Slash is 2 and Dash 3, unlike DateSplitSymbol; the two
        ''' enums don't match by number.
        ''' </summary>
        Public Enum TimeSplitSymbol
            [Default]
            ChartExWord
            Slash
            Dash
            Dot
            NoSplit
        End Enum
    End Class
End Namespace
