' Draws a four-bar summary chart onto a Graphics object supplied by the caller. The bars are
' income, fixed expenses, variable expenses and the net result, which is income minus both
' expenses. Sizes come from the picEval control (with the scale height capped at the width),
' colours from GraphicOptions, and captions from MainOptions.Language and the default currency
' name. The smallest of the four values picks the layout: if it is negative, the zero line is
' raised and the fourth bar hangs below it as the loss; otherwise every bar stands on a fixed
' baseline and the fourth shows the profit. Once a chart has been drawn, the caller's Graphics is
' disposed, so it must not be used after the call.
Partial Public Class frmEvaluation
    Inherits System.Windows.Forms.Form

    'In this function the ovewview-bar chart of the selected month is drawn
    Private Sub Draw_Overview_Short(ByRef ChartGraphic As Drawing.Graphics, ByVal SumInc As Single, _
                                    ByVal SumExpFix As Single, ByVal SumExpVar As Single, ByVal Shadow As Boolean)
        'Delcare variables
        Dim strLoss(4) As String
        ' Both are Single. intViewHeight is the unit for bar scale, font size and vertical
        ' margins, while the vertical positions are still measured up from picEval.Height.
        Dim intViewHeight, intViewWidth As Single
        Dim intMaxVal As Single = 0 '=max value
        ' Ends up holding the smallest of the four values, so it is positive when all of them are
        ' positive. Only its sign is used to choose the layout below.
        Dim intMinVal As Single = 0 '=min value, always negative or 0 (loss)
        Dim LinePen As New Pen(Color.DarkGray)
        Dim ShadowBrush As New SolidBrush(Color.Gray)
        Dim Col1Brush As New SolidBrush(GraphicOptions.OvervColumnCol_1)
        Dim Col2Brush As New SolidBrush(GraphicOptions.OvervColumnCol_2)
        Dim Col3Brush As New SolidBrush(GraphicOptions.OvervColumnCol_3)
        Dim Col4Brush As New SolidBrush(GraphicOptions.OvervColumnCol_4)
        Dim TextBrush As New SolidBrush(Color.Black)
        ' Left edge of the current column slot, moved right by one slot after each bar is drawn.
        Dim intstartwidth As Single = 0

        'Calculate the size
        intViewWidth = picEval.Width
        ' In a wide box the real height is used. Otherwise the scale height is set to the width,
        ' so a tall box gets a square chart sitting at the bottom, because bars are still measured
        ' from picEval.Height. Example: width 300 and height 500 give a baseline at 470 and bars
        ' at most 240 tall.
        If picEval.Width > picEval.Height Then
            intViewHeight = picEval.Height
        Else
            intViewHeight = intViewWidth
        End If

        ' Returns before Font1 is created, because the Font constructor rejects a size of zero.
        If intViewHeight = 0 Or intViewWidth = 0 Then Exit Sub

        ' Shadow offset, both right and down; at width 500 it is 6.25.
        Dim shadowDist As Single = 0.0125 * intViewWidth
        Dim columnWidth As Single = 0.16 ' value from 0 - 1
        Dim startwidth As Single = 0.1 ' value from 0 -1
        ' The 10% margins leave 80% of the width, split into four slots of 0.2 of the width each.
        ' Taking away the 0.16 bar leaves a 0.04 gap, and half of it goes on each side of a bar.
        ' Example: at width 500 the gap is 20, and the bars start at 70, 170, 270 and 370, each 80
        ' wide, so the last one ends at the 450 right margin.
        Dim columnDist As Single = (intViewWidth - 2 * startwidth * intViewWidth) / 4 - columnWidth * intViewWidth
        ' The font size in points is 2% of the scale height, for example 8 at a height of 400.
        Dim Font1 As New Font("Microsoft Sans Serif", intViewHeight * 0.02)

        'Generate names for columns and window title
        Select Case MainOptions.Language
            ' Indices 0 to 2 name the first three columns, 3 is the caption for the negative
            ' layout and 4 the caption for the positive one. The match is exact, so any other
            ' language text falls to the English captions.
            Case "Deutsch"
                strLoss(0) = "Einnahmen"
                strLoss(1) = "Fixe Ausg."
                strLoss(2) = "Variable Ausg."
                strLoss(3) = "Fehlbetrag"
                strLoss(4) = "Überschuss"
            Case "English"
                strLoss(0) = "Income"
                strLoss(1) = "Fixed Exp."
                strLoss(2) = "Variable Exp."
                strLoss(3) = "Loss"
                strLoss(4) = "Profit"
            Case "Espanol"
                strLoss(0) = "Ingresos"
                strLoss(1) = "Gast. Fijos"
                strLoss(2) = "Gast. Var."
                strLoss(3) = "Pérdidas"
                strLoss(4) = "Ganancias "
            Case Else
                strLoss(0) = "Income"
                strLoss(1) = "Fixed Exp."
                strLoss(2) = "Variable Exp."
                strLoss(3) = "Loss"
                strLoss(4) = "Profit"
        End Select

        'DrawChart
        If SumInc = -1 Or SumExpFix = -1 Or SumExpVar = -1 Then GoTo CleanUp 'The month "-1" definies the annual overview
        ' Nothing is drawn for an all-zero month. This also means that in both layouts below the
        ' divisor (intMaxVal, or intMaxVal plus the size of intMinVal) is greater than zero, since
        ' the four values can only all be equal when all are zero.
        If SumInc = 0 And SumExpFix = 0 And SumExpVar = 0 Then GoTo CleanUp

        ' Line width is 0.25% of the scale height.
        LinePen.Width = 0.0025 * intViewHeight
        intMaxVal = Math.Max(SumInc, SumExpFix)
        intMaxVal = Math.Max(intMaxVal, SumExpVar)
        ' The net result is included so that the fourth bar fits the same scale as the other
        ' three.
        intMaxVal = Math.Max(intMaxVal, SumInc - (SumExpFix + SumExpVar))
        intMinVal = Math.Min(SumInc, SumExpFix)
        intMinVal = Math.Min(intMinVal, SumExpVar)
        intMinVal = Math.Min(intMinVal, SumInc - (SumExpFix + SumExpVar))

        ' Negative layout: the vertical range covers intMaxVal plus the size of intMinVal, and the
        ' zero line sits that share of 0.8 height above the baseline. Example: income 200, fixed
        ' 300, variable 100 give a net of -200, a range of 500, and at height 400 a baseline of
        ' 360 with the zero line at 360 - 200/500*320 = 232.
        If intMinVal < 0 Then

            'Edit the startwidth for this chart version
            intstartwidth = startwidth * intViewWidth


            'First Column (Income)
            If Shadow = True Then ChartGraphic.FillRectangle(ShadowBrush, intstartwidth + columnDist / 2 + shadowDist, picEval.Height - 0.1! * intViewHeight + shadowDist - ((SumInc + Math.Abs(intMinVal)) / (intMaxVal + Math.Abs(intMinVal))) * intViewHeight * 0.8!, columnWidth * intViewWidth, (SumInc / (intMaxVal + Math.Abs(intMinVal))) * intViewHeight * 0.8! - shadowDist)
            ' The top is pushed up by the value plus the negative part, so the bar's bottom rests
            ' on the zero line. In the example the income bar runs from 104 down to 232.
            ChartGraphic.FillRectangle(Col1Brush, intstartwidth + columnDist / 2, picEval.Height - 0.1! * intViewHeight - ((SumInc + Math.Abs(intMinVal)) / (intMaxVal + Math.Abs(intMinVal))) * intViewHeight * 0.8!, columnWidth * intViewWidth, (SumInc / (intMaxVal + Math.Abs(intMinVal))) * intViewHeight * 0.8!)
            ' The column name is centred under the bar, 0.02 of the height below the zero line.
            ChartGraphic.DrawString(strLoss(0), Font1, TextBrush, intstartwidth + columnDist / 2 + columnWidth * intViewWidth / 2 - ChartGraphic.MeasureString(strLoss(0), Font1).Width / 2, picEval.Height - 0.08 * intViewHeight - (Math.Abs(intMinVal) / (intMaxVal + Math.Abs(intMinVal))) * intViewHeight * 0.8)
            ' The value and currency name are centred 0.05 of the height above the bar top.
            If GraphicOptions.OvervShowValues = True Then ChartGraphic.DrawString(Format(SumInc, "0.00") & " " & MainOptions.DefCurr.Name, Font1, TextBrush, intstartwidth + columnDist / 2 + columnWidth * intViewWidth / 2 - ChartGraphic.MeasureString(Format(SumInc, "0.00") & " " & MainOptions.DefCurr.Name, Font1).Width / 2, picEval.Height - 0.15 * intViewHeight - ((SumInc + Math.Abs(intMinVal)) / (intMaxVal + Math.Abs(intMinVal))) * intViewHeight * 0.8)
            ' Move to the next slot, which is 0.2 of the width further right.
            intstartwidth += columnWidth * intViewWidth + columnDist

            'second Column (Expenses (fix))
            If Shadow = True Then ChartGraphic.FillRectangle(ShadowBrush, intstartwidth + columnDist / 2 + shadowDist, picEval.Height - 0.1! * intViewHeight + shadowDist - ((SumExpFix + Math.Abs(intMinVal)) / (intMaxVal + Math.Abs(intMinVal))) * intViewHeight * 0.8!, columnWidth * intViewWidth, (SumExpFix / (intMaxVal + Math.Abs(intMinVal))) * intViewHeight * 0.8! - shadowDist)
            ChartGraphic.FillRectangle(Col2Brush, intstartwidth + columnDist / 2, picEval.Height - 0.1! * intViewHeight - ((SumExpFix + Math.Abs(intMinVal)) / (intMaxVal + Math.Abs(intMinVal))) * intViewHeight * 0.8!, columnWidth * intViewWidth, (SumExpFix / (intMaxVal + Math.Abs(intMinVal))) * intViewHeight * 0.8!)
            ChartGraphic.DrawString(strLoss(1), Font1, TextBrush, intstartwidth + columnDist / 2 + columnWidth * intViewWidth / 2 - ChartGraphic.MeasureString(strLoss(1), Font1).Width / 2, picEval.Height - 0.08 * intViewHeight - (Math.Abs(intMinVal) / (intMaxVal + Math.Abs(intMinVal))) * intViewHeight * 0.8)
            If GraphicOptions.OvervShowValues = True Then ChartGraphic.DrawString(Format(SumExpFix, "0.00") & " " & MainOptions.DefCurr.Name, Font1, TextBrush, intstartwidth + columnDist / 2 + columnWidth * intViewWidth / 2 - ChartGraphic.MeasureString(Format(SumExpFix, "0.00") & " " & MainOptions.DefCurr.Name, Font1).Width / 2, picEval.Height - 0.15 * intViewHeight - ((SumExpFix + Math.Abs(intMinVal)) / (intMaxVal + Math.Abs(intMinVal))) * intViewHeight * 0.8)
            intstartwidth += columnWidth * intViewWidth + columnDist

            'Third Column (Expenses (var))
            If Shadow = True Then ChartGraphic.FillRectangle(ShadowBrush, intstartwidth + columnDist / 2 + shadowDist, picEval.Height - 0.1! * intViewHeight + shadowDist - ((SumExpVar + Math.Abs(intMinVal)) / (intMaxVal + Math.Abs(intMinVal))) * intViewHeight * 0.8!, columnWidth * intViewWidth, (SumExpVar / (intMaxVal + Math.Abs(intMinVal))) * intViewHeight * 0.8! - shadowDist)
            ChartGraphic.FillRectangle(Col3Brush, intstartwidth + columnDist / 2, picEval.Height - 0.1! * intViewHeight - ((SumExpVar + Math.Abs(intMinVal)) / (intMaxVal + Math.Abs(intMinVal))) * intViewHeight * 0.8!, columnWidth * intViewWidth, (SumExpVar / (intMaxVal + Math.Abs(intMinVal))) * intViewHeight * 0.8!)
            ChartGraphic.DrawString(strLoss(2), Font1, TextBrush, intstartwidth + columnDist / 2 + columnWidth * intViewWidth / 2 - ChartGraphic.MeasureString(strLoss(2), Font1).Width / 2, picEval.Height - 0.08 * intViewHeight - (Math.Abs(intMinVal) / (intMaxVal + Math.Abs(intMinVal))) * intViewHeight * 0.8)
            If GraphicOptions.OvervShowValues = True Then ChartGraphic.DrawString(Format(SumExpVar, "0.00") & " " & MainOptions.DefCurr.Name, Font1, TextBrush, intstartwidth + columnDist / 2 + columnWidth * intViewWidth / 2 - ChartGraphic.MeasureString(Format(SumExpVar, "0.00") & " " & MainOptions.DefCurr.Name, Font1).Width / 2, picEval.Height - 0.15 * intViewHeight - ((SumExpVar + Math.Abs(intMinVal)) / (intMaxVal + Math.Abs(intMinVal))) * intViewHeight * 0.8)
            intstartwidth += columnWidth * intViewWidth + columnDist

            'Fourth Column (Loss)
            If Shadow = True Then ChartGraphic.FillRectangle(ShadowBrush, intstartwidth + columnDist / 2 + shadowDist, picEval.Height - 0.1! * intViewHeight - ((Math.Abs(intMinVal)) / (intMaxVal + Math.Abs(intMinVal))) * intViewHeight * 0.8!, columnWidth * intViewWidth, ((Math.Abs(intMinVal)) / (intMaxVal + Math.Abs(intMinVal))) * intViewHeight * 0.8! + shadowDist)
            ' The fourth bar hangs from the zero line by the share of intMinVal and reaches the
            ' baseline. In the example it fills 232 to 360.
            ChartGraphic.FillRectangle(Col4Brush, intstartwidth + columnDist / 2, picEval.Height - 0.1! * intViewHeight - ((Math.Abs(intMinVal)) / (intMaxVal + Math.Abs(intMinVal))) * intViewHeight * 0.8!, columnWidth * intViewWidth, ((Math.Abs(intMinVal)) / (intMaxVal + Math.Abs(intMinVal))) * intViewHeight * 0.8!)
            ' The caption sits 0.05 of the height above the zero line, because the bar takes up
            ' the space below it.
            ChartGraphic.DrawString(strLoss(3), Font1, TextBrush, intstartwidth + columnDist / 2 + columnWidth * intViewWidth / 2 - ChartGraphic.MeasureString(strLoss(3), Font1).Width / 2, picEval.Height - 0.15 * intViewHeight - (Math.Abs(intMinVal) / (intMaxVal + Math.Abs(intMinVal))) * intViewHeight * 0.8)
            ' The net value is printed 0.07 of the height above the bottom of picEval, just under
            ' the hanging bar.
            If GraphicOptions.OvervShowValues = True Then ChartGraphic.DrawString(Format(SumInc - (SumExpFix + SumExpVar), "0.00") & " " & MainOptions.DefCurr.Name, Font1, TextBrush, intstartwidth + columnDist / 2 + columnWidth * intViewWidth / 2 - ChartGraphic.MeasureString(Format(SumInc - (SumExpFix + SumExpVar), "0.00") & " " & MainOptions.DefCurr.Name, Font1).Width / 2, picEval.Height - 0.07 * intViewHeight)
            ' The zero line runs across the inner 80% of the width.
            ChartGraphic.DrawLine(LinePen, startwidth * intViewWidth, picEval.Height - 0.1! * intViewHeight - (Math.Abs(intMinVal) / (intMaxVal + Math.Abs(intMinVal))) * intViewHeight * 0.8!, intViewWidth - startwidth * intViewWidth, picEval.Height - 0.1! * intViewHeight - (Math.Abs(intMinVal) / (intMaxVal + Math.Abs(intMinVal))) * intViewHeight * 0.8!)
        Else


            ' there is no actual loss (if profit exists)
            'Edit the startwidth for this chart version
            intstartwidth = startwidth * intViewWidth


            'First Column (Income)
            If Shadow = True Then ChartGraphic.FillRectangle(ShadowBrush, intstartwidth + columnDist / 2 + shadowDist, picEval.Height - 0.1! * intViewHeight + shadowDist - (SumInc / intMaxVal) * intViewHeight * 0.8!, columnWidth * intViewWidth, (SumInc / intMaxVal) * intViewHeight * 0.8! - shadowDist)
            ' Positive layout: all values are zero or more, and each bar is its share of intMaxVal
            ' times 0.8 height, standing on a baseline 0.1 height above the bottom. Example:
            ' income 1000 with height 400 gives a bar from 40 down to 360.
            ChartGraphic.FillRectangle(Col1Brush, intstartwidth + columnDist / 2, picEval.Height - 0.1! * intViewHeight - (SumInc / intMaxVal) * intViewHeight * 0.8!, columnWidth * intViewWidth, (SumInc / intMaxVal) * intViewHeight * 0.8!)
            ' The column name is placed 0.02 of the height below the baseline.
            ChartGraphic.DrawString(strLoss(0), Font1, TextBrush, intstartwidth + columnDist / 2 + columnWidth * intViewWidth / 2 - ChartGraphic.MeasureString(strLoss(0), Font1).Width / 2, picEval.Height - 0.08 * intViewHeight)
            If GraphicOptions.OvervShowValues = True Then ChartGraphic.DrawString(Format(SumInc, "0.00") & " " & MainOptions.DefCurr.Name, Font1, TextBrush, intstartwidth + columnDist / 2 + columnWidth * intViewWidth / 2 - ChartGraphic.MeasureString(Format(SumInc, "0.00") & " " & MainOptions.DefCurr.Name, Font1).Width / 2, picEval.Height - 0.15 * intViewHeight - (SumInc / intMaxVal) * intViewHeight * 0.8)
            intstartwidth += columnWidth * intViewWidth + columnDist

            'second Column (Expenses (fix))
            If Shadow = True Then ChartGraphic.FillRectangle(ShadowBrush, intstartwidth + columnDist / 2 + shadowDist, picEval.Height - 0.1! * intViewHeight + shadowDist - (SumExpFix / intMaxVal) * intViewHeight * 0.8!, columnWidth * intViewWidth, (SumExpFix / intMaxVal) * intViewHeight * 0.8! - shadowDist)
            ChartGraphic.FillRectangle(Col2Brush, intstartwidth + columnDist / 2, picEval.Height - 0.1! * intViewHeight - (SumExpFix / intMaxVal) * intViewHeight * 0.8!, columnWidth * intViewWidth, (SumExpFix / intMaxVal) * intViewHeight * 0.8!)
            ChartGraphic.DrawString(strLoss(1), Font1, TextBrush, intstartwidth + columnDist / 2 + columnWidth * intViewWidth / 2 - ChartGraphic.MeasureString(strLoss(1), Font1).Width / 2, picEval.Height - 0.08 * intViewHeight)
            If GraphicOptions.OvervShowValues = True Then ChartGraphic.DrawString(Format(SumExpFix, "0.00") & " " & MainOptions.DefCurr.Name, Font1, TextBrush, intstartwidth + columnDist / 2 + columnWidth * intViewWidth / 2 - ChartGraphic.MeasureString(Format(SumExpFix, "0.00") & " " & MainOptions.DefCurr.Name, Font1).Width / 2, picEval.Height - 0.15 * intViewHeight - (SumExpFix / intMaxVal) * intViewHeight * 0.8)
            intstartwidth += columnWidth * intViewWidth + columnDist

            'Third Column (Expenses (var))
            If Shadow = True Then ChartGraphic.FillRectangle(ShadowBrush, intstartwidth + columnDist / 2 + shadowDist, picEval.Height - 0.1! * intViewHeight + shadowDist - (SumExpVar / intMaxVal) * intViewHeight * 0.8!, columnWidth * intViewWidth, (SumExpVar / intMaxVal) * intViewHeight * 0.8! - shadowDist)
            ChartGraphic.FillRectangle(Col3Brush, intstartwidth + columnDist / 2, picEval.Height - 0.1! * intViewHeight - (SumExpVar / intMaxVal) * intViewHeight * 0.8!, columnWidth * intViewWidth, (SumExpVar / intMaxVal) * intViewHeight * 0.8!)
            ChartGraphic.DrawString(strLoss(2), Font1, TextBrush, intstartwidth + columnDist / 2 + columnWidth * intViewWidth / 2 - ChartGraphic.MeasureString(strLoss(2), Font1).Width / 2, picEval.Height - 0.08 * intViewHeight)
            If GraphicOptions.OvervShowValues = True Then ChartGraphic.DrawString(Format(SumExpVar, "0.00") & " " & MainOptions.DefCurr.Name, Font1, TextBrush, intstartwidth + columnDist / 2 + columnWidth * intViewWidth / 2 - ChartGraphic.MeasureString(Format(SumExpVar, "0.00") & " " & MainOptions.DefCurr.Name, Font1).Width / 2, picEval.Height - 0.15 * intViewHeight - (SumExpVar / intMaxVal) * intViewHeight * 0.8)
            intstartwidth += columnWidth * intViewWidth + columnDist

            'Fourth Column (Profit)
            If Shadow = True Then ChartGraphic.FillRectangle(ShadowBrush, intstartwidth + columnDist / 2 + shadowDist, picEval.Height - 0.1! * intViewHeight + shadowDist - ((SumInc - (SumExpFix + SumExpVar)) / intMaxVal) * intViewHeight * 0.8!, columnWidth * intViewWidth, ((SumInc - (SumExpFix + SumExpVar)) / intMaxVal) * intViewHeight * 0.8! - shadowDist)
            ' The profit bar uses the net result. A net of exactly zero gives a bar of zero
            ' height, with only its captions shown.
            ChartGraphic.FillRectangle(Col4Brush, intstartwidth + columnDist / 2, picEval.Height - 0.1! * intViewHeight - ((SumInc - (SumExpFix + SumExpVar)) / intMaxVal) * intViewHeight * 0.8!, columnWidth * intViewWidth, ((SumInc - (SumExpFix + SumExpVar)) / intMaxVal) * intViewHeight * 0.8!)
            ' Index 4 is the caption for a non-negative result.
            ChartGraphic.DrawString(strLoss(4), Font1, TextBrush, intstartwidth + columnDist / 2 + columnWidth * intViewWidth / 2 - ChartGraphic.MeasureString(strLoss(4), Font1).Width / 2, picEval.Height - 0.08 * intViewHeight)
            If GraphicOptions.OvervShowValues = True Then ChartGraphic.DrawString(Format(SumInc - (SumExpFix + SumExpVar), "0.00") & " " & MainOptions.DefCurr.Name, Font1, TextBrush, intstartwidth + columnDist / 2 + columnWidth * intViewWidth / 2 - ChartGraphic.MeasureString(Format(SumInc - (SumExpFix + SumExpVar), "0.00") & " " & MainOptions.DefCurr.Name, Font1).Width / 2, picEval.Height - 0.15 * intViewHeight - ((SumInc - (SumExpFix + SumExpVar)) / intMaxVal) * intViewHeight * 0.8)
            intstartwidth += columnWidth * intViewWidth + columnDist
            ' The baseline is drawn across the inner 80% of the width.
            ChartGraphic.DrawLine(LinePen, startwidth * intViewWidth, picEval.Height - 0.1! * intViewHeight, intViewWidth - startwidth * intViewWidth, picEval.Height - 0.1! * intViewHeight)
        End If

        ' The caller's Graphics is released only after a chart is drawn. The two GoTo exits jump
        ' past this line and leave it open.
        ChartGraphic.Dispose()
' Reached both after drawing and from the -1 and all-zero exits, releasing the pen, brushes and
' font created here.
CleanUp:
        LinePen.Dispose()
        ShadowBrush.Dispose()
        Font1.Dispose()
        TextBrush.Dispose()
        Col1Brush.Dispose()
        Col2Brush.Dispose()
        Col3Brush.Dispose()
        Col4Brush.Dispose()
    End Sub
End Class
