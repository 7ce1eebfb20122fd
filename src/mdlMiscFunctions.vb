' Helper routines for a cash book. They copy tables and currency lists, build date-filtered views
' of booking rows, and derive from such a view monthly sums, per-category time series and overdue
' recurring items. Booking rows hold ID, category, sub category, remarks, date, amount and
' currency in columns 0 to 6. Amounts are converted by dividing the factor of their currency,
' looked up by name in the global Currencies array, by the factor of MainOptions.DefCurr. A
' currency that cannot be found turns the affected sum into -1, which later steps treat as an
' error marker. Column captions follow MainOptions.Language, but every routine addresses columns
' by index only. The remaining functions split file paths, supply month and weekday abbreviations,
' and draw a chart's y-axis using the scale maximum chosen by Determine_ScaleMax.
Option Explicit On 

Module mdlMiscFunctions

    ' Routine kopiert Daten von Table1-Tabelle in Table2-Tabelle
    Public Sub Swap_Table(Table1 As DataTable, ByRef Table2 As DataTable, TableName As String)

        Dim Wort As Integer = 0
        Dim Zeile As Integer = 0
        Dim NewRow As DataRow = Nothing

        ' Copies only when the source has columns. Table2 is replaced on the caller's side because
        ' it is ByRef, and with no source columns the caller gets Nothing instead of an empty
        ' table.
        If Table1.Columns.Count > 0 Then

            Table2 = Nothing
            Table2 = New DataTable(TableName)
            ' Clone gives Table2 the source's columns and constraints but no rows, so the row loop
            ' below can address cells by the same column index in both tables. The name is set
            ' again afterwards because Clone carries over Table1's name.
            Table2 = Table1.Clone
            Table2.TableName = TableName

            If Table1.Rows.Count > 0 Then
                ' Wort walks the rows and Zeile the columns. Each new row is filled cell by cell
                ' from the source row with the same index, so no DataRow object is shared with
                ' Table1. With no rows the result is an empty table with the source's schema.
                For Wort = 0 To Table1.Rows.Count - 1
                    NewRow = Table2.NewRow
                    For Zeile = 0 To Table1.Columns.Count - 1
                        NewRow(Zeile) = Table1.Rows(Wort)(Zeile)
                    Next Zeile
                    Table2.Rows.Add(NewRow)
                Next Wort
            End If
        Else
            Table2 = Nothing
        End If

    End Sub

    ' Routine had no error routine (do we need an own here ??). This should be solved by the calling sub
    Public Sub TransferCurr(ByRef TargetCurr As Curr(), ByRef SourceCurr As Curr())
        ' TargetCurr is only overwritten when the source list passes all three checks below. On
        ' any failure, or when SourceCurr is Nothing, the caller keeps its previous currency list
        ' unchanged and no error is raised.
        Dim i = 0
        Dim BaseCurrFound = False
        Dim ValidFactors = False
        Dim DefCurrFound = False

        ' An empty array has UBound -1, so all loops below are skipped, every flag stays False and
        ' nothing is copied.
        If Not IsNothing(SourceCurr) Then

            ' Check if BaseCurr and DefCurr are included
            For i = 0 To UBound(SourceCurr)
                ' Both the base currency and the default currency must appear in the list. Names
                ' are compared exactly, so a difference in case or spacing counts as missing.
                If SourceCurr(i).Name = MainOptions.BaseCurr.Name Then
                    BaseCurrFound = True
                    Exit For
                End If
            Next i

            For i = 0 To UBound(SourceCurr)
                If SourceCurr(i).Name = MainOptions.DefCurr.Name Then
                    DefCurrFound = True
                    Exit For
                End If
            Next i

            ' Check if factors are valid (numeric and greater 0)
            For i = 0 To UBound(SourceCurr)
                ' ValidFactors ends True only if every entry passes. The first factor that is not
                ' numeric or not above zero stops the loop with False. A factor of 0 would also
                ' collide with the conversions in this module, which read a factor of 0 as
                ' "currency not found".
                If IsNumeric(SourceCurr(i).Factor) And SourceCurr(i).Factor > 0 Then
                    ValidFactors = True
                Else
                    ValidFactors = False
                    Exit For
                End If
            Next i

            If BaseCurrFound And ValidFactors And DefCurrFound Then
                ' ReDim without Preserve gives a fresh array of the same size as the source. Name,
                ' Factor and CurrencyDate are then copied field by field into it.
                ReDim TargetCurr(UBound(SourceCurr))

                For i = 0 To UBound(SourceCurr)
                    TargetCurr(i).Name = SourceCurr(i).Name
                    TargetCurr(i).Factor = SourceCurr(i).Factor
                    TargetCurr(i).CurrencyDate = SourceCurr(i).CurrencyDate
                Next

            End If
        End If

    End Sub

    ' Routine copies table data between
    Public Sub Transfer_Table_To_TableView(Table As DataTable, ByRef TableView As DataTable, StartDate As Date, EndDate As Date, ByVal TransferID As Boolean)
        ' Builds a new display table from the rows of Table whose date in column 4 lies between
        ' StartDate and EndDate, both inclusive. The source layout is fixed: 0 ID, 1 category, 2
        ' sub category, 3 remarks, 4 date, 5 amount, 6 currency.
        Dim Zeile As Integer = 0
        Dim NewRow As DataRow = Nothing
        Dim TempStr As String = ""


        TableView = New DataTable
        ' With TransferID the ID column is added first, so every following column shifts one index
        ' to the right. The typed columns and the row filling below branch on the same flag to
        ' stay aligned with it.
        If TransferID Then
            TableView.Columns.Add("ID")     ' Column 0: cash book ID

        End If
        ' Only the captions depend on the language. Any language other than "Deutsch" gets the
        ' English captions, and the column order is identical in all cases.
        Select Case MainOptions.Language
            Case "Deutsch"
                TableView.Columns.Add("Kategorie")      ' Column 0: Category
                TableView.Columns.Add("Unterkategorie")   ' Column 1: Sub category
                TableView.Columns.Add("Bemerkungen")    ' Column 2: Remarks
                TableView.Columns.Add("Datum")          ' Column 3: Date
                TableView.Columns.Add("Betrag")         ' Column 4: Value
                TableView.Columns.Add("Wӓhrung")        ' Column 5: Currency
            Case "English"
                TableView.Columns.Add("Category")       ' Column 0: Category
                TableView.Columns.Add("Sub category")   ' Column 1: Sub category
                TableView.Columns.Add("Remarks")        ' Column 2: Remarks
                TableView.Columns.Add("Date")           ' Column 3: Date
                TableView.Columns.Add("Amount")         ' Column 4: Value
                TableView.Columns.Add("Currency")       ' Column 5: Currency
            Case Else
                TableView.Columns.Add("Category")       ' Column 0: Category
                TableView.Columns.Add("Sub category")   ' Column 1: Sub category
                TableView.Columns.Add("Remarks")        ' Column 2: Remarks
                TableView.Columns.Add("Date")           ' Column 3: Date
                TableView.Columns.Add("Amount")         ' Column 4: Value
                TableView.Columns.Add("Currency")       ' Column 5: Currency
        End Select

        If TransferID Then
            ' Date and amount are stored as DateTime and Double rather than as strings. With the
            ' ID column present they sit at indices 4 and 5, without it at 3 and 4.
            TableView.Columns(4).DataType = Type.GetType("System.DateTime") ' Column 4: Date
            TableView.Columns(5).DataType = Type.GetType("System.Double") ' Column 5: Value
        Else
            TableView.Columns(3).DataType = Type.GetType("System.DateTime") ' Column 3: Date
            TableView.Columns(4).DataType = Type.GetType("System.Double") ' Column 4: Value
        End If

        ' A Nothing or empty source leaves TableView with its columns but without rows.
        If Not IsNothing(Table) Then
            If Not (Table.Rows.Count <= 0) Then
                ' Any exception while reading or comparing a row shows a message box and ends the
                ' copy. Rows added before that point stay in TableView.
                Try

                    For Zeile = 0 To Table.Rows.Count - 1
                        If (Table.Rows(Zeile)(4) >= StartDate) And (Table.Rows(Zeile)(4) <= EndDate) Then
                            NewRow = TableView.NewRow
                            If TransferID Then
                                NewRow(0) = Table.Rows(Zeile)(0)  ' transfer ID
                                NewRow(1) = Table.Rows(Zeile)(1)  ' transfer category
                                NewRow(2) = Table.Rows(Zeile)(2)  ' transfer sub category
                                ' vbNewLine (CR LF) is replaced before single LF characters; in
                                ' the reverse order the CR of each pair would remain in the text.
                                ' Each break becomes one space, e.g. "a" CR LF "b" becomes "a b".
                                TempStr = Replace(Table.Rows(Zeile)(3), vbNewLine, " ") ' replace line breaks with spaces
                                TempStr = Replace(TempStr, Chr(10), " ") ' replace line breaks with spaces
                                NewRow(3) = TempStr  ' transfer remarks
                                NewRow(4) = Table.Rows(Zeile)(4) ' transfer date
                                NewRow(5) = Table.Rows(Zeile)(5) ' transfer amount
                                NewRow(6) = Table.Rows(Zeile)(6) ' transfer currency
                            Else
                                ' Without the ID column, source columns 1 to 6 go to view columns
                                ' 0 to 5, and the source ID is dropped.
                                NewRow(0) = Table.Rows(Zeile)(1)  ' transfer category
                                NewRow(1) = Table.Rows(Zeile)(2)  ' transfer sub category
                                TempStr = Replace(Table.Rows(Zeile)(3), vbNewLine, " ") ' replace line breaks with spaces
                                TempStr = Replace(TempStr, Chr(10), " ") ' replace line breaks with spaces
                                NewRow(2) = TempStr  ' transfer remarks
                                NewRow(3) = Table.Rows(Zeile)(4) ' transfer date
                                NewRow(4) = Table.Rows(Zeile)(5) ' transfer amount
                                NewRow(5) = Table.Rows(Zeile)(6) ' transfer currency
                            End If
                            TableView.Rows.Add(NewRow)
                        End If
                    Next Zeile
                Catch ex As Exception
                    MsgBox(ex.Message, , MsgTitle)
                End Try
            End If
        End If

    End Sub

    ' Routine erzeugt die Ansicht, auf welcher die Berechnungen der Auswertezahlen beruhen.
    ' Transferiert die Sätze, auf die die Zeitbeschränkungungen zutreffen, und addiert den Geldbetrag der Sätze
    Public Sub Update_Evaluation_Data(ByRef Table As DataTable, ByRef TableView As DataTable, ByRef TableMonthlyDistr As DataTable, ByRef EvalSum As Double, ByRef LabelSum As Label, ByRef SumCategName() As String, ByRef SumCategAmount() As Double, ByRef SumCategShow() As Boolean, StartDate As Date, EndDate As Date)
        ' Rebuilds, in this order, the date-filtered view, the per-month sums, the category arrays
        ' with their show flags, and the total shown in LabelSum. TableView, TableMonthlyDistr,
        ' SumCategName, SumCategAmount, SumCategShow, EvalSum and LabelSum.Text are all replaced
        ' on the caller's side.
        Dim TableRow As DataRow = Nothing
        Dim Zeile As Integer = 0
        Dim Zeile2 As Integer = 0
        Dim i As Integer = 0
        Dim ZeileMonth As Integer = -1
        Dim CurrFactor As Double = 0
        Dim TempSum As Double = 0
        Dim TempSumCategName() As String = Nothing
        Dim TempSumCategShow() As Boolean = Nothing
        Dim CategoriesChanged As Boolean = False


        ' The previous category names and show flags are saved first, because the ByRef arrays are
        ' cleared further down. They are kept only when there are at least two entries (UBound
        ' above 0) and both arrays have the same length; otherwise the temporary copies stay
        ' Nothing.
        If Not (IsNothing(SumCategName)) And Not (IsNothing(SumCategShow)) Then
            If UBound(SumCategName) > 0 And UBound(SumCategName) = UBound(SumCategShow) Then
                For Zeile = 0 To UBound(SumCategName)
                    ReDim Preserve TempSumCategName(Zeile)
                    ReDim Preserve TempSumCategShow(Zeile)
                    TempSumCategName(Zeile) = SumCategName(Zeile)
                    TempSumCategShow(Zeile) = SumCategShow(Zeile)
                Next Zeile
            End If
        End If

        ' Unlike Transfer_Table_To_TableView, this view always has the ID column. Date, amount and
        ' currency are therefore at 4, 5 and 6, the same indices as in the source table, and later
        ' routines rely on that.
        TableView = New DataTable

        Select Case MainOptions.Language
            Case "Deutsch"
                TableView.Columns.Add("ID")             ' Column 0: ID for search in text book
                TableView.Columns.Add("Kategorie")      ' Column 1: Category
                TableView.Columns.Add("Unterkategorie")   ' Column 2: Sub category
                TableView.Columns.Add("Bemerkungen")    ' Column 3: Remarks
                TableView.Columns.Add("Datum")          ' Column 4: Date
                TableView.Columns.Add("Betrag")         ' Column 5: Value
                TableView.Columns.Add("Wӓhrung")        ' Column 6: Currency
            Case "English"
                TableView.Columns.Add("ID")             ' Column 0: ID for search in text book
                TableView.Columns.Add("Category")       ' Column 1: Category
                TableView.Columns.Add("Sub category")   ' Column 2: Sub category
                TableView.Columns.Add("Remarks")        ' Column 3: Remarks
                TableView.Columns.Add("Date")           ' Column 4: Date
                TableView.Columns.Add("Amount")         ' Column 5: Value
                TableView.Columns.Add("Currency")       ' Column 6: Currency
            Case Else
                TableView.Columns.Add("ID")         ' Column 0: ID for search in text book
                TableView.Columns.Add("Category")       ' Column 1: Category
                TableView.Columns.Add("Sub category")   ' Column 2: Sub category
                TableView.Columns.Add("Remarks")        ' Column 3: Remarks
                TableView.Columns.Add("Date")           ' Column 4: Date
                TableView.Columns.Add("Amount")         ' Column 5: Value
                TableView.Columns.Add("Currency")       ' Column 6: Currency
        End Select

        TableView.Columns(4).DataType = Type.GetType("System.DateTime") ' Column 4: Date
        TableView.Columns(5).DataType = Type.GetType("System.Double")   ' Column 5: Value


        If Not (IsNothing(Table)) Then
            If Not (Table.Rows.Count <= 0) Then
                Try
                    For Zeile = 0 To Table.Rows.Count - 1
                        ' Rows are copied unchanged, remarks with their line breaks included, only
                        ' if their date in column 4 lies within StartDate to EndDate inclusive.
                        If (Table.Rows(Zeile)(4) >= StartDate) And (Table.Rows(Zeile)(4) <= EndDate) Then
                            TableRow = TableView.NewRow
                            TableRow(0) = Table.Rows(Zeile)(0)  ' transfer ID
                            TableRow(1) = Table.Rows(Zeile)(1)  ' transfer category
                            TableRow(2) = Table.Rows(Zeile)(2)  ' transfer sub category
                            TableRow(3) = Table.Rows(Zeile)(3)  ' transfer remarks
                            TableRow(4) = Table.Rows(Zeile)(4)  ' transfer date
                            TableRow(5) = Table.Rows(Zeile)(5)  ' transfer amount
                            TableRow(6) = Table.Rows(Zeile)(6)  ' transfer currency
                            TableView.Rows.Add(TableRow)
                        End If
                    Next Zeile
                Catch ex As Exception
                    MsgBox(ex.Message, , MsgTitle)
                End Try
            End If
        End If


        ' generate table for monthly distribution with dates
        TableMonthlyDistr = New DataTable
        ' Holds one row per calendar month that occurs in the view. Month and Year together form
        ' the key, and Sum holds the converted total for that month.
        TableMonthlyDistr.Columns.Add("Month")  ' Column 0: Month
        TableMonthlyDistr.Columns.Add("Year")   ' Column 1: Year
        TableMonthlyDistr.Columns.Add("Sum")    ' Column 2: Sum computed that month

        TableMonthlyDistr.Columns(0).DataType = Type.GetType("System.Int32") ' Column 0: Month
        TableMonthlyDistr.Columns(1).DataType = Type.GetType("System.Int32") ' Column 1: Year
        TableMonthlyDistr.Columns(2).DataType = Type.GetType("System.Double") ' Column 2: Sum

        If TableView.Rows.Count > 0 Then

            For Zeile = 0 To TableView.Rows.Count - 1


                ' The factor converts an amount into the default currency: the currency's own
                ' factor divided by MainOptions.DefCurr.Factor. Example: amount 10 in a currency
                ' with factor 2, while DefCurr has factor 4, gives 10 * 0.5 = 5. A currency name
                ' not found in Currencies, or Currencies being Nothing, leaves the factor at 0.
                CurrFactor = 0
                If Not (Microsoft.VisualBasic.IsNothing(Currencies)) Then
                    For i = 0 To UBound(Currencies)
                        If Currencies(i).Name = TableView.Rows(Zeile)(6) Then
                            CurrFactor = Currencies(i).Factor / MainOptions.DefCurr.Factor
                            Exit For
                        End If
                    Next i
                End If

                ' -1 marks an amount that could not be converted. It is a marker, not a value, so
                ' it is never added into a month's sum.
                If CurrFactor = 0 Then
                    TempSum = -1
                Else
                    TempSum = TableView.Rows(Zeile)(5) * CurrFactor
                End If


                ' check if table with monthly amounts and dates needs be updated
                If TableMonthlyDistr.Rows.Count > 0 Then ' check if table is empty
                    ZeileMonth = -1
                    For Zeile2 = 0 To TableMonthlyDistr.Rows.Count - 1     ' look for month and year
                        ' The month list is searched linearly for a row with the same month and
                        ' year as the booking date. ZeileMonth stays -1 when no such row exists
                        ' yet.
                        If (TableMonthlyDistr.Rows(Zeile2)(0) = CDate(TableView.Rows(Zeile)(4)).Month) And (TableMonthlyDistr.Rows(Zeile2)(1) = CDate(TableView.Rows(Zeile)(4)).Year) Then ' check if Month and Year already exist
                            ZeileMonth = Zeile2
                            Exit For
                        End If
                    Next Zeile2
                    If ZeileMonth > -1 Then  ' Month and year already exist => add sum
                        ' Once a month holds -1 it stays -1. A later valid amount is not added to
                        ' it, and an invalid one overwrites a valid total. Example: amounts 5,
                        ' then unconvertible, then 3 in one month leave -1.
                        If TempSum = -1 Or TableMonthlyDistr.Rows(ZeileMonth)(2) = -1 Then ' transferred value could not be converted correctly => set TableMonthlyDistr value to -1
                            TableMonthlyDistr.Rows(ZeileMonth)(2) = -1
                        Else
                            TableMonthlyDistr.Rows(ZeileMonth)(2) = TableMonthlyDistr.Rows(ZeileMonth)(2) + TempSum
                        End If
                    Else
                        ' Month and year do not already exist => generate new record
                        TableRow = TableMonthlyDistr.NewRow
                        ' The first booking of a month starts that month's row with its own
                        ' converted amount, which may already be -1.
                        TableRow(0) = CDate(TableView.Rows(Zeile)(4)).Month
                        TableRow(1) = CDate(TableView.Rows(Zeile)(4)).Year
                        TableRow(2) = TempSum ' set to -1 if value could not be transfered correctly
                        TableMonthlyDistr.Rows.Add(TableRow)
                    End If
                Else
                    ' new entry
                    TableRow = TableMonthlyDistr.NewRow
                    ' The empty-table case creates the first month row exactly as the not-found
                    ' branch above does.
                    TableRow(0) = CDate(TableView.Rows(Zeile)(4)).Month
                    TableRow(1) = CDate(TableView.Rows(Zeile)(4)).Year
                    TableRow(2) = TempSum
                    TableMonthlyDistr.Rows.Add(TableRow)
                End If
            Next

        End If


        ' determine subcategories and (initially) set data (category) that are displayed
        SumCategName = Nothing
        ' All three category arrays start over. When the view has no rows they stay Nothing.
        SumCategAmount = Nothing
        SumCategShow = Nothing
        If TableView.Rows.Count > 0 Then ' check if table is empty
            ' The arrays get one slot each before Group_Category_Percent is called with the view
            ' and the StartDate/EndDate range. The names left in SumCategName afterwards are
            ' compared with the saved ones below.
            ReDim SumCategName(0)
            ReDim SumCategAmount(0)
            ReDim SumCategShow(0)

            Group_Category_Percent(TableView, SumCategName, SumCategAmount, StartDate, EndDate, False)

            If Not (IsNothing(SumCategName)) Then
                If Not (IsNothing(TempSumCategName)) Then
                    ' Categories count as unchanged only when both lists have the same length,
                    ' with more than one entry, and equal names at every index. A new, missing or
                    ' reordered category sets CategoriesChanged. If no previous names were saved,
                    ' the flag stays False and the Nothing check on TempSumCategShow decides
                    ' instead.
                    If (UBound(SumCategName) > 0) And (UBound(SumCategName) = UBound(TempSumCategName)) Then
                        For Zeile = 0 To UBound(SumCategName)
                            If TempSumCategName(Zeile) <> SumCategName(Zeile) Then
                                CategoriesChanged = True
                                Exit For
                            End If
                        Next
                    Else
                        CategoriesChanged = True
                    End If
                End If
                ' Changed or first-time categories are all shown. Unchanged categories keep their
                ' previous show flags index by index, which matches up because the names were
                ' equal position by position.
                If (CategoriesChanged) Or (IsNothing(TempSumCategShow)) Then
                    ' changed categories => set show to true
                    For Zeile = 0 To (UBound(SumCategName))
                        ReDim Preserve SumCategShow(Zeile)
                        SumCategShow(Zeile) = True
                    Next
                Else
                    ' unchanged categories => set show to previous value
                    For Zeile = 0 To UBound(SumCategName)
                        ReDim Preserve SumCategShow(Zeile)
                        SumCategShow(Zeile) = TempSumCategShow(Zeile)
                    Next Zeile
                End If
            End If

        End If


        ' count sum data and set sum field
        Total_Sum(TableView, EvalSum)
        ' Total_Sum is given the view and writes EvalSum. A result of -1 or lower shows a
        ' localized error word instead of a number. Any other value is formatted with two
        ' decimals, e.g. 1234.5 becomes 1234.50, with the decimal separator of the current
        ' culture.
        If EvalSum > -1 Then
            LabelSum.Text = Format(EvalSum, "0.00")
        Else
            Select Case MainOptions.Language
                Case "Deutsch"
                    LabelSum.Text = "Fehler"
                Case "English"
                    LabelSum.Text = "Error"
                Case "Espanol"
                    LabelSum.Text = "Error"
                Case Else
                    LabelSum.Text = "Error"
            End Select
        End If

    End Sub

    ' Routine erzeugt die Ansicht, auf welcher die Berechnungen der Entwicklungszahlen beruhen.
    ' Transferiert die Sätze, auf die die Zeitbeschränkungungen zutreffen, und addiert den Geldbetrag der Sätze
    Public Sub Update_Development_Data(TableView As DataTable, ByRef TableDevelopment() As DataTable, SumExpName() As String, StartDate As Date, EndDate As Date)
        ' Builds one table per entry of SumExpName, each a time series of converted sums for the
        ' bookings whose category (view column 1) equals that name. TableView needs the layout
        ' Update_Evaluation_Data builds: date in column 4, amount in 5, currency in 6. If
        ' SumExpName is Nothing, TableDevelopment is left as it was.
        Dim GregorianCalendar As New System.Globalization.GregorianCalendar
        Dim BeginDate As Date
        Dim ToDate As Date
        Dim NumMonths = 0
        Dim NumWeeks = 0
        Dim NumDays = 0
        Dim TableRow As DataRow = Nothing
        Dim i As Integer = 0
        Dim Sum As Double = 0
        Dim FactorCurr As Double = 0

        If Not (IsNothing(SumExpName)) Then
            ' The previous tables are dropped, and the array is regrown one slot per category with
            ' ReDim Preserve, so index Zeile always matches SumExpName(Zeile).
            TableDevelopment = Nothing

            ' determine unit to show and the number of categories
            Determine_NumMonth_NumWeeks_NumDays(StartDate, EndDate, NumMonths, NumWeeks, NumDays)

            ' Determine_NumMonth_NumWeeks_NumDays fills the counts that choose the bucket size. 2
            ' to 36 days gives one bucket per day. More than 36 days with at most 14 weeks gives
            ' one bucket per week. Everything else, including a count of one day, gives one bucket
            ' per calendar month.
            For Zeile = 0 To UBound(SumExpName)
                ReDim Preserve TableDevelopment(Zeile)
                TableDevelopment(Zeile) = New DataTable
                ' Both columns keep the default String type, so the label and the sum are stored
                ' as text.
                TableDevelopment(Zeile).Columns.Add("Date")
                TableDevelopment(Zeile).Columns.Add("Amount")

                If Not (IsNothing(TableView)) Then
                    If TableView.Rows.Count > 0 Then

                        BeginDate = StartDate
                        ToDate = StartDate


                        ' The first bucket is shaped so that later ones align. For days it is
                        ' StartDate alone. For weeks it ends on the next Sunday: GetDayOfWeek is 0
                        ' for Sunday, so a Wednesday start (value 3) ends 4 days later, and a
                        ' Sunday start forms a one-day bucket. For months it ends on the last day
                        ' of StartDate's month.
                        If NumDays > 1 And NumDays <= 36 Then
                            ToDate = BeginDate
                        ElseIf NumDays > 36 And NumWeeks <= 14 Then
                            If GregorianCalendar.GetDayOfWeek(BeginDate) > 0 Then
                                ToDate = GregorianCalendar.AddDays(BeginDate, 7 - GregorianCalendar.GetDayOfWeek(BeginDate))
                            End If
                        Else
                            ToDate = New DateTime(BeginDate.Year, BeginDate.Month, GregorianCalendar.GetDaysInMonth(BeginDate.Year, BeginDate.Month))
                        End If

                        Do ' for each week

                            Sum = 0

                            ' Every view row is scanned again for each bucket. A row counts when
                            ' its category matches and its date lies within BeginDate to ToDate
                            ' inclusive. The factor is derived as in Update_Evaluation_Data.
                            For i = 0 To TableView.Rows.Count - 1   ' for each item in temp. table
                                If (TableView.Rows(i)(1) = SumExpName(Zeile)) And (CDate(TableView.Rows(i)(4)) >= BeginDate) And (CDate(TableView.Rows(i)(4)) <= ToDate) Then
                                    FactorCurr = 0
                                    If Not (Microsoft.VisualBasic.IsNothing(Currencies)) Then
                                        For i2 = 0 To UBound(Currencies)
                                            If Currencies(i2).Name = TableView.Rows(i)(6) Then
                                                FactorCurr = Currencies(i2).Factor / MainOptions.DefCurr.Factor
                                                Exit For
                                            End If
                                        Next i2
                                    End If
                                    ' A row with an unconvertible currency sets the bucket's sum
                                    ' to -1 and stops the scan, so the bucket reports -1 even if
                                    ' other rows had already been added.
                                    If FactorCurr = 0 Then
                                        Sum = -1
                                        Exit For
                                    Else
                                        Sum = Sum + (TableView.Rows(i)(5) * FactorCurr)
                                    End If
                                End If
                            Next i

                            TableRow = TableDevelopment(Zeile).NewRow
                            ' Labels follow the bucket size. Days get the day of month and CStr of
                            ' the DayOfWeek value, joined by a hyphen. Weeks get "W " plus the
                            ' week number, with weeks starting on Monday and week 1 being the
                            ' first with at least four days. Months get the month number.
                            If NumDays > 1 And NumDays <= 36 Then
                                TableRow(0) = CStr(BeginDate.Day) & "-" & CStr(BeginDate.DayOfWeek)   ' transfer day
                            ElseIf NumDays > 36 And NumWeeks <= 14 Then
                                TableRow(0) = "W " & CStr(GregorianCalendar.GetWeekOfYear(BeginDate, System.Globalization.CalendarWeekRule.FirstFourDayWeek, DayOfWeek.Monday)) ' transfer week
                            Else
                                ' transfer month
                                TableRow(0) = BeginDate.Month
                            End If
                            TableRow(1) = Sum
                            TableDevelopment(Zeile).Rows.Add(TableRow)

                            ' A row is added before this test, so each category gets at least one
                            ' bucket even when StartDate equals EndDate.
                            If ToDate >= EndDate Then
                                Exit Do
                            Else
                                ' The next bucket starts the day after the previous one. Weeks
                                ' then run Monday to Sunday (BeginDate plus 6 days), since the
                                ' first week ended on a Sunday, and months run to their last day.
                                ' The end is clamped to EndDate, so a range ending mid-month
                                ' yields a last bucket from the 1st to that day.
                                BeginDate = GregorianCalendar.AddDays(ToDate, 1)
                                If NumDays > 1 And NumDays <= 36 Then
                                    ToDate = BeginDate
                                ElseIf NumDays > 36 And NumWeeks <= 14 Then
                                    ToDate = GregorianCalendar.AddDays(BeginDate, 6)
                                Else
                                    ToDate = New DateTime(BeginDate.Year, BeginDate.Month, GregorianCalendar.GetDaysInMonth(BeginDate.Year, BeginDate.Month))
                                End If
                                If ToDate >= EndDate Then
                                    ToDate = EndDate
                                End If
                            End If

                        Loop

                    End If
                End If
            Next

        End If


    End Sub

    ' Routine berechnet, welche Posten bereits fällig sind, aber durch nicht spezifizierte
    ' Einträge verdeckt wurden. Es wird deshalb davon ausgegangen, dass alle Buchungsposten
    ' bis einschließlich Tages heute keine Posten darstellen, die durch Vorträge wiederholt werden
    ' (AutoIDArt type 1 oder 2)
    Public Sub Determine_CarryOver(ByRef TableCarryOverItemsCurr As DataTable, TableCarryOverItems As DataTable, Table As DataTable)
        ' Lists every due occurrence of the recurring items in TableCarryOverItems, from each
        ' item's start date up to today, that has no matching booking in Table. Item layout: 0
        ' category, 1 sub category, 2 remark, 3 first execution date, 4 amount, 5 currency, 6
        ' interval. The result replaces TableCarryOverItemsCurr on the caller's side and is empty
        ' when either input is Nothing or has no rows.
        Dim Zeile As Integer = 0
        Dim Zeile2 As Integer = 0
        Dim GregorianCalendar As New System.Globalization.GregorianCalendar
        Dim TempStr() As String = Nothing
        Dim NextExecDate As Date = Nothing
        Dim CarryOverBuchungsDatenFound As Boolean
        Dim NewRowFR As DataRow


        TableCarryOverItemsCurr = New DataTable

        ' Only the captions vary with the language. The six columns and their order are the same
        ' in every case, and none of them is typed.
        Select Case MainOptions.Language
            Case "Deutsch"
                TableCarryOverItemsCurr.Columns.Add("Kategorie")      ' Column 0: Category
                TableCarryOverItemsCurr.Columns.Add("Unterkategorie")   ' Column 1: Sub category
                TableCarryOverItemsCurr.Columns.Add("Bemerkungen")    ' Column 2: Remarks
                TableCarryOverItemsCurr.Columns.Add("Datum")          ' Column 3: Date
                TableCarryOverItemsCurr.Columns.Add("Betrag")         ' Column 4: Value
                TableCarryOverItemsCurr.Columns.Add("Wӓhrung")        ' Column 5: Currency
            Case "English"
                TableCarryOverItemsCurr.Columns.Add("Category")       ' Column 0: Category
                TableCarryOverItemsCurr.Columns.Add("Sub category")   ' Column 1: Sub category
                TableCarryOverItemsCurr.Columns.Add("Remarks")        ' Column 2: Remarks
                TableCarryOverItemsCurr.Columns.Add("Date")           ' Column 3: Date
                TableCarryOverItemsCurr.Columns.Add("Amount")         ' Column 4: Value
                TableCarryOverItemsCurr.Columns.Add("Currency")       ' Column 5: Currency
            Case Else
                TableCarryOverItemsCurr.Columns.Add("Kategorie")      ' Column 0: Category
                TableCarryOverItemsCurr.Columns.Add("Unterkategorie")   ' Column 1: Sub category
                TableCarryOverItemsCurr.Columns.Add("Remarks")    ' Column 2: Remarks
                TableCarryOverItemsCurr.Columns.Add("Datum")          ' Column 3: Date
                TableCarryOverItemsCurr.Columns.Add("Betrag")         ' Column 4: Value
                TableCarryOverItemsCurr.Columns.Add("Wӓhrung")        ' Column 5: Currency
        End Select

        If Not IsNothing(TableCarryOverItems) And Not IsNothing(Table) Then
            If (TableCarryOverItems.Rows.Count > 0) And (Table.Rows.Count > 0) Then
                For Zeile = 0 To TableCarryOverItems.Rows.Count - 1

                    ' The interval is stored as a count and a unit joined by an underscore, e.g.
                    ' "2_w" for every two weeks. An entry that does not split into exactly two
                    ' parts is skipped.
                    TempStr = Split(TableCarryOverItems.Rows(Zeile)(6), "_")

                    If Not (IsNothing(TempStr)) Then
                        If UBound(TempStr) = 1 Then

                            NextExecDate = TableCarryOverItems.Rows(Zeile)(3)
                            ' Occurrences are generated from the start date forward while they are
                            ' not after Today. An item starting in the future therefore produces
                            ' nothing, and one that started three months ago with interval "1_m"
                            ' is checked on up to four dates.
                            While NextExecDate <= Today

                                CarryOverBuchungsDatenFound = False
                                For Zeile2 = 0 To Table.Rows.Count - 1
                                    ' A booking matches only when category, sub category, date,
                                    ' amount and currency are all equal; the remark is not
                                    ' compared. Table uses the booking layout (1 category, 2 sub
                                    ' category, 4 date, 5 amount, 6 currency), so the indices
                                    ' differ from the item's.
                                    If (Table.Rows(Zeile2)(1) = TableCarryOverItems.Rows(Zeile)(0)) And (Table.Rows(Zeile2)(2) = TableCarryOverItems.Rows(Zeile)(1)) And (Table.Rows(Zeile2)(4) = NextExecDate) And (Table.Rows(Zeile2)(5) = TableCarryOverItems.Rows(Zeile)(4)) And (Table.Rows(Zeile2)(6) = TableCarryOverItems.Rows(Zeile)(5)) Then
                                        CarryOverBuchungsDatenFound = True
                                        Exit For
                                    End If
                                Next Zeile2

                                If CarryOverBuchungsDatenFound = False Then
                                    NewRowFR = TableCarryOverItemsCurr.NewRow


                                    NewRowFR(0) = TableCarryOverItems.Rows(Zeile)(0)  ' Category
                                    NewRowFR(1) = TableCarryOverItems.Rows(Zeile)(1)  ' sub category
                                    NewRowFR(2) = TableCarryOverItems.Rows(Zeile)(2)  ' remark
                                    ' The result row carries the occurrence date rather than the
                                    ' item's start date.
                                    NewRowFR(3) = NextExecDate  ' date
                                    NewRowFR(4) = TableCarryOverItems.Rows(Zeile)(4)  ' amount
                                    NewRowFR(5) = TableCarryOverItems.Rows(Zeile)(5)  ' currency
                                    TableCarryOverItemsCurr.Rows.Add(NewRowFR)
                                End If


                                ' The count part is converted implicitly from text to a number for
                                ' the calendar Add calls. AddMonths and AddYears keep the day of
                                ' month where the target month allows it; otherwise they use that
                                ' month's last day.
                                If TempStr(1) = "d" Then ' day
                                    NextExecDate = GregorianCalendar.AddDays(NextExecDate, TempStr(0))
                                ElseIf TempStr(1) = "w" Then ' week
                                    NextExecDate = GregorianCalendar.AddWeeks(NextExecDate, TempStr(0))
                                ElseIf TempStr(1) = "m" Then ' month
                                    NextExecDate = GregorianCalendar.AddMonths(NextExecDate, TempStr(0))
                                ElseIf TempStr(1) = "y" Then ' year
                                    NextExecDate = GregorianCalendar.AddYears(NextExecDate, TempStr(0))
                                Else
                                    ' An unknown unit ends the whole routine at once. Rows already
                                    ' added for earlier items remain in the result, and later
                                    ' items are not processed.
                                    Exit Sub ' exit the routine because the data type is unknown => something went wrong
                                End If


                            End While
                        End If
                    End If

                Next Zeile

            End If
        End If

    End Sub

    ' function extracts directory name of path 
    Public Function GetDirectoryNameFromPath(FilePath As String) As String

        Dim FileName As String = ""
        Dim DirectoryName As String = Nothing

        ' Example: "C:\Data\book.xml" gives the file name "book.xml" (8 characters), and removing
        ' it plus the separator leaves "C:\Data". An empty path or a path without a \ or /
        ' returns Nothing.
        If Not (FilePath = "") Then
            ' GetFileNameFromPath turns / into \ only in its own copy, so FilePath keeps its
            ' separators here. The length arithmetic still holds because both separators are one
            ' character long.
            FileName = GetFileNameFromPath(FilePath)
            If Not (FilePath.Length <= FileName.Length) Then
                DirectoryName = FilePath.Remove((FilePath.Length - FileName.Length - 1))
            End If
        End If

        GetDirectoryNameFromPath = DirectoryName

    End Function

    ' function extracts file name of path 
    Public Function GetFileNameFromPath(FilePath As String) As String

        ' Num starts at 1 because the loop below begins at the second-to-last character, so the
        ' last character is counted without being checked.
        Dim Pos As Integer = 0
        Dim Num As Integer = 1
        Dim FileName As String = Nothing

        If Not (FilePath = "") Then
            ' FilePath is passed ByVal, so this replacement does not change the caller's string.
            FilePath = Replace(FilePath, "/", "\")

            ' Without a backslash or slash the whole path is the file name.
            If InStr(FilePath, "\") = 0 Then
                FileName = FilePath

            Else

                ' Counts characters backwards until the last separator. Example: "D:/a/x.txt"
                ' becomes "D:\a\x.txt" with length 10. Positions 9 down to 6 add 4 to Num, giving
                ' 5. Position 5 is a backslash, and Right(…, 5) returns "x.txt".
                For Pos = (Len(FilePath) - 1) To 1 Step -1
                    If Not (Mid(FilePath, Pos, 1) = "\") Then
                        Num = Num + 1
                    Else
                        Exit For
                    End If
                Next Pos

                If Num > 0 Then
                    FileName = Right(FilePath, Num)
                End If


            End If
        End If

        GetFileNameFromPath = FileName

    End Function

    ' function determines month inidcators; maximum 12 
    Public Sub Determine_MonthIndicators(ByRef IndicatorMonth() As String, ByRef NumMonths As Integer)

        ' IndicatorMonth must already have at least 12 slots, with index 0 for January. More than
        ' 16 months switches to single letters; 16 or fewer use short names. "Espanol" has its own
        ' texts, and any unlisted language gets the English ones. NumMonths is only read.
        Select Case MainOptions.Language
            Case "Deutsch"
                If NumMonths > 16 Then
                    IndicatorMonth(0) = "J"
                    IndicatorMonth(1) = "F"
                    IndicatorMonth(2) = "M"
                    IndicatorMonth(3) = "A"
                    IndicatorMonth(4) = "M"
                    IndicatorMonth(5) = "J"
                    IndicatorMonth(6) = "J"
                    IndicatorMonth(7) = "A"
                    IndicatorMonth(8) = "S"
                    IndicatorMonth(9) = "O"
                    IndicatorMonth(10) = "N"
                    IndicatorMonth(11) = "D"
                Else
                    IndicatorMonth(0) = "Jan"
                    IndicatorMonth(1) = "Feb"
                    IndicatorMonth(2) = "März"
                    IndicatorMonth(3) = "Apr"
                    IndicatorMonth(4) = "Mai"
                    IndicatorMonth(5) = "Jun"
                    IndicatorMonth(6) = "Jul"
                    IndicatorMonth(7) = "Aug"
                    IndicatorMonth(8) = "Sept"
                    IndicatorMonth(9) = "Okt"
                    IndicatorMonth(10) = "Nov"
                    IndicatorMonth(11) = "Dez"
                End If

            Case "English"
                If NumMonths > 16 Then
                    IndicatorMonth(0) = "J"
                    IndicatorMonth(1) = "F"
                    IndicatorMonth(2) = "M"
                    IndicatorMonth(3) = "A"
                    IndicatorMonth(4) = "M"
                    IndicatorMonth(5) = "J"
                    IndicatorMonth(6) = "J"
                    IndicatorMonth(7) = "A"
                    IndicatorMonth(8) = "S"
                    IndicatorMonth(9) = "O"
                    IndicatorMonth(10) = "N"
                    IndicatorMonth(11) = "D"
                Else
                    IndicatorMonth(0) = "Jan"
                    IndicatorMonth(1) = "Feb"
                    IndicatorMonth(2) = "Mar"
                    IndicatorMonth(3) = "Apr"
                    IndicatorMonth(4) = "May"
                    IndicatorMonth(5) = "Jun"
                    IndicatorMonth(6) = "Jul"
                    IndicatorMonth(7) = "Aug"
                    IndicatorMonth(8) = "Sept"
                    IndicatorMonth(9) = "Oct"
                    IndicatorMonth(10) = "Nov"
                    IndicatorMonth(11) = "Dec"
                End If

            Case "Espanol"
                If NumMonths > 16 Then
                    IndicatorMonth(0) = "E"
                    IndicatorMonth(1) = "F"
                    IndicatorMonth(2) = "M"
                    IndicatorMonth(3) = "A"
                    IndicatorMonth(4) = "M"
                    IndicatorMonth(5) = "J"
                    IndicatorMonth(6) = "J"
                    IndicatorMonth(7) = "A"
                    IndicatorMonth(8) = "S"
                    IndicatorMonth(9) = "O"
                    IndicatorMonth(10) = "N"
                    IndicatorMonth(11) = "D"
                Else
                    IndicatorMonth(0) = "En"
                    IndicatorMonth(1) = "Feb"
                    IndicatorMonth(2) = "Mar"
                    IndicatorMonth(3) = "Abr"
                    IndicatorMonth(4) = "May"
                    IndicatorMonth(5) = "Jun"
                    IndicatorMonth(6) = "Jul"
                    IndicatorMonth(7) = "Ago"
                    IndicatorMonth(8) = "Sept"
                    IndicatorMonth(9) = "Oct"
                    IndicatorMonth(10) = "Nov"
                    IndicatorMonth(11) = "Dic"
                End If
            Case Else
                If NumMonths > 16 Then
                    IndicatorMonth(0) = "J"
                    IndicatorMonth(1) = "F"
                    IndicatorMonth(2) = "M"
                    IndicatorMonth(3) = "A"
                    IndicatorMonth(4) = "M"
                    IndicatorMonth(5) = "J"
                    IndicatorMonth(6) = "J"
                    IndicatorMonth(7) = "A"
                    IndicatorMonth(8) = "S"
                    IndicatorMonth(9) = "O"
                    IndicatorMonth(10) = "N"
                    IndicatorMonth(11) = "D"
                Else
                    IndicatorMonth(0) = "Jan"
                    IndicatorMonth(1) = "Feb"
                    IndicatorMonth(2) = "Mar"
                    IndicatorMonth(3) = "Apr"
                    IndicatorMonth(4) = "May"
                    IndicatorMonth(5) = "Jun"
                    IndicatorMonth(6) = "Jul"
                    IndicatorMonth(7) = "Aug"
                    IndicatorMonth(8) = "Sept"
                    IndicatorMonth(9) = "Oct"
                    IndicatorMonth(10) = "Nov"
                    IndicatorMonth(11) = "Dec"
                End If
        End Select

    End Sub

    ' function determines days inidcators; maximum 7
    Public Sub Determine_DayIndicators(ByRef IndicatorDay() As String, ByRef NumDays As Integer)


        ' IndicatorDay needs at least 7 slots, with index 0 for Sunday, the same numbering as
        ' DayOfWeek, so a date's DayOfWeek value can index the array directly. More than 16 days
        ' gives single letters.
        Select Case MainOptions.Language
            Case "Deutsch"
                If NumDays > 16 Then
                    IndicatorDay(0) = "S"
                    IndicatorDay(1) = "M"
                    IndicatorDay(2) = "D"
                    IndicatorDay(3) = "M"
                    IndicatorDay(4) = "D"
                    IndicatorDay(5) = "F"
                    IndicatorDay(6) = "S"
                Else

                    IndicatorDay(0) = "So"
                    IndicatorDay(1) = "Mo"
                    IndicatorDay(2) = "Di"
                    IndicatorDay(3) = "Mi"
                    IndicatorDay(4) = "Do"
                    IndicatorDay(5) = "Fr"
                    IndicatorDay(6) = "Sa"
                End If

            Case "English"
                If NumDays > 16 Then
                    IndicatorDay(0) = "S"
                    IndicatorDay(1) = "M"
                    IndicatorDay(2) = "T"
                    IndicatorDay(3) = "W"
                    IndicatorDay(4) = "T"
                    IndicatorDay(5) = "F"
                    IndicatorDay(6) = "S"
                Else
                    IndicatorDay(0) = "Su"
                    IndicatorDay(1) = "Mo"
                    IndicatorDay(2) = "Tu"
                    IndicatorDay(3) = "We"
                    IndicatorDay(4) = "Th"
                    IndicatorDay(5) = "Fr"
                    IndicatorDay(6) = "Sa"
                End If

            Case "Espanol"
                If NumDays > 16 Then
                    IndicatorDay(0) = "D"
                    IndicatorDay(1) = "L"
                    IndicatorDay(2) = "M"
                    IndicatorDay(3) = "M"
                    IndicatorDay(4) = "J"
                    IndicatorDay(5) = "V"
                    IndicatorDay(6) = "S"
                Else
                    IndicatorDay(0) = "Do"
                    IndicatorDay(1) = "Lu"
                    IndicatorDay(2) = "Ma"
                    IndicatorDay(3) = "Mi"
                    IndicatorDay(4) = "Ju"
                    IndicatorDay(5) = "Vi"
                    IndicatorDay(6) = "Sa"
                End If

            Case Else
                If NumDays > 16 Then
                    IndicatorDay(0) = "S"
                    IndicatorDay(1) = "M"
                    IndicatorDay(2) = "T"
                    IndicatorDay(3) = "W"
                    IndicatorDay(4) = "T"
                    IndicatorDay(5) = "F"
                    IndicatorDay(6) = "S"
                Else
                    IndicatorDay(0) = "Su"
                    IndicatorDay(1) = "Mo"
                    IndicatorDay(2) = "Tu"
                    IndicatorDay(3) = "We"
                    IndicatorDay(4) = "Th"
                    IndicatorDay(5) = "Fr"
                    IndicatorDay(6) = "Sa"
                End If
        End Select

    End Sub

    ' Routine zeichnet die y-Achse der Diagramme, ebenso wie die Beschriftung
    Public Sub Zeichne_YSkalaDiagramm(ByRef Grafik As Graphics, ByRef SkalMax As Single, Maximum As Single, Y_0 As Single, Y_Max As Single, RandLinks As Single, ScalPen As Pen, ScalFont As Font, ScalBrush As Brush, WidthMarks As Single)
        Dim Ya As Single
        ' Ys is the pixel height of the axis. Y_0 is the zero line and Y_Max the top, which lies
        ' higher on screen and so has the smaller y value.
        Dim Ys As Single = Y_0 - Y_Max
        Dim Zeile As Integer = 0

        ' Ermittlung der oberen Skalierungsgrenze
        SkalMax = Determine_ScaleMax(Maximum)

        ' Darstellung der Y-Achsenbezeichnungen
        If SkalMax = 1 Then
            ' Each branch places a tick at value v with Ya = Y_0 - Ys * v / SkalMax and draws the
            ' label v left of RandLinks. Example: Maximum 420 gives SkalMax 500, so ticks at 100
            ' to 500, with the 300 tick at Y_0 - 0.6 * Ys. A SkalMax outside the listed values
            ' (Maximum at or below 0, or above 10000) draws nothing, yet SkalMax is still
            ' returned.
            For Zeile = 1 To 4
                Ya = Y_0 - (Ys / 1) * Zeile * 0.25
                Grafik.DrawLine(ScalPen, RandLinks, Ya, RandLinks + WidthMarks, Ya)
                ' The label is shifted left by the width of a placeholder as wide as the longest
                ' label ("X.XX" for 0.25 steps) and up by half a character height, so it is
                ' centred on the tick. The number is converted to text with the current culture.
                Grafik.DrawString(Zeile * 0.25, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("X.XX", ScalFont).Width, Ya - Grafik.MeasureString("X", ScalFont).Height / 2)
            Next Zeile
        ElseIf SkalMax = 2 Then
            For Zeile = 1 To 4
                Ya = Y_0 - (Ys / 2) * Zeile * 0.5
                Grafik.DrawLine(ScalPen, RandLinks, Ya, RandLinks + WidthMarks, Ya)
                Grafik.DrawString(Zeile * 0.5, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("X.X", ScalFont).Width, Ya - Grafik.MeasureString("X", ScalFont).Height / 2)
            Next Zeile
        ElseIf SkalMax = 3 Then
            For Zeile = 1 To 3
                Ya = Y_0 - (Ys / 3) * Zeile
                Grafik.DrawLine(ScalPen, RandLinks, Ya, RandLinks + WidthMarks, Ya)
                Grafik.DrawString(Zeile, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("X", ScalFont).Width, Ya - Grafik.MeasureString("X", ScalFont).Height / 2)
            Next Zeile
        ElseIf SkalMax = 5 Then
            For Zeile = 1 To 5
                Ya = Y_0 - (Ys / 5) * Zeile
                Grafik.DrawLine(ScalPen, RandLinks, Ya, RandLinks + WidthMarks, Ya)
                Grafik.DrawString(Zeile, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("X", ScalFont).Width, Ya - Grafik.MeasureString("X", ScalFont).Height / 2)
            Next Zeile
        ElseIf SkalMax = 10 Then
            For Zeile = 1 To 4
                Ya = Y_0 - (Ys / 10) * (Zeile * 2.5)
                Grafik.DrawLine(ScalPen, RandLinks, Ya, RandLinks + WidthMarks, Ya)
                Grafik.DrawString(Zeile * 2.5, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("X.X", ScalFont).Width, Ya - Grafik.MeasureString("X", ScalFont).Height / 2)
            Next Zeile
        ElseIf SkalMax = 15 Then
            For Zeile = 1 To 3
                Ya = Y_0 - (Ys / 15) * (Zeile * 5)
                Grafik.DrawLine(ScalPen, RandLinks, Ya, RandLinks + WidthMarks, Ya)
                Grafik.DrawString(Zeile * 5, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("XX", ScalFont).Width, Ya - Grafik.MeasureString("X", ScalFont).Height / 2)
            Next Zeile
        ElseIf SkalMax = 20 Then
            For Zeile = 1 To 4
                Ya = Y_0 - (Ys / 20) * (Zeile * 5)
                Grafik.DrawLine(ScalPen, RandLinks, Ya, RandLinks + WidthMarks, Ya)
                Grafik.DrawString(Zeile * 5, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("XX", ScalFont).Width, Ya - Grafik.MeasureString("X", ScalFont).Height / 2)
            Next Zeile
        ElseIf SkalMax = 25 Then
            For Zeile = 1 To 5
                Ya = Y_0 - (Ys / 25) * (Zeile * 5)
                Grafik.DrawLine(ScalPen, RandLinks, Ya, RandLinks + WidthMarks, Ya)
                Grafik.DrawString(Zeile * 5, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("XX", ScalFont).Width, Ya - Grafik.MeasureString("X", ScalFont).Height / 2)
            Next Zeile
        ElseIf SkalMax = 30 Then
            For Zeile = 1 To 3
                Ya = Y_0 - (Ys / 30) * (Zeile * 10)
                Grafik.DrawLine(ScalPen, RandLinks, Ya, RandLinks + WidthMarks, Ya)
                Grafik.DrawString(Zeile * 10, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("XX", ScalFont).Width, Ya - Grafik.MeasureString("X", ScalFont).Height / 2)
            Next Zeile
        ElseIf SkalMax = 50 Then
            For Zeile = 1 To 5
                ' Here a value step of 10 out of 50 is written as one fifth of Ys, which places
                ' ticks at 10, 20, 30, 40 and 50.
                Ya = Y_0 - (Ys / 5) * Zeile
                Grafik.DrawLine(ScalPen, RandLinks, Ya, RandLinks + WidthMarks, Ya)
                Grafik.DrawString(Zeile * 10, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("XX", ScalFont).Width, Ya - Grafik.MeasureString("X", ScalFont).Height / 2)
            Next Zeile
        ElseIf SkalMax = 75 Then
            For Zeile = 1 To 3
                Ya = Y_0 - (Ys / 75) * (Zeile * 25)
                Grafik.DrawLine(ScalPen, RandLinks, Ya, RandLinks + WidthMarks, Ya)
                Grafik.DrawString(Zeile * 25, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("XXX", ScalFont).Width, Ya - Grafik.MeasureString("X", ScalFont).Height / 2)
            Next Zeile
        ElseIf SkalMax = 100 Then
            For Zeile = 1 To 4
                Ya = Y_0 - (Ys / 100) * (Zeile * 25)
                Grafik.DrawLine(ScalPen, RandLinks, Ya, RandLinks + WidthMarks, Ya)
                Grafik.DrawString(Zeile * 25, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("XXX", ScalFont).Width, Ya - Grafik.MeasureString("X", ScalFont).Height / 2)
            Next Zeile
        ElseIf SkalMax = 150 Then
            For Zeile = 1 To 6
                Ya = Y_0 - (Ys / 150) * (Zeile * 25)
                Grafik.DrawLine(ScalPen, RandLinks, Ya, RandLinks + WidthMarks, Ya)
                Grafik.DrawString(Zeile * 25, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("XXX", ScalFont).Width, Ya - Grafik.MeasureString("X", ScalFont).Height / 2)
            Next Zeile
        ElseIf SkalMax = 250 Then
            For Zeile = 1 To 5
                Ya = Y_0 - (Ys / 250) * (Zeile * 50)
                Grafik.DrawLine(ScalPen, RandLinks, Ya, RandLinks + WidthMarks, Ya)
                Grafik.DrawString(Zeile * 50, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("XXX", ScalFont).Width, Ya - Grafik.MeasureString("X", ScalFont).Height / 2)
            Next Zeile
        ElseIf SkalMax = 500 Then
            For Zeile = 1 To 5
                Ya = Y_0 - (Ys / 500) * (Zeile * 100)
                Grafik.DrawLine(ScalPen, RandLinks, Ya, RandLinks + WidthMarks, Ya)
                Grafik.DrawString(Zeile * 100, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("XXXX", ScalFont).Width, Ya - Grafik.MeasureString("X", ScalFont).Height / 2)
            Next Zeile
        ElseIf SkalMax = 1000 Then
            For Zeile = 1 To 4
                Ya = Y_0 - (Ys / 1000) * (Zeile * 250)
                Grafik.DrawLine(ScalPen, RandLinks, Ya, RandLinks + WidthMarks, Ya)
                Grafik.DrawString(Zeile * 250, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("XXXX", ScalFont).Width, Ya - Grafik.MeasureString("X", ScalFont).Height / 2)
            Next Zeile
        ElseIf SkalMax = 1500 Then
            For Zeile = 1 To 3
                Ya = Y_0 - (Ys / 1500) * (Zeile * 500)
                Grafik.DrawLine(ScalPen, RandLinks, Ya, RandLinks + WidthMarks, Ya)
                Grafik.DrawString(Zeile * 500, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("XXXX", ScalFont).Width, Ya - Grafik.MeasureString("X", ScalFont).Height / 2)
            Next Zeile
        ElseIf SkalMax = 2000 Then
            For Zeile = 1 To 4
                Ya = Y_0 - (Ys / 2000) * (Zeile * 500)
                Grafik.DrawLine(ScalPen, RandLinks, Ya, RandLinks + WidthMarks, Ya)
                Grafik.DrawString(Zeile * 500, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("XXXX", ScalFont).Width, Ya - Grafik.MeasureString("X", ScalFont).Height / 2)
            Next Zeile
        ElseIf SkalMax = 3000 Then
            For Zeile = 1 To 6
                Ya = Y_0 - (Ys / 3000) * (Zeile * 500)
                Grafik.DrawLine(ScalPen, RandLinks, Ya, RandLinks + WidthMarks, Ya)
                Grafik.DrawString(Zeile * 500, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("XXXX", ScalFont).Width, Ya - Grafik.MeasureString("X", ScalFont).Height / 2)
            Next Zeile
        ElseIf SkalMax = 5000 Then
            For Zeile = 1 To 5
                Ya = Y_0 - (Ys / 5000) * (Zeile * 1000)
                Grafik.DrawLine(ScalPen, RandLinks, Ya, RandLinks + WidthMarks, Ya)
                Grafik.DrawString(Zeile * 1000, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("XXXX", ScalFont).Width, Ya - Grafik.MeasureString("X", ScalFont).Height / 2)
            Next Zeile
        ElseIf SkalMax = 7500 Then
            For Zeile = 1 To 3
                Ya = Y_0 - (Ys / 7500) * (Zeile * 2500)
                Grafik.DrawLine(ScalPen, RandLinks, Ya, RandLinks + WidthMarks, Ya)
                Grafik.DrawString(Zeile * 2500, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("XXXX", ScalFont).Width, Ya - Grafik.MeasureString("X", ScalFont).Height / 2)
            Next Zeile
        ElseIf SkalMax = 10000 Then
            For Zeile = 1 To 4
                Ya = Y_0 - (Ys / 10000) * (Zeile * 2500)
                Grafik.DrawLine(ScalPen, RandLinks, Ya, RandLinks + WidthMarks, Ya)
                Grafik.DrawString(Zeile * 2500, ScalFont, ScalBrush, RandLinks - Grafik.MeasureString("XXXX", ScalFont).Width, Ya - Grafik.MeasureString("X", ScalFont).Height / 2)
            Next Zeile
        End If
    End Sub

    ' Routine determine the number for the maximum of the scale, so that there are 4 or 5 scale marks to show
    Public Function Determine_ScaleMax(Maximum As Single) As Single
        Dim SkalMax As Single = 0

        ' Picks the first value of a fixed ladder (1, 2, 3, 5, 10, 15 … 7500, 10000) that is not
        ' below Maximum. Each range excludes its lower bound and includes its upper one, so 500
        ' gives 500 and 500.1 gives 1000.
        If Maximum > 0 And Maximum <= 1 Then
            SkalMax = 1
        ElseIf Maximum > 1 And Maximum <= 2 Then
            SkalMax = 2
        ElseIf Maximum > 2 And Maximum <= 3 Then
            SkalMax = 3
        ElseIf Maximum > 3 And Maximum <= 5 Then
            SkalMax = 5
        ElseIf Maximum > 5 And Maximum <= 10 Then
            SkalMax = 10
        ElseIf Maximum > 10 And Maximum <= 15 Then
            SkalMax = 15
        ElseIf Maximum > 15 And Maximum <= 20 Then
            SkalMax = 20
        ElseIf Maximum > 20 And Maximum <= 25 Then
            SkalMax = 25
        ElseIf Maximum > 25 And Maximum <= 30 Then
            SkalMax = 30
        ElseIf Maximum > 30 And Maximum <= 50 Then
            SkalMax = 50
        ElseIf Maximum > 50 And Maximum <= 75 Then
            SkalMax = 75
        ElseIf Maximum > 75 And Maximum <= 100 Then
            SkalMax = 100
        ElseIf Maximum > 100 And Maximum <= 150 Then
            SkalMax = 150
        ElseIf Maximum > 150 And Maximum <= 250 Then
            SkalMax = 250
        ElseIf Maximum > 250 And Maximum <= 500 Then
            SkalMax = 500
        ElseIf Maximum > 500 And Maximum <= 1000 Then
            SkalMax = 1000
        ElseIf Maximum > 1000 And Maximum <= 1500 Then
            SkalMax = 1500
        ElseIf Maximum > 1500 And Maximum <= 2000 Then
            SkalMax = 2000
        ElseIf Maximum > 2000 And Maximum <= 3000 Then
            SkalMax = 3000
        ElseIf Maximum > 3000 And Maximum <= 5000 Then
            SkalMax = 5000
        ElseIf Maximum > 5000 And Maximum <= 7500 Then
            SkalMax = 7500
        ElseIf Maximum > 7500 And Maximum <= 10000 Then
            SkalMax = 10000
        Else
            ' Zero, negative values and anything above 10000 are returned unchanged, and
            ' Zeichne_YSkalaDiagramm then finds no matching branch for them.
            SkalMax = Maximum
        End If

        Determine_ScaleMax = SkalMax

    End Function

End Module
