' Draws three charts onto a caller-supplied Graphics: a monthly overview and two views of how
' expenses are split. The overview pairs an income bar with a stacked fixed-plus-variable expense
' bar for each month from StartDate to EndDate, using three monthly distribution tables. The pie
' chart and the column chart both take parallel name and amount arrays, but they only use the
' names array for its upper bound. Each routine lays shapes out as fractions of the picture size,
' draws an optional gray shadow before the coloured shape so the shape covers it, and frees every
' brush, pen and font it created through DisposeAll on each exit path.
Partial Public Class frmEvaluation
    Inherits System.Windows.Forms.Form

#Region "Properties"
    ' ##########################################################################################################################
    ' Properties
    ' ##########################################################################################################################

#End Region

#Region "Subs results table"
    ' ##########################################################################################################################
    ' Subs results table
    ' ##########################################################################################################################

#Region "Diagram: Overview (long-term)"
    ''' <summary>
    ''' Reads rows from TableMonthlyDistrInc, TableMonthlyDistrExpFix and TableMonthlyDistrExpVar,
    ''' matching them by month and year, and scales every bar against the largest monthly amount.
    ''' Vertical positions are measured up from a baseline at picEval.Height minus 10% of the
    ''' reference height.
    ''' </summary>
    Private Sub Draw_Overview_Long(ByRef Graphic As Graphics, ByVal Shadow As Boolean)
        Dim Scale As Single, Pic_HeightRef As Single, Pic_WidthRef As Single, MonthCount As Integer, MonthNames(11) As String, Col(2) As String
        Dim BarWidth As Single, ShadowWidth As Single, ExpRow As Integer, ExpRow2 As Integer, BarXpos As Single, IncMon As Integer, IncYea As Integer
        Dim MaxAmo As Single = 0, BindExpIndex As Integer = -1, ExpFOMaxAmo As Single, ExpVAMaxAmo As Single
        Dim Pen As Pen = New Pen(Color.DarkGray), BlackBrush As SolidBrush = New SolidBrush(Color.Black)
        Dim ColIncome As SolidBrush = New SolidBrush(GraphicOptions.OvervColumnCol_1)
        Dim ColExpFixed As SolidBrush = New SolidBrush(GraphicOptions.OvervColumnCol_2)
        Dim ColExpVariable As SolidBrush = New SolidBrush(GraphicOptions.OvervColumnCol_3)
        Dim ColShadow As SolidBrush = New SolidBrush(Color.Gray)
        Dim ActFont As Font

        Pic_WidthRef = picEval.Width
        ' The reference height is the smaller of width and height. For example, 800x500 gives 500
        ' and 400x600 gives 400, so the layout stays inside a square whose side is the shorter
        ' dimension.
        If picEval.Width > picEval.Height Then Pic_HeightRef = picEval.Height Else Pic_HeightRef = Pic_WidthRef
        ' Leaves before ActFont is created, so only the brushes and the pen need disposing here.
        If Pic_HeightRef = 0 Or Pic_WidthRef = 0 Then DisposeAll(Pen, BlackBrush, ColIncome, ColExpFixed, ColExpVariable, ColShadow) : Exit Sub
        ' The font size follows the reference height, so text grows and shrinks with the picture.
        ActFont = New Font("Microsoft Sans Serif", Pic_HeightRef * 0.02)

        ' Determine the number of months and the month name indicators
        ' #############################################################
        If StartDate.Year = EndDate.Year Then
            ' Same year: March to June gives 6 - 3 + 1 = 4 months.
            MonthCount = EndDate.Month - StartDate.Month + 1
        Else
            ' Months left in the start year, plus 12 for each full year in between, plus the
            ' months of the end year. For example, November to the following February gives 2 + 0
            ' + 2 = 4.
            MonthCount = 12 - StartDate.Month + 1 + (EndDate.Year - StartDate.Year - 1) * 12 + EndDate.Month
        End If
        ' MonthNames is later indexed by calendar month minus one, so entry 0 must be the January
        ' label.
        Determine_MonthIndicators(MonthNames, MonthCount)

        ' Determine the column headline indicators
        ' ########################################
        Select Case MainOptions.Language
            Case "Deutsch"
                Col(0) = "Einnahmen"
                Col(1) = "Fixe Ausg."
                Col(2) = "Var. Ausg."
            Case "English"
                Col(0) = "Income"
                Col(1) = "Fixed Exp."
                Col(2) = "Var. Exp."
            Case "Espanol"
                Col(0) = "Ingresos"
                Col(1) = "Gast. fijos"
                Col(2) = "Gast. var."
            ' Any other language setting falls back to the English labels.
            Case Else
                Col(0) = "Income"
                Col(1) = "Fixed Exp."
                Col(2) = "Var. Exp."
        End Select

        ' Draw the table framework, i.e. all frames, color indicators and the text
        ' #########################################################################
        Pen.Width = Pic_HeightRef * 0.0025
        ' Legend box spanning 80% of the width. It holds three colour swatches at 16%, 41% and 66%
        ' of the width, each followed by its label.
        Graphic.DrawRectangle(Pen, 0.1F * Pic_WidthRef, 0.05F * Pic_HeightRef, 0.8F * Pic_WidthRef, 0.1F * Pic_HeightRef)
        Graphic.FillRectangle(ColIncome, 0.16F * Pic_WidthRef, 0.08F * Pic_HeightRef, 0.1F * Pic_WidthRef, 0.04F * Pic_HeightRef)
        ' Offsets the text by half the height of "X" so it sits vertically centred on the 4%-tall
        ' swatch.
        Graphic.DrawString(Col(0), ActFont, BlackBrush, 0.26 * Pic_WidthRef, 0.08 * Pic_HeightRef + 0.04 * Pic_HeightRef / 2 - Graphic.MeasureString("X", ActFont).Height / 2)
        Graphic.FillRectangle(ColExpFixed, 0.41F * Pic_WidthRef, 0.08F * Pic_HeightRef, 0.1F * Pic_WidthRef, 0.04F * Pic_HeightRef)
        Graphic.DrawString(Col(1), ActFont, BlackBrush, 0.51 * Pic_WidthRef, 0.08 * Pic_HeightRef + 0.04 * Pic_HeightRef / 2 - Graphic.MeasureString("X", ActFont).Height / 2)
        Graphic.FillRectangle(ColExpVariable, 0.66F * Pic_WidthRef, 0.08F * Pic_HeightRef, 0.1F * Pic_WidthRef, 0.04F * Pic_HeightRef)
        Graphic.DrawString(Col(2), ActFont, BlackBrush, 0.76 * Pic_WidthRef, 0.08 * Pic_HeightRef + 0.04 * Pic_HeightRef / 2 - Graphic.MeasureString("X", ActFont).Height / 2)

        ' Determine the max. income and expense values which will define the int. month-year pairs
        ' ########################################################################################
        ' ... from income
        If TableMonthlyDistrInc.Rows.Count > 0 Then
            ' Each row holds the month in Item(0), the year in Item(1) and the amount in Item(2).
            ' An amount of -1 marks a month with no value, and since MaxAmo starts at 0 such rows
            ' cannot raise the maximum.
            For ExpRow = 0 To TableMonthlyDistrInc.Rows.Count - 1
                MaxAmo = Math.Max(MaxAmo, TableMonthlyDistrInc.Rows(ExpRow).Item(2))
            Next ExpRow
        End If

        ' ... from fixed expenses
        If TableMonthlyDistrExpFix.Rows.Count > 0 Then
            For ExpRow = 0 To TableMonthlyDistrExpFix.Rows.Count - 1
                MaxAmo = Math.Max(MaxAmo, TableMonthlyDistrExpFix.Rows(ExpRow).Item(2))

                ' ... from pendant variable expenses
                If TableMonthlyDistrExpVar.Rows.Count > 0 Then
                    BindExpIndex = -1
                    For ExpRow2 = 0 To TableMonthlyDistrExpVar.Rows.Count - 1
                        ' Only the first variable row for the same month and year is paired. The
                        ' maximum must include fixed plus variable because the expense bar stacks
                        ' both.
                        If TableMonthlyDistrExpFix.Rows(ExpRow).Item(0) = TableMonthlyDistrExpVar.Rows(ExpRow2).Item(0) And TableMonthlyDistrExpFix.Rows(ExpRow).Item(1) = TableMonthlyDistrExpVar.Rows(ExpRow2).Item(1) Then
                            If TableMonthlyDistrExpVar.Rows(ExpRow2).Item(2) <> -1 Then BindExpIndex = ExpRow2
                            Exit For
                        End If
                    Next ExpRow2
                    If BindExpIndex > -1 Then
                        MaxAmo = Math.Max(MaxAmo, TableMonthlyDistrExpFix.Rows(ExpRow).Item(2) + TableMonthlyDistrExpVar.Rows(BindExpIndex).Item(2))
                    End If
                End If
            Next ExpRow
        End If

        ' ... from free variable expenses
        If TableMonthlyDistrExpVar.Rows.Count > 0 Then
            ' Mirror pass over the variable rows, so months that have variable expenses but no
            ' fixed row still count towards the maximum.
            For ExpRow = 0 To TableMonthlyDistrExpVar.Rows.Count - 1
                MaxAmo = Math.Max(MaxAmo, TableMonthlyDistrExpVar.Rows(ExpRow).Item(2))

                ' ... from pendant fixed expenses
                If TableMonthlyDistrExpFix.Rows.Count > 0 Then
                    BindExpIndex = -1
                    For ExpRow2 = 0 To TableMonthlyDistrExpFix.Rows.Count - 1
                        If TableMonthlyDistrExpVar.Rows(ExpRow).Item(0) = TableMonthlyDistrExpFix.Rows(ExpRow2).Item(0) And TableMonthlyDistrExpVar.Rows(ExpRow).Item(1) = TableMonthlyDistrExpFix.Rows(ExpRow2).Item(1) Then
                            If TableMonthlyDistrExpFix.Rows(ExpRow2).Item(2) <> -1 Then BindExpIndex = ExpRow2
                            Exit For
                        End If
                    Next ExpRow2
                    If BindExpIndex > -1 Then
                        MaxAmo = Math.Max(MaxAmo, TableMonthlyDistrExpVar.Rows(ExpRow).Item(2) + TableMonthlyDistrExpFix.Rows(BindExpIndex).Item(2))
                    End If
                End If
            Next ExpRow
        End If

        ' Determine bar properties
        ' ########################
        BarWidth = Pic_WidthRef * 0.8 / MonthCount / 3
        ShadowWidth = BarWidth * 0.2

        ' Draw the y-scale
        ' ################
        Graphic.DrawLine(Pen, Pic_WidthRef * 0.1F, picEval.Height - Pic_HeightRef * 0.1F, Pic_WidthRef * 0.1F, picEval.Height - Pic_HeightRef * 0.8F)
        ' The bars below treat Scale as the amount that spans 70% of the reference height, from
        ' the baseline up to the top of this axis. Scale therefore has to hold a positive value
        ' once this call returns.
        Call Zeichne_YSkalaDiagramm(Graphic, Scale, MaxAmo, picEval.Height - Pic_HeightRef * 0.1, picEval.Height - Pic_HeightRef * 0.8, Pic_WidthRef * 0.1, Pen, ActFont, BlackBrush, Pic_WidthRef * 0.01)

        ' Draw the x-scale and the bars
        ' #############################
        If MonthCount < 40 Then
            ' Starts at 1.5 bar widths into the plot, the middle of the first slot, so each label
            ' centres under the seam between its income and expense bars.
            BarXpos = Pic_WidthRef * 0.1 + BarWidth * 1.5

            ' Draw solely the x-scale
            IncMon = StartDate.Month
            For ExpRow = 0 To MonthCount - 1
                If IncMon = 13 Then IncMon = 1
                Graphic.DrawString(MonthNames(IncMon - 1), ActFont, BlackBrush, BarXpos - Graphic.MeasureString(MonthNames(IncMon - 1), ActFont).Width / 2, picEval.Height - Pic_HeightRef * 0.08)
                IncMon = IncMon + 1
                BarXpos = BarXpos + BarWidth * 3
            Next ExpRow
        End If

        ' Draw solely the bars
        BarXpos = Pic_WidthRef * 0.1 + BarWidth / 2
        IncMon = StartDate.Month
        IncYea = StartDate.Year
        For ExpRow = 0 To MonthCount - 1

            ' Verify the year and month values
            If IncMon = 13 Then
                IncMon = 1
                IncYea = IncYea + 1
            End If

            ' Determine the respective monthly income value
            If TableMonthlyDistrInc.Rows.Count > 0 Then
                For ExpRow2 = 0 To TableMonthlyDistrInc.Rows.Count - 1
                    If TableMonthlyDistrInc.Rows(ExpRow2).Item(0) = IncMon And TableMonthlyDistrInc.Rows(ExpRow2).Item(1) = IncYea Then
                        If TableMonthlyDistrInc.Rows(ExpRow2).Item(2) <> -1 Then

                            ' Draw the respective bars
                            If Shadow = True Then Graphic.FillRectangle(ColShadow, BarXpos + ShadowWidth, picEval.Height - Pic_HeightRef * 0.1 + ShadowWidth - TableMonthlyDistrInc.Rows(ExpRow2).Item(2) / Scale * Pic_HeightRef * 0.7, BarWidth, TableMonthlyDistrInc.Rows(ExpRow2).Item(2) / Scale * Pic_HeightRef * 0.7 - ShadowWidth)
                            Graphic.FillRectangle(ColIncome, BarXpos, picEval.Height - Pic_HeightRef * 0.1 - TableMonthlyDistrInc.Rows(ExpRow2).Item(2) / Scale * Pic_HeightRef * 0.7, BarWidth, TableMonthlyDistrInc.Rows(ExpRow2).Item(2) / Scale * Pic_HeightRef * 0.7)
                        End If
                        Exit For
                    End If
                Next ExpRow2
            End If

            ' Determine the sum of the respective fixed monthly expense value
            ExpFOMaxAmo = 0
            If TableMonthlyDistrExpFix.Rows.Count > 0 Then
                For ExpRow2 = 0 To TableMonthlyDistrExpFix.Rows.Count - 1
                    If TableMonthlyDistrExpFix.Rows(ExpRow2).Item(0) = IncMon And TableMonthlyDistrExpFix.Rows(ExpRow2).Item(1) = IncYea Then
                        If TableMonthlyDistrExpFix.Rows(ExpRow2).Item(2) > -1 Then ExpFOMaxAmo = TableMonthlyDistrExpFix.Rows(ExpRow2).Item(2)
                        Exit For
                    End If
                Next ExpRow2
            End If

            ' Determine the sum of the respective variable monthly expense value
            ExpVAMaxAmo = 0
            If TableMonthlyDistrExpVar.Rows.Count > 0 Then
                For ExpRow2 = 0 To TableMonthlyDistrExpVar.Rows.Count - 1
                    If TableMonthlyDistrExpVar.Rows(ExpRow2).Item(0) = IncMon And TableMonthlyDistrExpVar.Rows(ExpRow2).Item(1) = IncYea Then
                        If TableMonthlyDistrExpVar.Rows(ExpRow2).Item(2) > -1 Then ExpVAMaxAmo = TableMonthlyDistrExpVar.Rows(ExpRow2).Item(2)
                        Exit For
                    End If
                Next ExpRow2
            End If

            ' Draw the respective bars
            If Shadow = True Then Graphic.FillRectangle(ColShadow, BarXpos + BarWidth + ShadowWidth, picEval.Height - Pic_HeightRef * 0.1F + ShadowWidth - (ExpFOMaxAmo + ExpVAMaxAmo) / Scale * Pic_HeightRef * 0.7F, BarWidth, (ExpFOMaxAmo + ExpVAMaxAmo) / Scale * Pic_HeightRef * 0.7F - ShadowWidth)
            Graphic.FillRectangle(ColExpFixed, BarXpos + BarWidth, picEval.Height - Pic_HeightRef * 0.1F - ExpFOMaxAmo / Scale * Pic_HeightRef * 0.7F, BarWidth, ExpFOMaxAmo / Scale * Pic_HeightRef * 0.7F)
            Graphic.FillRectangle(ColExpVariable, BarXpos + BarWidth, picEval.Height - Pic_HeightRef * 0.1F - (ExpFOMaxAmo + ExpVAMaxAmo) / Scale * Pic_HeightRef * 0.7F, BarWidth, ExpVAMaxAmo / Scale * Pic_HeightRef * 0.7F)

            ' Increment the conditional parameters
            IncMon = IncMon + 1
            BarXpos = BarXpos + 3 * BarWidth
        Next ExpRow

        ' Draw the x-axis
        ' ###############
        Graphic.DrawLine(Pen, Pic_WidthRef * 0.1F, picEval.Height - Pic_HeightRef * 0.1F, Pic_WidthRef * 0.9F, picEval.Height - Pic_HeightRef * 0.1F)
        DisposeAll(Pen, BlackBrush, ColIncome, ColExpFixed, ColExpVariable, ColShadow, ActFont)
    End Sub
#End Region

#Region "Diagram: Expense distribution (pie chart)"
    ''' <summary>
    ''' Draws one slice per amount, sized by its share of the total. Nothing is drawn unless both
    ''' arrays are present, have the same upper bound, contain no amount of -1 or less, and sum to
    ''' more than zero.
    ''' </summary>
    Public Sub Draw_PieChart(ByRef Graphic As Graphics, ByVal SumExpName As String(), ByVal SumExpAmount As Double(), ByRef PicBox As PictureBox, ByVal Shadow As Boolean)
        Dim SolidBrush As New SolidBrush(GraphicOptions.ExpDistrColors(0))
        Dim ShadowBrush As SolidBrush = New SolidBrush(Color.Gray)
        Dim ExpRow As Integer, ColorCounter As Integer, ZeroStartAngle As Single
        Dim EndAngle As Single, TotalAngle As Single = 0
        Dim Shadowsize As Single, Pic_Height As Single, Pic_Width As Single

        ' Determine the reference picture box size
        ' ########################################
        Pic_Width = PicBox.Width
        ' Same square reference as the overview: the smaller of width and height.
        If PicBox.Width > PicBox.Height Then Pic_Height = PicBox.Height Else Pic_Height = Pic_Width
        If Pic_Height = 0 Or Pic_Width = 0 Then DisposeAll(SolidBrush, ShadowBrush) : Exit Sub
        Shadowsize = Pic_Width * 0.05

        ' Draw the pies
        ' #############
        If IsNothing(SumExpName) = False And IsNothing(SumExpAmount) = False And Pic_Width > 0 And Pic_Height > 0 Then
            If UBound(SumExpName) = UBound(SumExpAmount) Then
                For ExpRow = 0 To UBound(SumExpName)
                    ' TotalAngle holds the plain sum of the amounts, not an angle. Once any amount
                    ' fails the test it is set to -1 and stays there, which suppresses the whole
                    ' chart.
                    If SumExpAmount(ExpRow) > -1 And TotalAngle > -1 Then
                        TotalAngle = TotalAngle + SumExpAmount(ExpRow)
                    Else
                        TotalAngle = -1
                    End If
                Next ExpRow

                ' ... either the respective data is found or greater than zero
                ' ############################################################
                If TotalAngle > -1 Then

                    ' ... there is anything to show or only variable expenses
                    ' #######################################################
                    If TotalAngle > 0 Then

                        ' Draw the shadow
                        If Shadow = True Then Graphic.FillPie(ShadowBrush, Pic_Width / 4 + Shadowsize, PicBox.Height - Pic_Height + (Pic_Height - Pic_Width / 2) / 2 + Shadowsize, Pic_Width / 2.2F, Pic_Width / 2.2F, 0, 360)

                        ' The shadow disc drawn just above is a full circle of diameter width/2.2,
                        ' offset by 5% of the width. It is drawn before the slices so they cover
                        ' all but its offset edge.
                        ZeroStartAngle = 0
                        ColorCounter = 0
                        For ExpRow = 0 To UBound(SumExpName)
                            ' Colours cycle through ExpDistrColors, wrapping to the first colour
                            ' when there are more slices than colours. Zero amounts still use up a
                            ' colour.
                            If ColorCounter > UBound(GraphicOptions.ExpDistrColors) Then ColorCounter = 0
                            ' Angles are cumulative. For amounts 30 and 10 (total 40), the first
                            ' slice sweeps 0 to 270 degrees and the second 270 to 360.
                            EndAngle = ZeroStartAngle + SumExpAmount(ExpRow) / TotalAngle * 360
                            SolidBrush.Color = GraphicOptions.ExpDistrColors(ColorCounter)
                            ' The pie is half the width wide, starting a quarter of the width in,
                            ' so it is centred horizontally. For a 400x600 box the top is 600 -
                            ' 400 + (400 - 200) / 2 = 300, which centres the 200-high pie in the
                            ' bottom 400x400 square.
                            Graphic.FillPie(SolidBrush, Pic_Width / 4, PicBox.Height - Pic_Height + (Pic_Height - Pic_Width / 2) / 2, Pic_Width / 2, Pic_Width / 2, ZeroStartAngle, EndAngle - ZeroStartAngle)
                            ZeroStartAngle = EndAngle
                            ColorCounter = ColorCounter + 1
                        Next ExpRow
                    End If
                End If
            End If
        End If
        DisposeAll(SolidBrush, ShadowBrush)
    End Sub
#End Region

#Region "Diagram: Expense distribution (column chart)"
    ''' <summary>
    ''' Draws one bar per amount, scaled so the largest amount fills 80% of the reference height
    ''' above a baseline at 10%. Value labels can be shown above each bar, and the baseline is drawn
    ''' only when both arrays are present and their bounds match.
    ''' </summary>
    Public Sub Draw_ColumnChart(ByRef Graphic As Graphics, ByVal SumExpName As String(), ByVal SumExpAmount As Double(), ByRef PicBox As PictureBox, ByVal Shadow As Boolean)
        Dim SolidBrush As New SolidBrush(GraphicOptions.ExpDistrColors(0)), ShadowBrush As SolidBrush = New SolidBrush(Color.Gray), BackgroundBrush As SolidBrush = New SolidBrush(GraphicOptions.ExpBackgroundCol), MaxVal As Single = 0
        Dim Pic_Height As Single, Pic_Width As Single, ShadowOffset As Single, ExpRow As Integer, Colind As Integer, XPos As Single, YPos As Single, BarWidth As Single, ActFont As Font
        Dim BlackBrush As SolidBrush = New SolidBrush(Color.Black), Pen As Pen = New Pen(Color.DarkGray)

        ' Determine the reference picture box size
        ' ########################################
        Pic_Width = PicBox.Width
        If PicBox.Width > PicBox.Height Then Pic_Height = PicBox.Height Else Pic_Height = Pic_Width
        If Pic_Height = 0 Or Pic_Width = 0 Then DisposeAll(SolidBrush, ShadowBrush, BackgroundBrush, BlackBrush, Pen) : Exit Sub
        ' This value is only used if the arrays are invalid. Otherwise it is replaced by 20% of
        ' the bar width once that is known.
        ShadowOffset = Pic_Width * 0.0125
        Pen.Width = Pic_Height * 0.0025

        ' Draw the bars
        ' #############
        If IsNothing(SumExpName) = False And IsNothing(SumExpAmount) = False And Pic_Width > 0 And Pic_Height > 0 Then
            If UBound(SumExpName) = UBound(SumExpAmount) Then

                ' Get the maximal value
                For ExpRow = 0 To UBound(SumExpName)
                    ' MaxVal starts at 0, so if every amount is zero or negative it stays 0 and no
                    ' bar is drawn.
                    MaxVal = Math.Max(MaxVal, SumExpAmount(ExpRow))
                Next ExpRow

                ' Define the bar width
                BarWidth = Pic_Width * 0.8 / ((1.5 * (UBound(SumExpName) + 1) + 0.5))
                ShadowOffset = 0.2 * BarWidth

                ' Define the font
                If UBound(SumExpName) + 1 < 20 Then ActFont = New Font("Microsoft Sans Serif", Pic_Height * 0.02) Else ActFont = New Font("Microsoft Sans Serif", Pic_Height * 0.012)

                ' Draw the bar chart
                For ExpRow = 0 To UBound(SumExpName)
                    ' Colind starts at the Integer default of 0 and wraps when it passes the last
                    ' colour.
                    If Colind > UBound(GraphicOptions.ExpDistrColors) Then Colind = 0
                    SolidBrush.Color = GraphicOptions.ExpDistrColors(Colind)
                    ' Offsets the bar by half a gap from the 10% margin, then 1.5 bar widths per
                    ' earlier bar. The last bar therefore ends half a gap before 90% of the width.
                    XPos = 0.1 * Pic_Width + 0.5 * BarWidth + ExpRow * 1.5 * BarWidth
                    ' Computed before the guard below. When MaxVal is 0 the floating-point
                    ' division gives no exception, and the result is never used because the bar is
                    ' skipped.
                    YPos = PicBox.Height - Pic_Height * 0.1 - SumExpAmount(ExpRow) / MaxVal * Pic_Height * 0.8
                    ' Bars are drawn only for amounts above -1 and only when there is a positive
                    ' maximum to scale against.
                    If SumExpAmount(ExpRow) > -1 And MaxVal > 0 Then

                        ' Draw the bar values (if enabled) in the diagram
                        ' ###############################################
                        If GraphicOptions.ExpShowValues = True Then
                            ' A label no wider than the bar is centred over it. A wider one starts
                            ' at the bar's left edge and runs to the right.
                            If Graphic.MeasureString(Format(SumExpAmount(ExpRow), "0.00"), ActFont).Width <= BarWidth Then
                                Graphic.FillRectangle(BackgroundBrush, XPos + BarWidth / 2 - Graphic.MeasureString(Format(SumExpAmount(ExpRow), "0.00"), ActFont).Width / 2, YPos - Graphic.MeasureString("X", ActFont).Height * 1.3F, Graphic.MeasureString(Format(SumExpAmount(ExpRow), "0.00"), ActFont).Width, Graphic.MeasureString("X", ActFont).Height * 1.3F)
                                Graphic.DrawString(Format(SumExpAmount(ExpRow), "0.00"), ActFont, BlackBrush, XPos + BarWidth / 2 - Graphic.MeasureString(Format(SumExpAmount(ExpRow), "0.00"), ActFont).Width / 2, YPos - Graphic.MeasureString("X", ActFont).Height * 1.3)
                            Else
                                ' The backing rectangle is 1.3 text heights tall and painted in
                                ' ExpBackgroundCol before the text, so the label sits on a solid
                                ' patch directly above the bar top.
                                Graphic.FillRectangle(BackgroundBrush, XPos, YPos - Graphic.MeasureString("X", ActFont).Height * 1.3F, Graphic.MeasureString(Format(SumExpAmount(ExpRow), "0.00"), ActFont).Width, Graphic.MeasureString("X", ActFont).Height * 1.3F)
                                Graphic.DrawString(Format(SumExpAmount(ExpRow), "0.00"), ActFont, BlackBrush, XPos, YPos - Graphic.MeasureString("X", ActFont).Height * 1.3)
                            End If
                        End If

                        ' Draw the respective bar
                        If Shadow = True Then Graphic.FillRectangle(ShadowBrush, XPos + ShadowOffset, YPos + ShadowOffset, BarWidth, CSng(SumExpAmount(ExpRow) / MaxVal * Pic_Height * 0.8) - ShadowOffset)
                        ' The shadow just above is offset by ShadowOffset in both directions and
                        ' shortened by the same amount, so it ends at the baseline behind the bar.
                        Graphic.FillRectangle(SolidBrush, XPos, YPos, BarWidth, CSng(SumExpAmount(ExpRow) / MaxVal * Pic_Height * 0.8))
                    End If
                    ' The colour advances even for skipped bars, so each position keeps the same
                    ' colour whatever the data.
                    Colind = Colind + 1
                Next ExpRow

                ' Draw the diagram border
                ' #######################
                Graphic.DrawLine(Pen, 0.1F * Pic_Width, PicBox.Height - Pic_Height * 0.1F, Pic_Width - 0.1F * Pic_Width, PicBox.Height - Pic_Height * 0.1F)
            End If
        End If
        ' ActFont is still Nothing when the arrays were missing or mismatched, and DisposeAll
        ' skips it in that case.
        DisposeAll(SolidBrush, ShadowBrush, BackgroundBrush, BlackBrush, Pen, ActFont)
    End Sub

    ''' <summary>
    ''' Disposes each non-Nothing item, which lets the routines above pass resources that were never
    ''' created.
    ''' </summary>
    Private Shared Sub DisposeAll(ByVal ParamArray Items As IDisposable())
        For Each Item As IDisposable In Items
            If Item IsNot Nothing Then Item.Dispose()
        Next Item
    End Sub
#End Region
#End Region
End Class
