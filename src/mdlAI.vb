' Turns typed period requests into a count and an interval letter, turns such pairs into start and
' end dates around the date picked in FormMain.dtpDate, and offers helpers for date ranges,
' currency-converted totals, grid search, header-title matching and date parsing.
' Suggest_TimeFrame first tries fixed keywords, then gets a count from Determine_NumberFromString
' or Determine_StringNumberFromString. It hands back LastCount and a letter ("d", "w", "m", "q",
' "y", "a" or "u") through ByRef arguments, in the form Determine_StartEndDate accepts.
' Determine_StartEndDate adds a row to TableIntervHist on each call when that table exists, and
' for "a" it merges the ranges Determine_MinMaxDate_Table finds in the income and both expense
' tables. Tables and grids are read by position: column 4 holds the date, 5 the amount and 6 the
' currency name. Wording and keyword lists depend on whether MainOptions.Language equals
' "Deutsch".
Option Explicit On

Imports System.Globalization

Module mdlAI
    ''' <summary>Tries to determine the requested timeframe (month, quarter, ...) from the input string</summary>
    ''' <param name="Input">String used for the determination</param>
    ''' <param name="SelIdx">Combobox index for the quick selection period (0 = day... 5 = User choice)</param>
    ''' <param name="LastCount">Interval(s) used for the determination of the selected period (either Last Count or "1")</param>
    ''' <param name="IntervalString">Interval string used for the determination of the selected period ("d", "w", "m", ...)</param>
    ''' <returns>AI answer</returns>
    ''' <remarks></remarks>
    Public Function Suggest_TimeFrame(ByVal Input As String, ByRef SelIdx As Integer, ByRef LastCount As Integer, ByRef IntervalString As String) As String
        Dim RelNr As Integer = -1
        Dim AI_String As String = ""

        ' Starts empty, but every path below assigns a text, because the last block falls back to
        ' the selected month whenever no count above zero is found.
        Suggest_TimeFrame = ""

        ' Only the exact value "Deutsch" selects the German keyword lists, and any other language
        ' setting uses the English ones, so German input is understood only under that setting.
        ' Within each language the named periods are tested in a fixed ElseIf order and the first
        ' match exits the function, so the order of the tests settles inputs that fit more than
        ' one period.
        If MainOptions.Language = "Deutsch" Then
            ' Day test: "heu" anywhere, a short form of "tag", or "dies" or "ge" together with any
            ' "t". It runs first, so an input such as "gewählte woche" (it has "ge" and a "t")
            ' already ends here as a day.
            If Input.ToLower.Contains("heu") Or Input.ToLower = "tag" Or Input.ToLower = "ta" Or Input.ToLower = "t" Or (Input.ToLower.Contains("dies") And Input.ToLower.Contains("t")) Or (Input.ToLower.Contains("ge") And Input.ToLower.Contains("t")) Then
                Suggest_TimeFrame = "gewählter Tag..."
                SelIdx = 0
                LastCount = 1
                IntervalString = "d"
                Exit Function
            ElseIf Input.ToLower = "gewählte" Or Input.ToLower = "woche" Or Input.ToLower = "w" Or Input.ToLower = "wo" Or Input.ToLower = "woc" Or Input.ToLower = "woch" Or (Input.ToLower.Contains("dies") And Input.ToLower.Contains("w")) Or (Input.ToLower.Contains("ge") And Input.ToLower.Contains("wo")) Then
                Suggest_TimeFrame = "diese Woche..."
                SelIdx = 1
                LastCount = 1
                IntervalString = "w"
                Exit Function
            ElseIf Input.ToLower = "gewähltes" Or Input.ToLower = "jahr" Or Input.ToLower = "j" Or Input.ToLower = "ja" Or Input.ToLower = "jah" Or (Input.ToLower.Contains("dies") And Input.ToLower.Contains("j")) Or (Input.ToLower.Contains("ge") And Input.ToLower.Contains("j")) Then
                Suggest_TimeFrame = "dieses Jahr..."
                SelIdx = 3
                LastCount = 1
                IntervalString = "y"
                Exit Function
            ElseIf Input.ToLower = "a" Or Input.ToLower.Contains("all") Then
                Suggest_TimeFrame = "alle Daten..."
                SelIdx = 4
                LastCount = 1
                IntervalString = "a"
                Exit Function
            ElseIf Input.ToLower = "gewähltes" Or Input.ToLower = "quartal" Or Input.ToLower = "q" Or Input.ToLower = "qu" Or Input.ToLower = "quar" Or Input.ToLower = "quart" Or Input.ToLower = "quarta" Or (Input.ToLower.Contains("dies") And Input.ToLower.Contains("qu")) Or (Input.ToLower.Contains("ge") And Input.ToLower.Contains("qu")) Then
                Suggest_TimeFrame = "gewähltes Quartal..."
                LastCount = 1
                IntervalString = "q"
                Exit Function
            ElseIf Input.ToLower.Contains("halb") Then
                Suggest_TimeFrame = "letztes halbes Jahr..."
                LastCount = 6
                IntervalString = "m"
                Exit Function
            ElseIf Input.ToLower.Contains("benu") Then
                Suggest_TimeFrame = "benutzerdefiniert..."
                SelIdx = 5
                Exit Function
            End If
        Else
            ' English day test: "tod" or "now" anywhere, "selected d", a short form of "day", or
            ' "this" or "sel" combined with "d", "da" or "day". As in the German list, the first
            ' matching test wins.
            If Input.ToLower.Contains("tod") Or Input.ToLower = "day" Or Input.ToLower = "da" Or Input.ToLower = "d" Or (Input.ToLower.Contains("this") And Input.ToLower.Contains("d")) Or (Input.ToLower.Contains("sel") And Input.ToLower.Contains("day")) Or (Input.ToLower.Contains("sel") And Input.ToLower.Contains("da")) Or Input.ToLower.Contains("selected d") Or Input.ToLower.Contains("now") Then
                Suggest_TimeFrame = "selected day..."
                SelIdx = 0              'selected day
                LastCount = 1
                IntervalString = "d"
                Exit Function
            ElseIf Input.ToLower = "week" Or Input.ToLower = "wk" Or Input.ToLower = "w" Or Input.ToLower = "we" Or Input.ToLower = "wee" Or (Input.ToLower.Contains("this") And Input.ToLower.Contains("w")) Or (Input.ToLower.Contains("sel") And Input.ToLower.Contains("w")) Then
                Suggest_TimeFrame = "selected week..."
                SelIdx = 1              'Selected week
                LastCount = 1
                IntervalString = "w"
                Exit Function
            ElseIf Input.ToLower = "year" Or Input.ToLower = "y" Or Input.ToLower = "ye" Or Input.ToLower = "yea" Or Input.ToLower = "yy" Or Input.ToLower = "yyy" Or Input.ToLower = "yyyy" Or (Input.ToLower.Contains("this") And Input.ToLower.Contains("y")) Or (Input.ToLower.Contains("sel") And Input.ToLower.Contains("y")) Then
                Suggest_TimeFrame = "selected year..."
                SelIdx = 3              'Selected year
                LastCount = 1
                IntervalString = "y"
                Exit Function
            ElseIf Input.ToLower = "a" Or Input.ToLower.Contains("all") Then
                Suggest_TimeFrame = "all data..."
                SelIdx = 4              'All data
                LastCount = 1
                IntervalString = "a"
                Exit Function
            ElseIf Input.ToLower = "quarter" Or Input.ToLower = "q" Or Input.ToLower = "qu" Or Input.ToLower = "qua" Or Input.ToLower = "quar" Or Input.ToLower = "quart" Or Input.ToLower = "quarte" Or (Input.ToLower.Contains("this") And Input.ToLower.Contains("qu")) Or (Input.ToLower.Contains("sel") And Input.ToLower.Contains("qu")) Then
                Suggest_TimeFrame = "selected quarter..."
                LastCount = 1           'Selected Quarter
                IntervalString = "q"
                Exit Function
            ElseIf Input.ToLower.Contains("half") Then
                Suggest_TimeFrame = "last half year..."
                LastCount = 6           'Last half year
                IntervalString = "m"
                Exit Function
            ElseIf Input.ToLower.Contains("us") Then
                Suggest_TimeFrame = "user defined..."
                LastCount = 1           'User defined
                IntervalString = "u"
                SelIdx = 5
                Exit Function
            End If
        End If

        ' No keyword matched, so look for a count: first the first run of digits ("last 12 days"
        ' gives 12), and only when there are no digits the number-word table. An input of "0"
        ' yields 0, which skips the word table and then falls to the selected-month default,
        ' because 0 is not above 0.
        RelNr = Determine_NumberFromString(Input)
        If RelNr < 0 Then
            RelNr = Determine_StringNumberFromString(Input)
        End If
        ' Worked example (English): "seven days" matches no keyword and has no digits; the word
        ' table gives 7, the text contains "d", so the result is "last 7 days..." with LastCount 7
        ' and interval "d". "3 weeks" has no "d", matches "we" and gives "last 3 weeks...".
        If RelNr > 0 Then
            If MainOptions.Language = "Deutsch" Then
                ' The first unit fragment found decides, in the order "ta", "wo", "mo", "j", "qu";
                ' a quarter word is never read as days.
                If Input.ToLower.Contains("ta") And Not Input.ToLower.Contains("qu") Then
                    ' A count of 1 means the current unit rather than "the last one": LastCount
                    ' becomes 1 and SelIdx the quick-selection index of that unit, which
                    ' Determine_StartEndDate turns into the calendar day, week, month or year
                    ' around the selected date.
                    If RelNr <= 1 Then
                        Suggest_TimeFrame = "gewählter Tag..."
                        LastCount = 1
                        SelIdx = 0
                    Else
                        Suggest_TimeFrame = "die letzten " & RelNr & " Tage..."
                        LastCount = RelNr
                    End If
                    IntervalString = "d"
                ElseIf Input.ToLower.Contains("wo") Then
                    If RelNr <= 1 Then
                        Suggest_TimeFrame = "gewählte Woche..."
                        LastCount = 1
                        SelIdx = 1
                    Else
                        Suggest_TimeFrame = "die letzten " & RelNr & " Wochen..."
                        LastCount = RelNr
                    End If
                    IntervalString = "w"
                ElseIf Input.ToLower.Contains("mo") Then
                    If RelNr <= 1 Then
                        Suggest_TimeFrame = "gewählter Monat..."
                        LastCount = 1
                        SelIdx = 2
                    Else
                        Suggest_TimeFrame = "die letzten " & RelNr & " Monate..."
                        LastCount = RelNr
                    End If
                    IntervalString = "m"
                ElseIf Input.ToLower.Contains("j") Then
                    If RelNr <= 1 Then
                        Suggest_TimeFrame = "gewähltes Jahr..."
                        LastCount = 1
                        SelIdx = 3
                    Else
                        Suggest_TimeFrame = "die letzten " & RelNr & " Jahre..."
                        LastCount = RelNr
                    End If
                    IntervalString = "y"
                ElseIf Input.ToLower.Contains("qu") Then
                    ' The quarter count goes on as LastCount; Determine_StartEndDate then moves
                    ' the start of the current quarter back (LastCount - 1) * 3 months.
                    If RelNr <= 1 Then
                        Suggest_TimeFrame = "gewähltes Quartal..."
                        LastCount = 1
                    Else
                        Suggest_TimeFrame = "die letzten " & RelNr & " Quartale..."
                        LastCount = RelNr
                    End If
                    IntervalString = "q"
                Else
                    ' No unit fragment: the size of the number picks the unit. 1 to 6 is read as
                    ' months, 7 to 14 as weeks and anything larger as days, so "10" gives the last
                    ' 10 weeks and "30" the last 30 days.
                    If RelNr > 0 And RelNr <= 6 Then
                        IntervalString = "m"
                        If RelNr <= 1 Then
                            Suggest_TimeFrame = "gewählter Monat..."
                            LastCount = 1
                        Else
                            Suggest_TimeFrame = "die letzten " & RelNr & " Monate..."
                            LastCount = RelNr
                        End If
                    ElseIf RelNr > 6 And RelNr <= 14 Then
                        IntervalString = "w"
                        If RelNr <= 1 Then
                            Suggest_TimeFrame = "gewählte Woche..."
                            LastCount = 1
                        Else
                            Suggest_TimeFrame = "die letzten " & RelNr & " Wochen..."
                            LastCount = RelNr
                        End If
                    Else
                        IntervalString = "d"
                        If RelNr <= 1 Then
                            Suggest_TimeFrame = "gewählter Tag..."
                            LastCount = 1
                        Else
                            Suggest_TimeFrame = "die letzten " & RelNr & " Tage..."
                            LastCount = RelNr
                        End If
                    End If
                End If
            Else
                ' English fragments are tested in the order "d", "we", "mo", "yea", "qu". Because
                ' "d" comes first, any text with a "d" in it is read as days, whatever other unit
                ' it names.
                If Input.ToLower.Contains("d") Then
                    If RelNr <= 1 Then
                        Suggest_TimeFrame = "selected day..."
                        LastCount = 1
                        SelIdx = 0
                    Else
                        Suggest_TimeFrame = "last " & RelNr & " days..."
                        LastCount = RelNr
                    End If
                    IntervalString = "d"
                ElseIf Input.ToLower.Contains("we") Then
                    If RelNr <= 1 Then
                        Suggest_TimeFrame = "selected week..."
                        SelIdx = 1
                    Else
                        Suggest_TimeFrame = "last " & RelNr & " weeks..."
                        LastCount = RelNr
                    End If
                    IntervalString = "w"
                ElseIf Input.ToLower.Contains("mo") Then
                    If RelNr <= 1 Then
                        Suggest_TimeFrame = "selected month..."
                        LastCount = 1
                        SelIdx = 2
                    Else
                        Suggest_TimeFrame = "last " & RelNr & " months..."
                        LastCount = RelNr
                    End If
                    IntervalString = "m"
                ElseIf Input.ToLower.Contains("yea") Then
                    If RelNr <= 1 Then
                        Suggest_TimeFrame = "selected year..."
                        LastCount = 1
                        SelIdx = 3
                    Else
                        Suggest_TimeFrame = "last " & RelNr & " years..."
                        LastCount = RelNr
                    End If
                    IntervalString = "y"
                ElseIf Input.ToLower.Contains("qu") Then
                    If RelNr <= 1 Then
                        Suggest_TimeFrame = "selected quarter..."
                        LastCount = 1
                    Else
                        Suggest_TimeFrame = "last " & RelNr & " quarters..."
                        LastCount = RelNr
                    End If
                    IntervalString = "q"
                Else
                    ' Same number-size rule as in the German branch: 1 to 6 months, 7 to 14 weeks,
                    ' more than 14 days.
                    If RelNr > 0 And RelNr <= 6 Then
                        IntervalString = "m"
                        If RelNr <= 1 Then
                            Suggest_TimeFrame = "selected month..."
                            LastCount = 1
                        Else
                            Suggest_TimeFrame = "last " & RelNr & " months..."
                            LastCount = RelNr
                        End If
                    ElseIf RelNr > 6 And RelNr <= 14 Then
                        IntervalString = "w"
                        If RelNr <= 1 Then
                            Suggest_TimeFrame = "selected week..."
                            LastCount = 1
                        Else
                            Suggest_TimeFrame = "last " & RelNr & " weeks..."
                            LastCount = RelNr
                        End If
                    Else
                        IntervalString = "d"
                        If RelNr <= 1 Then
                            Suggest_TimeFrame = "selected day..."
                            LastCount = 1
                        Else
                            Suggest_TimeFrame = "last " & RelNr & " days..."
                            LastCount = RelNr
                        End If
                    End If
                End If
            End If
        Else
            ' Reached when no count above zero was found, which covers unrecognised text as well
            ' as an explicit 0; the default is the current month with SelIdx 2.
            If MainOptions.Language = "Deutsch" Then
                Suggest_TimeFrame = "dieser Monat..."
                LastCount = 1
                IntervalString = "m"
                SelIdx = 2
            Else
                Suggest_TimeFrame = "selected month..."
                LastCount = 1
                IntervalString = "m"
                SelIdx = 2
            End If
        End If
    End Function

    ''' <summary>Determines the start date for an Interval from the global selected date</summary>
    ''' <param name="StartDate">Resulting start date</param>
    ''' <param name="EndDate">Resulting end date</param>
    ''' <param name="LastCount">Number of Intervals or "1"</param>
    ''' <param name="IntervalStr">Interval ("d", "w", "m", ...)</param>
    ''' <remarks></remarks>
    Public Sub Determine_StartEndDate(ByRef StartDate As Date, ByRef EndDate As Date, ByVal LastCount As Integer, ByVal IntervalStr As String)
        ' Only the first two letters of the current culture name are used below to choose the week
        ' layout, so that name needs at least two characters or Substring throws.
        Dim CultureStr As String = CultureInfo.CurrentCulture.ToString
        ' Used only to get the number of days in the selected month.
        Dim GregorianCal As New System.Globalization.GregorianCalendar
        Dim MinDate As Date = Nothing
        Dim MaxDate As Date = Nothing
        Dim HistRow As DataRow = Nothing

        ' All ranges are anchored on the date in FormMain.dtpDate. For days the range ends on that
        ' date and covers LastCount days including it: LastCount 7 on the 10th gives the 4th to
        ' the 10th.
        If IntervalStr = "d" Then
            EndDate = FormMain.dtpDate.Value
            StartDate = EndDate.AddDays((LastCount - 1) * -1)
        ElseIf IntervalStr = "w" Then
            ' A count of 1 means the calendar week that holds the selected date; a larger count
            ' means a rolling span of LastCount * 7 days back from the selected date.
            If LastCount = 1 Then
                'EndDate ist End of this week (sunday) and StartDate is 6 days before the End Date
                If CultureStr.Substring(0, 2) = "en" Then
                    ' Case Sunday is first day of the week (in all other country except Europe)
                    EndDate = FormMain.dtpDate.Value.AddDays(6 - FormMain.dtpDate.Value.DayOfWeek)
                    ' DayOfWeek runs from Sunday = 0 to Saturday = 6, so for a Wednesday (3) the
                    ' end above moves 3 days forward to Saturday and the start here moves 3 days
                    ' back to Sunday.
                    StartDate = FormMain.dtpDate.Value.AddDays(-1 * FormMain.dtpDate.Value.DayOfWeek)
                Else
                    ' Case Sunday is last day of the week (in Europe)
                    If FormMain.dtpDate.Value.DayOfWeek = DayOfWeek.Sunday Then
                        ' Sunday ends a Monday-based week and needs its own case, because with its
                        ' value 0 the general formulas below would move both ends into the
                        ' following week.
                        EndDate = FormMain.dtpDate.Value
                        StartDate = FormMain.dtpDate.Value.AddDays(-6)
                    Else
                        ' For Monday (1) to Saturday (6) the end moves forward to Sunday and the
                        ' start back to Monday; a Wednesday (3) gives +4 days and -2 days.
                        EndDate = FormMain.dtpDate.Value.AddDays(7 - FormMain.dtpDate.Value.DayOfWeek)
                        StartDate = FormMain.dtpDate.Value.AddDays(-1 * (FormMain.dtpDate.Value.DayOfWeek - 1))
                    End If
                End If
            Else
                'calculate from the global selected date
                EndDate = FormMain.dtpDate.Value
                ' Rolling weeks count LastCount * 7 days back from the selected date: 3 weeks from
                ' the 22nd starts on the 1st, a range of 22 days including both ends.
                StartDate = EndDate.AddDays(LastCount * 7 * -1)
            End If
        ElseIf IntervalStr = "m" Then
            If LastCount = 1 Then
                ' One month is the calendar month of the selected date, from day 1 to its last day
                ' as given by GetDaysInMonth (28 to 31).
                StartDate = New Date(FormMain.dtpDate.Value.Year, FormMain.dtpDate.Value.Month, 1)
                EndDate = New Date(FormMain.dtpDate.Value.Year, FormMain.dtpDate.Value.Month, GregorianCal.GetDaysInMonth(FormMain.dtpDate.Value.Year, FormMain.dtpDate.Value.Month))
            Else
                EndDate = FormMain.dtpDate.Value
                ' Several months count back from the selected date itself: 6 months from 15 June
                ' starts on 15 December of the year before.
                StartDate = EndDate.AddMonths(-1 * LastCount)
            End If
        ElseIf IntervalStr = "y" Then
            If LastCount = 1 Then
                ' One year is the calendar year of the selected date; several years count back
                ' from the selected date to the same day that many years earlier.
                StartDate = New Date(FormMain.dtpDate.Value.Year, 1, 1)
                EndDate = New Date(FormMain.dtpDate.Value.Year, 12, 31)
            Else
                EndDate = FormMain.dtpDate.Value
                StartDate = EndDate.AddYears(-1 * LastCount)
            End If
        ElseIf IntervalStr = "q" Then
            ' The range always ends on the last day of the quarter that holds the selected date,
            ' even when that day lies after it. Each additional quarter moves the start back three
            ' months: a date in May with LastCount 3 gives the quarter 1 April to 30 June, and the
            ' start moves back 6 months to 1 October of the year before.
            If FormMain.dtpDate.Value.Month >= 1 And FormMain.dtpDate.Value.Month <= 3 Then
                EndDate = New Date(FormMain.dtpDate.Value.Year, 3, 31)
                If LastCount = 1 Then
                    StartDate = New Date(FormMain.dtpDate.Value.Year, 1, 1)
                Else
                    StartDate = New Date(FormMain.dtpDate.Value.Year, 1, 1).AddMonths(-1 * ((LastCount - 1) * 3))
                End If
            ElseIf FormMain.dtpDate.Value.Month > 3 And FormMain.dtpDate.Value.Month <= 6 Then
                EndDate = New Date(FormMain.dtpDate.Value.Year, 6, 30)
                If LastCount = 1 Then
                    StartDate = New Date(FormMain.dtpDate.Value.Year, 4, 1)
                Else
                    StartDate = New Date(FormMain.dtpDate.Value.Year, 4, 1).AddMonths(-1 * ((LastCount - 1) * 3))
                End If
            ElseIf FormMain.dtpDate.Value.Month > 6 And FormMain.dtpDate.Value.Month <= 9 Then
                EndDate = New Date(FormMain.dtpDate.Value.Year, 9, 30)
                If LastCount = 1 Then
                    StartDate = New Date(FormMain.dtpDate.Value.Year, 7, 1)
                Else
                    StartDate = New Date(FormMain.dtpDate.Value.Year, 7, 1).AddMonths(-1 * ((LastCount - 1) * 3))
                End If
            Else
                'Case between October and Desember
                If LastCount = 1 Then
                    StartDate = New Date(FormMain.dtpDate.Value.Year, 10, 1)
                Else
                    StartDate = New Date(FormMain.dtpDate.Value.Year, 10, 1).AddMonths(-1 * ((LastCount - 1) * 3))
                End If
                EndDate = New Date(FormMain.dtpDate.Value.Year, 12, 31)
            End If
        ElseIf IntervalStr = "a" Then
            'Determine all dates in all tables
            Determine_MinMaxDate_Table(TableIncome, MinDate, MaxDate)
            ' The income table's range is taken first and the two expense tables can only widen
            ' it. Determine_MinMaxDate_Table starts its own minimum and maximum at Today, so the
            ' combined range always contains today.
            If Not IsNothing(MinDate) And Not IsNothing(MaxDate) Then
                StartDate = MinDate
                EndDate = MaxDate
            End If
            Determine_MinMaxDate_Table(TableExpFix, MinDate, MaxDate)
            If Not IsNothing(MinDate) And Not IsNothing(MaxDate) Then
                If MinDate < StartDate Then StartDate = MinDate
                If MaxDate > EndDate Then EndDate = MaxDate
            End If
            Determine_MinMaxDate_Table(TableExpVar, MinDate, MaxDate)
            If Not IsNothing(MinDate) And Not IsNothing(MaxDate) Then
                If MinDate < StartDate Then StartDate = MinDate
                If MaxDate > EndDate Then EndDate = MaxDate
            End If
        End If

        'if everything worked add the interval to the History Table
        If Not IsNothing(TableIntervHist) Then
            ' The call is logged for any interval letter, including letters with no branch above
            ' such as "u"; column 0 takes the count and column 1 the letter.
            HistRow = TableIntervHist.NewRow
            HistRow(0) = LastCount
            HistRow(1) = IntervalStr
            ' Check the size of the table
            If TableIntervHist.Rows.Count > HistoryCount Then
                Do
                    If TableIntervHist.Rows.Count < HistoryCount Then Exit Do
                    ' Row 0 is the oldest entry, because new rows are always appended at the end.
                    TableIntervHist.Rows.RemoveAt(0)
                Loop
            End If
            TableIntervHist.Rows.Add(HistRow)
        End If
    End Sub

    ''' <summary>Determines the minimum and maximum dates in the selected rows of a grid view</summary>
    ''' <param name="Grid">GridView to be checked</param>
    ''' <param name="MinDate">Resulting minimum date</param>
    ''' <param name="MaxDate">Resulting maximum date</param>
    ''' <remarks></remarks>
    Public Sub Determine_MinMaxDate_SelGrid(ByVal Grid As DataGridView, ByRef MinDate As Date, ByRef MaxDate As Date)
        Dim Cnt As Integer

        ' Both results start at Today and come back unchanged for an empty grid or when no row is
        ' selected.
        MinDate = Today
        MaxDate = Today
        If Grid.RowCount > 0 Then
            'determine the first lowest date
            For Cnt = 0 To Grid.Rows.Count - 1
                If Grid.Rows(Cnt).Selected Then
                    ' Today never equals the default Date, so this first-value branch is not taken
                    ' and each selected date in column 4 is compared against Today; MinDate ends
                    ' as the earlier of Today and the earliest selected date.
                    If MinDate = Nothing Then
                        MinDate = Grid.Item(4, Cnt).Value
                    ElseIf CDate(Grid.Item(4, Cnt).Value) < MinDate Then
                        MinDate = Grid.Item(4, Cnt).Value
                    End If
                End If
            Next Cnt
            'determine the highest date
            MaxDate = MinDate
            ' The maximum search starts from that minimum, not from Today. With today the 10th,
            ' selected rows dated the 1st and the 5th give the 1st to the 5th, while a single
            ' selected row dated the 20th gives the 10th to the 20th.
            For Cnt = 0 To Grid.Rows.Count - 1
                If Grid.Rows(Cnt).Selected Then
                    If CDate(Grid.Item(4, Cnt).Value) > MaxDate Then MaxDate = Grid.Item(4, Cnt).Value
                End If
            Next Cnt
        End If
    End Sub

    ''' <summary>Determines the minimum and maximum date in a Table</summary>
    ''' <param name="InputTable">Table which shall be checked</param>
    ''' <param name="MinDate">Resulting minimum date</param>
    ''' <param name="MaxDate">Resulting maximum date</param>
    ''' <remarks></remarks>
    Public Sub Determine_MinMaxDate_Table(ByVal InputTable As DataTable, ByRef MinDate As Date, ByRef MaxDate As Date)
        Dim Cnt As Integer

        ' Both results start at Today and stay there for a missing or empty table.
        MinDate = Today
        MaxDate = Today
        If Not IsNothing(InputTable) Then
            If InputTable.Rows.Count > 0 Then
                'Determine the lowest date
                For Cnt = 0 To InputTable.Rows.Count - 1
                    ' As in the grid version, Today never equals the default Date, so every row's
                    ' column 4 is compared in the Else part against values that started at Today,
                    ' and the range returned always includes today.
                    If MinDate = Nothing Then
                        MinDate = InputTable.Rows(Cnt)(4)
                        MaxDate = MinDate
                    Else
                        If InputTable.Rows(Cnt)(4) < MinDate Then
                            MinDate = InputTable.Rows(Cnt)(4)
                        End If
                        'determine also the maximum date
                        If InputTable.Rows(Cnt)(4) > MaxDate Then
                            MaxDate = InputTable.Rows(Cnt)(4)
                        End If
                    End If
                Next Cnt
            End If
        End If
    End Sub

    ''' <summary>Calculates the over all total value from the total records</summary>
    ''' <param name="InputTable">Input table with the records which should be totaled</param>
    ''' <param name="Result">Resulting value from the total calculation (alle records, selected currency and selected category)</param>
    ''' <remarks></remarks>
    Public Sub OverallTotal(ByVal InputTable As DataTable, ByRef Result As Double)
        Dim Cnt As Integer
        Dim Cnt1 As Integer
        Dim Factor As Double = 0

        ' The result is the sum of the column 5 amounts converted into the default currency. It
        ' stays 0 for a missing or empty table and becomes -1 as soon as one row cannot be
        ' converted.
        Result = 0
        If Not IsNothing(InputTable) Then
            If InputTable.Rows.Count > 0 Then
                For Cnt = 0 To InputTable.Rows.Count - 1
                    ' Reset for each row so that a currency missing from Currencies leaves the
                    ' factor at 0.
                    Factor = 0
                    If Not IsNothing(Currencies) Then
                        For Cnt1 = 0 To UBound(Currencies)
                            ' Currencies are matched by the name in column 6. The factor is the
                            ' row currency's Factor divided by the default currency's Factor, e.g.
                            ' 2 / 4 = 0.5, so an amount of 100 adds 50.
                            If Currencies(Cnt1).Name = InputTable.Rows(Cnt)(6) Then
                                Factor = Currencies(Cnt1).Factor / MainOptions.DefCurr.Factor
                                Exit For
                            End If
                        Next Cnt1
                    End If
                    ' A zero factor, from an unknown currency or one whose Factor is 0, discards
                    ' the partial sum: the result becomes -1 and the loop stops, so -1 marks a
                    ' failed conversion.
                    If Factor = 0 Then
                        Result = -1
                        Exit For
                    Else
                        Result = Result + (InputTable.Rows(Cnt)(5) * Factor)
                    End If
                Next Cnt
            End If
        End If
    End Sub

    ''' <summary>Calculates the total value for only the selected rows in the gridview</summary>
    ''' <param name="Grid">DataGridview with the records which should be totaled</param>
    ''' <param name="Result">Resulting value from the total calculation (selected rows of the grid, selected currency and selected category)</param>
    ''' <remarks></remarks>
    Public Sub SubTotal(ByVal Grid As DataGridView, ByRef Result As Double)
        Dim Cnt As Integer
        Dim Cnt1 As Integer
        Dim Factor As Double = 0

        ' Works like OverallTotal but only over the selected rows of the grid, reading the
        ' currency name from cell 6 and the amount from cell 5; rows that are not selected are
        ' skipped and cannot cause the -1 result.
        Result = 0
        If Grid.RowCount > 0 Then
            For Cnt = 0 To Grid.Rows.Count - 1
                If Grid.Rows(Cnt).Selected Then
                    Factor = 0
                    If Not IsNothing(Currencies) Then
                        For Cnt1 = 0 To UBound(Currencies)
                            If Currencies(Cnt1).Name = CStr(Grid.Item(6, Cnt).Value) Then
                                Factor = Currencies(Cnt1).Factor / MainOptions.DefCurr.Factor
                                Exit For
                            End If
                        Next Cnt1
                    End If
                    ' The first selected row with an unknown currency or a zero factor ends the
                    ' loop with -1, even when other selected rows could have been converted.
                    If Factor = 0 Then
                        Result = -1
                        Exit For
                    Else
                        Result = Result + CDbl(Grid.Item(5, Cnt).Value) * Factor
                    End If
                End If
            Next Cnt
        End If
    End Sub

    ''' <summary>Determines a number from a string which contains also other characters</summary>
    ''' <param name="InputString">The string from where the number some</param>
    ''' <returns>Resulting number (-1 = no number found)</returns>
    ''' <remarks></remarks>
    Public Function Determine_NumberFromString(ByVal InputString As String) As Integer
        Dim Cnt As Integer
        Dim ResultStr As String = ""
        Dim InputChar() As Char
        Dim Started As Boolean = False

        ' Only the first run of consecutive digits counts: "last 12 days 3" yields 12, and "-5"
        ' yields 5 because the sign is not a digit.
        Determine_NumberFromString = -1
        If Not IsNothing(InputString) Then
            InputChar = InputString.ToCharArray
            If InputChar.Count > 0 Then
                For Cnt = 0 To InputChar.Count - 1
                    If Char.IsDigit(InputChar(Cnt)) Then
                        If Not Started Then Started = True
                        ResultStr = ResultStr & InputChar(Cnt)
                    Else
                        ' Stopping at the first non-digit after a digit keeps any later number out
                        ' of the result.
                        If Started Then Exit For
                    End If
                Next Cnt
            End If
        End If
        ' The digit text is converted to Integer on return, so a digit run too large for Integer
        ' makes that conversion throw. An input that is Nothing or has no digits returns -1.
        If ResultStr <> "" Then
            Determine_NumberFromString = ResultStr
        Else
            Determine_NumberFromString = -1
        End If
    End Function

    ''' <summary>Determines a number from a string which contains the number as a string (eights, siees, ...)</summary>
    ''' <param name="InputString">The string from where the number be some</param>
    ''' <returns>Resulting number (-1 = no number found)</returns>
    ''' <remarks></remarks>
    Public Function Determine_StringNumberFromString(ByVal InputString As String) As Integer
        Dim Result As Integer = -1
        Dim HundredNr As Integer = -1
        Dim TenNr As Integer = -1
        Dim NrAll As Integer = -1

        ' Determine the hundred, the tens and ones
        If InputString.ToLower.Contains("hund") Then
            NrAll = 100
        ElseIf InputString.ToLower.Contains("ninetyn") Or InputString.ToLower.Contains("neunundneun") Then
            NrAll = 99
        ElseIf InputString.ToLower.Contains("ninetye") Or InputString.ToLower.Contains("achtundn") Then
            NrAll = 98
        ElseIf InputString.ToLower.Contains("ninetyse") Or InputString.ToLower.Contains("siebenundn") Then
            NrAll = 97
        ElseIf InputString.ToLower.Contains("ninetysi") Or InputString.ToLower.Contains("sechsundn") Then
            NrAll = 96
        ElseIf InputString.ToLower.Contains("ninetyfi") Or InputString.ToLower.Contains("fünfundn") Then
            NrAll = 95
        ElseIf InputString.ToLower.Contains("ninetyfo") Or InputString.ToLower.Contains("vierundn") Then
            NrAll = 94
        ElseIf InputString.ToLower.Contains("ninetyth") Or InputString.ToLower.Contains("dreiundn") Then
            NrAll = 93
        ElseIf InputString.ToLower.Contains("ninetytw") Or InputString.ToLower.Contains("zweiundn") Then
            NrAll = 92
        ElseIf InputString.ToLower.Contains("ninetyo") Or InputString.ToLower.Contains("einundn") Then
            NrAll = 91
        ElseIf InputString.ToLower.Contains("ninety") Or InputString.ToLower.Contains("neunzi") Then
            NrAll = 90
        ElseIf InputString.ToLower.Contains("eightyn") Or InputString.ToLower.Contains("neununda") Then
            NrAll = 89
        ElseIf InputString.ToLower.Contains("eightye") Or InputString.ToLower.Contains("achtunda") Then
            NrAll = 88
        ElseIf InputString.ToLower.Contains("eightyse") Or InputString.ToLower.Contains("siebenunda") Then
            NrAll = 87
        ElseIf InputString.ToLower.Contains("eightysi") Or InputString.ToLower.Contains("sechsunda") Then
            NrAll = 86
        ElseIf InputString.ToLower.Contains("eightyfi") Or InputString.ToLower.Contains("fünfunda") Then
            NrAll = 85
        ElseIf InputString.ToLower.Contains("eightyfo") Or InputString.ToLower.Contains("vierunda") Then
            NrAll = 84
        ElseIf InputString.ToLower.Contains("eightyth") Or InputString.ToLower.Contains("dreiunda") Then
            NrAll = 83
        ElseIf InputString.ToLower.Contains("eightytw") Or InputString.ToLower.Contains("zweiunda") Then
            NrAll = 82
        ElseIf InputString.ToLower.Contains("eightyo") Or InputString.ToLower.Contains("einunda") Then
            NrAll = 81
        ElseIf InputString.ToLower.Contains("eighty") Or InputString.ToLower.Contains("achtzi") Then
            NrAll = 80
        ElseIf InputString.ToLower.Contains("seventyn") Or InputString.ToLower.Contains("neunundsi") Then
            NrAll = 79
        ElseIf InputString.ToLower.Contains("seventye") Or InputString.ToLower.Contains("achtundsi") Then
            NrAll = 78
        ElseIf InputString.ToLower.Contains("seventyse") Or InputString.ToLower.Contains("siebenundsi") Then
            NrAll = 77
        ElseIf InputString.ToLower.Contains("seventysi") Or InputString.ToLower.Contains("sechsundsi") Then
            NrAll = 76
        ElseIf InputString.ToLower.Contains("seventyfi") Or InputString.ToLower.Contains("fünfundsi") Then
            NrAll = 75
        ElseIf InputString.ToLower.Contains("seventyfo") Or InputString.ToLower.Contains("vierundsi") Then
            NrAll = 74
        ElseIf InputString.ToLower.Contains("seventyth") Or InputString.ToLower.Contains("dreiundsi") Then
            NrAll = 73
        ElseIf InputString.ToLower.Contains("seventytw") Or InputString.ToLower.Contains("zweiundsi") Then
            NrAll = 72
        ElseIf InputString.ToLower.Contains("seventyo") Or InputString.ToLower.Contains("einundsi") Then
            NrAll = 71
        ElseIf InputString.ToLower.Contains("seventy") Or InputString.ToLower.Contains("siebzi") Then
            NrAll = 70
        ElseIf InputString.ToLower.Contains("sixtyn") Or InputString.ToLower.Contains("neunundse") Then
            NrAll = 69
        ElseIf InputString.ToLower.Contains("sixtye") Or InputString.ToLower.Contains("achtundse") Then
            NrAll = 68
        ElseIf InputString.ToLower.Contains("sixtyse") Or InputString.ToLower.Contains("siebenundse") Then
            NrAll = 67
        ElseIf InputString.ToLower.Contains("sixtysi") Or InputString.ToLower.Contains("sechsundse") Then
            NrAll = 66
        ElseIf InputString.ToLower.Contains("sixtyfi") Or InputString.ToLower.Contains("fünfundse") Then
            NrAll = 65
        ElseIf InputString.ToLower.Contains("sixtyfo") Or InputString.ToLower.Contains("vierundse") Then
            NrAll = 64
        ElseIf InputString.ToLower.Contains("sixtyth") Or InputString.ToLower.Contains("dreiundse") Then
            NrAll = 63
        ElseIf InputString.ToLower.Contains("sixtytw") Or InputString.ToLower.Contains("zweiundse") Then
            NrAll = 62
        ElseIf InputString.ToLower.Contains("sixtyo") Or InputString.ToLower.Contains("einundse") Then
            NrAll = 61
        ElseIf InputString.ToLower.Contains("sixty") Or InputString.ToLower.Contains("sechzi") Then
            NrAll = 60
        ElseIf InputString.ToLower.Contains("fiftyn") Or InputString.ToLower.Contains("neunundf") Then
            NrAll = 59
        ElseIf InputString.ToLower.Contains("fiftye") Or InputString.ToLower.Contains("achtundf") Then
            NrAll = 58
        ElseIf InputString.ToLower.Contains("fiftyse") Or InputString.ToLower.Contains("siebenundf") Then
            NrAll = 57
        ElseIf InputString.ToLower.Contains("fiftysi") Or InputString.ToLower.Contains("sechsundf") Then
            NrAll = 56
        ElseIf InputString.ToLower.Contains("fiftyfi") Or InputString.ToLower.Contains("fünfundf") Then
            NrAll = 55
        ElseIf InputString.ToLower.Contains("fiftyfo") Or InputString.ToLower.Contains("vierundf") Then
            NrAll = 54
        ElseIf InputString.ToLower.Contains("fiftyth") Or InputString.ToLower.Contains("dreiundf") Then
            NrAll = 53
        ElseIf InputString.ToLower.Contains("fiftytw") Or InputString.ToLower.Contains("zweiundf") Then
            NrAll = 52
        ElseIf InputString.ToLower.Contains("fiftyo") Or InputString.ToLower.Contains("einundf") Then
            NrAll = 51
        ElseIf InputString.ToLower.Contains("fifty") Or InputString.ToLower.Contains("fünfzi") Then
            NrAll = 50
        ElseIf InputString.ToLower.Contains("fortyn") Or InputString.ToLower.Contains("neunundv") Then
            NrAll = 49
        ElseIf InputString.ToLower.Contains("fortye") Or InputString.ToLower.Contains("achtundv") Then
            NrAll = 48
        ElseIf InputString.ToLower.Contains("fortyse") Or InputString.ToLower.Contains("siebenundv") Then
            NrAll = 47
        ElseIf InputString.ToLower.Contains("fortysi") Or InputString.ToLower.Contains("sechsundv") Then
            NrAll = 46
        ElseIf InputString.ToLower.Contains("fortyfi") Or InputString.ToLower.Contains("fünfundv") Then
            NrAll = 45
        ElseIf InputString.ToLower.Contains("fortyfo") Or InputString.ToLower.Contains("vierundv") Then
            NrAll = 44
        ElseIf InputString.ToLower.Contains("fortyth") Or InputString.ToLower.Contains("dreiundv") Then
            NrAll = 43
        ElseIf InputString.ToLower.Contains("fortytw") Or InputString.ToLower.Contains("zweiundv") Then
            NrAll = 42
        ElseIf InputString.ToLower.Contains("fortyo") Or InputString.ToLower.Contains("einundv") Then
            NrAll = 41
        ElseIf InputString.ToLower.Contains("forty") Or InputString.ToLower.Contains("vierzi") Then
            NrAll = 40
        ElseIf InputString.ToLower.Contains("thirtyn") Or InputString.ToLower.Contains("neunundd") Then
            NrAll = 39
        ElseIf InputString.ToLower.Contains("thirtye") Or InputString.ToLower.Contains("achtundd") Then
            NrAll = 38
        ElseIf InputString.ToLower.Contains("thirtyse") Or InputString.ToLower.Contains("siebenundd") Then
            NrAll = 37
        ElseIf InputString.ToLower.Contains("thirtysi") Or InputString.ToLower.Contains("sechsundd") Then
            NrAll = 36
        ElseIf InputString.ToLower.Contains("thirtyfi") Or InputString.ToLower.Contains("fünfundd") Then
            NrAll = 35
        ElseIf InputString.ToLower.Contains("thirtyfo") Or InputString.ToLower.Contains("vierundd") Then
            NrAll = 34
        ElseIf InputString.ToLower.Contains("thirtyth") Or InputString.ToLower.Contains("dreiundd") Then
            NrAll = 33
        ElseIf InputString.ToLower.Contains("thirtytw") Or InputString.ToLower.Contains("zweiundd") Then
            NrAll = 32
        ElseIf InputString.ToLower.Contains("thirtyo") Or InputString.ToLower.Contains("einundd") Then
            NrAll = 31
        ElseIf InputString.ToLower.Contains("thirty") Or InputString.ToLower.Contains("dreissig") _
            Or InputString.ToLower.Contains("dreiẞig") Then
            NrAll = 30
        ElseIf InputString.ToLower.Contains("twentyn") Or InputString.ToLower.Contains("neunundz") Then
            NrAll = 29
        ElseIf InputString.ToLower.Contains("twentye") Or InputString.ToLower.Contains("achtundz") Then
            NrAll = 28
        ElseIf InputString.ToLower.Contains("twentyse") Or InputString.ToLower.Contains("siebenundz") Then
            NrAll = 27
        ElseIf InputString.ToLower.Contains("twentysi") Or InputString.ToLower.Contains("sechsundz") Then
            NrAll = 26
        ElseIf InputString.ToLower.Contains("twentyfi") Or InputString.ToLower.Contains("fünfundz") Then
            NrAll = 25
        ElseIf InputString.ToLower.Contains("twentyfo") Or InputString.ToLower.Contains("vierundz") Then
            NrAll = 24
        ElseIf InputString.ToLower.Contains("twentyth") Or InputString.ToLower.Contains("dreiundz") Then
            NrAll = 23
        ElseIf InputString.ToLower.Contains("twentytw") Or InputString.ToLower.Contains("zweiundz") Then
            NrAll = 22
        ElseIf InputString.ToLower.Contains("twentyo") Or InputString.ToLower.Contains("einundz") Then
            NrAll = 21
        ElseIf InputString.ToLower.Contains("twen") Or InputString.ToLower.Contains("zwan") Then
            ' An English compound from 21 to 29 is found only when written as one word:
            ' "twentyone" gives 21 through "twentyo", while "twenty one" misses it and ends here
            ' with 20. German "einundzwanzig" gives 21 through "einundz".
            NrAll = 20
        ElseIf InputString.ToLower.Contains("ninet") Or InputString.ToLower.Contains("neunz") Then
            ' The teens sit below all the tens, so "sixty" is taken as 60 before "sixt" could read
            ' it as 16, and "nineteen" reaches 19 here because it contains no "ninety". German
            ' "neunzehn" lacks "neunzi" and also ends here.
            NrAll = 19
        ElseIf InputString.ToLower.Contains("eighte") Or InputString.ToLower.Contains("achtz") Then
            NrAll = 18
        ElseIf InputString.ToLower.Contains("sevent") Or InputString.ToLower.Contains("siebz") Then
            NrAll = 17
        ElseIf InputString.ToLower.Contains("sixt") Or InputString.ToLower.Contains("sechz") Then
            NrAll = 16
        ElseIf InputString.ToLower.Contains("fift") Or InputString.ToLower.Contains("fünfz") Then
            NrAll = 15
        ElseIf InputString.ToLower.Contains("fourt") Or InputString.ToLower.Contains("vierz") Then
            NrAll = 14
        ElseIf InputString.ToLower.Contains("thirt") Or InputString.ToLower.Contains("dreiz") Then
            NrAll = 13
        ElseIf InputString.ToLower.Contains("twe") Or InputString.ToLower.Contains("zwö") Then
            NrAll = 12
        ElseIf InputString.ToLower.Contains("elev") Or InputString.ToLower.Contains("elf") Then
            NrAll = 11
        ElseIf InputString.ToLower.Contains("ten") Or InputString.ToLower.Contains("zeh") Then
            ' "ten" and "zeh" come after the teens because "seventeen" or "dreizehn" also contain
            ' them.
            NrAll = 10
        ElseIf InputString.ToLower.Contains("nine") Or InputString.ToLower.Contains("neun") Then
            ' Single digits come last because their words are parts of larger numbers above, e.g.
            ' "neun" inside "neunzehn".
            NrAll = 9
        ElseIf InputString.ToLower.Contains("eight") Or InputString.ToLower.Contains("acht") Then
            NrAll = 8
        ElseIf InputString.ToLower.Contains("seven") Or InputString.ToLower.Contains("sieben") Then
            NrAll = 7
        ElseIf InputString.ToLower.Contains("six") Or InputString.ToLower.Contains("sechs") Then
            NrAll = 6
        ElseIf InputString.ToLower.Contains("five") Or InputString.ToLower.Contains("fünf") Then
            NrAll = 5
        ElseIf InputString.ToLower.Contains("four") Or InputString.ToLower.Contains("vier") Then
            NrAll = 4
        ElseIf InputString.ToLower.Contains("three") Or InputString.ToLower.Contains("drei") Then
            NrAll = 3
        ElseIf InputString.ToLower.Contains("two") Or InputString.ToLower.Contains("zwei") Then
            NrAll = 2
        ElseIf InputString.ToLower.Contains("one") Or InputString.ToLower.Contains("eins") Then
            NrAll = 1
        End If

        ' When nothing matched this stays -1, which Suggest_TimeFrame treats like no count.
        Result = NrAll

        Determine_StringNumberFromString = Result
    End Function

    ''' <summary>Translates intervals from the carry over table (x_y (x=number; y=interval identifier)) in something similar as db..carryovers puts down too.</summary>
    ''' <param name="Interval">Interval identifier (from carry over table: x_y)</param>
    ''' <returns>performed output message (similar as db..carryovers)</returns>
    ''' <remarks></remarks>
    Public Function TranslateIntervalCarryOver(ByVal Interval As String) As String
        Dim StrArr() As String = Nothing

        ' The result stays empty unless the input splits into exactly two parts around "_", and it
        ' also stays empty for a unit letter other than "d", "w", "m" or "y".
        TranslateIntervalCarryOver = ""

        ' The expected form is count first, unit letter second, e.g. "3_m".
        StrArr = Split(Interval, "_")
        If Not IsNothing(StrArr) Then
            If UBound(StrArr) = 1 Then
                'Case one element (e.g. Intervall: "1", "d")

                'Overwrite if Case can be freeselected
                If StrArr(0) = "1" And StrArr(1) = "d" Then
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            TranslateIntervalCarryOver = "Tӓglich"
                        Case "English"
                            TranslateIntervalCarryOver = "Daily"
                        Case "Espanol"
                            TranslateIntervalCarryOver = "Diario"
                        Case Else
                            TranslateIntervalCarryOver = "Daily"
                    End Select
                ElseIf StrArr(0) = "1" And StrArr(1) = "w" Or StrArr(0) = "7" And StrArr(1) = "d" Then
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            TranslateIntervalCarryOver = "Wӧchentlich"
                        Case "English"
                            TranslateIntervalCarryOver = "Weekly"
                        Case "Espanol"
                            TranslateIntervalCarryOver = "Semanal"
                        Case Else
                            TranslateIntervalCarryOver = "Weekly"
                    End Select
                ElseIf StrArr(0) = "2" And StrArr(1) = "w" Or StrArr(0) = "14" And StrArr(1) = "d" Then
                    ' Likewise "2_w" and "14_d" both give the two-week name.
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            TranslateIntervalCarryOver = "Zwei-wӧchentlich"
                        Case "English"
                            TranslateIntervalCarryOver = "Bi-weekly"
                        Case "Espanol"
                            TranslateIntervalCarryOver = "Cada dos semanas"
                        Case Else
                            TranslateIntervalCarryOver = "Bi-weekly"
                    End Select
                ElseIf StrArr(0) = "1" And StrArr(1) = "m" Then
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            TranslateIntervalCarryOver = "Monatlich"
                        Case "English"
                            TranslateIntervalCarryOver = "Monthly"
                        Case "Espanol"
                            TranslateIntervalCarryOver = "Mensual"
                        Case Else
                            TranslateIntervalCarryOver = "Monthly"
                    End Select
                ElseIf StrArr(0) = "3" And StrArr(1) = "m" Then
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            TranslateIntervalCarryOver = "Vierteljӓhrlich"
                        Case "English"
                            TranslateIntervalCarryOver = "Quarterly"
                        Case "Espanol"
                            TranslateIntervalCarryOver = "Trimestral"
                        Case Else
                            TranslateIntervalCarryOver = "Quarterly"
                    End Select
                ElseIf StrArr(0) = "6" And StrArr(1) = "m" Then
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            TranslateIntervalCarryOver = "Halbjӓhrlich"
                        Case "English"
                            TranslateIntervalCarryOver = "Semi-annually"
                        Case "Espanol"
                            TranslateIntervalCarryOver = "Semi-annually"
                        Case Else
                            TranslateIntervalCarryOver = "Semi-annually"
                    End Select
                ElseIf StrArr(0) = "1" And StrArr(1) = "y" Then
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            TranslateIntervalCarryOver = "Jӓhrlich"
                        Case "English"
                            TranslateIntervalCarryOver = "Annually"
                        Case "Espanol"
                            TranslateIntervalCarryOver = "Anual"
                        Case Else
                            TranslateIntervalCarryOver = "Annually"
                    End Select
                    'Overwrite End
                Else
                    ' Case can be free selected
                    If StrArr(1) = "d" Then
                        ' Intervals without a fixed name are written with the count as given, e.g.
                        ' "5_d" gives "every 5 days" in English. In these cases an unknown
                        ' language falls back to the German text, whereas the fixed names above
                        ' fall back to English.
                        Select Case MainOptions.Language
                            Case "Deutsch"
                                TranslateIntervalCarryOver = "alle " & StrArr(0) & " Tage"
                            Case "English"
                                TranslateIntervalCarryOver = "every " & StrArr(0) & " days"
                            Case "Espanol"
                                TranslateIntervalCarryOver = "cada  " & StrArr(0) & " dias"
                            Case Else
                                TranslateIntervalCarryOver = "alle " & StrArr(0) & " Tage"
                        End Select
                    ElseIf StrArr(1) = "w" Then
                        Select Case MainOptions.Language
                            Case "Deutsch"
                                TranslateIntervalCarryOver = "alle " & StrArr(0) & " Wochen"
                            Case "English"
                                TranslateIntervalCarryOver = "every " & StrArr(0) & " weeks"
                            Case "Espanol"
                                TranslateIntervalCarryOver = "cada " & StrArr(0) & " semanas"
                            Case Else
                                TranslateIntervalCarryOver = "alle " & StrArr(0) & " Wochen"
                        End Select
                    ElseIf StrArr(1) = "m" Then
                        Select Case MainOptions.Language
                            Case "Deutsch"
                                TranslateIntervalCarryOver = "alle " & StrArr(0) & " Monate"
                            Case "English"
                                TranslateIntervalCarryOver = "every " & StrArr(0) & " months"
                            Case "Espanol"
                                TranslateIntervalCarryOver = "cada " & StrArr(0) & " meses"
                            Case Else
                                TranslateIntervalCarryOver = "alle " & StrArr(0) & " Monate"
                        End Select
                    ElseIf StrArr(1) = "y" Then
                        Select Case MainOptions.Language
                            Case "Deutsch"
                                TranslateIntervalCarryOver = "alle " & StrArr(0) & " Jahre"
                            Case "English"
                                TranslateIntervalCarryOver = "every " & StrArr(0) & " years"
                            Case "Espanol"
                                TranslateIntervalCarryOver = "cada " & StrArr(0) & " años"
                            Case Else
                                TranslateIntervalCarryOver = "alle " & StrArr(0) & " Jahre"
                        End Select
                    End If
                    'Case can be free selected End
                End If
            End If
        End If
    End Function

    ''' <summary>Searches for search string in a GridView rows</summary>
    ''' <param name="GridView">GridView to be searched in</param>
    ''' <param name="FoundIdx">Stores the last found incident row number, -1 = no found incidents</param>
    ''' <param name="SearchStr">String to be searched for</param>
    ''' <remarks></remarks>
    Public Sub SearchGridView(ByRef GridView As DataGridView, ByRef FoundIdx As Integer, ByRef SearchStr As String)
        Dim RelNr As Integer = -1
        Dim RC As Integer
        Dim CC As Integer

        ' When the grid has no rows or the search text is empty nothing happens, and FoundIdx
        ' keeps its value.
        If GridView.Rows.Count > 0 And SearchStr <> "" Then
            ' The words "suchen" and "search", on their own or followed by one or two dots, and
            ' any text containing them followed by three dots, are not searched for; FoundIdx is
            ' reset to -1 instead.
            If MainOptions.Language = "Deutsch" Then
                If SearchStr.ToLower = "suchen" Or SearchStr.ToLower.Contains("suchen...") Or _
                        SearchStr.ToLower = "suchen." Or SearchStr.ToLower = "suchen.." Then
                    FoundIdx = -1
                    Exit Sub
                End If
            Else
                If SearchStr.ToLower = "search" Or SearchStr.ToLower.Contains("search...") Or _
                        SearchStr.ToLower = "search." Or SearchStr.ToLower = "search.." Then
                    FoundIdx = -1
                    Exit Sub
                End If
            End If
            ' FoundIdx also works as a cursor: -1 starts the scan at row 0 and any other value
            ' resumes after the last hit, so repeated calls step through the matches one by one. A
            ' hit at row 4 makes the next call start at row 5.
            If FoundIdx = -1 Then
                RelNr = 0
            Else
                RelNr = FoundIdx + 1
            End If
            ' Reset before scanning so that a search with no further hit returns -1, and the call
            ' after that starts again from row 0.
            FoundIdx = -1
            ' After a hit on the last row the start index is past the end, the scan is skipped and
            ' -1 is returned.
            If RelNr <= GridView.RowCount - 1 Then
                For RC = RelNr To GridView.RowCount - 1
                    For CC = 0 To GridView.ColumnCount - 1
                        ' Columns are matched by name, so the ID column is never searched.
                        If GridView.Columns(CC).Name <> "ID" Then                   'do not search at the ID column
                            If Not IsDBNull(GridView.Rows(RC).Cells(CC).Value) Then
                                ' Each non-DBNull cell gets a substring test, with both the cell
                                ' text and the search text lowercased.
                                If CStr(GridView.Rows(RC).Cells(CC).Value).ToLower.Contains(SearchStr.ToLower) Then
                                    ' A hit in a remarks column counts only when
                                    ' MainOptions.Remarks is True; otherwise the scan goes on with
                                    ' the next column and row.
                                    If GridView.Columns(CC).Name = "Remarks" Or GridView.Columns(CC).Name = "Bemerkungen" Then
                                        'Remakrks are optionally searched
                                        If MainOptions.Remarks = True Then
                                            FoundIdx = RC
                                            Exit Sub
                                        End If
                                    Else
                                        FoundIdx = RC
                                        Exit Sub
                                    End If
                                End If
                            End If
                        End If
                    Next CC
                Next RC
            End If
        End If
    End Sub

    ''' <summary>Compares two header title names and that result if they are the same</summary>
    ''' <param name="HeaderTable1">Header title name of the table</param>
    ''' <param name="HeaderTabel2">Header title name of the table to be compared</param>
    ''' <returns>True or False</returns>
    ''' <remarks>HeaderTable1 is set to the local language of the table (German of Englisch); e.g. Category (English), Kategorie (German), ...
    ''' HeaderTable2 is set to Categorie (English), Kategorie (German), Categoria (Portuguese), Categoria (Italian), ... (any language)</remarks>
    Public Function Match_HeaderTitles(ByVal HeaderTable1 As String, ByVal HeaderTabel2 As String) As Boolean
        ' HeaderTable1 must be exactly one of the known English or German titles, while
        ' HeaderTabel2 is lowercased and matched by fragments, so titles in other languages can
        ' map onto it. An unknown HeaderTable1 returns False.
        Match_HeaderTitles = False
        If HeaderTable1 = "Category" Or HeaderTable1 = "Kategorie" Then
            'Category
            If HeaderTabel2.Length >= 5 Then
                If HeaderTabel2.ToLower.Substring(0, 5) = "categ" Or _
                   HeaderTabel2.ToLower.Substring(0, 5) = "kateg" Then
                    Match_HeaderTitles = True
                End If
            End If
            ' A description column ("descr" or "beschr" anywhere in the title) is also accepted as
            ' the category.
            If HeaderTabel2.ToLower.Contains("descr") Or HeaderTabel2.ToLower.Contains("beschr") Then
                Match_HeaderTitles = True
            End If
        ElseIf HeaderTable1 = "Sub category" Or HeaderTable1 = "Unterkategorie" Then
            'Sub category
            If HeaderTabel2.ToLower.Contains("sub categ") Or _
                    HeaderTabel2.ToLower.Contains("subcateg") Or _
                    HeaderTabel2.ToLower.Contains("unterkateg") Then
                Match_HeaderTitles = True
            End If
        ElseIf HeaderTable1 = "Remarks" Or HeaderTable1 = "Bemerkungen" Then
            'Remarks
            If HeaderTabel2.ToLower.Contains("rem") Or HeaderTabel2.ToLower.Contains("note") Or _
                HeaderTabel2.ToLower.Contains("bem") Then
                Match_HeaderTitles = True
            End If
        ElseIf HeaderTable1 = "Date" Or HeaderTable1 = "Datum" Then
            'Date
            If HeaderTabel2.ToLower.Contains("dat") Then
                ' The fragment may appear anywhere in the title, so any title containing "dat"
                ' counts as a date column.
                Match_HeaderTitles = True
            End If
        ElseIf HeaderTable1 = "Amount" Or HeaderTable1 = "Betrag" Then
            'Amount
            If HeaderTabel2.ToLower.Contains("amo") Or HeaderTabel2.ToLower.Contains("bet") Then
                Match_HeaderTitles = True
            End If
        ElseIf HeaderTable1 = "Currency" Or HeaderTable1 = "Wӓhrung" Then
            'Currency
            If HeaderTabel2.ToLower.Contains("cur") Or HeaderTabel2.ToLower.Contains("wӓh") Or _
                HeaderTabel2.ToLower.Contains("waeh") Then
                Match_HeaderTitles = True
            End If
        ElseIf HeaderTable1 = "Name" Then
            'Name (for banks)
            If HeaderTabel2.ToLower.Contains("nam") Or HeaderTabel2.ToLower.Contains("tit") Then
                Match_HeaderTitles = True
            End If
        ElseIf HeaderTable1 = "Balance" Or HeaderTable1 = "Punktestand" Then
            'Balance
            If HeaderTabel2.ToLower.Contains("bal") Or HeaderTabel2.ToLower.Contains("pun") Then
                Match_HeaderTitles = True
            End If
        ElseIf HeaderTable1 = "Link" Then
            'Link
            If HeaderTabel2.ToLower.Contains("lin") Or HeaderTabel2.ToLower.Contains("url") Then
                Match_HeaderTitles = True
            End If
        ElseIf HeaderTable1 = "Notes" Then
            'Notes
            If HeaderTabel2.ToLower.Contains("rem") Or HeaderTabel2.ToLower.Contains("note") Or _
                HeaderTabel2.ToLower.Contains("bem") Then
                ' Notes uses the same fragments as Remarks, so the same column title matches
                ' either of them.
                Match_HeaderTitles = True
            End If
        End If
    End Function

    ''' <summary>Determines a date from a string: e.g. string: "28.3.17" -> date: 28.3.2017, string: "14-Apr-2003" -> date: 14.4.2003</summary>
    ''' <param name="InputStr">Input String with the description</param>
    ''' <returns>Date; if not found: today</returns>
    ''' <remarks></remarks>
    Public Function GetDateFromStr(ByVal InputStr As String) As Date
        ' Starts at Today, which is what the function returns whenever no parsing step succeeds.
        Dim Result As Date = Today
        Dim StrArr() As String
        Dim xday As Integer = -1
        Dim xmonth As Integer = -1
        Dim xyear As Integer = -1

        Try
            ' CDate tries the current culture's formats first; the manual steps below run only
            ' when it throws.
            Result = CDate(InputStr)
        Catch ex As Exception
            Try
                'case 28.3.17 or 28.03.2017
                StrArr = Split(InputStr, ".")
                ' Dotted form with exactly three parts: the day must be 1 to 31 and the month 1 to
                ' 12, and an out-of-range part stays -1 so no date is built. A non-numeric part
                ' makes CInt throw, which ends all manual parsing with Today, so the dash form is
                ' not tried then.
                If UBound(StrArr) = 2 Then
                    'day
                    If CInt(StrArr(0)) >= 1 And CInt(StrArr(0)) <= 31 Then xday = CInt(StrArr(0))
                    'month
                    If CInt(StrArr(1)) >= 1 And CInt(StrArr(1)) <= 12 Then xmonth = CInt(StrArr(1))
                    'year
                    If StrArr(2).Length = 2 Then
                        ' Two-digit years pivot at 50: "49" becomes 2049 and "50" becomes 1950, so
                        ' "28.3.17" gives day 28, month 3 and year 2017.
                        If CInt(StrArr(2)) >= 50 Then
                            xyear = CInt("19" & StrArr(2))
                        Else
                            xyear = CInt("20" & StrArr(2))
                        End If
                    ElseIf StrArr(2).Length = 4 Then
                        ' Four-digit years are taken as they stand; any other length leaves the
                        ' year at -1 and no date is built.
                        xyear = StrArr(2)
                    End If
                    If xyear > -1 And xmonth > -1 And xday > -1 Then
                        ' New Date throws for a day beyond the month's end, e.g. "31.2.17"; the
                        ' inner Catch then leaves Result at Today.
                        Result = New Date(xyear, xmonth, xday)
                        ' Exit Try leaves only the inner Try, after which the function returns the
                        ' date just built.
                        Exit Try
                    End If
                End If
                ' Case 14-Apr-03
                StrArr = Split(InputStr, "-")
                ' Dash form, e.g. "14-Apr-03": the day and year are read as above, and the month
                ' comes from a name longer than two letters containing an English or German
                ' abbreviation. A numeric month such as "14-04-03" finds no month in this step and
                ' the result stays Today.
                If UBound(StrArr) = 2 Then
                    'day
                    If CInt(StrArr(0)) >= 1 And CInt(StrArr(0)) <= 31 Then xday = CInt(StrArr(0))
                    'month
                    If StrArr(1).Length > 2 Then
                        ' The abbreviations are tested from January to December and the first one
                        ' found decides; "mai", "okt" and "dez" cover the German spellings.
                        If StrArr(1).ToLower.Contains("jan") Then
                            xmonth = 1
                        ElseIf StrArr(1).ToLower.Contains("feb") Then
                            xmonth = 2
                        ElseIf StrArr(1).ToLower.Contains("mar") Then
                            xmonth = 3
                        ElseIf StrArr(1).ToLower.Contains("apr") Then
                            xmonth = 4
                        ElseIf StrArr(1).ToLower.Contains("may") Or StrArr(1).ToLower.Contains("mai") Then
                            xmonth = 5
                        ElseIf StrArr(1).ToLower.Contains("jun") Then
                            xmonth = 6
                        ElseIf StrArr(1).ToLower.Contains("jul") Then
                            xmonth = 7
                        ElseIf StrArr(1).ToLower.Contains("aug") Then
                            xmonth = 8
                        ElseIf StrArr(1).ToLower.Contains("sep") Then
                            xmonth = 9
                        ElseIf StrArr(1).ToLower.Contains("oct") Or StrArr(1).ToLower.Contains("okt") Then
                            xmonth = 10
                        ElseIf StrArr(1).ToLower.Contains("nov") Then
                            xmonth = 11
                        ElseIf StrArr(1).ToLower.Contains("dec") Or StrArr(1).ToLower.Contains("dez") Then
                            xmonth = 12
                        End If
                    End If
                    'year
                    If StrArr(2).Length = 2 Then
                        If CInt(StrArr(2)) >= 50 Then
                            xyear = CInt("19" & StrArr(2))
                        Else
                            xyear = CInt("20" & StrArr(2))
                        End If
                    ElseIf StrArr(2).Length = 4 Then
                        xyear = CInt(StrArr(2))
                    End If
                    If xyear > -1 And xmonth > -1 And xday > -1 Then
                        Result = New Date(xyear, xmonth, xday)
                        Exit Try
                    End If
                End If
            Catch ex1 As Exception
            End Try
        End Try

        ' Holds Today unless CDate or one of the manual steps produced a date.
        Return Result
    End Function

End Module
