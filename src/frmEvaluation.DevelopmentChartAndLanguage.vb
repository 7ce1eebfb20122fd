' Draws the development line chart onto the evaluation picture box, sets the localized texts of
' the evaluation window, resizes the view-selection buttons, refreshes the evaluation data and
' computes the profit/loss label. Update_EvalData must run before drawing: it fills the
' per-category tables and, only when the development view is active, the development tables that
' Draw_DevelopmentChart reads. The form-wide values StartDate, EndDate and MainOptions.Language
' drive both the chart's x-axis scale and the window title, which Select_Button and
' Update_EvalData rebuild in the same "(start to end)" form. Update_Profit relies on the three
' overview value labels already holding numbers or an error word.
Partial Public Class frmEvaluation
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

    ''' <summary>
    ''' Plots one polyline per shown series. TableDevelopment(i) holds one row per period, with the
    ''' label in column 0 and the value in column 1. The plot area spans 10% to 90% of the width
    ''' horizontally and of GraphicSize vertically, measured up from the bottom edge. SumExpShow and
    ''' TableDevelopment must have at least as many entries as SumExpName, because all three are
    ''' indexed over its range.
    ''' </summary>
    Private Sub Draw_DevelopmentChart(ByRef Graphic As Graphics,
                              ByVal TableDevelopment() As DataTable,
                              ByVal SumExpName() As String,
                              ByVal SumExpShow() As Boolean)

        ' The smaller of the picture box width and height, so the vertical scale, fonts and pen
        ' widths stay in proportion on wide or tall boxes; GraphicSizeX is always the full width.
        Dim GraphicSize As Single
        Dim GraphicSizeX As Single
        Dim NumMonth As Integer = 0
        Dim NumWeeks As Integer = 0
        Dim NumDays As Integer = 0
        ' The largest visible value, taken over the shown series only; it starts at 0, so the
        ' y-scale never starts below zero.
        Dim MaxValue As Single = 0.0F
        Dim i, k As Integer
        Dim ValueY, ValueY_Before, ValueX As Single
        Dim DistX As Single = 0.0F
        Dim MonthIndicator(11) As String
        Dim DayIndicator(6) As String
        Dim SplitText() As String = Nothing
        ' Index into GraphicOptions.DevDistrColors, cycling through entries 0 to 9.
        Dim ColorMarkerX As Integer = 0
        ' Starts at 0 and is only used after the y-scale call, as the divisor that maps a value
        ' onto the 80% plot height.
        Dim RangeY As Single = 0.0F
        Dim DistanceY As Single = 0.0F
        ' Set when at least one series is flagged to be shown; with none flagged, nothing at all
        ' is drawn, not even the axes.
        Dim ExistShowSubCateg As Boolean = False
        'Define pens and brushes:
        Dim penAxis As New Pen(Color.DarkGray)
        Dim penGridLines As New Pen(Color.DarkGray)
        Dim brushTitle As New SolidBrush(Color.Black)
        Dim penDevelopment As New Pen(GraphicOptions.DevDistrColors(0))
        Dim brushDevelopmentActual As New SolidBrush(GraphicOptions.DevDistrColors(0))

        'Set the graphic size:
        GraphicSizeX = picEval.Width
        If picEval.Width > picEval.Height Then
            GraphicSize = picEval.Height
        Else
            GraphicSize = GraphicSizeX
        End If
        'If the graphic size is 0 do nothing
        If GraphicSize = 0 Or GraphicSizeX = 0 Then
            ' Pens and brushes are created before the size check, so they must be disposed on this
            ' early exit as well.
            DisposeAll(penAxis, penGridLines, brushTitle, penDevelopment, brushDevelopmentActual)
            Return
        End If
        'Settings:
        Dim FontTitle As New Font("Microsoft Sans Serif", GraphicSize * 0.02)
        penAxis.Width = GraphicSize * 0.0025
        penDevelopment.Width = GraphicSize * 0.0025
        penGridLines.Width = GraphicSize * 0.002
        'Values, Names and Show must be finally allocated
        If Not IsNothing(SumExpName) And Not IsNothing(TableDevelopment) Then
            'Take every single value for Account Development
            If Not IsNothing(SumExpShow) Then
                ' An array declared with an upper bound of -1 is empty and is skipped here.
                If Not UBound(SumExpShow) < 0 Then
                    For i = 0 To UBound(SumExpShow)
                        If SumExpShow(i) = True Then
                            ExistShowSubCateg = True
                            Exit For
                        End If
                    Next
                End If
            End If
            If ExistShowSubCateg = True Then
                'Calculates the number of days, weeks and months between the given dates.
                'The shortest time unit is defined as 1 day and the longest as 1 month.
                Determine_NumMonth_NumWeeks_NumDays(StartDate, EndDate, NumMonth, NumWeeks, NumDays)
                'Determine the maximum value which needs to be displayed:
                For i = 0 To UBound(SumExpName)
                    If SumExpShow(i) = True And TableDevelopment(i).Rows.Count > 0 Then
                        For k = 0 To TableDevelopment(i).Rows.Count - 1
                            ' CLng rounds to the nearest whole number using banker's rounding, so
                            ' 12.6 counts as 13 and 12.5 as 12 when the maximum is determined.
                            MaxValue = Math.Max(MaxValue, CLng(TableDevelopment(i).Rows(k).Item(1)))
                        Next
                    End If
                Next
                'Draw the x and y-axis:
                Graphic.DrawLine(penAxis, GraphicSizeX * 0.1F, picEval.Height - GraphicSize * 0.1F, GraphicSizeX * 0.9F, picEval.Height - GraphicSize * 0.1F)  'x-axis
                ' Both axes start at the same origin point (10% of the width, 10% of GraphicSize
                ' above the bottom edge).
                Graphic.DrawLine(penAxis, GraphicSizeX * 0.1F, picEval.Height - GraphicSize * 0.1F, GraphicSizeX * 0.1F, picEval.Height - GraphicSize * 0.9F) 'y-axis
                'Performs the y-scaling and draw the grid lines:
                If GraphicOptions.DevGridLines = True Then
                    ' With grid lines on, the last argument spans the whole plot width (80%), so
                    ' the scale marks become full horizontal grid lines drawn with the grid pen.
                    Zeichne_YSkalaDiagramm(Graphic, RangeY, MaxValue, picEval.Height - GraphicSize * 0.1, picEval.Height - GraphicSize * 0.9, GraphicSizeX * 0.1, penGridLines, FontTitle, brushTitle, GraphicSizeX * 0.8)
                Else
                    ' Without grid lines, the same scale is drawn with the axis pen and only 1% of
                    ' the width, giving short marks next to the y-axis.
                    Zeichne_YSkalaDiagramm(Graphic, RangeY, MaxValue, picEval.Height - GraphicSize * 0.1, picEval.Height - GraphicSize * 0.9, GraphicSizeX * 0.1, penAxis, FontTitle, brushTitle, GraphicSizeX * 0.01)
                End If
                'Draw the scale for x-axis depending from the number of displayed date type:
                ValueX = GraphicSizeX * 0.1
                ' The period count picks the axis unit: days for 2 to 36 days, weeks when the
                ' range is longer but has at most 14 weeks, and months otherwise.
                If NumDays > 1 And NumDays <= 36 Then
                    ' Spacing between x positions. For example, a 500-pixel width and 5 days give
                    ' 400 / 4 = 100, so labels sit at 50, 150, 250, 350 and 450.
                    DistanceY = GraphicSizeX * 0.8 / (NumDays - 1)
                    Determine_DayIndicators(DayIndicator, NumDays)
                    If TableDevelopment(0).Rows.Count > 0 Then
                        For i = 0 To TableDevelopment(0).Rows.Count - 1
                            ' Axis labels come from the first table only, so every table is
                            ' expected to have one row per period in the same order. Column 0 is
                            ' split at "-": the first part is printed as the day and the second
                            ' part indexes DayIndicator, which must be a number from 0 to 6.
                            SplitText = Split(TableDevelopment(0).Rows(i).Item(0), "-")
                            Graphic.DrawString(SplitText(0), FontTitle, brushTitle, ValueX - Graphic.MeasureString(SplitText(0), FontTitle).Width / 2, picEval.Height - GraphicSize * 0.09) 'display day
                            ' The weekday name is drawn one text line below the day, measured with
                            ' the height of "X".
                            Graphic.DrawString(DayIndicator(SplitText(1)), FontTitle, brushTitle, ValueX - Graphic.MeasureString(DayIndicator(SplitText(1)), FontTitle).Width / 2, picEval.Height - GraphicSize * 0.09 + Graphic.MeasureString("X", FontTitle).Height) 'display day name
                            If GraphicOptions.DevGridLines = True Then
                                Graphic.DrawLine(penGridLines, ValueX, picEval.Height - GraphicSize * 0.1F, ValueX, picEval.Height - GraphicSize * 0.9F)  'Grid lines
                            End If
                            ValueX = ValueX + DistanceY
                        Next
                    End If
                ElseIf NumDays > 36 And NumWeeks <= 14 Then
                    ' Week labels are printed as column 0's text, centred on each grid position.
                    DistanceY = GraphicSizeX * 0.8 / (NumWeeks - 1)
                    If TableDevelopment(0).Rows.Count > 0 Then
                        For i = 0 To TableDevelopment(0).Rows.Count - 1
                            Graphic.DrawString(CStr(TableDevelopment(0).Rows(i).Item(0)), FontTitle, brushTitle, ValueX - Graphic.MeasureString(CStr(TableDevelopment(0).Rows(i).Item(0)), FontTitle).Width / 2, picEval.Height - GraphicSize * 0.09) 'display week
                            If GraphicOptions.DevGridLines = True Then
                                Graphic.DrawLine(penGridLines, ValueX, picEval.Height - GraphicSize * 0.1F, ValueX, picEval.Height - GraphicSize * 0.9F)  'Grid lines
                            End If
                            ValueX = ValueX + DistanceY
                        Next
                    End If
                Else
                    ' In month mode the labels are generated from StartDate rather than read from
                    ' the table, but the table must still have rows for anything to be drawn.
                    DistanceY = GraphicSizeX * 0.8 / (NumMonth - 1)
                    Determine_MonthIndicators(MonthIndicator, NumMonth)
                    If TableDevelopment(0).Rows.Count > 0 Then
                        ' k is the 1-based calendar month of the first label; MonthIndicator is
                        ' read at k - 1.
                        k = StartDate.Month
                        'distinguishes the long and short form
                        If Graphic.MeasureString("X", FontTitle).Width < DistanceY Then
                            ' Month labels are drawn only when a single character fits into one
                            ' spacing; in narrower layouts no month labels or grid lines are
                            ' drawn.
                            For i = 1 To NumMonth
                                Graphic.DrawString(MonthIndicator(k - 1), FontTitle, brushTitle, ValueX - Graphic.MeasureString(MonthIndicator(k - 1), FontTitle).Width / 2, picEval.Height - GraphicSize * 0.09) 'display month
                                If GraphicOptions.DevGridLines = True Then
                                    Graphic.DrawLine(penGridLines, ValueX, picEval.Height - GraphicSize * 0.1F, ValueX, picEval.Height - GraphicSize * 0.9F)  'Grid lines
                                End If
                                ValueX = ValueX + DistanceY
                                k = k + 1
                                ' Wraps December back to January, so a range from November over
                                ' three months is labelled Nov, Dec, Jan.
                                If k = 13 Then k = 1
                            Next
                        End If
                    End If
                End If
                'Draw the charts:
                For i = 0 To UBound(SumExpName)
                    ' Ten colours are cycled, so series 10 reuses the colour of series 0.
                    If ColorMarkerX > 9 Then ColorMarkerX = 0
                    brushDevelopmentActual.Color = GraphicOptions.DevDistrColors(ColorMarkerX) 'Set the necessary color
                    penDevelopment.Color = GraphicOptions.DevDistrColors(ColorMarkerX)
                    ' The colour index advances for hidden series too, so each series keeps the
                    ' same colour whichever others are shown.
                    ColorMarkerX = ColorMarkerX + 1
                    If SumExpShow(i) = True And TableDevelopment(i).Rows.Count > 0 Then
                        ValueX = GraphicSizeX * 0.1
                        ' -1 marks "no previous point", so the first point of a series, or the
                        ' first after a gap, is not connected to anything.
                        ValueY_Before = -1
                        For k = 0 To TableDevelopment(i).Rows.Count - 1
                            ' Rows with a value of -1 or less are treated as gaps: no point is
                            ' drawn and the line is broken at that period.
                            If TableDevelopment(i).Rows(k).Item(1) > -1 Then
                                ' Example: height 400, GraphicSize 400, value 50 and RangeY 100
                                ' give 400 - 40 - 50 / 100 × 320 = 200, which is halfway up the
                                ' plot.
                                ValueY = picEval.Height - GraphicSize * 0.1 - TableDevelopment(i).Rows(k).Item(1) / RangeY * GraphicSize * 0.8
                                Graphic.FillEllipse(brushDevelopmentActual, ValueX - GraphicSizeX * 0.003F, ValueY - GraphicSizeX * 0.003F, GraphicSizeX * 0.006F, GraphicSizeX * 0.006F)  'Draw the point
                                If ValueY_Before > -1 Then
                                    ' The previous point sits exactly one spacing to the left,
                                    ' because ValueX advances by DistanceY on every row, including
                                    ' gap rows.
                                    Graphic.DrawLine(penDevelopment, ValueX - DistanceY, ValueY_Before, ValueX, ValueY)  'Draw line between the points
                                End If
                                ValueY_Before = ValueY
                            Else
                                ' Resetting here stops a line from bridging a gap row.
                                ValueY_Before = -1
                            End If
                            ValueX = ValueX + DistanceY
                        Next
                    End If
                Next
            End If
        End If


        ' The font exists only once drawing has started, so it is disposed here and not on the
        ' early exit.
        DisposeAll(penAxis, penGridLines, brushTitle, penDevelopment, brushDevelopmentActual, FontTitle)
    End Sub

    ''' <summary>
    ''' Rebuilds all seven tooltips and sets every fixed caption for German, English, or English as
    ''' the fallback for any other language value.
    ''' </summary>
    Public Sub SetLanguageEvaluation()
        Dim i As Integer
        ' New ToolTip objects are created on every call and the old ones are disposed.
        If Not IsNothing(ttpButtons) Then
            For i = 0 To UBound(ttpButtons)
                If Not IsNothing(ttpButtons(i)) Then ttpButtons(i).Dispose()
            Next
        End If
        ' Old tooltips are disposed before the array is erased, so repeated language switches do
        ' not leave orphaned tooltip components attached to the controls.
        Erase ttpButtons
        ReDim ttpButtons(6)
        For i = 0 To UBound(ttpButtons)
            ttpButtons(i) = New ToolTip
        Next
        ' Each new tooltip is first cleared for its control; picEval gets an empty string instead
        ' of Nothing.
        ttpButtons(0).SetToolTip(btnOverview, Nothing)
        ttpButtons(1).SetToolTip(btnExpenses, Nothing)
        ttpButtons(2).SetToolTip(btnDevelopment, Nothing)
        ttpButtons(3).SetToolTip(btnPrint, Nothing)
        ttpButtons(4).SetToolTip(btnOptions, Nothing)
        ttpButtons(5).SetToolTip(picEval, String.Empty)
        ttpButtons(6).SetToolTip(btnHelp, Nothing)

        ' The three branches must keep the same set of controls in sync; the Else branch repeats
        ' the English texts.
        Select Case MainOptions.Language
            Case "Deutsch"
                ttpButtons(0).SetToolTip(btnOverview, "Übersicht...")
                ttpButtons(1).SetToolTip(btnExpenses, "Verteilung...")
                ttpButtons(2).SetToolTip(btnDevelopment, "Entwicklung...")
                ttpButtons(3).SetToolTip(btnPrint, "Drucken...")
                ttpButtons(4).SetToolTip(btnOptions, "Grafik Optionen...")
                ttpButtons(5).SetToolTip(picEval, "Doppel-klicken um die Grafikoptionen für diese Ansicht einzustellen...")
                ttpButtons(6).SetToolTip(btnHelp, "Online Hilfe...")
                Me.Text = "Auswertung..."
                cmnShowSubCateg.Text = "Unterkategorien anzeigen..."
                cmnChangeColor.Text = "Farbe ändern..."
                cmnResetColors.Text = "Alle Farben zurücksetzen..."
                cmnSelectAll.Text = "Alle selektieren..."
                cmnDeselectAll.Text = "Alle de-selektieren..."
                lblShow.Text = "...Anzeige:"
                ' The combo items are added in the same order in every language, so a given index
                ' denotes the same entry whichever language is active.
                cmbShow.Items.Clear()
                cmbShow.Items.Add("gewählter Tag...")
                cmbShow.Items.Add("gewählte Woche...")
                cmbShow.Items.Add("gewählter Monat...")
                cmbShow.Items.Add("gewähltes Jahr...")
                cmbShow.Items.Add("alle Daten...")
                cmbShow.Items.Add("benutzerdefiniert...")

                lblOvervInc.Text = "Einkommen"
                lblOvervExpFix.Text = "Fixe Ausgaben"
                lblOvervExpVar.Text = "Variable Ausgaben"
                lblOvervProfit.Text = "Gewinn / Verlust"
                rdbOvervTotal.Text = "Gesamtübersicht"
                rdbOvervMonthly.Text = "Monatliche Aufteilung"

                rdbDistrIncome.Text = "Einkommen"
                rdbDistrExpFix.Text = "Fixe Ausgaben"
                rdbDistrExpVar.Text = "Variable Ausgaben"
                rdbDistrExpAll.Text = "Alle Ausgaben"
            Case "English"
                ttpButtons(0).SetToolTip(btnOverview, "Overview...")
                ttpButtons(1).SetToolTip(btnExpenses, "Distribution...")
                ttpButtons(2).SetToolTip(btnDevelopment, "Development...")
                ttpButtons(3).SetToolTip(btnPrint, "Print...")
                ttpButtons(4).SetToolTip(btnOptions, "Graphic options...")
                ttpButtons(5).SetToolTip(picEval, "Double-click to set graphic options for this chart...")
                ttpButtons(6).SetToolTip(btnHelp, "Online help...")
                Me.Text = "Evaluation..."
                cmnShowSubCateg.Text = "Show sub categories..."
                cmnChangeColor.Text = "Change color..."
                cmnResetColors.Text = "Reset all colors..."
                cmnSelectAll.Text = "Select all..."
                cmnDeselectAll.Text = "Deselect all..."
                lblShow.Text = "...show:"
                cmbShow.Items.Clear()
                cmbShow.Items.Add("selected day...")
                cmbShow.Items.Add("selected week...")
                cmbShow.Items.Add("selected month...")
                cmbShow.Items.Add("selected year...")
                cmbShow.Items.Add("all data...")
                cmbShow.Items.Add("user defined...")

                lblOvervInc.Text = "Income"
                lblOvervExpFix.Text = "Fixed Expenses"
                lblOvervExpVar.Text = "Variable Expenses"
                lblOvervProfit.Text = "Profit / Loss"
                rdbOvervTotal.Text = "Total Overview"
                rdbOvervMonthly.Text = "Monthly Distribution"

                rdbDistrIncome.Text = "Income"
                rdbDistrExpFix.Text = "Fixed Expenses"
                rdbDistrExpVar.Text = "Variable Expenses"
                rdbDistrExpAll.Text = "All Expenses"
            Case Else
                ttpButtons(0).SetToolTip(btnOverview, "Overview...")
                ttpButtons(1).SetToolTip(btnExpenses, "Distribution...")
                ttpButtons(2).SetToolTip(btnDevelopment, "Development...")
                ttpButtons(3).SetToolTip(btnPrint, "Print...")
                ttpButtons(4).SetToolTip(btnOptions, "Graphic options...")
                ttpButtons(5).SetToolTip(picEval, "Double-click to set graphic options for this chart...")
                ttpButtons(6).SetToolTip(btnHelp, "Online help...")
                Me.Text = "Evaluation..."
                cmnShowSubCateg.Text = "Show sub categories..."
                cmnChangeColor.Text = "Change color..."
                cmnResetColors.Text = "Reset all colors..."
                cmnSelectAll.Text = "Select all..."
                cmnDeselectAll.Text = "Deselect all..."
                lblShow.Text = "...show:"
                cmbShow.Items.Clear()
                cmbShow.Items.Add("selected day...")
                cmbShow.Items.Add("selected week...")
                cmbShow.Items.Add("selected month...")
                cmbShow.Items.Add("selected year...")
                cmbShow.Items.Add("all data...")
                cmbShow.Items.Add("user defined...")

                lblOvervInc.Text = "Income"
                lblOvervExpFix.Text = "Fixed Expenses"
                lblOvervExpVar.Text = "Variable Expenses"
                lblOvervProfit.Text = "Profit / Loss"
                rdbOvervTotal.Text = "Total Overview"
                rdbOvervMonthly.Text = "Monthly Distribution"

                rdbDistrIncome.Text = "Income"
                rdbDistrExpFix.Text = "Fixed Expenses"
                rdbDistrExpVar.Text = "Variable Expenses"
                rdbDistrExpAll.Text = "All Expenses"
        End Select

    End Sub

    ''' <summary>
    ''' Enlarges the chosen button and shrinks the others around their own centres, then retitles
    ''' the window. Both size checks compare against the current width, so calling it again for an
    ''' already selected button moves nothing.
    ''' </summary>
    Private Sub Select_Button(ByRef ButtonSel As Button, ByRef ButtonDeSel() As Button, ByVal Title As String, ByVal BtnSizeBig As Single, ByVal BtnSizeSmall As Single)

        Dim i As Integer = 0

        'Change the Size and Position of the selected PictureBox
        If ButtonSel.Width = BtnSizeSmall Then
            ' Moving up and left by half the growth keeps the centre fixed. For example, sizes 40
            ' and 30 shift the button by 5 pixels each way.
            ButtonSel.Top = ButtonSel.Top - ((BtnSizeBig - BtnSizeSmall) / 2)
            ButtonSel.Left = ButtonSel.Left - ((BtnSizeBig - BtnSizeSmall) / 2)
            ButtonSel.Width = BtnSizeBig
            ButtonSel.Height = BtnSizeBig
        End If
        'Give Focus
        ButtonSel.Select()
        ' ButtonDeSel may be Nothing when there is no other button to shrink.
        If Not IsNothing(ButtonDeSel) Then
            'Change the Size and Position of the de-selected PictureBox
            For i = 0 To UBound(ButtonDeSel)
                ' Only buttons currently at the big size are shrunk, so buttons that are already
                ' small are left where they are.
                If ButtonDeSel(i).Width = BtnSizeBig Then
                    ButtonDeSel(i).Top = ButtonDeSel(i).Top + ((BtnSizeBig - BtnSizeSmall) / 2)
                    ButtonDeSel(i).Left = ButtonDeSel(i).Left + ((BtnSizeBig - BtnSizeSmall) / 2)
                    ButtonDeSel(i).Width = BtnSizeSmall
                    ButtonDeSel(i).Height = BtnSizeSmall
                End If
            Next
        End If
        ' The title is the given caption followed by the date range, with "bis" for German and
        ' "to" otherwise, matching the format Update_EvalData produces.
        Select Case MainOptions.Language
            Case "Deutsch"
                Me.Text = Title & " (" & StartDate & " bis " & EndDate & ")"
            Case "English"
                Me.Text = Title & " (" & StartDate & " to " & EndDate & ")"
            Case Else
                Me.Text = Title & " (" & StartDate & " to " & EndDate & ")"
        End Select
    End Sub

    ''' <summary>
    ''' Applies the language texts and then shows the default currency name next to each overview
    ''' amount.
    ''' </summary>
    Public Sub Basic_Settings_Evaluation()

        SetLanguageEvaluation()

        lblOvervIncCurr.Text = MainOptions.DefCurr.Name
        lblOvervExpFixCurr.Text = MainOptions.DefCurr.Name
        lblOvervExpVarCurr.Text = MainOptions.DefCurr.Name
        lblOvervProfitCurr.Text = MainOptions.DefCurr.Name

    End Sub

    ''' <summary>
    ''' Recomputes every evaluation table for the current StartDate and EndDate, then refreshes the
    ''' title and the availability of the monthly view.
    ''' </summary>
    Public Sub Update_EvalData()

        Dim index As Integer = 0
        Dim NewText As String = ""
        Dim lblOvervAmountExpAllValue As New Label

        'first update the classification of the date rows.
        'NOTE: This is done in all TableView as well as in all TableMonthlyDistr elements.
        'This is the most important thing to ensure correct calculations afterwards.
        Update_Evaluation_Data(TableIncome, TableViewEvalInc, TableMonthlyDistrInc, EvalSumInc, lblOvervIncValue, Sum_NameInc, Sum_AmountInc, Sum_ShowInc, StartDate, EndDate)
        Update_Evaluation_Data(TableExpFix, TableViewEvalExpFix, TableMonthlyDistrExpFix, EvalSumExpFix, lblOvervExpFixValue, Sum_NameExpFix, Sum_AmountExpFix, Sum_ShowExpFix, StartDate, EndDate)
        Update_Evaluation_Data(TableExpVar, TableViewEvalExpVar, TableMonthlyDistrExpVar, EvalSumExpVar, lblOvervExpVarValue, Sum_NameExpVar, Sum_AmountExpVar, Sum_ShowExpVar, StartDate, EndDate)

        ' The combined expense table is rebuilt from scratch on each call, so it only ever holds
        ' the fixed and variable rows of the current data.
        TableExpAll = New DataTable("ExpAll")
        TableExpAll.Columns.Add("ID")
        TableExpAll.Columns.Add("Category")
        TableExpAll.Columns.Add("Sub category")
        TableExpAll.Columns.Add("Remarks")
        TableExpAll.Columns.Add("Date")
        TableExpAll.Columns.Add("Amount")
        TableExpAll.Columns.Add("Currency")
        ' ID, Date and Amount get typed columns so that sorting and date filtering work on values
        ' rather than text; the remaining columns stay as strings.
        TableExpAll.Columns(0).DataType = GetType(Long)
        TableExpAll.Columns(4).DataType = GetType(Date)
        TableExpAll.Columns(5).DataType = GetType(Double)
        ' Both sources are appended after their own Update_Evaluation_Data calls, so the combined
        ' table is built from already refreshed tables.
        TransferTable_Int_Table_Add(TableExpFix, TableExpAll)
        TransferTable_Int_Table_Add(TableExpVar, TableExpAll)
        Update_Evaluation_Data(TableExpAll, TableViewEvalExpAll, TableMonthlyDistrExpAll, EvalSumExpAll, lblOvervAmountExpAllValue, Sum_NameExpAll, Sum_AmountExpAll, Sum_ShowExpAll, StartDate, EndDate)

        ' The development tables are only rebuilt while the development view is active; other
        ' views leave them as they were.
        If EvalName = "Development" Then
            Me.Cursor = Cursors.WaitCursor
            Update_Development_Data(TableViewEvalInc, TableDevelopmentInc, Sum_NameInc, StartDate, EndDate)
            Update_Development_Data(TableViewEvalExpFix, TableDevelopmentExpFix, Sum_NameExpFix, StartDate, EndDate)
            Update_Development_Data(TableViewEvalExpVar, TableDevelopmentExpVar, Sum_NameExpVar, StartDate, EndDate)
            Update_Development_Data(TableViewEvalExpAll, TableDevelopmentExpAll, Sum_NameExpAll, StartDate, EndDate)
            Me.Cursor = Cursors.Default
        End If

        ' Keeps the title text before the first "(", so the date range can be replaced instead of
        ' appended again.
        If Me.Text.Contains("(") Then
            If Me.Text.Length > 0 Then
                For index = 0 To Me.Text.Length - 1
                    If Me.Text.Substring(index, 1) = "(" Then
                        Exit For

                    Else
                        ' NewText ends up holding the text before the "(" minus one trailing
                        ' character. For "Overview (a to b)" the last assignment happens at index
                        ' 8 and gives "Overview", dropping the space; if "(" is the first
                        ' character, NewText stays empty.
                        NewText = Me.Text.Substring(0, index)
                    End If
                Next
            End If
        Else
            NewText = Me.Text
        End If

        ' The rebuilt title uses the same format as Select_Button.
        Select Case MainOptions.Language
            Case "Deutsch"
                Me.Text = NewText & " (" & StartDate & " bis " & EndDate & ")"
            Case "English"
                Me.Text = NewText & " (" & StartDate & " to " & EndDate & ")"
            Case Else
                Me.Text = NewText & " (" & StartDate & " to " & EndDate & ")"
        End Select

        ' The monthly breakdown is only offered when the range spans more than one calendar month;
        ' otherwise the total view is forced back on.
        If (StartDate.Year <> EndDate.Year) Or
            (StartDate.Year = EndDate.Year And StartDate.Month <> EndDate.Month) Then
            rdbOvervMonthly.Enabled = True
        Else
            rdbOvervMonthly.Enabled = False
            rdbOvervTotal.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Sets the profit label to income minus fixed and variable expenses, shown in red when
    ''' negative.
    ''' </summary>
    Private Sub Update_Profit()

        If lblOvervIncValue.Text <> "Error" And lblOvervIncValue.Text <> "Fehler" And
            lblOvervExpFixValue.Text <> "Error" And lblOvervExpFixValue.Text <> "Fehler" And
            lblOvervExpVarValue.Text <> "Error" And lblOvervExpVarValue.Text <> "Fehler" Then

            ' If any value label is empty, the profit is shown as "0.00" instead of being
            ' computed.
            If lblOvervIncValue.Text <> "" And lblOvervExpFixValue.Text <> "" And lblOvervExpVarValue.Text <> "" Then

                ' The label texts are parsed with CDbl, which follows the current culture, so they
                ' must be in the format of that culture; the result is formatted with two
                ' decimals.
                lblOvervProfitValue.Text = Format(CDbl(lblOvervIncValue.Text) - CDbl(lblOvervExpFixValue.Text) - CDbl(lblOvervExpVarValue.Text), "0.00")
                If CDbl(lblOvervIncValue.Text) - CDbl(lblOvervExpFixValue.Text) - CDbl(lblOvervExpVarValue.Text) < 0 Then
                    lblOvervProfitValue.ForeColor = Color.Red
                Else
                    lblOvervProfitValue.ForeColor = Color.Black
                End If

            Else
                lblOvervProfitValue.Text = "0.00"
            End If
        Else
            ' Any error word in one of the inputs makes the profit show the error word of the
            ' current language.
            Select Case MainOptions.Language
                Case "Deutsch"
                    lblOvervProfitValue.Text = "Fehler"
                Case "English"
                    lblOvervProfitValue.Text = "Error"
                Case "Espanol"
                    lblOvervProfitValue.Text = "Error"
                Case Else
                    lblOvervProfitValue.Text = "Error"
            End Select
        End If
    End Sub

End Class
