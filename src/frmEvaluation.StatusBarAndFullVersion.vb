' Keeps the evaluation form's surrounding controls in step with its state. It picks a status-bar
' hint from the active evaluation and chart options. It rebuilds the select and deselect controls
' and the per-table visibility flags from the checkboxes in the distribution grid. It swaps the
' button images according to the version mode. Painting redraws the chart only while the RePaint
' flag is set, and clears the flag afterwards, so each redraw must be requested by setting RePaint
' again.
Partial Public Class frmEvaluation
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Chooses the hint by EvalName and then by chart options. Any language other than "Deutsch"
    ''' gets the English text. An EvalName other than the three handled leaves the current text
    ''' unchanged.
    ''' </summary>
    Sub Update_StatusBar()
        If EvalName = "Overview" Then
            ' The column-click hint appears only when the monthly view is checked and values are
            ' shown. Every other Overview case falls back to the double-click hint.
            If rdbOvervMonthly.Checked Then
                If GraphicOptions.OvervShowValues Then
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            tslStatus.Text = "Klicken Sie eine Säule um den Betrag anzuzeigen...Doppel-klicken um Optionen anzuzeigen"
                        Case "English"
                            tslStatus.Text = "Click a column to view the amount...Double-click to show options"
                        Case Else
                            tslStatus.Text = "Click a column to view the amount...Double-click to show options"
                    End Select
                Else
                    Select Case MainOptions.Language
                        Case "Deutsch"
                            tslStatus.Text = "Doppelklicken Sie den grafischen Bereich um Optionen anzuzeigen..."
                        Case "English"
                            tslStatus.Text = "Double-click the graph area to show options..."
                        Case Else
                            tslStatus.Text = "Double-click the graph area to show options..."
                    End Select
                End If
            Else
                Select Case MainOptions.Language
                    Case "Deutsch"
                        tslStatus.Text = "Doppelklicken Sie den grafischen Bereich um Optionen anzuzeigen..."
                    Case "English"
                        tslStatus.Text = "Double-click the graph area to show options..."
                    Case Else
                        tslStatus.Text = "Double-click the graph area to show options..."
                End Select
            End If
        ElseIf EvalName = "Expenses" Then
            ' A True ExpChartType gets the wording for clicking an area. A False one gets the
            ' wording for clicking a column.
            If GraphicOptions.ExpChartType Then
                Select Case MainOptions.Language
                    Case "Deutsch"
                        tslStatus.Text = "Klicken Sie auf einen Bereich im Diagramm um Kategorie und Betrag anzuzeigen...Doppelklicken um Unterkategorien anzuzeigen"
                    Case "English"
                        tslStatus.Text = "Click an area in the chart to view category and amount...Double-click to show sub catagories..."
                    Case Else
                        tslStatus.Text = "Click an area in the chart to view category and amount...Double-click to show sub catagories..."
                End Select
            Else
                Select Case MainOptions.Language
                    Case "Deutsch"
                        tslStatus.Text = "Klicken Sie eine Säule um Kategorie und Betrag anzuzeigen...Doppelklicken um Unterkategorien anzuzeigen"
                    Case "English"
                        tslStatus.Text = "Click a column to view category and amount...Double-click to show sub categories"
                    Case Else
                        tslStatus.Text = "Click a column to view category and amount...Double-click to show sub categories"
                End Select
            End If
        ElseIf EvalName = "Development" Then
            Select Case MainOptions.Language
                Case "Deutsch"
                    tslStatus.Text = "Klicken Sie auf einen Punkt im Diagramm um Kategorie und Betrag anzuzeigen...Doppelklicken um Optionen anzuzeigen...Rechts-klicken in Legende um Quick Menu anzuzeigen"
                Case "English"
                    tslStatus.Text = "Click a point in the chart to view category and amount...Double-click to show options...right-click in legend to show quick menu"
                Case Else
                    tslStatus.Text = "Click a point in the chart to view category and amount...Double-click to show options...right-click in legend to show quick menu"
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Reads the checkbox column of the distribution grid. It then updates the menu items, the
    ''' select button and the stored visibility array of the current table.
    ''' </summary>
    Private Sub Save_DevelopmentShowItems() ' save the chosen categories for evaluation
        Dim Inc As Integer
        Dim ShowItem() As Boolean
        Dim Anz_Items As Integer
        Dim AllItemsTrue As Boolean
        Dim AllItemsFalse As Boolean
        Dim Anz_SelectedItems As Integer
        ' AllItemsTrue starts True and drops to False at the first unchecked item. AllItemsFalse
        ' starts False and turns True at the first checked item, so despite its name it means "at
        ' least one item is checked".
        AllItemsTrue = True
        AllItemsFalse = False

        Anz_SelectedItems = 0
        If EvalName = "Development" Then
            If dgvDistribution.RowCount > 0 Then
                For Inc = 0 To dgvDistribution.RowCount - 1 Step 1
                    ' Only odd-indexed rows carry an item, so a grid of 6 rows yields items from
                    ' rows 1, 3 and 5. Anz_Items starts at the default 0 and indexes ShowItem
                    ' densely.
                    If Inc Mod 2 <> 0 Then
                        ReDim Preserve ShowItem(Anz_Items)
                        ShowItem(Anz_Items) = dgvDistribution.Item(1, Inc).Value
                        If Not AllItemsFalse And ShowItem(Anz_Items) Then
                            AllItemsFalse = True
                        End If
                        If AllItemsTrue = True And ShowItem(Anz_Items) = False Then
                            AllItemsTrue = False
                        End If
                        If ShowItem(Anz_Items) = True Then
                            Anz_SelectedItems = Anz_SelectedItems + 1
                        End If
                        Anz_Items = Anz_Items + 1
                    End If
                Next

                ' Deselect All is enabled only if some item is checked. Select All is enabled only
                ' if some item is unchecked.
                If AllItemsFalse = False Then
                    cmnDeselectAll.Enabled = False
                Else
                    cmnDeselectAll.Enabled = True
                End If
                If AllItemsTrue = True Then
                    cmnSelectAll.Enabled = False
                Else
                    cmnSelectAll.Enabled = True
                End If
                ' ShowItem stays Nothing when the grid has fewer than two rows, which this check
                ' guards.
                If Not IsNothing(ShowItem) Then
                    If UBound(ShowItem) >= 0 Then
                        ' The division is floating-point. With 3 items, at least 2 checked (2 >=
                        ' 1.5) shows the deselect image and sets SelectAll False. With only 1
                        ' checked, it shows the select image and sets SelectAll True, so the
                        ' button toggles toward the minority state.
                        If Anz_SelectedItems >= (UBound(ShowItem) + 1) / 2 Then
                            btnDistrSelect.BackgroundImage = My.Resources.deselect_all
                            SelectAll = False
                        Else
                            btnDistrSelect.BackgroundImage = My.Resources.select_all
                            SelectAll = True
                        End If
                    End If
                End If
                ' The grid's selection is copied into the array of the table being shown only when
                ' both arrays exist and have the same upper bound. A count mismatch leaves the
                ' stored flags unchanged.
                If TableName = "tabIncome" Then
                    If Not IsNothing(Sum_ShowInc) AndAlso Not IsNothing(ShowItem) Then
                        If UBound(ShowItem) = UBound(Sum_ShowInc) Then
                            For Inc = 0 To UBound(Sum_ShowInc) Step 1
                                Sum_ShowInc(Inc) = ShowItem(Inc)
                            Next
                        End If
                    End If
                ElseIf TableName = "tabExpFix" Then
                    If Not IsNothing(Sum_ShowExpFix) AndAlso Not IsNothing(ShowItem) Then
                        If UBound(ShowItem) = UBound(Sum_ShowExpFix) Then
                            For Inc = 0 To UBound(Sum_ShowExpFix) Step 1
                                Sum_ShowExpFix(Inc) = ShowItem(Inc)
                            Next
                        End If
                    End If
                ElseIf TableName = "tabExpVar" Then
                    If Not IsNothing(Sum_ShowExpVar) AndAlso Not IsNothing(ShowItem) Then
                        If UBound(ShowItem) = UBound(Sum_ShowExpVar) Then
                            For Inc = 0 To UBound(Sum_ShowExpVar) Step 1
                                Sum_ShowExpVar(Inc) = ShowItem(Inc)
                            Next
                        End If
                    End If
                ElseIf TableName = "tabExpAll" Then
                    If Not IsNothing(Sum_ShowExpAll) AndAlso Not IsNothing(ShowItem) Then
                        If UBound(ShowItem) = UBound(Sum_ShowExpAll) Then
                            For Inc = 0 To UBound(Sum_ShowExpAll) Step 1
                                Sum_ShowExpAll(Inc) = ShowItem(Inc)
                            Next
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' When WinStore is set, the full-colour images are always used. Otherwise the transparent
    ''' variants mark Expenses, Development and Print while FullVersion is off.
    ''' </summary>
    Public Sub SetFullVersion_Eval()
        If Not WinStore Then
            If MainOptions.FullVersion Then
                btnExpenses.BackgroundImage = My.Resources.pie_chart
                btnDevelopment.BackgroundImage = My.Resources.line_chart
                btnPrint.BackgroundImage = My.Resources.print
            Else
                btnExpenses.BackgroundImage = My.Resources.pie_chart_transp
                btnDevelopment.BackgroundImage = My.Resources.line_chart_transp
                btnPrint.BackgroundImage = My.Resources.print_transp
            End If
        Else
            btnExpenses.BackgroundImage = My.Resources.pie_chart
            btnDevelopment.BackgroundImage = My.Resources.line_chart
            btnPrint.BackgroundImage = My.Resources.print
        End If
    End Sub

    ''' <summary>
    ''' Draws the chart once for each time RePaint is set, then clears the flag. Later paint
    ''' messages therefore do nothing until something sets RePaint again.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        If RePaint Then
            Draw_Chart()
            RePaint = False
        End If
    End Sub
End Class
