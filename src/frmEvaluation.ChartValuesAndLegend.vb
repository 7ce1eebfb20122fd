' Turns a mouse position over the evaluation chart picture box back into the value and category
' under the cursor, and fills the legend grid for the selected distribution. GetValue_FromPosition
' branches on EvalName. For "Overview" it rebuilds the monthly bar layout itself. For "Expenses"
' and "Development" it picks the Sum_* arrays that match the checked rdbDistr radio button and
' passes them to GetValue_FromPosition_ExpChart or GetValue_FromPosition_DevChart. Every hit test
' uses the same geometry: horizontal margins of 10% of the width, vertical sizes scaled by MinSize
' (the smaller side of the box), and an amount of -1 marking a missing or failed value.
' ShowLegendEvaluation and Show_Legend bind a DataTable of spacer rows and data rows to the grid
' and colour each swatch cell.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

Partial Public Class frmEvaluation
    Inherits System.Windows.Forms.Form

    'Variables for current evaluation
    'Variables for additional information

    Public Function GetValue_FromPosition(Position As Point, PicBox As PictureBox, ByRef CategName As String) As String
        ' Returns an empty string when no bar or point lies under Position. CategName is ByRef and
        ' is written only on a hit, so callers keep whatever value they passed in when nothing is
        ' hit.
        Dim ValueText As String
        Dim NumMonths As Integer = 0
        Dim i, j As Integer
        Dim BarWidth, MinSize, PicWidth As Single
        Dim CurMonth, CurYear As Integer
        Dim PosX As Single
        Dim MaxValue As Double = 0
        Dim Idx As Integer = -1

        ValueText = ""
        PicWidth = PicBox.Width
        ' MinSize is the smaller of width and height, and every vertical extent below is a
        ' fraction of it, so bars keep their proportions when the box is wider than it is tall.
        If PicBox.Width > PicBox.Height Then
            MinSize = PicBox.Height
        Else
            MinSize = PicWidth
        End If

        If EvalName = "Overview" Then
            If StartDate.Year = EndDate.Year Then
                NumMonths = EndDate.Month - StartDate.Month + 1
            Else
                ' Counts the months across a year change. A start month of 11 and an end month of
                ' 2 in the following year gives 12-11+1 + 0*12 + 2 = 4 months.
                NumMonths = 12 - StartDate.Month + 1 + (EndDate.Year - StartDate.Year - 1) * 12 + EndDate.Month
            End If

            Dim FixValue, VarValue As Double
            Dim ScaleMax As Single

            ' Column 0 of these monthly tables is the month, column 1 the year and column 2 the
            ' amount. A -1 entry cannot raise MaxValue above 0, so missing months do not affect
            ' the scale.
            If TableMonthlyDistrInc.Rows.Count > 0 Then
                For i = 0 To TableMonthlyDistrInc.Rows.Count - 1
                    MaxValue = Math.Max(MaxValue, CDbl(TableMonthlyDistrInc.Rows(i)(2)))
                Next
            End If

            ' Fixed and variable expenses are drawn as one stacked bar, so MaxValue must also
            ' cover their sum for the same month and year. The partner row is added only when its
            ' amount is not -1.
            If TableMonthlyDistrExpFix.Rows.Count > 0 Then
                For i = 0 To TableMonthlyDistrExpFix.Rows.Count - 1
                    MaxValue = Math.Max(MaxValue, CDbl(TableMonthlyDistrExpFix.Rows(i)(2)))
                    If TableMonthlyDistrExpVar.Rows.Count > 0 Then
                        Idx = -1
                        For j = 0 To TableMonthlyDistrExpVar.Rows.Count - 1
                            If (TableMonthlyDistrExpFix.Rows(i)(0) = TableMonthlyDistrExpVar.Rows(j)(0)) And (TableMonthlyDistrExpFix.Rows(i)(1) = TableMonthlyDistrExpVar.Rows(j)(1)) Then
                                If TableMonthlyDistrExpVar.Rows(j)(2) <> -1 Then Idx = j
                                ' Stops at the first row with the same month and year whether or
                                ' not its value is -1, so a -1 partner leaves Idx at -1 and no sum
                                ' is formed.
                                Exit For
                            End If
                        Next
                        If Idx > -1 Then MaxValue = Math.Max(MaxValue, CDbl(TableMonthlyDistrExpFix.Rows(i)(2) + TableMonthlyDistrExpVar.Rows(Idx)(2)))
                    End If
                Next
            End If

            ' The mirror loop starts from the variable table so that months found only there still
            ' count toward MaxValue. Pairs that are checked twice do no harm because only the
            ' maximum is kept.
            If TableMonthlyDistrExpVar.Rows.Count > 0 Then
                For i = 0 To TableMonthlyDistrExpVar.Rows.Count - 1
                    MaxValue = Math.Max(MaxValue, CDbl(TableMonthlyDistrExpVar.Rows(i)(2)))
                    If TableMonthlyDistrExpFix.Rows.Count > 0 Then
                        Idx = -1
                        For j = 0 To TableMonthlyDistrExpFix.Rows.Count - 1
                            If (TableMonthlyDistrExpVar.Rows(i)(0) = TableMonthlyDistrExpFix.Rows(j)(0)) And (TableMonthlyDistrExpVar.Rows(i)(1) = TableMonthlyDistrExpFix.Rows(j)(1)) Then
                                If TableMonthlyDistrExpFix.Rows(j)(2) <> -1 Then Idx = j
                                Exit For
                            End If
                        Next
                        If Idx > -1 Then MaxValue = Math.Max(MaxValue, CDbl(TableMonthlyDistrExpVar.Rows(i)(2) + TableMonthlyDistrExpFix.Rows(Idx)(2)))
                    End If
                Next
            End If

            ' ScaleMax is the amount that maps to a bar height of 0.7*MinSize. Every Y test below
            ' divides by it.
            ScaleMax = mdlMiscFunctions.Determine_ScaleMax(CSng(MaxValue))
            ' Each month takes three bar widths of the inner 80%: income, the expense stack, and a
            ' gap. With width 600 and 4 months, BarWidth is 480/4/3 = 40, and PosX starts at 60+20
            ' = 80.
            BarWidth = CSng(PicWidth * 0.8 / NumMonths / 3.0)
            PosX = CSng(PicWidth * 0.1 + BarWidth / 2)
            CurMonth = StartDate.Month
            CurYear = StartDate.Year

            For i = 0 To NumMonths - 1
                ' The month rolls over to January of the next year before the lookups, so CurMonth
                ' and CurYear match the month and year columns of the tables.
                If CurMonth = 13 Then
                    CurMonth = 1
                    CurYear += 1
                End If

                If TableMonthlyDistrInc.Rows.Count > 0 Then
                    For j = 0 To TableMonthlyDistrInc.Rows.Count - 1
                        ' Income occupies the first slot of the month, from PosX to PosX+BarWidth.
                        ' The bar grows upward from the baseline at Height - 0.1*MinSize.
                        If (TableMonthlyDistrInc.Rows(j)(0) = CurMonth) And (TableMonthlyDistrInc.Rows(j)(1) = CurYear) Then
                            If TableMonthlyDistrInc.Rows(j)(2) <> -1 Then
                                If Position.X >= PosX And Position.X <= PosX + BarWidth Then
                                    If (Position.Y <= PicBox.Height - MinSize * 0.1) And (Position.Y >= PicBox.Height - MinSize * 0.1 - TableMonthlyDistrInc.Rows(j)(2) / ScaleMax * MinSize * 0.7) Then
                                        ValueText = Format(TableMonthlyDistrInc.Rows(j)(2), "0.00") & " " & mdlDataInOut.MainOptions.DefCurr.Name
                                        CategName = "Income"
                                    End If
                                End If
                            End If
                            ' Only the first income row for this month and year is used, even when
                            ' its amount is -1.
                            Exit For
                        End If
                    Next
                End If

                ' A missing or -1 fixed or variable amount counts as 0, so the stack can still be
                ' measured and the other part can still be hit.
                FixValue = 0
                If TableMonthlyDistrExpFix.Rows.Count > 0 Then
                    For j = 0 To TableMonthlyDistrExpFix.Rows.Count - 1
                        If (TableMonthlyDistrExpFix.Rows(j)(0) = CurMonth) And (TableMonthlyDistrExpFix.Rows(j)(1) = CurYear) Then
                            If TableMonthlyDistrExpFix.Rows(j)(2) > -1 Then FixValue = CDbl(TableMonthlyDistrExpFix.Rows(j)(2))
                            Exit For
                        End If
                    Next
                End If

                VarValue = 0
                If TableMonthlyDistrExpVar.Rows.Count > 0 Then
                    For j = 0 To TableMonthlyDistrExpVar.Rows.Count - 1
                        If (TableMonthlyDistrExpVar.Rows(j)(0) = CurMonth) And (TableMonthlyDistrExpVar.Rows(j)(1) = CurYear) Then
                            If TableMonthlyDistrExpVar.Rows(j)(2) > -1 Then VarValue = CDbl(TableMonthlyDistrExpVar.Rows(j)(2))
                            Exit For
                        End If
                    Next
                End If

                ' The expense stack sits in the second slot. Its X range shares the boundary
                ' PosX+BarWidth with the income slot, and because this test runs later it wins on
                ' that pixel.
                If Position.X >= PosX + BarWidth And Position.X <= PosX + 2 * BarWidth Then
                    ' Fixed expenses form the lower segment and variable expenses sit on top. With
                    ' Height 400, MinSize 400, ScaleMax 1000, Fix 500 and Var 250, the baseline is
                    ' 360, the fixed top is 360-140 = 220 and the variable top is 360-210 = 150. Y
                    ' = 200 therefore reports the variable amount.
                    If Position.Y <= PicBox.Height - MinSize * 0.1 And Position.Y >= CSng(PicBox.Height - MinSize * 0.1 - FixValue / ScaleMax * MinSize * 0.7) Then
                        ValueText = Format(FixValue, "0.00") & " " & mdlDataInOut.MainOptions.DefCurr.Name
                        CategName = "Fixed Expenses"
                    ElseIf Position.Y <= CSng(PicBox.Height - MinSize * 0.1 - FixValue / ScaleMax * MinSize * 0.7) And Position.Y >= CSng(PicBox.Height - MinSize * 0.1 - (FixValue + VarValue) / ScaleMax * MinSize * 0.7) Then
                        ValueText = Format(VarValue, "0.00") & " " & mdlDataInOut.MainOptions.DefCurr.Name
                        CategName = "Variable Expenses"
                    End If
                End If

                CurMonth += 1
                ' The next month starts three bar widths further on: 80 to 200 in the example
                ' above.
                PosX += 3 * BarWidth
            Next
        ElseIf EvalName = "Expenses" Then
            ' ExpChartType is passed on as IsPieChart. True selects the pie hit test and False the
            ' bar hit test.
            If rdbDistrIncome.Checked Then
                ValueText = GetValue_FromPosition_ExpChart(Position, PicBox, CategName, Sum_NameInc, Sum_AmountInc, mdlDataInOut.GraphicOptions.ExpChartType)
            ElseIf rdbDistrExpFix.Checked Then
                ValueText = GetValue_FromPosition_ExpChart(Position, PicBox, CategName, Sum_NameExpFix, Sum_AmountExpFix, mdlDataInOut.GraphicOptions.ExpChartType)
            ElseIf rdbDistrExpVar.Checked Then
                ValueText = GetValue_FromPosition_ExpChart(Position, PicBox, CategName, Sum_NameExpVar, Sum_AmountExpVar, mdlDataInOut.GraphicOptions.ExpChartType)
            ElseIf rdbDistrExpAll.Checked Then
                ValueText = GetValue_FromPosition_ExpChart(Position, PicBox, CategName, Sum_NameExpAll, Sum_AmountExpAll, mdlDataInOut.GraphicOptions.ExpChartType)
            End If
        ElseIf EvalName = "Development" Then
            If rdbDistrIncome.Checked Then
                ' The development hit test returns Object, so it is turned into a string here.
                ValueText = CStr(GetValue_FromPosition_DevChart(Position, PicBox, CategName, TableDevelopmentInc, Sum_NameInc, Sum_ShowInc))
            ElseIf rdbDistrExpFix.Checked Then
                ValueText = CStr(GetValue_FromPosition_DevChart(Position, PicBox, CategName, TableDevelopmentExpFix, Sum_NameExpFix, Sum_ShowExpFix))
            ElseIf rdbDistrExpVar.Checked Then
                ValueText = CStr(GetValue_FromPosition_DevChart(Position, PicBox, CategName, TableDevelopmentExpVar, Sum_NameExpVar, Sum_ShowExpVar))
            ElseIf rdbDistrExpAll.Checked Then
                ValueText = CStr(GetValue_FromPosition_DevChart(Position, PicBox, CategName, TableDevelopmentExpAll, Sum_NameExpAll, Sum_ShowExpAll))
            End If
        Else
            ' Any other EvalName shows no value.
            ValueText = ""
        End If

        Return ValueText
    End Function

    ''' <summary>
    ''' SumExpName and SumExpAmount are parallel arrays indexed by category. Returns the name and
    ''' formatted amount of the hit slice or bar, or an empty string.
    ''' </summary>
    Public Function GetValue_FromPosition_ExpChart(Position As Point, PicBox As PictureBox, ByRef CategName As String, SumExpName() As String, SumExpAmount() As Double, IsPieChart As Boolean) As String
        Dim ValueText As String = ""
        Dim MinSize As Single
        Dim PicWidth As Single = PicBox.Width
        If PicBox.Width > PicBox.Height Then
            MinSize = PicBox.Height
        Else
            MinSize = PicWidth
        End If

        Dim Total As Double
        Dim i As Integer
        ' Once any amount is -1, Total becomes -1 and stays there because the guard then always
        ' fails. Amounts 100, -1 and 50 give 100, then -1, then -1.
        For i = 0 To UBound(SumExpName, 1)
            If SumExpAmount(i) > -1 And Total > -1 Then
                Total += SumExpAmount(i)
            Else
                Total = -1
            End If
        Next

        Dim DX, DY, Dist, Angle, StartAngle, EndAngle As Single
        Dim BarX, BarY As Single
        Dim MaxAmount As Double

        If IsPieChart Then
            ' The pie centre is the horizontal middle of the box, MinSize/2 above its bottom edge.
            ' Only points within PicWidth/4 of that centre count as inside the pie.
            DX = Position.X - PicWidth / 2
            DY = Position.Y - CSng(PicBox.Height - MinSize / 2)
            Dist = CSng(Math.Sqrt(DX * DX + DY * DY))
            If Dist <= PicWidth / 4 Then
                ' Converts the offset into an angle from 0 to 360 degrees, measured clockwise on
                ' screen from the direction to the right of the centre, because screen Y grows
                ' downward. Below-right gives 0–90, below-left 90–180, above-left 180–270 and
                ' above-right 270–360.
                If DX >= 0 And DY >= 0 Then
                    Angle = CSng(Math.Asin(DY / Dist) * 180 / Math.PI)
                ElseIf DX < 0 And DY >= 0 Then
                    Angle = CSng(180 - Math.Asin(DY / Dist) * 180 / Math.PI)
                ElseIf DX < 0 And DY < 0 Then
                    Angle = CSng(180 - Math.Asin(DY / Dist) * 180 / Math.PI)
                ElseIf DX >= 0 And DY < 0 Then
                    Angle = CSng(360 + Math.Asin(DY / Dist) * 180 / Math.PI)
                End If

                ' Slices are located only when every amount is valid and the total is positive.
                ' Otherwise nothing in the pie reports a value.
                If Total > -1 Then
                    If Total > 0 Then
                        StartAngle = 0
                        For i = 0 To UBound(SumExpName, 1)
                            ' Each slice spans its share of 360 degrees after the previous one.
                            ' With Total 200 and amounts 50 and 150, the slices cover 0–90 and
                            ' 90–360, so an angle of 100 reports the second category.
                            EndAngle = CSng(StartAngle + SumExpAmount(i) / Total * 360)
                            If Angle >= StartAngle And Angle <= EndAngle Then
                                ValueText = SumExpName(i) & " " & Format(SumExpAmount(i), "0.00") & " " & mdlDataInOut.MainOptions.DefCurr.Name
                                CategName = SumExpName(i)
                                Exit For
                            End If
                            StartAngle = EndAngle
                        Next
                    End If
                End If
            Else
                ValueText = ""
            End If
        Else
            Dim BarWidth As Single
            For i = 0 To UBound(SumExpName, 1)
                MaxAmount = Math.Max(MaxAmount, SumExpAmount(i))
            Next
            ' n bars each take 1.5 bar widths, plus a trailing half width, inside 80% of the
            ' width. With width 600 and 3 bars this is 480/5 = 96, and bar i starts at
            ' 60+48+144*i.
            BarWidth = CSng(PicWidth * 0.8 / (1.5 * (UBound(SumExpName, 1) + 1) + 0.5))
            For i = 0 To UBound(SumExpName, 1)
                BarX = CSng(0.1 * PicWidth + 0.5 * BarWidth + i * 1.5 * BarWidth)
                ' Bar heights are scaled to the largest amount, which reaches 0.8*MinSize above
                ' the baseline at Height - 0.1*MinSize.
                BarY = CSng(PicBox.Height - MinSize * 0.1 - SumExpAmount(i) / MaxAmount * MinSize * 0.8)
                ' Bars with amount -1 cannot be hit. The first bar whose rectangle contains
                ' Position ends the search.
                If SumExpAmount(i) > -1 Then
                    If Position.X >= BarX And Position.X <= BarX + BarWidth Then
                        If Position.Y >= BarY And Position.Y <= BarY + CSng(SumExpAmount(i) / MaxAmount * MinSize * 0.8) Then
                            ValueText = SumExpName(i) & " " & Format(SumExpAmount(i), "0.00") & " " & mdlDataInOut.MainOptions.DefCurr.Name
                            CategName = SumExpName(i)
                            Exit For
                        End If
                    End If
                End If
            Next
        End If

        Return ValueText
    End Function

    ''' <summary>
    ''' TableDevelopment(i) holds the time series for category i, with the value in column 1.
    ''' SumExpShow(i) decides whether that series is considered. Returns the text of the hit point,
    ''' or an empty string.
    ''' </summary>
    Public Function GetValue_FromPosition_DevChart(Position As Point, PicBox As PictureBox, ByRef CategName As String, TableDevelopment() As DataTable, SumExpName() As String, SumExpShow() As Boolean) As Object
        Dim ValueText As Object
        Dim MinSize, PicWidth As Single
        Dim AnyShown As Boolean = False
        Dim NumMonths As Integer = 0
        Dim NumWeeks As Integer = 0
        Dim NumDays As Integer = 0
        Dim MaxValue As Single = 0
        Dim i, j As Integer
        Dim PosX, PosY As Single
        Dim StepX As Single = 0
        Dim ScaleMax As Single = 0

        ValueText = ""
        PicWidth = PicBox.Width
        If PicBox.Width > PicBox.Height Then
            MinSize = PicBox.Height
        Else
            MinSize = PicWidth
        End If

        ' Nothing is tested unless the name and table arrays exist and at least one series is
        ' marked as shown.
        If Not IsNothing(SumExpName) And Not IsNothing(TableDevelopment) Then
            If Not IsNothing(SumExpShow) Then
                If Not UBound(SumExpShow, 1) < 0 Then
                    For i = 0 To UBound(SumExpShow, 1)
                        If SumExpShow(i) Then
                            AnyShown = True
                            Exit For
                        End If
                    Next
                End If
            End If

            If AnyShown Then
                ' Fills NumMonths, NumWeeks and NumDays ByRef for the selected period. These
                ' counts choose the x spacing below.
                mdlCalculation.Determine_NumMonth_NumWeeks_NumDays(StartDate, EndDate, NumMonths, NumWeeks, NumDays)

                For i = 0 To UBound(SumExpName, 1)
                    If SumExpShow(i) And TableDevelopment(i).Rows.Count > 0 Then
                        For j = 0 To TableDevelopment(i).Rows.Count - 1
                            ' The scale covers only the shown series. Values are rounded through
                            ' CLng before being compared.
                            MaxValue = Math.Max(MaxValue, CSng(CLng(TableDevelopment(i).Rows(j)(1))))
                        Next
                    End If
                Next

                ScaleMax = mdlMiscFunctions.Determine_ScaleMax(MaxValue)
                PosX = CSng(PicWidth * 0.1)
                ' Points are spaced daily for periods of up to 36 days, weekly when there are up
                ' to 14 weeks, and monthly otherwise. The 80% width is divided into count minus
                ' one intervals. For 31 days at width 600, StepX is 480/30 = 16.
                If NumDays > 1 And NumDays <= 36 Then
                    StepX = CSng(PicWidth * 0.8) / (NumDays - 1)
                ElseIf NumDays > 36 And NumWeeks <= 14 Then
                    StepX = CSng(PicWidth * 0.8) / (NumWeeks - 1)
                Else
                    StepX = CSng(PicWidth * 0.8) / (NumMonths - 1)
                End If

                For i = 0 To UBound(SumExpName, 1)
                    If SumExpShow(i) And TableDevelopment(i).Rows.Count > 0 Then
                        ' Every series restarts at the left margin, so its j-th row sits at the
                        ' same x as the j-th row of the other series.
                        PosX = CSng(PicWidth * 0.1)
                        For j = 0 To TableDevelopment(i).Rows.Count - 1
                            If TableDevelopment(i).Rows(j)(1) > -1 Then
                                PosY = CSng(CSng(picEval.Height - MinSize * 0.1) - TableDevelopment(i).Rows(j)(1) / ScaleMax * MinSize * 0.8)
                                ' The hit box is a square of ±0.6% of the width around the point,
                                ' so ±3.6 px at width 600. Exit For leaves only the row loop, so a
                                ' later shown series hit at the same spot replaces the text.
                                If Position.X >= PosX - CSng(PicWidth * 0.006) And Position.X <= PosX + CSng(PicWidth * 0.006) And Position.Y >= PosY - CSng(PicWidth * 0.006) And Position.Y <= PosY + CSng(PicWidth * 0.006) Then
                                    ValueText = SumExpName(i) & " " & Format(CSng(TableDevelopment(i).Rows(j)(1)), "0.00") & " " & mdlDataInOut.MainOptions.DefCurr.Name
                                    CategName = SumExpName(i)
                                    Exit For
                                End If
                            End If
                            ' X advances even for -1 rows, which keeps later points aligned with
                            ' their dates.
                            PosX += StepX
                        Next
                    End If
                Next
            End If
        End If

        Return ValueText
    End Function

    ''' <summary>
    ''' Shows the legend for the distribution chosen by the radio buttons. When none is checked, the
    ''' grid is left as it is.
    ''' </summary>
    Public Sub ShowLegendEvaluation()
        If rdbDistrIncome.Checked Then
            Show_Legend(Sum_NameInc, Sum_AmountInc, Sum_ShowInc, dgvDistribution)
        ElseIf rdbDistrExpFix.Checked Then
            Show_Legend(Sum_NameExpFix, Sum_AmountExpFix, Sum_ShowExpFix, dgvDistribution)
        ElseIf rdbDistrExpVar.Checked Then
            Show_Legend(Sum_NameExpVar, Sum_AmountExpVar, Sum_ShowExpVar, dgvDistribution)
        ElseIf rdbDistrExpAll.Checked Then
            Show_Legend(Sum_NameExpAll, Sum_AmountExpAll, Sum_ShowExpAll, dgvDistribution)
        End If
    End Sub

    ''' <summary>
    ''' Builds the legend rows from the parallel arrays and binds them to GridView. The code below
    ''' addresses columns by index (spacer, swatch, name, total, share), so the localized header
    ''' names can change but the order must stay the same.
    ''' </summary>
    Public Sub Show_Legend(SumExpName() As String, SumExpAmount() As Double, ByRef SumExpShow() As Boolean, ByRef GridView As DataGridView)
        Dim LegendTable As New DataTable
        Dim NewRow As DataRow = Nothing
        Dim SpacerRow As DataRow = Nothing
        Dim i, ColorIdx As Integer
        Dim Total As Double = 0

        Select Case mdlDataInOut.MainOptions.Language
            Case "Deutsch"
                LegendTable.Columns.Add("SpacerLeft")
                LegendTable.Columns.Add("Farbe")
                LegendTable.Columns.Add("Kategorie")
                LegendTable.Columns.Add("Summe")
                LegendTable.Columns.Add("Anteil")
            Case "English"
                LegendTable.Columns.Add("SpacerLeft")
                LegendTable.Columns.Add("Color")
                LegendTable.Columns.Add("Category")
                LegendTable.Columns.Add("Total")
                LegendTable.Columns.Add("Share")
            Case "Espanol"
                LegendTable.Columns.Add("SpacerLeft")
                LegendTable.Columns.Add("Color")
                LegendTable.Columns.Add("Categoría")
                LegendTable.Columns.Add("Total")
                LegendTable.Columns.Add("Compartir")
            Case Else
                LegendTable.Columns.Add("SpacerLeft")
                LegendTable.Columns.Add("Color")
                LegendTable.Columns.Add("Category")
                LegendTable.Columns.Add("Total")
                LegendTable.Columns.Add("Share")
        End Select

        ' In the Development view the swatch column becomes a Boolean check box that reflects
        ' SumExpShow. It is the only column made editable further down.
        If EvalName = "Development" Then LegendTable.Columns(1).DataType = GetType(Boolean)

        If Not IsNothing(SumExpName) And Not IsNothing(SumExpAmount) Then
            ' If the three arrays differ in length, no rows are added and only the empty columns
            ' are bound.
            If UBound(SumExpName, 1) = UBound(SumExpAmount, 1) And UBound(SumExpName, 1) = UBound(SumExpShow, 1) Then
                For i = 0 To UBound(SumExpName, 1)
                    If SumExpAmount(i) > -1 And Total > -1 Then
                        Total += SumExpAmount(i)
                    Else
                        Total = -1
                    End If
                Next

                ' A spacer row comes before the first category and after every category, so data
                ' rows always sit at odd indices. The colouring loop depends on this. Three
                ' categories give 7 rows, with data at rows 1, 3 and 5.
                SpacerRow = LegendTable.NewRow()
                LegendTable.Rows.Add(SpacerRow)

                For i = 0 To UBound(SumExpName, 1)
                    NewRow = LegendTable.NewRow()
                    NewRow(0) = ""
                    If EvalName = "Development" Then
                        NewRow(1) = SumExpShow(i)
                    Else
                        NewRow(1) = ""
                    End If
                    NewRow(2) = SumExpName(i)
                    ' An amount of -1 is shown as a localized error word instead of a currency
                    ' value.
                    If SumExpAmount(i) > -1 Then
                        NewRow(3) = Format(SumExpAmount(i), "0.00") & " " & mdlDataInOut.MainOptions.DefCurr.Name
                    Else
                        Select Case mdlDataInOut.MainOptions.Language
                            Case "Deutsch"
                                NewRow(3) = "Fehler"
                            Case "English"
                                NewRow(3) = "Error"
                            Case "Espanol"
                                NewRow(3) = "Error"
                            Case Else
                                NewRow(3) = "Error"
                        End Select
                    End If
                    ' A share needs both its own amount and a valid total. A single -1 anywhere
                    ' therefore turns every share into the error word.
                    If SumExpAmount(i) > -1 And Total > -1 Then
                        NewRow(4) = Format(SumExpAmount(i) / Total * 100, "0.0") & " %"
                    Else
                        Select Case mdlDataInOut.MainOptions.Language
                            Case "Deutsch"
                                NewRow(4) = "Fehler"
                            Case "English"
                                NewRow(4) = "Error"
                            Case "Espanol"
                                NewRow(4) = "Error"
                            Case Else
                                NewRow(4) = "Error"
                        End Select
                    End If
                    LegendTable.Rows.Add(NewRow)
                    SpacerRow = LegendTable.NewRow()
                    LegendTable.Rows.Add(SpacerRow)
                Next
            End If
        End If

        ' Clearing DataSource before binding makes the grid regenerate its columns from the new
        ' table, which the index-based column settings below expect.
        GridView.DataSource = Nothing
        GridView.DataSource = LegendTable
        GridView.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridView.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        GridView.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
        GridView.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
        GridView.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable
        GridView.Columns(3).SortMode = DataGridViewColumnSortMode.NotSortable
        GridView.Columns(4).SortMode = DataGridViewColumnSortMode.NotSortable

        If EvalName = "Expenses" Then
            GridView.Columns(0).ReadOnly = True
            GridView.Columns(1).ReadOnly = True
            GridView.Columns(2).ReadOnly = True
            GridView.Columns(3).ReadOnly = True
            GridView.Columns(4).ReadOnly = True
            ' With the bar chart (ExpChartType False) the total column is hidden and the category
            ' column is widened. The pie layout shows both columns.
            If Not mdlDataInOut.GraphicOptions.ExpChartType Then
                GridView.Columns(0).Width = 5
                GridView.Columns(1).Width = 25
                GridView.Columns(2).Width = 149
                GridView.Columns(3).Width = 90
                GridView.Columns(4).Width = 50
                GridView.Columns(3).Visible = False
            Else
                GridView.Columns(0).Width = 5
                GridView.Columns(1).Width = 25
                GridView.Columns(2).Width = 64
                GridView.Columns(3).Width = 85
                GridView.Columns(4).Width = 50
            End If
        ElseIf EvalName = "Development" Then
            GridView.Columns(0).ReadOnly = True
            GridView.Columns(1).ReadOnly = False
            GridView.Columns(2).ReadOnly = True
            GridView.Columns(3).ReadOnly = True
            GridView.Columns(4).ReadOnly = True
            GridView.Columns(0).Width = 5
            GridView.Columns(1).Width = 25
            GridView.Columns(2).Width = 110
            GridView.Columns(3).Width = 85
            GridView.Columns(4).Width = 50
            ' Development hides the share column, leaving swatch, name and total.
            GridView.Columns(4).Visible = False
            GridView.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        End If

        If GridView.RowCount > 0 Then
            ColorIdx = 0
            For i = 0 To GridView.RowCount - 1
                ' Odd rows are category rows and get the next palette colour in their swatch cell.
                ' Even rows are spacers shrunk to 2 px. The index wraps after the last palette
                ' entry: a palette with UBound 3 gives the colours 0, 1, 2, 3, 0, and so on.
                If i Mod 2 <> 0 Then
                    If EvalName = "Expenses" Then
                        GridView(1, i).Style.BackColor = mdlDataInOut.GraphicOptions.ExpDistrColors(ColorIdx)
                        If Not ColorIdx < UBound(mdlDataInOut.GraphicOptions.ExpDistrColors, 1) Then
                            ColorIdx = 0
                        Else
                            ColorIdx += 1
                        End If
                    ElseIf EvalName = "Development" Then
                        GridView(1, i).Style.BackColor = mdlDataInOut.GraphicOptions.DevDistrColors(ColorIdx)
                        If Not ColorIdx < UBound(mdlDataInOut.GraphicOptions.DevDistrColors, 1) Then
                            ColorIdx = 0
                        Else
                            ColorIdx += 1
                        End If
                    End If
                Else
                    GridView.Rows(i).Height = 2
                End If
            Next
        End If

        ' Clears the selection after binding so that no legend row appears selected over its
        ' swatch colour.
        If GridView.RowCount > 0 Then
            For i = 0 To GridView.RowCount - 1
                GridView.Rows(i).Selected = False
            Next
        End If

        ' Acts on dgvDistribution directly, whatever grid was passed in as GridView.
        dgvDistribution.ContextMenuStrip = Nothing
    End Sub
End Class
