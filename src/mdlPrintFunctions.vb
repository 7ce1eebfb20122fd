''' <summary>
''' Draws budget summaries onto a Graphics surface: a text table of income, expenses and balance,
''' bar charts of totals and of monthly figures, a legend, pie and column charts of expense amounts,
''' a line chart of values over time, and a title band. Every routine places its output as fractions
''' of a caller-supplied rectangle. Labels come from MainOptions.Language, the currency name from
''' MainOptions.DefCurr, and colours and layout switches from GraphicOptions. Amounts that are not
''' above -1 are treated as unavailable and are skipped or shown with an error label. SetPrintUnits
''' replaces the unit and transform of the Graphics it receives, so it has to run before the other
''' routines draw on that Graphics.
''' </summary>
Module mdlPrintFunctions

    ''' <summary>
    ''' Prints one row per figure with the label at 2% of the table width, the amount right-aligned
    ''' so it ends at 80%, and the currency name starting at 85%. The rows are income, total
    ''' expenses, the fixed and variable detail, a separator line, and then profit or loss. Each row
    ''' moves down by one small-font row height, and StartXPos is reset at the start of each row.
    ''' </summary>
    Public Sub Print_OverviewTable(ByRef Graphic As Graphics, ByVal GraphSumInc As Double, ByVal GraphSumExpFix As Double, ByVal GraphSumExpVar As Double, ByRef RectTable As Rectangle, ByVal PrintFont As Font) 'Drucke Übersicht
        Dim SumText(6), NotDefText As String
        Dim StartXPos, StartYPos As Single
        ' The bold Arial font has the same size as PrintFont. It is used for the main rows and the
        ' balance, while the fixed and variable detail rows use PrintFont.
        Dim SmallPrintFont As New Font("Arial", PrintFont.Size, FontStyle.Bold)
        Dim TextHeightNormFont, TextHeightSmallFont As Single
        Dim MyPen As Pen = New Pen(Drawing.Color.DarkGray)
        Dim Temp As Double

        ' Row height is 1.3 times the measured height of "X", which leaves space between rows. The
        ' normal-font height only sets the gap above the first row.
        TextHeightNormFont = CSng(1.3 * Graphic.MeasureString("X", PrintFont).Height)
        TextHeightSmallFont = CSng(1.3 * Graphic.MeasureString("X", SmallPrintFont).Height)
        ' Each operand is rounded to two decimals by formatting it and parsing it back, so the
        ' balance equals the difference of the printed amounts. Example: income 1.006, fixed 0.503
        ' and variable 0.503 give a raw difference of 0.000, but the printed figures 1.01 - (0.50
        ' + 0.50) give 0.01, and 0.01 is what appears.
        Temp = CDbl(Format(GraphSumInc, "0.00")) - (CDbl(Format(GraphSumExpFix, "0.00")) + CDbl(Format(GraphSumExpVar, "0.00")))

        'Festlegung der zu verwendenden Sprache
        Select Case MainOptions.Language
            ' Only "Deutsch" gets German labels; "English" and every other setting get the English
            ' ones. Index 6 holds the error label used in place of an amount that is not above -1.
            Case "Deutsch"
                SumText(0) = "Einnahmen"
                SumText(1) = "Ausgaben"
                SumText(2) = "Fixe Ausg."
                SumText(3) = "Variable Ausg."
                SumText(4) = "Fehlbetrag"
                SumText(5) = "Überschuss"
                SumText(6) = "Fehler"

            Case "English"
                SumText(0) = "Income"
                SumText(1) = "Expenses"
                SumText(2) = "Fixed Exp."
                SumText(3) = "Variable Exp."
                SumText(4) = "Loss"
                SumText(5) = "Profit"
                SumText(6) = "Error"

            Case Else
                SumText(0) = "Income"
                SumText(1) = "Expenses"
                SumText(2) = "Fixed Exp."
                SumText(3) = "Variable Exp."
                SumText(4) = "Loss"
                SumText(5) = "Profit"
                SumText(6) = "Error"
        End Select

        'Chart-Head drucke (Titel)
        StartXPos = CSng(RectTable.Left + RectTable.Width * 0.02)
        ' The first row sits one normal-font row height below the table top.
        StartYPos = CSng(RectTable.Top + TextHeightNormFont)
        Graphic.DrawString(SumText(0), SmallPrintFont, Brushes.Black, StartXPos, StartYPos)
        ' An income of -1 or lower prints the error label instead of a number. The label is
        ' right-aligned at the same 80% mark as an amount.
        If GraphSumInc > -1 Then
            ' Right alignment subtracts the measured text width from the 80% mark. Example: with
            ' left 100 and width 500, a 60-wide amount is drawn at 100 + 400 - 60 = 440, so it
            ' ends at 500.
            StartXPos = CSng((RectTable.Left + 0.8 * RectTable.Width) - Graphic.MeasureString(Format(GraphSumInc, "0.00"), SmallPrintFont).Width)
            Graphic.DrawString(Format(GraphSumInc, "0.00"), SmallPrintFont, Brushes.Black, StartXPos, StartYPos)
        Else
            StartXPos = CSng((RectTable.Left + 0.8 * RectTable.Width) - Graphic.MeasureString(SumText(6), SmallPrintFont).Width)
            Graphic.DrawString(SumText(6), SmallPrintFont, Brushes.Black, StartXPos, StartYPos)
        End If
        StartXPos = CSng((RectTable.Left + 0.85 * RectTable.Width))
        Graphic.DrawString(MainOptions.DefCurr.Name, SmallPrintFont, Brushes.Black, StartXPos, StartYPos)

        StartXPos = CSng(RectTable.Left + RectTable.Width * 0.02)
        StartYPos += TextHeightSmallFont
        Graphic.DrawString(SumText(1), SmallPrintFont, Brushes.Black, StartXPos, StartYPos)
        ' The expenses row shows the sum of fixed and variable expenses only when both are above
        ' -1; otherwise it shows the error label.
        If GraphSumExpFix > -1 And GraphSumExpVar > -1 Then
            StartXPos = CSng((RectTable.Left + 0.8 * RectTable.Width) - Graphic.MeasureString(Format(GraphSumExpFix + GraphSumExpVar, "0.00"), SmallPrintFont).Width)
            Graphic.DrawString(Format(GraphSumExpFix + GraphSumExpVar, "0.00"), SmallPrintFont, Brushes.Black, StartXPos, StartYPos)
        Else
            StartXPos = CSng((RectTable.Left + 0.8 * RectTable.Width) - Graphic.MeasureString(SumText(6), SmallPrintFont).Width)
            Graphic.DrawString(SumText(6), SmallPrintFont, Brushes.Black, StartXPos, StartYPos)
        End If
        StartXPos = CSng((RectTable.Left + 0.85 * RectTable.Width))
        Graphic.DrawString(MainOptions.DefCurr.Name, SmallPrintFont, Brushes.Black, StartXPos, StartYPos)

        ' In portrait, fixed and variable expenses each get a row indented to 4% in the regular
        ' font. The "(" before the amount and the ")" after the currency name bracket the pair as
        ' a breakdown of the expenses row.
        If GraphicOptions.PrintPortrait Then
            StartXPos = CSng(RectTable.Left + RectTable.Width * 0.04)
            StartYPos += TextHeightSmallFont
            Graphic.DrawString(SumText(2), PrintFont, Brushes.Black, StartXPos, StartYPos)
            If GraphSumExpFix > -1 Then
                ' The opening bracket is measured together with the amount, so the bracket, not
                ' the digits, moves left and the digits still end at 80%.
                StartXPos = CSng((RectTable.Left + 0.8 * RectTable.Width) - Graphic.MeasureString("(" + Format(GraphSumExpFix, "0.00"), PrintFont).Width)
                Graphic.DrawString("(" + Format(GraphSumExpFix, "0.00"), PrintFont, Brushes.Black, StartXPos, StartYPos)
            Else
                StartXPos = CSng((RectTable.Left + 0.8 * RectTable.Width) - Graphic.MeasureString("(" + SumText(6), PrintFont).Width)
                Graphic.DrawString("(" + SumText(6), PrintFont, Brushes.Black, StartXPos, StartYPos)
            End If
            StartXPos = CSng((RectTable.Left + 0.85 * RectTable.Width))
            Graphic.DrawString(MainOptions.DefCurr.Name + ")", PrintFont, Brushes.Black, StartXPos, StartYPos)

            StartXPos = CSng(RectTable.Left + RectTable.Width * 0.04)
            StartYPos += TextHeightSmallFont
            Graphic.DrawString(SumText(3), PrintFont, Brushes.Black, StartXPos, StartYPos)
            If GraphSumExpVar > -1 Then
                StartXPos = CSng((RectTable.Left + 0.8 * RectTable.Width) - Graphic.MeasureString("(" + Format(GraphSumExpVar, "0.00"), PrintFont).Width)
                Graphic.DrawString("(" + Format(GraphSumExpVar, "0.00"), PrintFont, Brushes.Black, StartXPos, StartYPos)
            Else
                StartXPos = CSng((RectTable.Left + 0.8 * RectTable.Width) - Graphic.MeasureString("(" + SumText(6), PrintFont).Width)
                Graphic.DrawString("(" + SumText(6), PrintFont, Brushes.Black, StartXPos, StartYPos)
            End If
            StartXPos = CSng((RectTable.Left + 0.85 * RectTable.Width))
            Graphic.DrawString(MainOptions.DefCurr.Name + ")", PrintFont, Brushes.Black, StartXPos, StartYPos)

        Else
            ' In landscape, StartYPos is not advanced, so the breakdown shares the expenses row.
            ' It starts after the expenses label plus half the label's width again, and both
            ' amounts and currency names go into one bracketed string.
            StartXPos = CSng(RectTable.Left + RectTable.Width * 0.02 + Graphic.MeasureString(SumText(1), SmallPrintFont).Width * 1.5)
            Graphic.DrawString("(" + SumText(2) + ": " + Format(GraphSumExpFix, "0.00") + " " + MainOptions.DefCurr.Name + " + " + SumText(3) + ": " + Format(GraphSumExpVar, "0.00") + " " + MainOptions.DefCurr.Name + ")", PrintFont, Brushes.Black, StartXPos, StartYPos)
        End If

        ' The separator runs from 2% to 98% of the width, one row below the last expense line.
        ' Another row gap follows before the balance.
        StartXPos = CSng(RectTable.Left + RectTable.Width * 0.02)
        StartYPos += TextHeightSmallFont
        Graphic.DrawLine(MyPen, StartXPos, StartYPos, CSng(RectTable.Right - RectTable.Width * 0.02), StartYPos)
        StartYPos += TextHeightSmallFont

        ' A balance appears only when all three inputs are above -1. A balance of zero or more is
        ' printed in black with the profit label; a negative one is printed entirely in red with
        ' the loss label.
        If GraphSumInc > -1 And GraphSumExpFix > -1 And GraphSumExpVar > -1 Then
            If Temp >= 0 Then
                Graphic.DrawString(SumText(5), SmallPrintFont, Brushes.Black, StartXPos, StartYPos)
                ' StartXPos is still at the left margin here from the separator step, so the label
                ' goes at 2% before the amount is right-aligned at 80%.
                StartXPos = CSng((RectTable.Left + 0.8 * RectTable.Width) - Graphic.MeasureString(Format(Temp, "0.00"), SmallPrintFont).Width)

                Graphic.DrawString(Format(Temp, "0.00"), SmallPrintFont, Brushes.Black, StartXPos, StartYPos)
                StartXPos = CSng((RectTable.Left + 0.85 * RectTable.Width))
                Graphic.DrawString(MainOptions.DefCurr.Name, SmallPrintFont, Brushes.Black, StartXPos, StartYPos)
            Else
                Graphic.DrawString(SumText(4), SmallPrintFont, Brushes.Red, StartXPos, StartYPos)

                StartXPos = CSng((RectTable.Left + 0.8 * RectTable.Width) - Graphic.MeasureString(Format(Temp, "0.00"), SmallPrintFont).Width)
                Graphic.DrawString(Format(Temp, "0.00"), SmallPrintFont, Brushes.Red, StartXPos, StartYPos)
                StartXPos = CSng((RectTable.Left + 0.85 * RectTable.Width))
                Graphic.DrawString(MainOptions.DefCurr.Name, SmallPrintFont, Brushes.Red, StartXPos, StartYPos)
            End If
        Else
            ' If any input is unavailable, only the error label is printed, right-aligned at 80%,
            ' with no balance label on the left.
            StartXPos = CSng((RectTable.Left + 0.8 * RectTable.Width) - Graphic.MeasureString(SumText(6), SmallPrintFont).Width)
            Graphic.DrawString(SumText(6), SmallPrintFont, Brushes.Black, StartXPos, StartYPos)
        End If

    End Sub


    ''' <summary>
    ''' Draws four bars: income, fixed expenses, variable expenses and the balance (income minus
    ''' both expenses). The bars span 80% of the chart height above a bottom margin of 10%. When any
    ''' value is negative, the scale covers max + |min| and the zero line rises above the bottom
    ''' margin.
    ''' </summary>
    Public Sub Print_OverviewShort(ByRef Graphic As Graphics, ByVal SumInc As Double, ByVal SumExpFix As Double, ByVal SumExpVar As Double, ByVal Shadow As Boolean, ByRef RectChart As Rectangle, ByVal PrintFont As Font)
        Dim Brush_Einn, Brush_Aus_Fix, Brush_Aus_Var, Brush_Neg_Wert As SolidBrush
        Dim Brush_Schatten, Brush_Black As SolidBrush
        Dim DrawPen As Pen
        Dim cSummeEinn, cSummeAus_Fix, cSummeAus_Var As Double
        Dim cMaxSumme, cMinSumme, cMaxSumme_Temp As Double
        Dim cStartXPos As Single
        Dim ciEbene As Integer
        Dim Bar_Width, Border_Width, Gap_Width As Single
        Dim Shadow_Width As Single
        ' Three datasets are counted here, but the divisor NumDatasets + 1 gives four equal slots,
        ' one per bar, including the balance bar.
        Const NumDatasets As Integer = 3
        Dim SumText(4) As String

        Brush_Einn = New SolidBrush(GraphicOptions.OvervColumnCol_1)
        Brush_Aus_Fix = New SolidBrush(GraphicOptions.OvervColumnCol_2)
        Brush_Aus_Var = New SolidBrush(GraphicOptions.OvervColumnCol_3)
        Brush_Neg_Wert = New SolidBrush(GraphicOptions.OvervColumnCol_4)
        Brush_Schatten = New SolidBrush(Drawing.Color.Gray)
        Brush_Black = New SolidBrush(Drawing.Color.Black)
        DrawPen = New Pen(Drawing.Color.DarkGray)
        ' The brushes and pen are disposed in the Finally block, which also runs when the sum
        ' checks below leave through Exit Sub.
        Try

        ' Shadows are offset right and down by 1.25% of the chart width, for example 12.5 units on
        ' a chart 1000 wide.
        Shadow_Width = CSng(0.0125 * RectChart.Width)
        Bar_Width = 0.16F
        Border_Width = 0.1F
        ' Bar_Width and Border_Width are fractions of the width, while Gap_Width is an absolute
        ' length. Example for width 1000: slots are (1000 - 200) / 4 = 200 wide, so the gap is 200
        ' - 160 = 40. The bars start at 120, 320, 520 and 720, and the last one ends at 880, which
        ' leaves 20 before the right border at 900, the same as on the left.
        Gap_Width = (RectChart.Width - (2 * Border_Width * RectChart.Width)) / (NumDatasets + 1) - Bar_Width * RectChart.Width
        DrawPen.Width = 0.1F

        'Festlegung der zu verwendenden Sprache
        Select Case MainOptions.Language
            ' Besides German and English, "Espanol" has its own labels here; any other setting
            ' falls back to English. Index 3 is the loss label and index 4 is the profit label.
            Case "Deutsch"
                SumText(0) = "Einnahmen"
                SumText(1) = "Fixe Ausg."
                SumText(2) = "Variable Ausg."
                SumText(3) = "Fehlbetrag"
                SumText(4) = "Überschuss"

            Case "English"
                SumText(0) = "Income"
                SumText(1) = "Fixed Exp."
                SumText(2) = "Variable Exp."
                SumText(3) = "Loss"
                SumText(4) = "Profit"

            Case "Espanol"
                SumText(0) = "Ingresos"
                SumText(1) = "Gast. fijos"
                SumText(2) = "Gast. var."
                SumText(3) = "Pérdidas"
                SumText(4) = "Ganancias "
            Case Else
                SumText(0) = "Income"
                SumText(1) = "Fixed Exp."
                SumText(2) = "Variable Exp."
                SumText(3) = "Loss"
                SumText(4) = "Profit"
        End Select

        ' A total of exactly -1 means the figure is unavailable, and nothing is drawn.
        If SumInc = -1 Or SumExpFix = -1 Or SumExpVar = -1 Then Exit Sub 'Prüfe, ob Summen größer 0 sind
        ' When all three totals are zero, the maximum is zero, and the positive branch would
        ' divide every bar height by it, so the chart is skipped.
        If SumInc = 0 And SumExpFix = 0 And SumExpVar = 0 Then Exit Sub 'Prüfe, ob Summen größer 0 sind

        'Bestimme den größten und den kleinsten Wert
        cMaxSumme = System.Math.Max(SumInc, SumExpFix)
        ' The maximum and minimum are taken over all four bar values, balance included. Example:
        ' income 1000, fixed 600 and variable 600 give a balance of -200, so the maximum is 1000,
        ' the minimum is -200, and the negative layout is used.
        cMaxSumme = System.Math.Max(cMaxSumme, SumExpVar)
        cMaxSumme = System.Math.Max(cMaxSumme, SumInc - (SumExpFix + SumExpVar))
        cMinSumme = System.Math.Min(SumInc, SumExpFix)
        cMinSumme = System.Math.Min(cMinSumme, SumExpVar)
        cMinSumme = System.Math.Min(cMinSumme, SumInc - (SumExpFix + SumExpVar))
        ' The negative layout maps max + |min| onto 80% of the height and places the zero line
        ' |min| / (max + |min|) of that span above the bottom margin. Example with height 500, max
        ' 1000 and min -200: the span is 400 and the zero line sits 50 + 66.7 above the bottom.
        ' The income bar's top is 50 + 400 above the bottom, and its height of 333.3 ends exactly
        ' on the zero line.
        If cMinSumme < 0 Then 'Prüfe auf negativen Wert
            'Berechne die Startpositionen und Maximalwerte
            cStartXPos = RectChart.Left + Border_Width * RectChart.Width 'Welcher Startwert in X-Richtung?
            ' The shadow moves right and down by Shadow_Width, and its height shrinks by the same
            ' amount, so its bottom edge stays level with the bar's bottom edge on the zero line.
            If Shadow Then Graphic.FillRectangle(Brush_Schatten, cStartXPos + Gap_Width / 2 + Shadow_Width, CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.1 + Shadow_Width - ((SumInc + System.Math.Abs(cMinSumme)) / (cMaxSumme + System.Math.Abs(cMinSumme))) * RectChart.Height * 0.8), Bar_Width * RectChart.Width, CSng(((SumInc / (cMaxSumme + System.Math.Abs(cMinSumme))) * RectChart.Height * 0.8) - Shadow_Width))
            Graphic.FillRectangle(Brush_Einn, cStartXPos + Gap_Width / 2, CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.1 - ((SumInc + System.Math.Abs(cMinSumme)) / (cMaxSumme + System.Math.Abs(cMinSumme))) * RectChart.Height * 0.8), Bar_Width * RectChart.Width, CSng((SumInc / (cMaxSumme + System.Math.Abs(cMinSumme))) * RectChart.Height * 0.8))
            ' Category labels sit 2% of the height below the zero line (0.08 against the 0.1
            ' margin), centred under the bar.
            Graphic.DrawString(SumText(0), PrintFont, Brush_Black, CSng(cStartXPos + Gap_Width / 2 + (Bar_Width * RectChart.Width / 2) - (Graphic.MeasureString(SumText(0), PrintFont).Width / 2)), CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.08 - (System.Math.Abs(cMinSumme) / (cMaxSumme + System.Math.Abs(cMinSumme))) * RectChart.Height * 0.8))
            ' With value display on, the amount and currency name are centred 5% of the height
            ' above the bar top.
            If GraphicOptions.OvervShowValues Then Graphic.DrawString(Format(SumInc, "0.00") + " " + MainOptions.DefCurr.Name, PrintFont, Brush_Black, CSng(cStartXPos + Gap_Width / 2 + (Bar_Width * RectChart.Width / 2) - (Graphic.MeasureString(Format(SumInc, "0.00") + " " + MainOptions.DefCurr.Name, PrintFont).Width / 2)), CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.15 - ((SumInc + System.Math.Abs(cMinSumme)) / (cMaxSumme + System.Math.Abs(cMinSumme))) * RectChart.Height * 0.8))
            ' Each bar moves right by one bar width plus one gap, which is one slot.
            cStartXPos = cStartXPos + Bar_Width * RectChart.Width + Gap_Width
            If Shadow Then Graphic.FillRectangle(Brush_Schatten, cStartXPos + Gap_Width / 2 + Shadow_Width, CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.1 + Shadow_Width - ((SumExpFix + System.Math.Abs(cMinSumme)) / (cMaxSumme + System.Math.Abs(cMinSumme))) * RectChart.Height * 0.8), Bar_Width * RectChart.Width, CSng(((SumExpFix / (cMaxSumme + System.Math.Abs(cMinSumme))) * RectChart.Height * 0.8) - Shadow_Width))
            Graphic.FillRectangle(Brush_Aus_Fix, cStartXPos + Gap_Width / 2, CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.1 - ((SumExpFix + System.Math.Abs(cMinSumme)) / (cMaxSumme + System.Math.Abs(cMinSumme))) * RectChart.Height * 0.8), Bar_Width * RectChart.Width, CSng((SumExpFix / (cMaxSumme + System.Math.Abs(cMinSumme))) * RectChart.Height * 0.8))
            Graphic.DrawString(SumText(1), PrintFont, Brush_Black, CSng(cStartXPos + Gap_Width / 2 + (Bar_Width * RectChart.Width / 2) - (Graphic.MeasureString(SumText(1), PrintFont).Width / 2)), CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.08 - (System.Math.Abs(cMinSumme) / (cMaxSumme + System.Math.Abs(cMinSumme))) * RectChart.Height * 0.8))
            If GraphicOptions.OvervShowValues Then Graphic.DrawString(Format(SumExpFix, "0.00") + " " + MainOptions.DefCurr.Name, PrintFont, Brush_Black, CSng(cStartXPos + Gap_Width / 2 + (Bar_Width * RectChart.Width / 2) - (Graphic.MeasureString(Format(SumExpFix, "0.00") + " " + MainOptions.DefCurr.Name, PrintFont).Width / 2)), CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.15 - ((SumExpFix + System.Math.Abs(cMinSumme)) / (cMaxSumme + System.Math.Abs(cMinSumme))) * RectChart.Height * 0.8))
            cStartXPos = cStartXPos + Bar_Width * RectChart.Width + Gap_Width
            If Shadow Then Graphic.FillRectangle(Brush_Schatten, cStartXPos + Gap_Width / 2 + Shadow_Width, CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.1 + Shadow_Width - ((SumExpVar + System.Math.Abs(cMinSumme)) / (cMaxSumme + System.Math.Abs(cMinSumme))) * RectChart.Height * 0.8), Bar_Width * RectChart.Width, CSng(((SumExpVar / (cMaxSumme + System.Math.Abs(cMinSumme))) * RectChart.Height * 0.8) - Shadow_Width))
            Graphic.FillRectangle(Brush_Aus_Var, cStartXPos + Gap_Width / 2, CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.1 - ((SumExpVar + System.Math.Abs(cMinSumme)) / (cMaxSumme + System.Math.Abs(cMinSumme))) * RectChart.Height * 0.8), Bar_Width * RectChart.Width, CSng((SumExpVar / (cMaxSumme + System.Math.Abs(cMinSumme))) * RectChart.Height * 0.8))
            Graphic.DrawString(SumText(2), PrintFont, Brush_Black, CSng(cStartXPos + Gap_Width / 2 + (Bar_Width * RectChart.Width / 2) - (Graphic.MeasureString(SumText(2), PrintFont).Width / 2)), CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.08 - (System.Math.Abs(cMinSumme) / (cMaxSumme + System.Math.Abs(cMinSumme))) * RectChart.Height * 0.8))
            If GraphicOptions.OvervShowValues Then Graphic.DrawString(Format(SumExpVar, "0.00") + " " + MainOptions.DefCurr.Name, PrintFont, Brush_Black, CSng(cStartXPos + Gap_Width / 2 + (Bar_Width * RectChart.Width / 2) - (Graphic.MeasureString(Format(SumExpVar, "0.00") + " " + MainOptions.DefCurr.Name, PrintFont).Width / 2)), CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.15 - ((SumExpVar + System.Math.Abs(cMinSumme)) / (cMaxSumme + System.Math.Abs(cMinSumme))) * RectChart.Height * 0.8))
            cStartXPos = cStartXPos + Bar_Width * RectChart.Width + Gap_Width
            ' The fourth bar hangs down from the zero line, with a height of |min| on the same
            ' scale. Its shadow therefore grows by Shadow_Width instead of shrinking, so the
            ' shadow shows below the bar.
            If Shadow Then Graphic.FillRectangle(Brush_Schatten, cStartXPos + Gap_Width / 2 + Shadow_Width, CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.1 - (System.Math.Abs(cMinSumme) / (cMaxSumme + System.Math.Abs(cMinSumme))) * RectChart.Height * 0.8), Bar_Width * RectChart.Width, CSng(((System.Math.Abs(cMinSumme) / (cMaxSumme + System.Math.Abs(cMinSumme))) * RectChart.Height * 0.8) + Shadow_Width))       'Schatten
            Graphic.FillRectangle(Brush_Neg_Wert, cStartXPos + Gap_Width / 2, CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.1 - (System.Math.Abs(cMinSumme) / (cMaxSumme + System.Math.Abs(cMinSumme))) * RectChart.Height * 0.8), Bar_Width * RectChart.Width, CSng((System.Math.Abs(cMinSumme) / (cMaxSumme + System.Math.Abs(cMinSumme))) * RectChart.Height * 0.8))
            ' Because the bar hangs downward, the loss label is placed above the zero line and the
            ' balance amount near the bottom edge at 93% of the height, the reverse of the other
            ' bars.
            Graphic.DrawString(SumText(3), PrintFont, Brush_Black, CSng(cStartXPos + Gap_Width / 2 + (Bar_Width * RectChart.Width / 2) - (Graphic.MeasureString(SumText(3), PrintFont).Width / 2)), CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.15 - (System.Math.Abs(cMinSumme) / (cMaxSumme + System.Math.Abs(cMinSumme))) * RectChart.Height * 0.8))
            If GraphicOptions.OvervShowValues Then Graphic.DrawString(Format(SumInc - (SumExpFix + SumExpVar), "0.00") + " " + MainOptions.DefCurr.Name, PrintFont, Brush_Black, CSng(cStartXPos + Gap_Width / 2 + (Bar_Width * RectChart.Width / 2) - (Graphic.MeasureString(Format(SumInc - (SumExpFix + SumExpVar), "0.00") + " " + MainOptions.DefCurr.Name, PrintFont).Width / 2)), CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.07))


            ' The zero line runs between the two borders at the height where every bar above
            ' starts.
            Graphic.DrawLine(DrawPen, CSng(RectChart.Left + Border_Width * RectChart.Width), CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.1 - (System.Math.Abs(cMinSumme) / (cMaxSumme + System.Math.Abs(cMinSumme))) * RectChart.Height * 0.8), CSng(RectChart.Left + RectChart.Width - Border_Width * RectChart.Width), CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.1 - (System.Math.Abs(cMinSumme) / (cMaxSumme + System.Math.Abs(cMinSumme))) * RectChart.Height * 0.8))

        Else 'kein negativer Wert
            'Berechne die Startpositionen und Maximalwerte
            cStartXPos = RectChart.Left + Border_Width * RectChart.Width 'Welcher Startwert in X-Richtung?
            ' Without negative values, every bar rises from the line at 90% of the height and is
            ' scaled by the maximum alone. Example with height 500 and max 1000: an income of 1000
            ' is 400 high and its top is 450 above the bottom.
            If Shadow Then Graphic.FillRectangle(Brush_Schatten, cStartXPos + Gap_Width / 2 + Shadow_Width, CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.1 + Shadow_Width - (SumInc / cMaxSumme) * RectChart.Height * 0.8), Bar_Width * RectChart.Width, CSng(((SumInc / cMaxSumme) * RectChart.Height * 0.8) - Shadow_Width))
            Graphic.FillRectangle(Brush_Einn, cStartXPos + Gap_Width / 2, CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.1 - (SumInc / cMaxSumme) * RectChart.Height * 0.8), Bar_Width * RectChart.Width, CSng((SumInc / cMaxSumme) * RectChart.Height * 0.8))
            Graphic.DrawString(SumText(0), PrintFont, Brush_Black, CSng(cStartXPos + Gap_Width / 2 + (Bar_Width * RectChart.Width / 2) - (Graphic.MeasureString(SumText(0), PrintFont).Width / 2)), CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.08))
            If GraphicOptions.OvervShowValues Then Graphic.DrawString(Format(SumInc, "0.00") + " " + MainOptions.DefCurr.Name, PrintFont, Brush_Black, CSng(cStartXPos + Gap_Width / 2 + (Bar_Width * RectChart.Width / 2) - (Graphic.MeasureString(Format(SumInc, "0.00") + " " + MainOptions.DefCurr.Name, PrintFont).Width / 2)), CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.15 - (SumInc / cMaxSumme) * RectChart.Height * 0.8))
            cStartXPos = cStartXPos + Bar_Width * RectChart.Width + Gap_Width
            If Shadow Then Graphic.FillRectangle(Brush_Schatten, cStartXPos + Gap_Width / 2 + Shadow_Width, CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.1 + Shadow_Width - (SumExpFix / cMaxSumme) * RectChart.Height * 0.8), Bar_Width * RectChart.Width, CSng(((SumExpFix / cMaxSumme) * RectChart.Height * 0.8) - Shadow_Width))
            Graphic.FillRectangle(Brush_Aus_Fix, cStartXPos + Gap_Width / 2, CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.1 - (SumExpFix / cMaxSumme) * RectChart.Height * 0.8), Bar_Width * RectChart.Width, CSng((SumExpFix / cMaxSumme) * RectChart.Height * 0.8))
            Graphic.DrawString(SumText(1), PrintFont, Brush_Black, CSng(cStartXPos + Gap_Width / 2 + (Bar_Width * RectChart.Width / 2) - (Graphic.MeasureString(SumText(1), PrintFont).Width / 2)), CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.08))
            If GraphicOptions.OvervShowValues Then Graphic.DrawString(Format(SumExpFix, "0.00") + " " + MainOptions.DefCurr.Name, PrintFont, Brush_Black, CSng(cStartXPos + Gap_Width / 2 + (Bar_Width * RectChart.Width / 2) - (Graphic.MeasureString(Format(SumExpFix, "0.00") + " " + MainOptions.DefCurr.Name, PrintFont).Width / 2)), CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.15 - (SumExpFix / cMaxSumme) * RectChart.Height * 0.8))
            cStartXPos = cStartXPos + Bar_Width * RectChart.Width + Gap_Width
            If Shadow Then Graphic.FillRectangle(Brush_Schatten, cStartXPos + Gap_Width / 2 + Shadow_Width, CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.1 + Shadow_Width - (SumExpVar / cMaxSumme) * RectChart.Height * 0.8), Bar_Width * RectChart.Width, CSng(((SumExpVar / cMaxSumme) * RectChart.Height * 0.8) - Shadow_Width))
            Graphic.FillRectangle(Brush_Aus_Var, cStartXPos + Gap_Width / 2, CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.1 - (SumExpVar / cMaxSumme) * RectChart.Height * 0.8), Bar_Width * RectChart.Width, CSng((SumExpVar / cMaxSumme) * RectChart.Height * 0.8))
            Graphic.DrawString(SumText(2), PrintFont, Brush_Black, CSng(cStartXPos + Gap_Width / 2 + (Bar_Width * RectChart.Width / 2) - (Graphic.MeasureString(SumText(2), PrintFont).Width / 2)), CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.08))
            If GraphicOptions.OvervShowValues Then Graphic.DrawString(Format(SumExpVar, "0.00") + " " + MainOptions.DefCurr.Name, PrintFont, Brush_Black, CSng(cStartXPos + Gap_Width / 2 + (Bar_Width * RectChart.Width / 2) - (Graphic.MeasureString(Format(SumExpVar, "0.00") + " " + MainOptions.DefCurr.Name, PrintFont).Width / 2)), CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.15 - (SumExpVar / cMaxSumme) * RectChart.Height * 0.8))
            cStartXPos = cStartXPos + Bar_Width * RectChart.Width + Gap_Width
            If Shadow Then Graphic.FillRectangle(Brush_Schatten, cStartXPos + Gap_Width / 2 + Shadow_Width, CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.1 + Shadow_Width - ((SumInc - (SumExpFix + SumExpVar)) / cMaxSumme) * RectChart.Height * 0.8), Bar_Width * RectChart.Width, CSng((((SumInc - (SumExpFix + SumExpVar)) / cMaxSumme) * RectChart.Height * 0.8) - Shadow_Width))
            ' The balance bar uses the fourth colour in both layouts. Here it gets the profit
            ' label because the balance is not below zero in this branch.
            Graphic.FillRectangle(Brush_Neg_Wert, cStartXPos + Gap_Width / 2, CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.1 - ((SumInc - (SumExpFix + SumExpVar)) / cMaxSumme) * RectChart.Height * 0.8), Bar_Width * RectChart.Width, CSng(((SumInc - (SumExpFix + SumExpVar)) / cMaxSumme) * RectChart.Height * 0.8))
            Graphic.DrawString(SumText(4), PrintFont, Brush_Black, CSng(cStartXPos + Gap_Width / 2 + (Bar_Width * RectChart.Width / 2) - (Graphic.MeasureString(SumText(4), PrintFont).Width / 2)), CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.08))
            If GraphicOptions.OvervShowValues Then Graphic.DrawString(Format(SumInc - (SumExpFix + SumExpVar), "0.00") + " " + MainOptions.DefCurr.Name, PrintFont, Brush_Black, CSng(cStartXPos + Gap_Width / 2 + (Bar_Width * RectChart.Width / 2) - (Graphic.MeasureString(Format(SumInc - (SumExpFix + SumExpVar), "0.00") + " " + MainOptions.DefCurr.Name, PrintFont).Width / 2)), CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.15 - ((SumInc - (SumExpFix + SumExpVar)) / cMaxSumme) * RectChart.Height * 0.8))
            cStartXPos = cStartXPos + Bar_Width * RectChart.Width + Gap_Width

            ' The baseline at 90% of the height matches the bottom of every bar in this branch.
            Graphic.DrawLine(DrawPen, CSng(RectChart.Left + Border_Width * RectChart.Width), CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.1), CSng(RectChart.Left + RectChart.Width - Border_Width * RectChart.Width), CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.1))
        End If
        Finally
            ' The Finally block disposes every brush and the pen created before the Try, whichever
            ' branch ran.
            Brush_Einn.Dispose()
            Brush_Aus_Fix.Dispose()
            Brush_Aus_Var.Dispose()
            Brush_Neg_Wert.Dispose()
            Brush_Schatten.Dispose()
            Brush_Black.Dispose()
            DrawPen.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Draws a month-by-month chart from three tables whose columns 0, 1 and 2 are matched as
    ''' month, year and amount. Each month gets an income bar and an expense bar with the fixed part
    ''' stacked under the variable part. A colour key is drawn at the top and a Y scale on the left,
    ''' and month labels are shown for fewer than 40 months.
    ''' </summary>
    Public Sub Print_Overview_Long(ByRef Graphic As Graphics, ByVal Shadow As Boolean, ByVal TableMonthlyDistrInc As DataTable, ByVal TableMonthlyDistrExpFix As DataTable, ByVal TableMonthlyDistrExpVar As DataTable, ByVal StartDate As Date, ByVal EndDate As Date, ByRef RectChart As Rectangle, ByVal PrintFont As Font)
        Dim iColumns, iIndex1, iIndex2 As Integer
        Dim Titel(11), TableText(2) As String
        Dim cMaxY_Skala, Zero_Koord As Single
        Dim iMaxIndex As Integer = -1
        Dim cLen_Diag_emp_Fk1, cLen_Diag_ein_Fk1, cLen_Diag_ein_Fk2, cLen_Diag_emp_Fk2 As Single
        Dim iMonth, iYear As Integer
        Dim cStartXPos, Summe_Aus_Fest, Summe_Aus_Var As Single
        Dim GraphPen As Pen
        Dim TextBrush As SolidBrush
        Dim Brush_Einnahmen, Brush_Ausg_Fix, Brush_Ausg_Var, Brush_Schatten As SolidBrush


        ' Months are counted inclusively. Example: start month 11 and end month 2 of the following
        ' year give (12 - 11 + 1) + 0 * 12 + 2 = 4 columns, covering months 11, 12, 1 and 2.
        If StartDate.Year = EndDate.Year Then
            iColumns = EndDate.Month - StartDate.Month + 1
        Else
            iColumns = (12 - StartDate.Month + 1) + ((EndDate.Year - StartDate.Year - 1) * 12) + EndDate.Month
        End If

        ' Titel is read below as Titel(iMonth - 1), so it is expected to hold one label for each
        ' calendar month.
        Call Determine_MonthIndicators(Titel, iColumns)

        'Festlegung der zu verwendenden Sprache
        Select Case MainOptions.Language
            ' "Espanol" has its own key labels; settings other than the three listed get English.
            Case "Deutsch"
                TableText(0) = "Einnahmen"
                TableText(1) = "Fixe Ausg."
                TableText(2) = "Var. Ausg."
            Case "English"
                TableText(0) = "Income"
                TableText(1) = "Fixed Exp."
                TableText(2) = "Var. Exp."
            Case "Espanol"
                TableText(0) = "Ingresos"
                TableText(1) = "Gast. fijos"
                TableText(2) = "Gast. var."
            Case Else
                TableText(0) = "Income"
                TableText(1) = "Fixed Exp."
                TableText(2) = "Var. Exp."
        End Select

        Brush_Einnahmen = New SolidBrush(GraphicOptions.OvervColumnCol_1)
        Brush_Ausg_Fix = New SolidBrush(GraphicOptions.OvervColumnCol_2)
        Brush_Ausg_Var = New SolidBrush(GraphicOptions.OvervColumnCol_3)
        Brush_Schatten = New SolidBrush(Drawing.Color.Gray)
        GraphPen = New Pen(Drawing.Color.DarkGray)
        GraphPen.Width = 0.1F
        TextBrush = New SolidBrush(Drawing.Color.Black)

        ' The key is an outlined box from 10% to 90% of the width, between 5% and 15% of the
        ' height. Its three swatches start at 16%, 41% and 66%, each label starts right after its
        ' 10%-wide swatch, and the labels are centred vertically on the swatches.
        Graphic.DrawRectangle(GraphPen, CSng(RectChart.Left + RectChart.Width * 0.1), CSng(RectChart.Top + RectChart.Height * 0.05), CSng(RectChart.Width * 0.8), CSng(RectChart.Height * 0.1))
        Graphic.FillRectangle(Brush_Einnahmen, CSng(RectChart.Left + RectChart.Width * 0.16), CSng(RectChart.Top + RectChart.Height * 0.08), CSng(RectChart.Width * 0.1), CSng(RectChart.Height * 0.04))
        Graphic.DrawString(TableText(0), PrintFont, TextBrush, CSng(RectChart.Left + RectChart.Width * 0.26), CSng(RectChart.Top + RectChart.Height * 0.08 + RectChart.Height * 0.04 / 2 - Graphic.MeasureString("X", PrintFont).Height / 2))
        Graphic.FillRectangle(Brush_Ausg_Fix, CSng(RectChart.Left + RectChart.Width * 0.41), CSng(RectChart.Top + RectChart.Height * 0.08), CSng(RectChart.Width * 0.1), CSng(RectChart.Height * 0.04))
        Graphic.DrawString(TableText(1), PrintFont, TextBrush, CSng(RectChart.Left + RectChart.Width * 0.51), CSng(RectChart.Top + RectChart.Height * 0.08 + RectChart.Height * 0.04 / 2 - Graphic.MeasureString("X", PrintFont).Height / 2))
        Graphic.FillRectangle(Brush_Ausg_Var, CSng(RectChart.Left + RectChart.Width * 0.66), CSng(RectChart.Top + RectChart.Height * 0.08), CSng(RectChart.Width * 0.1), CSng(RectChart.Height * 0.04))
        Graphic.DrawString(TableText(2), PrintFont, TextBrush, CSng(RectChart.Left + RectChart.Width * 0.76), CSng(RectChart.Top + RectChart.Height * 0.08 + RectChart.Height * 0.04 / 2 - Graphic.MeasureString("X", PrintFont).Height / 2))


        'Bestimmung des größten Werts
        If TableMonthlyDistrInc.Rows.Count > 0 Then
            ' cMaxY_Skala starts at 0, so amounts of -1 or below never raise it. Column 2 holds
            ' the amount compared against the running maximum.
            For iIndex1 = 0 To TableMonthlyDistrInc.Rows.Count - 1
                cMaxY_Skala = Math.Max(cMaxY_Skala, TableMonthlyDistrInc.Rows(iIndex1).Item(2))
            Next
        End If
        If TableMonthlyDistrExpFix.Rows.Count > 0 Then
            For iIndex1 = 0 To TableMonthlyDistrExpFix.Rows.Count - 1
                cMaxY_Skala = Math.Max(cMaxY_Skala, TableMonthlyDistrExpFix.Rows(iIndex1).Item(2))

                'Ermittle die variablen Ausgaben
                If TableMonthlyDistrExpVar.Rows.Count > 0 Then
                    ' Because the expense bars are stacked, the maximum must also cover fixed plus
                    ' variable for the same month and year. iMaxIndex stays -1 when there is no
                    ' matching variable row or the matching row holds -1, and then no sum is
                    ' formed.
                    iMaxIndex = -1
                    For iIndex2 = 0 To TableMonthlyDistrExpVar.Rows.Count - 1
                        If TableMonthlyDistrExpFix.Rows(iIndex1).Item(0) = TableMonthlyDistrExpVar.Rows(iIndex2).Item(0) And TableMonthlyDistrExpFix.Rows(iIndex1).Item(1) = TableMonthlyDistrExpVar.Rows(iIndex2).Item(1) Then
                            If TableMonthlyDistrExpVar.Rows(iIndex2).Item(2) <> -1 Then iMaxIndex = iIndex2
                            ' Only the first row with the same month and year is used.
                            Exit For
                        End If
                    Next
                    If iMaxIndex > -1 Then
                        cMaxY_Skala = Math.Max(cMaxY_Skala, TableMonthlyDistrExpFix.Rows(iIndex1).Item(2) + TableMonthlyDistrExpVar.Rows(iMaxIndex).Item(2))
                    End If
                End If
            Next
        End If
        ' The same combination is checked from the variable side. It adds the case of a variable
        ' month whose fixed row appears in the fixed table only, and it uses the same first-match
        ' rule.
        If TableMonthlyDistrExpVar.Rows.Count > 0 Then
            For iIndex1 = 0 To TableMonthlyDistrExpVar.Rows.Count - 1
                cMaxY_Skala = Math.Max(cMaxY_Skala, TableMonthlyDistrExpVar.Rows(iIndex1).Item(2))

                If TableMonthlyDistrExpFix.Rows.Count > 0 Then
                    iMaxIndex = -1
                    For iIndex2 = 0 To TableMonthlyDistrExpFix.Rows.Count - 1
                        If TableMonthlyDistrExpVar.Rows(iIndex1).Item(0) = TableMonthlyDistrExpFix.Rows(iIndex2).Item(0) And TableMonthlyDistrExpVar.Rows(iIndex1).Item(1) = TableMonthlyDistrExpFix.Rows(iIndex2).Item(1) Then
                            If TableMonthlyDistrExpFix.Rows(iIndex2).Item(2) <> -1 Then iMaxIndex = iIndex2
                            Exit For
                        End If
                    Next
                    If iMaxIndex > -1 Then
                        cMaxY_Skala = Math.Max(cMaxY_Skala, TableMonthlyDistrExpVar.Rows(iIndex1).Item(2) + TableMonthlyDistrExpFix.Rows(iMaxIndex).Item(2))
                    End If
                End If
            Next
        End If


        ' Each month gets three slots of 80% of the width / columns / 3: income bar, expense bar
        ' and a one-slot gap. Example: width 900 and 12 columns give slots of 720 / 12 / 3 = 20,
        ' and a shadow offset of 20 * 0.2 = 4.
        cLen_Diag_emp_Fk1 = CSng((RectChart.Width * 0.8) / iColumns / 3)
        cLen_Diag_emp_Fk2 = cLen_Diag_emp_Fk1 * 0.2
        Graphic.DrawLine(GraphPen, CSng(RectChart.Left + RectChart.Width * 0.1), CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.1), CSng(RectChart.Left + RectChart.Width * 0.1), CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.8))
        ' Zero_Koord is declared here without a value and reaches Zeichne_YSkalaDiagramm before
        ' any bar is drawn. That call is the only place in this method where it can receive a
        ' value, and every bar height below is divided by it.
        Call Zeichne_YSkalaDiagramm(Graphic, Zero_Koord, cMaxY_Skala, CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.1), CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.8), CSng(RectChart.Left + RectChart.Width * 0.1), GraphPen, PrintFont, TextBrush, CSng(RectChart.Width * 0.01))
        If iColumns < 40 Then   'Monatsindikatoren nur bis 40 Monate einzeichnen
            ' Bars start half a slot in, so income covers slots 0.5 to 1.5 and expenses cover 1.5
            ' to 2.5. A label centred at 1.5 slots therefore sits under the border between a
            ' month's two bars.
            cStartXPos = CSng(RectChart.Left + RectChart.Width * 0.1 + cLen_Diag_emp_Fk1 * 1.5)
            iMonth = StartDate.Month
            For iIndex1 = 0 To iColumns - 1
                ' The month counter wraps from 13 to 1 so Titel is read again from its first entry
                ' in the next year.
                If iMonth = 13 Then iMonth = 1
                Graphic.DrawString(Titel(iMonth - 1), PrintFont, TextBrush, cStartXPos - (Graphic.MeasureString(Titel(iMonth - 1), PrintFont).Width / 2), CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.08))    'Y-Wert
                iMonth += 1
                cStartXPos = cStartXPos + (cLen_Diag_emp_Fk1 * 3)
            Next
        End If

        ' The year is tracked alongside the month so each column matches table rows for the right
        ' year as well as the right month.
        cStartXPos = CSng(RectChart.Left + RectChart.Width * 0.1 + cLen_Diag_emp_Fk1 / 2)
        iMonth = StartDate.Month
        iYear = StartDate.Year

        For iIndex1 = 0 To iColumns - 1
            If iMonth = 13 Then
                iMonth = 1
                iYear = iYear + 1
            End If

            'Ermittle Einnahmen
            If TableMonthlyDistrInc.Rows.Count > 0 Then
                For iIndex2 = 0 To TableMonthlyDistrInc.Rows.Count - 1
                    ' The first row matching the month and year is used and the search stops. An
                    ' amount of -1 on that row leaves the month without an income bar.
                    If TableMonthlyDistrInc.Rows(iIndex2).Item(0) = iMonth And TableMonthlyDistrInc.Rows(iIndex2).Item(1) = iYear Then
                        If TableMonthlyDistrInc.Rows(iIndex2).Item(2) <> -1 Then
                            ' Bar heights are amount / Zero_Koord * 70% of the chart height,
                            ' measured up from the 10% bottom margin. The shadow keeps its bottom
                            ' level with the bar's by subtracting its offset from its height.
                            If Shadow Then Graphic.FillRectangle(Brush_Schatten, cStartXPos + cLen_Diag_emp_Fk2, CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.1 + cLen_Diag_emp_Fk2 - ((TableMonthlyDistrInc.Rows(iIndex2).Item(2) / Zero_Koord) * RectChart.Height * 0.7)), cLen_Diag_emp_Fk1, CSng(((TableMonthlyDistrInc.Rows(iIndex2).Item(2) / Zero_Koord) * RectChart.Height * 0.7) - cLen_Diag_emp_Fk2)) 'Schatten
                            Graphic.FillRectangle(Brush_Einnahmen, cStartXPos, CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.1 - ((TableMonthlyDistrInc.Rows(iIndex2).Item(2) / Zero_Koord) * RectChart.Height * 0.7)), cLen_Diag_emp_Fk1, CSng((TableMonthlyDistrInc.Rows(iIndex2).Item(2) / Zero_Koord) * RectChart.Height * 0.7))
                        End If
                        Exit For
                    End If
                Next
            End If

            'Ermittle fixe Ausgaben
            Summe_Aus_Fest = 0
            ' Missing months and amounts of -1 leave the fixed sum at 0, so the stacked bar is
            ' still drawn, with zero height for that part.
            If TableMonthlyDistrExpFix.Rows.Count > 0 Then
                For iIndex2 = 0 To TableMonthlyDistrExpFix.Rows.Count - 1
                    If TableMonthlyDistrExpFix.Rows(iIndex2).Item(0) = iMonth And TableMonthlyDistrExpFix.Rows(iIndex2).Item(1) = iYear Then
                        If TableMonthlyDistrExpFix.Rows(iIndex2).Item(2) > -1 Then Summe_Aus_Fest = CSng(TableMonthlyDistrExpFix.Rows(iIndex2).Item(2))
                        Exit For
                    End If
                Next
            End If

            'Ermittle variable Ausgaben
            Summe_Aus_Var = 0
            If TableMonthlyDistrExpVar.Rows.Count > 0 Then
                For iIndex2 = 0 To TableMonthlyDistrExpVar.Rows.Count - 1
                    If TableMonthlyDistrExpVar.Rows(iIndex2).Item(0) = iMonth And TableMonthlyDistrExpVar.Rows(iIndex2).Item(1) = iYear Then
                        If TableMonthlyDistrExpVar.Rows(iIndex2).Item(2) > -1 Then Summe_Aus_Var = CSng(TableMonthlyDistrExpVar.Rows(iIndex2).Item(2))
                        Exit For
                    End If
                Next
            End If

            ' A single shadow covers the whole stack, using the combined height of fixed plus
            ' variable.
            If Shadow Then Graphic.FillRectangle(Brush_Schatten, cStartXPos + cLen_Diag_emp_Fk1 + cLen_Diag_emp_Fk2, CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.1 + cLen_Diag_emp_Fk2 - (((Summe_Aus_Fest + Summe_Aus_Var) / Zero_Koord) * RectChart.Height * 0.7)), cLen_Diag_emp_Fk1, CSng((((Summe_Aus_Fest + Summe_Aus_Var) / Zero_Koord) * RectChart.Height * 0.7) - cLen_Diag_emp_Fk2)) 'Schatten
            ' The fixed part sits on the baseline.
            Graphic.FillRectangle(Brush_Ausg_Fix, cStartXPos + cLen_Diag_emp_Fk1, CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.1 - ((Summe_Aus_Fest / Zero_Koord) * RectChart.Height * 0.7)), cLen_Diag_emp_Fk1, CSng((Summe_Aus_Fest / Zero_Koord) * RectChart.Height * 0.7))
            ' The variable part's top is at the combined height, and its own height reaches down
            ' to the top of the fixed part.
            Graphic.FillRectangle(Brush_Ausg_Var, cStartXPos + cLen_Diag_emp_Fk1, CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.1 - (((Summe_Aus_Fest + Summe_Aus_Var) / Zero_Koord) * RectChart.Height * 0.7)), cLen_Diag_emp_Fk1, CSng((Summe_Aus_Var / Zero_Koord) * RectChart.Height * 0.7))

            iMonth += 1
            ' The next month starts three slots to the right, matching the spacing of the labels.
            cStartXPos += 3 * cLen_Diag_emp_Fk1
        Next
        ' The X axis is drawn last, from 10% to 90% of the width, so it lies over the bottom edges
        ' of the bars.
        Graphic.DrawLine(GraphPen, CSng(RectChart.Left + RectChart.Width * 0.1), CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.1), CSng(RectChart.Left + RectChart.Width * 0.9), CSng(RectChart.Top + RectChart.Height - RectChart.Height * 0.1))
    End Sub


    ''' <summary>
    ''' Lists entries in columns as a colour swatch, a name and a right-aligned amount with the
    ''' currency name. Portrait uses two columns and landscape three. When the last column runs out
    ''' of room, a localised "and more" note is drawn and the rest of the entries are skipped.
    ''' </summary>
    Public Sub Print_Legend(ByRef Graphic As Graphics, ByVal SumExpName() As String, ByVal SumExpAmount() As Double, ByVal SumExpShow() As Boolean, ByVal Colors() As Drawing.Color, ByVal ShowValues As Boolean, ByRef RectLegend As Rectangle, ByVal EvalName As String)
        Dim cStartXPos, cStartYPos, cLineHeight As Single
        Dim iColorIndex, iIndex1, iActualNumber As Integer
        ' A single brush is reused, and only its colour changes for each entry.
        Dim Brush_Legend As New SolidBrush(Colors(0))
        Dim cut_off As Boolean = False
        Dim ValueText As String = ""
        Dim Font_XSmall As Font
        Dim SumExp_VisibleNumber As Integer = 0
        Try


        'Prüfe, ob Arrays befüllt sind
        If IsNothing(SumExpName) = False And IsNothing(SumExpAmount) = False Then
            ' The names and amounts must have the same upper bound, or nothing is drawn. Exit Sub
            ' here still runs the Finally block that disposes the brush.
            If UBound(SumExpName) <> UBound(SumExpAmount) Then Exit Sub

            cStartXPos = RectLegend.Left
            cStartYPos = RectLegend.Top
            iColorIndex = 0

            ' For "Development", only entries marked in SumExpShow count toward the font size and
            ' get a row; for any other name, every entry does.
            If EvalName = "Development" Then
                For iIndex1 = 0 To UBound(SumExpShow)
                    If SumExpShow(iIndex1) = True Then SumExp_VisibleNumber = SumExp_VisibleNumber + 1
                Next
            Else
                SumExp_VisibleNumber = UBound(SumExpName) + 1
            End If

            'Schriftgröße in abhängigkeit von Anzahl der Legendeneinträge
            If GraphicOptions.PrintPortrait = True Then
                ' Font size shrinks as the entry count grows. Portrait uses 8 above 25 entries and
                ' 10 otherwise. Landscape uses 8 for 10 to 12 entries, 6 from 13 upward, and 10
                ' below 10.
                If SumExp_VisibleNumber > 25 Then
                    Font_XSmall = New Font("Arial", 8, FontStyle.Regular)

                Else
                    Font_XSmall = New Font("Arial", 10, FontStyle.Regular)
                End If
            Else
                If SumExp_VisibleNumber > 9 And SumExp_VisibleNumber < 13 Then
                    Font_XSmall = New Font("Arial", 8, FontStyle.Regular)

                ElseIf SumExp_VisibleNumber >= 13 Then
                    Font_XSmall = New Font("Arial", 6, FontStyle.Regular)

                Else
                    Font_XSmall = New Font("Arial", 10, FontStyle.Regular)
                End If
            End If
            ' Each entry advances two line heights: one for the text and one for the space below
            ' it.
            cLineHeight = Graphic.MeasureString("X", Font_XSmall).Height

            For iIndex1 = 0 To UBound(SumExpName)
                ' Colours cycle through the array. The colour index advances for hidden entries
                ' too, so an entry's colour depends on its position, not on how many entries are
                ' shown. Example: with three colours, entry 3 uses colour 0.
                If iColorIndex > UBound(Colors) Then iColorIndex = 0
                Brush_Legend.Color = Colors(iColorIndex)

                If (EvalName = "Development" And SumExpShow(iIndex1) = True) Or EvalName <> "Development" Then

                    If GraphicOptions.PrintPortrait = True Then
                        ' A new column starts when the next entry would begin within two line
                        ' heights of the bottom. The column start is rounded by CInt, and the
                        ' later checks compare against the same CInt expression, so the equality
                        ' tests identify which column is current.
                        If cStartYPos > RectLegend.Bottom - (cLineHeight * 2) And cStartXPos = RectLegend.Left Then 'Check for Spaltenübergang
                            cStartXPos = CInt(RectLegend.Left + (RectLegend.Width / 2))
                            cStartYPos = RectLegend.Top
                        End If
                    Else
                        If cStartYPos > RectLegend.Bottom - (cLineHeight * 2) And cStartXPos = RectLegend.Left Then 'Check for Spaltenübergang
                            ' In landscape, columns start at thirds of the width, and the second
                            ' check moves from the middle column to the last.
                            cStartXPos = CInt(RectLegend.Left + (RectLegend.Width / 3))
                            cStartYPos = RectLegend.Top
                        ElseIf cStartYPos > RectLegend.Bottom - (cLineHeight * 2) And cStartXPos = CInt(RectLegend.Left + (RectLegend.Width / 3)) Then
                            cStartXPos = CInt(RectLegend.Left + ((RectLegend.Width * 2) / 3))
                            cStartYPos = RectLegend.Top
                        End If
                    End If

                    'Prüfung, ob Cut_Off erforderlich
                    If GraphicOptions.PrintPortrait = True Then
                        ' In the last column, an entry with no room left prints "..." and the
                        ' localised "and more" note in its place, and the loop stops.
                        If cStartXPos = CInt(RectLegend.Left + (RectLegend.Width / 2)) And cStartYPos > RectLegend.Bottom - (cLineHeight * 2) Then cut_off = True 'Prüfung, ob cut_off erforderlich

                    Else
                        If cStartXPos = CInt(RectLegend.Left + ((RectLegend.Width * 2) / 3)) And cStartYPos > RectLegend.Bottom - (cLineHeight * 2) Then cut_off = True 'Prüfung, ob cut_off erforderlich
                    End If

                    If cut_off = True Then
                        'Sprachabhängiger text und anzeige
                        Graphic.DrawString("...", Font_XSmall, Brushes.Black, cStartXPos, cStartYPos)
                        Select Case MainOptions.Language
                            Case "Deutsch"
                                Graphic.DrawString("und weitere", Font_XSmall, Brushes.Black, cStartXPos + (RectLegend.Width * 0.12), cStartYPos)
                            Case "English"
                                Graphic.DrawString("and more", Font_XSmall, Brushes.Black, cStartXPos + (RectLegend.Width * 0.12), cStartYPos)
                            Case "Espanol"
                                Graphic.DrawString("y más", Font_XSmall, Brushes.Black, cStartXPos + (RectLegend.Width * 0.12), cStartYPos)
                            Case Else
                                Graphic.DrawString("and more", Font_XSmall, Brushes.Black, cStartXPos + (RectLegend.Width * 0.12), cStartYPos)
                        End Select
                        Exit For
                    End If

                    'Fülle Rechteck mit Farbe
                    Graphic.FillRectangle(Brush_Legend, cStartXPos, cStartYPos, CSng(RectLegend.Width * 0.1), cLineHeight)
                    'Schreibe Text
                    Graphic.DrawString(SumExpName(iIndex1), Font_XSmall, Brushes.Black, CSng(cStartXPos + (RectLegend.Width * 0.12)), cStartYPos)

                    'Schreibe Werte
                    ValueText = Format(SumExpAmount(iIndex1), "0.00") + " " + MainOptions.DefCurr.Name
                    If GraphicOptions.PrintPortrait = True Then
                        ' A white strip starting at the amount's left edge hides any part of a
                        ' long name that runs under the amount. Later columns are drawn after this
                        ' strip, so their content paints over it.
                        Graphic.FillRectangle(Brushes.White, CSng(cStartXPos + (RectLegend.Width * 0.46) - Graphic.MeasureString(ValueText, Font_XSmall).Width), cStartYPos, RectLegend.Width, cLineHeight)
                        Graphic.DrawString(ValueText, Font_XSmall, Brushes.Black, CSng(cStartXPos + (RectLegend.Width * 0.46) - Graphic.MeasureString(ValueText, Font_XSmall).Width), cStartYPos)
                    Else
                        Graphic.FillRectangle(Brushes.White, CSng(cStartXPos + (RectLegend.Width * 0.3) - Graphic.MeasureString(ValueText, Font_XSmall).Width), cStartYPos, RectLegend.Width, cLineHeight)
                        Graphic.DrawString(ValueText, Font_XSmall, Brushes.Black, CSng(cStartXPos + (RectLegend.Width * 0.3) - Graphic.MeasureString(ValueText, Font_XSmall).Width), cStartYPos)
                    End If
                    cStartYPos += cLineHeight * 2
                End If
                iColorIndex += 1
            Next
            ' The font is disposed only in this branch because it is only created when both arrays
            ' are present.
            Font_XSmall.Dispose()
        End If
        Finally
            Brush_Legend.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Draws the expense amounts as a pie whose segments follow each other clockwise from angle 0.
    ''' The pie's diameter is half the chart width, and it is centred horizontally and vertically in
    ''' the chart rectangle.
    ''' </summary>
    Public Sub Print_PieChart(ByRef Graphic As Graphics, ByVal SumExpName() As String, ByVal SumExpAmount() As Double, ByVal Shadow As Boolean, ByRef RectChart As Rectangle)
        Dim iIndex1, iColorIndex As Integer
        Dim cStartAngle, cSweepAngle, cShadowPos, sum_SumExpAmount As Single
        Dim Brush_Segment As New SolidBrush(GraphicOptions.ExpDistrColors(0))
        Dim Brush_Schatten As New SolidBrush(Color.Gray)


        'Prüfe, ob Arrays befüllt sind
        If IsNothing(SumExpName) = False And IsNothing(SumExpAmount) = False Then
            ' Names and amounts must have the same upper bound, or nothing is drawn.
            If UBound(SumExpName) <> UBound(SumExpAmount) Then Exit Sub
            ' The shadow is offset right and down by 5% of the chart width.
            cShadowPos = CSng(RectChart.Width * 0.05)
            'Ermittle Gesamtsumme
            For iIndex1 = 0 To UBound(SumExpName)
                ' Any amount of -1 or lower sets the total to -1 and ends the summing, and nothing
                ' is drawn. A zero total also draws nothing, which avoids dividing by zero below.
                If SumExpAmount(iIndex1) > -1 Then
                    sum_SumExpAmount += CSng(SumExpAmount(iIndex1))
                Else
                    sum_SumExpAmount = -1
                    Exit For
                End If
            Next
            If sum_SumExpAmount > -1 Then
                ' The optional shadow is a full circle of diameter width / 2.2, slightly smaller
                ' than the pie, drawn before the segments so they cover it.
                If sum_SumExpAmount > 0 Then

                    'Zeichne Schatten
                    If Shadow Then Graphic.FillPie(Brush_Schatten, CSng(RectChart.Left + (RectChart.Width / 4) + cShadowPos), CSng(RectChart.Top + ((RectChart.Height - RectChart.Width / 2) / 2)) + cShadowPos, CSng(RectChart.Width / 2.2), CSng(RectChart.Width / 2.2), 0, 360)

                    'Darstellung als Donutgrafik
                    cStartAngle = 0
                    ' Colours cycle through GraphicOptions.ExpDistrColors and restart at index 0
                    ' after the last one.
                    iColorIndex = 0
                    For iIndex1 = 0 To UBound(SumExpName)
                        If iColorIndex > UBound(GraphicOptions.ExpDistrColors) Then iColorIndex = 0
                        ' cSweepAngle holds the cumulative end angle, and the sweep passed to
                        ' FillPie is end minus start. Example: amounts 1 and 3 (total 4) give a
                        ' first segment from 0 to 90 and a second from 90 to 360, a sweep of 270.
                        cSweepAngle = CSng(cStartAngle + (SumExpAmount(iIndex1) / sum_SumExpAmount) * 360)
                        Brush_Segment.Color = GraphicOptions.ExpDistrColors(iColorIndex)
                        Graphic.FillPie(Brush_Segment, CSng(RectChart.Left + (RectChart.Width / 4)), CSng(RectChart.Top + ((RectChart.Height - RectChart.Width / 2) / 2)), CSng(RectChart.Width / 2), CSng(RectChart.Width / 2), cStartAngle, CSng(cSweepAngle - cStartAngle))
                        cStartAngle = cSweepAngle
                        iColorIndex += 1
                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws one bar per expense amount, scaled so the largest amount fills 80% of the chart height
    ''' above a baseline at 90%. Amounts can optionally be printed on white labels above the bars.
    ''' </summary>
    Public Sub Print_ColumnChart(ByRef Graphic As Graphics, ByVal SumExpName() As String, ByVal SumExpAmount() As Double, ByVal Shadow As Boolean, ByRef RectChart As Rectangle)
        Dim iIndex1, iColorIndex As Integer
        Dim Brush_Segment As New SolidBrush(GraphicOptions.ExpDistrColors(0))
        Dim Brush_Schatten As New SolidBrush(Color.Gray)
        Dim Brush_ExpAmountBackground As New SolidBrush(Color.White)
        Dim Brush_ValueText As New SolidBrush(Color.Black)
        Dim Font_ValueText As Font
        Dim DrawPen As New Pen(Color.DarkGray)
        Dim cShadowPos, cXPos, cYPos, MaxBarWidth As Single
        Dim MaxValue As Double = 0
        Dim VarBarWidth As Single = 0


        'Prüfe, ob Arrays befüllt sind
        If IsNothing(SumExpName) = False And IsNothing(SumExpAmount) = False Then
            If UBound(SumExpName) <> UBound(SumExpAmount) Then Exit Sub

            ' With more than seven entries, the value font shrinks with the chart width. Example:
            ' width 600 and ten entries (upper bound 9) give 600 / 67.5 ≈ 8.9, rounded to size 9.
            If UBound(SumExpName) > 6 Then
                Font_ValueText = New Font("Arial", CInt(RectChart.Width / (7.5 * UBound(SumExpName))), FontStyle.Regular)
            Else
                Font_ValueText = New Font("Arial", 10, FontStyle.Regular)
            End If

            ' MaxValue starts at 0, so negative amounts never raise it.
            For iIndex1 = 0 To UBound(SumExpName)
                'Ermittle höchsten Wert
                MaxValue = Math.Max(MaxValue, SumExpAmount(iIndex1))
            Next
            ' The 80% plot width is split into units of 1.5 bar widths per bar plus a final half
            ' bar. Example: four bars on width 1000 give 800 / 6.5 ≈ 123.1 each. The last bar
            ' starts at 100 + 61.5 + 3 * 184.6 ≈ 715.4, and its end plus half a bar reaches
            ' exactly 900.
            VarBarWidth = CSng(((RectChart.Width * 0.8) / ((1.5 * (UBound(SumExpName) + 1)) + 0.5)))
            ' The shadow offset is 20% of a bar width.
            cShadowPos = CSng(0.2 * VarBarWidth)

            iColorIndex = 0
            For iIndex1 = 0 To UBound(SumExpName)
                If iColorIndex > UBound(GraphicOptions.ExpDistrColors) Then iColorIndex = 0
                Brush_Segment.Color = GraphicOptions.ExpDistrColors(iColorIndex)
                cXPos = CSng(RectChart.Left + (0.1 * RectChart.Width) + (0.5 * VarBarWidth) + (iIndex1 * 1.5 * VarBarWidth))
                ' cYPos is the bar top: the baseline at 90% of the height, minus the bar's share
                ' of 80% of the height.
                cYPos = CSng(RectChart.Top + (RectChart.Height * 0.9) - ((SumExpAmount(iIndex1) / MaxValue) * RectChart.Height * 0.8))
                'Prüfe, ob Wert größer 0 ist
                If SumExpAmount(iIndex1) > -1 And MaxValue > 0 Then
                    ' Only amounts above -1 get a bar, and only when the maximum is above 0, which
                    ' keeps the division by MaxValue meaningful.
                    If GraphicOptions.ExpShowValues Then
                        ' A value wider than its bar is left-aligned at the bar's left edge
                        ' instead of centred.
                        If Graphic.MeasureString(Format(SumExpAmount(iIndex1), "0.00"), Font_ValueText).Width <= VarBarWidth Then  'Normaldarstellung
                            'Zeichne Hintergrund und Wert (Zentriert)
                            Graphic.FillRectangle(Brush_ExpAmountBackground, CSng(cXPos + (VarBarWidth / 2) - (Graphic.MeasureString(Format(SumExpAmount(iIndex1), "0.00"), Font_ValueText).Width / 2)), CSng(cYPos - (Graphic.MeasureString("X", Font_ValueText).Height * 1.3)), CSng(Graphic.MeasureString(Format(SumExpAmount(iIndex1), "0.00"), Font_ValueText).Width), CSng(Graphic.MeasureString("X", Font_ValueText).Height * 1.3))
                            ' The label box is 1.3 times the height of "X" and sits directly on
                            ' the bar top. The white fill is as wide as the measured amount text.
                            Graphic.DrawString(Format(SumExpAmount(iIndex1), "0.00"), Font_ValueText, Brush_ValueText, CSng(cXPos + (VarBarWidth / 2) - (Graphic.MeasureString(Format(SumExpAmount(iIndex1), "0.00"), Font_ValueText).Width / 2)), CSng(cYPos - (Graphic.MeasureString("X", Font_ValueText).Height * 1.3)))
                        Else                                                                              'Ausnahmedarstellung
                            Graphic.FillRectangle(Brush_ExpAmountBackground, cXPos, CSng(cYPos - (Graphic.MeasureString("X", Font_ValueText).Height * 1.3)), CSng(Graphic.MeasureString(Format(SumExpAmount(iIndex1), "0.00"), Font_ValueText).Width), CSng(Graphic.MeasureString("X", Font_ValueText).Height * 1.3))
                            Graphic.DrawString(Format(SumExpAmount(iIndex1), "0.00"), Font_ValueText, Brush_ValueText, cXPos, CSng(cYPos - (Graphic.MeasureString("X", Font_ValueText).Height * 1.3)))
                        End If
                    End If

                    'Zeichne Schatten
                    If Shadow Then Graphic.FillRectangle(Brush_Schatten, cXPos + cShadowPos, CSng(cYPos + cShadowPos), VarBarWidth, CSng(((SumExpAmount(iIndex1) / MaxValue) * RectChart.Height * 0.8) - cShadowPos))
                    'Zeichne Balken
                    Graphic.FillRectangle(Brush_Segment, cXPos, cYPos, VarBarWidth, CSng(((SumExpAmount(iIndex1) / MaxValue) * RectChart.Height * 0.8)))
                End If
                ' The colour index advances for skipped entries as well, so a bar's colour depends
                ' on its position.
                iColorIndex += 1
            Next
            'Zeichne Diagrammachse
            Graphic.DrawLine(DrawPen, CSng(RectChart.Left + (0.1 * RectChart.Width)), CSng(RectChart.Top + (RectChart.Height * 0.9)), CSng(RectChart.Left + (0.9 * RectChart.Width)), CSng(RectChart.Top + (RectChart.Height * 0.9)))
        End If
    End Sub

    ''' <summary>
    ''' Plots each selected series as points joined by lines over a shared X axis. The axis has a
    ''' step per day for 2 to 36 days, per week for more than 36 days up to 14 weeks, and per month
    ''' otherwise. Each table holds the X label in column 0 and the amount in column 1. Points at -1
    ''' break the line.
    ''' </summary>
    Public Sub Print_DevelopmentChart(ByRef Graphic As Graphics, ByVal TableDevelopment() As DataTable, ByVal SumExpName() As String, ByVal SumExpShow() As Boolean, ByRef RectChart As Rectangle, ByVal StartDate As Date, ByVal EndDate As Date, ByVal PrintFont As Font)
        Dim NumYears, NumMonths, NumWeeks, NumDays As Integer
        Dim iIndex1, iIndex2 As Integer
        Dim MaxAmountIncome As Single = 0
        Dim cPosXStart, actual_yPos, last_yPos, dev_StepWidth As Single
        Dim TextMonth(11), TextWeekDay(6), Separated_Date(), NumberLines As String
        ' This colour index wraps after 9, so ten colours are used in turn.
        Dim iIColorIndex As Integer = 0
        Dim Zero_Koord As Single
        Dim DrawPen As New Pen(Drawing.Color.DarkGray)
        Dim GridPen As New Pen(Drawing.Color.DarkGray)
        Dim TextBrush As New SolidBrush(Drawing.Color.Black)
        Dim Pen_Development As New Pen(GraphicOptions.DevDistrColors(0))
        Dim Brush_Development As New SolidBrush(GraphicOptions.DevDistrColors(0))


        ' Axis, series and grid pens get widths of 0.1, 0.5 and 0.08.
        DrawPen.Width = 0.1
        Pen_Development.Width = 0.5
        GridPen.Width = 0.08

        'Prüfe, ob Arrays befüllt sind
        If IsNothing(SumExpName) = False And IsNothing(TableDevelopment) = False Then

            'Legt die Anzahl der Monate und der Wochen für den untersuchten Zeitraum fest   
            Call Determine_NumMonth_NumWeeks_NumDays(StartDate, EndDate, NumMonths, NumWeeks, NumDays)

            'Bestimme größten Einnahmewert *******************************************************************
            For iIndex1 = 0 To UBound(SumExpName)
                ' The maximum covers only series selected in SumExpShow, which is read in parallel
                ' with SumExpName and TableDevelopment. Each amount is converted to Long, so it is
                ' rounded to a whole number before the comparison.
                If SumExpShow(iIndex1) = True And TableDevelopment(iIndex1).Rows.Count > 0 Then
                    For iIndex2 = 0 To TableDevelopment(iIndex1).Rows.Count - 1
                        MaxAmountIncome = Math.Max(MaxAmountIncome, CType(TableDevelopment(iIndex1).Rows(iIndex2).Item(1), Long))
                    Next
                End If
            Next

            ' The X axis runs along the 10% bottom margin from 10% to 90% of the width, and the Y
            ' axis rises to 90% of the height.
            Graphic.DrawLine(DrawPen, CSng(RectChart.Left + (0.1 * RectChart.Width)), CSng(RectChart.Top + RectChart.Height - (RectChart.Height * 0.1)), CSng(RectChart.Left + (0.9 * RectChart.Width)), CSng(RectChart.Top + RectChart.Height - (RectChart.Height * 0.1)))
            Graphic.DrawLine(DrawPen, CSng(RectChart.Left + (0.1 * RectChart.Width)), CSng(RectChart.Top + RectChart.Height - (RectChart.Height * 0.1)), CSng(RectChart.Left + (0.1 * RectChart.Width)), CSng(RectChart.Top + RectChart.Height - (RectChart.Height * 0.9)))

            If GraphicOptions.DevGridLines = True Then
                ' With grid lines, the scale call receives the grid pen and the full 80% plot
                ' width as its last argument. Without them, it receives the axis pen and 1% of the
                ' width. Zero_Koord reaches this call before it is used below as the divisor for
                ' point heights.
                Call Zeichne_YSkalaDiagramm(Graphic, Zero_Koord, MaxAmountIncome, CSng(RectChart.Top + RectChart.Height - (RectChart.Height * 0.1)), CSng(RectChart.Top + RectChart.Height - (RectChart.Height * 0.9)), CSng(RectChart.Left + (0.1 * RectChart.Width)), GridPen, PrintFont, TextBrush, CSng(RectChart.Width * 0.8))
            Else
                Call Zeichne_YSkalaDiagramm(Graphic, Zero_Koord, MaxAmountIncome, CSng(RectChart.Top + RectChart.Height - (RectChart.Height * 0.1)), CSng(RectChart.Top + RectChart.Height - (RectChart.Height * 0.9)), CSng(RectChart.Left + (0.1 * RectChart.Width)), DrawPen, PrintFont, TextBrush, CSng(RectChart.Width * 0.01))
            End If

            cPosXStart = CSng(RectChart.Left + (RectChart.Width * 0.1))

            'Prüfung auf Tageszeitraum und Festlegung der X-Achse
            If NumDays > 1 And NumDays <= 36 Then   'Daten tageweise darstellen
                'Bestimme Tagesindikatoren **********************************************************************
                Call Determine_DayIndicators(TextWeekDay, NumDays)

                ' Steps are 80% of the width divided by one less than the count, so the first and
                ' last points land on the two ends of the axis. Example: 31 days on width 900 give
                ' 720 / 30 = 24 per day.
                dev_StepWidth = CSng(RectChart.Width * 0.8) / (NumDays - 1)

                'Aufzeichnen x-Achse in Tagesweiten ********************************************************
                If TableDevelopment(0).Rows.Count > 0 Then
                    ' The X labels come only from the first table's rows, one per step. The other
                    ' series are plotted on the same steps.
                    For iIndex2 = 0 To TableDevelopment(0).Rows.Count - 1
                        ' The day label is split at "-". The first part is printed on the axis,
                        ' and the second part is parsed as an index into TextWeekDay, whose
                        ' weekday name is printed one text line lower.
                        Separated_Date = Split(CType(TableDevelopment(0).Rows(iIndex2).Item(0), String), "-")
                        Graphic.DrawString(Separated_Date(0), PrintFont, TextBrush, cPosXStart - (Graphic.MeasureString(Separated_Date(0), PrintFont).Width / 2), CSng(RectChart.Top + RectChart.Height - (RectChart.Height * 0.09))) 'Y-Wert
                        Graphic.DrawString(TextWeekDay(CInt(Separated_Date(1))), PrintFont, TextBrush, cPosXStart - (Graphic.MeasureString(TextWeekDay(CInt(Separated_Date(1))), PrintFont).Width / 2), CSng(RectChart.Top + RectChart.Height - (RectChart.Height * 0.09) + Graphic.MeasureString("X", PrintFont).Height))
                        If GraphicOptions.DevGridLines = True Then
                            Graphic.DrawLine(GridPen, cPosXStart, CSng(RectChart.Top + RectChart.Height - (RectChart.Height * 0.1)), cPosXStart, CSng(RectChart.Top + RectChart.Height - (RectChart.Height * 0.9)))
                        End If
                        cPosXStart += dev_StepWidth
                    Next
                End If

            ElseIf NumDays > 36 And NumWeeks <= 14 Then  'Daten wochenweise darstellen
                ' In weekly mode the label is column 0 of each row, printed as it stands.
                dev_StepWidth = CSng(RectChart.Width * 0.8) / (NumWeeks - 1)
                If TableDevelopment(0).Rows.Count > 0 Then
                    'Aufzeichnen x-Achse in Wochenweiten ***********************************************************
                    For iIndex2 = 0 To TableDevelopment(0).Rows.Count - 1
                        Graphic.DrawString(CType(TableDevelopment(0).Rows(iIndex2).Item(0), String), PrintFont, TextBrush, cPosXStart - (Graphic.MeasureString(CType(TableDevelopment(0).Rows(iIndex2).Item(0), String), PrintFont).Width / 2), CSng(RectChart.Top + RectChart.Height - (RectChart.Height * 0.09))) 'Y-Wert
                        If GraphicOptions.DevGridLines = True Then
                            Graphic.DrawLine(GridPen, cPosXStart, CSng(RectChart.Top + RectChart.Height - (RectChart.Height * 0.1)), cPosXStart, CSng(RectChart.Top + RectChart.Height - (RectChart.Height * 0.9)))
                        End If
                        cPosXStart += dev_StepWidth
                    Next
                End If

            Else 'Daten monatsweise darstellen
                'Bestimme Monatsindikatoren
                Call Determine_MonthIndicators(TextMonth, NumMonths)

                ' In monthly mode labels are drawn only if a single "X" fits within one step.
                ' iIndex2 is reused here as the month counter and wraps from 13 back to 1.
                dev_StepWidth = CSng(RectChart.Width * 0.8) / (NumMonths - 1)

                If TableDevelopment(0).Rows.Count > 0 Then

                    'Aufzeichnen x-Achse in Monatsweiten ********************************************************
                    iIndex2 = StartDate.Month
                    If Graphic.MeasureString("X", PrintFont).Width < dev_StepWidth Then 'Check, ob Platz für Beschriftung der X-Achse ist
                        For iIndex1 = 1 To NumMonths
                            Graphic.DrawString(TextMonth(iIndex2 - 1), PrintFont, TextBrush, CSng(cPosXStart - (Graphic.MeasureString(TextMonth(iIndex2 - 1), PrintFont).Width / 2)), CSng(RectChart.Top + RectChart.Height - (RectChart.Height * 0.09))) 'Y-Wert
                            If GraphicOptions.DevGridLines = True Then
                                Graphic.DrawLine(GridPen, cPosXStart, CSng(RectChart.Top + RectChart.Height - (RectChart.Height * 0.1)), cPosXStart, CSng(RectChart.Top + RectChart.Height - (RectChart.Height * 0.9)))
                            End If
                            cPosXStart += dev_StepWidth
                            iIndex2 += 1
                            If iIndex2 = 13 Then iIndex2 = 1
                        Next
                    End If
                End If
            End If

            'Aufzeichnen der ausgewählten Datensätzen
            'Legt die Anzahl der Datensätze fest
            For iIndex1 = 0 To UBound(SumExpName)

                ' Colours are chosen and advanced for every series, including hidden ones.
                ' Print_Legend also advances its colour index for hidden entries, so both assign
                ' colours by entry position.
                If iIColorIndex > 9 Then iIColorIndex = 0 'Setzt den laufenden Farbindex zurück wenn dieser größer 9 ist
                Brush_Development.Color = GraphicOptions.DevDistrColors(iIColorIndex)
                Pen_Development.Color = GraphicOptions.DevDistrColors(iIColorIndex)
                iIColorIndex += 1

                If SumExpShow(iIndex1) = True And TableDevelopment(iIndex1).Rows.Count > 0 Then 'Aufzeichnung nur ausgewählter Datensätze

                    ' x restarts at the Y axis for each series, and last_yPos = -1 means there is
                    ' no previous point to connect.
                    cPosXStart = CSng(RectChart.Left + (0.1 * RectChart.Width)) 'Setzt den X-Startwert für die Punktaufzeichnung
                    last_yPos = -1
                    For iIndex2 = 0 To TableDevelopment(iIndex1).Rows.Count - 1
                        ' x advances for every row, including -1 rows, so later points keep their
                        ' positions. Resetting last_yPos leaves a gap in the line instead of
                        ' joining across a missing value.
                        If TableDevelopment(iIndex1).Rows(iIndex2).Item(1) > -1 Then
                            ' The y position is the bottom margin minus value / Zero_Koord times
                            ' 80% of the height, the same span the Y axis covers.
                            actual_yPos = CSng(RectChart.Top + RectChart.Height - (RectChart.Height * 0.1)) - (TableDevelopment(iIndex1).Rows(iIndex2).Item(1) / Zero_Koord) * RectChart.Height * 0.8

                            ' Each point is a filled circle with a diameter of 0.6% of the chart
                            ' width, centred on the value.
                            Graphic.FillEllipse(Brush_Development, cPosXStart - CSng(RectChart.Width * 0.003), actual_yPos - CSng(RectChart.Width * 0.003), CSng(RectChart.Width * 0.006), CSng(RectChart.Width * 0.006))
                            ' The segment runs back exactly one step to the previous point, so it
                            ' is drawn only when that step had a value.
                            If last_yPos <> -1 Then Graphic.DrawLine(Pen_Development, CSng(cPosXStart - dev_StepWidth), last_yPos, cPosXStart, actual_yPos)

                            last_yPos = actual_yPos
                        Else
                            last_yPos = -1
                        End If
                        cPosXStart += dev_StepWidth
                    Next
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Draws a light-gray band of the given width with a black outline and the title centred in it.
    ''' Its height is the height of "X" times RelLineHeight. Y_Start is then moved to the band's
    ''' bottom, so the caller's next output starts directly beneath it.
    ''' </summary>
    Public Sub PrintChartHead(ByVal Graphic As Graphics, ByVal X As Single, ByRef Y_Start As Single, ByVal Width As Single, ByVal Title As String, ByVal PrintFont As Font, ByVal RelLineHeight As Single)
        Const RelRectHeight As Single = 1.3
        ' The initial size is replaced by the values set below.
        Dim RectHead As New Rectangle(1, 1, 1, 1)
        Dim HeadPen As Pen = New Pen(System.Drawing.Color.Black)

        RectHead.X = CInt(X)
        RectHead.Y = CInt(Y_Start)
        RectHead.Width = CInt(Width)
        ' Example: an "X" 15 units high with RelLineHeight 2 gives a band 30 high.
        RectHead.Height = CInt(Graphic.MeasureString("X", PrintFont).Height * RelLineHeight)    'Setzt die Rechteckhöhe

        Graphic.FillRectangle(Brushes.LightGray, RectHead) 'Zeichnet das Rectangle
        Graphic.DrawRectangle(HeadPen, RectHead)
        Graphic.DrawString(Title, PrintFont, Brushes.Black, CSng(RectHead.Left + (RectHead.Width / 2) - (Graphic.MeasureString(Title, PrintFont).Width / 2)), CSng(RectHead.Top + (RectHead.Height / 2) - (Graphic.MeasureString("X", PrintFont).Height / 2)))
        ' Bottom is Y + Height after both were rounded by CInt. The returned position is therefore
        ' a whole number and can sit up to a unit away from the unrounded sum.
        Y_Start = RectHead.Bottom
    End Sub

    ''' <summary>
    ''' Mono's printer Graphics places text in points and sizes it for 96 dpi, while shapes follow
    ''' PageUnit Display (1/100 inch). Drawing in points scaled by 0.72 puts both where .NET does.
    ''' Mono hands every page the same Graphics, so the transform is set, not added to.
    ''' </summary>
    Public Sub SetPrintUnits(ByVal Graphic As Graphics)
        ' Type.GetType("Mono.Runtime") returns a type only on Mono, and the DPI test leaves
        ' surfaces at 96 dpi or lower unchanged.
        If Type.GetType("Mono.Runtime") IsNot Nothing And Graphic.DpiX > 96 Then
            ' A point is 1/72 inch and a Display unit is 1/100 inch, so a coordinate of 100 scaled
            ' by 0.72 lands at 72 points. That is one inch, the same place 100 Display units would
            ' reach.
            Graphic.PageUnit = GraphicsUnit.Point
            Graphic.Transform = New Drawing2D.Matrix(0.72, 0, 0, 0.72, 0, 0)
        End If
    End Sub

End Module
