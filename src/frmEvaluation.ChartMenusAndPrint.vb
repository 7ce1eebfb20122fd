' Handles mouse, context-menu and print actions for the evaluation chart shown in picEval and the
' category grid dgvDistribution. Clicks on the chart ask GetValue_FromPosition for a value under
' the cursor and show it in lblShowValue. A double-click on the expenses chart opens
' frmEvalSubCateg for that category; otherwise the options button handler runs. Menu items edit
' the GraphicOptions colour palettes and the grid's checkbox column, and most paths finish by
' refreshing through ShowLegendEvaluation and/or Draw_Chart. Printing first checks the
' full-version state and names the document, then prdEvalChart_PrintPage lays out header, legend,
' chart and table from the Sum_* and Table* data the screen also uses.
Partial Public Class frmEvaluation
    Inherits System.Windows.Forms.Form

    Private Sub picEval_MouseClick(sender As Object, e As MouseEventArgs) Handles picEval.MouseClick
        Dim Pos As Point
        Dim ShowText, ShowSubCateg As String

        ShowText = ""
        ShowSubCateg = ""

        'Nur ausführen, wenn Auswertung als Monatsübersicht gezeigt wird
        If ((EvalName = "Overview" And rdbOvervMonthly.Checked) Or EvalName = "Expenses" Or EvalName = "Development") Then
            ' IIf evaluates both options and returns an Object, so the comparison with True runs
            ' on the boxed flag; the overview reads OvervShowValues, while expenses and
            ' development both read ExpShowValues.
            If IIf(EvalName = "Overview", GraphicOptions.OvervShowValues, GraphicOptions.ExpShowValues) = True Then
                Pos.X = e.X
                Pos.Y = e.Y

                'Prüfen, ob Wert angezeigt werden soll
                ShowText = GetValue_FromPosition(Pos, picEval, ShowSubCateg)

                'Wert anzeigen
                If ShowText <> "" Then
                    ' The click point is in picEval coordinates, so the picture box offset is
                    ' added; e.g. picEval.Left 12 and a click at X 40 put the label at 52.
                    ' Subtracting the label height puts its bottom edge on the click point.
                    lblShowValue.Text = ShowText
                    lblShowValue.Visible = True
                    lblShowValue.Left = Pos.X + picEval.Left
                    lblShowValue.Top = Pos.Y + picEval.Top - lblShowValue.Height

                Else
                    ' A miss hides the label, so clicking an empty part of the chart clears a
                    ' value shown earlier.
                    lblShowValue.Text = ""
                    lblShowValue.Visible = False
                End If

                ' The chart is redrawn on every qualifying click, whether a value was found or the
                ' label was cleared.
                Draw_Chart()
            End If
        End If
    End Sub

    Private Sub picEval_DoubleClick(sender As Object, e As MouseEventArgs) Handles picEval.DoubleClick
        Dim Pos As Point
        Dim ShowText As String
        Dim frmNew As New frmEvalSubCateg
        Dim ShowSubCateg As String

        ShowText = ""
        ShowSubCateg = ""

        'Nur ausführen, wenn Ausgaben-Kreisdiagramm angezeigt wird
        If EvalName = "Expenses" Then
            ' Only the expenses chart supports opening a category; any other evaluation, or a
            ' double-click that hits no value, runs btnOptions_Click instead.
            Pos.X = e.X
            Pos.Y = e.Y

            'Prüfen, ob Wert angezeigt werden soll
            ShowText = GetValue_FromPosition(Pos, picEval, ShowSubCateg)

            'Prüfen, ob Subkategorie angezeigt und Wert als Text dargestellt wird
            If ShowText <> "" Then
                'Subkategorie anzeigen
                frmNew.StartPosition = FormStartPosition.CenterParent
                frmNew.TableName = TableName
                ' The category name is whatever ShowSubCateg holds after GetValue_FromPosition has
                ' run with it.
                frmNew.CategName = ShowSubCateg
                ' ShowDialog blocks, so the legend and chart below are rebuilt only after the
                ' sub-category form has closed.
                frmNew.ShowDialog()

                'Diagramm neu berechnen
                ShowLegendEvaluation()
                ' The popup is cleared before the redraw, so no old value stays over the
                ' recalculated chart.
                lblShowValue.Text = ""
                lblShowValue.Visible = False
                Draw_Chart()
            Else
                Call btnOptions_Click(sender, e)
            End If
        Else
            Call btnOptions_Click(sender, e)
        End If
    End Sub

    Private Sub cmnShowSubCateg_Click(sender As Object, e As EventArgs) Handles cmnShowSubCateg.Click
        Dim frmNew As New frmEvalSubCateg
        Dim i As Integer

        'Deklarationen
        i = -1

        'Für Auswertungsauswahl ausführen
        If dgvDistribution.RowCount > 0 Then

            ' Only the first selected row is used: Exit For stops after one dialog, and column 2
            ' of that row supplies the category name. An empty grid opens nothing.
            For i = 0 To dgvDistribution.RowCount - 1
                If dgvDistribution.Rows(i).Selected = True Then
                    'Subkategorie anzeigen
                    frmNew.StartPosition = FormStartPosition.CenterParent
                    frmNew.TableName = TableName
                    frmNew.CategName = dgvDistribution.Item(2, i).Value
                    frmNew.ShowDialog()

                    'Diagramm neu berechnen
                    ShowLegendEvaluation()
                    lblShowValue.Text = ""
                    lblShowValue.Visible = False
                    Draw_Chart()
                    Exit For

                End If
            Next i


        End If
    End Sub

    Private Sub cmnChangeColor_Click(sender As Object, e As EventArgs) Handles cmnChangeColor.Click
        Dim i As Integer
        Dim Rowindex As Integer

        Rowindex = -1
        i = 0

        'Für Auswertungsauswahl ausführen
        If dgvDistribution.RowCount > 0 Then
            ' Rowindex scans for the first selected row while i follows the matching palette slot,
            ' so only that row's colour is edited.
            For Rowindex = 0 To dgvDistribution.RowCount - 1
                If dgvDistribution.Rows(Rowindex).Selected = True Then
                    ' For evaluations other than Expenses and Development no palette is touched,
                    ' but the legend and chart are still refreshed.
                    If EvalName = "Expenses" Then
                        cdlEval.Color = GraphicOptions.ExpDistrColors(i)
                        ' The dialog result is not checked; whatever cdlEval.Color holds
                        ' afterwards is stored in the palette slot.
                        cdlEval.ShowDialog()
                        GraphicOptions.ExpDistrColors(i) = cdlEval.Color
                    ElseIf EvalName = "Development" Then
                        cdlEval.Color = GraphicOptions.DevDistrColors(i)
                        cdlEval.ShowDialog()
                        GraphicOptions.DevDistrColors(i) = cdlEval.Color
                    End If

                    'Neuberechnung Eigenschaftsdialog und Diagramm
                    ShowLegendEvaluation()
                    Draw_Chart()
                    ' Setting CurrentCell after the redraw keeps the edited row as the grid's
                    ' current cell.
                    dgvDistribution.CurrentCell = dgvDistribution.Item(0, Rowindex)
                    Exit For
                Else
                    ' i only advances after odd rows, so two grid rows share one colour slot.
                    ' Example: selecting row 5 passes rows 1 and 3, so i is 2. After the upper
                    ' bound of the current palette it wraps to 0.
                    If Rowindex Mod 2 <> 0 Then
                        If i >= UBound(IIf(EvalName = "Development", GraphicOptions.DevDistrColors, GraphicOptions.ExpDistrColors)) Then
                            i = 0
                        Else
                            i += 1
                        End If
                    End If
                End If
            Next Rowindex
        End If
    End Sub

    Private Sub cmnResetColors_Click(sender As Object, e As EventArgs) Handles cmnResetColors.Click
        Dim Msg As MsgBoxResult
        ' InitColors has ten entries (0 to 9) and is filled with the default palette only so it
        ' can be compared with the live one.
        Dim InitColors(9) As Color
        Dim SameColors As Boolean

        SameColors = True
        Initialize_Colors(InitColors)

        'Prüfen, ob bereits Grundeinstellung der Farben gesetzt ist und damit Meldung unnötig
        If EvalName = "Expenses" Then
            ' Only a difference in some element clears SameColors. A palette that is Nothing, or
            ' whose upper bound differs from InitColors, leaves it True, and then there is neither
            ' a prompt nor a reset.
            If Not IsNothing(GraphicOptions.ExpDistrColors) And Not IsNothing(InitColors) Then
                If UBound(GraphicOptions.ExpDistrColors, 1) = UBound(InitColors, 1) Then
                    For i = 0 To UBound(InitColors, 1)
                        If GraphicOptions.ExpDistrColors(i) <> InitColors(i) Then
                            SameColors = False
                            Exit For
                        End If
                    Next i
                End If
            End If
        ElseIf EvalName = "Development" Then
            If Not IsNothing(GraphicOptions.DevDistrColors) And Not IsNothing(InitColors) Then
                If UBound(GraphicOptions.DevDistrColors, 1) = UBound(InitColors, 1) Then
                    For i = 0 To UBound(InitColors, 1)
                        If GraphicOptions.DevDistrColors(i) <> InitColors(i) Then
                            SameColors = False
                            Exit For
                        End If
                    Next i
                End If
            End If
        End If

        ' The question is asked only when the palette differs from the defaults; any language
        ' other than German gets the English text.
        If SameColors = False Then
            Select Case MainOptions.Language
                Case "Deutsch"
                    Msg = MsgBox("Möchten Sie wirklich alle Farben auf Voreinstellung zurücksetzen?", MsgBoxStyle.YesNo, MsgTitle)
                Case "English"
                    Msg = MsgBox("Do you really want to reset all colors to initial settings?", MsgBoxStyle.YesNo, MsgTitle)
                Case Else
                    Msg = MsgBox("Do you really want to reset all colors to initial settings?", MsgBoxStyle.YesNo, MsgTitle)
            End Select

            If Msg = MsgBoxResult.Yes Then
                'Alle Farben auf Voreinstellungen wechseln
                If EvalName = "Expenses" Then
                    ' Initialize_Colors writes the defaults into the palette of the active
                    ' evaluation, the same routine that filled InitColors for the comparison.
                    Initialize_Colors(GraphicOptions.ExpDistrColors)
                ElseIf EvalName = "Development" Then
                    Initialize_Colors(GraphicOptions.DevDistrColors)
                End If

                'Neuberechnung Eigenschaftsdialog und Diagramm
                ShowLegendEvaluation()
                Draw_Chart()
            End If
        End If
    End Sub

    Private Sub cmnSelectAll_Click(sender As Object, e As EventArgs) Handles cmnSelectAll.Click
        Dim i As Integer

        'Alle Kategorien zur Auswahl setzen
        If dgvDistribution.RowCount > 0 Then
            For i = 0 To dgvDistribution.RowCount - 1
                ' Column 1 holds each row's show checkbox.
                dgvDistribution.Item(1, i).Value = True
            Next i

            SelectAll = False
        End If

        lblShowValue.Text = ""
        lblShowValue.Visible = False
        ' Save_DevelopmentShowItems and the redraw run even when the grid has no rows.
        Save_DevelopmentShowItems()
        Draw_Chart()
    End Sub

    Private Sub cmnDeselectAll_Click(sender As Object, e As EventArgs) Handles cmnDeselectAll.Click
        Dim i As Integer
        'Alle Kategorien aus der Auswahl entfernen
        If dgvDistribution.RowCount > 0 Then

            For i = 0 To dgvDistribution.RowCount - 1
                dgvDistribution.Item(1, i).Value = False
            Next i

            SelectAll = True
        End If

        lblShowValue.Text = ""
        lblShowValue.Visible = False
        Save_DevelopmentShowItems()
        Draw_Chart()
    End Sub

    Private Sub btnDistrSelect_Click(sender As Object, e As EventArgs) Handles btnDistrSelect.Click
        ' Each handler it calls flips SelectAll to the opposite action, so repeated clicks
        ' alternate between checking and clearing every row.
        If SelectAll = True Then
            'Alle Kategorien zur Auswahl setzen
            Call cmnSelectAll_Click(sender, e)
        Else
            'Alle Kategorien zur Auswahl zurücksetzen
            Call cmnDeselectAll_Click(sender, e)
        End If
    End Sub

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        Dim frmNew As New frmFullVersionAd

        'Prüfen, ob Vollversion aktiviert ist
        If WinStore = False AndAlso MainOptions.FullVersion = False Then

            ' Without the store flag or the full-version option, the ad dialog replaces printing.
            ' The full-version state is then applied again to this form and the main form, and
            ' Exit Sub skips printing even if the dialog changed that state.
            frmNew.FunctionName = "Print"
            frmNew.ShowDialog()

            'Funktionsnutzung überprüfen und ganz Fenster aufrufen
            SetFullVersion_Eval()
            FormMain.SetFullVersion_Main()
            Exit Sub
        End If

        'Dokumentennamen generieren
        Select Case MainOptions.Language
            Case "Deutsch"
                prdEvalChart.DocumentName = "Haushaltsbuch_Auswertung_"
            Case "English"
                prdEvalChart.DocumentName = "Household_Accounting_Book_Evaluation_"
            Case "Espanol"
                prdEvalChart.DocumentName = "Household_Accounting_Book_Evaluación_"
            Case Else
                prdEvalChart.DocumentName = "Household_Accounting_Book_Evaluation_"
        End Select
        ' The date suffix is the year, then a two-digit month and day, so month 3 becomes 03. Only
        ' the document name has a Spanish text; the messages below fall back to English.
        prdEvalChart.DocumentName &= Today.Year & Format(Today.Month, "00") & Format(Today.Day, "00")
        ' The dialog gets the document before ShowDialog so the printer settings chosen there
        ' apply to prdEvalChart.
        pdlEvalChart.Document = prdEvalChart

        'Druckmenü öffnen
        If pdlEvalChart.ShowDialog() = DialogResult.OK Then
            ' Print raises PrintPage for each page; any exception from it is caught and shown in a
            ' message box, not rethrown.
            Try
                prdEvalChart.Print()

                'Falls keine Berechtigung zum Öffnen und Speichern der Datei vorhanden ist
            Catch ex As Exception
                Select Case MainOptions.Language
                    Case "Deutsch"
                        MsgBox("Die Datei ist in einer anderen Anwendung geöffnet. Ein Überschreiben ist deshalb nicht möglich. Schlieẞen Sie die Datei und wiederholen Sie den Druckvorgang.", MsgBoxStyle.OkOnly, MsgTitle)
                    Case "English"
                        MsgBox("The file is already open in another application. Overwriting is therefore not possible. Please close the file first and repeat the print operation.", MsgBoxStyle.OkOnly, MsgTitle)
                    Case Else
                        MsgBox("The file is already open in another application. Overwriting is therefore not possible. Please close the file first and repeat the print operation.", MsgBoxStyle.OkOnly, MsgTitle)
                End Select
            End Try
        End If
    End Sub

    Private Sub prdEvalChart_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles prdEvalChart.PrintPage
        Dim BrushGray As New SolidBrush(System.Drawing.Color.LightGray)
        Dim BrushBlack As New SolidBrush(System.Drawing.Color.Black)
        Dim Schrift As New Font("Arial", 12, FontStyle.Bold)
        Dim StiftSchwarz As New Pen(System.Drawing.Color.Black)
        Dim PageName As String

        Dim PaperWidth As Integer
        Dim PaperHeight As Integer
        Dim Buffer As Single
        Dim LeftMargin As Integer
        Dim RightMargin As Integer
        Dim TopMargin As Integer
        Dim BottomMargin As Integer

        Dim NameRect As Rectangle
        Dim LegendRect As Rectangle
        Dim ChartRect As Rectangle
        Dim ChartRectExt As Rectangle
        Dim LegendRectExt As Rectangle

        Dim RectPortraitChart As Rectangle
        Dim RectLandscapeChart As Rectangle
        Dim RectPortraitTable As Rectangle
        Dim RectLandscapeTable As Rectangle
        Dim TableRect As Rectangle

        ' SetPrintUnits prepares e.Graphics before anything is measured, so the MeasureString
        ' results below are in the units it sets.
        SetPrintUnits(e.Graphics)
        'Papiergröße und Ränder definieren
        PaperWidth = prdEvalChart.DefaultPageSettings.PaperSize.Width
        PaperHeight = prdEvalChart.DefaultPageSettings.PaperSize.Height

        'Abmessungen tauschen, wenn Papier quer gelegt
        If prdEvalChart.DefaultPageSettings.Landscape = True Then
            Buffer = PaperWidth
            PaperWidth = PaperHeight
            PaperHeight = Buffer
        End If

        LeftMargin = prdEvalChart.DefaultPageSettings.Margins.Left
        RightMargin = prdEvalChart.DefaultPageSettings.Margins.Right
        TopMargin = prdEvalChart.DefaultPageSettings.Margins.Top
        BottomMargin = prdEvalChart.DefaultPageSettings.Margins.Bottom

        'Namen zeichnen
        If EvalName = "Overview" Then
            ' Every title ends with the StartDate to EndDate range. The overview title comes
            ' first; otherwise the checked distribution button decides, and all expenses is the
            ' fallback.
            Select Case MainOptions.Language
                Case "Deutsch"
                    PageName = "Übersicht (" & StartDate & " - " & EndDate & ")"
                Case Else
                    PageName = "Overview (" & StartDate & " - " & EndDate & ")"
            End Select
        ElseIf rdbDistrIncome.Checked = True Then
            Select Case MainOptions.Language
                Case "Deutsch"
                    PageName = "Einnahmen (" & StartDate & " - " & EndDate & ")"
                Case "English"
                    PageName = "Income (" & StartDate & " - " & EndDate & ")"
                Case Else
                    PageName = "Income (" & StartDate & " - " & EndDate & ")"
            End Select
        ElseIf rdbDistrExpFix.Checked = True Then
            Select Case MainOptions.Language
                Case "Deutsch"
                    PageName = "Fixe Ausgaben (" & StartDate & " - " & EndDate & ")"
                Case "English"
                    PageName = "Fix Expenses (" & StartDate & " - " & EndDate & ")"
                Case Else
                    PageName = "Fix Expenses (" & StartDate & " - " & EndDate & ")"
            End Select
        ElseIf rdbDistrExpVar.Checked = True Then
            Select Case MainOptions.Language
                Case "Deutsch"
                    PageName = "Variable Ausgaben (" & StartDate & " - " & EndDate & ")"
                Case "English"
                    PageName = "Variable Expenses (" & StartDate & " - " & EndDate & ")"
                Case Else
                    PageName = "Variable Expenses (" & StartDate & " - " & EndDate & ")"
            End Select
        Else
            Select Case MainOptions.Language
                Case "Deutsch"
                    PageName = "Alle Ausgaben (" & StartDate & " - " & EndDate & ")"
                Case "English"
                    PageName = "All Expenses (" & StartDate & " - " & EndDate & ")"
                Case Else
                    PageName = "All Expenses (" & StartDate & " - " & EndDate & ")"
            End Select
        End If

        'Druckbereich Kopfzeile
        NameRect = New Rectangle(LeftMargin, TopMargin, PaperWidth - LeftMargin - RightMargin, PaperHeight * 0.05)
        ' The header spans the width between the margins and is 5% of the paper height high; with
        ' 850 by 1100 and 100 margins it is 650 wide and 55 high, with a 22 gap (2%) below.
        ' LegendRect is eight bold print lines tall, times the print line spacing.
        LegendRect = New Rectangle(LeftMargin, TopMargin + NameRect.Height + PaperHeight * 0.02, NameRect.Width, e.Graphics.MeasureString("X", PrintFontNormal_Bold).Height * 8 * PrintLineSpacingNormalRel)

        'Druckbereich
        ChartRect = New Rectangle(NameRect.Bottom + PaperHeight * 0.02, -1 * (LeftMargin + NameRect.Width), PaperHeight - TopMargin - NameRect.Height - PaperHeight * 0.02 - BottomMargin - PaperHeight * 0.03, e.Graphics.MeasureString("X", PrintFontNormal_Bold).Height * 6 * PrintLineSpacingNormalRel)

        'Rechtecke zurücksetzen
        RectPortraitChart = New Rectangle()
        ' The overview leaves both table rectangles empty; only the expenses and development
        ' prints draw a table.
        RectLandscapeChart = New Rectangle()
        RectPortraitTable = New Rectangle()
        RectLandscapeTable = New Rectangle()

        'Rechtecke festlegen
        If EvalName = "Overview" Then
            'Legende größer
            RectPortraitChart = New Rectangle(LeftMargin, LegendRect.Bottom + PaperHeight * 0.02, NameRect.Width, NameRect.Width * 378 / 736)
            ' In portrait the chart keeps the full width and its height is the width scaled by
            ' 378/736. After the later 90° rotation, a point (x, y) lands at page (-y, x), so X
            ' runs down the page and a negative Y is a distance from the left edge. This landscape
            ' chart therefore stops ChartRect.Height plus the gap before the right margin, and
            ' ChartRect fills that strip as the legend.
            RectLandscapeChart = New Rectangle(NameRect.Bottom + PaperHeight * 0.02, -1 * (LeftMargin + NameRect.Width - ChartRect.Height - PaperHeight * 0.02), PaperHeight - TopMargin - NameRect.Height - PaperHeight * 0.02 - BottomMargin - PaperHeight * 0.03, NameRect.Width - ChartRect.Height - PaperHeight * 0.02)
        Else
            'Grafik größer
            RectPortraitChart = New Rectangle(LeftMargin, NameRect.Bottom + PaperHeight * 0.02, NameRect.Width, NameRect.Width * 378 / 736)
            ' Without a legend box, the landscape chart takes the right three quarters of the
            ' printable width. The landscape table then fills the strip from the left margin up to
            ' the chart, minus the gap. Both run from below the header gap to 3% of the paper
            ' height above the bottom margin.
            RectLandscapeChart = New Rectangle(NameRect.Bottom + PaperHeight * 0.02, -1 * (LeftMargin + NameRect.Width), PaperHeight - TopMargin - NameRect.Height - PaperHeight * 0.02 - BottomMargin - PaperHeight * 0.03, NameRect.Width * 0.75)
            ' The portrait table fills the space from the gap under the chart down to the bottom
            ' margin.
            RectPortraitTable = New Rectangle(LeftMargin, RectPortraitChart.Bottom + PaperHeight * 0.02, NameRect.Width, PaperHeight - BottomMargin - RectPortraitChart.Bottom - PaperHeight * 0.02)
            RectLandscapeTable = New Rectangle(NameRect.Bottom + PaperHeight * 0.02, -1 * (LeftMargin + NameRect.Width - RectLandscapeChart.Height - PaperHeight * 0.02), PaperHeight - TopMargin - NameRect.Height - PaperHeight * 0.02 - BottomMargin - PaperHeight * 0.03, NameRect.Width - RectLandscapeChart.Height - PaperHeight * 0.02)
        End If

        'Geänderte Rechtecke weitergeben
        ChartRectExt = New Rectangle()
        LegendRectExt = New Rectangle()
        TableRect = New Rectangle()

        'Druckbereich Kopfzeile zeichnen
        e.Graphics.FillRectangle(BrushGray, NameRect)
        ' The header is drawn before any rotation, so it stays at the top of the page in both
        ' layouts; the title is centred by measuring it in the header font.
        e.Graphics.DrawRectangle(StiftSchwarz, NameRect)
        e.Graphics.DrawString(PageName, Schrift, BrushBlack, LeftMargin + ((PaperWidth - LeftMargin - RightMargin - e.Graphics.MeasureString(PageName, Schrift).Width) / 2), TopMargin + ((NameRect.Height - e.Graphics.MeasureString(PageName, Schrift).Height) / 2))

        'Druckbereich zeichnen

        If GraphicOptions.PrintPortrait = True Then
            'Rechtecke für Hochformat
            ChartRectExt = RectPortraitChart
            ' GraphicOptions.PrintPortrait, not the page's Landscape setting, chooses the
            ' rectangle set; in portrait the legend is LegendRect under the header.
            LegendRectExt = LegendRect
            TableRect = RectPortraitTable
        Else
            'Rechtecke für Querformat
            e.Graphics.RotateTransform(90)
            ' After RotateTransform(90) the landscape rectangles apply, and ChartRect becomes the
            ' legend box along the right edge.
            ChartRectExt = RectLandscapeChart
            LegendRectExt = ChartRect
            TableRect = RectLandscapeTable
        End If
        ' Only the overview gets a framed legend box; the other evaluations print their legend
        ' into TableRect through Print_Legend.
        If EvalName = "Overview" Then
            e.Graphics.DrawRectangle(StiftSchwarz, LegendRectExt)
        End If

        e.Graphics.DrawRectangle(StiftSchwarz, ChartRectExt)

        If EvalName = "Overview" Then
            ' The overview prints its sums table in the legend box, then either the short chart
            ' for the total view or the monthly chart from StartDate to EndDate.
            Print_OverviewTable(e.Graphics, EvalSumInc, EvalSumExpFix, EvalSumExpVar, LegendRectExt, PrintFontNormal)

            If rdbOvervTotal.Checked = True Then
                Print_OverviewShort(e.Graphics, EvalSumInc, EvalSumExpFix, EvalSumExpVar, GraphicOptions.OvervShadow, ChartRectExt, PrintFontNormal)
            Else
                Print_Overview_Long(e.Graphics, GraphicOptions.OvervShadow, TableMonthlyDistrInc, TableMonthlyDistrExpFix, TableMonthlyDistrExpVar, StartDate, EndDate, ChartRectExt, PrintFontNormal)
            End If
        ElseIf EvalName = "Expenses" Then
            'Ausgaben-Kreisdiagramm ausgeben
            If rdbDistrIncome.Checked = True Then
                ' Each radio button selects one matching set of Sum_Name, Sum_Amount and Sum_Show
                ' arrays; ExpChartType True picks the pie chart and False the column chart. If no
                ' distribution button is checked, only the header and frames are printed.
                Print_Legend(e.Graphics, Sum_NameInc, Sum_AmountInc, Sum_ShowInc, GraphicOptions.ExpDistrColors, GraphicOptions.ExpShowValues, TableRect, "Expenses")

                If GraphicOptions.ExpChartType = True Then
                    Print_PieChart(e.Graphics, Sum_NameInc, Sum_AmountInc, GraphicOptions.ExpShadow, ChartRectExt)
                Else
                    Print_ColumnChart(e.Graphics, Sum_NameInc, Sum_AmountInc, GraphicOptions.ExpShadow, ChartRectExt)
                End If
            ElseIf rdbDistrExpFix.Checked = True Then
                Print_Legend(e.Graphics, Sum_NameExpFix, Sum_AmountExpFix, Sum_ShowExpFix, GraphicOptions.ExpDistrColors, GraphicOptions.ExpShowValues, TableRect, "Expenses")

                If GraphicOptions.ExpChartType = True Then
                    Print_PieChart(e.Graphics, Sum_NameExpFix, Sum_AmountExpFix, GraphicOptions.ExpShadow, ChartRectExt)
                Else
                    Print_ColumnChart(e.Graphics, Sum_NameExpFix, Sum_AmountExpFix, GraphicOptions.ExpShadow, ChartRectExt)

                End If
            ElseIf rdbDistrExpVar.Checked = True Then
                Print_Legend(e.Graphics, Sum_NameExpVar, Sum_AmountExpVar, Sum_ShowExpVar, GraphicOptions.ExpDistrColors, GraphicOptions.ExpShowValues, TableRect, "Expenses")

                If GraphicOptions.ExpChartType = True Then
                    Print_PieChart(e.Graphics, Sum_NameExpVar, Sum_AmountExpVar, GraphicOptions.ExpShadow, ChartRectExt)
                Else
                    Print_ColumnChart(e.Graphics, Sum_NameExpVar, Sum_AmountExpVar, GraphicOptions.ExpShadow, ChartRectExt)
                End If
            ElseIf rdbDistrExpAll.Checked = True Then
                Print_Legend(e.Graphics, Sum_NameExpAll, Sum_AmountExpAll, Sum_ShowExpAll, GraphicOptions.ExpDistrColors, GraphicOptions.ExpShowValues, TableRect, "Expenses")

                If GraphicOptions.ExpChartType = True Then
                    Print_PieChart(e.Graphics, Sum_NameExpAll, Sum_AmountExpAll, GraphicOptions.ExpShadow, ChartRectExt)
                Else
                    Print_ColumnChart(e.Graphics, Sum_NameExpAll, Sum_AmountExpAll, GraphicOptions.ExpShadow, ChartRectExt)
                End If
            End If

        ElseIf EvalName = "Development" Then
            If rdbDistrIncome.Checked = True Then
                ' Development prints its legend with DevDistrColors and ExpShowValues and draws
                ' from the Table* data set that matches the chosen distribution.
                Print_Legend(e.Graphics, Sum_NameInc, Sum_AmountInc, Sum_ShowInc, GraphicOptions.DevDistrColors, GraphicOptions.ExpShowValues, TableRect, "Development")
                Print_DevelopmentChart(e.Graphics, TableDevelopmentInc, Sum_NameInc, Sum_ShowInc, ChartRectExt, StartDate, EndDate, PrintFontNormal)
            ElseIf rdbDistrExpFix.Checked = True Then
                Print_Legend(e.Graphics, Sum_NameExpFix, Sum_AmountExpFix, Sum_ShowExpFix, GraphicOptions.DevDistrColors, GraphicOptions.ExpShowValues, TableRect, "Development")
                Print_DevelopmentChart(e.Graphics, TableDevelopmentExpFix, Sum_NameExpFix, Sum_ShowExpFix, ChartRectExt, StartDate, EndDate, PrintFontNormal)
            ElseIf rdbDistrExpVar.Checked = True Then
                Print_Legend(e.Graphics, Sum_NameExpVar, Sum_AmountExpVar, Sum_ShowExpVar, GraphicOptions.DevDistrColors, GraphicOptions.ExpShowValues, TableRect, "Development")
                Print_DevelopmentChart(e.Graphics, TableDevelopmentExpVar, Sum_NameExpVar, Sum_ShowExpVar, ChartRectExt, StartDate, EndDate, PrintFontNormal)
            ElseIf rdbDistrExpAll.Checked = True Then
                Print_Legend(e.Graphics, Sum_NameExpAll, Sum_AmountExpAll, Sum_ShowExpAll, GraphicOptions.DevDistrColors, GraphicOptions.ExpShowValues, TableRect, "Development")
                Print_DevelopmentChart(e.Graphics, TableDevelopmentExpAll, Sum_NameExpAll, Sum_ShowExpAll, ChartRectExt, StartDate, EndDate, PrintFontNormal)
            End If
        End If
        ' HasMorePages is never set, so the job ends after this one page; the brushes, font and
        ' pen created above are disposed here.
        BrushGray.Dispose()
        BrushBlack.Dispose()
        Schrift.Dispose()
        StiftSchwarz.Dispose()
    End Sub

End Class
